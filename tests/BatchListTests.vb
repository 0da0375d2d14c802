''' <summary>
''' Checks how the main form lists the sample catalog's batches: the queue groups and their order,
''' the item count, and the columns and status colour of batch 26.
''' </summary>
Public Class BatchListTests

    <Fact>
    Public Sub MainFormListsTheCatalogsBatchesByQueue()
        UI.Run(True, Sub()
                         Dim form As MainForm = UI.MainForm()
                         Assert.Equal({"Scan", "Validation", "Release"}, form.ListView1.Groups.Cast(Of ListViewGroup).Select(Function(g) g.Header))
                         Assert.Equal(6, form.ListView1.Items.Count)
                         ' Single fails unless exactly one item has the text 26, so duplicate IDs
                         ' would also fail the test.
                         Dim batch As ListViewItem = form.ListView1.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "26")
                         Assert.Equal("Validation", batch.Group.Header)
                         ' The expected date is formatted with the current culture's ToString, so
                         ' the form must format it the same way for this to pass.
                         Assert.Equal({"26", "Invoices November", "Validation", "Ready", "Invoices", #11/2/2026 9:30:00 AM#.ToString}, batch.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
                         Assert.Equal(Color.Green, batch.SubItems(3).BackColor)
                     End Sub)
    End Sub

End Class
