' Holds one entry of the sign-in sheet: unit, owner, contact details and status flags. It has no
' logic; every member is a plain get/set pair. The file never reads or computes any of the values,
' so all meaning and formatting come from whatever code fills and reads them.
Imports CaliberData
Imports CommonObjects
Imports System.text
Imports AlmeVo

Public Class SignInSheetItem
    ''' <summary>
    ''' Numeric fields default to 0 until set, so an unset ID reads as 0 rather than signalling a
    ''' missing value.
    ''' </summary>
    Private mUnitAccountID As Integer
    Private mGroupID As Integer
    Private mAddress As String
    Private mUnitNumber As String
    Private mLotNumber As String
    Private mName As String
    Private mIsPrimary As Boolean
    Private mDistrictNumber As String
    ''' <summary>
    ''' Decimal with no range check; any value, including negatives or values above 100, is stored
    ''' as given.
    ''' </summary>
    Private mPercentageOwnership As Decimal
    Private mBlock As String
    Private mEmail As String
    Private mPhone As String
    ''' <summary>
    ''' Stored as text rather than a number, so any currency or number formatting belongs to the
    ''' code that sets it.
    ''' </summary>
    Private mBalance As String
    ''' <summary>
    ''' Stored separately from Name; nothing here derives it from Name or keeps the two in step.
    ''' </summary>
    Private mFirstLetterLastName As String
    ''' <summary>
    ''' A Date is never Nothing, so an unset value reads as Date.MinValue.
    ''' </summary>
    Private mStartDate As Date
    ''' <summary>
    ''' Each of these flags starts as False and changes only through its property setter.
    ''' </summary>
    Private mIsActuallyDelinquent As Boolean
    Private mIsNonCompliant As Boolean
    Private mSetFlag As Boolean

    Public Property DistrictNumber As String
        Get
            Return mDistrictNumber
        End Get
        Set(ByVal value As String)
            mDistrictNumber = value
        End Set
    End Property
    Public Property UnitAccountID As Integer
        Get
            Return mUnitAccountID
        End Get
        Set(ByVal value As Integer)
            mUnitAccountID = value
        End Set
    End Property
    Public Property GroupID As Integer
        Get
            Return mGroupID
        End Get
        Set(ByVal value As Integer)
            mGroupID = value
        End Set
    End Property
    Public Property Address As String
        Get
            Return mAddress
        End Get
        Set(ByVal value As String)
            mAddress = value
        End Set
    End Property
    Public Property UnitNumber As String
        Get
            Return mUnitNumber
        End Get
        Set(ByVal value As String)
            mUnitNumber = value
        End Set
    End Property
    Public Property LotNumber As String
        Get
            Return mLotNumber
        End Get
        Set(ByVal value As String)
            mLotNumber = value
        End Set
    End Property
    Public Property Name As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property
    Public Property IsNonCompliant As Boolean
        Get
            Return mIsNonCompliant
        End Get
        Set(ByVal value As Boolean)
            mIsNonCompliant = value
        End Set
    End Property
    Public Property IsActuallyDelinquent As Boolean
        Get
            Return mIsActuallyDelinquent
        End Get
        Set(ByVal value As Boolean)
            mIsActuallyDelinquent = value
        End Set
    End Property
    Public Property SetFlag As Boolean
        Get
            Return mSetFlag
        End Get
        Set(ByVal value As Boolean)
            mSetFlag = value
        End Set
    End Property
    Public Property IsPrimary As Boolean
        Get
            Return mIsPrimary
        End Get
        Set(ByVal value As Boolean)
            mIsPrimary = value
        End Set
    End Property
    Public Property PercentageOwnership As Decimal
        Get
            Return mPercentageOwnership
        End Get
        Set(ByVal value As Decimal)
            mPercentageOwnership = value
        End Set
    End Property
    Public Property Block As String
        Get
            Return mBlock
        End Get
        Set(ByVal value As String)
            mBlock = value
        End Set
    End Property
    Public Property Email As String
        Get
            Return mEmail
        End Get
        Set(ByVal value As String)
            mEmail = value
        End Set
    End Property
    Public Property Phone As String
        Get
            Return mPhone
        End Get
        Set(ByVal value As String)
            mPhone = value
        End Set
    End Property
    Public Property Balance As String
        Get
            Return mBalance
        End Get
        Set(ByVal value As String)
            mBalance = value
        End Set
    End Property
    Public Property FirstLetterLastName As String
        Get
            Return mFirstLetterLastName
        End Get
        Set(ByVal value As String)
            mFirstLetterLastName = value
        End Set
    End Property
    Public Property StartDate As Date
        Get
            Return mStartDate
        End Get
        Set(ByVal value As Date)
            mStartDate = value
        End Set
    End Property
    ''' <summary>
    ''' These two are auto-implemented, so unlike the members above they have no m-prefixed field.
    ''' Like the other strings, they are Nothing until assigned, not empty.
    ''' </summary>
    Public Property MailingAddress As String
    Public Property MailingUnitNumber As String


End Class
