/*
 * Turns a workflow action type into the matching invoice action object, and rebuilds stored
 * actions from database rows. CreateAction picks the subclass by action type and copies the
 * invoice, user, stage and date onto it. It then builds the display text from the stage name, a
 * verb phrase and the user's display name. Most types come in pairs with a FUTURE_ counterpart
 * that shares one branch. LoadFromDataRow keeps only GL-post actions as their own subclass and
 * loads every other type as a generic action. The list helpers wrap actions in an action list.
 */
using System;
using System.Collections.Generic;
using System.Data;
using Abstracts.AP;
using APStatic.Enums;

namespace APBusiness.Models.InvoiceActions
{
    [Serializable]
    public class APAFactory : APAFactoryABS
    {
        /// <summary>
        /// Each branch sets the date, type, user and invoice, then the text. In a paired branch the
        /// first type gets "' performed by " and its FUTURE_ pair gets "' cleared by ". For
        /// example, HOLD_ON on a stage named Review for display name X gives "'Review' performed by
        /// X", and FUTURE_HOLD_ON_RECEIVED gives "'Review' cleared by X". Every branch except
        /// DEFAULT and EMAIL_SENT reads oStage, so oStage must be non-null for those types.
        /// </summary>
        public override APInvoiceActionABS CreateAction(int iInvoiceID, APStageAbs oStage, APEnums.WorkFlowActionTypes eActionType, int iUserID, string sUserDisplayName, DateTime dtRelevantDate)
        {
            // Holds the verb phrase placed between the stage name and the user; the empty start
            // value is overwritten before each use.
            var sActionText = "";
            // Passed to CreateApprovalAction, where true gives "' performed by " and false gives
            // "' cleared by ".
            var bApproved = false;
            
            switch (eActionType)
            {
                // Creation entry: fixed text and stage 0, and oStage is not read, so it may be
                // null for this type.
                case APEnums.WorkFlowActionTypes.DEFAULT:
                    return new APAGeneric
                    {
                        ActionTakenDate = dtRelevantDate,
                        ActionType = eActionType,
                        ActionText = "Invoice Created",
                        TakenBy = iUserID,
                        StageID = 0,
                        InvoiceID = iInvoiceID
                    };
                case APEnums.WorkFlowActionTypes.APROVED_PROCESS:
                case APEnums.WorkFlowActionTypes.FUTURE_APPROVAL_RECEIVED:
                    // Only the non-FUTURE type of the pair sets the flag, so
                    // FUTURE_APPROVAL_RECEIVED reads "cleared by".
                    if (eActionType == APEnums.WorkFlowActionTypes.APROVED_PROCESS)
                        bApproved = true;
                    return CreateApprovalAction(eActionType, iUserID, sUserDisplayName, oStage, iInvoiceID, bApproved, dtRelevantDate);

                case APEnums.WorkFlowActionTypes.DENIED_PROCESS:
                case APEnums.WorkFlowActionTypes.FUTURE_DENIAL_RECEIVED:
                    // Denials and escalations follow the same rule: the flag only picks the verb
                    // phrase, so DENIED_PROCESS still yields an APAApproval whose text reads "'
                    // performed by ".
                    if (eActionType == APEnums.WorkFlowActionTypes.DENIED_PROCESS)
                        bApproved = true;
                    return CreateApprovalAction(eActionType, iUserID, sUserDisplayName, oStage, iInvoiceID, bApproved, dtRelevantDate);

                case APEnums.WorkFlowActionTypes.ESCALATED_PROCESS:
                case APEnums.WorkFlowActionTypes.FUTURE_ESCALATION_RECEIVED:
                    if (eActionType == APEnums.WorkFlowActionTypes.ESCALATED_PROCESS)
                        bApproved = true;
                    return CreateApprovalAction(eActionType, iUserID, sUserDisplayName, oStage, iInvoiceID, bApproved, dtRelevantDate);
                
                case APEnums.WorkFlowActionTypes.INVOICE_LINE_ITEM_DELETED:
                    // Line-item removal has a single text form, for example "'Review' - Line Item
                    // Removed By: X", and no paired type.
                    return new APALineItemRemoved
                    {
                        ActionTakenDate = dtRelevantDate,
                        ActionType = eActionType,
                        TakenBy = iUserID,
                        StageID = oStage.StageID,
                        InvoiceID = iInvoiceID,
                        ActionText = "'" + oStage.StageName + "' - Line Item Removed By: "
                                     + sUserDisplayName
                    };

                case APEnums.WorkFlowActionTypes.HOLD_ON:
                case APEnums.WorkFlowActionTypes.FUTURE_HOLD_ON_RECEIVED:
                    // The subclass chosen here is the type a caller sees, while ActionType keeps
                    // the exact enum value, including the FUTURE_ variant.
                    var c = new APAOnHold
                    {
                        ActionTakenDate = dtRelevantDate,
                        ActionType = eActionType,
                        TakenBy = iUserID,
                        StageID = oStage.StageID,
                        InvoiceID = iInvoiceID
                    };
                    sActionText = eActionType == APEnums.WorkFlowActionTypes.HOLD_ON ? "' performed by " : "' cleared by ";
                    c.ActionText = "'" + oStage.StageName + sActionText + sUserDisplayName;
                    return c;

                case APEnums.WorkFlowActionTypes.INVOICE_PAID:
                case APEnums.WorkFlowActionTypes.FUTURE_INVOICE_PAID:

                    // The paid, GL-post, ready-to-pay, received, rejected and validated branches
                    // repeat the hold pattern, each with its own subclass.
                    var g = new APAInvoicePaid{ActionTakenDate = dtRelevantDate,
                        ActionType = eActionType, TakenBy = iUserID,
                        StageID = oStage.StageID, InvoiceID = iInvoiceID};

                    sActionText = eActionType == APEnums.WorkFlowActionTypes.INVOICE_PAID ? "' performed by " : "' cleared by ";
                    g.ActionText = "'" + oStage.StageName + sActionText + sUserDisplayName;
                    return g;


                case APEnums.WorkFlowActionTypes.POSTED_TO_GL:
                case APEnums.WorkFlowActionTypes.FUTURE_POSTED_TO_GL_RECEIVED:
                    // Only this branch creates APAPostToGL, the subclass that can post GL
                    // transactions and reverse them.
                    var h = new APAPostToGL
                    {
                        ActionTakenDate = dtRelevantDate,
                        ActionType = eActionType,
                        TakenBy = iUserID,
                        StageID = oStage.StageID,
                        InvoiceID = iInvoiceID
                    };
                    sActionText = eActionType == APEnums.WorkFlowActionTypes.POSTED_TO_GL ? "' performed by " : "' cleared by ";
                    h.ActionText = "'" + oStage.StageName + sActionText + sUserDisplayName;

                    return h;
                case APEnums.WorkFlowActionTypes.READY_TO_PAY:
                case APEnums.WorkFlowActionTypes.FUTURE_READY_TO_PAY_RECEIVED:
                    var i = new APAReadyToPay {
                        ActionTakenDate = dtRelevantDate,ActionType = eActionType,
                        TakenBy = iUserID,StageID = oStage.StageID,InvoiceID = iInvoiceID};

                    sActionText = eActionType == APEnums.WorkFlowActionTypes.READY_TO_PAY ? "' performed by " : "' cleared by ";
                    i.ActionText = "'" + oStage.StageName + sActionText + sUserDisplayName;
                    return i;
                case APEnums.WorkFlowActionTypes.RECEIVED_TO_ROUTE:
                case APEnums.WorkFlowActionTypes.FUTURE_RECEIVED_RECEIVED:
                    var j = new APAReceived {ActionTakenDate = dtRelevantDate, ActionType = eActionType,
                        TakenBy = iUserID, StageID = oStage.StageID,InvoiceID = iInvoiceID};
                    sActionText = eActionType == APEnums.WorkFlowActionTypes.RECEIVED_TO_ROUTE ? "' performed by " : "' cleared by ";
                    j.ActionText = "'" + oStage.StageName + sActionText + sUserDisplayName;
                    return j;
                case APEnums.WorkFlowActionTypes.REJECTED:
                case APEnums.WorkFlowActionTypes.FUTURE_REJECTED_RECEIVED:
                    var k = new APARejected{ActionTakenDate = dtRelevantDate,ActionType = eActionType,
                        TakenBy = iUserID,StageID = oStage.StageID,InvoiceID = iInvoiceID};
                    sActionText = eActionType == APEnums.WorkFlowActionTypes.REJECTED ? "' performed by " : "' cleared by ";
                    k.ActionText = "'" + oStage.StageName + sActionText + sUserDisplayName;
                    return k;
                case APEnums.WorkFlowActionTypes.VALIDATED:
                case APEnums.WorkFlowActionTypes.FUTURE_VALIDATED_RECEIVED:
                    var l = new APAValidated {ActionTakenDate = dtRelevantDate,
                        ActionType = eActionType, TakenBy = iUserID,
                        StageID = oStage.StageID, InvoiceID = iInvoiceID};
                    sActionText = eActionType == APEnums.WorkFlowActionTypes.VALIDATED ? "' performed by " : "' cleared by ";
                    l.ActionText = "'" + oStage.StageName + sActionText + sUserDisplayName;
                    return l;

                // This type produces no action, so the caller gets null here, just as it does for
                // unknown types.
                case APEnums.WorkFlowActionTypes.CALIBER_DEV_FUTURE_REJECT:
                    return null;
                case APEnums.WorkFlowActionTypes.INSURANCE_OVERRIDE:
                    var m = new APAInsuranceOverride { ActionTakenDate = dtRelevantDate,
                        ActionType = eActionType, TakenBy = iUserID,
                        StageID = oStage.StageID, InvoiceID = iInvoiceID};
                    // This type has no paired variant, so its text always reads "performed by".
                    sActionText = "' performed by ";
                    m.ActionText = "'" + oStage.StageName + sActionText + sUserDisplayName;
                    return m;
                // Like DEFAULT, this branch uses fixed text and stage 0 and leaves oStage unread.
                case APEnums.WorkFlowActionTypes.EMAIL_SENT:
                    return new APAGeneric {
                        ActionTakenDate = dtRelevantDate,ActionType = eActionType,
                        ActionText = "Email Sent to Payee",TakenBy = iUserID,StageID = 0, InvoiceID = iInvoiceID};
                case APEnums.WorkFlowActionTypes.CALIBER_DEV_SUPPORT:
                    var p = new APACaliberSupport {ActionTakenDate = dtRelevantDate,
                        ActionType = eActionType, TakenBy = iUserID,
                        StageID = oStage.StageID, InvoiceID = iInvoiceID};
                    sActionText = "' performed by ";
                    // The text ends with a fixed label and a trailing space in place of
                    // sUserDisplayName, which this branch does not use; TakenBy still records
                    // iUserID.
                    p.ActionText = "'" + oStage.StageName + sActionText + "Caliber Support ";
                    return p;
                case APEnums.WorkFlowActionTypes.GENERIC_PERFORMED:
                case APEnums.WorkFlowActionTypes.GENERIC_CLEARED:
                    var b = new APAGeneric
                    {
                        ActionTakenDate = dtRelevantDate,
                        ActionType = eActionType,
                        TakenBy = iUserID,
                        StageID = oStage.StageID,
                        InvoiceID = iInvoiceID
                    };
                    sActionText = eActionType == APEnums.WorkFlowActionTypes.GENERIC_PERFORMED ? "' performed by " : "' cleared by ";
                    b.ActionText = "'" + oStage.StageName + sActionText + sUserDisplayName;
                    return b;
                // Any type without a case returns null, so a new enum value needs a case here to
                // produce an action.
                default:
                    return null;
            }
        }

