' Collects per-time-step simulation results of a network model into the tables of a MODSIMOutputDS
' and reads them back. The constructor trims table columns according to OutputControlInfo flags
' and then either prepares in-memory tables or sets up file writers. AddLinksOutput and
' AddNodesOutput read the model's current time step index, so each call appends one row per listed
' link or node for that step; nodes are routed by type to the demand, non-storage or reservoir
' builders. Each builder raises an event with the row before adding it, letting subscribers fill
' columns registered through AddUserDefinedOutputVariable. LinkOutputQuery looks rows up by link
' and step, and FinilizeOutput closes any open writers.
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports Melvorix.Modsim.ModsimModel

Partial Public Class ModelOutputSupport
#Region " Properties "
	''' <summary>
	''' Holds every output and info table that the methods below fill, clear and query by table
	''' name.
	''' </summary>
	Public m_MODSIMOutputDS As MODSIMOutputDS
	''' <summary>
	''' One writer per output table plus the tables-info file. When output stays in memory they
	''' remain Nothing, and FinilizeOutput and AddUserDefinedOutputVariable treat a Nothing links
	''' writer as meaning no file output.
	''' </summary>
	Private m_LinksOutputCSV As StreamWriter
	Private m_DEMOutputCSV As StreamWriter
	Private m_RESOutputCSV As StreamWriter
	Private m_RES_STOROutputCSV As StreamWriter
	Private m_NON_STOROutputCSV As StreamWriter
	Private m_OutputTablesInfoCSV As StreamWriter
	''' <summary>
	''' Created on first use and filled with {name, type} string pairs. The link list and node list
	''' are kept separately.
	''' </summary>
	Private userDefinedOutVarsLinks As Collection
	Private userDefinedOutVarsNodes As Collection
#End Region

	''' <summary>
	''' Member names double as LinksOutput column names, because LinkOutputQuery selects the column
	''' with OutputType.ToString; for example, Flow reads column "Flow".
	''' </summary>
	Public Enum LinkOutputType As Integer
		Flow = 0
		Loss = 1
		NaturalFlow = 2
		StorLeft = 3
		Accrual = 4
		GroupStorLeft = 5
		GroupAccrual = 6
	End Enum

	Public Enum OutputTableType As Integer
		Links = 0
		ReservoirFlows = 1
		ReservoirStorage = 2
		Demands = 3
		NonStorage = 4
	End Enum

    Public Sub New(ByVal mi As ModsimModel.Model, ByVal inMemoryOnly As Boolean)
        'So decimal udes comma instead of point when converting to testin ex. ToString("##.##")
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US")

        m_MODSIMOutputDS = New MODSIMOutputDS

		' Columns are dropped before any row is built, and the Add methods test the same
		' OutputControlInfo flags before writing a column, so a dropped column is not written
		' later.
		CleanColumnsForOutput(mi)

		'------------------------------------------------------------------
		' Crtical line to make my changes th work- should have std tables
		'------------------------------------------------------------------
		If inMemoryOnly Then
			m_MODSIMOutputDS = New MODSIMOutputDS
			' Fills the model description tables in memory only, with no file writers opened.
			UpdateModelInfo(mi)
		Else
			' Opens the CSV writers that FinilizeOutput later closes.
			InitializeForOutput(mi)
		End If

	End Sub

#Region " Output to in Memory tables "

	Private Sub CleanColumnsForOutput(ByVal mi As ModsimModel.Model)
		Dim myTable As DataTable
        'CleanColumnsForOutput():
        'Removes columns from output tables for which corresponding boolean flag is set to false.
        'Note - all columns are added to the tables when they are created by initialization.

        myTable = m_MODSIMOutputDS.Tables("DEMOutput")
        If Not OutputControlInfo.demand Then myTable.Columns.Remove("Demand")
        If Not OutputControlInfo.surf_in Then myTable.Columns.Remove("Surf_In")
		If Not OutputControlInfo.gw_in Then myTable.Columns.Remove("Gw_In")
		If Not OutputControlInfo.dem_sht Then myTable.Columns.Remove("Shortage")
		If Not OutputControlInfo.hydroState Then myTable.Columns.Remove("Hydro_State")

		myTable = m_MODSIMOutputDS.Tables("RES_STOROutput")
		If Not OutputControlInfo.stor_beg Then myTable.Columns.Remove("Stor_Beg")
		If Not OutputControlInfo.stor_end Then myTable.Columns.Remove("Stor_End")
        'next line was "Stor_Tar" which did not correspond to the trg_storage in dimenstions.h, also did not correspond to all the other places.
        If Not OutputControlInfo.stor_trg Then myTable.Columns.Remove("Stor_Trg")
        If Not OutputControlInfo.elev_end Then myTable.Columns.Remove("Elev_End")

        myTable = m_MODSIMOutputDS.Tables("RESOutput")
		If Not OutputControlInfo.pump_in Then myTable.Columns.Remove("Pump_In")
		If Not OutputControlInfo.gwater Then myTable.Columns.Remove("Gw_In")
		If Not OutputControlInfo.dws_rel Then myTable.Columns.Remove("Dws_Rel")
		If Not OutputControlInfo.pump_out Then myTable.Columns.Remove("Pump_Out")
		If Not OutputControlInfo.spills Then myTable.Columns.Remove("Spills")
		If Not OutputControlInfo.ups_rel Then myTable.Columns.Remove("Ups_Rel")
		If Not OutputControlInfo.hydra_Cap Then myTable.Columns.Remove("Hydra_Cap")
		If Not OutputControlInfo.seepage Then myTable.Columns.Remove("Seepage")
		If Not OutputControlInfo.head_avg Then myTable.Columns.Remove("Head_Avg")
		If Not OutputControlInfo.evp_loss Then myTable.Columns.Remove("Evap_Loss")
		If Not OutputControlInfo.powr_avg Then myTable.Columns.Remove("Powr_Avg")
        If Not OutputControlInfo.powr_pk Then myTable.Columns.Remove("Energy")
		If Not OutputControlInfo.pwr_2nd Then myTable.Columns.Remove("Pwr_2nd")
		If Not OutputControlInfo.hydroState Then myTable.Columns.Remove("Hydro_State")

		myTable = m_MODSIMOutputDS.Tables("LinksOutput")
		If Not OutputControlInfo.flo_flow Then myTable.Columns.Remove("Flow")
		If Not OutputControlInfo.loss Then myTable.Columns.Remove("Loss")
		If Not OutputControlInfo.natflow Then myTable.Columns.Remove("NaturalFlow")
		If Not OutputControlInfo.l_Max Then myTable.Columns.Remove("LMax")
		If Not OutputControlInfo.l_Min Then myTable.Columns.Remove("LMin")
        If Not OutputControlInfo.hydroState Then myTable.Columns.Remove("Hydro_State")

        ' When accrual output is off, all five accrual and group columns go together. When it is
        ' on, only StorLeft and Accrual depend on their own flags, and the group columns are kept.
        If Not OutputControlInfo.acc_output Then
            myTable.Columns.Remove("StorLeft")
            myTable.Columns.Remove("Accrual")
            myTable.Columns.Remove("GroupLink")
			myTable.Columns.Remove("GroupStorLeft")
			myTable.Columns.Remove("GroupAccrual")
		Else
			If Not OutputControlInfo.stgl Then myTable.Columns.Remove("StorLeft")
            If Not OutputControlInfo.acrl Then myTable.Columns.Remove("Accrual")
        End If

        myTable = m_MODSIMOutputDS.Tables("NON_STOROutput")

		' Trimmed only when non-storage output is enabled. Otherwise AddNodesOutput never adds
		' rows to this table.
		If OutputControlInfo.nonStorage_output Then
			If Not OutputControlInfo.Inflow Then myTable.Columns.Remove("Inflow")
			If Not OutputControlInfo.Flow_Thru Then myTable.Columns.Remove("Flow_Thru")
			If Not OutputControlInfo.Rout_Ret Then myTable.Columns.Remove("Rout_Ret")
		End If

	End Sub

    ''' <summary>
    ''' Appends one LinksOutput row for each link in the model's output link list at the current
    ''' time step. Stored values are divided by factor; for example, a flow of 12345 with accuracy
    ''' &gt; 0 is written as 123.45.
    ''' </summary>
    Public Sub AddLinksOutput(ByVal mi As ModsimModel.Model)
        Dim myTable As DataTable = m_MODSIMOutputDS.Tables("LinksOutput")
        Dim myRow As DataRow
        Dim i As Integer
        Dim iMonth As Integer
        Dim myLink As ModsimModel.Link
        Dim accuralLink As ModsimModel.Link
        Dim tsIndex As Integer
        Dim factor As Integer
        Dim cLinkL As ModsimModel.LinkList
        Dim ActualMax As Single

        'myInfo.outputLinkList(j) is the link object
        'myInfo.outputLinkListLen  is the number of links added to the input file, the length of the output link list.
        'outputLinkList is simply a list of the links object with links that need output
        tsIndex = mi.mInfo.CurrentModelTimeStepIndex
        ' The TSIndex column uses the model step index, while the per-link result arrays are
        ' indexed by the month index derived from it.
        iMonth = mi.TimeStepManager.GetMonthIndex(tsIndex, ModsimModel.TypeIndexes.monthIndex)
        factor = 1
        ' A positive accuracy means values are held scaled by 100, so they are divided back before
        ' output.
        If mi.accuracy > 0 Then factor = 100

        For i = 0 To mi.mInfo.outputLinkListLen - 1
            myLink = mi.mInfo.outputLinkList(i)
            myRow = myTable.NewRow
            myRow.Item("TSIndex") = tsIndex
            myRow.Item("LNumber") = myLink.number
            If OutputControlInfo.flo_flow Then myRow.Item("Flow") = myLink.mrlInfo.link_flow(iMonth) / factor
            If OutputControlInfo.loss Then myRow.Item("Loss") = myLink.mrlInfo.link_closs(iMonth) / factor
            If OutputControlInfo.natflow Then myRow.Item("NaturalFlow") = myLink.mrlInfo.natFlow(iMonth) / factor

            ActualMax = myLink.mlInfo.hi
            ' For a loss coefficient strictly between 0 and 1, the reported maximum adds this
            ' step's channel loss. For example, hi = 500 and loss = 20 give LMax 520 before
            ' scaling.
            If myLink.m.loss_coef > 0 And myLink.m.loss_coef < 1 Then ActualMax = ActualMax + myLink.mrlInfo.link_closs(iMonth)

            If OutputControlInfo.l_Max Then myRow.Item("LMax") = ActualMax / factor
            If OutputControlInfo.l_Min Then myRow.Item("LMin") = myLink.mlInfo.lo / factor

            If OutputControlInfo.acc_output Then
                If mi.IsAccrualLink(myLink) Then
                    If OutputControlInfo.stgl Then myRow.Item("StorLeft") = myLink.mrlInfo.link_store(iMonth) / factor
                    If OutputControlInfo.acrl Then myRow.Item("Accrual") = myLink.mrlInfo.link_accrual(iMonth) / factor
                Else
                    If OutputControlInfo.stgl Then myRow.Item("StorLeft") = myLink.mrlInfo.link_store(iMonth) / factor
                    If OutputControlInfo.acrl Then myRow.Item("Accrual") = myLink.mrlInfo.link_accrual(iMonth) / factor
                End If

                'If the input file has follow group command for the link, output for group link name and group storageleft and group accrual
                If OutputControlInfo.stgl And myLink.m.groupNumber > 0 And Not IsNothing(myLink.m.accuralLink) Then
                    cLinkL = myLink.m.accuralLink.mlInfo.cLinkL
                    Do Until cLinkL Is Nothing
                        With cLinkL
                            accuralLink = .link
                        End With
                        If accuralLink.mrlInfo.groupID = myLink.m.groupNumber Then
                            myRow.Item("GroupLink") = accuralLink.name
                            myRow.Item("GroupStorLeft") = accuralLink.mrlInfo.link_store(iMonth) / factor
                            myRow.Item("GroupAccrual") = accuralLink.mrlInfo.link_accrual(iMonth) / factor
                        End If
                        cLinkL = cLinkL.next
                    Loop
                End If
            End If

            If OutputControlInfo.hydroState Then myRow.Item("Hydro_State") = myLink.mrlInfo.hydStateIndex

            ' Handlers receive the row before it is added, so they can set user-defined columns on
            ' it.
            RaiseEvent AddCurrentUserLinkOutput(myLink, myRow)
            myTable.Rows.Add(myRow)
        Next i
    End Sub

	''' <summary>
	''' Routes each node in the output node list by type. Demand and delivery nodes both go to
	''' DEMOutput, and nodes of any other type add no row. Each kind is also gated by its own output
	''' flag.
	''' </summary>
	Public Sub AddNodesOutput(ByVal mi As ModsimModel.Model)
		Dim i As Integer
		Dim mynode As ModsimModel.Node

		For i = 0 To mi.mInfo.outputNodeListLen - 1
			mynode = mi.mInfo.outputNodeList(i)

			If mynode.NodeType = ModsimModel.NodeTypes.demand Or _
			mynode.NodeType = ModsimModel.NodeTypes.deliveryNode Then
				If OutputControlInfo.dem_output Then AddDemandOutput(mynode, mi)
			End If

			If mynode.NodeType = ModsimModel.NodeTypes.NonStorage Then
				If OutputControlInfo.nonStorage_output Then AddNonStorageOutput(mynode, mi)
			End If

			If mynode.NodeType = ModsimModel.NodeTypes.reservoir Then
				If OutputControlInfo.res_output Then AddReservoirOutput(mynode, mi)
			End If
		Next i
    End Sub

    ''' <summary>
    ''' Splits the met demand into surface and groundwater parts. For example, demand 100 and
    ''' shortage 30 give 70 met. Surface sources totalling 50 give Surf_In 50, and the remaining 20
    ''' is capped by gw_to_node, so gw_to_node 15 gives Gw_In 15.
    ''' </summary>
    Private Sub AddDemandOutput(ByVal mynode As ModsimModel.Node, ByVal mi As ModsimModel.Model)
        Dim factor As Integer = 1
        If mi.accuracy > 0 Then factor = 100

        Dim tsIndex As Integer
        Dim iMonth As Integer
        Dim myRow As DataRow
        Dim surf_used As Long
        Dim gw_used As Long
        Dim tot_dm As Long

        Dim myTable As DataTable = m_MODSIMOutputDS.Tables("DEMOutput")

        tsIndex = mi.mInfo.CurrentModelTimeStepIndex
        iMonth = mi.TimeStepManager.GetMonthIndex(tsIndex, ModsimModel.TypeIndexes.monthIndex)
        '=============DEMAND NODES PLUS RESERVOIR
        myRow = myTable.NewRow
        myRow.Item("TSIndex") = tsIndex
        myRow.Item("NNo") = mynode.number
        If OutputControlInfo.demand Then myRow.Item("Demand") = mynode.mnInfo.demand(tsIndex) / factor

        surf_used = mynode.mnInfo.upstrm_release(iMonth) + mynode.mnInfo.canal_in(iMonth) + mynode.mnInfo.irtnflowthruNF_OUT(iMonth) + mynode.mnInfo.unreg_inflow(iMonth)
        ' Demand and shortage figures here come from different arrays: demand is indexed by step
        ' and demand_shortage by month index. The difference is floored at zero.
        tot_dm = mynode.mnInfo.demand(tsIndex) - mynode.mnInfo.demand_shortage(iMonth)
        tot_dm = Math.Max(0, tot_dm)
        ' Surface use can never exceed the met demand or drop below zero, so groundwater takes
        ' only what remains.
        surf_used = Math.Max(0, Math.Min(surf_used, tot_dm))
        If OutputControlInfo.surf_in Then myRow.Item("Surf_In") = surf_used / factor

        gw_used = tot_dm - surf_used
        gw_used = Math.Max(0, gw_used)
        If OutputControlInfo.gw_in Then myRow.Item("Gw_In") = Math.Min(gw_used, mynode.mnInfo.gw_to_node(iMonth)) / factor

        If OutputControlInfo.dem_sht Then myRow.Item("Shortage") = mynode.mnInfo.ishtm(tsIndex) / factor
        If OutputControlInfo.hydroState Then myRow.Item("Hydro_State") = mynode.mnInfo.hydStateIndex

        RaiseEvent AddCurrentUserDemandOutput(mynode, myRow)
        myTable.Rows.Add(myRow)
    End Sub

    Private Sub AddNonStorageOutput(ByVal mynode As ModsimModel.Node, ByVal mi As ModsimModel.Model)
        ' adds a n Non-Storage output record to the output table for the given Non-Storage node.
        Dim factor As Integer = 1
        If mi.accuracy > 0 Then factor = 100
        Dim myRow As DataRow
        Dim tsIndex As Integer
        Dim iMonth As Integer

        Dim myTable As DataTable = m_MODSIMOutputDS.Tables("NON_STOROutput")

        tsIndex = mi.mInfo.CurrentModelTimeStepIndex
        iMonth = mi.TimeStepManager.GetMonthIndex(tsIndex, ModsimModel.TypeIndexes.monthIndex)
        ' Inflow is a two-dimensional array read at column 0. An empty array means no inflow
        ' series, and Inflow is then written as 0 rather than left empty.
        Dim inflowEnabled As Boolean = mynode.mnInfo.inflow.Length > 0
        myRow = myTable.NewRow
        myRow.Item("TSIndex") = tsIndex
        myRow.Item("NNo") = mynode.number
        If OutputControlInfo.Inflow AndAlso inflowEnabled Then
            myRow.Item("Inflow") = mynode.mnInfo.inflow(tsIndex, 0) / factor
        ElseIf OutputControlInfo.Inflow Then
            myRow.Item("Inflow") = 0
        End If

        If OutputControlInfo.gw_output Then myRow.Item("Gw_In") = mynode.mnInfo.gw_to_node(iMonth) / factor
        If OutputControlInfo.Flow_Thru Then myRow.Item("Flow_Thru") = mynode.mnInfo.irtnflowthruNF / factor
        If OutputControlInfo.Rout_Ret Then myRow.Item("Rout_Ret") = mynode.mnInfo.iroutreturn / factor

        RaiseEvent AddCurrentUserNonStorageOutput(mynode, myRow)
        myTable.Rows.Add(myRow)
    End Sub

    ''' <summary>
    ''' Builds two rows per reservoir: flows and power go to RESOutput, storage and elevation go to
    ''' RES_STOROutput. Both rows carry the same TSIndex and NNo so they can be joined.
    ''' </summary>
    Private Sub AddReservoirOutput(ByVal myNode As ModsimModel.Node, ByVal mi As ModsimModel.Model)
        'RES_STOROutput()
        '  adds a reservoir STOR output record to the output table for the given reservoir
        Dim factor As Integer = 1
        If mi.accuracy > 0 Then factor = 100
        Dim myRow_RES As DataRow
        Dim myRow_RES_STOR As DataRow
        Dim myTable_reservoir As DataTable = m_MODSIMOutputDS.Tables("RESOutput")
        Dim myTable_reservoir_storage As DataTable = m_MODSIMOutputDS.Tables("RES_STOROutput")
        Dim tsIndex As Integer
        Dim iMonth As Integer
        'Variables added for power
        Dim genDurationIndex As Single
        Dim energy As Single
        Dim energy_2nd As Long
        Dim AvgHead As Single

        tsIndex = mi.mInfo.CurrentModelTimeStepIndex
        iMonth = mi.TimeStepManager.GetMonthIndex(tsIndex, ModsimModel.TypeIndexes.monthIndex)

        myRow_RES = myTable_reservoir.NewRow
        myRow_RES_STOR = myTable_reservoir_storage.NewRow

        myRow_RES.Item("TSIndex") = tsIndex
        myRow_RES.Item("NNo") = myNode.number
        myRow_RES_STOR.Item("TSIndex") = tsIndex
        myRow_RES_STOR.Item("NNo") = myNode.number

        If OutputControlInfo.stor_beg Then myRow_RES_STOR.Item("Stor_Beg") = myNode.mnInfo.start_storage(mi.mInfo.CurrentModelTimeStepIndex) / factor
        If OutputControlInfo.stor_end Then myRow_RES_STOR.Item("Stor_End") = myNode.mnInfo.end_storage(mi.mInfo.CurrentModelTimeStepIndex) / factor
        If OutputControlInfo.stor_trg Then myRow_RES_STOR.Item("Stor_Trg") = myNode.mnInfo.trg_storage(iMonth) / factor
        If OutputControlInfo.elev_end Then myRow_RES_STOR.Item("Elev_End") = myNode.mnInfo.endElevation

        If OutputControlInfo.spills Then myRow_RES.Item("Spills") = myNode.mnInfo.res_spill(iMonth) / factor

        If OutputControlInfo.evp_loss Then myRow_RES.Item("Evap_Loss") = myNode.mnInfo.reservoir_evaporation(iMonth) / factor

        If OutputControlInfo.seepage Then myRow_RES.Item("Seepage") = myNode.mnInfo.iseepr(iMonth) / factor
        If OutputControlInfo.ups_rel Then myRow_RES.Item("Ups_Rel") = myNode.mnInfo.upstrm_release(iMonth) / factor
        If OutputControlInfo.pump_in Then myRow_RES.Item("Pump_In") = myNode.mnInfo.canal_in(iMonth) / factor

        If OutputControlInfo.gwater Then myRow_RES.Item("Gw_In") = myNode.mnInfo.gw_to_node(iMonth) / factor
        If OutputControlInfo.dws_rel Then myRow_RES.Item("Dws_Rel") = myNode.mnInfo.downstrm_release(iMonth) / factor
        If OutputControlInfo.pump_out Then myRow_RES.Item("Pump_Out") = myNode.mnInfo.canal_out(iMonth) / factor
        If OutputControlInfo.hydra_Cap Then myRow_RES.Item("Hydra_Cap") = myNode.mnInfo.hydCap / factor

        If OutputControlInfo.hydroState Then myRow_RES.Item("Hydro_State") = myNode.mnInfo.hydStateIndex
        AvgHead = myNode.mnInfo.avg_head(iMonth)
        ' A negative average head is reported as 0.
        If AvgHead < 0 Then AvgHead = 0
        If OutputControlInfo.head_avg Then myRow_RES.Item("Head_Avg") = AvgHead
        If OutputControlInfo.powr_avg Then myRow_RES.Item("Powr_Avg") = myNode.mnInfo.avg_hydropower(iMonth)
        genDurationIndex = 0.0
        ' Generating hours come from column 0 of a two-dimensional series. With no series,
        ' genDurationIndex stays 0 and Energy becomes 0.
        If myNode.mnInfo.generatinghours.Length > 0 Then
            genDurationIndex = myNode.mnInfo.generatinghours(tsIndex, 0)
        End If

        ' Energy is average power times generating hours divided by 1000. For example, power 2000
        ' over 10 hours gives 20.
        energy = CSng(myNode.mnInfo.avg_hydropower(iMonth) * genDurationIndex / 1000)
        If OutputControlInfo.powr_pk Then myRow_RES.Item("Energy") = energy

        Dim timestepLength As Double

        ' Peak-generating reservoirs report no secondary energy. Other reservoirs count the hours
        ' of the step left after the generating hours.
        If myNode.m.peakGeneration Then
            energy_2nd = 0
        Else
            Dim d1 As DateTime = mi.TimeStepManager.Index2Date(tsIndex, ModsimModel.TypeIndexes.monthIndex)
            Dim d2 As DateTime = mi.TimeStepManager.Index2EndDate(tsIndex, ModsimModel.TypeIndexes.monthIndex)

            ' Step length in hours comes from the step's start and end dates. For example, a
            ' 720-hour step with 10 generating hours leaves 710 hours, so power 2000 gives 1420.
            ' CLng rounds that result to a whole number.
            timestepLength = d2.Subtract(d1).TotalHours
            genDurationIndex = CSng(timestepLength - genDurationIndex)
            ' If generating hours exceed the step length, the remaining hours are floored at zero
            ' so secondary energy is never negative.
            If genDurationIndex < 0 Then
                genDurationIndex = 0.0
            End If
            energy_2nd = CLng(myNode.mnInfo.avg_hydropower(iMonth) * genDurationIndex / 1000)
        End If

        If OutputControlInfo.pwr_2nd Then myRow_RES.Item("Pwr_2nd") = energy_2nd

        RaiseEvent AddCurrentUserReservoirOutput(myNode, myRow_RES)
        ' Each row is added after its own event, so handlers may fill both the flow row and the
        ' storage row.
        myTable_reservoir.Rows.Add(myRow_RES)

        RaiseEvent AddCurrentUserReservoir_STOROutput(myNode, myRow_RES_STOR)
        myTable_reservoir_storage.Rows.Add(myRow_RES_STOR)
    End Sub

