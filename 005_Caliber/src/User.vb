' Represents one application user as property-backed fields, filled one property at a time or all
' at once from a DataRow by the second constructor. Most properties simply store and return their
' field. RoleID is the exception: assigning it replaces the contents of the AllowedRoleProperties
' list with the role property names read from the RoleProperties and RoleToRolePropertiesLookup
' tables. The DataRow constructor writes mRoleID directly, so that list stays empty until RoleID
' is assigned afterwards. FullName, DisplayNameFL and DisplayNameLF are computed from the first
' and last name fields, and ToString uses DisplayNameFL.
Imports System.Data.OleDb
Imports AlmeVo

Public Class User
    Private mUserID As Integer
    Private mDivisionID As Integer
    Private mPrefix As String
    Private mFirstName, mLastName, mSuffix As String
    Private mRoleID As Integer
    Private mUserName As String
    Private mPassword, mAddress1, mAddress2, mCity, mState, mZip, mCountry, mPhone, mMobile, mFax, mEmail As String
    Private mCompany As String
    Private mLastLoggedIn As Date
    Private mAllData As Boolean
    Private mNotifyUserID As Integer
    Private mExternalID As Integer

    ''' <summary>
    ''' The SigBin array is held by reference: the getter hands out this same array and the setter
    ''' keeps the caller's array, so element changes made on either side show through.
    ''' </summary>
    Private mSigBin() As Byte

    ''' <summary>
    ''' Filled only by the RoleID setter. AllowedRoleProperties returns this same instance, so a
    ''' later RoleID assignment clears and refills the list that callers already hold, and any edits
    ''' a caller makes land here.
    ''' </summary>
    Private arAllowedRoleProperties As New ArrayList
    ''' <summary>
    ''' Defaults to Desktop, the enum's first member with value 0, because neither constructor
    ''' assigns it.
    ''' </summary>
    Private mSource As SourceTypes

    Private mIsManager As Boolean
    Private mCoveringUserID As Integer

    ''' <summary>
    ''' Members take the implicit values Desktop = 0, PocketPC = 1 and Website = 2, so reordering
    ''' them changes the number each member converts to.
    ''' </summary>
    Public Enum SourceTypes
        Desktop
        PocketPC
        Website
    End Enum
    ' Properties
    Public Property UserID() As Integer
        Get
            Return mUserID
        End Get
        Set(ByVal Value As Integer)
            mUserID = Value
        End Set
    End Property
    Public Property DivisionID() As Integer
        Get
            Return mDivisionID
        End Get
        Set(ByVal Value As Integer)
            mDivisionID = Value
        End Set
    End Property
    Public Property Prefix() As String
        Get
            Return mPrefix
        End Get
        Set(ByVal Value As String)
            mPrefix = Value
        End Set
    End Property
    Public Property FirstName() As String
        Get
            Return mFirstName
        End Get
        Set(ByVal Value As String)
            mFirstName = Value
        End Set
    End Property
    Public Property LastName() As String
        Get
            Return mLastName
        End Get
        Set(ByVal Value As String)
            mLastName = Value
        End Set
    End Property
    Public Property Suffix() As String
        Get
            Return mSuffix
        End Get
        Set(ByVal Value As String)
            mSuffix = Value
        End Set
    End Property
    Public Property RoleID() As Integer
        Get
            Return mRoleID
        End Get
        Set(ByVal Value As Integer)
            ' mRoleID takes the new value before the lookup runs, so it keeps that value even when
            ' the lookup throws and the list is left empty.
            mRoleID = Value
            ' Because the list is cleared first, a role with no matching rows ends with an empty
            ' list rather than the previous role's entries.
            arAllowedRoleProperties.Clear()
            Dim ds As New DataSet, cT As String = "", eMsg As String = ""
            ' Each assignment runs a database query. Any exception empties the list and is passed
            ' on to the caller.
            Try
                ' The filter value is built into the SQL string itself rather than passed as a
                ' parameter, so each distinct RoleID produces a different query text.
                cT = "SELECT rp.RolePropertyName FROM RoleProperties rp INNER JOIN RoleToRolePropertiesLookup rpl ON rp.RolePropertyID = rpl.RolePropertyID " &
                " WHERE rpl.RoleID = " & xNullFunctions.iNull(Value)
                DT.SelectFill(cT, "RoleProperties", ds, eMsg)
                ' Rows are read from the table named RoleProperties in ds, the same name passed to
                ' DT.SelectFill; renaming one without the other makes this lookup fail.
                For Each dr As DataRow In ds.Tables("RoleProperties").Rows
                    ' Each value passes through xNullFunctions.sNull before it is added, giving
                    ' one entry per returned row in row order, with duplicates kept.
                    arAllowedRoleProperties.Add(xNullFunctions.sNull(dr("RolePropertyName")))
                Next
            Catch ex As Exception
                arAllowedRoleProperties.Clear()
                ' The eMsg text is preferred when the call reported one; otherwise the exception's
                ' own message is used. The original exception is kept as InnerException.
                Throw New ApplicationException(If(eMsg <> "", eMsg, ex.Message), ex)
            End Try
        End Set
    End Property
    Public Property UserName() As String
        Get
            Return mUserName
        End Get
        Set(ByVal Value As String)
            mUserName = Value
        End Set
    End Property
    Public Property Password() As String
        Get
            Return mPassword
        End Get
        Set(ByVal Value As String)
            mPassword = Value
        End Set
    End Property
    Public Property Address1() As String
        Get
            Return mAddress1
        End Get
        Set(ByVal Value As String)
            mAddress1 = Value
        End Set
    End Property
    Public Property Address2() As String
        Get
            Return mAddress2
        End Get
        Set(ByVal Value As String)
            mAddress2 = Value
        End Set
    End Property
    Public Property City() As String
        Get
            Return mCity
        End Get
        Set(ByVal Value As String)
            mCity = Value
        End Set
    End Property
    Public Property State() As String
        Get
            Return mState
        End Get
        Set(ByVal Value As String)
            mState = Value
        End Set
    End Property
    Public Property Zip() As String
        Get
            Return mZip
        End Get
        Set(ByVal Value As String)
            mZip = Value
        End Set
    End Property
    Public Property Country() As String
        Get
            Return mCountry
        End Get
        Set(ByVal Value As String)
            mCountry = Value
        End Set
    End Property
    Public Property Phone() As String
        Get
            Return mPhone
        End Get
        Set(ByVal Value As String)
            mPhone = Value
        End Set
    End Property
    Public Property Mobile() As String
        Get
            Return mMobile
        End Get
        Set(ByVal Value As String)
            mMobile = Value
        End Set
    End Property
    Public Property Fax() As String
        Get
            Return mFax
        End Get
        Set(ByVal Value As String)
            mFax = Value
        End Set
    End Property
    Public Property Email() As String
        Get
            Return mEmail
        End Get
        Set(ByVal Value As String)
            mEmail = Value
        End Set
    End Property
    Public Property Company() As String
        Get
            Return mCompany
        End Get
        Set(ByVal Value As String)
            mCompany = Value
        End Set
    End Property
    Public Property LastLoggedIn() As Date
        Get
            Return mLastLoggedIn
        End Get
        Set(ByVal Value As Date)
            mLastLoggedIn = Value
        End Set
    End Property
    Public Property AllData() As Boolean
        Get
            Return mAllData
        End Get
        Set(ByVal Value As Boolean)
            mAllData = Value
        End Set
    End Property
    Public Property NotifyUserID() As Integer
        Get
            Return mNotifyUserID
        End Get
        Set(ByVal Value As Integer)
            mNotifyUserID = Value
        End Set
    End Property
    Public Property ExternalID() As Integer
        Get
            Return mExternalID
        End Get
        Set(ByVal Value As Integer)
            mExternalID = Value
        End Set
    End Property


    Public Property SigBin() As Byte()
        Get
            Return mSigBin
        End Get
        Set(ByVal Value As Byte())
            mSigBin = Value
        End Set
    End Property
    Public Property Source() As SourceTypes
        Get
            Return mSource
        End Get
        Set(ByVal Value As SourceTypes)
            mSource = Value
        End Set
    End Property
    'ReadOnly
    Public ReadOnly Property AllowedRoleProperties() As ArrayList
        Get
            Return arAllowedRoleProperties
        End Get
    End Property
    ''' <summary>
    ''' Trim drops the stray space when a name part is missing: FirstName "First" with an empty or
    ''' Nothing LastName gives "First", and both missing give an empty string. The setter accepts
    ''' and discards any value.
    ''' </summary>
    Public Property FullName() As String
        Get
            Return (mFirstName & " " & mLastName).Trim
        End Get
        Set(ByVal Value As String)
            'not settable, read-only
        End Set
    End Property
    ''' <summary>
    ''' Unlike FullName this is not trimmed, so "First" with no last name yields "First " with a
    ''' trailing space, and two missing parts give a single space.
    ''' </summary>
    Public Property DisplayNameFL() As String
        Get
            Return mFirstName & " " & mLastName
        End Get
        Set(ByVal Value As String)
            'not settable, read-only
        End Set
    End Property

    ''' <summary>
    ''' The comma is always inserted: LastName "Last" with FirstName "First" gives "Last, First",
    ''' while an empty last name gives ", First".
    ''' </summary>
    Public Property DisplayNameLF() As String
        Get
            Return mLastName & ", " & mFirstName
        End Get
        Set(ByVal Value As String)
            'not settable, read-only
        End Set
    End Property
    Public Property IsManager() As Boolean
        Get
            Return mIsManager
        End Get
        Set(ByVal Value As Boolean)
            mIsManager = Value
        End Set
    End Property
    Public Property CoveringUserID() As Integer
        Get
            Return mCoveringUserID
        End Get
        Set(ByVal Value As Integer)
            mCoveringUserID = Value
        End Set
    End Property


    ' Methods
    Public Overrides Function ToString() As String
        ' Returns the untrimmed first-last form, so controls that display User objects through
        ' ToString show the trailing space when LastName is empty.
        Return DisplayNameFL
    End Function
    ' Constructors
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Columns are copied by name, so the row must contain every column listed here or the DataRow
    ''' indexer throws ArgumentException. Prefix through ExternalID are loaded, but SigBin, Source,
    ''' IsManager and CoveringUserID keep their defaults.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mUserID = xNullFunctions.iNull(dr("UserID"))
        mDivisionID = xNullFunctions.iNull(dr("DivisionID"))
        mPrefix = xNullFunctions.sNull(dr("Prefix"))
        mFirstName = xNullFunctions.sNull(dr("FirstName"))
        mLastName = xNullFunctions.sNull(dr("LastName"))
        mSuffix = xNullFunctions.sNull(dr("Suffix"))
        mRoleID = xNullFunctions.iNull(dr("RoleID"))
        mUserName = xNullFunctions.sNull(dr("UserName"))
        mPassword = xNullFunctions.sNull(dr("Password"))
        mAddress1 = xNullFunctions.sNull(dr("Address1"))
        mAddress2 = xNullFunctions.sNull(dr("Address2"))
        mCity = xNullFunctions.sNull(dr("City"))
        mState = xNullFunctions.sNull(dr("State"))
        mZip = xNullFunctions.sNull(dr("Zip"))
        mCountry = xNullFunctions.sNull(dr("Country"))
        mPhone = xNullFunctions.sNull(dr("Phone"))
        mMobile = xNullFunctions.sNull(dr("Mobile"))
        mFax = xNullFunctions.sNull(dr("Fax"))
        mEmail = xNullFunctions.sNull(dr("Email"))
        mCompany = xNullFunctions.sNull(dr("Company"))
        mLastLoggedIn = xNullFunctions.dNull(dr("LastLoggedIn"))
        mAllData = xNullFunctions.bNull(dr("AllData"))
        mNotifyUserID = xNullFunctions.iNull(dr("NotifyUserID"))
        mExternalID = xNullFunctions.iNull(dr("ExternalID"))
    End Sub
End Class
