' Stand-in for System.Data.OleDb.OleDbConnection with the Jet provider, which Mono does not have. It sits in a
' namespace OleDb at the global level, so that Form1's OleDb.OleDbConnection binds to it.
Imports Mono.Data.Sqlite

Namespace OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Private mDatabase As SqliteConnection
        Private mState As ConnectionState = ConnectionState.Closed

        Public Event StateChange As StateChangeEventHandler

        Public Property ConnectionString As String = ""

        Public ReadOnly Property State As ConnectionState
            Get
                Return mState
            End Get
        End Property

        Public Sub Open()
            mDatabase = JetDatabase.Open(ConnectionString)
            SetState(ConnectionState.Open)
        End Sub

        Public Sub Close()
            If mDatabase IsNot Nothing Then
                mDatabase.Dispose()
                mDatabase = Nothing
            End If
            SetState(ConnectionState.Closed)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        ''' <summary>
        ''' Brings State back in line with the connection to the database file.
        ''' </summary>
        Public Sub ResetState()
            SetState(If(mDatabase Is Nothing, ConnectionState.Closed, mDatabase.State))
        End Sub

        Private Sub SetState(ByVal NewState As ConnectionState)
            If NewState <> mState Then
                Dim OldState As ConnectionState = mState
                mState = NewState
                RaiseEvent StateChange(Me, New StateChangeEventArgs(OldState, NewState))
            End If
        End Sub

    End Class

End Namespace
