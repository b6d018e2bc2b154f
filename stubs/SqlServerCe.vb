' Stand-in for SQL Server Compact (System.Data.SqlServerCe), which is Windows-only native code.
' It holds only the members that Form1 calls and hands the work on to SQLite through Mono.Data.Sqlite.
' The data source is used as given; the password part of the connection string is ignored.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.SqlServerCe

    Public Class SqlCeException
        Inherits Exception

        Public Sub New(ByVal inner As Exception)
            MyBase.New(inner.Message, inner)
        End Sub
    End Class

    Public Class SqlCeConnection
        Friend ReadOnly Database As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Database = New SqliteConnection("Data Source=" & DataSource(connectionString))
        End Sub

        ' The value of "data source =" up to the next semicolon, trimmed.
        Friend Shared Function DataSource(ByVal connectionString As String) As String
            For Each part As String In connectionString.Split(";"c)
                Dim pair() As String = part.Split("="c)
                If pair.Length = 2 AndAlso pair(0).Trim().ToLowerInvariant() = "data source" Then Return pair(1).Trim()
            Next
            Throw New ArgumentException("No data source in " & connectionString)
        End Function

        Public Sub Open()
            Try
                Database.Open()
            Catch ex As SqliteException
                Throw New SqlCeException(ex)
            End Try
        End Sub

        Public Sub Close()
            Database.Close()
        End Sub
    End Class

    Public Class SqlCeCommand
        Implements IDisposable

        Public Property CommandText As String
        Public Property Connection As SqlCeConnection
        Public Property CommandType As CommandType = CommandType.Text

        Public Sub New()
        End Sub

        Public Sub New(ByVal sql As String, ByVal conn As SqlCeConnection)
            CommandText = sql
            Connection = conn
        End Sub

        Private Function Prepare() As SqliteCommand
            Return New SqliteCommand(CommandText, Connection.Database) With {.CommandType = CommandType}
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using command As SqliteCommand = Prepare()
                Try
                    Return command.ExecuteNonQuery()
                Catch ex As SqliteException
                    Throw New SqlCeException(ex)
                End Try
            End Using
        End Function

        Public Function ExecuteReader() As SqlCeDataReader
            Try
                Return New SqlCeDataReader(Prepare().ExecuteReader())
            Catch ex As SqliteException
                Throw New SqlCeException(ex)
            End Try
        End Function

        ''' <summary>
        ''' This is an empty body: SQL Server Compact's command frees its resources here, but this
        ''' stub holds none between calls, since each execute call builds its own SqliteCommand.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SqlCeDataReader
        Private ReadOnly Rows As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Rows = reader
        End Sub

        Public Function Read() As Boolean
            Return Rows.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Rows(name)
            End Get
        End Property

        Public Sub Close()
            Rows.Close()
        End Sub
    End Class

    Public Class SqlCeEngine
        Implements IDisposable

        Public Property LocalConnectionString As String

        ' Creates the empty database file that the connection string names.
        Public Sub CreateDatabase()
            ' SQL Server Compact throws when the file already exists, whereas
            ' SqliteConnection.CreateFile creates it anew there, emptying it.
            SqliteConnection.CreateFile(SqlCeConnection.DataSource(LocalConnectionString))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
