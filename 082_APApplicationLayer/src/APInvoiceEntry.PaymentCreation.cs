/*
 * Turns accounts-payable invoices into unsaved payment objects and sends single-invoice payments
 * on to posting. The multi-invoice builder nets out amounts already applied to each line item, and
 * can switch the payment to a credit-memo type when vendor credits cover the charges. The private
 * credit-memo builder spreads each vendor credit over the non-credit line items. The
 * single-invoice builders give each line item one application for its full amount. Every public
 * and private method records entry, fault and elapsed time through MethodTimeLogger, with a
 * stopwatch read in finally so the timing is logged even when the method throws.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using Abstracts.AP;
using Abstracts.AP.Payments;
using APFunctions;
using APUtilities.Models;
using Caliber.Exceptions;
using static AlmeVo.Enums;
using Abstracts.General;
using Abstracts.GL;
using LoggingService;

namespace APApplicationLayer
{
    public partial class APInvoiceEntry
    {
        #region Payment Functions

        /// <summary>
        /// Builds one payment across several invoices, which must all share one payment type. Each
        /// line item gets an application for its amount minus what is already applied to that line.
        /// The payment total is accumulated from these applications rather than passed in.
        /// </summary>
        public PaymentABS GetPayment(APClientDisplayAbs oClient, APPayeeAbs oPayee,
            AccountDisplayObjABS oPaymentAccount, CostCenterDisplayObjABS oPaymentCostCenter,
            DateTime dtPaymentDate, params APInvoiceAbs[] oInvoices)
        {
            // Entry is logged with all arguments; the matching Fault call in catch and Log call in
            // finally close the record on both success and failure.
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oClient, oPayee,
                oPaymentAccount, oPaymentCostCenter, dtPaymentDate, oInvoices }, false);

            var timer = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                #region Validate Args
                // An empty params call is rejected here, so the FirstOrDefault reads below always
                // find an invoice.
                if (oInvoices == null || oInvoices.Length == 0)
                    throw new ArgumentNullException("oInvoice");

                // Because mixed payment types are refused, the type read from the first invoice
                // holds for all of them.
                if (oInvoices.Select(i => i.InvoiceDetails.PaymentType).Distinct().Count() > 1)
                    throw new Exception("Unable to get payment because the invoices have different payment types.");
                #endregion

                LoadFunctionsBusiness AP_Load = new LoadFunctionsBusiness(APConn);
                PaymentABS p = new APEmptyClasses.Functions.CreateEmptyClass().GetEmptyPayment();

                //Set payment details from invoice
                p.PaymentGLAccount = oPaymentAccount;
                p.ClientID = oClient.ClientID;
                p.Payee = oPayee;
                p.APAccount = oClient.APAccount;
                p.APBasis = oClient.AccountingBasis;
                p.PaymentDate = dtPaymentDate;
                p.PaymentType = oInvoices.FirstOrDefault().InvoiceDetails.PaymentType;
                // This overwrites the assignment above: the given account wins, and when it is
                // null the first invoice's payment GL account is used.
                p.PaymentGLAccount = oPaymentAccount ?? oInvoices.FirstOrDefault().InvoiceDetails.PaymentGLAccount;


                // When no cost center is given, the empty payment's own value is left as it is.
                if (oPaymentCostCenter != null)
                    p.PaymentCC = oPaymentCostCenter;

                // dAmount sums vendor-credit line amounts as stored, and dAmount2 sums positive
                // non-credit amounts. For example, credits totalling 300 against charges of 200
                // and 50 give 300 >= 250, so the type becomes CreditMemoApplied and overrides the
                // invoices' type.
                decimal dAmount = oInvoices.SelectMany(i => i.LineItems).Where(li2 => li2.VendorCredit).Select(li => li.Amount)
                    .Sum();
                decimal dAmount2 = oInvoices.SelectMany(i => i.LineItems)
                    .Where(li2 => li2.Amount > 0 && !li2.VendorCredit).Select(li => li.Amount).Sum();

                if (dAmount >= dAmount2)
                {
                    p.PaymentType = AlmeVo.Enums.PaymentTypes.CreditMemoApplied;
                }

                foreach (var o in oInvoices)
                {
                    // Loaded once per invoice and searched for each line item. A line of 100 with
                    // applied records of 40 yields an application of 60.
                    var lInvoices = AP_Load.LoadAppliedPaymentForInvoice(o.InvoiceID);

                    foreach (var li in o.LineItems)
                    {
                        var e = APBusiness.APFactory.GetEmptyPaymentApplication();
                        var dAmount3 = li.Amount;

                        if (lInvoices.Any(ar => ar.LineItemID == li.LineItemID))
                        {
                            dAmount3 = dAmount3 - lInvoices.Where(ar => ar.LineItemID == li.LineItemID).Sum(x => x.Amount);
                        }

                        // In credit-memo mode dAmount becomes a pool of remaining credit, consumed
                        // in invoice and line-item order. A charge line covered by the pool draws
                        // the pool down but keeps its own amount. A credit line at least as large
                        // as the pool is cut by the pool, and the pool is then zeroed. Example:
                        // pool 300, charge 60 leaves pool 240; a credit line of 300 then becomes
                        // 60 and the pool becomes 0.
                        if (p.PaymentType == AlmeVo.Enums.PaymentTypes.CreditMemoApplied)
                        {
                            if (li.VendorCredit)
                            {
                                if (dAmount3 >= dAmount)
                                {
                                    dAmount3 -= dAmount;
                                    dAmount = default(decimal);
                                }
                            }
                            else if (dAmount >= dAmount3)
                            {
                                dAmount -= dAmount3;
                            }
                        }
                        e.Amount = dAmount3;
                        e.InvoiceID = li.InvoiceID;
                        e.LineItemID = li.LineItemID;
                       
                        if(li.CostCenter != null)
                            e.CostCenter = li.CostCenter;
                        // The VendorCredit flag is passed along, so PaymentAmountFunctions decides
                        // how a credit line counts toward the running total.
                        p.Amount = PaymentAmountFunctions.AddToPaymentTotal(p.Amount, e.Amount, li.VendorCredit);
                        // Every application carries the payment's GL account after the fallback
                        // above has been resolved.
                        e.PaymentGLAccount = p.PaymentGLAccount;

                        p.AppliedPayments.Add(e);

                    }
                }

                // The invoices are attached only after all applications are built. The returned
                // payment holds both the invoices and their applications.
                p.Invoices.AddRange(oInvoices);
                return p;
            }
            catch (Exception ex)
            {
                // The fault is logged and then rethrown with a bare throw, which keeps the
                // original stack trace.
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Builds a CreditMemoApplied payment whose header fields are copied from oPayment and
        /// whose amount stays zero. Its applications come from allocating each vendor credit
        /// greedily over the invoices' non-credit line items.
        /// </summary>
        private PaymentABS GetCreditMemoPayment(PaymentABS oPayment)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oPayment }, false);
            var timer = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                #region Validate Args

                if (oPayment == null)
                    throw new ArgumentNullException("oPayment");

                // Without invoices there are no line items to allocate, so this case is refused
                // rather than returning an empty payment.
                if (oPayment.Invoices == null || oPayment.Invoices.Count == 0)
                    throw new ArgumentNullException("oPayment.Invoices");
                #endregion

                PaymentABS p = new APEmptyClasses.Functions.CreateEmptyClass().GetEmptyPayment();

                //Set payment details from invoice
                p.PaymentGLAccount = oPayment.PaymentGLAccount;
                p.ClientID = oPayment.ClientID;
                // The amount is never raised later in this method, so the allocated totals exist
                // only in the individual applications.
                p.Amount = default(decimal);
                p.Payee = oPayment.Payee;
                p.APAccount = oPayment.APAccount;
                p.APBasis = oPayment.APBasis;
                p.PaymentType = oPayment.PaymentType;
                p.PaymentDate = oPayment.PaymentDate;
                p.PaymentCC = oPayment.PaymentCC;
                p.Invoices = oPayment.Invoices;
                // This replaces the type copied two lines above, so the result is always a
                // credit-memo payment.
                p.PaymentType = AlmeVo.Enums.PaymentTypes.CreditMemoApplied;
                
                // Line items from all invoices are split by the VendorCredit flag into credits and
                // charges, keeping their original order.
                var vendorCreditsBeingPaid = oPayment.Invoices.SelectMany(li => li.LineItems.Where(li2 => li2.VendorCredit))
                    .ToList();
                var invoiceLineItems = oPayment.Invoices.SelectMany(li => li.LineItems.Where(li2 => !li2.VendorCredit))
                    .ToList();

                foreach (var itemV in vendorCreditsBeingPaid)
                {
                    // The loop below changes Amount as credit is used, so it works on the Clone
                    // result rather than on itemV. A positive credit is turned negative, so 150
                    // becomes -150.
                    var tempItemV = (APInvoiceLineItemAbs) itemV.Clone();

                    //Vendor credit line item amounts are expected to be negative.
                    if(tempItemV.Amount > decimal.Zero)
                        tempItemV.Amount = tempItemV.Amount * decimal.MinusOne;
                
                // Each vendor credit starts again from the first charge line, and nothing records
                // what earlier credits used. Example: a credit of -150 against charges of 100 and
                // 80 gives applications of 100 and 50. The remaining amount is then 0, and the
                // next pass breaks.
                foreach (var itemI in invoiceLineItems)
                {
                    //We used up all this vendor credit's line items, move to the next one
                        if (tempItemV.Amount >= decimal.Zero)
                            break;

                        var ap = APBusiness.APFactory.GetEmptyPaymentApplication();
                    ap.LineItemID = itemI.LineItemID;
                    ap.InvoiceID = itemI.InvoiceID;
                        //Split the vendor credit amount up between the invoice line item payment applications.
                        if (Math.Abs(tempItemV.Amount) > itemI.Amount)
                            ap.Amount = itemI.Amount;
                        else
                            ap.Amount = Math.Abs(tempItemV.Amount);
                        // Application amounts are positive, so adding them moves the negative
                        // remaining credit toward zero. A credit whose amount is already zero adds
                        // no applications at all.
                        tempItemV.Amount += ap.Amount;
                    p.AppliedPayments.Add(ap);
                }
                }

                return p;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Builds a payment for one invoice. The payment amount is the given dPaymentAmount, while
        /// each line item's application is its full amount, independent of that figure. Earlier
        /// applied payments are not subtracted here.
        /// </summary>
        public PaymentABS GetPayment(APInvoiceAbs oInvoice, APClientDisplayAbs oClient, decimal dPaymentAmount)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oInvoice, oClient, dPaymentAmount }, false);
            var timer = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                #region Validate Args

                if (oInvoice == null)
                    throw new ArgumentNullException("oInvoice");

                if (oClient == null)
                    throw new ArgumentNullException("oClient");
                #endregion
                
                PaymentABS p = new APEmptyClasses.Functions.CreateEmptyClass().GetEmptyPayment();

                //Set payment details from invoice
                p.PaymentGLAccount = oInvoice.InvoiceDetails.PaymentGLAccount;
                p.ClientID = oInvoice.ClientID;
                p.Amount = dPaymentAmount;
                p.Payee = oInvoice.InvoiceDetails.Payee;
                p.APAccount = oClient.APAccount;
                p.APBasis = oClient.AccountingBasis;
                p.PaymentType = oInvoice.InvoiceDetails.PaymentType;

                // A manual-check payment must carry a non-zero check number taken from the
                // invoice, or an InvalidPaymentException is thrown.
                if (oInvoice.InvoiceDetails.PaymentType == AlmeVo.Enums.PaymentTypes.ManualCheck)
                {
                    if (oInvoice.InvoiceDetails.ManualCheckNumber == 0)
                        throw new InvalidPaymentException("Check number not set for manual check payment type.");
                    p.CheckNumber = oInvoice.InvoiceDetails.ManualCheckNumber;
                }

                DateTime dtPaymentDate = oInvoice.InvoiceDetails.ManualPaymentDate;

                // When the manual date equals this fixed value, the invoice posting date is used
                // instead, raised to today if it is earlier. A past posting date yields today, and
                // a future one is kept.
                if (dtPaymentDate == new DateTime(1899, 12, 30))
                {
                    dtPaymentDate = oInvoice.InvoiceDates.PostingDate;
                    if (dtPaymentDate < DateTime.Today)
                    dtPaymentDate = DateTime.Today.Date;
                }

                // The time of day is stripped, so the payment date is always a plain date.
                p.PaymentDate = dtPaymentDate.Date;
                
                if (oInvoice.InvoiceDetails.PaymentCostCenter != null)
                    p.PaymentCC = oInvoice.InvoiceDetails.PaymentCostCenter;

                // These applications get no payment GL account, unlike those built by the
                // multi-invoice overload.
                foreach (var li in oInvoice.LineItems)
                {
                    AppliedPaymentAPRecordABS a = APBusiness.APFactory.GetEmptyPaymentApplication();
                    a.Amount = li.Amount;
                    a.InvoiceID = li.InvoiceID;
                    a.LineItemID = li.LineItemID;
                    if (li.CostCenter != null)
                        a.CostCenter = li.CostCenter;
                    p.AppliedPayments.Add(a);
                }

                p.Invoices.Add(oInvoice);
                return p;

            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Returns true when any GL record of the payment's transaction is reconciled. A null
        /// transaction or a null record list gives false rather than an exception.
        /// </summary>
        public bool IsPaymentReconciled(int paymentGLTransactionID)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { paymentGLTransactionID }, false);
            var timer = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                GLTransactionABS oGLt = LoadTransaction(paymentGLTransactionID);

                if (oGLt != null && oGLt.GLRecords != null)
                {
                    return oGLt.GLRecords.Any(gl => gl.Reconciled);
                }
                return false;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Validation is delegated to a new LoadFunctionsBusiness on APConn for each call, and its
        /// list of error codes is returned unchanged.
        /// </summary>
        public List<ValidationErrorCode> ValidatePayment(PaymentABS oPayment, bool bAllowOverride)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oPayment, bAllowOverride }, false);
            var timer = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                return new LoadFunctionsBusiness(APConn).ValidationErrorCodes(oPayment, bAllowOverride);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Looks up the invoice and its client, then hands both to the object overload. A load
        /// failure is wrapped with the invoice ID as context, and a null invoice gets its own
        /// message. Either exception still passes through the outer catch for fault logging.
        /// </summary>
        public void PostPayment(int iInvoiceID, decimal dPaymentAmount, bool bOverrideValidation)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { iInvoiceID, dPaymentAmount, bOverrideValidation }, false);
            var timer = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                APInvoiceAbs oInvoice;

                try
                {
                    oInvoice = GetInvoice(iInvoiceID);
                }
                catch (Exception ex) { throw new Exception($"Payment not posted because invoice (ID#: {iInvoiceID}) could not be loaded.", ex); }

                if (oInvoice == null)
                    throw new Exception($"Error loading invoice ID # {iInvoiceID}.");

                // The client comes from the Clients collection by ClientID, and no match stops the
                // post.
                APClientDisplayAbs c = Clients.FirstOrDefault(cl => cl.ClientID == oInvoice.ClientID);

                if (c == null)
                    throw new Exception("Payment not posted because the client could not be loaded.");

                PostPayment(oInvoice, c, dPaymentAmount, bOverrideValidation);
                return;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        
        /// <summary>
        /// Builds a one-invoice payment much like GetPayment and passes it to the PostPayment
        /// overload that takes a payment and the override flag. It ignores the manual check number
        /// and manual payment date. A posting date of today or later is kept, and an earlier one
        /// becomes DateTime.Now, time of day included.
        /// </summary>
        public void PostPayment(APInvoiceAbs oInvoice, APClientDisplayAbs oClient, 
            decimal dPaymentAmount, bool bOverrideValidation)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oInvoice, oClient, dPaymentAmount, bOverrideValidation }, false);
            var timer = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                #region Validate Args

                if (oInvoice == null)
                    throw new ArgumentNullException("oInvoice");

                if (oClient == null)
                    throw new ArgumentNullException("oClient");
                #endregion

                PaymentABS oPayment = new APEmptyClasses.Functions.CreateEmptyClass().GetEmptyPayment();

                //Set payment details from invoice
                oPayment.PaymentGLAccount = oInvoice.InvoiceDetails.PaymentGLAccount;
                oPayment.ClientID = oInvoice.ClientID;
                oPayment.Amount = dPaymentAmount;
                oPayment.Payee = oInvoice.InvoiceDetails.Payee;
                oPayment.APAccount = oClient.APAccount;
                oPayment.APBasis = oClient.AccountingBasis;
                oPayment.PaymentType = oInvoice.InvoiceDetails.PaymentType;
                if(oInvoice.InvoiceDates.PostingDate >= DateTime.Today)
                    oPayment.PaymentDate = oInvoice.InvoiceDates.PostingDate;
                else
                    oPayment.PaymentDate = DateTime.Now;
                if (oInvoice.InvoiceDetails.PaymentCostCenter != null)
                    oPayment.PaymentCC = oInvoice.InvoiceDetails.PaymentCostCenter;

                foreach (var li in oInvoice.LineItems)
                {
                    var oApp = APBusiness.APFactory.GetEmptyPaymentApplication();

                    oApp.Amount = li.Amount;
                    oApp.InvoiceID = li.InvoiceID;
                    oApp.LineItemID = li.LineItemID;
                    if (li.CostCenter != null)
                        oApp.CostCenter = li.CostCenter;

                    oPayment.AppliedPayments.Add(oApp);
                }

                oPayment.Invoices.Add(oInvoice);

                PostPayment(oPayment, bOverrideValidation);
                return;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                timer.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        #endregion
    }
}
