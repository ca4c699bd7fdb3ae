Public Class ManageUnitsTests
    Private ReadOnly ft3 As String = ManageUnits.English_Rates(2)
    Private ReadOnly globalErrors As New List(Of String)

    Private Sub OnErrorGlobal(ByVal message As String)
        globalErrors.Add(message)
    End Sub

    <Fact> Public Sub UnitConversionControllerConvertsEverySeriesAndWarnsOfNegativeValues()
        Dim mi As Model = Build()
        Dim dem As Node = NodeNamed(mi, "Dem"), res As Node = NodeNamed(mi, "Res")
        dem.m.adaDemandsM = Series(ft3 & "/day", #1/1/2000#, 43560.0)
        res.m.adaTargetsM = Series("acre-ft", #3/1/2000#, 500.0)
        NodeNamed(mi, "Inflow").m.adaInflowsM = Series("acre-ft/month", #1/1/2000#, -5.0)
        Dim messages As New List(Of String)
        AddHandler mi.OnMessage, Sub(m) messages.Add(m)
        AddHandler Model.OnErrorGlobal, AddressOf OnErrorGlobal
        Try
            Assert.True(ManageUnits.Unit_Conversion_Controller(mi))
        Finally
            RemoveHandler Model.OnErrorGlobal, AddressOf OnErrorGlobal
        End Try

        ' A ft³/day rate over each month of 2000 becomes acre-ft per month.
        Assert.Equal({31.0, 29.0, 31.0}, Values(dem.m.adaDemandsM).Select(Function(v) Math.Round(v, 4)))
        Assert.Equal("acre-ft/month", dem.m.adaDemandsM.units)
        Assert.Equal({0.0, 500.0, 500.0}, Values(res.m.adaTargetsM))
        Assert.Equal({"Begin processing time series...", "node Inflow timeseries processed", "node Res timeseries processed", _
                      "node Dem timeseries processed", "link InToRes timeseries processed", "link ResToDem timeseries processed", _
                      "Finished processing time series"}, messages)
        Assert.Equal("Negative values were found in timeseries of the following nodes: " & vbCrLf & "  Inflow" & vbCrLf, Assert.Single(globalErrors))
    End Sub

    <Fact> Public Sub ChangingInitialStorageRebuildsTheTargetsFromIt()
        Dim mi As Model = Build()
        Dim res As Node = NodeNamed(mi, "Res")
        res.m.adaTargetsM = Series("acre-ft", #3/1/2000#, 500.0)
        res.m.reservoir_units = ManageUnits.English_Rates(1)

        Assert.Same(res, ManageUnits.Change_Reservoir_Initial_Storage(mi, res, 2))
        Assert.Equal(2L, res.m.starting_volume)
        ' 2 thousand acre-ft fill the step before the first target.
        Assert.Equal({2000.0, 500.0, 500.0}, Values(res.m.adaTargetsM))
        Assert.Equal("acre-ft", res.m.adaTargetsM.units)
    End Sub

    <Fact> Public Sub SeriesAreFittedToTheRunsSteps()
        Dim mi As New Model(ModsimRunTimeStep.timeStep_month, #1/1/2000#, 24)
        ' A date inside a step: half of February at the old rate, the rest at the new one.
        Dim ts As TimeSeries = ManageUnits.Fix_Timeseries(Series("acre-ft/day", #1/1/2000#, 1.0, #2/16/2000#, 2.0), mi, False)
        Assert.Equal({31.0, 15 + 14 * 2.0, 31 * 2.0}, Values(ts).Take(3))
        Assert.Equal(CDate(mi.TimeStepManager.timeStepsList.Rows(23)(0)), CDate(ts.GetDataTable.Rows(23)(0)))
        ' A step that begins on an input date takes the rest of the step from the next input date inside it.
        ts = ManageUnits.Fix_Timeseries(Series("acre-ft/day", #1/1/2000#, 1.0, #1/16/2000#, 2.0), mi, False)
        Assert.Equal({15 + 16 * 2.0, 29 * 2.0, 31 * 2.0}, Values(ts).Take(3))
        ' Rows entered out of date order are taken in date order.
        ts = ManageUnits.Fix_Timeseries(Series("acre-ft/day", #2/16/2000#, 2.0, #1/1/2000#, 1.0), mi, False)
        Assert.Equal({31.0, 15 + 14 * 2.0, 31 * 2.0}, Values(ts).Take(3))
        ' A series that can't be fitted, such as one with a blank value, is reported.
        Assert.False(ManageUnits.Format_Timeseries(Series("acre-ft/month", #1/1/2000#, DBNull.Value), mi, False))

        ' A series that doesn't vary by year is moved into the run's years and repeated each year;
        ' entries past its first year are dropped.
        ts = Series("acre-ft/month", #1/1/1990#, 10.0, #7/1/1990#, 20.0, #1/1/1991#, 30.0)
        ts.VariesByYear = False
        Assert.True(ManageUnits.Format_Timeseries(ts, New Model(ModsimRunTimeStep.timeStep_month, #1/1/2000#, 36), False))
        Assert.Equal(Enumerable.Repeat({10.0, 20.0}, 3).SelectMany(Function(p) p.SelectMany(Function(v) Enumerable.Repeat(v, 6))), Values(ts))
        ' From a start in mid-year, the entries before it come after it, a year on.
        ts = Series("acre-ft/month", #1/1/1990#, 10.0, #7/1/1990#, 20.0)
        ts.VariesByYear = False
        Assert.True(ManageUnits.Format_Timeseries(ts, New Model(ModsimRunTimeStep.timeStep_month, #7/1/2000#, 12), False))
        Assert.Equal({20.0, 10.0}.SelectMany(Function(v) Enumerable.Repeat(v, 6)), Values(ts))

        ' Targets hold each step's end; without an initial volume, the steps before the first target hold 0.
        ts = Series(ManageUnits.English_Rates(1), #3/1/2000#, 3.0)
        Assert.True(ManageUnits.Format_Targets(ts, mi, -1))
        Assert.Equal({0.0, 3000.0, 3000.0}, Values(ts).Take(3))

        ' The first row takes the values of a later row on the start's month and day.
        ts = ManageUnits.Check_Targets(#1/1/2000#, Series("acre-ft", #1/1/2000#, 100.0, #6/1/2000#, 200.0, #1/1/2001#, 300.0))
        Assert.Equal({300.0, 200.0, 300.0}, Values(ts))
    End Sub

    <Fact> Public Sub VolumeAndAreaFactorsFollowTheUnitSystem()
        Dim english As Model = Build(), metric As Model = Build()
        metric.iut = 1
        Assert.Equal(1 / 43560.0F, ManageUnits.VolUnit2DefUnit(ft3, english))
        Assert.Equal(1000.0F, ManageUnits.VolUnit2DefUnit(ManageUnits.English_Rates(1), english))
        Assert.Equal(0.001F, ManageUnits.VolUnit2DefUnit("acre-ft", english, ManageUnits.English_Rates(1)))
        Assert.Equal(1.0F, ManageUnits.VolUnit2DefUnit("gal", english, ManageUnits.English_Rates(1)))
        Assert.Equal(0.001F, ManageUnits.VolUnit2DefUnit(ManageUnits.Metric_Rates(2), metric))
        Assert.Equal(1000.0F, ManageUnits.VolUnit2DefUnit(ManageUnits.Metric_Rates(1), metric))
        Assert.Equal(1000.0F, ManageUnits.VolUnit2DefUnit(ManageUnits.Metric_Rates(0), metric, ManageUnits.Metric_Rates(2)))
        Assert.Equal(1.0F, ManageUnits.VolUnit2DefUnit(ft3, metric))
        Assert.Equal(1000.0F, ManageUnits.AreaUnit2DefUnit(ManageUnits.English_Area(1), english))
        Assert.Equal(0.001F, ManageUnits.AreaUnit2DefUnit("acres", english, ManageUnits.English_Volumes(1)))
        Assert.Equal(1.0F, ManageUnits.AreaUnit2DefUnit(ManageUnits.Metric_Area(1), metric, ManageUnits.Metric_Volumes(1)))
        Assert.Equal(2000.0, ManageUnits.Convert_TargetTS(english, 2, ManageUnits.English_Rates(1)))
        Assert.Equal(3000.0, ManageUnits.Convert_AreaOnACETable(metric, 3, ManageUnits.Metric_Area(1)))
        Assert.Equal({"acre-ft", "acres", "1000 m" & ChrW(179), "1000 m" & ChrW(178)}, _
                     {ManageUnits.VolUnits_ConvertedTo(english), ManageUnits.AreaUnits_ConvertedTo(english), _
                      ManageUnits.VolUnits_ConvertedTo(metric), ManageUnits.AreaUnits_ConvertedTo(metric)})
    End Sub

    <Fact> Public Sub RatesScaleToTheModelsStepAndUnitNamesNameIt()
        Dim monthly As Model = Build()
        Assert.Equal(70.0, ManageUnits.Convert_RegularTS(monthly, #1/1/2000#, 10, 7, "day", "acre-ft"))
        Assert.Equal(150.0, ManageUnits.Convert_RegularTS(monthly, #1/1/2000#, 310, 15, "month", "acre-ft"), 4)
        ' Ten-day steps end with the month, so the step from 21 Jan holds 11 days.
        Dim tenDay As New Model(ModsimRunTimeStep.timeStep_ten_day, #1/1/2000#, 3)
        Assert.Equal(5.0, ManageUnits.Convert_RegularTS(tenDay, #1/21/2000#, 11, 5, "10 days", "acre-ft"), 4)
        Dim weekly As New Model(ModsimRunTimeStep.timeStep_week, #1/1/2000#, 3)
        Assert.Equal(7.0, ManageUnits.Convert_RegularTS_Avg(weekly, 30.4375, "month", "acre-ft"), 4)

        Dim hours As TimeSeries = Series("hours/day")
        Assert.Equal("hours/month", ManageUnits.TSUnits_ConvertedTo(monthly, hours))
        Assert.Equal("hours/month", hours.units)
        Assert.Equal("acre-ft", ManageUnits.TSUnits_ConvertedTo(monthly, Series("cfs/day"), True))
        Assert.Equal("acre-ft/week", ManageUnits.TSUnits_ConvertedTo(weekly, Series("cfs/day")))
        Assert.Equal("acre-ft/week", ManageUnits.FlowUnits_ConvertedTo(weekly))
        Assert.Equal({"day", "5 days", "month", "10 days", "week"}, _
                     {ModsimRunTimeStep.timeStep_day, ModsimRunTimeStep.timeStep_five_day, ModsimRunTimeStep.timeStep_month, _
                      ModsimRunTimeStep.timeStep_ten_day, ModsimRunTimeStep.timeStep_week}.Select( _
                          Function(s) ManageUnits.TimestepString(New Model(s, #1/1/2000#, 1))))
    End Sub
End Class
