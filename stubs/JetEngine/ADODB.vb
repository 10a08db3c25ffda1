' Stand-in for the COM library ADODB (ActiveX Data Objects), which this machine can't run: a Connection
' to the Jet stand-in's database file.
Imports Mono.Data.Sqlite

Namespace ADODB

    Public Class Connection

        Friend Database As SqliteConnection

        Public Property ConnectionString As String = ""

        Public Sub Open()
            Database = JetDatabase.Open(ConnectionString)
        End Sub

        Public Sub Close()
            Database.Dispose()
            Database = Nothing
        End Sub

    End Class

End Namespace
