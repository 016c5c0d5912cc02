/*
 * Posts accounts-payable payments and voids payments and invoices, writing payment records,
 * payment applications, GL transactions and invoice workflow actions through the AP and GL save
 * helpers. PostPayment builds and validates a GL transaction from the payment, then works in a
 * fixed order: save the payment, save its applications, post the GL entries, link central
 * disbursing records, add a paid action to each invoice, and if needed post a second credit-memo
 * payment. Voiding an invoice first voids each of its unvoided payments through VoidPayments and
 * VoidPayment, which reverse each payment's GL transaction, and then marks the invoice voided and
 * posts the invoice's own reversal. PostToGL validates a transaction with ValidateGLTransaction,
 * posts each entry and links the transaction to its invoice. Every method logs entry, elapsed time
 * and faults through MethodTimeLogger.
 */
using APBusiness;
using System.Diagnostics;
using System.Linq;
using Caliber.Exceptions;
using System.Data;
using System;
using APEmptyClasses.Functions;
using APUtilities.Models;
using Abstracts.GL;
using Abstracts.AP;
using Abstracts.General;
using Abstracts.AP.Payments;
using APFunctions;
using static AlmeVo.Enums;
using WorkFlowActionTypes = APStatic.Enums.APEnums.WorkFlowActionTypes;
using APStatic.Enums;
using LoggingService;
using System.Reflection;

namespace APApplicationLayer
{
    public partial class APInvoiceEntry
    {
        /// <summary>
        /// Stages after SavePayment are not undone here when a later stage fails; instead each
        /// stage wraps its error in a message telling the caller how far posting got.
        /// </summary>
        public void PostPayment(PaymentABS oPayment, bool bOverrideValidation)
        {
            // Logs the call with its arguments; the finally block logs the matching elapsed time.
            MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oPayment, bOverrideValidation });
            var stopwatch = Stopwatch.StartNew();

