Imports Kofax.KfxDb
Imports App = KC_Batch_Removal_and_Export_Utility.My.MyProject

''' <summary>
''' Each test installs the sample batches afresh with UI.Run(True, ...), so every test starts from
''' the same six rows and no ticks or edits carry over from another test.
''' </summary>
Public Class SelectionTests

    ''' <summary>
    ''' Returns the texts of the ticked rows in list order, which lets the assertions compare exact
    ''' sequences of batch IDs.
    ''' </summary>
    Private Shared Function Ticked(ByVal form As MainForm) As String()
        Return form.ListView1.CheckedItems.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
    End Function

    ''' <summary>
    ''' Clears the selection first so that only the named row is selected; Single throws if no row,
    ''' or more than one row, has that text.
    ''' </summary>
    Private Shared Sub SelectRow(ByVal form As MainForm, ByVal id As String)
        form.ListView1.SelectedItems.Clear()
        form.ListView1.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = id).Selected = True
    End Sub

    <Fact>
    Public Sub RefreshReloadsTheListAndTheFindListsFromTheCatalog()
        UI.Run(True, Sub()
                         Dim form As MainForm = UI.MainForm()
                         ' The find form is opened before the catalog changes, so the later
                         ' assertion shows that Refresh updates a form that is already loaded.
                         form.FilterToolStripMenuItem.PerformClick()
                         ' Adds row 40 with a new class and deletes row 30, so after the refresh
                         ' the list must gain 40, lose 30 and offer the new class.
                         CType(_BatchCatConnection, KfxConnection).Run("INSERT INTO BatchCatalog (ExternalBatchID, BatchName, ProcessID, State, ClassName, CreationDate) VALUES (@p0, @p1, 1, 2, @p2, '2026-12-15 12:00:00');DELETE FROM BatchCatalog WHERE ExternalBatchID=@p3;", 40, "Receipts", "Receipts", 30)
                         form.RefreshToolstripButton.PerformClick()
                         Assert.Equal({"26", "27", "28", "29", "40", "255"}, form.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                         Assert.Contains("Receipts", App.Forms.FindAndSelect.cboBatchClass.Items.Cast(Of String))
                     End Sub)
    End Sub

    <Fact>
    Public Sub SelectMenuTicksRowsAndTheStatusBarCountsThem()
        UI.Run(True, Sub()
                         Dim form As MainForm = UI.MainForm()
                         form.SelectAllToolStripMenuItem.PerformClick()
                         Assert.Equal(6, Ticked(form).Length)
                         Assert.Equal("6 of 6 items selected", form.SelectedCountToolStripStatusLabel.Text)
                         ' Inverting a full selection must leave nothing ticked.
                         form.InvertSelectionToolStripMenuItem.PerformClick()
                         Assert.Empty(Ticked(form))
                         ' Index 2 is row 28, ticked by hand so that the next menu command is
                         ' checked against a tick that already exists.
                         form.ListView1.Items(2).Checked = True
                         SelectRow(form, "26")
                         ' The command acts on the selected row 26; the expected ticks show that
                         ' ticks already present are kept.
                         form.SelectForCurrentQueueToolStripMenuItem.PerformClick()
                         Assert.Equal({"26", "28", "29"}, Ticked(form))
                         Assert.Equal("3 of 6 items selected", form.SelectedCountToolStripStatusLabel.Text)
                         form.SelectNoneToolStripMenuItem.PerformClick()
                         ' SelectRow was not called again, so row 26 is still the current row.
                         form.SelectForCurrentStatusToolStripMenuItem.PerformClick()
                         Assert.Equal({"26", "255"}, Ticked(form))
                         SelectRow(form, "29")
                         ' Rows 28, 29 and 30 are added to the earlier ticks on 26 and 255.
                         form.SelectForCurrentBatchClassToolStripMenuItem.PerformClick()
                         Assert.Equal({"26", "28", "29", "30", "255"}, Ticked(form))
                         form.InvertSelectionToolStripMenuItem.PerformClick()
                         Assert.Equal({"27"}, Ticked(form))
                     End Sub)
    End Sub

    <Fact>
    Public Sub FindAndSelectTicksTheRowsThatMeetItsConditions()
        UI.Run(True, Sub()
                         Dim form As MainForm = UI.MainForm()
                         form.FilterToolStripMenuItem.PerformClick()
                         Dim find As FindAndSelect = App.Forms.FindAndSelect
                         ' Each list begins with an empty entry, which leaves that condition
                         ' unset.
                         Assert.Equal({"", "Validation", "Scan", "Release"}, find.cboQueue.Items.Cast(Of String))
                         Assert.Equal({"", "Ready", "In Progress", "Suspended", "Error", "Completed"}, find.cboStatus.Items.Cast(Of String))
                         Assert.Equal({"", "Invoices", "Claims"}, find.cboBatchClass.Items.Cast(Of String))
                         ' Clicks Find, answers whatever dialog it shows with reply, then returns
                         ' the rows that end up ticked.
                         Dim Search As Func(Of DialogResult, String()) = Function(reply)
                                                                             UI.Answering(reply, AddressOf find.btnFind.PerformClick)
                                                                             Return Ticked(form)
                                                                         End Function

                         form.ListView1.Items(0).Checked = True
                         find.txtBatchName.Text = " claims "
                         ' Row 26 was ticked beforehand and stays ticked after the No answer; the
                         ' padding and lower case in the name must not stop 28, 29 and 30 from
                         ' matching.
                         Assert.Equal({"26", "28", "29", "30"}, Search(DialogResult.No))
                         find.txtBatchName.Text = ""
                         find.cboQueue.Text = "Scan"
                         find.cboStatus.Text = "Suspended"
                         ' Only row 28 remains, so a Yes answer replaces the earlier ticks instead
                         ' of adding to them.
                         Assert.Equal({"28"}, Search(DialogResult.Yes))
                         ' With Or chosen, a row matches if it meets either the queue condition or
                         ' the status condition.
                         find.rdoOr.Checked = True
                         find.cboStatus.Text = "Ready"
                         Assert.Equal({"26", "27", "28", "255"}, Search(DialogResult.Yes))
                         find.cboQueue.Text = "Release"
                         ' A Cancel answer leaves the ticks from the previous search, even though
                         ' the queue condition has changed.
                         Assert.Equal({"26", "27", "28", "255"}, Search(DialogResult.Cancel))

                         find.rdoAnd.Checked = True
                         find.cboQueue.Text = ""
                         find.cboStatus.Text = ""
                         ' Each bound takes in its whole day, whatever time of day the picker holds.
                         find.dtStart.Value = #12/1/2026 11:00:00 PM#
                         find.dtStart.Checked = True
                         Assert.Equal({"27", "29", "255"}, Search(DialogResult.Yes))
                         ' An unchecked picker sets no bound, so only the end date limits this
                         ' search.
                         find.dtStart.Checked = False
                         find.dtEnd.Value = #10/15/2026 1:00:00 AM#
                         find.dtEnd.Checked = True
                         Assert.Equal({"28", "30"}, Search(DialogResult.Yes))
                         find.dtStart.Value = #11/2/2026 11:00:00 PM#
                         ' With both bounds checked, the rows must fall inside the range.
                         find.dtStart.Checked = True
                         find.dtEnd.Value = #12/10/2026 1:00:00 AM#
                         Assert.Equal({"26", "27", "29"}, Search(DialogResult.Yes))
                     End Sub)
    End Sub

End Class
