' Holds one vendor's contact, address, tax, payment and login details and moves them between the
' database and memory. A blank instance starts with ID 0 and state AddedNew. The DataRow
' constructor copies the columns, passes the ACH, tax ID, SSN and password columns through
' DECRYPT64, and marks the object Unchanged. The contacts, 1099s, notes, mailing settings,
' activity types and assignments are filled on demand by the Load and Reload methods, each running
' a stored procedure keyed on mVendorID through the lDT data object built in the constructor. Save
' writes the vendor row through SaveVendor with the parameters from LoadDBParams, adopts a new ID
' from the last output parameter, and only then writes the child collections. ReloadRatings turns
' the ratings stored on the notes into the three star values, and Dispose releases lDT.
#Region " Imports "
Imports System.Reflection
Imports Serilog
Imports CommonClasses
Imports CaliberData
Imports AlmeVo
Imports EventFactory
Imports Encryption
Imports LoggingService
#End Region

''' <summary>
''' Implements IDisposable so that Dispose can release lDT; no other field is released there, and
''' the objects held in the collections are left alone.
''' </summary>
Public Class Vendor
    Implements IDisposable

#Region " Enumerations "
    ''' <summary>
    ''' The VendorType property exposes this as Integer, so the blank constructor leaves TopLevel
    ''' (0) and the row constructor stores whatever integer the VendorType column holds.
    ''' </summary>
    Public Enum VendorTypes
        TopLevel = 0
        Location = 1
    End Enum
#End Region

#Region " Property Variables "

    Private mVendorID As Integer
    Private mVendorType As VendorTypes = VendorTypes.TopLevel
    Private mCompanyName As String = ""
    Private mDBA As String = ""
    Private mLocation As String = ""
    Private mPrimaryContactName As String = ""
    Private mPhone As String = ""
    Private mMobile As String = ""
    Private mFax As String = ""
    Private mEmail As String = ""
    Private mWebsite As String = ""
    Private mFacebook As String = ""
    Private mTwitter As String = ""
    Private mLinkedIn As String = ""
    ''' <summary>
    ''' Created empty so that LoadDBParams can read Address1, City and the other parts of both
    ''' addresses on a blank vendor; the row constructor replaces both instances.
    ''' </summary>
    Private mAddress As New CommonClasses.Address
    Private mRemitAddress As New CommonClasses.Address
    Private mSameAsLocation As Boolean
    Private mCounty As String = ""
    Private mVAcctNumber As String = ""
    Private mEINFedTaxID As String = ""
    Private mStateTaxIDNum As String = ""
    Private mVAcctTypeID As Integer
    Private mAcctTermsID As Integer
    Private mCreditLimit As Decimal
    Private mCheckDisplayName As String = ""
    Private mPaymentTypesAccepted As AlmeVo.Enums.PaymentTypes = AlmeVo.Enums.PaymentTypes.Check
    ''' <summary>
    ''' Defaults to True for a blank vendor; the row constructor overwrites it from the Requires1099
    ''' column.
    ''' </summary>
    Private mRequires1099 As Boolean = True
    Private mType1099 As AlmeVo.Enums.Ten99Types = AlmeVo.Enums.Ten99Types.None
    Private mBusinessLicense As String = ""
    Private mContractorLicense As String = ""
    Private mEDDRequired As Boolean
    Private mEDDReported As Boolean
    Private mIsSoleProprietor As Boolean
    Private mSoleProprietorName As String = ""
    Private mSSNum As String = ""
    Private mIsActive As Boolean = True
    Private mVendorCode As String = ""

    ''' <summary>
    ''' Set only by the row constructor, and only when the PrimaryActivityType column exists; when
    ''' it is empty, the PrimaryActivityType property falls back to the first loaded activity type.
    ''' </summary>
    Private mPrimaryActivityType As String = ""
    ''' <summary>
    ''' Stays Nothing until the ActivityTypes getter or setter creates it. Save treats Nothing as
    ''' leaving the stored links alone, while an empty list makes Save run the delete procedure and
    ''' insert nothing.
    ''' </summary>
    Private mActivityTypes As ArrayList
    Private mInvoices As New ArrayList
    Private mContacts As New List(Of VendorContact)
    Private mAssignments As New ArrayList
    Private mAssignedGroups As New ArrayList
    Private mNotes As New List(Of VendorNote)
    Private mDocuments As New ArrayList
    ''' <summary>
    ''' AddedNew from the blank constructor and Unchanged from the row constructor; apart from the
    ''' State property nothing in this class reads it, and Save looks at mVendorID, not this field,
    ''' to decide whether to adopt a new ID.
    ''' </summary>
    Private mState As AlmeVo.Enums.ObjectStates = AlmeVo.Enums.ObjectStates.Unchanged
    ''' <summary>
    ''' Gate for the assignment step of Save: assignments with Changed set are written only while
    ''' this is True, and Save resets it to False after that step. A caller that changes an
    ''' assignment has to set both this flag and the assignment's Changed flag.
    ''' </summary>
    Private mAssignmentsChanged As Boolean = False
    ''' <summary>
    ''' The three star values start at 3 and keep that value until ReloadRatings runs; ReloadRatings
    ''' also resets them to 3 when no note in scope carries a rating.
    ''' </summary>
    Private mStarOverall As Decimal = 3
    Private mStarJob As Decimal = 3
    Private mStarAdmin As Decimal = 3
    Private mMailingMatrices As New ArrayList
    ''' <summary>
    ''' Username, password and login ID are loaded from the row but are not among the LoadDBParams
    ''' parameters, so Save does not write them. mPassword holds the value after DECRYPT64.
    ''' </summary>
    Private mUsername As String = ""
    Private mPassword As String = ""
    Private mLoginID As Integer
    Private mAllInvoicesLoaded As Boolean = False
    ''' <summary>
    ''' An empty list doubles as not loaded: the Vendor1099s getter reloads whenever it finds the
    ''' list empty, so a vendor with no 1099 rows queries again on each read.
    ''' </summary>
    Private mVendor1099s As New List(Of Vendor1099)
    Private mRatingsLoaded As Boolean = False
    ''' <summary>
    ''' Kept False while mInsuranceExempt is True by the InsuranceExempt and
    ''' VendorHasExpiredInsurance setters and by IsVendorInsuranceExpired.
    ''' </summary>
    Private mBVendorHasExpiredInsurance As Boolean = False
    ''' <summary>
    ''' Defaults to True; the row constructor keeps True when the CombinePayments column is missing
    ''' or DBNull.
    ''' </summary>
    Private mCombinePayments As Boolean = True
    Private mCorporateAccountingPayee As Boolean = False
    Private mInsuranceExempt As Boolean = False

    Private mACHBankName As String = ""
    Private mACHAccountNumber As String = ""
    Private mACHRoutingNumber As String = ""
    Private mACHActive As Boolean = False
    ''' <summary>
    ''' Unlike the other string fields this one has no initializer, so it is Nothing on a blank
    ''' vendor and stays Nothing on a row without a PaymentTypesTerms column. It is not among the
    ''' save parameters either.
    ''' </summary>
    Private mPaymentTypesTerms As String

#End Region

#Region " Objects "

    ''' <summary>
    ''' Data object built in both constructors from the connection string, URL and connection type.
    ''' Contacts and 1099s are created from its ConnectionString, URL and ConnectionType, whereas
    ''' notes, documents and mailing settings get connection parameters from
    ''' Common_Objects.Globals.DT.
    ''' </summary>
    Private lDT As CaliberData.Data
    Private mUserID As Integer

#End Region

