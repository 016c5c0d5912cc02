/*
 * Holds one workflow action taken on an AP invoice and classifies its ActionType: which types
 * count as approvals or reversals, which post to the GL, and which reverse type pairs with each
 * forward type. OppositeType maps each forward type to its reverse and each reverse back, so
 * applying it twice returns the starting type for every mapped value, while unmapped types give
 * Invalid. Equality compares every stored property except DateCreated, and GetHashCode hashes that
 * same set, so equal actions hash alike. Subclasses supply Clone.
 */
using System;
using APStatic.Enums;

namespace Abstracts.AP
{
    [Serializable()]
    public abstract class APInvoiceActionABS : ICloneable, System.IEquatable<APInvoiceActionABS>
    {
        #region Properties

        public int ActionID { get; set; }
        public int InvoiceID { get; set; }
        public int StageID { get; set; } = 0;
        public int TakenBy { get; set; } = 0;
        public string TakenByUsername { get; set; }
        public APStatic.Enums.APEnums.WorkFlowActionTypes ActionType { get; set; }
        /// <summary>
        /// ActionTakenDate starts at a fixed date, not the current time, so an action whose date is
        /// never set keeps that value; it takes part in Equals like the other properties.
        /// </summary>
        public System.DateTime ActionTakenDate { get; set; } = new DateTime(2000, 1, 1);
        public string ActionText { get; set; } = "";
        public bool IsDeleted { get; set; } = false;
        /// <summary>
        /// DateCreated is evaluated per instance at construction as today's date with no time part.
        /// It is the one property left out of Equals and GetHashCode, so copies made on different
        /// days still compare equal.
        /// </summary>
        public System.DateTime DateCreated { get; set; } = System.DateTime.Today.Date;
        public bool IsTaken { get; set; } = false;
        public bool Reversed { get; set; } = false;
        /// <summary>
        /// Reversed true together with ReversalID 0 is what IsPendingReversal reports as pending; a
        /// nonzero ReversalID ends that state.
        /// </summary>
        public int ReversalID { get; set; } = 0;
        public int GLTransactionID { get; set; } = 0;

        #endregion

        #region Methods

