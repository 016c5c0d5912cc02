''' <summary>
''' Holds one member's details: company, association and member IDs and names, a split first and
''' last name, addresses, a stop code and an amount due. MemberDetailsResponse returns a list of
''' these records. Each property is a plain get/set over its own private field, with no checks and
''' no values derived from other fields.
''' </summary>
Public Class MemberDetailsRecord
    Private mId As Integer
    ''' <summary>
    ''' This numeric Id is separate from the string MemberId, and unlike the other IDs it is an
    ''' Integer that starts at 0.
    ''' </summary>
    Public Property Id As Integer
        Get
            Return mId
        End Get
        Set(value As Integer)
            mId = value
        End Set
    End Property

    Private mManagementCompanyId As String
    Public Property ManagementCompanyId As String
        Get
            Return mManagementCompanyId
        End Get
        Set(value As String)
            mManagementCompanyId = value
        End Set
    End Property

    Private mManagementCompanyName As String
    Public Property ManagementCompanyName As String
        Get
            Return mManagementCompanyName
        End Get
        Set(value As String)
            mManagementCompanyName = value
        End Set
    End Property

    Private mAssociationId As String
    Public Property AssociationId As String
        Get
            Return mAssociationId
        End Get
        Set(value As String)
            mAssociationId = value
        End Set
    End Property

    Private mAssociationName As String
    Public Property AssociationName As String
        Get
            Return mAssociationName
        End Get
        Set(value As String)
            mAssociationName = value
        End Set
    End Property

    Private mMemberId As String
    Public Property MemberId As String
        Get
            Return mMemberId
        End Get
        Set(value As String)
            mMemberId = value
        End Set
    End Property

    Private mAlternateMemberId As String
    ''' <summary>
    ''' The same idea appears as AltMemberID in LockboxDocumentTransaction; code that copies between
    ''' the two must map the names by hand.
    ''' </summary>
    Public Property AlternateMemberId As String
        Get
            Return mAlternateMemberId
        End Get
        Set(value As String)
            mAlternateMemberId = value
        End Set
    End Property

    Private mFirstName As String
    ''' <summary>
    ''' First and last name are kept apart here, while LockboxDocumentTransaction has one
    ''' MemberName, so any join into one name happens outside this class.
    ''' </summary>
    Public Property FirstName As String
        Get
            Return mFirstName
        End Get
        Set(value As String)
            mFirstName = value
        End Set
    End Property

    Private mLastName As String
    Public Property LastName As String
        Get
            Return mLastName
        End Get
        Set(value As String)
            mLastName = value
        End Set
    End Property

    Private mAddress1 As String
    Public Property Address1 As String
        Get
            Return mAddress1
        End Get
        Set(value As String)
            mAddress1 = value
        End Set
    End Property

    Private mAlternateAddress As String
    Public Property AlternateAddress As String
        Get
            Return mAlternateAddress
        End Get
        Set(value As String)
            mAlternateAddress = value
        End Set
    End Property

    Private mStopCode As String
    ''' <summary>
    ''' Plain text with no fixed set of values in this class.
    ''' </summary>
    Public Property StopCode As String
        Get
            Return mStopCode
        End Get
        Set(value As String)
            mStopCode = value
        End Set
    End Property

    Private mAmountDue As Decimal

    ''' <summary>
    ''' A Decimal that starts at 0, so an amount that was never set looks the same as a real zero
    ''' balance.
    ''' </summary>
    Public Property AmountDue As Decimal
        Get
            Return mAmountDue
        End Get
        Set(value As Decimal)
            mAmountDue = value
        End Set
    End Property

End Class
