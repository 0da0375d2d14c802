Imports System.IO
Imports System.Xml
Imports AppResources = KC_Batch_Removal_and_Export_Utility.My.Resources.Resources

Public Class ProcessTests

    Private ReadOnly Backup As String = Path.Combine(UI.ServerPath & "Backup")

    Private Sub Tick(ByVal form As MainForm, ParamArray ids As String())
        For Each item As ListViewItem In form.ListView1.Items
            item.Checked = ids.Contains(item.Text)
        Next
    End Sub

    Private Function Process(ByVal form As MainForm, ByVal reply As DialogResult) As List(Of String)
        Return UI.Answering(reply, Sub()
                                       form.ProcessToolStripMenuItem.PerformClick()
                                       UI.WaitFor(Function() Not form.BackgroundWorker1.IsBusy AndAlso form.ExitToolStripMenuItem.Enabled)
                                   End Sub)
    End Function

    <Theory, InlineData(True), InlineData(False)>
    Public Sub ProcessBacksUpExportsAndRemovesTheTickedBatches(ByVal batchesInCatalog As Boolean)
        UI.Run(batchesInCatalog, Sub()
                                     If Directory.Exists(Backup) Then Directory.Delete(Backup, True)
                                     Dim form As MainForm = UI.MainForm()
                                     form.chkBackupBatchImages.Checked = True
                                     form.txtBatchDatabaseFolder.Text = Backup
                                     form.chkBackupBatchDatabases.Checked = True
                                     form.chkCreateBatchXMLFiles.Checked = True
                                     form.rdoImageFolder.Checked = True
                                     Tick(form, "26", "255")
                                     Dim messages As List(Of String) = Process(form, DialogResult.Yes)
                                     Assert.Equal({AppResources.TheBackupFolderDoesNotExistCreateIt}, messages)
                                     Assert.Equal("Operation Completed", form.ToolStripStatusLabel1.Text)
                                     Assert.True(File.Exists(Path.Combine(Backup, "0000001A", "400", "250.TIF")))
                                     Assert.True(File.Exists(Path.Combine(Backup, "0000001A.OCR", "00000001.OCR")))
                                     Assert.True(File.Exists(Path.Combine(Backup, "000000FF.XML")))
                                     Assert.Equal(Not batchesInCatalog, File.Exists(Path.Combine(Backup, "0000001A.mdb")))
                                     Assert.Equal({"27", "28", "29", "30"}, form.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(t) t))
                                     Assert.False(Directory.Exists(Path.Combine(UI.ServerPath, "Images", "0000001A")))
                                 End Sub)
    End Sub

End Class
