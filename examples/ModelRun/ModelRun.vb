Imports Melvorix.Modsim.ModsimModel

''' <summary>
''' Does the model's part of a run, and no more: builds an inflow, a reservoir and a demand on the
''' stand-in model library, converts their series to the model's units and steps, fills each
''' step's results from them, and records the results in CSV files beside the model file given.
''' </summary>
Module ModelRun
    Const steps As Integer = 3

    Function Main(ByVal args() As String) As Integer
        ' Without a model file there is no place to write the CSV files, so the run ends with exit
        ' code 1.
        If args.Length = 0 Then
            Console.WriteLine("Usage: mono ModelRun.exe <model file>   (the output CSV files are written beside it)")
            Return 1
        End If
        Dim mi As New Model(ModsimRunTimeStep.timeStep_month, New DateTime(2000, 1, 1), steps)
        Dim inflow As New Node("Inflow", 1, NodeTypes.NonStorage, steps)
        Dim res As New Node("Reservoir", 2, NodeTypes.reservoir, steps)
        Dim dem As New Node("Demand", 3, NodeTypes.demand, steps)
        Dim inToRes As New Link("InflowToReservoir", 1, inflow, res, steps)
        Dim resToDem As New Link("ReservoirToDemand", 2, res, dem, steps)
        mi.fname = args(0)
        mi.firstNode = inflow
        inflow.next = res
        res.next = dem
        mi.firstLink = inToRes
        inToRes.next = resToDem
        ' Each list and its length are set together, and the lengths match the arrays.
        mi.mInfo.outputNodeList = {inflow, res, dem}
        mi.mInfo.outputNodeListLen = 3
        mi.mInfo.outputLinkList = {inToRes, resToDem}
        mi.mInfo.outputLinkListLen = 2

        ' Input in other units than the model's acre-ft a month: 871200 ft³ a day is 20 acre-ft a
        ' day, the initial storage is 1 thousand acre-ft.
        inflow.m.adaInflowsM.units = ManageUnits.English_Rates(2) & "/day"
        ' One row dated at the start holds for every step after conversion. At 20 acre-ft a day,
        ' that is 620 acre-ft in January, 580 in February and 620 in March.
        inflow.m.adaInflowsM.GetDataTable.Rows.Add(#1/1/2000#, 871200.0)
        dem.m.adaDemandsM.units = "acre-ft/day"
        dem.m.adaDemandsM.GetDataTable.Rows.Add(#1/1/2000#, 25.0)
        ' One unit of English_Rates(1), which the conversion turns into 1000 acre-ft.
        res.m.starting_volume = 1
        res.m.reservoir_units = ManageUnits.English_Rates(1)
        res.m.adaTargetsM.units = "acre-ft"
        ' Targets hold each step's end, so the March target fills from February on. The steps
        ' before it take the initial volume.
        res.m.adaTargetsM.GetDataTable.Rows.Add(#3/1/2000#, 800.0)
        AddHandler mi.OnMessage, AddressOf Console.WriteLine
        AddHandler Model.OnErrorGlobal, AddressOf Console.WriteLine
        ' This converts every series in place to acre-ft a month. It must run before any row is
        ' read. If it fails, the run returns 1.
        If Not ManageUnits.Unit_Conversion_Controller(mi) Then Return 1

        Dim output As New ModelOutputSupport(mi, False)
        ' 1 × 1000 gives 1000 acre-ft.
        Dim storage As Long = CLng(res.m.starting_volume * ManageUnits.VolUnit2DefUnit(res.m.reservoir_units, mi))
        ' A node's inflow array starts empty, so here it gets one row per step and one series
        ' column.
        inflow.mnInfo.inflow = New Long(steps - 1, 0) {}
        For t As Integer = 0 To steps - 1
            Dim inflowVolume As Long = CLng(inflow.m.adaInflowsM.GetDataTable.Rows(t)(1))
            Dim demand As Long = CLng(dem.m.adaDemandsM.GetDataTable.Rows(t)(1))
            ' Release is demand, capped by the water on hand. January: 1000 + 620 gives 1620,
            ' against a demand of 775, so 775 is released and 845 remains. February releases 725
            ' and leaves 700. March releases 775 and leaves 545.
            Dim release As Long = Math.Min(demand, storage + inflowVolume)
            mi.mInfo.CurrentModelTimeStepIndex = t
            inflow.mnInfo.inflow(t, 0) = inflowVolume
            inToRes.mrlInfo.link_flow(t) = inflowVolume
            resToDem.mrlInfo.link_flow(t) = release
            res.mnInfo.upstrm_release(t) = inflowVolume
            res.mnInfo.downstrm_release(t) = release
            res.mnInfo.start_storage(t) = storage
            ' Storage moves between the step's start and end values, and carries into the next
            ' step.
            storage += inflowVolume - release
            res.mnInfo.end_storage(t) = storage
            res.mnInfo.trg_storage(t) = CLng(res.m.adaTargetsM.GetDataTable.Rows(t)(1))
            dem.mnInfo.demand(t) = demand
            dem.mnInfo.upstrm_release(t) = release
            ' Release reaches demand in all three steps, so shortage stays 0.
            dem.mnInfo.demand_shortage(t) = demand - release
            dem.mnInfo.ishtm(t) = demand - release
            ' These are called once per step, after all of step t's arrays are filled.
            output.AddLinksOutput(mi)
            output.AddNodesOutput(mi)
        Next
        ' Index 1 is February, so this prints 725.
        Console.WriteLine("Flow of ReservoirToDemand in February: " & _
                          output.LinkOutputQuery(ModelOutputSupport.LinkOutputType.Flow, "ReservoirToDemand", 1) & " acre-ft")
        output.FinilizeOutput()

        Dim fullName As String = Path.GetFullPath(args(0))
        ' The pattern matches every CSV file whose name starts with the model file's base name.
        ' One is subtracted from each line count for the header line.
        For Each file In Directory.GetFiles(Path.GetDirectoryName(fullName), Path.GetFileNameWithoutExtension(fullName) & "*.csv")
            Console.WriteLine("Wrote " & file & " (" & IO.File.ReadAllLines(file).Length - 1 & " rows)")
        Next
        Return 0
    End Function
End Module