#Region " Properties "

    ''' <summary>
    ''' Set on the first Dispose call so that a second call does not touch lDT again.
    ''' </summary>
    Private disposedValue As Boolean

    Public Property ACHBankName As String
        Get
            Return mACHBankName
        End Get
        Set(ByVal value As String)
            mACHBankName = value
        End Set
    End Property

    Public Property ACHAccountNumber As String
        Get
            Return mACHAccountNumber
        End Get
        Set(ByVal value As String)
            mACHAccountNumber = value
        End Set
    End Property

    Public Property ACHRoutingNumber As String
        Get
            Return mACHRoutingNumber
        End Get
        Set(ByVal value As String)
            mACHRoutingNumber = value
        End Set
    End Property

    Public Property PaymentTypesTerms As String
        Get
            Return mPaymentTypesTerms
        End Get
        Set(ByVal value As String)
            mPaymentTypesTerms = value
        End Set
    End Property

    Public Property ACHActive As Boolean
        Get
            Return mACHActive
        End Get
        Set(ByVal value As Boolean)
            mACHActive = value
        End Set
    End Property

    ''' <summary>
    ''' Setting True also clears the expired-insurance flag; setting False leaves that flag False
    ''' until IsVendorInsuranceExpired or the VendorHasExpiredInsurance setter sets it again.
    ''' </summary>
    Public Property InsuranceExempt As Boolean
        Get
            Return mInsuranceExempt
        End Get
        Set(ByVal value As Boolean)
            mInsuranceExempt = value

            If value = True And mBVendorHasExpiredInsurance = True Then
                'if vendor is exempt from insurance requirements, they don't have any expired insurance certificates.
                mBVendorHasExpiredInsurance = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' While the vendor is exempt, an incoming True is dropped and the flag stays False; a False is
    ''' stored in every case.
    ''' </summary>
    Public Property VendorHasExpiredInsurance As Boolean
        Get
            Return mBVendorHasExpiredInsurance
        End Get
        Set(ByVal Value As Boolean)
            If mInsuranceExempt = True And Value = True Then
                'if vendor is exempt from insurance requirements, they don't have any expired insurance certificates.
            Else
                mBVendorHasExpiredInsurance = Value
            End If
        End Set
    End Property

    Public Property VendorID As Integer
        Get
            Return mVendorID
        End Get
        Set(ByVal Value As Integer)
            mVendorID = Value
        End Set
    End Property

    ''' <summary>
    ''' Typed Integer over the VendorTypes field, so callers pass and get 0 for TopLevel and 1 for
    ''' Location; values outside these two are stored as given.
    ''' </summary>
    Public Property VendorType As Integer
        Get
            Return mVendorType
        End Get
        Set(ByVal Value As Integer)
            mVendorType = Value
        End Set
    End Property

    Public Property CompanyName As String
        Get
            Return mCompanyName
        End Get
        Set(ByVal Value As String)
            mCompanyName = Value
        End Set
    End Property

    Public Property DBA As String
        Get
            Return mDBA
        End Get
        Set(ByVal value As String)
            mDBA = value
        End Set
    End Property

    Public Property VendorCode As String
        Get
            Return mVendorCode
        End Get
        Set(ByVal Value As String)
            mVendorCode = Value
        End Set
    End Property

    Public Property Location As String
        Get
            Return mLocation
        End Get
        Set(ByVal Value As String)
            mLocation = Value
        End Set
    End Property

    Public Property PrimaryContactName As String
        Get
            Return mPrimaryContactName
        End Get
        Set(ByVal Value As String)
            mPrimaryContactName = Value
        End Set
    End Property

    Public Property Phone As String
        Get
            Return mPhone
        End Get
        Set(ByVal Value As String)
            mPhone = Value
        End Set
    End Property

    Public Property Mobile As String
        Get
            Return mMobile
        End Get
        Set(ByVal Value As String)
            mMobile = Value
        End Set
    End Property

    Public Property Fax As String
        Get
            Return mFax
        End Get
        Set(ByVal Value As String)
            mFax = Value
        End Set
    End Property

    Public Property Email As String
        Get
            Return mEmail
        End Get
        Set(ByVal Value As String)
            mEmail = Value
        End Set
    End Property

    Public Property Website As String
        Get
            Return mWebsite
        End Get
        Set(ByVal Value As String)
            mWebsite = Value
        End Set
    End Property

    Public Property Facebook As String
        Get
            Return mFacebook
        End Get
        Set(ByVal value As String)
            mFacebook = value
        End Set
    End Property

    Public Property Twitter As String
        Get
            Return mTwitter
        End Get
        Set(ByVal value As String)
            mTwitter = value
        End Set
    End Property

    Public Property LinkedIn As String
        Get
            Return mLinkedIn
        End Get
        Set(ByVal value As String)
            mLinkedIn = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live Address instance, so edits made through it are what LoadDBParams sends;
    ''' assigning Nothing would make LoadDBParams throw when it reads Address1.
    ''' </summary>
    Public Property Address As CommonClasses.Address
        Get
            Return mAddress
        End Get
        Set(ByVal Value As CommonClasses.Address)
            mAddress = Value
        End Set
    End Property

    Public Property RemitAddress As CommonClasses.Address
        Get
            Return mRemitAddress
        End Get
        Set(ByVal Value As CommonClasses.Address)
            mRemitAddress = Value
        End Set
    End Property

    Public Property SameAsLocation As Boolean
        Get
            Return mSameAsLocation
        End Get
        Set(ByVal Value As Boolean)
            mSameAsLocation = Value
        End Set
    End Property

    Public Property County As String
        Get
            Return mCounty
        End Get
        Set(ByVal Value As String)
            mCounty = Value
        End Set
    End Property

    Public Property VAcctNumber As String
        Get
            Return mVAcctNumber
        End Get
        Set(ByVal Value As String)
            mVAcctNumber = Value
        End Set
    End Property

    Public Property EIN As String
        Get
            Return mEINFedTaxID
        End Get
        Set(ByVal Value As String)
            mEINFedTaxID = Value
        End Set
    End Property

    Public Property StateTaxID As String
        Get
            Return mStateTaxIDNum
        End Get
        Set(ByVal Value As String)
            mStateTaxIDNum = Value
        End Set
    End Property

    Public Property VAcctTypeID As Integer
        Get
            Return mVAcctTypeID
        End Get
        Set(ByVal Value As Integer)
            mVAcctTypeID = Value
        End Set
    End Property

    Public Property AcctTermsID As Integer
        Get
            Return mAcctTermsID
        End Get
        Set(ByVal Value As Integer)
            mAcctTermsID = Value
        End Set
    End Property

    Public Property CreditLimit As Decimal
        Get
            Return mCreditLimit
        End Get
        Set(ByVal Value As Decimal)
            mCreditLimit = Value
        End Set
    End Property

    Public Property CheckDisplayName As String
        Get
            Return mCheckDisplayName
        End Get
        Set(ByVal Value As String)
            mCheckDisplayName = Value
        End Set
    End Property

    Public Property PaymentTypesAccepted As AlmeVo.Enums.PaymentTypes
        Get
            Return mPaymentTypesAccepted
        End Get
        Set(ByVal Value As AlmeVo.Enums.PaymentTypes)
            mPaymentTypesAccepted = Value
        End Set
    End Property

    Public Property Requires1099 As Boolean
        Get
            Return mRequires1099
        End Get
        Set(ByVal Value As Boolean)
            mRequires1099 = Value
        End Set
    End Property

    Public Property Type1099 As AlmeVo.Enums.Ten99Types
        Get
            Return mType1099
        End Get
        Set(ByVal Value As AlmeVo.Enums.Ten99Types)
            mType1099 = Value
        End Set
    End Property

    Public Property BusinessLicense As String
        Get
            Return mBusinessLicense
        End Get
        Set(ByVal Value As String)
            mBusinessLicense = Value
        End Set
    End Property

    Public Property ContractorLicense As String
        Get
            Return mContractorLicense
        End Get
        Set(ByVal Value As String)
            mContractorLicense = Value
        End Set
    End Property

    Public Property EDDRequired As Boolean
        Get
            Return mEDDRequired
        End Get
        Set(ByVal Value As Boolean)
            mEDDRequired = Value
        End Set
    End Property

    Public Property EDDReported As Boolean
        Get
            Return mEDDReported
        End Get
        Set(ByVal Value As Boolean)
            mEDDReported = Value
        End Set
    End Property

    Public Property IsSoleProprietor As Boolean
        Get
            Return mIsSoleProprietor
        End Get
        Set(ByVal Value As Boolean)
            mIsSoleProprietor = Value
        End Set
    End Property

    Public Property SoleProprietorName As String
        Get
            Return mSoleProprietorName
        End Get
        Set(ByVal Value As String)
            mSoleProprietorName = Value
        End Set
    End Property

    Public Property SSN As String
        Get
            Return mSSNum
        End Get
        Set(ByVal Value As String)
            mSSNum = Value
        End Set
    End Property

    Public Property IsActive As Boolean
        Get
            Return mIsActive
        End Get
        Set(ByVal Value As Boolean)
            mIsActive = Value
        End Set
    End Property

    '''<summary>
    '''Returns the Company Name concatenated with any Location
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Public ReadOnly Property DisplayName As String
        Get
            ' Unlike ToString, this leaves the DBA out: CompanyName "Alpha" with Location "East"
            ' gives "Alpha - East", and with no Location just "Alpha".
            Return mCompanyName & IIf(mLocation <> "", " - " & mLocation, "")
        End Get
    End Property

    ''' <summary>
    ''' The getter creates an empty list on first read, so merely reading it switches Save from
    ''' skipping activity types to rewriting them.
    ''' </summary>
    Public Property ActivityTypes As ArrayList
        Get
            If mActivityTypes Is Nothing Then
                mActivityTypes = New ArrayList
            End If
            Return mActivityTypes
        End Get
        Set(ByVal Value As ArrayList)
            mActivityTypes = Value
        End Set
    End Property

    ReadOnly Property PrimaryActivityType As String
        Get
            ' Reads the field rather than the ActivityTypes getter, so it never creates the list.
            ' A stored primary type wins; otherwise the ToString of the first loaded entry is
            ' used, and an empty string comes back when neither exists.
            If Not mActivityTypes Is Nothing Then
                If mPrimaryActivityType = "" And mActivityTypes.Count > 0 Then
                    Return mActivityTypes(0).ToString
                Else
                    Return mPrimaryActivityType
                End If
            Else
                Return mPrimaryActivityType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Nothing in this class loads or saves invoices; this list and the AllInvoicesLoaded flag are
    ''' only held here.
    ''' </summary>
    Public Property Invoices As ArrayList
        Get
            Return mInvoices
        End Get
        Set(ByVal Value As ArrayList)
            mInvoices = Value
        End Set
    End Property

    ''' <summary>
    ''' Save walks this list by each contact's ObjectState and removes the ones it deleted;
    ''' LoadVendorContacts appends to it.
    ''' </summary>
    Public Property Contacts As List(Of VendorContact)
        Get
            Return mContacts
        End Get
        Set(ByVal Value As List(Of VendorContact))
            mContacts = Value
        End Set
    End Property

    ''' <summary>
    ''' ReloadAssignments replaces its contents; Save writes the entries that have Changed set, and
    ''' only while AssignmentsChanged is True.
    ''' </summary>
    Public Property Assignments As ArrayList
        Get
            Return mAssignments
        End Get
        Set(ByVal Value As ArrayList)
            mAssignments = Value
        End Set
    End Property

    ''' <summary>
    ''' Source for ReloadRatings, which loads the notes itself when this list is empty; Save
    ''' persists the entries by State and removes the deleted ones.
    ''' </summary>
    Public Property Notes As List(Of VendorNote)
        Get
            Return mNotes
        End Get
        Set(ByVal Value As List(Of VendorNote))
            mNotes = Value
        End Set
    End Property

    Public Property StarOverall() As Decimal
        Get
            Return mStarOverall
        End Get
        Set(ByVal value As Decimal)
            mStarOverall = value
        End Set
    End Property

    Public Property StarJob() As Decimal
        Get
            Return mStarJob
        End Get
        Set(ByVal value As Decimal)
            mStarJob = value
        End Set
    End Property

    Public Property StarAdmin() As Decimal
        Get
            Return mStarAdmin
        End Get
        Set(ByVal value As Decimal)
            mStarAdmin = value
        End Set
    End Property

    Public Property AssignmentsChanged As Boolean
        Get
            Return mAssignmentsChanged
        End Get
        Set(ByVal Value As Boolean)
            mAssignmentsChanged = Value
        End Set
    End Property

    ''' <summary>
    ''' Declared Friend, so only code in the same assembly can read or change it.
    ''' </summary>
    Friend Property State As AlmeVo.Enums.ObjectStates
        Get
            Return mState
        End Get
        Set(ByVal Value As AlmeVo.Enums.ObjectStates)
            mState = Value
        End Set
    End Property

    Public Property AssignedGroups As ArrayList
        Get
            Return mAssignedGroups
        End Get
        Set(ByVal Value As ArrayList)
            mAssignedGroups = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing here loads documents; Save persists the entries by State and removes those marked
    ''' Deleted.
    ''' </summary>
    Public Property Documents As ArrayList
        Get
            Return mDocuments
        End Get
        Set(ByVal Value As ArrayList)
            mDocuments = Value
        End Set
    End Property

    ''' <summary>
    ''' Filled by LoadMailingMatrix; Save writes the entries whose State is Modified or AddedNew.
    ''' </summary>
    Public Property MailingMatrices As ArrayList
        Get
            Return mMailingMatrices
        End Get
        Set(ByVal Value As ArrayList)
            mMailingMatrices = Value
        End Set
    End Property

    Public Property Username As String
        Get
            Return mUsername
        End Get
        Set(ByVal value As String)
            mUsername = value
        End Set
    End Property

    Public Property Password As String
        Get
            Return mPassword
        End Get
        Set(ByVal value As String)
            mPassword = value
        End Set
    End Property

    Public Property LoginID As Integer
        Get
            Return mLoginID
        End Get
        Set(ByVal value As Integer)
            mLoginID = value
        End Set
    End Property

    ''' <summary>
    ''' Reading an empty list triggers LoadVendor1099s with a literal empty message argument, so any
    ''' failure text is not returned here, although a failed query shows a message box.
    ''' </summary>
    Public Property Vendor1099s As List(Of Vendor1099)
        Get
            If mVendor1099s.Count = 0 Then
                Call LoadVendor1099s("")
            End If
            Return mVendor1099s
        End Get
        Set(ByVal value As List(Of Vendor1099))
            mVendor1099s = value
        End Set
    End Property

    ''' <summary>
    ''' Set True by ReloadRatings once the star values are computed; nothing in this class resets
    ''' it.
    ''' </summary>
    Public Property RatingsLoaded As Boolean
        Get
            Return mRatingsLoaded
        End Get
        Set(ByVal Value As Boolean)
            mRatingsLoaded = Value
        End Set
    End Property

    Public Property AllInvoicesLoaded As Boolean
        Get
            Return mAllInvoicesLoaded
        End Get
        Set(ByVal value As Boolean)
            mAllInvoicesLoaded = value
        End Set
    End Property

    Public Property CombinePayments As Boolean
        Get
            Return mCombinePayments
        End Get
        Set(ByVal Value As Boolean)
            mCombinePayments = Value
        End Set
    End Property

    ''' <summary>
    ''' GetCorporateAccountingPayeeId looks up an active, non-deleted vendor that has this flag
    ''' stored.
    ''' </summary>
    Public Property CorporateAccountingPayee As Boolean
        Get
            Return mCorporateAccountingPayee
        End Get
        Set(value As Boolean)
            mCorporateAccountingPayee = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' ToString and the methods below share one logging pattern: Enter on entry, Fault and a
        ' rethrow on an exception, and Log of the elapsed milliseconds in Finally, which also runs
        ' after a Return inside Try.
        MethodTimeLogger.Enter(CType(MethodInfo.GetCurrentMethod(), MethodBase), "AP.Classes", False)

        Dim stopwatch As Stopwatch = Stopwatch.StartNew

        Try

            ' Example: CompanyName "Alpha", DBA "Alpha Tools" and Location "East" give "Alpha
            ' (dba: Alpha Tools) - East"; a DBA that is empty or equal to the company name is left
            ' out, which gives "Alpha - East".
            Return mCompanyName & _
            IIf(mDBA <> "" And mDBA <> mCompanyName, " (dba: " & mDBA & ")", "") & _
            IIf(mLocation <> "", " - " & mLocation, "")
        Catch ex As Exception

            MethodTimeLogger.Fault(CType(MethodInfo.GetCurrentMethod(), MethodBase), ex)

            Throw
        Finally

            stopwatch.Stop()

            MethodTimeLogger.Log(CType(MethodInfo.GetCurrentMethod(), MethodBase), stopwatch.ElapsedMilliseconds, "AP.Classes")

        End Try

    End Function

    ''' <summary>
    ''' Prefers the DBA: DBA "Alpha Tools" gives "Alpha Tools", and an empty DBA gives the company
    ''' name. The Nothing checks cover fields set to Nothing through the setters; when both are
    ''' Nothing the result is an empty string.
    ''' </summary>
    ReadOnly Property CompanyDisplayName As String
        Get
            Dim s As String = ""

            If Not mCompanyName Is Nothing Then
                s = mCompanyName
            End If

            If Not mDBA Is Nothing Then
                If mDBA <> "" Then
                    s = mDBA
                End If
            End If

            Return s
        End Get
    End Property

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Starts a vendor that has no database row: mVendorID stays 0, which makes Save adopt the ID
    ''' that SaveVendor returns, and the state is AddedNew.
    ''' </summary>
    Public Sub New(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByVal UserID As Integer)
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)

        mUserID = UserID

        mState = AlmeVo.Enums.ObjectStates.AddedNew
        IsActive = True
    End Sub

    ''' <summary>
    ''' Columns read without a Columns.Contains check must exist in the row's table, or the DataRow
    ''' indexer throws; the checked columns leave their field defaults in place when they are
    ''' absent.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByVal UserID As Integer)
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        mUserID = UserID

        With dr

            mVendorID = CInt(xNullFunctions.iNull(dr("VendorID"), 0, True))
            mVendorType = CInt(xNullFunctions.iNull(dr("VendorType"), 0, True))
            mCompanyName = xNullFunctions.sNull(dr("CompanyName"), 0, True)
            If dr.Table.Columns.Contains("DBA") Then mDBA = xNullFunctions.sNull(dr("DBA"), 0, True)
            mVendorCode = xNullFunctions.sNull(dr("VendorCode"), 0, True)
            mLocation = xNullFunctions.sNull(dr("Location"), 0, True)

            If dr.Table.Columns.Contains("PrimaryActivityType") Then
                mPrimaryActivityType = xNullFunctions.sNull(dr("PrimaryActivityType"), 0, True)
            Else
                mPrimaryActivityType = ""
            End If

            mPrimaryContactName = xNullFunctions.sNull(dr("PrimaryContactName"), 0, True)
            mPhone = xNullFunctions.sNull(dr("Phone"), 0, True)
            mMobile = xNullFunctions.sNull(dr("Mobile"), 0, True)
            mFax = xNullFunctions.sNull(dr("Fax"), 0, True)
            mEmail = xNullFunctions.sNull(dr("Email"), 0, True)
            mWebsite = xNullFunctions.sNull(dr("Website"), 0, True)

            If dr.Table.Columns.Contains("Facebook") Then mFacebook = xNullFunctions.sNull(dr("Facebook"), 0, True)
            If dr.Table.Columns.Contains("Twitter") Then mTwitter = xNullFunctions.sNull(dr("Twitter"), 0, True)
            If dr.Table.Columns.Contains("LinkedIn") Then mLinkedIn = xNullFunctions.sNull(dr("LinkedIn"), 0, True)

            ' Both addresses are rebuilt from flat columns, replacing the empty instances created
            ' by the field initializers.
            mAddress = New CommonClasses.Address("", xNullFunctions.sNull(dr("Address1"), 0, True), xNullFunctions.sNull(dr("Address2"), 0, True), xNullFunctions.sNull(dr("City"), 0, True), xNullFunctions.sNull(dr("State"), 0, True), xNullFunctions.sNull(dr("Zip"), 0, True), xNullFunctions.sNull(dr("Country"), 0, True))
            mCounty = xNullFunctions.sNull(dr("County"), 0, True)
            mRemitAddress = New CommonClasses.Address("", xNullFunctions.sNull(dr("RemitAddress1"), 0, True), xNullFunctions.sNull(dr("RemitAddress2"), 0, True), xNullFunctions.sNull(dr("RemitCity"), 0, True), xNullFunctions.sNull(dr("RemitState"), 0, True), xNullFunctions.sNull(dr("RemitZip"), 0, True), xNullFunctions.sNull(dr("RemitCountry"), 0, True))

            mSameAsLocation = CBool(xNullFunctions.bNull(dr("SameAsLocation"), 0, True))
            mVAcctNumber = xNullFunctions.sNull(dr("VAcctNumber"), 0, True)

            ' These plain EIN and StateTaxID values, and SSN below, are overwritten further down
            ' by the DECRYPT64 results of FedTaxID, StateTaxIDNum and SSNum when those columns
            ' exist, so the later columns win.
            mEINFedTaxID = xNullFunctions.sNull(dr("EIN"), 0, True)
            mStateTaxIDNum = xNullFunctions.sNull(dr("StateTaxID"), 0, True)

            mVAcctTypeID = CInt(xNullFunctions.iNull(dr("VAcctTypeID"), 0, True))
            mAcctTermsID = CInt(xNullFunctions.iNull(dr("AcctTermsID"), 0, True))
            mCreditLimit = CDec(xNullFunctions.decNull(dr("CreditLimit"), 0, True, Nothing))

            mCheckDisplayName = xNullFunctions.sNull(dr("CheckDisplayName"), 0, True)
            ' The integer codes for the payment types and the 1099 type are assigned straight to
            ' the enum fields, with no check that they name a defined member.
            mPaymentTypesAccepted = CInt(xNullFunctions.iNull(dr("PaymentTypesAccepted"), 0, True))

            mRequires1099 = CBool(xNullFunctions.bNull(dr("Requires1099"), 0, True))
            mType1099 = CInt(xNullFunctions.iNull(dr("Type1099"), 0, True))
            mBusinessLicense = xNullFunctions.sNull(dr("BusinessLicense"), 0, True)
            mContractorLicense = xNullFunctions.sNull(dr("ContractorLicense"), 0, True)
            mEDDRequired = CBool(xNullFunctions.bNull(dr("EDDRequired"), 0, True))
            mEDDReported = CBool(xNullFunctions.bNull(dr("EDDReported"), 0, True))

            mIsSoleProprietor = CBool(xNullFunctions.bNull(dr("IsSoleProprietor"), 0, True))
            mSoleProprietorName = xNullFunctions.sNull(dr("SoleProprietorName"), 0, True)
            mSSNum = xNullFunctions.sNull(dr("SSN"), 0, True)
            mIsActive = CBool(xNullFunctions.bNull(dr("IsActive"), 0, True))

            mLoginID = CInt(xNullFunctions.iNull(dr("LoginID"), 0, True))
            If dr.Table.Columns.Contains("Username") Then mUsername = xNullFunctions.sNull(dr("Username"), 0, True)
            ' The password is kept in memory after DECRYPT64; a row without this column leaves
            ' mPassword empty.
            If dr.Table.Columns.Contains("Password") Then mPassword = Encryption.Encryption.DECRYPT64(xNullFunctions.sNull(dr("Password"), 0, True))
            ' Three outcomes: a missing column keeps the default True, DBNull sets True, and
            ' otherwise the stored bit is used.
            If dr.Table.Columns.Contains("CombinePayments") Then
                If IsDBNull(dr("CombinePayments")) Then
                    mCombinePayments = True
                Else
                    mCombinePayments = CBool(xNullFunctions.bNull(dr("CombinePayments"), 0, True))
                End If
            End If

            If dr.Table.Columns.Contains("InsuranceExempt") Then
                mInsuranceExempt = CBool(xNullFunctions.bNull(dr("InsuranceExempt"), 0, True))
            End If

            mContacts.Clear()
            If Not mActivityTypes Is Nothing Then
                mActivityTypes.Clear()
            End If

            mAssignedGroups.Clear()

            If dr.Table.Columns.Contains("ACHActive") Then mACHActive = CBool(xNullFunctions.bNull(dr("ACHActive"), 0, True))
            If dr.Table.Columns.Contains("ACHBankName") Then mACHBankName = xNullFunctions.sNull(dr("ACHBankName"), 0, True)
            ' The ACH account and routing numbers go through DECRYPT64 here, matching the
            ' ENCRYPT64 calls on the same fields in LoadDBParams.
            If dr.Table.Columns.Contains("ACHAccountNumber") Then mACHAccountNumber = Encryption.Encryption.DECRYPT64(xNullFunctions.sNull(dr("ACHAccountNumber"), 0, True))
            If dr.Table.Columns.Contains("ACHRoutingNumber") Then mACHRoutingNumber = Encryption.Encryption.DECRYPT64(xNullFunctions.sNull(dr("ACHRoutingNumber"), 0, True))
            If dr.Table.Columns.Contains("FedTaxID") Then mEINFedTaxID = Encryption.Encryption.DECRYPT64(xNullFunctions.sNull(dr("FedTaxID"), 0, True))
            If dr.Table.Columns.Contains("StateTaxIDNum") Then mStateTaxIDNum = Encryption.Encryption.DECRYPT64(xNullFunctions.sNull(dr("StateTaxIDNum"), 0, True))
            If dr.Table.Columns.Contains("SSNum") Then mSSNum = Encryption.Encryption.DECRYPT64(xNullFunctions.sNull(dr("SSNum"), 0, True))
            If dr.Table.Columns.Contains("CorporateAccountingPayee") Then mCorporateAccountingPayee = CBool(xNullFunctions.bNull(dr("CorporateAccountingPayee"), 0, True))
            If dr.Table.Columns.Contains("PaymentTypesTerms") Then mPaymentTypesTerms = xNullFunctions.sNull(dr("PaymentTypesTerms"), 0, True)

            ' Set last, so an object built from a row starts as Unchanged.
            mState = AlmeVo.Enums.ObjectStates.Unchanged
        End With
    End Sub

    ''' <summary>
    ''' Appends to mContacts without clearing it, so a second call adds the same contacts again.
    ''' After the loop, the Name of the first contact in the list replaces the primary contact name
    ''' read from the vendor row.
    ''' </summary>
    Public Sub LoadVendorContacts(ByRef eMsg As String)
        MethodTimeLogger.Enter(CType(MethodInfo.GetCurrentMethod(), MethodBase), "AP.Classes", New Object() {eMsg}, False)

        Dim ds As DataSet
        Dim sql As String
        Dim stopwatch As Stopwatch = Stopwatch.StartNew

        Try

            ds = New DataSet
            sql = ""

            sql = "EXEC LoadVendorContacts " & xNullFunctions.iNull(mVendorID, 1, True)
            ' The result of SelectFill is not checked; eMsg is passed through ByRef for the
            ' caller, and the rows of table VC are read next.
            lDT.SelectFill(sql, "VC", ds, eMsg)

            'retrieve the rows returned and create newContacts and add them to mContacts
            Dim newContact As VendorContact
            Dim dr As DataRow

            For Each dr In ds.Tables("VC").Rows
                ' Each contact receives this vendor's connection values and mUserID, which it uses
                ' when Save later asks it to save or delete itself.
                newContact = New VendorContact(dr, lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID)
                mContacts.Add(newContact)
            Next

            If mContacts.Count > 0 Then
                mPrimaryContactName = mContacts.Item(0).Name
            End If

        Catch ex As Exception

            MethodTimeLogger.Fault(CType(MethodInfo.GetCurrentMethod(), MethodBase), ex)

            Throw
        Finally

            stopwatch.Stop()

            MethodTimeLogger.Log(CType(MethodInfo.GetCurrentMethod(), MethodBase), stopwatch.ElapsedMilliseconds, "AP.Classes")

        End Try

    End Sub

    ''' <summary>
    ''' Replaces mVendor1099s instead of appending to it. The Vendor1099s getter calls this whenever
    ''' the list is empty.
    ''' </summary>
    Public Sub LoadVendor1099s(ByRef eMsg As String)
        MethodTimeLogger.Enter(CType(MethodInfo.GetCurrentMethod(), MethodBase), "AP.Classes", New Object() {eMsg}, False)

        Dim ds As DataSet
        Dim sql As String
        Dim stopwatch As Stopwatch = Stopwatch.StartNew

        Try

            ds = New DataSet
            sql = ""

            ' The new list is assigned before the query, so if the query throws, the list is left
            ' empty and the next read of Vendor1099s tries again.
            mVendor1099s = New List(Of Vendor1099)

            sql = "EXEC LoadVendor1099 " & xNullFunctions.iNull(mVendorID, 1, True)
            ' On a False result the message is shown in a box, and the method still goes on to
            ' read table 1099.
            If Not lDT.SelectFill(sql, "1099", ds, eMsg) Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If

            'retrieve the rows returned and create new 1099s and add them to mVendor1099s
            Dim new1099 As Vendor1099
            Dim dr As DataRow

            For Each dr In ds.Tables("1099").Rows
                new1099 = New Vendor1099(dr, lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID)
                mVendor1099s.Add(new1099)
            Next

        Catch ex As Exception

            MethodTimeLogger.Fault(CType(MethodInfo.GetCurrentMethod(), MethodBase), ex)

            Throw
        Finally

            stopwatch.Stop()

            MethodTimeLogger.Log(CType(MethodInfo.GetCurrentMethod(), MethodBase), stopwatch.ElapsedMilliseconds, "AP.Classes")

        End Try

    End Sub

    ''' <summary>
    ''' Appends to mNotes without clearing, so repeat calls duplicate notes; ReloadRatings calls it
    ''' only when the list is empty.
    ''' </summary>
    Public Sub LoadVendorNotes(ByRef eMsg As String)
        MethodTimeLogger.Enter(CType(MethodInfo.GetCurrentMethod(), MethodBase), "AP.Classes", New Object() {eMsg}, False)

        Dim ds As DataSet
        Dim sql As String
        Dim stopwatch As Stopwatch = Stopwatch.StartNew

        Try

            ds = New DataSet
            sql = ""

            sql = "EXEC LoadVendorNotes " & xNullFunctions.iNull(mVendorID, 1, True)
            lDT.SelectFill(sql, "VN", ds, eMsg)

            'retrieve the rows returned and create new notes and add them to mNotes
            Dim newVendorNote As VendorNote
            Dim dr As DataRow

            For Each dr In ds.Tables("VN").Rows
                ' Notes get connection parameters built from Common_Objects.Globals.DT and its
                ' GetUsr, not from lDT and mUserID as contacts do.
                newVendorNote = New VendorNote(New ConnectionParameters(Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, Common_Objects.Globals.DT.GetUsr), dr)
                mNotes.Add(newVendorNote)
            Next

        Catch ex As Exception

            MethodTimeLogger.Fault(CType(MethodInfo.GetCurrentMethod(), MethodBase), ex)

            Throw
        Finally

            stopwatch.Stop()

            MethodTimeLogger.Log(CType(MethodInfo.GetCurrentMethod(), MethodBase), stopwatch.ElapsedMilliseconds, "AP.Classes")

        End Try

    End Sub

    ''' <summary>
    ''' Takes no message argument: eMsg is local, so query failure text does not reach the caller.
    ''' The list is cleared after the query and before the refill, so repeat calls do not duplicate
    ''' settings.
    ''' </summary>
    Public Sub LoadMailingMatrix()
        MethodTimeLogger.Enter(CType(MethodInfo.GetCurrentMethod(), MethodBase), "AP.Classes", False)

        Dim ds As DataSet
        Dim eMsg As String = ""
        Dim sql As String = ""
        Dim stopwatch As Stopwatch = Stopwatch.StartNew

        Try

            ds = New DataSet

            ' The two EXEC arguments are the Vendor member of Enums.UserTypes and this vendor's
            ' ID.
            sql = "EXEC LoadMailingMatrix " & _
                AlmeVo.xNullFunctions.iNull(Enums.UserTypes.Vendor, 1, True) & ", " & _
                AlmeVo.xNullFunctions.iNull(mVendorID, 1, True)

            lDT.SelectFill(sql, "MM", ds, eMsg)

            mMailingMatrices.Clear()
            For Each dr As DataRow In ds.Tables("MM").Rows
                mMailingMatrices.Add(New MailingMatrixSetting(dr))
            Next

        Catch ex As Exception
            MethodTimeLogger.Fault(CType(MethodInfo.GetCurrentMethod(), MethodBase), ex)
            Throw
        Finally
            stopwatch.Stop()
            MethodTimeLogger.Log(CType(MethodInfo.GetCurrentMethod(), MethodBase), stopwatch.ElapsedMilliseconds, "AP.Classes")
        End Try
    End Sub

    ''' <summary>
    ''' Adds one ListItem per row through the ActivityTypes getter, which creates the list if
    ''' needed. It appends without clearing, so a second call doubles the entries, and Save would
    ''' then send each ID twice.
    ''' </summary>
    Public Sub LoadVendorToActivityTypes(ByRef eMsg As String)
        MethodTimeLogger.Enter(CType(MethodInfo.GetCurrentMethod(), MethodBase), "AP.Classes", New Object() {eMsg}, False)

        Dim ds As DataSet
        Dim sql As String
        Dim stopwatch As Stopwatch = Stopwatch.StartNew

        Try

            ds = New DataSet
            sql = ""

            sql = "EXEC LoadVendorToActivityTypes " & xNullFunctions.iNull(mVendorID, 1, True)
            lDT.SelectFill(sql, "V2T", ds, eMsg)

            'retrieve the rows returned and create new activity types and add them to mActivityTypes
            Dim li As Common_Objects.ListItem
            For Each dr As DataRow In ds.Tables("V2T").Rows
                li = New Common_Objects.ListItem
                ' Text holds the VendorType name column and Value holds VendorTypeID; Save sends
                ' Value to InsertVendorToActivityType.
                li.Text = xNullFunctions.sNull(dr("VendorType"), 0, True)
                li.Value = xNullFunctions.iNull(dr("VendorTypeID"), 0, True)
                ActivityTypes.Add(li)
            Next

        Catch ex As Exception

            MethodTimeLogger.Fault(CType(MethodInfo.GetCurrentMethod(), MethodBase), ex)

            Throw
        Finally

            stopwatch.Stop()

            MethodTimeLogger.Log(CType(MethodInfo.GetCurrentMethod(), MethodBase), stopwatch.ElapsedMilliseconds, "AP.Classes")

        End Try

    End Sub

    ''' <summary>
    ''' Clears and refills mAssignments from the database, dropping any unsaved changes in the list;
    ''' it does not reset AssignmentsChanged.
    ''' </summary>
    Public Sub ReloadAssignments()
        MethodTimeLogger.Enter(CType(MethodInfo.GetCurrentMethod(), MethodBase), "AP.Classes", False)

        Dim sql As String = ""
        Dim ds As New DataSet
        Dim sCriteria As String = ""
        Dim stopwatch As Stopwatch = Stopwatch.StartNew

        Try

            mAssignments.Clear()

            sql = "EXEC LoadVendorAssignmentsByVendorID " & AlmeVo.xNullFunctions.iNull(mVendorID, 1, True)
            ' sCriteria only receives the message from SelectFill and is not used afterwards.
            lDT.SelectFill(sql, "VA", ds, sCriteria)

            Dim dr As DataRow
            Dim va As VendorAssignment

            For Each dr In ds.Tables("VA").Rows

                ' DoNotAllow True maps to DoNotAssign and anything else to Assigned; RefType is
                ' cast to an object type and passed with RefID.
                va = New VendorAssignment(AlmeVo.xNullFunctions.iNull(dr("VendorID"), 0, True), _
                    CType(AlmeVo.xNullFunctions.iNull(dr("RefType"), 0, True), AlmeVo.Enums.ObjectTypes), _
                    AlmeVo.xNullFunctions.iNull(dr("RefID"), 0, True), _
                    IIf(CBool(AlmeVo.xNullFunctions.bNull(dr("DoNotAllow"), 0, True)), VendorAssignment.AssignStates.DoNotAssign, VendorAssignment.AssignStates.Assigned))

                mAssignments.Add(va)
            Next

        Catch ex As Exception

            MethodTimeLogger.Fault(CType(MethodInfo.GetCurrentMethod(), MethodBase), ex)

            Throw
        Finally

            stopwatch.Stop()

            MethodTimeLogger.Log(CType(MethodInfo.GetCurrentMethod(), MethodBase), stopwatch.ElapsedMilliseconds, "AP.Classes")

        End Try

    End Sub

    ''' <param name="GroupID">If the groupid is passed the ratings will only be filtered for the notes of that one group</param>
    Public Sub ReloadRatings(ByVal GroupID As Integer)
        ' Averages JobRating and AdminRating over the notes in scope: GroupID 0 takes every note,
        ' and any other value takes only the notes of that group; notes marked Deleted are
        ' skipped. A side with no ratings counts as 3, with the same weight as the other side.
        ' Example: job ratings 4 and 5 with an admin rating of 2 give StarJob 4.5, StarAdmin 2 and
        ' StarOverall (4+5+2)/3, about 3.67.
        MethodTimeLogger.Enter(CType(MethodInfo.GetCurrentMethod(), MethodBase), "AP.Classes", New Object() {GroupID}, False)

        Dim ds As New DataSet
        Dim eMsg As String = ""
        Dim iCurrentJobRating As Integer = 0
        Dim iTotalJobRatings As Integer = 0
        Dim dStarJob As Decimal
        Dim iCurrentAdminRating As Integer = 0
        Dim iTotalAdminRatings As Integer = 0
        Dim dStarAdmin As Decimal
        Dim stopwatch As Stopwatch = Stopwatch.StartNew

        Try

            ' Notes are loaded only when the list is empty, so a vendor without notes queries on
            ' every call, and notes already in memory, including unsaved edits, are used as they
            ' are.
            If mNotes.Count = 0 Then
                Call LoadVendorNotes(eMsg)
            End If

            For Each myNote As CommonClasses.VendorNote In mNotes
                If GroupID = 0 Or GroupID = myNote.GroupID Then
                    If myNote.State <> AlmeVo.Enums.ObjectStates.Deleted Then
                        If myNote.IsJobRated = True Then
                            iCurrentJobRating += myNote.JobRating
                            iTotalJobRatings += 1
                        End If
                        If myNote.IsAdminRated = True Then
                            iCurrentAdminRating += myNote.AdminRating
                            iTotalAdminRatings += 1
                        End If
                    End If
                End If
            Next

            If iTotalJobRatings > 0 Then
                ' The VB / operator on two Integers yields a Double, so 9/2 gives 4.5 before CDec,
                ' not an integer 4.
                dStarJob = CDec(iCurrentJobRating / iTotalJobRatings)
            Else
                dStarJob = 0
            End If

            If iTotalAdminRatings > 0 Then
                dStarAdmin = CDec(iCurrentAdminRating / iTotalAdminRatings)
            Else
                dStarAdmin = 0
            End If

            If iTotalJobRatings > 0 And iTotalAdminRatings > 0 Then
                ' With both kinds present, the overall value weights each rating equally, not each
                ' average: job ratings 4 and 5 with admin 2 give 11/3, not (4.5+2)/2.
                mStarOverall = CDec((iCurrentJobRating + iCurrentAdminRating) / (iTotalJobRatings + iTotalAdminRatings))

                mStarJob = dStarJob
                mStarAdmin = dStarAdmin

            ElseIf iTotalJobRatings > 0 Then
                ' Only job ratings: admin becomes 3 with the same count as the job ratings, so the
                ' overall value is the midpoint of the job average and 3. A single job rating of 5
                ' gives (5*1 + 3*1)/2 = 4.
                dStarAdmin = 3
                iTotalAdminRatings = iTotalJobRatings

                mStarOverall = ((dStarJob * iTotalJobRatings) + (dStarAdmin * iTotalAdminRatings)) / (iTotalJobRatings + iTotalAdminRatings)
                mStarJob = dStarJob
                mStarAdmin = dStarAdmin
            ElseIf iTotalAdminRatings > 0 Then
                ' Mirror of the branch above: a lone admin rating of 1 gives StarJob 3 and
                ' StarOverall (3+1)/2 = 2.
                dStarJob = 3
                iTotalJobRatings = iTotalAdminRatings

                mStarOverall = ((dStarJob * iTotalJobRatings) + (dStarAdmin * iTotalAdminRatings)) / (iTotalJobRatings + iTotalAdminRatings)

                mStarJob = dStarJob
                mStarAdmin = dStarAdmin
            Else
                ' No rating in scope, or no notes at all: all three stars return to the default of
                ' 3.
                mStarOverall = 3
                mStarJob = 3
                mStarAdmin = 3
            End If

            ' Reached only when nothing above threw, so a failed note load leaves RatingsLoaded as
            ' it was.
            mRatingsLoaded = True

        Catch ex As Exception

            MethodTimeLogger.Fault(CType(MethodInfo.GetCurrentMethod(), MethodBase), ex)

            Throw
        Finally

            stopwatch.Stop()

            MethodTimeLogger.Log(CType(MethodInfo.GetCurrentMethod(), MethodBase), stopwatch.ElapsedMilliseconds, "AP.Classes")

        End Try

    End Sub

    Private Function LoadDBParams() As OleDb.OleDbParameter()
        MethodTimeLogger.Enter(CType(MethodInfo.GetCurrentMethod(), MethodBase), "AP.Classes", False)

        Dim stopwatch As Stopwatch = Stopwatch.StartNew

        Try

            Dim myList As New ArrayList

                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mVendorID, "@VendorID", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mVendorType, "@VendorType", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mCompanyName, "@CompanyName", ParameterDirection.Input, 200))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mDBA, "@dba", ParameterDirection.Input, 200))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mLocation, "@Location", ParameterDirection.Input, 200))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mPrimaryContactName, "@PrimaryContactName", ParameterDirection.Input, 100))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mPhone, "@Phone", ParameterDirection.Input, 50))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mMobile, "@Mobile", ParameterDirection.Input, 50))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mFax, "@Fax", ParameterDirection.Input, 50))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mEmail, "@Email", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mWebsite, "@Website", ParameterDirection.Input, 200))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mFacebook, "@Facebook", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mTwitter, "@Twitter", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mLinkedIn, "@LinkedIn", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAddress.Address1, "@Address1", ParameterDirection.Input, 200))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAddress.Address2, "@Address2", ParameterDirection.Input, 200))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAddress.City, "@City", ParameterDirection.Input, 100))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mCounty, "@County", ParameterDirection.Input, 100))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAddress.State, "@State", ParameterDirection.Input, 50))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAddress.Zip, "@Zip", ParameterDirection.Input, 50))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAddress.Country, "@Country", ParameterDirection.Input, 100))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mRemitAddress.Address1, "@RemitAddress1", ParameterDirection.Input, 200))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mRemitAddress.Address2, "@RemitAddress2", ParameterDirection.Input, 200))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mRemitAddress.City, "@RemitCity", ParameterDirection.Input, 100))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mRemitAddress.State, "@RemitState", ParameterDirection.Input, 50))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mRemitAddress.Zip, "@RemitZip", ParameterDirection.Input, 50))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mRemitAddress.Country, "@RemitCountry", ParameterDirection.Input, 100))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mSameAsLocation, "@SameAsLocation", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mVAcctNumber, "@VAcctNumber", ParameterDirection.Input, 50))
                ' @EIN and @StateTaxID go as empty strings; the tax IDs themselves are sent
                ' further down as @FedTaxID and @StateTaxIDNum through ENCRYPT64, just as the SSN
                ' goes as @SSNum while @SSN is empty.
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, "", "@EIN", ParameterDirection.Input, 50))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, "", "@StateTaxID", ParameterDirection.Input, 50))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mVAcctTypeID, "@VAcctTypeID", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mAcctTermsID, "@AcctTermsID", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Currency, mCreditLimit, "@CreditLimit", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mCheckDisplayName, "@CheckDisplayName", ParameterDirection.Input, 200))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mPaymentTypesAccepted, "@PaymentTypesAccepted", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mRequires1099, "@Requires1099", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mType1099, "@Type1099", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mBusinessLicense, "@BusinessLicense", ParameterDirection.Input, 50))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mContractorLicense, "@ContractorLicense", ParameterDirection.Input, 50))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mEDDRequired, "@EDDRequired", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mEDDReported, "@EDDReported", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsSoleProprietor, "@IsSoleProprietor", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mSoleProprietorName, "@SoleProprietorName", ParameterDirection.Input, 100))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, "", "@SSN", ParameterDirection.Input, 50))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsActive, "@IsActive", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mVendorCode, "@VendorCode", ParameterDirection.Input, 20))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCombinePayments, "@CombinePayments", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mInsuranceExempt, "@InsuranceExempt", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mACHActive, "@ACHActive", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mACHBankName, "@ACHBankName", ParameterDirection.Input, 0))
                ' These ENCRYPT64 results are what the row constructor passes through DECRYPT64
                ' when it reads the ACH and tax columns back.
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, Encryption.Encryption.ENCRYPT64(mACHAccountNumber), "@ACHAccountNumber", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, Encryption.Encryption.ENCRYPT64(mACHRoutingNumber), "@ACHRoutingNumber", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, Encryption.Encryption.ENCRYPT64(mEINFedTaxID), "@FedTaxID", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, Encryption.Encryption.ENCRYPT64(mStateTaxIDNum), "@StateTaxIDNum", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, Encryption.Encryption.ENCRYPT64(mSSNum), "@SSNum", ParameterDirection.Input, 0))
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCorporateAccountingPayee, "@CorporateAccountingPayee", ParameterDirection.Input, 0))
                ' @UserID is the user ID given to the constructor, not the vendor's LoginID.
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input, 0))
                ' Output parameter that carries the ID SaveVendor assigns; Save reads it through
                ' myDBParams(Length - 1).
                myList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

            Return myList.ToArray(GetType(OleDb.OleDbParameter))
        Catch ex As Exception

            MethodTimeLogger.Fault(CType(MethodInfo.GetCurrentMethod(), MethodBase), ex)

            Throw
        Finally

            stopwatch.Stop()

            MethodTimeLogger.Log(CType(MethodInfo.GetCurrentMethod(), MethodBase), stopwatch.ElapsedMilliseconds, "AP.Classes")

        End Try

    End Function

    ''' <summary>
    ''' Writes the vendor row first, then contacts, documents, notes, activity types, assignments,
    ''' mailing settings and 1099s, and at the end raises the vendor-changes event. The order
    ''' matters, because a new contact needs the ID that only the SaveVendor call provides. An
    ''' exception in any step is logged and rethrown, which leaves the later steps undone and the
    ''' earlier ones already written.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        MethodTimeLogger.Enter(CType(MethodInfo.GetCurrentMethod(), MethodBase), "AP.Classes", New Object() {eMsg}, False)

        Dim sql As String = ""
        Dim stopwatch As Stopwatch = Stopwatch.StartNew

        Try

            ' The array is kept in a variable so that the same parameters can be read back for the
            ' @NewID output after the call.
            Dim myDBParams As OleDb.OleDbParameter() = LoadDBParams()

            ' Only the SaveVendor and contact results decide the return value. Documents, notes,
            ' activity types, assignments, mailing settings and 1099s report into the same eMsg,
            ' and each later call may overwrite what an earlier one wrote.
            If Not lDT.ExecuteSP("SaveVendor", myDBParams, eMsg) Then

                ' A failed vendor write stops here, before any child object is touched and without
                ' raising the event.
                MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")

                Return False

            Else

                ' Only a vendor without an ID adopts @NewID; for example, a blank vendor with ID 0
                ' takes the value SaveVendor returned. An existing ID is kept.
                If mVendorID <= 0 Then
                    mVendorID = CInt(AlmeVo.xNullFunctions.iNull(myDBParams(myDBParams.Length - 1).Value, 0, True))
                End If

                ' Deletions are collected and removed after the loop, because removing from a List
                ' inside a For Each over it throws InvalidOperationException.
                Dim contactsToBeDeleted As New ArrayList
                Dim contactsSaved As Boolean = True

                Dim myContact As VendorContact
                For Each myContact In mContacts
                    Dim contactSaved As Boolean = True
                    Select Case myContact.ObjectState
                        Case AlmeVo.Enums.ObjectStates.AddedNew, AlmeVo.Enums.ObjectStates.Modified

                            ' Only new contacts are given the vendor ID; modified contacts keep
                            ' whatever VendorID they had.
                            If myContact.ObjectState = AlmeVo.Enums.ObjectStates.AddedNew Then
                                myContact.VendorID = mVendorID
                            End If

                            contactSaved = myContact.Save(eMsg)

                        Case AlmeVo.Enums.ObjectStates.Deleted
                            contactSaved = myContact.Delete(eMsg)
                            If contactSaved Then contactsToBeDeleted.Add(myContact)

                        Case AlmeVo.Enums.ObjectStates.Unchanged

                    End Select
                    ' A contact whose Save or Delete failed keeps its state and stays in the list,
                    ' so the next save tries it again, and this save returns False. Every other
                    ' contact ends as Unchanged.
                    If contactSaved Then myContact.ObjectState = AlmeVo.Enums.ObjectStates.Unchanged Else contactsSaved = False
                Next

                ' Removes only the contacts whose Delete succeeded; failed ones stay in the list
                ' with state Deleted.
                For Each itm As VendorContact In contactsToBeDeleted
                    Call mContacts.Remove(itm)
                Next


                '*******************************************************************

                'Documents
                Dim documentsToBeDeleted As New ArrayList
                Dim myDocument As CommonClasses.Document
                For Each myDocument In mDocuments
                    Select Case myDocument.State
                        Case AlmeVo.Enums.ObjectStates.AddedNew, AlmeVo.Enums.ObjectStates.Modified
                            ' Documents get connection parameters from Common_Objects.Globals.DT,
                            ' not from lDT.
                            Call myDocument.Save(New ConnectionParameters(Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, Common_Objects.Globals.DT.GetUsr), eMsg)
                            myDocument.State = AlmeVo.Enums.ObjectStates.Unchanged
                        Case AlmeVo.Enums.ObjectStates.Deleted
                            Call myDocument.Delete(New ConnectionParameters(Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, Common_Objects.Globals.DT.GetUsr), eMsg)
                            documentsToBeDeleted.Add(myDocument)
                    End Select
                Next

                '*******************************************************************

                For Each myNote As CommonClasses.VendorNote In mNotes
                    Select Case myNote.State

                        Case AlmeVo.Enums.ObjectStates.AddedNew, AlmeVo.Enums.ObjectStates.Modified

                            Call myNote.Save(eMsg, 0)
                            myNote.State = AlmeVo.Enums.ObjectStates.Unchanged

                        Case AlmeVo.Enums.ObjectStates.Deleted

                            Call myNote.Delete(eMsg)
                            documentsToBeDeleted.Add(myNote)

                        Case AlmeVo.Enums.ObjectStates.Unchanged

                    End Select
                Next

                'remove deleted documents and notes from their collections
                For i As Integer = 0 To documentsToBeDeleted.Count - 1
                    If TypeOf documentsToBeDeleted(i) Is CommonClasses.Document Then
                        Call mDocuments.Remove(documentsToBeDeleted(i))
                    ElseIf TypeOf documentsToBeDeleted(i) Is CommonClasses.VendorNote Then
                        Call mNotes.Remove(CType(documentsToBeDeleted(i), VendorNote))
                    End If
                Next


                'Activity Types
                If Not mActivityTypes Is Nothing Then

                    ' DeleteVendorToActivityTypes runs once with the vendor ID before the inserts,
                    ' and InsertVendorToActivityType then runs for each entry, so the list is sent
                    ' as the full set on each save where it exists. The results of these calls are
                    ' not checked.
                    sql = "EXEC DeleteVendorToActivityTypes " & AlmeVo.xNullFunctions.iNull(mVendorID, 1, True)

                    lDT.ExecuteSQL(sql, eMsg, Nothing)

                    For i As Integer = 0 To mActivityTypes.Count - 1

                        ' Each entry must be a Common_Objects.ListItem, or the CType throws
                        ' InvalidCastException and the remaining save steps are skipped.
                        sql = "EXEC InsertVendorToActivityType " & _
                            AlmeVo.xNullFunctions.iNull(mVendorID, 1, True) & ", " & _
                            AlmeVo.xNullFunctions.iNull(CType(mActivityTypes(i), Common_Objects.ListItem).Value, 1, True)

                        lDT.Insert(sql, eMsg)

                    Next i

                End If


                If mAssignmentsChanged Then

                    Dim myVA As VendorAssignment
                    For Each myVA In mAssignments
                        If myVA.Changed Then
                            ' Arguments in order: vendor ID, the assignment's ItemType, its ItemID
                            ' and its AssignState.
                            sql = "EXEC SetVendorAssignment " & _
                                AlmeVo.xNullFunctions.iNull(mVendorID, 1, True) & ", " & _
                                AlmeVo.xNullFunctions.iNull(myVA.ItemType, 1, True) & ", " & _
                                AlmeVo.xNullFunctions.iNull(myVA.ItemID, 1, True) & ", " & _
                                AlmeVo.xNullFunctions.iNull(myVA.AssignState, 1, True)

                            lDT.ExecuteSQL(sql, eMsg, Nothing)
                            ' Changed is cleared whether or not ExecuteSQL succeeded.
                            myVA.Changed = False
                        End If
                    Next

                    ' Reset so that the next save skips this step until a caller sets the flag
                    ' again.
                    mAssignmentsChanged = False

                End If

                'save the mailing matrix settings
                Dim myMM As CommonClasses.MailingMatrixSetting
                For Each myMM In mMailingMatrices
                    ' This loop does not reset the setting's State itself.
                    If myMM.State = AlmeVo.Enums.ObjectStates.Modified Or myMM.State = AlmeVo.Enums.ObjectStates.AddedNew Then
                        myMM.Save(New ConnectionParameters(Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, Common_Objects.Globals.DT.GetUsr), eMsg)
                    End If
                Next

                ' Every 1099 in memory is saved, whatever its state. The loop uses the field, not
                ' the Vendor1099s property, so an unloaded list stays empty and nothing is queried
                ' here.
                For Each v1099 As Vendor1099 In mVendor1099s
                    v1099.Save(eMsg)
                Next

                ' Raised only on the path where SaveVendor succeeded, after all child steps,
                ' including when a contact failed.
                EventFactory.Factory.RaiseVendorChangesSavedEvent()
                Return contactsSaved

            End If

        Catch ex As Exception

            MethodTimeLogger.Fault(CType(MethodInfo.GetCurrentMethod(), MethodBase), ex)

            Throw
        Finally

            stopwatch.Stop()

            MethodTimeLogger.Log(CType(MethodInfo.GetCurrentMethod(), MethodBase), stopwatch.ElapsedMilliseconds, "AP.Classes")

        End Try

    End Function

    ''' <summary>
    ''' Runs DeleteObject with the Vendor object type, this ID and the user ID, then raises the same
    ''' event as Save. The result of ExecuteSQL is not checked, so this returns True unless an
    ''' exception is thrown; the in-memory object and its collections stay as they were.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        MethodTimeLogger.Enter(CType(MethodInfo.GetCurrentMethod(), MethodBase), "AP.Classes", New Object() {eMsg}, False)

        Dim sql As String = ""
        Dim stopwatch As Stopwatch = Stopwatch.StartNew

        Try

            sql = ""

            sql = "EXEC DeleteObject " & AlmeVo.Enums.ObjectTypes.Vendor & ", " & _
                AlmeVo.xNullFunctions.iNull(mVendorID, 1, True) & ", " & _
                AlmeVo.xNullFunctions.iNull(mUserID, 1, True)

            lDT.ExecuteSQL(sql, eMsg, Nothing)

            EventFactory.Factory.RaiseVendorChangesSavedEvent()

            Return True

        Catch ex As Exception

            MethodTimeLogger.Fault(CType(MethodInfo.GetCurrentMethod(), MethodBase), ex)

            Throw
        Finally

            stopwatch.Stop()

            MethodTimeLogger.Log(CType(MethodInfo.GetCurrentMethod(), MethodBase), stopwatch.ElapsedMilliseconds, "AP.Classes")

        End Try

    End Function

    ''' <summary>
    ''' Exempt vendors get False without a query. Otherwise a vendor with an ID runs the
    ''' dbo.IsVendorInsuranceExpired function, and a vendor without an ID gets False. The answer is
    ''' cached in the flag behind VendorHasExpiredInsurance.
    ''' </summary>
    Public Function IsVendorInsuranceExpired() As Boolean

        MethodTimeLogger.Enter(CType(MethodInfo.GetCurrentMethod(), MethodBase), "AP.Classes", False)

        Dim stopwatch As Stopwatch = Stopwatch.StartNew

        Try

            If Me.InsuranceExempt = True Then
                mBVendorHasExpiredInsurance = False
                Return False
            Else

                Dim vOut As Boolean = False
                Dim eMsg As String = ""
                Dim sql As String = ""

                If Me.mVendorID > 0 Then

                    sql = "SELECT dbo.IsVendorInsuranceExpired(" & Me.mVendorID & ")"
                    ' vOut starts as False and stays False unless SelectScalarObject writes a
                    ' value into it.
                    lDT.SelectScalarObject(sql, vOut, "b", eMsg)

                End If

                mBVendorHasExpiredInsurance = vOut
                Return vOut

            End If

        Catch ex As Exception

            MethodTimeLogger.Fault(CType(MethodInfo.GetCurrentMethod(), MethodBase), ex)

            Throw
        Finally

            stopwatch.Stop()

            MethodTimeLogger.Log(CType(MethodInfo.GetCurrentMethod(), MethodBase), stopwatch.ElapsedMilliseconds, "AP.Classes")

        End Try

    End Function

    ''' <summary>
    ''' Looks up an active, non-deleted vendor flagged CorporateAccountingPayee across the Vendors
    ''' table; it uses none of this instance's fields except lDT. payeeId stays 0 unless
    ''' SelectScalarObject writes a value into it.
    ''' </summary>
    Public Function GetCorporateAccountingPayeeId() As Integer

        MethodTimeLogger.Enter(CType(MethodInfo.GetCurrentMethod(), MethodBase), "AP.Classes", False)

        Dim stopwatch As Stopwatch = Stopwatch.StartNew

        Try

            Dim eMsg As String = ""
            Dim payeeId As Integer = 0
            Dim sql As String = "SELECT v.VendorId FROM dbo.Vendors v WHERE v.CorporateAccountingPayee = 1 AND v.IsActive = 1 AND v.IsDeleted = 0"

            lDT.SelectScalarObject(sql, payeeId, "i", eMsg)

            Return payeeId
        Catch ex As Exception

            MethodTimeLogger.Fault(CType(MethodInfo.GetCurrentMethod(), MethodBase), ex)

            Throw
        Finally

            stopwatch.Stop()

            MethodTimeLogger.Log(CType(MethodInfo.GetCurrentMethod(), MethodBase), stopwatch.ElapsedMilliseconds, "AP.Classes")

        End Try

    End Function
#End Region

#Region " IDisposable Support "

    ''' <summary>
    ''' Releases lDT once, and only when called with disposing True; an exception from lDT.Dispose
    ''' is caught and dropped, so Dispose does not fail because of it.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        MethodTimeLogger.Enter(CType(MethodInfo.GetCurrentMethod(), MethodBase), "AP.Classes", New Object() {disposing}, False)

        Dim stopwatch As Stopwatch = Stopwatch.StartNew

        Try

            If Not Me.disposedValue Then
                If disposing Then
                    Try

                        If Not lDT Is Nothing Then
                            lDT.Dispose()
                            ' Cleared so that a later call to a method that uses lDT throws
                            ' NullReferenceException instead of reaching a disposed object.
                            lDT = Nothing
                        End If

                    Catch ex As Exception

                    End Try

                End If

            End If
            Me.disposedValue = True
        Catch ex As Exception

            MethodTimeLogger.Fault(CType(MethodInfo.GetCurrentMethod(), MethodBase), ex)

            Throw
        Finally

            stopwatch.Stop()

            MethodTimeLogger.Log(CType(MethodInfo.GetCurrentMethod(), MethodBase), stopwatch.ElapsedMilliseconds, "AP.Classes")

        End Try

    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
