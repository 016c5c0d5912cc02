/*
 * Creates AP model objects and hands them back as their abstract types: workflow action records,
 * action lists, payees, payment applications, invoices, line items and recurrence objects. Every
 * CreateInvoiceAction overload funnels into WorkflowAction, which fills one APInvoiceAction; the
 * overloads that take a stage build ActionText from the action type and stage, the others take the
 * caller's text. A zero invoice, stage or user ID and an empty user name are what the overloads
 * pass when that piece is not given.
 */
using Abstracts;
using Abstracts.AP;
using Abstracts.AP.Payments;
using Abstracts.AP.Recurrence;
using Abstracts.General;
using APStatic.Enums;
using APBusiness.Models;
using APBusiness.Models.InvoiceActions;
using APBusiness.Models.Payments;
using APBusiness.Models.Recurrence;
using System;
using System.Collections.Generic;

namespace APBusiness
{
    public static class APFactory
    {
        //Workflow
        public static APInvoiceActionABS CreateInvoiceAction(int iInvoiceID, APEnums.WorkFlowActionTypes eActionType, UserConnectionABS oUserConnection, string sActionText)
        {
            // Invoice-level action with caller text; the stage ID is recorded as 0.
            return WorkflowAction(iInvoiceID, 0, oUserConnection.UserID, oUserConnection.DisplayName, eActionType, DateTime.Now, sActionText);
        }
        public static APInvoiceActionABS CreateInvoiceAction(APEnums.WorkFlowActionTypes eActionType, APStageAbs oStage)
        {
            // No user is recorded (ID 0, empty name); oStage must be non-null because StageID is
            // read here before GetActionText sees it.
            return WorkflowAction(0, oStage.StageID, 0, "", eActionType, DateTime.Now, GetActionText(eActionType, oStage));
        }
        public static APInvoiceActionABS CreateInvoiceAction(APEnums.WorkFlowActionTypes eActionType, UserConnectionABS oUserConnection, APStageAbs oStage)
        {
            // Here the stage only shapes ActionText: the stored StageID and InvoiceID are both 0.
            return WorkflowAction(0, 0, oUserConnection.UserID, oUserConnection.DisplayName, eActionType, DateTime.Now, GetActionText(eActionType, oUserConnection.DisplayName, oStage));
        }
        public static APInvoiceActionABS CreateInvoiceAction(int iInvoiceID, APEnums.WorkFlowActionTypes eActionType, int iUserID, string sUserDisplayName, string sActionText)
        {
            return WorkflowAction(iInvoiceID, 0, iUserID, sUserDisplayName, eActionType, DateTime.Now, sActionText);
        }
        public static APInvoiceActionABS CreateInvoiceAction(int iInvoiceID, APStageAbs oStage, int iUserID, string sUserDisplayName, APEnums.WorkFlowActionTypes eActionType)
        {
            return WorkflowAction(iInvoiceID, oStage.StageID, iUserID, sUserDisplayName, eActionType, DateTime.Now, GetActionText(eActionType, sUserDisplayName, oStage));
        }
        /// <summary>
        /// The only overload that lets the caller set ActionTakenDate; the others use DateTime.Now.
        /// </summary>
        public static APInvoiceActionABS CreateInvoiceAction(int iInvoiceID, APStageAbs oStage, int iUserID, string sUserDisplayName, APEnums.WorkFlowActionTypes eActionType, DateTime dtActionDate)
        {
            return WorkflowAction(iInvoiceID, oStage.StageID, iUserID, sUserDisplayName, eActionType, dtActionDate, GetActionText(eActionType, sUserDisplayName, oStage));
        }

        private static APInvoiceActionABS WorkflowAction(int iInvoiceID, int iStageID, int iUserID, string sUserDisplayName, APEnums.WorkFlowActionTypes eActionType, DateTime dtActionTakenDate, string sActionText)
        {
            // DateCreated is always the moment of creation, even when ActionTakenDate was supplied
            // by the caller.
            return new APInvoiceAction()
            {
                InvoiceID = iInvoiceID,
                StageID = iStageID,
                TakenBy = iUserID,
                TakenByUsername = sUserDisplayName,
                ActionType = eActionType,
                ActionTakenDate = dtActionTakenDate,
                ActionText = sActionText,
                DateCreated = DateTime.Now
            };
        }

        /// <summary>
        /// Builds the action description from the type and a quoted stage label; for a stage named
        /// "Manager Approval" and a non-reversal type not listed below, the result is "'Manager
        /// Approval' performed".
        /// </summary>
        private static string GetActionText(APEnums.WorkFlowActionTypes eActionType, APStageAbs oStage)
        {
            string sStageName = "";
            if (oStage != null)  { sStageName = oStage.StageName; }
            else { sStageName = eActionType.GetDescription(); }
            sStageName = "'" + sStageName + "'";

            switch (eActionType)
            {
                case APEnums.WorkFlowActionTypes.Created:
                    return "Invoice Created";
                case APEnums.WorkFlowActionTypes.LineItemRemoved:
                    return sStageName + " Line Item Removed";
                case APEnums.WorkFlowActionTypes.Overridden:
                    return sStageName + " overridden";
                case APEnums.WorkFlowActionTypes.Reset:
                    return "Override cleared";
                default:
                    string sMessage = "";
                    // Reversal types read as the stage being cleared; all other unlisted types
                    // read as performed.
                    if (APInvoiceActionABS.IsReversalType(eActionType)) { sMessage = " cleared"; }
                    else { sMessage = " performed"; }

                    sMessage = sStageName + sMessage;
                    return sMessage;
            }
        }

        private static string GetActionText(APEnums.WorkFlowActionTypes eActionType, string sUserDisplayName, APStageAbs oStage)
        {
            return GetActionText(eActionType, oStage);
        }

        /// <summary>
        /// Return empty InvoiceActionList
        /// </summary>
        public static APInvoiceActionList EmptyInvoiceActionList()
        {
            return new APInvoiceActionList();
        }

        /// <summary>
        /// Return empty InvoiceActionList containing provided actions.
        /// </summary>
        public static APInvoiceActionListABS EmptyInvoiceActionList(IEnumerable<APInvoiceActionABS> actions)
        {
            return new APInvoiceActionList(actions);
        }

        public static APPayeeAbs GetEmptyPayee()
        {
            return new APPayee();
        }

        public static AppliedPaymentAPRecordABS GetEmptyPaymentApplication()
        {
            return new AppliedPaymentAPRecord();
        }

        public static APInvoiceAbs GetEmptyInvoice()
        {
            // Unlike the other empty factories, this one fills the child objects, so InvoiceDates,
            // InvoiceDetails and LineItems start non-null and the line-item list starts empty.
            return new APInvoice()
            {
                InvoiceDates = new APInvoiceDates(),
                InvoiceDetails = new APInvoiceDetails(),
                LineItems = new List<Abstracts.AP.APInvoiceLineItemAbs>()
            };
        }

        public static APInvoiceLineItemAbs GetEmptyInvoiceLineItem()
        {
            return new APInvoiceLineItem();
        }

        public static RecurrenceABS GetEmptyRecurrence()
        {
            return new Recurrence();
        }

        public static InvoiceRecurrenceABS GetEmptyInvoiceRecurrence()
        {
            return new InvoiceRecurrence();
        }

    }
}
