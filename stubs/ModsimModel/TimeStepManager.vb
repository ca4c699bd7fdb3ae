' Stand-in for the model library's time step manager (the maker's own library, not to be had):
' the run's steps from startingDate, one row per step in timeStepsList.

Public Enum ModsimRunTimeStep
    timeStep_day
    timeStep_week
    timeStep_month
    timeStep_five_day
    timeStep_ten_day
End Enum

Public Enum TypeIndexes
    monthIndex
End Enum

Public Class TimeStepManager
    Public timeStep As ModsimRunTimeStep
    Public startingDate As DateTime
    ''' <summary>The end of the last step.</summary>
    Public endingDate As DateTime
    ''' <summary>One row per step: its start date in column 0, its end date in column 1.</summary>
    Public timeStepsList As New DataTable

    Public Sub New(ByVal timeStep As ModsimRunTimeStep, ByVal startingDate As DateTime, ByVal numSteps As Integer)
        Dim i As Integer
        Me.timeStep = timeStep
        Me.startingDate = startingDate
        timeStepsList.Columns.Add("IniDate", GetType(DateTime))
        timeStepsList.Columns.Add("EndDate", GetType(DateTime))
        endingDate = startingDate
        For i = 1 To numSteps
            Dim stepStart As DateTime = endingDate
            endingDate = IncrementIniDate(stepStart)
            timeStepsList.Rows.Add(stepStart, endingDate)
        Next
    End Sub

    ''' <summary>
    ''' The start of the step after the one starting on iniDate. Five-day steps start on days 1, 6,
    ''' 11, 16, 21 and 26 of a month, ten-day steps on days 1, 11 and 21; the last one of a month
    ''' runs to the month's end.
    ''' </summary>
    Public Function IncrementIniDate(ByVal iniDate As DateTime) As DateTime
        Dim days As Integer = 0
        Select Case timeStep
            Case ModsimRunTimeStep.timeStep_day
                Return iniDate.AddDays(1)
            Case ModsimRunTimeStep.timeStep_week
                Return iniDate.AddDays(7)
            Case ModsimRunTimeStep.timeStep_month
                Return iniDate.AddMonths(1)
            Case ModsimRunTimeStep.timeStep_five_day
                days = 5
            Case ModsimRunTimeStep.timeStep_ten_day
                days = 10
        End Select
        Dim nextDay As Integer = ((iniDate.Day - 1) \ days + 1) * days + 1
        If nextDay + days - 1 > 30 Then Return iniDate.AddDays(1 - iniDate.Day).AddMonths(1)
        Return iniDate.AddDays(nextDay - iniDate.Day)
    End Function

    Public Function Index2Date(ByVal index As Integer, ByVal indexType As TypeIndexes) As DateTime
        Return CDate(timeStepsList.Rows(GetMonthIndex(index, indexType))(0))
    End Function

    Public Function Index2EndDate(ByVal index As Integer, ByVal indexType As TypeIndexes) As DateTime
        Return CDate(timeStepsList.Rows(GetMonthIndex(index, indexType))(1))
    End Function

    ''' <summary>
    ''' The index into the per-step result arrays. This stand-in keeps one result per step of the
    ''' run, so it is the step's own index.
    ''' </summary>
    Public Function GetMonthIndex(ByVal index As Integer, ByVal indexType As TypeIndexes) As Integer
        Return index
    End Function
End Class
