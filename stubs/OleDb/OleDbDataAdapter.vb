' Stand-in for the OLE DB data adapter and command builder, which Mono doesn't implement: the
' select command's rows are read from SQLite.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb
    Public Class OleDbDataAdapter
        Public SelectCommand As OleDbCommand

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Return New SqliteDataAdapter(SelectCommand.ToSqlite()).Fill(dataSet, srcTable)
        End Function
    End Class

    ''' <summary>
    ''' Only the constructor is called. Nothing here writes changes back, so no insert, update or
    ''' delete commands are built.
    ''' </summary>
    Public Class OleDbCommandBuilder
        Public DataAdapter As OleDbDataAdapter

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            DataAdapter = adapter
        End Sub
    End Class
End Namespace
