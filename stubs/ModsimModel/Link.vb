' Stand-in for the model library's links (the maker's own library, not to be had): a link's input
' data (m), its bounds (mlInfo) and its per-step results (mrlInfo).

Public Class LinkInputData
    Public loss_coef As Double
    Public groupNumber As Integer
    Public accuralLink As Link
    Public maxVariable As New TimeSeries
End Class

Public Class LinkBounds
    Public hi, lo As Long
    ''' <summary>On an accrual link, the links that follow it.</summary>
    Public cLinkL As LinkList
End Class

''' <summary>One entry a step in each array.</summary>
Public Class LinkResults
    Public link_flow(), link_closs(), natFlow(), link_store(), link_accrual() As Long
    Public groupID As Integer
    Public hydStateIndex As Integer

    Public Sub New(ByVal numSteps As Integer)
        ReDim link_flow(numSteps - 1), link_closs(numSteps - 1), natFlow(numSteps - 1)
        ReDim link_store(numSteps - 1), link_accrual(numSteps - 1)
    End Sub
End Class

Public Class LinkList
    Public link As Link
    Public [next] As LinkList
End Class

Public Class Link
    Public name As String
    Public number As Integer
    Public [next] As Link
    Public fromNode, toNode As Node
    Public m As New LinkInputData
    Public mlInfo As New LinkBounds
    Public mrlInfo As LinkResults

    Public Sub New(ByVal name As String, ByVal number As Integer, ByVal fromNode As Node, ByVal toNode As Node, ByVal numSteps As Integer)
        Me.name = name
        Me.number = number
        Me.fromNode = fromNode
        Me.toNode = toNode
        mrlInfo = New LinkResults(numSteps)
    End Sub
End Class
