Imports System.IO
Imports System.Xml.Linq

Public Class XmlExportTests

    ''' <summary>
    ''' Sets the export options held in module-level fields, then writes the XML for batchID and
    ''' loads it back in. Each call sets every option, so no setting from an earlier export carries
    ''' into the next one.
    ''' </summary>
    Private Function Export(ByVal batchID As Long, ByVal customStrings As Boolean, ByVal credentials As Boolean, ByVal unreleasedOnly As Boolean) As XElement
        Dim file As String = Path.Combine(UI.ServerPath, "export.xml")
        bExportCSS = customStrings
        bSpecifyCredentials = credentials
        sUserName = "operator"
        sPassword = "secret"
        bUnreleasedOnly = unreleasedOnly
        ' This folder becomes the start of every ImportFileName, as the expected paths below show.
        sBackupToFolder = "/backup"
        ' The batch ID must be set before GenerateBatchXML runs, because that call is passed only
        ' the connection and the file.
        BatchXMLGenerator.CurrentBatchID = batchID
        BatchXMLGenerator.GenerateBatchXML(_BatchCatConnection, file)
        Return XElement.Load(file)
    End Function

    ''' <summary>
    ''' Builds one "Name=Value" string per child element, in document order. When the Value
    ''' attribute is missing, the concatenation gives "Name=".
    ''' </summary>
    Private Shared Function Values(ByVal parent As XElement, ByVal name As String) As String()
        Return parent.Elements(name).Select(Function(e) e.@Name & "=" & e.@Value).ToArray()
    End Function

    <Fact>
    Public Sub ExportWritesTheBatchTreeWithFieldsTablesAndPages()
        UI.Run(True, Sub()
                         Dim session As XElement = Export(26, False, False, True)
                         ' With credentials turned off, the session element has no UserID
                         ' attribute at all, not an empty one.
                         Assert.Null(session.Attribute("UserID"))
                         Dim batch As XElement = session.Element("Batches").Element("Batch")
                         Assert.Equal({"Invoices November", "November invoices", "5", "Invoices"}, {batch.@Name, batch.@Description, batch.@Priority, batch.@BatchClassName})
                         ' With custom strings turned off, the CustomStorageStrings element is
                         ' omitted rather than written empty.
                         Assert.Null(batch.Element("CustomStorageStrings"))
                         ' The Notes value must come back as one joined string, and the empty
                         ' Reference field is still written.
                         Assert.Equal({"Vendor=ACME Corp", "Notes=A long note that the host splits across two rows.", "Reference="}, Values(batch.Element("BatchFields"), "BatchField"))

                         Dim box As XElement = batch.Element("Folders").Element("Folder")
                         Assert.Equal("Box", box.@FolderClassName)
                         Assert.Equal({"BoxLabel=Box 7"}, Values(box.Element("IndexFields"), "IndexField"))
                         ' Folders nest: the Box folder holds an Envelope folder, and each holds
                         ' its own documents.
                         Assert.Equal("Envelope", box.Element("Folders").Element("Folder").@FolderClassName)
                         Assert.Equal("/backup/0000001A/200/3.JPG", box.Element("Folders").Element("Folder").Element("Documents").Element("Document").Element("Pages").Element("Page").@ImportFileName)

                         Dim invoice As XElement = box.Element("Documents").Element("Document")
                         Assert.Equal("Invoice", invoice.@FormTypeName)
                         Assert.Equal({"InvoiceNo=INV-001", "Amount=12.50"}, Values(invoice.Element("IndexFields"), "IndexField"))
                         Dim table As XElement = invoice.Element("Tables").Element("Table")
                         Assert.Equal("Lines", table.@Name)
                         ' Each table row becomes one string of its index fields, in row order.
                         Assert.Equal({"Item=Pens Qty=10", "Item=Paper Qty=2"}, table.Element("TableRows").Elements("TableRow").Select(Function(r) String.Join(" ", Values(r.Element("IndexFields"), "IndexField"))))
                         Assert.Equal({"/backup/0000001A/200/1.TIF|inv001.TIF", "/backup/0000001A/200/2.TIF|inv002.TIF"}, invoice.Element("Pages").Elements("Page").Select(Function(p) p.@ImportFileName & "|" & p.@OriginalFileName))

                         ' Document 4 is released, so only document 3 stands at batch level.
                         Dim loose As XElement = batch.Element("Documents").Element("Document")
                         Assert.Single(batch.Element("Documents").Elements())
                         Assert.Equal({"InvoiceNo=INV-003-A"}, Values(loose.Element("IndexFields"), "IndexField"))
                         ' Batch-level loose pages are written too; the first one has no original
                         ' file name, so its part after the bar is empty.
                         Assert.Equal({"/backup/0000001A/400/250.TIF|", "/backup/0000001A/200/7.TIF|loose.TIF"}, batch.Element("Pages").Elements("Page").Select(Function(p) p.@ImportFileName & "|" & p.@OriginalFileName))
                     End Sub)
    End Sub

    <Fact>
    Public Sub ExportOptionsAddCredentialsCustomStringsAndReleasedDocuments()
        UI.Run(True, Sub()
                         Dim session As XElement = Export(26, True, True, False)
                         ' With credentials on, the user name and password set in Export appear as
                         ' attributes of the session element.
                         Assert.Equal({"operator", "secret"}, {session.@UserID, session.@Password})
                         Dim batch As XElement = session.Element("Batches").Element("Batch")
                         Assert.Equal({"Origin=Scanner Station 1", "Operator=jdoe"}, Values(batch.Element("CustomStorageStrings"), "CustomStorageString"))
                         Dim invoice As XElement = batch.Element("Folders").Element("Folder").Element("Documents").Element("Document")
                         ' Custom strings are written at every level: batch, document and page.
                         Assert.Equal({"Reviewed=Yes, by jdoe"}, Values(invoice.Element("CustomStorageStrings"), "CustomStorageString"))
                         Assert.Equal({"Color=Black and white"}, Values(invoice.Element("Pages").Element("Page").Element("CustomStorageStrings"), "CustomStorageString"))
                         Dim letter As XElement = batch.Element("Folders").Element("Folder").Element("Folders").Element("Folder").Element("Documents").Element("Document")
                         Assert.Equal({"Source=ADF"}, Values(letter.Element("Pages").Element("Page").Element("CustomStorageStrings"), "CustomStorageString"))
                         Assert.Equal({"Priority=High"}, Values(batch.Element("Documents").Element("Document").Element("CustomStorageStrings"), "CustomStorageString"))
                         ' With unreleasedOnly off, the released document is exported as well,
                         ' giving two loose documents instead of one.
                         Assert.Equal(2, batch.Element("Documents").Elements().Count)
                         ' A batch class without ReleaseOriginalFileNames writes no OriginalFileName.
                         Assert.Null(Export(28, False, False, False).Descendants("Page").Single().Attribute("OriginalFileName"))
                     End Sub)
    End Sub

End Class
