' Stand-in for the model library's network model (the maker's own library, not to be had): the
' node and link chains, the run's settings, its steps and its messages.

Public Class ModelInfo
    Public CurrentModelTimeStepIndex As Integer
    Public outputLinkList() As Link = {}
    Public outputLinkListLen As Integer
    Public outputNodeList() As Node = {}
    Public outputNodeListLen As Integer
End Class

Public Class Model
    Public firstNode As Node
    Public firstLink As Link
    ''' <summary>Above 0, the solver's values are integers scaled by 100.</summary>
    Public accuracy As Integer
    ''' <summary>0 English units, else metric.</summary>
    Public iut As Integer
    ''' <summary>The model file's name.</summary>
    Public fname As String = ""
    Public mInfo As New ModelInfo
    Public TimeStepManager As TimeStepManager

    Public Event OnMessage(ByVal message As String)
    Public Shared Event OnErrorGlobal(ByVal message As String)

    Public Sub New(ByVal timeStep As ModsimRunTimeStep, ByVal startingDate As DateTime, ByVal numSteps As Integer)
        TimeStepManager = New TimeStepManager(timeStep, startingDate, numSteps)
    End Sub

    Public ReadOnly Property timeStep() As ModsimRunTimeStep
        Get
            Return TimeStepManager.timeStep
        End Get
    End Property

    ''' <summary>An accrual link holds the list of the links that follow it.</summary>
    Public Function IsAccrualLink(ByVal link As Link) As Boolean
        Return Not link.mlInfo.cLinkL Is Nothing
    End Function

    Public Sub FireOnMessage(ByVal message As String)
        RaiseEvent OnMessage(message)
    End Sub

    Public Shared Sub FireOnErrorGlobal(ByVal message As String)
        RaiseEvent OnErrorGlobal(message)
    End Sub
End Class
