using System;

namespace APStatic.Enums
{
    /// <summary>
    /// How far an invoice is to be validated. The checks are cumulative (APInvoiceEntry.InvoiceValidationErrors):
    /// each state takes the checks of every state below it.
    /// </summary>
    public enum InvoiceValidationState
    {
        Save = 0,
        SaveOnCharge,
        Approve,
        Ready_To_Pay,
        Posting_Expenses,
        Paying,

        // other names of the states above
        Active = Save,
        BasicValidation = Save,
        OkToProcess = Paying,
        PostToPrintQ = Paying,
        Full = Paying
    }

    /// <summary>
    /// Enumerations of the AP module: workflow stage and action types, invoice statuses, GL sources.
    /// Workflow actions are stored as a byte (ActionType column), so every action value stays below 256.
    /// </summary>
    public class APEnums
    {
        /// <summary>What a workflow action did to an invoice or to one of its stages.</summary>
        public enum WorkFlowActionTypes
        {
            DEFAULT = 0,
            RECEIVED_TO_ROUTE,
            VALIDATED,
            HOLD_ON,
            POSTED_TO_GL,
            APROVED_PROCESS,
            DENIED_PROCESS,
            ESCALATED_PROCESS,
            READY_TO_PAY,
            INVOICE_PAID,
            REJECTED,
            INVOICE_LINE_ITEM_DELETED,
            INSURANCE_OVERRIDE,
            EMAIL_SENT,
            CALIBER_DEV_SUPPORT,
            CALIBER_DEV_FUTURE_REJECT,
            GENERIC_PERFORMED,
            GENERIC_CLEARED,
            // the FUTURE_* member clears the action of the same name above
            FUTURE_RECEIVED_RECEIVED,
            FUTURE_VALIDATED_RECEIVED,
            FUTURE_HOLD_ON_RECEIVED,
            FUTURE_POSTED_TO_GL_RECEIVED,
            FUTURE_APPROVAL_RECEIVED,
            FUTURE_DENIAL_RECEIVED,
            FUTURE_ESCALATION_RECEIVED,
            FUTURE_READY_TO_PAY_RECEIVED,
            FUTURE_INVOICE_PAID,
            FUTURE_REJECTED_RECEIVED,

            // a stage's value toggled, or left as it was
            Undefined = 40,
            ReceivedToggle,
            ReceivedNoAction,
            ValidatedToggle,
            ValidatedNoAction,
            OnHoldToggle,
            OnHoldNoAction,
            PostToGLToggle,
            PostToGLNoAction,
            APToggle,
            APNoAction,
            MgrToggle,
            MgrNoAction,
            BoardToggle,
            BoardToggleW,
            BoardNoActionW,
            RejectedToggle,
            RejectedNoAction,
            ReadyToPayToggle,
            ReadyToPayNoAction,
            Cleared,
            Reversed,
            Reset,
            Overridden,
            Created,
            LineItemRemoved,
            ToStageApproval,

            // actions that have a reversal (see APInvoiceActionABS.OppositeType)
            Invalid = 80,
            Modified,
            Approved,
            FastTrackApproval,
            Void,
            Ready,
            AdvancedApproved,
            FullyApproved,
            Rejected,
            OnHold,
            Error,
            Batch,
            PartialAdvancedApprove,
            reverseModified = 100,
            reverseApprove,
            reverseFastTrackApproval,
            reverseVoid,
            reverseReady,
            reverseAdvancedApprove,
            reverseFullyApproved,
            reverseRejected,
            reverseOnHold,
            reserveError,
            reserveBatch,
            reversePartialAdvancedApprove,

