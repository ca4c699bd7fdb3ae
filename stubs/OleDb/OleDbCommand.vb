' Stand-in for OLE DB commands, which Mono doesn't implement: the statement runs on the
' connection's SQLite database.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb
    Public Class OleDbCommand
        Public Connection As OleDbConnection
        Public CommandText As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        Friend Function ToSqlite() As SqliteCommand
            Return New SqliteCommand(CommandText, Connection.sqlite)
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return ToSqlite().ExecuteNonQuery()
        End Function
    End Class
End Namespace
