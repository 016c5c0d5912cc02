/*
 * Validation checks used during invoice entry cover workflow stage and whole-workflow completion,
 * line item amounts and expense accounts, GL posting state, invoice and insurance status, cost
 * centers, client closing settings, posting periods, date limits and the AP account of a payment.
 * Each method returns a bool and uses the same timing wrapper: it reports entry to the method time
 * logger, times its body with a stopwatch, logs any exception as a fault before rethrowing it, and
 * logs the elapsed milliseconds in a finally block. Both completion checks rebuild each stage's
 * ManuallyDisabled flag from its parameters before looking at action counts, so they write to the
 * stage objects they read. The two client setting checks share the _clientClosingSettings
 * dictionary as a cache keyed by client ID and load through LoadFunctionsBusiness on APConn when
 * the cache has no entry.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using static AlmeVo.Enums;
using APStatic.Enums;
using APStatic;
using APBusiness;

using APEmptyClasses;

using Abstracts;
using Abstracts.General;
using Abstracts.AP;
using Abstracts.AP.Payments;
using APFunctions;

namespace APApplicationLayer
{
    public partial class APInvoiceEntry
    {
        /// <summary>
        /// Reports whether one stage of the invoice's workflow needs no more actions. The stage
        /// counts as complete when it ends up ManuallyDisabled, when its ActionCount is zero or
        /// less, or when the invoice's net actions for that stage reach ActionCount.
        /// </summary>
        public bool IsStageComplete(APInvoiceAbs oInvoice, APStageAbs oStage)
        {
            // Entry logging records the method and its arguments under the AP.New Invoice Entry
            // category. The stopwatch started next is read in the finally block, so the elapsed
            // time is logged on both success and failure.
            LoggingService.MethodTimeLogger.Enter(
                System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry",
                new object[] { oInvoice, oStage }, false);
            var stopwatch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                List<int> intGLAccountID;
                decimal decMinimumAmount;
                bool bConfiguredForSthGLAccount;
                var oActions = oInvoice.Actions.NetActions(oStage.StageID).ToList();
                var oViewedActions = oInvoice.Actions.NetActions(oStage.StageID)
                    .Where((a) => { return a.ActionType == APEnums.WorkFlowActionTypes.ViewedOnly; }).ToList();
                if (oStage.Parameters != null)
                {
                    // Collects the GL accounts the invoice touches: the payment account if set,
                    // then each line item's expense account. Line items are not filtered by
                    // deleted state, and duplicates do no harm because the list is only used with
                    // Contains.
                    intGLAccountID = new List<int>();
                    if (oInvoice.InvoiceDetails.PaymentGLAccount != null)
                        intGLAccountID.Add(oInvoice.InvoiceDetails.PaymentGLAccount.AccountID);

                    foreach (APInvoiceLineItemAbs oLI in oInvoice.LineItems)
                        if (oLI.ExpenseGLAccount != null)
                            intGLAccountID.Add(oLI.ExpenseGLAccount.AccountID);
                    // Starting at decimal.MinValue means that an empty Parameters list leaves no
                    // real threshold. The amount test below can then never succeed, so the stage
                    // stays enabled.
                    decMinimumAmount = decimal.MinValue;
                    bConfiguredForSthGLAccount = false;
                    // Each parameter overwrites decMinimumAmount, so after the loop it holds only
                    // the last parameter's threshold. The account match becomes true if any
                    // parameter's AccountID is in the list. Example: thresholds 500 then 1000
                    // leave a minimum of 1000.
                    foreach (APWFStageParameterAbs oSP in oStage.Parameters)
                    {
                        decMinimumAmount = oSP.ThresholdAmount;
                        if (intGLAccountID.Contains(oSP.AccountID))
                            bConfiguredForSthGLAccount = true;
                    }
                    // The stage is disabled only when no parameter names one of the invoice's
                    // accounts and the invoice amount is below the threshold. Example: with
                    // threshold 1000, an amount of 800 and no matching account, the stage is
                    // disabled; an amount of 1200 or a matching account leaves it enabled. When
                    // Parameters is null, this block is skipped and the flag keeps the value the
                    // stage already had.
                    if (!bConfiguredForSthGLAccount &&
                        oInvoice.InvoiceDetails.Amount < decMinimumAmount)
                        oStage.ManuallyDisabled = true;
                    else
                        oStage.ManuallyDisabled = false;
                }
                // A disabled stage needs no actions, so it is reported complete straight away.
                if (oStage.ManuallyDisabled)
                    return true;
                // This branch returns false while actions are still missing; otherwise a stage that
                // is not disabled is reported complete.
                if (oStage.ActionCount > 0 && oInvoice.Actions.NetActions(oStage.StageID).Count() < oStage.ActionCount)
                {
                    var any = oInvoice.Actions.NetActions(oStage.StageID)
                        .Any((a) => { return a.ActionType == APEnums.WorkFlowActionTypes.ViewedOnly; });
                    return false; //wait for more actions to take place
                }
                return true;
            }
            catch (Exception ex)
            {
                // The fault is logged and the exception is rethrown with a bare throw, so callers
                // see the original stack trace.
                LoggingService.MethodTimeLogger.Fault(
                    System.Reflection.MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                // This runs on every return and on every exception, so each call logs its
                // duration.
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(
                    System.Reflection.MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        
        /// <summary>
        /// Walks the stages of the invoice's process and returns false at the first enabled stage
        /// that is still short of its required actions. An invoice with no process or no stages
        /// counts as complete.
        /// </summary>
        private bool IsWorkflowComplete(APInvoiceAbs oInvoice)
        {
            LoggingService.MethodTimeLogger.Enter(
                System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry",
                new object[] { oInvoice }, false);
            var stopwatch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                if (oInvoice.Process != null)
                {
                    // The null-conditional Count makes a null Stages list compare as not greater
                    // than zero, so the loop is skipped and the method returns true.
                    if (oInvoice.Process.Stages?.Count > 0)
                        foreach (APStageAbs oStage in oInvoice.Process.Stages)
                        {
                            var oActions = oInvoice.Actions.NetActions(oStage.StageID).ToList();
                            var oViewedActions = oInvoice.Actions.NetActions(oStage.StageID)
                                .Where((a) => { return a.ActionType == APEnums.WorkFlowActionTypes.ViewedOnly; }).ToList();
                            // Applies the same disabling rule as IsStageComplete, recomputed for
                            // every stage. Calling this method therefore also updates each stage's
                            // ManuallyDisabled flag.
                            if (oStage.Parameters != null)
                            {
                                List<int> intGLAccountID = new List<int>();
                                if (oInvoice.InvoiceDetails.PaymentGLAccount != null)
                                    intGLAccountID.Add(oInvoice.InvoiceDetails.PaymentGLAccount.AccountID);

                                foreach (APInvoiceLineItemAbs oLI in oInvoice.LineItems)
                                    if (oLI.ExpenseGLAccount != null)
                                        intGLAccountID.Add(oLI.ExpenseGLAccount.AccountID);
                                decimal decMinimumAmount = decimal.MinValue;
                                bool bConfiguredForSthGLAccount = false;
                                foreach (APWFStageParameterAbs oSP in oStage.Parameters)
                                {
                                    decMinimumAmount = oSP.ThresholdAmount;
                                    if (intGLAccountID.Contains(oSP.AccountID))
                                        bConfiguredForSthGLAccount = true;
                                }
                                if (!bConfiguredForSthGLAccount &&
                                    oInvoice.InvoiceDetails.Amount < decMinimumAmount)
                                    oStage.ManuallyDisabled = true;
                                else
                                    oStage.ManuallyDisabled = false;
                            }
                            if (oStage.ManuallyDisabled)
                                continue;
                            // Unlike IsStageComplete, a stage that is short of its action count
                            // does not block completion if any of its net actions is ViewedOnly.
                            // Example: with ActionCount 2 and one ViewedOnly net action,
                            // IsStageComplete returns false, while this loop moves on to the next
                            // stage.
                            if (oStage.ActionCount > 0 && oInvoice.Actions.NetActions(oStage.StageID).Count() < oStage.ActionCount)
                            {
                                var any = oInvoice.Actions.NetActions(oStage.StageID)
                                    .Any((a) => { return a.ActionType == APEnums.WorkFlowActionTypes.ViewedOnly; });
                                if (!any)
                                    return false; //wait for more actions to take place
                            }
                        } //all nondisabled stages with action count greater than zero
                }
                // Reached when no stage returned false, including when Process is null.
                return true;
            }
            catch (Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(
                    System.Reflection.MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(
                    System.Reflection.MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Checks the amounts of line items not flagged IsDeleted: every remaining item must be
        /// strictly positive, so a zero amount fails. An array with no live items passes, because
        /// All is true on an empty sequence.
        /// </summary>
        private bool LineItemAmountsAreValid(APInvoiceLineItemAbs[] oLineItems)
        {
            LoggingService.MethodTimeLogger.Enter(
                System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry",
                new object[] { oLineItems }, false);
            var stopwatch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                return oLineItems.Where((l) => !l.IsDeleted)
                    .All(li => li.Amount > decimal.Zero); 
            }
            catch (Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(
                    System.Reflection.MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(
                    System.Reflection.MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Every line item whose ObjectState is not Deleted must have an expense GL account. This
        /// check uses ObjectState, whereas the amount check uses the IsDeleted flag. An empty array
        /// passes.
        /// </summary>
        private bool ExpensesAreValid(APInvoiceLineItemAbs[] oLineItems)
        {
            LoggingService.MethodTimeLogger.Enter(
                System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry",
                new object[] { oLineItems }, false);
            var stopwatch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                for (int i = 0; i < oLineItems.Length; i++)
                {
                    if (oLineItems[i].ObjectState != ObjectStates.Deleted &&
                        oLineItems[i].ExpenseGLAccount == null)
                        return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(
                    System.Reflection.MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(
                    System.Reflection.MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        private bool ExpensesPostedToGL(APInvoiceAbs oInvoice)
        {
            LoggingService.MethodTimeLogger.Enter(
                System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry",
                new object[] { oInvoice }, false);
            var stopwatch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                if (oInvoice.GLTransactions != null)
                    foreach (Abstracts.GL.GLTransactionABS tran in oInvoice.GLTransactions)
                    {
                        if (oInvoice.LineItems.All((l) => l.GLTransactionID == tran.TCID))
                            return true;
                    }
                return false;
            }
            catch (Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(
                    System.Reflection.MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(
                    System.Reflection.MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        /// <summary>
        /// Treats the invoice as posted when its expenses are posted to the GL. Failing that, it is
        /// also treated as posted when the first stage whose action type is AccountingReview has
        /// pending actions.
        /// </summary>
        private bool IsPostedToGL(APInvoiceAbs oInvoice)
        {
            LoggingService.MethodTimeLogger.Enter(
                System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry",
                new object[] { oInvoice }, false);
            var stopwatch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                if (ExpensesPostedToGL(oInvoice))
                    return true;
                else
                {
                    if (oInvoice.Process != null && oInvoice.Process.Stages != null)
                    {
                        // FirstOrDefault takes only the first matching stage, so any later
                        // accounting review stages are not examined. With no such stage, the
                        // method returns false.
                        APStageAbs oStage = oInvoice.Process.Stages
                            .FirstOrDefault(s => s.WorkFlowActionType() ==
                            APEnums.WorkFlowActionTypes.AccountingReview);
                        if (oStage != null)
                            if (oStage.PendingActions != null &&
                            oStage.PendingActions.Count > 0)
                                return true;
                    }
                }
                return false;
            }
            catch (Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(
                    System.Reflection.MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(
                    System.Reflection.MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// A missing status is valid. A status on hold fails whatever its rejected flag says, and a
        /// status that is not on hold is valid only when it is not rejected.
        /// </summary>
        private bool InvoiceStatusIsValid(APInvoiceAbs oInvoice)
        {
            LoggingService.MethodTimeLogger.Enter(
                System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry",
                new object[] { oInvoice }, false);
            var stopwatch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                if (oInvoice.InvoiceDetails.Status == null)
                    return true;
                if(!oInvoice.InvoiceDetails.Status.OnHold )
                   return !oInvoice.InvoiceDetails.Status.Rejected;
                return false;
            }
            catch (Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(
                    System.Reflection.MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(
                    System.Reflection.MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Only insurance payees are checked. Any other payee type passes, and an insurance payee
        /// passes when its InsuranceStatus is 1 or lower.
        /// </summary>
        private bool InsuranceStatusIsValid(APInvoiceAbs oInvoice)
        {
            LoggingService.MethodTimeLogger.Enter(
                System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry",
                new object[] { oInvoice }, false);
            var stopwatch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                if (oInvoice.InvoiceDetails.Payee.PayeeType !=
                    AlmeVo.Enums.ObjectTypes.Insurance)
                    return true;
                return oInvoice.InvoiceDetails.Payee.InsuranceStatus <= 1;
            }
            catch (Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(
                    System.Reflection.MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(
                    System.Reflection.MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Requires cost centers only when the client's closing settings force them. A null invoice
        /// throws, while client ID -1 or missing settings skip the check and return true.
        /// </summary>
        private bool CostCentersAreValid(APInvoiceAbs oInvoice, ClientClosingSettingABS oClosingSetting)
        {
            LoggingService.MethodTimeLogger.Enter(
                System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry",
                new object[] { oInvoice, oClosingSetting }, false);
            var stopwatch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                if (oInvoice == null)
                    throw new ArgumentNullException("An invoice is required when validating cost centers.");
                if (oInvoice.ClientID == -1 || oClosingSetting == null)
                    return true;
                else if (!oClosingSetting.ForceCostCenters)
                    return true;
                else if (oInvoice.InvoiceDetails.PaymentCostCenter != null &&
                    oInvoice.InvoiceDetails.PaymentCostCenter.CostCenterID != 0 ||
                    oInvoice.InvoiceDetails.PaymentCCID == -1)
                {
                    // Reached when the payment side is acceptable. Because && binds tighter than
                    // ||, the test above reads as (payment cost center set with a nonzero ID) or
                    // PaymentCCID equal to -1. Every line item, deleted or not, must then carry a
                    // cost center with a nonzero ID; any other payment case returns false.
                    return oInvoice.LineItems.All(li => li.CostCenter != null &&
                        li.CostCenter.CostCenterID != 0);
                }
                else
                    return false;
            }
            catch (Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(
                    System.Reflection.MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(
                    System.Reflection.MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Checks that closing settings exist for the client, looking in the shared cache first.
        /// Client ID -1 always passes.
        /// </summary>
        private bool AreClientSettingsValid(int iClientID)
        {
            LoggingService.MethodTimeLogger.Enter(
                System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry",
                new object[] { iClientID }, false);
            var stopwatch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                Abstracts.General.ClientClosingSettingABS oClosingSetting;

                LoadFunctionsBusiness oLoadFunctionsBusiness;

                if (iClientID == -1)
                    return true;
                // When the cache has no entry, the settings are loaded and stored even if the
                // loader returns null. A client without settings then keeps failing from the cache
                // without another load.
                if (_clientClosingSettings != null &&
                    _clientClosingSettings.ContainsKey(iClientID))
                    oClosingSetting = _clientClosingSettings[iClientID];
                else
                {
                    oLoadFunctionsBusiness = new LoadFunctionsBusiness(APConn);
                    try
                    {
                        oClosingSetting = oLoadFunctionsBusiness.LoadClientClosingSettings(iClientID);
                        _clientClosingSettings.Add(iClientID, oClosingSetting);
                    }
                    catch
                    {
                        throw;
                    }
                }
                // Only the presence of settings is checked; their content is not inspected here.
                if (oClosingSetting == null)
                    return false;

                return true;
            }
            catch (Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(
                    System.Reflection.MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(
                    System.Reflection.MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        
        /// <summary>
        /// Uses the same cache lookup as AreClientSettingsValid, then asks the loaded settings
        /// whether the payment date falls in a period that is open for posting. Client ID -1 always
        /// passes.
        /// </summary>
        public bool AllowPostingToThisPeriod(int iClientID, DateTime dtPaymentDate)
        {
            LoggingService.MethodTimeLogger.Enter(
                System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry",
                new object[] { iClientID, dtPaymentDate }, false);
            var stopwatch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                Abstracts.General.ClientClosingSettingABS oClosingSetting;
                LoadFunctionsBusiness oLoadFunctionsBusiness;
                if (iClientID == -1)
                    return true;
                if (_clientClosingSettings != null && 
                    _clientClosingSettings.ContainsKey(iClientID))
                    oClosingSetting = _clientClosingSettings[iClientID];
                else
                {
                    oLoadFunctionsBusiness = new LoadFunctionsBusiness(APConn);
                    try
                    {
                        oClosingSetting = oLoadFunctionsBusiness.LoadClientClosingSettings(iClientID);
                        _clientClosingSettings.Add(iClientID, oClosingSetting);
                    }
                    catch
                    {
                        throw;
                    }
                }
                // Uses the AP closing type only. If the loader returned null, posting is not allowed.
                if (oClosingSetting == null)
                    return false;
                return oClosingSetting.AllowPostingToThisPeriod(
                    ClosingTypes.AP, dtPaymentDate);
            }
            catch (Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(
                    System.Reflection.MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(
                    System.Reflection.MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Loads the management company settings on first use while the property is still null,
        /// then inverts PostingDateExceedsLimit, so a date inside the limit returns true.
        /// </summary>
        public bool PostingDateWithinLimit( DateTime dtPaymentDate)
        {
            LoggingService.MethodTimeLogger.Enter(
                System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry",
                new object[] { dtPaymentDate }, false);
            var stopwatch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                if (ManagementCompanySettings == null)
                {
                    try
                    {
                        // A failed load is rethrown to the outer catch, where it is logged as a
                        // fault before reaching the caller.
                        LoadManagementCompanySettings();
                    }
                    catch
                    {
                        throw;
                    }
                }
                return !ManagementCompanySettings.PostingDateExceedsLimit(dtPaymentDate);
            }
            catch (Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(
                    System.Reflection.MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(
                    System.Reflection.MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Only payments on the accrual basis need a valid AP account, which is checked through
        /// AccountIsValid. Any other basis passes without looking at APAccount.
        /// </summary>
        private bool PaymentAPAccountIsValid(PaymentABS oPayment)
        {
            LoggingService.MethodTimeLogger.Enter(
                System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry",
                new object[] { oPayment }, false);
            var stopwatch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                if (oPayment.APBasis == AccountingBasis.Accrual)
                    return AccountIsValid(oPayment.APAccount);
                return true;
            }
            catch (Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(
                    System.Reflection.MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(
                    System.Reflection.MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
    }
}
