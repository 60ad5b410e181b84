' Stand-in for the Jet (Access) OLE DB provider, which is a Windows DLL and can't be had off
' Windows (Mono's own System.Data.OleDb is not implemented). Only the members the program calls;
' the work is handed on to SQLite through Mono.Data.Sqlite, on the file the connection string's
' Data Source names. A missing file is created from the schema shipped beside it (same name, .sql).
' As in OLE DB, parameters bind by position, whether the SQL marks them ? or @name.
Imports System.Data.Common
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection

        Private ReadOnly dataSource As String
        Friend ReadOnly Sqlite As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim builder As New DbConnectionStringBuilder()
            builder.ConnectionString = connectionString
            dataSource = builder("Data Source")
            Sqlite = New SqliteConnection("Data Source=" & dataSource)
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return Sqlite.State
            End Get
        End Property

        Public Sub Open()
            Dim isNew As Boolean = Not File.Exists(dataSource)
            Sqlite.Open()
            If isNew Then
                Using schema As New SqliteCommand(File.ReadAllText(Path.ChangeExtension(dataSource, ".sql")), Sqlite)
                    schema.ExecuteNonQuery()
                End Using
            End If
        End Sub

    End Class

    Public Class OleDbParameterCollection

        Friend ReadOnly Values As New List(Of Object)

        Public Sub Clear()
            Values.Clear()
        End Sub

        ''' <summary>The name is not matched: the value takes the next position.</summary>
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Values.Add(value)
        End Sub

    End Class

    Public Class OleDbCommand

        Public Property Connection As OleDbConnection
        Public Property CommandTimeout As Integer
        Public Property CommandType As CommandType
        Public Property CommandText As String
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Private Function SqliteCommand() As SqliteCommand
            ' @name markers outside quoted text become ?, which SQLite binds in order.
            Dim text As String = Regex.Replace(CommandText, "'[^']*'|@\w+", Function(m) If(m.Value.StartsWith("@"), "?", m.Value))
            Dim command As New SqliteCommand(text, Connection.Sqlite)
            command.CommandTimeout = CommandTimeout
            For Each value As Object In Parameters.Values
                command.Parameters.Add(New SqliteParameter() With {.Value = value})
            Next
            Return command
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(SqliteCommand().ExecuteReader())
        End Function

        Public Function ExecuteScalar() As Object
            Using command As SqliteCommand = SqliteCommand()
                Return command.ExecuteScalar()
            End Using
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using command As SqliteCommand = SqliteCommand()
                Return command.ExecuteNonQuery()
            End Using
        End Function

    End Class

    Public Class OleDbDataReader

        Private ReadOnly reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Me.reader = reader
        End Sub

        Public Function Read() As Boolean
            Return reader.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return reader(name)
            End Get
        End Property

        Public Sub Close()
            reader.Close()
        End Sub

    End Class

End Namespace
