''' <summary>
''' Holds one grid row for an arc step. It pairs an ArcStep reference with display values: a
''' Selected flag, the step text, a status string and an approval count. Every member is a plain
''' stored value with no logic. Callers must set each field themselves, and nothing keeps
''' ArcStepText or Status in line with the wrapped ArcStep. ArcStep defaults to Nothing and Selected
''' defaults to False.
''' </summary>
Public Class GridFriendlyArcStep
    Private mSelected As Boolean = False
    Public Property Selected() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal value As Boolean)
            mSelected = value
        End Set
    End Property
    Private mStepText As String
    Public Property ArcStepText() As String
        Get
            Return mStepText
        End Get
        Set(ByVal value As String)
            mStepText = value
        End Set
    End Property
    Private mStatus As String = ""
    Public Property Status() As String
        Get
            Return mStatus
        End Get
        Set(ByVal value As String)
            mStatus = value
        End Set
    End Property
    Private mArcStep As ArcStep = Nothing
    Public Property ArcStep() As ArcStep
        Get
            Return mArcStep
        End Get
        Set(ByVal value As ArcStep)
            mArcStep = value
        End Set
    End Property
    Private mApprovalCount As Integer = 0
    Public Property ApprovalCount() As Integer
        Get
            Return mApprovalCount
        End Get
        Set(ByVal value As Integer)
            mApprovalCount = value
        End Set
    End Property
End Class
