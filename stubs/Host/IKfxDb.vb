' Stand-in for the host's database client interfaces (namespace Kofax.IKfxDb). The host's own
' libraries can't be had here; KfxDb.vb implements these on SQLite. Only the members that the
' program calls are here.
Namespace Global.Kofax.IKfxDb

    Public Interface IKfxConnection
        Sub Open()
        Sub Close()
        Function IsOpen() As Boolean
        Function GetDataReader(ByVal sql As String) As IKfxDataReader
        Sub Execute(ByVal sql As String, ByVal mode As Boolean)
        ReadOnly Property FormatterHelper As IKfxFormatterHelper
    End Interface

    Public Interface IKfxFormatterHelper
        Function FormatColumnName(ByVal name As String) As String
    End Interface

    Public Interface IKfxDataReader
        Function IsEOF() As Boolean
        Function GetFieldValue(ByVal index As Integer) As Object
        Sub MoveNextRow()
        Sub CloseReader()
    End Interface

End Namespace
