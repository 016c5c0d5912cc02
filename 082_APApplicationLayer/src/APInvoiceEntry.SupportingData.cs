using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using AlmeVo;
using Abstracts;
using APStatic.Enums;
using CommonClasses;
using Abstracts.General;
using Abstracts.AP;
using Abstracts.AP.Recurrence;
using APFunctions;
using APBusiness;
using LoggingService;
using ObjectTypes = AlmeVo.Enums.ObjectTypes;
using WorkFlowTypes = APStatic.Enums.APEnums.WorkFlowTypes;
using WorkFlowActionTypes = APStatic.Enums.APEnums.WorkFlowActionTypes;

namespace APApplicationLayer
{
    public partial class APInvoiceEntry
    {
        /// <summary>
        ///     This function gem erates the list of payment types that will be shown and the default payment type that will be
        ///     selected under the defaulting conditions.
        /// </summary>
        /// <param name="selPayee">Selected Payee</param>
        /// <param name="helper">ErrorHelper</param>
        /// <param name="iClientID">Current ClientID</param>
        public void LoadPaymentTypeInfo(APPayeeAbs selPayee, ErrorHelperABS helper, int iClientID)
        {
            MethodBase oMethod = MethodBase.GetCurrentMethod();
            // Every public call here follows one pattern: log entry with its arguments, time the
            // body, log and rethrow any exception so the caller still sees it, and log the elapsed
            // time in finally whether the call returned or threw.
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { selPayee, helper, iClientID }, false);

            int iPaymentMask;
            bool isMaskTemp;

