' Stand-in for the host's database client library (namespace Kofax.KfxDb). The host can't be had
' here: its catalog and batch databases are SQLite files under the ServerPath folder named in its
' registry key, and the program's SQL runs on them through Mono.Data.Sqlite.
Imports System.IO
Imports Microsoft.Win32
Imports Mono.Data.Sqlite
Imports Kofax.IKfxDb

Namespace Global.Kofax.KfxDb

    ''' <summary>
    ''' The host's registry key and the places it names.
    ''' </summary>
    Public Module HostKey

        Public Const KeyName As String = "SOFTWARE\Kofax Image Products\Ascent Capture\3.0"
        Public Const CatalogFileName As String = "ACSystem.db"

        ''' <summary>
        ''' The tables that hold a batch's own data: in the catalog when batches are kept there,
        ''' else in the batch's own database file.
        ''' </summary>
        Public ReadOnly BatchTables As String() = {"Batch", "BatchPage", "PageCustomStringStorage", "PageCustomStringStorageExt", "BatchDocument", "DocumentCustomStringStorage", "DocumentCustomStringStorageExt", "BatchFolder", "BatchField", "BatchFieldLong", "UserField", "UserFieldLong"}

        Public Function Value(ByVal name As String) As Object
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(KeyName, False)
                Return key.GetValue(name)
            End Using
        End Function

        Public Function ServerPath() As String
            Return Value("ServerPath").ToString
        End Function

        Public Function BatchDatabaseFile(ByVal batchID As Long) As String
            Return Path.Combine(ServerPath(), "BatchDB", batchID.ToString("X8") & ".mdb")
        End Function

    End Module

    Public Class KfxWorkspace

        Public Property Password As String

        ''' <summary>
        ''' The batch catalog. The connection is returned closed.
        ''' </summary>
        Public Function GetACSystemConnection() As IKfxConnection
            Return New KfxConnection(Path.Combine(ServerPath(), CatalogFileName))
        End Function

        ''' <summary>
        ''' One batch's database file. The connection is returned closed, and Open fails when the
        ''' file is missing.
        ''' </summary>
        Public Function GetAdoMdbConnection(ByVal fileName As String, ByVal isReadOnly As Boolean, ByVal exclusive As Boolean) As IKfxConnection
            Return New KfxConnection(fileName)
        End Function

    End Class

    Public Class KfxConfig

        Public Property Password As String

        ''' <summary>
        ''' True when batches are kept in the catalog database, False when each has its own file.
        ''' </summary>
        Public ReadOnly Property BatchStorageOption As Boolean
            Get
                Return CInt(Value("BatchStorageOption")) <> 0
            End Get
        End Property

        Public ReadOnly Property IsDBMSOracle As Boolean
            Get
                Return "Oracle".Equals(Value("DBMS"))
            End Get
        End Property

        Public ReadOnly Property IsDBMSIbmDb2 As Boolean
            Get
                Return "IbmDb2".Equals(Value("DBMS"))
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A connection to one SQLite file. Open on an open connection does nothing.
    ''' </summary>
    Public Class KfxConnection
        Implements IKfxConnection, IKfxFormatterHelper

        Private ReadOnly _fileName As String
        Private _connection As SqliteConnection

        Public Sub New(ByVal fileName As String)
            _fileName = fileName
        End Sub

        Public Sub Open() Implements IKfxConnection.Open
            If _connection IsNot Nothing Then Return
            Dim connection As New SqliteConnection("Data Source=" & _fileName & ";FailIfMissing=True")
            connection.Open()
            _connection = connection
        End Sub

        Public Sub Close() Implements IKfxConnection.Close
            If _connection IsNot Nothing Then _connection.Dispose()
            _connection = Nothing
        End Sub

        Public Function IsOpen() As Boolean Implements IKfxConnection.IsOpen
            Return _connection IsNot Nothing
        End Function

        ''' <summary>
        ''' Runs one or more statements with the values as parameters @p0, @p1, … and returns the
        ''' rows of the last one, NULL as DBNull.Value.
        ''' </summary>
        Public Function Run(ByVal sql As String, ParamArray values As Object()) As List(Of Object())
            Dim rows As New List(Of Object())
            Using command As SqliteCommand = _connection.CreateCommand()
                command.CommandText = sql
                For i As Integer = 0 To values.Length - 1
                    command.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Using reader As SqliteDataReader = command.ExecuteReader()
                    While reader.Read()
                        Dim row(reader.FieldCount - 1) As Object
                        reader.GetValues(row)
                        rows.Add(row)
                    End While
                End Using
            End Using
            Return rows
        End Function

        Public Function GetDataReader(ByVal sql As String) As IKfxDataReader Implements IKfxConnection.GetDataReader
            Return New KfxDataReader(Run(sql))
        End Function

        Public Sub Execute(ByVal sql As String, ByVal mode As Boolean) Implements IKfxConnection.Execute
            Run(sql)
        End Sub

        Public ReadOnly Property FormatterHelper As IKfxFormatterHelper Implements IKfxConnection.FormatterHelper
            Get
                Return Me
            End Get
        End Property

        Public Function FormatColumnName(ByVal name As String) As String Implements IKfxFormatterHelper.FormatColumnName
            Return "[" & name & "]"
        End Function

    End Class

    ''' <summary>
    ''' Reads rows already fetched. GetFieldValue past the last row throws.
    ''' </summary>
    Friend Class KfxDataReader
        Implements IKfxDataReader

        Private ReadOnly _rows As List(Of Object())
        Private _index As Integer

        Public Sub New(ByVal rows As List(Of Object()))
            _rows = rows
        End Sub

        Public Function IsEOF() As Boolean Implements IKfxDataReader.IsEOF
            Return _index >= _rows.Count
        End Function

        Public Function GetFieldValue(ByVal index As Integer) As Object Implements IKfxDataReader.GetFieldValue
            Return _rows(_index)(index)
        End Function

        Public Sub MoveNextRow() Implements IKfxDataReader.MoveNextRow
            _index += 1
        End Sub

        Public Sub CloseReader() Implements IKfxDataReader.CloseReader
        End Sub

    End Class

End Namespace
