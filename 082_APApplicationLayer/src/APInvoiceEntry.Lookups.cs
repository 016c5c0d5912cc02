/*
 * Looks up reference data for invoice entry: it checks a payment type against a bitmask of allowed
 * types, finds a client, payee, payment GL account or cost center by ID, fetches an invoice
 * number, and tests whether a client is the current invoice's client. The four ID lookups read the
 * class's shared Clients, Payees, PaymentGLAccounts and CostCenters lists, refilling a list
 * through its Load method first whenever ReloadRequired reports that list's name. A cost center ID
 * of -1 bypasses the list entirely. Every method logs entry with its arguments, logs and rethrows
 * any fault, and logs elapsed milliseconds in finally.
 */
using Abstracts.AP;
using Abstracts.General;
using Abstracts.GL;
using APBusiness.Functions;
using APFunctions;
using APStatic.Enums;
using APUtilities.Models;
using Caliber.Exceptions;
using static AlmeVo.Enums;
using static AlmeVo.Functions;
using LoggingService;
using System;
using System.Linq;
using System.Reflection;

namespace APApplicationLayer
{
    public partial class APInvoiceEntry
    {
        /// <summary>
        /// Returns true when the payment type's bit is set in iAllowedAccountsBinary, each type
        /// owning one power of two from 1 to 2048. Example: a mask of 6 skips 2048 through 8,
        /// strips 4 (not Cash), strips 2, finds 0 left at step 1, so Cash gives false while Check
        /// (2) and MoneyOrder (4) give true.
        /// </summary>
        public bool AllowThisAPPaymentType(PaymentTypes ePaymentType, int iAllowedAccountsBinary)
        {
            // The same pattern repeats in every method here: Enter with the arguments, a
            // stopwatch, Fault then rethrow on any exception, and the elapsed time logged in
            // finally even when a value is returned early.
            MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { ePaymentType, iAllowedAccountsBinary }, false);

            var sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                // Stays 0 for any payment type not listed below; the loop's step never equals 0
                // when compared, so such types always return false.
                var iPaymentTypeValue = 0;
                switch (ePaymentType)
                {
                    case AlmeVo.Enums.PaymentTypes.Cash:
                        iPaymentTypeValue = 1;
                        break;
                    case AlmeVo.Enums.PaymentTypes.Check:
                        iPaymentTypeValue = 2;
                        break;
                    case AlmeVo.Enums.PaymentTypes.MoneyOrder:
                        iPaymentTypeValue = 4;
                        break;
                    case AlmeVo.Enums.PaymentTypes.CreditCard:
                        iPaymentTypeValue = 8;
                        break;
                    case AlmeVo.Enums.PaymentTypes.CashiersCheck:
                        iPaymentTypeValue = 16;
                        break;
                    case AlmeVo.Enums.PaymentTypes.PayPal:
                        iPaymentTypeValue = 32;
                        break;
                    case AlmeVo.Enums.PaymentTypes.WireTransfer:
                        iPaymentTypeValue = 64;
                        break;
                    case AlmeVo.Enums.PaymentTypes.ACH:
                        iPaymentTypeValue = 128;
                        break;
                    case AlmeVo.Enums.PaymentTypes.SystemCredit:
                        iPaymentTypeValue = 256;
                        break;
                    case AlmeVo.Enums.PaymentTypes.Veltalix:
                        iPaymentTypeValue = 512;
                        break;
                    case AlmeVo.Enums.PaymentTypes.Avid:
                        iPaymentTypeValue = 1024;
                        break;
                    case AlmeVo.Enums.PaymentTypes.MutualPay:
                        iPaymentTypeValue = 2048;
                        break;
                }
                // Walks the mask from the highest bit (2048) down to 1, halving each step; a bit
                // is "set" when the remaining amount is at least that bit's value, and that value
                // is then subtracted. Example: a mask of 2049 with Cash (1) first strips 2048,
                // leaves 1, and returns true at the last step.
                var iFirstDigitValue = 2048;
                var iAmountLeft = iAllowedAccountsBinary;
                do
                {
                    if (iAmountLeft >= iFirstDigitValue)
                    {
                        if (iFirstDigitValue == iPaymentTypeValue)
                        {
                            return true;
                        }
                        iAmountLeft -= iFirstDigitValue;
                    }
                    // Step 1 must be forced to 0: integer division gives 1 / 2 = 0, so 1 minus 0
                    // would stay 1 and the loop would never end.
                    if (iFirstDigitValue == 1)
                    {
                        iFirstDigitValue = 0;
                    }
                    else
                    {
                        // Subtracting half of a power of two halves it exactly, giving the steps
                        // 2048, 1024, and so on down to 2 and 1.
                        iFirstDigitValue -= (iFirstDigitValue / 2);
                    }
                } while (iFirstDigitValue > 0);
                // Reached when the type's bit is clear, the type is unmapped, or the mask is zero
                // or negative, since nothing passes the greater-or-equal test then.
                return false;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally { sw.Stop(); MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry"); }
        }

        private APClientDisplayAbs GetClient(int iClientID)
        {
            MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { iClientID }, false);