            Stopwatch oTimer = Stopwatch.StartNew();
            try
            {
                // We have to do the load because some of the original navion conditions involved getting this information
                // after it had been setup initially.
                iPaymentMask = 0;
                isMaskTemp = false;

                // The management company's allowed payment mask is loaded on each call, not taken
                // from earlier state, and it is reset to 0 and not temporary first so that a load
                // that sets nothing leaves no mask from a previous call.
                new LoadFunctionsBusiness(APConn).LoadMgmtCoAllowedPaymentTypes(ref iPaymentMask, ref isMaskTemp, helper);

                // The payee's payment types are filtered by this mask; the temporary flag is
                // passed through to that step unchanged.
                LoadPaymentTypes(selPayee, iPaymentMask, isMaskTemp, iClientID);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(oMethod, ex);
                throw;
            }
            finally
            {
                oTimer.Stop();
                MethodTimeLogger.Log(oMethod, oTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        /// <summary>
        ///     This function will find the last entered gl account that was used to make a payment to this vendor for this client.
        /// </summary>
        /// <param name="iClientID">client id</param>
        /// <param name="helper">error helper</param>
        /// <returns>Last gl account id that was used to pay this vedor and client</returns>
        public int LoadLastPaymentGLAccountIDForClient(int iClientID, ErrorHelperABS helper)
        {
            MethodBase oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { iClientID, helper }, false);

            Stopwatch oTimer = Stopwatch.StartNew();
            try
            {
                LoadFunctionsBusiness oLoad = new LoadFunctionsBusiness(APConn);
                int iLastPayMask;
                int iNumPayments;

                iLastPayMask = 0;
                // The mask and payment count are filled in by the load but not used here; only the
                // returned GL account ID is needed. The count starts at -1 so that "not set"
                // differs from zero payments.
                iNumPayments = -1;

                return oLoad.LoadLastPaymentInfoForClient(iClientID, ref iLastPayMask, ref iNumPayments, helper);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(oMethod, ex);
                throw;
            }
            finally
            {
                oTimer.Stop();
                MethodTimeLogger.Log(oMethod, oTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        /// <summary>
        ///     This function will load the process for a given invoice.
        /// </summary>
        /// <param name="iClientID">Current Client ID</param>
        /// <param name="helper">Current Error Helper</param>
        public void LoadProcess(int iClientID, ErrorHelperABS helper)
        {
            MethodBase oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { iClientID, helper }, false);

            Stopwatch oTimer = Stopwatch.StartNew();
            try
            {
                LoadFunctionsBusiness oLoad = new LoadFunctionsBusiness(APConn);

                Process = oLoad.LoadAPWorkflowProcess(0, iClientID, helper);

                // Load the new process for the given invoice (if we have one)
                if (Process.Stages != null)
                {
                    foreach (APStageAbs stage in Process.Stages)
                    {
                        bool bIsApproved = false;

                        if (Invoice.Actions != null)
                        {
                            // A stage with an ActionCount of zero needs no set number of
                            // approvals: any non-reversal action on this stage that has not itself
                            // been reversed marks it approved.
                            if (stage.ActionCount == 0)
                            {
                                // Determine if an action has already been taken on this invoice
                                if (Invoice.Actions != null)
                                {
                                    // Determine is work has been done on this invoice
                                    // all reversals will also trigger the validate for last action.
                                    bIsApproved = (Invoice.Actions.CountActions(a => a.StageID == stage.StageID && !a.IsReversalType() && !a.Reversed) > 0);
                                }
                                else
                                {
                                    // No Approvals have been taken, This stage can not have been approved
                                    bIsApproved = false;
                                }
                            }
                            else
                            {
                                // Deternine if this invoice has been approved
                                bIsApproved = (Invoice.Actions.CountApprovals(stage.StageID) >= stage.ActionCount);
                            }
                        }

                        // Set the approved 
                        stage.OGValue = bIsApproved;
                        stage.CurrentValue = bIsApproved;

                        // Show the approved date
                        if (stage.CurrentValue)
                        {
                            // Update the date tooltip for the stage
                            stage.LastActionTaken = Invoice.Actions.LastActionDate(stage.StageID);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(oMethod, ex);
                throw;
            }
            finally
            {
                oTimer.Stop();
                MethodTimeLogger.Log(oMethod, oTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        /// <summary>
        ///     This function will determine if the approval override button should be shown to the user.
        /// </summary>
        /// <param name="eApprovalType">Given approval types for the current process and invoice</param>
        /// <returns>True if the button should be shown, false if it should be hidden.</returns>
        public bool ShouldIShowApprovalOverrideButton(WorkFlowTypes eApprovalType)
        {
            MethodBase oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { eApprovalType }, false);

            Stopwatch oTimer = Stopwatch.StartNew();
            try
            {
                // With no invoice or no process loaded there is nothing to check stage types
                // against, so the button stays hidden and no lookup is made.
                if (Invoice == null)
                {
                    return false;
                }
                if (Process == null)
                {
                    return false;
                }

                return new InvoiceFunctions().DoesProcessContainThisType(Process, eApprovalType);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(oMethod, ex);
                throw;
            }
            finally
            {
                oTimer.Stop();
                MethodTimeLogger.Log(oMethod, oTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        /// <summary>
        ///     This function will load all of the GL entries that are available for the current invoice.
        /// </summary>
        /// <param name="helper">Error helper object</param>
        public void LoadGLEntriesForInvoice(ErrorHelperABS helper)
        {
            MethodBase oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { helper }, false);

            Stopwatch oTimer = Stopwatch.StartNew();
            try
            {
                // No need to do the following if this is the first save of a invoice.
                if (Invoice.InvoiceID == 0)
                {
                    return;
                }

                // Load the GL Entries for this invoice
                if (Invoice.GLTransactions != null)
                {
                    // The old list is cleared before it is replaced, so anything else still
                    // holding a reference to it sees it empty rather than stale.
                    Invoice.GLTransactions.Clear();
                }
                LoadFunctionsBusiness oLoad = new LoadFunctionsBusiness(APConn);
                Invoice.GLTransactions = oLoad.LoadAllGLRecordsForInvoice(Invoice.InvoiceID, helper);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(oMethod, ex);
                throw;
            }
            finally
            {
                oTimer.Stop();
                MethodTimeLogger.Log(oMethod, oTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        /// <summary>
        ///     This function will load all of the remittance codes that are available for a given payee.
        /// </summary>
        /// <param name="iVendorID">current payeeID</param>
        /// <param name="ePayeeType">current payee type</param>
        /// <param name="iClientID">current client id</param>
        /// <param name="helper">error helper</param>
        public void LoadVendorLineItemCodes(int iVendorID, ObjectTypes ePayeeType, int iClientID, ErrorHelperABS helper)
        {
            MethodBase oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { iVendorID, ePayeeType, iClientID, helper }, false);

            List<APVendorCodeClientSettingAbs> oVendorCodes;

            Stopwatch oTimer = Stopwatch.StartNew();
            try
            {

                // If we were not passed a vendor we need to just return a generic list
                // as we can not possibly load any child information
                if (ePayeeType != ObjectTypes.Vendor)
                {
                    VendorLineItemCodes = new List<APVendorCodeClientSettingAbs>();
                    return;
                }

                // if ezither of these values are bad we should load return default information
                if (iVendorID == 0 || iClientID == 0)
                {
                    VendorLineItemCodes = new List<APVendorCodeClientSettingAbs>();
                    return;
                }

                // Start the child return
                oVendorCodes = null;
                LoadFunctionsBusiness oLoad = new LoadFunctionsBusiness(APConn);
                oVendorCodes = oLoad.LoadVendorLineItemCodes(iVendorID, iClientID, helper);

                // Store off the value
                VendorLineItemCodes = oVendorCodes;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(oMethod, ex);
                throw;
            }
            finally
            {
                oTimer.Stop();
                MethodTimeLogger.Log(oMethod, oTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        /// <summary>
        ///     This function will load all of the active emails at the contacts level for a given client
        /// </summary>
        /// <param name="iPayeeID">staticed from the load information function</param>
        /// <param name="ePayeeType">static from the load information function</param>
        /// <param name="helper">current error helper</param>
        /// <returns>email address separated by a semi-colon</returns>
        public string LoadPayeeEmails(int iPayeeID, ObjectTypes ePayeeType, ErrorHelperABS helper)
        {
            MethodBase oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { iPayeeID, ePayeeType, helper }, false);

            string sOut = "";

            Stopwatch oTimer = Stopwatch.StartNew();
            try
            {
                LoadFunctionsBusiness asb = new LoadFunctionsBusiness(APConn);
                // The result is the payee's active contact e-mails joined with semicolons, ready
                // for an address line.
                sOut = asb.LoadEmailStringForPayee(iPayeeID, ePayeeType, helper);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(oMethod, ex);
                throw;
            }
            finally
            {
                oTimer.Stop();
                MethodTimeLogger.Log(oMethod, oTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
            return sOut;
        }
        /// <summary>
        ///     This function will determine if the user should open a mail client or use the send email form in MSys.
        /// </summary>
        /// <param name="helper">error helper</param>
        /// <returns>defaulting condition</returns>
        public bool DoesUserUseDefaultEmailClient(ErrorHelperABS helper)
        {
            MethodBase oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { helper }, false);

            bool bOut = false;
            Stopwatch oTimer = Stopwatch.StartNew();
            try
            {
                LoadFunctionsBusiness asb = new LoadFunctionsBusiness(APConn);
                // The setting is looked up for the signed-in user from the connection, not for the
                // payee or client.
                bOut = asb.DoesUserUseDefaultEmailClient(APConn.UserID, helper);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(oMethod, ex);
                throw;
            }
            finally
            {
                oTimer.Stop();
                MethodTimeLogger.Log(oMethod, oTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
            return bOut;
        }
        /// <summary>
        ///     This function will load all of the payments that are currently available against this invoice.
        /// </summary>
        public void LoadPaymentsForInvoice()
        {
            MethodBase oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", false);

            Stopwatch oTimer = Stopwatch.StartNew();
            try
            {
                // Payments are loaded only for saved invoices; for an unsaved invoice the Payments
                // property keeps whatever it held before.
                if (Invoice.InvoiceID > 0)
                {
                    LoadFunctionsBusiness asb = new LoadFunctionsBusiness(APConn);
                    Payments = asb.LoadPayments(Invoice.InvoiceID);
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(oMethod, ex);
                throw;
            }
            finally
            {
                oTimer.Stop();
                MethodTimeLogger.Log(oMethod, oTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }


        #region Recurrences

        /// <summary>
        /// Returns the recurrences set up for this client and payee pair.
        /// </summary>
        public List<RecurrenceABS> Recurrences(int iClientID, int iPayeeID)
        {
            MethodBase oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { iClientID, iPayeeID }, false);

            Stopwatch oTimer = Stopwatch.StartNew();
            try
            {
                return new LoadFunctionsBusiness(APConn).LoadRecurrences(iClientID, iPayeeID);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(oMethod, ex);
                throw;
            }
            finally
            {
                oTimer.Stop();
                MethodTimeLogger.Log(oMethod, oTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        public RecurrenceABS Recurrence(int iInvoiceID)
        {
            MethodBase oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { iInvoiceID }, false);

            Stopwatch oTimer = Stopwatch.StartNew();
            try
            {
                // Check input
                if (iInvoiceID == 0)
                {
                    throw new ArgumentException("Invoice ID can not be equal to zero.");
                }

                return new LoadFunctionsBusiness(APConn).LoadRecurrenceByInvoiceID(iInvoiceID);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(oMethod, ex);
                throw;
            }
            finally
            {
                oTimer.Stop();
                MethodTimeLogger.Log(oMethod, oTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        public Dictionary<int, string> RecurrenceCatagories()
        {
            MethodBase oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", false);

            Stopwatch oTimer = Stopwatch.StartNew();
            try
            {
                return new LoadFunctionsBusiness(APConn).LoadRecurrenceCategories();
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(oMethod, ex);
                throw;
            }
            finally
            {
                oTimer.Stop();
                MethodTimeLogger.Log(oMethod, oTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        public void SaveRecurrence(RecurrenceABS oRecurrence)
        {
            MethodBase oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { oRecurrence }, false);

            Stopwatch oTimer = Stopwatch.StartNew();
            try
            {
                SaveFunctionsBusiness oSave = new SaveFunctionsBusiness(APConn);

                // The false argument is passed to the business save unchanged; this layer adds
                // only logging and timing around it.
                oSave.SaveRecurrence(oRecurrence, false);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(oMethod, ex);
                throw;
            }
            finally
            {
                oTimer.Stop();
                MethodTimeLogger.Log(oMethod, oTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        public void SaveInvoiceRecurrence(InvoiceRecurrenceABS oInvoiceRecurrence)
        {
            MethodBase oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", new object[] { oInvoiceRecurrence }, false);

            Stopwatch oTimer = Stopwatch.StartNew();
            try
            {
                SaveFunctionsBusiness oSave = new SaveFunctionsBusiness(APConn);

                oSave.SaveInvoiceRecurrence(oInvoiceRecurrence, false);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(oMethod, ex);
                throw;
            }
            finally
            {
                oTimer.Stop();
                MethodTimeLogger.Log(oMethod, oTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        #endregion

        #region HelperFunctions

        /// <summary>
        ///     This function builds out the audit actions that the user is going to be authorizing the first time they enter the
        ///     invoice.
        /// </summary>
        /// <returns>List of pending actions</returns>
        List<APInvoiceActionABS> GetAutoPayInvoiceActions()
        {
            MethodBase oMethod = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(oMethod, "AP.New Invoice Entry", false);

            Stopwatch oTimer = Stopwatch.StartNew();
            try
            {
                List<APInvoiceActionABS> lstReturn = new List<APInvoiceActionABS>();
                // Stages come from GetProcess() rather than the Process property, and each stage
                // is checked against the actions already held on the invoice, so stages already
                // satisfied add nothing and the list may be empty.
                foreach (APStageAbs oStage in GetProcess().Stages)
                {
                    // A stage gets a pending action when its net actions number fewer than its
                    // ActionCount; the count-is-zero test also covers stages whose ActionCount is
                    // zero, so those get one action whenever none is net on them.
                    if (Invoice.Actions.NetActions(oStage.StageID).Count() == 0 || Invoice.Actions.NetActions(oStage.StageID).Count() < oStage.ActionCount)
                    {
                        // Any approval-type action the stage would take is recorded as
                        // AutoPayApproval, so stages approved by this path can be told apart from
                        // those approved by hand; other action types pass through unchanged.
                        WorkFlowActionTypes eType = oStage.WorkFlowActionType(true);
                        if (APInvoiceActionABS.IsApprovalType(eType))
                        {
                            eType = WorkFlowActionTypes.AutoPayApproval;
                        }
                        APInvoiceActionABS oAction = APFactory.CreateInvoiceAction(Invoice.InvoiceID, oStage, APConn.UserID, APConn.DisplayName, eType);

                        // The payment type description is appended to the action text, so
                        // InvoiceDetails.PaymentType has to be set before this is called.
                        oAction.ActionText += " (" + Invoice.InvoiceDetails.PaymentType.GetDescription() + ")";
                        lstReturn.Add(oAction);
                    }
                }
                return lstReturn;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(oMethod, ex);
                throw;
            }
            finally
            {
                oTimer.Stop();
                MethodTimeLogger.Log(oMethod, oTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        #endregion


    }
}
