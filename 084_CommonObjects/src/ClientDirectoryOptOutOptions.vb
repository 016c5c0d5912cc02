' Holds a client's directory listing options for one listing object type as a set of Boolean
' flags, one per listing field plus an overall Show flag. The parameterless constructor leaves
' every flag False and the IDs at zero, for callers that fill it themselves. The other constructor
' runs the GetClientDirectoryListOptOutOptions procedure with the client ID and object type and
' copies the returned flags. Nothing in this class writes the flags back.
Imports AlmeVo
Public Class ClientDirectoryOptOutOptions
    Private mClientID As Integer
    ''' <summary>
    ''' ClientID and ListingObjectType together choose what the loading constructor queries;
    ''' changing them afterwards does not reload the flags.
    ''' </summary>
    Private mListingObjectType As Enums.ObjectTypes
    Private mShow As Boolean
    Private mUnitAddress As Boolean
    Private mOwnerName As Boolean
    Private mMailingAddress As Boolean
    Private mPhone As Boolean
    Private mEmail As Boolean
    Private mPhoto As Boolean
    Private mFamilyMembers As Boolean
    Private mTitle As Boolean
    Private mStartDate As Boolean
    Private mEndDate As Boolean

    Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property

    Property ListingObjectType As Enums.ObjectTypes
        Get
            Return mListingObjectType
        End Get
        Set(value As Enums.ObjectTypes)
            mListingObjectType = value
        End Set
    End Property

    Property Show As Boolean
        Get
            Return mShow
        End Get
        Set(value As Boolean)
            mShow = value
        End Set
    End Property
    Property UnitAddress As Boolean
        Get
            Return mUnitAddress
        End Get
        Set(value As Boolean)
            mUnitAddress = value
        End Set
    End Property
    Property OwnerName As Boolean
        Get
            Return mOwnerName
        End Get
        Set(value As Boolean)
            mOwnerName = value
        End Set
    End Property
    Property MailingAddress As Boolean
        Get
            Return mMailingAddress
        End Get
        Set(value As Boolean)
            mMailingAddress = value
        End Set
    End Property
    Property Phone As Boolean
        Get
            Return mPhone
        End Get
        Set(value As Boolean)
            mPhone = value
        End Set
    End Property
    Property Email As Boolean
        Get
            Return mEmail
        End Get
        Set(value As Boolean)
            mEmail = value
        End Set
    End Property
    Property Photo As Boolean
        Get
            Return mPhoto
        End Get
        Set(value As Boolean)
            mPhoto = value
        End Set
    End Property
    Property FamilyMembers As Boolean
        Get
            Return mFamilyMembers
        End Get
        Set(value As Boolean)
            mFamilyMembers = value
        End Set
    End Property
    Property Title As Boolean
        Get
            Return mTitle
        End Get
        Set(value As Boolean)
            mTitle = value
        End Set
    End Property
    Property StartDate As Boolean
        Get
            Return mStartDate
        End Get
        Set(value As Boolean)
            mStartDate = value
        End Set
    End Property
    Property EndDate As Boolean
        Get
            Return mEndDate
        End Get
        Set(value As Boolean)
            mEndDate = value
        End Set
    End Property

    ''' <summary>
    ''' Leaves every field at its default: flags False, ClientID 0 and ListingObjectType at the
    ''' enum's zero value.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The key fields are set before the query runs, so ClientID and ListingObjectType are kept
    ''' even when the query fails.
    ''' </summary>
    Public Sub New(_clientId As Integer, _listingObjectType As Enums.ObjectTypes)
        mClientID = _clientId
        mListingObjectType = _listingObjectType
        Dim ds As New DataSet
        Dim erMsg As String = ""
        Dim sql As String = ""
        ' The object type is passed as the second procedure argument, after the client ID.
        sql = "EXEC GetClientDirectoryListOptOutOptions " & xNullFunctions.iNull(mClientID, 1, True) & ", " & xNullFunctions.iNull(mListingObjectType, 1, True)
        ' A failed query exits silently, with no message, leaving every flag False.
        If Not Globals.DT.SelectFill(sql, "DOO", ds, erMsg) Then Exit Sub
        ' With no rows every flag stays False; with several, each row overwrites the earlier
        ' values, so the last one wins.
        For Each dr As DataRow In ds.Tables("DOO").Rows
            mShow = xNullFunctions.bNull(dr("Show"), 0, True)
            ' The Name column feeds OwnerName; every other flag reads the column that has its own
            ' name.
            mOwnerName = xNullFunctions.bNull(dr("Name"), 0, True)
            mUnitAddress = xNullFunctions.bNull(dr("UnitAddress"), 0, True)
            mMailingAddress = xNullFunctions.bNull(dr("MailingAddress"), 0, True)
            mPhone = xNullFunctions.bNull(dr("Phone"), 0, True)
            mEmail = xNullFunctions.bNull(dr("Email"), 0, True)
            mPhoto = xNullFunctions.bNull(dr("Photo"), 0, True)
            mFamilyMembers = xNullFunctions.bNull(dr("FamilyMembers"), 0, True)
            mTitle = xNullFunctions.bNull(dr("Title"), 0, True)
            mStartDate = xNullFunctions.bNull(dr("StartDate"), 0, True)
            mEndDate = xNullFunctions.bNull(dr("EndDate"), 0, True)
        Next

    End Sub
End Class