            // actions of the approval types, payment and posting (each with its reversal where one is undone)
            AutomaticApproval = 120,
            AutomaticApprovalReverse,
            ManualApproval,
            ManualApprovalReverse,
            CentralApproval,
            CentralApprovalReverse,
            PreApproval,
            PreApprovalReverse,
            Approval,
            ApprovalReverse,
            Post,
            PostReverse,
            ReadyToPayReverse,
            StageComplete,
            StageApproved,
            StagePosted,
            StageUnposted,
            UnPost,
            Unrejected,
            Resubmit,
            Valid,
            ViewedOnly,
            VoidPayment,
            Paid,
            FullPayment,
            MarkForPayment,
            NotReadyToPay,
            Payment_Created,
            APPaymentStarted,
            APPaymentApproved,
            AutoPayApproval,
            Accept,
            AccountingReview,
            ActionOnHold,
            ActionReleased,
            CCApprove,
            CFOApprove,
            FinalAuthorize,
            ChartAction,
            ExpenseReversal,
            LineItemReclassed,
            Notes,
            Paper,
            ProcessStarted,
            ReverseProcessStarted,
            ProcessType1Approved,
            ReverseProcessType1,
            ProcessType2Approved,
            ReverseProcessType2,
            Routed,
            ReverseRouted,
            ReverseApproved,
            ReverseDenied,
            GrantedPermissionToRouteButPermissionIsStillRequired,
            ReverseGrantedPermission,
            WorkFlow_Approve,
            WorkFlow_Comment,
            WorkFlow_ReadyToPay,
            // approvals by stage, as the billing files (029) name them
            APApproved,
            ManagerApproved,
            BoardApproved,

            // other names of the actions above
            Received = RECEIVED_TO_ROUTE,
            PostToGL = POSTED_TO_GL,
            Posted = POSTED_TO_GL,
            ReadyToPay = READY_TO_PAY,
            InvoicePaid = INVOICE_PAID,
            EmailSent = EMAIL_SENT,
            Denied = DENIED_PROCESS,
            Approve = Approved,
            Reject = Rejected,
            VoidInvoice = Void,
            Override = Overridden,
            Create = Created,
            // Names the 005 (Caliber) files use.
            ReadyToPayStage = READY_TO_PAY,
            NoAction = DEFAULT,
            AutoReadyToPay = 181,
            GeneralLedgerEntries = 182,
            SecondaryCertify = 183,
            // Names the program (005) uses: the same as a member above, or one no member above stands for.
            Receive = RECEIVED_TO_ROUTE,
            RTP = READY_TO_PAY,
            Verify = VALIDATED,
            ReadyToPayAutomaticViaQueue = 184,
            // The actions the memorized invoices form (005 frmMemorizedInvoices) records.
            None = DEFAULT,
            ApproveInvoice = APROVED_PROCESS,
            ManagerApproval = 185,
            BoardApproval = 186,
            AutoCheckCreated = 187,
            ReAssigned = 188,
        }

        /// <summary>The kind of a workflow stage (the step an invoice passes).</summary>
        public enum WorkFlowTypes
        {
            NA_DO_NOT_EXECUTE_ACTION = 0,
            Received,
            Validated,
            OnHold,
            PostedToGL,
            APApproveable,
            MgrApproveable,
            BoardApproveable,
            BoardApprovedW,
            ReadyToPay,
            Rejected,
            /// <summary>The ready to pay stage: the same stage type as ReadyToPay.</summary>
            ReadyToPayStage = ReadyToPay,

            // approval kinds and the stages of the newer processes
            Automatic = 20,
            Manual,
            CentralApproval,
            OwnerApproval,
            SpecialCommittee,
            APFlexibleAssigner,
            APManager,
            APPayment,
            Approve,
            Approver,
            AssignApprover,
            AssignClosure,
            ChartAcct,
            CheckRequest,
            Creator,
            Expensed,
            FinalApprover,
            Posting_Expenses,
            Processor,
            WF_StageType_Entry,

            // other names of the stages above
            Receive = Received,
            Receiving = Received,
            Validation = Validated,
            PostToGL = PostedToGL,
            APApproval = APApproveable,
            FinalApproval = APApproveable,
            Manager = MgrApproveable,
            MgrApproval = MgrApproveable,
            ManagerApproval = MgrApproveable,
            Board = BoardApproveable,
            BoardApproval = BoardApproveable,
            ReadyForAPToPay = ReadyToPay,
            Rejection = Rejected,

