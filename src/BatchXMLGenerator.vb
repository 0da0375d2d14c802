''' <summary>
''' Builds an import XML file for one batch from the batch database. GenerateBatchXML first reads
''' the batch and batch-class attributes directly. Each Read method then loads one set of rows for
''' CurrentBatchID into a module-level list, and the element builders turn those lists into nested
''' elements of the shared oXMLDoc. Folders are emitted recursively by parent ID, and each folder
''' pulls in its index fields, table rows, subfolders and documents; each document in turn pulls in
''' its custom strings, fields, tables and pages, while pages with no document go directly under the
''' batch. The builders need oXMLDoc and the lists filled first, which GenerateBatchXML ensures by
''' running every read before any build, and oXMLDoc is set back to Nothing after the save attempt.
''' </summary>
Module BatchXMLGenerator

    ''' <summary>
    ''' Shared document that every builder creates its elements in; GenerateBatchXML replaces it at
    ''' the start of each run and clears it after saving.
    ''' </summary>
    Public oXMLDoc As Xml.XmlDocument = Nothing
    ''' <summary>
    ''' Batch-class setting read by GenerateBatchXML and consulted by GetPagesElement to decide
    ''' whether a page gets an OriginalFileName attribute.
    ''' </summary>
    Private bReleaseOriginalFileName As Boolean = False
    ''' <summary>
    ''' Must be set before GenerateBatchXML runs: every query filters on it, and GetPageFileName
    ''' uses it as the batch folder name.
    ''' </summary>
    Public CurrentBatchID As Int64 = 0
    ''' <summary>
    ''' Progress counters, reset to 0 at the start of each run and formatted into the status text by
    ''' UpdateStatus.
    ''' </summary>
    Private iDocumentCount As Int64
    Private iPageCount As Int64
    ''' <summary>
    ''' Each list is cleared and refilled by its matching Read method, then scanned linearly by the
    ''' builders, which match on IDs. The order rows were read in is therefore the order their
    ''' elements appear.
    ''' </summary>
    Private PagesCSS As New List(Of XPPageCSS)
    Private Pages As New List(Of XPPage)
    Private TableFields As New List(Of XPTableField)
    Private IndexFields As New List(Of XPIndexField)
    Private DocumentCSS As New List(Of XPDocumentCSS)
    Private Documents As New List(Of XPDocument)
    Private Folders As New List(Of XPFolder)

    ''' <summary>
    ''' Sends the current counters to the main form's background worker as a text message, passing
    ''' -1 as the percentage and the text as the user state.
    ''' </summary>
    Private Sub UpdateStatus()
        Dim strStatus As String
        strStatus = String.Format("Exporting Document {0}, Page {1}", iDocumentCount, iPageCount)
        MainForm.BackgroundWorker1.ReportProgress(-1, strStatus)
    End Sub

    ''' <summary>
    ''' One custom storage string of a page; Value holds the base text with any extended text
    ''' appended.
    ''' </summary>
    Private Structure XPPageCSS
        Public PageID As Int32
        Public Name As String
        Public Value As String
    End Structure

    ''' <summary>
    ''' One page image row; DocID stays 0 when the column cannot be parsed, so such a page is
    ''' treated as a batch-level page.
    ''' </summary>
    Private Structure XPPage
        Public PageID As Int64
        Public Extension As String
        Public OriginalFileName As String
        Public DocID As Int64
    End Structure

    ''' <summary>
    ''' One cell of a table row; FolderID and DocID give the owning folder or document and stay 0
    ''' when absent or unparsable, which is what the builders match against.
    ''' </summary>
    Private Structure XPTableField
        Public TableName As String
        Public FieldName As String
        Public FieldValue As String
        Public RowNumber As Int64
        Public FolderID As Int64
        Public DocID As Int64
    End Structure

    ''' <summary>
    ''' One non-table index field value; ReadIndexFields sets TableDefID to 0 and never reads it.
    ''' </summary>
    Private Structure XPIndexField
        Public DocumentID As Int64
        Public FolderID As Int64
        Public TableDefID As Int64
        Public Name As String
        Public Value As String
    End Structure

    ''' <summary>
    ''' One custom storage string of a document, stored with its Value already joined to any
    ''' extension.
    ''' </summary>
    Private Structure XPDocumentCSS
        Public DocumentID As Int32
        Public Name As String
        Public Value As String
    End Structure


    ''' <summary>
    ''' Builds the whole tree in memory and writes it to BatchXMLFileName. Under Batch the order is
    ''' custom strings, BatchFields, Folders, Documents, then loose Pages, and each container is
    ''' appended only when it has children. Any failure in a read or in the save is traced and
    ''' rethrown.
    ''' </summary>
    Public Sub GenerateBatchXML(ByRef DBConn As Kofax.IKfxDb.IKfxConnection, ByVal BatchXMLFileName As String)
        Using dt As New DisposableTrace
            Dim xBatch As System.Xml.XmlElement
            Dim xDocuments As System.Xml.XmlElement
            Dim xFolders As System.Xml.XmlElement
            Dim xPages As System.Xml.XmlElement

            ' Reset per run, because the module keeps these values between calls.
            iDocumentCount = 0
            iPageCount = 0

            ' A fresh document for each run, so elements from an earlier batch are never carried
            ' over.
            oXMLDoc = New System.Xml.XmlDocument
            Dim ImportSession As System.Xml.XmlElement = oXMLDoc.CreateElement("ImportSession")
            oXMLDoc.AppendChild(ImportSession)
            Dim commentDocVersion As System.Xml.XmlComment = Nothing
            ' Records the title and version of the producing application as a comment inside the
            ' root.
            commentDocVersion = oXMLDoc.CreateComment("XML File Created by " & My.Application.Info.Title & " build " & My.Application.Info.Version.ToString)
            ImportSession.AppendChild(commentDocVersion)
            ' Credentials are written as attributes on the root element only when the settings ask
            ' for them.
            If (Global_Items.bSpecifyCredentials = True) Then
                ImportSession.SetAttribute("UserID", Global_Items.sUserName)
                ImportSession.SetAttribute("Password", Global_Items.sPassword)
            End If

            Dim Batches As Xml.XmlElement = oXMLDoc.CreateElement("Batches")
            ImportSession.AppendChild(Batches)

            Dim Batch As Xml.XmlElement = oXMLDoc.CreateElement("Batch")
            Batches.AppendChild(Batch)

            DisposableTrace.WriteEntry(My.Resources.ReadingBatchDataMessage)


            '------------ Batch
            Dim dataReader As Kofax.IKfxDb.IKfxDataReader = Nothing
            Dim lngBatchDefID As Int64 = 0
            ' Only the current row is read, with no loop, so the batch is expected to match a
            ' single row.
            dataReader = DBConn.GetDataReader("SELECT Name, Description, Priority, BatchDefID FROM Batch WHERE BatchID=" & CurrentBatchID & ";")
            Try
                Try
                    ' Each attribute has its own Try, so a value that fails to convert affects
                    ' only that attribute; only the BatchDefID parse below can end the export.
                    Batch.SetAttribute("Name", "" & dataReader.GetFieldValue(0))
                Catch
                    Batch.SetAttribute("Name", Nothing)
                End Try
                Try
                    Batch.SetAttribute("Description", CStr(dataReader.GetFieldValue(1)))
                Catch
                    Batch.SetAttribute("Description", Nothing)
                End Try
                Try
                    Batch.SetAttribute("Priority", CStr(dataReader.GetFieldValue(2)))
                Catch ex As Exception
                    Batch.SetAttribute("Priority", Nothing)
                End Try
                ' BatchDefID is required to look up the batch class; a parse failure here is
                ' traced and rethrown by the outer handler.
                lngBatchDefID = Int64.Parse(dataReader.GetFieldValue(3).ToString)
            Catch ex As Exception
                DisposableTrace.WriteException(ex)
                Throw
            Finally
                ' Closing in Finally releases the reader whether or not the row parsed.
                dataReader.CloseReader()
            End Try
            dataReader = Nothing

            DisposableTrace.WriteEntry(My.Resources.ReadingBatchDefDataMessage)
            ' Cleared before the query so that a value left from a previous run cannot survive a
            ' failed read.
            bReleaseOriginalFileName = False
            dataReader = DBConn.GetDataReader("SELECT Name, ReleaseOriginalFileNames FROM BatchDef WHERE BatchDefID=" & lngBatchDefID & ";")
            Try
                Batch.SetAttribute("BatchClassName", dataReader.GetFieldValue(0))
                bReleaseOriginalFileName = False
                Dim tmpL As Int64
                ' The setting may arrive as a number or as text. A numeric value counts as true
                ' when nonzero ("1" gives True, "0" gives False); otherwise "True" or "False" text
                ' is parsed, and anything else leaves it False.
                If Int64.TryParse("" & dataReader.GetFieldValue(1), tmpL) = True Then
                    If tmpL <> 0 Then bReleaseOriginalFileName = True
                ElseIf Boolean.TryParse("" & dataReader.GetFieldValue(1), bReleaseOriginalFileName) = False Then
                    bReleaseOriginalFileName = False
                End If
            Catch ex As Exception
                DisposableTrace.WriteException(ex)
                Throw
            Finally
                dataReader.CloseReader()
            End Try
            dataReader = Nothing


            ' All lists must be loaded before any builder runs. Each read queries only by
            ' CurrentBatchID, so the reads do not depend on each other's results.
            ReadIndexFields(DBConn)
            ReadTableFields(DBConn)
            ReadFolders(DBConn)
            ReadDocuments(DBConn)
            ReadDocumentCSS(DBConn)
            ReadPages(DBConn)
            ReadPagesCSS(DBConn)

            'Batch
            If Global_Items.bExportCSS = True Then GetBatchCSS(My.Application.BatchCatConnection, Batch)

            '---- Index Fields
            DisposableTrace.WriteEntry(My.Resources.GeneratingBatchFieldsXML)
            ' Batch fields come from the user-field tables and are queried here, not taken from a
            ' list.
            Dim xIndexFieldsBatch As System.Xml.XmlElement = GetBatchIndexFields(DBConn)
            If xIndexFieldsBatch.ChildNodes.Count > 0 Then
                Batch.AppendChild(xIndexFieldsBatch)
            End If

            '----- Folders
            DisposableTrace.WriteEntry(My.Resources.GeneratingBatchFoldersXML)
            ' Passing 0 selects the top-level folders, whose ParentFolderID is 0; the recursion in
            ' GetFoldersElement builds everything below them.
            xFolders = GetFoldersElement(0)
            If xFolders.ChildNodes.Count > 0 Then
                Batch.AppendChild(xFolders)
            End If

            'Get Documents that are attached to the Batch
            DisposableTrace.WriteEntry(My.Resources.GeneratingBatchDocumentsXML)
            ' FolderID 0 selects only the documents that are not in any folder; documents inside
            ' folders are emitted from within their folder element.
            xDocuments = GetDocumentsElement(0)
            If xDocuments.ChildNodes.Count > 0 Then
                Batch.AppendChild(xDocuments)
            End If

            'Get Pages that are attached to the Batch
            DisposableTrace.WriteEntry(My.Resources.GeneratingLoosePagesXML)
            ' The default DocumentID of 0 selects pages that belong to no document.
            xPages = GetPagesElement()
            If xPages.ChildNodes.Count > 0 Then
                Batch.AppendChild(xPages)
            End If

            DisposableTrace.WriteEntry(My.Resources.SavingBatchXML)
            ' The document reference is dropped in Finally, so oXMLDoc is Nothing after this point
            ' whether or not Save succeeded.
            Try
                oXMLDoc.Save(BatchXMLFileName)

            Catch ex As Exception
                DisposableTrace.WriteException(ex)
                Throw
            Finally
                oXMLDoc = Nothing
            End Try

        End Using
    End Sub

    ''' <summary>
    ''' Builds the path of a page image under the backup folder: the batch ID as 8-digit uppercase
    ''' hex, then a bucket folder, then the page ID with its extension, defaulting to TIF. For
    ''' example, batch 26, page 450 and extension "jpg" give folder 0000001A, subfolder 600 and file
    ''' 450.jpg. The ext argument must not be Nothing, which is why callers pass If(Extension, "").
    ''' </summary>
    Private Function GetPageFileName(ByVal PageID As Int64, ByVal ext As String) As String
        Using dt As New DisposableTrace()
            Dim sFileName As String
            sFileName = System.IO.Path.Combine(Global_Items.sBackupToFolder, CurrentBatchID.ToString("X").PadLeft(8, "0"c))
            ' The bucket is the multiple of 200 just above the page ID: page 450 gives 650 - 50 =
            ' 600, page 400 gives 600 - 0 = 600, and page 399 gives 599 - 199 = 400.
            sFileName = System.IO.Path.Combine(sFileName, (PageID + 200) - (PageID Mod 200))
            sFileName = System.IO.Path.Combine(sFileName, PageID & "")
            If ext.Length > 0 Then
                sFileName = sFileName & "." & ext
            Else
                sFileName = sFileName & ".TIF"
            End If

            Return sFileName
        End Using
    End Function

    ''' <summary>
    ''' Loads every page custom string of the batch. The outer join keeps strings that have no
    ''' extension row, and ordering by name makes each page's strings appear alphabetically in
    ''' GetPagesElement.
    ''' </summary>
    Private Sub ReadPagesCSS(ByRef DBConn As Kofax.IKfxDb.IKfxConnection)
        Using dt As New DisposableTrace
            PagesCSS.Clear()
            Dim xDR As Kofax.IKfxDb.IKfxDataReader = DBConn.GetDataReader("SELECT PageCustomStringStorage.PageID, PageCustomStringStorage.Name, PageCustomStringStorage." & DBConn.FormatterHelper.FormatColumnName("Value") & ", PageCustomStringStorageExt." & DBConn.FormatterHelper.FormatColumnName("Value") & " AS ValueEx FROM (PageCustomStringStorage LEFT OUTER JOIN PageCustomStringStorageExt ON PageCustomStringStorage.BatchID = PageCustomStringStorageExt.BatchID AND PageCustomStringStorageExt.CustomStorageID = PageCustomStringStorage.CustomStorageID) WHERE (PageCustomStringStorage.BatchID = " & CurrentBatchID & ") ORDER BY PageCustomStringStorage.Name;")
            Dim xPPCSS As XPPageCSS
            Try
                Do While xDR.IsEOF = False
                    xPPCSS = New XPPageCSS()
                    ' PageID is required: a parse failure leaves the loop, is traced and is
                    ' rethrown. The name falls back to empty, but the base value has no fallback.
                    xPPCSS.PageID = Int32.Parse(xDR.GetFieldValue(0).ToString)
                    Try
                        xPPCSS.Name = xDR.GetFieldValue(1).ToString
                    Catch
                        xPPCSS.Name = ""
                    End Try
                    xPPCSS.Value = xDR.GetFieldValue(2).ToString
                    Try
                        ' The extended value, when it can be read, is appended to the base value.
                        xPPCSS.Value &= xDR.GetFieldValue(3).ToString
                    Catch
                    End Try

                    PagesCSS.Add(xPPCSS)
                    xDR.MoveNextRow()
                Loop
            Catch ex As Exception
                DisposableTrace.WriteException(ex)
                Throw
            Finally
                xDR.CloseReader()
            End Try
            xDR = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' Loads all page rows of the batch. Ordering by DocID and then OrderNumber keeps each
    ''' document's pages in order when GetPagesElement filters by DocID.
    ''' </summary>
    Private Sub ReadPages(ByRef DBConn As Kofax.IKfxDb.IKfxConnection)
        Using dt As New DisposableTrace
            Pages.Clear()
            Dim xDR As Kofax.IKfxDb.IKfxDataReader = DBConn.GetDataReader("SELECT BatchPage.PageID, BatchPage.Extension, BatchPage.OriginalFileName, BatchPage.DocID FROM BatchPage WHERE (BatchPage.BatchID=" & CurrentBatchID & ") ORDER BY BatchPage.DocID, BatchPage.OrderNumber;")
            Dim xpP As XPPage
            Try
                Do While xDR.IsEOF = False
                    xpP = New XPPage()
                    ' These defaults remain whenever a column read below fails; only PageID has no
                    ' fallback.
                    xpP.Extension = Nothing
                    xpP.OriginalFileName = Nothing
                    xpP.DocID = 0
                    xpP.PageID = Int64.Parse(xDR.GetFieldValue(0).ToString)
                    Try
                        xpP.Extension = xDR.GetFieldValue(1).ToString
                    Catch
                    End Try
                    Try
                        xpP.OriginalFileName = xDR.GetFieldValue(2).ToString
                    Catch
                    End Try
                    Try
                        ' A DocID that cannot be parsed leaves 0, which makes the page a loose
                        ' batch-level page.
                        xpP.DocID = Int64.Parse(xDR.GetFieldValue(3).ToString)
                    Catch
                    End Try

                    Pages.Add(xpP)
                    xDR.MoveNextRow()
                Loop
            Catch ex As Exception
                DisposableTrace.WriteException(ex)
                Throw
            Finally
                xDR.CloseReader()
            End Try
            xDR = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' Scans all loaded pages and emits a Page element for each one whose DocID equals DocumentID,
    ''' with ImportFileName taken from GetPageFileName. The container is returned even when empty,
    ''' and the caller decides whether to append it.
    ''' </summary>
    Private Function GetPagesElement(Optional ByVal DocumentID As Int64 = 0) As Xml.XmlElement
        Using dt As New DisposableTrace
            Dim xPagesElement As Xml.XmlElement = oXMLDoc.CreateElement("Pages")
            For Each PT As XPPage In Pages
                If PT.DocID = DocumentID Then
                    Dim Page As Xml.XmlElement = oXMLDoc.CreateElement("Page")
                    Page.SetAttribute("ImportFileName", GetPageFileName(PT.PageID, If(PT.Extension, "")))
                    ' OriginalFileName is written only when the batch-class setting is on and a
                    ' stored name exists. The extension is added the same way as for the import
                    ' path, so "scan" with no extension becomes "scan.TIF".
                    If (bReleaseOriginalFileName) Then
                        If (If(PT.OriginalFileName, "").Length > 0) Then
                            Dim strFn As String = If(PT.OriginalFileName, "")
                            If If(PT.Extension, "").Length > 0 Then
                                strFn = strFn & "." & PT.Extension
                            Else
                                strFn = strFn & ".TIF"
                            End If
                            Page.SetAttribute("OriginalFileName", strFn)
                        End If
                    End If

                    ' Page custom strings are nested only when custom-string export is enabled and
                    ' at least one string matches the page.
                    If (Global_Items.bExportCSS) Then
                        Dim cssElement As Xml.XmlElement = oXMLDoc.CreateElement("CustomStorageStrings")
                        For Each PCSS As XPPageCSS In PagesCSS
                            If (PT.PageID = PCSS.PageID) Then
                                Dim cssString As Xml.XmlElement = oXMLDoc.CreateElement("CustomStorageString")
                                cssString.SetAttribute("Name", PCSS.Name)
                                cssString.SetAttribute("Value", PCSS.Value)
                                cssElement.AppendChild(cssString)
                            End If
                        Next
                        If (cssElement.ChildNodes.Count > 0) Then
                            Page.AppendChild(cssElement)
                        End If
                    End If

                    xPagesElement.AppendChild(Page)
                End If
            Next
            Return xPagesElement
        End Using
    End Function

    ''' <summary>
    ''' Loads the values of fields that belong to a table. The ordering by TableDefID, then
    ''' RowNumber, then DisplayOrder is what GetTableFields relies on to group consecutive entries
    ''' into tables and rows.
    ''' </summary>
    Private Sub ReadTableFields(ByRef DBConn As Kofax.IKfxDb.IKfxConnection)
        Using dt As New DisposableTrace
            TableFields.Clear()
            ' The inner join to TableDef keeps only fields whose IndexField has a TableDefID,
            ' which are the fields ReadIndexFields leaves out.
            Dim xDR As Kofax.IKfxDb.IKfxDataReader = DBConn.GetDataReader("SELECT TableDef.Name, IndexField.Name AS FieldName, BatchField." & DBConn.FormatterHelper.FormatColumnName("Value") & ", BatchField.RowNumber,BatchField.FolderID,  BatchField.DocID,BatchFieldLong.ValueExt FROM TableDef INNER JOIN ((BatchField INNER JOIN IndexField ON BatchField.IndexFieldID = IndexField.IndexFieldID) LEFT JOIN BatchFieldLong ON (BatchField.BatchFieldID = BatchFieldLong.BatchFieldID) AND (BatchField.BatchID = BatchFieldLong.BatchID)) ON TableDef.TableDefID = IndexField.TableDefID WHERE (BatchField.BatchID = " & CurrentBatchID & ") ORDER BY IndexField.TableDefID, BatchField.RowNumber, IndexField.DisplayOrder;")
            Dim xpTF As XPTableField
            Try
                Do While (xDR.IsEOF = False)
                    xpTF = New XPTableField()
                    xpTF.TableName = ""
                    xpTF.FieldName = ""
                    xpTF.FieldValue = ""
                    xpTF.RowNumber = 0
                    xpTF.FolderID = 0
                    xpTF.DocID = 0
                    ' Table name, field name and row number have no fallback, so a failure on any
                    ' of them aborts the whole read.
                    xpTF.TableName = xDR.GetFieldValue(0).ToString
                    xpTF.FieldName = xDR.GetFieldValue(1).ToString
                    xpTF.RowNumber = Int64.Parse(xDR.GetFieldValue(3).ToString)
                    ' If the base value fails, the value stays "" and the extension is skipped; if
                    ' only the extension fails, the base value is kept.
                    Try
                        xpTF.FieldValue = xDR.GetFieldValue(2).ToString
                        Try
                            xpTF.FieldValue &= xDR.GetFieldValue(6).ToString
                        Catch
                        End Try
                    Catch ex As Exception

                    End Try
                    Try
                        ' The owner IDs fall back to 0 when missing, which means batch level in
                        ' the filters.
                        xpTF.FolderID = Int64.Parse(xDR.GetFieldValue(4).ToString)
                    Catch
                        xpTF.FolderID = 0
                    End Try
                    Try
                        xpTF.DocID = Int64.Parse(xDR.GetFieldValue(5).ToString)
                    Catch
                        xpTF.DocID = 0
                    End Try


                    TableFields.Add(xpTF)
                    xDR.MoveNextRow()
                Loop
            Catch ex As Exception
                DisposableTrace.WriteException(ex)
                Throw
            Finally
                xDR.CloseReader()
            End Try
            xDR = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' Groups the matching entries by looking at consecutive ones: a Table element starts whenever
    ''' the table name changes, a TableRow starts whenever the row number changes, and each entry
    ''' adds one IndexField. For example, (Items, row 1, Qty), (Items, row 1, Price), (Items, row 2,
    ''' Qty) give one Table "Items" with two rows holding 2 and 1 fields.
    ''' </summary>
    Private Function GetTableFields(Optional ByVal FolderID As Int64 = 0, Optional ByVal DocumentID As Int64 = 0) As Xml.XmlElement
        Using dt As New DisposableTrace
            Dim xTables As Xml.XmlElement = oXMLDoc.CreateElement("Tables")
            Dim xTable As Xml.XmlElement = Nothing
            Dim xTableRows As Xml.XmlElement = Nothing
            Dim xTableRow As Xml.XmlElement = Nothing
            Dim xIndexFields As Xml.XmlElement = Nothing
            Dim sCurrentTable As String = ""
            Dim lngCurrentRow As Int64 = -1
            For Each tf As XPTableField In TableFields
                ' Both IDs must match exactly, so a call for a document takes only entries whose
                ' FolderID is 0, and a call for a folder takes only entries whose DocID is 0.
                If (tf.FolderID = FolderID And tf.DocID = DocumentID) Then
                    DisposableTrace.WriteEntry("FolderID / DocID equivalent")
                    If Not tf.TableName = sCurrentTable Then
                        DisposableTrace.WriteEntry("New Table")
                        xTable = oXMLDoc.CreateElement("Table")
                        xTableRows = oXMLDoc.CreateElement("TableRows")
                        xTables.AppendChild(xTable)
                        xTable.AppendChild(xTableRows)
                        sCurrentTable = tf.TableName
                        ' Resetting to -1 makes the first entry of a new table always open a
                        ' TableRow, even when its row number equals the last row of the previous
                        ' table.
                        lngCurrentRow = -1
                        xTable.SetAttribute("Name", sCurrentTable)
                    End If
                    If (tf.RowNumber <> lngCurrentRow) Then
                        DisposableTrace.WriteEntry("New Row")
                        xTableRow = oXMLDoc.CreateElement("TableRow")
                        xTableRows.AppendChild(xTableRow)
                        xIndexFields = oXMLDoc.CreateElement("IndexFields")
                        xTableRow.AppendChild(xIndexFields)
                        lngCurrentRow = tf.RowNumber
                    End If

                    Dim xIndexField As Xml.XmlElement = oXMLDoc.CreateElement("IndexField")
                    xIndexField.SetAttribute("Name", tf.FieldName)
                    xIndexField.SetAttribute("Value", tf.FieldValue)
                    xIndexFields.AppendChild(xIndexField)
                End If
            Next
            ' Traces the complete Tables markup built for this folder or document.
            DisposableTrace.WriteEntry("Table XML: " + xTables.OuterXml)
            Return xTables
        End Using
    End Function

    ''' <summary>
    ''' Loads the values of fields that are not in a table, in display order. The field name is
    ''' required: if it fails, the error is traced and wrapped in an ApplicationException. Value,
    ''' DocID and FolderID fall back to "" or 0.
    ''' </summary>
    Private Sub ReadIndexFields(ByRef DBConn As Kofax.IKfxDb.IKfxConnection)
        Using dt As New DisposableTrace
            IndexFields.Clear()
            Dim xDR As Kofax.IKfxDb.IKfxDataReader
            Dim xpI As XPIndexField
            xDR = DBConn.GetDataReader("SELECT BatchField." & DBConn.FormatterHelper.FormatColumnName("Value") & ", IndexField.Name, BatchFieldLong.ValueExt, BatchField.DocID, BatchField.FolderID FROM (BatchField INNER JOIN IndexField ON BatchField.IndexFieldID = IndexField.IndexFieldID) LEFT JOIN BatchFieldLong ON BatchField.BatchFieldID = BatchFieldLong.BatchFieldID AND (BatchFieldLong.BatchID =BatchField.BatchID) WHERE (BatchField.BatchID=" & CurrentBatchID & ") AND (IndexField.TableDefID Is Null) ORDER BY IndexField.DisplayOrder;")
            Try
                Do While (xDR.IsEOF = False)
                    xpI = New XPIndexField()
                    xpI.DocumentID = 0
                    xpI.FolderID = 0
                    xpI.TableDefID = 0
                    xpI.Name = ""
                    xpI.Value = ""
                    Try
                        Try
                            xpI.Name = xDR.GetFieldValue(1).ToString
                            Try
                                ' The value is the base text followed by any extension, so "ABC"
                                ' with extension "DEF" becomes "ABCDEF"; if the base read fails,
                                ' the value is "".
                                Dim str As String = xDR.GetFieldValue(0).ToString
                                Try
                                    str = str & xDR.GetFieldValue(2).ToString
                                Catch
                                End Try
                                xpI.Value = str
                            Catch
                                xpI.Value = ""
                            End Try
                            Try
                                xpI.DocumentID = Int64.Parse(xDR.GetFieldValue(3).ToString)
                            Catch
                                xpI.DocumentID = 0
                            End Try
                            Try
                                xpI.FolderID = Int64.Parse(xDR.GetFieldValue(4).ToString)
                            Catch
                                xpI.FolderID = 0
                            End Try

                            IndexFields.Add(xpI)
                        Catch ex As Exception
                            DisposableTrace.WriteEntry(My.Resources.UnableToExtractIndexFieldName)
                            DisposableTrace.WriteException(ex)
                            Throw New ApplicationException(My.Resources.UnableToExtractIndexFieldName, ex)
                        End Try
                    Finally
                        ' The cursor advances in Finally, so it moves even when a row's processing
                        ' throws, just before the exception leaves the loop.
                        xDR.MoveNextRow()
                    End Try
                Loop
            Catch
                ' The exception is rethrown unchanged; the Finally below still closes the reader.
                Throw
            Finally
                xDR.CloseReader()
            End Try
            xDR = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' A field matches when DocumentID is nonzero and equal to its document, or when FolderID is
    ''' nonzero and equal to its folder. A zero argument disables that test, so a call with (0, 0)
    ''' returns an empty element.
    ''' </summary>
    Private Function GetIndexFields(Optional ByVal FolderID As Int64 = 0, Optional ByVal DocumentID As Int64 = 0) As Xml.XmlElement
        Using et As New DisposableTrace
            Dim xIndexFields As Xml.XmlElement
            xIndexFields = oXMLDoc.CreateElement("IndexFields")
            For Each xpI As XPIndexField In IndexFields
                If ((DocumentID <> 0 And xpI.DocumentID = DocumentID) Or (FolderID <> 0 And xpI.FolderID = FolderID)) Then
                    Dim xIndexField As Xml.XmlElement = oXMLDoc.CreateElement("IndexField")
                    xIndexField.SetAttribute("Name", xpI.Name)
                    xIndexField.SetAttribute("Value", xpI.Value)
                    xIndexFields.AppendChild(xIndexField)
                End If
            Next
            Return xIndexFields
        End Using
    End Function

    ''' <summary>
    ''' Loads every document custom string of the batch, ordered by name. Unlike pages, a name that
    ''' fails to read has no fallback and aborts the read; only the extension is optional.
    ''' </summary>
    Public Sub ReadDocumentCSS(ByRef DBConn As Kofax.IKfxDb.IKfxConnection)
        Using dt As New DisposableTrace
            DocumentCSS.Clear()
            Dim xdr As Kofax.IKfxDb.IKfxDataReader = DBConn.GetDataReader("SELECT DocumentCustomStringStorage.DocID, DocumentCustomStringStorage.Name, DocumentCustomStringStorage." & DBConn.FormatterHelper.FormatColumnName("Value") & ", DocumentCustomStringStorageExt." & DBConn.FormatterHelper.FormatColumnName("Value") & " AS ValueEx FROM (DocumentCustomStringStorage LEFT JOIN DocumentCustomStringStorageExt ON DocumentCustomStringStorage.BatchID = DocumentCustomStringStorageExt.BatchID AND DocumentCustomStringStorageExt.CustomStorageID = DocumentCustomStringStorage.CustomStorageID) WHERE (DocumentCustomStringStorage.BatchID = " & CurrentBatchID & ") ORDER BY DocumentCustomStringStorage.Name;")
            Dim xDCSS As XPDocumentCSS
            Try
                Do While (xdr.IsEOF = False)
                    xDCSS = New XPDocumentCSS()

                    xDCSS.DocumentID = Int32.Parse(xdr.GetFieldValue(0).ToString)
                    xDCSS.Name = xdr.GetFieldValue(1).ToString
                    xDCSS.Value = xdr.GetFieldValue(2).ToString
                    Try
                        ' Like page strings, the extended value is appended to the base value.
                        xDCSS.Value &= xdr.GetFieldValue(3).ToString
                    Catch ex As Exception
                    End Try
                    DocumentCSS.Add(xDCSS)
                    xdr.MoveNextRow()
                Loop
            Catch ex As Exception
                DisposableTrace.WriteException(ex)
                Throw
            Finally
                xdr.CloseReader()
            End Try
            xdr = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' Returns Nothing instead of an empty element when export is disabled or no string matches, so
    ''' the caller tests for Nothing rather than counting children.
    ''' </summary>
    Private Function GetDocumentCSS(ByVal DocumentID As Int32) As Xml.XmlElement
        Using dt As New DisposableTrace
            If (Global_Items.bExportCSS) Then
                Dim cssElement As Xml.XmlElement = oXMLDoc.CreateElement("CustomStorageStrings")
                For Each DSCSS As XPDocumentCSS In DocumentCSS
                    If (DocumentID = DSCSS.DocumentID) Then
                        Dim cssString As Xml.XmlElement = oXMLDoc.CreateElement("CustomStorageString")
                        cssString.SetAttribute("Name", DSCSS.Name)
                        cssString.SetAttribute("Value", DSCSS.Value)
                        cssElement.AppendChild(cssString)
                    End If
                Next
                If cssElement.ChildNodes.Count > 0 Then
                    Return cssElement
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Using
    End Function

    ''' <summary>
    ''' Pairs a document ID with its form type name.
    ''' </summary>
    Private Structure DocumentElementClass
        Dim DocumentID As Int64
        Dim FormTypeName As String
    End Structure

    ''' <summary>
    ''' Loads the documents of the batch in OrderNumber order. When only unreleased documents are
    ''' wanted, released ones are filtered out here; their pages are still loaded, but they are
    ''' never emitted, because the loose-page pass only takes DocID 0.
    ''' </summary>
    Public Sub ReadDocuments(ByRef DBConn As Kofax.IKfxDb.IKfxConnection)
        Using dt As New DisposableTrace
            Documents.Clear()
            ' The left join keeps documents that have no form definition.
            Dim strSQL As String = ("SELECT BatchDocument.DocID, FormDef.Name, BatchDocument.FolderID FROM BatchDocument LEFT JOIN FormDef ON BatchDocument.FormDefID = FormDef.FormDefID WHERE (BatchDocument.BatchID=" & CurrentBatchID & ")") & IIf(Global_Items.bUnreleasedOnly = True, " AND (BatchDocument.Released=0) ", " ") & "ORDER BY BatchDocument.OrderNumber;"
            Dim xDR As Kofax.IKfxDb.IKfxDataReader = DBConn.GetDataReader(strSQL)
            Dim xD As XPDocument
            Try
                Do While (xDR.IsEOF = False)
                    xD = New XPDocument()
                    xD.DocumentID = Int64.Parse(xDR.GetFieldValue(0).ToString)
                    ' The form type name has no fallback, while FolderID falls back to 0, which
                    ' places the document at batch level.
                    xD.FormTypeName = xDR.GetFieldValue(1).ToString
                    Try
                        xD.FolderID = Int64.Parse(xDR.GetFieldValue(2).ToString)
                    Catch ex As Exception
                        xD.FolderID = 0
                    End Try
                    Documents.Add(xD)
                    xDR.MoveNextRow()
                Loop
            Catch ex As Exception
                DisposableTrace.WriteException(ex)
                Throw
            Finally
                xDR.CloseReader()
            End Try
            xDR = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' One document row; a FolderID of 0 places it directly under the batch.
    ''' </summary>
    Private Structure XPDocument
        Dim DocumentID As Int64
        Dim FormTypeName As String
        Dim FolderID As Int64
    End Structure

    ''' <summary>
    ''' Emits every document whose FolderID equals the argument. Each Document gets, in order, its
    ''' custom strings, index fields, tables and pages, each only when non-empty, so a document with
    ''' none of these still produces an empty Document element.
    ''' </summary>
    Private Function GetDocumentsElement(Optional ByVal FolderID As Int64 = 0) As Xml.XmlElement
        Using dt As New DisposableTrace
            Dim oDocuments As New List(Of DocumentElementClass)

            Dim xDocs As Xml.XmlElement
            xDocs = oXMLDoc.CreateElement("Documents")
            For Each xd As XPDocument In Documents
                If xd.FolderID = FolderID Then
                    Dim xDoc As Xml.XmlElement = oXMLDoc.CreateElement("Document")
                    ' The attribute is left off entirely when no form type name was read.
                    If xd.FormTypeName <> "" Then xDoc.SetAttribute("FormTypeName", xd.FormTypeName)
                    ' The ID is narrowed to Int32 to match the document IDs stored by
                    ' ReadDocumentCSS.
                    Dim xDocCSS As Xml.XmlElement = GetDocumentCSS(CInt(xd.DocumentID))
                    If xDocCSS IsNot Nothing Then
                        xDoc.AppendChild(xDocCSS)
                    End If
                    Dim xIndexFields As Xml.XmlElement = GetIndexFields(0, xd.DocumentID)
                    If xIndexFields.ChildNodes.Count > 0 Then
                        xDoc.AppendChild(xIndexFields)
                    End If
                    Dim xTF As Xml.XmlElement = GetTableFields(0, xd.DocumentID)
                    If xTF.ChildNodes.Count > 0 Then
                        xDoc.AppendChild(xTF)
                    End If
                    Dim oPages As Xml.XmlElement = GetPagesElement(xd.DocumentID)
                    If oPages.ChildNodes.Count > 0 Then
                        xDoc.AppendChild(oPages)
                    End If
                    xDocs.AppendChild(xDoc)
                End If
            Next
            Return xDocs
        End Using
    End Function


    ''' <summary>
    ''' Loads folders in OrderNumber then FolderID order, which sets sibling order in the output.
    ''' The inner join drops any folder without a matching FolderDef row.
    ''' </summary>
    Private Sub ReadFolders(ByRef DBConn As Kofax.IKfxDb.IKfxConnection)
        Using dt As New DisposableTrace
            Folders.Clear()
            Dim xDR As Kofax.IKfxDb.IKfxDataReader = DBConn.GetDataReader("SELECT BatchFolder.FolderID, FolderDef.Name, BatchFolder.ParentFolderID FROM BatchFolder INNER JOIN FolderDef ON BatchFolder.FolderDefID = FolderDef.FolderDefID WHERE (BatchFolder.BatchID=" & CurrentBatchID & ") ORDER BY BatchFolder.OrderNumber, BatchFolder.FolderID;")
            Dim xF As XPFolder
            Try
                Do While (xDR.IsEOF = False)
                    xF = New XPFolder()
                    xF.FolderID = 0
                    xF.ParentFolderID = 0
                    xF.FolderClassName = Nothing
                    xF.FolderClassName = CStr(xDR.GetFieldValue(1))
                    xF.FolderID = Int64.Parse(xDR.GetFieldValue(0).ToString)

                    ' A missing or blank parent leaves ParentFolderID at 0, which makes the folder
                    ' top-level.
                    If ((xDR.GetFieldValue(2) IsNot Nothing) AndAlso Not (xDR.GetFieldValue(2).ToString.Trim = "")) Then xF.ParentFolderID = Int64.Parse(xDR.GetFieldValue(2).ToString.Trim)

                    Folders.Add(xF)
                    xDR.MoveNextRow()
                Loop
            Catch ex As Exception
                DisposableTrace.WriteException(ex)
                Throw
            Finally
                xDR.CloseReader()
            End Try
            xDR = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' One folder row; ParentFolderID 0 marks a folder directly under the batch.
    ''' </summary>
    Private Structure XPFolder
        Dim FolderID As Int64
        Dim ParentFolderID As Int64
        Dim FolderClassName As String
    End Structure

    ''' <summary>
    ''' Holds only what the builder needs from a child folder.
    ''' </summary>
    Private Structure FolderElementClass
        Dim FolderID As Int64
        Dim FolderClassName As String
    End Structure

    ''' <summary>
    ''' Works in two passes: it first collects the folders whose parent is FolderID, then builds one
    ''' Folder element per child and recurses into it. For example, folder 1 with parent 0 and
    ''' folder 2 with parent 1 give Folders/Folder(1), which holds its own Folders/Folder(2).
    ''' </summary>
    Private Function GetFoldersElement(Optional ByVal FolderID As Int64 = 0) As Xml.XmlElement
        Using dt As New DisposableTrace
            Dim oFolders As New List(Of FolderElementClass)
            For Each xf As XPFolder In Folders
                If xf.ParentFolderID = FolderID Then
                    Dim fc As New FolderElementClass
                    fc.FolderClassName = xf.FolderClassName
                    fc.FolderID = xf.FolderID
                    oFolders.Add(fc)
                End If
            Next

            Dim oXFolders As Xml.XmlElement = oXMLDoc.CreateElement("Folders")
            For Each xFolder As FolderElementClass In oFolders
                Dim xF2 As Xml.XmlElement = oXMLDoc.CreateElement("Folder")
                xF2.SetAttribute("FolderClassName", xFolder.FolderClassName)
                oXFolders.AppendChild(xF2)

                'Index Fields
                Dim xIDXFields As Xml.XmlElement = GetIndexFields(xFolder.FolderID, 0)
                If xIDXFields.ChildNodes.Count > 0 Then
                    xF2.AppendChild(xIDXFields)
                End If

                'Table Fields
                Dim xTFFields As Xml.XmlElement = GetTableFields(xFolder.FolderID, 0)
                If xTFFields.ChildNodes.Count > 0 Then
                    xF2.AppendChild(xTFFields)
                End If

                'SubFolders
                Dim xSubFolders As Xml.XmlElement = GetFoldersElement(xFolder.FolderID)
                ' The recursive call returns an empty Folders element for a leaf folder, and that
                ' element is skipped here.
                If xSubFolders.ChildNodes.Count > 0 Then
                    xF2.AppendChild(xSubFolders)
                End If

                'Documents
                Dim xDocFolders As Xml.XmlElement = GetDocumentsElement(xFolder.FolderID)
                If xDocFolders.ChildNodes.Count > 0 Then
                    xF2.AppendChild(xDocFolders)
                End If

            Next

            Return oXFolders
        End Using
    End Function

    ''' <summary>
    ''' Reads the batch's custom strings straight from the given connection and appends them as
    ''' CustomStorageStrings on the batch element. The extension rows are joined only where their
    ''' ExtID matches the batch.
    ''' </summary>
    Private Sub GetBatchCSS(ByRef dbConn As Kofax.IKfxDb.IKfxConnection, ByRef xBatch As Xml.XmlElement)
        Using dt As New DisposableTrace
            Dim xCSS As Xml.XmlElement = oXMLDoc.CreateElement("CustomStorageStrings")
            Dim dr As Kofax.IKfxDb.IKfxDataReader = dbConn.GetDataReader("SELECT BatchCatCustomStringStorage.Name, BatchCatCustomStringStorage." & dbConn.FormatterHelper.FormatColumnName("Value") & ", BatchCatCustomStringStorageExt." & dbConn.FormatterHelper.FormatColumnName("Value") & " FROM BatchCatCustomStringStorage LEFT JOIN BatchCatCustomStringStorageExt ON BatchCatCustomStringStorageExt.CustomStorageID = BatchCatCustomStringStorage.CustomStorageID AND BatchCatCustomStringStorageExt.ExtID=" & CurrentBatchID & " WHERE BatchCatCustomStringStorage.ExternalBatchID=" & CurrentBatchID & ";")
            Try
                Do While (Not dr.IsEOF)
                    Dim xE As Xml.XmlElement = oXMLDoc.CreateElement("CustomStorageString")
                    xE.SetAttribute("Name", "" & dr.GetFieldValue(0))
                    Dim vValue As Object
                    ' Concatenating with "" turns the field value into a string before the
                    ' extension is appended.
                    vValue = "" & dr.GetFieldValue(1)
                    Try
                        ' The extension is appended to the base value, as for page and document
                        ' strings.
                        vValue = vValue & ("" & dr.GetFieldValue(2)) 'Possible extended value
                    Catch

                    End Try
                    xE.SetAttribute("Value", vValue)
                    xCSS.AppendChild(xE)
                    dr.MoveNextRow()
                Loop
            Finally
                dr.CloseReader()
                ' Appending in Finally means that strings read before a failure are still
                ' attached. There is no Catch, so an exception propagates without being traced
                ' here.
                If xCSS.ChildNodes.Count > 0 Then
                    xBatch.AppendChild(xCSS)
                End If
            End Try
            dr = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' Returns a BatchFields element with one BatchField per user field of the batch, in display
    ''' order. The caller appends it only when it has children.
    ''' </summary>
    Private Function GetBatchIndexFields(ByRef dbConn As Kofax.IKfxDb.IKfxConnection) As Xml.XmlElement
        Using dt As New DisposableTrace

            Dim xFields As Xml.XmlElement = oXMLDoc.CreateElement("BatchFields")
            Dim dr As Kofax.IKfxDb.IKfxDataReader = dbConn.GetDataReader("SELECT UserFldDef.Name, UserField." & dbConn.FormatterHelper.FormatColumnName("Value") & ", UserFieldLong.ValueExt FROM ((UserFldDef INNER JOIN UserField ON UserFldDef.UserFldDefID = UserField.UserFldDefID) LEFT OUTER JOIN UserFieldLong ON UserField.BatchID = UserFieldLong.BatchID AND UserField.UserFieldID = UserFieldLong.UserFieldID) WHERE (UserField.BatchID =" & CurrentBatchID & ") ORDER BY UserFldDef.DisplayOrder;")
            Try
                Do While (dr.IsEOF = False)
                    Dim xfield As Xml.XmlElement = oXMLDoc.CreateElement("BatchField")
                    xfield.SetAttribute("Name", CStr(dr.GetFieldValue(0)))
                    ' An empty base value gives Value "" and skips the extension lookup. Otherwise
                    ' the extension is appended, so "12" with extension "34" gives "1234".
                    If ("" & dr.GetFieldValue(1)) <> "" Then
                        Dim sValue As String = CStr(dr.GetFieldValue(1))
                        Try
                            sValue = sValue & dr.GetFieldValue(2)
                        Catch ex As Exception

                        End Try
                        xfield.SetAttribute("Value", sValue)
                    Else
                        xfield.SetAttribute("Value", "")
                    End If
                    xFields.AppendChild(xfield)
                    dr.MoveNextRow()
                Loop
            Catch ex As Exception
                DisposableTrace.WriteException(ex)
                Throw
            Finally
                dr.CloseReader()
            End Try
            dr = Nothing
            Return xFields
        End Using

    End Function

End Module
