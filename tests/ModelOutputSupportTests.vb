''' <summary>
''' Exercises ModelOutputSupport on the three-step inflow, reservoir and demand model from Build,
''' which first sets every OutputControlInfo flag to True. A test may then turn flags off before
''' constructing, because the column set is fixed when the support object is created. Passing True
''' to the constructor keeps everything in m_MODSIMOutputDS, while False writes CSV files named
''' after mi.fname when FinilizeOutput runs. Between construction and finalizing, each
''' AddLinksOutput or AddNodesOutput call records one row per listed object for
''' mi.mInfo.CurrentModelTimeStepIndex. User-defined variables are filled through the userOutput
''' events by FillVelocity and FillSalinity.
''' </summary>
Public Class ModelOutputSupportTests
    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind to whichever instance is assigned here, so
    ''' giving this field a new object moves both handlers to that object.
    ''' </summary>
    Private WithEvents userOutput As ModelOutputSupport

    <Fact> Public Sub InMemoryOutputKeepsEveryColumnAndFillsTheModelInfo()
        Dim mi As Model = Build()
        ' Loss is off here, yet the assertion below still finds the column, because in-memory
        ' output keeps every column whatever the flags say.
        OutputControlInfo.loss = False
        Dim ds As MODSIMOutputDS = New ModelOutputSupport(mi, True).m_MODSIMOutputDS

        Assert.True(ds.LinksOutput.Columns.Contains("Loss"))
        Dim links = ds.LinksInfo.Rows.Cast(Of MODSIMOutputDS.LinksInfoRow).ToArray()
        Assert.Equal({"InToRes", "ResToDem"}, links.Select(Function(r) r.LName))
        ' Build wires link 11 from Inflow, node 1, to Res, node 2.
        Assert.Equal({11L, 1L, 2L}, {links(0).LNumber, links(0).FromNode, links(0).ToNode})
        Dim nodes = ds.NodesInfo.Rows.Cast(Of MODSIMOutputDS.NodesInfoRow).ToArray()
        Assert.Equal({"NonStorage", "reservoir", "demand"}, nodes.Select(Function(r) r.NType))
        ' Row 1 is the second monthly step, February 2000.
        Dim feb As MODSIMOutputDS.TimeStepsRow = ds.TimeSteps.Rows(1)
        Assert.Equal(Steps, ds.TimeSteps.Rows.Count)
        ' MidDate falls halfway through the step: 1 Feb plus 14.5 days gives 15 Feb at noon.
        Assert.Equal({New DateTime(2000, 2, 1), New DateTime(2000, 3, 1), New DateTime(2000, 2, 15, 12, 0, 0)}, {feb.TSDate, feb.EndDate, feb.MidDate})
        ' February 2000 is a leap-year month of 29 days, so its duration is 29 × 86400 = 2,505,600
        ' seconds.
        Assert.Equal(29 * 86400.0, feb.Duration)
    End Sub

    <Fact> Public Sub CsvOutputDropsTurnedOffColumnsAndWritesEveryRecordedRow()
        Dim dir As String = TempDir()
        Dim mi As Model = Build(Path.Combine(dir, "run.xy"))
        OutputControlInfo.natflow = False
        Dim mos As New ModelOutputSupport(mi, False)
        ' The flow is set after construction and before AddLinksOutput, at index 0, so the CSV row
        ' below records 40 at TSIndex 0.
        mi.firstLink.mrlInfo.link_flow(0) = 40
        mos.AddLinksOutput(mi)
        mos.AddNodesOutput(mi)
        mos.FinilizeOutput()

        ' BaseNameString drops the extension, and every output file is this base name followed by
        ' the table name and ".csv".
        Assert.Equal(dir & "\run", ModelOutputSupport.BaseNameString(mi.fname))
        Assert.False(mos.m_MODSIMOutputDS.LinksOutput.Columns.Contains("NaturalFlow"))
        ' The group columns are empty for links that are not in a group.
        Assert.Equal({"LNumber,TSIndex,Flow,Loss,LMax,LMin,StorLeft,Accrual,GroupStorLeft,GroupLink,GroupAccrual,Hydro_State", _
                      "11,0,40,0,0,0,0,0,,,,0", "12,0,0,0,0,0,0,0,,,,0"}, File.ReadAllLines(Path.Combine(dir, "runLinksOutput.csv")))
        ' AddNodesOutput ran once, so each node table holds a header and one data row.
        For Each table In {"DEMOutput", "RESOutput", "RES_STOROutput", "NON_STOROutput"}
            Assert.Equal(2, File.ReadAllLines(Path.Combine(dir, "run" & table & ".csv")).Length)
        Next
        ' With no user-defined variables, the tables-info file holds only its header.
        Assert.Equal({"Object,OutputName,VariableType,Name"}, File.ReadAllLines(Path.Combine(dir, "runOutputTablesInfo.csv")))
        ' The six files are the links table, the four node tables and the tables-info file; no
        ' file is written for the info or time-step tables.
        Assert.Equal(6, Directory.GetFiles(dir, "*.csv").Length)
    End Sub

    <Fact> Public Sub AccrualColumnsGoTogetherOnlyWhenAccrualOutputIsOff()
        Dim mi As Model = Build(Path.Combine(TempDir(), "run.xy"))
        ' With acc_output off, all five accrual-related columns go, StorLeft among them, even
        ' though stgl is still True.
        OutputControlInfo.acc_output = False
        Dim mos As New ModelOutputSupport(mi, False)
        mos.FinilizeOutput()
        Dim names = {"StorLeft", "Accrual", "GroupLink", "GroupStorLeft", "GroupAccrual"}
        Assert.Empty(names.Where(Function(n) mos.m_MODSIMOutputDS.LinksOutput.Columns.Contains(n)))

        OutputControlInfo.acc_output = True
        OutputControlInfo.stgl = False
        mos = New ModelOutputSupport(mi, False)
        mos.FinilizeOutput()
        ' With acc_output on and stgl off, only StorLeft is dropped and the other four columns
        ' remain.
        Assert.Equal(names.Skip(1), names.Where(Function(n) mos.m_MODSIMOutputDS.LinksOutput.Columns.Contains(n)))
    End Sub

    <Fact> Public Sub LinkOutputScalesByAccuracyAndAddsLossAndGroupAccrual()
        Dim mi As Model = Build()
        Dim inToRes As Link = mi.firstLink, resToDem As Link = mi.firstLink.next
        mi.accuracy = 1
        ' Rows are read and stamped at step 1, so the values below are stored at index 1.
        mi.mInfo.CurrentModelTimeStepIndex = 1
        inToRes.mrlInfo.link_flow(1) = 12345
        inToRes.m.loss_coef = 0.5
        inToRes.mlInfo.hi = 100000
        inToRes.mrlInfo.link_closs(1) = 50
        ' ResToDem belongs to group 7, and its accrual link is InToRes, whose cLinkL chain lists
        ' both links; that makes the group values appear on the ResToDem row.
        resToDem.m.groupNumber = 7
        resToDem.m.accuralLink = inToRes
        inToRes.mlInfo.cLinkL = New LinkList With {.link = inToRes, .next = New LinkList With {.link = resToDem}}
        resToDem.mrlInfo.groupID = 7
        resToDem.mrlInfo.link_store(1) = 900
        resToDem.mrlInfo.link_accrual(1) = 300
        Dim mos As New ModelOutputSupport(mi, True)
        mos.AddLinksOutput(mi)

        Dim rows = mos.m_MODSIMOutputDS.LinksOutput.Rows.Cast(Of MODSIMOutputDS.LinksOutputRow).ToArray()
        Assert.Equal({1L, 1L}, rows.Select(Function(r) r.TSIndex))
        ' With accuracy 1, the stored integers come out divided by 100: 12345 gives 123.45, 50
        ' gives 0.5, and LMax is 100000 / 100 plus the 0.5 of loss, giving 1000.5.
        Assert.Equal({123.45F, 0.5F, 1000.5F}, {rows(0).Flow, rows(0).Loss, rows(0).LMax})
        Assert.True(rows(0).IsGroupLinkNull())
        Assert.Equal("ResToDem", rows(1).GroupLink)
        ' The stored 900 and 300, divided by 100, give 9 and 3.
        Assert.Equal({9.0F, 3.0F}, {rows(1).GroupStorLeft, rows(1).GroupAccrual})
    End Sub

    <Fact> Public Sub NodeOutputSplitsDemandAndReportsReservoirEnergy()
        Dim mi As Model = Build()
        Dim inflow As Node = NodeNamed(mi, "Inflow"), res As Node = NodeNamed(mi, "Res"), dem As Node = NodeNamed(mi, "Dem")
        dem.mnInfo.demand(0) = 100
        dem.mnInfo.demand_shortage(0) = 20
        dem.mnInfo.ishtm(0) = 20
        dem.mnInfo.upstrm_release(0) = 50
        dem.mnInfo.gw_to_node(0) = 25
        ' A negative average head is reported as 0 in the assertion below.
        res.mnInfo.avg_head(0) = -3
        res.mnInfo.avg_hydropower(0) = 5000
        res.mnInfo.avg_hydropower(1) = 5000
        ' The generating-hours array is allocated with one column per step before a value is set.
        res.mnInfo.generatinghours = New Long(Steps - 1, 0) {}
        res.mnInfo.generatinghours(0, 0) = 200
        res.mnInfo.start_storage(0) = 1000
        Dim mos As New ModelOutputSupport(mi, True)
        mos.AddNodesOutput(mi)
        ' The second step: a peak-generation reservoir, an inflow series, and demand output off.
        mi.mInfo.CurrentModelTimeStepIndex = 1
        res.m.peakGeneration = True
        inflow.mnInfo.inflow = New Long(Steps - 1, 0) {}
        inflow.mnInfo.inflow(1, 0) = 70
        ' The flag is turned off after construction, and DEMOutput keeps only the first step's
        ' row, so dem_output is read at each AddNodesOutput call rather than once.
        OutputControlInfo.dem_output = False
        mos.AddNodesOutput(mi)

        Dim ds As MODSIMOutputDS = mos.m_MODSIMOutputDS
        Dim demRow As MODSIMOutputDS.DEMOutputRow = ds.DEMOutput.Rows(0)
        Assert.Equal(1, ds.DEMOutput.Rows.Count)
        ' Surf_In comes from upstrm_release, Gw_In from gw_to_node and Shortage from
        ' demand_shortage.
        Assert.Equal({100.0F, 50.0F, 25.0F, 20.0F}, {demRow.Demand, demRow.Surf_In, demRow.Gw_In, demRow.Shortage})
        Dim resRows = ds.RESOutput.Rows.Cast(Of MODSIMOutputDS.RESOutputRow).ToArray()
        ' 744 hours in January less 200 generating hours leave 544: 5000 x 544 / 1000.
        Assert.Equal({0.0F, 1000.0F, 2720.0F}, {resRows(0).Head_Avg, resRows(0).Energy, resRows(0).Pwr_2nd})
        ' With peakGeneration set at the second step, no secondary power is reported.
        Assert.Equal(0.0F, resRows(1).Pwr_2nd)
        Assert.Equal(1000.0F, CType(ds.RES_STOROutput.Rows(0), MODSIMOutputDS.RES_STOROutputRow).Stor_Beg)
        ' The inflow node gives 0 at the first step and 70 at the second, once the inflow series
        ' is set.
        Assert.Equal({0.0F, 70.0F}, ds.NON_STOROutput.Rows.Cast(Of MODSIMOutputDS.NON_STOROutputRow).Select(Function(r) r.Inflow))
    End Sub

    <Fact> Public Sub LinkOutputQueryFindsALinkByNameOrNumber()
        Dim mi As Model = Build()
        mi.firstLink.next.mrlInfo.link_flow(0) = 75
        Dim mos As New ModelOutputSupport(mi, True)
        mos.AddLinksOutput(mi)

        Assert.Equal(75L, mos.LinkOutputQuery(ModelOutputSupport.LinkOutputType.Flow, "ResToDem", 0))
        Assert.Equal(75L, mos.LinkOutputQuery(ModelOutputSupport.LinkOutputType.Flow, 12, 0))
        ' Step 1 was never recorded, so the query finds no row and gives -1.
        Assert.Equal(-1L, mos.LinkOutputQuery(ModelOutputSupport.LinkOutputType.Flow, 12, 1))
    End Sub

    <Fact> Public Sub LinkOutputQueryByAnUnknownNameShowsAMessageThenGivesMinusOne()
        Dim mi As Model = Build()
        Dim mos As New ModelOutputSupport(mi, True)
        mos.AddLinksOutput(mi)
        Dim result As Long
        ' An unknown name raises exactly one message box before the query gives -1.
        Assert.Equal(1, MessageBoxesClosed(Sub() result = mos.LinkOutputQuery(ModelOutputSupport.LinkOutputType.Flow, "Nowhere", 0)))
        Assert.Equal(-1L, result)
    End Sub

    <Fact> Public Sub ClearOutputTablesEmptiesEveryOutputTable()
        Dim mi As Model = Build()
        Dim mos As New ModelOutputSupport(mi, True)
        mos.AddLinksOutput(mi)
        mos.AddNodesOutput(mi)
        mos.ClearOutputTables()
        For Each table In {"LinksOutput", "DEMOutput", "RESOutput", "RES_STOROutput", "NON_STOROutput"}
            Assert.Empty(mos.m_MODSIMOutputDS.Tables(table).Rows)
        Next
        ' Clearing removes only the per-step rows, so the two LinksInfo rows stay.
        Assert.Equal(2, mos.m_MODSIMOutputDS.LinksInfo.Rows.Count)
    End Sub

    <Fact> Public Sub UserDefinedVariablesAreFilledByHandlersAndRewriteTheFiles()
        Dim dir As String = TempDir()
        Dim mi As Model = Build(Path.Combine(dir, "run.xy"))
        userOutput = New ModelOutputSupport(mi, False)
        ' Velocity is added for links only and Salinity for nodes only; both must be added before
        ' the Add*Output calls so their columns exist when rows are filled.
        userOutput.AddUserDefinedOutputVariable(mi, "Velocity", True, False, "Single")
        userOutput.AddUserDefinedOutputVariable(mi, "Salinity", False, True, "Single")
        userOutput.AddLinksOutput(mi)
        userOutput.AddNodesOutput(mi)
        userOutput.FinilizeOutput()

        Dim links As String() = File.ReadAllLines(Path.Combine(dir, "runLinksOutput.csv"))
        Assert.EndsWith(",Hydro_State,Velocity", links(0))
        ' The last link row belongs to link 12, which FillVelocity sets to 12 × 2 − 2 = 22.
        Assert.EndsWith(",0,22", links(2))
        Assert.EndsWith(",Salinity", File.ReadAllLines(Path.Combine(dir, "runDEMOutput.csv"))(0))
        Assert.EndsWith(",3", File.ReadAllLines(Path.Combine(dir, "runDEMOutput.csv"))(1))
        ' Salinity is listed for all four node tables, although only the demand event fills it.
        Assert.Equal({"Object,OutputName,VariableType,Name", "Links,Velocity,Single,LinksOutput", _
                      "Nodes,Salinity,Single,DEMOutput", "Nodes,Salinity,Single,RESOutput", _
                      "Nodes,Salinity,Single,RES_STOROutput", "Nodes,Salinity,Single,NON_STOROutput"}, _
                     File.ReadAllLines(Path.Combine(dir, "runOutputTablesInfo.csv")))

        ' In-memory output takes the variable into its table and writes no file.
        dir = TempDir()
        mi = Build(Path.Combine(dir, "run.xy"))
        userOutput = New ModelOutputSupport(mi, True)
        userOutput.AddUserDefinedOutputVariable(mi, "Velocity", True, False, "Single")
        userOutput.AddLinksOutput(mi)
        userOutput.FinilizeOutput()
        Assert.Equal("22", userOutput.m_MODSIMOutputDS.LinksOutput.Rows(1)("Velocity"))
        ' In-memory output writes no file, even after FinilizeOutput.
        Assert.Empty(Directory.GetFiles(dir))
    End Sub

    Private Sub FillVelocity(ByVal myLink As Link, ByRef row As DataRow) Handles userOutput.AddCurrentUserLinkOutput
        ' Runs once for each link row, after the built-in columns are filled.
        row("Velocity") = myLink.number * 2 - 2
    End Sub

    Private Sub FillSalinity(ByVal m_Node As Node, ByRef row As DataRow) Handles userOutput.AddCurrentUserDemandOutput
        ' Runs only for demand rows, so Dem, node 3, gives Salinity 3.
        row("Salinity") = m_Node.number
    End Sub
End Class
