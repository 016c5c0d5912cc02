' Defines two classes filled from database rows: LetterContact, a flat holder for a contact's two
' name sets, entity, mailing address, mail flags, login fields, lot details and rental dates, and
' ContactGroup, a client's named group that can save itself. LetterContact is filled through its
' properties, by copying from a CommonClasses.Contact, or from a DataRow read by column name.
' ContactGroup loads from a DataRow and writes back through the SaveClientContactGroup stored
' procedure on the shared Globals.DT object, which must be set before Save runs. Both classes
' return their name field from ToString.
Imports System.Data.OleDb
Imports CaliberData.Data
Imports AlmeVo

''' <summary>
''' Holds one contact's data. It has no database logic of its own; the DataRow constructor is the
''' only place where column names are tied to fields.
''' </summary>
Public Class LetterContact
    Private mContactID As Integer
    Private mTitle1 As String = ""
    Private mFirstName1 As String = ""
    Private mMiddleInitial1 As String = ""
    Private mLastName1 As String = ""
    Private mSuffix1 As String = ""
    Private mTitle2 As String = ""
    Private mFirstName2 As String = ""
    Private mMiddleInitial2 As String = ""
    Private mLastName2 As String = ""
    Private mSuffix2 As String = ""
    Private mEntity As String = ""
    Private mDisplayName As String = ""
    Private mSameAsUnit As Boolean
    Private mInCareOf As String = ""
    Private mUnitNumber As String = ""
    Private mAddress1 As String = ""
    Private mAddress2 As String = ""
    Private mCity As String = ""
    Private mState As String = ""
    Private mZipCode As String = ""
    Private mCountry As String = ""
    Private mOK2Email As Boolean
    Private mSendLetter As Boolean
    ''' <summary>
    ''' Each instance starts with its own empty list. The property below hands out this same list,
    ''' so callers that add to it change this contact's data.
    ''' </summary>
    Private mMailingMatrices As New ArrayList
    Private mRenter As Boolean
    ''' <summary>
    ''' String fields start as empty strings rather than Nothing, so callers can concatenate or trim
    ''' them without null checks. mClientName below is the one string field left as Nothing until it
    ''' is set.
    ''' </summary>
    Private mOptOut As Boolean = False
    Private mLotNumber As String = ""
    Private mLotUnitNumber As String = ""
    Private mLotAddress1 As String = ""
    Private mUsername1 As String = ""
    Private mPassword1 As String = ""
    Private mUsername2 As String = ""
    Private mPassword2 As String = ""
    ''' <summary>
    ''' Until these two fields are assigned, they hold the default Date value.
    ''' </summary>
    Private mRentalStartDate As Date
    Private mRentalEndDate As Date
    Public Property Renter As Boolean
        Get
            Return mRenter
        End Get
        Set(value As Boolean)
            mRenter = value
        End Set
    End Property
    ''' <summary>
    ''' This property and RentalEndDate have no As clause, so they are typed Object. A value set
    ''' here is converted to Date when it is stored in the field.
    ''' </summary>
    Public Property RentalStartDate
        Get
            Return mRentalStartDate
        End Get
        Set(value)
            mRentalStartDate = value
        End Set
    End Property
    Public Property RentalEndDate
        Get
            Return mRentalEndDate
        End Get
        Set(value)
            mRentalEndDate = value
        End Set
    End Property
    Public Property ContactID As Integer
        Get
            Return mContactID
        End Get
        Set(value As Integer)
            mContactID = value
        End Set
    End Property
    Public Property Title1 As String
        Get
            Return mTitle1
        End Get
        Set(value As String)
            mTitle1 = value
        End Set
    End Property
    Public Property FirstName1 As String
        Get
            Return mFirstName1
        End Get
        Set(value As String)
            mFirstName1 = value
        End Set
    End Property
    Public Property MiddleInitial1 As String
        Get
            Return mMiddleInitial1
        End Get
        Set(value As String)
            mMiddleInitial1 = value
        End Set
    End Property
    Public Property LastName1 As String
        Get
            Return mLastName1
        End Get
        Set(value As String)
            mLastName1 = value
        End Set
    End Property
    Public Property Suffix1 As String
        Get
            Return mSuffix1
        End Get
        Set(value As String)
            mSuffix1 = value
        End Set
    End Property
    Public Property Title2 As String
        Get
            Return mTitle2
        End Get
        Set(value As String)
            mTitle2 = value
        End Set
    End Property
    Public Property FirstName2 As String
        Get
            Return mFirstName2
        End Get
        Set(value As String)
            mFirstName2 = value
        End Set
    End Property
    Public Property MiddleInitial2 As String
        Get
            Return mMiddleInitial2
        End Get
        Set(value As String)
            mMiddleInitial2 = value
        End Set
    End Property
    Public Property LastName2 As String
        Get
            Return mLastName2
        End Get
        Set(value As String)
            mLastName2 = value
        End Set
    End Property
    Public Property Suffix2 As String
        Get
            Return mSuffix2
        End Get
        Set(value As String)
            mSuffix2 = value
        End Set
    End Property
    Public Property Entity As String
        Get
            Return mEntity
        End Get
        Set(value As String)
            mEntity = value
        End Set
    End Property
    Public Property DisplayName As String
        Get
            Return mDisplayName
        End Get
        Set(value As String)
            mDisplayName = value
        End Set
    End Property
    Public Property SameAsUnit As Boolean
        Get
            Return mSameAsUnit
        End Get
        Set(value As Boolean)
            mSameAsUnit = value
        End Set
    End Property
    Public Property InCareOf As String
        Get
            Return mInCareOf
        End Get
        Set(value As String)
            mInCareOf = value
        End Set
    End Property
    Public Property UnitNumber As String
        Get
            Return mUnitNumber
        End Get
        Set(value As String)
            mUnitNumber = value
        End Set
    End Property
    Public Property Address1 As String
        Get
            Return mAddress1
        End Get
        Set(value As String)
            mAddress1 = value
        End Set
    End Property
    Public Property Address2 As String
        Get
            Return mAddress2
        End Get
        Set(value As String)
            mAddress2 = value
        End Set
    End Property
    Public Property Username1 As String
        Get
            Return mUsername1
        End Get
        Set(value As String)
            mUsername1 = value
        End Set
    End Property
    Public Property Username2 As String
        Get
            Return mUsername2
        End Get
        Set(value As String)
            mUsername2 = value
        End Set
    End Property
    Public Property Password1 As String
        Get
            Return mPassword1
        End Get
        Set(value As String)
            mPassword1 = value
        End Set
    End Property
    Public Property Password2 As String
        Get
            Return mPassword2
        End Get
        Set(value As String)
            mPassword2 = value
        End Set
    End Property
    Public Property City As String
        Get
            Return mCity
        End Get
        Set(value As String)
            mCity = value
        End Set
    End Property
    Public Property State As String
        Get
            Return mState
        End Get
        Set(value As String)
            mState = value
        End Set
    End Property
    Public Property ZipCode As String
        Get
            Return mZipCode
        End Get
        Set(value As String)
            mZipCode = value
        End Set
    End Property
    Public Property Country As String
        Get
            Return mCountry
        End Get
        Set(value As String)
            mCountry = value
        End Set
    End Property
    Public Property OK2Email As Boolean
        Get
            Return mOK2Email
        End Get
        Set(value As Boolean)
            mOK2Email = value
        End Set
    End Property
    Public Property SendLetter As Boolean
        Get
            Return mSendLetter
        End Get
        Set(value As Boolean)
            mSendLetter = value
        End Set
    End Property
    Public Property OptOut As Boolean
        Get
            Return mOptOut
        End Get
        Set(value As Boolean)
            mOptOut = value
        End Set
    End Property
    ''' <summary>
    ''' The setter replaces the list reference outright. A list passed in is then shared between the
    ''' caller and this object.
    ''' </summary>
    Public Property MailingMatrices As ArrayList
        Get
            Return mMailingMatrices
        End Get
        Set(value As ArrayList)
            mMailingMatrices = value
        End Set
    End Property
    Private mUnitID As Integer
    Public Property UnitID As Integer
        Get
            Return mUnitID
        End Get
        Set(value As Integer)
            mUnitID = value
        End Set
    End Property
    Private mGroupID As Integer
    Public Property GroupID As Integer
        Get
            Return mGroupID
        End Get
        Set(value As Integer)
            mGroupID = value
        End Set
    End Property
    Private mClientID As Integer
    Public Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property
    ''' <summary>
    ''' This field has no initializer. Only the DataRow constructor sets it, and only when the row
    ''' has a ClientName column.
    ''' </summary>
    Private mClientName As String
    Public Property ClientName As String
        Get
            Return mClientName
        End Get
        Set(value As String)
            mClientName = value
        End Set
    End Property
    Public Property LotUnitNumber As String
        Get
            Return mLotUnitNumber
        End Get
        Set(value As String)
            mLotUnitNumber = value
        End Set
    End Property
    Public Property LotNumber As String
        Get
            Return mLotNumber
        End Get
        Set(value As String)
            mLotNumber = value
        End Set
    End Property
    Public Property LotAddress1 As String
        Get
            Return mLotAddress1
        End Get
        Set(value As String)
            mLotAddress1 = value
        End Set
    End Property
    ''' <summary>
    ''' Because ToString returns the display name, formatting this object as text shows DisplayName,
    ''' or an empty string when none was set.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mDisplayName
    End Function
    ''' <summary>
    ''' Leaves every field at its declared default so the caller can fill the properties one by one.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Copies each matching property from a CommonClasses.Contact. ClientName, the Lot fields,
    ''' IsOwner, IsOccupant and MailingMatrices are not copied, so they keep their defaults.
    ''' Password1 and Password2 are copied as they stand, without passing through DECRYPT64 as the
    ''' DataRow path does.
    ''' </summary>
    Public Sub New(c As CommonClasses.Contact)
        mContactID = c.ContactID
        mDisplayName = c.DisplayName
        mUnitID = c.UnitID
        mGroupID = c.GroupID
        mClientID = c.ClientID
        mTitle1 = c.Title1
        mFirstName1 = c.FirstName1
        mMiddleInitial1 = c.MiddleInitial1
        mLastName1 = c.LastName1
        mSuffix1 = c.Suffix1
        mTitle2 = c.Title2
        mFirstName2 = c.FirstName2
        mMiddleInitial2 = c.MiddleInitial2
        mLastName2 = c.LastName2
        mSuffix2 = c.Suffix2
        mEntity = c.Entity
        mSameAsUnit = c.SameAsUnit
        mInCareOf = c.InCareOf
        mUnitNumber = c.UnitNumber
        mAddress1 = c.Address1
        mAddress2 = c.Address2
        mCity = c.City
        mState = c.State
        mZipCode = c.ZipCode
        mCountry = c.Country
        mOK2Email = c.OK2Email
        mSendLetter = c.SendLetter
        mOptOut = c.OptOut
        mRenter = c.Renter
        mUsername1 = c.Username1
        mPassword1 = c.Password1
        mUsername2 = c.Username2
        mPassword2 = c.Password2
        mRentalStartDate = c.RentalStartDate
        mRentalEndDate = c.RentalEndDate
    End Sub
    ''' <summary>
    ''' Reads one result row by column name. Columns read without a Columns.Contains check must
    ''' exist, or DataRow indexing throws. Each value goes through the iNull, sNull, bNull or dNull
    ''' helper, always with the same 0 and True arguments.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mContactID = iNull(dr("ContactID"), 0, True)
        mDisplayName = sNull(dr("DisplayName"), 0, True)
        ' UnitID, GroupID, ClientID and ClientName are read only when the query returned them.
        ' When a column is absent, its field keeps its default (0, or Nothing for ClientName).
        If dr.Table.Columns.Contains("UnitID") Then mUnitID = iNull(dr("UnitID"), 0, True)
        If dr.Table.Columns.Contains("GroupID") Then mGroupID = iNull(dr("GroupID"), 0, True)
        If dr.Table.Columns.Contains("ClientID") Then mClientID = iNull(dr("ClientID"), 0, True)
        If dr.Table.Columns.Contains("ClientName") Then mClientName = sNull(dr("ClientName"), 0, True)
        mTitle1 = sNull(dr("Title1"), 0, True)
        mFirstName1 = sNull(dr("FirstName1"), 0, True)
        mMiddleInitial1 = sNull(dr("MiddleInitial1"), 0, True)
        mLastName1 = sNull(dr("LastName1"), 0, True)
        mSuffix1 = sNull(dr("Suffix1"), 0, True)
        mTitle2 = sNull(dr("Title2"), 0, True)
        mFirstName2 = sNull(dr("FirstName2"), 0, True)
        mMiddleInitial2 = sNull(dr("MiddleInitial2"), 0, True)
        mLastName2 = sNull(dr("LastName2"), 0, True)
        mSuffix2 = sNull(dr("Suffix2"), 0, True)
        mEntity = sNull(dr("Entity"), 0, True)
        ' SameAsUnit and the other flag columns are required here. Only InCareOf, IsOwner and
        ' IsOccupant among the non-key fields are optional.
        mSameAsUnit = bNull(dr("SameAsUnit"), 0, True)
        If dr.Table.Columns.Contains("InCareOf") Then mInCareOf = sNull(dr("InCareOf"), 0, True)
        mUnitNumber = sNull(dr("UnitNumber"), 0, True)
        mAddress1 = sNull(dr("Address1"), 0, True)
        mAddress2 = sNull(dr("Address2"), 0, True)
        mCity = sNull(dr("City"), 0, True)
        mState = sNull(dr("State"), 0, True)
        mZipCode = sNull(dr("ZipCode"), 0, True)
        mCountry = sNull(dr("Country"), 0, True)
        mOK2Email = bNull(dr("OK2Email"), 0, True)
        mSendLetter = bNull(dr("SendLetter"), 0, True)
        mOptOut = bNull(dr("OptOut"), 0, True)
        mRenter = bNull(dr("Renter"), 0, True)
        ' The lot fields come from columns with different names: UnitLotNumber, UnitUnitNumber and
        ' UnitAddress1 fill LotNumber, LotUnitNumber and LotAddress1.
        mLotNumber = sNull(dr("UnitLotNumber"), 0, True)
        mLotUnitNumber = sNull(dr("UnitUnitNumber"), 0, True)
        mLotAddress1 = sNull(dr("UnitAddress1"), 0, True)
        ' These two fields are declared below the constructors, but they are class fields, so
        ' assigning them here is valid. Rows without these columns leave both False.
        If dr.Table.Columns.Contains("IsOwner") Then mIsOwner = bNull(dr("IsOwner"), 0, True)
        If dr.Table.Columns.Contains("IsOccupant") Then mIsOccupant = bNull(dr("IsOccupant"), 0, True)
        mUsername1 = sNull(dr("Username1"), 0, True)
        ' Each password column's text goes through sNull and then
        ' SharedObjects.Functions.DECRYPT64, so the property holds the decoded form, not the
        ' stored column text.
        mPassword1 = SharedObjects.Functions.DECRYPT64(sNull(dr("Password1"), 0, True))
        mUsername2 = sNull(dr("Username2"), 0, True)
        mPassword2 = SharedObjects.Functions.DECRYPT64(sNull(dr("Password2"), 0, True))
        ' Both rental dates are read through dNull, so these columns must be present in every row
        ' passed in.
        mRentalStartDate = dNull(dr("RentalStartDate"), 0, True)
        mRentalEndDate = dNull(dr("RentalEndDate"), 0, True)
    End Sub
    Private mIsOwner As Boolean
    Public Property IsOwner As Boolean
        Get
            Return mIsOwner
        End Get
        Set(value As Boolean)
            mIsOwner = value
        End Set
    End Property
    Private mIsOccupant As Boolean
    Public Property IsOccupant As Boolean
        Get
            Return mIsOccupant
        End Get
        Set(value As Boolean)
            mIsOccupant = value
        End Set
    End Property
End Class

Public Class ContactGroup
    Private mGroupID As Integer = 0
    Private mClientID As Integer = 0
    Private mGroupName As String = ""
    Private mArcCommittee As Boolean = False
    ''' <summary>
    ''' Starts at 0. It is set from the logged-in global user when there is one, or from the iuserid
    ''' argument of the third constructor.
    ''' </summary>
    Private mUserRefID As Integer = 0
    Private mIncludeInBeneficialOwnerFilings As Boolean = False
    Public Sub New()
        If SharedObjects.Globals.gUsr IsNot Nothing Then mUserRefID = SharedObjects.Globals.gUsr.RefID
    End Sub
    Public Sub New(ByVal dr As DataRow)
        If SharedObjects.Globals.gUsr IsNot Nothing Then mUserRefID = SharedObjects.Globals.gUsr.RefID
        LoadGroup(dr)
    End Sub
    ''' <summary>
    ''' Unlike the other constructors, this one takes the user ID directly and builds a new
    ''' CaliberData.Data from the connection string, web service URL and connection type. It does
    ''' not consult the global user.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, cnstr As String, wsurl As String, cnt As Enums.ConnectionTypes, iuserid As Integer)
        mUserRefID = iuserid
        ' Globals.DT is reached through the type name, so this assignment replaces the data object
        ' for every other caller that uses Globals.DT, not just this group.
        Globals.DT = New CaliberData.Data(cnstr, wsurl, cnt)
        LoadGroup(dr)
    End Sub
    ''' <summary>
    ''' Shared by both DataRow constructors. All five columns are read unconditionally, so the row
    ''' must contain GroupID, ClientID, GroupName, ArcCommittee and IncludeInBeneficialOwnerFilings.
    ''' </summary>
    Private Sub LoadGroup(ByVal dr As DataRow)
        mGroupID = iNull(dr("GroupID"), 0, True)
        mClientID = iNull(dr("ClientID"), 0, True)
        mGroupName = sNull(dr("GroupName"), 0, True)
        mArcCommittee = bNull(dr("ArcCommittee"), 0, True)
        mIncludeInBeneficialOwnerFilings = bNull(dr("IncludeInBeneficialOwnerFilings"), 0, True)
    End Sub
    ''' <summary>
    ''' The public name differs from the field: ContactGroupID reads and writes mGroupID. Save
    ''' overwrites that field after a successful call.
    ''' </summary>
    Public Property ContactGroupID As Integer
        Get
            Return mGroupID
        End Get
        Set(value As Integer)
            mGroupID = value
        End Set
    End Property
    Public Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property
    Public Property GroupName As String
        Get
            Return mGroupName
        End Get
        Set(value As String)
            mGroupName = value
        End Set
    End Property
    Public Property ArcCommittee As Boolean
        Get
            Return mArcCommittee
        End Get
        Set(value As Boolean)
            mArcCommittee = value
        End Set
    End Property
    Public Property IncludeInBeneficialOwnerFilings As Boolean
        Get
            Return mIncludeInBeneficialOwnerFilings
        End Get
        Set(value As Boolean)
            mIncludeInBeneficialOwnerFilings = value
        End Set
    End Property
    ''' <summary>
    ''' Sends the group's fields to SaveClientContactGroup and, on success, takes the new GroupID
    ''' from the output parameter. It returns False with ermsg filled either by ExecuteSP or by the
    ''' caught exception's message, and it leaves mGroupID unchanged in that case.
    ''' </summary>
    Public Function Save(ByRef ermsg As String) As Boolean
        Try
            Dim Params As OleDbParameter()
            ' The parameters are collected in an ArrayList and turned into an OleDbParameter array
            ' with ToArray(GetType(OleDbParameter)). The order matters because Save later reads
            ' the last element as @NewID. @GroupName is sized at 200.
            Params = New ArrayList From {
                BuildParam.BuildParam(OleDbType.Integer, mGroupID, "@GroupID", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.VarChar, mGroupName, "@GroupName", ParameterDirection.Input, 200),
                BuildParam.BuildParam(OleDbType.Boolean, mArcCommittee, "@ArcCommittee", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.Boolean, mIncludeInBeneficialOwnerFilings, "@IncludeInBeneficialOwnerFilings", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.Integer, mUserRefID, "@UserID", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
            }.ToArray(GetType(OleDbParameter))

            ' Globals.DT must already be set, by the third constructor or elsewhere. If it is
            ' Nothing, this line throws, the Catch turns that into ermsg, and Save returns False.
            If Not Globals.DT.ExecuteSP("[SaveClientContactGroup]", Params, ermsg) Then Return False
            ' Reads the output value from the last parameter, so @NewID must stay last in the list
            ' above. For example, if the procedure sets @NewID to 42, ContactGroupID becomes 42
            ' after the call.
            mGroupID = iNull(Params(Params.Count - 1).Value, 0, True)
        Catch ex As Exception
            ermsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Formatting the group as text shows its GroupName, which is an empty string for a new group.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mGroupName
    End Function
End Class
