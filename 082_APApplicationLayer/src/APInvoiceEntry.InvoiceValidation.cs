/*
 * Validates AP invoices and returns arrays of ValidationError, filtered by a requested minimum
 * severity and an invoice validation state. InvoiceValidationErrors is the public entry point: it
 * compares the state against four workflow thresholds and merges the errors from each
 * stage-specific check whose threshold is met. The save and expense-posting checks first fetch the
 * client's closing settings through GetClientClosingSetting, which caches them per client in
 * _clientClosingSettings. BudgetedExpensesAreValid reads budget info from _accountBudgets. Every
 * method here wraps its body the same way: log entry, time with a stopwatch, log and rethrow any
 * exception, then log the elapsed milliseconds.
 */
#region

using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using APEmptyClasses;
using APFunctions;
using APStatic;
using APStatic.Enums;
using Abstracts.AP;
using Abstracts.AP.Payments;
using Abstracts.General;
using Caliber.Exceptions;
using APBusiness.Functions;
using Caliber.Models.Settings;
using static AlmeVo.Enums;
using WorkFlowActionTypes = APStatic.Enums.APEnums.WorkFlowActionTypes;
using LoggingService;
using static APStatic.Enums.APEnums;

#endregion

namespace APApplicationLayer
{
    public partial class APInvoiceEntry
    {
        #region Detect errors

