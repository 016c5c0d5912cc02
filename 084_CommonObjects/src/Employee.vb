' Holds one employee record in memory and moves it between a database row and the SaveEmployee
' stored procedure. PopulateNew copies a row into the fields. The row comes either from a caller's
' DataRow, with division links taken from a DataSet, or from a row fetched by employee ID, and
' optional columns are read only when present. Save pushes the fields out through LoadDBParams,
' then rewrites the division links, the signature image and, when asked, the cost-center links, in
' that order. Private loaders fill the role properties, the signature bitmap and the cost centers
' on demand, while mState and mSignatureChanged track what Save still has to write.
Imports CommonClasses
Imports AlmeVo
Imports SharedObjects
Public Class Employee
    Private mEmployeeID As Int32
    Private mDivisionID As Int32
    Private mPrefix As String = ""
    Private mFirstName As String = ""
    Private mLastName As String = ""
    Private mSuffix As String = ""
    Private mRoleID As Int32
    Private mUsername As String = ""
    Private mPassword As String = ""
    ''' <summary>
    ''' Starts as an empty Address so LoadDBParams can read its parts even for a new employee.
    ''' PopulateNew replaces it with a fresh instance built from the row.
    ''' </summary>
    Private mAddress As CommonClasses.Address = New CommonClasses.Address()
    Private mPhone As String = ""
    Private mMobile As String = ""
    Private mFax As String = ""
    Private mEmail As String = ""
    Private mCompany As String = ""
    Private mIsManager As Boolean
    Private mLastLoggedIn As Date
    Private mAllData As Boolean
    Private mNotifyUserID As Int32
    Private mExternalID As Int32
    ''' <summary>
    ''' Decoded signature image, left Nothing until the Signature getter or SetSignature fills it.
    ''' </summary>
    Private mSignature As Bitmap
    Private mSignatureChanged As Boolean = False
    ''' <summary>
    ''' Encoded signature bytes. This array, not the bitmap, is what Save uploads when
    ''' mSignatureChanged is True.
    ''' </summary>
    Private mSigBin As Byte()
    ''' <summary>
    ''' Filled by LoadRoleProperties with RolePropertyName strings. The same list instance is
    ''' cleared and refilled, never replaced, so references handed out by AllowedRoleProperties stay
    ''' live.
    ''' </summary>
    Private arAllowedRoleProperties As ArrayList = New ArrayList
    Private mCoveringUserID As Int32
    ''' <summary>
    ''' Starts as NoChange. Only the parameterless constructor marks it New, and PopulateNew and a
    ''' fully successful Save reset it to NoChange.
    ''' </summary>
    Private mState As Enums.ObjectStates = Enums.ObjectStates.NoChange
    Private mTitle As String = ""
    Private mAuthCheckSigner As Boolean = False
    Private mActive As Boolean = True
    Private mAssignedDivisions As Boolean = False
    ''' <summary>
    ''' Stays Nothing until the DataSet constructor fills it or the DivisionIDs getter creates an
    ''' empty list.
    ''' </summary>
    Private mDivisionIDs As ArrayList
    Private mAssignedCostCenters As New List(Of Int32)
    Private mHasInvoices As Boolean = False
    Private mUseDefaultEmailClient As Boolean = False
    ''' <summary>
    ''' Backs the SupportSiteUser property and maps to the SupportSiteUser column and parameter; a
    ''' new employee starts with True.
    ''' </summary>
    Private mSupportSiteLogin As Boolean = True
    Private mSupportSiteAdmin As Boolean = False
    Private mAssignByCostCenters As Boolean
    ''' <summary>
    ''' Returns and replaces the list reference itself, so a caller that edits the returned list
    ''' changes what Save inserts into LinkUserToCostCenter.
    ''' </summary>
    Public Property AssignedCostCenters() As List(Of Int32)
        Get
            Return mAssignedCostCenters
        End Get
        Set(ByVal value As List(Of Int32))
            mAssignedCostCenters = value
        End Set
    End Property

    Public Property AssignByCostCenters() As Boolean
        Get
            Return mAssignByCostCenters
        End Get
        Set(ByVal value As Boolean)
            mAssignByCostCenters = value
        End Set
    End Property

    Public Property EmployeeID() As Int32
        Get
            Return mEmployeeID
        End Get
        Set(ByVal Value As Int32)
            mEmployeeID = Value
        End Set
    End Property

    Public ReadOnly Property HasInvoices() As Boolean
        Get
            Return mHasInvoices
        End Get
    End Property

    Public Property DivisionIDs() As ArrayList
        Get
            ' Created lazily so callers can add IDs and Save can iterate without a Nothing check.
            ' Save converts each element to Integer, so only numeric values belong here.
            If mDivisionIDs Is Nothing Then
                mDivisionIDs = New ArrayList
            End If
            Return mDivisionIDs
        End Get
        Set(ByVal Value As ArrayList)
            mDivisionIDs = Value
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


    Public Property Username() As String
        Get
            Return mUsername
        End Get
        Set(ByVal Value As String)
            mUsername = Value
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


    Public Property RoleID() As Int32
        Get
            Return mRoleID
        End Get
        Set(ByVal Value As Int32)
            mRoleID = Value
            ' Setting the role reloads AllowedRoleProperties at once, using the current Active
            ' value. If the employee is inactive the list is just cleared, and changing Active
            ' afterwards does not reload it. PopulateNew writes mRoleID directly, so loading a row
            ' does not trigger this.
            LoadRoleProperties()
        End Set
    End Property

    Public Property SupportSiteUser() As Boolean
        Get
            Return mSupportSiteLogin
        End Get
        Set(ByVal Value As Boolean)
            mSupportSiteLogin = Value
        End Set
    End Property

    Public Property SupportSiteAdmin() As Boolean
        Get
            Return mSupportSiteAdmin
        End Get
        Set(ByVal Value As Boolean)
            mSupportSiteAdmin = Value
        End Set
    End Property

    Public Property Address() As CommonClasses.Address
        Get
            Return mAddress
        End Get
        Set(ByVal Value As CommonClasses.Address)
            mAddress = Value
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
    Public Property IsManager() As Boolean
        Get
            Return mIsManager
        End Get
        Set(ByVal Value As Boolean)
            mIsManager = Value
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
    Public Property NotifyUserID() As Int32
        Get
            Return mNotifyUserID
        End Get
        Set(ByVal Value As Int32)
            mNotifyUserID = Value
        End Set
    End Property
    Public Property ExternalID() As Int32
        Get
            Return mExternalID
        End Get
        Set(ByVal Value As Int32)
            mExternalID = Value
        End Set
    End Property
    Public Property Signature() As Bitmap
        Get
            ' While no bitmap is held, every read calls GetSignature again, so an employee with no
            ' stored signature repeats the download on each access and still returns Nothing.
            If mSignature Is Nothing Then GetSignature()
            Return mSignature
        End Get
        Set(ByVal Value As Bitmap)
            mSignature = Value
        End Set
    End Property
    Public Property SignatureChanged() As Boolean
        Get
            Return mSignatureChanged
        End Get
        Set(ByVal Value As Boolean)
            mSignatureChanged = Value
        End Set
    End Property
    Public Property SigBin() As Byte()
        Get
            Return mSigBin
        End Get
        Set(ByVal value As Byte())
            mSigBin = value
        End Set
    End Property

    Public ReadOnly Property AllowedRoleProperties() As ArrayList
        Get
            Return arAllowedRoleProperties
        End Get
    End Property

    Public Property CoveringUserID() As Int32
        Get
            Return mCoveringUserID
        End Get
        Set(ByVal Value As Int32)
            mCoveringUserID = Value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return mTitle
        End Get
        Set(ByVal Value As String)
            mTitle = Value
        End Set
    End Property

    Public ReadOnly Property FullName() As String
        Get
            ' Trims the joined name, so an empty first name gives "Smith" rather than " Smith";
            ' DisplayNameFL below keeps the untrimmed form.
            Return (mFirstName & " " & mLastName).Trim
        End Get
    End Property

    Public ReadOnly Property DisplayNameFL() As String
        Get
            Return mFirstName & " " & mLastName
        End Get
    End Property
    Public ReadOnly Property DisplayNameLF() As String
        Get
            ' No trimming here: with an empty first name the result is "Smith, ", and ToString
            ' returns this same text.
            Return mLastName & ", " & mFirstName
        End Get
    End Property
    Public Overrides Function ToString() As String
        Return DisplayNameLF
    End Function

    Public Property AssignedDivisions() As Boolean
        Get
            Return mAssignedDivisions
        End Get
        Set(ByVal Value As Boolean)
            mAssignedDivisions = Value
        End Set
    End Property

    Public Property AuthCheckSigner() As Boolean
        Get
            Return mAuthCheckSigner
        End Get
        Set(ByVal Value As Boolean)
            mAuthCheckSigner = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the Boolean as an Int32 through VB conversions: True becomes -1, not 1, and any
    ''' nonzero value assigned sets mActive to True. For example, assigning 1 and reading it back
    ''' gives -1, so callers should test for nonzero rather than compare with 1.
    ''' </summary>
    Public Property Active() As Int32
        Get
            Return CType(mActive, Int32)
        End Get
        Set(ByVal Value As Int32)
            mActive = CType(Value, Boolean)
        End Set
    End Property

    Public Property UseDefaultEmailClient() As Boolean
        Get
            Return mUseDefaultEmailClient
        End Get
        Set(ByVal Value As Boolean)
            mUseDefaultEmailClient = Value
        End Set
    End Property

    Public Sub New()
        ' A blank employee with EmployeeID 0. Save treats any ID of zero or below as new and takes
        ' the generated ID from the procedure's output parameter.
        mState = Enums.ObjectStates.New
    End Sub

    Public Sub New(ByVal dr As DataRow, ByVal ds As DataSet)
        ' PopulateNew must run first, because the Divs filter below uses the EmployeeID it loads
        ' from the row.
        PopulateNew(dr)

        If ds Is Nothing = False Then
            mDivisionIDs = New ArrayList
            ' The DataSet must hold a Divs table with EmployeeID and DivisionID columns, and
            ' Select narrows it to this employee. When ds is Nothing, mDivisionIDs is left for the
            ' DivisionIDs getter to create empty.
            For Each drDiv As DataRow In ds.Tables("Divs").Select("EmployeeID = " & xNullFunctions.iNull(mEmployeeID, 0, True))
                mDivisionIDs.Add(xNullFunctions.iNull(drDiv("DivisionID"), 0, True))
            Next
        End If
    End Sub


    Public Sub New(ByVal EmployeeID As Int32)
        Dim sSQL As String = ""


        sSQL = "SELECT * FROM Employees WHERE EmployeeID = " & xNullFunctions.iNull(EmployeeID, 1, True)

        Dim dtEmployees As DataTable = Nothing, sError As String = Nothing

        ' Only the first returned row is used. If the call fails or no row matches, every field
        ' keeps its initial value, EmployeeID stays 0 and mState stays NoChange, so a later Save
        ' would treat the object as a new employee.
        If DT.SelectFillTable(sSQL, dtEmployees, sError, "Employees") = True Then
            For Each dr As DataRow In dtEmployees.Rows
                PopulateNew(dr)
                Exit Sub
            Next
        End If


    End Sub

    ''' <summary>
    ''' Columns read without a Contains check (the two IDs, the name parts, RoleID, the address
    ''' parts, Phone, Mobile, Fax, Email and Company) must exist, or the DataRow indexer throws. The
    ''' guarded columns keep the field's current value when absent.
    ''' </summary>
    Private Sub PopulateNew(ByVal dr As DataRow)
        mEmployeeID = xNullFunctions.iNull(dr("EmployeeID"), 0, True)
        mDivisionID = xNullFunctions.iNull(dr("DivisionID"), 0, True)
        mPrefix = xNullFunctions.sNull(dr("Prefix"), 0, True)
        mFirstName = xNullFunctions.sNull(dr("FirstName"), 0, True)
        mLastName = xNullFunctions.sNull(dr("LastName"), 0, True)
        mSuffix = xNullFunctions.sNull(dr("Suffix"), 0, True)
        mRoleID = xNullFunctions.iNull(dr("RoleID"), 0, True)

        If dr.Table.Columns.Contains("Username") Then
            mUsername = xNullFunctions.sNull(dr("Username"), 0, True)
        End If

        If dr.Table.Columns.Contains("Password") Then
            ' mPassword holds whatever Functions.DECRYPT64 returns, and LoadDBParams passes it
            ' back through Functions.ENCRYPT64. The two must stay inverse so that a load-then-save
            ' round trip keeps the stored value.
            mPassword = Functions.DECRYPT64(xNullFunctions.sNull(dr("Password"), 0, True))
        End If

        ' A new Address is built each time from an empty first argument and the six address
        ' columns in order. An Address reference a caller held from before is no longer the one
        ' this object saves.
        mAddress = New CommonClasses.Address("", xNullFunctions.sNull(dr("Address1"), 0, True), xNullFunctions.sNull(dr("Address2"), 0, True),
                               xNullFunctions.sNull(dr("City"), 0, True), xNullFunctions.sNull(dr("State"), 0, True),
                               xNullFunctions.sNull(dr("Zip"), 0, True), xNullFunctions.sNull(dr("Country"), 0, True))

        mPhone = xNullFunctions.sNull(dr("Phone"), 0, True)
        mMobile = xNullFunctions.sNull(dr("Mobile"), 0, True)
        mFax = xNullFunctions.sNull(dr("Fax"), 0, True)
        mEmail = xNullFunctions.sNull(dr("Email"), 0, True)
        mCompany = xNullFunctions.sNull(dr("Company"), 0, True)

        If dr.Table.Columns.Contains("IsManager") Then mIsManager = xNullFunctions.bNull(dr("IsManager"), 0, True)

        If dr.Table.Columns.Contains("LastLoggedIn") Then mLastLoggedIn = xNullFunctions.dNull(dr("LastLoggedIn"), 0, True)

        If dr.Table.Columns.Contains("AllData") Then mAllData = xNullFunctions.bNull(dr("AllData"), 0, True)

        If dr.Table.Columns.Contains("NotifyUserID") Then mNotifyUserID = xNullFunctions.iNull(dr("NotifyUserID"), 0, True)

        If dr.Table.Columns.Contains("ExternalID") Then mExternalID = xNullFunctions.iNull(dr("ExternalID"), 0, True)

        If dr.Table.Columns.Contains("CoveringUserID") Then mCoveringUserID = xNullFunctions.iNull(dr("CoveringUserID"), 0, True)

        If dr.Table.Columns.Contains("Title") Then mTitle = xNullFunctions.sNull(dr("Title"), 0, True)

        If dr.Table.Columns.Contains("AuthCheckSigner") Then mAuthCheckSigner = xNullFunctions.bNull(dr("AuthCheckSigner"), 0, True)

        If dr.Table.Columns.Contains("Active") Then mActive = xNullFunctions.bNull(dr("Active"), 0, True)

        If dr.Table.Columns.Contains("AssignedDivisions") Then mAssignedDivisions = xNullFunctions.bNull(dr("AssignedDivisions"), 0, True)
        If dr.Table.Columns.Contains("AssignByCostCenters") Then mAssignByCostCenters = xNullFunctions.bNull(dr("AssignByCostCenters"), 0, True)

        If dr.Table.Columns.Contains("HasInvoices") Then mHasInvoices = xNullFunctions.bNull(dr("HasInvoices"), 0, True)
        If dr.Table.Columns.Contains("SupportSiteUser") Then mSupportSiteLogin = xNullFunctions.bNull(dr("SupportSiteUser"), 0, True)
        If dr.Table.Columns.Contains("SupportSiteAdmin") Then mSupportSiteAdmin = xNullFunctions.bNull(dr("SupportSiteAdmin"), 0, True)
        If dr.Table.Columns.Contains("UseDefaultEmailClient") Then mUseDefaultEmailClient = xNullFunctions.bNull(dr("UseDefaultEmailClient"), 0, True)

        ' On a freshly constructed object the list is always empty, so cost centers are loaded
        ' whenever AssignByCostCenters is set. A failure there throws out of the constructor.
        If mAssignByCostCenters And mAssignedCostCenters.Count = 0 Then
            LoadAssignedCostCenters()
        End If


        ' Set last so that loading the row itself counts as no change.
        mState = Enums.ObjectStates.NoChange
    End Sub

    Private Function LoadDBParams() As OleDb.OleDbParameter()

        Dim ar As ArrayList = New ArrayList

        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mEmployeeID, "@EmployeeID", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mPrefix, "@Prefix", ParameterDirection.Input, 50))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mFirstName, "@FirstName", ParameterDirection.Input, 100))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mLastName, "@LastName", ParameterDirection.Input, 100))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mSuffix, "@Suffix", ParameterDirection.Input, 50))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mPhone, "@Phone", ParameterDirection.Input, 50))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mFax, "@Fax", ParameterDirection.Input, 50))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mMobile, "@Mobile", ParameterDirection.Input, 50))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mEmail, "@Email", ParameterDirection.Input, 200))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAddress.Address1, "@Address1", ParameterDirection.Input, 100))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAddress.Address2, "@Address2", ParameterDirection.Input, 100))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAddress.City, "@City", ParameterDirection.Input, 100))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAddress.State, "@State", ParameterDirection.Input, 50))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAddress.Zip, "@Zip", ParameterDirection.Input, 50))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAddress.Country, "@Country", ParameterDirection.Input, 50))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mUsername, "@UserName", ParameterDirection.Input, 100))
        ' xNullFunctions.sNull is applied to the password before it goes through
        ' Functions.ENCRYPT64.
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, Functions.ENCRYPT64(xNullFunctions.sNull(mPassword, 0, True)), "@Password", ParameterDirection.Input, 100))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mRoleID, "@RoleID", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAllData, "@AllData", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mNotifyUserID, "@NotifyUserID", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mDivisionID, "@DivisionID", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mCoveringUserID, "@CoveringUserID", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsManager, "@IsManager", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mTitle, "@Title", ParameterDirection.Input, 200))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAuthCheckSigner, "@AuthCheckSigner", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mActive, "@Active", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAssignedDivisions, "@AssignedDivisions", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAssignByCostCenters, "@AssignByCostCenters", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mSupportSiteLogin, "@SupportSiteUser", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mSupportSiteAdmin, "@SupportSiteAdmin", ParameterDirection.Input, 0))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mUseDefaultEmailClient, "@UseDefaultEmailClient", ParameterDirection.Input, 0))
        ' Sends the RefID of SharedObjects.Globals.gUsr, so that object must be set before any
        ' Save.
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
        ' Output parameter; Save reads its Value after the procedure runs to learn a new
        ' EmployeeID.
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewUserID", ParameterDirection.Output, 0))

        Return ar.ToArray(GetType(OleDb.OleDbParameter))
    End Function

    Private Sub LoadAssignedCostCenters()

        Dim sError As String = ""
        Dim ds As DataSet = New DataSet
        Dim sSQL As String = ""
        ' Cleared first so repeated loads do not duplicate IDs.
        mAssignedCostCenters.Clear()

        sSQL = "SELECT * FROM LinkUserToCostCenter WHERE EmployeeID = " & xNullFunctions.iNull(mEmployeeID, 1, True)

        If DT.SelectFill(sSQL, "CC", ds, sError) = True Then
            For Each dr As DataRow In ds.Tables("CC").Rows

                mAssignedCostCenters.Add(xNullFunctions.iNull(dr("CostCenterID"), 0, True))

            Next
        Else
            ' Unlike LoadRoleProperties, a failed query throws here, carrying the error text as
            ' the message.
            Throw New Exception(sError)
        End If

    End Sub

    Private Sub LoadRoleProperties()

        Dim sError As String = ""
        Dim ds As DataSet = New DataSet
        Dim sSQL As String = ""

        ' Any failure, including a missing RP table after a failed call, is swallowed. The list
        ' keeps whatever was added before the error, so AllowedRoleProperties may be empty or
        ' partial without notice.
        Try

            arAllowedRoleProperties.Clear()
            ' Inactive employees get no role properties at all.
            If mActive = True Then
                sSQL = "EXEC GetRoleProperties " & xNullFunctions.iNull(mRoleID, 1, True)
                DT.SelectFill(sSQL, "RP", ds, sError)

                For Each dr As DataRow In ds.Tables("RP").Rows

                    arAllowedRoleProperties.Add(xNullFunctions.sNull(dr("RolePropertyName"), 0, True))

                Next


            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Resets mSigBin, hands it to DT.DownloadObject with the Employees table, Signature column and
    ''' this EmployeeID, then decodes it if it is no longer Nothing. A decode failure leaves
    ''' mSignature Nothing while mSigBin keeps the bytes.
    ''' </summary>
    Private Sub GetSignature()
        Dim eMsg As String = ""
        mSigBin = Nothing

        DT.DownloadObject(mSigBin, "Employees", "EmployeeID", "Signature", mEmployeeID, eMsg)

        If mSigBin Is Nothing = False Then


            Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream(mSigBin.Length - 1)
            ms.Write(mSigBin, 0, mSigBin.Length)
            ms.Position = 0

            Try
                ' GDI+ needs the source stream alive for as long as a bitmap built from it exists.
                ' The loaded bitmap is therefore copied into an independent Bitmap and disposed,
                ' which lets the stream be closed below.
                Using bLoaded As Bitmap = New Bitmap(ms, True)
                    mSignature = New Bitmap(bLoaded)
                End Using
            Catch ex As Exception

            End Try


            ms.Close()

        End If

    End Sub

    ''' <summary>
    ''' Passing Nothing clears both the bitmap and the bytes. Otherwise a copy is encoded as JPEG
    ''' into mSigBin, while mSignature keeps the caller's own bitmap object. Either way
    ''' mSignatureChanged is set, so the next Save uploads mSigBin, even when it is Nothing.
    ''' </summary>
    Public Sub SetSignature(ByVal bmp As Bitmap)
        If bmp Is Nothing Then
            mSigBin = Nothing
            mSignature = Nothing
        Else
            Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream

            ' Encoding goes through a copy, so the caller's bitmap is not the object saved and
            ' then disposed.
            Dim bTmp As Bitmap = New Bitmap(bmp)
            bTmp.Save(ms, Imaging.ImageFormat.Jpeg)
            bTmp.Dispose()

            mSigBin = ms.ToArray

            mSignature = bmp

            ms.Close()
        End If

        mSignatureChanged = True

    End Sub

    ''' <summary>
    ''' Makes several separate database calls in order and stops at the first failure without
    ''' undoing earlier ones. A False result can therefore leave the employee row saved but its
    ''' links or signature not. Failed calls show a message box and return False, while exceptions
    ''' only set eMsg. mState and mSignatureChanged are reset only after every step succeeds.
    ''' </summary>
    Public Function Save(ByVal bAssignByCostCenters As Boolean, ByRef eMsg As String) As Boolean

        Try

            Dim oPrams As OleDb.OleDbParameter() = LoadDBParams()
            Dim sSQL As String = ""


            If DT.ExecuteSP("SaveEmployee", oPrams, eMsg) = False Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                Return False
            End If

            ' New employees arrive with an ID of zero or below, and the generated ID is read from
            ' the last parameter, @NewUserID. For an existing ID the output value is ignored.
            If mEmployeeID <= 0 Then
                mEmployeeID = xNullFunctions.iNull(oPrams(oPrams.Length - 1).Value, 0, True)
            End If

            ' Division links are always cleared, so saving with AssignedDivisions False leaves the
            ' employee with none.
            sSQL = "EXEC ClearEmployeeDivisions " & xNullFunctions.iNull(mEmployeeID, 1, True)
            If DT.ExecuteSQL(sSQL, eMsg, Nothing) = False Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End If

            If mAssignedDivisions = True Then
                ' Goes through the DivisionIDs property, so a Nothing list becomes an empty one
                ' instead of failing.
                For Each DivisionID As Integer In DivisionIDs
                    sSQL = "EXEC SaveEmployeeDivision " & xNullFunctions.iNull(mEmployeeID, 1, True) & "," & xNullFunctions.iNull(DivisionID, 1, True) & "," & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                    If DT.ExecuteSQL(sSQL, eMsg, Nothing) = False Then
                        MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Return False
                    End If
                Next
            End If

            If mSignatureChanged = True Then
                ' Any non-empty eMsg counts as failure below, so text left by earlier steps is
                ' blanked first.
                eMsg = ""
                DT.UploadObject(mSigBin, "Employees", "EmployeeID", "Signature", mEmployeeID, eMsg)
                If eMsg <> "" Then
                    MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Return False
                End If
            End If

            ' The argument decides whether the link table is touched at all, and the field decides
            ' whether links are written back. For example, argument True with AssignByCostCenters
            ' False deletes every row for this employee and inserts none, while argument False
            ' leaves existing rows as they are.
            If bAssignByCostCenters = True Then
                sSQL = "DELETE FROM LinkUserToCostCenter WHERE EmployeeID = " & xNullFunctions.iNull(mEmployeeID, 1, True)
                eMsg = ""
                DT.Delete(sSQL, eMsg, 0)
                If eMsg <> "" Then
                    MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Return False
                End If
                If mAssignByCostCenters = True Then
                    For Each CostCenterID As Integer In mAssignedCostCenters
                        sSQL = "INSERT INTO LinkUserToCostCenter (EmployeeID, CostCenterID) VALUES (" & xNullFunctions.iNull(mEmployeeID, 1, True) & ", " & xNullFunctions.iNull(CostCenterID, 1, True) & ")"
                        eMsg = ""
                        DT.Insert(sSQL, eMsg)
                        If eMsg <> "" Then
                            MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Return False
                        End If
                    Next
                End If
            End If


        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
        mState = Enums.ObjectStates.NoChange
        mSignatureChanged = False

        Return True


    End Function

    Public Function Delete(Optional ByRef eMsg As String = "") As Boolean

        Dim sSQL As String = ""

        Try
            ' Passes the fixed value 10, this EmployeeID and the RefID of
            ' SharedObjects.Globals.gUsr to DeleteObject. Unlike Save, it shows no message box. It
            ' also leaves mState as it was, so the object does not reflect the delete.
            sSQL = "EXEC DeleteObject " & 10 & ", " & xNullFunctions.iNull(mEmployeeID, 1, True) & "," & SharedObjects.Globals.gUsr.RefID

            If DT.ExecuteSQL(sSQL, eMsg, Nothing) = False Then
                Return False
            End If

            Return True

        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try


    End Function



End Class