#End Region

#Region " Output to CSV Files "
	''' <summary>
	''' Resolves mName against the current directory and returns its folder joined to the file name
	''' without the extension. For example, "runs\model.xy" becomes "&lt;full path&gt;\runs\model".
	''' </summary>
	Public Shared Function BaseNameString(ByVal mName As String) As String
		'Get mName file basename:
		Dim fPath As String = System.IO.Path.GetFullPath(mName)
		Dim dir As String = System.IO.Path.GetDirectoryName(fPath)
		Dim b As String = System.IO.Path.GetFileNameWithoutExtension(mName)
		Return dir & "\" & b
	End Function
#End Region

#Region " Output from Tables "
	Private Sub CalculateMidDates()
		'CalculateMidDates()
		'	This procedure calculates the midDate fro each timestep and put into table
		Dim tSteps As System.Data.DataTable = m_MODSIMOutputDS.Tables("TimeSteps")
		Dim tStep As System.Data.DataRow
		' The row items are Objects, so Subtract and AddSeconds are late-bound calls on the stored
		' DateTime values.
		For Each tStep In tSteps.Select()
			Dim timeDifference As TimeSpan = CType(tStep("EndDate").Subtract(tStep("TSDate")), TimeSpan)
			' The midpoint is the start plus half the step's length, and Duration is stored in
			' seconds. For example, a 24-hour step starting at midnight gives midday and 86400.
			Dim MidDate As DateTime = CType(tStep("TSDate").AddSeconds(timeDifference.TotalSeconds / 2.0), DateTime)
			tStep("MidDate") = MidDate
			tStep("Duration") = timeDifference.TotalSeconds
		Next
	End Sub

	''' <summary>
	''' Closes the writers opened by InitializeForOutput; in-memory output has none to close.
	''' </summary>
	Public Sub FinilizeOutput()
		' The links writer serves as the marker for file output; the other five writers are closed
		' on the assumption that they were opened with it.
		If m_LinksOutputCSV Is Nothing Then Return
		m_LinksOutputCSV.Close()
		m_DEMOutputCSV.Close()
		m_RESOutputCSV.Close()
		m_RES_STOROutputCSV.Close()
		m_NON_STOROutputCSV.Close()
		m_OutputTablesInfoCSV.Close()
	End Sub

	''' <summary>
	''' Resolves the name through LinksInfo, then reads the value column named after OutputType. The
	''' Double stored is converted by CLng, so 123.45 comes back as 123.
	''' </summary>
	Public Function LinkOutputQuery(ByVal OutputType As LinkOutputType, ByVal linkName As String, ByVal timeStepIndex As Integer) As Long
		Dim foundRows As DataRow()
		Dim myTable As DataTable
		Dim LinkNumber As Integer

		LinkNumber = GetLinkNo(linkName)

		myTable = m_MODSIMOutputDS.Tables("LinksOutput")

        foundRows = myTable.Select("LNumber = " & CStr(LinkNumber) & " AND TSIndex = " & CStr(timeStepIndex))

        ' Returns -1 when no row, or more than one row, matches the link and step.
        If foundRows.Length <> 1 Then
			Return -1
		Else
			' The named column must still exist after CleanColumnsForOutput and must hold a value,
			' or the lookup or the CLng conversion raises an error.
			Return CLng(foundRows(0)(OutputType.ToString))
		End If
	End Function

	Public Function LinkOutputQuery(ByVal OutputType As LinkOutputType, ByVal linkNo As Integer, ByVal timeStepIndex As Integer) As Long
		Dim foundRows As DataRow()
		Dim myTable As DataTable

		myTable = m_MODSIMOutputDS.Tables("LinksOutput")

        'LNumber is number
        foundRows = myTable.Select("LNumber = " & CStr(linkNo) & " AND TSIndex = " & CStr(timeStepIndex))
		If foundRows.Length <> 1 Then
			Return -1
		Else
			Return CLng(foundRows(0)(OutputType.ToString))
		End If
	End Function

	Private Function GetLinkNo(ByVal linkName As String) As Integer
		Dim foundRows As DataRow()
		Dim myTable As DataTable

		' Find the Row with the linkname
		myTable = m_MODSIMOutputDS.Tables("LinksInfo")
		' Single quotes are doubled so the name stays inside the filter literal; for example, a'b
		' becomes 'a''b'.
		foundRows = myTable.Select("LName = '" & Replace(linkName, "'", "''") & "'")
		If foundRows.Length = 1 Then
			Return CInt(foundRows(0)("LNumber"))
		Else
			System.Windows.Forms.MessageBox.Show("Link named" & linkName & " not found in the output")
			' Nothing converts to 0 for an Integer return, so an unknown name yields link number 0
			' after the message box.
			Return Nothing
		End If      'foundRows.Length = 1
	End Function

    'This will clear all the output tables before running GA.
    Public Sub ClearOutputTables()
        ' Only the five per-step result tables are emptied. TimeSteps, LinksInfo and
        ' OutputTablesInfo keep their rows.
        m_MODSIMOutputDS.Tables("LinksOutput").Clear()
        m_MODSIMOutputDS.Tables("RESOutput").Clear()
        m_MODSIMOutputDS.Tables("RES_STOROutput").Clear()

        m_MODSIMOutputDS.Tables("DEMOutput").Clear()
        m_MODSIMOutputDS.Tables("NON_STOROutput").Clear()
    End Sub
#End Region

#Region " User defined Output Variable Handling "
	Public Sub AddUserDefinedOutputVariable(ByVal mi As ModsimModel.Model, ByVal VarName As String, ByVal linkOutputVar As Boolean, ByVal nodeOutputVar As Boolean, ByVal varType As String)
		'This function adds a user defined variable to the output tables,
		'the links to output and the nodes to output.
		'The created tables are then created with the updated definitions
		Dim myTable As DataTable
        ' The same array instance is stored in both collections when the variable applies to links
        ' and nodes. No key is given, so repeated names are accepted.
        Dim userDefinedVarsRow() As String = {VarName, varType}
		myTable = m_MODSIMOutputDS.Tables("OutputTablesInfo")

		If linkOutputVar Then
			If userDefinedOutVarsLinks Is Nothing Then
				userDefinedOutVarsLinks = New Collection
			End If
			userDefinedOutVarsLinks.Add(userDefinedVarsRow, Nothing, Nothing, Nothing)
		End If

		If nodeOutputVar Then
			If userDefinedOutVarsNodes Is Nothing Then
				userDefinedOutVarsNodes = New Collection
			End If
			userDefinedOutVarsNodes.Add(userDefinedVarsRow, Nothing, Nothing, Nothing)
		End If

		' The column is added to the in-memory tables before any writer is rebuilt, so the new
		' files include it.
		AddUserOutVarToTables(VarName, linkOutputVar, nodeOutputVar)

		' Writers are closed before reinitializing so the new output files are created with the
		' added columns. Keep this order. In-memory output has no files to rewrite.
		If Not m_LinksOutputCSV Is Nothing Then
			FinilizeOutput()
			InitializeForOutput(mi)
		End If
	End Sub
#End Region

#Region "User Added Output Variable Handlers"
	''' <summary>
	''' Each event is raised with a new row that is not yet in its table. A handler sets its
	''' user-defined columns on that row, and the row is added right after the event returns.
	''' </summary>
	Public Event AddCurrentUserLinkOutput(ByVal myLink As ModsimModel.Link, ByRef row As DataRow)
	Public Event AddCurrentUserNonStorageOutput(ByVal m_Node As ModsimModel.Node, ByRef row As DataRow)
	Public Event AddCurrentUserDemandOutput(ByVal m_Node As ModsimModel.Node, ByRef row As DataRow)
	Public Event AddCurrentUserReservoirOutput(ByVal m_Node As ModsimModel.Node, ByRef row As DataRow)
	Public Event AddCurrentUserReservoir_STOROutput(ByVal m_Node As ModsimModel.Node, ByRef row As DataRow)
#End Region
End Class