            try
            {
                LoadFunctionsBusiness oLoadFunctions = new LoadFunctionsBusiness(APConn);
                // Stays 0 on the central disbursing path, where it is passed as the bank account
                // when drawing a check number.
                int nBankAccountID = 0;

                // Rejects a negative net amount before anything is loaded or written.
                if (!PaymentAmountFunctions.IsNetPaymentAmountValid(oPayment.Amount))
                {
                    throw new InvalidPaymentException("Payment applications cannot produce a negative check amount. Reduce the applied credit and try again.");
                }

                // A ClientID of -1 marks a central disbursing posting: each CDInvoices entry names
                // a parent payment, and the line items of that parent's first invoice become
                // applications of this payment. For example, a parent invoice with three line
                // items adds three applications, each with that line's amount, line item ID and
                // cost center.
                if (oPayment.ClientID == -1)
                {
                    if (oPayment.CheckNumber == 0)
                        oPayment.CheckNumber = oLoadFunctions.GetNextCheckNumber(oPayment.ClientID, 0); 
                    foreach (var cd in oPayment.CDInvoices)
                    {
                        var parentPayment = GetPayment(cd.PaymentID);
                        // A parent payment with no invoices stops posting before any record is
                        // saved.
                        if (parentPayment.Invoices == null || parentPayment.Invoices.Count == 0)
                        {
                            throw new InvalidPaymentException(string.Format("There are no invoices associated with this central disbursing posting ({0}). They may have been deleted or the central disbursing posting may have been voided.", parentPayment.PaymentID));
                        }
                        // Only the first invoice of the parent payment is used.
                        var invoice = GetInvoice(parentPayment.Invoices[0].InvoiceID);
                        foreach (var li in invoice.LineItems)
                        {
                            var apPay = APFactory.GetEmptyPaymentApplication();
                            apPay.Amount = li.Amount;
                            apPay.LineItemID = li.LineItemID;
                            apPay.CostCenter = li.CostCenter;
                            apPay.InvoiceID = invoice.InvoiceID;
                            oPayment.AppliedPayments.Add(apPay);
                        }
                        // Keeps an invoice from being added twice when several central disbursing
                        // entries lead to it.
                        if (!oPayment.Invoices.Any(inv => inv.InvoiceID == invoice.InvoiceID))
                            oPayment.Invoices.Add(invoice);
                    }
                }
                else
                    nBankAccountID = oPayment.PaymentGLAccount.AccountID; 

                // A check number is drawn only for payment types outside wire, online, manual
                // check, credit memo applied and ACH; those other types keep a zero check number.
                if (oPayment.CheckNumber == 0 &&
                    oPayment.PaymentType != AlmeVo.Enums.PaymentTypes.WireTransfer &&
                    oPayment.PaymentType != AlmeVo.Enums.PaymentTypes.Online &&
                    oPayment.PaymentType != AlmeVo.Enums.PaymentTypes.ManualCheck &&
                    oPayment.PaymentType != AlmeVo.Enums.PaymentTypes.CreditMemoApplied &&
                    oPayment.PaymentType != AlmeVo.Enums.PaymentTypes.ACH)
                {
                    oPayment.CheckNumber = oLoadFunctions.GetNextCheckNumber(oPayment.ClientID, nBankAccountID);
                }

                //if we are a new check set it's check number series;
                if ((int)oPayment.PaymentType < 0 && oPayment.CheckNumberSeries == 0)
                    oPayment.CheckNumberSeries = (int) oPayment.PaymentType;

                // The GL transaction is built and validated before any save, so a failure here
                // leaves nothing written.
                GLTransactionABS oTransaction = GetTransaction(oPayment);

                ValidateGLTransaction(oTransaction);
                new CreateEmptyClass().GetEmptyErrorHelper();
                // The transaction ID is copied onto the payment before it is saved, so the stored
                // payment refers to it.
                oPayment.GLTransactionID = oTransaction.TCID;

                APFunctions.SaveFunctionsBusiness oSaveFunctions = new APFunctions.SaveFunctionsBusiness(APConn);
                try
                {
                    // PaymentValidationException is rethrown unchanged so callers can tell it
                    // apart; any other error is wrapped with a note that nothing reached the GL.
                    oSaveFunctions.SavePayment(oPayment, bOverrideValidation);
                    // A payment ID still 0 after the save is treated as a failed save.
                    if (oPayment.PaymentID == 0)
                        throw new InvalidPaymentException("PaymentID cannot equal 0.");
                }
                catch (PaymentValidationException)
                {
                    throw;
                }
                catch (Exception ex)
                {
                    throw new Exception("Error posting payment. Nothing was posted to the GL.", ex);
                }

                try
                {
                    // Each application gets the new payment ID and the payment's GL transaction
                    // ID, and it inherits the payment's GL account only when it has none of its
                    // own.
                    foreach (AppliedPaymentAPRecordABS ap in oPayment.AppliedPayments)
                    {
                        ap.PaymentID = oPayment.PaymentID;
                        if (oPayment.PaymentGLAccount != null && ap.PaymentGLAccount == null)
                        {
                            ap.PaymentGLAccount = oPayment.PaymentGLAccount;
                        }
                        ap.GLTransactionID = oPayment.GLTransactionID;

                        oSaveFunctions.SavePaymentApplication(ap);
                    }
                }
                catch (Exception ex)
                {
                    throw new Exception("Error posting payment applications. The payment has posted.", ex);
                }

                try
                {
                    // PostToGL validates the transaction again and then writes each entry.
                    PostToGL(oTransaction);
                }
                catch (Exception ex)
                {
                    throw new Exception("Error posting to GL occurred after the payment and payment applications were posted.", ex);
                }

                try
                {
                    // A null CDInvoices is skipped here; each entry is linked to both the new
                    // payment and its parent payment and is then updated under the current user.
                    if (oPayment.CDInvoices != null)
                    {
                        foreach (var cd in oPayment.CDInvoices)
                        {
                            oSaveFunctions.SaveCDPaymentLink(cd.ID,
                                oPayment.PaymentID,
                                cd.PaymentID,
                                APConn.UserID,
                                false);
                            oSaveFunctions.UpdateCDInvoice(cd.CDInvoiceID, APConn.UserID);
                        }
                    }
                }
                catch (Exception ex)
                {
                    throw new Exception("Error linking central disbursement to payment.", ex);
                }

                try
                {
                    // The error code is reset before each invoice save; its value is not read
                    // after SaveAPInvoice returns.
                    int nErrorCode = 0;
                    foreach (APInvoiceAbs invoice in oPayment.Invoices)
                    {
                        nErrorCode = 0;

                        APInvoiceActionABS action = APFactory.CreateInvoiceAction(invoice.InvoiceID,
                            APStatic.Enums.APEnums.WorkFlowActionTypes.FullPayment,
                            APConn.UserID,
                            APConn.DisplayName,
                            "Invoice Paid");
                        // For online and manual check payments, the action date comes from the
                        // invoice's manual payment date when details exist; for other types it is
                        // left as CreateInvoiceAction set it.
                        if (oPayment.PaymentType == AlmeVo.Enums.PaymentTypes.Online ||
                            oPayment.PaymentType == AlmeVo.Enums.PaymentTypes.ManualCheck)
                        {
                            if (invoice.InvoiceDetails != null)
                            {
                                action.ActionTakenDate = invoice.InvoiceDetails.ManualPaymentDate;
                            }
                        }
                        // Ties the paid action to the same GL transaction as the payment.
                        action.GLTransactionID = oTransaction.TCID;
                        invoice.Actions.Add(action);
                        oSaveFunctions.SaveAPInvoice(invoice, ref nErrorCode);
                    }



                }
                catch (Exception ex)
                {
                    throw new Exception("Error updating payment information on invoice.", ex);
                }

                // Reads InvoiceDetails.Amount on every invoice. When any invoice has a negative
                // amount and this payment is not itself a credit memo application, a second
                // payment from GetCreditMemoPayment is posted recursively with validation
                // overridden. The recursion stops at this check only if that payment is of type
                // CreditMemoApplied or has no negative invoices.
                if (oPayment.Invoices.Any(i => i.InvoiceDetails.Amount < 0) && oPayment.PaymentType != AlmeVo.Enums.PaymentTypes.CreditMemoApplied)
                {
                    PaymentABS creditMemoPayment = GetCreditMemoPayment(oPayment);
                    PostPayment(creditMemoPayment, true); 
                }
               
            }
            catch (Exception ex)
            {
                // Logs the fault, then rethrows with the original stack.
                MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                // Runs on success and on failure, so the elapsed time is always logged.
                stopwatch.Stop();
                MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Validates every payment before voiding any of them, so one validation error leaves the
        /// whole batch untouched. Payments already voided are skipped, and the rest are voided with
        /// bWithInvoice set.
        /// </summary>
        private void VoidPayments(PaymentABS[] oPayments, DateTime dtVoidDate, string sReasonText)
        {
            MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oPayments, dtVoidDate, sReasonText });
            var stopwatch = Stopwatch.StartNew();
            try
            {
                foreach (PaymentABS p in oPayments)
                {
                    // Only the first validation error returned is used, and its message becomes
                    // the exception text.
                    ValidationError ve = this.ValidationErrors(p, dtVoidDate, ValidationErrorSeverity.Info, true).FirstOrDefault();
                    if (ve != null)
                    {
                        throw new InvalidPaymentException(ve.Message);
                    }
                }

                try
                {
                    foreach (PaymentABS p in oPayments)
                    {
                        if (!p.Voided)
                        {
                            this.VoidPayment(p, dtVoidDate, sReasonText, true);
                        }
                    }
                }
                catch
                {
                    throw;
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Voids one payment by loading its original GL transaction and building a voiding
        /// transaction dated dtVoidDate. It marks the payment voided and its applications deleted,
        /// saves both, posts the voiding entries, and then adds a VoidPayment action to each of the
        /// payment's invoices.
        /// </summary>
        public void VoidPayment(PaymentABS oPayment, DateTime dtVoidDate, string sReasonText, bool bWithInvoice = false)
        {
            MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oPayment, dtVoidDate, sReasonText, bWithInvoice });
            var stopwatch = Stopwatch.StartNew();
            try
            {
                ValidationError ve = this.ValidationErrors(oPayment, dtVoidDate, ValidationErrorSeverity.Info, bWithInvoice).FirstOrDefault();
                if (ve != null)
                {
                    throw new InvalidPaymentException(ve.Message);
                }

                GLTransactionABS oOriginalTransaction;
                GLTransactionABS oVoidingTransaction;
                // The payment's GLTransactionID must name a transaction that can be loaded,
                // because its TCID is used for the reversal.
                oOriginalTransaction = this.LoadTransaction(oPayment.GLTransactionID);

                new CreateEmptyClass().GetEmptyErrorHelper();
                oVoidingTransaction = this.GetVoidTransaction(oOriginalTransaction.TCID, dtVoidDate);

                // These flags are set in memory before saving, so if the save throws, the object
                // still reads as voided.
                oPayment.Voided = true;
                oPayment.VoidGLTransactionID = oVoidingTransaction.TCID;
                foreach (AppliedPaymentAPRecordABS ap in oPayment.AppliedPayments)
                {
                    ap.IsDeleted = true;
                }

                APFunctions.SaveFunctionsBusiness oSaveFunctions = new APFunctions.SaveFunctionsBusiness(this.APConn);
                try
                {
                    // Saved with validation overridden, since the void was already validated
                    // above.
                    oSaveFunctions.SavePayment(oPayment, true);

                    foreach (AppliedPaymentAPRecordABS ap in oPayment.AppliedPayments)
                    {
                        oSaveFunctions.SavePaymentApplication(ap);
                    }
                    // The voiding entries are posted only after the payment and its applications
                    // have been saved.
                    PostToGL(oVoidingTransaction);
                }
                catch
                {
                    throw;
                }

                foreach (APInvoiceAbs invoice in oPayment.Invoices)
                {
                    int nErrorCode = 0;
                    // The action text is the reason prefixed with "Payment Voided: ".
                    APInvoiceActionABS action = APFactory.CreateInvoiceAction(invoice.InvoiceID, APStatic.Enums.APEnums.WorkFlowActionTypes.VoidPayment, this.APConn.UserID, APConn.DisplayName, "Payment Voided: " + sReasonText);
                    action.GLTransactionID = oVoidingTransaction.TCID;
                    // The action is dated with the void date and is linked to the voiding
                    // transaction.
                    action.ActionTakenDate = dtVoidDate;
                    invoice.Actions.Add(action);

                    oSaveFunctions.SaveAPInvoice(invoice, ref nErrorCode);
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Loads the invoice's payments and passes on only the unvoided ones; when none exist or
        /// all are voided, nothing happens.
        /// </summary>
        private void VoidPayments(APInvoiceAbs oInvoice, DateTime dtVoidDate, string sReasonText)
        {
            MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oInvoice, dtVoidDate, sReasonText });
            var stopwatch = Stopwatch.StartNew();
            try
            {
                PaymentABS[] payments;
                try
                {
                    payments = this.GetPaymentsByInvoiceID(oInvoice.InvoiceID);
                    if (payments.Any(p => !p.Voided))
                    {
                        this.VoidPayments(payments.Where(p => !p.Voided).ToArray(), dtVoidDate, sReasonText);
                    }
                }
                catch
                {
                    throw;
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Validates the invoice and then builds a reversal only when the invoice is posted to the
        /// GL, using the GL transaction of its first line item. An unposted invoice passes a null
        /// transaction and is voided without GL entries.
        /// </summary>
        public void VoidInvoice(APInvoiceAbs oInvoice, DateTime dtVoidDate, string sReasonText)
        {
            MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oInvoice, dtVoidDate, sReasonText });
            var stopwatch = Stopwatch.StartNew();
            try
            {
                // Validation failure here throws a plain Exception, unlike the payment paths,
                // which throw InvalidPaymentException.
                ValidationError ve = this.ValidationErrors(oInvoice, dtVoidDate, ValidationErrorSeverity.Info).FirstOrDefault();
                if (ve != null)
                {
                    throw new Exception(ve.Message);
                }
                GLTransactionABS oReversal = null;

                if (this.IsPostedToGL(oInvoice))
                {
                    // A posted invoice without line items cannot supply the transaction to
                    // reverse.
                    if (oInvoice.LineItems == null || oInvoice.LineItems.Count == 0)
                    {
                        throw new Exception("Unable to load line item expense postings.");
                    }
                    oReversal = this.GetVoidTransaction(oInvoice.LineItems[0].GLTransactionID, dtVoidDate);
                }

                this.VoidInvoice(oInvoice, dtVoidDate, sReasonText, oReversal);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }


            
        }

        /// <summary>
        /// Voids the invoice's payments first, then marks the invoice voided, posts the optional
        /// reversal, saves the invoice and raises the AR reversal event. If voiding a payment
        /// throws, the invoice is not marked voided.
        /// </summary>
        public void VoidInvoice(APInvoiceAbs oInvoice, DateTime dtVoidDate, string sReasonText, GLTransactionABS oTransaction)
        {
            MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oInvoice, dtVoidDate, sReasonText, oTransaction });
            var stopwatch = Stopwatch.StartNew();
            try
            {
                ValidationError ve = this.ValidationErrors(oInvoice, dtVoidDate, ValidationErrorSeverity.Info).FirstOrDefault();
                if (ve != null)
                {
                    throw new Exception(ve.Message);
                }

                try
                {
                    this.VoidPayments(oInvoice, dtVoidDate, sReasonText);
                }
                catch
                {
                    throw;
                }

                // InvoiceDetails and its Status must be non-null here.
                oInvoice.InvoiceDetails.Status.Voided = true;
                oInvoice.InvoiceDetails.Status.VoidDate = dtVoidDate;
                if (oTransaction != null)
                    oInvoice.InvoiceDetails.Status.VoidGLTransactionID = oTransaction.TCID;

                APFunctions.SaveFunctionsBusiness oSaveFunctions = new APFunctions.SaveFunctionsBusiness(APConn);

                // The action carries the bare reason text, and when a reversal exists it also
                // carries that reversal's ID.
                APInvoiceActionABS action = APFactory.CreateInvoiceAction(oInvoice.InvoiceID, APStatic.Enums.APEnums.WorkFlowActionTypes.VoidInvoice, this.APConn.UserID, APConn.DisplayName, sReasonText);
                action.ActionTakenDate = dtVoidDate;
                if (oTransaction != null)
                    action.GLTransactionID = oTransaction.TCID;
                oInvoice.Actions.Add(action);

                try
                {
                    if (oTransaction != null)
                    {
                        // Setting InvoiceID makes PostToGL link the reversal to this invoice.
                        if (oTransaction.InvoiceID <= 0)
                            oTransaction.InvoiceID = oInvoice.InvoiceID;
                        this.PostToGL(oTransaction);
                        // The reversal is added to the invoice's GL transactions after posting and
                        // before the invoice is saved.
                        oInvoice.GLTransactions.Add(oTransaction);
                    }
                    int nErrorCode = 0;
                    oSaveFunctions.SaveAPInvoice(oInvoice, ref nErrorCode);
                    // Raised only after the invoice save succeeds, with the invoice ID and void
                    // date.
                    EventFactory.Factory.RaiseReverseRefundARTransactionAndPaymentApplication(oInvoice.InvoiceID, dtVoidDate);
                }
                catch
                {
                    throw;
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }

        }

        /// <summary>
        /// When Validate fails, checks the possible causes in a fixed order to choose a specific
        /// message: unbalanced totals, then a negative amount, then a missing account, and
        /// otherwise a generic message. For example, debits totalling 100 against credits totalling
        /// 90 raise the unbalanced message even if an account is also missing.
        /// </summary>
        private void ValidateGLTransaction(GLTransactionABS oTransaction)
        {
            MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oTransaction });
            var stopwatch = Stopwatch.StartNew();
            try
            {
                if (oTransaction.Validate() == false)
                {
                    // Sums the amounts of the debit records and compares them with the sum of the
                    // credit records.
                    if (oTransaction.GLRecords.Where(gl => gl.Debit).Sum(d => d.Amount) !=
                      oTransaction.GLRecords.Where(gl => gl.Debit == false).Sum(d => d.Amount))
                    {
                        throw new GLException("Total amount of debit entries does not match total amount of credit entries.", oTransaction);
                    }

                    if (oTransaction.GLRecords.Any(r => r.Amount < 0))
                    {
                        throw new GLException("GL entry amount is less than zero.", oTransaction);
                    }

                    if (oTransaction.GLRecords.Any(r => r.Account == null || r.Account.AccountID == 0))
                    {
                        throw new GLException("Account is missing or invalid for one of the GL entries.", oTransaction);
                    }

                    // Reached only when Validate failed but none of the three specific checks
                    // matched.
                    throw new GLException("GL transaction is not valid.", oTransaction);
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Posts each GL record one at a time and stores the returned GLID on it. If one entry
        /// fails, the entries before it stay posted, which is what the wrapped error message warns
        /// about.
        /// </summary>
        public void PostToGL(GLTransactionABS oTransaction)
        {
            MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oTransaction });
            var stopwatch = Stopwatch.StartNew();
            try
            {
                this.ValidateGLTransaction(oTransaction);

                try
                {
                    foreach (GLRecordABS oEntry in oTransaction.GLRecords)
                    {
                        oEntry.GLID = this.PostEntryToGL(oEntry, this.APConn);
                    }

                    // Links the transaction to an invoice only when InvoiceID is positive, using
                    // the posting date of the first GL record.
                    if (oTransaction.InvoiceID > 0)
                    {
                        // The GL save helper is built from the individual fields of the AP
                        // connection rather than from the connection object.
                        GLFunctions.SaveFunctionsBusiness oSaveFunctions
                            = new GLFunctions.SaveFunctionsBusiness(APConn.ConnectionString, APConn.ConnectionType, APConn.DisplayName, APConn.Password, APConn.UserID, APConn.Username, APConn.WebServiceUrl);

                        oSaveFunctions.LinkGLTransactionToInvoice(oTransaction, oTransaction.GLRecords.FirstOrDefault().PostingDate);
                    }
                }
                catch (Exception ex)
                {
                    throw new Exception("An error prevented some GL entries from being saved to the database. There may be some one sided transactions.", ex);
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
    }
}
