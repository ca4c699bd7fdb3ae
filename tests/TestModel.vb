Imports System.Windows.Forms

' The library's output settings and the thread's culture are shared, so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Builds the small model the tests run on, and closes the message boxes the library shows.
''' </summary>
Friend Module TestModel
    Public Const Steps As Integer = 3

    ''' <summary>
    ''' An inflow node feeding a reservoir that releases to a demand, over three monthly steps
    ''' from 1 Jan 2000, every node and link in the output lists.
    ''' </summary>
    Public Function Build(Optional ByVal fname As String = "") As Model
        Dim mi As New Model(ModsimRunTimeStep.timeStep_month, New DateTime(2000, 1, 1), Steps)
        Dim inflow As New Node("Inflow", 1, NodeTypes.NonStorage, Steps)
        Dim res As New Node("Res", 2, NodeTypes.reservoir, Steps)
        Dim dem As New Node("Dem", 3, NodeTypes.demand, Steps)
        Dim inToRes As New Link("InToRes", 11, inflow, res, Steps)
        Dim resToDem As New Link("ResToDem", 12, res, dem, Steps)
        inflow.next = res
        res.next = dem
        inToRes.next = resToDem
        mi.firstNode = inflow
        mi.firstLink = inToRes
        mi.fname = fname
        mi.mInfo.outputNodeList = {inflow, res, dem}
        mi.mInfo.outputNodeListLen = 3
        mi.mInfo.outputLinkList = {inToRes, resToDem}
        mi.mInfo.outputLinkListLen = 2
        For Each f In GetType(OutputControlInfo).GetFields()
            f.SetValue(Nothing, True)
        Next
        Return mi
    End Function

    Public Function NodeNamed(ByVal mi As Model, ByVal name As String) As Node
        Dim n As Node = mi.firstNode
        Do Until n.name = name
            n = n.next
        Loop
        Return n
    End Function

    Public Function Series(ByVal units As String, ByVal ParamArray dateValues() As Object) As TimeSeries
        Dim ts As New TimeSeries With {.units = units}
        For i As Integer = 0 To dateValues.Length - 1 Step 2
            ts.GetDataTable.Rows.Add(dateValues(i), dateValues(i + 1))
        Next
        Return ts
    End Function

    Public Function Values(ByVal ts As TimeSeries) As Double()
        Return ts.GetDataTable.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r(1))).ToArray()
    End Function

    ''' <summary>
    ''' Runs action while a timer closes every open form, as a user would close a message box.
    ''' Returns how many forms it closed.
    ''' </summary>
    Public Function MessageBoxesClosed(ByVal action As Action) As Integer
        Dim closed As Integer = 0
        Dim closer As New Timer With {.Interval = 300}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                        f.Close()
                                        closed += 1
                                    Next
                                End Sub
        closer.Start()
        Try
            action()
        Finally
            closer.Stop()
        End Try
        Return closed
    End Function

    Public Function TempDir() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        Return dir
    End Function
End Module
