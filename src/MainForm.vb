' A maintenance form that lists batches from the batch catalog database, grouped by process, and
' runs a background job over the checked batches. For each batch the job can copy its image,
' full-text OCR, PDF and batch database folders to a backup folder, can write a batch XML file,
' and then deletes the batch unless preservation is chosen or an error occurred. StartProcess
' copies the option controls into shared settings and fills SelectedBatchIDs on the UI thread
' before starting BackgroundWorker1. BackgroundWorker1_DoWork reads only those copies.
' RunWorkerCompleted reloads the list and re-enables the controls.
Imports Kofax.IKfxDb
Imports System.Xml
Imports System.IO
Public Class MainForm

	''' <summary>
	''' Filled by StartProcess on the UI thread just before RunWorkerAsync, then read by the worker
	''' thread; it holds exactly one entry per checked item.
	''' </summary>
	Private SelectedBatchIDs() As Long

	''' <summary>
	''' Raised at the end of UpdateBatchList, after the items are rebuilt, so other listeners can
	''' re-read the list.
	''' </summary>
	Public Event UpdatedBatchList()
	''' <summary>
	''' Raised by EnableControls with the same flag, so other windows can follow the busy/idle state
	''' of this form.
	''' </summary>
	Public Event EnabledControls(ByVal bControlsShown As Boolean)

	''' <summary>
	''' Maps a BatchCatalog State value to a display label. GetStateBGColor and GetStateFGColor use
	''' the same case list (4 and 512 share one entry), so a state added here must be added to all
	''' three. Any other value falls through to "Unknown State" and the default control colours.
	''' </summary>
	Private Function GetStateDescription(ByVal state As Integer) As String

		Select Case state
			Case 2
				Return "Ready"
			Case 4, 512
				Return "In Progress"
			Case 8
				Return "Suspended"
			Case 32
				Return "Error"
			Case 64
				Return "Completed"
			Case 128
				Return "Reserved"
			Case Else
				Return "Unknown State"
		End Select

	End Function

	''' <summary>
	''' Background colour for the Status column, keyed on the same state values as
	''' GetStateDescription.
	''' </summary>
	Private Function GetStateBGColor(ByVal state As Integer) As System.Drawing.Color

		Select Case state
			Case 2
				Return System.Drawing.Color.Green
			Case 4, 512
				Return System.Drawing.Color.Blue
			Case 8
				Return System.Drawing.Color.Yellow
			Case 32
				Return System.Drawing.Color.Red
			Case 64
				Return System.Drawing.Color.White
			Case 128
				Return System.Drawing.Color.Purple
			Case Else
				Return Control.DefaultBackColor
		End Select

	End Function

	''' <summary>
	''' Text colour paired with GetStateBGColor so the label stays readable, for example white on
	''' green for state 2.
	''' </summary>
	Private Function GetStateFGColor(ByVal state As Integer) As System.Drawing.Color

		Select Case state
			Case 2
				Return System.Drawing.Color.White
			Case 4, 512
				Return System.Drawing.Color.White
			Case 8
				Return System.Drawing.Color.Blue
			Case 32
				Return System.Drawing.Color.White
			Case 64
				Return System.Drawing.Color.Black
			Case 128
				Return System.Drawing.Color.White
			Case Else
				Return Control.DefaultForeColor
		End Select

	End Function

	''' <summary>
	''' The XML folder choices only make sense when XML creation is checked and the chosen-folder
	''' group is enabled. The free-text folder and its Browse button additionally need "other
	''' folder" selected.
	''' </summary>
	Private Sub AdjustFolderControls()

		If chkCreateBatchXMLFiles.Checked Then
			rdoImageFolder.Enabled = gbChosenFolder.Enabled
			rdoOtherFolder.Enabled = gbChosenFolder.Enabled
			If gbChosenFolder.Enabled Then
				txtXMLCreateFolder.Enabled = rdoOtherFolder.Checked
				btnBrowseXMLFolder.Enabled = rdoOtherFolder.Checked
			Else
				txtXMLCreateFolder.Enabled = False
				btnBrowseXMLFolder.Enabled = False
			End If
		Else
			rdoImageFolder.Enabled = False
			rdoOtherFolder.Enabled = False
			txtXMLCreateFolder.Enabled = False
			btnBrowseXMLFolder.Enabled = False
		End If

	End Sub

	''' <summary>
	''' Reads chkWriteCredentials.Enabled as well as Checked, so callers must set that Enabled flag
	''' first. AdjustOptionsControls does this before calling here.
	''' </summary>
	Private Sub AdjustCredentialsControls()

		gbUserCredentials.Enabled = (chkWriteCredentials.Checked And chkWriteCredentials.Enabled)
		txtUserName.Enabled = gbUserCredentials.Enabled
		txtPassword.Enabled = gbUserCredentials.Enabled
		lblUserName.Enabled = gbUserCredentials.Enabled
		lblPassword.Enabled = gbUserCredentials.Enabled

	End Sub

	''' <summary>
	''' Single place that derives every option control's Enabled state from the backup checkbox. It
	''' runs whenever backup or XML creation is toggled, and finishes with the two dependent
	''' adjusters.
	''' </summary>
	Private Sub AdjustOptionsControls()

		If chkBackupBatchImages.Checked Then

			txtBatchDatabaseFolder.Enabled = True
			btnBrowseBackupFolder.Enabled = True
			' Copying the per-batch database file only applies when batches are stored in
			' individual database files rather than in the SQL catalog.
			chkBackupBatchDatabases.Enabled = Not My.Application.IsBatchInSQL
			gbChosenFolder.Enabled = True
			chkCreateBatchXMLFiles.Enabled = True
			chkCustomStorageStrings.Enabled = chkCreateBatchXMLFiles.Checked
			chkUnreleasedOnly.Enabled = chkCreateBatchXMLFiles.Checked
			chkPreserveBatches.Enabled = True
			' Enabled flags are assigned before the two calls below because those methods read
			' chkWriteCredentials.Enabled and gbChosenFolder.Enabled.
			chkWriteCredentials.Enabled = chkCreateBatchXMLFiles.Checked
			AdjustCredentialsControls()
			AdjustFolderControls()

		Else

			txtBatchDatabaseFolder.Enabled = False
			btnBrowseBackupFolder.Enabled = False
			chkBackupBatchDatabases.Enabled = False
			chkCreateBatchXMLFiles.Enabled = False
			gbChosenFolder.Enabled = False
			chkCustomStorageStrings.Enabled = False
			chkUnreleasedOnly.Enabled = False
			chkPreserveBatches.Enabled = False
			chkWriteCredentials.Enabled = False
			AdjustCredentialsControls()
			AdjustFolderControls()

		End If

	End Sub

	''' <summary>
	''' Rebuilds the list view from the catalog: one group per process, then one item per
	''' BatchCatalog row placed in its process's group. BeginUpdate and EndUpdate bracket the
	''' rebuild, with EndUpdate in a Finally so a failed query never leaves the list frozen. If a
	''' query throws, the exception propagates and UpdatedBatchList is not raised.
	''' </summary>
	Private Sub UpdateBatchList()

		Me.ListView1.BeginUpdate()
		Me.ListView1.Items.Clear()
		Me.ListView1.Groups.Clear()

		Try

			My.Application.BatchCatConnection.Open()

			' Group keys are the ProcessID text and headers are the process names. Batches later
			' find their group by looking up their own ProcessID as a string.
			Dim drProcesses As IKfxDataReader = My.Application.BatchCatConnection.GetDataReader("SELECT ProcessID, Name, DisplayOrder, AdminID, WorkflowAgent FROM Processes WHERE AdminID=0 AND WorkflowAgent=0 ORDER BY DisplayOrder;")
			Try
				While Not drProcesses.IsEOF()
					Me.ListView1.Groups.Add("" & drProcesses.GetFieldValue(0), "" & drProcesses.GetFieldValue(1))
					drProcesses.MoveNextRow()
				End While
			Finally
				drProcesses.CloseReader()
			End Try
			drProcesses = Nothing

			' Columns in order: id, name, process, state, class, creation date. The
			' Select-for-current handlers rely on sub-item indexes 2, 3 and 4 being process,
			' status and class.
			Dim dr As IKfxDataReader = My.Application.BatchCatConnection.GetDataReader("SELECT ExternalBatchID, BatchName, ProcessID, State, ClassName, CreationDate FROM BatchCatalog;")
			Try
				While Not dr.IsEOF()

					Dim lvi As New ListViewItem(dr.GetFieldValue(0).ToString)
					lvi.Group = Me.ListView1.Groups.Item(dr.GetFieldValue(2).ToString)
					' The Tag keeps the ExternalBatchID as text; StartProcess parses it back with
					' Long.Parse to build SelectedBatchIDs.
					lvi.Tag = dr.GetFieldValue(0).ToString
					lvi.Checked = False
					' Without this the Status and Batch Class colours below are not drawn.
					lvi.UseItemStyleForSubItems = False
					lvi.SubItems.Add(dr.GetFieldValue(1).ToString)
					lvi.SubItems.Add(Me.ListView1.Groups.Item(dr.GetFieldValue(2).ToString).Header)
					' The state value is converted three times, once each for the label, text
					' colour and back colour of the Status cell.
					lvi.SubItems.Add(GetStateDescription(CType(dr.GetFieldValue(3), Integer)), GetStateFGColor(CType(dr.GetFieldValue(3), Integer)), GetStateBGColor(CType(dr.GetFieldValue(3), Integer)), Font)
					lvi.SubItems.Add(dr.GetFieldValue(4).ToString, System.Drawing.Color.White, Color.Black, Font)
					lvi.SubItems.Add(dr.GetFieldValue(5).ToString)
					Me.ListView1.Items.Add(lvi)

					dr.MoveNextRow()

				End While
			Finally
				dr.CloseReader()
			End Try
			dr = Nothing
		Finally
			ListView1.EndUpdate()
		End Try

		RaiseEvent UpdatedBatchList()

	End Sub

	''' <summary>
	''' Seeds the backup-folder dropdown with two suggested locations only when the designer
	''' supplied none, then loads the batch list.
	''' </summary>
	Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

		If txtBatchDatabaseFolder.Items.Count = 0 Then

			txtBatchDatabaseFolder.Items.Add(Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "My KC Backup"))
			txtBatchDatabaseFolder.Items.Add("C:\ACXMLAID")

		End If

		UpdateBatchList()

	End Sub

	''' <summary>
	''' Writes one XML file named from the batch id as eight upper-case hex digits; for example id
	''' 255 gives "FF", padded to "000000FF.XML", in sXMLFolder. CurrentBatchID is set before
	''' GenerateBatchXML because the id is not passed to that call.
	''' </summary>
	Private Sub ExportBatch(ByVal id As Long, ByRef db As IKfxConnection)

		Using dt As New DisposableTrace

			BatchXMLGenerator.CurrentBatchID = id
			BatchXMLGenerator.GenerateBatchXML(db, Path.Combine(sXMLFolder, id.ToString("X").PadLeft(8, "0"c) & ".XML"))

		End Using

	End Sub

	''' <summary>
	''' Reads the first row without checking for EOF. A failed query or read is logged and thrown
	''' on, so the caller keeps the batch.
	''' </summary>
	Private Function GetBatchImageFolder(ByRef conn As IKfxConnection, ByVal id As Long) As String

		Using dt As New DisposableTrace

			Try
				' ImageDir is the parent folder. DoWork appends the padded hex id (plus ".OCR" or
				' ".PDF") to find the batch's own folders.
				Dim dr As IKfxDataReader = conn.GetDataReader("SELECT ImageDir FROM Batch WHERE BatchID=" & id.ToString & ";")
				Try
					Try
						Return "" & dr.GetFieldValue(0)
					Catch ex As Exception
						My.Application.Log.WriteException(ex)
						Throw
					End Try
				Finally
					dr.CloseReader()
				End Try
				dr = Nothing
			Catch ex As Exception
				My.Application.Log.WriteException(ex)
				Throw
			End Try

			Return ""

		End Using

	End Function

	''' <summary>
	''' Reads StationID from a LocalMachine registry key opened read-only. A missing key makes
	''' regKey Nothing, and the resulting exception is logged so the method returns an empty string
	''' instead of throwing.
	''' </summary>
	Private Function GetStationID() As String

		Try

			Dim regKey As Microsoft.Win32.RegistryKey
			regKey = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Kofax Image Products\Ascent Capture\3.0", False)
			Return regKey.GetValue("StationID").ToString

		Catch ex As Exception
			My.Application.Log.WriteException(ex)
		End Try

		Return ""

	End Function

	''' <summary>
	''' Tries the normal deletion path first: log in, open an operations session, lock the batch and
	''' delete it. If any step throws, it falls back to deleting the batch's rows and database file
	''' directly. Every exception is logged and swallowed, so the caller cannot tell which path ran
	''' or whether it succeeded.
	''' </summary>
	Private Sub DeleteBatch(ByVal id As Long)

		Using dt As New DisposableTrace

			My.Application.Log.WriteEntry("Delete Batch: " & id, TraceEventType.Verbose)
			Try

				Dim objKCLogin As Kofax.AbsDB.CAbsLogin
				objKCLogin = New Kofax.AbsDB.CAbsLoginClass
				objKCLogin.Login("", "")
				objKCLogin.SetAppInfo("Batch Removal Utility", My.Application.Info.Version.ToString)

				Try

					Dim AbsOpsSession As Kofax.AbsDB.AbsOpsSession = objKCLogin.OpenOpsSession(0)

					Try

						' Any existing lock row for this batch is removed first so LockBatch2
						' below can take the batch.
						My.Application.BatchCatConnection.Execute("DELETE FROM xLock WHERE Type='Batch' AND Name='" & id & "';", True)

						' CInt throws OverflowException for ids above Int32.MaxValue, which sends
						' such batches to the fallback path.
						Dim AbsBatch As Kofax.AbsDB.AbsBatch = AbsOpsSession.LockBatch2(CInt(id), objKCLogin.ProcessID)
						Try
							AbsOpsSession.DelBatch(AbsBatch, CType(64, Short), 0, "")
						Finally
							Runtime.InteropServices.Marshal.ReleaseComObject(AbsBatch)
							AbsBatch = Nothing
						End Try

					Finally
						Runtime.InteropServices.Marshal.ReleaseComObject(AbsOpsSession)
						AbsOpsSession = Nothing
					End Try

				Finally
					' COM objects are released innermost first (batch, session, then login), each
					' in its own Finally, so an earlier failure still releases the outer ones.
					Runtime.InteropServices.Marshal.ReleaseComObject(objKCLogin)
					objKCLogin = Nothing
				End Try

			Catch ex As Exception
				My.Application.Log.WriteException(ex)

				My.Application.Log.WriteEntry(My.Resources.Resources.BatchX0CouldNotBeDeletedNormallyPerforming, TraceEventType.Information)

				' Fallback path. Each step has its own error handling, and a failure here is
				' logged without any further attempt.
				Try
					Dim sBatchGUID As String = ""

					' The GUID is read before the BatchCatalog row is deleted below, because that
					' row is where it comes from. It is needed to clear the two transfer tables.
					Dim dr As IKfxDataReader = My.Application.BatchCatConnection.GetDataReader("SELECT BatchGUID FROM BatchCatalog WHERE ExternalBatchID=" & id.ToString & ";")
					Try
						Try
							sBatchGUID = dr.GetFieldValue(0).ToString & ""
						Catch exec As Exception
							My.Application.Log.WriteException(exec)
						End Try
					Finally
						dr.CloseReader()
					End Try

					' Custom storage strings and the catalog row go first, then the auto-number
					' and Batch rows. The GUID-keyed rows are removed only when a GUID was read.
					My.Application.BatchCatConnection.Execute("DELETE FROM BatchCatCustomStringStorage WHERE ExternalBatchID=" & id.ToString & ";", False)
					My.Application.BatchCatConnection.Execute("DELETE FROM BatchCatalog WHERE ExternalBatchID=" & id.ToString & ";", False)
					My.Application.BatchCatConnection.Execute("DELETE FROM AutoNumber WHERE Type = 4 AND BatchID=" & id.ToString & ";", False)

					My.Application.BatchCatConnection.Execute("DELETE FROM Batch WHERE BatchID=" & id.ToString & ";", False)
					If sBatchGUID <> "" Then
						My.Application.BatchCatConnection.Execute("DELETE FROM AcisRTransfer WHERE TID='" & sBatchGUID & "';", False)
						My.Application.BatchCatConnection.Execute("DELETE FROM AcisCTransfer WHERE TID='" & sBatchGUID & "';", False)
					Else
						My.Application.Log.WriteEntry(My.Resources.Resources.UnableToObtainBatchGUIDKCNSTablesNotCleare)
					End If

					Try
						' Uses the same eight-digit hex file name as DoWork, for example id 255
						' maps to "000000FF.mdb" in BatchDBFolder.
						IO.File.Delete(Path.Combine(My.Application.BatchDBFolder, id.ToString("X").PadLeft(8, "0"c) & ".mdb"))
					Catch ioex As IO.IOException
						My.Application.Log.WriteException(ioex)
					Catch exdbf As Exception
						My.Application.Log.WriteException(exdbf)
					End Try

				Catch exnb As Exception
					My.Application.Log.WriteException(exnb)
				End Try

			End Try

		End Using

	End Sub

	''' <summary>
	''' One switch for the busy state: while the worker runs, everything except Cancel is disabled
	''' and the progress bar is shown. Passing True reverses all of it.
	''' </summary>
	Private Sub EnableControls(ByVal EnableUIControls As Boolean)

		Me.TabControl1.Enabled = EnableUIControls

		Me.SelectToolStripMenuItem.Enabled = EnableUIControls

		Me.ViewToolStripMenuItem.Enabled = EnableUIControls
		Me.ProcessToolStripMenuItem.Enabled = EnableUIControls
		Me.ProcessButton.Enabled = EnableUIControls
		Me.HelpToolStripMenuItem.Enabled = EnableUIControls
		Me.AboutToolStripButton.Enabled = EnableUIControls
		Me.ExitToolStripMenuItem.Enabled = EnableUIControls
		Me.RefreshToolstripButton.Enabled = EnableUIControls
		Me.RefreshToolStripMenuItem.Enabled = EnableUIControls

		Me.ToolStripProgressBar1.Visible = Not EnableUIControls

		Me.CancelToolStripMenuItem.Enabled = Not EnableUIControls
		Me.CancelToolStripButton.Enabled = Not EnableUIControls

		RaiseEvent EnabledControls(EnableUIControls)

	End Sub

	Private Sub StartProcess()

		' Every option is copied into shared settings here, so the worker thread never reads a
		' control.
		bBackupImages = Me.chkBackupBatchImages.Checked

		If bBackupImages Then

			bBackupBatches = Me.chkBackupBatchDatabases.Checked
			sBackupToFolder = Me.txtBatchDatabaseFolder.Text
			bCreateXML = Me.chkCreateBatchXMLFiles.Checked
			If Me.rdoImageFolder.Checked Then
				sXMLFolder = sBackupToFolder
			Else
				sXMLFolder = Me.txtXMLCreateFolder.Text
			End If
			bUnreleasedOnly = Me.chkUnreleasedOnly.Checked
			bPreserveBatches = Me.chkPreserveBatches.Checked
			bExportCSS = Me.chkCustomStorageStrings.Checked
			bSpecifyCredentials = Me.chkWriteCredentials.Checked
			sUserName = Me.txtUserName.Text
			sPassword = Me.txtPassword.Text

		Else

			' With backup off, every dependent setting is cleared. The worker then has no backup
			' or XML step and deletes every selected batch, because bPreserveBatches is False.
			bBackupBatches = False
			sBackupToFolder = ""
			bCreateXML = False
			sXMLFolder = ""
			bUnreleasedOnly = False
			bPreserveBatches = False
			bExportCSS = False
			bSpecifyCredentials = False
			sUserName = Nothing
			sPassword = Nothing

		End If

		' Validation runs before any batch is touched. Each refusal or failed folder creation
		' shows a message and returns without starting the worker.
		If bBackupImages Then

			If sBackupToFolder.Trim.Length > 0 Then
				If Not IO.Directory.Exists(sBackupToFolder) Then
					If MessageBox.Show(Me, My.Resources.TheBackupFolderDoesNotExistCreateIt, My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
						Try
							IO.Directory.CreateDirectory(sBackupToFolder)
						Catch ex As Exception
							MessageBox.Show(Me, My.Resources.CouldNotCreateBackupFolder & vbNewLine & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
							Return
						End Try
					Else
						MessageBox.Show(Me, My.Resources.ProcessNotPerformedSinceTheBackupFolderIsR, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
						Return
					End If
				End If
			Else
				MessageBox.Show(Me, My.Resources.PleaseSelectABackupFolder, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
				Return
			End If
			' The XML folder is checked only when XML creation is on. With "image folder" chosen
			' it is the backup folder, which was already created above.
			If bCreateXML Then


				If Not IO.Directory.Exists(sXMLFolder) Then
					If MessageBox.Show(Me, String.Format(My.Resources.TheXMLAutoImportFolderX0DoesNotExistCreate, sXMLFolder), My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
						Try
							IO.Directory.CreateDirectory(sXMLFolder)
						Catch ex As Exception
							MessageBox.Show(Me, String.Format(My.Resources.CouldNotCreateXMLAutoImportFolderX0X1X1X2, sXMLFolder, vbNewLine, ex.Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
							Exit Sub
						End Try
					Else
						MessageBox.Show(Me, String.Format(My.Resources.ProcessNotPerformedSinceTheXMLAutoImportFo, sXMLFolder), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
						Return
					End If
				End If
			End If
		End If

		' Nothing starts unless at least one item is checked; otherwise only an information
		' message appears.
		If Me.ListView1.CheckedItems IsNot Nothing AndAlso Me.ListView1.CheckedItems.Count > 0 Then
			EnableControls(False)

			' Sized to the checked count, so every slot is overwritten by the loop below.
			ReDim Preserve SelectedBatchIDs(Me.ListView1.CheckedItems.Count - 1)

			Dim x As Long = 0
			For Each lvi As ListViewItem In Me.ListView1.CheckedItems
				SelectedBatchIDs(x) = Long.Parse(CType(lvi.Tag, String))
				x += 1
			Next

			' The progress maximum is the batch count, not 100: the worker reports the running
			' batch number as its progress value.
			Me.ToolStripProgressBar1.Value = 0
			Me.ToolStripProgressBar1.Maximum = SelectedBatchIDs.Length
			Me.BackgroundWorker1.RunWorkerAsync()
		Else
			MessageBox.Show(Me, My.Resources.NoBatchesToProcess, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
		End If

	End Sub

	''' <summary>
	''' Every report updates the status text, but only positive values move the bar. The worker
	''' sends -1 for status-only messages.
	''' </summary>
	Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged

		Me.ToolStripStatusLabel1.Text = CType(e.UserState, String)
		If e.ProgressPercentage > 0 Then
			Me.ToolStripProgressBar1.Value = e.ProgressPercentage
		End If

	End Sub

	''' <summary>
	''' Copies a folder tree, overwriting existing files and creating each destination folder even
	''' when the source is empty. Files at one level are copied in parallel, while subfolders are
	''' walked one at a time by recursion.
	''' </summary>
	Private Sub BackupDirectory(ByVal sSource As String, ByVal sDest As String)

		If Not IO.Directory.Exists(sDest) Then
			IO.Directory.CreateDirectory(sDest)
		End If

		' A failed copy surfaces as an AggregateException from Parallel.ForEach, which aborts this
		' tree and propagates to the caller.
		Parallel.ForEach(IO.Directory.EnumerateFiles(sSource), Sub(sFile As String)
																   File.Copy(sFile, IO.Path.Combine(sDest, Path.GetFileName(sFile)), True)
															   End Sub)

		For Each sDir As String In IO.Directory.EnumerateDirectories(sSource)
			BackupDirectory(sDir, IO.Path.Combine(sDest, Path.GetFileName(sDir)))
		Next

	End Sub

	''' <summary>
	''' Processes each selected batch in order inside its own Try, so one failing batch does not
	''' stop the rest. Failures are collected per batch id and thrown together at the end, where
	''' they arrive as e.Error in RunWorkerCompleted.
	''' </summary>
	Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

		DisposableTrace.Init()

		' Keyed by batch id; each failure from the per-batch handlers is stored here.
		Dim BatchErrorList As New Dictionary(Of Long, Exception)
		Using dt As New DisposableTrace
			Dim x As Integer = 0

			' Cancellation is checked only after a batch finishes, so a running copy or deletion
			' always completes first.
			For Each id As Long In SelectedBatchIDs

				Try

					Dim bError As Boolean = False
					Dim sImageFolder As String = ""

					x += 1
					' x is the 1-based batch number and feeds the progress bar directly, for
					' example 3 of 10 batches sets the bar to 3 with Maximum 10.
					BackgroundWorker1.ReportProgress(x, (String.Format(My.Resources.ProcessingBatchX0, id)))
					My.Application.Log.WriteEntry(String.Format(My.Resources.StartedProcessingBatchIDX0, id.ToString("X")))

					If My.Application.IsBatchInSQL Then
						My.Application.Log.WriteEntry(My.Resources.BatchIsInTheBatchCatalogDatabase, TraceEventType.Verbose)
					Else
						My.Application.Log.WriteEntry(My.Resources.BatchIsInAnIndividualBatchDatabase, TraceEventType.Verbose)
					End If

					If bBackupImages Then

						' Progress -1 changes only the status text, not the bar.
						BackgroundWorker1.ReportProgress(-1, String.Format(My.Resources.BackingUpContentsOfBatchX0, id.ToString))

						' The image folder comes from the catalog connection in SQL mode.
						' Otherwise it comes from the batch's own database file, opened just for
						' this lookup.
						If My.Application.IsBatchInSQL Then

							Try
								sImageFolder = GetBatchImageFolder(My.Application.BatchCatConnection, id)
							Catch
								bError = True
								Throw
							End Try

						Else
							' The per-batch database connection is kept in a shared application
							' property and always closed and cleared in the Finally below, so the
							' XML step can open it again.
							My.Application.BatchDatabaseConnection = My.Application.KofaxCaptureWorkspace.GetAdoMdbConnection(Path.Combine(My.Application.BatchDBFolder, id.ToString("X").PadLeft(8, "0"c) & ".mdb"), False, True)
							Try
								Try
									My.Application.BatchDatabaseConnection.Open()
									sImageFolder = GetBatchImageFolder(My.Application.BatchDatabaseConnection, id)
								Catch
									bError = True
									Throw
								End Try
							Finally
								If My.Application.BatchDatabaseConnection IsNot Nothing Then
									My.Application.BatchDatabaseConnection.Close()
									My.Application.BatchDatabaseConnection = Nothing
								End If
							End Try
						End If

						Try

							' The four copies run concurrently and each skips silently when its
							' source is missing. Any failure arrives wrapped in an
							' AggregateException, is marked as an error and is rethrown to the
							' generic handler.
							Parallel.Invoke(Sub()
												If IO.Directory.Exists(Path.Combine(sImageFolder, id.ToString("X").PadLeft(8, "0"c))) Then
													My.Application.Log.WriteEntry(String.Format(My.Resources.BatchIDX0BackingUpImages, id.ToString("X")))
													BackupDirectory(Path.Combine(sImageFolder, id.ToString("X").PadLeft(8, "0"c)), Path.Combine(sBackupToFolder, id.ToString("X").PadLeft(8, "0"c)))
												End If
											End Sub,
											Sub()
												If IO.Directory.Exists(Path.Combine(sImageFolder, id.ToString("X").PadLeft(8, "0"c) & ".OCR")) Then
													My.Application.Log.WriteEntry(String.Format(My.Resources.BatchIDX0BackingUpFullTextOCRData, id.ToString("X")))
													BackupDirectory(Path.Combine(sImageFolder, id.ToString("X").PadLeft(8, "0"c) & ".OCR"), Path.Combine(sBackupToFolder, id.ToString("X").PadLeft(8, "0"c) & ".OCR"))
												End If
											End Sub,
											Sub()
												If IO.Directory.Exists(Path.Combine(sImageFolder, id.ToString("X").PadLeft(8, "0"c) & ".PDF")) Then
													My.Application.Log.WriteEntry(String.Format(My.Resources.BatchIDX0BackingUpKofaxPDFData, id.ToString("X")))
													BackupDirectory(Path.Combine(sImageFolder, id.ToString("X").PadLeft(8, "0"c) & ".PDF"), Path.Combine(sBackupToFolder, id.ToString("X").PadLeft(8, "0"c) & ".PDF"))
												End If
											End Sub,
											Sub()
												If bBackupBatches AndAlso File.Exists(Path.Combine(My.Application.BatchDBFolder, id.ToString("X").PadLeft(8, "0"c) & ".mdb")) Then
													My.Application.Log.WriteEntry(String.Format(My.Resources.BatchIDX0BackingUpBatchDatabaseFile, id.ToString("X")))
													My.Computer.FileSystem.CopyFile(Path.Combine(My.Application.BatchDBFolder, id.ToString("X").PadLeft(8, "0"c) & ".mdb"), Path.Combine(sBackupToFolder, id.ToString("X").PadLeft(8, "0"c) & ".mdb"), True)
												End If
											End Sub)



						Catch
							' Rethrowing skips the XML and delete steps, so a batch whose backup
							' failed is never deleted.
							bError = True
							Throw
						End Try

						' Unlike the backup steps, an XML export failure is recorded here and not
						' rethrown. bError still keeps the batch from being deleted, and the
						' completion entry is still logged.
						If bCreateXML Then

							My.Application.Log.WriteEntry((String.Format(My.Resources.BatchIDX0ExportingBatchXML, id.ToString("X"))))

							If My.Application.IsBatchInSQL Then

								Try
									ExportBatch(id, My.Application.BatchCatConnection)
								Catch ex As Exception
									bError = True
									BatchErrorList.Add(id, ex)
								End Try

							Else

								My.Application.BatchDatabaseConnection = My.Application.KofaxCaptureWorkspace.GetAdoMdbConnection(Path.Combine(My.Application.BatchDBFolder, id.ToString("X").PadLeft(8, "0"c) & ".mdb"), False, True)
								Try

									Try
										My.Application.BatchDatabaseConnection.Open()
										ExportBatch(id, My.Application.BatchDatabaseConnection)
									Catch ex As Exception
										bError = True
										BatchErrorList.Add(id, ex)
									End Try

								Finally
									If My.Application.BatchDatabaseConnection IsNot Nothing Then
										My.Application.BatchDatabaseConnection.Close()
										My.Application.BatchDatabaseConnection = Nothing
									End If
								End Try

							End If

						End If

					End If

					' Deletion happens only when no step set bError and preservation is off.
					' DeleteBatch swallows its own errors, so a failed delete is not recorded in
					' BatchErrorList.
					If bError Then

						My.Application.Log.WriteEntry(String.Format(My.Resources.BatchIDX0BatchBackupExportFailedBatchPrese, id.ToString("X")))

					Else

						If Not bPreserveBatches Then
							My.Application.Log.WriteEntry(String.Format(My.Resources.BatchIDX0DeletingBatch, id.ToString("X")))
							DeleteBatch(id)
						End If

					End If
					My.Application.Log.WriteEntry(String.Format(My.Resources.BatchIDX0BatchProcessCompleted, id.ToString("X")))

				Catch excom As Runtime.InteropServices.COMException
					' Handlers are ordered from most to least specific: the FileNotFound,
					' FileLoad, PathTooLong, EndOfStream and DirectoryNotFound catches must stay
					' above the IOException catch, and that above Exception, because the first
					' matching Catch wins. All of them log and record the batch.
					My.Application.Log.WriteException(excom, TraceEventType.Error, String.Format(My.Resources.COMErrorX0X1X2, excom.ErrorCode, vbNewLine, excom.StackTrace))
					BatchErrorList.Add(id, excom)
				Catch ex As IO.DirectoryNotFoundException
					My.Application.Log.WriteException(ex, TraceEventType.Error, ex.StackTrace)
					BatchErrorList.Add(id, ex)
				Catch ex As IO.EndOfStreamException
					My.Application.Log.WriteException(ex, TraceEventType.Error, ex.StackTrace)
					BatchErrorList.Add(id, ex)
				Catch ex As IO.FileLoadException
					My.Application.Log.WriteException(ex, TraceEventType.Error, String.Format(My.Resources.FileNameX0X1X2, ex.FileName, vbNewLine, ex.StackTrace))
					BatchErrorList.Add(id, ex)
				Catch ex As IO.FileNotFoundException
					My.Application.Log.WriteException(ex, TraceEventType.Error, String.Format(My.Resources.FileNameX0X1X2, ex.FileName, vbNewLine, ex.StackTrace))
					BatchErrorList.Add(id, ex)
				Catch ex As IO.PathTooLongException
					My.Application.Log.WriteException(ex, TraceEventType.Error, ex.StackTrace)
					BatchErrorList.Add(id, ex)
				Catch ex As IO.IOException
					My.Application.Log.WriteException(ex, TraceEventType.Error, ex.StackTrace)
					BatchErrorList.Add(id, ex)
				Catch ex As Exception
					My.Application.Log.WriteException(ex, TraceEventType.Error, ex.StackTrace)
					BatchErrorList.Add(id, ex)
				End Try

				' Setting e.Cancel makes RunWorkerCompleted report the run as aborted.
				If BackgroundWorker1.CancellationPending Then
					e.Cancel = True
					Exit For
				End If

			Next

		End Using

		' All per-batch failures become one exception listing each batch id and exception text;
		' throwing it ends DoWork with e.Error set.
		If BatchErrorList.Count > 0 Then
			Dim sbErrors As New System.Text.StringBuilder
			sbErrors.AppendLine("Exceptions encountered while processing")
			sbErrors.AppendLine()
			For Each kvp As KeyValuePair(Of Long, Exception) In BatchErrorList
				sbErrors.AppendLine(String.Format("Batch ID: {0} - Exception: {1}", kvp.Key, kvp.Value))
			Next
			Throw New ApplicationException(sbErrors.ToString)
		End If

	End Sub

	Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

		' The list is reloaded first so deleted batches disappear even when errors are shown
		' afterwards.
		UpdateBatchList()

		EnableControls(True)

		If e.Error IsNot Nothing Then
			My.Application.Log.WriteException(e.Error)
			MessageBox.Show(Me, e.Error.Message & vbNewLine & vbNewLine & e.Error.StackTrace, My.Resources.ErrorProcessingBatches, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End If

		' Cancelled and error cases are independent: a cancelled run that also had failures shows
		' the error dialog and then the aborted status.
		If e.Cancelled Then
			Me.ToolStripStatusLabel1.Text = My.Resources.OperationAborted
		Else
			Me.ToolStripStatusLabel1.Text = My.Resources.OperationCompleted
		End If

	End Sub

	Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click

		Me.Close()

	End Sub

	Private Sub ProcessToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProcessToolStripMenuItem.Click, ProcessButton.Click

		StartProcess()

	End Sub

	''' <summary>
	''' Only requests cancellation. The buttons stay disabled until EnableControls(True) runs after
	''' the current batch finishes.
	''' </summary>
	Private Sub CancelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelToolStripMenuItem.Click, CancelToolStripButton.Click

		Me.CancelToolStripMenuItem.Enabled = False
		Me.CancelToolStripButton.Enabled = False
		BackgroundWorker1.CancelAsync()

	End Sub

	Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click, AboutToolStripButton.Click

		AboutBox.ShowDialog(Me)

	End Sub

	Private Sub RefreshToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshToolStripMenuItem.Click, RefreshToolstripButton.Click

		UpdateBatchList()

	End Sub

	''' <summary>
	''' Closing is refused while the worker runs, so the shared settings and connections cannot be
	''' torn down mid-batch.
	''' </summary>
	Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

		e.Cancel = BackgroundWorker1.IsBusy

	End Sub

	Private Sub BatchesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BatchesToolStripMenuItem.Click

		Me.TabControl1.SelectedIndex = 0

	End Sub

	Private Sub OptionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OptionsToolStripMenuItem.Click

		Me.TabControl1.SelectedIndex = 1

	End Sub

	''' <summary>
	''' Fills in a default backup folder when backup is switched on with the box empty, then
	''' re-derives all option states.
	''' </summary>
	Private Sub chkBackupBatchImages_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBackupBatchImages.CheckedChanged

		If Me.chkBackupBatchImages.Checked AndAlso Me.txtBatchDatabaseFolder.Text.Length = 0 Then
			Me.txtBatchDatabaseFolder.Text = Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "My KC Backup")
		End If

		AdjustOptionsControls()

	End Sub

	''' <summary>
	''' Escape acts like the Cancel command, disabling both cancel controls and requesting
	''' cancellation.
	''' </summary>
	Private Sub MainForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

		If e.KeyCode = Keys.Escape Then
			e.Handled = True
			Me.CancelToolStripMenuItem.Enabled = False
			Me.CancelToolStripButton.Enabled = False
			BackgroundWorker1.CancelAsync()
		End If

	End Sub

	Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click

		For Each lvi As ListViewItem In Me.ListView1.Items
			lvi.Checked = True
		Next

	End Sub

	Private Sub SelectNoneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectNoneToolStripMenuItem.Click

		For Each lvi As ListViewItem In Me.ListView1.Items
			lvi.Checked = False
		Next

	End Sub

	''' <summary>
	''' Checks every item whose Process column matches the first selected item. Items are only ever
	''' checked, never unchecked. With no selection, the empty string matches only items whose
	''' Process text is empty.
	''' </summary>
	Private Sub SelectForCurrentQueueToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectForCurrentQueueToolStripMenuItem.Click

		Dim sQueue As String = ""

		If Me.ListView1.SelectedItems.Count > 0 Then
			sQueue = Me.ListView1.SelectedItems(0).SubItems(2).Text
		End If

		For Each lvi As ListViewItem In Me.ListView1.Items
			If lvi.SubItems(2).Text = sQueue Then
				lvi.Checked = True
			End If
		Next

	End Sub

	''' <summary>
	''' Same pattern as the queue selection, matching on the Status column at index 3.
	''' </summary>
	Private Sub SelectForCurrentStatusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectForCurrentStatusToolStripMenuItem.Click

		Dim sStatus As String = ""

		If Me.ListView1.SelectedItems.Count > 0 Then
			sStatus = Me.ListView1.SelectedItems(0).SubItems(3).Text
		End If

		For Each lvi As ListViewItem In Me.ListView1.Items
			If lvi.SubItems(3).Text = sStatus Then
				lvi.Checked = True
			End If
		Next

	End Sub

	''' <summary>
	''' Same pattern again, matching on the Batch Class column at index 4.
	''' </summary>
	Private Sub SelectForCurrentBatchClassToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectForCurrentBatchClassToolStripMenuItem.Click

		Dim sBatchClass As String = ""

		If Me.ListView1.SelectedItems.Count > 0 Then
			sBatchClass = Me.ListView1.SelectedItems(0).SubItems(4).Text
		End If

		For Each lvi As ListViewItem In Me.ListView1.Items
			If lvi.SubItems(4).Text = sBatchClass Then
				lvi.Checked = True
			End If
		Next

	End Sub

	''' <summary>
	''' The dialog opens at the current backup folder text, and the text is replaced only when the
	''' user confirms with OK.
	''' </summary>
	Private Sub btnBrowseBackupFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseBackupFolder.Click

		Me.FolderBrowserDialog1.Description = My.Resources.ImageBackupFolderDescription
		Me.FolderBrowserDialog1.SelectedPath = Me.txtBatchDatabaseFolder.Text
		If Me.FolderBrowserDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
			Me.txtBatchDatabaseFolder.Text = Me.FolderBrowserDialog1.SelectedPath
		End If

	End Sub

	Private Sub chkCreateBatchXMLFiles_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateBatchXMLFiles.CheckedChanged

		AdjustOptionsControls()

	End Sub

	''' <summary>
	''' Runs once per item whose check state changes, so bulk selection commands refresh the count
	''' label once for every item they change.
	''' </summary>
	Private Sub ListView1_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles ListView1.ItemChecked

		Me.SelectedCountToolStripStatusLabel.Text = String.Format(My.Resources.X0OfX1ItemsSelected, Me.ListView1.CheckedItems.Count, Me.ListView1.Items.Count)

	End Sub

	Private Sub chkWriteCredentials_CheckedChanged(sender As Object, e As EventArgs) Handles chkWriteCredentials.CheckedChanged

		AdjustCredentialsControls()

	End Sub

	Private Sub btnBrowseXMLFolder_Click(sender As Object, e As EventArgs) Handles btnBrowseXMLFolder.Click

		Me.FolderBrowserDialog1.Description = My.Resources.BatchXMLFileFolderDescription
		Me.FolderBrowserDialog1.SelectedPath = Me.txtXMLCreateFolder.Text
		If Me.FolderBrowserDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
			Me.txtXMLCreateFolder.Text = Me.FolderBrowserDialog1.SelectedPath
		End If

	End Sub

	Private Sub FilterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FilterToolStripMenuItem.Click

		FindAndSelect.Show(Me)

	End Sub

	''' <summary>
	''' Flips each item individually, firing ItemChecked for every item.
	''' </summary>
	Private Sub InvertSelectionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InvertSelectionToolStripMenuItem.Click

		For Each lvi As ListViewItem In Me.ListView1.Items
			lvi.Checked = Not lvi.Checked
		Next

	End Sub

	''' <summary>
	''' Both radio buttons fire CheckedChanged when the choice moves between them; each handler
	''' re-derives the folder controls.
	''' </summary>
	Private Sub rdoImageFolder_CheckedChanged(sender As Object, e As EventArgs) Handles rdoImageFolder.CheckedChanged

		AdjustFolderControls()

	End Sub

	Private Sub rdoOtherFolder_CheckedChanged(sender As Object, e As EventArgs) Handles rdoOtherFolder.CheckedChanged

		AdjustFolderControls()

	End Sub

End Class
