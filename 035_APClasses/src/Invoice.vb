' Represents one accounts-payable invoice. It can start blank or load from a data row, and it
' holds approval flags, line items, notes, documents, payments and approval overrides that it
' writes back to the database. Save first totals the line items into the amount and stores the
' header through SaveInvoice. It then saves the line items with any vendor credit memos, posts or
' reverses in the GL when the matching workflow actions are queued, and finally writes approvals,
' log entries, notes, documents and overrides, with undo actions registered for inserts. Void
' unwinds payments and GL entries, flags the invoice and calls Save, while RunInvoiceAlert raises
' alerts from queued actions or from flags that changed since loading. Status text is derived from
' the flags in a fixed priority order.
Imports System.Data.OleDb
Imports AlmeVo
Imports AlmeVo.Enums
Imports CaliberData
Imports Common_Objects
Imports CommonClasses

Public Class Invoice
    Implements IDisposable

#Region "INVOICEVARS"
    Private mInvoiceID As Integer = 0
    Private mClientID As Integer = 0
    Private mClientName As String = ""
    Private mPayeeType As Enums.ObjectTypes
    Private mPayeeID As Integer = 0
    Private mPayeeName As String = ""
    Private mInvoiceNumber As String = ""
    ''' <summary>
    ''' Whatever is assigned here is replaced at the start of Save by the signed total of the
    ''' non-deleted line items, so setting Amount directly does not survive a save. IsFullyPaid and
    ''' every alert text read this field.
    ''' </summary>
    Private mAmount As Decimal
    Private mPONumber As String = ""
    Private mAcctTermID As Integer = 0
    Private mPaymentType As Enums.PaymentTypes = 0
    ''' <summary>
    ''' A blank invoice combines payments unless told otherwise; invoices loaded from a row take the
    ''' stored value.
    ''' </summary>
    Private mCombinePayments As Boolean = True
    Private mPaymentGLAccountID1 As Integer = 0
    Private mPaymentCCID As Integer = 0
    ''' <summary>
    ''' Left as Nothing by the constructors; the Notes property creates an empty list on first read,
    ''' which is how Save iterates it without a null check.
    ''' </summary>
    Private mNotes As ArrayList
    Private mVendorNotes As String = ""
    Private mInvoiceDate As DateTime
    Private mDueDate As DateTime
    Private mDateCreated As DateTime
    Private mReceived As Boolean
    Private mReceivedDate As DateTime
    Private mValidated As Boolean
    Private mValidatedDate As DateTime
    Private mOnHold As Boolean
    Private mOnHoldDate As DateTime
    Private mAPApproved As Boolean
    Private mAPApprovedDate As DateTime
    Private mMgrApproved As Boolean
    Private mMgrApprovedDate As DateTime
    Private mBoardApproved As Boolean
    Private mBoardApprovedDate As DateTime
    Private mReadyToPay As Boolean
    Private mReadyToPayDate As DateTime
    Private mRejected As Boolean
    Private mRejectedDate As DateTime
    ''' <summary>
    ''' Holds a stage code rather than a user; GetRejectedBy turns 0, 1 and 2 into AP, Manager and
    ''' Board, and anything else into Other, when the status text is built.
    ''' </summary>
    Private mRejectedBy As Integer = 0
    Private mRejectedByName As String = ""
    Private mRejectedReason As String = ""
    Private mAPPosted As Boolean 'GL Posting
    Private mPostingDate As DateTime
    ''' <summary>
    ''' Decides GL behaviour: Save posts only when this is Accrual, and Void runs its ledger steps
    ''' when it is Accrual or payments exist, then zeroes the void GL transaction ID for Cash. The
    ''' lower-case spelling mapbasis used elsewhere is this same field, since Visual Basic names are
    ''' not case-sensitive.
    ''' </summary>
    Private mAPBasis As AccountingBasis
    Private mAPAccountID As Integer = 0
    Private mVoided As Boolean
    Private mVoidDate As DateTime
    Private mVoidGLTransactionID As Integer = 0
    Private mChangeInvoiceID As Integer = 0
    Private mRefund As Boolean = False
    Private mRecurring As Boolean = False
    Private mUsePrevAmounts As Boolean = False
    Private mRecInvCategoryID As Integer = 0
    Private mRecurringDescription As String = ""

    ''' <summary>
    ''' Holds InvoiceLineItem objects whose State tells Save whether to insert, update or delete
    ''' each one; Save also sums them into the amount.
    ''' </summary>
    Private mLineItems As New ArrayList
    Private mDocuments As New ArrayList
    Private mPayments As New ArrayList

    ''' <summary>
    ''' Queue of changes still to be logged. Entries are either WorkFlowActionTypes values or
    ''' ready-made WorkFlowAction objects. Save checks it for APPosted and APReversal to decide GL
    ''' work, RunInvoiceAlert checks it for alert triggers, and Save empties it once the log entries
    ''' are written. The blank-invoice constructor seeds it with Add.
    ''' </summary>
    Private mNewWorkFlowActions As New ArrayList
    ''' <summary>
    ''' Created on demand by Save and Void for a single GL operation and set back to Nothing
    ''' afterwards, so no posting state carries over between calls.
    ''' </summary>
    Private mAPTrans As APTransaction
    ''' <summary>
    ''' Token that Void obtains from APTransaction.GetNewToken and shares across every payment void
    ''' and the invoice void of that call; reset to zero afterwards.
    ''' </summary>
    Private mTokenID As Integer
    ''' <summary>
    ''' The row the invoice was loaded from, kept as loaded. RunInvoiceAlert compares current flags
    ''' against it so an alert fires only when a flag has turned from false to true; Nothing for a
    ''' blank invoice.
    ''' </summary>
    Private mDR As DataRow = Nothing
    ''' <summary>
    ''' Reversal date that Save hands to APTransaction when it reverses a posting; defaults to the
    ''' day the object was created.
    ''' </summary>
    Private mRevPostingDate As Date = DateTime.Today
    ''' <summary>
    ''' Starts at whatever dNull gives for Nothing and is replaced from the optional PaymentDate
    ''' column when the loading query supplies one.
    ''' </summary>
    Private mLastPaymentDate As DateTime = xNullFunctions.dNull(Nothing)
    Private mLastPaymentCheckNumber As String = ""
    Private mLastPaymentAmount As Decimal = 0
    Private mManualCheckNumber As Long = 0
    Private mManualPaymentDate As DateTime

    ''' <summary>
    ''' Recurring schedule settings. They are loaded only when the row carries the matching columns,
    ''' otherwise they keep these defaults, and they are sent to SaveInvoice on every save.
    ''' </summary>
    Private mSchFrequency As Integer = 0
    Private mSchStartDate As Date = xNullFunctions.dNull(Nothing)
    Private mSchEndType As Integer = 0
    Private mSchEndDate As Date = xNullFunctions.dNull(Nothing)

    ''' <summary>
    ''' Approvals added or changed since loading; Save writes or deletes each by its State and then
    ''' clears the list.
    ''' </summary>
    Private mPendingApprovals As ArrayList = New ArrayList
    ''' <summary>
    ''' Left as Nothing until the ApprovalOverrides property first loads it. Save writes overrides
    ''' only when this is not Nothing, so overrides that were never read are never saved.
    ''' </summary>
    Private mApprovalOverrides As ArrayList

    ''' <summary>
    ''' Own data connection built from the constructor's arguments. Its connection string, URL and
    ''' type seed the vendor credit memo and application objects in Save, while most other database
    ''' calls go through Globals.DT; Dispose releases it.
    ''' </summary>
    Private lDT As Data
    ''' <summary>
    ''' User passed to the constructor and stamped on workflow entries, tokens, credit objects and
    ''' voids; SaveInvoice instead receives Globals.DT.GetUsrRefID().
    ''' </summary>
    Private mUserID As Integer

    ''' <summary>
    ''' Free-text comment that Save appends to the log entry of selected workflow action types; an
    ''' empty string or a single space adds nothing.
    ''' </summary>
    Private mComments As String = ""
    ''' <summary>
    ''' Nullable so that a row without the column, or with DBNull in it, leaves it as Nothing; Save
    ''' refreshes it from the SaveInvoice result for existing invoices.
    ''' </summary>
    Private mLastModified As Date? = Nothing

    '---LOADED WITH NO USER PERMISSION CHECKS
    Private mRentalRemit As Boolean = False
#End Region

#Region "INVOICE Vars"
    ''' <summary>
    ''' Cached status text filled by GetStatus or SetStatus and read back by StaticStatus; an empty
    ''' string means it has not been computed yet.
    ''' </summary>
    Private mStatusString As String = ""
#End Region
    ''' <summary>
    ''' Loads the overrides from the database the first time it is read while the field is Nothing;
    ''' assigning any list, even an empty one, stops that load.
    ''' </summary>
    Public Property ApprovalOverrides As ArrayList
        Get
            If mApprovalOverrides Is Nothing Then LoadApprovalOverrides()
            Return mApprovalOverrides
        End Get
        Set(value As ArrayList)
            mApprovalOverrides = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the first override of Board type, or Nothing when there is none, because a Visual
    ''' Basic property that reaches its end returns the type's default. Reading it triggers the lazy
    ''' load of ApprovalOverrides.
    ''' </summary>
    Public Property BoardApprovalOverride As ApprovalOverride
        Get
            For Each a As ApprovalOverride In ApprovalOverrides
                If a.OverrideType = ApprovalOverride.OverrideTypes.Board Then Return a
            Next
        End Get
        Set(value As ApprovalOverride)
            ' Adds the override unless the same object is already listed; an existing Board
            ' override is not replaced, so the getter keeps returning whichever Board entry comes
            ' first.
            If Not ApprovalOverrides.Contains(value) Then ApprovalOverrides.Add(value)
        End Set
    End Property

    Public Property InvoiceID As Integer
        Get
            Return mInvoiceID
        End Get
        Set(ByVal Value As Integer)
            mInvoiceID = Value
        End Set
    End Property

    Public Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property
    Public Property ClientName As String
        Get
            Return mClientName
        End Get
        Set(ByVal Value As String)
            mClientName = Value
        End Set
    End Property

    Public Property PayeeType As Enums.ObjectTypes
        Get
            Return mPayeeType
        End Get
        Set(ByVal Value As Enums.ObjectTypes)
            mPayeeType = Value
        End Set
    End Property
    Public Property PayeeID As Integer
        Get
            Return mPayeeID
        End Get
        Set(ByVal Value As Integer)
            mPayeeID = Value
        End Set
    End Property
    Public Property PayeeName As String
        Get
            Return mPayeeName
        End Get
        Set(ByVal Value As String)
            mPayeeName = Value
        End Set
    End Property
    Public Property InvoiceNumber As String
        Get
            Return mInvoiceNumber
        End Get
        Set(ByVal Value As String)
            mInvoiceNumber = Value
        End Set
    End Property
    Public Property Amount As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal Value As Decimal)
            mAmount = Value
        End Set
    End Property
    Public Property PONumber As String
        Get
            Return mPONumber
        End Get
        Set(ByVal Value As String)
            mPONumber = Value
        End Set
    End Property
    Public Property AcctTermID As Integer
        Get
            Return mAcctTermID
        End Get
        Set(ByVal Value As Integer)
            mAcctTermID = Value
        End Set
    End Property
    Public Property PaymentTypeID As Enums.PaymentTypes
        Get
            Return mPaymentType
        End Get
        Set(ByVal Value As Enums.PaymentTypes)
            mPaymentType = Value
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
    Public Property PaymentGLAccountID1 As Integer
        Get
            Return mPaymentGLAccountID1
        End Get
        Set(ByVal Value As Integer)
            mPaymentGLAccountID1 = Value
        End Set
    End Property
    Public Property PaymentCCID As Integer
        Get
            Return mPaymentCCID
        End Get
        Set(Value As Integer)
            mPaymentCCID = Value
        End Set
    End Property

    ''' <summary>
    ''' Creates an empty list on first read so that callers and Save can add and iterate without a
    ''' null check; setting Nothing is undone by the next read.
    ''' </summary>
    Public Property Notes As ArrayList
        Get
            If mNotes Is Nothing Then mNotes = New ArrayList
            Return mNotes
        End Get
        Set(ByVal Value As ArrayList)
            mNotes = Value
        End Set
    End Property
    Public Property VendorNotes As String
        Get
            Return mVendorNotes
        End Get
        Set(ByVal Value As String)
            mVendorNotes = Value
        End Set
    End Property
    Public Property InvoiceDate As Date
        Get
            Return mInvoiceDate
        End Get
        Set(ByVal Value As Date)
            mInvoiceDate = Value
        End Set
    End Property
    Public Property DueDate As Date
        Get
            Return mDueDate
        End Get
        Set(ByVal Value As Date)
            mDueDate = Value
        End Set
    End Property

    Public Property Received As Boolean
        Get
            Return mReceived
        End Get
        Set(ByVal Value As Boolean)
            mReceived = Value
        End Set
    End Property
    Public Property ReceivedDate As Date
        Get
            Return mReceivedDate
        End Get
        Set(ByVal Value As Date)
            mReceivedDate = Value
        End Set
    End Property
    Public Property Validated As Boolean
        Get
            Return mValidated
        End Get
        Set(ByVal Value As Boolean)
            mValidated = Value
        End Set
    End Property
    Public Property ValidatedDate As Date
        Get
            Return mValidatedDate
        End Get
        Set(ByVal Value As Date)
            mValidatedDate = Value
        End Set
    End Property
    Public Property OnHold As Boolean
        Get
            Return mOnHold
        End Get
        Set(ByVal Value As Boolean)
            mOnHold = Value
        End Set
    End Property
    Public Property OnHoldDate As Date
        Get
            Return mOnHoldDate
        End Get
        Set(ByVal Value As Date)
            mOnHoldDate = Value
        End Set
    End Property
    Public Property APApproved As Boolean
        Get
            Return mAPApproved
        End Get
        Set(ByVal Value As Boolean)
            mAPApproved = Value
        End Set
    End Property
    Public Property APApprovedDate As Date
        Get
            Return mAPApprovedDate
        End Get
        Set(ByVal Value As Date)
            mAPApprovedDate = Value
        End Set
    End Property
    Public Property MgrApproved As Boolean
        Get
            Return mMgrApproved
        End Get
        Set(ByVal Value As Boolean)
            mMgrApproved = Value
        End Set
    End Property
    Public Property MgrApprovedDate As Date
        Get
            Return mMgrApprovedDate
        End Get
        Set(ByVal Value As Date)
            mMgrApprovedDate = Value
        End Set
    End Property
    Public Property BoardApproved As Boolean
        Get
            Return mBoardApproved
        End Get
        Set(ByVal Value As Boolean)
            mBoardApproved = Value
        End Set
    End Property
    Public Property BoardApprovedDate As Date
        Get
            Return mBoardApprovedDate
        End Get
        Set(ByVal Value As Date)
            mBoardApprovedDate = Value
        End Set
    End Property
    Public Property ReadyToPay As Boolean
        Get
            Return mReadyToPay
        End Get
        Set(ByVal Value As Boolean)
            mReadyToPay = Value
        End Set
    End Property
    Public Property ReadyToPayDate As Date
        Get
            Return mReadyToPayDate
        End Get
        Set(ByVal Value As Date)
            mReadyToPayDate = Value
        End Set
    End Property
    Public Property Rejected As Boolean
        Get
            Return mRejected
        End Get
        Set(ByVal Value As Boolean)
            mRejected = Value
        End Set
    End Property
    Public Property RejectedDate As Date
        Get
            Return mRejectedDate
        End Get
        Set(ByVal Value As Date)
            mRejectedDate = Value
        End Set
    End Property
    Public Property RejectedBy As Integer
        Get
            Return mRejectedBy
        End Get
        Set(ByVal Value As Integer)
            mRejectedBy = Value
        End Set
    End Property
    Public Property RejectedByName As String
        Get
            Return mRejectedByName
        End Get
        Set(ByVal Value As String)
            mRejectedByName = Value
        End Set
    End Property
    Public Property RejectedReason As String
        Get
            Return mRejectedReason
        End Get
        Set(ByVal Value As String)
            mRejectedReason = Value
        End Set
    End Property
    Public Property APPosted As Boolean
        Get
            Return mAPPosted
        End Get
        Set(ByVal Value As Boolean)
            mAPPosted = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes mAPBasis; mapbasis is the same field under Visual Basic's case-insensitive
    ''' naming.
    ''' </summary>
    Public Property APBasis As Enums.AccountingBasis
        Get
            Return mapbasis
        End Get
        Set(ByVal Value As Enums.AccountingBasis)
            mapbasis = Value
        End Set
    End Property
    Public Property APAccountID As Integer
        Get
            Return mAPAccountID
        End Get
        Set(ByVal Value As Integer)
            mAPAccountID = Value
        End Set
    End Property
    Public Property Voided As Boolean
        Get
            Return mVoided
        End Get
        Set(ByVal Value As Boolean)
            mVoided = Value
        End Set
    End Property
    Public Property VoidDate As Date
        Get
            Return mVoidDate
        End Get
        Set(ByVal Value As Date)
            mVoidDate = Value
        End Set
    End Property
    Public Property VoidGLTransactionID As Integer
        Get
            Return mVoidGLTransactionID
        End Get
        Set(ByVal Value As Integer)
            mVoidGLTransactionID = Value
        End Set
    End Property
    Public Property ChangeInvoiceID As Integer
        Get
            Return mChangeInvoiceID
        End Get
        Set(ByVal Value As Integer)
            mChangeInvoiceID = Value
        End Set
    End Property

    ''' <summary>
    ''' Keeps only the date part, so a value with an afternoon time is stored at midnight of the
    ''' same day. Credit memo post dates and token action dates derived from it therefore carry no
    ''' time of day.
    ''' </summary>
    Public Property PostingDate As Date
        Get
            Return mPostingDate
        End Get
        Set(ByVal Value As Date)
            mPostingDate = New Date(Value.Year, Value.Month, Value.Day, 0, 0, 0)
        End Set
    End Property

    ''' <summary>
    ''' Save walks this list twice: first to total the amount and fill a blank recurring
    ''' description, then to insert, update or delete each item by its State. Save expects a list
    ''' here, and this getter does not create one.
    ''' </summary>
    Public Property LineItems As ArrayList
        Get
            Return mLineItems
        End Get
        Set(ByVal Value As ArrayList)
            mLineItems = Value
        End Set
    End Property

    ''' <summary>
    ''' Creates an empty list when the field is Nothing. Save saves or deletes each Document by its
    ''' State and tags it with the invoice ID and the Invoice type.
    ''' </summary>
    Public Property Documents As ArrayList
        Get
            If mDocuments Is Nothing Then mDocuments = New ArrayList
            Return mDocuments
        End Get
        Set(ByVal Value As ArrayList)
            mDocuments = Value
        End Set
    End Property

    ''' <summary>
    ''' Payment objects for this invoice. Void voids each one in the GL before voiding the invoice,
    ''' and IsFullyPaid sums their amounts.
    ''' </summary>
    Public Property Payments As ArrayList
        Get
            Return mPayments
        End Get
        Set(Value As ArrayList)
            mPayments = Value
        End Set
    End Property

    ''' <summary>
    ''' Replaces Nothing with an empty list on read. Callers queue WorkFlowActionTypes values or
    ''' WorkFlowAction objects here before calling Save.
    ''' </summary>
    Public Property NewWorkFlowActions As ArrayList
        Get
            If mNewWorkFlowActions Is Nothing Then mNewWorkFlowActions = New ArrayList
            Return mNewWorkFlowActions
        End Get
        Set(ByVal Value As ArrayList)
            mNewWorkFlowActions = Value
        End Set
    End Property

    ''' <summary>
    ''' Computes the status once and then returns the cached text until something sets it; SetStatus
    ''' or this setter can supply it instead. GetStatus never leaves the cache empty, because even
    ''' its blank case stores a single space.
    ''' </summary>
    Public Property StaticStatus As String
        Get
            If mStatusString = "" Then GetStatus()
            Return mStatusString
        End Get
        Set(ByVal Value As String)
            mStatusString = Value
        End Set
    End Property

    ''' <summary>
    ''' Recomputes on every read, which runs a payment-status query when the invoice is ready to
    ''' pay, and also refreshes the cache used by StaticStatus.
    ''' </summary>
    ReadOnly Property Status As String
        Get
            Return GetStatus()
        End Get
    End Property

    Public Property Refund As Boolean
        Get
            Return mRefund
        End Get
        Set(ByVal value As Boolean)
            mRefund = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only and set only from the optional RentalRemit column. Void treats a rental remit like
    ''' a refund and reverses its AR transaction.
    ''' </summary>
    Public ReadOnly Property RentalRemit As Boolean
        Get
            Return mRentalRemit
        End Get
    End Property

    ''' <summary>
    ''' Handed to APTransaction before a reversal in Save; defaults to the creation day.
    ''' </summary>
    Public Property RevPostingDate As Date
        Get
            Return mRevPostingDate
        End Get
        Set(ByVal Value As Date)
            mRevPostingDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Filled from the PaymentDate column when the loading query includes it; apart from the
    ''' constructors, only this setter changes it.
    ''' </summary>
    Public Property LastPaymentDate As DateTime
        Get
            Return mLastPaymentDate
        End Get
        Set(ByVal value As DateTime)
            mLastPaymentDate = value
        End Set
    End Property

    Public Property LastPaymentCheckNumber As String
        Get
            Return mLastPaymentCheckNumber
        End Get
        Set(ByVal value As String)
            mLastPaymentCheckNumber = value
        End Set
    End Property

    Public Property LastPaymentAmount As Decimal
        Get
            Return mLastPaymentAmount
        End Get
        Set(ByVal value As Decimal)
            mLastPaymentAmount = value
        End Set
    End Property


    Public Property ManualCheckNumber As Long
        Get
            Return mManualCheckNumber
        End Get
        Set(Value As Long)
            mManualCheckNumber = Value
        End Set
    End Property

    Public Property ManualPaymentDate As Date
        Get
            Return mManualPaymentDate
        End Get
        Set(Value As Date)
            mManualPaymentDate = Value
        End Set
    End Property

    Public Property Recurring As Boolean
        Get
            Return mRecurring
        End Get
        Set(ByVal Value As Boolean)
            mRecurring = Value
        End Set
    End Property

    Public Property UsePrevAmounts As Boolean
        Get
            Return mUsePrevAmounts
        End Get
        Set(ByVal Value As Boolean)
            mUsePrevAmounts = Value
        End Set
    End Property

    Public Property RecInvCategoryID As Integer
        Get
            Return mRecInvCategoryID
        End Get
        Set(ByVal Value As Integer)
            mRecInvCategoryID = Value
        End Set
    End Property

    Public Property SchFrequency As Integer
        Get
            Return mSchFrequency
        End Get
        Set(ByVal Value As Integer)
            mSchFrequency = Value
        End Set
    End Property

    Public Property SchStartDate As Date
        Get
            Return mSchStartDate
        End Get
        Set(ByVal Value As Date)
            mSchStartDate = Value
        End Set
    End Property

    Public Property SchEndType As Integer
        Get
            Return mSchEndType
        End Get
        Set(ByVal Value As Integer)
            mSchEndType = Value
        End Set
    End Property

    Public Property SchEndDate As Date
        Get
            Return mSchEndDate
        End Get
        Set(ByVal Value As Date)
            mSchEndDate = Value
        End Set
    End Property

    Public Property RecurringDescription As String
        Get
            Return mRecurringDescription
        End Get
        Set(ByVal Value As String)
            mRecurringDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' Save writes each Approval whose State is New_ or Modified, deletes those marked Deleted and
    ''' then clears the list, but only when the earlier steps succeeded.
    ''' </summary>
    Public Property PendingApprovals As ArrayList
        Get
            Return mPendingApprovals
        End Get
        Set(ByVal Value As ArrayList)
            mPendingApprovals = Value
        End Set
    End Property

    ''' <summary>
    ''' Appended as " (Comment: ...)" to the notes of selected workflow actions during Save.
    ''' </summary>
    Public Property Comments As String
        Get
            Return mComments
        End Get
        Set(ByVal Value As String)
            mComments = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing until read from a row or refreshed by Save from the SaveInvoice result.
    ''' </summary>
    Public Property LastModified As Date?
        Get
            Return mLastModified
        End Get
        Set(ByVal Value As Date?)
            mLastModified = Value
        End Set
    End Property

