' Holds program-wide state in public module fields that any code can read or change: flags and
' folders for batch export and purge, login credentials, and Kofax connection and workspace
' handles.
Imports Kofax.KfxDb
Imports Kofax.IKfxDb

Module Global_Items

    'variables for the Batch Export feature
    Public bBackupImages As Boolean
    Public bBackupBatches As Boolean
    Public sBackupToFolder As String
    Public bCreateXML As Boolean
    Public bExportCSS As Boolean
    Public sXMLFolder As String

    'variables for the Batch Purge featue
    Public bPreserveBatches As Boolean
    Public bUnreleasedOnly As Boolean
    Public bDeleteCorruptedBatches As Boolean

    'variables for using specified login information
    Public bSpecifyCredentials As Boolean
    Public sUserName As String
    Public sPassword As String

    ''' <summary>
    ''' These handles and the folder path start as Nothing, so any code that reads them must allow
    ''' for them not being set yet.
    ''' </summary>
    Public _BatchCatConnection As IKfxConnection = Nothing
    Public _BatchDatabaseConnection As IKfxConnection = Nothing
    Public _KofaxCaptureWorkspace As KfxWorkspace = Nothing
    Public _BatchDBFolder As String = Nothing
    Public _IsBatchInSQL As Boolean = False
    Public _IsBatchInSQLSet As Boolean = False
    Public _SaveLogIn As Boolean = False
    Public _SaveLogInUser As String = Nothing
    Public _SaveLogInPassword As String = Nothing


End Module
