' Holds one third-party contact record and moves it between a database row and SQL statements. An
' instance is built either empty or from a DataRow whose columns are read one by one into private
' fields, which plain properties expose unchanged. Save then picks INSERT or UPDATE on the
' ThirdPartyContacts table by whether the ID is positive, building the statement text from the
' same fields and stamping the current user from Globals. Callers edit properties between loading
' and saving, and no property validates its value.
Imports AlmeVo
Imports SharedObjects
Imports CaliberData

Public Class ThirdPartyContact
    ''' <summary>
    ''' Stored as its integer value in the RefType column: Unit is 0 and CommonArea is 1, so
    ''' reordering these members changes how existing rows are read.
    ''' </summary>
    Public Enum ReferenceTypes
        Unit
        CommonArea
    End Enum

    ''' <summary>
    ''' Database key; zero or negative marks a contact not yet inserted, which is what Save tests to
    ''' choose INSERT over UPDATE.
    ''' </summary>
    Private mID As Integer
    ''' <summary>
    ''' Read together with mRefID, which holds the ID of the record of this kind that the contact
    ''' belongs to.
    ''' </summary>
    Private mRefType As ReferenceTypes
    Private mRefID As Integer
    Private mShow As Boolean
    Private mName As String
    Private mPosition As String
    Private mCompany As String
    Private mPhone As String
    Private mEmail As String
    Private mAddress1 As String
    Private mAddress2 As String
    Private mCity As String
    Private mState As String
    ''' <summary>
    ''' Read from and written to the ZipCode column, not a column named Zip.
    ''' </summary>
    Private mZip As String
    Private mCountry As String
    Private mAllowAccess As Boolean
    Private mUserID As String
    Private mPassword As String
    Private mSendLetters As Boolean
    ''' <summary>
    ''' Kept as a raw integer that is only loaded and saved; nothing here gives its values a
    ''' meaning.
    ''' </summary>
    Private mNameOption As Integer

    Public Property NameOption As Integer
        Get
            Return mNameOption
        End Get
        Set(value As Integer)
            mNameOption = value
        End Set
    End Property

    Public Property ID As Integer
        Get
            Return mID
        End Get
        Set(value As Integer)
            mID = value
        End Set
    End Property

    Public Property RefType As ReferenceTypes
        Get
            Return mRefType
        End Get
        Set(value As ReferenceTypes)
            mRefType = value
        End Set
    End Property

    Public Property RefID As Integer
        Get
            Return mRefID
        End Get
        Set(value As Integer)
            mRefID = value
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

    Public Property Name As String
        Get
            Return mName
        End Get
        Set(value As String)
            mName = value
        End Set
    End Property

    Public Property Position As String
        Get
            Return mPosition
        End Get
        Set(value As String)
            mPosition = value
        End Set
    End Property

    Public Property Company As String
        Get
            Return mCompany
        End Get
        Set(value As String)
            mCompany = value
        End Set
    End Property

    Public Property Phone As String
        Get
            Return mPhone
        End Get
        Set(value As String)
            mPhone = value
        End Set
    End Property

    Public Property Email As String
        Get
            Return mEmail
        End Get
        Set(value As String)
            mEmail = value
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

    Public Property Zip As String
        Get
            Return mZip
        End Get
        Set(value As String)
            mZip = value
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

    Public Property AllowAccess As Boolean
        Get
            Return mAllowAccess
        End Get
        Set(value As Boolean)
            mAllowAccess = value
        End Set
    End Property

    Public Property UserID As String
        Get
            Return mUserID
        End Get
        Set(value As String)
            mUserID = value
        End Set
    End Property

    Public Property Password As String
        Get
            Return mPassword
        End Get
        Set(value As String)
            mPassword = value
        End Set
    End Property

    Public Property SendLetters As Boolean
        Get
            Return mSendLetters
        End Get
        Set(value As Boolean)
            mSendLetters = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the name alone, so anything that displays the object through ToString shows the
    ''' contact's name, or nothing when it is unset.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mName
    End Function

    ''' <summary>
    ''' Leaves every field at its default, so ID is 0 and a later Save inserts a new row.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Each column is read by name, so the row must carry every column listed here or the DataRow
    ''' indexer throws. ThirdPartyContactID fills ID, which lets a loaded contact update its own row
    ''' when saved. Values pass through the xNullFunctions helpers with 0 as the second argument,
    ''' while Save passes 1.
    ''' </summary>
    Public Sub New(dr As DataRow)
        mID = CInt(xNullFunctions.iNull(dr("ThirdPartyContactID"), 0, True))
        ' The stored integer is cast straight to the enum and CType does not check it, so a value
        ' other than 0 or 1 is kept as an unnamed ReferenceTypes value.
        mRefType = CType(CInt(xNullFunctions.iNull(dr("RefType"), 0, True)), ReferenceTypes)
        mRefID = CInt(xNullFunctions.iNull(dr("RefID"), 0, True))
        mShow = CBool(xNullFunctions.bNull(dr("Show"), 0, True))
        mName = xNullFunctions.sNull(dr("Name"), 0, True)
        mNameOption = CInt(xNullFunctions.iNull(dr("NameOption"), 0, True))
        mPosition = xNullFunctions.sNull(dr("Position"), 0, True)
        mCompany = xNullFunctions.sNull(dr("Company"), 0, True)
        mPhone = xNullFunctions.sNull(dr("Phone"), 0, True)
        mEmail = xNullFunctions.sNull(dr("Email"), 0, True)
        mAddress1 = xNullFunctions.sNull(dr("Address1"), 0, True)
        mAddress2 = xNullFunctions.sNull(dr("Address2"), 0, True)
        mCity = xNullFunctions.sNull(dr("City"), 0, True)
        mState = xNullFunctions.sNull(dr("State"), 0, True)
        mZip = xNullFunctions.sNull(dr("ZipCode"), 0, True)
        mCountry = xNullFunctions.sNull(dr("Country"), 0, True)
        mAllowAccess = CBool(xNullFunctions.bNull(dr("AllowAccess"), 0, True))
        mUserID = xNullFunctions.sNull(dr("UserID"), 0, True)
        mPassword = xNullFunctions.sNull(dr("Password"), 0, True)
        mSendLetters = CBool(xNullFunctions.bNull(dr("SendLetters"), 0, True))
    End Sub

    ''' <summary>
    ''' Writes the contact back: an ID of 0 or less runs an INSERT, and a positive ID runs an UPDATE
    ''' of the row with that ID. Field values are concatenated into the statement text after passing
    ''' through xNullFunctions with 1 as the second argument. eMsg is handed on to the data call and
    ''' never inspected here, so callers must check it after Save returns.
    ''' </summary>
    Public Sub Save(ByRef DT As CaliberData.Data, ByRef eMsg As String)
        Dim Q As String = ""
        ' For example, a contact built with New() has ID 0 and takes the INSERT branch, while one
        ' loaded from a row with ThirdPartyContactID 42 takes the UPDATE branch with WHERE
        ' ThirdPartyContactID = 42.
        If mID <= 0 Then
            ' The column list and the value list must stay in the same order, because values are
            ' matched by position. CreatedBy comes from the current user's RefID, and no creation
            ' time is written here.
            Q = "INSERT INTO ThirdPartyContacts (RefType, RefID, Show, Name, NameOption, Position, Company, Phone, Email, Address1, Address2, " &
                "City, State, ZipCode, Country, AllowAccess, UserID, Password, SendLetters, CreatedBy) VALUES (" &
                xNullFunctions.iNull(mRefType, 1, True) & ", " &
                xNullFunctions.iNull(mRefID, 1, True) & ", " &
                xNullFunctions.bNull(mShow, 1, True) & ", " &
                xNullFunctions.sNull(mName, 1, True) & ", " &
                xNullFunctions.iNull(mNameOption, 1, True) & ", " &
                xNullFunctions.sNull(mPosition, 1, True) & ", " &
                xNullFunctions.sNull(mCompany, 1, True) & ", " &
                xNullFunctions.sNull(mPhone, 1, True) & ", " &
                xNullFunctions.sNull(mEmail, 1, True) & ", " &
                xNullFunctions.sNull(mAddress1, 1, True) & ", " &
                xNullFunctions.sNull(mAddress2, 1, True) & ", " &
                xNullFunctions.sNull(mCity, 1, True) & ", " &
                xNullFunctions.sNull(mState, 1, True) & ", " &
                xNullFunctions.sNull(mZip, 1, True) & ", " &
                xNullFunctions.sNull(mCountry, 1, True) & ", " &
                xNullFunctions.bNull(mAllowAccess, 1, True) & ", " &
                xNullFunctions.sNull(mUserID, 1, True) & ", " &
                xNullFunctions.sNull(mPassword, 1, True) & ", " &
                xNullFunctions.bNull(mSendLetters, 1, True) & ", " &
                xNullFunctions.iNull(Globals.gUsr.RefID, 1, True) & ")"
            ' mID goes to InsertUnique along with the statement. The object becomes updatable by a
            ' later Save only if mID comes back positive; otherwise another call inserts a second
            ' row.
            DT.InsertUnique(Q, eMsg, mID)
        Else
            ' Rewrites every column, not just the changed ones, stamps LastModified with the local
            ' time from Now() and ModifiedBy with the current user's RefID, and leaves CreatedBy
            ' untouched.
            Q = "UPDATE ThirdPartyContacts SET RefType = " &
                xNullFunctions.iNull(mRefType, 1, True) & ", " &
                "RefID = " & xNullFunctions.iNull(mRefID, 1, True) & ", " &
                "Show = " & xNullFunctions.bNull(mShow, 1, True) & ", " &
                "Name = " & xNullFunctions.sNull(mName, 1, True) & ", " &
                "NameOption = " & xNullFunctions.iNull(mNameOption, 1, True) & ", " &
                "Position = " & xNullFunctions.sNull(mPosition, 1, True) & ", " &
                "Company = " & xNullFunctions.sNull(mCompany, 1, True) & ", " &
                "Phone = " & xNullFunctions.sNull(mPhone, 1, True) & ", " &
                "Email = " & xNullFunctions.sNull(mEmail, 1, True) & ", " &
                "Address1 = " & xNullFunctions.sNull(mAddress1, 1, True) & ", " &
                "Address2 = " & xNullFunctions.sNull(mAddress2, 1, True) & ", " &
                "City = " & xNullFunctions.sNull(mCity, 1, True) & ", " &
                "State = " & xNullFunctions.sNull(mState, 1, True) & ", " &
                "ZipCode = " & xNullFunctions.sNull(mZip, 1, True) & ", " &
                "Country = " & xNullFunctions.sNull(mCountry, 1, True) & ", " &
                "AllowAccess = " & xNullFunctions.bNull(mAllowAccess, 1, True) & ", " &
                "UserID = " & xNullFunctions.sNull(mUserID, 1, True) & ", " &
                "Password = " & xNullFunctions.sNull(mPassword, 1, True) & ", " &
                "SendLetters = " & xNullFunctions.bNull(mSendLetters, 1, True) & ", " &
                "LastModified = " & xNullFunctions.dNull(Now(), 1, True) & ", " &
                "ModifiedBy = " & xNullFunctions.iNull(Globals.gUsr.RefID, 1, True) & " " &
                "WHERE ThirdPartyContactID = " & xNullFunctions.iNull(mID, 1, True)

            ' If no row with this ID exists any longer, the UPDATE matches nothing, and nothing
            ' here checks how many rows changed.
            DT.Update(Q, eMsg)
        End If
    End Sub
End Class
