using System;

namespace APStatic.Enums
{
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
            reversePartialAdvancedApprove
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
            ReadyToPayStage = ReadyToPay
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
            OnHold = 0
        }

        /// <summary>Who rejected an invoice (RejectedByRefType column).</summary>
        public enum RejectedBy
        {
            Unknown = 0,
            Administrator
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
}
