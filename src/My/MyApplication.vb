' Extends the application object with the shared state that the rest of the program reads through
' My.Application: one log shared by all threads, the capture workspace, its batch catalog
' connection, the batch storage setting and the batch database folder. Most values are built on
' first read and then cached in backing fields. Startup exits early if the installed capture
' version is not supported or the user is not an administrator; otherwise it sets up the log file
' and creates the workspace and catalog connection. Shutdown closes the connections and flushes
' the log, and assembly resolution falls back to the capture install folder.
Imports System.IO
Imports System.Reflection

Namespace My
Partial Class MyApplication

    ''' <summary>
    ''' Held WithEvents so that AppDom_AssemblyResolve can use a Handles clause on the current
    ''' domain's AssemblyResolve event.
    ''' </summary>
    Public WithEvents AppDom As System.AppDomain = System.AppDomain.CurrentDomain

    ''' <summary>
    ''' Each thread has its own My.Application, and each Log opens the log file for itself. One
    ''' shared Log lets the worker threads write to the file that the UI thread's Log holds open.
    ''' </summary>
    Private Shared ReadOnly SharedLog As New Logging.Log
    ''' <summary>
    ''' Shadows hides the per-thread base Log, so every My.Application.Log call, including the log
    ''' setup in Startup, reaches SharedLog.
    ''' </summary>
    Public Shadows ReadOnly Property Log As Logging.Log
        Get
            Return SharedLog
        End Get
    End Property

    ''' <summary>
    ''' Nothing else closes the shared Log, so its last entries would stay in the write buffer.
    ''' </summary>
    Private Sub CloseSharedLog(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown
        SharedLog.DefaultFileLogWriter.Close()
    End Sub

    Public Property BatchCatConnection As Kofax.IKfxDb.IKfxConnection
        Get
            ' On first read the connection is fetched from the workspace and opened; later reads
            ' return the cached object as it is.
            If _BatchCatConnection Is Nothing Then
                _BatchCatConnection = KofaxCaptureWorkspace.GetACSystemConnection
                _BatchCatConnection.Open()
            End If
            Return _BatchCatConnection
        End Get
        Set(value As Kofax.IKfxDb.IKfxConnection)
            _BatchCatConnection = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike BatchCatConnection, nothing is created here, so readers must allow for Nothing.
    ''' </summary>
    Public Property BatchDatabaseConnection As Kofax.IKfxDb.IKfxConnection
        Get
            Return _BatchDatabaseConnection
        End Get
        Set(value As Kofax.IKfxDb.IKfxConnection)
            _BatchDatabaseConnection = value
        End Set
    End Property

    Public ReadOnly Property KofaxCaptureWorkspace As Kofax.KfxDb.KfxWorkspace
        Get
            ' Built on first read with the workspace password set before it is returned.
            If _KofaxCaptureWorkspace Is Nothing Then
                _KofaxCaptureWorkspace = New Kofax.KfxDb.KfxWorkspace
                _KofaxCaptureWorkspace.Password = "<KFX_WORKSPACE_PASSWORD>"
            End If
            Return _KofaxCaptureWorkspace
        End Get
    End Property

    Public ReadOnly Property IsBatchInSQL As Boolean
        Get
            ' The separate flag lets a cached False be told apart from "not yet read".
            If _IsBatchInSQLSet Then
                Return _IsBatchInSQL
            Else
                Dim KfxConfig As New Kofax.KfxDb.KfxConfig
                KfxConfig.Password = "<KFX_WORKSPACE_PASSWORD>"
                _IsBatchInSQL = KfxConfig.BatchStorageOption
                ' Oracle or DB2 forces True whatever the storage option says. For example, with
                ' BatchStorageOption False on Oracle, the result is True.
                If KfxConfig.IsDBMSOracle Or KfxConfig.IsDBMSIbmDb2 Then _IsBatchInSQL = True
                KfxConfig = Nothing
                _IsBatchInSQLSet = True
                Return _IsBatchInSQL
            End If
        End Get
    End Property


    Public ReadOnly Property BatchDBFolder As String
        Get
            ' A cached value is returned without another registry read.
            If _BatchDBFolder IsNot Nothing Then Return _BatchDBFolder
            Using RegKC As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Kofax Image Products\Ascent Capture\3.0", False)
                ' For example, a ServerPath of "X:\Data" gives "X:\Data\BatchDB".
                _BatchDBFolder = Path.Combine(RegKC.GetValue("ServerPath").ToString, "BatchDB")
                RegKC.Close()
            End Using
            Return _BatchDBFolder
        End Get
    End Property

    Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown
        If BatchCatConnection.IsOpen() Then
            BatchCatConnection.Close()
        End If
        BatchCatConnection = Nothing
        ' The batch database connection may never have been set, so it is checked for Nothing
        ' before IsOpen.
        If BatchDatabaseConnection IsNot Nothing AndAlso BatchDatabaseConnection.IsOpen() Then
            BatchDatabaseConnection.Close()
        End If
    End Sub

    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        Using RegKC As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Kofax Image Products\Ascent Capture\3.0", False)
            ' Concatenating with "" turns a missing registry value into an empty string, so it
            ' fails every comparison and the program ends.
            If "" & RegKC.GetValue("CurrentVersion") <> "10.1" AndAlso
                "" & RegKC.GetValue("CurrentVersion") <> "10.2" AndAlso
                "" & RegKC.GetValue("CurrentVersion") <> "11.0" AndAlso
                "" & RegKC.GetValue("CurrentVersion") <> "11.1" Then
                MessageBox.Show("This version of the Batch Removal and Export Utility requires Kofax Capture 10.1, 10.2, 11.0 or 11.1", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End
            End If
        End Using

        Me.ShowSplashScreen()

        ' End stops the process at once, so no later startup step runs for a non-administrator.
        If Not My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator) Then
            MessageBox.Show(My.Resources.MustBeAdminMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If

        ' Weekly files in My Documents, with a date and time on each entry.
        With My.Application.Log.DefaultFileLogWriter
            .Location = Logging.LogFileLocation.Custom
            .CustomLocation = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            .BaseFileName = "KC Batch Removal And Export Utility"
            .LogFileCreationSchedule = Logging.LogFileCreationScheduleOption.Weekly
            .TraceOutputOptions = TraceOptions.DateTime
        End With

        ' The workspace and catalog connection are created here, so the lazy getters find them
        ' already set.
        _KofaxCaptureWorkspace = New Kofax.KfxDb.KfxWorkspace
        _KofaxCaptureWorkspace.Password = "<KFX_WORKSPACE_PASSWORD>"
        _BatchCatConnection = KofaxCaptureWorkspace.GetACSystemConnection()
    End Sub

    Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
        ' Logged as Critical through the shared log, so CloseSharedLog flushes the entry when the
        ' program shuts down.
        My.Application.Log.WriteException(e.Exception, TraceEventType.Critical, My.Resources.UnhandledExcaption)
    End Sub

    ''' <summary>
    ''' Event handler to resolve assemblies
    ''' </summary>
    Private Function AppDom_AssemblyResolve(ByVal sender As Object, ByVal args As System.ResolveEventArgs) As System.Reflection.Assembly Handles AppDom.AssemblyResolve
        Dim RetVal As Assembly
        Try
            Using RegKC As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Kofax Image Products\Ascent Capture\3.0", False)
                RetVal = Assembly.LoadFrom(Path.Combine(RegKC.GetValue("ExePath").ToString, args.Name.Split(","c)(0) & ".dll"))
            End Using
        Catch ex As Exception
            ' Any failure, such as a missing key or file, returns Nothing, so the runtime reports
            ' the original load failure.
            RetVal = Nothing
        End Try
        Return RetVal
    End Function

End Class
End Namespace