#Region "New Methods"

    ''' <summary>
    ''' Starts a blank invoice dated and due today, with Add queued as its first workflow action;
    ''' that action lets RunInvoiceAlert raise a new-invoice alert on the first Save. mDR stays
    ''' Nothing, so later alerts are driven by queued actions instead of by comparing against a row.
    ''' </summary>
    Public Sub New(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As ConnectionTypes, ByVal UserID As Integer)
        lDT = New Data(cnString, wsURLStr, cnType)
        mUserID = UserID
        mInvoiceDate = Today
        mDueDate = Today
        mNewWorkFlowActions.Add(WorkFlowActionTypes.Add)
    End Sub

    ''' <summary>
    ''' Loads an invoice from a row and keeps the row for change detection. Columns read directly
    ''' must exist in the row's table or the indexer throws. Columns guarded by Columns.Contains are
    ''' optional and otherwise keep their field defaults, so one class serves queries with different
    ''' column sets.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As ConnectionTypes, ByVal UserID As Integer)
        lDT = New Data(cnString, wsURLStr, cnType)
        mUserID = UserID
        mDR = dr
        mInvoiceID = xNullFunctions.iNull(dr("InvoiceID"))
        mClientID = xNullFunctions.iNull(dr("ClientID"))
        mAPBasis = xNullFunctions.iNull(dr("APBasis"))
        mPayeeType = xNullFunctions.iNull(dr("PayeeType"))
        mPayeeID = xNullFunctions.iNull(dr("PayeeID"))
        mInvoiceNumber = xNullFunctions.sNull(dr("InvoiceNumber"))
        mAmount = xNullFunctions.decNull(dr("Amount"))
        mPONumber = xNullFunctions.sNull(dr("PONumber"))
        mAcctTermID = xNullFunctions.iNull(dr("AcctTermID"))
        mPaymentType = xNullFunctions.iNull(dr("PaymentTypeID"))
        mCombinePayments = xNullFunctions.bNull(dr("CombinePayments"))
        mPaymentGLAccountID1 = xNullFunctions.iNull(dr("PaymentGLAccountID"))
        ' PaymentCCID is optional, so rows from queries without it leave the card account at 0.
        If dr.Table.Columns.Contains("PaymentCCID") Then mPaymentCCID = xNullFunctions.iNull(dr("PaymentCCID"))
        mVendorNotes = xNullFunctions.sNull(dr("VendorNotes"))

        mInvoiceDate = xNullFunctions.dNull(dr("InvoiceDate"))
        mDueDate = xNullFunctions.dNull(dr("DueDate"))
        mDateCreated = xNullFunctions.dNull(dr("DateCreated"))

        mReceived = xNullFunctions.bNull(dr("Received"))
        mReceivedDate = xNullFunctions.dNull(dr("ReceivedDate"))
        mValidated = xNullFunctions.bNull(dr("Validated"))
        mValidatedDate = xNullFunctions.dNull(dr("ValidatedDate"))
        mOnHold = xNullFunctions.bNull(dr("OnHold"))
        mOnHoldDate = xNullFunctions.dNull(dr("OnHoldDate"))
        mAPApproved = xNullFunctions.bNull(dr("APApproved"))
        mAPApprovedDate = xNullFunctions.dNull(dr("APApprovedDate"))
        mMgrApproved = xNullFunctions.bNull(dr("MgrApproved"))
        mMgrApprovedDate = xNullFunctions.dNull(dr("MgrApprovedDate"))
        mBoardApproved = xNullFunctions.bNull(dr("BoardApproved"))
        mBoardApprovedDate = xNullFunctions.dNull(dr("BoardApprovedDate"))
        mReadyToPay = xNullFunctions.bNull(dr("ReadyToPay"))
        mReadyToPayDate = xNullFunctions.dNull(dr("ReadyToPayDate"))
        mRejected = xNullFunctions.bNull(dr("Rejected"))
        mRejectedDate = xNullFunctions.dNull(dr("RejectedDate"))
        mRejectedBy = xNullFunctions.iNull(dr("RejectedBy"))
        If dr.Table.Columns.Contains("RejectedByName") Then mRejectedByName = xNullFunctions.sNull(dr("RejectedByName"))
        mRejectedReason = xNullFunctions.sNull(dr("RejectedReason"))
        mAPPosted = xNullFunctions.bNull(dr("APPosted"))
        mPostingDate = xNullFunctions.dNull(dr("PostingDate"))

        mVoided = xNullFunctions.bNull(dr("Voided"))

        mRefund = xNullFunctions.bNull(dr("Refund"))

        ' Read through the 64-bit helper because the manual check number is a Long and is sent to
        ' SaveInvoice as BigInt.
        mManualCheckNumber = xNullFunctions.iNull64(dr("ManualCheckNumber"))
        mManualPaymentDate = xNullFunctions.dNull(dr("ManualPaymentDate"))


        If dr.Table.Columns.Contains("PaymentDate") Then _
            mLastPaymentDate = xNullFunctions.dNull(dr("PaymentDate"))

        If dr.Table.Columns.Contains("PaymentCheckNumber") Then _
            mLastPaymentCheckNumber = xNullFunctions.sNull(dr("PaymentCheckNumber"))

        If dr.Table.Columns.Contains("PaymentAmount") Then _
            mLastPaymentAmount = xNullFunctions.decNull(dr("PaymentAmount"))

        If dr.Table.Columns.Contains("Recurring") Then _
            mRecurring = xNullFunctions.bNull(dr("Recurring"))

        If dr.Table.Columns.Contains("UsePrevAmounts") Then _
            mUsePrevAmounts = xNullFunctions.bNull(dr("UsePrevAmounts"))

        If dr.Table.Columns.Contains("RecInvCategoryID") Then _
            mRecInvCategoryID = xNullFunctions.iNull(dr("RecInvCategoryID"))

        If dr.Table.Columns.Contains("SchFrequency") Then _
            mSchFrequency = xNullFunctions.iNull(dr("SchFrequency"))

        If dr.Table.Columns.Contains("SchStartDate") Then _
            mSchStartDate = xNullFunctions.dNull(dr("SchStartDate"))

        If dr.Table.Columns.Contains("SchEndType") Then _
            mSchEndType = xNullFunctions.iNull(dr("SchEndType"))

        If dr.Table.Columns.Contains("SchEndDate") Then _
            mSchEndDate = xNullFunctions.dNull(dr("SchEndDate"))

        If dr.Table.Columns.Contains("RecurringDescription") Then _
            mRecurringDescription = xNullFunctions.sNull(dr("RecurringDescription"))

        If dr.Table.Columns.Contains("APGLAccountID") Then _
            mAPAccountID = xNullFunctions.iNull(dr("APGLAccountID"))

        If dr.Table.Columns.Contains("RentalRemit") Then _
            mRentalRemit = xNullFunctions.bNull(dr("RentalRemit"))

        ' Copied without a helper so that DBNull leaves the nullable field as Nothing; a non-null
        ' value is assigned to a Date? and so must be a date.
        If dr.Table.Columns.Contains("LastModified") Then
            If dr("LastModified") IsNot DBNull.Value Then mLastModified = dr("LastModified")
        End If

        If dr.Table.Columns.Contains("ClientName") Then
            mClientName = xNullFunctions.sNull(dr("ClientName"))
        End If
    End Sub

    ''' <summary>
    ''' Loads the same header and optional columns as the previous constructor, except the workflow
    ''' flags and their dates (received, validated, on hold, the three approvals, ready to pay,
    ''' posted, posting date), Voided, Refund and LastModified, which keep their defaults. The row
    ''' is still kept in mDR, so RunInvoiceAlert compares those default false flags against the row.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As ConnectionTypes, ByVal UserID As Integer, ByVal x As Integer)
        lDT = New Data(cnString, wsURLStr, cnType)
        mUserID = UserID
        mDR = dr
        mInvoiceID = xNullFunctions.iNull(dr("InvoiceID"))
        mClientID = xNullFunctions.iNull(dr("ClientID"))
        mAPBasis = xNullFunctions.iNull(dr("APBasis"))
        mPayeeType = xNullFunctions.iNull(dr("PayeeType"))
        mPayeeID = xNullFunctions.iNull(dr("PayeeID"))
        mInvoiceNumber = xNullFunctions.sNull(dr("InvoiceNumber"))
        mAmount = xNullFunctions.decNull(dr("Amount"))
        mPONumber = xNullFunctions.sNull(dr("PONumber"))
        mAcctTermID = xNullFunctions.iNull(dr("AcctTermID"))
        mPaymentType = xNullFunctions.iNull(dr("PaymentTypeID"))
        mCombinePayments = xNullFunctions.bNull(dr("CombinePayments"))
        mPaymentGLAccountID1 = xNullFunctions.iNull(dr("PaymentGLAccountID"))
        If dr.Table.Columns.Contains("PaymentCCID") Then mPaymentCCID = xNullFunctions.iNull(dr("PaymentCCID"))
        mVendorNotes = xNullFunctions.sNull(dr("VendorNotes"))

        mInvoiceDate = xNullFunctions.dNull(dr("InvoiceDate"))
        mDueDate = xNullFunctions.dNull(dr("DueDate"))
        mDateCreated = xNullFunctions.dNull(dr("DateCreated"))

        mRejected = xNullFunctions.bNull(dr("Rejected"))
        mRejectedDate = xNullFunctions.dNull(dr("RejectedDate"))
        mRejectedBy = xNullFunctions.iNull(dr("RejectedBy"))
        If dr.Table.Columns.Contains("RejectedByName") Then mRejectedByName = xNullFunctions.sNull(dr("RejectedByName"))
        mRejectedReason = xNullFunctions.sNull(dr("RejectedReason"))

        mManualCheckNumber = xNullFunctions.iNull64(dr("ManualCheckNumber"))
        mManualPaymentDate = xNullFunctions.dNull(dr("ManualPaymentDate"))

        If dr.Table.Columns.Contains("PaymentDate") Then _
            mLastPaymentDate = xNullFunctions.dNull(dr("PaymentDate"))

        If dr.Table.Columns.Contains("PaymentCheckNumber") Then _
            mLastPaymentCheckNumber = xNullFunctions.sNull(dr("PaymentCheckNumber"))

        If dr.Table.Columns.Contains("PaymentAmount") Then _
            mLastPaymentAmount = xNullFunctions.decNull(dr("PaymentAmount"))

        If dr.Table.Columns.Contains("Recurring") Then _
            mRecurring = xNullFunctions.bNull(dr("Recurring"))

        If dr.Table.Columns.Contains("UsePrevAmounts") Then _
            mUsePrevAmounts = xNullFunctions.bNull(dr("UsePrevAmounts"))

        If dr.Table.Columns.Contains("RecInvCategoryID") Then _
            mRecInvCategoryID = xNullFunctions.iNull(dr("RecInvCategoryID"))

        If dr.Table.Columns.Contains("SchFrequency") Then _
            mSchFrequency = xNullFunctions.iNull(dr("SchFrequency"))

        If dr.Table.Columns.Contains("SchStartDate") Then _
            mSchStartDate = xNullFunctions.dNull(dr("SchStartDate"))

        If dr.Table.Columns.Contains("SchEndType") Then _
            mSchEndType = xNullFunctions.iNull(dr("SchEndType"))

        If dr.Table.Columns.Contains("SchEndDate") Then _
            mSchEndDate = xNullFunctions.dNull(dr("SchEndDate"))

        If dr.Table.Columns.Contains("RecurringDescription") Then _
            mRecurringDescription = xNullFunctions.sNull(dr("RecurringDescription"))

        If dr.Table.Columns.Contains("APGLAccountID") Then _
            mAPAccountID = xNullFunctions.iNull(dr("APGLAccountID"))

        If dr.Table.Columns.Contains("RentalRemit") Then _
            mRentalRemit = xNullFunctions.bNull(dr("RentalRemit"))

        If dr.Table.Columns.Contains("ClientName") Then
            mClientName = xNullFunctions.sNull(dr("ClientName"))
        End If
    End Sub
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Builds a fresh list on each call. For an unsaved invoice (ID 0 or less) the list stays
    ''' empty. Otherwise it runs the LoadApprovalOverrides procedure and wraps each returned row in
    ''' an ApprovalOverride. A failed fill or any exception leaves whatever was added so far, and no
    ''' error is reported.
    ''' </summary>
    Private Sub LoadApprovalOverrides()
        Try
            mApprovalOverrides = New ArrayList
            If mInvoiceID > 0 Then
                Dim ds As New DataSet
                If Globals.DT.SelectFill("EXEC [LoadApprovalOverrides]" & xNullFunctions.iNull(mInvoiceID, 1), "AO", ds, "") = False Then Exit Sub
                For Each drTmp As DataRow In ds.Tables("AO").Rows
                    mApprovalOverrides.Add(New ApprovalOverride(drTmp, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, mUserID))
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Function LoadDBParams() As OleDbParameter()
        Return New ArrayList From {
            BuildParam.BuildParam(OleDbType.Integer, mInvoiceID, "@InvoiceID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, mPayeeID, "@PayeeID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.VarChar, mInvoiceNumber, "@InvoiceNumber", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.VarChar, mPONumber, "@PONumber", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, mAcctTermID, "@AcctTermID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, mPaymentType, "@PaymentTypeID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.BigInt, mManualCheckNumber, "@ManualCheckNumber", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Date, mManualPaymentDate, "@ManualPaymentDate", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Boolean, mCombinePayments, "@CombinePayments", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, mPaymentGLAccountID1, "@PaymentGLAccountID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, mPaymentCCID, "@PaymentCCID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.LongVarChar, mVendorNotes, "@VendorNotes", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Date, mInvoiceDate, "@InvoiceDate", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Date, mDueDate, "@DueDate", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Boolean, mReceived, "@Received", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Date, mReceivedDate, "@ReceivedDate", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Boolean, mValidated, "@Validated", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Date, mValidatedDate, "@ValidatedDate", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Boolean, mOnHold, "@OnHold", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Date, mOnHoldDate, "@OnHoldDate", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Boolean, mAPApproved, "@APApproved", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Date, mAPApprovedDate, "@APApprovedDate", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Boolean, mMgrApproved, "@MgrApproved", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Date, mMgrApprovedDate, "@MgrApprovedDate", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Boolean, mBoardApproved, "@BoardApproved", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Date, mBoardApprovedDate, "@BoardApprovedDate", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Boolean, mReadyToPay, "@ReadyToPay", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Date, mReadyToPayDate, "@ReadyToPayDate", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Boolean, mRejected, "@Rejected", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Date, mRejectedDate, "@RejectedDate", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, mRejectedBy, "@RejectedBy", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.VarChar, mRejectedByName, "@RejectedByName", ParameterDirection.Input, 100),
            BuildParam.BuildParam(OleDbType.LongVarChar, mRejectedReason, "@RejectedReason", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Decimal, mAmount, "@Amount", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Boolean, mAPPosted, "@APPosted", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, mAPBasis, "@APBasis", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Date, mPostingDate, "@PostingDate", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Boolean, mVoided, "@Voided", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Date, mVoidDate, "@VoidDate", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, mVoidGLTransactionID, "@VoidGLTransactionID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, mChangeInvoiceID, "@ChangeInvoiceID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(mPayeeType), "@PayeeType", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Boolean, mRefund, "@Refund", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Boolean, mRecurring, "@Recurring", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Boolean, mUsePrevAmounts, "@UsePrevAmounts", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, mRecInvCategoryID, "@RecInvCategoryID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, mSchFrequency, "@SchFrequency", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Date, mSchStartDate, "@SchStartDate", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, mSchEndType, "@SchEndType", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Date, mSchEndDate, "@SchEndDate", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.LongVarChar, mRecurringDescription, "@RecurringDescription", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, Globals.DT.GetUsrRefID(), "@UserID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)}.ToArray(GetType(OleDbParameter))
    End Function

    ''' <summary>
    ''' Accepts dates from the start of 2000 to the start of 2100 inclusive, plus the default Date
    ''' value in year 1. For example, the last day of 1999 returns False, Date.MinValue returns
    ''' True, and any day after the start of 2100 returns False.
    ''' </summary>
    Private Function validatedate(ByVal dt As Date) As Boolean
        Try
            If dt < New Date(2000, 1, 1) And dt <> New Date(1, 1, 1) Then
                Return False
            ElseIf dt > New Date(2100, 1, 1) Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Writes the invoice and everything attached to it and returns whether the counted steps
    ''' succeeded, with eMsg holding the last error text. A SaveInvoice failure shows a message box
    ''' and returns False at once. A later failure sets bOK to False, which skips approvals, log
    ''' entries, notes, documents and overrides and runs the rollback of registered inserts. GL
    ''' posting or reversal runs when APPosted or APReversal is queued in mNewWorkFlowActions.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim ds As New DataSet
        Dim sSQL As String = ""
        Dim pa() As OleDbParameter
        Dim bOK As Boolean
        Dim WAIns As WorkFlowAction
        Dim b As Boolean
        Dim lineitemamt As Decimal = 0
        Dim creditmemo As VendorCreditMemo
        Dim vcapp As VendorCreditApplication
        Dim isNew As Boolean
        Dim I As Integer
        Dim pAppr As Approval
        Dim pndCnt As Integer
        Dim vcParams() As OleDbParameter
        Dim vdParams() As OleDbParameter
        Dim srt As List(Of Enums.WorkFlowActionTypes)

        '---SET INVOICE AMOUNT TO SUM OF LINE ITEMS
        For Each li As InvoiceLineItem In mLineItems
            ' Deleted items are left out. Vendor credits, manual or not, reduce the total, and
            ' every other item adds to it.
            If li.State <> ObjectStates.Deleted Then
                If li.ManualVendorCredit Or li.VendorCredit Then
                    lineitemamt = lineitemamt - li.Amount
                Else
                    lineitemamt = lineitemamt + li.Amount
                End If
            End If
        Next
        ' For example, items of 100 and 50 plus a vendor credit of 30 give 120, and that figure,
        ' not any value set earlier, is what SaveInvoice stores.
        mAmount = lineitemamt

        Dim newly As Boolean = False
        ' Captured before SaveInvoice assigns an ID. By the time RunInvoiceAlert runs, mInvoiceID
        ' is already positive, so only this flag still tells it the record is new.
        If mInvoiceID = 0 Then newly = True

        bOK = True
        Dim ocoth As CaliberOperationTransactionHandler = Nothing

        '---MOVE AUTODESCRIPTION PROP INTO MAIN DESCRIPTION IF REQD
        If mRecurring AndAlso Trim(xNullFunctions.sNull(mRecurringDescription)) = "" Then
            ' For a recurring invoice with a blank description, the first non-deleted line item
            ' with non-blank text supplies it. Carriage returns and line feeds each become a space
            ' and the outer spaces are trimmed. For example, "Pool service", a CR-LF pair and
            ' "weekly" become "Pool service  weekly", with two spaces.
            For Each li As InvoiceLineItem In mLineItems
                If li.State <> ObjectStates.Deleted Then
                    If Trim(xNullFunctions.sNull(li.Description)) <> "" Then
                        mRecurringDescription = li.Description.Replace(vbCr, " ").Replace(vbLf, " ").Trim()
                        Exit For
                    End If
                End If
            Next
        End If

        pa = LoadDBParams()
        ' On failure the user sees the error, the return value is set to False and control jumps
        ' to lExit. Nothing after this point runs, so no rollback is attempted and the alert, line
        ' items and other children are left untouched.
        If Globals.DT.ExecuteSPFill("[SaveInvoice]", pa, "mod", ds, eMsg) = False Then
            MsgBox(eMsg, vbExclamation, "Save Error")
            Save = False
            GoTo lExit
        End If

        If mInvoiceID <= 0 Then
            ' The new ID is the output value of the last parameter, @NewID, as built by
            ' LoadDBParams.
            mInvoiceID = xNullFunctions.iNull(pa(pa.Length() - 1).Value)
        Else
            ' An existing invoice takes LastModified from the first row of the first table that
            ' SaveInvoice returns.
            mLastModified = Convert.ToDateTime(ds.Tables(0).Rows(0)!LastModified)
        End If

        ' Runs after the ID is known and the amount is totalled, but before the line items are
        ' saved, so alert amounts reflect the recomputed total.
        RunInvoiceAlert(newly)

        '--UPDATE THE LAST PAY SRC ACCT ID
        sSQL = "EXEC UpdateLastPaymentGLAccountID " & xNullFunctions.iNull(mClientID, 1) & ", " & xNullFunctions.iNull(mPaymentGLAccountID1, 1) & ", " & xNullFunctions.iNull(mPaymentCCID, 1)
        ' Records the client's last payment source account and card account. The result does not
        ' affect bOK, though an error text may be left in eMsg.
        Globals.DT.ExecuteSQL(sSQL, eMsg)

        ' Created after the header save, so the header itself is not registered; each successful
        ' insert below registers an undo action with this handler.
        ocoth = New CaliberOperationTransactionHandler("Invoice", mInvoiceID)

        ' One timestamp shared by every workflow entry written in this save.
        Dim nowDate As Date = Now()

        '---DETERMINE IF POST WORKFLOW ACTION AND REVERSAL WORKFLOW ACTION EXIST
        Dim bPost As Boolean = mNewWorkFlowActions.Contains(WorkFlowActionTypes.APPosted)
        ' A voided invoice never reverses here, so the Save called from Void does not attempt a GL
        ' reversal.
        Dim bReverse As Boolean = (mNewWorkFlowActions.Contains(WorkFlowActionTypes.APReversal) And Not Me.Voided)

        For Each li As InvoiceLineItem In mLineItems

            'SAVE EACH LINE ITEM
            If (li.State = ObjectStates.New_ Or li.State = ObjectStates.Modified) And li.Amount > 0 Then

                ' Items with an amount of zero or less are skipped here, vendor credit handling
                ' included. The state is recorded before li.Save so that an undo is registered
                ' only for items this call inserted, not for updates.
                Dim wasNew As Boolean = li.State = ObjectStates.New_

                li.InvoiceID = mInvoiceID
                If li.Save(eMsg) = False Then
                    bOK = False
                Else
                    If wasNew Then
                        ' If a later step fails, the rollback deletes this newly inserted line
                        ' item.
                        ocoth.TrackOperation("InvoiceLineItem", li.LineItemID, Sub() li.Delete(String.Empty))
                    End If
                End If


                ' Vendor credit lines need a credit memo plus an application that links it to this
                ' line. The memo is created only for manual credits that have no application yet.
                ' The update block further down then runs for any line that has both an
                ' application and a memo.
                If li.VendorCredit Then

                    '---SAVE VENDOR VCREDIT IF NEEDED
                    If li.ManualVendorCredit And li.VendorCreditLineItemApplication Is Nothing Then
                        '--SAVE A CREDIT MEMO
                        creditmemo = New VendorCreditMemo(lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID)
                        ' The memo is applied in full for the line's amount, credits the line's
                        ' expense account and debits the invoice's AP account. Its description
                        ' joins payee, invoice number and line text. For example, payee "Payee A",
                        ' number "77" and line "Filter" give "Payee A, Invoice #:  77; Filter"; a
                        ' missing part is dropped along with its separator.
                        creditmemo.Amount = li.Amount
                        creditmemo.APBasis = Me.APBasis
                        creditmemo.AppliedAmount = li.Amount
                        creditmemo.ClientID = Me.ClientID
                        creditmemo.ClientName = Me.ClientName
                        creditmemo.CostCenterID = li.CostCenterID
                        creditmemo.CreditGLAccountID = li.ExpenseGLAccountID
                        creditmemo.DebitGLAccountID = APAccountID
                        creditmemo.Description = mPayeeName & IIf(mInvoiceNumber = "", "", ", Invoice #:  " & mInvoiceNumber) & IIf(li.Description = "", "", "; " & li.Description)
                        creditmemo.EntryDate = Me.InvoiceDate
                        creditmemo.Is1099Item = li.Is1099Item
                        creditmemo.PayeeID = Me.PayeeID
                        creditmemo.PayeeName = PayeeName
                        creditmemo.PayeeType = PayeeType
                        creditmemo.PostedToGL = False
                        If creditmemo.Save(eMsg) = False Then
                            bOK = False
                        Else
                            Dim savedMemo As VendorCreditMemo = creditmemo
                            ' The undo marks the memo deleted and saves it instead of removing the
                            ' row.
                            ocoth.TrackOperation("VendorCreditMemo", savedMemo.ID, Sub()
                                                                                       savedMemo.IsDeleted = True
                                                                                       savedMemo.Save("")
                                                                                   End Sub)
                        End If
                        '--SAVE A VENDOR CREDIT APPLICATION
                        vcapp = New VendorCreditApplication(lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID)
                        ' The application is built from the memo's ID whether or not the memo save
                        ' succeeded; a failed memo save has already set bOK to False.
                        vcapp.AppliedAmount = li.Amount
                        vcapp.CreditMemo = creditmemo
                        vcapp.CreditMemoID = creditmemo.ID
                        vcapp.InvoiceID = InvoiceID
                        vcapp.LineItemID = li.LineItemID
                        If vcapp.Save(eMsg) = False Then
                            bOK = False
                        Else
                            Dim savedApp As VendorCreditApplication = vcapp
                            ocoth.TrackOperation("VendorCreditApplication", savedApp.ID, Sub()
                                                                                             savedApp.IsDeleted = True
                                                                                             savedApp.Save("")
                                                                                         End Sub)
                        End If
                        ' Attaching the application means a later Save sees it and does not create
                        ' a second memo for the same line.
                        li.VendorCreditLineItemApplication = vcapp
                    ElseIf li.VendorCredit And li.VendorCreditLineItemApplication Is Nothing Then
                        'MAINTENANCE VENDOR CREDIT, BUT NO APPLICATION FOUND - IGNORE
                    End If

                    '---VENDOR CREDIT NOW EXISTS - UPDATE IF NECESSARY
                    If Not (li.VendorCreditLineItemApplication Is Nothing OrElse li.VendorCreditLineItemApplication.CreditMemo Is Nothing) Then
                        ' Three cases. A memo already in the GL has its GL transaction stamped
                        ' onto the line item and, when posting, a token written. An unposted memo
                        ' gets the posting date and current amount and is saved when posting is
                        ' queued. Otherwise only an amount change is saved to the memo.
                        If li.VendorCreditLineItemApplication.CreditMemo.PostedToGL Then
                            sSQL = "EXEC [UpdateLineItemWithGLTransID] " & xNullFunctions.iNull(li.LineItemID, 1) & "," & xNullFunctions.iNull(li.VendorCreditLineItemApplication.CreditMemo.GLTransactionID, 1)
                            If Globals.DT.ExecuteSQL(sSQL, eMsg) = False Then
                                bOK = False
                            End If
                            ' The token takes the invoice's posting date as its action date, tying
                            ' the credit's GL transaction to this invoice.
                            If bPost Then 'BACKDATE TOKEN TO INVOICE DATE
                                vcParams = New ArrayList From {
                                    BuildParam.BuildParam(OleDbType.Integer, InvoiceID, "@InvoiceID", ParameterDirection.Input),
                                    BuildParam.BuildParam(OleDbType.Integer, li.VendorCreditLineItemApplication.CreditMemo.GLTransactionID, "@GLTransactionID", ParameterDirection.Input),
                                    BuildParam.BuildParam(OleDbType.Integer, InvoiceActionTypes.Add, "@ActionType", ParameterDirection.Input),
                                    BuildParam.BuildParam(OleDbType.Date, PostingDate, "@ActionDate", ParameterDirection.Input),
                                    BuildParam.BuildParam(OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input)}.ToArray(GetType(OleDbParameter))
                                ' A failed token write marks the save as failed. The rollback
                                ' at the end of Save then runs, and pending approvals, workflow
                                ' actions, notes, documents and overrides are not saved.
                                If Globals.DT.ExecuteSP("[WriteTokenIDToInvoice]", vcParams, eMsg) = False Then bOK = False
                            End If
                        ElseIf bPost And Not li.VendorCreditLineItemApplication.CreditMemo.PostedToGL Then
                            With li.VendorCreditLineItemApplication.CreditMemo
                                ' The memo's post date is the invoice's posting date with no time
                                ' part, and its amount is refreshed from the line before saving.
                                ' Its GLTransactionID is then read for the line item update.
                                .PostToGLDate = New Date(PostingDate.Year, PostingDate.Month, PostingDate.Day)
                                .Amount = li.Amount
                                If .Save(eMsg) = False Then bOK = False
                                sSQL = "EXEC [UpdateLineItemWithGLTransID] " & xNullFunctions.iNull(li.LineItemID, 1) & "," & xNullFunctions.iNull(li.VendorCreditLineItemApplication.CreditMemo.GLTransactionID, 1)
                                If Globals.DT.ExecuteSQL(sSQL, eMsg) = False Then
                                    bOK = False
                                End If
                                If bPost Then
                                    vdParams = New ArrayList From {
                                            BuildParam.BuildParam(OleDbType.Integer, InvoiceID, "@InvoiceID", ParameterDirection.Input),
                                            BuildParam.BuildParam(OleDbType.Integer, li.VendorCreditLineItemApplication.CreditMemo.GLTransactionID, "@GLTransactionID", ParameterDirection.Input),
                                            BuildParam.BuildParam(OleDbType.Integer, InvoiceActionTypes.Add, "@ActionType", ParameterDirection.Input),
                                            BuildParam.BuildParam(OleDbType.Date, PostingDate, "@ActionDate", ParameterDirection.Input),
                                            BuildParam.BuildParam(OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input)}.ToArray(GetType(OleDbParameter))
                                    ' A failed token write here has the same effect as the one
                                    ' above.
                                    If Globals.DT.ExecuteSP("[WriteTokenIDToInvoice]", vdParams, eMsg) = False Then bOK = False
                                End If
                            End With
                        ElseIf Not bPost And li.VendorCreditLineItemApplication.CreditMemo.Amount <> li.Amount Then
                            ' Without posting, the memo amount follows the line amount; nothing is
                            ' saved when the two already match.
                            li.VendorCreditLineItemApplication.CreditMemo.Amount = li.Amount
                            If li.VendorCreditLineItemApplication.CreditMemo.Save(eMsg) = False Then
                                bOK = False
                            End If
                        End If
                        ' In every case the application is brought in line with the line's current
                        ' amount, line ID and invoice ID, and then saved.
                        li.VendorCreditLineItemApplication.AppliedAmount = li.Amount
                        li.VendorCreditLineItemApplication.LineItemID = li.LineItemID
                        li.VendorCreditLineItemApplication.InvoiceID = mInvoiceID
                        If li.VendorCreditLineItemApplication.Save(eMsg) = False Then
                            bOK = False
                        End If
                    End If
                End If

                '---DELETE THE LINE ITEM
            ElseIf li.State = ObjectStates.Deleted Then

                ' Deletion does not affect bOK. A Note workflow entry then records the removed
                ' item's description and currency-formatted amount against the item's own invoice
                ' ID.
                li.Delete(eMsg)

                '---SAVE A LOG ACTION
                WAIns = New WorkFlowAction(WorkFlowItemTypes.ApprovalItem, li.InvoiceID, WorkFlowActionTypes.Note,
                                           nowDate, 0, mUserID,
                                           "Auto:Invoice line item was deleted (Desc:  " & li.Description & ", Amount:  " & FormatCurrency(li.Amount, , , , ) & ")", 0, li.LineItemID)
                WAIns.Save(Globals.DT, eMsg)

            End If
        Next

        '---WRITE TOKEN HERE NOTE THAT THIS IS DONE AS A SP
        If bPost And mAPBasis = AccountingBasis.Accrual Then
            ' Posting happens only for accrual invoices that have APPosted queued. Tokens are
            ' fetched first, and PostInvoice runs only if that succeeds; either failure shows a
            ' message and fails the save. The APTransaction is discarded afterwards.
            If mAPTrans Is Nothing Then
                mAPTrans = New APTransaction(Me, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, mUserID)
            End If
            b = mAPTrans.GetInvoiceTokens(eMsg)
            If b = True Then b = mAPTrans.PostInvoice(eMsg)
            If b = False Then
                MsgBox("An error occurred while attempting to post this invoice to the GL.  The error was:  " & eMsg, vbExclamation, "GL Post Error")
                bOK = False
            End If
            mAPTrans = Nothing
        End If

        ' Reversal uses RevPostingDate and follows the same tokens-then-action pattern. It runs
        ' for any basis when APReversal is queued and the invoice is not voided.
        If bReverse Then
            If mAPTrans Is Nothing Then
                mAPTrans = New APTransaction(Me, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, mUserID)
            End If
            mAPTrans.RevPostingDate = RevPostingDate
            b = mAPTrans.GetReverseInvoiceTokens(eMsg)
            If b = True Then b = mAPTrans.ReversePostedInvoice(eMsg)
            If b = False Then
                MsgBox("An error occurred while attempting to reverse this invoice in the GL.  The error was:  " & eMsg, vbExclamation, "GL Post Error")
                bOK = False
            End If
            mAPTrans = Nothing
        End If

        ' Everything in this block is written only after the line items and GL work succeeded.
        ' When they did not, the approval and action queues stay filled for the next attempt.
        If bOK = True Then

            '--SAVE PENDING APPROVALS
            pndCnt = mPendingApprovals.Count - 1
            ' Each approval is stamped with this invoice and client, and unchanged ones are
            ' skipped. The list is cleared afterwards whatever the individual results, so a second
            ' Save does not repeat them.
            For I = 0 To pndCnt
                pAppr = CType(mPendingApprovals.Item(I), Approval)
                pAppr.InvoiceID = mInvoiceID
                pAppr.ClientID = mClientID
                If pAppr.State = ObjectStates.New_ Or pAppr.State = ObjectStates.Modified Then
                    pAppr.Save(eMsg)
                ElseIf pAppr.State = ObjectStates.Deleted Then
                    pAppr.Delete(eMsg)
                End If
            Next
            mPendingApprovals.Clear()


            '--SAVE WORKFLOW ACTIONS
            '--ONLY DO COMMENTS IF ...
            srt = New List(Of Enums.WorkFlowActionTypes)
            ' Action types whose log entry carries the user comment. For example, a Rejected
            ' action with the comment "Need PO" gets " (Comment: Need PO)" appended to its notes,
            ' while types outside this list, such as Add, get nothing.
            srt.Add(WorkFlowActionTypes.ValidateInvoice)
            srt.Add(WorkFlowActionTypes.APApproved)
            srt.Add(WorkFlowActionTypes.MgrApproved)
            srt.Add(WorkFlowActionTypes.BoardApproved)
            srt.Add(WorkFlowActionTypes.Rejected)
            srt.Add(WorkFlowActionTypes.RemoveCustomApprover)
            srt.Add(WorkFlowActionTypes.CancelApprovedCheck)
            srt.Add(WorkFlowActionTypes.DeleteCheck)
            srt.Add(WorkFlowActionTypes.InvoiceReceived)
            srt.Add(WorkFlowActionTypes.OnHold)

            ' Plain enum entries become new entries with the standard text for their type, while
            ' ready-made WorkFlowAction objects are only pointed at this invoice. Each entry has
            ' its own Try, so one failure does not stop the rest.
            For I = 0 To mNewWorkFlowActions.Count - 1
                Try
                    If TypeOf mNewWorkFlowActions(I) Is WorkFlowAction Then
                        WAIns = DirectCast(mNewWorkFlowActions(I), WorkFlowAction)
                        WAIns.ItemID = mInvoiceID
                    Else
                        WAIns = New WorkFlowAction(WorkFlowItemTypes.ApprovalItem, mInvoiceID, CType(mNewWorkFlowActions(I), WorkFlowActionTypes), nowDate, 0, mUserID,
                               Functions.GetTextForWorkFlowAction(CType(mNewWorkFlowActions(I), WorkFlowActionTypes), ""), 0, 0)
                    End If
                    If WAIns IsNot Nothing Then
                        If srt.Contains(WAIns.ActionType) AndAlso (mComments <> "" And mComments <> " ") Then WAIns.Notes &= " (Comment: " & mComments & ")"
                        WAIns.Save(Globals.DT, eMsg)
                    End If
                Catch ex As Exception
                End Try
            Next

            '--SAVE GENERIC MODIFY ACTION
            Try
                ' Every save that reaches this point also logs a Modified entry whose text holds
                ' the payment type's enum name followed by its number in brackets, wrapped in
                ' single quotes. If the number has no enum name, GetName returns Nothing and the
                ' name part is empty.
                WAIns = New WorkFlowAction(WorkFlowItemTypes.ApprovalItem, mInvoiceID, WorkFlowActionTypes.Modified,
                                           nowDate, 0, mUserID, Functions.GetTextForWorkFlowAction(WorkFlowActionTypes.Modified, "'" & [Enum].GetName(GetType(PaymentTypes), mPaymentType) & " [" & mPaymentType & "]'"), 0, 0)
                WAIns.Save(Globals.DT, eMsg)
            Catch ex As Exception
            End Try

            ' Clearing the queue stops the same actions from being logged, alerted or posted again
            ' on the next Save.
            mNewWorkFlowActions.Clear()

        End If

        '---SAVE NOTES AND DOCUMENTS NOTE: THIS SHOULD NOT BE DONE FRO POST AND REVERSE
        'SAVE THE NOTES
        If bOK = True Then

            ' Reading Notes here creates the list if needed. New and modified notes are saved with
            ' the client ID, and only inserts get an undo. Deleted notes are removed without
            ' affecting bOK.
            For Each lnote As Note In Notes

                Select Case lnote.State

                    Case ObjectStates.New_, ObjectStates.Modified

                        isNew = lnote.State = ObjectStates.New_

                        lnote.RefID = mInvoiceID
                        If lnote.Save(eMsg, xNullFunctions.iNull(mClientID)) = False Then
                            bOK = False
                        Else
                            If isNew Then
                                ocoth.TrackOperation("Note", lnote.NoteID, Sub() lnote.Delete(String.Empty))
                            End If
                        End If

                    Case ObjectStates.Deleted
                        lnote.Delete(eMsg)
                End Select
            Next
        End If

        '--SAVE THE DOCUMENTS
        If bOK = True Then

            ' Skipped if any note failed to save. Documents are tied to the invoice by ID and
            ' Invoice type and saved with a connection built from Globals.DT and its current user;
            ' new ones register an undo that deletes them.
            For Each doc As Document In Documents
                If doc.State = ObjectStates.New_ Or doc.State = ObjectStates.Modified Then
                    isNew = doc.State = ObjectStates.New_
                    doc.ItemID = mInvoiceID
                    doc.ItemType = ObjectTypes.Invoice
                    If doc.Save(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, Globals.DT.GetUsr), eMsg) = False Then
                        bOK = False
                    Else
                        If isNew Then
                            ocoth.TrackOperation("Document", doc.ID, Sub() doc.Delete(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, Globals.DT.GetUsr), String.Empty))
                        End If
                    End If
                ElseIf doc.State = ObjectStates.Deleted Then
                    doc.Delete(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, Globals.DT.GetUsr), eMsg)
                End If
            Next
        End If

        '--SAVE THE APPROVAL OVERRIDES
        If bOK = True AndAlso Not mApprovalOverrides Is Nothing Then
            ' Uses the field, not the property, so overrides that were never loaded are not
            ' fetched just to be saved. Save results are ignored.
            If mApprovalOverrides.Count > 0 Then
                For Each ov As ApprovalOverride In mApprovalOverrides
                    ov.InvoiceID = mInvoiceID
                    ov.Save(eMsg)
                Next
            End If
        End If

        ' Rollback runs only when something failed and at least one insert was tracked.
        ' A SaveInvoice failure returns early and never reaches this point.
        If bOK = False AndAlso ocoth IsNot Nothing AndAlso ocoth.Count > 0 Then
            ' Undo actions run through the handler in whatever way it orders them. The header row,
            ' approvals and workflow entries written here were never registered with it.
            ocoth.Rollback()
        End If

        ' Approval, workflow and override saves do not change this result; line items, credit
        ' objects, GL work, notes and documents do.
        Return bOK
