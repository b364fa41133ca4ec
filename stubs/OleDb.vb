' Stand-in for the OLE DB provider and the Access database, which Mono and this machine lack: it hands
' the pages' Access SQL to SQLite through Mono.Data.Sqlite. Compiled into the site, so it takes the
' place of Mono's System.Data.OleDb.
Imports System.Data
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection

        Friend ReadOnly Connection As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Connection = New SqliteConnection(connectionString)
        End Sub

        Public Sub Open()
            Connection.Open()
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub

        Public Sub Dispose()
            Connection.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand

        Private ReadOnly command As SqliteCommand

        ''' <summary>
        ''' Access's "SELECT TOP n ..." becomes "SELECT ... LIMIT n" and Now() the local time; each
        ''' @name becomes ?, so that values bind in the order they are added, as OLE DB binds them.
        ''' </summary>
        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            sql = Regex.Replace(sql, "^\s*SELECT\s+TOP\s+(\d+)\s+(.*)$", "SELECT $2 LIMIT $1", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            sql = Regex.Replace(sql, "\bNow\(\)", "datetime('now','localtime')", RegexOptions.IgnoreCase)
            command = New SqliteCommand(Regex.Replace(sql, "@\w+", "?"), connection.Connection)
        End Sub

        Public Property CommandType As CommandType
            Get
                Return command.CommandType
            End Get
            Set(ByVal value As CommandType)
                command.CommandType = value
            End Set
        End Property

        Public ReadOnly Property Parameters As SqliteParameterCollection
            Get
                Return command.Parameters
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            Return command.ExecuteNonQuery()
        End Function

        ''' <summary>
        ''' The rows are read at once and the SQLite reader closed, so that a reader the page leaves
        ''' open holds no lock on the database.
        ''' </summary>
        Public Function ExecuteReader() As OleDbDataReader
            Dim table As New DataTable
            Using reader As SqliteDataReader = command.ExecuteReader()
                table.Load(reader)
            End Using
            Return New OleDbDataReader(table)
        End Function

        Public Sub Dispose()
            command.Dispose()
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly reader As DataTableReader

        Public Sub New(ByVal table As DataTable)
            reader = table.CreateDataReader()
        End Sub

        Public Function Read() As Boolean
            Return reader.Read()
        End Function

        Public Function GetValue(ByVal i As Integer) As Object
            Return reader.GetValue(i)
        End Function

        Public Sub Close()
            reader.Close()
        End Sub
    End Class

End Namespace
