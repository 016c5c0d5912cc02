''' <summary>
''' Holds the filter for a member's lockbox transactions: an optional date range plus the company,
''' association and member keys. The values are only stored and never checked.
''' </summary>
Public Class MemberLockboxTransactionsRequest
    ''' <summary>
    ''' The dates are nullable, so Nothing can mean "no bound on this side", which a DateTime could
    ''' not express. Nothing checks that FromDate is on or before ToDate.
    ''' </summary>
    Private mFromDate As DateTime? = Nothing
    Private mToDate As DateTime? = Nothing
    ''' <summary>
    ''' These key fields start as Nothing, with no check for empty text.
    ''' </summary>
    Private mManagementCompanyID As String
    Private mAssociationID As String
    Private mMemberID As String

    Public Property FromDate As DateTime?
        Get
            Return mFromDate
        End Get
        Set
            mFromDate = Value
        End Set
    End Property

    Public Property ToDate As DateTime?
        Get
            Return mToDate
        End Get
        Set
            mToDate = Value
        End Set
    End Property

    Public Property ManagementCompanyID As String
        Get
            Return mManagementCompanyID
        End Get
        Set
            mManagementCompanyID = Value
        End Set
    End Property

    Public Property AssociationID As String
        Get
            Return mAssociationID
        End Get
        Set
            mAssociationID = Value
        End Set
    End Property


    Public Property MemberID As String
        Get
            Return mMemberID
        End Get
        Set
            mMemberID = Value
        End Set
    End Property
End Class
