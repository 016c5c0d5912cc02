/*
 * Builds general-ledger record objects for invoice expense postings, composes the description text
 * those records carry, and loads payments with their related objects filled in. The two
 * GLDebitExpenseEntry overloads choose a cost center, date and debit side, then hand off to
 * GLEntry, which builds the record itself. Description puts together payee, payment, check-number,
 * invoice-number and line-item text, guided by the invoice or payment accounting basis and the
 * management-company description settings. It calls CheckNumberString and InvoiceNumberDescription
 * to format parts of that text. Every method logs entry and elapsed time under "AP.New Invoice
 * Entry", and logs any exception as a fault before rethrowing it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using static AlmeVo.Enums;
using APFunctions;
using System.Data.Common;
using System.Data.SqlClient;
using Abstracts.AP;
using Abstracts.GL;
using Abstracts.General;
using Caliber.Exceptions;
using Abstracts.AP.Payments;
using System.Diagnostics;
using System.Reflection;
using LoggingService;
using System.ComponentModel;
using APStatic.Enums;
using APUtilities.Models;

namespace APApplicationLayer
{
    public partial class APInvoiceEntry
    {
        /// <summary>
        /// Builds the GL record for one invoice line item, posted on the given date with source
        /// value 1 and an empty long description. A line flagged VendorCredit is posted as a credit
        /// (bIsDebit false) and any other line as a debit.
        /// </summary>
        private GLRecordABS GLDebitExpenseEntry(APInvoiceAbs oInvoice, APInvoiceLineItemAbs oLineItem,
            DateTime dtPostingDate)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(method, "AP.New Invoice Entry", new object[] { oInvoice, oLineItem, dtPostingDate }, false);
            Stopwatch t = Stopwatch.StartNew();
            int iCostCenterID = 0;

            try
            {
                // The cost center comes from the line item's CostCenter object when that object is
                // present and has a non-zero ID.
                if (oLineItem.CostCenter != null)
                {
                    iCostCenterID = oLineItem.CostCenter.CostCenterID;
                }
                // Falls back to the line item's CostCenterID field when the object is null or
                // carries ID 0; if both are 0, GLEntry leaves the record's cost center unset.
                if (iCostCenterID == 0)
                {
                    iCostCenterID = oLineItem.CostCenterID;
                }

                // Description gets the line item but no payment, so the text has only invoice and
                // line-item segments.
                GLRecordABS oRtn = GLEntry(oLineItem.ExpenseGLAccount, dtPostingDate, oInvoice.ClientID,
                    1, oLineItem.Amount, oInvoice.InvoiceDetails.Payee.DisplayName,
                    oInvoice.InvoiceDetails.InvoiceNumber, Description(oInvoice, oLineItem, null), "", iCostCenterID,
                    !oLineItem.VendorCredit, oLineItem.VendorCredit);

                return oRtn;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(method, ex);
                throw;
            }
            finally
            {
                t.Stop();
                MethodTimeLogger.Log(method, t.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Builds a GL record for an arbitrary account and amount on an invoice. It always posts as
        /// a debit, is never a vendor credit, and is dated DateTime.Now instead of a supplied
        /// posting date.
        /// </summary>
        private GLRecordABS GLDebitExpenseEntry(APInvoiceAbs oInvoice, AccountDisplayObjABS oAccount, decimal dAmount)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(method, "AP.New Invoice Entry", new object[] { oInvoice, oAccount, dAmount }, false);
            Stopwatch t = Stopwatch.StartNew();
            int iCostCenterID = 0;

            try
            {
                // The cost center is taken from the invoice's PaymentCostCenter rather than from
                // any line item; 0 is left when it is null.
                if (oInvoice.InvoiceDetails.PaymentCostCenter != null)
                {
                    iCostCenterID = oInvoice.InvoiceDetails.PaymentCostCenter.CostCenterID;
                }

                // Description gets neither a line item nor a payment, so the text has only the
                // invoice's payee and invoice-number segments.
                GLRecordABS oRtn = GLEntry(oAccount, DateTime.Now, oInvoice.ClientID, 1,
                    dAmount, oInvoice.InvoiceDetails.Payee.DisplayName, oInvoice.InvoiceDetails.InvoiceNumber,
                    Description(oInvoice, null, null), "", iCostCenterID, true, false);

                return oRtn;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(method, ex);
                throw;
            }
            finally
            {
                t.Stop();
                MethodTimeLogger.Log(method, t.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Builds the GL record that both GLDebitExpenseEntry overloads return. It starts from an
        /// empty record supplied by the factory and fills in debit side, account, amount, client,
        /// optional cost center, descriptions, date, source and creation stamp.
        /// </summary>
        private GLRecordABS GLEntry(AccountDisplayObjABS oAccount, DateTime dtActionTakenDate, int iClientID, int iSource,
            decimal dAmount, string sPayeeDisplayName, string sInvoiceNumber, string sShortDescription,
            string sLongDescription, int iCostCenterID, bool bIsDebit, bool bIsVendorCredit)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(method, "AP.New Invoice Entry", new object[] { oAccount, dtActionTakenDate, iClientID, iSource, dAmount, sPayeeDisplayName, sInvoiceNumber, sShortDescription, sLongDescription, iCostCenterID, bIsDebit, bIsVendorCredit }, false);
            Stopwatch t = Stopwatch.StartNew();
            try
            {
                GLRecordABS oRtn = new GLEmtpyClasses.CreateEmptyClasses().GetGLRecord();
                oRtn.Debit = bIsDebit;
                oRtn.Account = oAccount;
                // The amount is stored unsigned, so the Debit flag alone carries the direction;
                // for example -150.00 with bIsDebit false becomes a 150.00 credit.
                oRtn.Amount = Math.Abs(dAmount);
                oRtn.ClientID = iClientID;

                // Only a positive cost-center ID is written; for 0 or a negative ID the record
                // keeps whatever CostCenterDisplay the factory gave it.
                if (iCostCenterID > 0)
                {
                    if (oRtn.CostCenterDisplay == null)
                    {
                        // Creates the display object when the factory left it null, so the ID
                        // assignment below does not fail on a null reference.
                        oRtn.CostCenterDisplay = Caliber.Models.CreateEmptyClass.GetCostCenterDisplay();
                    }
                    oRtn.CostCenterDisplay.CostCenterID = iCostCenterID;
                }
                oRtn.Description = sShortDescription;
                oRtn.LongDescription = sLongDescription;
                oRtn.PostingDate = dtActionTakenDate;
                // The integer source is cast straight to APEnums.GLSources, so callers must pass a
                // value that the enum defines.
                oRtn.Source = (APEnums.GLSources)iSource;
                // The creator comes from the connection's UserID, and the creation time is the
                // current clock time, not the posting date.
                oRtn.CreatedBy = APConn.UserID;
                oRtn.CreatedDate = DateTime.Now;
                
                return oRtn;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(method, ex);
                throw;
            }
            finally
            {
                t.Stop();
                MethodTimeLogger.Log(method, t.ElapsedMilliseconds, "AP.New Invoice Entry");
            }

        }

        /// <summary>
        /// Maps a payment type to the label used in GL descriptions. Types not listed fall back to
        /// the enum member's name. Description tests this label for the word "Check" to decide
        /// whether to show a check number.
        /// </summary>
        private String CheckNumberString(AlmeVo.Enums.PaymentTypes ePaymentType)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(method, "AP.New Invoice Entry", new object[] { ePaymentType }, false);
            Stopwatch t = Stopwatch.StartNew();
            try
            {
                String sCheckNumber = "";
                switch (ePaymentType)
                {
                    case AlmeVo.Enums.PaymentTypes.ACH:
                        sCheckNumber += "ACH";
                        break;

                    case AlmeVo.Enums.PaymentTypes.API:
                        sCheckNumber += "API Payment";
                        break;

                    case AlmeVo.Enums.PaymentTypes.Cash:
                        sCheckNumber += "Cash";
                        break;

                    case AlmeVo.Enums.PaymentTypes.CashiersCheck:
                        sCheckNumber += "Cashier's Check";
                        break;

                    case AlmeVo.Enums.PaymentTypes.Check:
                        sCheckNumber += "Check";
                        break;

                    case AlmeVo.Enums.PaymentTypes.CreditCard:
                        sCheckNumber += "Credit Card";
                        break;

                    case AlmeVo.Enums.PaymentTypes.CreditMemoApplied:
                        sCheckNumber += "Credit Memo Applied";
                        break;
                    // Maps to "Manual Payment", which does not contain "Check", so manual payments
                    // never get the "Check #:" form in Description.
                    case AlmeVo.Enums.PaymentTypes.ManualCheck:
                        sCheckNumber += "Manual Payment";
                        break;

                    case AlmeVo.Enums.PaymentTypes.MoneyOrder:
                        sCheckNumber += "Money Order";
                        break;

                    case AlmeVo.Enums.PaymentTypes.Online:
                        sCheckNumber += "On-Line Payment";
                        break;

                    case AlmeVo.Enums.PaymentTypes.PayPal:
                        sCheckNumber += "PayPal";
                        break;

                    case AlmeVo.Enums.PaymentTypes.WireTransfer:
                        sCheckNumber += "Wire Transfer";
                        break;
                    
                    default:
                        sCheckNumber += ePaymentType.ToString();
                        break;

                }

                return sCheckNumber;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(method, ex);
                throw;
            }
            finally
            {
                t.Stop();
                MethodTimeLogger.Log(method, t.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Joins the non-empty invoice numbers with ", " and always ends the result with ";". For
        /// example, {"A1", "", "B2"} gives "A1, B2;", and an empty or all-empty array gives just
        /// ";".
        /// </summary>
        public string InvoiceNumberDescription(string[] invoiceNumbers)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(method, "AP.New Invoice Entry", new object[] { invoiceNumbers }, false);
            Stopwatch timeLogger = Stopwatch.StartNew();
            try
            {
                var invoiceNumberDescription = "";

                foreach (var invoiceNumber in invoiceNumbers)
                {
                    // Skips null or empty entries, so they add neither text nor a separator.
                    if(string.IsNullOrEmpty(invoiceNumber)) continue;

                    if (invoiceNumberDescription != "")
                        invoiceNumberDescription += ", ";

                    invoiceNumberDescription += invoiceNumber;
                }

                // The trailing semicolon also stops Description from putting a comma before the
                // next segment.
                invoiceNumberDescription += ";";
                return invoiceNumberDescription;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(method, ex);
                throw;
            }
            finally
            {
                timeLogger.Stop();
                MethodTimeLogger.Log(method, timeLogger.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Builds the GL description from an optional invoice, line item and payment. Each one may
        /// be null; a null value drops its segments.
        /// </summary>
        private String Description(APInvoiceAbs oInvoice, APInvoiceLineItemAbs oLineItem, PaymentABS oPayment)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(method, "AP.New Invoice Entry", new object[] { oInvoice, oLineItem, oPayment }, false);
            Stopwatch t = Stopwatch.StartNew();
            try
            {
                // Fixed segment slots start empty and are filled conditionally. The join loop
                // below walks the keys in this insertion order, so this order sets the order of
                // segments in the final text.
                Dictionary<string, string> oDesc = new Dictionary<string, string>();
                List<string> listInvoicesNumbers = new List<string>();

                string sDescription = "";
                oDesc.Add("PaymentPrefix", "");
                oDesc.Add("Payee", "");
                oDesc.Add("CentralDisbursement", "");
                oDesc.Add("CheckNumber", "");
                oDesc.Add("InvoiceNumber", "");
                oDesc.Add("PaymentMemo", "");
                oDesc.Add("ShortDesc", "");
                oDesc.Add("LongDesc", "");

                if (oInvoice != null)
                {
                    if (oInvoice.InvoiceDetails != null)
                    {
                        // The same test appears throughout: on any basis other than Cash the
                        // segment is always included, and on Cash basis it is included only when
                        // the matching GLDescriptionSettings flag is on.
                        if (oInvoice.APBasis != AccountingBasis.Cash || (oInvoice.APBasis == AccountingBasis.Cash && ManagementCompanySettings.GLDescriptionSettings.IncludeVendor))
                        {
                            if (!string.IsNullOrEmpty(oInvoice.InvoiceDetails.Payee?.DisplayName))
                            {
                                oDesc["Payee"] = oInvoice.InvoiceDetails.Payee.DisplayName;
                            }
                        }

                        if (oInvoice.APBasis != AccountingBasis.Cash || (oInvoice.APBasis == AccountingBasis.Cash && ManagementCompanySettings.GLDescriptionSettings.IncludeInvoiceNumber))
                        {
                            if (!string.IsNullOrEmpty(oInvoice.InvoiceDetails.InvoiceNumber))
                            {
                                // When IncludeInvoiceAmount is on, the invoice's amount in
                                // currency format follows its number, for example "A1 $250.00".
                                listInvoicesNumbers.Add(oInvoice.InvoiceDetails.InvoiceNumber + (ManagementCompanySettings.GLDescriptionSettings.IncludeInvoiceAmount ? string.Format(" {0:C}", oInvoice.InvoiceDetails.Amount) : ""));
                            }
                        }
                    }
                }

                if (oPayment != null)
                {
                    // Gives the text a "Payment:" prefix, so the first following segment is joined
                    // without a comma because the text ends in a colon.
                    if (oPayment.APBasis != AccountingBasis.Cash || (oPayment.APBasis == AccountingBasis.Cash && ManagementCompanySettings.GLDescriptionSettings.IncludePaymentText))
                    {
                        oDesc["PaymentPrefix"] = "Payment:";
                    }

                    if (oPayment.CentralDisburmentApplied)
                    {
                        oDesc["CentralDisbursement"] = "Central Disbursing";
                    }

                    // A label containing "Check" with a positive number becomes "Check #: 1001". A
                    // Check with number 0 shows just "Check", and a type such as ACH shows its
                    // label.
                    if (oPayment.APBasis != AccountingBasis.Cash || (oPayment.APBasis == AccountingBasis.Cash && ManagementCompanySettings.GLDescriptionSettings.IncludeCheckNumber))
                    {
                        String sCheckNumber = CheckNumberString(oPayment.PaymentType);
                        if (sCheckNumber.Contains("Check") && oPayment.CheckNumber > 0)
                        {
                            oDesc["CheckNumber"] = "Check #: " + oPayment.CheckNumber;
                        }
                        else
                        {
                            oDesc["CheckNumber"] = sCheckNumber;
                        }
                    }

                    // With central disbursement applied, the payment's own invoice numbers and the
                    // "Invoice #:" label are left out; any number already taken from oInvoice is
                    // still kept.
                    if (!oPayment.CentralDisburmentApplied)
                    {
                        if (oPayment.APBasis != AccountingBasis.Cash || ( oPayment.APBasis == AccountingBasis.Cash && ManagementCompanySettings.GLDescriptionSettings.IncludeInvoiceNumber) )
                        {
                            oDesc["InvoiceNumber"] = "Invoice #:";
                            foreach (var invoice in oPayment.Invoices)
                            {
                                // Adds each paid invoice's number once, skipping any number
                                // already present in the list.
                                if (!string.IsNullOrEmpty(invoice.InvoiceDetails?.InvoiceNumber) && !listInvoicesNumbers.Contains(invoice.InvoiceDetails.InvoiceNumber))
                                {
                                    listInvoicesNumbers.Add(invoice.InvoiceDetails.InvoiceNumber);
                                }
                            }
                        }
                    }

                    if (oPayment.APBasis != AccountingBasis.Cash ||  (oPayment.APBasis == AccountingBasis.Cash && ManagementCompanySettings.GLDescriptionSettings.IncludeVendor))
                    {
                        if (!string.IsNullOrEmpty(oPayment.Payee?.DisplayName))
                        {
                            // The payment's payee replaces any payee set from the invoice, because
                            // both write the same slot.
                            oDesc["Payee"] = oPayment.Payee.DisplayName;
                        }
                    }

                    if (!string.IsNullOrEmpty(oPayment.Memo))
                    {
                        oDesc["PaymentMemo"] = oPayment.Memo;
                    }

                }

                // The formatted list is added to the InvoiceNumber slot after a space. Without a
                // payment, the slot holds no "Invoice #:" label, only the numbers.
                if (listInvoicesNumbers.Count > 0)
                    oDesc["InvoiceNumber"] += " " + InvoiceNumberDescription(listInvoicesNumbers.ToArray());

                if (oLineItem != null)
                {
                    if (!string.IsNullOrEmpty(oLineItem.ShortDesc))
                    {
                        oDesc["ShortDesc"] = oLineItem.ShortDesc;
                    }

                    if (ManagementCompanySettings.GLDescriptionSettings.AppendLongDescription)
                    {
                        // A null LongDesc becomes an empty string so the join loop can read its
                        // Length.
                        oDesc["LongDesc"] = oLineItem.LongDesc ?? "";
                    }

                }

                // Before each non-empty segment, a comma is added unless the text so far, ignoring
                // trailing spaces, ends in ':', ',' or ';'. A space is then added if the text does
                // not already end in one. For example, "Payment:" followed by "Acme" gives
                // "Payment: Acme".
                foreach (string sKey in oDesc.Keys)
                {

                    if (sDescription.Length > 0 && oDesc[sKey].Length > 0 && sDescription.TrimEnd(' ').Last() != ':' && sDescription.TrimEnd(' ').Last() != ',' && sDescription.TrimEnd(' ').Last() != ';')
                    {
                        sDescription += ",";
                    }

                    if (sDescription.Length > 0 && sDescription.Last() != ' ')
                    {
                        sDescription += " ";
                    }

                    // Only trailing spaces are trimmed from each segment before it is appended.
                    sDescription += oDesc[sKey].TrimEnd(' ');
                }

                // The description is cut to its first 8000 characters at most.
                if (sDescription.Length > 8000)
                    sDescription = sDescription.Substring(0, 8000);
                return sDescription;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(method, ex);
                throw;
            }
            finally
            {
                t.Stop();
                MethodTimeLogger.Log(method, t.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Returns every payment recorded against the invoice, fully loaded through GetPayment, in
        /// the order the IDs are returned. An invoice with no payments gives an empty array.
        /// </summary>
        private PaymentABS[] GetPaymentsByInvoiceID(int iInvoiceID)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(method, "AP.New Invoice Entry", new object[] { iInvoiceID }, false);
            Stopwatch t = Stopwatch.StartNew();
            try
            {
                List<PaymentABS> listPayment = new List<PaymentABS>();
                // A new LoadFunctionsBusiness is created on the shared APConn for this lookup.
                int[] aiPaymentIDs =
                    new LoadFunctionsBusiness(APConn).PaymentIDsforInvoice(iInvoiceID);
                foreach (int iPaymentID in aiPaymentIDs)
                {
                    listPayment.Add(GetPayment(iPaymentID));
                }

                return listPayment.ToArray();
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(method, ex);
                throw;
            }
            finally
            {
                t.Stop();
                MethodTimeLogger.Log(method, t.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Loads one payment by ID, then replaces its cost center, GL account and payee with fully
        /// loaded objects. Each one is replaced only when it is present with a positive ID.
        /// </summary>
        public PaymentABS GetPayment(int iPaymentID)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(method, "AP.New Invoice Entry", new object[] { iPaymentID }, false);
            Stopwatch t = Stopwatch.StartNew();
            try
            {
                PaymentABS oPayment = new LoadFunctionsBusiness(APConn).LoadPaymentByID(iPaymentID);

                try
                {
                    if (oPayment.PaymentCC != null && oPayment.PaymentCC.CostCenterID > 0)
                    {
                        int iPaymentCostCenterID = oPayment.PaymentCC.CostCenterID;
                        // If the lookup returns null, the method throws, with an error naming both
                        // the cost-center ID and the payment ID.
                        oPayment.PaymentCC = GetCostCenter(iPaymentCostCenterID);
                        if (oPayment.PaymentCC == null)
                        {
                            throw new Exception(String.Format(
                                "Error loading cost center (ID #: {0}) for the specified payment (ID #: {1}).",
                                iPaymentCostCenterID, iPaymentID));
                        }
                    }

                    if (oPayment.PaymentGLAccount != null && oPayment.PaymentGLAccount.AccountID > 0)
                    {
                        // The ID is saved before the property is overwritten, so the error message
                        // can still report it if the lookup returns null.
                        int iPaymentGLAccountID = oPayment.PaymentGLAccount.AccountID;
                        oPayment.PaymentGLAccount = GetPaymentAccount(iPaymentGLAccountID);
                        if (oPayment.PaymentGLAccount == null)
                        {
                            throw new Exception(String.Format(
                                "Error loading payment GL accounts (ID #: {0}) for the specified payment (ID #: {1}).",
                                iPaymentGLAccountID, iPaymentID));
                        }
                    }

                    if (oPayment.Payee != null && oPayment.Payee.PayeeID > 0)
                    {
                        int iPayeeID = oPayment.Payee.PayeeID;
                        // The payee type is captured before replacement, because GetPayee needs it
                        // and the error message reports it.
                        ObjectTypes ePayeeType = oPayment.Payee.PayeeType;
                        oPayment.Payee = GetPayee(iPayeeID, ePayeeType);
                        if (oPayment.Payee == null)
                        {
                            throw new Exception(String.Format(
                                "Error loading payee (ID #: {0} Type: {1}) for the specified payment (ID #: {2}).",
                                iPayeeID, ePayeeType, iPaymentID));
                        }
                    }
                }
                catch
                {
                    // Only rethrows; the outer catch logs the fault.
                    throw;
                }

                return oPayment;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(method, ex);
                throw;
            }
            finally
            {
                t.Stop();
                MethodTimeLogger.Log(method, t.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Builds a payment from IDs. It loads each listed invoice plus the client, payee, payment
        /// account and cost center, then hands all of them to the GetPayment overload that takes
        /// loaded objects.
        /// </summary>
        public PaymentABS GetPayment(int iClientID, int iPayeeID, int iPaymentAccountID, int iPaymentCostCenterID,
            DateTime dtPaymentDate, int[] iInvoiceIDs, ObjectTypes ePayeeType)
        {
            MethodBase method = MethodBase.GetCurrentMethod();
            MethodTimeLogger.Enter(method, "AP.New Invoice Entry", new object[] { iClientID, iPayeeID, iPaymentAccountID, iPaymentCostCenterID, dtPaymentDate, iInvoiceIDs, ePayeeType }, false);
            Stopwatch t = Stopwatch.StartNew();
            try
            {
                LoadFunctionsBusiness functions = new LoadFunctionsBusiness(APConn);
                List<APInvoiceAbs> invoices = new List<APInvoiceAbs>();
                ErrorHelperABS oError = new ErrorHelperABS();
                try
                {
                    // Invoices are loaded one at a time in the order their IDs are given. A null
                    // iInvoiceIDs array throws at the Length check and is logged as a fault.
                    for (int i = 0; i < iInvoiceIDs.Length; i++)
                    {
                        invoices.Add(functions.LoadInvoiceByID(iInvoiceIDs[i]));
                        if (oError.SomethingWrong)
                        {
                            throw new Exception(oError.Message);
                        }
                    }

                }
                catch
                {
                    throw;
                }

                APClientDisplayAbs oClient;
                APPayeeAbs oPayee;
                AccountDisplayObjABS oAccount;
                CostCenterDisplayObjABS oCostCenter;
                try
                {
                    oClient = GetClient(iClientID);
                    // Only the client is checked for null here; if it is missing, the method
                    // throws with the client ID in the message.
                    if (oClient == null)
                    {
                        throw new Exception(String.Format(
                            "Unable to post payment because the client (ID #: {0}) could not be loaded.", iClientID));
                    }
                    // The payee, account and cost center are passed on exactly as returned.
                    oPayee = GetPayee(iPayeeID, ePayeeType);

                    oAccount = GetPaymentAccount(iPaymentAccountID);

                    oCostCenter = GetCostCenter(iPaymentCostCenterID);
                }
                catch
                {
                    throw;
                }

                // The loaded invoices are passed as an array in the same order as iInvoiceIDs.
                return GetPayment(oClient, oPayee, oAccount, oCostCenter, dtPaymentDate, invoices.ToArray());
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(method, ex);
                throw;
            }
            finally
            {
                t.Stop();
                MethodTimeLogger.Log(method, t.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
    }
}
