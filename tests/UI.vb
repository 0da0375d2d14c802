Imports System.Collections.Concurrent
Imports System.IO
Imports System.Threading
Imports App = KC_Batch_Removal_and_Export_Utility.My.MyProject

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test on the one thread that owns the program's forms, as the program's own UI thread
''' does, and answers its message boxes.
''' </summary>
Friend Module UI

    Public ReadOnly ServerPath As String = Path.Combine(Path.GetTempPath(), "KCStandInHostTests")
    Private ReadOnly Work As New BlockingCollection(Of Action)

    Sub New()
        Dim worker As New Thread(Sub()
                                     For Each item As Action In Work.GetConsumingEnumerable()
                                         item()
                                     Next
                                 End Sub) With {.IsBackground = True}
        worker.SetApartmentState(ApartmentState.STA)
        worker.Start()
    End Sub

    ''' <summary>
    ''' Installs the sample batches afresh in the given storage mode, points the program at them as
    ''' its Startup does, runs body on the UI thread and then closes the program's forms.
    ''' </summary>
    Public Sub Run(ByVal batchesInCatalog As Boolean, ByVal body As Action)
        Dim done As New Threading.Tasks.TaskCompletionSource(Of Boolean)
        Work.Add(Sub()
                     Try
                         InstallHost.Install(batchesInCatalog, ServerPath)
                         _IsBatchInSQLSet = False
                         _BatchDBFolder = Nothing
                         If _BatchCatConnection IsNot Nothing Then _BatchCatConnection.Close()
                         _BatchCatConnection = App.Application.KofaxCaptureWorkspace.GetACSystemConnection()
                         _BatchCatConnection.Open()
                         body()
                         done.SetResult(True)
                     Catch ex As Exception
                         done.SetException(ex)
                     Finally
                         App.Forms.FindAndSelect = Nothing
                         App.Forms.AboutBox = Nothing
                         App.Forms.MainForm = Nothing
                     End Try
                 End Sub)
        done.Task.GetAwaiter().GetResult()
    End Sub

    ''' <summary>
    ''' The main form, shown and so loaded.
    ''' </summary>
    Public Function MainForm() As MainForm
        App.Forms.MainForm.Show()
        Return App.Forms.MainForm
    End Function

    ''' <summary>
    ''' Pumps messages until the condition holds; fails after 30 seconds.
    ''' </summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While Not condition()
            Assert.True(watch.Elapsed.TotalSeconds < 30, "timed out")
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>
    ''' Runs action, answering every modal dialog it shows with reply, after running whileOpen.
    ''' Returns their texts: a message box's message, else the dialog's caption.
    ''' </summary>
    Public Function Answering(ByVal reply As DialogResult, ByVal action As Action, Optional ByVal whileOpen As Action = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Using timer As New Windows.Forms.Timer With {.Interval = 20}
            AddHandler timer.Tick, Sub()
                                       For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList()
                                           Dim message As Reflection.FieldInfo = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                           texts.Add(If(message Is Nothing, box.Text, CStr(message.GetValue(box))))
                                           If whileOpen IsNot Nothing Then whileOpen()
                                           box.DialogResult = reply
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return texts
    End Function

End Module
