' Holds one unit account record in memory and moves it to and from the database through the shared
' Globals.DT connection. A DataRow from a load query fills the fields through LoadUnitAccount,
' either fully or as a stub. Related data is fetched afterwards by separate stored procedures,
' some of them lazily on the first read of a property: the primary contact, contacts, unit,
' emergency contacts, account exceptions and next dues amount. Save writes the account through
' SaveUnitAccount and, on an insert, takes the new ID from the trailing output parameter; it then
' saves or deletes each attached document, note and emergency contact according to its State.
' Globals.DT must be set before any load or save, and error text comes back through the ByRef
' eMsg, with several methods also showing it in a message box.
Option Explicit On
Imports System.Data.OleDb
Imports AlmeVo
Imports System.Web.Services
Imports CaliberData
Imports CommonClasses
Imports SharedObjects

Public Class UnitAccount
    ''' <summary>
    ''' Stored and sent as a plain integer: LoadUnitAccount casts the AccountType column to it, and
    ''' LoadDBParams passes it as an Integer parameter. Owner is 0, Tenant 1 and noType 2; A_Owner
    ''' and CurrentOwner carry Owner's value 0, so a stored value cannot tell them apart from Owner.
    ''' </summary>
    Public Enum AccountTypes
        Owner
        Tenant
    ' Names the 005 (Caliber) files use.
    noType = 2
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        A_Owner = Owner
        CurrentOwner = Owner
    End Enum
    Private mID As Integer
    Private mAccountType As AccountTypes
    Private mAccountNumber1 As String = ""
    ''' <summary>
    ''' LoadUnitAccount does not read this and Save does not send it; it reaches the database only
    ''' through SaveAccountNum2.
    ''' </summary>
    Private mAccountNumber2 As String = ""
    ''' <summary>
    ''' Appended to the account number by TenDigitAccountNumber and ToString. It is loaded only when
    ''' the row has a TAcctExt column, where it is read as an integer and kept as its text, and it
    ''' is not among the saved parameters.
    ''' </summary>
    Private mTAcctExt As String = ""
    Private mPriorAccountNumber As String = ""
    Private mUnitID As Integer
    Private mGroupID As Integer
    Private mClientID As Integer
    ''' <summary>
    ''' Loaded only on a full load from a row with an ARBasis column, and not among the saved
    ''' parameters.
    ''' </summary>
    Private mARBasis As AlmeVo.Enums.AccountingBasis
    Private mStartDate As Date
    ''' <summary>
    ''' The 1900 default falls before any real start date, so DateRange shows an account with no
    ''' loaded end date as running to Current.
    ''' </summary>
    Private mEndDate As Date = New Date(1900, 1, 1)
    Private mIsCurrent As Boolean
    ''' <summary>
    ''' Kept after Save so that the output parameter at the end of the array can be read back for a
    ''' new ID.
    ''' </summary>
    Private mParams() As OleDbParameter
    Private mUnit As Unit
    Private mContacts As ArrayList = New ArrayList
    Private mPrimaryContact As Contact
    Private mPrimaryUnitAccountContact As UnitAccountContact = Nothing
    Private mDocuments As ArrayList = New ArrayList
    Private mNotes As ArrayList = New ArrayList
    Private mEmergencyContacts As List(Of EmergencyContact) = New List(Of EmergencyContact)
    Private mOfficialDeedNames As String = ""
    Private mSecurityCode As String = ""
    ''' <summary>
    ''' Loaded from the Hold column; Save does not send it.
    ''' </summary>
    Private mDoNotAcceptPayment As Boolean = False
    Private mExternalKey As String = ""
    Private mNextDuesAmount As Decimal
    Private mAccountingHold As Boolean = False
    Private mNoWebLogin As Boolean
    Private mManualSetLogin As Boolean
    Private mManualLoginValue As Boolean
    Private mAlternateStatusID As Integer = 0
    ''' <summary>
    ''' Display text loaded with the row; only AlternateStatusID is saved.
    ''' </summary>
    Private mAlternateStatusText As String = ""
    Private miColligoAccountID As Integer
    ''' <summary>
    ''' Loaded only when the row has a MainModule column; it is read-only and not saved.
    ''' </summary>
    Private mMainModule As AlmeVo.Enums.CaliberMainModules = 0
    Private mAccountExceptions As New List(Of AccountException)
    ''' <summary>
    ''' User reference passed to SaveUnitAccount and DeleteObject. It comes from the logged-in
    ''' global user or from the constructor argument, and stays 0 when neither is available.
    ''' </summary>
    Private mUserRefID As Integer = 0
    Public Property AccountExceptions As List(Of AccountException)
        Get
            ' An empty list counts as not loaded. An account with no exceptions therefore queries
            ' the database again on every read, and an empty list assigned through the setter is
            ' replaced the same way.
            If mAccountExceptions.Count = 0 Then LoadAccountExceptions()
            Return mAccountExceptions
        End Get
        Set(value As List(Of AccountException))
            mAccountExceptions = value
        End Set
    End Property
    Public Property iColligoAccountID() As Integer
        Get
            Return miColligoAccountID
        End Get
        Set(value As Integer)
            miColligoAccountID = value
        End Set
    End Property
    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal Value As Integer)
            mID = Value
        End Set
    End Property
    Public Property AccountType() As AccountTypes
        Get
            Return mAccountType
        End Get
        Set(ByVal Value As AccountTypes)
            mAccountType = Value
        End Set
    End Property
    Public Property AccountNumber() As String
        Get
            Return mAccountNumber1
        End Get
        Set(ByVal Value As String)
            mAccountNumber1 = Value
        End Set
    End Property
    Public Property AccountNumber2() As String
        Get
            Return mAccountNumber2
        End Get
        Set(ByVal Value As String)
            mAccountNumber2 = Value
        End Set
    End Property
    Public ReadOnly Property TenDigitAccountNumber() As String
        Get
            ' Concatenates the base number and the extension; with an empty extension it equals
            ' AccountNumber.
            Return mAccountNumber1 & mTAcctExt
        End Get
    End Property
    Public Property PriorAccountNumber() As String
        Get
            Return mPriorAccountNumber
        End Get
        Set(ByVal Value As String)
            mPriorAccountNumber = Value
        End Set
    End Property
    Public Property AccountingHold() As Boolean
        Get
            Return mAccountingHold
        End Get
        Set(ByVal Value As Boolean)
            mAccountingHold = Value
        End Set
    End Property
    Public Property AlternateStatusID() As Integer
        Get
            Return mAlternateStatusID
        End Get
        Set(ByVal Value As Integer)
            mAlternateStatusID = Value
        End Set
    End Property
    Public ReadOnly Property AlternateStatus() As String
        Get
            Return mAlternateStatusText
        End Get
    End Property
    Public Property UnitID() As Integer
        Get
            Return mUnitID
        End Get
        Set(ByVal Value As Integer)
            mUnitID = Value
        End Set
    End Property
    Public Property GroupID() As Integer
        Get
            Return mGroupID
        End Get
        Set(ByVal Value As Integer)
            mGroupID = Value
        End Set
    End Property
    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property
    Public Property ARBasis() As AlmeVo.Enums.AccountingBasis
        Get
            Return mARBasis
        End Get
        Set(ByVal Value As AlmeVo.Enums.AccountingBasis)
            mARBasis = Value
        End Set
    End Property
    Public Property StartDate() As Date
        Get
            ' Assigning to the property name sets the Get's return value. Any stored date on or
            ' before 1/1/1901, including the unset Date default, reads back as 1/1/2000. The field
            ' itself is not changed, so LoadDBParams and DateRange still see the raw value.
            If mStartDate.CompareTo(#1/1/1901#) <= 0 Then StartDate = #1/1/2000# Else StartDate = mStartDate
        End Get
        Set(ByVal Value As Date)
            mStartDate = Value
        End Set
    End Property
    Public Property EndDate() As Date
        Get
            ' 1/1/2000 reads back as 1/1/1900; every other end date passes through unchanged.
            If mEndDate.CompareTo(#1/1/2000#) = 0 Then EndDate = #1/1/1900# Else EndDate = mEndDate
        End Get
        Set(ByVal Value As Date)
            mEndDate = Value
            ' The same mapping is applied on write, so an end date of 1/1/2000 is stored and saved
            ' as 1/1/1900. A row loaded by LoadUnitAccount bypasses this setter and keeps whatever
            ' the database holds.
            If mEndDate.CompareTo(#1/1/2000#) = 0 Then mEndDate = #1/1/1900#
        End Set
    End Property
    Public Property IsCurrent() As Boolean
        Get
            Return mIsCurrent
        End Get
        Set(ByVal Value As Boolean)
            mIsCurrent = Value
        End Set
    End Property
    Public Property Unit() As Unit
        Get
            Return mUnit
        End Get
        Set(ByVal Value As Unit)
            mUnit = Value
        End Set
    End Property
    Public Property Contacts() As ArrayList
        Get
            Return mContacts
        End Get
        Set(ByVal Value As ArrayList)
            mContacts = Value
        End Set
    End Property
    Public Property PrimaryContact() As Contact
        Get
            Dim eMsg As String = ""
            ' Loads lazily on first read and discards the error text here. If the account has no
            ' primary contact the field stays Nothing, so every later read queries again.
            If mPrimaryContact Is Nothing Then LoadPrimaryContact(eMsg)
            Return mPrimaryContact
        End Get
        Set(ByVal Value As Contact)
            mPrimaryContact = Value
        End Set
    End Property
    Public ReadOnly Property PrimaryUnitAccountContact() As UnitAccountContact
        Get
            ' Filled only by LoadPrimaryContact, which the PrimaryContact getter may trigger;
            ' until then it is Nothing.
            Return mPrimaryUnitAccountContact
        End Get
    End Property
    Public Property Documents() As ArrayList
        Get
            Return mDocuments
        End Get
        Set(ByVal Value As ArrayList)
            mDocuments = Value
        End Set
    End Property
    Public Property DoNotAcceptPayment() As Boolean
        Get
            Return mDoNotAcceptPayment
        End Get
        Set(ByVal Value As Boolean)
            mDoNotAcceptPayment = Value
        End Set
    End Property
    Public Property Notes() As ArrayList
        Get
            Return mNotes
        End Get
        Set(ByVal Value As ArrayList)
            mNotes = Value
        End Set
    End Property
    Public Property EmergencyContacts() As List(Of EmergencyContact)
        Get
            Return mEmergencyContacts
        End Get
        Set(ByVal Value As List(Of EmergencyContact))
            mEmergencyContacts = Value
        End Set
    End Property
    Public Property OfficialDeedNames() As String
        Get
            Return mOfficialDeedNames
        End Get
        Set(ByVal Value As String)
            mOfficialDeedNames = Value
        End Set
    End Property
    Public Property SecurityCode() As String
        Get
            Return mSecurityCode
        End Get
        Set(ByVal Value As String)
            mSecurityCode = Value
        End Set
    End Property
    Public Property ExternalKey() As String
        Get
            Return mExternalKey
        End Get
        Set(ByVal Value As String)
            mExternalKey = Value
        End Set
    End Property
    Public Property NextDuesAmount() As Decimal
        Get
            ' A stored zero counts as not loaded. While the account has an ID, each read that
            ' finds zero calls Functions.GetNextDuesAmount, while a new account with ID 0 just
            ' returns the field.
            If mNextDuesAmount = 0 And mID > 0 Then
                mNextDuesAmount = Functions.GetNextDuesAmount(mID)
            End If
            Return mNextDuesAmount
        End Get
        Set(ByVal Value As Decimal)
            mNextDuesAmount = Value
        End Set
    End Property
    Public Property NoWebLogin() As Boolean
        Get
            Return mNoWebLogin
        End Get
        Set(ByVal Value As Boolean)
            mNoWebLogin = Value
        End Set
    End Property
    Public Property ManualSetLogin() As Boolean
        Get
            Return mManualSetLogin
        End Get
        Set(ByVal Value As Boolean)
            mManualSetLogin = Value
        End Set
    End Property
    Public ReadOnly Property MainModule() As AlmeVo.Enums.CaliberMainModules
        Get
            Return mMainModule
        End Get
    End Property
    Public Property ManualLoginValue() As Boolean
        Get
            Return mManualLoginValue
        End Get
        Set(ByVal Value As Boolean)
            mManualLoginValue = Value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return mAccountNumber1 & mTAcctExt
    End Function
    Public ReadOnly Property UnitLotNumber() As String
        Get
            ' Both unit properties depend on LoadUnit or the Unit setter having run; otherwise
            ' they return an empty string.
            If Not mUnit Is Nothing Then Return mUnit.LotNumber
            Return ""
        End Get
    End Property
    Public ReadOnly Property UnitUnitNumber() As String
        Get
            If Not mUnit Is Nothing Then Return mUnit.UnitNumber
            Return ""
        End Get
    End Property
    Public ReadOnly Property DateRange() As String
        Get
            Dim s As String = ""
            ' Builds the text from the raw fields, not from the adjusted StartDate and EndDate
            ' getters. A start after 1900 paired with the default 1900 end gives "start -
            ' Current". An end on or after the start gives "start - end". Both dates follow the
            ' current culture's short date pattern.
            If IsDate(mStartDate) = True Then
                s = mStartDate.ToShortDateString
                If xNullFunctions.dNull(mEndDate) >= xNullFunctions.dNull(mStartDate) Then
                    s = s & " - " & mEndDate.ToShortDateString()
                Else
                    s = s & " - Current"
                End If
            End If
            Return s
        End Get
    End Property
    ''' <summary>
    ''' Builds an empty account for a new record; mID stays 0, so Save treats it as an insert.
    ''' </summary>
    Public Sub New()
        If Not SharedObjects.Globals.gUsr Is Nothing Then mUserRefID = SharedObjects.Globals.gUsr.RefID
    End Sub

    Public Sub New(ByVal dr As DataRow, ByVal sconnstr As String, ByVal wsurl As String, ByVal cntyp As AlmeVo.Enums.ConnectionTypes, ByVal UserRefID As Integer)
        ' Replaces the shared global data connection, which affects every other object that uses
        ' Globals.DT afterwards.
        Globals.DT = New CaliberData.Data(sconnstr, wsurl, cntyp)
        ' The caller supplies the user reference here instead of it being read from the global
        ' user, and the row is always loaded in full.
        mUserRefID = UserRefID
        LoadUnitAccount(dr, False)
    End Sub
    Public Sub New(ByVal dr As DataRow, Optional ByVal bStubOnly As Boolean = False)
        ' Uses Globals.DT as it stands; bStubOnly loads only the identifying columns.
        If Not SharedObjects.Globals.gUsr Is Nothing Then mUserRefID = SharedObjects.Globals.gUsr.RefID
        LoadUnitAccount(dr, bStubOnly)
    End Sub
    Private Sub LoadUnitAccount(ByVal dr As DataRow, Optional ByVal bStubOnly As Boolean = False)
        ' Columns read without a Contains check must exist, because indexing a DataRow by a
        ' missing column name throws. Checked columns are optional and keep their field defaults
        ' when absent. A stub load stops after TAcctExt, so fields such as PriorAccountNumber,
        ' OfficialDeedNames and SecurityCode keep their defaults, and Save would send those
        ' defaults.
        mID = xNullFunctions.iNull(dr("UnitAccountID"))
        mAccountType = xNullFunctions.iNull(dr("AccountType"))
        mAccountNumber1 = xNullFunctions.sNull(dr("AccountNumber"))
        mUnitID = xNullFunctions.iNull(dr("UnitID"))
        mGroupID = xNullFunctions.iNull(dr("GroupID"))
        mClientID = xNullFunctions.iNull(dr("ClientID"))
        mStartDate = xNullFunctions.dNull(dr("StartDate"))
        mEndDate = xNullFunctions.dNull(dr("EndDate"))
        mIsCurrent = xNullFunctions.bNull(dr("IsCurrent"))
        If dr.Table.Columns.Contains("AccountingHold") = True Then mAccountingHold = xNullFunctions.bNull(dr("AccountingHold"))
        If dr.Table.Columns.Contains("AlternateStatusID") = True Then mAlternateStatusID = xNullFunctions.iNull(dr("AlternateStatusID"))
        If dr.Table.Columns.Contains("AlternateStatus") = True Then mAlternateStatusText = xNullFunctions.sNull(dr("AlternateStatus"))
        If dr.Table.Columns.Contains("MainModule") = True Then mMainModule = xNullFunctions.iNull(dr("MainModule"))
        If dr.Table.Columns.Contains("TAcctExt") = True Then mTAcctExt = xNullFunctions.iNull(dr("TAcctExt"))
        If bStubOnly = False Then
            mPriorAccountNumber = xNullFunctions.sNull(dr("PriorAccountNumber"))
            If dr.Table.Columns.Contains("ARBasis") = True Then mARBasis = xNullFunctions.iNull(dr("ARBasis"))
            mOfficialDeedNames = xNullFunctions.sNull(dr("OfficialDeedNames"))
            mSecurityCode = xNullFunctions.sNull(dr("SecurityCode"))
            If dr.Table.Columns.Contains("ExternalKey") Then mExternalKey = xNullFunctions.sNull(dr("ExternalKey"))
            If dr.Table.Columns.Contains("Hold") = True Then mDoNotAcceptPayment = xNullFunctions.bNull(dr("Hold"))
            If dr.Table.Columns.Contains("NoWebLogin") = True Then mNoWebLogin = xNullFunctions.bNull(dr("NoWebLogin"))
            If dr.Table.Columns.Contains("ManualSetLogin") = True Then mManualSetLogin = xNullFunctions.bNull(dr("ManualSetLogin"))
            If dr.Table.Columns.Contains("ManualLoginValue") = True Then mManualLoginValue = xNullFunctions.bNull(dr("ManualLoginValue"))
            If dr.Table.Columns.Contains("NextDuesAmount") = True Then mNextDuesAmount = xNullFunctions.decNull(dr("NextDuesAmount"))
            If dr.Table.Columns.Contains("iColligoAccountID") = True Then miColligoAccountID = xNullFunctions.iNull(dr("iColligoAccountID"))
        End If

    End Sub
    Private Function LoadDBParams() As OleDbParameter()
        Dim params As New ArrayList

        ' OleDb binds parameters by position, not by name, so this order has to match
        ' SaveUnitAccount's parameter order. @NewID must stay last, because Save reads the new ID
        ' from the final array element.
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mID, "@UnitAccountID", ParameterDirection.Input, 0))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mAccountType, "@AccountType", ParameterDirection.Input, 0))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, mAccountNumber1, "@AccountNumber", ParameterDirection.Input, 50))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, mPriorAccountNumber, "@PriorAccountNumber", ParameterDirection.Input, 50))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mUnitID, "@UnitID", ParameterDirection.Input, 0))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mGroupID, "@GroupID", ParameterDirection.Input, 0))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Date, mStartDate, "@StartDate", ParameterDirection.Input, 0))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Date, mEndDate, "@EndDate", ParameterDirection.Input, 0))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Boolean, mIsCurrent, "@IsCurrent", ParameterDirection.Input, 0))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, mOfficialDeedNames, "@OfficialDeedNames", ParameterDirection.Input, 255))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, mSecurityCode, "@SecurityCode", ParameterDirection.Input, 50))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, mExternalKey, "@ExternalKey", ParameterDirection.Input, 50))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Boolean, mNoWebLogin, "@NoWebLogin", ParameterDirection.Input, 0))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Boolean, mManualSetLogin, "@ManualSetLogin", ParameterDirection.Input, 0))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Boolean, mManualLoginValue, "@ManualLoginValue", ParameterDirection.Input, 0))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Currency, mNextDuesAmount, "@NextDuesAmount", ParameterDirection.Input, 0))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Boolean, mAccountingHold, "@AccountingHold", ParameterDirection.Input, 0))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mAlternateStatusID, "@AlternateStatusID", ParameterDirection.Input, 0))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, miColligoAccountID, "@iColligoAccountID", ParameterDirection.Input, 0))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mUserRefID, "@UserID", ParameterDirection.Input, 0))
        params.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

        Return params.ToArray(GetType(OleDbParameter))
    End Function


    Public Sub LoadPrimaryContact(ByRef eMsg As String)
        Dim ds As New DataSet
        Dim sSQL As String = ""
        ' Only the first returned row is used: it becomes both the Contact and its
        ' UnitAccountContact wrapper with the role flags, and then the loop exits. With no rows,
        ' both fields keep their earlier values.
        sSQL = "EXEC LoadPrimaryContact " & AlmeVo.xNullFunctions.iNull(mID, 1, True)
        If Globals.DT.SelectFill(sSQL, "PC", ds, eMsg) = False Then
            ' On failure the message is shown in a box and also left in eMsg for the caller.
            MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Else
            For Each dr As DataRow In ds.Tables("PC").Rows
                Dim objContact = New Contact(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dr, False)
                Dim objUAC As New UnitAccountContact
                objUAC.Contact = objContact
                ' UnitAccountContactID is optional in the result; the four flag columns must be
                ' present.
                If dr.Table.Columns.Contains("UnitAccountContactID") = True Then objUAC.UnitAccountContactID = xNullFunctions.iNull(dr("UnitAccountContactID"))
                objUAC.IsOccupant = xNullFunctions.bNull(dr("IsOccupant"))
                objUAC.IsOwner = xNullFunctions.bNull(dr("IsOwner"))
                objUAC.IsPrimary = xNullFunctions.bNull(dr("IsPrimary"))
                objUAC.IsPrimaryOccupant = xNullFunctions.bNull(dr("IsPrimaryOccupant"))

                mPrimaryUnitAccountContact = objUAC
                mPrimaryContact = objContact
                Exit For
            Next
        End If
    End Sub
    Public Sub LoadContacts(ByRef eMsg As String)
        Dim ds As New DataSet
        Dim sSQL As String = ""
        ' Cleared first so that repeated calls replace the list instead of appending duplicates;
        ' after a failed query the list is left empty.
        mContacts.Clear()
        sSQL = "EXEC LoadUnitAccountContacts " & xNullFunctions.iNull(mID, 1, True)
        If Globals.DT.SelectFill(sSQL, "PC", ds, eMsg) = False Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Else
            For Each dr As DataRow In ds.Tables("PC").Rows
                ' Each Contact gets connection parameters rebuilt from Globals.DT and the global
                ' user.
                Dim objContact = New Contact(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dr, False)

                mContacts.Add(objContact)
            Next
        End If
    End Sub
    Public Sub LoadUnit(ByRef eMsg As String)
        ' Skips the query for an account with no unit. The SelectFill result is not checked and no
        ' message box is shown. Only the first row becomes mUnit, and with no rows mUnit keeps its
        ' earlier value.
        If mUnitID > 0 Then
            Dim ds As New DataSet
            Dim sSQL As String = ""
            sSQL = "EXEC LoadUnit " & xNullFunctions.iNull(mUnitID, 1, True)
            Call Globals.DT.SelectFill(sSQL, "Unit", ds, eMsg)
            For Each dr As DataRow In ds.Tables("Unit").Rows
                mUnit = New Unit(dr, False)
                Exit For
            Next
        End If
    End Sub
    Public Sub LoadEmergencyContacts(ByRef eMsg As String)
        Dim ds As New DataSet
        Dim sSQL As String = ""
        ' Cleared before the query, so a failure leaves no emergency contacts in memory.
        mEmergencyContacts.Clear()
        sSQL = "EXEC LoadEmergencyContacts " & xNullFunctions.iNull(mID, 1, True)
        If Globals.DT.SelectFill(sSQL, "EC", ds, eMsg) = False Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Else
            For Each dr As DataRow In ds.Tables("EC").Rows
                ' Each row builds one EmergencyContact; Save later stamps it with this account's
                ' ID.
                Dim objEC As New EmergencyContact(dr)
                mEmergencyContacts.Add(objEC)
            Next
        End If
    End Sub
    Private Sub LoadAccountExceptions()
        Dim eMsg As String = ""
        Dim lsds As DataSet = New DataSet
        Dim lsSQL As String = ""
        ' Both result sets are filled into one DataSet, as tables EX and Link, and each
        ' AccountException receives the whole DataSet so it can reach the Link table. Exceptions
        ' are added only if both queries succeed. A failure leaves the list empty and drops the
        ' error text, since eMsg is local here.
        mAccountExceptions.Clear()
        lsSQL = "EXEC LoadLateFeeExceptions2 " & AlmeVo.xNullFunctions.iNull(mID, 1, True)
        If Globals.DT.SelectFill(lsSQL, "EX", lsds, eMsg) Then
            lsSQL = "EXEC LoadExceptionLinks " & AlmeVo.xNullFunctions.iNull(mID, 1, True)
            If Globals.DT.SelectFill(lsSQL, "Link", lsds, eMsg) Then
                For Each ldr As DataRow In lsds.Tables("EX").Rows
                    mAccountExceptions.Add(New AccountException(ldr, lsds))
                Next
            End If
        End If
    End Sub
    Public Function Save(ByRef eMsg As String) As Boolean
        ' Parameters are rebuilt from the current fields on every save and kept in mParams.
        mParams = Me.LoadDBParams

        If Not Globals.DT.ExecuteSP("SaveUnitAccount", mParams, eMsg) Then
            ' A failed account save stops here, before any child object is touched.
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            Dim docState As Enums.ObjectStates
            Dim noteState As Enums.ObjectStates
            Dim emerState As Enums.ObjectStates

            Dim SQL As String = ""
            If mID <= 0 Then
                ' For a new record, the output @NewID becomes the account ID before the children
                ' are saved, so they link to the inserted row.
                mID = xNullFunctions.iNull(mParams(mParams.Length - 1).Value)
                ' The dues range covers the whole of next month: one month is added to now, the
                ' day is reset to the 1st at midnight, and the end is one minute before the first
                ' of the month after that. Called on any day of a month that is followed by a
                ' 30-day month, the range runs from day 1 at 00:00 to day 30 at 23:59.
                Dim dtDNI As Date = DateAdd(DateInterval.Month, 1, Now)
                Dim dStartDateN As Date = New Date(dtDNI.Year, dtDNI.Month, 1, 0, 0, 0)
                Dim dEndDateN As Date = DateAdd(DateInterval.Minute, -1, DateAdd(DateInterval.Month, 1, dStartDateN))
                SQL = "EXEC UpdateNextDuesAmounts " & AlmeVo.xNullFunctions.iNull(mID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(mClientID, 1, True) & ", " & AlmeVo.xNullFunctions.dNull(dStartDateN, 1, True) & ", " & AlmeVo.xNullFunctions.dNull(dEndDateN, 1, True)
                ' The result of this call is not checked; an error only lands in eMsg, and Save
                ' still returns True.
                Globals.DT.ExecuteSQL(SQL, eMsg)
            End If

            ' save docs
            For Each doc As Document In mDocuments
                ' Every document is stamped with the account ID before its state is read, and
                ' documents in any other state are left alone. Each Save or Delete result is
                ' ignored, and a later call can overwrite eMsg.
                doc.ItemID = mID
                docState = doc.State

                Select Case docState
                    Case Enums.ObjectStates.New, Enums.ObjectStates.Modified
                        Call doc.Save(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), eMsg)

                    Case Enums.ObjectStates.Deleted
                        Call doc.Delete(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), eMsg)

                End Select
            Next

            ' save notes
            For Each Note As CommonClasses.Note In mNotes
                ' Notes link through RefID and receive the client ID when saved; Delete takes only
                ' eMsg.
                Note.RefID = mID
                noteState = Note.State

                Select Case noteState
                    Case AlmeVo.Enums.ObjectStates.New, AlmeVo.Enums.ObjectStates.Modified
                        Call Note.Save(eMsg, AlmeVo.xNullFunctions.iNull(mClientID))

                    Case AlmeVo.Enums.ObjectStates.Deleted
                        Call Note.Delete(eMsg)

                End Select
            Next

            ' save emergency contacts
            For Each emerCon As EmergencyContact In mEmergencyContacts
                ' Emergency contacts link through UnitAccountID and follow the same state rules as
                ' the documents.
                emerCon.UnitAccountID = mID
                emerState = emerCon.State
                Select Case emerState
                    Case Enums.ObjectStates.New, Enums.ObjectStates.Modified
                        Call emerCon.Save(eMsg)

                    Case Enums.ObjectStates.Deleted
                        Call emerCon.Delete(eMsg)

                End Select
            Next

            ' True means the account row was saved; the child results above do not affect it, and
            ' deleted children stay in their lists.
            Return True
        End If
    End Function
    Public Function SaveAccountNum2(ByRef eMsg As String) As Boolean
        Try
            Dim sSQL As String = ""
            Dim sqlParams As New List(Of OleDbParameter)
            ' The new value goes in as a positional parameter for the single ?, while the ID is
            ' formatted into the SQL text by iNull.
            sqlParams.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, mAccountNumber2, "@AccountNumber2", ParameterDirection.Input, 50))
            sSQL = "UPDATE UnitAccounts SET AccountNumber2 = ? WHERE UnitAccountID = " & AlmeVo.xNullFunctions.iNull(mID, 1, True)
            If Globals.DT.ExecuteSQL(sSQL, eMsg, sqlParams) = False Then Return False
        Catch ex As Exception
            ' Any exception becomes a False result with its message in eMsg; no message box is
            ' shown.
            eMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim sSQL As String = ""
        ' Deletion goes through the generic DeleteObject procedure, identified by the UnitAccount
        ' object type, this ID and the user reference. The result mirrors ExecuteSQL's, and
        ' neither this object nor its children are changed in memory.
        sSQL = "EXEC DeleteObject " & AlmeVo.xNullFunctions.iNull(Enums.ObjectTypes.UnitAccount, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(mID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(mUserRefID, 1, True)
        If Not Globals.DT.ExecuteSQL(sSQL, eMsg) = True Then
            Return False
        End If
        Return True
    End Function
End Class