' Reached only through the GoTo after a SaveInvoice failure; the function then returns the False
' that was assigned to Save there.
lExit:
    End Function

    ''' <summary>
    ''' Has no body and so returns False; reversal is done by Save when APReversal is queued.
    ''' </summary>
    Public Function Reverse(ByRef eMsg As String) As Boolean
#Region "now rolled into normal save"
#End Region
    End Function

    ''' <summary>
    ''' Raises alerts for changes made in this save. The new-invoice alert needs Add queued and a
    ''' new record. After that, a blank-built invoice alerts on each queued action whose flag is
    ''' set, while a loaded one alerts on each flag that is set now but was false in its row. The
    ''' first alert that fails shows a message box and stops the rest.
    ''' </summary>
    Public Sub RunInvoiceAlert(Optional ByVal bNew As Boolean = False)
        Dim at As AlertEventTypes = Enums.AlertEventTypes.NewInvoice
        Dim AlertText As String = ""
        Dim erm As String = ""

        ' Save calls this after the ID is assigned, so there bNew decides; a loaded invoice has no
        ' Add queued unless a caller adds it.
        If mNewWorkFlowActions.Contains(WorkFlowActionTypes.Add) AndAlso (mInvoiceID <= 0 Or bNew) Then
            at = AlertEventTypes.NewInvoice
            AlertText = "A new invoice has been created for " & mPayeeName & " in the amount of " & FormatCurrency(mAmount, 2)
            If Not GenAlert(at, AlertText, erm) Then
                MsgBox(erm, vbExclamation, gBrandName)
                Exit Sub
            End If
        End If

        ' There is no loaded row, so the queued actions stand in for change detection.
        If mDR Is Nothing Then

            If mNewWorkFlowActions.Contains(WorkFlowActionTypes.APApproved) AndAlso mAPApproved Then
                at = AlertEventTypes.InvoiceAPApproved
                AlertText = "An invoice for " & mPayeeName & " in the amount of " & FormatCurrency(mAmount, 2) & " has been AP approved."
                If Not GenAlert(at, AlertText, erm) Then
                    MsgBox(erm, vbExclamation, gBrandName)
                    Exit Sub
                End If
            End If

            If mNewWorkFlowActions.Contains(WorkFlowActionTypes.MgrApproved) AndAlso mMgrApproved Then
                at = AlertEventTypes.InvoiceManagerApproved
                AlertText = "An invoice for " & mPayeeName & " in the amount of " & FormatCurrency(mAmount, 2) & " has been manager approved."
                If Not GenAlert(at, AlertText, erm) Then
                    MsgBox(erm, vbExclamation, gBrandName)
                    Exit Sub
                End If
            End If

            If mNewWorkFlowActions.Contains(WorkFlowActionTypes.BoardApproved) AndAlso mBoardApproved Then
                at = AlertEventTypes.InvoiceBoardApproved
                AlertText = "An invoice for " & mPayeeName & " in the amount of " & FormatCurrency(mAmount, 2) & " has been board approved."
                If Not GenAlert(at, AlertText, erm) Then
                    MsgBox(erm, vbExclamation, gBrandName)
                    Exit Sub
                End If
            End If

            If mNewWorkFlowActions.Contains(WorkFlowActionTypes.ReadyToPay) AndAlso mReadyToPay Then
                at = AlertEventTypes.ReadyToPayInvoice
                AlertText = "An invoice for " & mPayeeName & " in the amount of " & FormatCurrency(mAmount, 2) & " has been marked as ready to pay."
                If Not GenAlert(at, AlertText, erm) Then
                    MsgBox(erm, vbExclamation, gBrandName)
                    Exit Sub
                End If
            End If

            If mNewWorkFlowActions.Contains(WorkFlowActionTypes.Rejected) AndAlso mRejected Then
                at = AlertEventTypes.InvoiceRejected
                AlertText = "An invoice for " & mPayeeName & " in the amount of " & FormatCurrency(mAmount, 2) & " has been rejected."
                If Not GenAlert(at, AlertText, erm) Then
                    MsgBox(erm, vbExclamation, gBrandName)
                    Exit Sub
                End If
            End If

            ' Unlike the other checks in this branch, the void alert depends only on the flag, not
            ' on a queued action.
            If mVoided Then
                at = AlertEventTypes.VoidInvoice
                AlertText = "An invoice for " & mPayeeName & " in the amount of " & FormatCurrency(mAmount, 2) & " has been voided."
                If Not GenAlert(at, AlertText, erm) Then
                    MsgBox(erm, vbExclamation, gBrandName)
                    Exit Sub
                End If
            End If

            If mNewWorkFlowActions.Contains(WorkFlowActionTypes.APPosted) AndAlso mAPPosted Then
                at = AlertEventTypes.PostBillInGL
                AlertText = "An invoice for " & mPayeeName & " in the amount of " & FormatCurrency(mAmount, 2) & " has been posted to the GL."
                If Not GenAlert(at, AlertText, erm) Then
                    MsgBox(erm, vbExclamation, gBrandName)
                    Exit Sub
                End If
            End If

        Else

            ' For example, a row loaded with APApproved false and the flag now true raises the
            ' AP-approved alert. While the kept row still says true, later saves of the same
            ' object send none.
            If mAPApproved And Not xNullFunctions.bNull(mDR("APApproved")) Then
                at = AlertEventTypes.InvoiceAPApproved
                AlertText = "An invoice for " & mPayeeName & " in the amount of " & FormatCurrency(mAmount, 2) & " has been AP approved."
                If Not GenAlert(at, AlertText, erm) Then
                    MsgBox(erm, vbExclamation, gBrandName)
                    Exit Sub
                End If
            End If

            If mMgrApproved And Not xNullFunctions.bNull(mDR("MGRApproved")) Then
                at = AlertEventTypes.InvoiceManagerApproved
                AlertText = "An invoice for " & mPayeeName & " in the amount of " & FormatCurrency(mAmount, 2) & " has been manager approved."
                If Not GenAlert(at, AlertText, erm) Then
                    MsgBox(erm, vbExclamation, gBrandName)
                    Exit Sub
                End If
            End If

            If mBoardApproved And Not xNullFunctions.bNull(mDR("BoardApproved")) Then
                at = AlertEventTypes.InvoiceBoardApproved
                AlertText = "An invoice for " & mPayeeName & " in the amount of " & FormatCurrency(mAmount, 2) & " has been board approved."
                If Not GenAlert(at, AlertText, erm) Then
                    MsgBox(erm, vbExclamation, gBrandName)
                    Exit Sub
                End If
            End If

            If mReadyToPay And Not xNullFunctions.bNull(mDR("ReadyToPay")) Then
                at = AlertEventTypes.ReadyToPayInvoice
                AlertText = "An invoice for " & mPayeeName & " in the amount of " & FormatCurrency(mAmount, 2) & " has been marked as ready to pay."
                If Not GenAlert(at, AlertText, erm) Then
                    MsgBox(erm, vbExclamation, gBrandName)
                    Exit Sub
                End If
            End If

            If mRejected And Not xNullFunctions.bNull(mDR("Rejected")) Then
                at = AlertEventTypes.InvoiceRejected
                AlertText = "An invoice for " & mPayeeName & " in the amount of " & FormatCurrency(mAmount, 2) & " has been rejected."
                If Not GenAlert(at, AlertText, erm) Then
                    MsgBox(erm, vbExclamation, gBrandName)
                    Exit Sub
                End If
            End If

            If mVoided And Not xNullFunctions.bNull(mDR("Voided")) Then
                at = AlertEventTypes.VoidInvoice
                AlertText = "An invoice for " & mPayeeName & " in the amount of " & FormatCurrency(mAmount, 2) & " has been voided."
                If Not GenAlert(at, AlertText, erm) Then
                    MsgBox(erm, vbExclamation, gBrandName)
                    Exit Sub
                End If
            End If

            If mAPPosted And Not xNullFunctions.bNull(mDR("APPosted")) Then
                at = AlertEventTypes.PostBillInGL
                AlertText = "An invoice for " & mPayeeName & " in the amount of " & FormatCurrency(mAmount, 2) & " has been posted to the GL."
                If Not GenAlert(at, AlertText, erm) Then
                    MsgBox(erm, vbExclamation, gBrandName)
                    Exit Sub
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Builds an alert for this invoice with the current time, amount and client, plus payee and
    ''' client as execute parameters, and hands it to the alert engine. The event type ends up as
    ''' aType. Any exception becomes False, with its message in erMsg.
    ''' </summary>
    Private Function GenAlert(ByVal aType As AlertEventTypes, ByVal aText As String, ByRef erMsg As String) As Boolean
        Try
            Dim a As Alerts.Alert
            a = New Alerts.Alert
            a.AlertDate = Date.Now
            a.AlertEventType = AlertEventTypes.NewInvoice
            a.SourceID = mInvoiceID
            a.Amount = mAmount
            a.AlertEventType = aType
            a.AlertText = aText
            a.AlertParameters.Add(New Alerts.AlertExecuteParameter("PayeeID", mPayeeID))
            a.AlertParameters.Add(New Alerts.AlertExecuteParameter("ClientID", mClientID))
            a.ClientID = mClientID
            Globals.AlertEngine(Globals.DT).ProcessAlert(a, False)
            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Voids the invoice and its GL entries, payments, vendor credit applications and any
    ''' refund AR entry, using pd as the void date. Returns True at once when the invoice is
    ''' already voided. Returns False if Save fails.
    ''' </summary>
    Public Function Void(ByVal pd As Date, ByVal reason As String, ByRef eMsg As String) As Boolean
        Dim sSQL As String = ""
        Dim b As Boolean
        Dim pmt As Payment
        Dim ds As DataSet
        Dim darr As ArrayList
        Dim spParams() As OleDbParameter
        Dim dr As DataRow
        Dim art As ARTransaction
        Dim tmpart As ARTransaction
        Dim alreadyvoided As Integer

        '--- Check to see if invoice is already voided - should not really be needed but...
        spParams = New ArrayList From {
            BuildParam.BuildParam(OleDbType.Integer, InvoiceID, "@InvoiceID", ParameterDirection.Input)}.ToArray(GetType(OleDbParameter))
        ' The procedure's scalar says whether the database already has the invoice voided; a
        ' nonzero result returns True without changing anything.
        Globals.DT.ExecuteSPScalarInteger("[CheckInvoiceVoidStatus]", spParams, alreadyvoided, eMsg)
        If alreadyvoided <> 0 Then Return True
        ' Ledger work is done for accrual invoices or when payments exist; for example, a cash
        ' invoice with no payments goes straight to flagging and saving. If no token can be
        ' obtained, the ledger steps are skipped and the void continues.
        If Me.mapbasis = AccountingBasis.Accrual Or Me.mPayments.Count > 0 Then

            '--NOTE: VOID TRANSACTION STARTS AT THE PAYMENT LEVEL, AND THEN GOES TO THE INVOICE
            '--DO PAYMENT VOIDS FIRST

            If mAPTrans Is Nothing Then mAPTrans = New APTransaction(Me, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, mUserID)

            '--DO THE LEDGER ENTRY
            If mAPTrans.GetNewToken(mTokenID, eMsg) Then
                '-----PAYMENT LOOP FIRST
                For Each pmt In mPayments
                    ' Each payment is voided with the shared token, and the payments go before the
                    ' invoice. The first failure shows a message and returns False before the
                    ' invoice is flagged. Successful payment voids are logged with the reason.
                    mAPTrans.Payment = pmt
                    If mAPTrans.VoidPayment(pd, mTokenID, eMsg) = False Then
                        MsgBox("An error occurred while attempting to void this invoice.  The error was:  " & eMsg, vbExclamation, "GL Post Error")
                        Void = False
                        Exit Function
                    Else
                        Call Functions.WriteLog(LogRefTypes.apPayment, pmt.PaymentID, "Void", reason, Globals.DT)
                    End If
                Next

                '---INVOICE LEVEL NEXT -- PACKAGE THINGS UP AS A SP
                mAPTrans.Payment = Nothing
                mAPTrans.Invoice = Me
                ' The invoice-level void uses the same token and void date once the payments are
                ' done.
                b = mAPTrans.VoidInvoice(pd, mTokenID, eMsg)
                If b = False Then
                    MsgBox("An error occurred while attempting to void this invoice.  The error was:  " & eMsg, vbExclamation, "GL Post Error")
                    Void = False
                    Exit Function
                End If

                ' Keeps the token so that Save writes it as the void GL transaction; cash-basis
                ' invoices store 0.
                mVoidGLTransactionID = mTokenID
                If Me.mapbasis = AccountingBasis.Cash Then mVoidGLTransactionID = 0

                mAPTrans = Nothing
                mTokenID = 0

            End If

        End If

        '--- THIS MUST BE SET OR THE SAVE WILL NOT VOID FROM SECOND APPROVAL STAGE
        mVoidDate = pd
        ' Setting Voided before Save makes Save skip any GL reversal and lets RunInvoiceAlert
        ' raise the void alert; Save stores the void date through @VoidDate.
        mVoided = True

        '--SAVE THE MODIFIED OBJECT
        If Me.Save(eMsg) = False Then Return False

        '---NOW CLEAR OUT VENDOR CREDIT APPLICATIONS
        spParams = New ArrayList From {
            BuildParam.BuildParam(OleDbType.Integer, mInvoiceID, "@InvoiceID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input)}.ToArray(GetType(OleDbParameter))
        ' Runs after the save. Its result is not checked, so a failure here or in the procedure
        ' call below does not change the return value.
        Globals.DT.ExecuteSP("[ClearOutVendorCreditApplications]", spParams, eMsg)

        '--Add a WorkFlow StatusChange Void
        Functions.WriteLog(LogRefTypes.Invoice, mInvoiceID, "Void", reason, Globals.DT)

        '--SPCALL NOTE: CLEAR VCS, SET MCO VOID FLAG
        '--VOID MCO INVOICE
        spParams = New ArrayList From {
        BuildParam.BuildParam(OleDbType.Integer, mInvoiceID, "@InvoiceID", ParameterDirection.Input)}.ToArray(GetType(OleDbParameter))
        ' Only the invoice ID is passed, and the result is again unchecked.
        Globals.DT.ExecuteSP("[VoidMaintenanceCompanyInvoice]", spParams, eMsg)

        '--PULL UP ANY AR INVOICES CREATED AND VOID THAT DATA ALSO
        '--will only be one since refunds are single
        '--Also include autocredit here
        If mRefund = True Or Me.RentalRemit = True Then

            ' Refunds and rental remits have an AR transaction to undo. If the fill fails, the
            ' function returns False even though the invoice is already saved as voided.
            sSQL = "EXEC [LoadRefundARTransaction] " & xNullFunctions.iNull(mInvoiceID, 1)
            ds = New DataSet
            If Globals.DT.SelectFill(sSQL, "ART", ds, eMsg) = False Then Return False

            darr = New ArrayList
            ' Only the first returned row is wrapped, so at most one AR transaction is reversed.
            For Each dr In ds.Tables("ART").Rows
                art = New ARTransaction(dr, 1)
                darr.Add(art)
                Exit For
            Next

            For Each tmpart In darr

                '---HERE TOP THIS TRANS
                b = tmpart.ReverseEntry(Globals.DT, mVoidDate, False, "Refund Voided", eMsg, True, False)
                ' The AR entry is reversed on the void date. If that fails the function returns
                ' False; otherwise the applied payments on that transaction are cleared on the
                ' same date.
                If b = False Then
                    Return False
                Else
                    '---REGARDLESS OF NUMBER OF PAYMENTS, ONE WILL BE COMPLETE REVERSAL AND SET APPLIED AMT TO ZERO
                    '---SO, ITERATE THROUGH ANY PAYMENTS AND UN-APPLY THEM

                    spParams = New ArrayList From {
                            BuildParam.BuildParam(OleDbType.Integer, tmpart.ID, "@ARTRansactionID", ParameterDirection.Input),
                            BuildParam.BuildParam(OleDbType.Date, VoidDate, "@InputPostingDate", ParameterDirection.Input),
                            BuildParam.BuildParam(OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input)}.ToArray(GetType(OleDbParameter))
                    b = Globals.DT.ExecuteSP("ClearAppliedPaymentByARTransactionID", spParams, eMsg)
                    If b = False Then Return False

                End If

            Next
        End If
        ' True once the invoice is saved as voided and any refund or rental-remit AR entry has
        ' been reversed.
        Return True
    End Function

#Region "Load Status"

    ''' <summary>
    ''' Checks the flags in a fixed priority: voided, rejected, on hold, ready to pay, board,
    ''' manager and AP approval, validated, received, then creation. For example, an invoice that is
    ''' both rejected and board approved reports the rejection. The result is cached in
    ''' mStatusString.
    ''' </summary>
    Private Function GetStatus() As String
        Dim sTmp As String = ""

        If mVoided Then
            mStatusString = "Voided"
        ElseIf mRejected Then
            ' The rejection text names the stage from mRejectedBy and uses the default date-time
            ' text of the rejection date, unlike the short dates in the other branches.
            mStatusString = "Rejected by " & GetRejectedBy(mRejectedBy) & " on " & mRejectedDate
        ElseIf mOnHold Then
            mStatusString = "On Hold since " & mOnHoldDate.ToShortDateString
        ElseIf mReadyToPay Then
            '--CHECK PAID STATUS
            sTmp = GetPaymentStatus()
            ' A payment status such as Paid or Partial Payment takes precedence; with no payment
            ' status the text falls back to the ready-to-pay date.
            If sTmp = "" Then sTmp = "Ready to pay since " & mReadyToPayDate.ToShortDateString
            mStatusString = sTmp
        ElseIf mBoardApproved Then
            mStatusString = "Board approved on " & mBoardApprovedDate.ToShortDateString
        ElseIf mMgrApproved Then
            mStatusString = "Manager approved on " & mMgrApprovedDate.ToShortDateString
        ElseIf mAPApproved Then
            mStatusString = "AP approved on " & mAPApprovedDate.ToShortDateString
        ElseIf mValidated Then
            mStatusString = "Validated on " & mValidatedDate.ToShortDateString
        ElseIf mReceived Then
            mStatusString = "Received on " & mReceivedDate.ToShortDateString
        ElseIf mDateCreated < xNullFunctions.dNull(Nothing) Then
            ' A creation date earlier than the null-date value gives a single space instead of
            ' empty text, so StaticStatus does not recompute it on every read.
            mStatusString = " "
        Else
            mStatusString = "Invoice created on " & mDateCreated.ToShortDateString
        End If

        Return mStatusString
    End Function

    ''' <summary>
    ''' Uses the same priority as GetStatus, but the paid status comes from the caller's DataSet
    ''' table named Stat instead of a query per invoice, which suits filling many invoices from one
    ''' result set. It returns True in every case and leaves the text in the cache.
    ''' </summary>
    Public Function SetStatus(ByVal ds As DataSet) As Boolean
        Dim sTmp As String = ""

        If mVoided Then
            mStatusString = "Voided"
        ElseIf mRejected Then
            mStatusString = "Rejected by " & GetRejectedBy(mRejectedBy) & " on " & mRejectedDate
        ElseIf mOnHold Then
            mStatusString = "On Hold since " & mOnHoldDate.ToShortDateString
        ElseIf mReadyToPay Then
            '--CHECK PAID STATUS
            sTmp = SetPaymentStatus(ds)
            If sTmp = "" Then sTmp = "Ready to pay since " & mReadyToPayDate.ToShortDateString
            mStatusString = sTmp
        ElseIf mBoardApproved Then
            mStatusString = "Board approved on " & mBoardApprovedDate.ToShortDateString
        ElseIf mMgrApproved Then
            mStatusString = "Manager approved on " & mMgrApprovedDate.ToShortDateString
        ElseIf mAPApproved Then
            mStatusString = "AP approved on " & mAPApprovedDate.ToShortDateString
        ElseIf mValidated Then
            mStatusString = "Validated on " & mValidatedDate.ToShortDateString
        ElseIf mReceived Then
            mStatusString = "Received on " & mReceivedDate.ToShortDateString
        ElseIf mDateCreated < xNullFunctions.dNull(Nothing) Then
            mStatusString = " "
        Else
            mStatusString = "Invoice created on " & mDateCreated.ToShortDateString
        End If

        Return True
    End Function

    ''' <summary>
    ''' Asks GetInvoicePaymentStatus for a code: 1 is partial, 2 paid and 3 overpaid. A code of 0,
    ''' any other code, or a failed query that leaves the code at 0 gives empty text.
    ''' </summary>
    Private Function GetPaymentStatus() As String
        Dim cPaidStatus As InvoicePaymentStatuses = 0
        Dim sSQL As String = ""
        Dim retStr As String
        Dim i As Long
        Dim errmsg As String = ""
        sSQL = "EXEC GetInvoicePaymentStatus " & xNullFunctions.iNull(mInvoiceID, 1)
        Globals.DT.SelectScalarInteger(sSQL, i, errmsg)
        cPaidStatus = i
        Select Case cPaidStatus
            Case 0 : retStr = ""
            Case 1 : retStr = "Partial Payment"
            Case 2 : retStr = "Paid"
            Case 3 : retStr = "Overpaid"
            Case Else : retStr = ""
        End Select
        Return retStr
    End Function

    Private Function SetPaymentStatus(ByVal ds As DataSet) As String
        Dim cPaidStatus As InvoicePaymentStatuses = 0
        Dim dr() As DataRow
        Dim retStr As String = ""

        ' Selects this invoice's rows from Stat and maps the PaidStatus of the first one with the
        ' same codes as GetPaymentStatus; no matching row gives empty text. The filter compares
        ' InvoiceID with the integer ID, so the table needs that column.
        dr = ds.Tables("Stat").Select("InvoiceID = " & xNullFunctions.iNull(Me.InvoiceID, 1))
        Dim I As Integer = 0
        Do While I < dr.Length
            cPaidStatus = CType(xNullFunctions.iNull(dr(I).Item("PaidStatus")), InvoicePaymentStatuses)
            Select Case cPaidStatus
                Case 0 : retStr = ""
                Case 1 : retStr = "Partial Payment"
                Case 2 : retStr = "Paid"
                Case 3 : retStr = "Overpaid"
                Case Else : retStr = ""
            End Select
            Exit Do
        Loop
        Return retStr
    End Function

    ''' <summary>
    ''' Maps the stored rejection stage code to the name shown in the status text.
    ''' </summary>
    Private Function GetRejectedBy(ByVal int As Integer) As String
        Select Case int
            Case 0 : Return "AP"
            Case 1 : Return "Manager"
            Case 2 : Return "Board"
            Case Else : Return "Other"
        End Select
    End Function

    ''' <summary>
    ''' Sums the loaded Payment objects and compares the total with the current mAmount. For
    ''' example, an amount of 500 with payments of 200 and 300 is fully paid, while payments
    ''' totalling 450 are not. A zero amount counts as paid only if at least one payment exists.
    ''' </summary>
    Public Function IsFullyPaid() As Boolean
        Dim tmpTotal As Decimal = 0
        Dim p As Payment

        '--These were not accounted for and should be
        For Each p In mPayments
            tmpTotal = tmpTotal + p.Amount
        Next

        '--Not Referring to the Modified Invoice, but to the current browsed invoice and applicable values in the DB
        If mAmount = 0 Then
            If mPayments.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Return (tmpTotal >= mAmount)
        End If
    End Function

