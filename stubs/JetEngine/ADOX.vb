' Stand-in for the COM library ADOX (ADO Extensions): a Catalog that lists the tables of the Jet stand-in's
' database file, and their columns, when its ActiveConnection is set.
Imports Mono.Data.Sqlite

Namespace ADOX

    Public Class Catalog

        Private mActiveConnection As ADODB.Connection

        Public ReadOnly Property Tables As New List(Of Table)

        Public Property ActiveConnection As ADODB.Connection
            Get
                Return mActiveConnection
            End Get
            Set(ByVal value As ADODB.Connection)
                mActiveConnection = value
                Tables.Clear()

                ' This stub lists only user tables and views and leaves out SQLite's own tables,
                ' whereas ADOX's Tables also includes the database's system tables, marked by
                ' their Type.
                Using Command As New SqliteCommand("SELECT name FROM sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite\_%' ESCAPE '\' ORDER BY name", value.Database)
                    Using Reader As SqliteDataReader = Command.ExecuteReader()
                        While Reader.Read()
                            Tables.Add(New Table With {.Name = Reader.GetString(0)})
                        End While
                    End Using
                End Using

                For Each MyTable As Table In Tables
                    Using Command As New SqliteCommand("SELECT name FROM pragma_table_info(@table) ORDER BY cid", value.Database)
                        Command.Parameters.AddWithValue("@table", MyTable.Name)
                        Using Reader As SqliteDataReader = Command.ExecuteReader()
                            While Reader.Read()
                                MyTable.Columns.Add(New Column With {.Name = Reader.GetString(0)})
                            End While
                        End Using
                    End Using
                Next
            End Set
        End Property

    End Class

    Public Class Table
        Public Property Name As String
        Public ReadOnly Property Columns As New List(Of Column)
    End Class

    Public Class Column
        Public Property Name As String
    End Class

End Namespace
