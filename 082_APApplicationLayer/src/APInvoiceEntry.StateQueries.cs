using Abstracts.AP;
using Abstracts.General;
using APStatic.Enums;
using APUtilities.Models;
using APFunctions;
using System;
using System.Collections.Generic;
using System.Linq;
using static AlmeVo.Enums;
using AlmeVo;
using WorkFlowActionTypes = APStatic.Enums.APEnums.WorkFlowActionTypes;

namespace APApplicationLayer
{
    /// <summary>
    /// Holds the business logic for the Invoice Entry page.
    /// </summary>
    public partial class APInvoiceEntry
    {
        #region Functions
        private bool ShouldISaveThisLineItem(APInvoiceLineItemAbs ili)
        {
            try
            {
                // A line that was never saved (ID 0) and is already deleted has nothing to
                // persist.
                if (ili.LineItemID == 0 && ili.ObjectState == ObjectStates.Deleted)
                {
                    return false;
                }
                if (ili.ObjectState == ObjectStates.NoChange)
                {
                    //we don't save, only load these.
                    return false;
                }
                // New, modified and deleted saved lines are all passed on to be saved.
                return true;
            }
            catch
            {
                throw;
            }
        }
        /// <summary>
        /// Return the current process (invoice first, then company). Throw an exception if both are null.
        /// </summary>
        public APWorkFlowProcessAbs GetProcess()
        {
            try
            {
                // The invoice's own process takes priority over the client default held in
                // Process.
                if (Invoice != null && Invoice.Process != null)
                {
                    return Invoice.Process; 
                }
                else if (Process != null)
                {
                    return Process;
                }
                // Callers must handle this exception when neither the invoice nor the client has a
                // process.
                throw new InvalidOperationException("Workflow process does not exist for the invoice or client.");
            }
            catch
            {
                throw;
            }
        }
        /// <summary>
        /// Get the client's default process. 
        /// </summary>
        public APWorkFlowProcessAbs GetClientProcess()
        {
            try
            {
                return Process;
            }
            catch
            {
                throw;
            }
        }
        /// <summary>
        /// Get the statuses of all actions in the current invoice (could be the process OR the client).
        /// </summary>
        public List<APInvoiceGenericStatusAbs> AllInvoiceStatuses() 
        {
            try
            {
                return new InvoiceFunctions().InvoiceStatuses(Invoice);
            }
            catch
            {
                throw;
            }
        }
        /// <summary>
        /// Is this invoice eligible to get a check?
        /// </summary>
        public bool IsThisInvoiceReadyToPay()
        {
            try
            {
                // The result depends on how InvoiceFunctions weighs FinalAuthorize against
                // MarkForPayment for this invoice.
                return new InvoiceFunctions().IsThisActionTrue(Invoice,
                    WorkFlowActionTypes.FinalAuthorize,
                    WorkFlowActionTypes.MarkForPayment);
            }
            catch
            {
                throw;
            }
        }
        /// <summary>
        /// Is the invoice posted? This should not be confused with posted to GL.
        /// </summary>
        public bool IsThisInvoicePosted()
        {
            try
            {
                // This pairs the Posted and UnPost workflow actions. It is separate from GL
                // posting.
                return new InvoiceFunctions().IsThisActionTrue(Invoice,
                    WorkFlowActionTypes.Posted,
                    WorkFlowActionTypes.UnPost);
            }
            catch
            {
                throw;
            }
        }
        /// <summary>
        /// Does another invoice for this client and payee already use this invoice number?
        /// </summary>
        public bool IsInvoiceNumberDuplicate(int iClientID, int iPayeeID, ObjectTypes ePayeeType, string sInvoiceNumber, ErrorHelperABS helper)
        {
            try
            {
                // A missing client, payee, invoice or number never counts as a duplicate, so no
                // database call is made in those cases.
                if (iClientID == 0 || iPayeeID == 0 || Invoice == null || string.IsNullOrWhiteSpace(sInvoiceNumber))
                {
                    return false;
                }
                // The current InvoiceID is passed in so the invoice being edited is not matched
                // against itself.
                int iInvoiceID = Invoice.InvoiceID;
                return new LoadFunctionsBusiness(APConn).IsInvoiceNumberDuplicate(iClientID, iPayeeID, ePayeeType, iInvoiceID, sInvoiceNumber, helper);
            }
            catch
            {
                throw;
            }
        }
        /// <summary>
        /// Did the helper have any problems after intializing the page?
        /// </summary>
        public bool ValidateHelper(ErrorHelperABS helper)
        {
            try
            {
                if (helper.SomethingWrong)
                {
                    // When the helper reports a problem, CurrentLoadValue is reset to 0 before the
                    // page is marked invalid.
                    this.CurrentLoadValue = 0;
                    return false;
                }
                return true;
            }
            catch
            {
                throw;
            }
        }
        /// <summary>
        /// Load the correct dataset into the PaymentTypes property once the Payee is finally actioned upon.
        /// </summary>
        private void LoadPaymentTypes(APPayeeAbs selPayee, int iAllowedTypesBinary, bool bEnableCentralDisbursing, int iClientID)
        {
            try
            {
                // A null payee leaves iPayeeAllowedTypes at 0, which TestPaymentType reads as no
                // payee limit.
                int iPayeeAllowedTypes = 0;
                if (selPayee != null)
                {
                    iPayeeAllowedTypes = selPayee.AllowedPaymentTypes;
                }

                List<DisplayObj> AllowedTypesList = new List<DisplayObj>();
                bool bContainsCentralDisbursing = false;

                // The list follows the declaration order of the PaymentTypes enum, so reordering
                // that enum changes the order in the dropdown.
                foreach (PaymentTypes eType in Enum.GetValues(typeof(PaymentTypes)))
                {
                    bool bShouldIAdd = false;
                    // Check and ManualCheck are always listed, whatever the bitmasks hold.
                    // CentralDisbursing depends only on bEnableCentralDisbursing. Every other type
                    // has to pass both the company mask and the payee mask.
                    if (eType == AlmeVo.Enums.PaymentTypes.Check || eType == AlmeVo.Enums.PaymentTypes.ManualCheck)
                    {
                        //Include Check and ManualCheck (-1).
                        bShouldIAdd = true;
                    }
                    else if (eType == AlmeVo.Enums.PaymentTypes.CentralDisbursing)
                    {
                        if (bEnableCentralDisbursing)
                        {
                            bShouldIAdd = true;
                            bContainsCentralDisbursing = true;
                        }
                    }
                    else if (TestPaymentType(eType, iAllowedTypesBinary, iPayeeAllowedTypes))
                    {
                        bShouldIAdd = true;
                    }

                    if (bShouldIAdd)
                    {
                        string sDescription = GetEnumDescription(eType);
                        DisplayObj dispTemp = new DisplayObj((int)eType, sDescription);
                        AllowedTypesList.Add(dispTemp);
                    }
                }

                // The list is reordered only when CentralDisbursing was added. Otherwise it keeps
                // enum order.
                if (bContainsCentralDisbursing)
                {
                    //The client can override what central disbursing should be at the top of the list (forcing the default).
                    List<DisplayObj> OverrideList = new List<DisplayObj>();
                    // CentralDisbursing moves to the top only when a positive client ID resolves
                    // to a client with EnableCentralDisbursing set. If not, it is dropped from the
                    // list entirely, because the loop below skips it.
                    if (iClientID > 0)
                    {
                        APClientDisplayAbs client = this.GetClient(iClientID);
                        if (client != null && client.EnableCentralDisbursing)
                        {
                            //If the client's allowed payment types doesn't contain it, this list will just be empty.
                            foreach (DisplayObj paymentType in AllowedTypesList)
                            {
                                if (paymentType.ID == (int)AlmeVo.Enums.PaymentTypes.CentralDisbursing)
                                {
                                    OverrideList.Add(paymentType);
                                }
                            }
                        }
                    }
                    //add all non-centrals these second so the 'Not Assigned' is at the top.
                    foreach (DisplayObj paymentType in AllowedTypesList)
                    {
                        if (paymentType.ID != (int)AlmeVo.Enums.PaymentTypes.CentralDisbursing)
                        {
                            OverrideList.Add(paymentType);
                        }
                    }
                    // The final list holds each remaining entry once, and non-central entries keep
                    // their relative order.
                    AllowedTypesList = OverrideList;
                }
                PaymentTypes = AllowedTypesList;
            }
            catch
            {
                throw;
            }
        }
        /// <summary>
        /// Do both the management company and the payee allow this payment type?
        /// </summary>
        private bool TestPaymentType(PaymentTypes eType, int iMgmtCoAllowedTypes, int iPayeeAllowedTypes)
        {
            try
            {
                // The management company's bits are tested first, and the payee's bits are tested
                // only when iPayeeAllowedTypes is above 0. A payee value of 0 means the payee adds
                // no limit, so the company's setting alone decides.
                if (AllowThisAPPaymentType(eType, iMgmtCoAllowedTypes))
                {
                    //management co allows this payment type.
                    if (iPayeeAllowedTypes > 0)
                    {
                        //it only matters what the payee options are [AAL and CHK] don't go through this.
                        return AllowThisAPPaymentType(eType, iPayeeAllowedTypes);
                    }
                    return true;
                }
                return false;
            }
            catch
            {
                throw;
            }
        }
        /// <summary>
        /// Get the description of a particular payment type enum.
        /// </summary>
        private string GetEnumDescription(PaymentTypes value)
        {
            try
            {
                try
                {
                    // GetMember is looked up by name, so this relies on the value being a named
                    // enum member. Any exception is caught below.
                    var descriptionAttributes = typeof(PaymentTypes).GetMember(value.ToString())[0].GetCustomAttributes(typeof(System.ComponentModel.DescriptionAttribute), false);
                    string sDescription = "";
                    if (descriptionAttributes.Length != 0)
                    {
                        sDescription = ((System.ComponentModel.DescriptionAttribute)descriptionAttributes[0]).Description;
                    }
                    else
                    {
                        sDescription = value.ToString();
                    }
                    return sDescription;
                }
                catch
                {
                    // A lookup failure yields the text "ERROR" as the description rather than
                    // stopping the whole list from loading.
                    return "ERROR";
                }
            }
            catch
            {
                throw;
            }
        }
        /// <summary>
        /// This will calculate the necessary budget data from the given account.
        /// </summary>
        public APAccountBudgetInfoABS LoadGLAccountBudgetInfo(AccountDisplayObjABS oAccount, ErrorHelperABS helper)
        {
            try
            {
                return new LoadFunctionsBusiness(APConn).LoadGLAccountBudgetInfo(oAccount, helper);
            }
            catch
            {
                throw;
            }
        }
        /// <summary>
        /// Has this invoice been posted?
        /// </summary>
        private bool AmIPosted()
        {
            try
            {
                if (OldInvoice != null && OldInvoice.Actions != null)
                {
                    int iPostCount = OldInvoice.Actions.Where<APInvoiceActionABS>(s => s.ActionType == WorkFlowActionTypes.Posted).Count();
                    //2013.11.20 - Why check for Bulk Import? That action is never saved or loaded from the database.
                    int iUnPostCount = OldInvoice.Actions.Where<APInvoiceActionABS>(s => s.ActionType == WorkFlowActionTypes.UnPost).Count();
                    // Posted and UnPost actions are counted rather than checking the latest one,
                    // so post, unpost, post gives 2 > 1, which is posted, while post, unpost gives
                    // 1 > 1, which is not. With no OldInvoice or no actions the result is false.
                    return iPostCount > iUnPostCount;
                }
                return false;
            }
            catch
            {
                throw;
            }
        }
        /// <summary>
        /// Do we need to repost the expense after the lineitems total has changed?
        /// </summary>
        private bool DoWeNeedToRepostExpense(decimal decLineItemsTotal)
        {
            try
            {
                if (AmIPosted())
                {
                    // Nothing is reposted unless OldInvoice already shows a net post. From here
                    // bNeed only ever goes from false to true, so the checks below can set it but
                    // never clear it.
                    bool bNeed = false;
                    //If the Line Item Total hasn't changed, check to see if the Amount on the form is different. This would signify another line item was added.
                    if (Invoice.InvoiceDetails.Amount > 0.0M && Invoice.InvoiceDetails.Amount != decLineItemsTotal)
                    {
                        bNeed = true;
                    }
                    // Deleted lines are skipped. A line with LineItemID 0 is new and not yet
                    // saved, so it always forces a repost and ends the loop.
                    foreach (APInvoiceLineItemAbs ali in Invoice.LineItems.Where<APInvoiceLineItemAbs>(l => !l.IsDeleted))
                    {
                        if (ali.LineItemID == 0)
                        {
                            bNeed = true;
                            break;
                        }
                        // Line items are paired with OldInvoice by LineItemID. A saved line with
                        // no match in OldInvoice triggers nothing here.
                        if (!bNeed)
                        {
                            //If we already encountered one that needs reposting, then don't bother checking.
                            foreach (APInvoiceLineItemAbs ali_old in OldInvoice.LineItems)
                            {
                                if (ali_old.LineItemID == ali.LineItemID)
                                {
                                    if (ali.Amount != ali_old.Amount)
                                    {
                                        bNeed = true;
                                        break;
                                    }
                                    // The account is compared only when the current line has an
                                    // ExpenseGLAccount, so clearing the account on a line does not
                                    // by itself force a repost.
                                    if (ali.ExpenseGLAccount != null && (ali_old.ExpenseGLAccount == null || ali.ExpenseGLAccount.AccountID != ali_old.ExpenseGLAccount.AccountID))
                                    {
                                        bNeed = true;
                                        break;
                                    }
                                    if (ali.CostCenterID != ali_old.CostCenterID)
                                    {
                                        bNeed = true;
                                        break;
                                    }
                                    if (ali.VendorCredit != ali_old.VendorCredit)
                                    {
                                        bNeed = true;
                                        break;
                                    }
                                }
                            }
                        }
                    }

                    //no marks in the line item fields were found to require a repost.
                    if (!bNeed && Invoice.Process != null && Invoice.Process.Stages != null)
                    {
                        //if the Posted Stage does not exist, an error should have punched out a lot earlier. This is a backup.
                        APStageAbs stage = Invoice.Process.Stages.Where<APStageAbs>(s => s.WorkFlowActionType() == WorkFlowActionTypes.Posted).FirstOrDefault();
                        // With no Posted stage the stage check is skipped and bNeed keeps the
                        // value the line item checks gave it.
                        if (stage != null)
                        {
                            //save posted action data to a temporary variable, just so we can see what that action responded to (if it needs debugging).
                            APInvoiceActionABS actTemp =  Invoice.Actions.Where<APInvoiceActionABS>(a => (a.ActionType == stage.WorkFlowActionType()) && ((!a.Reversed) || (a.Reversed && a.ReversalID == 0)) && (a.ActionTakenDate != stage.LastActionTaken)).FirstOrDefault();
                            // A Posted action counts when it is not reversed, or was reversed with
                            // a ReversalID of 0, and its ActionTakenDate differs from the Posted
                            // stage's LastActionTaken. One such action is enough to force a repost
                            // even when no line item changed.
                            if (Invoice.Actions.Any<APInvoiceActionABS>(a => (a.ActionType == stage.WorkFlowActionType()) && ((!a.Reversed) || (a.Reversed && a.ReversalID == 0)) && (a.ActionTakenDate != stage.LastActionTaken)))
                            {
                                bNeed = true;
                            }
                        }
                    }
                    
                    return bNeed;
                }
                return false;
            }
            catch
            {
                throw;
            }
        }
        #endregion
    }
}
