Imports System.IO
Imports App = KC_Batch_Removal_and_Export_Utility.My.MyProject

''' <summary>
''' Drives the main form's options and menus through UI.Run. It checks which option controls each
''' choice enables, that both Browse buttons copy the folder browser's path into their boxes, and
''' that the menus switch tabs and show the About box. It also checks that the application's
''' shutdown closes and clears the catalog connection. The first theory runs once with batches kept
''' in the catalog and once with a database file per batch, because only the second enables batch
''' database backup.
''' </summary>
Public Class OptionsTests

    <Theory, InlineData(True), InlineData(False)>
    Public Sub OptionControlsFollowTheBackupXmlAndCredentialsChoices(ByVal batchesInCatalog As Boolean)
        UI.Run(batchesInCatalog, Sub()
                                     Dim form As MainForm = UI.MainForm()
                                     ' Clearing the box first lets the test show the XML option
                                     ' disabled and then show the default My KC Backup folder
                                     ' under My Documents filled in once image backup is ticked.
                                     form.txtBatchDatabaseFolder.Text = ""
                                     Assert.False(form.chkCreateBatchXMLFiles.Enabled)
                                     form.chkBackupBatchImages.Checked = True
                                     Assert.Equal(Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "My KC Backup"), form.txtBatchDatabaseFolder.Text)
                                     Assert.True(form.btnBrowseBackupFolder.Enabled)
                                     ' Backing up batch databases is offered only when each batch
                                     ' has its own database file.
                                     Assert.Equal(Not batchesInCatalog, form.chkBackupBatchDatabases.Enabled)
                                     ' Credentials and the other-folder choice stay disabled until
                                     ' XML files are chosen.
                                     Assert.False(form.chkWriteCredentials.Enabled)
                                     Assert.False(form.rdoOtherFolder.Enabled)

                                     form.chkCreateBatchXMLFiles.Checked = True
                                     Assert.True(form.chkCustomStorageStrings.Enabled)
                                     Assert.True(form.txtXMLCreateFolder.Enabled)
                                     ' Sending the XML to the image folder leaves the XML folder
                                     ' box and its Browse button with nothing to do, so both go
                                     ' disabled.
                                     form.rdoImageFolder.Checked = True
                                     Assert.False(form.txtXMLCreateFolder.Enabled)
                                     Assert.False(form.btnBrowseXMLFolder.Enabled)
                                     Assert.False(form.txtUserName.Enabled)
                                     form.chkWriteCredentials.Checked = True
                                     Assert.True(form.txtUserName.Enabled)

                                     ' Unticking image backup disables everything that depends on
                                     ' it, including the user name box, even though write
                                     ' credentials is still ticked.
                                     form.chkBackupBatchImages.Checked = False
                                     Assert.False(form.gbChosenFolder.Enabled)
                                     Assert.False(form.chkCreateBatchXMLFiles.Enabled)
                                     Assert.False(form.chkPreserveBatches.Enabled)
                                     Assert.False(form.txtUserName.Enabled)
                                 End Sub)
    End Sub

    <Fact>
    Public Sub BrowseButtonsPutTheChosenFolderInTheirBoxes()
        UI.Run(True, Sub()
                         Dim form As MainForm = UI.MainForm()
                         form.OptionsToolStripMenuItem.PerformClick()
                         ' Both boxes are ticked so that both Browse buttons are enabled.
                         form.chkBackupBatchImages.Checked = True
                         form.chkCreateBatchXMLFiles.Checked = True
                         For Each pair As Tuple(Of Button, Control) In {Tuple.Create(form.btnBrowseBackupFolder, CType(form.txtBatchDatabaseFolder, Control)), Tuple.Create(form.btnBrowseXMLFolder, CType(form.txtXMLCreateFolder, Control))}
                             ' The box is preset to another path, so the assertion proves that the
                             ' dialog's choice replaced it.
                             pair.Item2.Text = "/tmp"
                             ' The last argument puts UI.ServerPath into the folder dialog's
                             ' SelectedPath, and that is the value the box is expected to receive.
                             UI.Answering(DialogResult.OK, AddressOf pair.Item1.PerformClick, Sub() form.FolderBrowserDialog1.SelectedPath = UI.ServerPath)
                             Assert.Equal(UI.ServerPath, pair.Item2.Text)
                         Next
                     End Sub)
    End Sub

    <Fact>
    Public Sub ViewHelpAndExitMenus()
        UI.Run(True, Sub()
                         Dim form As MainForm = UI.MainForm()
                         form.OptionsToolStripMenuItem.PerformClick()
                         ' Options selects the second tab and Batches the first.
                         Assert.Equal(1, form.TabControl1.SelectedIndex)
                         form.BatchesToolStripMenuItem.PerformClick()
                         Assert.Equal(0, form.TabControl1.SelectedIndex)
                         For Each about As ToolStripItem In {form.AboutToolStripMenuItem, CType(form.AboutToolStripButton, ToolStripItem)}
                             ' The menu item and the toolbar button each give one text: the About
                             ' box caption, which is AboutX0 filled with the application title.
                             Assert.Equal({"About KC Batch Removal and Export Utility"}, UI.Answering(DialogResult.OK, AddressOf about.PerformClick))
                         Next
                         ' The connection is captured before Exit because the shutdown below is
                         ' expected to close it and also set the field to Nothing.
                         Dim catalog As Kofax.IKfxDb.IKfxConnection = _BatchCatConnection
                         form.ExitToolStripMenuItem.PerformClick()
                         Assert.True(form.IsDisposed)
                         ' OnShutdown is a non-public instance method, so the test reaches it
                         ' through reflection and calls it itself.
                         App.Application.GetType().GetMethod("OnShutdown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(App.Application, Nothing)
                         Assert.False(catalog.IsOpen())
                         Assert.Null(_BatchCatConnection)
                     End Sub)
    End Sub

End Class