        /// <summary>
        /// Both list helpers return the concrete list behind its abstract type; the overload below
        /// copies the given actions into the new list.
        /// </summary>
        public APInvoiceActionListABS CreateInvoiceActionList()
        {
            return new Models.InvoiceActions.APInvoiceActionList();
        }

        public APInvoiceActionListABS CreateInvoiceActionList(IEnumerable<APInvoiceActionABS> actions)
        {
            return new Models.InvoiceActions.APInvoiceActionList(actions);
        }

        /// <summary>
        /// Shared by the approve, deny and escalate pairs. It always builds an APAApproval and
        /// keeps the exact ActionType, so these kinds are told apart by that value and not by the
        /// class.
        /// </summary>
        private APInvoiceActionABS CreateApprovalAction(APEnums.WorkFlowActionTypes eActionType, int iUserID, string sUserDisplayName, APStageAbs oStage, int iInvoiceID, bool bApproved, DateTime dtActionDate)
        {
            var a = new APAApproval();
            string sActionText;
            a.ActionTakenDate = dtActionDate;
            a.ActionType = eActionType;
            a.TakenBy = iUserID;
            a.StageID = oStage.StageID;
            a.InvoiceID = iInvoiceID;

            // Example: with bApproved true, stage Review and user X, the text is "'Review'
            // performed by X".
            sActionText = bApproved ? "' performed by " : "' cleared by ";
            a.ActionText = "'" + oStage.StageName + sActionText + sUserDisplayName;
            
            return a;
        }

