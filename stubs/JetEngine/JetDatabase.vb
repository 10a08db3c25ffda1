' Stand-in for the Access database engine (Jet): the database is a SQLite file, the connection string's
' Data Source, opened through Mono.Data.Sqlite. OleDb.OleDbConnection and ADODB.Connection open it here.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Friend Module JetDatabase

    ''' <summary>
    ''' Opens the Data Source of a Jet connection string. A missing file, or a file that is no database,
    ''' fails as Jet would.
    ''' </summary>
    Friend Function Open(ByVal ConnectionString As String) As SqliteConnection
        Dim Jet As New DbConnectionStringBuilder()
        Jet.ConnectionString = ConnectionString

        Dim Sqlite As New SqliteConnectionStringBuilder()
        Sqlite.DataSource = CStr(Jet("Data Source"))
        Sqlite.FailIfMissing = True

        Dim Database As New SqliteConnection(Sqlite.ConnectionString)
        Try
            Database.Open()
            ' SQLite reads the file only when it is first asked something.
            Using Command As New SqliteCommand("SELECT count(*) FROM sqlite_master", Database)
                Command.ExecuteScalar()
            End Using
        Catch
            Database.Dispose()
            Throw
        End Try
        Return Database
    End Function

End Module
