' Stand-in for the model library's time series (the maker's own library, not to be had): a table
' of a date column, then value columns, kept in the order its rows were added.

Public Class TimeSeries
    ''' <summary>"volume/step", for example "acre-ft/month".</summary>
    Public units As String
    Public VariesByYear As Boolean = True
    Public Interpolate As Boolean
    Private dataTable As DataTable

    Public Sub New()
        dataTable = New DataTable
        dataTable.Columns.Add("Date", GetType(DateTime))
        dataTable.Columns.Add("Value", GetType(Double))
    End Sub

    ''' <summary>
    ''' The table itself, not a copy. Its rows are never accepted, so a deleted row leaves the
    ''' table at once.
    ''' </summary>
    Public Function GetDataTable() As DataTable
        Return dataTable
    End Function

    Public Sub SetTable(ByVal table As DataTable)
        dataTable = table
    End Sub

    Public Function HasNegativeValues() As Boolean
        Dim row As DataRow
        Dim col As Integer
        For Each row In dataTable.Rows
            For col = 1 To dataTable.Columns.Count - 1
                If CDbl(row(col)) < 0 Then Return True
            Next
        Next
        Return False
    End Function
End Class