        /// <summary>
        /// Rebuilds a stored action from a row. Each cast needs its column present, non-null and of
        /// the exact type: ActionType a byte, the IDs Int32, Reversed a bool, and DateActionTaken a
        /// string parsed by Convert.ToDateTime under the current culture. If any of these fails,
        /// the method throws. Only DateCreated may be null or unparsable, in which case the
        /// property keeps its default.
        /// </summary>
        public APInvoiceActionABS LoadFromDataRow(DataRow dr)
        {
            APAPostToGL b;
            APAGeneric a;
            // The unboxing goes through byte first, so the column must hold a byte value, not an
            // int.
            APEnums.WorkFlowActionTypes iActionType = (APEnums.WorkFlowActionTypes)(byte)dr["ActionType"];

            // Only GL-post types load as APAPostToGL and so keep their posting behaviour; every
            // other type, approvals included, comes back as APAGeneric.
            if (iActionType == APEnums.WorkFlowActionTypes.POSTED_TO_GL || iActionType == APEnums.WorkFlowActionTypes.FUTURE_POSTED_TO_GL_RECEIVED)
            {
                b = new APAPostToGL();
                b.ActionID = (Int32)dr["ActionID"];
                b.ActionTakenDate = Convert.ToDateTime((string)dr["DateActionTaken"]);
                b.ActionText = (string)dr["ActionText"];
                b.ActionType = (APEnums.WorkFlowActionTypes)(int)(byte)dr["ActionType"];
                b.InvoiceID = (Int32)dr["InvoiceID"];
                // Every action loaded from a row is marked as taken.
                b.IsTaken = true;
                b.Reversed = (bool)dr["Reversed"];

                b.StageID = (Int32)dr["StageID"];
                b.TakenBy = (Int32)dr["TakenBy"];
                b.ReversalID = (Int32)dr["ReversalID"];
                b.GLTransactionID = (Int32)dr["GLTransactionID"];
                b.TakenByUsername = (string) dr["TakenByEmployeeName"];

                DateTime dtCreated;
                // DateCreated is set only when the column is non-null and its text parses;
                // otherwise the property keeps its default.
                if (dr["DateCreated"] != DBNull.Value && DateTime.TryParse(dr["DateCreated"].ToString(), out dtCreated))
                {
                    b.DateCreated = dtCreated;
                }
                return b;
            }
            // Reads the same columns as above, for all other action types.
            a = new APAGeneric();
            a.ActionID = (Int32)dr["ActionID"];
            a.ActionTakenDate = Convert.ToDateTime((string)dr["DateActionTaken"]);
            a.ActionText = (string)dr["ActionText"];
            a.ActionType = (APEnums.WorkFlowActionTypes)(int)(byte)dr["ActionType"];
            a.InvoiceID = (Int32)dr["InvoiceID"];
            a.IsTaken = true;
            a.Reversed = (bool)dr["Reversed"];
            a.ReversalID = (Int32)dr["ReversalID"];
            a.StageID = (Int32)dr["StageID"];
            a.TakenBy = (Int32)dr["TakenBy"];
            a.TakenByUsername = (string) dr["TakenByEmployeeName"];
            a.GLTransactionID = (Int32)dr["GLTransactionID"];

            DateTime dtCreatedX;
            if (dr["DateCreated"] != DBNull.Value && DateTime.TryParse(dr["DateCreated"].ToString(), out dtCreatedX))
            {
                a.DateCreated = dtCreatedX;
            }
            return a;
        }
    }
}
