' Stand-in for OLE DB with the Jet provider, which Mono doesn't implement: the connection string's
' data source is an SQLite database file, opened through Mono.Data.Sqlite. As with Jet, a file
' that doesn't exist fails to open instead of being created.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb
    Public Class OleDbConnection
        Public ConnectionString As String
        Friend sqlite As SqliteConnection

        Public Sub Open()
            Dim builder As New Common.DbConnectionStringBuilder
            builder.ConnectionString = ConnectionString
            sqlite = New SqliteConnection("Data Source=" & CStr(builder("Data source")) & ";FailIfMissing=True")
            sqlite.Open()
        End Sub

        Public Sub Close()
            sqlite.Close()
        End Sub

        Public ReadOnly Property State() As ConnectionState
            Get
                If sqlite Is Nothing Then Return ConnectionState.Closed
                Return sqlite.State
            End Get
        End Property
    End Class
End Namespace
