/*
 * Builds GL transactions for AP invoices and payments and returns them to the caller without
 * posting them. Invoice posting debits an expense entry for each live line item, then adds AP
 * account entries through InvoiceFunctions. Reversals and voids load the original transaction
 * through LoadTransaction, clone each of its records and flip the debit flag. Payment credit
 * entries are either a single AP credit or one entry per cost center and account, netted across
 * applied payments. Every method logs entry, fault and elapsed time through MethodTimeLogger under
 * the "AP.New Invoice Entry" category.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;
using System.Diagnostics;
using Abstracts.AP;
using Abstracts;
using AlmeVo;
using Caliber.Exceptions;
using Abstracts.GL;
using LoggingService;
using Abstracts.AP.Payments;
using APFunctions;
using Abstracts.General;

namespace APApplicationLayer
{
    public partial class APInvoiceEntry
    {
        /// <summary>
        /// Builds - NOT posts - a GL transaction to record an invoice in GL.
        /// </summary>
        /// <param name="oInvoice">Invoice to record</param>
        /// <param name="oAPAccount">AP account</param>
        /// <param name="dtPostingDate">Posting date for the transaction</param>
        /// <returns></returns>
        public GLTransactionABS GetTransaction(APInvoiceAbs oInvoice, AccountDisplayObjABS oAPAccount, DateTime dtPostingDate)
        {
            // The Type array picks this overload out of the class by reflection, so it has to be
            // kept in step with the parameter list if the signature changes. The same lookup is
            // repeated in the Fault and Log calls below.
            MethodTimeLogger.Enter(typeof(APInvoiceEntry).GetMethod("GetTransaction", new Type[] { typeof(APInvoiceAbs), typeof(AccountDisplayObjABS), typeof(DateTime) }), "AP.New Invoice Entry", new object[] { oInvoice, oAPAccount, dtPostingDate }, false);
            Stopwatch stopwatch = Stopwatch.StartNew();
            try
            {
                //do validation before proceeding
                var firstValidationError = ExpensePostingValidationErrors(oInvoice, ValidationErrorSeverity.Critical).FirstOrDefault();
                // Only the first critical error is reported, and it stops the build before the AP
                // account is checked. A missing AP account is therefore reported only for an
                // invoice that otherwise passes validation.
                if (firstValidationError != null) //Check If the invoice passes various validation conditions
                    throw new ValidationException(firstValidationError.Message);

                //Start building the GL recordset
                if (oAPAccount == null)
                {
                    // The null account is checked only after validation. The credit and debit
                    // entries below need an AP account to post against.
                    throw new ValidationException("AP account is not configured or configured incorrectly.");
                }

                GLTransactionABS oTran;
                // A failure to create the transaction is rethrown with a generic message. The
                // inner exception keeps the real cause. The TCID of this object is what every
                // record and line item below is tied to.
                try { oTran = CreateTransaction(); }
                catch (Exception ex) { throw new Exception("Error posting to GL.", ex); }

                // Links the transaction back to the invoice it records.
                oTran.InvoiceID = oInvoice.InvoiceID;

                //Debits for expense accounts
                var nonDeletedLineItems = oInvoice.LineItems.Where(l => !l.IsDeleted);
                // nonDeletedLineItems is a deferred LINQ query, so it is evaluated again each time
                // it is enumerated. Every live line, including vendor-credit lines, gets an
                // expense entry here.
                foreach (APInvoiceLineItemAbs oLineItem in nonDeletedLineItems)
                {
                    try
                    {
                        // GLDebitExpenseEntry builds the expense-side record for one line. The
                        // transaction ID is stamped on it afterwards, not inside that call.
                        var oGLEntry = GLDebitExpenseEntry(oInvoice, oLineItem, dtPostingDate);
                        oGLEntry.TransactionID = oTran.TCID;
                        // This changes the caller's invoice line item even though nothing is
                        // posted yet. If a later line throws, the earlier lines keep this
                        // transaction ID.
                        oLineItem.GLTransactionID = oTran.TCID;
                        oTran.GLRecords.Add(oGLEntry);
                    }
                    catch (Exception ex)
                    {
                        // Any failure on a single line aborts the whole build, so a partial set of
                        // expense entries is never returned.
                        throw new Exception("An error prevented GL entries from being created. Nothing was saved to the databse.", ex);
                    }
                }

                //credit ap account
                var nonVendorCreditLineItems = oInvoice.LineItems.Where(li => !li.VendorCredit && !li.IsDeleted);
                // AP credit entries are added only when the non-vendor-credit lines sum to more
                // than zero. For example, lines of 100 and -100 sum to 0, so no credit is added.
                // When the sum is positive, every such line is passed, not only the positive ones.
                // Vendor-credit lines go to GLDebitExpenseEntries below, which also receives
                // oTran.TCID.
                if (nonVendorCreditLineItems.Sum(l => l.Amount) > 0)
                    oTran.GLRecords.AddRange(new InvoiceFunctions(APConn).GLCreditExpenseEntries(oInvoice, nonVendorCreditLineItems.ToArray(), oAPAccount, dtPostingDate, oTran.TCID));

                //debit ap account
                if (nonDeletedLineItems.Any(li => li.VendorCredit && !li.IsDeleted))
                    oTran.GLRecords.AddRange(new InvoiceFunctions(APConn).GLDebitExpenseEntries(oInvoice, oInvoice.LineItems.Where(li => li.VendorCredit && !li.IsDeleted).ToArray(), oAPAccount, dtPostingDate, oTran.TCID));

                // The result holds the expense entries, plus AP credit entries for regular lines
                // and AP debit entries for vendor-credit lines.
                return oTran;
            }
            catch (Exception ex)
            {
                // The fault is logged, then `throw;` rethrows the exception with its original
                // stack trace. Callers see the wrapped exceptions built above.
                MethodTimeLogger.Fault(typeof(APInvoiceEntry).GetMethod("GetTransaction", new Type[] { typeof(APInvoiceAbs), typeof(AccountDisplayObjABS), typeof(DateTime) }), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                // Runs on success and on failure, so the elapsed time is logged for every call.
                MethodTimeLogger.Log(typeof(APInvoiceEntry).GetMethod("GetTransaction", new Type[] { typeof(APInvoiceAbs), typeof(AccountDisplayObjABS), typeof(DateTime) }), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Loads a GL transaction from the database to create a reversal transaction (of an invoice).
        /// </summary>
        /// <param name="oInvoiceAction"></param>
        /// <returns></returns>
        private GLTransactionABS LoadTransaction(APInvoiceActionABS oInvoiceAction)
        {
            // NonPublic | Instance is needed in the reflection lookup because this overload is
            // private.
            MethodTimeLogger.Enter(typeof(APInvoiceEntry).GetMethod("LoadTransaction", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, new System.Type[] { typeof(APInvoiceActionABS) }, null), "AP.New Invoice Entry", new object[] { oInvoiceAction }, false);
            Stopwatch stopwatch = Stopwatch.StartNew();
            try
            {
                // Guards direct callers. The public reversal and void methods read GLTransactionID
                // before they get here.
                if (oInvoiceAction == null)
                    throw new ArgumentNullException("oInvoiceAction");

                // Delegates to the int overload, so an ID of 0 or below is rejected there with an
                // ArgumentException.
                return LoadTransaction(oInvoiceAction.GLTransactionID);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(typeof(APInvoiceEntry).GetMethod("LoadTransaction", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, new System.Type[] { typeof(APInvoiceActionABS) }, null), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(typeof(APInvoiceEntry).GetMethod("LoadTransaction", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, new System.Type[] { typeof(APInvoiceActionABS) }, null), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Loads a GL transaction from the database to create a reversal transaction (of an invoice).
        /// </summary>
        /// <param name="iTransactionID"></param>
        /// <returns></returns>
        private GLTransactionABS LoadTransaction(int iTransactionID)
        {
            MethodTimeLogger.Enter(typeof(APInvoiceEntry).GetMethod("LoadTransaction", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, new System.Type[] { typeof(int) }, null), "AP.New Invoice Entry", new object[] { iTransactionID }, false);
            Stopwatch stopwatch = Stopwatch.StartNew();
            try
            {
                // IDs of zero or below are rejected before any database work.
                if (iTransactionID <= 0)
                    throw new ArgumentException(message: @"Transaction ID must be greater than 0.");
                var errors = new ErrorHelperABS();
                // A new loader is built on every call from the APConn connection, endpoint and
                // user settings.
                var dbLoadFns = new GLFunctions.LoadFunctionsBusiness(APConn.ConnectionString, APConn.WebServiceUrl, APConn.ConnectionType, APConn.UserID, APConn.Username, APConn.Password, APConn.DisplayName);
                try
                {
                    // The loader reports problems through the ErrorHelperABS object rather than by
                    // throwing. SomethingWrong is turned into an exception carrying its message.
                    var oTransaction = dbLoadFns.GetGLTransactionFromTransactionIDFull(iTransactionID, errors);
                    if (errors.SomethingWrong)
                        throw new Exception(errors.Message);
                    else if (oTransaction != null)
                        return oTransaction;
                }
                catch { throw; }
                // Reached when the loader reports no error but returns null. A missing transaction
                // is thus still an error, never a null result.
                throw new Exception("Error getting GL transaction from database.");
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(typeof(APInvoiceEntry).GetMethod("LoadTransaction", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, new System.Type[] { typeof(int) }, null), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(typeof(APInvoiceEntry).GetMethod("LoadTransaction", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, new System.Type[] { typeof(int) }, null), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Builds - NOT posts - a GL transaction to reverse a posted invoice, i.e. debits and credits are reversed.
        /// </summary>
        /// <param name="oOriginalAction">Original invoice action to reverse.</param>
        /// <returns></returns>
        public GLTransactionABS GetReversalTransaction(APInvoiceActionABS oOriginalAction)
        {
            MethodTimeLogger.Enter(typeof(APInvoiceEntry).GetMethod("GetReversalTransaction", new System.Type[] { typeof(APInvoiceActionABS) }), "AP.New Invoice Entry", new object[] { oOriginalAction }, false);
            Stopwatch stopwatch = Stopwatch.StartNew();
            try
            {
                // Only zero is rejected here. Negative IDs pass this check and fail inside
                // LoadTransaction(int).
                if (oOriginalAction.GLTransactionID == 0)
                    throw new Exception("Original invoice action GLTransactionID not set.");

                GLTransactionABS oOriginalTran;
                // A load failure is wrapped with a message saying the reversal was not posted, and
                // the inner exception keeps the cause.
                try { oOriginalTran = LoadTransaction(oOriginalAction); }
                catch (Exception ex) { throw new Exception("Unable to get a transaction for the specified GL entry. Reversal not posted.", ex); }

                // The new transaction is created before the original's records are checked. If the
                // original has none, the new one is dropped when the exception below is thrown.
                var oReversedTran = CreateTransaction();
                if (oOriginalTran.GLRecords != null && oOriginalTran.GLRecords.Count > 0)
                {
                    try
                    {
                        foreach (var oEntry in oOriginalTran.GLRecords)
                        {
                            // Each record is cloned so the loaded original is left unchanged. Only
                            // the copy is re-pointed to the new transaction.
                            var oGLEntry = (GLRecordABS)oEntry.Clone();
                            oGLEntry.TransactionID = oReversedTran.TCID;
                            // Zeroes the record ID copied from the original, so the clone does not
                            // carry the original record's ID.
                            oGLEntry.GLID = 0;
                            // Flipping the side while keeping the amount undoes the original
                            // entry. For example, a 250 credit to AP becomes a 250 debit. The
                            // posting date is copied from the original unchanged.
                            oGLEntry.Debit = !oGLEntry.Debit;
                            // The prefix marks each copied line as a reversal in its description.
                            oGLEntry.Description = "[REVERSAL] - " + oGLEntry.Description;
                            oReversedTran.GLRecords.Add(oGLEntry);
                        }
                        // Returns a transaction with exactly as many records as the original, each
                        // one opposite in side.
                        return oReversedTran;
                    }
                    catch (Exception ex) { throw new Exception("Unable to get a new transaction ID.", ex); }
                }
                else
                    throw new Exception("Transaction does not contain GL records.");
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(typeof(APInvoiceEntry).GetMethod("GetReversalTransaction", new System.Type[] { typeof(APInvoiceActionABS) }), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(typeof(APInvoiceEntry).GetMethod("GetReversalTransaction", new System.Type[] { typeof(APInvoiceActionABS) }), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Builds - NOT posts - a GL transaction to void a posted payment, i.e. debits and credits are reversed.
        /// </summary>
        /// <param name="oOriginalAction">Original invoice action to void.</param>
        /// <returns></returns>
        public GLTransactionABS GetVoidTransaction(APInvoiceActionABS oOriginalAction)
        {
            MethodTimeLogger.Enter(typeof(APInvoiceEntry).GetMethod("GetVoidTransaction", new System.Type[] { typeof(APInvoiceActionABS) }), "AP.New Invoice Entry", new object[] { oOriginalAction }, false);
            Stopwatch stopwatch = Stopwatch.StartNew();
            try
            {
                // Same rule as the reversal: zero is rejected here, and negatives are rejected
                // when loading.
                if (oOriginalAction.GLTransactionID == 0)
                    throw new Exception("Original invoice action GLTransactionID not set.");

                GLTransactionABS oOriginalTran;
                // The load error says the void was not posted; the cause is kept as the inner
                // exception.
                try { oOriginalTran = LoadTransaction(oOriginalAction); }
                catch (Exception ex) { throw new Exception("Unable to get a transaction for the specified GL entry. Void not posted.", ex); }

                // Same flow as GetReversalTransaction; only the description prefix differs. The
                // original posting dates are kept.
                var oReversedTran = CreateTransaction();
                if (oOriginalTran.GLRecords != null && oOriginalTran.GLRecords.Count > 0)
                {
                    try
                    {
                        foreach (var oEntry in oOriginalTran.GLRecords)
                        {
                            // The clone keeps the loaded original intact. Its ID is cleared and it
                            // is attached to the new transaction.
                            var oGLEntry = (GLRecordABS)oEntry.Clone();
                            oGLEntry.TransactionID = oReversedTran.TCID;
                            oGLEntry.GLID = 0;
                            // Debit becomes credit and credit becomes debit, with amounts
                            // unchanged, which cancels the original when posted.
                            oGLEntry.Debit = !oGLEntry.Debit;
                            oGLEntry.Description = "[VOID] - " + oGLEntry.Description;
                            oReversedTran.GLRecords.Add(oGLEntry);
                        }

                        // Any error while copying records is reported as "Unable to get a new
                        // transaction ID." by the catch below.
                        return oReversedTran;
                    }
                    catch (Exception ex) { throw new Exception("Unable to get a new transaction ID.", ex); }
                }
                else
                    throw new Exception("Transaction does not contain GL records.");
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(typeof(APInvoiceEntry).GetMethod("GetVoidTransaction", new System.Type[] { typeof(APInvoiceActionABS) }), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(typeof(APInvoiceEntry).GetMethod("GetVoidTransaction", new System.Type[] { typeof(APInvoiceActionABS) }), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Builds - NOT posts - a GL transaction to void a posted payment, i.e. debits and credits are reversed.
        /// </summary>
        /// <param name="iGLTransactionID">GL transaction to void.</param>
        /// <param name="dtVoidDate">Posting date for the void entries.</param>
        /// <returns></returns>
        public GLTransactionABS GetVoidTransaction(int iGLTransactionID, DateTime dtVoidDate)
        {
            MethodTimeLogger.Enter(typeof(APInvoiceEntry).GetMethod("GetVoidTransaction", new System.Type[] { typeof(int), typeof(DateTime) }), "AP.New Invoice Entry", new object[] { iGLTransactionID, dtVoidDate }, false);
            Stopwatch stopwatch = Stopwatch.StartNew();
            try
            {
                // This overload checks the range itself, with ArgumentException, before loading.
                if (iGLTransactionID <= 0)
                    throw new ArgumentException("GLTransactionID must be greater than 0.");

                GLTransactionABS oOriginalTran;
                // Loads by raw GL transaction ID, so it does not need an invoice action.
                try { oOriginalTran = LoadTransaction(iGLTransactionID); }
                catch (Exception ex) { throw new Exception("Unable to get a transaction for the specified GL entry. Void not posted.", ex); }

                // Created before the empty-records check, as in the other reversal builders.
                var oReversedTran = CreateTransaction();
                if (oOriginalTran.GLRecords != null && oOriginalTran.GLRecords.Count > 0)
                {
                    try
                    {
                        foreach (var oEntry in oOriginalTran.GLRecords)
                        {
                            // Copies each original record and changes only the fields set below.
                            var oGLEntry = (GLRecordABS)oEntry.Clone();
                            oGLEntry.TransactionID = oReversedTran.TCID;
                            oGLEntry.GLID = 0;
                            // Flips the side to cancel the original entry, keeping the amount.
                            oGLEntry.Debit = !oGLEntry.Debit;
                            oGLEntry.Description = "[VOID] - " + oGLEntry.Description;
                            // Unlike the overload that takes an action, this one moves every void
                            // entry to the given void date instead of keeping the original posting
                            // dates.
                            oGLEntry.PostingDate = dtVoidDate;
                            oReversedTran.GLRecords.Add(oGLEntry);
                        }

                        // The returned transaction mirrors the original record for record.
                        return oReversedTran;
                    }
                    catch (Exception ex) { throw new Exception("Unable to get a new transaction ID.", ex); }
                }
                else
                    throw new Exception("Transaction does not contain GL records.");
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(typeof(APInvoiceEntry).GetMethod("GetVoidTransaction", new System.Type[] { typeof(int), typeof(DateTime) }), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(typeof(APInvoiceEntry).GetMethod("GetVoidTransaction", new System.Type[] { typeof(int), typeof(DateTime) }), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Credit AP account for a payment.
        /// </summary>
        /// <param name="oPayment"></param>
        /// <returns></returns>
        private List<GLRecordABS> GLCreditEntries(PaymentABS oPayment, int iTransactionID)
        {
            // The lookup uses NonPublic | Instance because this helper is private.
            MethodTimeLogger.Enter(typeof(APInvoiceEntry).GetMethod("GLCreditEntries", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, new System.Type[] { typeof(PaymentABS), typeof(int) }, null), "AP.New Invoice Entry", new object[] { oPayment, iTransactionID }, false);
            var stopwatch = Stopwatch.StartNew();
            try
            {
                var payment = oPayment;
                var accGLEntries = new List<GLRecordABS>();
                // With no payment cost center, or one with an ID of zero or more, the whole
                // payment becomes a single AP credit. Only a negative CostCenterID makes the
                // entries split by the cost center of each applied payment.
                if (payment.PaymentCC == null || payment.PaymentCC.CostCenterID >= 0)
                {
                    // The single entry uses the full payment amount from GLCreditEntry. It still
                    // passes through the zero-amount filter at the end.
                    var oGLCredit = GLCreditEntry(payment);
                    oGLCredit.TransactionID = iTransactionID;
                    accGLEntries.Add(oGLCredit);
                }
                else
                {
                    // Each applied payment is folded into the entry for its cost center and
                    // account, so the list keeps at most one entry per pair.
                    foreach (AppliedPaymentAPRecordABS payAp in payment.AppliedPayments)
                    {
                        // If no invoice of the payment contains the applied payment's line item,
                        // lineItem is null and the lineItem null check below covers it.
                        var lineItem = payment.Invoices
                                                .FirstOrDefault(i => i.LineItems.Any(li => li.LineItemID == payAp.LineItemID))
                                                ?.LineItems
                                                .FirstOrDefault(li2 => li2.LineItemID == payAp.LineItemID);

                        // Stays false when the matching line item cannot be found, so the amount
                        // is then treated as a regular payment.
                        var isVendorCredit = false;
                        if (lineItem != null)
                        {
                            isVendorCredit = lineItem.VendorCredit;
                        }
                        // Turns the applied amount into a signed value based on the vendor-credit
                        // flag. This decides which side a new entry is posted on.
                        var paymentSignedAmount = PaymentAmountFunctions.GetSignedApplicationAmount(payAp.Amount, isVendorCredit);

                        // Looks for an entry already built in this loop with the same cost center
                        // and the payment's GL account.
                        var accGLEntry = accGLEntries.FirstOrDefault(e => e.CostCenterDisplay.Equals(payAp.CostCenter)
                                                            && e.Account.Equals(payment.PaymentGLAccount));

                        if (accGLEntry != null)
                        {
                            // Merges this application into the existing entry's signed total. The
                            // entry's current side and amount are passed so that the running total
                            // keeps its sign.
                            decimal newSignedTotal = PaymentAmountFunctions.AddToSignedGlTotal(
                                        accGLEntry.Amount,
                                        accGLEntry.Debit,
                                        payAp.Amount,
                                        isVendorCredit,
                                        false);

                            // The side is taken from the sign of the merged total and the amount
                            // from its absolute value. An entry can therefore switch between debit
                            // and credit when vendor credits outweigh payments.
                            accGLEntry.Debit = PaymentAmountFunctions.GetDebitForSignedAmount(newSignedTotal, false);
                            accGLEntry.Amount = Math.Abs(newSignedTotal);
                            // The merged entry is removed here and added again at the end of the
                            // loop, so it is not listed twice.
                            accGLEntries.Remove(accGLEntry);
                        }
                        else
                        {
                            // Zero is used when the applied payment has no cost center.
                            var iCostCenterID = 0;
                            if (payAp.CostCenter != null)
                            {
                                iCostCenterID = payAp.CostCenter.CostCenterID;
                            }

                            // The 11th argument is the debit flag, taken from the sign of the
                            // amount. The amount itself is passed as an absolute value, so entries
                            // never carry a negative amount.
                            accGLEntry = GLEntry(
                                payment.PaymentGLAccount,
                                payment.PaymentDate,
                                payment.ClientID,
                                1,
                                Math.Abs(paymentSignedAmount),
                                payment.Payee.DisplayName,
                                "",
                                Description(null, null, payment),
                                "",
                                iCostCenterID,       
                                PaymentAmountFunctions.GetDebitForSignedAmount(paymentSignedAmount, false),
                                false);
                            if (payAp.CostCenter != null)
                            {
                                // The display cost center is set so that later applied payments to
                                // the same cost center can match this entry.
                                accGLEntry.CostCenterDisplay = payAp.CostCenter;
                            }

                            // Only new entries need the transaction ID. Merged entries already
                            // have it from when they were created.
                            accGLEntry.TransactionID = iTransactionID;
                        }

                        // Reached from both branches: a merged entry is added back, and a new
                        // entry is added for the first time.
                        accGLEntries.Add(accGLEntry);
                    }
                }

                // Drops entries whose amount is zero. For example, when applications to one cost
                // center cancel out, that cost center produces no record.
                return accGLEntries.ToList().Where(entry => entry.Amount != 0).ToList();
            }
            catch (Exception ex)
            {
                // The fault is logged and the original exception is rethrown unchanged.
                MethodTimeLogger.Fault(typeof(APInvoiceEntry).GetMethod("GLCreditEntries", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, new System.Type[] { typeof(PaymentABS), typeof(int) }, null), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(typeof(APInvoiceEntry).GetMethod("GLCreditEntries", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, new System.Type[] { typeof(PaymentABS), typeof(int) }, null), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Credit AP account for a payment.
        /// </summary>
        /// <param name="oPayment"></param>
        /// <returns></returns>
        private GLRecordABS GLCreditEntry(PaymentABS oPayment)
        {
            MethodTimeLogger.Enter(typeof(APInvoiceEntry).GetMethod("GLCreditEntry", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, new System.Type[] { typeof(PaymentABS) }, null), "AP.New Invoice Entry", new object[] { oPayment }, false);
            Stopwatch stopwatch = Stopwatch.StartNew();
            try
            {
                // Delegates with an empty invoice number, for callers that have no single invoice
                // to cite.
                return GLCreditEntry(oPayment, "");
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(typeof(APInvoiceEntry).GetMethod("GLCreditEntry", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, new System.Type[] { typeof(PaymentABS) }, null), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(typeof(APInvoiceEntry).GetMethod("GLCreditEntry", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, new System.Type[] { typeof(PaymentABS) }, null), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Credit AP account for an invoice.
        /// </summary>
        /// <param name="oPayment"></param>
        /// <param name="sInvoiceNumber">Invoice number - optional - pass in empty string if not provided.</param>
        /// <returns></returns>
        private GLRecordABS GLCreditEntry(PaymentABS oPayment, string sInvoiceNumber)
        {
            MethodTimeLogger.Enter(typeof(APInvoiceEntry).GetMethod("GLCreditEntry", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, new System.Type[] { typeof(PaymentABS), typeof(string) }, null), "AP.New Invoice Entry", new object[] { oPayment, sInvoiceNumber }, false);
            Stopwatch stopwatch = Stopwatch.StartNew();
            try
            {
                // Cost center 0 is used when the payment has none. Otherwise the payment's own
                // cost center is used, even a negative one.
                var iCCID = 0;
                if (oPayment.PaymentCC != null)
                    iCCID = oPayment.PaymentCC.CostCenterID;
                // Builds a single entry for the whole payment amount on the payment GL account.
                // The 11th argument, the debit flag, is false, so this is a credit.
                return GLEntry(
                    oPayment.PaymentGLAccount,
                    oPayment.PaymentDate,
                    oPayment.ClientID,
                    1,
                    oPayment.Amount,
                    oPayment.Payee.DisplayName, 
                    sInvoiceNumber, 
                    Description(null, null, oPayment),
                    "",
                    iCCID,
                    false,
                    false);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(typeof(APInvoiceEntry).GetMethod("GLCreditEntry", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, new System.Type[] { typeof(PaymentABS), typeof(string) }, null), ex);
                throw;
            }
            finally
            {
                // The stopwatch is stopped and logged in finally, so the timing is recorded even
                // when GLEntry throws.
                stopwatch.Stop();
                MethodTimeLogger.Log(typeof(APInvoiceEntry).GetMethod("GLCreditEntry", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, new System.Type[] { typeof(PaymentABS), typeof(string) }, null), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

    }
}