#End Region

#Region "IDisposable Support"
    ''' <summary>
    ''' Set by the first Dispose call so that later calls do nothing.
    ''' </summary>
    Private disposedValue As Boolean

    ''' <summary>
    ''' Only the explicit path releases lDT, and any error there is swallowed. The class declares no
    ''' finalizer of its own, so the path with disposing False does nothing.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Try
                    If lDT IsNot Nothing Then
                        lDT.Dispose()
                        lDT = Nothing
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Suppresses finalization after managed cleanup, as the standard dispose pattern does.
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Formats with the invariant culture so the text does not depend on regional settings. For
    ''' example, ID 42 with client 7 and no invoice number, payee or client name, and an amount of
    ''' 1234.5, gives "Invoice[ID=42, Number=(none), ClientID=7 (none), Payee=(none) (ID 0),
    ''' Amount=1234.50, InvoiceDate=...]", with the date as year-month-day. A formatting error falls
    ''' back to the ID alone.
    ''' </summary>
    Public Overrides Function ToString() As String
        Try
            Dim numberText = If(String.IsNullOrEmpty(mInvoiceNumber), "(none)", mInvoiceNumber)
            Dim payeeText = If(String.IsNullOrEmpty(mPayeeName), "(none)", mPayeeName)
            Dim clientText = If(String.IsNullOrEmpty(mClientName), "(none)", mClientName)
            Return String.Format(
                System.Globalization.CultureInfo.InvariantCulture,
                "Invoice[ID={0}, Number={1}, ClientID={2} {3}, Payee={4} (ID {5}), Amount={6:0.00}, InvoiceDate={7:yyyy-MM-dd}]",
                mInvoiceID,
                numberText,
                mClientID,
                clientText,
                payeeText,
                mPayeeID,
                mAmount,
                mInvoiceDate)
        Catch
            Return "Invoice[ID=" & mInvoiceID.ToString() & "]"
        End Try
    End Function

#End Region

End Class
