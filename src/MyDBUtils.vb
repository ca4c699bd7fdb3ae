' Wraps a Jet OLE DB connection to the database file path given at construction. Each query opens
' a fresh connection, and a Finally block closes it afterwards. GetTableFromDB fills a renamed
' DataTable, and ExecuteQuery returns the affected row count. Errors are shown in a message box
' rather than thrown, so callers get Nothing or -1 instead.
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms
Public Class MyDBUtils


    Public conn As OleDbConnection

    Private m_database

    Public Sub New(ByVal m_database As String)
        Me.m_database = m_database
    End Sub
    Public Sub OpenDBConnection()
        conn = New OleDbConnection
        conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data source=" & m_database
        Try

            conn.Open()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally

        End Try

    End Sub

    Public Sub CloseDBConnection()
        ' Checking State first means a connection whose open failed is left alone.
        If conn.State = ConnectionState.Open Then
            conn.Close()
        End If
    End Sub

    Public Function GetTableFromDB(ByVal queryString As String, ByVal m_TableName As String) As DataTable
        Try
            Call OpenDBConnection()
            Dim cmd As OleDbCommand = New OleDbCommand(queryString, conn)
            Dim da As OleDbDataAdapter = New OleDbDataAdapter
            da.SelectCommand = cmd

            Dim builder As OleDbCommandBuilder = New OleDbCommandBuilder(da)

            Dim rv As DataSet = New DataSet

            ' Fill names the table "QueryTable", which the next step looks up by that name before
            ' renaming it to the caller's m_TableName, such as "Orders".
            da.Fill(rv, "QueryTable")

            GetTableFromDB = rv.Tables("QueryTable")
            GetTableFromDB.TableName = m_TableName
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            GetTableFromDB = Nothing
        Finally
            Call CloseDBConnection()
        End Try
    End Function

    Public Function ExecuteQuery(ByVal queryString As String, Optional ByVal silent As Boolean = False) As Integer
        Try
            OpenDBConnection()
            Dim cmd As OleDbCommand = New OleDbCommand()
            cmd.Connection = conn
            cmd.CommandText = queryString
            ' If the command fails, this returns -1, so that callers tell it from a command
            ' that changed no rows.
            ExecuteQuery = cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' silent hides only the message box; -1 is still returned.
            If Not silent = True Then MessageBox.Show(ex.Message)
            ExecuteQuery = -1
        Finally
            CloseDBConnection()
        End Try
    End Function
End Class
