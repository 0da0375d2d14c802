' Installs the stand-in host: writes its registry key into Mono's registry, creates its catalog
' from schema.sql and sample.sql (in file storage mode, also each batch's database file) and lays
' out the sample batches' images. The host's assemblies are looked for beside this program.
' Usage: InstallHost [sql|file] [ServerPath]
Imports System.IO
Imports Microsoft.Win32
Imports Kofax.KfxDb

Public Module InstallHost

    Private ReadOnly DefinitionTables As String() = {"BatchDef", "FolderDef", "FormDef", "TableDef", "IndexField", "UserFldDef"}

    Sub Main(ByVal args As String())
        Install(args.Length = 0 OrElse args(0) <> "file", If(args.Length > 1, args(1), Path.Combine(Path.GetTempPath(), "KCStandInHost")))
    End Sub

    Public Sub Install(ByVal batchesInCatalog As Boolean, ByVal serverPath As String)
        Dim here As String = AppDomain.CurrentDomain.BaseDirectory
        If Directory.Exists(serverPath) Then Directory.Delete(serverPath, True)
        Directory.CreateDirectory(Path.Combine(serverPath, "BatchDB"))
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(KeyName)
            key.SetValue("CurrentVersion", "11.1")
            key.SetValue("ServerPath", serverPath)
            key.SetValue("ExePath", here)
            key.SetValue("StationID", Environment.MachineName)
            key.SetValue("BatchStorageOption", If(batchesInCatalog, 1, 0))
        End Using

        Dim catalog As KfxConnection = CreateDatabase(Path.Combine(serverPath, CatalogFileName))
        catalog.Run(File.ReadAllText(Path.Combine(here, "sample.sql")))
        Dim imageDir As String = Path.Combine(serverPath, "Images")
        catalog.Run("UPDATE Batch SET ImageDir=@p0;", imageDir)

        For Each page As Object() In catalog.Run("SELECT BatchID, PageID, Extension FROM BatchPage;")
            Dim pageID As Long = CLng(page(1))
            Dim folder As String = Path.Combine(imageDir, CLng(page(0)).ToString("X8"), CStr(pageID + 200 - pageID Mod 200))
            Directory.CreateDirectory(folder)
            File.WriteAllText(Path.Combine(folder, pageID & "." & If(IsDBNull(page(2)), "TIF", page(2))), "image of page " & pageID)
        Next
        For Each suffix As String In {".OCR", ".PDF"}
            Directory.CreateDirectory(Path.Combine(imageDir, "0000001A" & suffix))
            File.WriteAllText(Path.Combine(imageDir, "0000001A" & suffix, "00000001" & suffix), "data of document 1")
        Next

        If Not batchesInCatalog Then
            For Each batch As Object() In catalog.Run("SELECT BatchID FROM Batch;")
                Dim batchDatabase As KfxConnection = CreateDatabase(BatchDatabaseFile(CLng(batch(0))))
                batchDatabase.Run("ATTACH DATABASE @p0 AS Catalog;", Path.Combine(serverPath, CatalogFileName))
                For Each table As String In BatchTables
                    batchDatabase.Run("INSERT INTO " & table & " SELECT * FROM Catalog." & table & " WHERE BatchID=@p0;", batch(0))
                Next
                For Each table As String In DefinitionTables
                    batchDatabase.Run("INSERT INTO " & table & " SELECT * FROM Catalog." & table & ";")
                Next
                batchDatabase.Close()
            Next
            For Each table As String In BatchTables
                catalog.Run("DELETE FROM " & table & ";")
            Next
        End If
        catalog.Close()
    End Sub

    Private Function CreateDatabase(ByVal fileName As String) As KfxConnection
        File.Create(fileName).Dispose()
        Dim database As New KfxConnection(fileName)
        database.Open()
        database.Run(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql")))
        Return database
    End Function

End Module
