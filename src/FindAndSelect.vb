''' <summary>
''' Dialog that ticks batches in MainForm.ListView1. Columns read: 1 name, 2 queue, 3 status, 4
''' class, 5 creation date.
''' </summary>
Public Class FindAndSelect

    ' Load adds these to MainForm's events, and FormClosed takes the same ones off again.
    Private ReadOnly ReloadOptionsHandler As MainForm.UpdatedBatchListEventHandler = Sub() ReloadOptions()
    Private ReadOnly EnabledControlsHandler As MainForm.EnabledControlsEventHandler = AddressOf EnabledControls

    ''' <summary>
    ''' The btnFind state also decides whether this form may close, so leaving it disabled blocks
    ''' closing. Returns b unchanged.
    ''' </summary>
    Private Function EnabledControls(ByVal b As Boolean) As Boolean

        'enable/disable all buttons

        Me.lblBatchName.Enabled = b
        Me.lblClassName.Enabled = b
        Me.lblQueue.Enabled = b
        Me.lblStatus.Enabled = b
        Me.cboBatchClass.Enabled = b
        Me.cboQueue.Enabled = b
        Me.cboStatus.Enabled = b
        Me.txtBatchName.Enabled = b
        Me.GroupBox1.Enabled = b
        Me.rdoAnd.Enabled = b
        Me.rdoOr.Enabled = b
        Me.btnFind.Enabled = b

        Return b
    End Function

    ''' <summary>
    ''' Rebuilds the three lists from the rows now in the batch list. The blank first entry means no
    ''' filter on that field.
    ''' </summary>
    Private Function ReloadOptions() As Boolean

        'reload the option lists

        Dim sClass As String = Me.cboBatchClass.Text
        ' The current choice is read before Clear because clearing drops the selection.
        Me.cboBatchClass.Items.Clear()
        Me.cboBatchClass.Items.Add("")

        Dim sQueue As String = Me.cboQueue.Text
        Me.cboQueue.Items.Clear()
        Me.cboQueue.Items.Add("")

        Dim sStatus As String = Me.cboStatus.Text
        Me.cboStatus.Items.Clear()
        Me.cboStatus.Items.Add("")

        ' Contains compares whole strings with case, so each distinct value is added once.
        For Each oItem As ListViewItem In MainForm.ListView1.Items

            If Not Me.cboBatchClass.Items.Contains(oItem.SubItems(4).Text) Then
                Me.cboBatchClass.Items.Add(oItem.SubItems(4).Text)
            End If

            If Not Me.cboQueue.Items.Contains(oItem.SubItems(2).Text) Then
                Me.cboQueue.Items.Add(oItem.SubItems(2).Text)
            End If

            If Not Me.cboStatus.Items.Contains(oItem.SubItems(3).Text) Then
                Me.cboStatus.Items.Add(oItem.SubItems(3).Text)
            End If
        Next

        ' A previous choice is put back only if some row still has that value. Otherwise the box
        ' stays empty and that criterion is skipped.
        If Me.cboBatchClass.Items.Contains(sClass) Then
            Me.cboBatchClass.Text = sClass
        End If

        If Me.cboQueue.Items.Contains(sQueue) Then
            Me.cboQueue.Text = sQueue
        End If

        If Me.cboStatus.Items.Contains(sStatus) Then
            Me.cboStatus.Text = sStatus
        End If

        Return True
    End Function

    Private Sub FindAndSelect_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Blocks closing while the main form has the controls disabled.
        e.Cancel = Not Me.btnFind.Enabled
        Return
    End Sub

    Private Sub FindAndSelect_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        RemoveHandler MainForm.UpdatedBatchList, ReloadOptionsHandler
        RemoveHandler MainForm.EnabledControls, EnabledControlsHandler
    End Sub

    Private Sub FindAndSelect_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load

        ' Fill the lists once now. Later refreshes come from MainForm.UpdatedBatchList.
        ReloadOptions()

        'handle updating the option lists
        AddHandler MainForm.UpdatedBatchList, ReloadOptionsHandler

        'handle controls during FileSystemWatcher event
        AddHandler MainForm.EnabledControls, EnabledControlsHandler

        Return
    End Sub

    Private Sub btnFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFind.Click

        ' No is the default button, so by default existing ticks are kept.
        Dim bResetBeforeBegin As Boolean = False

        'ask user if any previous selections need to be cleared
        Select Case MessageBox.Show(Me, My.Resources.ClearCurrentSelection, My.Resources.FindAndSelect, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Case Windows.Forms.DialogResult.Yes
                bResetBeforeBegin = True

            Case Windows.Forms.DialogResult.No
                bResetBeforeBegin = False

            Case Windows.Forms.DialogResult.Cancel
                ' Cancel leaves every row as it was.
                Return

            Case Else 'Do Nothing
        End Select

        'process the selection request
        For Each oItem As ListViewItem In MainForm.ListView1.Items

            'reset current selection
            If bResetBeforeBegin Then : oItem.Checked = False : End If

            ' Any active criterion that matches marks the row. In AND mode any active criterion
            ' that fails vetoes it. With no criteria active nothing is ticked.
            Dim bSelectBatch As Boolean = False
            Dim bCriteriaNotMet As Boolean = False

            ' Only the name is a trimmed, case-insensitive substring match. Queue, status and
            ' class must match exactly, with case.
            If Me.txtBatchName.Text.Trim.Length > 0 Then
                If oItem.SubItems(1).Text.ToUpper.Contains(Me.txtBatchName.Text.ToUpper.Trim) Then
                    bSelectBatch = True
                Else
                    'if AND is enabled then we'll deselect this item if one criteria is not met
                    If Me.rdoAnd.Checked Then : bCriteriaNotMet = True : End If
                End If
            End If

            If Me.cboQueue.Text.Length > 0 Then
                If oItem.SubItems(2).Text = Me.cboQueue.Text Then
                    bSelectBatch = True
                Else
                    'if AND is enabled then we'll deselect this item if one criteria is not met
                    If Me.rdoAnd.Checked Then : bCriteriaNotMet = True : End If
                End If
            End If

            If Me.cboStatus.Text.Length > 0 Then
                If oItem.SubItems(3).Text = Me.cboStatus.Text Then
                    bSelectBatch = True
                Else
                    'if AND is enabled then we'll deselect this item if one criteria is not met
                    If Me.rdoAnd.Checked Then : bCriteriaNotMet = True : End If
                End If
            End If

            If Me.cboBatchClass.Text.Length > 0 Then
                If oItem.SubItems(4).Text = Me.cboBatchClass.Text Then
                    bSelectBatch = True
                Else
                    'if AND is enabled then we'll deselect this item if one criteria is not met
                    If Me.rdoAnd.Checked Then : bCriteriaNotMet = True : End If
                End If
            End If

            ' Only one of the three date blocks runs, depending on which pickers are ticked. Both
            ' bounds are inclusive and take in the whole day, whatever time the picker holds. A
            ' column 5 value that Date.Parse cannot read throws and stops the loop, and rows
            ' already processed keep their changes.
            If Me.dtStart.Checked AndAlso Not Me.dtEnd.Checked Then
                If Date.Compare(Date.Parse(oItem.SubItems(5).Text), dtStart.Value.Date) >= 0 Then
                    bSelectBatch = True
                Else
                    'if AND is enabled then we'll deselect this item if one criteria is not met
                    If Me.rdoAnd.Checked Then : bCriteriaNotMet = True : End If
                End If
            End If

            If Me.dtEnd.Checked AndAlso Not Me.dtStart.Checked Then
                If Date.Compare(Date.Parse(oItem.SubItems(5).Text).Date, dtEnd.Value.Date) <= 0 Then
                    bSelectBatch = True
                Else
                    'if AND is enabled then we'll deselect this item if one criteria is not met
                    If Me.rdoAnd.Checked Then : bCriteriaNotMet = True : End If
                End If
            End If

            If Me.dtStart.Checked AndAlso Me.dtEnd.Checked Then
                If Date.Compare(Date.Parse(oItem.SubItems(5).Text).Date, dtEnd.Value.Date) <= 0 AndAlso Date.Compare(Date.Parse(oItem.SubItems(5).Text), dtStart.Value.Date) >= 0 Then
                    bSelectBatch = True
                Else
                    'if AND is enabled then we'll deselect this item if one criteria is not met
                    If Me.rdoAnd.Checked Then : bCriteriaNotMet = True : End If
                End If
            End If

            ' Applied after all criteria so one failure in AND mode overrides earlier matches.
            If bCriteriaNotMet Then : bSelectBatch = False : End If

            ' Rows are only ever ticked here. Unticking happens only through the reset above.
            If bSelectBatch Then
                oItem.Checked = True
            End If
        Next
    End Sub
End Class