            // names the billing files (029) use for the approval stages
            ApApproved = APApproveable,
            ManagerApproved = MgrApproveable,
            BoardApproved = BoardApproveable,
            // Names the 005 (Caliber) files use.
            ReceivedStage = Received,
            ValidatedStage = Validated,
            APPostedStage = PostedToGL,
            APApprovedStage = APApproveable,
            MgrApprovedStage = MgrApproveable,
            BoardApprovedStage = BoardApproveable,
            // Names the program (005) uses: the same as a member above, or one no member above stands for.
            Verified = Validated,
            Posted = PostedToGL,
            ReadyToApprove = APApproveable,
            ReadyToSchedule = 40,
            ReadyToOrder = 41,
            // Names the 005 (Caliber) files use.
            Certification = Validated,
            SecondaryCertification = PostedToGL,
            Receival = Received,
            PrimaryApproval = APApproveable,
            SecondaryApproval = MgrApproveable,
            TertiaryApproval = BoardApproveable,
            ReadytoPayApproral = ReadyToPay,
            // The stage the memorized invoices form (005 frmMemorizedInvoices) waits on before posting.
            Ready_to_Post = PostedToGL,
        }

        /// <summary>How a stage stands in a process.</summary>
        public enum StageTypes
        {
            Regular = 0,
            Override,
            Hold
        }

        /// <summary>Statuses an invoice can hold besides its workflow stages.</summary>
        public enum APStatus
        {
            OnHold = 0,
            UnPaid,
            PartiallyPaid,
            FullyPaid,
            Overpaid,
            UnPosted,
            Void,
            Rejected,
            Denied,
            Draft,
            HalfHold,
            NeedsApproval,
            NeedsManualApproval,
            NeedsCentral,
            ApprovedAutomatic,
            ApprovedManual,
            ApprovedCentral,
            ApprovalAwaitingPre,
            ApprovingAwaitingPre,
            CodingAwaitingPre,
            ReadyToPayAwaitingPre,
            AwaitingApproval,
            PendingApproval,
            ApprovalComplete,
            ApprovalCompletedDenied,
            ApprovedByCreator,
            NotApprovedByCreator,
            ApprovedByProcessor,
            NotApprovedByProcessor,
            ProcessStarted,
            Unpaid = UnPaid,
            Voided = Void
        }

        /// <summary>Who rejected an invoice (RejectedByRefType column).</summary>
        public enum RejectedBy
        {
            Unknown = 0,
            Administrator,
            SoftwareSystem
        }

        /// <summary>
        /// Where a GL line came from (Source column). AR to DepositEntry keep the numbers that
        /// CaliberData's GeneralLedgerEntry.GLSources gives them.
        /// </summary>
        public enum GLSources
        {
            AR = 0,
            AP,
            GL,
            BankRec,
            OtherDep,
            DepositEntry,
            /// <summary>A plain journal entry: a transaction with no lines yet.</summary>
            General = GL
        }

        /// <summary>
        /// Payment type values of an invoice (AlmeVo.Enums.PaymentTypes, which InvoiceDetails.PaymentType
        /// holds) that mean no payment method has been chosen yet.
        /// </summary>
        public static class PaymentMethodType
        {
            /// <summary>Never set: an invoice row's PaymentTypeID 0 is read as not set.</summary>
            public const AlmeVo.Enums.PaymentTypes Unset = 0;
            /// <summary>To be determined (a scheduled payment).</summary>
            public const AlmeVo.Enums.PaymentTypes Unspecified = AlmeVo.Enums.PaymentTypes.TBD;
        }
    }

    /// <summary>
    /// The payment methods the invoice entry form (077) names, as AlmeVo.Enums.PaymentTypes values:
    /// a printed check, an electronic (ACH) file, a payment scheduled for the due date (TBD) and an
    /// advance (API) payment.
    /// </summary>
    public static class PaymentType
    {
        public const AlmeVo.Enums.PaymentTypes Check = AlmeVo.Enums.PaymentTypes.Check;
        public const AlmeVo.Enums.PaymentTypes ElectronicFile = AlmeVo.Enums.PaymentTypes.ACH;
        public const AlmeVo.Enums.PaymentTypes Pay_when_due = AlmeVo.Enums.PaymentTypes.TBD;
        public const AlmeVo.Enums.PaymentTypes Prepayment_or_PO_payment = AlmeVo.Enums.PaymentTypes.API;
    }
}
