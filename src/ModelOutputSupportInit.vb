Option Explicit On
Imports System.IO

Partial Public Class ModelOutputSupport
	''' <summary>
	''' The node output tables, each of which takes a user-defined node variable.
	''' </summary>
	Private Shared ReadOnly NodeOutputTables As String() = {"DEMOutput", "RESOutput", "RES_STOROutput", "NON_STOROutput"}

#Region " Output to in Memory tables "
	''' <summary>
	''' Fills LinksInfo and NodesInfo from the model's chains and TimeSteps from its steps. The
	''' three tables are emptied first, so this may run again for the same model.
	''' </summary>
	Private Sub UpdateModelInfo(ByVal mi As ModsimModel.Model)
		Dim myLink As ModsimModel.Link = mi.firstLink
		Dim myNode As ModsimModel.Node = mi.firstNode
		Dim i As Integer

		m_MODSIMOutputDS.LinksInfo.Clear()
		m_MODSIMOutputDS.NodesInfo.Clear()
		m_MODSIMOutputDS.TimeSteps.Clear()
		Do Until myLink Is Nothing
			m_MODSIMOutputDS.LinksInfo.AddLinksInfoRow(myLink.name, myLink.number, myLink.fromNode.number, myLink.toNode.number)
			myLink = myLink.next
		Loop
		Do Until myNode Is Nothing
			m_MODSIMOutputDS.NodesInfo.AddNodesInfoRow(myNode.number, myNode.name, myNode.NodeType.ToString)
			myNode = myNode.next
		Loop
		' MidDate and Duration are filled by CalculateMidDates.
		For i = 0 To mi.TimeStepManager.timeStepsList.Rows.Count - 1
			m_MODSIMOutputDS.TimeSteps.AddTimeStepsRow(i, mi.TimeStepManager.Index2Date(i, ModsimModel.TypeIndexes.monthIndex), _
				mi.TimeStepManager.Index2EndDate(i, ModsimModel.TypeIndexes.monthIndex), Nothing, 0)
		Next
		CalculateMidDates()
	End Sub
#End Region

#Region " Output to CSV Files "
	''' <summary>
	''' Opens the six CSV files beside the model file, each headed by its table's column names.
	''' From then on each row added to one of those tables is written to its file as one line. Run
	''' again, it rewrites the files with the tables' current columns.
	''' </summary>
	Private Sub InitializeForOutput(ByVal mi As ModsimModel.Model)
		Dim baseName As String = BaseNameString(mi.fname)
		Dim myTable As DataTable
		Dim userVar As String()
		Dim tableName As String

		UpdateModelInfo(mi)
		m_LinksOutputCSV = OpenOutputCSV(baseName, "LinksOutput")
		m_DEMOutputCSV = OpenOutputCSV(baseName, "DEMOutput")
		m_RESOutputCSV = OpenOutputCSV(baseName, "RESOutput")
		m_RES_STOROutputCSV = OpenOutputCSV(baseName, "RES_STOROutput")
		m_NON_STOROutputCSV = OpenOutputCSV(baseName, "NON_STOROutput")
		m_OutputTablesInfoCSV = OpenOutputCSV(baseName, "OutputTablesInfo")
		For Each myTable In m_MODSIMOutputDS.Tables
			RemoveHandler myTable.RowChanged, AddressOf WriteOutputCSVRow
			AddHandler myTable.RowChanged, AddressOf WriteOutputCSVRow
		Next

		' One row for each table that holds a user-defined variable.
		m_MODSIMOutputDS.OutputTablesInfo.Clear()
		If Not userDefinedOutVarsLinks Is Nothing Then
			For Each userVar In userDefinedOutVarsLinks
				m_MODSIMOutputDS.OutputTablesInfo.AddOutputTablesInfoRow("Links", userVar(0), userVar(1), "LinksOutput")
			Next
		End If
		If Not userDefinedOutVarsNodes Is Nothing Then
			For Each userVar In userDefinedOutVarsNodes
				For Each tableName In NodeOutputTables
					m_MODSIMOutputDS.OutputTablesInfo.AddOutputTablesInfoRow("Nodes", userVar(0), userVar(1), tableName)
				Next
			Next
		End If
	End Sub

	Private Function OpenOutputCSV(ByVal baseName As String, ByVal tableName As String) As StreamWriter
		Dim writer As New StreamWriter(baseName & tableName & ".csv", False)
		writer.WriteLine(String.Join(",", m_MODSIMOutputDS.Tables(tableName).Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
		Return writer
	End Function

	''' <summary>
	''' Writes an added row to its table's file, its values in column order. Tables without a file
	''' are skipped.
	''' </summary>
	Private Sub WriteOutputCSVRow(ByVal sender As Object, ByVal e As DataRowChangeEventArgs)
		Dim writer As StreamWriter = Nothing
		If e.Action <> DataRowAction.Add Then Return
		Select Case e.Row.Table.TableName
			Case "LinksOutput" : writer = m_LinksOutputCSV
			Case "DEMOutput" : writer = m_DEMOutputCSV
			Case "RESOutput" : writer = m_RESOutputCSV
			Case "RES_STOROutput" : writer = m_RES_STOROutputCSV
			Case "NON_STOROutput" : writer = m_NON_STOROutputCSV
			Case "OutputTablesInfo" : writer = m_OutputTablesInfoCSV
		End Select
		If Not writer Is Nothing Then writer.WriteLine(String.Join(",", e.Row.ItemArray))
	End Sub
#End Region

#Region " User defined Output Variable Handling "
	''' <summary>
	''' Adds a column named VarName to LinksOutput for a link variable and to the four node output
	''' tables for a node variable, for the AddCurrentUser...Output handlers to fill.
	''' </summary>
	Private Sub AddUserOutVarToTables(ByVal VarName As String, ByVal link As Boolean, ByVal node As Boolean)
		Dim tableName As String
		If link Then m_MODSIMOutputDS.Tables("LinksOutput").Columns.Add(VarName)
		If node Then
			For Each tableName In NodeOutputTables
				m_MODSIMOutputDS.Tables(tableName).Columns.Add(VarName)
			Next
		End If
	End Sub
#End Region
End Class
