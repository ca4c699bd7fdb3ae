' Stand-in for the model library's nodes (the maker's own library, not to be had): a node's input
' data (m), its per-step results (mnInfo) and its kind.

Public Enum NodeTypes
    reservoir = 1
    NonStorage = 2
    demand = 3
    sink = 4
    deliveryNode = 5
End Enum

Public Class NodeInputData
    Public adaDemandsM As New TimeSeries
    Public adaInfiltrationsM As New TimeSeries
    Public adaTargetsM As New TimeSeries
    Public adaGeneratingHrsM As New TimeSeries
    Public adaEvaporationsM As New TimeSeries
    Public adaForcastsM As New TimeSeries
    Public adaInflowsM As New TimeSeries
    ''' <summary>-1 when no initial volume is given.</summary>
    Public starting_volume As Long = -1
    Public reservoir_units As String = ""
    Public peakGeneration As Boolean
End Class

''' <summary>
''' One entry a step in each 1-D array. inflow and generatinghours are (step, series) and stay
''' empty when the node has no such series.
''' </summary>
Public Class NodeResults
    Public demand(), demand_shortage(), ishtm(), upstrm_release(), downstrm_release() As Long
    Public canal_in(), canal_out(), irtnflowthruNF_OUT(), unreg_inflow(), gw_to_node() As Long
    Public start_storage(), end_storage(), trg_storage(), res_spill(), reservoir_evaporation(), iseepr() As Long
    Public avg_head(), avg_hydropower() As Double
    Public inflow(-1, 0), generatinghours(-1, 0) As Long
    Public irtnflowthruNF, iroutreturn, hydCap As Long
    Public endElevation As Double
    Public hydStateIndex As Integer

    Public Sub New(ByVal numSteps As Integer)
        ReDim demand(numSteps - 1), demand_shortage(numSteps - 1), ishtm(numSteps - 1)
        ReDim upstrm_release(numSteps - 1), downstrm_release(numSteps - 1), canal_in(numSteps - 1)
        ReDim canal_out(numSteps - 1), irtnflowthruNF_OUT(numSteps - 1), unreg_inflow(numSteps - 1)
        ReDim gw_to_node(numSteps - 1), start_storage(numSteps - 1), end_storage(numSteps - 1)
        ReDim trg_storage(numSteps - 1), res_spill(numSteps - 1), reservoir_evaporation(numSteps - 1)
        ReDim iseepr(numSteps - 1), avg_head(numSteps - 1), avg_hydropower(numSteps - 1)
    End Sub
End Class

Public Class Node
    Public name As String
    Public number As Integer
    Public [next] As Node
    Public m As New NodeInputData
    Public mnInfo As NodeResults
    Private kind As NodeTypes

    Public Sub New(ByVal name As String, ByVal number As Integer, ByVal kind As NodeTypes, ByVal numSteps As Integer)
        Me.name = name
        Me.number = number
        Me.kind = kind
        mnInfo = New NodeResults(numSteps)
    End Sub

    Public ReadOnly Property NodeType() As NodeTypes
        Get
            Return kind
        End Get
    End Property

    ''' <summary>The numeric code of the kind: 1 reservoir, 2 non-storage, 3 demand, 4 sink.</summary>
    Public ReadOnly Property type() As Integer
        Get
            Return CInt(kind)
        End Get
    End Property
End Class