        /// <summary>
        /// Delegates to the static overload, which is true only for Ready, AdvancedApproved,
        /// FullyApproved and PartialAdvancedApprove. Approved and FastTrackApproval are not in that
        /// set, so this returns false for them.
        /// </summary>
        public bool IsApprovalType()
        {
            // return whether or not the action is one of the approval types
            return IsApprovalType(this.ActionType);
        }
        /// <summary>
        /// chnge this check to see if the action type is one of the approval types
        /// </summary>
        /// <param name="workFlowActionType"></param>
        /// <returns></returns>
        public static bool IsApprovalType(APStatic.Enums.APEnums.WorkFlowActionTypes workFlowActionType)
        {
            // return whether or not the action is one of the approval types
            return workFlowActionType == APEnums.WorkFlowActionTypes.Ready
            || workFlowActionType == APEnums.WorkFlowActionTypes.AdvancedApproved
            || workFlowActionType == APEnums.WorkFlowActionTypes.FullyApproved
            || workFlowActionType == APEnums.WorkFlowActionTypes.PartialAdvancedApprove;
        }
        /// <summary>
        /// Delegates to the static overload, which is true for the twelve reverse types that
        /// OppositeType produces from forward types, including the members spelled reserveError and
        /// reserveBatch. For example, Void gives false and reverseVoid gives true.
        /// </summary>
        public bool IsReversalType()
        {
            // return whether or not the action is one of the reversal types
            return IsReversalType(this.ActionType);
        }
        /// <summary>
        /// chnge this check to see if the action type is one of the reversal types
        /// </summary>
        /// <param name="workFlowActionType"></param>
        /// <returns></returns>
        public static bool IsReversalType(APStatic.Enums.APEnums.WorkFlowActionTypes workFlowActionType)
        {
            // return whether or not the action is one of the types
            return workFlowActionType == APEnums.WorkFlowActionTypes.reverseModified
        || workFlowActionType == APEnums.WorkFlowActionTypes.reverseApprove
        || workFlowActionType == APEnums.WorkFlowActionTypes.reverseFastTrackApproval
        || workFlowActionType == APEnums.WorkFlowActionTypes.reverseReady
        || workFlowActionType == APEnums.WorkFlowActionTypes.reverseAdvancedApprove
        || workFlowActionType == APEnums.WorkFlowActionTypes.reverseFullyApproved
        || workFlowActionType == APEnums.WorkFlowActionTypes.reverseRejected
        || workFlowActionType == APEnums.WorkFlowActionTypes.reverseOnHold
        || workFlowActionType == APEnums.WorkFlowActionTypes.reserveError
        || workFlowActionType == APEnums.WorkFlowActionTypes.reserveBatch
        || workFlowActionType == APEnums.WorkFlowActionTypes.reverseVoid
        || workFlowActionType == APEnums.WorkFlowActionTypes.reversePartialAdvancedApprove;
        }
        /// <summary>
        /// True for Void and for its reversal, reverseVoid, and false for every other type,
        /// approvals included.
        /// </summary>
        public bool ShouldPostToGL()
        {
            return (this.ActionType == APEnums.WorkFlowActionTypes.Void || this.ActionType == APEnums.WorkFlowActionTypes.reverseVoid);
        }
        /// <summary>
        /// Narrower than ShouldPostToGL, since only reverseVoid qualifies. A reverseVoid action
        /// answers true to both checks, while a plain Void answers true only to ShouldPostToGL.
        /// </summary>
        public bool ShouldPostReversalToGL()
        {
            return (this.ActionType == APEnums.WorkFlowActionTypes.reverseVoid);
        }
        /// <summary>
        /// gets the opposite action type of the action type that is passed in
        /// </summary>
        /// <param name="eActionType"></param>
        /// <returns></returns>
        public static APStatic.Enums.APEnums.WorkFlowActionTypes OppositeType(APStatic.Enums.APEnums.WorkFlowActionTypes eActionType)
        {
            // figure out what the type should be and return it
            switch (eActionType)
            {
                // Each forward type maps to its reverse here, and the later cases map each reverse
                // back, so the pairs are symmetric. For example, Approved gives reverseApprove and
                // reverseApprove gives Approved.
                case APEnums.WorkFlowActionTypes.Modified:
                    return APEnums.WorkFlowActionTypes.reverseModified;

                case APEnums.WorkFlowActionTypes.Approved:
                    return APEnums.WorkFlowActionTypes.reverseApprove;

                case APEnums.WorkFlowActionTypes.FastTrackApproval:
                    return APEnums.WorkFlowActionTypes.reverseFastTrackApproval;

                case APEnums.WorkFlowActionTypes.Void:
                    return APEnums.WorkFlowActionTypes.reverseVoid;

                case APEnums.WorkFlowActionTypes.Ready:
                    return APEnums.WorkFlowActionTypes.reverseReady;

                case APEnums.WorkFlowActionTypes.AdvancedApproved:
                    return APEnums.WorkFlowActionTypes.reverseAdvancedApprove;

                case APEnums.WorkFlowActionTypes.FullyApproved:
                    return APEnums.WorkFlowActionTypes.reverseFullyApproved;

                case APEnums.WorkFlowActionTypes.Rejected:
                    return APEnums.WorkFlowActionTypes.reverseRejected;

                case APEnums.WorkFlowActionTypes.OnHold:
                    return APEnums.WorkFlowActionTypes.reverseOnHold;

                // Error and Batch pair with the members spelled reserveError and reserveBatch, and
                // IsReversalType lists them under those same names.
                case APEnums.WorkFlowActionTypes.Error:
                    return APEnums.WorkFlowActionTypes.reserveError;

                case APEnums.WorkFlowActionTypes.Batch:
                    return APEnums.WorkFlowActionTypes.reserveBatch;

                case APEnums.WorkFlowActionTypes.reverseModified:
                    return APEnums.WorkFlowActionTypes.Modified;

                case APEnums.WorkFlowActionTypes.reverseFastTrackApproval:
                    return APEnums.WorkFlowActionTypes.FastTrackApproval;

                case APEnums.WorkFlowActionTypes.reverseApprove:
                    return APEnums.WorkFlowActionTypes.Approved;

                case APEnums.WorkFlowActionTypes.reverseVoid:
                    return APEnums.WorkFlowActionTypes.Void;

                case APEnums.WorkFlowActionTypes.reverseReady:
                    return APEnums.WorkFlowActionTypes.Ready;

                case APEnums.WorkFlowActionTypes.reverseAdvancedApprove:
                    return APEnums.WorkFlowActionTypes.AdvancedApproved;

                case APEnums.WorkFlowActionTypes.reverseFullyApproved:
                    return APEnums.WorkFlowActionTypes.FullyApproved;

                case APEnums.WorkFlowActionTypes.reverseRejected:
                    return APEnums.WorkFlowActionTypes.Rejected;

                case APEnums.WorkFlowActionTypes.reverseOnHold:
                    return APEnums.WorkFlowActionTypes.OnHold;

                case APEnums.WorkFlowActionTypes.reserveError:
                    return APEnums.WorkFlowActionTypes.Error;

                case APEnums.WorkFlowActionTypes.reserveBatch:
                    return APEnums.WorkFlowActionTypes.Batch;

                // PartialAdvancedApprove and its reverse come last but pair the same way as the
                // others, in both directions.
                case APEnums.WorkFlowActionTypes.PartialAdvancedApprove:
                    return APEnums.WorkFlowActionTypes.reversePartialAdvancedApprove;

                case APEnums.WorkFlowActionTypes.reversePartialAdvancedApprove:
                    return APEnums.WorkFlowActionTypes.PartialAdvancedApprove;
                // Any type without a pair, Invalid included, maps to Invalid, so callers get
                // Invalid rather than an exception for a type that has no opposite.
                default:
                    return APEnums.WorkFlowActionTypes.Invalid;
            }
        }
        /// <summary>
        /// gets the opposite action type of the current action type
        /// </summary>
        /// <returns></returns>
        public APStatic.Enums.APEnums.WorkFlowActionTypes OppositeType()
        {
            // Uses this action's ActionType. The result is only a type value, and this action is
            // left unchanged.
            return OppositeType(this.ActionType);
        }
        /// <summary>
        /// checks if the action is waiting to be reversed
        /// </summary>
        /// <returns></returns>
        public bool IsPendingReversal()
        {
            // True only when the action is flagged Reversed but no ReversalID has been recorded.
            // For example, Reversed true with ReversalID 0 gives true, while ReversalID 57 or
            // Reversed false gives false.
            return (this.Reversed && this.ReversalID == 0);
        }

