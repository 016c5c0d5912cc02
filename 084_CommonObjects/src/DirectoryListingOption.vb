' Holds one set of listing display options (which people, address parts, contact fields and dates
' to show, plus a column order and a sort key) and saves it through a stored procedure. An
' instance is built either from a listing object type, which applies fixed presets for two types,
' or from a DataRow whose columns are read by name. Save turns the fields into OleDb parameters
' through LoadDBParams, runs SaveDirectoryListingOptions, and on a first save copies the generated
' ID back from the trailing output parameter. The private fields are the shared state: both
' constructors write them and LoadDBParams reads them directly, so whatever value a field holds at
' Save time is what gets sent.
Imports System.Data.OleDb
Imports AlmeVo
Imports SharedObjects
Public Class DirectoryListingOption

    Private mOptionID As Integer
    Private mListingObjectType As AlmeVo.Enums.ObjectTypes
    Private mClientID As Integer
    Private mClientContactGroupID As Integer
    ''' <summary>
    ''' The initializers on these flags are the defaults for every instance, and they are all that
    ''' apply when the type-based constructor gets a type other than the two it presets.
    ''' </summary>
    Private mShow As Boolean = False
    Private mName As Boolean = True
    Private mNameFirstLast As Boolean
    Private mPrimaryOwner As Boolean = True
    Private mAllOtherOwners As Boolean
    Private mPrimaryOccupant As Boolean
    Private mAllOtherOccupants As Boolean
    Private mFamilyMembers As Boolean = False
    Private mThirdParties As Boolean
    Private mSplitSpouse As Boolean
    Private mUnitAddress As Boolean = True
    Private mUnitAddress1 As Boolean = True
    Private mUnitAddress2 As Boolean
    Private mUnitUnitNumber As Boolean = True
    Private mUnitLotNumber As Boolean = True
    Private mUnitCity As Boolean
    Private mUnitState As Boolean
    Private mUnitZipCode As Boolean
    Private mUnitCountry As Boolean
    Private mUnitAddressOneLine As Boolean = True
    Private mMailingAddress As Boolean
    Private mMailingAddress1 As Boolean
    Private mMailingAddress2 As Boolean
    Private mMailingUnitNumber As Boolean
    Private mMailingLotNumber As Boolean
    Private mMailingCity As Boolean
    Private mMailingState As Boolean
    Private mMailingZipCode As Boolean
    Private mMailingCountry As Boolean
    Private mMailingAddressOneLine As Boolean
    Private mPhone As Boolean = True
    Private mEmail As Boolean = True
    Private mPhoto As Boolean
    Private mTitle As Boolean
    Private mStartDate As Boolean
    Private mEndDate As Boolean
    Private mDateRange As Boolean
    ''' <summary>
    ''' A pipe-separated list of column tokens, for example "name|unitaddress|phone|email" from the
    ''' directory preset; it stays Nothing unless a preset or the DataRow sets it.
    ''' </summary>
    Private mColumnOrder As String
    Private mOrderBy As String
    Private mOwnersCanView As Boolean

    Public Property OptionID As Integer
        Get
            Return mOptionID
        End Get
        Set(value As Integer)
            mOptionID = value
        End Set
    End Property
    Public Property ListingObjectType As AlmeVo.Enums.ObjectTypes
        Get
            Return mListingObjectType
        End Get
        Set(value As AlmeVo.Enums.ObjectTypes)
            mListingObjectType = value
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
    Public Property ClientContactGroupID As Integer
        Get
            Return mClientContactGroupID
        End Get
        Set(value As Integer)
            mClientContactGroupID = value
        End Set
    End Property
    Public Property Show As Boolean
        Get
            Return mShow
        End Get
        Set(value As Boolean)
            mShow = value
        End Set
    End Property

    Public Property Name As Boolean
        Get
            Return mName
        End Get
        Set(value As Boolean)
            mName = value
        End Set
    End Property
    Public Property NameFirstLast As Boolean
        Get
            Return mNameFirstLast
        End Get
        Set(value As Boolean)
            mNameFirstLast = value
        End Set
    End Property
    Public Property PrimaryOwner As Boolean
        Get
            Return mPrimaryOwner
        End Get
        Set(value As Boolean)
            mPrimaryOwner = value
        End Set
    End Property
    Public Property AllOtherOwners As Boolean
        Get
            Return mAllOtherOwners
        End Get
        Set(value As Boolean)
            mAllOtherOwners = value
        End Set
    End Property
    Public Property PrimaryOccupant As Boolean
        Get
            Return mPrimaryOccupant
        End Get
        Set(value As Boolean)
            mPrimaryOccupant = value
        End Set
    End Property
    Public Property AllOtherOccupants As Boolean
        Get
            Return mAllOtherOccupants
        End Get
        Set(value As Boolean)
            mAllOtherOccupants = value
        End Set
    End Property
    Public Property ThirdParties As Boolean
        Get
            Return mThirdParties
        End Get
        Set(value As Boolean)
            mThirdParties = value
        End Set
    End Property
    Public Property SplitSpouse As Boolean
        Get
            Return mSplitSpouse
        End Get
        Set(value As Boolean)
            mSplitSpouse = value
        End Set
    End Property


    Public Property UnitAddress As Boolean
        Get
            Return mUnitAddress
        End Get
        Set(value As Boolean)
            mUnitAddress = value
        End Set
    End Property
    Public Property UnitAddress1 As Boolean
        Get
            Return mUnitAddress1
        End Get
        Set(value As Boolean)
            mUnitAddress1 = value
        End Set
    End Property
    Public Property UnitAddress2 As Boolean
        Get
            Return mUnitAddress2
        End Get
        Set(value As Boolean)
            mUnitAddress2 = value
        End Set
    End Property
    Public Property UnitUnitNumber As Boolean
        Get
            Return mUnitUnitNumber
        End Get
        Set(value As Boolean)
            mUnitUnitNumber = value
        End Set
    End Property
    Public Property UnitLotNumber As Boolean
        Get
            Return mUnitLotNumber
        End Get
        Set(value As Boolean)
            mUnitLotNumber = value
        End Set
    End Property
    Public Property UnitCity As Boolean
        Get
            Return mUnitCity
        End Get
        Set(value As Boolean)
            mUnitCity = value
        End Set
    End Property
    Public Property UnitState As Boolean
        Get
            Return mUnitState
        End Get
        Set(value As Boolean)
            mUnitState = value
        End Set
    End Property
    Public Property UnitZipCode As Boolean
        Get
            Return mUnitZipCode
        End Get
        Set(value As Boolean)
            mUnitZipCode = value
        End Set
    End Property
    Public Property UnitCountry As Boolean
        Get
            Return mUnitCountry
        End Get
        Set(value As Boolean)
            mUnitCountry = value
        End Set
    End Property
    Public Property UnitAddressOneLine As Boolean
        Get
            Return mUnitAddressOneLine
        End Get
        Set(value As Boolean)
            mUnitAddressOneLine = value
        End Set
    End Property

    Public Property MailingAddress As Boolean
        Get
            Return mMailingAddress
        End Get
        Set(value As Boolean)
            mMailingAddress = value
        End Set
    End Property
    Public Property MailingAddress1 As Boolean
        Get
            Return mMailingAddress1
        End Get
        Set(value As Boolean)
            mMailingAddress1 = value
        End Set
    End Property
    Public Property MailingAddress2 As Boolean
        Get
            Return mMailingAddress2
        End Get
        Set(value As Boolean)
            mMailingAddress2 = value
        End Set
    End Property
    Public Property MailingUnitNumber As Boolean
        Get
            Return mMailingUnitNumber
        End Get
        Set(value As Boolean)
            mMailingUnitNumber = value
        End Set
    End Property
    Public Property MailingLotNumber As Boolean
        Get
            Return mMailingLotNumber
        End Get
        Set(value As Boolean)
            mMailingLotNumber = value
        End Set
    End Property
    Public Property MailingCity As Boolean
        Get
            Return mMailingCity
        End Get
        Set(value As Boolean)
            mMailingCity = value
        End Set
    End Property
    Public Property MailingState As Boolean
        Get
            Return mMailingState
        End Get
        Set(value As Boolean)
            mMailingState = value
        End Set
    End Property
    Public Property MailingZipCode As Boolean
        Get
            Return mMailingZipCode
        End Get
        Set(value As Boolean)
            mMailingZipCode = value
        End Set
    End Property
    Public Property MailingCountry As Boolean
        Get
            Return mMailingCountry
        End Get
        Set(value As Boolean)
            mMailingCountry = value
        End Set
    End Property
    Public Property MailingAddressOneLine As Boolean
        Get
            Return mMailingAddressOneLine
        End Get
        Set(value As Boolean)
            mMailingAddressOneLine = value
        End Set
    End Property

    Public Property Phone As Boolean
        Get
            Return mPhone
        End Get
        Set(value As Boolean)
            mPhone = value
        End Set
    End Property
    Public Property Email As Boolean
        Get
            Return mEmail
        End Get
        Set(value As Boolean)
            mEmail = value
        End Set
    End Property
    Public Property Photo As Boolean
        Get
            Return mPhoto
        End Get
        Set(value As Boolean)
            mPhoto = value
        End Set
    End Property
    Public Property Title As Boolean
        Get
            Return mTitle
        End Get
        Set(value As Boolean)
            mTitle = value
        End Set
    End Property

    Public Property StartDate As Boolean
        Get
            Return mStartDate
        End Get
        Set(value As Boolean)
            mStartDate = value
        End Set
    End Property
    Public Property EndDate As Boolean
        Get
            Return mEndDate
        End Get
        Set(value As Boolean)
            mEndDate = value
        End Set
    End Property
    Public Property DateRange As Boolean
        Get
            Return mDateRange
        End Get
        Set(value As Boolean)
            mDateRange = value
        End Set
    End Property


    Public Property ColumnOrder As String
        Get
            Return mColumnOrder
        End Get
        Set(value As String)
            mColumnOrder = value
        End Set
    End Property
    Public Property OrderBy As String
        Get
            Return mOrderBy
        End Get
        Set(value As String)
            mOrderBy = value
        End Set
    End Property
    ''' <summary>
    ''' Only filled from a DataRow whose table has an OwnersCanView column; otherwise it keeps
    ''' False, and that value is still sent to the procedure on Save.
    ''' </summary>
    Public Property OwnersCanView As Boolean
        Get
            Return mOwnersCanView
        End Get
        Set(value As Boolean)
            mOwnersCanView = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a new, unsaved option with OptionID left at 0, so the first Save takes the ID the
    ''' procedure returns.
    ''' </summary>
    Sub New(listingObjType As AlmeVo.Enums.ObjectTypes)
        ListingObjectType = listingObjType
        ' For a directory listing, most of these assignments repeat the field initializers; the
        ' ones that change the result are Show becoming True and the column order and sort key
        ' being filled.
        If listingObjType = AlmeVo.Enums.ObjectTypes.MgmtCoContactDirListing Then

            Show = True
            Name = True
            NameFirstLast = False
            PrimaryOwner = True
            UnitAddress = True
            UnitAddress1 = True
            UnitUnitNumber = True
            UnitLotNumber = True
            UnitAddressOneLine = True
            Phone = True
            Email = True
            ' The tokens are separated by "|" and their order is the column order; this preset
            ' sorts by "lastname" rather than "name".
            ColumnOrder = "name|unitaddress|phone|email"
            OrderBy = "lastname"
        Else
            ' Any other listing type matches neither branch and ends up with Show False and with
            ' ColumnOrder and OrderBy left as Nothing.
            If listingObjType = AlmeVo.Enums.ObjectTypes.MgmtCoContactOffListing Then

                Show = True
                Name = True
                NameFirstLast = False
                PrimaryOwner = True
                UnitAddress = True
                UnitAddress1 = True
                UnitUnitNumber = True
                UnitLotNumber = True
                UnitAddressOneLine = True
                ' Unlike the directory preset, this one also turns on title and the three date
                ' flags, and its column list uses "address" and "term" tokens in place of
                ' "unitaddress".
                Title = True
                StartDate = True
                EndDate = True
                DateRange = True
                Phone = True
                Email = True
                ColumnOrder = "name|address|title|term|phone|email"
                OrderBy = "name"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads a stored option from a row; every column except OwnersCanView is read by name, so a
    ''' row whose table lacks any of them makes the DataRow indexer throw before the object is
    ''' complete.
    ''' </summary>
    Sub New(dr As DataRow)

        OptionID = xNullFunctions.iNull(dr("OptionID"), 0, True)
        ' The integer from iNull is turned into the enum implicitly, and VB enums accept any
        ' underlying number, so a stored value with no matching member passes through without
        ' error.
        ListingObjectType = xNullFunctions.iNull(dr("ListingObjectType"), 0, True)
        ClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)

        ClientContactGroupID = xNullFunctions.iNull(dr("ClientContactGroupID"), 0, True)
        Show = xNullFunctions.bNull(dr("Show"), 0, True)

        Name = xNullFunctions.bNull(dr("Name"), 0, True)
        NameFirstLast = xNullFunctions.bNull(dr("NameFirstLast"), 0, True)

        PrimaryOwner = xNullFunctions.bNull(dr("PrimaryOwner"), 0, True)
        AllOtherOwners = xNullFunctions.bNull(dr("AllOtherOwners"), 0, True)

        PrimaryOccupant = xNullFunctions.bNull(dr("PrimaryOccupant"), 0, True)
        AllOtherOccupants = xNullFunctions.bNull(dr("AllOtherOccupants"), 0, True)

        ' Written straight to the field because no property exists for it; this is the only place
        ' mFamilyMembers gets a value other than False.
        mFamilyMembers = xNullFunctions.bNull(dr("FamilyMembers"), 0, True)
        ThirdParties = xNullFunctions.bNull(dr("ThirdParties"), 0, True)
        SplitSpouse = xNullFunctions.bNull(dr("SplitSpouse"), 0, True)

        UnitAddress = xNullFunctions.bNull(dr("UnitAddress"), 0, True)
        UnitAddress1 = xNullFunctions.bNull(dr("UnitAddress1"), 0, True)
        UnitAddress2 = xNullFunctions.bNull(dr("UnitAddress2"), 0, True)
        UnitUnitNumber = xNullFunctions.bNull(dr("UnitUnitNumber"), 0, True)
        UnitLotNumber = xNullFunctions.bNull(dr("UnitLotNumber"), 0, True)
        UnitCity = xNullFunctions.bNull(dr("UnitCity"), 0, True)
        UnitState = xNullFunctions.bNull(dr("UnitState"), 0, True)
        UnitZipCode = xNullFunctions.bNull(dr("UnitZipCode"), 0, True)
        UnitCountry = xNullFunctions.bNull(dr("UnitCountry"), 0, True)
        UnitAddressOneLine = xNullFunctions.bNull(dr("UnitAddressOneLine"), 0, True)

        MailingAddress = xNullFunctions.bNull(dr("MailingAddress"), 0, True)
        MailingAddress1 = xNullFunctions.bNull(dr("MailingAddress1"), 0, True)
        MailingAddress2 = xNullFunctions.bNull(dr("MailingAddress2"), 0, True)
        MailingUnitNumber = xNullFunctions.bNull(dr("MailingUnitNumber"), 0, True)
        MailingLotNumber = xNullFunctions.bNull(dr("MailingLotNumber"), 0, True)
        MailingCity = xNullFunctions.bNull(dr("MailingCity"), 0, True)
        MailingState = xNullFunctions.bNull(dr("MailingState"), 0, True)
        MailingZipCode = xNullFunctions.bNull(dr("MailingZipCode"), 0, True)
        MailingCountry = xNullFunctions.bNull(dr("MailingCountry"), 0, True)
        MailingAddressOneLine = xNullFunctions.bNull(dr("MailingAddressOneLine"), 0, True)

        Phone = xNullFunctions.bNull(dr("Phone"), 0, True)
        Email = xNullFunctions.bNull(dr("Email"), 0, True)
        Photo = xNullFunctions.bNull(dr("Photo"), 0, True)

        Title = xNullFunctions.bNull(dr("Title"), 0, True)

        StartDate = xNullFunctions.bNull(dr("StartDate"), 0, True)
        EndDate = xNullFunctions.bNull(dr("EndDate"), 0, True)
        DateRange = xNullFunctions.bNull(dr("DateRange"), 0, True)

        ' The two string settings pass through sNull the same way the flags pass through bNull,
        ' with the same extra arguments.
        ColumnOrder = xNullFunctions.sNull(dr("ColumnOrder"), 0, True)
        OrderBy = xNullFunctions.sNull(dr("OrderBy"), 0, True)

        ' Guarded so rows from a table without the OwnersCanView column still load, keeping the
        ' field's False default.
        If dr.Table.Columns.Contains("OwnersCanView") Then
            OwnersCanView = xNullFunctions.bNull(dr("OwnersCanView"), 0, True)

        End If
    End Sub
    Private Function LoadDBParams() As OleDB.OleDbParameter()

        ' @NewID has to stay the last entry, because Save finds it by position (index p.Length -
        ' 1, which is 45 with 46 entries) and not by name; adding a parameter after it would make
        ' Save read the wrong value.
        Dim p As New ArrayList From {BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Integer, mListingObjectType, "@ListingObjectType", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Integer, mClientContactGroupID, "@ClientContactGroupID", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Integer, mOptionID, "@OptionID", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mShow, "@Show", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mName, "@Name", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mNameFirstLast, "@NameFirstLast", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mPrimaryOwner, "@PrimaryOwner", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mAllOtherOwners, "@AllOtherOwners", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mPrimaryOccupant, "@PrimaryOccupant", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mAllOtherOccupants, "@AllOtherOccupants", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mFamilyMembers, "@FamilyMembers", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mThirdParties, "@ThirdParties", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mSplitSpouse, "@SplitSpouse", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mUnitAddress, "@UnitAddress", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mUnitAddress1, "@UnitAddress1", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mUnitAddress2, "@UnitAddress2", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mUnitUnitNumber, "@UnitUnitNumber", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mUnitLotNumber, "@UnitLotNumber", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mUnitCity, "@UnitCity", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mUnitState, "@UnitState", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mUnitZipCode, "@UnitZipCode", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mUnitCountry, "@UnitCountry", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mUnitAddressOneLine, "@UnitAddressOneLine", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mMailingAddress, "@MailingAddress", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mMailingAddress1, "@MailingAddress1", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mMailingAddress2, "@MailingAddress2", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mMailingUnitNumber, "@MailingUnitNumber", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mMailingLotNumber, "@MailingLotNumber", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mMailingCity, "@MailingCity", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mMailingState, "@MailingState", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mMailingZipCode, "@MailingZipCode", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mMailingCountry, "@MailingCountry", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mMailingAddressOneLine, "@MailingAddressOneLine", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mPhone, "@Phone", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mEmail, "@Email", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mPhoto, "@Photo", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mTitle, "@Title", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mStartDate, "@StartDate", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mEndDate, "@EndDate", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mDateRange, "@DateRange", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.LongVarChar, mColumnOrder, "@ColumnOrder", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.LongVarChar, mOrderBy, "@OrderBy", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Boolean, mOwnersCanView, "@OwnersCanView", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Integer, Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
                            BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)}
        ' ArrayList.ToArray(Type) creates an array whose element type is OleDbParameter, which is
        ' what allows the untyped list to come back as the declared parameter array.
        Return p.ToArray(GetType(OleDB.OleDbParameter))

    End Function
    ''' <summary>
    ''' Returns True on success, and it fills eMsg on both failure paths. A failure reported by
    ''' ExecuteSP also shows a message box, while an exception only sets eMsg, so a caller that
    ''' wants the text shown in both cases must display eMsg itself.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Try
            ' The array is kept in a local so the same parameter objects, including the output one
            ' the procedure fills in, can be read after the call.
            Dim p = LoadDBParams()
            ' ExecuteSP gives back a success flag and writes any error text into eMsg, and that
            ' text is then shown before returning False.
            If Not Globals.DT.ExecuteSP("SaveDirectoryListingOptions", p, eMsg) Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                Return False
            End If
            ' Only an unsaved option takes the generated ID. For example, with mOptionID = 0 and
            ' @NewID coming back as 57, the option becomes 57; with mOptionID = 12 it stays 12
            ' whatever @NewID holds.
            If mOptionID <= 0 Then
                ' The last element of the array is the @NewID output; its Value passes through
                ' iNull with 0, so the ID here comes from that parameter after the procedure has
                ' run.
                mOptionID = xNullFunctions.iNull(p(p.Length - 1).Value, 0, True)
            End If
            Return True
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function
End Class
