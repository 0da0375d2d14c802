Imports System.IO
Imports Kofax.KfxDb
Imports App = KC_Batch_Removal_and_Export_Utility.My.MyProject
Imports AppResources = KC_Batch_Removal_and_Export_Utility.My.Resources.Resources

Public Class ProcessTests

    ''' <summary>
    ''' The path is built by string concatenation rather than Path.Combine, so unless UI.ServerPath
    ''' ends with a separator it names a sibling ending in Backup, not a folder inside the server
    ''' folder.
    ''' </summary>
    Private ReadOnly Backup As String = UI.ServerPath & "Backup"

    ''' <summary>
    ''' These are in list order, not sorted; callers sort them when order is not under test.
    ''' </summary>
    Private Function Items(ByVal form As MainForm) As String()
        Return form.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
    End Function

    ''' <summary>
    ''' The main form set to back up into an empty Backup folder and write batch XML files.
    ''' </summary>
    Private Function BackingUp() As MainForm
        ' Deleting the folder means the first run of a test finds the backup folder missing,
        ' unless the test creates it, which is why callers expect the create prompt.
        If Directory.Exists(Backup) Then Directory.Delete(Backup, True)
        Dim form As MainForm = UI.MainForm()
        ' Image backup is ticked before the XML box because the XML box stays disabled until then,
        ' and the folder text is set after the tick so it replaces the default path that the tick
        ' fills in.
        form.chkBackupBatchImages.Checked = True
        form.txtBatchDatabaseFolder.Text = Backup
        form.chkCreateBatchXMLFiles.Checked = True
        Return form
    End Function

    Private Sub Tick(ByVal form As MainForm, ParamArray ids As String())
        For Each item As ListViewItem In form.ListView1.Items
            ' Every item is set, so any item not listed is unticked; Tick(form) with no IDs
            ' unticks them all.
            item.Checked = ids.Contains(item.Text)
        Next
    End Sub

    Private Function Process(ByVal form As MainForm, ByVal reply As DialogResult) As List(Of String)
        Return UI.Answering(reply, Sub()
                                       form.ProcessToolStripMenuItem.PerformClick()
                                       ' Waiting for both conditions covers a run that the option
                                       ' checks refuse, where the worker never starts, and a real
                                       ' run, during which the menus stay disabled (see the last
                                       ' test).
                                       UI.WaitFor(Function() Not form.BackgroundWorker1.IsBusy AndAlso form.ExitToolStripMenuItem.Enabled)
                                   End Sub)
    End Function

    <Theory, InlineData(True), InlineData(False)>
    Public Sub ProcessBacksUpExportsAndRemovesTheTickedBatches(ByVal batchesInCatalog As Boolean)
        UI.Run(batchesInCatalog, Sub()
                                     Dim form As MainForm = BackingUp()
                                     ' In catalog mode this box is disabled, and the .mdb
                                     ' assertion below expects a database backup only in file
                                     ' mode.
                                     form.chkBackupBatchDatabases.Checked = True
                                     form.rdoImageFolder.Checked = True
                                     Tick(form, "26", "255")
                                     ' Yes accepts the prompt to create the missing backup folder,
                                     ' which is the only message expected.
                                     Dim messages As List(Of String) = Process(form, DialogResult.Yes)
                                     Assert.Equal({AppResources.TheBackupFolderDoesNotExistCreateIt}, messages)
                                     Assert.Equal("Operation Completed", form.ToolStripStatusLabel1.Text)
                                     ' The progress value equals the two ticked batches.
                                     Assert.Equal(2, form.ToolStripProgressBar1.Value)
                                     ' Page 250 of batch 26 lies in folder 400, following
                                     ' InstallHost's rule pageID + 200 - pageID Mod 200: 250 + 200
                                     ' - 50 = 400.
                                     Assert.True(File.Exists(Path.Combine(Backup, "0000001A", "400", "250.TIF")))
                                     Assert.True(File.Exists(Path.Combine(Backup, "0000001A.OCR", "00000001.OCR")))
                                     Assert.True(File.Exists(Path.Combine(Backup, "000000FF.XML")))
                                     Assert.Equal(Not batchesInCatalog, File.Exists(Path.Combine(Backup, "0000001A.mdb")))
                                     ' The IDs are sorted because only membership matters here: of
                                     ' the six sample batches, 26 and 255 are gone.
                                     Assert.Equal({"27", "28", "29", "30"}, Items(form).OrderBy(Function(t) t))
                                     Assert.False(Directory.Exists(Path.Combine(UI.ServerPath, "Images", "0000001A")))
                                 End Sub)
    End Sub

    <Fact>
    Public Sub ProcessChecksItsOptionsBeforeItStarts()
        UI.Run(True, Sub()
                         Dim form As MainForm = BackingUp()
                         ' An empty backup folder box is refused first, with one message answered
                         ' OK.
                         form.txtBatchDatabaseFolder.Text = ""
                         Tick(form, "26")
                         Assert.Equal({AppResources.PleaseSelectABackupFolder}, Process(form, DialogResult.OK))
                         form.txtBatchDatabaseFolder.Text = Backup
                         ' Answering No to the create prompt gives a second message saying the run
                         ' was not performed, and the folder must not be created.
                         Assert.Equal({AppResources.TheBackupFolderDoesNotExistCreateIt, AppResources.ProcessNotPerformedSinceTheBackupFolderIsR}, Process(form, DialogResult.No))
                         Assert.False(Directory.Exists(Backup))
                         Dim xmlFolder As String = Path.Combine(Backup, "xml")
                         ' Once the backup folder exists, the check moves on to the XML folder, a
                         ' missing subfolder of it, which is refused the same way.
                         Directory.CreateDirectory(Backup)
                         form.txtXMLCreateFolder.Text = xmlFolder
                         Assert.Equal({String.Format(AppResources.TheXMLAutoImportFolderX0DoesNotExistCreate, xmlFolder), String.Format(AppResources.ProcessNotPerformedSinceTheXMLAutoImportFo, xmlFolder)}, Process(form, DialogResult.No))
                         Assert.False(Directory.Exists(xmlFolder))
                         ' Unticking image backup also disables the XML option, so with no batch
                         ' ticked the only message expected is that there is nothing to process.
                         form.chkBackupBatchImages.Checked = False
                         Tick(form)
                         Assert.Equal({AppResources.NoBatchesToProcess}, Process(form, DialogResult.OK))
                         ' None of the refused runs removed a batch.
                         Assert.Equal(6, form.ListView1.Items.Count)
                     End Sub)
    End Sub

    <Fact>
    Public Sub PreservedBatchesStayAndTheirXmlGoesToTheOtherFolder()
        UI.Run(True, Sub()
                         ' Like Backup, this path is a concatenated sibling of the server folder,
                         ' and it is cleared first.
                         Dim xmlFolder As String = Backup & "Xml"
                         If Directory.Exists(xmlFolder) Then Directory.Delete(xmlFolder, True)
                         Dim form As MainForm = BackingUp()
                         form.txtXMLCreateFolder.Text = xmlFolder
                         form.chkPreserveBatches.Checked = True
                         Tick(form, "27")
                         ' The backup and XML folders both start missing, and Yes answers both of
                         ' the messages expected.
                         Assert.Equal(2, Process(form, DialogResult.Yes).Count)
                         Assert.True(File.Exists(Path.Combine(xmlFolder, "0000001B.XML")))
                         Assert.False(File.Exists(Path.Combine(Backup, "0000001B.XML")))
                         ' Batch 27 is 0000001B; its page 10 lies in folder 200, since 10 + 200 -
                         ' 10 Mod 200 = 200.
                         Assert.True(File.Exists(Path.Combine(Backup, "0000001B", "200", "10.TIF")))
                         Assert.Contains("27", Items(form))
                         Assert.True(Directory.Exists(Path.Combine(UI.ServerPath, "Images", "0000001B")))
                     End Sub)
    End Sub

    <Fact>
    Public Sub WithoutImageBackupProcessOnlyRemovesTheTickedBatches()
        ' The test runs in file storage, so removing batch 30 must also delete its own database
        ' file.
        UI.Run(False, Sub()
                          If Directory.Exists(Backup) Then Directory.Delete(Backup, True)
                          Dim form As MainForm = UI.MainForm()
                          ' The folder text names a missing folder, yet no message is expected:
                          ' with image backup unticked, the folder is neither queried nor created.
                          form.txtBatchDatabaseFolder.Text = Backup
                          Tick(form, "30")
                          Assert.Empty(Process(form, DialogResult.OK))
                          Assert.DoesNotContain("30", Items(form))
                          Assert.False(File.Exists(BatchDatabaseFile(30)))
                          ' 0000001E is batch 30 in hex.
                          Assert.False(Directory.Exists(Path.Combine(UI.ServerPath, "Images", "0000001E")))
                          Assert.False(Directory.Exists(Backup))
                      End Sub)
    End Sub

    <Theory, InlineData(True), InlineData(False)>
    Public Sub AFailedBatchIsKeptAndTheRunGoesOn(ByVal batchesInCatalog As Boolean)
        UI.Run(batchesInCatalog, Sub()
                                     If batchesInCatalog Then
                                         ' Batch 28's class is missing, so its XML export fails.
                                         CType(_BatchCatConnection, KfxConnection).Run("UPDATE Batch SET BatchDefID=9 WHERE BatchID=28;")
                                     Else
                                         ' In file storage the batch's database file is removed
                                         ' instead, and opening a missing file fails because the
                                         ' connection uses FailIfMissing.
                                         File.Delete(BatchDatabaseFile(28))
                                     End If
                                     Dim form As MainForm = BackingUp()
                                     ' The backup folder is created up front, so no create prompt
                                     ' joins the single expected message.
                                     Directory.CreateDirectory(Backup)
                                     form.rdoImageFolder.Checked = True
                                     Tick(form, "28", "29")
                                     ' Single requires exactly one message, and that message must
                                     ' report batch 28's failure but not batch 29, which went
                                     ' through and was removed.
                                     Dim message As String = Process(form, DialogResult.OK).Single()
                                     Assert.Contains("Batch ID: 28 - Exception", message)
                                     Assert.DoesNotContain("Batch ID: 29", message)
                                     Assert.Contains("28", Items(form))
                                     Assert.DoesNotContain("29", Items(form))
                                     Assert.Equal("Operation Completed", form.ToolStripStatusLabel1.Text)
                                     ' Without its Batch row batch 30's image folder can't be read, so it is kept.
                                     Dim batch30 As KfxConnection = If(batchesInCatalog, CType(_BatchCatConnection, KfxConnection), New KfxConnection(BatchDatabaseFile(30)))
                                     ' In catalog mode this is the form's own open catalog
                                     ' connection, where Open does nothing; it is left open
                                     ' afterwards so the form can keep using it, and only the
                                     ' separate batch file connection is closed.
                                     batch30.Open()
                                     batch30.Run("DELETE FROM Batch WHERE BatchID=30;")
                                     If Not batchesInCatalog Then batch30.Close()
                                     ' XML export is turned off, so batch 30's failure cannot come
                                     ' from its export.
                                     form.chkCreateBatchXMLFiles.Checked = False
                                     Tick(form, "30")
                                     Assert.Contains("Batch ID: 30 - ", Process(form, DialogResult.OK).Single())
                                     Assert.Contains("30", Items(form))
                                 End Sub)
    End Sub

    <Fact>
    Public Sub WhileRunningTheFormIsLockedAndCancelStopsAfterTheCurrentBatch()
        UI.Run(True, Sub()
                         Dim form As MainForm = UI.MainForm()
                         ' This opens FindAndSelect, reached through its default instance, so the
                         ' test can check that it is locked during the run as well.
                         form.FilterToolStripMenuItem.PerformClick()
                         Dim find As FindAndSelect = App.Forms.FindAndSelect
                         Tick(form, "26", "27", "28")
                         ' Unlike the Process helper, this call does not wait, so the assertions
                         ' below see the run while it is in progress.
                         form.ProcessToolStripMenuItem.PerformClick()
                         Assert.False(form.TabControl1.Enabled)
                         Assert.False(form.ProcessToolStripMenuItem.Enabled)
                         Assert.False(find.cboQueue.Enabled)
                         ' Closing either form while the run is going must be refused, so both
                         ' stay visible.
                         form.Close()
                         find.Close()
                         Assert.True(form.Visible)
                         Assert.True(find.Visible)
                         ' Cancel takes effect after batch 26, so 26 is removed while 27 and 28,
                         ' which were also ticked, stay in the list.
                         form.CancelToolStripMenuItem.PerformClick()
                         UI.WaitFor(Function() form.ProcessToolStripMenuItem.Enabled)
                         Assert.Equal("Operation aborted", form.ToolStripStatusLabel1.Text)
                         Assert.True(find.btnFind.Enabled)
                         ' The IDs are compared in list order, with 255 last.
                         Assert.Equal({"27", "28", "29", "30", "255"}, Items(form))
                     End Sub)
    End Sub

End Class
