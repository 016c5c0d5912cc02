/*
 * Builds general ledger records for accounts payable invoices and payments, checks invoice and
 * payment rules before posting, and works out invoice status labels and flags. The GL builders all
 * go through GLEntry, which fills a blank record from the GL empty-class factory, and through
 * Description, which assembles the record text from the management company settings. The batch
 * builders sum lines that share an account and cost center into one record. Transaction IDs and
 * saved records go through the GL save business classes. Most of these paths read the private
 * UserConnection, so it must be set through the constructor or the property first.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Drawing;
using System.Drawing.Imaging;
using APBusiness;
using APStatic;
using APStatic.Enums;
using AlmeVo;
using APData;
using Abstracts.AP;
using Abstracts.AP.Payments;
using APUtilities;
using APEmptyClasses.Functions;
using Caliber.Models;

namespace APFunctions
{
    public class InvoiceFunctions
    {
        /// <summary>
        /// Pixel size and DPI of the placeholder payment image. At 304 DPI the 2550 by 1100 bitmap
        /// prints at about 8.39 by 3.62 inches.
        /// </summary>
        private const int _PAYMENTWIDTH = 2550;
        private const int _PAYMENTHEIGHT = 1100;
        private const int _PAYMENTRES = 304;

        /// <summary>
        /// Only this class can read the connection, because the getter is private. GLEntry,
        /// Description, the transaction ID methods and the validation loaders all dereference it.
        /// An instance made with the parameterless constructor therefore throws on those paths
        /// until the property is set.
        /// </summary>
        public Abstracts.General.UserConnectionABS UserConnection { private get; set; }
        public Abstracts.GL.GLTransactionABS Transaction { get; private set; }

        /// <summary>
        /// Leaves UserConnection null. Assign it before calling anything that posts, loads settings
        /// or builds descriptions.
        /// </summary>
        public InvoiceFunctions()
        {
        }

        public InvoiceFunctions(Abstracts.General.UserConnectionABS oUserConnection)
        {
            UserConnection = oUserConnection;
        }

        #region Private Methods
        #region GL Posting
        /// <summary>
        /// Saves one GL record and returns the record ID that the save reports. The account must be
        /// set, and a missing cost center display is saved as cost center 0. The save call reports
        /// through two ref values. A false result throws with its message, and a true result with
        /// an ID of zero or less still throws, so callers only ever get a positive ID back.
        /// </summary>
        private int PostEntryToGL(Abstracts.GL.GLRecordABS oGLEntry, Abstracts.General.UserConnectionABS oUserConnection)
        {
            int iReturnGLRecID = 0;
            string sResultMessage = "";
            GLFunctions.SaveFunctionsBusiness oBusiness = new GLFunctions.SaveFunctionsBusiness(oUserConnection.ConnectionString,
                oUserConnection.ConnectionType,
                oUserConnection.DisplayName,
                oUserConnection.Password,
                oUserConnection.UserID,
                oUserConnection.Username,
                oUserConnection.WebServiceUrl);

            {
                if (oGLEntry == null)
                {
                    throw new ArgumentNullException("oGLEntry");
                }

                if (oUserConnection == null)
                {
                    throw new ArgumentNullException("oUserConnection");
                }

                if (oGLEntry.Account == null)
                {
                    throw new ArgumentException("Account is required when posting to the GL.");
                }
                int costCenterID = 0;
                if (oGLEntry.CostCenterDisplay != null)
                {
                    costCenterID = oGLEntry.CostCenterDisplay.CostCenterID;
                }

                if (!oBusiness.SaveGLRecord(oGLEntry.GLID, oGLEntry.ClientID, oGLEntry.TransactionID, oGLEntry.Account.AccountID, oGLEntry.PostingDate,
                        oGLEntry.Source, oGLEntry.Debit, oGLEntry.Amount, costCenterID, oGLEntry.Description,
                        oGLEntry.Reconciled, oGLEntry.ReconcileID, oGLEntry.LongDescription, false, ref iReturnGLRecID, ref sResultMessage))
                {
                    throw new Exception(sResultMessage);
                }

                if (iReturnGLRecID <= 0)
                {
                    throw new Exception("Error saving to the GL.");
                }


                return iReturnGLRecID;
            }
        }

        /// <summary>
        /// Debits the full line amount for one line item. On accrual basis the payment's AP account
        /// takes the debit. On any other basis the line's own expense account does, so a cash-basis
        /// line of 75 yields a 75 entry on its expense account.
        /// </summary>
        private Abstracts.GL.GLRecordABS GLDebitEntry(Abstracts.AP.Payments.PaymentABS oPayment, Abstracts.AP.APInvoiceLineItemAbs oLineItem)
        {
            {
                Abstracts.General.AccountDisplayObjABS account;

                if (oPayment.APBasis == AlmeVo.Enums.AccountingBasis.Accrual)
                {
                    account = oPayment.APAccount;
                }
                else
                {
                    account = oLineItem.ExpenseGLAccount;
                }

                return GLDebitEntry(oPayment, oLineItem, account, oLineItem.Amount);
            }
        }

        /// <summary>
        /// Shared builder for payment-side line entries. The payment's cost center is passed on,
        /// but GLEntry only sets cost centers above zero, so a payment cost center of 0 or -1
        /// leaves the record without one here. The side follows the line: a normal line is a debit
        /// and a vendor-credit line becomes a credit. The posting date is the payment date, and the
        /// description is built from both the line and the payment.
        /// </summary>
        private Abstracts.GL.GLRecordABS GLDebitEntry(Abstracts.AP.Payments.PaymentABS oPayment, Abstracts.AP.APInvoiceLineItemAbs oLineItem, Abstracts.General.AccountDisplayObjABS oAccount, decimal dLineItemAmount)
        {
            int iCostCenterID = 0;
            if (oPayment.PaymentCC != null)
            {
                iCostCenterID = oPayment.PaymentCC.CostCenterID;
            }

            return GLEntry(oAccount, oPayment.PaymentDate, oPayment.ClientID, (int)APStatic.Enums.APEnums.GLSources.AP, dLineItemAmount, oPayment.Payee.DisplayName,
                            "", Description(null, oLineItem, oPayment), "", iCostCenterID, !(oLineItem.VendorCredit), oLineItem.VendorCredit);
        }

        /// <summary>
        /// Debits an amount to the payment's AP account as a single record. Its description has no
        /// line-level text.
        /// </summary>
        private Abstracts.GL.GLRecordABS GLDebitEntry(Abstracts.AP.Payments.PaymentABS oPayment, decimal dAmount, int iCostCenterID)
        {
            return GLEntry(oPayment.APAccount, oPayment.PaymentDate, oPayment.ClientID, (int)APEnums.GLSources.AP, dAmount, oPayment.Payee.DisplayName, "", Description(null, null, oPayment), "", iCostCenterID, true, false);
        }

        /// <summary>
        /// Debits the whole payment amount to the AP account, under the payment's cost center when
        /// one is set.
        /// </summary>
        private Abstracts.GL.GLRecordABS GLDebitEntry(Abstracts.AP.Payments.PaymentABS oPayment)
        {
            int iCostCenterID = 0;
            if (oPayment.PaymentCC != null)
            {
                iCostCenterID = oPayment.PaymentCC.CostCenterID;
            }

            return GLDebitEntry(oPayment, oPayment.Amount, iCostCenterID);
        }
        
        /// <summary>
        /// Central disbursement counterpart. It debits the invoice's own AP account for the invoice
        /// amount under the invoice's client, dated on the payment date and with no cost center.
        /// The payee name and description come from the payment.
        /// </summary>
        public Abstracts.GL.GLRecordABS GLDebitEntry(Abstracts.AP.APCentralDisbursementInvoiceABS oCDInvoice, Abstracts.AP.Payments.PaymentABS oPayment)
        {
            return GLEntry(oCDInvoice.APAccount, oPayment.PaymentDate, oCDInvoice.ClientID, (int)APEnums.GLSources.AP, oCDInvoice.Amount, oPayment.Payee.DisplayName,
                            "", Description(null, null, oPayment), "", 0, true, false);
        }
        
        /// <summary>
        /// Expense-side entry for one invoice line, posted on the given date. The cost center comes
        /// from the line's display object and falls back to the line's plain CostCenterID when that
        /// gives 0, so a line holding only an ID still posts to its cost center. Vendor-credit
        /// lines post as credits.
        /// </summary>
        private Abstracts.GL.GLRecordABS GLDebitExpenseEntry(Abstracts.AP.APInvoiceAbs oInvoice, Abstracts.AP.APInvoiceLineItemAbs oLineItem, DateTime dtPostingDate)
        {
            int iCostCenterID = 0;
            if (oLineItem.CostCenter != null)
            {
                iCostCenterID = oLineItem.CostCenter.CostCenterID;
            }

            if (iCostCenterID == 0)
            {
                iCostCenterID = oLineItem.CostCenterID;
            }
            
            return GLEntry(oLineItem.ExpenseGLAccount, dtPostingDate, oInvoice.ClientID, (int)APEnums.GLSources.AP, oLineItem.Amount,
                oInvoice.InvoiceDetails.Payee.DisplayName, oInvoice.InvoiceDetails.InvoiceNumber, Description(oInvoice, oLineItem, null),
                "", iCostCenterID, !(oLineItem.VendorCredit), oLineItem.VendorCredit);
        }

        /// <summary>
        /// Posts an amount to a given account at the current time, under the invoice header's
        /// payment cost center. The description comes from the invoice alone.
        /// </summary>
        private Abstracts.GL.GLRecordABS GLDebitExpenseEntry(Abstracts.AP.APInvoiceAbs oInvoice, Abstracts.General.AccountDisplayObjABS oAccount, decimal dAmount)
        {
            int iCostCenterID = 0;
            if (oInvoice.InvoiceDetails.PaymentCostCenter != null)
            {
                iCostCenterID = oInvoice.InvoiceDetails.PaymentCostCenter.CostCenterID;
            }

            return GLEntry(oAccount, DateTime.Now, oInvoice.ClientID, (int)APEnums.GLSources.AP, dAmount, oInvoice.InvoiceDetails.Payee.DisplayName,
                oInvoice.InvoiceDetails.InvoiceNumber, Description(oInvoice, null, null), "", iCostCenterID, true, false);
        }

        /// <summary>
        /// Builds the payment's debit-side records, one per merge group, each stamped with
        /// iTransactionID. Deleted lines are skipped. A line's applied payment amount replaces its
        /// full amount when one exists. A payment cost center of -1 switches on allocation, which
        /// keeps cost centers apart even on accrual basis. As a side effect, line items with no
        /// cost center ID are given an empty cost center display object.
        /// </summary>
        public List<Abstracts.GL.GLRecordABS> GLDebitEntries(Abstracts.AP.Payments.PaymentABS oPayment, int iTransactionID)
        {
            var entries = new List<Abstracts.GL.GLRecordABS>();
            // Loaded once and reused for the AP client lookup of every accrual invoice.
            LoadFunctionsBusiness loadBusiness = new LoadFunctionsBusiness(UserConnection);
            {
                foreach (var invoice in oPayment.Invoices)
                {

                    Abstracts.General.AccountDisplayObjABS acct = null;

                    // On accrual basis the client's AP account is used for every line of the
                    // invoice. Otherwise acct is set to each line's own expense account.
                    if (invoice.APBasis == AlmeVo.Enums.AccountingBasis.Accrual)
                    {
                        // Uses a fresh error holder for each lookup. A load error throws, and so
                        // does finding no client that matches the invoice's ClientID; either stops
                        // the whole batch.
                        Abstracts.General.ErrorHelperABS err = new Abstracts.General.ErrorHelperABS();

                        var apClient = loadBusiness.LoadAPInvoiceClients(err)?.FirstOrDefault(a => a.ClientID == invoice.ClientID);
                        if (err.SomethingWrong)
                        {
                            throw new Exception(err.Message);
                        }
                        if (apClient == null)
                        {
                            throw new Exception("The AP account for the invoice's client could not be loaded.");
                        }
                        acct = apClient.APAccount;
                    }

                    foreach (var lineItem in invoice.LineItems.Where(li => !li.IsDeleted))
                    {
                        if (acct == null || invoice.APBasis != AlmeVo.Enums.AccountingBasis.Accrual)
                        {
                            acct = lineItem.ExpenseGLAccount;
                        }


                        try
                        {
                            // Gives lines with no cost center ID a blank display object with ID 0,
                            // which the cost-center merge below compares against.
                            if (lineItem.CostCenterID == 0)
                            {
                                lineItem.CostCenter = Caliber.Models.CreateEmptyClass.GetCostCenterDisplay();
                                lineItem.CostCenter.CostCenterID = 0;
                            }
                        }
                        catch { }

                        // Matches the line to this payment's applied amount by LineItemID. With no
                        // match, the line's full amount is used below.
                        Abstracts.AP.Payments.AppliedPaymentAPRecordABS appliedPaymentItem = oPayment.AppliedPayments.FirstOrDefault(a => a.LineItemID == lineItem.LineItemID);

                        Abstracts.GL.GLRecordABS glItem;

                        // A payment cost center ID of -1 marks allocation. Records then keep each
                        // line's own cost center, and in the same case GLCreditEntries splits the
                        // credit side by applied cost center.
                        bool allocate = false;
                        if(oPayment.PaymentCC != null)
                        {
                            if (oPayment.PaymentCC.CostCenterID == -1)
                            {
                                allocate = true;
                            }
                        }

                        // On accrual without allocation, lines on the same side are merged per
                        // account only. Otherwise they are merged per account and cost center pair.
                        if (oPayment.APBasis == AlmeVo.Enums.AccountingBasis.Accrual && !allocate)
                        {
                            // Side is matched as Debit == !VendorCredit, so normal lines and
                            // vendor-credit lines never merge into the same record.
                            glItem = entries.FirstOrDefault(gl => gl.Account.Equals(acct) && gl.Debit == !lineItem.VendorCredit);
                        }
                        else {
                            glItem = entries.FirstOrDefault(gl => gl.CostCenterDisplay.Equals(lineItem.CostCenter)
                                                                            && gl.Account.Equals(acct)
                                                                            && gl.Debit == !lineItem.VendorCredit);
                        }

                        // Example: a 100.00 line with an applied payment of 40.00 contributes
                        // 40.00. Two such lines with the same merge key become one 80.00 record.
                        decimal amountValue = lineItem.Amount;

                        if (appliedPaymentItem != null)
                        {
                            amountValue = appliedPaymentItem.Amount;
                        }
                        
                        // A match is updated in place and then removed. The Add at the end of the
                        // loop puts it back at the tail, so each record appears once and the list
                        // ends with the most recently touched one.
                        if (glItem != null)
                        {
                            {
                                glItem.Amount += amountValue;
                                entries.Remove(glItem);
                            }
                        }
                        else
                        {
                            glItem = GLDebitEntry(oPayment, lineItem, acct, amountValue);
                            glItem.TransactionID = iTransactionID;

                            // On accrual without allocation, the record carries the payment's own
                            // cost center object, so every line merged into it on that account
                            // shares it.
                            if (oPayment.APBasis == AlmeVo.Enums.AccountingBasis.Accrual && !allocate)
                            {
                                if(oPayment.PaymentCC != null)
                                {
                                    if(oPayment.PaymentCC.CostCenterID != -1)
                                    {
                                        glItem.CostCenterDisplay = oPayment.PaymentCC;
                                    }
                                }
                            }
                            else
                            {
                                // Otherwise the line's cost center object is used. A line with
                                // only an ID gets a blank display object holding that ID, and a
                                // line with neither keeps whatever GLEntry set from the payment.
                                if (lineItem.CostCenter != null)
                                {
                                    glItem.CostCenterDisplay = lineItem.CostCenter;
                                }
                                else if (lineItem.CostCenterID != 0)
                                {
                                    glItem.CostCenterDisplay = Caliber.Models.CreateEmptyClass.GetCostCenterDisplay();
                                    glItem.CostCenterDisplay.CostCenterID = lineItem.CostCenterID;
                                }
                            }
                        }
                        

                        entries.Add(glItem);
                    }
                }

                return entries;
            }
        }

        /// <summary>
        /// Builds one record per cost center for the given lines, all on oAccount, dated
        /// dtPostingDate and stamped with iTransactionID. Every record is built as a debit. The
        /// invoice, its details and its payee must be present or an ArgumentException is thrown,
        /// and deleted lines are skipped. The header's PaymentCCID is the starting cost center,
        /// replaced by the line's own cost center object when the line has one.
        /// </summary>
        public List<Abstracts.GL.GLRecordABS> GLDebitExpenseEntries(Abstracts.AP.APInvoiceAbs oInvoice, Abstracts.AP.APInvoiceLineItemAbs[] oLineItems, Abstracts.General.AccountDisplayObjABS oAccount, DateTime dtPostingDate, int iTransactionID)
        {
            if (oInvoice == null || oInvoice.InvoiceDetails == null || oInvoice.InvoiceDetails.Payee == null)
            {
                throw new ArgumentException("The invoice is missing data that is required when creating GL entries.");
            }

            var entries = new List<Abstracts.GL.GLRecordABS>();
            // Every record shares oAccount, so the merge in effect groups lines by cost center.
            // Lines of 30 and 20 on the same cost center give one record of 50, moved to the end
            // of the list.
            foreach (var li in oLineItems.Where(li => !li.IsDeleted))
            {
                Abstracts.GL.GLRecordABS glItem = entries.FirstOrDefault(gl => gl.CostCenterDisplay.Equals(li.CostCenter)
                                                                        && gl.Account.Equals(oAccount));
                
                if (glItem != null)
                {
                    {
                        glItem.Amount += li.Amount;
                        entries.Remove(glItem);
                    }
                }
                else
                {
                    glItem = GLEntry(oAccount, dtPostingDate, oInvoice.ClientID, (int)APEnums.GLSources.AP, li.Amount, oInvoice.InvoiceDetails.Payee.DisplayName, oInvoice.InvoiceDetails.InvoiceNumber, Description(oInvoice, li, null), li.LongDesc, oInvoice.InvoiceDetails.PaymentCCID, true, li.VendorCredit);
                    glItem.TransactionID = iTransactionID;

                    if (li.CostCenter != null)
                    {
                        glItem.CostCenterDisplay = li.CostCenter;
                    }
                }

                entries.Add(glItem);
            }

            return entries;
        }
        
        /// <summary>
        /// Credits the central disbursement payment's amount to its payment account under its
        /// client. It is dated now rather than on the payment date and has no cost center. The
        /// description still comes from oPayment.
        /// </summary>
        private Abstracts.GL.GLRecordABS GLCreditEntry(Abstracts.AP.APCentralDisbursementPaymentABS oCDPayment, Abstracts.AP.Payments.PaymentABS oPayment)
        {
            return GLEntry(oCDPayment.PaymentAccount, DateTime.Now, oCDPayment.ClientID, (int)APEnums.GLSources.AP, oCDPayment.Amount, oCDPayment.Payee.DisplayName,
                "", Description(null, null, oPayment), "", 0, false, false);
        }

        /// <summary>
        /// Credits a total to the given account on the action date, under the invoice header's
        /// payment cost center.
        /// </summary>
        private Abstracts.GL.GLRecordABS GLCreditEntry(Abstracts.AP.APInvoiceAbs oInvoice, Abstracts.General.AccountDisplayObjABS oAccount, DateTime dtActionTakenDate, decimal dTotal)
        {
            int iCostCenterID = 0;
            if (oInvoice.InvoiceDetails.PaymentCostCenter != null)
            {
                iCostCenterID = oInvoice.InvoiceDetails.PaymentCostCenter.CostCenterID;
            }

            return GLEntry(oAccount, dtActionTakenDate, oInvoice.ClientID, (int)APEnums.GLSources.AP, dTotal,
                oInvoice.InvoiceDetails.Payee.DisplayName, oInvoice.InvoiceDetails.InvoiceNumber, Description(oInvoice, null, null),
                "", iCostCenterID, false, false);
        }

        /// <summary>
        /// Same as the two-argument version, with a blank invoice number.
        /// </summary>
        private Abstracts.GL.GLRecordABS GLCreditEntry(Abstracts.AP.Payments.PaymentABS oPayment)
        {
            return GLCreditEntry(oPayment, "");
        }

        /// <summary>
        /// Credits the whole payment amount to the payment GL account on the payment date.
        /// GLCreditEntries uses this as its single credit when no allocation is in effect.
        /// </summary>
        private Abstracts.GL.GLRecordABS GLCreditEntry(Abstracts.AP.Payments.PaymentABS oPayment, string sInvoiceNumber)
        {
            int iCostCenterID = 0;
            if (oPayment.PaymentCC != null)
            {
                iCostCenterID = oPayment.PaymentCC.CostCenterID;
            }

            return GLEntry(oPayment.PaymentGLAccount, oPayment.PaymentDate, oPayment.ClientID, (int)APEnums.GLSources.AP, oPayment.Amount, oPayment.Payee.DisplayName,
                sInvoiceNumber, Description(null, null, oPayment), "", iCostCenterID, false, false);
        }

        /// <summary>
        /// Builds the payment's credit side. With no cost center, or one of ID 0 or higher, it is a
        /// single credit for the full payment. A negative ID means allocation, and the credit is
        /// then split by the applied payments' cost centers, summing amounts that share one.
        /// Example: applied amounts of 60 on cost center 5, 40 on 7 and 20 on 5 give credits of 80
        /// on 5 and 40 on 7. Every record carries iTransactionID.
        /// </summary>
        private List<Abstracts.GL.GLRecordABS> GLCreditEntries(Abstracts.AP.Payments.PaymentABS oPayment, int iTransactionID)
        {
            var entries = new List<Abstracts.GL.GLRecordABS>();

            if (oPayment.PaymentCC == null || oPayment.PaymentCC.CostCenterID >= 0)
            {
                Abstracts.GL.GLRecordABS item = GLCreditEntry(oPayment);
                item.TransactionID = iTransactionID;
                entries.Add(item);
            }
            else
            {
                foreach (var ap in oPayment.AppliedPayments)
                {
                    // Every record here is on PaymentGLAccount, so in effect the cost center alone
                    // decides the match.
                    Abstracts.GL.GLRecordABS glItem = entries.FirstOrDefault(e => e.CostCenterDisplay.Equals(ap.CostCenter)
                                                                            && e.Account.Equals(oPayment.PaymentGLAccount));

                    if (glItem != null)
                    {
                        {
                            glItem.Amount += ap.Amount;
                            entries.Remove(glItem);
                        }
                    }
                    else
                    {
                        // GLEntry only sets the ID when it is above zero. The applied payment's
                        // cost center object then replaces whatever GLEntry set.
                        int id = 0;
                        if (ap.CostCenter != null)
                        {
                            id = ap.CostCenter.CostCenterID;
                        }

                        glItem = GLEntry(oPayment.PaymentGLAccount, oPayment.PaymentDate, oPayment.ClientID, (int)APEnums.GLSources.AP, ap.Amount, oPayment.Payee.DisplayName, "", Description(null, null, oPayment), "", id, false, false);
                        if (ap.CostCenter != null)
                        {
                            glItem.CostCenterDisplay = ap.CostCenter;
                        }

                        glItem.TransactionID = iTransactionID;
                    }

                    entries.Add(glItem);
                }
            }

            return entries;
        }

        /// <summary>
        /// Credit-side twin of GLDebitExpenseEntries. It has the same validation, the same
        /// per-cost-center merge on oAccount and the same starting cost center, but every record is
        /// built as a credit.
        /// </summary>
        public List<Abstracts.GL.GLRecordABS> GLCreditExpenseEntries(Abstracts.AP.APInvoiceAbs oInvoice, Abstracts.AP.APInvoiceLineItemAbs[] oLineItems, Abstracts.General.AccountDisplayObjABS oAccount, DateTime dtPostingDate, int iTransactionID)
        {
            if (oInvoice == null || oInvoice.InvoiceDetails == null || oInvoice.InvoiceDetails.Payee == null)
            {
                throw new ArgumentException("The invoice is missing data that is required when creating GL entries.");
            }
            var entries = new List<Abstracts.GL.GLRecordABS>();
            foreach (var li in oLineItems.Where(li => !li.IsDeleted))
            {
                Abstracts.GL.GLRecordABS glItem = entries.FirstOrDefault(gl => gl.CostCenterDisplay.Equals(li.CostCenter)
                                                                        && gl.Account.Equals(oAccount));
                if (glItem != null)
                {
                    {
                        glItem.Amount += li.Amount;
                        entries.Remove(glItem);
                    }
                }
                else
                {
                    glItem = GLEntry(oAccount, dtPostingDate, oInvoice.ClientID, (int)APEnums.GLSources.AP, li.Amount, oInvoice.InvoiceDetails.Payee.DisplayName, oInvoice.InvoiceDetails.InvoiceNumber, Description(oInvoice, li, null), li.LongDesc, oInvoice.InvoiceDetails.PaymentCCID, false, li.VendorCredit);
                    glItem.TransactionID = iTransactionID;

                    if (li.CostCenter != null)
                    {
                        glItem.CostCenterDisplay = li.CostCenter;
                    }
                }

                entries.Add(glItem);
            }

            return entries;
        }

        /// <summary>
        /// Returns an empty GL transaction whose TCID is a fresh ID from the GL save business. A
        /// failed call throws with the business message, and an ID of zero or less also throws, so
        /// a returned transaction always has a positive TCID.
        /// </summary>
        private Abstracts.GL.GLTransactionABS CreateTransaction()
        {
            GLEmtpyClasses.CreateEmptyClasses classCreator = new GLEmtpyClasses.CreateEmptyClasses();
            Abstracts.GL.GLTransactionABS oReturn = classCreator.GetGLTransaction(0);

            GLFunctions.SaveFunctionsBusiness oSave = new GLFunctions.SaveFunctionsBusiness(UserConnection.ConnectionString,
                                                                     UserConnection.ConnectionType,
                                                                     UserConnection.DisplayName,
                                                                     UserConnection.Password,
                                                                     UserConnection.UserID,
                                                                     UserConnection.Username,
                                                                     UserConnection.WebServiceUrl);

            int newID = 0;
            string sMessage = "";
            if (!oSave.GetNewTransactionID(ref newID, ref sMessage))
            {
                throw new Exception(sMessage);
            }

            if (newID <= 0)
            {
                throw new Exception("An error occurred while creating a new GL Transaction ID.");
            }
            else
            {
                oReturn.TCID = newID;
            }

            return oReturn;
        }

        /// <summary>
        /// Makes the same ID request as CreateTransaction but returns only the number. A failure or
        /// a non-positive ID throws.
        /// </summary>
        public int GetNewGLTransactionID()
        {
            GLFunctions.SaveFunctionsBusiness oSave = new GLFunctions.SaveFunctionsBusiness(UserConnection.ConnectionString,
                                                                     UserConnection.ConnectionType,
                                                                     UserConnection.DisplayName,
                                                                     UserConnection.Password,
                                                                     UserConnection.UserID,
                                                                     UserConnection.Username,
                                                                     UserConnection.WebServiceUrl);

            int newID = 0;
            string sMessage = "";
            if (!oSave.GetNewTransactionID(ref newID, ref sMessage))
            {
                throw new Exception(sMessage);
            }

            if (newID <= 0)
            {
                throw new Exception("An error occurred while creating a new GL Transaction ID.");
            }

            return newID;
        }

        /// <summary>
        /// Gets a full transaction from the database.
        /// </summary>
        /// <param name="oUserConnection">The user connection.</param>
        /// <param name="oInvoiceAction">The invoice action whose GLTransactionID is referenced when pulling the GL transaction from the database.</param>
        /// <returns>Abstracts.GL.GLTransactionABS.</returns>
        /// <exception cref="System.ArgumentNullException">oInvoiceAction</exception>
        private Abstracts.GL.GLTransactionABS GetTransactionFromDb(Abstracts.General.UserConnectionABS oUserConnection, Abstracts.AP.APInvoiceActionABS oInvoiceAction)
        {
            if (oInvoiceAction == null)
            {
                throw new ArgumentNullException("oInvoiceAction");
            }

            return GetTransactionFromDb(oUserConnection, oInvoiceAction.GLTransactionID);
        }

        /// <summary>
        /// Gets a full transaction from the database.
        /// </summary>
        /// <param name="oUserConnection">The user connection.</param>
        /// <param name="iTransactionID">The TransactionID referenced when pulling the GL transaction from the database.</param>
        /// <returns>Abstracts.GL.GLTransactionABS.</returns>
        private Abstracts.GL.GLTransactionABS GetTransactionFromDb(Abstracts.General.UserConnectionABS oUserConnection, int iTransactionID)
        {
            // Zero and negative IDs are rejected before any load is attempted.
            if (iTransactionID <= 0)
            {
                throw new ArgumentException("Transaction ID must be greater than 0.");
            }

            //set up needed classes
            Abstracts.General.ErrorHelperABS err = new Abstracts.General.ErrorHelperABS();
            // The GL load business takes its connection values in a different order from the GL
            // save business, with the web service URL second and the display name last. Follow
            // this list rather than the save constructor calls.
            GLFunctions.LoadFunctionsBusiness loadFunctionsBusiness = new GLFunctions.LoadFunctionsBusiness(oUserConnection.ConnectionString,
                                                                                                            oUserConnection.WebServiceUrl,
                                                                                                            oUserConnection.ConnectionType,
                                                                                                            oUserConnection.UserID,
                                                                                                            oUserConnection.Username,
                                                                                                            oUserConnection.Password,
                                                                                                            oUserConnection.DisplayName);

            //first we get the GLTransactionABS we already have saved
            try
            {

                // A load error throws with its message. A null transaction with no error falls out
                // of the try and reaches the generic exception below.
                Abstracts.GL.GLTransactionABS pulledGLTransaction = loadFunctionsBusiness.GetGLTransactionFromTransactionIDFull(iTransactionID, err);

                if (err.SomethingWrong)
                {
                    throw new Exception(err.Message);
                }

                if (pulledGLTransaction != null)
                {
                    return pulledGLTransaction;
                }
            }
            catch
            {
                throw;
            }

            //if we made it this far, there was a problem
            throw new Exception("Error getting GL transaction from database.");
        }

        /// <summary>
        /// Central record builder for every GL entry in this class. The amount is stored as an
        /// absolute value, so its sign never decides the side; only bIsDebit does. Example: dAmount
        /// of -45.10 with bIsDebit false stores a credit of 45.10. A cost center is set only for
        /// IDs above zero, so 0 and allocation's -1 leave CostCenterDisplay as the factory made it.
        /// CreatedBy comes from UserConnection and CreatedDate from the clock. TransactionID is not
        /// set here; the callers set it.
        /// </summary>
        private Abstracts.GL.GLRecordABS GLEntry(Abstracts.General.AccountDisplayObjABS oAccount, DateTime dtActionTakenDate, int iClientID, int iSource,
                                            decimal dAmount, string sPayeeDisplayName, string sInvoiceNumber, string sShortDescription,
                                            string sLongDescription, int iCostCenterID, bool bIsDebit, bool bIsVendorCredit)
        {
            GLEmtpyClasses.CreateEmptyClasses classCreator = new GLEmtpyClasses.CreateEmptyClasses();
            Abstracts.GL.GLRecordABS oReturn = classCreator.GetGLRecord();

            oReturn.Debit = bIsDebit;
            oReturn.Account = oAccount;
            oReturn.Amount = Math.Abs(dAmount);
            oReturn.ClientID = iClientID;
            if (iCostCenterID > 0)
            {
                if (oReturn.CostCenterDisplay == null)
                {
                    oReturn.CostCenterDisplay = Caliber.Models.CreateEmptyClass.GetCostCenterDisplay();
                }
                oReturn.CostCenterDisplay.CostCenterID = iCostCenterID;
            }

            oReturn.Description = sShortDescription;
            oReturn.LongDescription = sLongDescription;
            oReturn.PostingDate = dtActionTakenDate;
            oReturn.Source = (APStatic.Enums.APEnums.GLSources)iSource;
            oReturn.CreatedBy = UserConnection.UserID;
            oReturn.CreatedDate = DateTime.Now;

            return oReturn;
        }

        /// <summary>
        /// Turns a payment type into the label that Description puts in the check slot. Check and
        /// ManualCheck both read "Check", and unlisted types fall back to the enum name.
        /// Description looks for "Check" anywhere in the label to decide whether to show a check
        /// number, so "Cashier's Check" qualifies too.
        /// </summary>
        private string CheckNumberString(AlmeVo.Enums.PaymentTypes ePaymentType)
        {
            string sReturn = "";

            switch (ePaymentType)
            {
                case AlmeVo.Enums.PaymentTypes.Check:
                case AlmeVo.Enums.PaymentTypes.ManualCheck:
                    sReturn = sReturn + "Check";
                    break;
                case AlmeVo.Enums.PaymentTypes.CreditMemoApplied:
                    sReturn = sReturn + "Credit Memo Applied";
                    break;
                case AlmeVo.Enums.PaymentTypes.Online:
                    sReturn = sReturn + "On-Line Payment";
                    break;
                case AlmeVo.Enums.PaymentTypes.Cash:
                    sReturn = sReturn + "Cash";
                    break;
                case AlmeVo.Enums.PaymentTypes.MoneyOrder:
                    sReturn = sReturn + "Money Order";
                    break;
                case AlmeVo.Enums.PaymentTypes.CreditCard:
                    sReturn = sReturn + "Credit Card";
                    break;
                case AlmeVo.Enums.PaymentTypes.CashiersCheck:
                    sReturn = sReturn + "Cashier's Check";
                    break;
                case AlmeVo.Enums.PaymentTypes.PayPal:
                    sReturn = sReturn + "PayPal";
                    break;
                case AlmeVo.Enums.PaymentTypes.WireTransfer:
                    sReturn = sReturn + "Wire Transfer";
                    break;
                case AlmeVo.Enums.PaymentTypes.ACH:
                    sReturn = sReturn + "ACH";
                    break;
                default:
                    sReturn = sReturn + ePaymentType.ToString();
                    break;
            }

            return sReturn;
        }

        /// <summary>
        /// Joins invoice numbers with ", " and closes the result with a semicolon. Example: A1 and
        /// B2 give "A1, B2;", and an empty array gives just ";". Because of the closing semicolon,
        /// Description adds no comma after this piece.
        /// </summary>
        private string InvoiceNumberDescription(string[] invoiceNumbers)
        {
            string sReturn = "";

            foreach (string s in invoiceNumbers)
            {
                if (sReturn != "")
                {
                    sReturn = sReturn + ", ";
                }
                sReturn = sReturn + s;
            }
            sReturn = sReturn + ";";

            return sReturn;
        }

        /// <summary>
        /// Builds the GL description text from eight named pieces, any of which may stay empty, and
        /// then joins them. Each call loads the management company settings. On cash basis each
        /// optional piece depends on its GLDescriptionSettings flag; on any other basis it is
        /// always included. The payment's payee replaces the invoice's when both are given. The
        /// result is cut to 8000 characters.
        /// </summary>
        private string Description(Abstracts.AP.APInvoiceAbs oInvoice, Abstracts.AP.APInvoiceLineItemAbs oLineItem,
            Abstracts.AP.Payments.PaymentABS oPayment)
        {
            var allDesc = new Dictionary<string, string>();
            var invNumArray = new List<string>();
            string sReturn = "";

            LoadFunctionsBusiness load = new LoadFunctionsBusiness(UserConnection);
            var mgmtCo = load.LoadManagementCompanySettings();

            // The join walks allDesc's keys. With only these Adds and later updates of existing
            // keys, .NET enumerates them in this Add order, which sets the order of the text.
            allDesc.Add("PaymentPrefix", "");
            allDesc.Add("Payee", "");
            allDesc.Add("CentralDisbursement", "");
            allDesc.Add("CheckNumber", "");
            allDesc.Add("InvoiceNumber", "");
            allDesc.Add("PaymentMemo", "");
            allDesc.Add("ShortDesc", "");
            allDesc.Add("LongDesc", "");


            if (oInvoice != null && oInvoice.InvoiceDetails != null)
            {
                // Example: on cash basis with IncludeVendor off, the invoice payee is left out. On
                // accrual it is always used.
                if (oInvoice.APBasis != AlmeVo.Enums.AccountingBasis.Cash || (oInvoice.APBasis == AlmeVo.Enums.AccountingBasis.Cash && mgmtCo.GLDescriptionSettings.IncludeVendor))
                {
                    if (!string.IsNullOrEmpty(oInvoice.InvoiceDetails.Payee?.DisplayName))
                    {
                        allDesc["Payee"] = oInvoice.InvoiceDetails.Payee.DisplayName;
                    }
                }

                if (oInvoice.APBasis != AlmeVo.Enums.AccountingBasis.Cash || (oInvoice.APBasis == AlmeVo.Enums.AccountingBasis.Cash && mgmtCo.GLDescriptionSettings.IncludeInvoiceNumber))
                {
                    if (!string.IsNullOrEmpty(oInvoice.InvoiceDetails.InvoiceNumber))
                    {
                        // With IncludeInvoiceAmount on, the amount is appended in the current
                        // culture's currency format, for example "INV-7 $125.00" under a US
                        // culture.
                        invNumArray.Add(oInvoice.InvoiceDetails.InvoiceNumber + (mgmtCo.GLDescriptionSettings.IncludeInvoiceAmount ? string.Format(" {0:C}", oInvoice.InvoiceDetails.Amount) : ""));
                    }
                }

            }

            if (oPayment != null)
            {
                if (oPayment.APBasis != AlmeVo.Enums.AccountingBasis.Cash || (oPayment.APBasis == AlmeVo.Enums.AccountingBasis.Cash && mgmtCo.GLDescriptionSettings.IncludePaymentText))
                {
                    allDesc["PaymentPrefix"] = "Payment:";
                }
                
                // Central disbursement payments get their own marker and, below, skip the
                // invoice-number list.
                if (oPayment.CentralDisburmentApplied)
                {
                    allDesc["CentralDisbursement"] = "Central Disbursing";
                }

                if (oPayment.APBasis != AlmeVo.Enums.AccountingBasis.Cash || (oPayment.APBasis == AlmeVo.Enums.AccountingBasis.Cash && mgmtCo.GLDescriptionSettings.IncludeCheckNumber))
                {
                    string checkText = CheckNumberString(oPayment.PaymentType);
                    // Example: a Check payment numbered 1042 shows "Check #: 1042", and the same
                    // payment with number 0 shows just "Check".
                    if (checkText.Contains("Check") && oPayment.CheckNumber > 0)
                    {
                        allDesc["CheckNumber"] = "Check #: " + oPayment.CheckNumber;
                    }
                    else
                    {
                        allDesc["CheckNumber"] = checkText;
                    }
                }

                if (!oPayment.CentralDisburmentApplied)
                {
                    if (oPayment.APBasis != AlmeVo.Enums.AccountingBasis.Cash || (oPayment.APBasis == AlmeVo.Enums.AccountingBasis.Cash && mgmtCo.GLDescriptionSettings.IncludeInvoiceNumber))
                    {
                        allDesc["InvoiceNumber"] = "Invoice #:";
                        // Adds each paid invoice's number once; numbers already in the list are
                        // not repeated.
                        foreach(var inv in oPayment.Invoices)
                        {
                            if (!string.IsNullOrEmpty(inv.InvoiceDetails?.InvoiceNumber))
                            {
                                if(!invNumArray.Contains(inv.InvoiceDetails.InvoiceNumber)) {
                                    invNumArray.Add(inv.InvoiceDetails.InvoiceNumber);
                                }
                            }
                        }
                    }
                }

                if (oPayment.APBasis != AlmeVo.Enums.AccountingBasis.Cash || (oPayment.APBasis == AlmeVo.Enums.AccountingBasis.Cash && mgmtCo.GLDescriptionSettings.IncludeVendor))
                {
                    if (!string.IsNullOrEmpty(oPayment.Payee?.DisplayName))
                    {
                        allDesc["Payee"] = oPayment.Payee.DisplayName;
                    }
                }

                // The memo is included on every basis, with no settings flag.
                if (!string.IsNullOrEmpty(oPayment.Memo))
                {
                    allDesc["PaymentMemo"] = oPayment.Memo;
                }
            }
            
            // Example: numbers A1 and B2 with the prefix give "Invoice #: A1, B2;".
            if (invNumArray.Count > 0)
            {
                allDesc["InvoiceNumber"] = allDesc["InvoiceNumber"] + " " + InvoiceNumberDescription(invNumArray.ToArray());
            }

            if (oLineItem != null)
            {
                if (!string.IsNullOrEmpty(oLineItem.ShortDesc))
                {
                    allDesc["ShortDesc"] = oLineItem.ShortDesc;
                }

                // The line's long description is used only when AppendLongDescription is on, and a
                // null one becomes empty.
                if(mgmtCo.GLDescriptionSettings.AppendLongDescription)
                {
                    allDesc["LongDesc"] = oLineItem.LongDesc ?? "";
                }
            }
            
            

            // A comma goes before a non-empty piece unless the text so far ends in ':', ',' or
            // ';', and one space separates pieces. Example: "Payment:", payee "P1", an empty
            // central disbursement piece, then "Check #: 12" give "Payment: P1, Check #: 12". The
            // space left after the empty piece is trimmed before the comma.
            foreach (var key in allDesc.Keys)
            {
                if (sReturn.Length > 0 && allDesc[key].Length > 0
                    && sReturn.TrimEnd(' ').Last() != ':'
                    && sReturn.TrimEnd(' ').Last() != ','
                    && sReturn.TrimEnd(' ').Last() != ';')
                {
                    sReturn = sReturn.TrimEnd(' ') + ",";
                }

                if (sReturn.Length > 0 && sReturn.Last() != ' ')
                {
                    sReturn = sReturn + " ";
                }
                sReturn = sReturn + allDesc[key].TrimEnd(' ');
            }

            // Text longer than 8000 characters is cut to that length, not rejected.
            if (sReturn.Length > 8000)
            {
                sReturn = sReturn.Substring(0, 8000);
            }

            return sReturn;
        }

        /// <summary>
        /// True when the invoice's first stage of the given workflow type has at least ActionCount
        /// net actions. A missing process, no stages or no stage of that type give false. Example:
        /// a stage needing 2 actions with 3 net actions is complete.
        /// </summary>
        private bool IsWorkflowTypeComplete(Abstracts.AP.APInvoiceAbs oInvoice, APStatic.Enums.APEnums.WorkFlowTypes eWorkflowType)
        {
            if (oInvoice.Process != null)
            {
                if (oInvoice.Process.Stages != null && oInvoice.Process.Stages.Count > 0)
                {
                    if (oInvoice.Process.Stages.Any(s => s.Type == eWorkflowType))
                    {
                        Abstracts.AP.APStageAbs stage = oInvoice.Process.Stages.FirstOrDefault(s => s.Type == eWorkflowType);

                        if (oInvoice.Actions.NetActions(stage.StageID).Count() >= stage.ActionCount)
                        {
                            return true;
                        }
                    }
                }
            }

            return false;
        }

        /// <summary>
        /// Decides whether one stage counts as complete. As a side effect it rewrites the stage's
        /// ManuallyDisabled flag whenever the stage has parameters. A disabled stage is complete.
        /// An enabled stage with ActionCount above zero needs that many net actions or a
        /// StageComplete action among them, and a stage with ActionCount 0 is complete.
        /// </summary>
        public bool IsStageComplete(Abstracts.AP.APInvoiceAbs oInvoice, Abstracts.AP.APStageAbs oStage)
        {
            var netActions = oInvoice.Actions.NetActions(oStage.StageID).ToList();
            var approvalActions = oInvoice.Actions.NetActions(oStage.StageID).Where(a => a.ActionType == APEnums.WorkFlowActionTypes.StageComplete).ToList();

            if(oStage.Parameters != null)
            {
                List<int> GLIDs = new List<int>();
                if(oInvoice.InvoiceDetails.PaymentGLAccount != null)
                {
                    GLIDs.Add(oInvoice.InvoiceDetails.PaymentGLAccount.AccountID);
                }

                foreach(Abstracts.AP.APInvoiceLineItemAbs item in oInvoice.LineItems)
                {
                    if(item.ExpenseGLAccount != null)
                    {
                        GLIDs.Add(item.ExpenseGLAccount.AccountID);
                    }
                }

                // The threshold ends as the last parameter's amount, while a match on any
                // parameter's account counts. Example: thresholds of 500 then 1000, no account
                // match and an invoice of 800 give 800 < 1000, so the stage is disabled.
                decimal threshHold = 0.0m;
                bool parameterMatch = false;
                foreach(Abstracts.AP.APWFStageParameterAbs parameter in oStage.Parameters)
                {
                    threshHold = parameter.ThresholdAmount;
                    if (GLIDs.Contains(parameter.AccountID))
                    {
                        parameterMatch = true;
                    }
                }

                
                if(!parameterMatch && oInvoice.InvoiceDetails.Amount < threshHold)
                {
                    oStage.ManuallyDisabled = true;
                }
                else
                {
                    oStage.ManuallyDisabled = false;
                }
            }


            if (oStage.ManuallyDisabled)
            {
                return true;
            }

            if (oStage.ActionCount > 0)
            {
                if (oInvoice.Actions.NetActions(oStage.StageID).Count() < oStage.ActionCount)
                {
                    if(netActions.Any(a => a.ActionType == APEnums.WorkFlowActionTypes.StageComplete))
                    {
                        return true;
                    }
                    else
                    {
                        return false;
                    }
                    
                }
            }

            return true;
        }

        /// <summary>
        /// Applies IsStageComplete's rules to each stage of the process in turn, including the same
        /// rewrite of ManuallyDisabled. It returns false at the first enabled stage lacking its
        /// actions and true when none does. An invoice with no process or no stages is not
        /// complete.
        /// </summary>
        private bool IsWorkflowComplete(Abstracts.AP.APInvoiceAbs oInvoice)
        {
            if (oInvoice.Process != null)
            {
                if (oInvoice.Process.Stages != null && oInvoice.Process.Stages.Count > 0)
                {
                    foreach (var stage in oInvoice.Process.Stages)
                    {
                        var netActions = oInvoice.Actions.NetActions(stage.StageID).ToList();
                        var approvalActions = oInvoice.Actions.NetActions(stage.StageID).Where(a => a.ActionType == APEnums.WorkFlowActionTypes.StageComplete).ToList();

                        if (stage.Parameters != null)
                        {
                            List<int> GLIDs = new List<int>();
                            if (oInvoice.InvoiceDetails.PaymentGLAccount != null)
                            {
                                GLIDs.Add(oInvoice.InvoiceDetails.PaymentGLAccount.AccountID);
                            }

                            foreach (Abstracts.AP.APInvoiceLineItemAbs item in oInvoice.LineItems)
                            {
                                if (item.ExpenseGLAccount != null)
                                {
                                    GLIDs.Add(item.ExpenseGLAccount.AccountID);
                                }
                            }

                            decimal threshHold = 0.0m;
                            bool parameterMatch = false;
                            foreach (Abstracts.AP.APWFStageParameterAbs parameter in stage.Parameters)
                            {
                                threshHold = parameter.ThresholdAmount;
                                if (GLIDs.Contains(parameter.AccountID))
                                {
                                    parameterMatch = true;
                                }
                            }


                            if (!parameterMatch && oInvoice.InvoiceDetails.Amount < threshHold)
                            {
                                stage.ManuallyDisabled = true;
                            }
                            else
                            {
                                stage.ManuallyDisabled = false;
                            }
                        }

                        // Disabled stages never block completion.
                        if (stage.ManuallyDisabled)
                        {
                            continue;
                        }

                        if (stage.ActionCount > 0)
                        {
                            if (oInvoice.Actions.NetActions(stage.StageID).Count() < stage.ActionCount)
                            {
                                if (!netActions.Any(a => a.ActionType == APEnums.WorkFlowActionTypes.StageComplete))
                                {
                                    return false;
                                }

                            }
                        }
                    }

                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// True when every non-deleted line is above zero. Zero or negative amounts fail, and no
        /// lines at all passes.
        /// </summary>
        private bool LineItemAmountsAreValid(Abstracts.AP.APInvoiceLineItemAbs[] oLineItems)
        {
            return oLineItems.Where(l => !l.IsDeleted).All(li => li.Amount > 0);
        }

        /// <summary>
        /// Every line not in the Deleted object state needs an expense account.
        /// </summary>
        private bool ExpensesAreValid(Abstracts.AP.APInvoiceLineItemAbs[] oLineItems)
        {
            for (int i = 0; i < oLineItems.Length; i++)
            {
                if (oLineItems[i].ObjectState != AlmeVo.Enums.ObjectStates.Deleted)
                {
                    if (oLineItems[i].ExpenseGLAccount == null)
                    {
                        return false;
                    }
                }
            }

            return true;
        }

        /// <summary>
        /// The invoice counts as posted when one of its GL transactions has a TCID equal to every
        /// line's GLTransactionID, or when its process has a stage whose action type is Post. Lines
        /// split across two transactions do not meet the first test.
        /// </summary>
        private bool IsPostedToGL(Abstracts.AP.APInvoiceAbs oInvoice)
        {
            if (oInvoice.GLTransactions != null)
            {
                foreach (var tran in oInvoice.GLTransactions)
                {
                    if (oInvoice.LineItems.All(l => l.GLTransactionID == tran.TCID))
                    {
                        return true;
                    }
                }
            }

            if (oInvoice.Process != null && oInvoice.Process.Stages != null)
            {
                if (oInvoice.Process.Stages.FirstOrDefault(s => s.WorkFlowActionType() == APStatic.Enums.APEnums.WorkFlowActionTypes.Post) != null)
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// A null status counts as valid. Otherwise on-hold or rejected invoices fail; voided is
        /// not checked here.
        /// </summary>
        private bool InvoiceStatusIsValid(Abstracts.AP.APInvoiceAbs oInvoice)
        {
            if (oInvoice.InvoiceDetails.Status == null)
            {
                return true;
            }
            else
            {
                return (!oInvoice.InvoiceDetails.Status.OnHold &&
                            !oInvoice.InvoiceDetails.Status.Rejected);
            }
        }

        /// <summary>
        /// Only insurance payees are checked; they pass when InsuranceStatus is 1 or lower.
        /// </summary>
        private bool InsuranceStatusIsValid(Abstracts.AP.APInvoiceAbs oInvoice)
        {
            if (oInvoice.InvoiceDetails.Payee.PayeeType != AlmeVo.Enums.ObjectTypes.Insurance)
            {
                return true;
            }

            return (oInvoice.InvoiceDetails.Payee.InsuranceStatus <= 1);
        }

        /// <summary>
        /// Client -1 or missing closing settings skip the check. With ForceCostCenters on, the
        /// header's payment cost center must be set and non-zero, and so must every line's.
        /// </summary>
        private bool CostCentersAreValid(Abstracts.AP.APInvoiceAbs oInvoice, Abstracts.General.ClientClosingSettingABS oClosingSetting)
        {
            if (oInvoice == null)
            {
                throw new ArgumentNullException("An invoice is required when validating cost centers.");
            }

            if (oInvoice.ClientID == -1 || oClosingSetting == null)
            {
                return true;
            }

            //no cost center at the top, no go
            if (oClosingSetting.ForceCostCenters)
            {
                if (oInvoice.InvoiceDetails.PaymentCostCenter != null && oInvoice.InvoiceDetails.PaymentCostCenter.CostCenterID != 0)
                {
                    return oInvoice.LineItems.All(li => li.CostCenter != null && li.CostCenter.CostCenterID != 0);
                }
                else
                {
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Client -1 needs no settings. Otherwise the client's closing settings must load, and a
        /// null result or any exception while loading both return false.
        /// </summary>
        private bool AreClientSettingsValid(int iClientID)
        {
            if (iClientID == -1)
            {
                return true;
            }

            LoadFunctionsBusiness business = new LoadFunctionsBusiness(UserConnection);
            try
            {
                if (business.LoadClientClosingSettings(iClientID) == null)
                {
                    return false;
                }
            }
            catch
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Builds warning text when a posting date breaks the management company's
        /// PostingLimitDays. An empty string means no problem or no limit. Up to three warnings are
        /// appended together, each ending in a question for admins or an instruction for others.
        /// </summary>
        public string PostingDateLimitMessage(DateTime dtOrigDate, DateTime dtNewDate, bool bAdmin)
        {
            string sMessage = "";
            LoadFunctionsBusiness business = new LoadFunctionsBusiness(UserConnection);
            Abstracts.General.ManagementCompanyABS detail = business.LoadManagementCompanySettings();
            // A limit of 0 turns every date check off.
            if (detail.PostingLimitDays == 0)
            {
                return "";
            }

            // Example with a 30-day limit, today 1 Mar and new date 1 Jan: 59 days back exceeds
            // the limit. A new date more than 30 days in the future is caught by the future-days
            // check below. The middle check compares the new date with the original date.
            long iDays = (DateTime.Today - dtNewDate).Days;
            long iFutureDays = (dtNewDate - DateTime.Today).Days;
            // Example for the middle check with a 30-day limit: an original date of 15 Mar and a
            // new date of 1 Jan give 73 days, over the limit. A new date later than the original
            // gives a negative count and never warns here. Days are whole days, truncated.
            long iOrigFutureDays = (dtOrigDate - dtNewDate).Days;

            StringBuilder sb = new StringBuilder();

            if (iDays > detail.PostingLimitDays)
            {
                sb.Append("You are attempting to post GL entries to a date that is beyond the specified limit of " + detail.PostingLimitDays + " days from today.  ");
                if (bAdmin)
                {
                    sb.Append("Do you wish to continue posting these entries with a posting date of " + dtNewDate.ToShortDateString() + "?");
                }
                else
                {
                    sb.Append("Please adjust date accordingly.");
                }

            }

            if (iOrigFutureDays > detail.PostingLimitDays)
            {
                sb.Append("You are attempting to post GL entries to a date that is beyond the specified limit of " + detail.PostingLimitDays + " days from " + dtOrigDate.ToShortDateString() + ".  ");
                if (bAdmin)
                {
                    sb.Append("Do you wish to continue posting these entries with a posting date of " + dtNewDate.ToShortDateString() + "?");
                }
                else
                {
                    sb.Append("Please adjust date accordingly.");
                }

            }

            if (iFutureDays > detail.PostingLimitDays)
            {
                sb.Append("You are attempting to post GL entries to a date that is beyond the specified limit of " + detail.PostingLimitDays + " days after today.  ");
                if (bAdmin)
                {
                    sb.Append("Do you wish to continue posting these entries with a posting date of " + dtNewDate.ToShortDateString() + "?");
                }
                else
                {
                    sb.Append("Please adjust date accordingly.");
                }

            }

            sMessage = sb.ToString();

            return sMessage;
        }

        /// <summary>
        /// Only accrual payments need an AP account; other bases pass.
        /// </summary>
        private bool PaymentAPAccountIsValid(Abstracts.AP.Payments.PaymentABS oPayment)
        {
            if (oPayment.APBasis == AlmeVo.Enums.AccountingBasis.Accrual)
            {
                return AccountIsValid(oPayment.APAccount);
            }

            return true;
        }

        private bool AccountIsValid(Abstracts.General.AccountDisplayObjABS oAccount)
        {
            return (oAccount != null);
        }

        /// <summary>
        /// True when any applied payment's LineItemID matches a line on any of the payment's
        /// invoices.
        /// </summary>
        private bool InvoicesPostedPayment(Abstracts.AP.Payments.PaymentABS oPayment)
        {
            foreach (var invoice in oPayment.Invoices)
            {
                if (oPayment.AppliedPayments.Join(
                                        invoice.LineItems,
                                        pmts => pmts.LineItemID,
                                        items => items.LineItemID,
                                        (pmts, items) => pmts.LineItemID).Count() > 0)
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Credit memo applications pass outright. Otherwise, across all invoices, the non-credit
        /// line total must be at least the vendor-credit total. Example: 500 of charges and 200 of
        /// credits give 300 and pass, 100 and 150 give -50 and fail, and equal totals pass.
        /// </summary>
        private bool PaymentAmountIsPositive(Abstracts.AP.Payments.PaymentABS oPayment)
        {
            if(oPayment.PaymentType == AlmeVo.Enums.PaymentTypes.CreditMemoApplied) { 
                return true;
            }


            decimal dTotalCredit = 0;
            decimal dTotalPaid = oPayment.Invoices.Sum(i => i.LineItems.Where(l => !l.VendorCredit).Sum(li => li.Amount));
            dTotalCredit = oPayment.Invoices.Sum(i => i.LineItems.Where(l => l.VendorCredit).Sum(li => li.Amount));

            //if is a credit, it can't happen.
            if ((dTotalPaid - dTotalCredit) >= 0)
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Every invoice line's expense account must have budget info with a non-zero budget
        /// amount. The first line without one returns false, and a load error throws with its
        /// message.
        /// </summary>
        private bool BudgetedExpensesAreValid(Abstracts.AP.APInvoiceAbs oInvoice)
        {
            LoadFunctionsBusiness business = new LoadFunctionsBusiness(UserConnection);
            Abstracts.General.ErrorHelperABS err = new Abstracts.General.ErrorHelperABS();
            foreach (Abstracts.AP.APInvoiceLineItemAbs li in oInvoice.LineItems)
            {
                Abstracts.AP.APAccountBudgetInfoABS budget = business.LoadGLAccountBudgetInfo(li.ExpenseGLAccount, err);

                if (err.SomethingWrong)
                {
                    throw new Exception(err.Message);
                }
                else if (budget == null || budget.BudgetAmount == 0.00M)
                {
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Tests a payment type against a bit mask of allowed types, where each type holds one
        /// power of two from 1 to 2048.
        /// </summary>
        public bool AllowThisAPPaymentType(AlmeVo.Enums.PaymentTypes ePaymentType, int iAllowedAccountsBinary)
        {
            // Types not listed keep 0, which the loop never reaches, so they are always refused.
            int ePTypeBinaryValue = 0;
            switch (ePaymentType)
            {
                case AlmeVo.Enums.PaymentTypes.CentralDisbursing:
                    ePTypeBinaryValue = 512;
                    break;
                case AlmeVo.Enums.PaymentTypes.ManualCheck:
                    ePTypeBinaryValue = 1024;
                    break;
                case AlmeVo.Enums.PaymentTypes.MutualPay:
                    ePTypeBinaryValue = 2048;
                    break;
                case AlmeVo.Enums.PaymentTypes.Cash:
                    ePTypeBinaryValue = 1;
                    break;
                case AlmeVo.Enums.PaymentTypes.Check:
                    ePTypeBinaryValue = 2;
                    break;
                case AlmeVo.Enums.PaymentTypes.MoneyOrder:
                    ePTypeBinaryValue = 4;
                    break;
                case AlmeVo.Enums.PaymentTypes.CreditCard:
                    ePTypeBinaryValue = 8;
                    break;
                case AlmeVo.Enums.PaymentTypes.CashiersCheck:
                    ePTypeBinaryValue = 16;
                    break;
                case AlmeVo.Enums.PaymentTypes.PayPal:
                    ePTypeBinaryValue = 32;
                    break;
                case AlmeVo.Enums.PaymentTypes.WireTransfer:
                    ePTypeBinaryValue = 64;
                    break;
                case AlmeVo.Enums.PaymentTypes.ACH:
                    ePTypeBinaryValue = 128;
                    break;
                case AlmeVo.Enums.PaymentTypes.SystemCredit:
                    ePTypeBinaryValue = 256;
                    break;
            }

            //now for the actual check
            int remainingNumber = iAllowedAccountsBinary;
            // Walks the mask from the 2048 bit down to the 1 bit. It subtracts each set bit and
            // stops as soon as a set bit equals the payment type's bit. Example: a mask of 522
            // (512 + 8 + 2) allows CentralDisbursing, CreditCard and Check, but not Cash,
            // because 1 is no longer left once 512, 8 and 2 are taken off.
            int curr = 2048;
            while (curr > 0)
            {
                if (remainingNumber >= curr)
                {
                    if (curr == ePTypeBinaryValue)
                    {
                        return true;
                    }

                    remainingNumber = remainingNumber - curr;
                }

                if (curr == 1)
                {
                    curr = 0;
                }
                else
                {
                    curr = curr - (curr / 2); //half
                }
            }

            return false;
        }
        #endregion
        #endregion

        #region Public Methods
        #region Check Printing

        /// <summary>
        /// Draws a fixed placeholder: a red X from corner to corner, with a near-opaque white box
        /// in the middle holding the missing-image text. Resolution is set before the Graphics
        /// object is made, so the 24-point font is sized for 304 DPI. The caller owns the returned
        /// bitmap and must dispose it.
        /// </summary>
        public Bitmap GeneratePaymentImage(Abstracts.AP.Payments.PaymentABS oPayment)
        {
            Bitmap bitm = new Bitmap(_PAYMENTWIDTH, _PAYMENTHEIGHT);

            bitm.SetResolution(_PAYMENTRES, _PAYMENTRES);

            Graphics grfx = Graphics.FromImage(bitm);

            Font font = new Font("Arial", 24, FontStyle.Regular);

            int iType = 0;

            string missingMessage = " Check Image Missing";

            if (iType == 1)
            {
                missingMessage = " Check Stub Image Missing";
            }

            SizeF textSize = grfx.MeasureString(missingMessage, font, 0);

            // Centers the text. Example: a measured width of 600 pixels gives x = (2550 - 600) / 2
            // = 975.
            int textX = (int)(bitm.Width - grfx.MeasureString(missingMessage, font, 0).Width) / 2;
            int textY = (int)(bitm.Height - grfx.MeasureString(missingMessage, font, 0).Height) / 2;

            Point textPt = new Point(textX, textY);

            Rectangle textBorder = new Rectangle(textPt.X, textPt.Y, (int)textSize.Width, (int)textSize.Height);

            Pen linePen = new Pen(Color.Firebrick, 6);
            Pen borderPen = new Pen(Color.Black, 2);
            SolidBrush fillBrush = new SolidBrush(Color.FromArgb(230, 255, 255, 255));

            // The lines are drawn first, so the filled box and the text sit on top of them.
            grfx.DrawLine(linePen, 0, 0, bitm.Width, bitm.Height);
            grfx.DrawLine(linePen, bitm.Width, 0, 0, bitm.Height);
            grfx.FillRectangle(fillBrush, textBorder);
            grfx.DrawRectangle(borderPen, textBorder);
            grfx.DrawString(missingMessage, font, Brushes.Black, textPt);

            // Pens, brush, font and graphics are released here. The bitmap is not, since it is
            // returned.
            linePen.Dispose();
            borderPen.Dispose();
            fillBrush.Dispose();
            font.Dispose();
            grfx.Dispose();

            return bitm;
        }
        #endregion
        /// <summary>
        /// Picks one display label by a fixed precedence. No invoice or status gives NONE; then
        /// come Voided, On Hold, Rejected, the paid state, Ready To Pay, the latest approved stage
        /// and Posted, and otherwise NONE. Any exception along the way gives "Error".
        /// </summary>
        public string DisplayStatus(Abstracts.AP.APInvoiceAbs oInvoice, bool bReadyToPayChecked, bool bPosted)
        {
            if (oInvoice == null)
            {
                return "NONE";
            }

            if (oInvoice.InvoiceDetails.Status == null)
            {
                return "NONE";
            }

            try
            {
                if (oInvoice.InvoiceDetails.Status.Voided)
                {
                    return "Voided";
                }

                if (oInvoice.InvoiceDetails.Status.OnHold)
                {
                    return "On Hold";
                }

                if (oInvoice.InvoiceDetails.Status.Rejected)
                {
                    return "Rejected";
                }

                // Example with an amount of 100: paid 40 is Partially Paid, 100 is Fully Paid and
                // 120 is Overpaid. Overpaid and partial compare absolute values; fully paid
                // compares exactly.
                if (oInvoice.InvoiceDetails.AmountPaid != 0)
                {
                    if (Math.Abs(oInvoice.InvoiceDetails.AmountPaid) > Math.Abs(oInvoice.InvoiceDetails.Amount))
                    {
                        return "Overpaid";
                    }
                    else if (oInvoice.InvoiceDetails.AmountPaid == oInvoice.InvoiceDetails.Amount)
                    {
                        return "Fully Paid";
                    }
                    else if (Math.Abs(oInvoice.InvoiceDetails.AmountPaid) < Math.Abs(oInvoice.InvoiceDetails.Amount))
                    {
                        return "Partially Paid";
                    }
                }

                if (bReadyToPayChecked)
                {
                    return "Ready To Pay";
                }

                if (oInvoice.Process != null)
                {
                    string returnMessage = "";
                    // Stages are walked in ApprovalOrder, and each approved stage overwrites the
                    // message, so the label names the last approved stage in that order. The
                    // approval count is the stage's net actions, becomes ActionCount when a
                    // StageComplete is present, and falls back to pending actions when there are
                    // none. Example: a stage needing 2 with one net action and no StageComplete is
                    // not approved.
                    foreach (Abstracts.AP.APStageAbs s in oInvoice.Process.Stages.OrderBy(s => s.ApprovalOrder))
                    {
                        if (Abstracts.AP.APInvoiceActionABS.IsApprovalType(s.WorkFlowActionType(true)))
                        {
                            int approvalCount = 0;
                            if (oInvoice.Actions != null)
                            {
                                approvalCount = oInvoice.Actions.NetActions(s.StageID).Count();
                                if (oInvoice.Actions.NetActions(s.StageID).Any(a => a.ActionType == APStatic.Enums.APEnums.WorkFlowActionTypes.StageComplete))
                                {
                                    approvalCount = s.ActionCount;
                                }
                            }

                            if (approvalCount == 0) //could manually overridden without approval
                            {
                                if (s.PendingActions != null)
                                {
                                    approvalCount = s.PendingActions.Count();
                                }
                            }

                            if (approvalCount > 0)
                            {
                                if (s.ActionCount <= approvalCount)
                                {
                                    returnMessage = s.StageName + " Approved";
                                }
                            }
                        }
                    }
                    if (returnMessage != "")
                    {
                        return returnMessage;
                    }
                }

                if (bPosted)
                {
                    return "Posted";
                }

                return "NONE";
            }
            catch
            {
                return "Error";
            }
        }


        /// <summary>
        /// Every status kind is added, marked true or false, and an empty list comes back only when
        /// the invoice or its status is null. Kinds without a real date get a fixed placeholder
        /// date. On hold, rejected and voided carry their own dates when true.
        /// </summary>
        public List<APInvoiceGenericStatusAbs> InvoiceStatuses(Abstracts.AP.APInvoiceAbs oInvoice)
        {
            var statuses = new List<APInvoiceGenericStatusAbs>();

            if (oInvoice == null)
            {
                return statuses;
            }

            if (oInvoice.InvoiceDetails.Status == null)
            {
                return statuses;
            }

            //UnPaid
            if (oInvoice.InvoiceDetails.AmountPaid == 0)
            {
                // UnPaid is true only while the amount paid is exactly zero.
                statuses.Add(CreateStatusObj(APEnums.APStatus.UnPaid, new DateTime(2000, 1, 1), true));
            }
            else
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.UnPaid, new DateTime(2000, 1, 1), false));
            }

            //UnPosted
            if (oInvoice.InvoiceDetails.InvoiceID == 0)
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.UnPosted, new DateTime(2000, 1, 1), false));
            }
            else
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.UnPosted, new DateTime(2000, 1, 1), true));
            }

            //AAP
            statuses.Add(CreateStatusObj(APEnums.APStatus.ApprovalAwaitingPre, new DateTime(2000, 1, 1), IsThisActionTrue(oInvoice, APEnums.WorkFlowActionTypes.Approval, APEnums.WorkFlowActionTypes.ApprovalReverse)));
            //AAAP
            statuses.Add(CreateStatusObj(APEnums.APStatus.ApprovingAwaitingPre, new DateTime(2000, 1, 1), IsThisActionTrue(oInvoice, APEnums.WorkFlowActionTypes.PreApproval, APEnums.WorkFlowActionTypes.PreApprovalReverse)));


            //OnHold
            if (oInvoice.InvoiceDetails.Status.OnHold)
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.OnHold, oInvoice.InvoiceDetails.Status.OnHoldDate, true));
            }
            else
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.OnHold, new DateTime(2000, 1, 1), false));
            }





            //Posting/Coding
            statuses.Add(CreateStatusObj(APEnums.APStatus.CodingAwaitingPre, new DateTime(2000, 1, 1),
                IsThisActionTrue(oInvoice, APEnums.WorkFlowActionTypes.Post, APEnums.WorkFlowActionTypes.PostReverse)));

            //AUTO-APP
            if (IsInvoiceApprovalComplete(oInvoice, APEnums.WorkFlowTypes.Automatic))
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.ApprovedAutomatic, new DateTime(2000, 1, 1), true));
                statuses.Add(CreateStatusObj(APEnums.APStatus.NeedsApproval, new DateTime(2000, 1, 1), false));
            }
            else
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.ApprovedAutomatic, new DateTime(2000, 1, 1), false));
                statuses.Add(CreateStatusObj(APEnums.APStatus.NeedsApproval, new DateTime(2000, 1, 1), true));
            }

            //MANUAL-APP
            if (IsInvoiceApprovalComplete(oInvoice, APEnums.WorkFlowTypes.Manual))
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.ApprovedManual, new DateTime(2000, 1, 1), true));
                statuses.Add(CreateStatusObj(APEnums.APStatus.NeedsManualApproval, new DateTime(2000, 1, 1), false));
            }
            else
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.ApprovedManual, new DateTime(2000, 1, 1), false));
                statuses.Add(CreateStatusObj(APEnums.APStatus.NeedsManualApproval, new DateTime(2000, 1, 1), true));
            }

            //CENTRAL
            if (IsInvoiceApprovalComplete(oInvoice, APEnums.WorkFlowTypes.CentralApproval))
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.ApprovedCentral, new DateTime(2000, 1, 1), true));
                statuses.Add(CreateStatusObj(APEnums.APStatus.NeedsCentral, new DateTime(2000, 1, 1), false));
            }
            else
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.ApprovedCentral, new DateTime(2000, 1, 1), false));
                statuses.Add(CreateStatusObj(APEnums.APStatus.NeedsCentral, new DateTime(2000, 1, 1), true));
            }





            //Ready To Pay
            statuses.Add(CreateStatusObj(APEnums.APStatus.ReadyToPayAwaitingPre, new DateTime(2000, 1, 1),
                IsThisActionTrue(oInvoice, APEnums.WorkFlowActionTypes.ReadyToPay, APEnums.WorkFlowActionTypes.ReadyToPayReverse)));

            //Rejected
            if (oInvoice.InvoiceDetails.Status.Rejected)
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.Rejected, oInvoice.InvoiceDetails.Status.RejectedDate, true));
            }
            else
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.Rejected, new DateTime(2000, 1, 1), false));
            }






            //Voided
            if (oInvoice.InvoiceDetails.Status.Voided)
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.Voided, oInvoice.InvoiceDetails.Status.VoidDate, true));
            }
            else
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.Voided, new DateTime(2000, 1, 1), false));
            }

            //PartiallyPaid
            if(oInvoice.InvoiceDetails.Amount == 0)
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.PartiallyPaid, new DateTime(2000, 1, 1), false));
            }
            else if (oInvoice.InvoiceDetails.AmountPaid == 0)
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.PartiallyPaid, new DateTime(2000, 1, 1), false));
            }
            else if (oInvoice.InvoiceDetails.AmountPaid < oInvoice.InvoiceDetails.Amount)
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.PartiallyPaid, new DateTime(2000, 1, 1), true));
            }
            else
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.PartiallyPaid, new DateTime(2000, 1, 1), false));
            }

            //FullyPaid
            if (oInvoice.InvoiceDetails.Amount == 0)
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.FullyPaid, new DateTime(2000, 1, 1), false));
            }
            else if (oInvoice.InvoiceDetails.AmountPaid == oInvoice.InvoiceDetails.Amount)
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.FullyPaid, new DateTime(2000, 1, 1), true));
            }
            else
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.FullyPaid, new DateTime(2000, 1, 1), false));
            }

            //Overpaid
            if (oInvoice.InvoiceDetails.Amount == 0)
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.Overpaid, new DateTime(2000, 1, 1), false));
            } else if (oInvoice.InvoiceDetails.AmountPaid > oInvoice.InvoiceDetails.Amount)
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.Overpaid, new DateTime(2000, 1, 1), true));
            }
            else
            {
                statuses.Add(CreateStatusObj(APEnums.APStatus.Overpaid, new DateTime(2000, 1, 1), false));
            }



            return statuses;
        }

        #region Status Utilities

        /// <summary>
        /// Wraps a status kind, date and flag in a blank status object from the empty-class
        /// factory.
        /// </summary>
        private APInvoiceGenericStatusAbs CreateStatusObj(APEnums.APStatus eStatusType, DateTime dStatusDate, bool bStatusIsTrue)
        {
            APInvoiceGenericStatusAbs newStatus = new APEmptyClasses.Functions.CreateEmptyClass().GetEmptyInvoiceGenericStatus();
            newStatus.StatusType = eStatusType;
            newStatus.StatusIsTrue = bStatusIsTrue;
            newStatus.StatusDate = dStatusDate;

            return newStatus;
        }


        /// <summary>
        /// If the action is there without its reversal action, this returns true. If the action was added and then later reversed, this returns false.
        /// </summary>
        public bool IsThisActionTrue(APInvoiceAbs oInvoice, APEnums.WorkFlowActionTypes eActionType, APEnums.WorkFlowActionTypes eReversingType)
        {
            if (oInvoice == null) { return false; }
            if (oInvoice.Actions == null) { return false; }

            // Example: two live Approval actions and one live ApprovalReverse give true, and one
            // of each gives false. Deleted actions are ignored on both sides.
            int iCount = oInvoice.Actions.Where(a => a.ActionType == eActionType
                                                && !a.IsDeleted).Count();

            int iReverseCount = oInvoice.Actions.Where(a => a.ActionType == eReversingType
                                                        && !a.IsDeleted).Count();

            if (iCount > iReverseCount)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// False for a missing process or stage list; otherwise true when any stage has the given
        /// type.
        /// </summary>
        public bool DoesProcessContainThisType(APWorkFlowProcessAbs oProcess, APEnums.WorkFlowTypes eType)
        {
            if (oProcess == null || oProcess.Stages == null)
            {
                return false;
            }

            return (oProcess.Stages.Where(s => s.Type == eType).Count() > 0);
        }

        /// <summary>
        /// Complete when the process has a stage of this type and either that stage is overridden,
        /// or the approvals of the matching action type minus their reversals reach the first such
        /// stage's ActionCount. Example: an ActionCount of 2 with three approvals and one reversal
        /// gives 2, so the approval is complete. A stage with ActionCount 0 completes only by
        /// override.
        /// </summary>
        public bool IsInvoiceApprovalComplete(APInvoiceAbs oInvoice, APEnums.WorkFlowTypes eApprovalType)
        {
            if (!DoesProcessContainThisType(oInvoice.Process, eApprovalType))
            {
                return false;
            }

            if (IsApprovalOverriden(oInvoice, eApprovalType))
            {
                return true;
            }

            // Automatic is the default pair; Central and Manual swap in their own approval and
            // reversal action types. Any other type keeps the automatic pair.
            APEnums.WorkFlowActionTypes eActType = APEnums.WorkFlowActionTypes.AutomaticApproval;
            APEnums.WorkFlowActionTypes eRevType = APEnums.WorkFlowActionTypes.AutomaticApprovalReverse;
            if (eApprovalType == APEnums.WorkFlowTypes.CentralApproval)
            {
                eActType = APEnums.WorkFlowActionTypes.CentralApproval;
                eRevType = APEnums.WorkFlowActionTypes.CentralApprovalReverse;
            }
            if (eApprovalType == APEnums.WorkFlowTypes.Manual)
            {
                eActType = APEnums.WorkFlowActionTypes.ManualApproval;
                eRevType = APEnums.WorkFlowActionTypes.ManualApprovalReverse;
            }

            int iStage = oInvoice.Process.Stages.Where(s => s.Type == eApprovalType).ToList()[0].ActionCount;

            // The counts cover all of the invoice's actions of that type, not only those tied to
            // the stage.
            int iCount = oInvoice.Actions.Where(a => a.ActionType == eActType
                                                    && !a.IsDeleted).Count();

            int iReverseCount = oInvoice.Actions.Where(a => a.ActionType == eRevType
                                                    && !a.IsDeleted).Count();


            if ((iCount - iReverseCount) >= iStage && iStage != 0)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Overridden when the first stage of the type has its Overridden flag set or has a
        /// StageComplete action not marked Reversed. Here a reversal is a flag on the action
        /// itself, not a separate reversing action.
        /// </summary>
        public bool IsApprovalOverriden(APInvoiceAbs oInvoice, APEnums.WorkFlowTypes eApprovalType)
        {
            Abstracts.AP.APStageAbs stage = oInvoice.Process.Stages.FirstOrDefault(s => s.Type == eApprovalType);

            if (stage != null)
            {
                if (stage.Overridden || oInvoice.Actions.Any(a => a.StageID == stage.StageID &&
                                    a.ActionType == APEnums.WorkFlowActionTypes.StageComplete &&
                                    !a.Reversed))
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Returns the first matching stage's LastActionTaken, or the fixed placeholder date when
        /// the process has no stage of that type.
        /// </summary>
        public DateTime ActionDate(APInvoiceAbs oInvoice, APEnums.WorkFlowTypes eApprovalType)
        {
            Abstracts.AP.APStageAbs stage = oInvoice.Process.Stages.FirstOrDefault(s => s.Type == eApprovalType);

            if (stage != null)
            {
                return stage.LastActionTaken;
            }

            return new DateTime(2000, 1, 1);
        }

        #endregion
        /// <summary>
        /// Creates a GL transaction that moves an amount from one account and cost center to another.
        /// </summary>
        /// <returns>Abstracts.GL.GLTransactionABS</returns>
        public Abstracts.GL.GLTransactionABS ReclassTransaction(DateTime dtPostingDate, decimal dAmount, string sDescription, int iClientID,
                                                Abstracts.General.CostCenterDisplayObjABS oOldCostCenter, Abstracts.General.CostCenterDisplayObjABS oNewCostCenter,
                                                Abstracts.General.AccountDisplayObjABS oOriginalAccount, Abstracts.General.AccountDisplayObjABS oNewAccount, bool bVendorCredit)
        {

            // The left record credits the old account and cost center, and the right record debits
            // the new ones, both for dAmount. Example: moving 250 from account A to B gives a
            // credit of 250 on A and a debit of 250 on B. Vendor credits swap the two sides. The
            // amount is stored as given, not made absolute as in GLEntry. No TransactionID is set
            // on the records, and any failure is rethrown wrapped.
            try
            {
                GLEmtpyClasses.CreateEmptyClasses classCreator = new GLEmtpyClasses.CreateEmptyClasses();

                Abstracts.GL.GLTransactionABS oReturn = classCreator.GetGLTransaction(0);
                Abstracts.GL.GLRecordABS glLeft = classCreator.GetGLRecord();
                glLeft.Source = APStatic.Enums.APEnums.GLSources.AP;
                glLeft.Debit = false;
                glLeft.PostingDate = dtPostingDate;
                glLeft.Amount = dAmount;
                glLeft.Description = sDescription;
                glLeft.ClientID = iClientID;
                glLeft.CostCenterDisplay = oOldCostCenter;
                glLeft.Account = oOriginalAccount;

                Abstracts.GL.GLRecordABS glRight = classCreator.GetGLRecord();
                glRight.Source = APStatic.Enums.APEnums.GLSources.AP;
                glRight.Debit = true;
                glRight.PostingDate = dtPostingDate;
                glRight.Amount = dAmount;
                glRight.Description = sDescription;
                glRight.ClientID = iClientID;
                glRight.CostCenterDisplay = oNewCostCenter;
                glRight.Account = oNewAccount;

                if (bVendorCredit)
                {
                    glLeft.Debit = true;
                    glRight.Debit = false;
                }

                oReturn.GLRecords.Add(glLeft);
                oReturn.GLRecords.Add(glRight);

                return oReturn;
            }
            catch (Exception e)
            {
                throw new Exception("Error creating reclass transaction.", e);
            }
        }

        /// <summary>
        /// Records an InvoicePaid action for the invoice under the connection's user, links it to
        /// the given GL transaction and saves it.
        /// </summary>
        public void CreatePaymentActionForInvoice(int iInvoiceID, int iGLTransactionID)
        {
            try
            {
                APInvoiceActionABS action = APFactory.CreateInvoiceAction(iInvoiceID, APEnums.WorkFlowActionTypes.InvoicePaid, UserConnection.UserID, UserConnection.DisplayName, "Invoice Paid");

                action.GLTransactionID = iGLTransactionID;

                SaveFunctionsBusiness save = new SaveFunctionsBusiness(UserConnection);
                int id = 0;
                string sMessage = "";
                save.SaveInvoiceAction(action, ref id, ref sMessage);
            }
            catch (Exception)
            {
            }
        }


        #endregion
    }
}
