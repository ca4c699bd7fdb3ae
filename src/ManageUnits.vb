' Converts the time series on a network's nodes and links into what a run needs: one row per model
' time step over the run period, with values in the model's default volume units and step length.
' Unit_Conversion_Controller walks every node and link and picks the series to process by node
' type. It hands each series to Format_Timeseries or Format_Targets, which wrap Fix_Timeseries and
' turn its exceptions into False. Fix_Timeseries sorts and extends the input rows, steps through
' the dates from TimeStepManager, interpolates or sums partial intervals, and scales values with
' factors from VolUnit2DefUnit and TimestepNumOfDays. The series is changed in place through
' SetTable and its units text is rewritten, except that forecasts keep their values and units.
Imports Melvorix.Modsim.ModsimModel.TimeSeries
Imports Melvorix.Modsim.ModsimModel

''' <summary>
''' This class maintains functionality needed whenever a user enters a timeseries.
''' </summary>
Public Class ManageUnits
    ''' <summary>
    ''' The values start at 1, so they line up with Node.type as it is compared in
    ''' Unit_Conversion_Controller.
    ''' </summary>
    Public Enum NodeType
        Reservoir = 1       ' nodetype = 1
        NonStorage          ' nodetype = 2
        Demand              ' nodetype = 3
        Sink                ' nodetype = 4
    End Enum

    ''' <summary>
    ''' List order matters because VolUnit2DefUnit and AreaUnit2DefUnit pick factors by index. Index
    ''' 0 is the unit the conversions produce, acre-ft for English rates and volumes, and index 1 is
    ''' 1000 times it.
    ''' </summary>
    Public Shared English_Rates As New ArrayList(New Object() {"acre-ft", "10" & Chr(179) & " acre-ft", "ft" & Chr(179)})
    Public Shared Evap_English_Rates As New ArrayList(New Object() {"ft", "in"})
    Public Shared English_Volumes As New ArrayList(New Object() {"acre-ft", "10" & Chr(179) & " acre-ft"})
    Public Shared English_Area As New ArrayList(New Object() {"acres", "10" & Chr(179) & " acres"})

    ''' <summary>
    ''' In the metric lists, index 0 ("1000 m³") is the default the conversions produce, index 1 is
    ''' 1000 times it, and index 2 of the rates is a thousandth of it.
    ''' </summary>
    Public Shared Metric_Rates As New ArrayList(New Object() {"1000 m" & Chr(179), "10" & ChrW(&H2076) & "m" & Chr(179), "m" & Chr(179)})
    Public Shared Evap_Metric_Rates As New ArrayList(New Object() {"m", "cm", "mm"})
    Public Shared Metric_Volumes As New ArrayList(New Object() {"1000 m" & Chr(179), "10" & ChrW(&H2076) & "m" & Chr(179)})
    Public Shared Metric_Area As New ArrayList(New Object() {"1000 m" & Chr(178), "10" & ChrW(&H2076) & "m" & Chr(178)})

    ' this one method converts the Initial storage and then tells the timeseries 
    ' manager to convert targets for it
    Public Shared Function Change_Reservoir_Initial_Storage(ByVal mi As Melvorix.Modsim.ModsimModel.Model, _
                                                            ByVal resnode As Melvorix.Modsim.ModsimModel.Node, _
                                                            ByVal initial_storage As Double) As Melvorix.Modsim.ModsimModel.Node
        ' The starting volume is stored before the targets are refitted, so if fitting fails the
        ' node keeps the new value even though Nothing is returned.
        resnode.m.starting_volume = initial_storage
        ' Format_Targets converts the storage from reservoir_units into the target series' units
        ' and writes it into the target row at the start date.
        If Format_Targets(resnode.m.adaTargetsM, mi, resnode.m.starting_volume, resnode.m.reservoir_units) = False Then
            Return Nothing
        End If
        Return resnode
    End Function

    ''' <summary>
    ''' Walks the node list and then the link list through .next and formats each non-empty series.
    ''' It returns False at the first series that fails, leaving the series already processed
    ''' converted. Negative values don't stop the run; they are gathered and reported once at the
    ''' end.
    ''' </summary>
    Public Shared Function Unit_Conversion_Controller(ByVal mi As Melvorix.Modsim.ModsimModel.Model) As Boolean
        Dim chk As Boolean
        Dim nodep As Melvorix.Modsim.ModsimModel.Node = mi.firstNode
        Dim linkp As Melvorix.Modsim.ModsimModel.Link = mi.firstLink
        ' Holds one indented line per node or link name. A node is added once for each negative
        ' series it has, so the same name can appear more than once.
        Dim bad_ts_nodes As String = ""

        mi.FireOnMessage("Begin processing time series...")
        While Not nodep Is Nothing
            ' Demand nodes carry demand and infiltration series. Sink nodes match no branch here
            ' and only get the progress message.
            If nodep.type = NodeType.Demand Then
                ' Empty series are skipped, so Fix_Timeseries never gets a zero-row table from
                ' this method.
                If nodep.m.adaDemandsM.GetDataTable.Rows.Count > 0 Then
                    chk = Format_Timeseries(nodep.m.adaDemandsM, mi, False)
                    If chk = False Then
                        Return False
                    End If
                    If nodep.m.adaDemandsM.HasNegativeValues Then
                        bad_ts_nodes &= "  " & nodep.name & vbCrLf
                    End If
                End If
                If nodep.m.adaInfiltrationsM.GetDataTable.Rows.Count > 0 Then
                    chk = Format_Timeseries(nodep.m.adaInfiltrationsM, mi, False)
                    If chk = False Then
                        Return False
                    End If
                    If nodep.m.adaInfiltrationsM.HasNegativeValues Then
                        bad_ts_nodes &= "  " & nodep.name & vbCrLf
                    End If
                End If
            ElseIf nodep.type = NodeType.Reservoir Then
                ' Targets go through Format_Targets with the node's starting volume and units, so
                ' the start row holds the initial storage.
                If nodep.m.adaTargetsM.GetDataTable.Rows.Count > 0 Then
                    chk = Format_Targets(nodep.m.adaTargetsM, mi, nodep.m.starting_volume, nodep.m.reservoir_units)
                    If chk = False Then
                        Return False
                    End If
                    If nodep.m.adaTargetsM.HasNegativeValues Then
                        bad_ts_nodes &= "  " & nodep.name & vbCrLf
                    End If
                End If
                If nodep.m.adaGeneratingHrsM.GetDataTable.Rows.Count > 0 Then
                    chk = Format_Timeseries(nodep.m.adaGeneratingHrsM, mi, False)
                    If chk = False Then
                        Return False
                    End If
                    If nodep.m.adaGeneratingHrsM.HasNegativeValues Then
                        bad_ts_nodes &= "  " & nodep.name & vbCrLf
                    End If
                End If
                If nodep.m.adaEvaporationsM.GetDataTable.Rows.Count > 0 Then
                    Dim i As Integer
                    For i = 0 To nodep.m.adaEvaporationsM.GetDataTable.Rows.Count - 1  ' convert from decimal to percent
                        ' The scaling depends only on mi.accuracy and runs before
                        ' Format_Timeseries, so the unit conversion then applies to the scaled
                        ' values. Rows are edited directly on the series' own table.
                        If mi.accuracy = 1 Then
                            Dim dr As DataRow = nodep.m.adaEvaporationsM.GetDataTable.Rows(i)
                            dr(1) = dr(1) * 100
                        End If
                    Next
                    chk = Format_Timeseries(nodep.m.adaEvaporationsM, mi, False)
                    If chk = False Then
                        Return False
                    End If
                    If nodep.m.adaEvaporationsM.HasNegativeValues Then
                        bad_ts_nodes &= "  " & nodep.name & vbCrLf
                    End If
                End If
                If nodep.m.adaForcastsM.GetDataTable.Rows.Count > 0 Then
                    ' Forecasts pass True, so Fix_Timeseries fits them to the steps but leaves
                    ' their values and units unconverted.
                    chk = Format_Timeseries(nodep.m.adaForcastsM, mi, True)
                    If chk = False Then
                        Return False
                    End If
                    If nodep.m.adaForcastsM.HasNegativeValues Then
                        bad_ts_nodes &= "  " & nodep.name & vbCrLf
                    End If
                End If
            ElseIf nodep.type = NodeType.NonStorage Then
                If nodep.m.adaInflowsM.GetDataTable.Rows.Count > 0 Then
                    chk = Format_Timeseries(nodep.m.adaInflowsM, mi, False)
                    If chk = False Then
                        Return False
                    End If
                    If nodep.m.adaInflowsM.HasNegativeValues Then
                        bad_ts_nodes &= "  " & nodep.name & vbCrLf
                    End If
                End If
            End If
            ' This message fires for every node, including nodes with no series of their own.
            mi.FireOnMessage("node " & nodep.name & " timeseries processed")
            nodep = nodep.next
        End While
        ' Link max variables
        While Not linkp Is Nothing
            ' Each link's max-variable series is fitted as a regular rate series, the same way as
            ' demands and inflows.
            If linkp.m.maxVariable.GetDataTable.Rows.Count > 0 Then
                chk = Format_Timeseries(linkp.m.maxVariable, mi, False)
                If chk = False Then
                    Return False
                End If
                If linkp.m.maxVariable.HasNegativeValues Then
                    bad_ts_nodes &= "  " & linkp.name & vbCrLf
                End If
            End If
            mi.FireOnMessage("link " & linkp.name & " timeseries processed")
            linkp = linkp.next
        End While
        ' check for bad timseries
        If bad_ts_nodes <> "" Then
            ' The report goes through the global error event, yet the method still returns True,
            ' so negative values warn rather than fail.
            ModsimModel.Model.FireOnErrorGlobal("Negative values were found in timeseries of the following nodes: " & vbCrLf & bad_ts_nodes)
        End If
        mi.FireOnMessage("Finished processing time series")
        Return True

    End Function

    ''' <summary>
    ''' Fits a non-target series with Targets False: values are read as rates, a zero row is placed
    ''' the day before the start, and each value is spread over the days it covers.
    ''' </summary>
    Public Shared Function Format_Timeseries(ByVal ts As TimeSeries, _
                                             ByVal ModsimModel As ModsimModel.Model, _
                                             ByVal Forecast As Boolean) As Boolean
        Try
            ' Work is done on ts itself; the reassignment only changes the local reference.
            ' Fix_Timeseries rethrows what fails in it, so a series it can't fit gives False.
            ts = Fix_Timeseries(ts, ModsimModel, False, , , Forecast)
            Return (True)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Target variant: values are treated as volumes, scaled only by unit factors and never by
    ''' days, and the given initial volume fills the start row.
    ''' </summary>
    Public Shared Function Format_Targets(ByVal ts As TimeSeries, _
                                          ByVal ModsimModel As ModsimModel.Model, _
                                          ByVal InitialVolume As Integer, _
                                          Optional ByVal InitVolUnits As String = "") As Boolean
        Try
            ts = Fix_Timeseries(ts, ModsimModel, True, InitialVolume, InitVolUnits, False)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Scans rows from the second one onward. For each row whose month and day match StartDate, it
    ''' copies all value columns into the first row, so with several matches the last one wins. The
    ''' first row's date is left as it was, and the same series object is returned.
    ''' </summary>
    Public Shared Function Check_Targets(ByVal StartDate As DateTime, _
                                         ByVal ts As TimeSeries) As TimeSeries
        Dim TmpDates As DateTime
        Dim i As Integer, j As Integer
        Dim row As DataRow
        Dim DT As DataTable = ts.GetDataTable()
        For i = 1 To DT.Rows.Count - 1
            row = DT.Rows(i)
            TmpDates = row(0)
            If TmpDates.Month = StartDate.Month And TmpDates.Day = StartDate.Day Then
                For j = 1 To DT.Columns.Count - 1
                    ts.GetDataTable.Rows(0).Item(j) = row(j)
                Next
            End If
        Next
        Return ts

    End Function

    ''' <summary>
    ''' This turns the input timeseries into a non-variable by dates, unit converted, full period, timeseries.
    ''' </summary>
    Public Shared Function Fix_Timeseries(ByVal ts As TimeSeries, _
                                          ByVal ModsimModel As ModsimModel.Model, _
                                          ByVal Targets As Boolean, _
                                          Optional ByVal InitialVolume As Integer = -1, _
                                          Optional ByVal InitVolUnits As String = "", _
                                          Optional ByVal Forecast As Boolean = False) As TimeSeries
        ' Any failure is rethrown, and ts keeps its old table until SetTable at the end. On
        ' success ts holds one row per model step, dated from timeStepsList. With Targets True,
        ' output starts one step after StartDate and runs through EndDate inclusive; otherwise it
        ' starts at StartDate and stops before EndDate.
        Dim col As Integer, interval_days As Integer, interpolate As Double
        Dim StartDate As DateTime = ModsimModel.TimeStepManager.startingDate
        Dim EndDate As DateTime = ModsimModel.TimeStepManager.endingDate
        Dim cur_row As Integer, last_row As Integer, final_row As Integer

        Dim next_date As DateTime, interval_end As DateTime

        Try
            ' gets the datatable and cleans it up.  Makes an entry for the first dataentry at the beginning of the time
            ' also returns the table in sorted order by datetime in ascending order
            Dim DT As DataTable = ts.GetDataTable

            ' An empty table gets one zero row so that the later reads of Rows(0) have something
            ' to work on. For targets, that row is dated one step after the start, where target
            ' output begins.
            If DT.Rows.Count = 0 Then
                Dim NewRow As DataRow
                NewRow = DT.NewRow
                If Targets Then
                    NewRow(0) = ModsimModel.TimeStepManager.IncrementIniDate(StartDate)
                Else
                    NewRow(0) = StartDate
                End If
                For col = 1 To DT.Columns.Count - 1
                    NewRow(col) = 0
                Next
                DT.Rows.Add(NewRow)
            End If
            DT = ts.GetDataTable
            DT.DefaultView.Sort = DT.Columns(0).ColumnName + " ASC"
            ' ToTable returns a sorted copy. From here edits go to DT only, and ts keeps its own
            ' table until SetTable.
            DT = ts.GetDataTable.DefaultView.ToTable()
            ' NewTable collects the output rows and shares the input's column names and types.
            Dim NewTable As DataTable = SetUpColumnsForDT(DT.Columns)


            ' parse out the id units whether this ts can be interpolated
            Dim VolR_units As String = Nothing, FlowR_units As String = Nothing
            If Not ts.units Is Nothing Then
                ' Units read as "volume/step". For example, "acre-ft/month" gives VolR_units
                ' "acre-ft" and FlowR_units "month". With no slash, FlowR_units stays Nothing,
                ' which equals "" in VB, so Convert_RegularTS skips the day scaling.
                Dim Units() As String = ts.units.Split("/"c)
                If Units.Length > 0 Then VolR_units = Units(0)
                If Units.Length > 1 Then FlowR_units = Units(1)
            End If

            ' Here I am inserting the current year's targets in order to make the resulting table cover the entire period
            ' this law requires the current year because if a daily target is used in the beginning of December and the 
            ' starting and ending years are different (eg. 1910 and 1950) it leaves the timeseries starting at the next day
            Dim Y As Integer

            ' A target dated exactly at StartDate is dropped when other rows exist, because the
            ' start row is filled with the initial volume below.
            If Targets And StartDate = CDate(DT.Rows(0)(0)) And DT.Rows.Count > 1 Then
                DT.Rows(0).Delete()
            End If

            last_row = DT.Rows.Count
            col = DT.Columns.Count

            Dim NewDateRow As DataRow
            ' A series that does not vary by year is treated as one year's pattern, repeated
            ' across the run.
            If ts.VariesByYear = False Then
                Dim date_1 As DateTime
                date_1 = DT.Rows(0)(0)
                next_date = date_1.AddYears(1)
                Dim YrDiff As Integer
                ' Example: first date 1 Jan 1990 and StartDate 1 Oct 2000 give YrDiff 10. Then 1
                ' Mar 1990 becomes 1 Mar 2000, which is before the start, so it moves on to 1 Mar
                ' 2001, while 1 Nov 1990 becomes 1 Nov 2000 and stays.
                YrDiff = StartDate.Year - date_1.Year
                last_row = DT.Rows.Count
                For cur_row = 0 To last_row - 1
                    ' Only rows within one year of the first date form the pattern. The loop exits
                    ' at the first later row and leaves cur_row pointing at it.
                    If CDate(DT.Rows(cur_row)(0)) >= next_date Then
                        Exit For
                    End If
                    DT.Rows(cur_row)(0) = CDate(DT.Rows(cur_row)(0)).AddYears(YrDiff)
                    If CDate(DT.Rows(cur_row)(0)) < StartDate Then DT.Rows(cur_row)(0) = CDate(DT.Rows(cur_row)(0)).AddYears(1)
                Next

                ' At this point, the first year has targets for the appropriate dates in all subequent years
                ' delete 2nd-N copies
                For last_row = cur_row To last_row - 1
                    DT.Rows(cur_row).Delete()
                Next
                ' The entries moved a year on are put back in date order, and last_row counts
                ' only the first year's entries that are kept.
                DT.DefaultView.Sort = DT.Columns(0).ColumnName + " ASC"
                DT = DT.DefaultView.ToTable()
                last_row = DT.Rows.Count

                ' now, copy 1st year's targets to all others
                For final_row = 1 To EndDate.Year - StartDate.Year + 1
                    For cur_row = 0 To last_row - 1
                        NewDateRow = DT.NewRow
                        NewDateRow(0) = CDate(DT.Rows(cur_row)(0)).AddYears(final_row)
                        For Y = 1 To col - 1
                            NewDateRow(Y) = DT.Rows(cur_row)(Y)
                        Next
                        DT.Rows.Add(NewDateRow)
                    Next
                Next
            Else
                ' now, copy the last year's targets to all other years
                If CDate(DT.Rows(last_row - 1)(0)) <> EndDate Then
                    final_row = 0
                Else
                    final_row = 1
                End If
                For final_row = final_row To 1
                    NewDateRow = DT.NewRow
                    NewDateRow(0) = EndDate.AddYears(final_row)
                    For Y = 1 To col - 1  ' column loop
                        NewDateRow(Y) = DT.Rows(last_row - 1)(Y)
                    Next
                    DT.Rows.Add(NewDateRow)
                Next
            End If

            ' now, adjust the initial volume for conversion of user input
            If InitialVolume <> -1 Then InitialVolume = Convert_TargetTS(ModsimModel, InitialVolume, InitVolUnits, VolR_units)
            ' If the table already starts on StartDate, that row's values are overwritten by the
            ' initial volume. Otherwise a StartDate row is inserted holding the initial volume, or
            ' zero when none was given.
            If CDate(DT.Rows(0)(0)) = StartDate And InitialVolume <> -1 Then
                For Y = 1 To col - 1
                    DT.Rows(0)(Y) = InitialVolume
                Next
            ElseIf CDate(DT.Rows(0)(0)) <> StartDate Then
                NewDateRow = DT.NewRow
                NewDateRow(0) = StartDate
                If InitialVolume = -1 Then
                    InitialVolume = 0
                End If
                For Y = 1 To col - 1
                    NewDateRow(Y) = InitialVolume
                Next
                DT.Rows.InsertAt(NewDateRow, 0)
            End If

            ' Have to add row, 1 day earlier w/ zeros for interpolation
            If Targets = False Then
                NewDateRow = DT.NewRow
                NewDateRow(0) = StartDate.AddDays(-1)
                For Y = 1 To col - 1
                    NewDateRow(Y) = 0
                Next
                DT.Rows.InsertAt(NewDateRow, 0)
            End If

            ' last_row now counts the input rows; it is reused below as the output row index.
            last_row = DT.Rows.Count

            ' NOW actually address row-wise by defined time unit  subject to defined timestep
            ' cur_row indexes the input, hence timestep transition information
            Dim ds_date As DateTime, ds_ini_date As DateTime, us_date As DateTime
            ' ds_date is the start of the step being written, ds_ini_date is the start of the next
            ' step, and us_date remembers the last step written.
            us_date = StartDate
            ds_date = StartDate
            ' Targets are written from one step after StartDate, matching the date used for an
            ' empty target table above.
            If Targets Then ds_date = ModsimModel.TimeStepManager.IncrementIniDate(ds_date)
            ds_ini_date = ModsimModel.TimeStepManager.IncrementIniDate(ds_date)

            'The following loop "fleshes" the timeseries out by placing  
            'the correct information on every date for which we have a timestep
            'interpolating when necessary.

            cur_row = 0
            Do  'Loop to run through the whole orginial timeseries table
                ' Each pass reads the next input date. The row before it holds the values in force
                ' until that date.
                cur_row = cur_row + 1
                next_date = DT.Rows(cur_row)(0)

                ' Steps that start on or before next_date are written from the preceding input
                ' row. Non-target steps stop before EndDate; target steps include it.
                If ds_date <= next_date And ((Not Targets And ds_date < EndDate) Or (Targets And ds_date <= EndDate)) Then
                    'this catches if there is any part of the first timestep that begins before StartDate
                    cur_row = cur_row - 1 ' the amount of time that passed before ds_date is used with the first cur_row 
                    Do While ds_date <= next_date And ((Not Targets And ds_date < EndDate) Or (Targets And ds_date <= EndDate))
                        'UNIT section 2: Fleshing out the timeseries
                        ' Within this loop the timeseries will flesh out on down stream dates to EndDate
                        NewDateRow = NewTable.NewRow
                        NewDateRow(0) = ds_date

                        ' First, determine interval_days, rate measure for this timestep and interval
                        If next_date = ds_date Then
                            ' A step that starts exactly on an input date takes that row's values,
                            ' and its length is bounded by the date of the row after it.
                            interval_end = MinDate(ds_ini_date, DT.Rows(cur_row + 2)(0))
                        Else
                            interval_end = MinDate(ds_ini_date, next_date)
                            If ts.Interpolate Then
                                ' This is the fraction of the way between the two input dates.
                                ' Example: inputs of 10 on 1 Jan and 40 on 31 Jan, with a step
                                ' starting 11 Jan, give 10/30, so the value is 10 + 30 × 1/3 = 20.
                                interpolate = ds_date.Subtract(CDate(DT.Rows(cur_row)(0))).Days / next_date.Subtract(CDate(DT.Rows(cur_row)(0))).Days
                            End If
                        End If
                        ' interval_days covers only the part of the step before the next input
                        ' date; any remainder is added by the partial-step block below.
                        interval_days = interval_end.Subtract(ds_date).Days

                        For col = 1 To NewTable.Columns.Count - 1  'Loop for the second column(s)
                            Dim num As Double
                            If next_date = ds_date Then
                                num = DT.Rows(cur_row + 1)(col)
                            Else
                                num = DT.Rows(cur_row)(col)
                                If ts.Interpolate Then
                                    num = ((CDbl(DT.Rows(cur_row + 1)(col)) - num) * interpolate) + num  ' linear interpolation
                                End If

                            End If
                            If Forecast = False And Targets = False Then    '  Leaving these true values for use in the future
                                ' Regular series are rates per their own step, rescaled to the
                                ' days covered. Example: 310 in "acre-ft/month" over 7 days of a
                                ' 31-day month gives 310 × 7/31 = 70.
                                num = Convert_RegularTS(ModsimModel, ds_date, num, interval_days, FlowR_units, VolR_units)
                            End If
                            If Targets = True Then
                                num = Convert_TargetTS(ModsimModel, num, VolR_units)
                            End If
                            NewDateRow(col) = num
                        Next
                        NewTable.Rows.Add(NewDateRow)

                        us_date = ds_date
                        ds_date = ds_ini_date
                        ds_ini_date = ModsimModel.TimeStepManager.IncrementIniDate(ds_date)
                    Loop
                    ' Rewinds ds_date and ds_ini_date to the last step written, so the block below
                    ' can add to that step's row.
                    cur_row = cur_row + 1
                    ds_ini_date = ds_date
                    ds_date = us_date
                    ' A step that began on an input date holds only its first part; when the
                    ' next input date falls inside it, go on from that row to add the rest below.
                    If Targets = False And next_date = ds_date AndAlso CDate(DT.Rows(cur_row + 1)(0)) < ds_ini_date Then
                        cur_row = cur_row + 1
                        next_date = DT.Rows(cur_row)(0)
                    End If
                End If

                ' An input date falls inside the current step, whose row already holds the part
                ' before that date. Each further input segment up to the next step start is
                ' converted for its own days and added to that row. Example: a weekly step from 29
                ' Jan with monthly data got 3 January days, and then 4 February days are added.
                If Targets = False And ds_date < next_date And next_date < ds_ini_date Then

                    ' Here the bottom row is being manipulated to store the smaller increments
                    '  when the Interval (usually a month or week) is larger than the time step.
                    last_row = NewTable.Rows.Count
                    Do While ds_date <= next_date And next_date < ds_ini_date
                        interval_end = MinDate(ds_ini_date, DT.Rows(cur_row + 1)(0))
                        interval_days = interval_end.Subtract(next_date).Days
                        Dim num As Double
                        For col = 1 To NewTable.Columns.Count - 1  'Loop for the second column(s)
                            num = DT.Rows(cur_row)(col)
                            If Forecast = False And Targets = False Then    '  Leaving these true values for use in the future
                                num = Convert_RegularTS(ModsimModel, next_date, num, interval_days, FlowR_units, VolR_units)
                            End If
                            If Targets = True Then
                                num = Convert_TargetTS(ModsimModel, num, VolR_units)
                            End If

                            Dim dr As DataRow
                            dr = NewTable.Rows(last_row - 1)
                            dr(col) = dr(col) + num
                        Next
                        cur_row = cur_row + 1
                        next_date = interval_end
                    Loop

                    ' Steps back one row so that the next pass reads, as next_date, the input row
                    ' that follows the last one used.
                    cur_row = cur_row - 1

                End If

                ' Moves to the following step. The outer loop ends once ds_date reaches EndDate
                ' for regular series, or passes it for targets.
                ds_date = ds_ini_date
                ds_ini_date = ModsimModel.TimeStepManager.IncrementIniDate(ds_ini_date)

            Loop Until (Targets = False And ds_date >= EndDate) Or (Targets = True And ds_date > EndDate)

            ' Output rows take the timeStepsList dates by position, so row i must match step
            ' i. If NewTable has fewer rows, this throws, the Catch rethrows, and SetTable
            ' is never called.
            For cur_row = 0 To ModsimModel.TimeStepManager.timeStepsList.Rows.Count - 1
                NewTable.Rows(cur_row)(0) = CDate(ModsimModel.TimeStepManager.timeStepsList.Rows(cur_row)(0))
            Next
            ts.SetTable(NewTable)

            If Forecast = False Then
                ' Forecasts keep their original units text, matching their values, which were not
                ' converted.
                ts.units = TSUnits_ConvertedTo(ModsimModel, ts, Targets)
            End If

            Return ts

        Catch eEx As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Shifts each first-column date by NumOfYears and edits the table in place. Cells that aren't
    ''' DateTime, such as DBNull, are left untouched.
    ''' </summary>
    Private Shared Sub AddYearToFirstColDates(ByRef DT As DataTable, _
                                              Optional ByVal NumOfYears As Integer = 1)
        Dim i As Integer
        Dim TmpDates As DateTime
        For i = 0 To DT.Rows.Count - 1
            If TypeOf DT.Rows(i)(0) Is DateTime Then
                TmpDates = DT.Rows(i).Item(0)
                DT.Rows(i).Item(0) = TmpDates.AddYears(NumOfYears)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds an empty table with the same column names and types; no rows, keys or constraints are
    ''' copied.
    ''' </summary>
    Private Shared Function SetUpColumnsForDT(ByRef theColumns As DataColumnCollection) As DataTable
        Dim CurColumn As Integer
        Dim SortedTable As New DataTable
        For CurColumn = 0 To theColumns.Count - 1
            SortedTable.Columns.Add(theColumns(CurColumn).ColumnName).DataType = theColumns(CurColumn).DataType
        Next
        Return SortedTable
    End Function

    ''' <summary>
    ''' Returns the first row index whose first column equals d. A miss also returns 0, so a result
    ''' of 0 alone doesn't show a match.
    ''' </summary>
    Private Shared Function Get_Index(ByVal tbl As DataTable, _
                                      ByVal d As DateTime) As Integer
        Dim i As Integer
        For i = 0 To tbl.Rows.Count - 1
            If tbl.Rows(i)(0) = d Then
                Return i
            End If
        Next
        Return 0
    End Function

    Public Shared Function Convert_RegularTS(ByVal ModsimModel As ModsimModel.Model, _
                                             ByVal StartDate As DateTime, _
                                             ByVal num As Double, _
                                             ByVal IntervalDays As Integer, _
                                             ByVal TSTimeStep As String, _
                                             ByVal TSUnits As String) As Double
        ' The factor combines the volume-unit factor with the days covered over the length of the
        ' series' own step. That length is measured at StartDate, so a month uses its real number
        ' of days.
        Dim UnitConv As Single = VolUnit2DefUnit(TSUnits, ModsimModel)
        If TSTimeStep <> "" Then
            UnitConv = UnitConv * IntervalDays / TimestepNumOfDays(ModsimModel, TSTimeStep, StartDate)
        End If
        Return num * UnitConv
    End Function

    Public Shared Function Convert_RegularTS_Avg(ByVal ModsimModel As ModsimModel.Model, _
                                             ByVal num As Double, _
                                             ByVal TSTimeStep As String, _
                                             ByVal TSUnits As String) As Double
        ' Averaged variant with no date: it scales from the series' step to the model's step using
        ' fixed lengths. VolUnits(1) is the step part of the model's flow units; for example,
        ' "acre-ft/month" into a daily model multiplies by 1/30.4375.
        Dim VolUnits() As String = Split(FlowUnits_ConvertedTo(ModsimModel), "/")
        Dim UnitConv As Single = VolUnit2DefUnit(TSUnits, ModsimModel)
        If TSTimeStep <> "" Then
            UnitConv = UnitConv * TimestepNumOfDays(ModsimModel, VolUnits(1)) / TimestepNumOfDays(ModsimModel, TSTimeStep)
        End If
        Return num * UnitConv
    End Function

    Public Shared Function Convert_TargetTS(ByVal ModsimModel As ModsimModel.Model, _
                                            ByVal num As Double, _
                                            ByVal TSUnits As String, _
                                            Optional ByVal DefaultVolUnits As String = "") As Double
        ' Applies a volume factor only, with no day scaling. DefaultVolUnits can redirect the
        ' result to index 1 or 2 of the same unit system instead of index 0.
        Return (num * VolUnit2DefUnit(TSUnits, ModsimModel, DefaultVolUnits))
    End Function

    '**** NO GOOD!!!!!! Large Reservoir Evap Only!!!! On the spectre node.
    Public Shared Function Convert_AreaOnACETable(ByVal ModsimModel As ModsimModel.Model, _
                                                  ByVal num As Double, _
                                                  ByVal TSUnits As String, _
                                                  Optional ByVal DefaultVolUnits As String = "") As Double
        ' Scales an area value by AreaUnit2DefUnit's factor, with no time scaling.
        Return (num * AreaUnit2DefUnit(TSUnits, ModsimModel, DefaultVolUnits))

    End Function

    Public Shared Function VolUnit2DefUnit(ByVal vUnit As String, _
                                           ByVal ModsimModel As ModsimModel.Model, _
                                           Optional ByVal DefaultVolUnits As String = "") As Single
        ' Builds the factor that takes vUnit into index 0 of the model's unit system (iut 0 for
        ' English, otherwise metric), then into DefaultVolUnits when that names index 1 or 2. An
        ' unrecognised vUnit returns 1 and ignores DefaultVolUnits. Example: "ft³" gives 1/43560,
        ' so 43560 ft³ becomes 1 acre-ft.
        Dim num As Single = 1

        If ModsimModel.iut = 0 Then ' English units
            If vUnit = English_Rates(0) Or vUnit = English_Rates(1) Or vUnit = English_Rates(2) Then
                If vUnit = English_Rates(1) Then
                    num *= 1000.0F ' change from 1000 acre-ft to acre-ft
                End If
                If vUnit = English_Rates(2) Then
                    ' from ft3 to acre-ft
                    num /= 43560.0F
                End If
                If DefaultVolUnits = English_Rates(1) Then
                    num /= 1000.0F
                End If
                If DefaultVolUnits = English_Rates(2) Then
                    num *= 43560.0F
                End If
            End If
        Else
            ' Example: "m³" gives 1/1000, so 5000 m³ becomes 5 in the default "1000 m³".
            If vUnit = Metric_Rates(0) Or vUnit = Metric_Rates(1) Or vUnit = Metric_Rates(2) Then
                If vUnit = Metric_Rates(1) Then
                    num *= 1000.0F   ' change from 10^6 cms to 1000 cms
                End If
                If vUnit = Metric_Rates(2) Then
                    num /= 1000.0F   ' change from cms to 1000 cms
                End If
                If DefaultVolUnits = Metric_Rates(1) Then
                    num /= 1000.0F  ' change from 1000 cms to 10^6 cms
                End If
                If DefaultVolUnits = Metric_Rates(2) Then
                    num *= 1000.0F ' change from 1000 cms to cms
                End If
            End If
        End If
        Return num
    End Function

    Public Shared Function AreaUnit2DefUnit(ByVal aUnit As String, _
                                            ByVal ModsimModel As ModsimModel.Model, _
                                            Optional ByVal DefaultVolUnits As String = "") As Single
        ' Follows the same pattern for areas. DefaultVolUnits is compared against the volume
        ' lists, and only their index 1 divides by 1000. An unrecognised area unit returns 1.
        Dim num As Single = 1

        If ModsimModel.iut = 0 Then ' English units
            If aUnit = English_Area(0) Or aUnit = English_Area(1) Then
                If aUnit = English_Area(1) Then
                    num *= 1000.0F ' change from 1000 acre to acre
                End If
                If DefaultVolUnits = English_Volumes(1) Then
                    num /= 1000.0F
                End If
            End If
        Else
            If aUnit = Metric_Area(0) Or aUnit = Metric_Area(1) Then
                If aUnit = Metric_Area(1) Then
                    num *= 1000.0F   ' change from 10^6 m2 to 1000 m2
                End If
                If DefaultVolUnits = Metric_Volumes(1) Then
                    num /= 1000.0F  ' change from 1000 m3 to 10^6 m3
                End If
            End If
        End If
        Return num
    End Function

    Public Shared Function TSUnits_ConvertedTo(ByVal ModsimModel As ModsimModel.Model, _
                                               ByVal ts As TimeSeries, _
                                               Optional ByVal Targets As Boolean = False) As String
        ' Rewrites ts.units to the units Fix_Timeseries produced. Targets get volume units, a
        ' first part of "hours" gives "hours/<step>", and anything else gets volume per model
        ' step. The new string is returned, and the series is changed as a side effect.
        Dim Units() As String, param As String

        Units = Split(ts.units, "/")
        param = ""
        If Units.Length > 0 Then
            param = Units(0)
        End If
        If Targets = True Then
            ts.units = VolUnits_ConvertedTo(ModsimModel)
        Else
            If param = "hours" Then ' hours are only used for hours/start_hour.
                ' hours are used for hours/start_hour only on generation-related timeseries
                ts.units = "hours/" & TimestepString(ModsimModel)
            Else
                ts.units = FlowUnits_ConvertedTo(ModsimModel)
            End If
        End If
        Return ts.units

    End Function

    Public Shared Function VolUnits_ConvertedTo(ByVal ModsimModel As ModsimModel.Model) As String
        ' iut 0 selects the English list; any other value selects the metric one.
        If ModsimModel.iut = 0 Then
            Return (English_Volumes(0))
        End If
        Return (Metric_Volumes(0))
    End Function

    Public Shared Function FlowUnits_ConvertedTo(ByVal ModsimModel As ModsimModel.Model) As String
        ' Example: "acre-ft/month" for an English monthly model. The step part is one of the
        ' strings TimestepNumOfDays matches.
        Return (VolUnits_ConvertedTo(ModsimModel) & "/" & TimestepString(ModsimModel))
    End Function

    Public Shared Function AreaUnits_ConvertedTo(ByVal ModsimModel As ModsimModel.Model) As String
        ' Returns index 0 of the area list, the unit AreaUnit2DefUnit converts into.
        If ModsimModel.iut = 0 Then Return (English_Area(0))
        Return (Metric_Area(0))
    End Function

    Public Shared Function TimestepString(ByVal ModsimModel As ModsimModel.Model) As String
        ' Any other timeStep value leaves tstr as Nothing.
        Dim tstr As String = Nothing
        Select Case ModsimModel.timeStep
            Case ModsimRunTimeStep.timeStep_day
                tstr = "day"
            Case ModsimRunTimeStep.timeStep_five_day
                tstr = "5 days"
            Case ModsimRunTimeStep.timeStep_month
                tstr = "month"
            Case ModsimRunTimeStep.timeStep_ten_day
                tstr = "10 days"
            Case ModsimRunTimeStep.timeStep_week
                tstr = "week"
        End Select
        Return tstr
    End Function

    Private Shared Function TimestepNumOfDays(ByVal ModsimModel As ModsimModel.Model, _
                                              ByVal TSTimeStep As String, _
                                              Optional ByVal StartDate As DateTime = Nothing) As Single
        ' With a date, month, 5-day and 10-day steps use their actual length at that date; the
        ' 5-day and 10-day lengths come from TimeStepManager's next step start. Without a date,
        ' fixed averages are used. StartDate = Nothing tests DateTime's default value. Unmatched
        ' strings show a message box and return 0.
        If TSTimeStep = "month" Then
            If StartDate = Nothing Then
                Return 30.4375
            Else
                Return Date.DaysInMonth(StartDate.Year, StartDate.Month)
            End If
        ElseIf TSTimeStep = "week" Then
            Return 7
        ElseIf TSTimeStep = "5 days" Then
            If StartDate = Nothing Then
                Return 5.1
            Else
                Dim tspan As TimeSpan = ModsimModel.TimeStepManager.IncrementIniDate(StartDate).Subtract(StartDate)
                Return tspan.Days
            End If
        ElseIf TSTimeStep = "10 days" Then
            If StartDate = Nothing Then
                Return 10.2
            Else
                Dim tspan As TimeSpan = ModsimModel.TimeStepManager.IncrementIniDate(StartDate).Subtract(StartDate)
                Return tspan.Days
            End If
        ElseIf TSTimeStep = "day" Then
            Return 1
        ElseIf TSTimeStep = "second" Then
            Return 1 / 86400
        Else
            MsgBox("Undefined timestep")
            Return 0
        End If
    End Function

    ' functions taken from timeseries code:

    Private Shared Function MinDate(ByVal Date1 As DateTime, ByVal Date2 As DateTime) As DateTime
        ' On equal dates Date2 is returned.
        If Date1 < Date2 Then
            Return (Date1)
        Else
            Return (Date2)
        End If
    End Function

End Class
