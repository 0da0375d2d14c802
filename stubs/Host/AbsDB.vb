' Stand-in for the host's batch administration library (namespace Kofax.AbsDB). The host can't be
' had here: this locks and deletes batches in the stand-in's SQLite catalog and files. Any user
' logs in; no password is checked.
Imports System.IO
Imports Kofax.KfxDb

Namespace Global.Kofax.AbsDB

    Public Class CAbsLogin

        Public Sub Login(ByVal userName As String, ByVal password As String)
        End Sub

        Public Sub SetAppInfo(ByVal appName As String, ByVal version As String)
        End Sub

        Public ReadOnly Property ProcessID As Integer = Process.GetCurrentProcess().Id

        Public Function OpenOpsSession(ByVal mode As Integer) As AbsOpsSession
            Return New AbsOpsSession
        End Function

    End Class

    Public Class CAbsLoginClass
        Inherits CAbsLogin
    End Class

    Public Class AbsBatch

        Friend ReadOnly BatchID As Integer

        Friend Sub New(ByVal batchID As Integer)
            Me.BatchID = batchID
        End Sub

    End Class

    Public Class AbsOpsSession

        ''' <summary>
        ''' Locks the batch with an xLock row. Fails when the batch is missing or already locked.
        ''' </summary>
        Public Function LockBatch2(ByVal batchID As Integer, ByVal processID As Integer) As AbsBatch
            Dim catalog As KfxConnection = OpenCatalog()
            Try
                If catalog.Run("SELECT 1 FROM BatchCatalog WHERE ExternalBatchID=@p0;", batchID).Count = 0 Then
                    Throw New InvalidOperationException("Batch " & batchID & " does not exist.")
                End If
                If catalog.Run("SELECT 1 FROM xLock WHERE Type='Batch' AND Name=@p0;", CStr(batchID)).Count > 0 Then
                    Throw New InvalidOperationException("Batch " & batchID & " is locked.")
                End If
                catalog.Run("INSERT INTO xLock (Type, Name) VALUES ('Batch', @p0);", CStr(batchID))
            Finally
                catalog.Close()
            End Try
            Return New AbsBatch(batchID)
        End Function

        ''' <summary>
        ''' Removes a locked batch: its catalog rows, its batch data (catalog tables or its own
        ''' database file), its image folders and its lock.
        ''' </summary>
        Public Sub DelBatch(ByVal batch As AbsBatch, ByVal flags As Short, ByVal reason As Integer, ByVal comment As String)
            Dim id As Integer = batch.BatchID
            Dim catalog As KfxConnection = OpenCatalog()
            Try
                Dim batchData As KfxConnection = catalog
                If Not New KfxConfig().BatchStorageOption Then
                    batchData = New KfxConnection(BatchDatabaseFile(id))
                    batchData.Open()
                End If
                Dim imageDir As String = CStr(batchData.Run("SELECT ImageDir FROM Batch WHERE BatchID=@p0;", id)(0)(0))
                If batchData Is catalog Then
                    For Each table As String In BatchTables
                        catalog.Run("DELETE FROM " & table & " WHERE BatchID=@p0;", id)
                    Next
                Else
                    batchData.Close()
                    File.Delete(BatchDatabaseFile(id))
                End If
                For Each suffix As String In {"", ".OCR", ".PDF"}
                    Dim folder As String = Path.Combine(imageDir, id.ToString("X8") & suffix)
                    If Directory.Exists(folder) Then Directory.Delete(folder, True)
                Next
                catalog.Run("DELETE FROM AcisRTransfer WHERE TID IN (SELECT BatchGUID FROM BatchCatalog WHERE ExternalBatchID=@p0);" &
                            "DELETE FROM AcisCTransfer WHERE TID IN (SELECT BatchGUID FROM BatchCatalog WHERE ExternalBatchID=@p0);" &
                            "DELETE FROM BatchCatCustomStringStorageExt WHERE ExtID=@p0;" &
                            "DELETE FROM BatchCatCustomStringStorage WHERE ExternalBatchID=@p0;" &
                            "DELETE FROM AutoNumber WHERE Type=4 AND BatchID=@p0;" &
                            "DELETE FROM BatchCatalog WHERE ExternalBatchID=@p0;" &
                            "DELETE FROM xLock WHERE Type='Batch' AND Name=@p1;", id, CStr(id))
            Finally
                catalog.Close()
            End Try
        End Sub

        Private Shared Function OpenCatalog() As KfxConnection
            Dim catalog As KfxConnection = CType(New KfxWorkspace().GetACSystemConnection(), KfxConnection)
            catalog.Open()
            Return catalog
        End Function

    End Class

End Namespace