            var sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                int sId = iClientID;
                // LoadClients runs before LoadProcess, which receives the requested client ID, and
                // both share one ErrorHelperABS; nothing is reloaded when ReloadRequired answers
                // false.
                if(ReloadRequired("Clients"))
                {
                    try
                    {
                        var dErrorHelper = new ErrorHelperABS();
                        LoadClients(dErrorHelper);
                        LoadProcess(sId, dErrorHelper);
                    }
                    catch { throw; }
                }
                // Yields the first client whose ClientID matches, or null when the list is null or
                // holds no match; with duplicate IDs the earlier entry wins.
                return (Clients != null && Clients.Any(c => { return c.ClientID == sId; }) ? Clients.FirstOrDefault(c => { return c.ClientID == sId; }) : null);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally { sw.Stop(); MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry"); }
        }

        /// <summary>
        /// A payee matches only when both PayeeID and PayeeType equal the arguments, so the same ID
        /// stored under another ObjectTypes value is not found.
        /// </summary>
        private APPayeeAbs GetPayee(int iPayeeID, ObjectTypes eType)
        {
            MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { iPayeeID, eType }, false);

            var sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                int sId = iPayeeID;
                var eObjType = eType;
                if(ReloadRequired("Payees"))
                {
                    try
                    {
                        var dErrorHelper = new ErrorHelperABS();
                        // Every reload from this lookup passes true as LoadPayees' second
                        // argument.
                        LoadPayees(dErrorHelper, true);
                    }
                    catch { throw; }
                }
                // Returns the first payee matching both fields, or null when Payees is null or has
                // no such entry.
                return (Payees != null && Payees.Any(p=>{ return p.PayeeID == sId && p.PayeeType == eObjType; }) ? Payees.FirstOrDefault(p => { return p.PayeeID == sId && p.PayeeType == eObjType; }) : null);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally { sw.Stop(); MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry"); }
        }

        private AccountDisplayObjABS GetPaymentAccount(int iAccountID)
        {
            MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { iAccountID }, false);

            var sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                int sId = iAccountID;
                // The list reported under the name "Accounts" is refilled by LoadGLAccounts, and
                // the search below reads PaymentGLAccounts.
                if(ReloadRequired("Accounts"))
                {
                    try
                    {
                        var dErrorHelper = new ErrorHelperABS();
                        LoadGLAccounts(dErrorHelper);
                    }
                    catch { throw; }
                }
                // Null comes back when PaymentGLAccounts is null or has no entry with this
                // AccountID.
                return (PaymentGLAccounts != null && PaymentGLAccounts.Any(a=>{ return a.AccountID == sId; }) ? PaymentGLAccounts.FirstOrDefault(a => { return a.AccountID == sId; }) : null);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally { sw.Stop(); MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry"); }
        }

        private CostCenterDisplayObjABS GetCostCenter(int iCostCenterID)
        {
            MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { iCostCenterID }, false);

            var sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                int sId = iCostCenterID;
                // An ID of -1 is answered without the cache and without any reload: a new empty
                // cost center object carrying ID -1 is built on each call, so callers never
                // receive null for it.
                if (sId == -1)
                {
                    var d = new CreateEmtpyClass().GetEmptyAPCostCenterDisplayObj();
                    d.CostCenterID = sId;
                    return d;
                }
                if(ReloadRequired("CostCenters"))
                {
                    try
                    {
                        var dErrorHelper = new ErrorHelperABS();
                        LoadCostCenters(dErrorHelper);
                    }
                    catch { throw; }
                }
                // For any other ID the result is the first cached match, or null when CostCenters
                // is null or lacks the ID.
                return (CostCenters != null && CostCenters.Any(c=>{ return c.CostCenterID == sId; }) ? CostCenters.FirstOrDefault(c => { return c.CostCenterID == sId; }) : null);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally { sw.Stop(); MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry"); }
        }

        public string GetInvoiceNumber(int iClientID)
        {
            MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { iClientID }, false);

            var sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                // A new LoadFunctionsBusiness over APConn is built on each call; the outer catch
                // only sees failures outside the lookup itself, such as building this object.
                var apLoadFunc = new APFunctions.LoadFunctionsBusiness(APConn);
                // The number is taken for the current local date and time. If the lookup throws,
                // an empty string comes back instead of the exception, once it is logged, so callers must handle "".
                string sReturn; try { sReturn = apLoadFunc.GetInvoiceNumber(iClientID, DateTime.Now); } catch (Exception exLookup) { MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), exLookup); sReturn = ""; }
                return sReturn;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally { sw.Stop(); MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry"); }
        }

        bool IsInvoiceClient(APClientDisplayAbs c) 
        { 
            MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { c }, false);

            var sw = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                // Compares by ClientID alone against the invoice held in Invoice, a shape that
                // fits use as a predicate over a client list. A null c or Invoice throws here, and
                // that exception is logged and rethrown.
                return c.ClientID == Invoice.ClientID;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex);
                throw;
            }
            finally { sw.Stop(); MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry"); }
        }
    }
}
