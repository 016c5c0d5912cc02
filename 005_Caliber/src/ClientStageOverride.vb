''' <summary>
''' Holds one client's override values for a stage as plain mutable state, with no checks in any
''' setter, so each field keeps its language default (zero, Nothing or False) until it is assigned.
''' </summary>
Public Class ClientStageOverride
    Dim mClientID As Integer
    Dim mStageID As Integer
    ''' <summary>
    ''' Stored without range checks, so zero or negative day counts pass through unchanged.
    ''' </summary>
    Dim mFollowUpDays As Integer
    ''' <summary>
    ''' Kept as text rather than a number, and stored exactly as given, including Nothing or
    ''' non-numeric text.
    ''' </summary>
    Dim mFineAmount As String
    Dim mAssessFine As Boolean

    Public Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property

    Public Property StageID As Integer
        Get
            Return mStageID
        End Get
        Set(value As Integer)
            mStageID = value
        End Set
    End Property

    Public Property FollowUpDays As Integer
        Get
            Return mFollowUpDays
        End Get
        Set(value As Integer)
            mFollowUpDays = value
        End Set
    End Property

    Public Property FineAmount As String
        Get
            Return mFineAmount
        End Get
        Set(value As String)
            mFineAmount = value
        End Set
    End Property

    Public Property AssessFine As Boolean
        Get
            Return mAssessFine
        End Get
        Set(value As Boolean)
            mAssessFine = value
        End Set
    End Property

End Class