        /// <summary>
        /// Only a null check: any non-null account counts as valid, whatever its contents.
        /// </summary>
        private bool AccountIsValid(AccountDisplayObjABS oAccount)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oAccount }, false);
            var sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                return oAccount != null;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        /// <summary>
        /// Returns true when at least one invoice on the payment has a line item whose LineItemID
        /// matches the LineItemID of an applied payment.
        /// </summary>
        private bool InvoicesPostedPayment(PaymentABS oPayment)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oPayment }, false);
            var sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                // The join pairs applied payments with the invoice's line items by LineItemID, and
                // any match makes Count() greater than zero. For example, applied IDs {5, 9} and
                // line items {3, 9} match on 9, so the result is true. A payment with no invoices
                // returns false.
                return oPayment.Invoices.Any(x =>
                    oPayment.AppliedPayments.Join(x.LineItems, pmts => pmts.LineItemID, items => items.LineItemID,
                        (pmts, items) => pmts.LineItemID).Count() > 0);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        private bool PaymentAmountIsPositive(PaymentABS oPayment)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oPayment }, false);
            var sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                // Central disbursing payments skip the amount check and are accepted as they are.
                if (oPayment.PaymentType == AlmeVo.Enums.PaymentTypes.CentralDisbursing) return true;
                decimal invoiceTotal, creditTotal = 0;

                // Line items are split by the VendorCredit flag, and credit amounts are subtracted
                // as stored. For example, non-credit items of 100 and 50 plus a credit of 30 give
                // 150 - 30 = 120, which passes. A net of exactly 0 also passes.
                invoiceTotal = oPayment.Invoices.Sum(i => i.LineItems.Where(l => !l.VendorCredit).Sum(li => li.Amount));
                creditTotal = oPayment.Invoices.Sum(i => i.LineItems.Where(l => l.VendorCredit).Sum(li => li.Amount));

                return invoiceTotal - creditTotal >= 0 ? true : false;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        /// <summary>
        /// Fails on the first line item that has no budget info or a zero budget amount. A line
        /// item with a null ExpenseGLAccount leaves oBudgetInfo null, so it fails too. An invoice
        /// with no line items returns true.
        /// </summary>
        private bool BudgetedExpensesAreValid(APInvoiceAbs oInvoice)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oInvoice }, false);
            var sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                foreach (var oLineItem in oInvoice.LineItems)
                {
                    APAccountBudgetInfoABS oBudgetInfo = null;

                    if (oLineItem.ExpenseGLAccount != null)
                    {
                        // Budget info for accounts already in _accountBudgets is reused. Otherwise
                        // it is loaded from the database. The loaded value is not added to
                        // _accountBudgets here, so later calls load it again.
                        if (_accountBudgets.ContainsKey(oLineItem.ExpenseGLAccount.AccountID))
                        {
                            oBudgetInfo = _accountBudgets[oLineItem.ExpenseGLAccount.AccountID];
                        }
                        else
                        {
                            try
                            {
                                var oLoad = new LoadFunctionsBusiness(APConn);
                                var oError = new ErrorHelperABS();

                                oBudgetInfo = oLoad.LoadGLAccountBudgetInfo(oLineItem.ExpenseGLAccount, oError);
                                // A failure reported through the error helper becomes an
                                // exception. It leaves the loop and reaches the outer catch, which
                                // logs the fault and rethrows.
                                if (oError.SomethingWrong)
                                    throw new Exception(oError.Message);
                            }
                            catch
                            {
                                throw;
                            }
                        }
                    }

                    // Only a missing or exactly-zero budget fails. Any other amount, including a
                    // negative one, is accepted.
                    if (oBudgetInfo == null || oBudgetInfo.BudgetAmount == 0)
                        return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        /// <summary>
        /// Client ID 0 throws an ArgumentException. Client ID -1 returns a new, uncached
        /// ClientClosingSetting. Any other ID is loaded once and then served from
        /// _clientClosingSettings. The callers in this file catch these exceptions and report the
        /// message as a Critical validation error.
        /// </summary>
        private ClientClosingSettingABS GetClientClosingSetting(int iClientID)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { iClientID }, false);
            var sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                if (iClientID == 0)
                    throw new ArgumentException("ClientID 0 does not exist.");

                if (iClientID == -1)
                {
                    new CreateEmtpyClass();
                    return new ClientClosingSetting();
                }

                if (!_clientClosingSettings.ContainsKey(iClientID))
                {
                    try
                    {
                        // A null result is turned into an exception that names the client ID.
                        // Nothing is cached in that case, so the next call tries the load again.
                        var oSetting = new LoadFunctionsBusiness(APConn).LoadClientClosingSettings(iClientID);
                        if (oSetting == null)
                            throw new Exception(string.Format("Closing settings not configured for client ID ({0}).", iClientID));

                        _clientClosingSettings.Add(iClientID, oSetting);
                    }
                    catch
                    {
                        throw;
                    }
                }

                // When this line is reached, the key is known to be present, because the branch
                // above either found it or added it.
                return _clientClosingSettings[iClientID];
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Each of the four checks runs only when the state's value is at least that check's
        /// threshold. A state that meets several thresholds collects errors from all of them,
        /// appended in this order: payment, expense posting, ready to pay, save. The severity
        /// argument is passed unchanged to every check.
        /// </summary>
        public ValidationError[] InvoiceValidationErrors(APInvoiceAbs oInvoice, ValidationErrorSeverity eMinSeverity, InvoiceValidationState eValidationState)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oInvoice, eMinSeverity, eValidationState }, false);
            var sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                var lErrors = new List<ValidationError>();
                var oCurrent = eValidationState;

                //add Payment Errors
                if (oCurrent >= InvoiceValidationState.Paying)
                    lErrors.AddRange(InvoicePaymentValidationErrors(oInvoice, eMinSeverity));

                //add expense posting errors
                if (oCurrent >= InvoiceValidationState.Posting_Expenses)
                    lErrors.AddRange(ExpensePostingValidationErrors(oInvoice, eMinSeverity));

                //add ready to pay errors
                if (oCurrent >= InvoiceValidationState.Ready_To_Pay)
                    lErrors.AddRange(InvoiceReadyToPayValidationErrors(oInvoice, eMinSeverity));


                //add save errors
                if (oCurrent >= InvoiceValidationState.Active)
                    lErrors.AddRange(SaveInvoiceValidationErrors(oInvoice, eMinSeverity));

                return lErrors.ToArray();
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        /// <summary>
        /// Invoices with any amount paid return no errors at once. Otherwise the closing-settings
        /// lookup acts as a gate: if it fails, a single Critical error holding the exception
        /// message is returned.
        /// </summary>
        private ValidationError[] SaveInvoiceValidationErrors(APInvoiceAbs oInvoice, ValidationErrorSeverity eMinSeverity)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oInvoice, eMinSeverity }, false);
            var sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                var lErrors = new List<ValidationError>();

                //If there are any payments on this invoice, skip validation
                if (oInvoice.InvoiceDetails.AmountPaid > 0)
                    return lErrors.ToArray();

                //Get ClosingSettings.  If there are none, add an error and exit out
                ClientClosingSettingABS oSetting = null;
                try
                {
                    oSetting = GetClientClosingSetting(oInvoice.ClientID);
                }
                catch (Exception ex)
                {
                    lErrors.Add(new ValidationError(ex.Message, ValidationErrorSeverity.Critical));
                    return lErrors.ToArray();
                }

                // Severity is compared by its numeric enum value. The line item checks run only
                // when the requested minimum is at least Critical, and the repost warning only when
                // it is at least Warning.
                var iValue = (int)eMinSeverity;
                //LineItem validation
                if (iValue >= (int)ValidationErrorSeverity.Critical && oInvoice.LineItems != null && oInvoice.LineItems.Count > 0)
                {
                    // Both line item checks receive array copies of the line items. Each failed
                    // check adds one Critical error, however many line items fail it.
                    if (!ExpensesAreValid(oInvoice.LineItems.ToArray()))
                        lErrors.Add(new ValidationError("Line item expense account is missing or inactive.", ValidationErrorSeverity.Critical));

                    if (!LineItemAmountsAreValid(oInvoice.LineItems.ToArray()))
                        lErrors.Add(new ValidationError("Line item amount must be greater than 0.", ValidationErrorSeverity.Critical));
                }
                if (iValue >= (int)ValidationErrorSeverity.Warning)
                {
                    //If the expense has to be reposted, warn that the GL posting will be reversed
                    if (DoWeNeedToRepostExpense(oInvoice.LineItems.Sum(li => li.Amount)))
                    {
                        // The reversal warning needs one of two conditions. Either the
                        // Posting_Expenses stage has a pending ExpenseReversal action, or the
                        // invoice has a PostToGL action that is marked Reversed with a ReversalID
                        // of 0.
                        var oExpenseStage = oInvoice.Process.Stages.FirstOrDefault(s => s.Type == WorkFlowTypes.Posting_Expenses);
                        if ((oExpenseStage != null && oExpenseStage.PendingActions.Any(a => a.ActionType == WorkFlowActionTypes.ExpenseReversal))
                            || (oInvoice.Actions != null && oInvoice.Actions.Any(a => a.ActionType == WorkFlowActionTypes.PostToGL && a.Reversed && a.ReversalID == 0)))
                            lErrors.Add(new ValidationError("Invoice has already posted to the GL. If you continue, the posting of this invoice will be reversed.", ValidationErrorSeverity.Warning,
                                new string[] { "Administrator", "Division Administrator", "Accounting Administrator", "Post Invoices to GL" }));
                    }
                }
                return lErrors.ToArray();
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// The closing settings are fetched here too, and a lookup failure likewise returns a
        /// single Critical error. All further checks run only when the minimum severity reaches
        /// Critical. Apart from the cost-center check, they apply only to accrual-basis invoices.
        /// </summary>
        private ValidationError[] ExpensePostingValidationErrors(APInvoiceAbs oInvoice, ValidationErrorSeverity eMinSeverity)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oInvoice, eMinSeverity }, false);
            var sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                var lErrors = new List<ValidationError>();

                var iValue = (int)eMinSeverity;

                ClientClosingSettingABS oSetting = null;
                try
                {
                    oSetting = GetClientClosingSetting(oInvoice.ClientID);
                }
                catch (Exception ex)
                {
                    lErrors.Add(new ValidationError(ex.Message, ValidationErrorSeverity.Critical));
                    return lErrors.ToArray();
                }

                if (iValue >= (int)ValidationErrorSeverity.Critical)
                {
                    //Make sure cost centers are valid
                    if (!CostCentersAreValid(oInvoice, oSetting))
                        lErrors.Add(new ValidationError("Cost Centers are required for this Client.", ValidationErrorSeverity.Critical));

                    //If expense is on Accrual Basis, determine if expenses have been posted to GL
                    if (oInvoice.APBasis == AccountingBasis.Accrual)
                    {
                        // Reports "already posted" only when every one of these holds: expenses
                        // have posted to the GL; a Posting_Expenses stage exists; it has no
                        // pending ExpenseReversal; the invoice has no reversed PostToGL action
                        // with a ReversalID of 0; and the stage has a pending PostToGL action
                        // whose ActionID is 0. A pending reversal or a reversed posting therefore
                        // suppresses the error.
                        if (ExpensesPostedToGL(oInvoice))
                        {
                            var oMergeToPostStage = oInvoice.Process.Stages.FirstOrDefault(s => s.Type == WorkFlowTypes.Posting_Expenses);

                            if (oMergeToPostStage != null)
                            {
                                if (!oMergeToPostStage.PendingActions.Any(a => a.ActionType == WorkFlowActionTypes.ExpenseReversal))
                                {
                                    if (oInvoice.Actions == null ||
                                        !oInvoice.Actions.Any(a => a.ActionType == WorkFlowActionTypes.PostToGL && a.Reversed && a.ReversalID == 0))
                                    {
                                        if (oMergeToPostStage.PendingActions.Any(a => a.ActionType == WorkFlowActionTypes.PostToGL && a.ActionID == 0))
                                        {
                                            lErrors.Add(new ValidationError("Expenses have already posted to the GL.", ValidationErrorSeverity.Critical));
                                        }

                                    }
                                }
                            }
                        }

                        // Picks the first stage of any type that has a pending PostToGL action.
                        var ICPProcessing = oInvoice.Process.Stages.FirstOrDefault(s => s.PendingActions.Any(a => a.ActionType == WorkFlowActionTypes.PostToGL));

                        if (ICPProcessing != null)
                        {
                            // This cannot be null, because the stage was selected by the same
                            // condition.
                            var pendingAction = ICPProcessing.PendingActions.FirstOrDefault(a => a.ActionType == WorkFlowActionTypes.PostToGL);

                            // The error fires when the action was taken before the invoice date.
                            // For example, an action taken on day 3 against an invoice dated day 5
                            // is reported. Equal dates pass.
                            if (pendingAction.ActionTakenDate < oInvoice.InvoiceDates.InvoiceDate)
                                lErrors.Add(new ValidationError("Invoice date occurs after the post to GL date.", ValidationErrorSeverity.Critical));
                        }

                        // A payment GL account that is missing or has ID 0 is treated as absent.
                        if (oInvoice.InvoiceDetails.PaymentGLAccount == null || oInvoice.InvoiceDetails.PaymentGLAccount.AccountID == 0)
                            lErrors.Add(new ValidationError("Payment account is required when posting expenses to the GL.", ValidationErrorSeverity.Critical));

                        // The AP account comes from the client record, not from the invoice. A
                        // missing account or one with ID 0 is reported.
                        var apAccount = GetClient(oInvoice.ClientID).APAccount;
                        if (apAccount == null || apAccount.AccountID == 0)
                            lErrors.Add(new ValidationError("AP account is required when posting expenses to the GL.", ValidationErrorSeverity.Critical));
                    }
                }

                return lErrors.ToArray();
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        #endregion
    }
}
