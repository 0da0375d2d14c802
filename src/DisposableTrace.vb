''' <summary>
''' Wrap a method body in a Using block so that every entry line gets a matching exit line and the
''' indent level returns to where it was.
''' </summary>
Public Class DisposableTrace : Implements IDisposable

    'Identifies the method being traced.
    <ThreadStatic()> Dim MethodName As String = ""
    'Increments the tab level for the current method.
    Private Shared TabLevel As Integer = 0

#Region "Shared Interface"

    ''' <summary>
    ''' Resets nesting, for example when traces were left undisposed.
    ''' </summary>
    <DebuggerStepThrough()> Public Shared Sub Init()
        TabLevel = 0
    End Sub

    <DebuggerStepThrough()> Public Shared Sub WriteEntry(ByVal st As String)
        Dim strTab As String = ""

        For i As Integer = 1 To TabLevel
            strTab += vbTab
        Next i

        My.Application.Log.WriteEntry(strTab & st, TraceEventType.Verbose)
    End Sub

    <DebuggerStepThrough()> Public Shared Sub WriteException(ByVal ex As Exception)
        My.Application.Log.WriteException(ex)
    End Sub

#End Region

#Region "Performs the tracing"

    'The constructor writes to the application log and increases the tab level
    <DebuggerStepThrough()> Public Sub New()

        'Identifies the object on the stack.
        Dim trace As New System.Diagnostics.StackTrace
        'Gets the name of the calling method.
        MethodName = trace.GetFrame(1).GetMethod.ToString()

        ' Frame 1 is the method that created this object, not the constructor.
        WriteEntry(">> " & MethodName)

        'Increases the tab level
        TabLevel += 1
    End Sub

    'The dispose method will decrease the tab level
    <DebuggerStepThrough()> Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The guard makes repeated Dispose calls lower the tab level only once.
        If Not Me.disposedValue Then
            If disposing Then
                WriteEntry("<< " & MethodName)

                'Decreases the tab level
                TabLevel -= 1
            End If
        End If
        Me.disposedValue = True
    End Sub

#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    <DebuggerStepThrough()> Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