        #endregion

        #region Overrides

        /// <summary>
        /// Accepts only objects whose runtime type derives from this class, and null or any other
        /// type gives false without calling the typed overload. Because the class is abstract,
        /// every instance of this family passes the check, including one of a different subclass.
        /// </summary>
        public override bool Equals(object obj)
        {
            return (obj != null && obj.GetType().IsSubclassOf(typeof(APInvoiceActionABS)) && this.Equals((APInvoiceActionABS)obj));
        }
        public bool Equals(APInvoiceActionABS oAction)
        {
            // remove the objects to which we dont have polmorphism
            if (oAction == null)
                return false;

            // Compares the ids, user fields, ActionType, ActionTakenDate, text, flags and the
            // reversal and GL links one by one. Strings use ordinal ==, so null equals null and
            // case matters, and dates must match to the tick.
            return this.ActionID == oAction.ActionID
            && this.InvoiceID == oAction.InvoiceID
            && this.StageID == oAction.StageID
            && this.TakenBy == oAction.TakenBy
            && this.TakenByUsername == oAction.TakenByUsername
            && this.ActionType == oAction.ActionType
            && this.ActionTakenDate == oAction.ActionTakenDate
            && this.ActionText == oAction.ActionText
            && this.IsDeleted == oAction.IsDeleted
            && this.IsTaken == oAction.IsTaken
            && this.Reversed == oAction.Reversed
            && this.ReversalID == oAction.ReversalID
            && this.GLTransactionID == oAction.GLTransactionID;
        }
        public override int GetHashCode()
        {
            // Combines the same properties Equals compares, in declaration order: each step
            // multiplies the running value by a fixed constant and adds the next field's hash. The
            // unchecked wrapper is needed because the constant seed times the multiplier overflows
            // int, which the compiler would otherwise reject as a constant expression. Strings
            // hash through EqualityComparer<string>.Default, which gives 0 for null.
            return (((((((((((unchecked(626876364 * -1521134295 + ActionID.GetHashCode()) * -1521134295 + InvoiceID.GetHashCode()) * -1521134295 + StageID.GetHashCode()) * -1521134295 + TakenBy.GetHashCode()) * -1521134295 + System.Collections.Generic.EqualityComparer<string>.Default.GetHashCode(TakenByUsername)) * -1521134295 + ActionType.GetHashCode()) * -1521134295 + ActionTakenDate.GetHashCode()) * -1521134295 + System.Collections.Generic.EqualityComparer<string>.Default.GetHashCode(ActionText)) * -1521134295 + IsDeleted.GetHashCode()) * -1521134295 + IsTaken.GetHashCode()) * -1521134295 + Reversed.GetHashCode()) * -1521134295 + ReversalID.GetHashCode()) * -1521134295 + GLTransactionID.GetHashCode();
        }
        #endregion

        #region Abstract Methods

        /// <summary>
        /// Each subclass returns its own copy; nothing here decides how deep that copy goes.
        /// </summary>
        public abstract object Clone();

        #endregion
    }
}
