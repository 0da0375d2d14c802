<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FindAndSelect
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblBatchName = New System.Windows.Forms.Label()
        Me.txtBatchName = New System.Windows.Forms.TextBox()
        Me.lblClassName = New System.Windows.Forms.Label()
        Me.cboBatchClass = New System.Windows.Forms.ComboBox()
        Me.btnFind = New System.Windows.Forms.Button()
        Me.lblQueue = New System.Windows.Forms.Label()
        Me.cboQueue = New System.Windows.Forms.ComboBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.cboStatus = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdoOr = New System.Windows.Forms.RadioButton()
        Me.rdoAnd = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtStart = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtEnd = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblBatchName
        '
        Me.lblBatchName.AutoSize = True
        Me.lblBatchName.Location = New System.Drawing.Point(12, 17)
        Me.lblBatchName.Name = "lblBatchName"
        Me.lblBatchName.Size = New System.Drawing.Size(35, 13)
        Me.lblBatchName.TabIndex = 0
        Me.lblBatchName.Text = "&Name"
        '
        'txtBatchName
        '
        Me.txtBatchName.Location = New System.Drawing.Point(57, 14)
        Me.txtBatchName.Name = "txtBatchName"
        Me.txtBatchName.Size = New System.Drawing.Size(245, 20)
        Me.txtBatchName.TabIndex = 1
        '
        'lblClassName
        '
        Me.lblClassName.AutoSize = True
        Me.lblClassName.Location = New System.Drawing.Point(12, 43)
        Me.lblClassName.Name = "lblClassName"
        Me.lblClassName.Size = New System.Drawing.Size(32, 13)
        Me.lblClassName.TabIndex = 2
        Me.lblClassName.Text = "&Class"
        '
        'cboBatchClass
        '
        Me.cboBatchClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBatchClass.FormattingEnabled = True
        Me.cboBatchClass.Location = New System.Drawing.Point(57, 40)
        Me.cboBatchClass.Name = "cboBatchClass"
        Me.cboBatchClass.Size = New System.Drawing.Size(245, 21)
        Me.cboBatchClass.TabIndex = 3
        '
        'btnFind
        '
        Me.btnFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFind.Location = New System.Drawing.Point(314, 12)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(75, 23)
        Me.btnFind.TabIndex = 10
        Me.btnFind.Text = "Select"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'lblQueue
        '
        Me.lblQueue.AutoSize = True
        Me.lblQueue.Location = New System.Drawing.Point(12, 71)
        Me.lblQueue.Name = "lblQueue"
        Me.lblQueue.Size = New System.Drawing.Size(39, 13)
        Me.lblQueue.TabIndex = 4
        Me.lblQueue.Text = "&Queue"
        '
        'cboQueue
        '
        Me.cboQueue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboQueue.FormattingEnabled = True
        Me.cboQueue.Location = New System.Drawing.Point(57, 68)
        Me.cboQueue.Name = "cboQueue"
        Me.cboQueue.Size = New System.Drawing.Size(245, 21)
        Me.cboQueue.TabIndex = 5
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(12, 98)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(37, 13)
        Me.lblStatus.TabIndex = 6
        Me.lblStatus.Text = "&Status"
        '
        'cboStatus
        '
        Me.cboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStatus.FormattingEnabled = True
        Me.cboStatus.Location = New System.Drawing.Point(57, 95)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Size = New System.Drawing.Size(245, 21)
        Me.cboStatus.TabIndex = 7
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdoOr)
        Me.GroupBox1.Controls.Add(Me.rdoAnd)
        Me.GroupBox1.Location = New System.Drawing.Point(57, 234)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(245, 69)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Selection &Logic"
        '
        'rdoOr
        '
        Me.rdoOr.AutoSize = True
        Me.rdoOr.Location = New System.Drawing.Point(7, 43)
        Me.rdoOr.Name = "rdoOr"
        Me.rdoOr.Size = New System.Drawing.Size(212, 17)
        Me.rdoOr.TabIndex = 1
        Me.rdoOr.Text = "Batches can meet any search condition"
        Me.rdoOr.UseVisualStyleBackColor = True
        '
        'rdoAnd
        '
        Me.rdoAnd.AutoSize = True
        Me.rdoAnd.Checked = True
        Me.rdoAnd.Location = New System.Drawing.Point(7, 20)
        Me.rdoAnd.Name = "rdoAnd"
        Me.rdoAnd.Size = New System.Drawing.Size(214, 17)
        Me.rdoAnd.TabIndex = 0
        Me.rdoAnd.TabStop = True
        Me.rdoAnd.Text = "Batches must meet all search conditions"
        Me.rdoAnd.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dtEnd)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.dtStart)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(57, 122)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(245, 106)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Batch Creation &Date"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "After"
        '
        'dtStart
        '
        Me.dtStart.Checked = False
        Me.dtStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtStart.Location = New System.Drawing.Point(13, 36)
        Me.dtStart.Name = "dtStart"
        Me.dtStart.ShowCheckBox = True
        Me.dtStart.Size = New System.Drawing.Size(226, 20)
        Me.dtStart.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Before"
        '
        'dtEnd
        '
        Me.dtEnd.Checked = False
        Me.dtEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtEnd.Location = New System.Drawing.Point(13, 75)
        Me.dtEnd.Name = "dtEnd"
        Me.dtEnd.ShowCheckBox = True
        Me.dtEnd.Size = New System.Drawing.Size(226, 20)
        Me.dtEnd.TabIndex = 3
        '
        'FindAndSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(401, 321)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cboStatus)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cboQueue)
        Me.Controls.Add(Me.lblQueue)
        Me.Controls.Add(Me.btnFind)
        Me.Controls.Add(Me.cboBatchClass)
        Me.Controls.Add(Me.lblClassName)
        Me.Controls.Add(Me.txtBatchName)
        Me.Controls.Add(Me.lblBatchName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FindAndSelect"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Find And Select"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblBatchName As System.Windows.Forms.Label
    Friend WithEvents txtBatchName As System.Windows.Forms.TextBox
    Friend WithEvents lblClassName As System.Windows.Forms.Label
    Friend WithEvents cboBatchClass As System.Windows.Forms.ComboBox
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents lblQueue As System.Windows.Forms.Label
    Friend WithEvents cboQueue As System.Windows.Forms.ComboBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents cboStatus As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoOr As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAnd As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dtStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
