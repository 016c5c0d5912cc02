/*
 * Workflow helpers for an AP invoice entry session: they raise alerts for invoice actions, add
 * other payees, build GL reclass transactions, and load rental and management company data. They
 * also choose the date and type of automatic workflow actions, decide when cached lookup lists
 * must be reloaded, and build warnings for posting dates outside the allowed window. Most members
 * read or replace state held on the partial class, such as Invoice, APConn,
 * ManagementCompanySettings, the lookup lists and the two data logs. Every method logs its entry,
 * times itself with a stopwatch, logs any fault before rethrowing it, and logs the elapsed
 * milliseconds in its finally block.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Reflection;
using System.Data;

using Abstracts;
using Abstracts.Alerts;
using Abstracts.AP;
using Abstracts.AR;
using Abstracts.General;
using Abstracts.GL;

using static AlmeVo.Enums;

using APBusiness;
using APEmptyClasses.Functions;
using APFunctions;
using APStatic;
using APStatic.Enums;
using APUtilities;

using EventFactory;

using LoggingService;

using GLEmtpyClasses;

using WorkFlowActionTypes = APStatic.Enums.APEnums.WorkFlowActionTypes;
using WorkFlowTypes = APStatic.Enums.APEnums.WorkFlowTypes;

namespace APApplicationLayer
{
    public partial class APInvoiceEntry
    {
        #region Create Alert

        /// <summary>
        /// Builds one alert for an invoice workflow action and hands it to the event factory. The
        /// date comes from the action; the amount, source and client come from the current Invoice.
        /// </summary>
        private void CreateActionAlert(APInvoiceActionABS action)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { action }, false);

            System.Diagnostics.Stopwatch sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                AlertABS oAlert;

                CreateEmptyClass helper = new CreateEmptyClass();
                oAlert = helper.CreateEmptyAlert();

                // The alert date is when the action was taken, not when this method runs, so an
                // action dated earlier produces an alert with that earlier date.
                oAlert.AlertDate = action.ActionTakenDate;
                oAlert.Amount = Invoice.InvoiceDetails.Amount;
                oAlert.SourceID = Invoice.InvoiceID;
                oAlert.ClientID = Invoice.ClientID;

                // Two parameters are attached to every alert, PayeeID and ClientID, in that order.
                AlertExecuteParameterABS p1 = helper.CreateEmptyAlertParemeter();
                AlertExecuteParameterABS p2 = helper.CreateEmptyAlertParemeter();
                oAlert.AlertParameters = new ArrayList();

                p1.ParamName = "PayeeID";
                string payee = "";
                // Without a payee, PayeeID keeps whatever value the empty parameter came with, and
                // the payee name in the alert text stays empty.
                if (Invoice.InvoiceDetails.Payee != null)
                {
                    p1.ParamValue = Invoice.InvoiceDetails.Payee.PayeeID;
                    payee = Invoice.InvoiceDetails.Payee.DisplayName;
                }
                p2.ParamName = "ClientID";
                p2.ParamValue = Invoice.ClientID;

                oAlert.AlertParameters.Add(p1);
                oAlert.AlertParameters.Add(p2);

                // The amount is always formatted as US currency, whatever the machine's culture,
                // so 1234.5 appears as $1,234.50 in the text.
                string amountText = oAlert.Amount.ToString("c", System.Globalization.CultureInfo.CreateSpecificCulture("en-US"));
                // Maps each handled action type to an alert event type and message. Any other
                // action type leaves the event type and text as the empty alert had them, but the
                // alert is still raised.
                switch (action.ActionType)
                {
                    case WorkFlowActionTypes.Create:
                        oAlert.AlertEventType = AlertEventTypes.InvoiceCreated;
                        oAlert.AlertText = String.Format("A new invoice has been created for {0} in the amount of {1}.", payee, amountText);
                        break;
                    case WorkFlowActionTypes.Approve:
                        oAlert.AlertEventType = AlertEventTypes.InvoiceAPApproved;
                        oAlert.AlertText = String.Format("An invoice for {0} in the amount of {1} has been AP Approved.", payee, amountText);
                        break;
                    // CFOApprove is reported as a manager approval and CCApprove as a board
                    // approval.
                    case WorkFlowActionTypes.CFOApprove:
                        oAlert.AlertEventType = AlertEventTypes.InvoiceMGRApproved;
                        oAlert.AlertText = String.Format("An invoice for {0} in the amount of {1} has been manager approved.", payee, amountText);
                        break;
                    case WorkFlowActionTypes.CCApprove:
                        oAlert.AlertEventType = AlertEventTypes.InvoiceBoardApproved;
                        oAlert.AlertText = String.Format("An invoice for {0} in the amount of {1} has been board approved.", payee, amountText);
                        break;
                    case WorkFlowActionTypes.ReadyToPay:
                        oAlert.AlertEventType = AlertEventTypes.InvoiceReadyToPay;
                        oAlert.AlertText = String.Format("An invoice for {0} in the amount of {1} has been marked as ready to pay.", payee, amountText);
                        break;
                    case WorkFlowActionTypes.Reject:
                        oAlert.AlertEventType = AlertEventTypes.InvoiceRejected;
                        oAlert.AlertText = String.Format("An invoice for {0} in the amount of {1} has been rejected.", payee, amountText);
                        break;
                    case WorkFlowActionTypes.Void:
                        oAlert.AlertEventType = AlertEventTypes.InvoiceVoided;
                        oAlert.AlertText = String.Format("An invoice for {0} in the amount of {1} has been voided.", payee, amountText);
                        break;
                    case WorkFlowActionTypes.PostToGL:
                        oAlert.AlertEventType = AlertEventTypes.InvoiceAPPosted;
                        oAlert.AlertText = String.Format("An invoice for {0} in the amount of {1} has been posted to the GL.", payee, amountText);
                        break;
                }

                // The factory takes a list, so the single alert is wrapped in a one-element
                // ArrayList along with the connection details.
                ArrayList alerts = new ArrayList();
                alerts.Add(oAlert);

                EventFactory.Factory.RaiseCreateNewAPAlerts(alerts, APConn.ConnectionString, APConn.WebServiceUrl, APConn.ConnectionType);
            }
            catch (Exception exception)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        #endregion

        /// <summary>
        /// Saves a free-form payee for the client and returns the new payee ID that the business
        /// layer writes into iRes. If the save reports failure, its message is copied to the
        /// helper, SomethingWrong is set, and 0 is returned. Callers can therefore tell failure by
        /// the helper flag or by a zero result.
        /// </summary>
        public int AddOtherPayee(string sName, string sAddr1, string sAddr2, string sCity, string sState, string sZipCode, string sCountry, int iClientID, ErrorHelperABS helper)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sName, sAddr1, sAddr2, sCity, sState, sZipCode, sCountry, iClientID, helper }, false);

            int iRes = 0;
            System.Diagnostics.Stopwatch sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                string sMessage = "";
                SaveFunctionsBusiness business = new SaveFunctionsBusiness(APConn);
                if (business.SaveOtherPayee(sName, sAddr1, sAddr2, sCity, sState, sZipCode, sCountry, iClientID, ref iRes, ref sMessage) == false)
                {
                    helper.SomethingWrong = true;
                    helper.Message = sMessage;
                    return 0;
                }
                else
                {
                    return iRes;
                }
            }
            catch (Exception exception)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Thin pass-through to InvoiceFunctions.ReclassTransaction that moves an amount from the
        /// old cost center and account to the new ones. bVendorCredit is forwarded unchanged. The
        /// transaction is returned without being saved here.
        /// </summary>
        public GLTransactionABS CreateReclassTransaction(DateTime dtPostingDate, decimal dAmount, string sDescription, int iClientID, CostCenterDisplayObjABS oOldCostCenter, CostCenterDisplayObjABS oNewCostCenter, AccountDisplayObjABS oOriginalAccount, AccountDisplayObjABS oNewAccount, bool bVendorCredit)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { dtPostingDate, dAmount, sDescription, iClientID, oOldCostCenter, oNewCostCenter, oOriginalAccount, oNewAccount, bVendorCredit }, false);
            
            System.Diagnostics.Stopwatch sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                InvoiceFunctions functions = new InvoiceFunctions();
                return functions.ReclassTransaction(dtPostingDate, dAmount, sDescription, iClientID, oOldCostCenter, oNewCostCenter, oOriginalAccount, oNewAccount, bVendorCredit);
            }
            catch (Exception exception)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Replaces RentalOwners and then RentalPostingCodes with the lists for the given client.
        /// Both loads share one fresh error helper, and an exception in the first load leaves both
        /// properties as they were.
        /// </summary>
        public void LoadRentalDataForClient(int iClientID)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { iClientID }, false);

            System.Diagnostics.Stopwatch sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                LoadFunctionsBusiness functions = new LoadFunctionsBusiness(APConn);
                ErrorHelperABS helper = new CreateEmptyClass().GetEmptyErrorHelper();
                RentalOwners = functions.RentalOwnersForClient(iClientID, helper);
                RentalPostingCodes = functions.RentalPostingCodesForClient(iClientID, helper);
            }
            catch (Exception exception)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Return the action date to include in the ready to pay action (explicit withdrawal/lien date)
        /// </summary>
        /// <returns>The latest date of the approval type actions of the invoice and the pending actions of its process;
        /// if there are none, the latest date of the other actions; if there is no action at all, now.
        /// </returns>
        public DateTime ReadyToPayActionDate()
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);

            System.Diagnostics.Stopwatch sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                // Now is the fallback when there is no invoice or no action at all.
                DateTime result = DateTime.Now;

                if (Invoice == null)
                    return result;
                
                // Merges the invoice's recorded actions with the pending actions of every stage of
                // the current process, so actions not yet saved also count toward the date.
                List<APInvoiceActionABS> netActions = new List<APInvoiceActionABS>();
                if (Invoice.Actions != null)
                {
                    netActions.AddRange(Invoice.Actions);
                }

                foreach (APStageAbs item in GetProcess().Stages)
                {
                    if (item.PendingActions != null && item.PendingActions.Count > 0)
                    {
                        netActions.AddRange(item.PendingActions);
                    }
                }

                if (netActions.Count == 0)
                    return result;

                // Approval actions take priority. With approvals on day 1 and day 5 and a
                // non-approval on day 9, the result is day 5. Only when no approval exists is the
                // latest non-approval date used. Past the count check that branch always has
                // items, so Max never sees an empty sequence.
                if (netActions.Any(a => a.IsApprovalType()))
                {
                    result = netActions.Where(a => a.IsApprovalType()).Max(b => b.ActionTakenDate);
                }
                else if (netActions.Any(a => !a.IsApprovalType()))
                {
                    result = netActions.Where(a => !a.IsApprovalType()).Max(b => b.ActionTakenDate);
                }

                return result;
            }
            catch (Exception exception)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Creates, but does not save, the next action for a stage, dated dtActionDate. It uses the
        /// stage's own action type unless earlier activity makes it a resubmission.
        /// </summary>
        public APInvoiceActionABS AutoCompleteAction(APStageAbs oStage, DateTime dtActionDate)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oStage, dtActionDate }, false);

            System.Diagnostics.Stopwatch sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                // count adds the stage's net recorded actions to its pending actions.
                int count = 0;

                if(Invoice.Actions != null)
                {
                    count = Invoice.Actions.NetActions(oStage.StageID).Count();
                }

                if(oStage.PendingActions != null)
                {
                    count += oStage.PendingActions.Count;
                }

                var actionType = oStage.WorkFlowActionType(true);

                // Zero activity, or exactly one net action with nothing pending, keeps the stage's
                // default type. Two or more net actions, or any pending action, switch it to
                // Resubmit. For example, one net action plus one pending action gives count 2 and
                // a Resubmit.
                if(count > 0)
                {
                    if (count > 1 || oStage.PendingActions?.Count > 0)
                    {
                        actionType = WorkFlowActionTypes.Resubmit;
                    }
                }

                // A failure while creating the action is logged here and returns null, so callers
                // must handle a null action. The outer catch never sees these errors.
                try
                {
                    return APFactory.CreateInvoiceAction(0, oStage, APConn.UserID, APConn.DisplayName, actionType, dtActionDate);
                }
                catch (Exception ex)
                {
                    MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                    return null;
                }
            }
            catch (Exception exception)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Finds the first stage of the invoice's process with the given workflow type and reports
        /// it complete once its net actions reach the stage's ActionCount. For example, an
        /// ActionCount of 2 with 2 net actions returns true. With no process, no stages, or no
        /// stage of that type, it returns false. An ActionCount of 0 counts as complete even with
        /// no actions.
        /// </summary>
        private bool IsWorkflowTypeComplete(APInvoiceAbs oInvoice, WorkFlowTypes eWorkflowType)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oInvoice, eWorkflowType }, false);

            System.Diagnostics.Stopwatch sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                WorkFlowTypes WorkflowType = eWorkflowType;

                if (oInvoice.Process != null && oInvoice.Process.Stages?.Count > 0 && oInvoice.Process.Stages.Any(s => s.Type == WorkflowType))
                {
                    APStageAbs oStage = oInvoice.Process.Stages.FirstOrDefault(s => s.Type == WorkflowType);

                    if (oInvoice.Actions.NetActions(oStage.StageID).Count() >= oStage.ActionCount)
                    {
                        return true;
                    }
                }

                return false;
            }
            catch (Exception exception)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        
        /// <summary>
        /// Same as the two-argument overload, with the action dated at the current moment.
        /// </summary>
        public APInvoiceActionABS AutoCompleteAction(APStageAbs oStage)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oStage }, false);

            System.Diagnostics.Stopwatch sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                return AutoCompleteAction(oStage, DateTime.Now);
            }
            catch (Exception exception)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Loads the management company settings that PostingDateLimitMessage depends on. A null
        /// result is turned into a DataException, so after a normal return
        /// ManagementCompanySettings is never null.
        /// </summary>
        public void LoadManagementCompanySettings()
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);

            System.Diagnostics.Stopwatch sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                LoadFunctionsBusiness loadBusiness = new LoadFunctionsBusiness(APConn);
                try
                {
                    ManagementCompanySettings = loadBusiness.LoadManagementCompanySettings();
                    if (ManagementCompanySettings == null)
                    {
                        throw new DataException("Unable to load management company settings.");
                    }
                }
                catch
                {
                    throw;
                }
            }
            catch (Exception exception)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Tells whether a cached lookup list must be fetched again. A list that has never been
        /// loaded always needs loading. Otherwise the list is stale when its last load time is at
        /// or before the last change recorded for that type name.
        /// </summary>
        public bool ReloadRequired(string sTypeName)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sTypeName }, false);

            System.Diagnostics.Stopwatch sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                // determine if lookup lists need reloaded
                switch (sTypeName)
                {
                    case "Payees":
                        if (Payees == null)
                            return true;
                        break;
                    case "Clients":
                        if (Clients == null)
                            return true;
                        break;
                    case "CostCenters":
                        if (CostCenters == null)
                            return true;
                        break;
                    case "Accounts":
                        if (PaymentGLAccounts == null || LineItemAccounts == null)
                            return true;
                        break;
                }
                if (_dataChangeLog.Any(cl => cl.Key == sTypeName) == false)// nothing to check against
                    return false;
                // Equal times count as stale. For example, a load at 9:00 and a change at 9:05
                // return true, and so does a change at exactly 9:00. Every key reaching this point
                // exists in _dataLoadLog because RefreshAuditData adds each change-log key to it.
                if (_dataLoadLog[sTypeName] <= _dataChangeLog[sTypeName])
                    return true;
                else
                    return false;
            }
            catch (Exception exception)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            } 
        }

        /// <summary>
        /// Replaces the change log with the latest modification times from the data layer. Call it
        /// before ReloadRequired so that comparisons use current change times.
        /// </summary>
        public void RefreshAuditData()
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);

            System.Diagnostics.Stopwatch sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                LoadFunctionsBusiness loadBusiness = new LoadFunctionsBusiness(APConn);
                _dataChangeLog = loadBusiness.DataModifiedLog();
                // Sync the load log
                foreach (string sKey in _dataChangeLog.Keys)
                {
                    // A type seen for the first time is marked as loaded now, which is later than
                    // its recorded change. It is therefore not flagged as stale until a newer
                    // change appears. Existing load times are never updated here.
                    if (!_dataLoadLog.ContainsKey(sKey))
                        _dataLoadLog.Add(sKey, DateTime.Now);
                }
            }
            catch (Exception exception)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            } 
        }
        
        /// <summary>
        /// Builds the warning text for moving a GL posting date from dtOrigDate to dtNewDate. An
        /// empty string means no warning. Admins get a question asking whether to continue; other
        /// users are told to adjust the date. ManagementCompanySettings must already be loaded.
        /// </summary>
        public string PostingDateLimitMessage(DateTime dtOrigDate, DateTime dtNewDate, bool bAdmin)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { dtOrigDate, dtNewDate, bAdmin }, false);

            System.Diagnostics.Stopwatch sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                string sMessage = "";
                // A limit of zero turns off every posting-date check.
                if (ManagementCompanySettings.PostingLimitDays == 0)
                    return "";

                // iFromNow is positive when the new date is in the past. iFromOrig is always its
                // negative, and iPrev is positive when the new date is earlier than the original.
                // With a limit of 30 and a new date 40 days before today, iFromNow is 40 and
                // iFromOrig is -40, so only the first message is appended. With a new
                // date 40 days after today, only the third fires.
                long iFromNow = (DateTime.Today - dtNewDate).Days;
                long iFromOrig = (dtNewDate - DateTime.Today).Days;
                // TimeSpan.Days counts whole days and truncates toward zero, and each check below
                // needs strictly more days than the limit, so a gap of exactly 30 days passes a
                // limit of 30.
                long iPrev = (dtOrigDate - dtNewDate).Days;

                StringBuilder sb = new StringBuilder();

                if (iFromNow > ManagementCompanySettings.PostingLimitDays)
                {
                    sb.Append("You are attempting to post GL entries to a date that is beyond the specified limit of " + ManagementCompanySettings.PostingLimitDays.ToString() + " days from today.  ");
                    if (bAdmin)
                        sb.Append("Do you wish to continue posting these entries with a posting date of " + dtNewDate.ToShortDateString() + "?");
                    else
                        sb.Append("Please adjust date accordingly.");
                }

                // This check measures the move against the original date. With a limit of 30, an
                // original date 50 days ago and a new date 85 days ago, both the today check (85)
                // and this one (35) fire, and their messages are appended together in that order.
                if (iPrev > ManagementCompanySettings.PostingLimitDays)
                {
                    sb.Append("You are attempting to post GL entries to a date that is beyond the specified limit of " + ManagementCompanySettings.PostingLimitDays.ToString() + " days from " + dtOrigDate.ToShortDateString() + ".  ");
                    if (bAdmin)
                        sb.Append("Do you wish to continue posting these entries with a posting date of " + dtNewDate.ToShortDateString() + "?");
                    else
                        sb.Append("Please adjust date accordingly.");
                }

                if (iFromOrig > ManagementCompanySettings.PostingLimitDays)
                {
                    sb.Append("You are attempting to post GL entries to a date that is beyond the specified limit of " + ManagementCompanySettings.PostingLimitDays.ToString() + " days after today.  ");
                    if (bAdmin)
                        sb.Append("Do you wish to continue posting these entries with a posting date of " + dtNewDate.ToShortDateString() + "?");
                    else
                        sb.Append("Please adjust date accordingly.");
                }

                // Messages are concatenated with no separator beyond the trailing spaces inside
                // each one.
                sMessage = sb.ToString();

                return sMessage;
            }
            catch (Exception exception)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            } 
        }
    }
}
