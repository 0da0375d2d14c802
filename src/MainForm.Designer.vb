<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
		Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
		Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
		Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
		Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.SelectedCountToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
		Me.TabControl1 = New System.Windows.Forms.TabControl()
		Me.TabPage1 = New System.Windows.Forms.TabPage()
		Me.ListView1 = New System.Windows.Forms.ListView()
		Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.TabPage2 = New System.Windows.Forms.TabPage()
		Me.gbChosenFolder = New System.Windows.Forms.GroupBox()
		Me.rdoOtherFolder = New System.Windows.Forms.RadioButton()
		Me.rdoImageFolder = New System.Windows.Forms.RadioButton()
		Me.txtXMLCreateFolder = New System.Windows.Forms.TextBox()
		Me.btnBrowseXMLFolder = New System.Windows.Forms.Button()
		Me.txtBatchDatabaseFolder = New System.Windows.Forms.ComboBox()
		Me.chkCustomStorageStrings = New System.Windows.Forms.CheckBox()
		Me.gbUserCredentials = New System.Windows.Forms.GroupBox()
		Me.txtPassword = New System.Windows.Forms.TextBox()
		Me.lblPassword = New System.Windows.Forms.Label()
		Me.txtUserName = New System.Windows.Forms.TextBox()
		Me.lblUserName = New System.Windows.Forms.Label()
		Me.chkWriteCredentials = New System.Windows.Forms.CheckBox()
		Me.chkUnreleasedOnly = New System.Windows.Forms.CheckBox()
		Me.chkPreserveBatches = New System.Windows.Forms.CheckBox()
		Me.btnBrowseBackupFolder = New System.Windows.Forms.Button()
		Me.chkCreateBatchXMLFiles = New System.Windows.Forms.CheckBox()
		Me.chkBackupBatchDatabases = New System.Windows.Forms.CheckBox()
		Me.chkBackupBatchImages = New System.Windows.Forms.CheckBox()
		Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
		Me.BatchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.ProcessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.CancelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
		Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.SelectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.SelectForCurrentQueueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.SelectForCurrentStatusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.SelectForCurrentBatchClassToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
		Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.SelectNoneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.InvertSelectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
		Me.FilterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
		Me.BatchesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
		Me.ProcessButton = New System.Windows.Forms.ToolStripButton()
		Me.CancelToolStripButton = New System.Windows.Forms.ToolStripButton()
		Me.RefreshToolstripButton = New System.Windows.Forms.ToolStripButton()
		Me.AboutToolStripButton = New System.Windows.Forms.ToolStripButton()
		Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
		Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.ToolStripContainer1.BottomToolStripPanel.SuspendLayout()
		Me.ToolStripContainer1.ContentPanel.SuspendLayout()
		Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
		Me.ToolStripContainer1.SuspendLayout()
		Me.StatusStrip1.SuspendLayout()
		Me.TabControl1.SuspendLayout()
		Me.TabPage1.SuspendLayout()
		Me.TabPage2.SuspendLayout()
		Me.gbChosenFolder.SuspendLayout()
		Me.gbUserCredentials.SuspendLayout()
		Me.MenuStrip1.SuspendLayout()
		Me.ToolStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'ToolStripContainer1
		'
		'
		'ToolStripContainer1.BottomToolStripPanel
		'
		Me.ToolStripContainer1.BottomToolStripPanel.Controls.Add(Me.StatusStrip1)
		'
		'ToolStripContainer1.ContentPanel
		'
		Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TabControl1)
		Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(849, 555)
		Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
		Me.ToolStripContainer1.Name = "ToolStripContainer1"
		Me.ToolStripContainer1.Size = New System.Drawing.Size(849, 628)
		Me.ToolStripContainer1.TabIndex = 0
		Me.ToolStripContainer1.Text = "ToolStripContainer1"
		'
		'ToolStripContainer1.TopToolStripPanel
		'
		Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.MenuStrip1)
		Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip1)
		'
		'StatusStrip1
		'
		Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
		Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1, Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.SelectedCountToolStripStatusLabel})
		Me.StatusStrip1.Location = New System.Drawing.Point(0, 0)
		Me.StatusStrip1.Name = "StatusStrip1"
		Me.StatusStrip1.Size = New System.Drawing.Size(849, 24)
		Me.StatusStrip1.TabIndex = 0
		Me.StatusStrip1.Text = "StatusStrip1"
		'
		'ToolStripProgressBar1
		'
		Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
		Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 18)
		Me.ToolStripProgressBar1.Visible = False
		'
		'ToolStripStatusLabel1
		'
		Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
		Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(39, 19)
		Me.ToolStripStatusLabel1.Text = "Ready"
		'
		'ToolStripStatusLabel2
		'
		Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
		Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(674, 19)
		Me.ToolStripStatusLabel2.Spring = True
		'
		'SelectedCountToolStripStatusLabel
		'
		Me.SelectedCountToolStripStatusLabel.BackColor = System.Drawing.SystemColors.Control
		Me.SelectedCountToolStripStatusLabel.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me.SelectedCountToolStripStatusLabel.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me.SelectedCountToolStripStatusLabel.Name = "SelectedCountToolStripStatusLabel"
		Me.SelectedCountToolStripStatusLabel.Size = New System.Drawing.Size(121, 19)
		Me.SelectedCountToolStripStatusLabel.Text = "0 of 0 items selected."
		'
		'TabControl1
		'
		Me.TabControl1.Controls.Add(Me.TabPage1)
		Me.TabControl1.Controls.Add(Me.TabPage2)
		Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TabControl1.Location = New System.Drawing.Point(0, 0)
		Me.TabControl1.Name = "TabControl1"
		Me.TabControl1.SelectedIndex = 0
		Me.TabControl1.Size = New System.Drawing.Size(849, 555)
		Me.TabControl1.TabIndex = 0
		'
		'TabPage1
		'
		Me.TabPage1.Controls.Add(Me.ListView1)
		Me.TabPage1.Location = New System.Drawing.Point(4, 22)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage1.Size = New System.Drawing.Size(841, 529)
		Me.TabPage1.TabIndex = 0
		Me.TabPage1.Text = "Batches"
		Me.TabPage1.UseVisualStyleBackColor = True
		'
		'ListView1
		'
		Me.ListView1.CheckBoxes = True
		Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
		Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
		Me.ListView1.HideSelection = False
		Me.ListView1.Location = New System.Drawing.Point(3, 3)
		Me.ListView1.Name = "ListView1"
		Me.ListView1.Size = New System.Drawing.Size(835, 523)
		Me.ListView1.TabIndex = 0
		Me.ListView1.UseCompatibleStateImageBehavior = False
		Me.ListView1.View = System.Windows.Forms.View.Details
		'
		'ColumnHeader1
		'
		Me.ColumnHeader1.Text = "Batch ID"
		Me.ColumnHeader1.Width = 80
		'
		'ColumnHeader2
		'
		Me.ColumnHeader2.Text = "Name"
		Me.ColumnHeader2.Width = 205
		'
		'ColumnHeader3
		'
		Me.ColumnHeader3.Text = "Queue"
		'
		'ColumnHeader4
		'
		Me.ColumnHeader4.Text = "Status"
		'
		'ColumnHeader5
		'
		Me.ColumnHeader5.Text = "Batch Class"
		Me.ColumnHeader5.Width = 152
		'
		'TabPage2
		'
		Me.TabPage2.Controls.Add(Me.gbChosenFolder)
		Me.TabPage2.Controls.Add(Me.txtBatchDatabaseFolder)
		Me.TabPage2.Controls.Add(Me.chkCustomStorageStrings)
		Me.TabPage2.Controls.Add(Me.gbUserCredentials)
		Me.TabPage2.Controls.Add(Me.chkWriteCredentials)
		Me.TabPage2.Controls.Add(Me.chkUnreleasedOnly)
		Me.TabPage2.Controls.Add(Me.chkPreserveBatches)
		Me.TabPage2.Controls.Add(Me.btnBrowseBackupFolder)
		Me.TabPage2.Controls.Add(Me.chkCreateBatchXMLFiles)
		Me.TabPage2.Controls.Add(Me.chkBackupBatchDatabases)
		Me.TabPage2.Controls.Add(Me.chkBackupBatchImages)
		Me.TabPage2.Location = New System.Drawing.Point(4, 22)
		Me.TabPage2.Name = "TabPage2"
		Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage2.Size = New System.Drawing.Size(632, 535)
		Me.TabPage2.TabIndex = 1
		Me.TabPage2.Text = "Options"
		Me.TabPage2.UseVisualStyleBackColor = True
		'
		'gbChosenFolder
		'
		Me.gbChosenFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.gbChosenFolder.Controls.Add(Me.rdoOtherFolder)
		Me.gbChosenFolder.Controls.Add(Me.rdoImageFolder)
		Me.gbChosenFolder.Controls.Add(Me.txtXMLCreateFolder)
		Me.gbChosenFolder.Controls.Add(Me.btnBrowseXMLFolder)
		Me.gbChosenFolder.Location = New System.Drawing.Point(57, 101)
		Me.gbChosenFolder.Name = "gbChosenFolder"
		Me.gbChosenFolder.Size = New System.Drawing.Size(569, 98)
		Me.gbChosenFolder.TabIndex = 5
		Me.gbChosenFolder.TabStop = False
		Me.gbChosenFolder.Text = "Folder"
		'
		'rdoOtherFolder
		'
		Me.rdoOtherFolder.AutoSize = True
		Me.rdoOtherFolder.Checked = True
		Me.rdoOtherFolder.Location = New System.Drawing.Point(6, 42)
		Me.rdoOtherFolder.Name = "rdoOtherFolder"
		Me.rdoOtherFolder.Size = New System.Drawing.Size(83, 17)
		Me.rdoOtherFolder.TabIndex = 1
		Me.rdoOtherFolder.TabStop = True
		Me.rdoOtherFolder.Text = "Other Folder"
		Me.rdoOtherFolder.UseVisualStyleBackColor = True
		'
		'rdoImageFolder
		'
		Me.rdoImageFolder.AutoSize = True
		Me.rdoImageFolder.Location = New System.Drawing.Point(6, 19)
		Me.rdoImageFolder.Name = "rdoImageFolder"
		Me.rdoImageFolder.Size = New System.Drawing.Size(126, 17)
		Me.rdoImageFolder.TabIndex = 0
		Me.rdoImageFolder.Text = "Image Backup Folder"
		Me.rdoImageFolder.UseVisualStyleBackColor = True
		'
		'txtXMLCreateFolder
		'
		Me.txtXMLCreateFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtXMLCreateFolder.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
		Me.txtXMLCreateFolder.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.FileSystemDirectories
		Me.txtXMLCreateFolder.Enabled = False
		Me.txtXMLCreateFolder.Location = New System.Drawing.Point(28, 65)
		Me.txtXMLCreateFolder.Name = "txtXMLCreateFolder"
		Me.txtXMLCreateFolder.Size = New System.Drawing.Size(454, 20)
		Me.txtXMLCreateFolder.TabIndex = 2
		Me.txtXMLCreateFolder.Text = "C:\ACXMLAID"
		Me.ToolTip1.SetToolTip(Me.txtXMLCreateFolder, "Folder in which to create Batch Auto-Import XML files." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "By default, the XML Auto-" & _
                "Import module searches for XML files in C:\ACXMLAID.")
		'
		'btnBrowseXMLFolder
		'
		Me.btnBrowseXMLFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnBrowseXMLFolder.Enabled = False
		Me.btnBrowseXMLFolder.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnBrowseXMLFolder.Location = New System.Drawing.Point(488, 63)
		Me.btnBrowseXMLFolder.Name = "btnBrowseXMLFolder"
		Me.btnBrowseXMLFolder.Size = New System.Drawing.Size(75, 23)
		Me.btnBrowseXMLFolder.TabIndex = 3
		Me.btnBrowseXMLFolder.Text = "&Browse"
		Me.ToolTip1.SetToolTip(Me.btnBrowseXMLFolder, "Browse for a folder to save Batch Auto-Import XML files to." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "By defa" & _
                "ult, the XML Auto-Import module searches for XML files in C:\ACXMLAID.")
		Me.btnBrowseXMLFolder.UseVisualStyleBackColor = True
		'
		'txtBatchDatabaseFolder
		'
		Me.txtBatchDatabaseFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtBatchDatabaseFolder.FormattingEnabled = True
		Me.txtBatchDatabaseFolder.Location = New System.Drawing.Point(34, 27)
		Me.txtBatchDatabaseFolder.Name = "txtBatchDatabaseFolder"
		Me.txtBatchDatabaseFolder.Size = New System.Drawing.Size(509, 21)
		Me.txtBatchDatabaseFolder.TabIndex = 1
		Me.ToolTip1.SetToolTip(Me.txtBatchDatabaseFolder, "Folder to contain backed-up Batch Data." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If XML Auto-Import i" & _
                "s used to re-create Batches from another computer," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "it is recommended to use a UNC Path.")
		'
		'chkCustomStorageStrings
		'
		Me.chkCustomStorageStrings.AutoSize = True
		Me.chkCustomStorageStrings.Enabled = False
		Me.chkCustomStorageStrings.Location = New System.Drawing.Point(57, 228)
		Me.chkCustomStorageStrings.Name = "chkCustomStorageStrings"
		Me.chkCustomStorageStrings.Size = New System.Drawing.Size(284, 17)
		Me.chkCustomStorageStrings.TabIndex = 7
		Me.chkCustomStorageStrings.Text = "&Custom Storage Strings (For Diagnostic Purposes Only)"
		Me.ToolTip1.SetToolTip(Me.chkCustomStorageStrings, "Export Custom Storage Strings for Batches.")
		Me.chkCustomStorageStrings.UseVisualStyleBackColor = True
		'
		'gbUserCredentials
		'
		Me.gbUserCredentials.Controls.Add(Me.txtPassword)
		Me.gbUserCredentials.Controls.Add(Me.lblPassword)
		Me.gbUserCredentials.Controls.Add(Me.txtUserName)
		Me.gbUserCredentials.Controls.Add(Me.lblUserName)
		Me.gbUserCredentials.Enabled = False
		Me.gbUserCredentials.Location = New System.Drawing.Point(77, 274)
		Me.gbUserCredentials.Name = "gbUserCredentials"
		Me.gbUserCredentials.Size = New System.Drawing.Size(308, 76)
		Me.gbUserCredentials.TabIndex = 9
		Me.gbUserCredentials.TabStop = False
		Me.gbUserCredentials.Text = "User Credentials"
		'
		'txtPassword
		'
		Me.txtPassword.Enabled = False
		Me.txtPassword.Location = New System.Drawing.Point(73, 43)
		Me.txtPassword.MaxLength = 100
		Me.txtPassword.Name = "txtPassword"
		Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.txtPassword.Size = New System.Drawing.Size(219, 20)
		Me.txtPassword.TabIndex = 3
		Me.ToolTip1.SetToolTip(Me.txtPassword, "Kofax Capture password for XML Auto-Import.")
		Me.txtPassword.UseSystemPasswordChar = True
		'
		'lblPassword
		'
		Me.lblPassword.AutoSize = True
		Me.lblPassword.Enabled = False
		Me.lblPassword.Location = New System.Drawing.Point(7, 46)
		Me.lblPassword.Name = "lblPassword"
		Me.lblPassword.Size = New System.Drawing.Size(53, 13)
		Me.lblPassword.TabIndex = 2
		Me.lblPassword.Text = "P&assword"
		'
		'txtUserName
		'
		Me.txtUserName.Enabled = False
		Me.txtUserName.Location = New System.Drawing.Point(73, 17)
		Me.txtUserName.MaxLength = 32
		Me.txtUserName.Name = "txtUserName"
		Me.txtUserName.Size = New System.Drawing.Size(219, 20)
		Me.txtUserName.TabIndex = 1
		Me.ToolTip1.SetToolTip(Me.txtUserName, "Kofax Capture User Name for XML Auto-Import.")
		'
		'lblUserName
		'
		Me.lblUserName.AutoSize = True
		Me.lblUserName.Enabled = False
		Me.lblUserName.Location = New System.Drawing.Point(7, 20)
		Me.lblUserName.Name = "lblUserName"
		Me.lblUserName.Size = New System.Drawing.Size(60, 13)
		Me.lblUserName.TabIndex = 0
		Me.lblUserName.Text = "&User Name"
		'
		'chkWriteCredentials
		'
		Me.chkWriteCredentials.AutoSize = True
		Me.chkWriteCredentials.Enabled = False
		Me.chkWriteCredentials.Location = New System.Drawing.Point(57, 251)
		Me.chkWriteCredentials.Name = "chkWriteCredentials"
		Me.chkWriteCredentials.Size = New System.Drawing.Size(167, 17)
		Me.chkWriteCredentials.TabIndex = 8
		Me.chkWriteCredentials.Text = "Write &Credentials to XML Files"
		Me.ToolTip1.SetToolTip(Me.chkWriteCredentials, "Specify whether a Kofax Capture User Name and Password are saved to each Batch X" & _
                "ML File.")
		Me.chkWriteCredentials.UseVisualStyleBackColor = True
		'
		'chkUnreleasedOnly
		'
		Me.chkUnreleasedOnly.AutoSize = True
		Me.chkUnreleasedOnly.Checked = True
		Me.chkUnreleasedOnly.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkUnreleasedOnly.Enabled = False
		Me.chkUnreleasedOnly.Location = New System.Drawing.Point(57, 205)
		Me.chkUnreleasedOnly.Name = "chkUnreleasedOnly"
		Me.chkUnreleasedOnly.Size = New System.Drawing.Size(161, 17)
		Me.chkUnreleasedOnly.TabIndex = 6
		Me.chkUnreleasedOnly.Text = "&Unreleased Documents Only"
		Me.ToolTip1.SetToolTip(Me.chkUnreleasedOnly, "Check this option to restrict the XML to documents that have not been Released.")
		Me.chkUnreleasedOnly.UseVisualStyleBackColor = True
		'
		'chkPreserveBatches
		'
		Me.chkPreserveBatches.AutoSize = True
		Me.chkPreserveBatches.Enabled = False
		Me.chkPreserveBatches.Location = New System.Drawing.Point(36, 356)
		Me.chkPreserveBatches.Name = "chkPreserveBatches"
		Me.chkPreserveBatches.Size = New System.Drawing.Size(345, 17)
		Me.chkPreserveBatches.TabIndex = 10
		Me.chkPreserveBatches.Text = "&Preserve Batches (Batches will not be removed from Kofax Capture)"
		Me.ToolTip1.SetToolTip(Me.chkPreserveBatches, "To generate XML files without removing Batches from Kofax Capture, select this op" & _
                "tion.")
		Me.chkPreserveBatches.UseVisualStyleBackColor = True
		'
		'btnBrowseBackupFolder
		'
		Me.btnBrowseBackupFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnBrowseBackupFolder.Enabled = False
		Me.btnBrowseBackupFolder.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnBrowseBackupFolder.Location = New System.Drawing.Point(549, 25)
		Me.btnBrowseBackupFolder.Name = "btnBrowseBackupFolder"
		Me.btnBrowseBackupFolder.Size = New System.Drawing.Size(75, 23)
		Me.btnBrowseBackupFolder.TabIndex = 2
		Me.btnBrowseBackupFolder.Text = "&Browse"
		Me.ToolTip1.SetToolTip(Me.btnBrowseBackupFolder, "Browse for a folder to save Image files to." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If XML Auto-Import i" & _
                "s used to re-create Batches from another computer," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "it is recommended to use a UNC Path.")
		Me.btnBrowseBackupFolder.UseVisualStyleBackColor = True
		'
		'chkCreateBatchXMLFiles
		'
		Me.chkCreateBatchXMLFiles.AutoSize = True
		Me.chkCreateBatchXMLFiles.Enabled = False
		Me.chkCreateBatchXMLFiles.Location = New System.Drawing.Point(34, 78)
		Me.chkCreateBatchXMLFiles.Name = "chkCreateBatchXMLFiles"
		Me.chkCreateBatchXMLFiles.Size = New System.Drawing.Size(148, 17)
		Me.chkCreateBatchXMLFiles.TabIndex = 4
		Me.chkCreateBatchXMLFiles.Text = "Create Batch &XML Files in"
		Me.ToolTip1.SetToolTip(Me.chkCreateBatchXMLFiles, "Select this option to generate XML files to re-create Batches via the XML Imprt " & _
                "Connector.")
		Me.chkCreateBatchXMLFiles.UseVisualStyleBackColor = True
		'
		'chkBackupBatchDatabases
		'
		Me.chkBackupBatchDatabases.AutoSize = True
		Me.chkBackupBatchDatabases.Enabled = False
		Me.chkBackupBatchDatabases.Location = New System.Drawing.Point(34, 55)
		Me.chkBackupBatchDatabases.Name = "chkBackupBatchDatabases"
		Me.chkBackupBatchDatabases.Size = New System.Drawing.Size(148, 17)
		Me.chkBackupBatchDatabases.TabIndex = 3
		Me.chkBackupBatchDatabases.Text = "Backup Batch &Databases"
		Me.ToolTip1.SetToolTip(Me.chkBackupBatchDatabases, "If Batches are not stored in the Kofax Capture database, then this option will co" & _
                "py the Batch Databases to the Backup folder.")
		Me.chkBackupBatchDatabases.UseVisualStyleBackColor = True
		'
		'chkBackupBatchImages
		'
		Me.chkBackupBatchImages.AutoSize = True
		Me.chkBackupBatchImages.Location = New System.Drawing.Point(6, 6)
		Me.chkBackupBatchImages.Name = "chkBackupBatchImages"
		Me.chkBackupBatchImages.Size = New System.Drawing.Size(131, 17)
		Me.chkBackupBatchImages.TabIndex = 0
		Me.chkBackupBatchImages.Text = "Backup Batch &Images"
		Me.ToolTip1.SetToolTip(Me.chkBackupBatchImages, "Backup Batch Images and Contents to the selected folder." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This also in" & _
                "cludes PDF and OCR Full-Text files.")
		Me.chkBackupBatchImages.UseVisualStyleBackColor = True
		'
		'MenuStrip1
		'
		Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
		Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BatchToolStripMenuItem, Me.SelectToolStripMenuItem, Me.ViewToolStripMenuItem, Me.HelpToolStripMenuItem})
		Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
		Me.MenuStrip1.Name = "MenuStrip1"
		Me.MenuStrip1.Size = New System.Drawing.Size(849, 24)
		Me.MenuStrip1.TabIndex = 0
		Me.MenuStrip1.Text = "MenuStrip1"
		'
		'BatchToolStripMenuItem
		'
		Me.BatchToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProcessToolStripMenuItem, Me.CancelToolStripMenuItem, Me.ToolStripMenuItem1, Me.ExitToolStripMenuItem})
		Me.BatchToolStripMenuItem.Name = "BatchToolStripMenuItem"
		Me.BatchToolStripMenuItem.Size = New System.Drawing.Size(49, 20)
		Me.BatchToolStripMenuItem.Text = "&Batch"
		'
		'ProcessToolStripMenuItem
		'
		Me.ProcessToolStripMenuItem.Image = CType(resources.GetObject("ProcessToolStripMenuItem.Image"), System.Drawing.Image)
		Me.ProcessToolStripMenuItem.Name = "ProcessToolStripMenuItem"
		Me.ProcessToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
		Me.ProcessToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
		Me.ProcessToolStripMenuItem.Text = "&Process"
		Me.ProcessToolStripMenuItem.ToolTipText = "Start the Delete/Backup operation."
		'
		'CancelToolStripMenuItem
		'
		Me.CancelToolStripMenuItem.Enabled = False
		Me.CancelToolStripMenuItem.Image = CType(resources.GetObject("CancelToolStripMenuItem.Image"), System.Drawing.Image)
		Me.CancelToolStripMenuItem.Name = "CancelToolStripMenuItem"
		Me.CancelToolStripMenuItem.ShortcutKeyDisplayString = "ESC"
		Me.CancelToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
		Me.CancelToolStripMenuItem.Text = "&Cancel"
		Me.CancelToolStripMenuItem.ToolTipText = "Cancel the operation"
		'
		'ToolStripMenuItem1
		'
		Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
		Me.ToolStripMenuItem1.Size = New System.Drawing.Size(152, 6)
		'
		'ExitToolStripMenuItem
		'
		Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
		Me.ExitToolStripMenuItem.ShortcutKeyDisplayString = "Alt+F4"
		Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
		Me.ExitToolStripMenuItem.Text = "E&xit"
		'
		'SelectToolStripMenuItem
		'
		Me.SelectToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectForCurrentQueueToolStripMenuItem, Me.SelectForCurrentStatusToolStripMenuItem, Me.SelectForCurrentBatchClassToolStripMenuItem, Me.ToolStripMenuItem3, Me.SelectAllToolStripMenuItem, Me.SelectNoneToolStripMenuItem, Me.InvertSelectionToolStripMenuItem, Me.ToolStripMenuItem4, Me.FilterToolStripMenuItem})
		Me.SelectToolStripMenuItem.Name = "SelectToolStripMenuItem"
		Me.SelectToolStripMenuItem.Size = New System.Drawing.Size(50, 20)
		Me.SelectToolStripMenuItem.Text = "&Select"
		'
		'SelectForCurrentQueueToolStripMenuItem
		'
		Me.SelectForCurrentQueueToolStripMenuItem.Name = "SelectForCurrentQueueToolStripMenuItem"
		Me.SelectForCurrentQueueToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
		Me.SelectForCurrentQueueToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
		Me.SelectForCurrentQueueToolStripMenuItem.Text = "Select for Current &Queue"
		'
		'SelectForCurrentStatusToolStripMenuItem
		'
		Me.SelectForCurrentStatusToolStripMenuItem.Name = "SelectForCurrentStatusToolStripMenuItem"
		Me.SelectForCurrentStatusToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
		Me.SelectForCurrentStatusToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
		Me.SelectForCurrentStatusToolStripMenuItem.Text = "Select for Current &Status"
		'
		'SelectForCurrentBatchClassToolStripMenuItem
		'
		Me.SelectForCurrentBatchClassToolStripMenuItem.Name = "SelectForCurrentBatchClassToolStripMenuItem"
		Me.SelectForCurrentBatchClassToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
		Me.SelectForCurrentBatchClassToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
		Me.SelectForCurrentBatchClassToolStripMenuItem.Text = "Select for Current &Batch Class"
		'
		'ToolStripMenuItem3
		'
		Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
		Me.ToolStripMenuItem3.Size = New System.Drawing.Size(267, 6)
		'
		'SelectAllToolStripMenuItem
		'
		Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
		Me.SelectAllToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
		Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
		Me.SelectAllToolStripMenuItem.Text = "Select &All"
		'
		'SelectNoneToolStripMenuItem
		'
		Me.SelectNoneToolStripMenuItem.Name = "SelectNoneToolStripMenuItem"
		Me.SelectNoneToolStripMenuItem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
		Me.SelectNoneToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
		Me.SelectNoneToolStripMenuItem.Text = "Select &None"
		'
		'InvertSelectionToolStripMenuItem
		'
		Me.InvertSelectionToolStripMenuItem.Name = "InvertSelectionToolStripMenuItem"
		Me.InvertSelectionToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
		Me.InvertSelectionToolStripMenuItem.Text = "&Invert Selection"
		'
		'ToolStripMenuItem4
		'
		Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
		Me.ToolStripMenuItem4.Size = New System.Drawing.Size(267, 6)
		'
		'FilterToolStripMenuItem
		'
		Me.FilterToolStripMenuItem.Image = CType(resources.GetObject("FilterToolStripMenuItem.Image"), System.Drawing.Image)
		Me.FilterToolStripMenuItem.Name = "FilterToolStripMenuItem"
		Me.FilterToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
		Me.FilterToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
		Me.FilterToolStripMenuItem.Text = "&Find and Select ..."
		'
		'ViewToolStripMenuItem
		'
		Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshToolStripMenuItem, Me.ToolStripMenuItem2, Me.BatchesToolStripMenuItem, Me.OptionsToolStripMenuItem})
		Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
		Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
		Me.ViewToolStripMenuItem.Text = "&View"
		'
		'RefreshToolStripMenuItem
		'
		Me.RefreshToolStripMenuItem.Image = CType(resources.GetObject("RefreshToolStripMenuItem.Image"), System.Drawing.Image)
		Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
		Me.RefreshToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
		Me.RefreshToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
		Me.RefreshToolStripMenuItem.Text = "&Refresh"
		'
		'ToolStripMenuItem2
		'
		Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
		Me.ToolStripMenuItem2.Size = New System.Drawing.Size(129, 6)
		'
		'BatchesToolStripMenuItem
		'
		Me.BatchesToolStripMenuItem.Name = "BatchesToolStripMenuItem"
		Me.BatchesToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
		Me.BatchesToolStripMenuItem.Text = "&Batches"
		'
		'OptionsToolStripMenuItem
		'
		Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
		Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
		Me.OptionsToolStripMenuItem.Text = "&Options"
		'
		'HelpToolStripMenuItem
		'
		Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
		Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
		Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
		Me.HelpToolStripMenuItem.Text = "&Help"
		'
		'AboutToolStripMenuItem
		'
		Me.AboutToolStripMenuItem.Image = CType(resources.GetObject("AboutToolStripMenuItem.Image"), System.Drawing.Image)
		Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
		Me.AboutToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
		Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
		Me.AboutToolStripMenuItem.Text = "&About"
		'
		'ToolStrip1
		'
		Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
		Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProcessButton, Me.CancelToolStripButton, Me.RefreshToolstripButton, Me.AboutToolStripButton})
		Me.ToolStrip1.Location = New System.Drawing.Point(3, 24)
		Me.ToolStrip1.Name = "ToolStrip1"
		Me.ToolStrip1.Size = New System.Drawing.Size(104, 25)
		Me.ToolStrip1.TabIndex = 1
		'
		'ProcessButton
		'
		Me.ProcessButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.ProcessButton.Image = CType(resources.GetObject("ProcessButton.Image"), System.Drawing.Image)
		Me.ProcessButton.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.ProcessButton.Name = "ProcessButton"
		Me.ProcessButton.Size = New System.Drawing.Size(23, 22)
		Me.ProcessButton.Text = "&Process"
		'
		'CancelToolStripButton
		'
		Me.CancelToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.CancelToolStripButton.Enabled = False
		Me.CancelToolStripButton.Image = CType(resources.GetObject("CancelToolStripButton.Image"), System.Drawing.Image)
		Me.CancelToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.CancelToolStripButton.Name = "CancelToolStripButton"
		Me.CancelToolStripButton.Size = New System.Drawing.Size(23, 22)
		Me.CancelToolStripButton.Text = "Cancel"
		'
		'RefreshToolstripButton
		'
		Me.RefreshToolstripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.RefreshToolstripButton.Image = CType(resources.GetObject("RefreshToolstripButton.Image"), System.Drawing.Image)
		Me.RefreshToolstripButton.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.RefreshToolstripButton.Name = "RefreshToolstripButton"
		Me.RefreshToolstripButton.Size = New System.Drawing.Size(23, 22)
		Me.RefreshToolstripButton.Text = "Refresh"
		'
		'AboutToolStripButton
		'
		Me.AboutToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.AboutToolStripButton.Image = CType(resources.GetObject("AboutToolStripButton.Image"), System.Drawing.Image)
		Me.AboutToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.AboutToolStripButton.Name = "AboutToolStripButton"
		Me.AboutToolStripButton.Size = New System.Drawing.Size(23, 22)
		Me.AboutToolStripButton.Text = "AboutToolstripButton"
		'
		'BackgroundWorker1
		'
		Me.BackgroundWorker1.WorkerReportsProgress = True
		Me.BackgroundWorker1.WorkerSupportsCancellation = True
		'
		'FolderBrowserDialog1
		'
		Me.FolderBrowserDialog1.Description = "Image Backuop Folder."
		'
		'ToolTip1
		'
		Me.ToolTip1.IsBalloon = True
		'
		'ColumnHeader6
		'
		Me.ColumnHeader6.Text = "Creation Date"
		Me.ColumnHeader6.Width = 136
		'
		'MainForm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(849, 628)
		Me.Controls.Add(Me.ToolStripContainer1)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.MainMenuStrip = Me.MenuStrip1
		Me.Name = "MainForm"
		Me.Text = "KC Batch Removal and Export Utility"
		Me.ToolStripContainer1.BottomToolStripPanel.ResumeLayout(False)
		Me.ToolStripContainer1.BottomToolStripPanel.PerformLayout()
		Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
		Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
		Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
		Me.ToolStripContainer1.ResumeLayout(False)
		Me.ToolStripContainer1.PerformLayout()
		Me.StatusStrip1.ResumeLayout(False)
		Me.StatusStrip1.PerformLayout()
		Me.TabControl1.ResumeLayout(False)
		Me.TabPage1.ResumeLayout(False)
		Me.TabPage2.ResumeLayout(False)
		Me.TabPage2.PerformLayout()
		Me.gbChosenFolder.ResumeLayout(False)
		Me.gbChosenFolder.PerformLayout()
		Me.gbUserCredentials.ResumeLayout(False)
		Me.gbUserCredentials.PerformLayout()
		Me.MenuStrip1.ResumeLayout(False)
		Me.MenuStrip1.PerformLayout()
		Me.ToolStrip1.ResumeLayout(False)
		Me.ToolStrip1.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents ListView1 As System.Windows.Forms.ListView
	Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
	Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents chkBackupBatchImages As System.Windows.Forms.CheckBox
	Friend WithEvents btnBrowseBackupFolder As System.Windows.Forms.Button
	Friend WithEvents chkCreateBatchXMLFiles As System.Windows.Forms.CheckBox
	Friend WithEvents chkBackupBatchDatabases As System.Windows.Forms.CheckBox
	Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
	Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
	Friend WithEvents chkPreserveBatches As System.Windows.Forms.CheckBox
	Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
	Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
	Friend WithEvents BatchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ProcessToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
	Friend WithEvents ProcessButton As System.Windows.Forms.ToolStripButton
	Friend WithEvents CancelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents CancelToolStripButton As System.Windows.Forms.ToolStripButton
	Friend WithEvents AboutToolStripButton As System.Windows.Forms.ToolStripButton
	Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents RefreshToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents RefreshToolstripButton As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents BatchesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectForCurrentQueueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectForCurrentStatusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents SelectNoneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
	Friend WithEvents SelectForCurrentBatchClassToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
	Friend WithEvents chkUnreleasedOnly As System.Windows.Forms.CheckBox
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SelectedCountToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents gbUserCredentials As System.Windows.Forms.GroupBox
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents chkWriteCredentials As System.Windows.Forms.CheckBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtXMLCreateFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowseXMLFolder As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FilterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents chkCustomStorageStrings As System.Windows.Forms.CheckBox
    Friend WithEvents InvertSelectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtBatchDatabaseFolder As System.Windows.Forms.ComboBox
    Friend WithEvents gbChosenFolder As System.Windows.Forms.GroupBox
    Friend WithEvents rdoOtherFolder As System.Windows.Forms.RadioButton
    Friend WithEvents rdoImageFolder As System.Windows.Forms.RadioButton
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader

End Class
