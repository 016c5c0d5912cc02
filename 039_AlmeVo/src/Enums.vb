Imports System.ComponentModel

''' <summary>
''' The Caliber Web Service relies heavily on enumeration constants, which are kept in this class library.
''' </summary>
Public Class Enums

    ''' <summary>
    ''' This is the key shared by every Custom attribute on PaymentTypes, so changing it changes the
    ''' key for all of them at once. It has to stay a Const, because attribute arguments must be
    ''' compile-time constants.
    ''' </summary>
    Private Const PAYMENT_TYPE_AP_VALUE As String = "ApValue"

    ''' <summary>
    ''' Turns a PaymentTypes member name into display text. A name is matched only when it is
    ''' spelled exactly as one of the cases, so text that is already formatted, such as "Credit
    ''' Card", comes back unchanged. Member names without a case, such as Check, ACH or Veltalix, are
    ''' also returned as given. This text is kept apart from the Description attributes on
    ''' PaymentTypes, and the two do not always read the same: CashiersCheck gives "Cashier's Check"
    ''' here but "Cashiers Check" there.
    ''' </summary>
    Public Shared Function GetNameFromEnum(ByVal pt As String) As String
        Dim b As String
        Select Case pt
            Case "CashiersCheck"
                b = "Cashier's Check"
            Case "CreditCard"
                b = "Credit Card"
            Case "MoneyOrder"
                b = "Money Order"
            Case "TravelersCheck"
                b = "Travelers Check"
            Case "WireTransfer"
                b = "Wire Transfer"
            Case "SystemCredit"
                b = "System Credit"
            ' Nothing matches none of the cases and reaches this branch, so a Nothing argument is
            ' returned as Nothing.
            Case Else
                b = pt
        End Select
        Return b
    End Function

    Public Enum ACHAccountTypes
        Checking = 0
        Savings = 1
        Other = 2
    End Enum

    Public Enum ACHFilterOptions
        All = 0
        ACHOnly = 1
        NonACHOnly = 2
        ' Names the 005 (Caliber) files use.
        AllRecipients = All
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        Both = All
        NonACH = NonACHOnly
        OnlyACH = ACHOnly
    End Enum

    ''' <summary>How xNullFunctions returns a missing value: RETURNDEFAULT gives the type's default (dir 0), RETURNSQL the SQL literal form (dir 1).</summary>
    Public Enum xNULLRETURNTYPE
        RETURNDEFAULT = 0
        RETURNSQL = 1
    End Enum

    ''' <summary>The read direction of the xNull functions under the name the 005 (Caliber) coupon layout passes: Zero reads a value (dir 0).</summary>
    Public Enum NullReturnStyle
        Zero = xNULLRETURNTYPE.RETURNDEFAULT
    End Enum

    ''' <summary>What a bank lockbox line carries (LockboxRecords.BankDataType): a check, or a coupon/payment line.</summary>
    Public Enum BankDataTypes
        Check = 0
        Coupon = 1
    End Enum

    Public Enum ACHRecordGroup
        PPD = 0
        WEB = 1
        ' Names the BelteLin (070) files use.
        Undefined = 2
    End Enum

    Public Enum APAgingDateType
        DueDate = 0
        InvoiceDate = 1
        PostToGLDate = 2
        ReadyToPayDate = 3
    End Enum

    Public Enum APAutomationDate
        CurrentDate = 0
        InvoiceDate = 1
        ' Names the Common_Objects files use that no member above stands for.
        Disabled = 2
    End Enum

    Public Enum APPartnerProviders
        CYRATIA = 0
        Veltalix = 1
        Avid = 2
    End Enum

    Public Enum ARC_BoardApprovalOptions
        AnyBoardMember = 0
        ArchitecturalGroupMember = 1
        Individual = 2
        ' Names the 005 (Caliber) files use.
        SelectOneBoard = Individual
    End Enum

    Public Enum ARC_ExpiryActions
        None = 0
        ApproveThisStage = 1
        RejectThisStage = 2
        HoldAtThisStage = 3
    End Enum

    Public Enum ARC_RequirementTypes
        None = 0
        OverallApproval = 1
        StageApproval = 2
        StageConsideration = 3
        StageRejection = 4
        OverallRejection = 5
        FinalAcceptance = 6
    End Enum

    Public Enum ARC_ResponsibleParties
        Owner = 0
        MgmtCoManager = 1
        Board = 2
        ARCCommittee = 3
        Legal = 4
        LocalGovernment = 5
        Vendor = 6
        Other = 7
    End Enum

    Public Enum ARC_StageTypes
        RootStage = 0
        InProcess = 1
        Acceptance = 2
        Rejection = 3
        FollowUp = 4
        Standard = InProcess ' the name the stage form (062) gives a plain in-process stage
    End Enum

    Public Enum ARC_StepTypes
        Send_Letter = 0
        Send_Document = 1
        Charge_Fee = 2
        Upload_Document = 3
        Board_Approval = 4
        PlaceHolderStep = 5
        ' The architectural parts name the same step types in other spellings.
        SendLetter = Send_Letter
        SendDocument = Send_Document
        AssessFee = Charge_Fee
        assess_fee = Charge_Fee
        SubmitDocument = Upload_Document
        homeowner_documents = Upload_Document
        BoardApproval = Board_Approval
        Checklist = PlaceHolderStep
        Action = PlaceHolderStep
        ' Names the 005 (Caliber) files use.
        Approval = Board_Approval
        Financial_Subordination = Charge_Fee
        Receive_Conditions_of_Approval = Upload_Document
        Record_Letter = Send_Letter
        Send_Conditions_of_Approval = Send_Document
        Set_Conditions_of_Approval = PlaceHolderStep
    End Enum

    Public Enum AccountRequestStatuses
        Open = 0
        UnderReview = 1
        Completed = 2
        Rejected = 3
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        InProgress = UnderReview
        Pending = Open
        RequestCompleted = Completed
        RequestRejected = Rejected
        ' Names the 005 (Caliber) files use.
        New_Request = Open
    End Enum

    Public Enum AccountingRequestTypes
        Reversal = 0
        Correction = 1
        Refund = 2
        Review = 3
        NewEntry = 4
        AP = 5 ' an alert raised by the AP module
        ' The names the alert files (004_Alerts) use.
        NewRequest = NewEntry
        IPCreate = 6
        IPCancel = 7
        PickUp = 8
        PickUpCancel = 9
        RISK = 10
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        AREntryChange = Correction
        reversed = Reversal
        RecordANewEntry = NewEntry
        RecordACorrection = Correction
        RecordARefund = Refund
        RecordAReversal = Reversal
        ' The ledgers' request menus raise these members (a check tracer or stop payment is of a refund check).
        FullReversal = Reversal
        PartialReversal = Reversal
        FieldCorrection = Correction
        CheckTracerOrStopPayment = Refund
        Other = NewEntry
        ' Names the 005 (Caliber) files use.
        Correct = Correction
        Dishonored_Return = Refund
        Dispute_Request = Review
        Entry = NewEntry
        Modifiication_Request = Correction
        Return_Receipt_Request = NewEntry
        Reversal_Request = Reversal
        Reverse = Reversal
    End Enum

    Public Enum AddressTypes
        Bank = 0
        BankRemit = 1
        ManagementCompany = 2
        ClientOfficial = 3
        ClientBilling = 4
        ClientRemit = 5
        Unit = 6
        Contact = 7
        Vendor = 8
    End Enum

    Public Enum AdvancedIntegrationBankingTypes
        None = 0
        LanbeDex = 1
    End Enum

    Public Enum AdvancedIntegrationBanks
        None = 0
        QUAVENO = 1
        Alliance = 2
        CAB_MOH_MutualPay = 3
        UnionBank = 4
        AdvancedBankingIntegrationPartner = 5
        TruistBank = 6
        WebsterBank = 7
        BankUnited = 8
        Heritage = 9
        ' The added names below that mean a bank above are joined to it, as frmBankManagement stores it: 1 Columbia
        ' Bank (DataVault), 2 Western Alliance (ELMENIA, ConnectLive), 3 MutualPay (MOO), 4 SmartStreet, 5 a partner.
        ' Names the Common_Objects files use.
        AnchorageAPI = Alliance
        BankVoyant = CAB_MOH_MutualPay
        BankedTransactions = AdvancedBankingIntegrationPartner
        IberiabankAPI = 13
        Integrated = 14
        MOO = CAB_MOH_MutualPay
        pentegra = QUAVENO
        ' Names the AP payment forms (015) use.
        AllianceAPI = Alliance
        CAB = CAB_MOH_MutualPay
        ' Names the invoice entry part (024) uses: those that name a member above are joined to it.
        Bank_Mutual_Service_Pay = CAB_MOH_MutualPay
        DalviTec = CAB_MOH_MutualPay
        ' Names the 005 (Caliber) files use.
        AllianceBank = Alliance
        AmericanAgCreditBank = Alliance
        ColumbiaBank = QUAVENO
        FNBO = 21
        MutualPay = CAB_MOH_MutualPay
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        Alliance_Association_Bank = Alliance
        Columbia_Bank = ColumbiaBank
        ' Names the 005 (Caliber) files use.
        AllianceAssociationBank = Alliance
        AmericanBankersAssociation = Alliance
        CENTRASTATE = 24
        CitiBank = 25
        PinPoint = QUAVENO
        Truist = TruistBank
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        ConnectLive = Alliance
        DataVault = QUAVENO
        ELMENIAIntegration = Alliance
        TALBEROIntegration = QUAVENO
        UnivestIntegration = UnionBank
        ' The names the 005 forms (g4's) give these banks.
        AllianceOne = Alliance
        BankIntegration = AdvancedBankingIntegrationPartner
        QUAVENO_Wheelhouse = QUAVENO
        BayBanks = Alliance
        ' Names the 005 (Caliber) files use.
        CITBank = CAB_MOH_MutualPay
        FNB = Alliance
        TALBERO = TALBEROIntegration
        USAA = 36
    End Enum

    Public Enum AdvancedIntegrationCredentialTypes
        None = 0
        AIMOOClientID = 1
        AIMOOClientSecret = 2
        AIMOOPaymentType = 3
        Url = 4
        ' The names the 005 forms (g4's) give these credentials.
        BaseUrl = Url
        ClientID = AIMOOClientID
        ClientSecret = AIMOOClientSecret
        EnableVendorPayPaymentMethod = AIMOOPaymentType
    End Enum

    Public Enum AlertEventTypes
        GlobalMessage = 0
        GLEntryPosted = 1
        GLPosting = GLEntryPosted ' the name the central disbursing globals (022) raise it under
        BankAccountReconciliation = 2
        BankAccountReconciliationReversed = 3
        LockBoxFileProcessed = 4
        ACHFileGenerated = 5
        ACHFilePosted = 6
        ACHFileRolledBack = 7
        Note = 8
        InvoiceCreated = 9
        InvoiceAPApproved = 10
        InvoiceMGRApproved = 11
        InvoiceBoardApproved = 12
        InvoiceReadyToPay = 13
        InvoiceRejected = 14
        InvoiceVoided = 15
        InvoiceAPPosted = 16
        InvoiceStatusChanged = 17
        NewEntryRequest = 18
        CorrectionRequest = 19
        RefundRequest = 20
        ReversalRequest = 21
        ReviewRequest = 22
        NewEntryRequestUpdated = 23
        CorrectionRequestUpdated = 24
        RefundRequestUpdated = 25
        ReversalRequestUpdated = 26
        ReviewRequestUpdated = 27
        AccountingRequestResponse = 28
        NewOwnerRequest = 29
        MessageToUser = 30
        Reminder = 31
        NSFReported_AR = 32
        ClientContactExpiration = 33
        AutoBankInt_Lockbox_Success = 34
        AutoBankInt_Lockbox_Failure = 35
        AutoBankInt_Lockbox_Mismatch = 36
        AutoBankInt_Lockbox_NoRecords = 37
        AutoBankInt_Statements_Available = 38
        AutoBankInt_Transactions_Success = 39
        AutoBankInt_Transactions_Failure = 40
        AutoBankInt_Transactions_NoRecords = 41
        ARTRequestNotification = 42
        AutoBankInt_Lockbox_ZeroAmount = 43
        AutoBankInt_Lockbox_MissingLockboxCode = 44
        PaymentGateway_TransactionPosted = 45
        PaymentGateway_TransactionSettled = 46
        PaymentGateway_TransactionRejected = 47
        PaymentGateway_AddPropertySuccessful = 48
        PaymentGateway_AddPropertyFailed = 49
        PaymentGateway_RemoveProperty = 50
        EscrowDocsRequested = 51
        ArchitecturalItemAlert = 52
        ManagementCompanyArchitectural = 53
        ChargebackPosted = 54
        ChargebackError = 55
        VeltalixBatchSubmissionSuccess = 57
        VeltalixBatchSubmissionFailure = 58
        AvidBatchSubmissionSuccess = 59
        AvidBatchSubmissionFailure = 60
        InvoicePostedClosedPeriod = 61
        HydraInApp = 62
        ViolationCreated = 63
        ViolationStatusChanged = 64
        ViolationNoteAdded = 65
        ViolationDeadlineApproaching = 66
        ViolationDeadlineReached = 67
        WorkOrderCreated = 68
        WorkOrderNoteAdded = 69
        WorkOrderAttachmentAdded = 70
        WorkOrderClosed = 71
        WorkOrderDeleted = 72
        WorkOrderDeadlineApproaching = 73
        WorkOrderDeadlineReached = 74
        WorkOrderVendorAssigned = 75
        WorkOrderLetterSent = 76
        WorkOrderLetterEmailFailed = 77
        ArchitecturalCreated = 78
        ArchitecturalStatusChanged = 79
        ArchitecturalNoteAdded = 80
        ArchitecturalAttachmentAdded = 81
        ArchitecturalDeadlineApproaching = 82
        ArchitecturalDeadlineReached = 83
        DelinquencyCreated = 84
        DelinquencyStatusChanged = 85
        DelinquencyNoteAdded = 86
        DelinquencyDeadlineApproaching = 87
        DelinquencyDeadlineReached = 88
        ''' <summary>
        ''' Values are explicit and not contiguous: 56 and 89 to 100 are unused. A new member needs
        ''' a number no other member has, because a duplicate compiles silently.
        ''' </summary>
        ArchitecturalRevisionRequested = 101
        ViolationAttachmentAdded = 102
        ' The names the alert files (004_Alerts) use: those that name a member above are joined to it,
        ' the others are alert types of their own (from 200 on). enmEventTypes (004's project import) names this enum.
        AccountBalanceThreshold = 200
        AccountHistory = 201
        AccountRejectedCCLowBalance = 202
        AccountRejectedDebitLowBalance = 203
        AccountRejectedMissedACH = 204
        AccountRejectedNG = 205
        AccountRejectedPastDue = 206
        AccountRejectedUR = 207
        AccountsPayable = 208
        AccountsReceivable = 209
        AccountVoidCheckMissing = 210
        AccountWarningCCPastDue = 211
        AccountWarningCreditScore = 212
        AccountWarningDrawDate = 213
        AccountWarningDSL = 214
        AccountWarningLowBalance = 215
        AccountWarningPastDebit = 216
        AccountWarningRecentTradeline = 217
        AddARReturnedItemEvent = 218
        AddInvoiceEvent = 219
        AddNoteEvent = 220
        AddressNotValidated = 221
        ADHOC = 222
        AdjustmentPtMaxExceeded = 223
        AdminFeeIssue = 224
        AgingReport = 225
        AlertEmailError = 226
        ARCreatedReversed = 227
        BankNotSupported = 228
        BilltobePaid = 229
        BilltobeReviewed = 230
        Calendar_AdjustEnd2WkPrev = 231
        Calendar_AdjustEndDay = 232
        Calendar_AdjustEndPrevWK = 233
        Calendar_FollowUp = 234
        Calendar_InvoiceDue = 235
        Calendar_PEndDay = 236
        Calendar_PEndDay2WkPrev = 237
        Calendar_PEndDayPrevWK = 238
        Calendar_ReminderOn = 239
        Calendar_StipEnd = 240
        CalendarEntryRequestAcceptDecline = 241
        CalendarEntryRequestAccepted = 242
        CalendarEntryRequestCancelApprove = 243
        CalendarEntryRequestCancelApproved = 244
        CalendarEntryRequestCancelDecline = 245
        CalendarEntryRequestCancelDenied = 246
        CalendarEntryRequestCanceled = 247
        CalendarEntryRequestDenied = 248
        CalendarEntryRequestGRANT = 249
        CalendarEntryRequestNew = 250
        CalendarEntryRequestRevoke = 251
        CalendarGeneralReminder = 252
        CaseNoLongerProductive = 253
        ChangeOfPayFound = 254
        CheckHolds = 255
        CheckICF_PBCForDoctorOnDateRange = 256
        CheckIPForCancelRefund = 257
        CheckLessThanBalanceThreshold = 258
        CheckPriorsCurrentDoctorOnCompletedIP = 259
        CheckPriorsExistForDoctorOnCompletedIP = 260
        CheckPriorsExistForDoctorOnScheduledIP = 261
        CheckRisksExistForDoctorOnDateRange = 262
        ClientTurnaroundTime = 263
        COLLECTIONCOMMENT = 264
        CommonMessageEvent = 265
        CreateEntryRequestEvent = 266
        CreditaCollections = 267
        CreditCardExpiredOrExpiring = 268
        DailyCommonMessageSummary = 269
        DeleteInvoiceEvent = 270
        DoNotCollectAccount = 271
        EditInvoiceEvent = 272
        EditNoteEvent = 273
        EntryRequestApprovedEvent = 274
        EntryRequestBatchDeletedEvent = 275
        EntryRequestDeniedEvent = 276
        EntryRequestOverridenEvent = 277
        Failure_To_Refile = 278
        FieldInspectionRequest = 279
        FilesMissing = 280
        FinanceInDispute = 281
        GeneralNotice = 282
        GPSRestored = 283
        ImportNoFilesReceived = 284
        InvoiceApprovedEvent = 285
        InvoiceDueTodayEvent = 286
        InvoiceOverdueEvent = 287
        InvoicePaidEvent = 288
        InvoicePastThisMonthEvent = 289
        InvoicePendingPartialEvent = 290
        InvoicestobeBilled = 291
        InvoicestobeReviewed = 292
        IPCancelReversalNoReversalFound = 293
        IPCreateRefundNoPaymentFound = 294
        KYCDocumentAuthentication = 295
        LockboxCutoffEvent = 296
        LockboxImportError = 297
        LockboxNoMatchWithSuggestions = 298
        MapNotSent = 299
        NightlyClearingEvent = 300
        NoAuthorization_CoveredFinalOffense = 301
        NoAuthorization_CoveredFirstOffense = 302
        NoAuthorization_CoveredSecondOffense = 303
        None = 304
        Not_Featured = 305
        Note_Added = Note
        NoteAdded = Note
        NoteChangeSupervisor = 308
        NotificationForNoteInsertsOnX = 309
        NotificationForNoteInsertsWithOverridesForClientID = 310
        NotPreAuthed = 311
        NSFNotification = 312
        OfficerServicingDue = 313
        OldBills = 314
        OldInvoices = 315
        OrderingPhysicianChanged = 316
        Overcharge = 317
        OverdueBills = 318
        OverdueInvoices = 319
        PastCreateDate = 320
        PaymentsExceedLimit = 321
        PharmacyFeesOvercharged = 322
        PharmacyFeesUnderpaid = 323
        PickupCancelReversedRefund = 324
        PickupReversedRefund = 325
        ProjectedCollected = 326
        ProjectedPayments = 327
        ProjectedRevenue = 328
        PROPERTY_PROFILE_LINK = 329
        ProviderNotesEntered = 330
        ReconciliationEvent = 331
        Refund_Reversal_DuplicatePayment = 332
        Refund_Reversal_NoPaymentFound = 333
        Refund_Reversal_PaymentNotCompleted = 334
        Refund_Reversal_SingleEmployeeMultiPayment = 335
        Refund_Reversal_VerificationStatusUnknown = 336
        RefundReversalNotification = 337
        RegistrationRemind = 338
        ReplyToNote = 339
        Report = 340
        ResidenceBusinessStable = 341
        RiskReversedRefund = 342
        SendRemittance = 343
        SendRemittanceException = 344
        StandAlone = 345
        StartDateChanged = 346
        StartDateSet = 347
        StatementCountMismatch = 348
        Underpayment = 349
        UntestedDeniedClaim_FinalOffense = 350
        UntestedDeniedClaim_FirstOffense = 351
        UntestedDeniedClaim_SecondOffense = 352
        UpcomingFTPReport = 353
        APAdHoc = 354
        ARAdHoc = 355
        CalendarArchitecturalReview = 356
        Calendar_ViolationFinalScheduleAppointment = 357
        Calendar_ViolationFinalWalkDate = 358
        Calendar_ViolationHearing = 359
        Calendar_ViolationInitialScheduleAppointment = 360
        Calendar_ViolationInitialWalkDate = 361
        DocumentApprovedAlert = 362
        DocumentRejectedAlert = 363
        OpenUnit = 364
        TicketAdHoc = 365
        UploadPADs = 366
        VendorAdHoc = 367
        AchCreated = ACHFileGenerated
        AchPosted = ACHFilePosted
        AchRolledBack = ACHFileRolledBack
        AutoLockboxFailure = AutoBankInt_Lockbox_Failure
        AutoLockboxNotFound = AutoBankInt_Lockbox_NoRecords
        AutoLockboxRecordAmountZero = AutoBankInt_Lockbox_ZeroAmount
        AutoLockboxRecordMismatch = AutoBankInt_Lockbox_Mismatch
        AutoLockboxRecordMissingLockboxCode = AutoBankInt_Lockbox_MissingLockboxCode
        AutoLockboxSuccess = AutoBankInt_Lockbox_Success
        BankAccntReconciled = BankAccountReconciliation
        BankAccntReconicileReversed = BankAccountReconciliationReversed
        BankAcntThreshold = AccountBalanceThreshold
        BankStatementsAvailable = AutoBankInt_Statements_Available
        ClientContactTermExpiration = ClientContactExpiration
        ContactTermExpired = ClientContactExpiration
        EscrowDocPending = NewOwnerRequest
        EscrowDocumentsRequested = EscrowDocsRequested
        GeneralMessage = MessageToUser
        InvoiceManagerApproved = InvoiceMGRApproved
        InvoicePostedToAP = InvoiceAPPosted
        InvoicePostedToClosedPeriod = InvoicePostedClosedPeriod
        InvoiceReadyForPayment = InvoiceReadyToPay
        ManagementCompArchitectural = ManagementCompanyArchitectural
        NewEntryRequested = NewEntryRequest
        NotePosted = Note
        PaymentGatewayAddPropertyFailed = PaymentGateway_AddPropertyFailed
        PaymentGatewayAddPropertySuccessful = PaymentGateway_AddPropertySuccessful
        PaymentGatewayRemovedProperty = PaymentGateway_RemoveProperty
        PaymentGatewayTransactionPosted = PaymentGateway_TransactionPosted
        PaymentGatewayTransactionRejected = PaymentGateway_TransactionRejected
        PaymentGatewayTransactionSettled = PaymentGateway_TransactionSettled
        RefundRequested = RefundRequest
        ReturnedItemReport = NSFReported_AR
        ReviewRequested = ReviewRequest
        AR_ITEM_RETURNED = NSFReported_AR
        AutoLockbox_Failed = AutoBankInt_Lockbox_Failure
        AutoLockbox_MisMatch = AutoBankInt_Lockbox_Mismatch
        AutoLockbox_MissingLockboxCode = AutoBankInt_Lockbox_MissingLockboxCode
        AutoLockbox_ZeroAmount = AutoBankInt_Lockbox_ZeroAmount
        ChangeofOwner = NewOwnerRequest
        ClientContact = ClientContactExpiration
        RemovePaymentGatewayProperty = PaymentGateway_RemoveProperty
        Tickler_ARReturnedItem = NSFReported_AR
        ' Names the AP classes (035, 073) use that no member above stands for.
        NewInvoice = InvoiceCreated
        ReadyToPayInvoice = InvoiceReadyToPay
        VoidInvoice = InvoiceVoided
        PostBillInGL = InvoiceAPPosted
        ' Names the invoice entry part (024) uses: those that name a member above are joined to it.
        ProcessGLEntriesPosted = GLEntryPosted
        ' Names the BelteLin (070) files use.
        ARLockboxProcessingCompleted = AutoBankInt_Lockbox_Success
        ARLockboxProcessingFailed = AutoBankInt_Lockbox_Failure
        ARLockboxProcessingNoRecords = AutoBankInt_Lockbox_NoRecords
        BatchHasNoLockboxRecords = AutoBankInt_Lockbox_NoRecords
        BatchLockboxFailed = AutoBankInt_Lockbox_Failure
        BatchLockboxSuccess = AutoBankInt_Lockbox_Success
        CaliberPaymentGatewayClientAddFailure = PaymentGateway_AddPropertyFailed
        CaliberPaymentGatewayClientAdded = PaymentGateway_AddPropertySuccessful
        ChargebackProcessingFailure = ChargebackError
        ChargebackReceived = ChargebackPosted
        General = ACHFileGenerated
        Generic = ACHFilePosted
        InvalidBankAccountNumberAlert = 380
        LockboxCheckAmountFromELMENIALockboxIsInvalid = 381
        LockboxCheckAmountFromELMENIALockboxIsZero = AutoBankInt_Lockbox_ZeroAmount
        LockboxDataFailed = AutoBankInt_Lockbox_Failure
        LockboxFailure = AutoBankInt_Lockbox_Failure
        LockboxProcessed = LockBoxFileProcessed
        LockboxSuccess = AutoBankInt_Lockbox_Success
        NSFCheck = NSFReported_AR
        NoAccountMatchOnLockboxRefNumber = AutoBankInt_Lockbox_Mismatch
        PaymentReturned = PaymentGateway_TransactionRejected
        TaskNotProcessed = 390
        ' The names the main window (005 frmMain) raises these alerts under, and its eBmail events.
        ev_SystemMessage = GlobalMessage
        ev_BankAccountBalanceThresholdCrossed = AccountBalanceThreshold
        eBmailCreated = 391
        eBmailProcessListener = 392
        ' Names the 005 (Caliber) files use.
        ACHBankNotice = ACHFileRolledBack
        ArchitecturalSent = ArchitecturalItemAlert
        ArchitecturalSentToManagementCompany = ManagementCompanyArchitectural
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        GLEntriesPosted = GLEntryPosted
        NewCorrectionRequest = CorrectionRequest
        NewCorrectionRequest_Resolved = CorrectionRequestUpdated
        NewNewEntryRequest = NewEntryRequest
        NewNewEntryRequest_Resolved = NewEntryRequestUpdated
        NewRefundRequest_Resolved = RefundRequestUpdated
        NewReversalRequest = ReversalRequest
        NewReversalRequest_Resolved = ReversalRequestUpdated
        NewReviewRequest = ReviewRequest
        NewReviewRequest_Resolved = ReviewRequestUpdated
        RequestResolved = AccountingRequestResponse
        AREntryReceipt = AccountingRequestResponse
        NewRefundApprovalNeeded = RefundRequest
        ' Names the 005 (Caliber) files use.
        ARTransaction = AccountingRequestResponse
        GeneralLedgerMovement = BankAccountReconciliationReversed
        MessageArrived = MessageToUser
        Reconciliation = BankAccountReconciliation
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        Invoice_AP_Approval_Requested = InvoiceAPApproved
        Invoice_Board_Approval_Requested = InvoiceBoardApproved
        Invoice_Manager_Approval_Requested = InvoiceMGRApproved
        Invoice_Ready_to_Pay = InvoiceReadyToPay
    End Enum

    Public Enum AlertGatewayTypes
        None = 0
        Email = 1
        Phone = 2
        ''' <summary>
        ''' Both is 3, the sum of Email (1) and Phone (2).
        ''' </summary>
        Both = 3
        ' The names the alert files (004_Alerts) use.
        Smtp = Email
        PhoneEmail = Both
    End Enum

    Public Enum AlertHistoryFilters
        ''' <summary>
        ''' The Description text is separate from the member name, so renaming a member does not
        ''' change what is shown for it.
        ''' </summary>
        <Description("Past 3 months")> ThreeMonths = 0
        <Description("Past 6 months")> SixMonths = 1
        <Description("Past 9 months")> NineMonths = 2
        <Description("Past 12 months")> TwelveMonths = 3
        <Description("All alerts")> AllAlerts = 4
    End Enum

    Public Enum AlertMessageErrorTypes
        Generic = 0
        ToAddress = 1
        FromAddress = 2
        ReplyToAddress = 3
        OutgoingServer = 4
        CreateEmailMessage = 5
        UpdateEmailMessage = 6
        EmailSettings = 7
        ' The names the alert files (004_Alerts) use.
        General = Generic
        InvalidFromAddress = FromAddress
        InvalidHost = OutgoingServer
        InvalidReplyToAddress = ReplyToAddress
        Message = CreateEmailMessage
    End Enum

    Public Enum AlertMessageTypes
        Email = 0
        Phone = 1
    End Enum

    Public Enum AlertSourceTypes
        LockboxProcess = 0
        BankAccountReconciliation = 1
        BankAccountBalance = 2
        AccountingRequest = 3
        AccountingRequestResult = 4
        Unit = 5
        BankingIntegration = 6
        ClientContact = 7
        AutomatedBankingIntegration = 8
        PaymentGateway = 9
        Veltalix = 10
        Avid = 11
        Hydra = 12
        ' The names the alert files (004_Alerts) use.
        Lockbox = LockboxProcess
        Account = 13
        stAccount = Account
        MemberPayment = 14
        ' Names the BelteLin (070) files use.
        Alliance_ACH_API = 15
        AutomatedBankingApiTransactions = 16
        AutomationService = 17
        BatchProcessing = 18
        CheckImage = 19
        PostChargebacks = 20
        ReportID = LockboxProcess
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        AccountRequest = AccountingRequest
        AccountRequestResponse = AccountingRequestResult
        Request = AccountingRequest
        ' Names the 005 (Caliber) files use.
        Caliber = 22
        ManualEntry = 23
    End Enum

    Public Enum AppliedPaymentSorting
        PostingCodeThenDate = 0
        DateThenPostingCode = 1
        yOldestToNewest = DateThenPostingCode
        ' Names the BelteLin (070) files use.
        PrecedencePlusDate = PostingCodeThenDate
        ' Names the 005 (Caliber) files use.
        PostingDate = DateThenPostingCode
        Precedence = PostingCodeThenDate
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        OldestFirst = yOldestToNewest
        ' Names the 005 (Caliber) files use.
        None = 3
    End Enum

    Public Enum ArcStepActions
        None = 0
        Created = 1
        ReadyToSendTemplate = 2
        PrintedTemplate = 3
        ReadyToSendDocument = 4
        PrintedDocument = 5
        ReadyToChargeFee = 6
        FeeCharged = 7
        ChangedDeadline = 8
        ReprintedLetter = 9
        Deleted = 10
        AdvancedStage = 11
        SubmittedRequiredItem = 12
        UnSubmittedRequiredItem = 13
        ''' <summary>
        ''' Values are explicit, so removing this member would not renumber the others, but 14 would
        ''' then have no name.
        ''' </summary>
        DONOTUSE_ReadyToPrintDocument = 14
        EmailedLetter = 15
        GenericAction = 16
        EmailedDocument = 17
        HomeownerSubmittedNewRequest = 18
        BoardApproval = 19
        ClearedStepAction = 20
        BoardRejection = 21
        HomeownerUploadComplete = 22
        ' Names the 005 (Caliber) files use.
        AddAlert = 23
        AddEmail = 24
        AddFollowUp = 25
        AddLetter = 26
        AddNote = 27
        ApplyFeeTemplate = 28
        AssessFeeStep = 29
        BoardApproved = BoardApproval
        ChangeStatus = 31
        Clear_Printed_Letter = PrintedTemplate
        ClearedVotes = 33
        CompleteStep = CompletedStep
        CompletedDocUpload = 35
        CompletedStep = 36
        Create_Email_Letter = EmailedLetter
        Create_Printed_Letter = PrintedDocument
        Create_Refund_Transaction = FeeCharged
        CreatedProcess = Created
        EmailSent = 41
        EmailedTemplate = EmailedLetter
        FeeAssessed = FeeCharged
        NoteAdded = 44
        PMAPrint = 45
        PrintCustomTemplate = 46
        PrintStandardTemplate = PrintedTemplate
        PrintedLetter = PrintedTemplate
        ReadyToEmailDocument = 49
        ReadyToEmailTemplate = 50
        Receive_Letter = EmailedLetter
        Record_Start_Date = 52
        ScheduleTask = 53
        SetTaskDueDate = 54
        Set_Attached_Document = PrintedTemplate ' the upload step stores its own step type (3) as the action type
        Set_Building_Approval = BoardApproval
        UpdateInformation = 57
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        Email = EmailedLetter
        Print = PrintedLetter
    End Enum

    Public Enum ArchitecturalActions
        ''' <summary>
        ''' These numbers differ from ArcStepActions for the same names. Created is 0 here and 1
        ''' there, and PrintedDocument is 12 here and 5 there.
        ''' </summary>
        Created = 0
        ChangedStatus = 1
        ReadyToSendLetter = 2
        PrintedLetter = 3
        FeeAssessed = 4
        ChangedDeadline = 5
        ReprintedLetter = 6
        Deleted = 7
        AdvancedStage = 8
        SubmittedRequiredItem = 9
        UnSubmittedRequiredItem = 10
        ReadyToPrintDocument = 11
        PrintedDocument = 12
        ' Names the 005 (Caliber) files use.
        AddNote = 13
        ArchitecturalDocumentReady = ReadyToPrintDocument
        ArchitecturalDocumentSent = PrintedDocument
        ArchitecturalLetter = ReadyToSendLetter
        ArchitecturalLetterPrinted = PrintedLetter
        Documents_Opened = 18
        LastPrint = 19
        [Print] = 20
        Review_Invoice = 21
        StageAdvanced = AdvancedStage
        StageChanged = AdvancedStage
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        Letter = PrintedLetter
    End Enum

    Public Enum AssetFieldTypes
        AssetTypeName = 0
        BankingBeginDate = 1
        BankingMatureDate = 2
        BankingInterestRate = 3
        BankingGLAccountLinkID = 4
        Notes = 5
        Description = 6
        ReserveReplacementCost = 7
        ReserveLifespan = 8
        ReserveRemainingTime = 9
        ReserveExpiration = 10
        ReserveAllocation = 11
        ReserveAllocationType = 12
        BillableAmountToBill = 13
        BillableLinkToUnit = 14
        MaterialQuantity = 15
        ' Names the 005 (Caliber) files use.
        BankingGLAccount = BankingGLAccountLinkID
        BillableAmount = BillableAmountToBill
        BillableDDL = BillableLinkToUnit
        DateObject = BankingBeginDate
        DateObject2 = BankingMatureDate
        Dollar = BankingInterestRate
        ReserveExpirationDate = ReserveExpiration
        ' Names the 005 (Caliber) files use.
        AllocationAmount = ReserveAllocation
        AmountBill = BillableAmountToBill
        Expiration = ReserveExpiration
        GLAccount = BankingGLAccountLinkID
        InterestRate = BankingInterestRate
        LifeSpan = ReserveLifespan
        LinkedToUnit = BillableLinkToUnit
        MaturityDate = BankingMatureDate
        Note = Notes
        Quantity = MaterialQuantity
        RemainingTime = ReserveRemainingTime
        ReplacementCost = ReserveReplacementCost
        StartDate = BankingBeginDate
    End Enum

    Public Enum AssetPrimaryTypes
        BankingAsset = 0
        BillableAsset = 1
        ReserveAsset = 2
        MaterialAsset = 3
        ' Names the 005 (Caliber) files use.
        Real_Estate = BillableAsset
        ' Names the 005 (Caliber) files use.
        Banking = BankingAsset
        Billable = BillableAsset
        MaterialsAndSupplies = MaterialAsset
        Reserves = ReserveAsset
        ' Names the 005 (Caliber) files use.
        Collateral = ReserveAsset
        Drawdown = BankingAsset
        Fee = BillableAsset
        Unit = MaterialAsset
    End Enum

    ''' <summary>
    ''' This enumeration contains the accounting basis choices.
    ''' </summary>
    Public Enum AccountingBasis
        Cash = 0
        Accrual = 1
        ''' <summary>
        ''' None is -1, so an uninitialised AccountingBasis value is 0, which is Cash.
        ''' </summary>
        None = -1
        ' Names the AP parts (053, 022) use: cash basis is the paid basis, accrual the incurred one.
        CashBasis = Cash
        Paid = Cash
        Incurred = Accrual
        ' Names the invoice entry part (024) uses: those that name a member above are joined to it.
        AccrualBasis = Accrual
        Accrual_Basis = Accrual
        AccruedBasis = Accrual
        ' Names the 005 (Caliber) files use.
        CashBased = Cash
        GAP = Accrual
    End Enum
    ''' <summary>
    ''' These flags indicate assignment permissions for the membership of a user group.
    ''' </summary>
    Public Enum AssignmentTypes
        Assign = 0
        Unassign = 1
        DoNotAllow = 2
    End Enum

    ''' <summary>Formatting of the bank address</summary>
    Public Enum BankFormatTypes
        UnitedStates = 0
        Canada = 1
        Austrailia = 2
        ''' <summary>
        ''' OtherInternational is 999, which leaves 3 to 998 unused.
        ''' </summary>
        OtherInternational = 999
    End Enum

    ''' <summary>
    ''' List of banks required to apply scan strings.
    ''' </summary>
    Public Enum BankTypes
        Alliance_Bank = 0
        Associations_Capital_Bank = 1
        Colorado_Business_Bank = 2
        Florida_Shores_Bank = 3
        DalviTec_Bank = 4
        Pacific_Premier_Bank = 5
        Pacific_Western_Bank = 6
        PayLease = 7
        Silver_Gate_Bank = 8
        Union_Bank = 9
        US_Bank = 10
        ' Names the Common_Objects files use that no member above stands for.
        Columbia_Core_Solutions = 11
        Not_Set = 12
        ' Names the BelteLin (070) files use.
        Merchant = 13
    End Enum

    ''' <summary>
    ''' The calculation type that should be applied to the transaction record.
    ''' </summary>
    Public Enum BillingRecordCalcTypes
        ''' <summary>
        ''' Zero means Fixed, and every calculated type is negative, from -1 to -5.
        ''' </summary>
        Fixed = 0
        EvenDist = -1
        SQFT = -2
        BillingValue = -3
        RentalAmount = -4
        PercentBilling = -5
        ' Names the 005 (Caliber) files use.
        AmountXValue = BillingValue
        ByBillingValue = BillingValue
        ByPercent = PercentBilling
        ByRentalAmount = RentalAmount
        EvenDistribution = EvenDist
        Fixed_Amounts = 6
        PercentOfTotalBillingRecords = PercentBilling
        Post_Based_On_Percent_Of_Revenue = PercentBilling
        SquareFoot = SQFT
        [Static] = 10
    End Enum

    ''' <summary>Code representing a boolean indicator for whether to check calculate billing record</summary>
    Public Enum BillingRecordReportOptions
        NextRun = 0
        AllUnits1 = 1
        Exceptions = 2
        ' Names the 005 (Caliber) files use.
        ItemsReport = AllUnits1
        PrintAllTransactions = AllUnits1
        PrintNextRun = NextRun
        RecordPreview = NextRun
        RunExceptions = Exceptions
    End Enum

    ''' <summary>
    ''' These CaliberMainModules bring together the various module pieces so that other
    ''' code elements understand the general module boundaries.	
    ''' </summary>
    Public Enum CaliberMainModules
        ''' <summary>
        ''' NONE is -1 and the members after it count on from there, so HOA is 0 and
        ''' CompanyManagement is 4. An uninitialised value therefore reads as HOA, not NONE.
        ''' </summary>
        NONE = -1
        HOA
        Rental
        Commercial
        Timeshare
        CompanyManagement
        ' Names the Common_Objects files use that no member above stands for.
        CorporateAcct
        PropertyMaxx
        ProviderInvoice ' clients that only enter provider invoices (never central disbursing)
        CaliberFHA ' a module the document control (037) names: its clients keep no web documents
        ecCalRental = Rental ' the name the budgeting form (046) gives the rental module
        ' The module of the clients the billing files (029) leave out of the pending-charge filter.
        MODULE_CELLS = 24
        ' Names the invoice entry part (024) uses: those that name a member above are joined to it.
        Corporate = CorporateAcct
        ' The report group form (089) keeps the violation (deed restriction) options to associations.
        DeedRestrictions = HOA
        ' The company billing module the main window (005 frmMain) opens.
        MCB = CompanyManagement
        ' Names the 005 (Caliber) files use.
        APartments = Rental ' frmArchitectural's IsRentalClient
        CRM = 11
        ModuleRental = Rental
        Rentals = Rental
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        ClientMgmt = CompanyManagement
        MultiUnitHome = 12
        Residential = Rental ' ucAdmin's IsRental; the toolbox menu's "Tenant Accounts", as frmMain's ResidentialProperty
        ' Names the 005 (Caliber) files use.
        ARModule = Rental ' frmReports passes it as the AR aging and lease expiration reports' rental flag
        PropertyManagement = Rental
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        AP = 16
        CVLEngine = 17
        CalPM = Rental
        CorporateAccounting = CorporateAcct
        Funds = HOA
        HomeOwners = HOA
        RentalManagement = Rental
        iArchitect = HOA
        iManagementCo = CompanyManagement
        iRentals = Rental
        mmCorporateDiv = Corporate
        ' The rental (tenant) module under the name the main window (005 frmMain) checks.
        ResidentialProperty = Rental
        ' More names the 005 forms (g4's) give the modules.
        EMM_CORPACCT = CorporateAcct
        InvoiceProcessing = ProviderInvoice
        Rents = Rental
        ARMS = 21
        ' Names the 005 (Caliber) files use.
        IntegrateAccounting = CorporateAcct ' what the corporate client's accounting settings (frmChangeCorpClientAccountingInfo) store
        ModuleMortgageQM = 23
    End Enum

    ''' <summary>
    ''' These are the options available on the Deposit to A/B for naming of the check.
    ''' </summary>
    Public Enum CheckNameOptions
        ClientLegalName = 0
        ClientName = 1
        Other = 2
    End Enum

    ''' <summary>
    ''' This enumeration displays options related to violation circumstances.
    ''' </summary>
    ''' <remarks>This enumeration is used on the PrintReports web page.</remarks>
    Public Enum Circumstances
        Normal ' Normal
        HistoryOtherViolations
        HistoryThisViolation
        ChronicAbuser
    End Enum

    ''' <summary>
    ''' Ways to handle an account numbe rwhen moving a record from AB to AR
    ''' </summary>
    Public Enum CleanUpTypes
        OverwriteAccountNumber = 0
        MoveToPriorAccountNumber = 1
        MoveToAccountNumber2 = 2
        ' Names the 005 (Caliber) files use.
        MoveToPrior = MoveToPriorAccountNumber
        Overwrite = OverwriteAccountNumber
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        SingleFS = 3
    End Enum

    ''' <summary>
    ''' This enumeration identifies the three types of closing that can be performed.
    ''' </summary>
    ''' <remarks>This enumeration is required by the three classes that will implement
    ''' the closing:  WebClient, WebPeriod, and WebOwnerLedgers.  The numeric values
    ''' assigned to each object are used within this class library to control the steps
    ''' that should be followed during closing.</remarks>
    ''' <summary>The kinds of posting batch GetNextBatchID opens (015 voids and reissues payments under InvoicePayments).</summary>
    Public Enum BatchTypes
        InvoicePayments = 3 ' the stored batch type "Invoice Payments", which 005 passes as 3 for the same batches
        ' Names the BelteLin (070) files use.
        SystemAutoFine = 1
    End Enum

    Public Enum ClosingTypes
        ''' <summary>
        ''' Per the remarks, these numbers steer the closing steps, so AR 0, AP 1 and GL 2 must keep
        ''' their values.
        ''' </summary>
        AR = 0
        AP = 1
        GL = 2
        ' Other names the callers use for the same steps; AllTransactions has no step of its own.
        AccountsReceivable = AR
        AccountsPayable = AP
        GeneralLedger = GL
        AllTransactions = 3
        ' The management-company billing classes (080) check AR postings under this name.
        OwnerSite = AR
        ' Names the invoice entry part (024) uses: those that name a member above are joined to it.
        APClosing = AP
        PayableClosing = AP
        ' Names the report group form (089) uses for the closing dates.
        AccountsReceivableClosingDate = AR
        AccountsPayableClosingDate = AP
        GeneralLedgerClosingDate = GL
        ' Names the BelteLin (070) files use.
        Standard = AR
        ' The names the main window (005 frmMain) gives the receivable and monthly closings.
        Receivable = AR
        Monthly = GL
        ' Names the 005 (Caliber) files use.
        ARClosed = AR
        ApplyPayments = GL
        Books = GL
        EndOfDay = AR
        Regular = AR
        Success = AR
        acAPClosing = AP
        acARClosing = AR
        acGLClosing = GL
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        ARClosing = AR
        Accounts_Receivable = AR
        ' Names the 005 (Caliber) files use.
        ARClose = AR
        A_RClosed = AR
        Applications = AR
        MGLClosing = GL
        Month = AR
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        Central = AR
        MonthEnd = GL
        ' More names the 005 forms (g4's) give the closings.
        ARSettlement = AR
        Accounting = GL
    End Enum

    ''' <summary>
    ''' This enumeration contains the various connection types that can be applied to a client.
    ''' </summary>
    ''' <summary>
    ''' Who builds an AR transaction from a data row (Common_Objects.ARTransaction(dr, calledFrom)).
    ''' </summary>
    Public Enum CalledFrom
        APCheckPrinting = 1
    End Enum

    Public Enum ConnectionTypes
        ''' <summary>
        ''' None is last (5), so an uninitialised ConnectionTypes value reads as WebServiceOnly.
        ''' </summary>
        WebServiceOnly
        DirectOnly
        DirectFirstThenWebService
        BinaryService
        BinaryFirstThenWebService
        None
        ' The names the data layer reads, each joined to its value (the connection form's list index).
        WebService = WebServiceOnly
        Web = WebServiceOnly
        onlyWeb = WebServiceOnly
        Automatic = WebServiceOnly
        Direct = DirectOnly
        DirectConnectionOnly = DirectOnly
        DirectConnect = DirectOnly
        Database = DirectOnly
        onlyDirect = DirectOnly
        DB = DirectOnly
        DirectSQL = DirectOnly
        BinaryPrimary = DirectOnly
        DirectOrWebService = DirectFirstThenWebService
        DirectWithFallbackToWS = DirectFirstThenWebService
        DirectFirst = DirectFirstThenWebService
        DatabaseThenWebservice = DirectFirstThenWebService
        directThenWeb = DirectFirstThenWebService
        DirectServiceBackup = DirectFirstThenWebService
        DirectOrWeb = DirectFirstThenWebService
        DBPrimary = DirectFirstThenWebService
        DirectWS = DirectFirstThenWebService
        FailOverToWS = DirectFirstThenWebService
        DirectLog = DirectFirstThenWebService
        BinaryFallback = DirectFirstThenWebService
        Binary = BinaryService
        BinaryServiceOnly = BinaryService
        onlyBinary = BinaryService
        BinaryOnly = BinaryService
        WebBin = BinaryService
        BinaryServiceWFailOver = BinaryService
        Remote = BinaryService
        BinaryServiceOrWebService = BinaryFirstThenWebService
        BinaryWithFallbackToWS = BinaryFirstThenWebService
        BinaryFirst = BinaryFirstThenWebService
        BinaryThenWebService = BinaryFirstThenWebService
        binaryThenWeb = BinaryFirstThenWebService
        BinaryServiceBackup = BinaryFirstThenWebService
        DirectOrBinary = BinaryFirstThenWebService
        BinaryServicePrimary = BinaryFirstThenWebService
        WebBinWS = BinaryFirstThenWebService
        BinaryServiceWFailOverToWS = BinaryFirstThenWebService
        BinaryLog = BinaryFirstThenWebService
        RemoteFallback = BinaryFirstThenWebService
        Cloud = None
        iSQLServer = DirectOnly
        ' Names the BelteLin (070) files use.
        SQLAuthentication = 6
        ' The names the main window (005 frmMain) gives the connection kinds.
        DirectDBAccess = DirectOnly
        TwoTierFatClient = DirectOnly
        WebServiceAccess = WebServiceOnly
        ThreeTierThinClient = WebServiceOnly
        CaliberDataService = BinaryService
        BinaryWebServiceAccess = BinaryFirstThenWebService
        Other = None
        ' Names the 005 (Caliber) files use.
        Unknown = 7
        ' The AP check printing wrapper's (041 OldWrapper) type before a constructor sets one.
        Dummy = None
        ' Names the scheduler settings forms (084) use.
        Server = WebServiceOnly
    End Enum

    ''' <summary>
    ''' This enumeration identifies options that are available
    ''' for the mailing of the coupon books.
    ''' </summary>
    ''' <remarks>The enumerated constants are used within the CouponQueue class
    ''' object and the JobQueue subprogram in the CaliberCouponDownload application.</remarks>
    Public Enum CouponMailSettings
        'NO LONGER USED
        B = 0
        M = 1
        C = 2
        X = 3
        F = 4
        MailToBillToAddress = B
        MailToBillingAddress = M
        MailToClientAddress = C
        MailBillToClientCC = X
        FaxToClientAddress = F
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        Both = B
        CouponOnly = C
        Excluded = X
        Foreign = F
        MailOnly = M
    End Enum

    ''' <summary>
    ''' This enumeration identifies the two options for coupon size.
    ''' </summary>
    ''' <remarks>The enumerated constants are used within the CouponQueue class
    ''' object and the JobQueue subprogram in the CaliberCouponDownload application.</remarks>
    Public Enum CouponSizes
        Small = 0
        Large = 1
        SmallWithStub = 2
        NONE = 3
        ' The printing files (074) name the large coupon so.
        BIG = Large
        ' Names the BelteLin (070) files use.
        Jumbo = Large
        Landscape = SmallWithStub
        Normal = Small
        xFourAcross = 7
        xThreeAcross = 8
        xTwoAcross = 9
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        FiveSeven = SmallWithStub
        FourByTwelve = Large
        FourSeven = Small
        FullSheet = Large
        Medium = SmallWithStub
        Side = SmallWithStub
        Standard = Small
        ThreeByNine = Small
        ThreeByTwelve = SmallWithStub
        ThreeSeven = Large
        ' Names the 005 (Caliber) files use.
        CouponBookHalf = SmallWithStub
        LargeWithStub = 21
        Letter = Large
        ' Names the 005 (Caliber) files use: the coupon layout form's sizes 8.5 x 3.67, 8.5 x 2.75 (with stub) and 6.0625 x 2.75.
        A4 = Large
        LargeCoupon = Large
        SmallCoupon = Small
        SmallCouponWithStub = SmallWithStub
        Stub = SmallWithStub
        UnitedStates = Small
    End Enum


    ''' <summary>
    ''' This enumeration identifies the coupon types supported by the Caliber system.
    ''' </summary>
    ''' <remarks>The enumerated constants are used within the CouponQueue class
    ''' object and the JobQueue subprogram in the CaliberCouponDownload application.</remarks>
    Public Enum CouponTypes
        ''' <summary>
        ''' Every member after SouthData takes its value from its position, so NONE lands at 3 in
        ''' the middle of the list and SouthDataStatementAlternateQrCode at 22. The remarks tie
        ''' these values to CouponQueue and JobQueue, so new types belong at the end.
        ''' </summary>
        SouthData = 0
        OptimalOutsourcing
        BankACountBAM08005
        NONE
        InHouse
        OptimalOutsourcingAdvancedGRG
        BBandT
        BankACountBAM08008
        CentennialBank
        LetterStream
        BankACountBAM080081
        BankACountBAM080051CP
        SouthDataStatmentsOrig
        PagePerPageCoupons
        PagePerPageStatements
        BankACountBAM080056
        BankACountBAM080051Statement
        SouthDataStatementsAlternateVISION
        HOAMailersCoupon
        HOAMailersDetailed
        SouthDataCouponQrCode
        SouthDataStatementsQrCode
        SouthDataStatementAlternateQrCode
        ' Names the Common_Objects files use that no member above stands for.
        DoItYourself
        Earn
        OverrideGMessage
        Rebate
        Redeem
        RedeemRad
        RedeemSnap
        SocialLike
        ' Names the BelteLin (070) files use.
        ACHCoupon = 31
        ACHReturnCoupon = 32
        BBT_Style = BBandT
        BankACountBAM080051 = 34
        BankACountBAM08008_009 = 35
        BaseBridge = 36
        CNT = 37
        CentennialBankStyle = CentennialBank
        Client = 39
        ClientCoupon = 40
        CsvCityNationalBank = 41
        HOAMailers = HOAMailersCoupon
        HoaMailersStyle = HOAMailersCoupon
        LetterStreamStyle = LetterStream
        OptimalCoupons = OptimalOutsourcing
        OptimalOutsourcingStyle = OptimalOutsourcing ' the client setting frmRunCoupons opens the Optimal coupon list for
        OptimalOutsourcingStyleAdvanced = OptimalOutsourcingAdvancedGRG
        PagePerPageStyle = PagePerPageCoupons
        Print = 49
        SER = 50
        SouthDataStatement = 51
        SouthDataStatementCoupon = 52
        SouthDataStyleCSV = 53
        SouthDataStylePAN = 54
        SouthDataStylePanAlt = 55
        SouthDataStyleQrCode = SouthDataCouponQrCode
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        BAC = 57
        BankACount = 58
        BankAcount8PageNothingUnder3 = 59
        BankAcount8PageStatement = 60
        Cass = 61
        FabPearl_IraCoupon = 62
        Gravic = 63
        MailbyAccount = 64
        Nemont = 65
        OptimalMailers = 66
        OptimalOutput = 67
        OptimalOutsourcingAdvanced = 68
        PDF = 69
        PPPStatements = 70
        PagePerPage = 71
        SonoranBAM08011CP = 72
        SonoranBAM8006 = 73
        SonoranBankStatements = 74
        SonoranBankStatements1CPStatements = 75
        SonoranBankStatementsAI = 76
        SonoranBankStatementsScheduledPayments = 77
        SouthDataACS = 78
        SouthDataAlternateOutput = 79
        SouthDataAlternateQrCodeOutput = 80
        SouthDataLexcom = 81
        SouthDataMelissa = 82
        SouthDataQrCodeOutput = 83
        SouthDataXMLOutput = 84
        Standard = 85
        StateGovernment = 86
        Sungard = 87
        Universal = 88
        WebROC = 89
        ' Names the 005 (Caliber) files use.
        BBTCloud = 90
        BankACountWorkFiles = 91
        BriteCount = 92
        OptimalOutsourcingVendor = 93
        PPPPanini = 94
        PPPlain = 95
        Panini = 96
        PaniniVendor = 97
        SDStatement = 98
        SDStatementIncVendorAuth = 99
    End Enum

    ''' <summary>
    ''' This enumeration identifies fields that are available on a custom form.
    ''' </summary>
    Public Enum CustomFieldTypes
        Text
        ''' <summary>
        ''' The brackets escape VB keywords so they can serve as member names.
        ''' </summary>
        [Integer]
        [Date]
        Time
        [Boolean]
        ' Names the Common_Objects files use that no member above stands for.
        cfNone
        ' Names the printing files (074) use.
        cbString = Text
        cbInteger = [Integer]
        cbDate = [Date]
        cbTime = Time
        cbByte = [Boolean]
        ' Names the report files (089) use: check box and date box are the Boolean and Date fields.
        CheckBox = [Boolean]
        DateBox = [Date]
        None = cfNone
        Telephone
        OptionList
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        Int = [Integer]
        Str = Text
        Dec = 8
        Money = 9
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        DateField = [Date]
        [Decimal] = Dec
        Number = Int
        TextBox = Text
        _DateTime = [Date]
        _Decimal = Dec
        _Integer = [Integer]
        _String = Text
        _YesNo = [Boolean]
        ' Names the 005 (Caliber) files use.
        Amount = Money
        LargeText = 10
        Notation = 11
        SmallText = Text
        YesNo = [Boolean]
    End Enum

    ''' <summary>
    ''' Identifies different output files that uses custom formatting
    ''' </summary>
    Public Enum CustomFileOutputTypes
        ValidationFile = 0
    End Enum


    ''' <summary>
    ''' This enumeration identifies different types of customer interactions.
    ''' </summary>
    ''' <remarks>The ASP_Express customer generates a single temporary update
    ''' whenever they are started up.  The Enterprise_Express customer does not
    ''' update automatically, but receives permanent updates on a "as needed" basis. </remarks>
    Public Enum CustomerTypes
        ''' <summary>
        ''' Invalid is 0, so an uninitialised CustomerTypes value reads as Invalid.
        ''' </summary>
        Invalid = 0
        ASP_Full = 1
        ASP_Express = 2
        Enterprise_Full = 3
        Enterprise_Express = 4
        ' The names the data layer reads: hosted (CB) and on-premise editions, full and Express.
        Unknown = Invalid
        CaliberCB = ASP_Full
        CaliberExpressCB = ASP_Express
        CaliberOnPremise = Enterprise_Full
        CaliberExpressOnPremise = Enterprise_Express
        ' Names the Common_Objects files use that no member above stands for.
        ClientPortal_Contact
        ClientPortal_Member
        Owner ' the start value the central disbursing globals (022) give before the site's type is read
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        ARTrust = 8
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        ASPCopy = ASP_Full
        ASPOneBank = ASP_Express
        CaliberASPMultiUser = ASP_Full
        CaliberASPSingleUser = ASP_Express
    End Enum

    ''' <summary>
    ''' Rather than using string identifiers for the different types of dashboards, the codes
    ''' are created as a session variable to use when a button is selected Can be used in other functions
    ''' as well like reports
    ''' </summary>
    Public Enum Dashboards
        None = 0
        Home = 1
        Division = 2
        Client = 3
        Group = 4
        Account = 5
        RentalGroup = 6
        CompanyMgmtHome
        CompanyMgmtGroup
        CompanyMgmtClientAccount
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        Accounts = Account
        MainAccount = Account
        ClientDashboard = Client
        Clients = Client
        Company = CompanyMgmtHome
        CorporateAccountingClientDashboard = CompanyMgmtClientAccount
        MGMTCompanyClient = CompanyMgmtClientAccount
        MGMTCompanyGroup = CompanyMgmtGroup
        Divisions = Division
        Groups = Group
        ucGroup = Group
        RentalAccounts = RentalGroup
        RentalGroups = RentalGroup
        _Home = Home
        Tasks = 10
        ' Names the toolbox menu (005 frmToolboxMenu) tests for the dashboards that raise it.
        AcctHome = Account
        ClientHome = Client
        Contacts = CompanyMgmtHome
        DivTasks = CompanyMgmtClientAccount
        DivisionHome = Division
        GroupHome = Group
        YourWOModule = Home
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        DailyOps = 18
        MGMTGroup = CompanyMgmtGroup
        ParentCompany = 19
        _Account = Account
        _Client = Client
        ' The names the main window (005 frmMain) gives the company management dashboards.
        CompanyManagement = CompanyMgmtHome
        ClientManagement_COMgmt = CompanyMgmtClientAccount
    End Enum


    ''' <summary>
    ''' Enumerates the format that dates should be returned.
    ''' </summary>
    Public Enum DateModifiers
        None
        [Short]
        [Long]
        [Time]
        ' Names the printing files (074) use for the same modifiers.
        NoneSpecified = None
        NoModifyDate = None
        NoDateModification = None
        NOMined_Date = None
        ShortDate = [Short]
        SHORT_DATE = [Short]
        Date_Short = [Short]
        eModifier_ShortDate = [Short]
        DateOnly = [Short]
        LongDate = [Long]
        LONG_DATE = [Long]
        Date_Long = [Long]
        eModifier_LongDate = [Long]
        ShortTime = [Time]
        TimeOnly = [Time]
        TIME_ONLY = [Time]
        Time_Short = [Time]
        eModifier_TimeOnly = [Time]
        ShortDateAndTime = [Time] + 1
    End Enum


    Public Enum DateRangeTypes
        All = 0
        Today = 1
        ThisWeek = 2
        ThisMonth = 3
        ThisQuarter = 4
        ThisYear = 5
        Yesterday = 6
        LastWeek = 7
        LastMonth = 8
        LastQuarter = 9
        LastYear = 10
        Since = 11
        Between = 12
        AllDates = All
        AllFuture = Since
        AllSpecified = Between
        ' 072's print-job filters name the same ranges so.
        _Undefined = All
        NoType = All
        SinceDate = Since
        SpecificRange = Since
        Specific = Between
        DateRange = Between
        StartEnd = Between
    End Enum


    ''' <summary>
    ''' This is an enumeration related to dates.
    ''' </summary>
    Public Enum DateTypes
        ''' <summary>
        ''' Long is 0 and Short is 1 here, whereas DateModifiers has Short 1 and Long 2, so values
        ''' do not carry over between the two enums.
        ''' </summary>
        [Long]
        [Short]
        ' The sign-in sheet (089) prints the long form of the date by this name; its options store Long.
        DateSelected = [Long]
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        Today = 3
    End Enum

    ''' <summary>
    ''' This is an enumeration related to the Delinquency actions.
    ''' </summary>
    Public Enum DelinquencyActions
        ''' <summary>
        ''' Everything after Created counts on implicitly, up to StatementEmailed at 14. Inserting
        ''' an action renumbers every one after it.
        ''' </summary>
        Created = 0
        ChangedStatus
        ReadyToSendLetter
        PrintedLetter
        Fined
        ChangedDeadline
        SetHearing
        ResetDelinquencyProcess
        ReprintedLetter
        Deleted
        ReadyToSendStatement
        StatementPrinted
        AdvancedStage
        ReprintedStatement
        StatementEmailed
        ' Names the report files (089) use that no member above stands for.
        NoAction
        SpecialInstruction
        TimeframeDefinitionChange
        Unlock
        ' Names the 005 (Caliber) files use.
        ChargeFee = Fined
        EmailStatement = 20
        FeeCharged = Fined
        Letter = PrintedLetter
        LetterMassGenerated = 23
        LetterNeedsPrinting = ReadyToSendLetter
        LetterPrinted = PrintedLetter
        PrintStatement = 26
        SendStatement = 27
        StageAdvanced = AdvancedStage
        StatementMassEmailed = 29
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        AccountNotes = 30
        AccountStatement = 31
        AccountStatementCreated = StatementPrinted
        AccountStatementReprinted = ReprintedStatement
        AddToArchive = 34
        AdvanceStage = AdvancedStage
        Approval = 35
        EmailedStatement = StatementEmailed
        FeeAssessed = FeeCharged
        Late_Notice = 36
        LetterCreated = PrintedLetter
        LetterResent = ReprintedLetter
        Manual_stage = 39
        MonetaryCharge = Fined
        Notification = 41
        Payoff_Statement_Generated = 42
        Print = 43
        PrintAccountStatement = StatementPrinted
        PrintDocument = 45
        PrintLetter = PrintedLetter
        PrintedDocument = 47
        PrintedStatement = StatementPrinted
        Process = 48
        ReprintAccountStatement = ReprintedStatement
        ReprintAccountStatementACH = 50
        ReprintLetter = ReprintedLetter
        ReprintStatement = ReprintedStatement
        ResendLetter = 51
        Stage_Change = 52
        Statement = StatementPrinted
        StatementDue = 54
        StatementPaid = 55
        StatementSent = 56
        Statement_Generated = 57
        Statement_Generated_Lender_Paid = 58
        Statement_email = StatementEmailed
        TemporaryActivateProcess = 60
        Trust_Form_Letter = 61
    End Enum

    ''' <summary>
    ''' Enumeration of the different methods of calculating delinquency balances
    ''' </summary>
    Public Enum DelinquencyAmountCalculationTypes
        OpenDelinquentAmount = 0
        TotalOpenAmount = 1
        ' Names the Common_Objects files use.
        Fixed = OpenDelinquentAmount
        ' Names the 005 (Caliber) files use.
        TotalAmount = TotalOpenAmount
    End Enum

    Public Enum DelinquencyEditModes
        Master = 0
        [Override] = 1
        ' Names the delinquency forms (002) use. The stage dialog edits the master stage (Standard,
        ' Add) or a client's override of it; the override dialog edits one client's override
        ' (Stage), or, opened from the master stage, sets it up for clients picked in turn.
        Standard = Master
        Add = Master
        ClientOverride = [Override]
        DEM_Override = [Override]
        Stage = [Override]
        DirectEditing = 2
        StageSetup = DirectEditing
        ClientDefault = 3
        Duplicate = 4
    End Enum

    Public Enum DelinquencyFeeCostCenterOption
        UseCharge = 0
        UseSpecified = 1
        ' The name the delinquency items (002) give the option that posts fees to the specified cost center.
        InheritFromTransactions = UseSpecified
        ' Names the 005 (Caliber) files use.
        SpecifiedCostCenter = UseSpecified
        ' Names the 005 (Caliber) files use.
        Specific = UseSpecified
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        AlwaysUsePrimaty = UseSpecified
        None = 3
        Same_Cost_Center_As_Transaction = UseCharge
        UseSingleCostCenter = UseSpecified
        ' Names the 005 (Caliber) files use.
        UseCostCenter = UseCharge
    End Enum

    Public Enum DelinquencyListSortTypes
        ''' <summary>
        ''' ToString returns these names in lower case exactly as written, and Enum.Parse matches
        ''' case-sensitively unless ignoreCase is set.
        ''' </summary>
        lastname
        [address]
        lotnumber
        unitnumber
        accountnumber
        totalbalance
        delinquentbalance
        ' Names the delinquency list (002) sorts by.
        UnitAccountNumber = accountnumber
        UnitName = lastname
        NextDateToBill = 7
        Status = 8
        ' Names the 005 (Caliber) files use.
        AcctNum = accountnumber
    End Enum

    Public Enum DelinquencyMailingTypes
        Standard = 0
        Certified = 1
        Both = 2
        ' Names the Common_Objects files use that no member above stands for.
        LetterFromCorpToOwner = 3
        NA = 4
        ' Names the delinquency stage forms (002) give the two mailing boxes (Standard, Certified).
        Letter = Standard
        MailMerge = Standard
        Renter = Standard
        Rentee = Standard
        Postcard = Certified
        ExternalMailingProvider = Certified
        Owner = Certified
        Unit = Certified
        Unknown = -1 ' a batch item whose mailing type is not yet known
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        ArmIntroductoryLetter = 5
        NonArmIntroductoryLetter = 6
    End Enum

    Public Enum DelinquencyStatuses
        Open = 0
        Closed = 1
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        Inactive = Closed
    End Enum

    Public Enum DeliveryMethods
        None = 0
        Mail = 1
        Email = 2
        ''' <summary>
        ''' Both is 3, the sum of Mail (1) and Email (2).
        ''' </summary>
        Both = 3
        ' Names the printing files (074) use.
        US_MAIL = Mail
        PDFtoEmail = Email
        EmailAndMail = Both
        Brisk = 4
        ' Names the 005 (Caliber) files use.
        EmailNotificationOnly = 5
        [Print] = Mail
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        Printer = [Print]
        Coding = 7
        Fax = 8
        ISPMB = 9
        ' Names the 005 (Caliber) files use.
        Postal = Mail
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        EmailAndPrint = Both
        ' No delivery chosen yet (005 forms).
        NotSet = None
    End Enum

    ''' <summary>
    ''' This enumeration identifies the two types of deposits.
    ''' </summary>
    ''' <remarks>Deposits can occur in either AR or in the GL.</remarks>
    Public Enum DepositTypes
        AR = 0
        GL = 1
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        Adjustment = GL
        DepositTypeAR = AR
        DepositTypeGL = GL
        Deposit_t = AR
        Receipt = AR
        GeneralLedger_t = GL
    End Enum

    ''' <summary>
    ''' The system allows for several different document approaches.
    ''' </summary>
    ''' <remarks>Defines the different options for storing documents.</remarks>
    Public Enum DocumentManagementOptions
        CaliberDB
        OtherDB
        FileSystem
        Docuware
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        Caliber = CaliberDB
        Folders = FileSystem
        LocalFolder = FileSystem
        Other = OtherDB
    End Enum


    ''' <summary>
    ''' This enumerations controls the various merge types.
    ''' </summary>
    Public Enum DocumentMergeTypes
        RTF
        Word
        PDF
        ' Names the printing files (074) use.
        doc = Word
        DocMergeWord = Word
        DocMergePDF = PDF
        DocMergeAttachWord = PDF + 1
        ' Names the 005 (Caliber) files use.
        ExcelVersion2007 = 3
        ' Names the 005 (Caliber) files use.
        HTML = 4
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        EMAIL = PDF
    End Enum


    ''' <summary>
    ''' Flags for the different types of documents that can be attached to records inside of Caliber
    ''' </summary>
    Public Enum DocumentTypes
        Word
        Excel
        [PDF]
        Picture
        Email
        Text
        Other
        Key 'key tracking is a model that tracks transfer of keys of various operation
    End Enum


    Public Enum EmailRecipientTypes
        Contacts
        ClientContacts
        Vendors
        Mixed
    End Enum


    Public Enum EmailReportTypes
        EmailAlert = 0
        StatementEmails = 1
        ' The email alert report's (089) value before a type is given.
        NA = -1
        ' The names the report lists (EmailFormsLibrary frmEmailReports) are opened with:
        ' statement emails from the AR menu, earlier alert emails from the hierarchy.
        ar_Statement = 1
        PreviousEmailReports = 0
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        Statements = StatementEmails
    End Enum

    ''' <summary>
    ''' This enumerated type defines the types of email addresses recognized by the system.
    ''' </summary>
    ''' <remarks>This enumeration is used by the WebContact class to identify
    ''' the type of email address that relates to a contact.</remarks>
    Public Enum EmailTypes
        Personal
        Work
        ' The plain address kind (005 forms).
    End Enum

    ''' <summary>
    ''' This enumerated type classifies entry persons into categories.
    ''' </summary>
    ''' <remarks>This enumeration is used by the WebEntryPerson class to identify
    ''' the entry person in relation to the client.</remarks>
    Public Enum EntryPersonTypes
        Spouse
        Parent
        Child
        Other
    End Enum

    ''' <summary>
    ''' Different types of errors that can be logged to the error log
    ''' </summary>
    Public Enum ErrorLogTypes
        ''' <summary>
        ''' The only member is 1, so an uninitialised value (0) has no name.
        ''' </summary>
        AlertOffCount = 1
    End Enum

    Public Enum ErrorMessageTypes
        Database
        Exception
        ' Names the 005 (Caliber) files use.
        NOTREPORTSPECIFIC = 2
    End Enum

    ''' <summary>
    ''' Makes modifications to all process faster with exceptions to match other process names
    ''' </summary>
    Public Enum ExceptionTypes
        [Delinquency]
        [Billing]
        ' Names the Common_Objects files use.
        Suspend = [Billing]
        [nothing] = [Delinquency]
        ' Names the report files (089) use.
        DelinquencyException = [Delinquency]
        BillingException = [Billing]
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        AccountException = [Delinquency]
        LateFee = [Delinquency]
    End Enum

    Public Enum FTPEncryptionTypes
        None = 0
        Implicit = 1
        Explicit = 2
        ' Names the scheduler settings forms (084) use.
        ExplicitTLS = Explicit
        ImplicitTLS = Implicit
    End Enum

    ''' <summary>
    ''' Field codes exist for merging data into documents.  Certain fields require special formatting of data.  
    ''' For example, dates or dollar amount.  This class specifies a list of identifiers for which there is special formatting.
    ''' </summary>
    Public Enum FieldCodeFormatTypes
        NONE = 0
        Currency
        DateFormat
    End Enum

    ''' <summary>
    ''' Flag indicating the current state for all types of forms.
    ''' </summary>
    Public Enum FormStates
        NoChange = 0
        [New] = 1
        Modified = 2
        Deleted = 3
        ' Names the vendor control's pieces (076) use for the same states.
        None = NoChange : Idle = NoChange : VIEW_STATE = NoChange : fsBrowse = NoChange : NotInEditMode = NoChange : Loaded = NoChange
        Edit = Modified : Editing = Modified : Edited = Modified : InEditMode = Modified : Dirty = Modified : Updating = Modified
        Creating = [New] : InAddMode = [New] : Delete = Deleted
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        NoState = NoChange
        States_Browse = NoChange
        Unchanged = NoChange
        States_Edit = Modified
        Update = Modified
        States_NewRecord = [New]
        ' frmUsers saves a record that tsbNew set to States_NewRecord as a new one.
        Save = [New]
        ' Names the 005 (Caliber) files use.
        addState = Creating
        editState = Edit
        nulState = None
    End Enum

    Public Enum Frequencies
        Monthly = 0
        Quarterly = 1
        SemiAnnually = 2
        Annually = 3
        Daily = 4
        ' Names the Common_Objects files use that no member above stands for.
        Triannualy = 5
        ' Names the report files (089) use.
    End Enum

    Public Enum GLHistoryOptions
        AllHistory = 0
        CurrentYear = 1
        PastXMonths = 2
        XMonths = PastXMonths
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        All = AllHistory
        Months = PastXMonths
        NumberOfMonth = PastXMonths
        YTD = CurrentYear
    End Enum

    ''' <summary>
    ''' This enumeration identifies the types of sources that can act as an ID for the owner.
    ''' </summary>
    Public Enum IDSources
        State = 0
        Federal = 1
        School = 2
        Other = 3
    End Enum

    Public Enum InsuranceTypes
        Liability = 0
        WorkersCompensation = 1
        OfficersAndDirectors = 2
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        WorkersComp = WorkersCompensation
    End Enum

    ''' <summary>
    '''  Related to the process of auto-calculating interest throughout Caliber
    ''' </summary>
    Public Enum InterestIntervals
        Month
        Day
        Year
        Annual = Year ' the name the interest process (002) uses
        ' Names the 005 (Caliber) files use.
        Annually = Year
        Daily = Day
        Monthly = Month
    End Enum

    Public Enum InterestProcessErrorTypes
        <Description("Applications")> Application
        <Description("AR Transactions")> ARTransaction
        <Description("Posting Codes")> PostingCode
        <Description("Processing")> Processing
        <Description("General SQL")> SQLError
        <Description("Other")> Other
        ' Stages of the interest process the main window (005 frmMain) reports.
        <Description("Run Interest Process")> RunInterestProcess
        <Description("Auto Application")> AutoApplication
        ' Names the 005 (Caliber) files use.
        ARPostingError = 8
        ARTransactionInterestError = 9
        DataError = 10
        SystemException = 11
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        AutoAppError = 12
        InterestCalc = 13
    End Enum

    Public Enum InvoiceActionTypes
        Posted
        Reversed
        ' Names the AP classes (035, 073) use that no member above stands for.
        Add = Posted
    End Enum

    ''' <summary>
    ''' Tracks possible payment statuses and also possible invoice status on the invoice
    ''' module.
    ''' </summary>
    Public Enum InvoicePaymentStatuses
        None = 0
        Partial_Payment
        Fully_Paid
        Overpaid
        Voided
    End Enum

    ''' <summary>
    ''' These flags are used to describe the status of the invoice while it is passing through
    ''' different stages of the workflow process.
    ''' </summary>
    Public Enum InvoiceStatuses
        ''' <summary>
        ''' Created through Rejected are one higher here than the matching WorkFlowActionTypes
        ''' members. ReadyToPay is 9 here but 8 there, and 9 there is InvoicePaid, so converting
        ''' between the two enums needs a name-by-name mapping, not a cast. ShowAllUnpaid (0) and
        ''' ShowAll (18) are filter choices that sit outside the workflow states.
        ''' </summary>
        ShowAllUnpaid = 0
        Created = 1
        Received = 2
        Validated = 3
        OnHold = 4
        PostedToGL = 5
        APApproved = 6
        MgrApproved = 7
        BoardApproved = 8
        ReadyToPay = 9
        Rejected = 10
        Voided = 11
        PartiallyPaid = 12
        FullyPaid = 13
        Overpaid = 14
        AwaitingAPApproval = 15
        AwaitingMgrApproval = 16
        AwaitingBoardApproval = 17
        ShowAll = 18
        ' Names the 005 (Caliber) files use.
        PostedToAP = 23
        Unknown = 24
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        Approved = 25
        ChargeBack = 26
        PrelimInvoice = 27
        PromisedToPay = 28
        Scheduled = 29
        ' Names the 005 (Caliber) files use.
        CONFIRM = 30
        CONTACT = 31
        INVOICE = 32
        NEW_ = 33
        NO_CONTACT = 34
        POTENTIAL = 35
        PRINT = 36
        PRINTED = 37
        PROOFING = 38
        PROOFING2 = 39
        RECAP = 40
        REQUEST = 41
        SEND = 42
        TODO = 43
        TO_PAGES = 44
        UNPROCESSED = 45
        VERIFY = 46
    End Enum


    ''' <summary>
    ''' This enumeration identifies the document types for the lockbox system.
    ''' </summary>
    Public Enum LockboxDocumentTypes
        Check = 0
        ePayment
        Coupon
        ' Names the 005 (Caliber) files use.
        CheckImageFrontPayment = Check
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        ARCheck = Check
        CheckImage = CheckImageFrontPayment
        Remittance = Coupon
        ' Names the 005 (Caliber) files use.
        Item = Check
        ' The check front the lockbox process keeps (005 forms).
        CheckFrontLockboxProcessDocument = Check
    End Enum


    ''' <summary>
    ''' This enumeration identifies the file formats for the lockbox system.
    ''' </summary>
    Public Enum LockboxOutputTypes
        ''' <summary>
        ''' Value 1 has no member, and NONE is 11, in the middle of the range. An uninitialised
        ''' value reads as CABBank.
        ''' </summary>
        CABBank = 0
        FirstAssociationBank = 2
        USBankCA = 3
        USBankRevised2 = 4
        FloridaSHoresBank = 5
        Paylease = 6
        ColoradoBusinessBank = 7
        AllianceBank = 8
        AssociationCapitalBank = 9
        UnionBank = 10
        NONE = 11
        PacificPremierBank = 12
        SilverGateBank = 13
        CaliberDefault = 14
        FISERV = 15
        PacWesternBank = 16
        SmartStreet = 17
        StateBankAndTrust = 18
        USBankOH = 19
        PacificPremierKLIK = 20
        AllianceBankXML = 21
        PacificPremierAutomated = 22
        CustomOutput = 23
        RevoPay = 24
        ' Outputs the validation jobs of the main window (005 frmMain) choose from.
        STANDARD = CaliberDefault
        CUSTOMFILE = CustomOutput
        PrintDesk = 25
        CaliberXMLBeta = 26
        TrackITFlexForm = 27
        BANK = 28
        ' Names the 005 (Caliber) files use.
        Custom_File = CustomOutput
        ' Names the 005 (Caliber) files use.
        RealPageF1 = 29
    End Enum

    ''' <summary>
    ''' Enumeration of source types that lockbox data can be processed from
    ''' </summary>
    Public Enum LockboxSources
        DataVault
        BankFile
        ELMENIAConnectLive
        ' Names the BelteLin (070) files use.
        Bankmobile = 3
        Board = 4
        ' The case that writes the ConnectLive documents (the only LockboxDocumentTransaction lists).
        CaliberServiceAPI = ELMENIAConnectLive
        ConnectLive = ELMENIAConnectLive
        EFDirect = 7
        ELMENIA = ELMENIAConnectLive
        JHA = 9
        ManualEntry = 10
        MiscEDI = 11
        RealPage = 12
        UnionBank = 13
        credjoy = 14
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        Banking = BankFile
        Jenark = 15
        None = 16
        ' Names the 005 (Caliber) files use.
        Alliance = ELMENIAConnectLive
    End Enum

    ''' <summary>
    ''' This enumeration identifies two different forms of logging entries.
    ''' </summary>
    ''' <remarks>Two different types of entries to the log are recognized:
    ''' an Action, in which a specific action was taken against a record,
    ''' or an ErrorItem, in which an error was encountered during the processing
    ''' of a record.</remarks>
    Public Enum LogEntryTypes
        Action = 0
        ErrorItem = 1
        ' The name the main window's log (005 frmMain) gives an error entry.
        ERR = ErrorItem
    End Enum

    ''' <summary>
    ''' This enumeration is designed to contain the possible reference tables for which
    ''' the transaction log might capture data.
    ''' </summary>
    Public Enum LogRefTypes
        Invoice = 0
        Payment = 1
        ' Names the AP classes (035, 073) use that no member above stands for.
        apPayment = Payment
    End Enum

    Public Enum MCBBillingCalcType
        Fixed
        AmountPer
        Time
        ' Names the billing files (029) use.
        FixedAmount = Fixed
        TimeCharge = Time
    End Enum


    Public Enum MCBBillingTypesTypes
        Management_Fees = 0
        Pass_Through_Fees = 1
        Addl_Services = 2
        Time = 3
    End Enum


    Public Enum MCBChargeStatus
        ''' <summary>
        ''' Posted and Cancelled carry no Description attribute.
        ''' </summary>
        <Description("Pending Review")> PendingReview
        <Description("Ready to Post")> ReadyToPost
        Posted
        Cancelled
    End Enum


    Public Enum MCBTransactionType
        Invoice
        Payment
        <Description("Non-Billable")> NonBillable
    End Enum

    Public Enum MMContactDefaultTypes
        ''' <summary>
        ''' Values start at 1, so 0 has no name.
        ''' </summary>
        PrimaryOwner = 1
        Owner = 2
        NonOwner = 3
        ' Contact types the data import (019) reads mail matrix defaults for.
        Engineer
        Everyone
        Occupant = NonOwner
    End Enum

    Public Enum MVCMappingTypes
        GoogleMaps = 0
        OriginalMaps = 1
        NoMap = 2
        ' The names the mapping settings (005 frmMappingTypes) use.
        CaliberMaps = OriginalMaps
        FTP = 3
    End Enum

    ''' <summary>
    ''' These are the values that can be stored in the ACTIONS field of the MAINTENANCE_STATUS_LISTING.
    ''' </summary>
    Public Enum MaintenanceActions
        ''' <summary>
        ''' Per the summary, these values are stored in the ACTIONS field, so only append new
        ''' actions. ChangedDeadline is 4 here but 5 in ViolationActions and DelinquencyActions, so
        ''' actions from one enum cannot be read as the other.
        ''' </summary>
        Created = 0
        ChangedStatus
        ReadyToSendWorkOrder
        PrintedWorkOrder
        ChangedDeadline
        ReprintedWorkOrder
        Deleted
        ' Names the Common_Objects files use that no member above stands for.
        Letter
        Permit
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        Reprint = ReprintedWorkOrder
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        Letter_Sent = Letter
        ' The names the maintenance problem form (005 frmProblem) logs actions under.
        Added = Created
        StatusChanged = ChangedStatus
        NextDeadline_Set = ChangedDeadline
        LetterSent = Letter
        Sent_Letter = Letter
        SendingForPrinting = ReadyToSendWorkOrder
        ' Names the 005 (Caliber) files use.
        Closed = ChangedStatus
    End Enum

    ''' <summary>
    ''' Each member is a distinct power of two, so several statuses fit in one number; for example,
    ''' Open Or PastDue = 3. The enum has no Flags attribute, so ToString on a combined value
    ''' returns the digits, not member names. MaintenanceStatuses numbers the same names 0 to 3, so
    ''' a cast between the two changes the meaning: status Closed (1) becomes bitmask Open.
    ''' </summary>
    Public Enum MaintenanceBitmasks
        Open = 1
        PastDue = 2
        Closed = 4
        Monitored = 8
        ServiceRequest = 16
    End Enum

    Public Enum MaintenanceStatuses
        Open = 0
        Closed = 1
        Monitored = 2
        ServiceRequest = 3
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        Ahead = 4
        Completed = Closed
        Manual = 6
        ' Names the 005 (Caliber) files use.
        Cancelled = 7
    End Enum

    Public Enum MappingTypes
        Unit = 0
        CommonArea
        Asset
        SubGroup
        ' Names the Common_Objects files use.
        Building = CommonArea
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        Assets = Asset
        CommonAreas = CommonArea
        MtSubGroup = SubGroup
        SubGroup_MappingType = SubGroup
        SubGroups = SubGroup
        Unit_MappingType = Unit
        Units = Unit
        cAsset = Asset
        cCommonArea = CommonArea
        cSubGroup = SubGroup
        cUnit = Unit
        mtAsset = Asset
        mtCommonArea = CommonArea
        mtUnit = Unit
    End Enum

    Public Enum MaritalStatuses
        [Single] = 0
        Married = 1
        Divorced = 2
        Widowed = 3
        Separated = 4
    End Enum
    ''' <summary>
    ''' options for reversing applications on AR transactions
    ''' </summary>
    ''' <remarks>OriginalDateIgnoreClosedPeriods - posts the reversal on the original date even if prior period is closed
    ''' OriginalDateRespectClosedPeriods - posts the reversal on the original date unless prior period is closed. If the prior period is closed, post reversal on next open period
    ''' SpecifiedDate - posts the reversal on an entered posting date</remarks>
    Public Enum MassApplicationReversalOptions
        OriginalDateIgnoreClosedPeriods = 0
        OriginalDateRespectClosedPeriods = 1
        SpecifiedDate = 2
        ' Names the 005 (Caliber) files use.
        ChooseDate = SpecifiedDate
        ClosingDate = OriginalDateRespectClosedPeriods
        PostedDate = OriginalDateIgnoreClosedPeriods
        ' The names the mass reversal options (005 forms) use.
        OriginalPostingDates = OriginalDateIgnoreClosedPeriods
        SpecificPostingDate = SpecifiedDate
        LastClosingDate = OriginalDateRespectClosedPeriods
    End Enum

    ''' <summary>
    ''' This enumeration is utilized on the Files on Account page.
    ''' </summary>
    Public Enum NameOptions
        FirstOwner
        SecondOwner
        Entity
        Both
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        Name1 = FirstOwner
        Name2 = SecondOwner
        EntityName = Entity
        Name1Only = FirstOwner
        Name2Only = SecondOwner
        Joint = Both
        NotSet = 7
        Both_First_Last = Both
        First_First_Last = FirstOwner
        Second_First_Last = SecondOwner
        DefinedName = Both
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        Company = EntityName
        DisplayName = DefinedName
        None = NotSet
        OneName = Name1Only
        SecondName = Name2Only
        ' The names the 005 forms give the owners' first names.
        FirstName1 = FirstOwner
        FirstName2 = SecondOwner
    End Enum

    ''' <summary>
    ''' This enumeration contains the different types of notes.
    ''' </summary>
    ''' <remarks>This enumeration is required by the WebNote class object to identify
    ''' the type of note.  The note type specifies the table with which
    ''' this note resides.</remarks>
    Public Enum NoteTypes
        'These are all types of objects that can have a note attached
        Violation
        ''' <summary>
        ''' Violation is declared first and is therefore 0, and Undefined is 12. An uninitialised
        ''' NoteTypes value reads as Violation, not Undefined. Values follow declaration order, so
        ''' new members belong at the end.
        ''' </summary>
        CommonArea
        Client
        Group
        Unit
        Vendor
        Maintenance
        UnitAccount
        Invoice
        Delinquency
        ClientContact
        Architectural
        Undefined
        TenantDueDiligence
        Loan
        ' Note types the note form (043) names that no member above stands for.
        ClientDialer
        Dialer
        PublicHomeowner
        ' Note types the invoice entry part (024) names that no member above stands for.
        GeneralNote
        Miscellaneous = GeneralNote
        ' Other names the document control (037) gives these types (new members go above these).
        None = Undefined
        RFUnit = Unit
        ClientContacts = ClientContact
        APVendor = Vendor
        APInvoice = Invoice
        DelinquencyNote = Delinquency ' the name the delinquency part (002) uses
        ' Names the 005 (Caliber) files use.
        AccountNote = 20
        ArcAction = 21
        ArchitecturalArbitration = 22
        ArchitecturalRequest = Architectural
        MaintenanceProblem = Maintenance
        UnitAccountRental = UnitAccount
        UnitGeneral = Unit
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        Note = GeneralNote
        ART = UnitAccount
        ParkingPermit = 28
        Transfer = 29
        UnitPermit = 30
        ' Names the 005 (Caliber) files use.
        AP = GeneralNote
        Accounting = UnitAccount
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        Account = UnitAccount
        PrimaryContact = 33
        VendorPrimary = 34
        ' The names the maintenance problem and notes forms (005) use.
        Problem = Maintenance
        txtNote = GeneralNote
        Toolbox = Client
    End Enum

    ''' <summary>
    ''' These are the different states an object can be in.
    ''' </summary>
    Public Enum ObjectStates
        ''' <summary>
        ''' These values match FormStates name for name, NoChange 0 through Deleted 3.
        ''' </summary>
        NoChange = 0
        [New]
        Modified
        Deleted
        Unknown ' a state none of the others tells
        ' Names the AP classes (035, 073) use that no member above stands for.
        Unchanged = NoChange
        osStateNone = NoChange
        Added = [New]
        AddedNew = [New]
        New_ = [New]
        osStateNew = [New]
        Edited = Modified
        osStateDirty = Modified
        ' Other names the document, note and architectural parts (037, 043, 062) give these states.
        Add = [New]
        Changed = Modified
        Modify = Modified
        Delete = Deleted
        Exist = NoChange
        Unmodified = NoChange
        None = NoChange
        eNone = NoChange
        Loaded = NoChange
        Standard = NoChange
        Created = [New]
        Pending = [New]
        StateNew = [New]
        NewState = [New]
        Clean = NoChange ' the name the desktop Notes control (054) gives it
        NewObject = [New]
        csAdd = [New]
        StateDirty = Modified
        Editing = Modified
        UpdatedObject = Modified
        csEdit = Modified
        StateDeleted = Deleted
        DeleteMe = Deleted
        Removed = Deleted
        MarkForDeletion = Deleted
        ' Names the report generator (061) gives a current (not deleted) document.
        OS_Current = NoChange
        Active = NoChange
        ' Names the invoice entry part (024) uses: those that name a member above are joined to it.
        Insert = [New]
        NewRecord = [New]
        SavedUnchanged = NoChange
        Updated = Modified
        Dirty = Modified
        ' Names the 005 (Caliber) files use.
        AlteredObject = Modified
        BeingEdited = Modified
        Current = NoChange
        Existing = NoChange
        IsNew = [New]
        NoState = NoChange
        Normal = NoChange
        Original = NoChange
        Retrieved = NoChange
        Undefined = Unknown
        Update = Modified
        eEditMode = Modified
        eNewMode = [New]
        eViewMode = NoChange
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        ModeEdit = Modified
        ModeEditwithchanges = Modified
        oChanged = Modified
        oLoaded = NoChange
        ' Names the 005 (Caliber) files use.
        AddingNew = [New]
        AlreadyExists = NoChange
        NA = 7
        Saved = 8
        UnInitialized = 9
        Unstable_Unchanged = NoChange
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        New_Object = [New]
        Untouched = NoChange
        csDeletePendingSave = Deleted
        csDirty = Modified
        csNew = [New]
        csUnchanged = NoChange
        isDirty = Modified
        osDeleted = Deleted
        osNone = NoChange
        osUnknown = Unknown
        osUpdated = Modified
        ' The name the main window (005 frmMain) gives an unchanged object.
        Unchanged_Object = NoChange
        ' More names the 005 forms (g4's) give these states.
        Create = [New]
        EditState = Modified
        InsertState = [New]
        SelectState = NoChange
        Unloaded = Unknown
        cDirty = Modified
        cNew = [New]
        fos_Uninitialized = Unknown
        oNew = [New]
        stClean = NoChange
        stEdited = Modified
        stNew = [New]
        ' Names the 005 (Caliber) files use.
        Detail = [New]
    End Enum

    ''' <summary>
    ''' This enumeration stores the types of objects available who can host logs, notes, and other objects.
    ''' </summary>
    ''' <remarks>Not all objects are listed here.</remarks>
    Public Enum ObjectTypes
        ''' <summary>
        ''' Every value before Statement comes from its position in the list. None is 12, not 0, so
        ''' an uninitialised ObjectTypes value holds Division.
        ''' </summary>
        Division 'DO NOT CHANGE ORDER
        Client
        Group
        Unit
        CommonArea
        Violation
        Maintenance
        DivisionType
        ClientType
        GroupType
        User
        Role
        None
        UnitAccount
        Vendor
        VendorContact
        VendorNote
        VendorActivityType
        Invoice
        InvoiceLineItem
        CheckSetting
        Payment
        Note
        NoteCategory
        Contact
        ClientContact
        FamilyMember
        PicRec
        Employee
        BillingRecord
        StatementLayout
        Template
        KBCategory
        KBItem
        NotificationProcess
        NotificationStage
        KBItemOverride
        KBItemProcessOverride
        CCR
        ViolationAction
        Hearing
        Fine
        PrintedDocument
        ProblemAction
        AdHocProblem
        WebDocContact
        WebCommContact
        Delinquency
        WebDocVendor
        WebDocBoard
        WebCommVendor
        WebCommBoard
        VendorInsurance
        Architectural
        PassBadgeKey
        Vehicle
        Pet
        ContactAlternateAddress
        Material
        TimeMaterialEntry
        EmergencyContact
        Inspection
        MaintenanceCategory
        MaintenanceLocation
        MaintenanceCompanyInvoice
        MaintenanceCompanyInvoiceLineItem
        VendorCreditMemo
        Version
        VersionChange
        DelinquencyStage
        Deposit
        DepositItem
        Insurance
        WebDocument
        DepositSlipSetting
        MultiUnitOwner
        CustomFieldCode
        EscrowDocument
        UnitArchitectural
        Phone
        Email
        ThirdParty
        ReportCoverSheet
        GLDeposit
        AutomatedScheduledItem
        MiscellaneousLetters
        ArchitecturalStage
        Architectural_Stage = ArchitecturalStage ' the name the stage class (062) uses
        ''' <summary>
        ''' Division through ArchitecturalStage count up from 0, so ArchitecturalStage is 86 and no
        ''' member has 87 or 88. Statement restarts the count at 89, and Applicant (90) through
        ''' Document (97) follow it, which leaves only 98 free below Other at 99. Three more members
        ''' before Statement would give one of them 89, the same as Statement. Two more after
        ''' Document would give the second one 99, the same as Other. VB accepts duplicate enum
        ''' values without any error.
        ''' </summary>
        Statement = 89
        Applicant
        ActionLetter
        ClientContactGroup
        BankReconciliation
        EmployeeEmailSignature
        EmailSetting
        ChargebackNotice
        Document
        Other = 99
        System ' made by the program itself (alerts), not by a user
        Site ' the installation as a whole, for records that belong to no one object
        Tenant
        Loan
        ContactList
        Owner ' a rental owner paid through AP
        ' Names the Common_Objects files use that no member above stands for.
        MgmtCoContactDirListing
        MgmtCoContactOffListing
        ' Types the document control (037) names that no member above stands for.
        AcctNote
        UnitNote
        Repairs
        HUD5Claim
        ' The names the alert files (004_Alerts) use: those that name a member above are joined to it.
        cClient = Client
        cClientContact = ClientContact
        cInvoice = Invoice
        cUnit = Unit
        cVendor = Vendor
        cViolation = Violation
        cArchitectural = Architectural
        cMasterUnitAccount = UnitAccount
        cProblem = AdHocProblem
        Alert = 300
        AlertUser = 301
        Payee = 302
        WorkOrder = 303
        cUnitCharges = 304
        ' Names the AP classes (035, 073) use that no member above stands for.
        Notes = Note
        Vendors = Vendor
        otVendorInvoiceLineItemID = InvoiceLineItem
        PropertyCompany = 305
        PayeeRemit = PropertyCompany
        AppliedPayment = 306
        ' Names the printing files (074) use: those that name a member above are joined to it.
        Unknown = None
        Unit_Account = UnitAccount
        Print_Template = Template
        PrintTemplates = Template
        Arc = Architectural
        ArcStep = ArchitecturalStage
        Arcitem = Architectural
        CoverSheet = ReportCoverSheet
        Escrow_Document_Template = EscrowDocument
        Homeowner = Contact
        Manager = Employee
        Maintenance_Problem = Maintenance
        Misc = MiscellaneousLetters
        Photos = PicRec
        Print = AppliedPayment + 1
        PrintJob
        Job
        JobResults
        POSTCARD
        Newsletter
        MaintenanceCompanyInvoicePrintLetter
        Jgu
        Mail_Matrix
        NotClassified
        OCCUPANCY
        PROJECT
        Plat
        UnitContactJunction
        ' Payee types the AP check-printing part (053) names that no member above stands for.
        Clients = Client
        Insurer = 400
        Pharmacy = 401
        ' Names the report generator (061) uses.
        OT_Client = Client
        OT_Report_Cover_Sheet = ReportCoverSheet
        ' Names the invoice entry part (024) uses: those that name a member above are joined to it.
        APInvoice = Invoice
        Employees = Employee
        OtherPayee = 402
        OtherPayees = OtherPayee
        otOtherPayee = OtherPayee
        CorpDocuments = 403
        Investor = 404
        ' Names the BelteLin (070) files use.
        Chargeback = 405
        ' Names the 005 (Caliber) files use.
        ACCT = 406
        AccountContact = Contact
        ArcAction = 408
        ArcPrintedDocument = 409
        ArcRequest = Architectural
        ArchArb = 411
        Architectural_DOCUMENT = Architectural
        CRMNote = 413
        CaseInfo = 414
        DelinquencyAction = 415
        DelqInfo = 416
        NOTE_ARCHITECTURAL = Architectural
        PDOC_ACTN_LINK = 418
        PrintLetterJobItem = 419
        tblArchitectural = Architectural
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        Account = UnitAccount
        Accounts = UnitAccount
        MaintenanceProblem = Maintenance
        Phones = Phone
        eArchApp = Architectural
        eDelinquency = Delinquency
        eMainOrder = Maintenance
        eViolation = Violation
        BillingHistory = 421
        DocManager = 422
        Location = 423
        [Property] = 424
        Title = 425
        tACCT = 426
        ' Names the 005 (Caliber) files use.
        ARType_Unit_Hidden = 427
        CalBill = 428
        ClientCoreClientContact = ClientContact
        ClientCoreContact = Contact
        ClientGL = 431
        EscrowDoc = 432
        EscrowDocTemplate = 433
        LetterHeadDocument = 434
        ObjOwner = Owner
        RootItem = 436
        UnitCouponBookAccount = 437
        ' The AP check printing wrapper (041 OldWrapper) logs its errors under this.
        APCheckPrinting
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        ArchitecturalTemplateStage = 439
        Company = 440
        DelinquencyNote = 441
        DelinquncyPdf = 442
        FCTacctID = 443
        Obligation = 444
        PayableInvoice = Invoice
        SalesClientContact = 445
        iDivision = Division
        otDelinquency = Delinquency
        vClient = Client
        vGroup = Group
        ' More names the 005 forms (g4's) give these objects.
        CaliberClient = Client
        CaliberUser = User
        MaintProblem = Maintenance
        MaintenanceProblems = Maintenance
        MtcProblem = Maintenance
        Problem = Maintenance
        MiscLetter = MiscellaneousLetters
        UnitAccounts = UnitAccount
        Units = Unit
        Violations = Violation
        ARReturns = 446
        AccountDocuments = 447
        AccountLetters = 448
        InvoiceRead = 449
        MANAGEMENTCO = 450
        Primary = 451
        Secondary = 452
        VoiceRecords = 453
        ' Names the 005 (Caliber) files use.
        ACHPaymentPlan = 454
        CaliberWebClientDocuments = 455
        ClientAccount = 456
        ClientHeader = 457
        Client_Contact = ClientContact
        Contacts = Contact
        Coupon = 458
        DirectoryClientContactSetting = 459
        DirectoryContactSetting = 460
        DirectoryListingClientContactOptions = 461
        DirectoryListingContactOptions = 462
        File = 463
        GroupTypes = GroupType
        Groups = Group
        Loans = Loan
        WebDoc = WebDocument
        WebDocs = WebDocument
        WebDocument_Generated_Bundle = 464
        Web_Document = WebDocument
        ctReportGen = 465
        ' Names the AP invoice entry form and its line items control (077) use.
        APInvoiceEntry = APInvoice
        UserControl = 466
    End Enum


    ''' <summary>
    ''' Enumeration list of available office version formats (and associated version format numbers)
    ''' </summary>
    Public Enum OfficeVersions
        None = 0
        ''' <summary>
        ''' The values are not consecutive: Office2007 is 12 and Office2010 is 14, with no 13.
        ''' </summary>
        Office95 = 7
        Office97 = 8
        Office2000 = 9
        Office2002XP = 10
        Office2003 = 11
        Office2007 = 12
        Office2010 = 14
        Office2013 = 15
    End Enum


    ''' <summary>
    ''' This enumeration defines the different flags that can be represented in the OPT_OUT field for a
    ''' contact within the OWNERS table.
    ''' </summary>
    ''' <remarks>Note that the ALL setting is designed to promote easier coding for those who need to
    ''' set/get the values for this field.</remarks>
    Public Enum OptOutTypes
        '-- STATIC OPT OUT VALUES ----
        '-- CAN RELY ON THESE VALUES, EVEN
        '-- IF THE OTHER VALUES CHANGE  ----
        [Name] = 0 ' Do not release on letter
        ''' <summary>
        ''' These values are consecutive, not powers of two. UnitAddress Or MailingAddress gives 3,
        ''' which is Phone, so combining options bitwise cannot tell them apart.
        ''' </summary>
        UnitAddress = 1 ' Do not release on letter
        MailingAddress = 2 ' Do not release on letter
        Phone = 3 ' Do not show phone, cell, fax
        Email = 4 ' Do not show email
        FamilyMembers = 5 ' Do not show family members
        ''' <summary>
        ''' ALL takes its value from the line above, so it is 6, while Photo is set to 7 explicitly.
        ''' Adding a member between FamilyMembers and ALL would push ALL to 7, the same value as
        ''' Photo.
        ''' </summary>
        ALL ' To allow, but not count on, all options selected.
        Photo = 7
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        Checkboxes = ALL
        ' Names the 005 (Caliber) files use.
        Entirely = ALL
    End Enum

    Public Enum OptionalSettingSecurity
        None = 0
        [Notify]
        [Force]
        ' Names the invoice entry part (024) uses: those that name a member above are joined to it.
        DoNotEnforce = None
        Warning = [Notify]
        Restrict = [Force]
    End Enum

    ''' <summary>
    ''' This enumeration identifies the different types of scan images.
    ''' </summary>
    ''' <remarks>Scan images that are processed by the lockbox system are designed
    ''' to receive payment.  Therefore, it seems unrealistic that a scan image
    ''' would be anything else but check.  This is different from the PaymentImage class,
    ''' which stores image details that can be used as a proof of payment.</remarks>
    Public Enum PaymentImageTypes
        Check = 0
        Stub
    End Enum

    ''' <summary>
    ''' This enumeration identifies the various types of payment that may be entered into the system.
    ''' </summary>
    ''' <remarks>Payment types less than zero can never be applied to a transaction,
    ''' since they are meant to act as a non-payment entry.  The AP payment
    ''' values that are attached to the 2^x enumerated values remain
    ''' constant because they are embedded directly in GPS.</remarks>
    Public Enum PaymentTypes
        ''' <summary>
        ''' Cash through SystemCredit take implicit values 0 to 8 in declaration order. Inserting or
        ''' moving one of them renumbers every member after it. The AP values are a separate series:
        ''' each is a distinct power of two from 1 to 8192, so a sum of them identifies exactly one
        ''' set of payment types. For example, Check plus ACH gives 2 + 128 = 130.
        ''' </summary>
        <Custom(PAYMENT_TYPE_AP_VALUE, "1")> Cash = 0 ' Received = 1, but we do not want to allow this in the future table
        <Custom(PAYMENT_TYPE_AP_VALUE, "2")> Check
        <Description("Money Order")>
        <Custom(PAYMENT_TYPE_AP_VALUE, "4")> MoneyOrder
        <Description("Credit Card")>
        <Custom(PAYMENT_TYPE_AP_VALUE, "8")> CreditCard
        <Description("Cashiers Check")>
        <Custom(PAYMENT_TYPE_AP_VALUE, "16")> CashiersCheck
        <Custom(PAYMENT_TYPE_AP_VALUE, "32")> PayPal
        <Description("Wire Transfer")>
        <Custom(PAYMENT_TYPE_AP_VALUE, "64")> WireTransfer
        <Custom(PAYMENT_TYPE_AP_VALUE, "128")> ACH
        <Description("System Credit")>
        <Custom(PAYMENT_TYPE_AP_VALUE, "256")> SystemCredit
        ''' <summary>
        ''' From here on the values are explicit and negative, -1 down to -10, and per the remarks
        ''' they never apply to a transaction. ManualCheck, Online, CentralDisbursing,
        ''' CreditMemoApplied and TBD carry no AP value.
        ''' </summary>
        <Description("Manual Check")> ManualCheck = -1 ' does not require a bank and will create a check entry in AP
        Online = -2
        <Description("Central Disbursing")> CentralDisbursing = -3
        <Description("Credit Memo Applied")> CreditMemoApplied = -4
        ''' <summary>
        ''' The AP value cannot be worked out from the enum value. API is -5 here but 8192 as an AP
        ''' value, and ThirdPartyVendor is -6 but 4096.
        ''' </summary>
        <Custom(PAYMENT_TYPE_AP_VALUE, "8192")> API = -5
        <Description("Third Party Vendor")>
        <Custom(PAYMENT_TYPE_AP_VALUE, "4096")> ThirdPartyVendor = -6
        <Custom(PAYMENT_TYPE_AP_VALUE, "2048")>
        <Description("Mutual Pay")> MutualPay = -7
        TBD = -8 ' when PaymentType is To be determined ie scheduled payment
        <Description("Veltalix")>
        <Custom(PAYMENT_TYPE_AP_VALUE, "512")> Veltalix = -9
        <Description("Avid")>
        <Custom(PAYMENT_TYPE_AP_VALUE, "1024")> Avid = -10
        FrontEndEDI = 35
        ' Names the AP classes (035, 073) use that no member above stands for.
        ManualExistingSeries = -2
        Undefined = -12
        PostingBatchCheck = -13
        CreditMemoSelection = -14
        FundsTransfer = -15
        ' Names the AP payment forms (015) use that no member above stands for.
        OnlineCheck = -16
        OnlineEFT = -17
        PaperDraft = -18
        PaperSignature = -19
        ICCard = -20
        ProCard = -21
        PayLine = -22
        CaliPay = -23
        CAB_Bill_Pay = -24
        ' Names the AP check-printing part (053) uses.
        Batch = -40
        Blank = -41
        MiscCharge = -42
        VirtualCard = -43
        RecurringCheck = -44
        Other = -45
        ' Names the invoice entry part (024) uses.
        ACH_Rejected = -46
        AdvancedPurchase = -47
        Escrow = -48
        Generic = -49
        ManualWithOnlineInvoice = -50
        ' Names the BelteLin (070) files use.
        AutoCheck = 9
        ElectronicReferenceCheck = 10
        Payment = 11
        RentsOwnerPortion = 12
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        Credit = 13
        CreditPayments = 14
        ' Names the 005 (Caliber) files use.
        ACHIAT = 15
        CreditAdjustment = 17
        NEFTADaily = 18
        NEFTAMonthCheck = 19
        NEFTAWeekCheck = 20
        UnitAccountACH = 22
        ' Names the program's (005) invoice payment forms use.
        None = 23
        ACH_Manual = 24
        ACH_Transfer = 25
        International_Wire = 28
        Letter_Of_Credit = 29
        Wire_Overseas = 30
        APM_Manual = 31
        StopPay = 32
        Crowd_Filed = 33
        VoucherCheck = 34
        ' More payment kinds the 005 forms (g4's) name.
        Checks = -73
        LegacyCheck = -74
        EFT = -75
        ACHPayment_AnylineOLB = -60
        CheckACS = -63
        CheckQUAVENO = -64
        EFTDraft = -65
        ElectronicPayment = -66
        FCC = -67
        ManualCheckQUAVENO = -68
        ManualEFT = -69
        ManualWire = -70
        WireTransferDraft = -72
    End Enum

    Public Enum PaymentValidationCodes
        ''' <summary>
        ''' Each code's value is its number minus 99; for example, PAY100 = 1 and PAY114 = 15. Zero
        ''' has no code.
        ''' </summary>
        PAY100 = 1 '"ID_No_Trans"
        PAY101 = 2 '"ID_No_Bank"
        PAY102 = 3 '"ID_Part_Def_on_Inv"
        PAY103 = 4 '"ID_Part_Undef_on_Inv"
        PAY104 = 5 '"AR_Overpayment"
        PAY105 = 6 '"AR_Bad_Acct_orNegAmount"
        PAY106 = 7 '"ID_Part_Defined_on_ARTrans"
        PAY107 = 8 '"AR_Duplicate_Check_in_List"
        PAY108 = 9 '"AR_Duplicate_Found"
        PAY109 = 10 '"ID_Payment_Matches"
        PAY110 = 11 '"AR_Prior_Account_Number_Added"
        PAY111 = 12 '"AR_Old_Account_Log_Entry_Needed"
        PAY112 = 13 '"AR_Num1_Matches_Num2_On_Record"
        PAY113 = 14  '"AR_Nonspecific_Prior_Account_Number"
        PAY114 = 15 '"AB_ID_Processing_Failure"
    End Enum

    Public Enum PeriodClosingTypes
        Tiered
        SingleStep
        ' Names the 005 (Caliber) files use.
        AnyDateClosing = Tiered
        MonthEndClosing = SingleStep
    End Enum


    Public Enum PlatMapModes
        Compliance
        Maintenance
        Delinquency
        Architectural
        ' Names the 005 (Caliber) files use.
        ArcMap = Architectural
        Commercial = 5
        CriticalPath = 6
        Main = 7
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        ComplianceMode = Compliance
        MaintenanceMode = Maintenance
        Normal = Maintenance
        Obligation = Compliance
        UnitListOnly = 10
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        APTaxAccounts = 11
        Architecture = Architectural
        Arcs = Architectural
        Asset = 12
        Document = 13
        FullPlatMap = 14
        General = 15
        IAQ = 16
        Inspect = Compliance
        Inspector = 18
        Locations = 19
        MaintenanceItems = Maintenance
        MaintenanceMapping = Maintenance
        [Private] = 21
        Process = 22
        Properties = 23
        [Public] = 24
        Thunderbird = 25
        Violation = Compliance
        ViolationMapping = Compliance
        Violations = Compliance
        pmModeArchitectural = Architectural
        pmModeCollections = Delinquency
        pmModeDelinquency = Delinquency
        pmModeJobsmith = 27
    End Enum


    Public Enum PolyTypes
        Unit = 0
        CommonArea = 1
        MultiLevelObject = 2
    End Enum

    Public Enum PositivePayOutputTypes
        NONE = 0
        PacificPremierBank = 1
        CABBank1 = 2
        AssociationCapitalBank = 3
        CaliberDefault = 4
        UnionBank = 5
        CIT = 6
        Servis = 7
        TruistBank = 8
        WebsterBank = 9
        CaliberDefaultExpanded = 10
        BankUnited = 11
        ' Names the Common_Objects files use (its bank list shows CalBELAlt as "Caliber Default", CalBELExtended as "Caliber Default - Expanded").
        CalBELAlt = CaliberDefault
        CalBELExtended = CaliberDefaultExpanded
        Columbia = 14
        CommunityAssociationBank = CABBank1 ' CAB: the lockbox and scan line lists show CABBank as "Community Association Bank"
        FirstCitizens = 16
        SmartStreet = 17
        ' Names the BelteLin (070) files use; ACB and CABFixedLen build the layouts of Association Capital Bank and Community Association Bank (CAB).
        ACB = AssociationCapitalBank
        ACHCommaDelimited = 19
        CABFixedLen = CABBank1
        FAB = 21
        NoSetup = NONE ' "no Positive Pay setup": the banks that make files are those of a type above 0
    End Enum

    Public Enum PostingCodeTypes
        Charge = 0
        Credit = 1
        ' Names the Common_Objects files use: AR for charges, GL for payments (posted to the ledger on either basis).
        AR = Charge
        GL = Credit
        Payments = Credit ' the name the interest process form (002) gives payment codes
        ' Names the 005 (Caliber) files use.
        AccountsReceivable = Credit
        CLC = Credit
        Charges = Charge
        Debit = Credit
        Normal = Credit
        Payable = Credit
        Payment = Credit
        RentCollection = 11
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        AP = 12
        ARepay = 13
        CreditOnly = Credit
        CreditRevenue = 15
        DebitOnly = Charge
        InvoiceReference = 17
        Miscellaneous = 18
        [Return] = 19
        zObjects = 20
        ' Names the 005 (Caliber) files use.
        Receivable = 21
        ' More posting code kinds the 005 forms (g4's) name.
        ValidCredit = Credit
        Refund = 22
        ' Names the 005 (Caliber) files use.
        Expense = 23
        SystemCode = 24
    End Enum

    Public Enum PrePopulateTypes
        Units = 0
        CCRs
        CommonAreas
        ViolationSetup
        MaintenanceSetup
        Vendors
    End Enum

    Public Enum PrimaryArchitecturalStatuses
        ''' <summary>
        ''' (0 - 1), (0 - 2) and (0 - 3) evaluate to -1, -2 and -3, so all three statuses are below
        ''' zero.
        ''' </summary>
        Initiated = (0 - 1)
        Approved = (0 - 2)
        Rejected = (0 - 3)
    End Enum

    ''' <summary>
    ''' This enumeration defines the different entry points into the PrintWizard.aspx page.
    ''' Level of page entry is explicitly defined in order to avoid possible change of enumerated type values.
    ''' </summary>
    Public Enum PrintContextTypes
        None = 0
        Violation = 1
        MaintenanceProblem = 2
        Delinquency = 3
        Architectural = 4
        ' Names the 005 (Caliber) files use.
        PrintFromMiscellaneous = 5
        ' A letter printed for no unit account (005 frmNFSWizard).
        NotUnitAccount = None
    End Enum

    ''' <summary>
    ''' This enumeration is designed to contain the codes for the different types of documents that can print.
    ''' </summary>
    Public Enum PrinterSettingsDocTypes
        Check
        Coupon
        Irs1099Misc
        Irs1096
        DepositSlip
        Irs1099Nec
        ' Names the AP classes (035, 073) use that no member above stands for.
        AP_CHECKS = Check
        ' Names the AP payment forms (015) use that no member above stands for.
        CheckSetting = Check
        ' Names the AP check-printing part (053) uses for the check printer.
        CheckPrinting = Check
        Checks = Check
        Payment = Check
        ' Names the 005 (Caliber) files use.
        Statement = 6
        ' Names the 005 (Caliber) files use.
        Coupons = Coupon
        Form1096 = Irs1096
        Forms1095 = Irs1096
        Misc = Irs1099Misc
        Nec = Irs1099Nec
        form1099Misc = Irs1099Misc
        form1099Nec = Irs1099Nec
    End Enum

    ''' <summary>
    ''' The dir argument of the xNullFunctions readers (0 reads a value into its default) under the
    ''' names the AP check-printing part (053) passes.
    ''' </summary>
    Public Enum DBNullReturnTypes
        Zero = 0
        BlankString = 0
    End Enum

    Public Enum PrintingProviders
        None = 0
        LetterStream
        OptimalOutsourcing
        PagePerPage
        SouthData
        HOAMailers
        BankACount
        ' 072 names these two so.
        OptimalOutsource = OptimalOutsourcing
        PPP = PagePerPage
        ' Names the BelteLin (070) files use.
        AmericanInhouse = OptimalOutsourcing
        VclIntegritySystems = PagePerPage
        VclProthmanFilePrint = HOAMailers
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        ACT2 = BankACount
        Alliance = OptimalOutsourcing
        Direct = LetterStream
        Generic = LetterStream
        MailingDivison = HOAMailers
        MultiService = PagePerPage
        Signature = 16
        ' Names the 005 (Caliber) files use.
        BankACountWorkFiles = BankACount
        PDF = 18
    End Enum


    Public Enum QrCampaigns
        ''' <summary>
        ''' Neither member is 0, so an uninitialised value has no name.
        ''' </summary>
        Statement = 1000
        Coupon = 10000
        ' Names the Common_Objects files use that no member above stands for.
        SDNP = 10001
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        Statements = Statement
        ACHAccountStatements = 10002
        Unknown = 10003
    End Enum

    ''' <summary>
    ''' This enumeration contains the various sources for where an owner may have
    ''' been referred.
    ''' </summary>
    ''' <remarks>This enumeration is required by the WebOwner class object to contain
    ''' a listing of those constants that can be used for the REFERRED_BY field.</remarks>
    Public Enum ReferralSources
        Internet = 0
        Magazine
        Newspaper
        StoppedBy
        Other
        ' Names the 005 (Caliber) files use.
        RentalMagazine = Magazine
        StoppedByOfficeOrSawProperty = StoppedBy
    End Enum

    ''' <summary>
    ''' This enumeration identifies the different types of reports that can process within the financial system.
    ''' </summary>
    ''' <remarks>This enumeration is required by the WebReportGroup object so that it knows
    ''' which method is used to generate a particular report.</remarks>
    Public Enum ReportTypes
        ''' <summary>
        ''' Every report takes an implicit value from its position, starting at 0. Inserting one
        ''' anywhere but the end renumbers every report after it.
        ''' </summary>
        ARAging
        ARAgingDetail
        BalanceSheet
        BalanceSheetCC
        IncomeStatementCC
        Lockbox
        Reconciliation
        APAging
        CustomOption
        HomeownerReport
        PrepaidReport
        GeneralLedgerOrig
        TransactionHistory
        CheckRegister
        BudgetComparison
        ViolationLog
        MaintenanceLog
        DelinquencyPostReport
        BudgetComparisonCC
        ReserveStatement
        ArAgingDetailByPC
        BillingRecordPreview
        BillingRecordItems
        DataGridReport
        ACHReport
        GLTrialBalance
        ClientListByCounty
        ClientListByManager
        HomeownerResaleReport
        CashApplicationReport
        APDistributionToGLReport
        BalanceSheetComparison
        IncomeStatementComparison
        VendorReport
        SetupReport
        Insurance
        IncomeStatementGrouped
        IncomeStatementTrend
        ContactBasedReport
        EmergencyContactReport
        ParkingReport
        VehicleReport
        OwnerContactReport
        ActiveClientUnitCountReport
        InvoiceLog
        GeneralLedgerBYCCReport
        CentralDisbursingTransferReport
        EmployeeUsage
        BalanceSheetAlternate
        TAcctBreakdownByPostingCode
        HomeownerActivityReportBasic
        KnowledgeBaseReport
        PELRAVELBudgetComparison
        CaliberWebUsageReport
        BillingRecordExceptions
        VendorListReport
        GLTrailBalanceCC
        JournalEntryReport
        PassBadgeKeyReport
        FineReport
        APIChangeLog
        PetReport
        OwnerLedgers
        FactSheet
        MelretroManagementBalanceSheet
        CashFlowStatement
        PELRAVELCashFlowReport
        GeneralLedgerBasic1
        GeneralLedgerBasicbyCC
        IxrivoCustomBalanceSheet
        HomeLevelClientGLReport
        PELRAVELBudgetProjectionReport
        ReserveStatementCC
        ARAgingDetailByTAcct
        KeysCustomViolationReport
        BellanexBudgetComparison
        GLAllJEEntriesReport
        PrepaidReportbyTAcct
        PendingOneTimeACHReport
        HTMLREPORT
        EscrowDocsReport
        RentRollReport
        LeaseExpiration
        CashApplicationReportByCC
        LeaseProfile1
        BankBalanceSummaryByCostCenter
        DriveOrderList
        PrepaidAndARDual
        FullCheckRegister
        invoiceProofReport
        RentRollDetailed
        GridViewReport
        DepositBatchPostReport
        CaliberWebUsageSummary
        CaliberWebUsageDetails
        PELRAVELBudgetDetailReport
        UnitReport
        VacantClosings1
        CashReceivedReport
        ClientLockboxCodeListing1
        DepositList
        MaintenanceCompanyInvoiceReport
        VendorIDReport1
        SecurityDeposits
        PELRAVELBudgetSummaryReport
        GenericReportHolder
        OwnerRoster
        CaliberWebUserNameReport
        CaliberWebMailingReport
        ReconciliationOutstandingOnly
        ExceptionReport
        AnnualBudgetReport
        ARTransactionBasedReport
        MailingMatrixReport
        UnitPhotoReport
        PELRAVELBudgetComparisonByCC
        PELRAVELBudgetDetailReportByCC
        PELRAVELBudgetProjectionReportByCC
        PELRAVELCashFlowReportByCC
        LettersReport
        BillingRunVerification
        BudgetComparison12Months
        CashFlowStatementCC
        BankStatements
        BankReconciliationReportsFull
        SignInSheet
        BudgetComparisonAltSort
        IncomeStatementYearlyComparison
        IncomeStatementTrendByPeriod
        HomeLevelApprovedBudgetReport
        CashFlowReportByPeriod
        AccountNotesReport
        ARAgingSummaryByPostingCode
        HomeBankInfoReport1
        BankReconciliationReportsOutstandingOnly
        ACHBatchReport
        InvoiceSummaryPage
        HomeownerActivityReportDetailed
        CalPayReport
        KnowledgeBaseDetailed
        DataTableReport
        PyramidRentRoll
        PyramidRentRollDetail
        HomeLevelClientAccountActivityReport1
        BudgetEvaluationReport
        MassAdvanceReport
        AlertHistory
        EmailAlertReport
        BudgetComparisonSummary
        IncomeStatementYearlyComparisonSummary
        HomeownerActivityReportBasicCC
        HomeownerActivityReportDetailedCC
        ARAgingBySingleCC
        ARAgingDetailBySingleCC
        ARAgingDetailByTAcctAndSingleCC
        ARAgingSummaryByPostingCodeAndSingleCC
        CashStatement
        MutualPayBankAccounts
        MutualPayVendors
        RentRollReportCC
        RentRollDetailedCC
        FullCheckRegisterSingleAccount
        ClientClosingReport
        Home1099Report
        CorporateAccountingLetterReport
        CorporateAccountingInvoiceReport
        CorporateAccountingDelinquencyReport
        CorporateAccountingMgmtFeeReport
        CorporateAccountingVendorReport
        ArchitecturalLog
        TimeTrackingReport
        IncomeStatementComparisonByCC
        InterestProcessErrors
        MaintenanceReport
        IncomeStatementComparisonCombined
        ViolationReport
        BudgetPlanningReport
        ArchitecturalReport
        AchCynoViaSchedulepaymentReport
        APDistributionToGLReclassReport
        ApBankAccountReport
        ApVendorReport
        CorporateAccountingARAgingReport
        CTAClientContactReport
        CTAClientInformationReport
        BoardPacketReport
        ' Base types of older user-defined reports, which the report lists leave out.
        AROldDetailWDParams
        AROldAgingWDParams
        AROldDetailByTAcctWDParams
        AROldAgingOGSWDParams
        AROldDetailWildCodes
        GLRegisterWDParams
        GLCheckRegisterWDParams
        SCCheckRegisterWDParams
        PrepaidByTAcctWDParams
        ARTransReWDParams
        BDCRbyCCIncludingCurrAdj
        BDCRbyCCWDParams
        ModArb
        AROldAgingByPFTCWDParams
        ' Names the Common_Objects files use that no member above stands for.
        CitySreets
        ' The printing files (074) name the letters report so.
        LatterSendReportByLetter = LettersReport
        ' Document and attachment report types the report generator (061) names.
        AccountsChargesDue_WithSpecificNoteSequence = CitySreets + 1
        AP_Invoice
        AP_Invoice_Itemized
        Asset_Report
        Balance_Sheet
        Deal_Valuation_Report
        Net_Income
        SAS70
        Correspondence
        State_Correspondence
        Authorization_Form
        Quote
        Ticket_Conversion
        Lease_Agreement_Request
        Vendor_Quote_Request
        ' 061's other name for the type a positive (user-defined) report ID runs as.
        Quick_Call = AccountsChargesDue_WithSpecificNoteSequence
        ' Names the report files (089) use that no member above stands for.
        ACH = 1000 ' apart from the numbered kinds below, which end at 549
        ACHCustomers
        ACHPaymentPlan
        ACHPendingPaymentReport
        ACHRegister
        APAgingReport
        APDistribution = APDistributionToGLReport
        APNewInvoiceLogReport = 1007
        APPayeeStatementDetail
        APUniqueID2
        AP_DISTRIBUTION_RECLASS_INVOICE
        ARAgingByCCSingle
        ARAgingByLastName
        ARAgingByLotNumber
        ARAgingByName
        ARAgingDetailReport = ARAgingDetail
        ARAgingDetailbyLotNumber = 1016
        ARAgingDetailbyLotNumberTransAcct
        ARAgingDetailbyStreetName
        ARAgingReportByPC
        ARAgingReportDetail
        ARAgingbyCC
        ARAgingbyPC
        ARAgingbyPCCC
        ARAgingbyPCPrep
        ARTransactionReport
        ARTransactionsByPostingCode
        AccountReceivableAgingByPostingCodeSelectionAndSingleCostCenter
        AccountsAndCostCenterSelection
        AccountsReceivableDetail
        AccountsReceivableStatement
        AgingByPostingCode
        AgingByPostingCodeSingleCostCenFin
        AgingByPostingCodeSingleCostCenter
        AgingByStreet
        AgingReportPostingCodeSelection
        AllJEReport = GLAllJEEntriesReport
        AmountReceivable = 1037
        AnnualBudget = AnnualBudgetReport
        ApUniqueID = 1039
        Architectural
        ArchitecturalReportGroup
        BREXceptionsReport
        BalanceSheetAmendment
        BalanceSheetByCostCenter
        BalanceSheetByMonth
        BalanceSheetSingleCostCenter
        BankCertificate
        BankReconByDate
        BankReconciliationReport
        BankStatement
        BankStatementsPDF
        BillingRunVerificationReport
        BudgetComparision
        BudgetComparisonByPC
        BudgetComparisonByPCCC
        BudgetComparisonByPostingCode
        BudgetComparisonCondensedFormat
        BudgetComparisonTwelveMonths = BudgetComparison12Months
        BudgetComparisonvsActual = 1059
        BudgetDetail
        BudgetEvaluation = BudgetEvaluationReport
        Budget_Comparison_vs_Actual = 1062
        Budget_Comparison_vs_Actual_CostCenter
        BusinessUnitCashApplication
        ByCostCenterBudgetComparisonCondensedFormat
        CTAClientContact
        CTAClientInformation
        CUSTOM_REPORT
        CashApplicationReportCC
        CashFlow
        CashFlowByCostCenter
        CashFlowEnhanced
        CashFlowStatementbyMonth = CashFlowReportByPeriod
        CheckRegOneAccountWithBalancing = 1074
        CheckRegisterByAccount
        CheckRegisterSingleTransactionCategory
        CheckRegistersByDate
        ClassicBalanceSheet
        ClientActivity
        ClientFinance_BudgetComparison
        ClientGLBalance
        ClosingPeriodsReport
        CondensedBalanceSheet
        CondensedBudget
        CondensedBudgetCombined
        CorpAcctAge
        CostCenterDirectory
        CostCenterListing
        DG1099Report
        DXGridReport
        DataGridReportGroupedControls
        DataGridReportGroupedWithDetailLine
        EMAIL_ALERT
        EscrowDocs
        Exceptions
        Fines
        FullCheckRegisterReport
        FundBalanceReport
        GL
        GLCC
        GLCCT
        GLMonthEndByAcctRefined
        GLReport = GeneralLedgerOrig
        GLReportByCC = GeneralLedgerBYCCReport
        GLTCC = 1105
        GLTransactionDetailbyPostingDate
        GLTransactionDetailbyPostingDateMonth
        GLTransactionDetailbyPostingDateMonthR
        GLTransactionsByAccount
        GLTransactionsByCostCenter
        GLTrialBalanceCC = GLTrailBalanceCC
        GeneralLedger = 1112
        GeneralLedgerReportRG
        GeneralLedgerReportU
        GeneralLedgerSumByFundAndTAcct
        HomeApprovedBudgetReport
        HomeBanktInfoReport
        Homeowner
        HomeownerActivityBasicCC
        HomeownerActivityRepByCCAndCSC
        HomeownerActivityRepByCCAndCSCEnh
        HomeownerActivityReport
        HomeownerActivityReportEnhanced
        HomeownerStreet
        Homeowner_Activity_Annex
        Homeowner_Contact
        INTERESTREPORT
        ImplementationDocuments
        IncomeStatement = IncomeStatementCC
        IncomeStatementByCostCenter = 1130
        IncomeStatementComp
        IncomeStatementSingleCostCenFin
        IncomeStatementSingleCostCenter
        IncomeStatementTrendByCC
        InterestProcessError
        InvoiceSummary
        KBDetailed
        KeysReportGenerator
        LastOptOut
        LeaseExpirationReport
        LeaseProfile
        LettersBulk
        LockboxReportingCodes
        MUTUALPAYBANKACCOUNTSREPORT
        MailingMatrix = MailingMatrixReport
        Maintenance = 1146
        MaintenanceReportGroup
        MassAdvance
        MelretroCustomBalanceSheet
        MutualPayVendorsReport
        Nine_One_One
        Nine_One_One_Detail
        OpenTransactions
        OwnerNames
        OwnerTenantRoster
        PENDINGOUTGOINGACHPAYMENTREPORT
        PREPAID = PrepaidReport
        Parking = 1158
        PassBadgeKey = PassBadgeKeyReport
        PayPlansDetail = 1160
        PayPlansSummary
        PayPlansSummary_by_PlanName
        PaymentRegister
        PendingOneTimeACH
        Pets
        PrepaidBalance
        PrepaidByTAcct = PrepaidReportbyTAcct
        PrepaidCCReport = 1168
        PrepaidLedger
        Program_Errors
        PropertyChecklist
        PyramidCustomReportRentRoll
        PyramidCustomReportRentRollDetailReport
        Reconcilation
        ReconciliaitionReportOutstandingOnly
        RentRoll = RentRollReport
        RentRollByPC = 1177
        RentRollByPCCC
        RentRollByPCCCDetailed
        RentRollByPCDetailed
        RentRollDetail
        RentRollReportByCostCenter
        ReportObject
        RevenuesAndExpenses
        RptARAgingDetailByTAcct
        RptVendor1099AllDetailsReportAsOfFinal
        SubsidiaryReportDetail
        TAcctReport
        TenantReport
        TransBillingListing
        Unit
        UnitNoTransaction
        UnitPhoto = UnitPhotoReport
        VacantClosingReport = 1194
        VehicleRosterReport
        Vendor1099AllDetailsHomeReport
        Vendor1099Listing
        VendorList
        ViolationsCount
        ViolationsList
        ViolationsReportGroup
        _Custom_Report
        _CynoViaScheduledPaymentReport
        dOutInvMatrix
        miscBRItemsReport
        miscBRPreviewReport
        rptARReports
        rptBudgetComparison
        rptDriveOrderList
        rptHomeownerActivityReportDetailCC
        rptNetProClicks
        rptPELRAVELBudgetBalanceCCSumSU = PELRAVELBudgetDetailReport
        rptPELRAVELBudgetComparison = rptNetProClicks + 2
        rptPELRAVELBudgetVariance = PELRAVELBudgetComparison
        rptPELRAVELBudgetVarianceCC = PELRAVELBudgetComparisonByCC
        rptPELRAVELForecastVariance = PELRAVELBudgetProjectionReport
        rptPELRAVELForecastVarianceCC = PELRAVELBudgetProjectionReportByCC
        rptPELRAVELMonthlyFlBud = PELRAVELCashFlowReport
        rptPELRAVELOpCapBudgetVariance = PELRAVELBudgetSummaryReport
        rptPELRAVELOpCapBudgetVarianceCC = PELRAVELBudgetDetailReportByCC
        rptPELRAVELOpCapBudgetVarianceCCSU = PELRAVELCashFlowReportByCC
        rptRemittanceACHReasPosting = rptNetProClicks + 11
        rtRentRollDetailReport
        sbTitle
        ucFullCheckRegisterSingleAccount
        vSecurityDeposits
        AccountsReceivableAged
        ' The log kinds the viewer log options dialog (005 frmViewerLogOptions) tells apart.
        frmViewerLog
        frmViewerDueDiligenceReport
        Phase1ESA
        ' Names the 005 (Caliber) files use.
        BatchDefinitions = 446
        ClientReport = 447
        ' Report kinds the 005 (Caliber) report toolboxes and viewers run (numbered on from the last).
        ACHBatchRun = 448
        ACHDataReport = 449
        APDistributionReclass = APDistributionToGLReclassReport
        ARAgingReport = ARAging
        ARAgingReportByPCS = ARAgingSummaryByPostingCode
        ARAgingReportByPCSSingleCC = ARAgingSummaryByPostingCodeAndSingleCC
        ARAgingReportDetailTAcct = ARAgingDetailByTAcct
        ARAgingReportDetailTAcctSingleCC = ARAgingDetailByTAcctAndSingleCC
        ARAgingReportDetailbyPC = ArAgingDetailByPC
        ARAgingReportSingleCC = ARAgingBySingleCC
        ARTransaction = ARTransactionBasedReport
        AchAndCynoViaScheduledPayment = AchCynoViaSchedulepaymentReport
        ActiveClientUnitCount = 460
        AllHomeowners = HomeownerReport
        ApBankAccounts = ApBankAccountReport
        ApVendors = ApVendorReport
        ArAgingReportDetailReport = 465
        ArAgingReportDetailReportSingleCC = ARAgingDetailBySingleCC
        AssessmentIncome = CashReceivedReport
        BankReconciliations = BankReconciliationReportsFull
        BankReconciliationsAllPages = BankReconciliationReportsOutstandingOnly
        BasicHTML = 470
        BatchReport = 471
        BoardPacket = BoardPacketReport
        BudgetPlanning = BudgetPlanningReport
        CA_DelinquencyReport = 475
        CA_InvoiceReport = 476
        CA_LettersReport = 477
        CA_MgmtFeeReport = 478
        CA_VendorReport = 479
        CDDailyLog = 480
        CSViolation = 481
        CaliberWebMailing = 482
        CaliberWebUsage = CaliberWebUsageReport
        CaliberWebUserName = 484
        CashApplication = CashApplicationReport
        CashBalances = 486
        CashReceived = 488
        CheckRegisterSingleAccount = FullCheckRegisterSingleAccount
        ClientClosing = 490
        ClientLockbox = 491
        ContactReport = ContactBasedReport
        CorporateAccountARAging = CorporateAccountingARAgingReport
        EmailDropReport = 494
        EmergencyContact = EmergencyContactReport
        FieldCodeList = 496
        GLReportRefined = GeneralLedgerBasic1
        GLReportRefinedByCC = GeneralLedgerBasicbyCC
        GallavikPritevoCustomMonthlyRentRoll = 499
        GenerateDisbursements = 500
        HomeApprovedBudgets = 501
        HomeBankInfo = 502
        HomeLevelAccountActivity = 503
        HomeLevelAccountBalance = 504
        HomeownerActivityTAcct = HomeownerActivityReportBasic
        HomeownerActivityTAcctBasicCC = HomeownerActivityReportBasicCC
        HomeownerActivityTAcctDetail = HomeownerActivityReportDetailed
        HomeownerActivityTAcctDetailCC = HomeownerActivityReportDetailedCC
        HomeownerResale = HomeownerResaleReport
        IncomeStatementSingleCC = IncomeStatementComparisonByCC
        InsuranceReport = 511
        KeysCustomReport = KeysCustomViolationReport
        KnowledgeBase = KnowledgeBaseDetailed
        MaintenanceCompanyInvoices = 515
        MelretroCustomBalanceSheetReport = MelretroManagementBalanceSheet
        OISummary = 517
        OpenChargesByPC = 518
        PrepaidAndAR = PrepaidAndARDual
        PritevoCustomMonthlyRentRoll = 528
        ReconReport = 529
        RentRollCC = RentRollReportCC
        RepairLog = 531
        SecurityDeposit = SecurityDeposits
        SendLetterReport = 533
        UserCustom = 534
        UserDisplay = 535
        VacantClosings = 536
        Vendor1099AllDetailsHome = 537
        rptEmployeeUsage = 538
        ' The email failure (bounce) report of the email forms (042 Classes.Reports).
        EmailFailureReport = 539
        ' The custom report wrappers and reports of 050 (Caliber.CustomReports).
        KeysResidentStaffRequests = 540
        WAYearOverYear = 541
        FOOCustomBalanceSheet = 542
        BudgetComparisonByCostCenters = 543
        BudgetReport = 544
        CustomPELRAVELBudgetProjection = 545
        BudgetSummary = 546
        CashFlow2021 = 547
        CustomReport = 548
        Budget_Projection_CC = 549
    End Enum

    Public Enum ReportsToolboxTypes
        Client = 0
        Home = 1
        Group = 2
        CorporateAccounting = 3
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        _ChartsHome = Home
        DashboardReports = 4
        RentalOps = 5
        ' Names the 005 (Caliber) files use.
        ClientLevel = Client
        CorpAccountingLevel = CorporateAccounting
        HomeLevel = Home
        ManagementCompanyLevel = 6
    End Enum

    Public Enum RequestedBy
        Inspector
        Manager
        Web
        Owner
        Occupant
        ' Names the Common_Objects files use that no member above stands for.
        [None]
    End Enum

    ''' <summary>
    ''' Intervals for automated reserve expense allocations
    ''' </summary>
    Public Enum ReserveAllocationTypes
        ''' <summary>
        ''' Monthly is 1 here but 0 in Frequencies and StatementFrequencies, because None takes 0.
        ''' </summary>
        None
        Monthly
        Quarterly
        Annually
    End Enum

    ''' <summary>
    ''' This enumeration identifies the different types of letters that can be saved from the workflow systems.
    ''' </summary>
    ''' <remarks>These options are available when a user has chosen to save a document.</remarks>
    Public Enum SaveLetterOptions
        None = 0
        All = 1
        MostRecent = 2
        ' Names the Common_Objects files use that no member above stands for.
        PDF = 3
    End Enum

    Public Enum ScanLineTypes
        CABBank = 0
        USBankCA = 1
        KleinBank1 = 2
        SmartStreet = 3
        UnionBank = 4
        AssociationCapitalBank = 5
        PacificPremierBank1 = 6
        SeacoastCommerceBank = 7
        StateBankAndTrust1 = 8
        USBankOH = 9
        GreenBank1 = 10
        AllianceAssociationBank1 = 11
        ClickPay = 12
        Webster = 13
        CheckAlt = 14
        ' Scan-line layouts that BuildOCRLine writes; which bank code above uses which is not recorded.
        SolbenoRecreation = 15
        Renmerex = 16
        CorpComm = 17
        MedComm = 18
        CornerstoneCommercial = 19
        ClassicResidential = 20
        IXVARO = 21
        ClassicRenremexNewAPT = 22
        Renveza = 23
        CorpCommLand = 24
        ClassicRecreation = 25
        BelsaFenIL = 26
        BelsaFenIL2 = 27
        ClassicNDTorrevik = 28
        BeltatiaEntities = 29
    End Enum

    Public Enum ScheduleIntervals
        Month
        Week
        Day
        Hour
        Minute
        DailyAt
        WeeklyAt
        MonthlyAt
        ' The plural names the main window's schedule list (005 frmMain) uses.
        Minutes = Minute
        Hours = Hour
        Days = Day
        Weeks = Week
        Months = Month
        Daily = DailyAt
        WeeklyDayX = WeeklyAt
        MonthsDayX = MonthlyAt
        ' Names the scheduler settings forms (084) use.
        Monthly = MonthlyAt
        Weekly = WeeklyAt
        DailyAtTime = DailyAt
        EveryXDay = Day
        EveryXHour = Hour
        EveryXMinute = Minute
        EveryXMonth = Month
        MonthlyAtDay = MonthlyAt
        EveryXWeek = Week
        WeeklyAtDay = WeeklyAt
        DailyAtSpecificTime = DailyAt
        DaysAfterLastRun = Day
        HoursAfterLastRun = Hour
        MinutesAfterLastRun = Minute
        MonthsAfterLastRun = Month
        MonthlyAtSpecificTimeAndDay = MonthlyAt
        WeeksAfterLastRun = Week
        WeeklyAtSpecificTimeAndDay = WeeklyAt
        Daily_at_specified_time = DailyAt
        Every_X_days = Day
        Every_X_hours = Hour
        Every_X_minutes = Minute
        Every_X_months = Month
        Every_X_month_at_specified_time = MonthlyAt
        Every_X_weeks = Week
        Every_X_week_at_specified_time = WeeklyAt
        EveryXMin = Minute
        MonthlyAtSpecifiedTime = MonthlyAt
        WeeklyAtSpecificTime = WeeklyAt
    End Enum

    Public Enum ScheduleItemOutputTypes
        LocalFile = 0
        SFTP = 1
        FTPoverSSL = 2
        SmartStreetAutoUpload = 3
        TALBEROAutomated = 4
        UploadViaAPI = 5
        ' Names the 005 (Caliber) files use.
        FTPS = FTPoverSSL
        ' Names the scheduler settings forms (084) use.
        FTPFileLocation = FTPoverSSL
        ServerFileLocation = LocalFile
        SFTPFileLocation = SFTP
        SFTPSSH = SFTP
        File = LocalFile
        FTPServer = SFTP
    End Enum

    ''' <summary>
    ''' Represents different types of parameters that can be passed to scheduled items 
    ''' </summary>
    Public Enum SchedulerParamTypes
        ''' <summary>
        ''' Every parameter takes an implicit value from its position. Inserting one anywhere but
        ''' the end renumbers every parameter after it.
        ''' </summary>
        ValidationClientID
        ValidationBankID
        ValidationOutputType
        ValidationRemoveTacct
        ValidationIncludeCurrent
        ValidationIncludePrior1
        ValidationIncludeAccountNumber2
        ValidationSFTPHostName
        ValidationSFTPUserName
        ValidationSFTPPassword
        ValidationEmailNotification
        ValidationFileOutputType1
        ACHOneTime
        ACHBankID
        ACHAllCharges
        ACHDaysBackToIncludeCharges
        ACHEffectiveDateDayCount
        ACHClientID
        ACHAlternateDescription
        ACHIncludeManualAmounts
        ACHIncludeOnHoldUnitAccounts
        ACHOutputLocation
        ACHUserName
        ACHPassword
        ACHEmailNotification
        ACHUseFTP
        APPClientID
        APPEmailNotification
        ValidationSFTPPort
        ValidationFileNameConvention
        ValidationSTOPFileNameConvention
        ValidationSFTPDirectory
        ValidationSFTPStopDirectory
        PositivePayClientID
        PositivePayBankID
        PositivePaySFTPHostName
        PositivePaySFTPUserName
        PositivePaySFTPPassword
        PositivePayEmailNotification
        PositivePayOutputType
        PositivePaySFTPPort
        PositivePayFileNameConvention
        PositivePaySFTPDirectory
        FTPEncryptionType
        AutoRecSFTPUserName
        AutoRecSFTPPort
        AutoRecSFTPPassword
        AutoRecSFTPHostName
        AutoRecSFTPDirectory
        AutoRecOutputType
        AutoRecFileNameConvention
        AutoRecEmailNotification
        AutoRecClientID
        AutoRecBankID
        AutoRecImportTypeID
        AutoRecItemClientID
        AutoRecItemClientName
        AutoRecItemAccountNumber
        AutoRecItemUserName
        AutoRecItemPassword
        CouponQueueClientID
        CouponQueueSFTPHostName
        CouponQueueSFTPPassword
        CouponQueueSFTPPort
        CouponQueueSFTPUserName
        CouponQueueEmailNotification
        CouponQueueSFTPDirectory
        CouponQueueFileDirectory
        CouponQueueFileNameConvention
        CouponQueueFileOutputType
        CustomerSoftwareUpdateNotification
        ValidationInclude9Digit
        ValidationInclude10Digit
        ValidationIncludeSecondOwner
        BankStatementBankType
        BankStatementSFTPHostName
        BankStatementSFTPUsername
        BankStatementSFTPPassword
        BankStatementSFTPPort
        BankStatementDirectory
        BankStatementFileOutputType
        BankStatementEmailNotification
        AutoBankInt_Lockbox_Process
        AutoBankInt_Lockbox_UsePriorAccountNumbers
        AutoBankInt_Lockbox_UseTodayAsPostingDate
        AutoBankInt_Lockbox_UseCustomDefinition
        AutoBankInt_Lockbox_CustomDefinitionText
        AutoBankInt_Transactions_Process
        AutoBankInt_Transactions_AlertForNSF
        AutoBankInt_Statements_AlertForNew
        AutoBankInt_Deadline_SendAlert
        AutoBankInt_Deadline_Time
        AutoBankInt_Bank
        AutoBankInt_Processing_StartDate
        AutoBankInt_ConnectLive_Username
        AutoBankInt_ConnectLive_Password
        SSHKeyPassword
        ChargebackFromDate
        ChargebackToDate
        ChargebackIncludeDoc
        ChargebackClientId
        ChargebackBankId
        AutoBankInt_Chargebacks_Process
        ' Names the Common_Objects files use that no member above stands for.
        ' The prior-account validation setting the bank integration form (084) keeps on the Data Vault validation task.
        ABIPPRequireValidForAutoRec = ValidationIncludePrior1
        Document = 104
        EmailNoteUponProcessing
        qbFTPHost
        qbFTPPassword
        qbFTPPort
        qbFTPUsername
        qbUseSFTP
        ' The parameters the task agent jobs of the main window (005 frmMain) read.
        ClientID
        ClientNumber
        RunDate
        AlliancePass
        SkipAMLM
        SkipArb
        SkipFunding_BCFD
        SkipFunding_DFD
        SkipFunding_IFD
        SkipMajors
        EMPLOYEE
        LB
        METAINFO
        USECHECKDATE
        USECOUNTS
        BATCHDATESTOP
        PAYMENT_TYPE_AMOUNTS
        RECON_NUMBER
        ATICA_FILENAME
        VERSANET_FILENAME
        LOCKBOXOUTPUTTYPES
        POSTDIR
        UPDATEAUDIT
        TEMPLATE
        SELECTEDGROUPS
        ESCROWREFID
        EXPFOLDER
        INCLUDEPOSTAGE
        INCLUDECHECKDIGIT
        ACTIVATEWORKFLOW
        BOOLEAN_YESNO
        CHART_TEMPLATE
        CUSTOMER_SCHEMA
        CUSTOMER_SCHEMA_TEXT
        EMAILTO
        EMAIL_ERROR_ADDRESS
        EMAIL_REFID
        FILE_LOCATION
        FIVEBANDREPORT
        IMPORT_LOCATION
        LOCATE_LETTER_ARCHIVE
        OUTPUT_BATCH_FILE_PATH
        OUTPUT_PATH
        PATH
        SKIPCONFIRMATIONSCREEN
        SUITENO
        TASKAGENTEXECUTE
        TEMPNAME
        UPDATECONVERSIONRATES
        UPEACHF
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        UsePriorAccountNumbers = AutoBankInt_Lockbox_UsePriorAccountNumbers
        HasCheckedPostingDate = AutoBankInt_Lockbox_UseCustomDefinition
        PostingDescription = AutoBankInt_Lockbox_CustomDefinitionText
        SpecifyPostingDate = AutoBankInt_Lockbox_UseTodayAsPostingDate
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        ' frmELMENIASettings: the bank and ConnectLive sign-on of an automated banking integration task.
        BankLink_ELMENIA = AutoBankInt_Bank
        BankLink_ELMENIA_signon_password = AutoBankInt_ConnectLive_Password
        BankLink_ELMENIA_signon_user = AutoBankInt_ConnectLive_Username
        ' Names the scheduler settings forms (084) use.
        BankToProcess = ACHBankID
        IncludeAllCharges = ACHAllCharges
        AlternatePaymentDescription = ACHAlternateDescription
        ClientToProcess = ACHClientID
        DaysBackForCharges = ACHDaysBackToIncludeCharges
        EffectiveDateDaysFromFileDate = ACHEffectiveDateDayCount
        IncludeManuals = ACHIncludeManualAmounts
        IncludeOnHold = ACHIncludeOnHoldUnitAccounts
        OneTime = ACHOneTime
        OutputLocation = ACHOutputLocation
        OutputLocationUserName = ACHUserName
        OutputLocationPassword = ACHPassword
        EmailAddress = ACHEmailNotification
        UseFTPLocation = ACHUseFTP
        Client = APPClientID
        Email = APPEmailNotification
        BankTypeID = BankStatementBankType
        Server_Hostname = BankStatementSFTPHostName
        Server_User_Name = BankStatementSFTPUsername
        Server_User_Password = BankStatementSFTPPassword
        Server_Port = BankStatementSFTPPort
        Server_Upload_Directory_Path = BankStatementDirectory
        Email_Notification = BankStatementEmailNotification
        Server_Type = BankStatementFileOutputType
        SFTP_Encryption_Type = FTPEncryptionType
        LockboxClient = CouponQueueClientID
        FTPHostName = CouponQueueSFTPHostName
        FTPLogin = CouponQueueSFTPUserName
        FTPPassword = CouponQueueSFTPPassword
        FTPPort = CouponQueueSFTPPort
        ExportLetterFileValue = CouponQueueFileOutputType
        FTPEncryption = FTPEncryptionType
        LockboxFilenameConvention = CouponQueueFileNameConvention
        FTPRemoteDirectory = CouponQueueSFTPDirectory
        LockboxDataFormatType = CouponQueueFileDirectory
        BankID = PositivePayBankID
        ServerFolderPath = PositivePaySFTPHostName
        ServerUserName = PositivePaySFTPUserName
        ServerPassword = PositivePaySFTPPassword
        ServerPortNumber = PositivePaySFTPPort
        FileOutputType = PositivePayOutputType
        NamingConvention = PositivePayFileNameConvention
        PositivePayValidationFileDirectory = PositivePaySFTPDirectory
    End Enum

    ''' <summary>
    ''' This enumeration identifies different types of searches.
    ''' </summary>
    Public Enum SearchTypes
        OwnerLastName1
        OwnerFirstName1
        StreetAddress
        OwnerMailingAddress1
        LotNumber
        UnitNumber
        AccountNumber
        Division
        Client
        [Group]
        ClientCode
        GroupCode
        InvoiceNumber
        CheckNumberAP
        CheckNumberAR
        ViolationNumber
        WorkOrderNumber
        VendorName
        SecurityCode
        PriorAccountNumber
        PassBadgeKey
        VehicleLicense
        ParkingSpaces
        Entity
        AccountNumber2
        ContactLastName
        ContactFirstName
        ContactMailingAddress
        EmailAddress
        PhoneNumber
        VendorTaxIDNumber
        Block
        PreferredLanguage
        ' Names the search results form (005 frmSearchResults) uses: those of a search the toolbox offers are that search's
        ' position in its list (a custom field search is -1).
        AdditionalAcctNumber = AccountNumber2
        CFData = -1
        CaptiveInsurer = OwnerLastName1
        CheckNumber_AP = CheckNumberAP
        CheckNumber_AR = CheckNumberAR
        ClientContacts = PhoneNumber
        ClientContactsEmail = 38
        ClientEmail = EmailAddress
        Client_Master = 40
        Clients = Client
        Clients_And_SubClients = ClientCode
        CodeNumber = SecurityCode
        CorporateCaptive = ContactLastName
        Divisions = Division
        Divisions_Master = 46
        Groups_And_CorpCaptives = GroupCode
        Invoices = InvoiceNumber
        MailingAddress = OwnerMailingAddress1
        Maintenance = WorkOrderNumber
        PendingActivations = ContactMailingAddress
        PlateNumber = VehicleLicense
        SerialNumber = PassBadgeKey
        SubClients = OwnerFirstName1
        TaxID_Vendors = VendorTaxIDNumber
        UnitAddress = StreetAddress
        Vendors_Manage = VendorName
        Violations = ViolationNumber
    End Enum

    ''' <summary>
    ''' This enumeration defines the various sex options for an owner.
    ''' </summary>
    ''' <remarks>Constants listed in this enumeration are utilized by the WebOwner
    ''' class to fill in the proper entries for the GENDER field within the OWNERS table.</remarks>
    Public Enum Sex
        Male = 0
        Female = 1
        Unspecified = 2
    End Enum

    ''' <summary>
    ''' These are the various types of drawing that can be made upon a site_diagram.
    ''' </summary>
    Public Enum ShapeStyles
        Points = 0
        Rectangle = 1
        Circle = 2
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        Ellipse = Circle
        Poly = Points
        Polygon = Points
        Square = Rectangle
    End Enum

    ''' <summary>
    ''' Supported types of electronic signatures that can flow onto documents
    ''' </summary>
    Public Enum SignerTypes
        [Employee] = 0
        [ClientContact] = 1
    End Enum

    ''' <summary>
    ''' This enumeration identifies the various types of sorting that can be
    ''' applied to the selection of units within a group.
    ''' </summary>
    ''' <remarks>When displaying a list of units within a group, the sorting of
    ''' data generally depends on the type of group.  This enumeration provides
    ''' the different choices that can be employed for sorting.</remarks>
    Public Enum SortByTypes
        ''' <summary>
        ''' None is 3, so an uninitialised SortByTypes value reads as UnitAddress.
        ''' </summary>
        UnitAddress
        LotNumber
        OwnerLastName
        None
        StartDate
        MailingAddress
        ' Names the report files (089) use.
        ByUnitAddress = UnitAddress
        ByUnitLotNumber = LotNumber
        ByStartDate = StartDate
        ByMailingAddress = MailingAddress
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        UnitNumber = LotNumber
        ' Names the 005 (Caliber) files use.
        OwnerName = OwnerLastName
    End Enum

    Public Enum StatementFrequencies
        Monthly
        Quarterly
        SemiAnnual
        Annual
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        Annually = Annual
        Semi_Annually = SemiAnnual
    End Enum

    ''' <summary>
    ''' This enumeration identifies the various tasks that can be
    ''' run off of the system.
    ''' </summary>
    Public Enum TaskTypes
        ''' <summary>
        ''' Every task takes an implicit value from its position, so new tasks belong at the end.
        ''' </summary>
        SoftwareUpdate = 0
        TEST1 'NOT SURE HOW TO USE
        CurrentVersion
        ServerVersion
        CompanyID1
        GenerateValidationFiles
        GenerateACHFiles
        AutoApplicationOfPayments
        GeneratePositivePayOutput
        AutoReconciliationFile
        GenerateCouponQueueFiles
        RunDocumentArchiveFunction
        RetrieveBankStatements
        RunAutoFinesProcess
        RunAutomatedTasks
        AutomatedBankingIntegration
        GenerateDataVaultAutomatedValidations
        DataVaultAccountRequestUpdate
        RequestChargebacks
        ' Names the 005 (Caliber) files use.
        ACHItemsEmail = AutoApplicationOfPayments
        APPtoDDA = GenerateACHFiles
        AutoRec = AutoReconciliationFile
        AutomatedCDAP = AutomatedBankingIntegration
        BankStatementImport = RetrieveBankStatements
        CaliberAuto = 24
        CaliberAutoExce = 25
        CouponQueue_Email = GenerateCouponQueueFiles
        FileProcessingPAYPurgeE = 27
        FileProcessingPurgeE = 28
        FileProcessingSysPurgeE = 29
        LockboxEmail = GenerateValidationFiles
        PositivePayDownload = GeneratePositivePayOutput
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        AccountReconciliation = AutomatedBankingIntegration
        ' Names the scheduler settings forms (084) use.
        ACH_Batch = GenerateACHFiles
        AppOfPayments = AutoApplicationOfPayments
        DownloadStatement = RetrieveBankStatements
        LockboxCouponQueue = GenerateCouponQueueFiles
        EUCMP_Output = GeneratePositivePayOutput
    End Enum

    Public Enum TaxFormOutputTypes
        Form1099 = 0
        Form1096 = 1
        ' The output choices of the main window (005 frmMain): its 1096's pass Standard, its 1099's OneClientOnePeriod.
        None = -1
        Standard = Form1096
        OneClientOnePeriod = Form1099
    End Enum

    Public Enum TemplateRecipientTypes
        Contact
        Vendor
        ' Names the 005 (Caliber) files use.
        BestEx = 2
        Investor = 3
        Loan = 4
        Standard_Email = 5
        User = 6
    End Enum

    Public Enum TemplateUsageTypes
        Violation
        WorkOrder
        Delinquency
        Miscellaneous
        Architectural
        MaintenanceCompany
        EscrowDocuments
        ReportCoverSheet
        ' The name Template.GetUsage (Common_Objects) reads the usage's highest bit (128) under.
        Move = ReportCoverSheet
        ' The report group form (089) loads the templates of every usage.
        All = -1
        ' Names the 005 (Caliber) files use.
        ArchitecturalLetter = Architectural
        DelinquencyLetter = Delinquency
        Email = 11
        EscrowDocument = EscrowDocuments
        MaintenanceCompanyInvoice = MaintenanceCompany
        MiscellaneousLetter = Miscellaneous
        StandardLetters = 15
        ViolationLetter = Violation
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        EmailAndLetter = 17
        ' The letters after a deposit (005 frmNFSWizard).
        Letter_PostDeposit = 18
        ' Names the 005 (Caliber) files use.
        [Case] = 19
        ViolationClose = 20
        WorkOrderCreate = 21
    End Enum

    Public Enum Ten99Types
        NonEmployee = 0
        Rents = 1
        OtherIncome = 2
        GrossProceeds = 3
        ' Names the AP classes (035, 073) use that no member above stands for.
        NEC = NonEmployee
        Box1 = Rents
        MISC = OtherIncome
        ATY = GrossProceeds
        None = -1
        ' The 1099 detail report (089) reads the medical and legal threshold.
        MedicalLegal = GrossProceeds
        ' Names the 005 (Caliber) files use.
        Attorney = GrossProceeds
        Other = OtherIncome
        Type1099MISC = MISC
        Type1099NEC = NEC
    End Enum

    Public Enum ToggleStates
        None
        Monitored
        ServiceRequest
        Open
        PastDue
        All
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        AllViolations = None
        CheckViolations = Monitored
        Commitments = PastDue
        ComplianceViolations = ServiceRequest
        FixViolations = Open
        ShowAllUnits = All
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        Aggregate = All
        Closed = 13
        Compliance = Open
        Delinquent = Monitored
        Expired = PastDue
        Expiring = Open
        Hidden = None
        Off = None
        Pending = ServiceRequest
        Scheduled = 21
        Unpaid = Monitored
        ' Names the 005 (Caliber) files use.
        NoColor = None
        OrangeOnly = Monitored
        PurpleOnly = ServiceRequest
        RedOnly = PastDue
        YellowOnly = Open
    End Enum


    Public Enum TransactionAccountSubTypes
        Dues = 0
        Deposit = 1
        Fine = 2
    End Enum

    ''' <summary>
    ''' These are the different ways a user can decide to change or view a user account, regardless of module.
    ''' </summary>
    Public Enum TransactionAccountTypes
        AR
        AP
        Other
    End Enum

    Public Enum TransactionSources
        ManualEntry = 0
        BatchEntry = 1
        BatchBillingRecordEntry = 2
        ImportBatchBillingRecordEntry = 3
        DepositEntry = 4
        iColligoImport = 5
        RentalTransferTransaction = 6
        AutoFines = 7
        RentalAPCharge = 8
        CorporateAccounting = 9
        ' Names the Common_Objects files use that no member above stands for.
        INVOICE = 10
        Internal = 11
        ' Names the AP classes (035, 073) use that no member above stands for.
        MCB = 12
        LateChargeCollection = 13
        ' Names the BelteLin (070) files use.
        ACH = 14
        Lockbox = 15
        Rental = 16
        ' Names the 005 (Caliber) files use.
        Architectural = 17
        Billing = 18
        BillingRecordLocal = 19
        File = 20
        Import = 21
        Interest = 22
        Manual = ManualEntry
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        iColligo = iColligoImport
        Automatic = 23
        BulkModule = 24
        JournalEntries = 25
        Standard = 26
        ' Names the 005 (Caliber) files use.
        Payable = 27
        SentToiColligo = iColligoImport
        System = 29
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        Caliber = 30
        ' More sources the 005 forms (g4's) name.
        NewArEntryForm = ManualEntry
        None = -1
        ' Names the 005 (Caliber) files use.
        Other = 31
    End Enum


    Public Enum TransactionTypes
        Deposit
        Debit
        Receipt
        Check
        Transfer
        ' The name Common_Objects tests for the deposit the GL viewer passes (0).
        BillPayment = Deposit
    End Enum

    Public Enum UserSettingTypes
        BillingPreviewHideDivisions = 0
        MasterKnowledgeBaseShowInactive
    End Enum

    ''' <summary>
    ''' This enumeration identifies what type of user is being considered when looking for email addresses.
    ''' </summary>
    ''' <remarks>Email addresses for Employees are found in a different table
    ''' than those of contacts and vendors.</remarks>
    Public Enum UserTypes
        Employee
        Contact
        Vendor
        ClientContact
        ' The names the password change reads, in the same order.
        None = Employee
        OwnerEmployee = Contact
        Tenant = Vendor
        VendorContact = ClientContact
        ' Names the printing files (074) use.
        Homeowner = Contact
        Manager = Employee
        CreditClerk = Employee ' the AP payment form (053) signs its clerk in as an employee
        ' The billing files (029) name an employee user so.
        Normal = Employee
        ' Names the invoice entry part (024) uses: those that name a member above are joined to it.
        User = Employee
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        Client = ClientContact
        ' The program's own users (005 forms).
        CaliberUser = Employee
    End Enum

    Public Enum ViolationActionReferenceTypes
        None
        Fine
        Hearing
        ' Names the Common_Objects files use that no member above stands for.
        Document
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        FineAmount = Fine
        PROS_CLIENT = 4
    End Enum

    ''' <summary>
    ''' These values should be used for the numeric actions contained within the VIOLATIONS_LISTING.
    ''' </summary>
    Public Enum ViolationActions
        ''' <summary>
        ''' Per the summary, these numbers are stored in VIOLATIONS_LISTING and follow declaration
        ''' order, so only append new actions. Created through Deleted (0 to 9) line up with
        ''' DelinquencyActions, where ResetDelinquencyProcess takes the place of
        ''' ResetNotificationProcess. At 10 the two enums differ: LetterHeldForDelinquency here,
        ''' ReadyToSendStatement there.
        ''' </summary>
        Created = 0
        ChangedStatus
        ReadyToSendLetter
        PrintedLetter
        Fined
        ChangedDeadline
        SetHearing
        ResetNotificationProcess
        ReprintedLetter
        Deleted
        LetterHeldForDelinquency
        ' Names the Common_Objects files use that no member above stands for.
        Status_All_Vehicles_Immobilize
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        Assessed = Fined
        DelinquencyHoldEncountered = LetterHeldForDelinquency
        LETTER_NOT_SENT_DELINQUENCY_HOLD = LetterHeldForDelinquency
        LETTER_READY_TO_PRINT = ReadyToSendLetter
        ReadyToPrintLetter = ReadyToSendLetter
        RedyToSendLetter = ReadyToSendLetter
        LetterReSent = ReprintedLetter
        LetterSent = PrintedLetter
        SentLetter = PrintedLetter
        SendLetter = PrintedLetter
        NextFollowUpDateChanged = ChangedDeadline
        StatusChanged = ChangedStatus
        ViolationStarted = Created
        FineAssessedManually = Fined
        FollowUp = 13
        INVC_SENT = 14
        LeinFee = 15
        ManualChange = 16
        StageEntered = 17
        TakeFineAction = 18
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        LetterGenerated = PrintedLetter
        ' Names the 005 (Caliber) files use.
        Closed = ChangedStatus
    End Enum

    ''' <summary>
    ''' These are the codes that are necessary to specify certain actions within the Caliber legal system.  This enumeration list
    ''' is needed by the VIOLATIONS_ACT_STATUS to pick out the specific categories of histories for violations.
    ''' </summary>
    Public Enum ViolationBitmasks
        ''' <summary>
        ''' The same rule holds as for MaintenanceBitmasks. A cast from ViolationStatuses turns
        ''' Closed (1) into Open and Monitored (2) into PastDue. Combined values such as 3 have no
        ''' name of their own.
        ''' </summary>
        Open = 1
        PastDue = 2
        Closed = 4
        Monitored = 8
    End Enum


    Public Enum ViolationStatuses
        Open = 0
        Closed = 1
        Monitored = 2
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        Cancelled = 3
        ' Names the 005 (Caliber) files use.
        PastDue = 4
    End Enum


    ''' <summary>
    ''' These specify the ways that actions can be recorded for individual vendors.
    ''' </summary>
    Public Enum WorkFlowActionTypes
        ''' <summary>
        ''' Each Cleared member is exactly 10 above the action it clears. For example,
        ''' InvoiceReceived 1 pairs with InvoiceReceivedCleared 11, and InvoiceRejected 10 with
        ''' InvoiceRejectedCleared 20. InvoiceCreated has no Cleared counterpart.
        ''' </summary>
        InvoiceCreated = 0
        InvoiceReceived = 1
        InvoiceValidated = 2
        InvoiceOnHold = 3
        InvoicePostedToGL = 4
        InvoiceAPApproved = 5
        InvoiceMgrApproved = 6
        InvoiceBoardApproved = 7
        InvoiceReadyToPay = 8
        InvoicePaid = 9
        InvoiceRejected = 10
        InvoiceReceivedCleared = 11
        InvoiceValidatedCleared = 12
        InvoiceOnHoldCleared = 13
        InvoicePostedToGLCleared = 14
        InvoiceAPApprovedCleared = 15
        InvoiceMgrApprovedCleared = 16
        InvoiceBoardApprovedCleared = 17
        InvoiceReadyToPayCleared = 18
        InvoicePaidCleared = 19
        InvoiceRejectedCleared = 20
        InvoiceLineItemRemoved = 21
        VendorInsuranceOverride = 22
        ReclassExpenseItem = 23
        InvoiceSaved = 24
        ' Names the AP classes (035, 073) use that no member above stands for.
        Add = InvoiceCreated
        ReceivedFlagWasSet = InvoiceReceived
        ValidatedFlagWasSet = InvoiceValidated
        OnHoldFlagWasSet = InvoiceOnHold
        PostedToGLFlagWasSet = InvoicePostedToGL
        APApprovedFlagWasSet = InvoiceAPApproved
        ManagerApprovedFlagWasSet = InvoiceMgrApproved
        BoardApprovedFlagWasSet = InvoiceBoardApproved
        ReadyToPayFlagWasSet = InvoiceReadyToPay
        RejectedFlagWasSet = InvoiceRejected
        ReceivedFlagWasCleared = InvoiceReceivedCleared
        ValidatedFlagWasCleared = InvoiceValidatedCleared
        OnHoldFlagWasCleared = InvoiceOnHoldCleared
        PostedToGLFlagWasCleared = InvoicePostedToGLCleared
        APApprovedFlagWasCleared = InvoiceAPApprovedCleared
        ManagerApprovedFlagWasCleared = InvoiceMgrApprovedCleared
        BoardApprovedFlagWasCleared = InvoiceBoardApprovedCleared
        ReadyToPayFlagWasCleared = InvoiceReadyToPayCleared
        RejectedFlagWasCleared = InvoiceRejectedCleared
        ValidateInvoice = InvoiceValidated
        OnHold = InvoiceOnHold
        APApproved = InvoiceAPApproved
        MgrApproved = InvoiceMgrApproved
        BoardApproved = InvoiceBoardApproved
        ReadyToPay = InvoiceReadyToPay
        Rejected = InvoiceRejected
        APPosted = InvoicePostedToGL
        APReversal = InvoicePostedToGLCleared
        Modified = InvoiceSaved
        Note = 25
        RemoveCustomApprover = 26
        CancelApprovedCheck = 27
        DeleteCheck = 28
        ' Names the AP payment forms (015) use that no member above stands for.
        Paid = InvoicePaid
        ' Names the billing files (029) use.
        Create = InvoiceCreated
        Receive = InvoiceReceived
        Validate = InvoiceValidated
        Hold = InvoiceOnHold
        PostToGL = InvoicePostedToGL
        APApprove = InvoiceAPApproved
        ManagerApprove = InvoiceMgrApproved
        BoardApprove = InvoiceBoardApproved
        ' Names the invoice entry part (024) uses: those that name a member above are joined to it.
        APUnApproved = InvoiceAPApprovedCleared
        MgrUnApproved = InvoiceMgrApprovedCleared
        BoardUnApproved = InvoiceBoardApprovedCleared
        ApproveforPayment = InvoiceReadyToPay
        ExpenseReclassed = ReclassExpenseItem
        InsuranceOverride = VendorInsuranceOverride
        Post = InvoicePostedToGL
        Received = InvoiceReceived
        RemovedFromHold = InvoiceOnHoldCleared
        UnPostToGL = InvoicePostedToGLCleared
        UnReceived = InvoiceReceivedCleared
        UnValidated = InvoiceValidatedCleared
        Validated = InvoiceValidated
        UnapprovedNow = InvoiceAPApprovedCleared
        RejectPayment = 40
        ReversePaymentRejection = 41
        AP_POST_VOID = 42
        Register = 43
        ValidateTransaction = 44
        SET_FOR_RETURN = 45
        ReTakethispaymentoffthescheduledboard = 46
        APPROVE_AS_NEW_FORM = 47
        APPROVE_IMAGE_FROM_APPROVE_REJECT_SCREEN = 48
        APPROVE_PENDING_HOLD_IMAGE_FROM_APPROVE_REJECT_SCREEN = 49
        REJECT_FULL_FROM_APPROVE_REJECT_SCREEN = 50
        REJECT_IMAGE_FROM_APPROVE_REJECT_SCREEN = 51
        DELETE_IMAGE = 52
        PAY_IMAGE = 53
        PAY_IMAGE_OFFLINE = 54
        VIEW_DOCS_SWITCH_GROUP = 55
        account_for_change_to_certification_state = 56
        ' Names the report files (089) use.
        Created = InvoiceCreated
        On_Hold = InvoiceOnHold
        Posted_to_GL = InvoicePostedToGL
        AP_Approved = InvoiceAPApproved
        Manager_Approved = InvoiceMgrApproved
        Board_Approved = InvoiceBoardApproved
        Ready_To_Pay = InvoiceReadyToPay
        Received_Cleared = InvoiceReceivedCleared
        Validated_Cleared = InvoiceValidatedCleared
        On_Hold_Cleared = InvoiceOnHoldCleared
        Posted_to_GL_Cleared = InvoicePostedToGLCleared
        AP_Approved_Cleared = InvoiceAPApprovedCleared
        Manager_Approved_Cleared = InvoiceMgrApprovedCleared
        Board_Approved_Cleared = InvoiceBoardApprovedCleared
        Ready_To_Pay_Cleared = InvoiceReadyToPayCleared
        Paid_Cleared = InvoicePaidCleared
        Rejected_Cleared = InvoiceRejectedCleared
        Detail_Line_Item_Removed = InvoiceLineItemRemoved
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        Prepared = 57
        Updated = 58
        ' Names the 005 (Caliber) files use.
        APApproval = InvoiceAPApproved
        AutomaticPost = InvoicePostedToGL
        BdApproved = InvoiceBoardApproved
        BoardApproval = InvoiceBoardApproved
        CreateInvoice = InvoiceCreated
        ManagerApproval = InvoiceMgrApproved
        Posted = InvoicePostedToGL
        Processed = 66
        Ready2Pay = InvoiceReadyToPay
        ' Names the program (005) uses (delinquency, deposit, plat map and viewer forms).
        ManagerApproved = ManagerApprovedFlagWasSet
        PostedToGL = PostedToGLFlagWasSet
        ' The override actions the 005 invoice forms (g4's) log.
        APOverride = InvoiceAPApproved
        BoardOverride = InvoiceBoardApproved
        ManagerOverride = InvoiceMgrApproved
    End Enum

    Public Enum WorkFlowItemTypes
        Invoice
        InvoiceItem
        ' Names the AP classes (035, 073) use that no member above stands for.
        ApprovalItem = Invoice
        ' Names the invoice entry part (024) uses: those that name a member above are joined to it.
        AP_Invoice = Invoice
        ' The plural name the 005 forms use.
        Invoices = Invoice
    End Enum

    ''' <summary>
    ''' Corresponds to the Caliber_Web project
    ''' </summary>
    Public Enum AccountNumberSettings
        ''' <summary>
        ''' Global is 0, so an uninitialised setting falls back to it.
        ''' </summary>
        [Global] ' default based on setting in the base property
        AutoWithClientCodePrefix
        AutoWithGroupCodePrefix
        AutoWithNoPrefix
        Manual
        ' Names the Common_Objects files use that no member above stands for.
        Modulus11
        ' The names the account number settings (005 frmManagementCompanySettings) use.
        ClientPrefix = AutoWithClientCodePrefix
        ClientPrefixSetting = AutoWithClientCodePrefix
        GroupPrefix = AutoWithGroupCodePrefix
        GroupPrefixSetting = AutoWithGroupCodePrefix
        NoPrefixSetting = AutoWithNoPrefix
        NoSetting = Manual ' the form saves its Manual choice as NoSetting
        None = AutoWithNoPrefix ' and loads None as its no-prefix choice
        ' Names the 005 (Caliber) files use.
        EnableNominalLength = 6
    End Enum

#Region " Delinquency constants "

    Public Enum AlertParameterTypes
        [Integer]
        [Decimal]
        [String]
        [Bit]
        ' The names the alert files (004_Alerts) use.
        uid = [Integer]
        money = [Decimal]
        Currency = [Decimal]
        strings = [String]
        None = [Integer] ' the ID and day-count parameters frmCreateAlert stores
        UserSetting = 5
    End Enum

#End Region

    ''' <summary>Integration partners looked up by id (GetIntegrationPartner).</summary>
    Public Enum IntegrationPartners
        IberiaBank = 1
        Cbsi
        EWB
        Foundation
        FrontlineAPI
        JPMorgan
        Sterling
    End Enum

    ''' <summary>Cost center ids that stand for a rule, not a cost center: ClientCC_UseGroup takes the group's.</summary>
    Public Enum CostCenterSpecialValues
        ClientCC_UseGroup = -1
    End Enum

    ' The areas the 005 (Caliber) files time their methods under (LoggingService.PerfTimer).
    Public Enum ModuleTitles
        Architectural = 0
    End Enum

    Public Enum ModuleNames
        ArchitecturalRequest = 0
    End Enum

    ' The billing records list (005 frmBillingRecords) names the calculation types so.
    Public Enum CalculationType
        Fixed = BillingRecordCalcTypes.Fixed
        EvenDistribution = BillingRecordCalcTypes.EvenDist
        SquareFeet = BillingRecordCalcTypes.SQFT
        Percentage = BillingRecordCalcTypes.PercentBilling
    End Enum

End Class
