/*
 * Collects the invoices tied to a set of AR transactions selected for reversal, then checks and
 * voids them. The constructor stores the connection details and loads every invoice row into
 * Invoices with one stored procedure call, keyed by InvoiceID. ValidatePaidInvoices and
 * ValidateReversalDate return a success flag plus a message instead of throwing. The two void
 * methods find an invoice by AR transaction ID and set its Invoice.Voided flag after a successful
 * void.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Linq;
using APClasses;
using CaliberData;
using Common_Objects;
using static AlmeVo.Enums;
using MCBClasses.BatchReversals;
using SharedObjects;
using static SharedObjects.Globals;
using static MCBClasses.DataRowExtensions;
using static SharedObjects.Functions;
namespace MCBClasses.Reversals
{
    public class McbReversalHandler
    {
        /// <summary>
        /// The transactions selected for reversal; their IDs drive the invoice query and their
        /// RefNumbers label the paid-invoice message.
        /// </summary>
        private readonly List<ARTransaction> aRTransactions;
        private readonly string connectionString;
        private readonly string wsUrl;
        private readonly ConnectionTypes connectionType;
        private readonly Usr gUsr;
        private readonly Data mlocaldt;

        #region Properties

        /// <summary>
        /// One entry per invoice, keyed by InvoiceID; several query rows for the same invoice are
        /// merged into one entry.
        /// </summary>
        public Dictionary<int, McbInvoiceReversal> Invoices { get; set; } = new Dictionary<int, McbInvoiceReversal>();

        #endregion Properties

        /// <summary>
        /// Leaves every field unset and Invoices empty, since FillInvoices is not called.
        /// </summary>
        public McbReversalHandler()
        {
        }

        public McbReversalHandler(List<ARTransaction> aRTransactions, string connectionString, string wsUrl, ConnectionTypes connectionType, Usr usr)
        {
            mlocaldt = new Data(connectionString, wsUrl, connectionType, usr);
            this.aRTransactions = aRTransactions;
            this.connectionString = connectionString;
            this.wsUrl = wsUrl;
            this.connectionType = connectionType;
            gUsr = usr;
            // Runs last because it reads mlocaldt, aRTransactions, the connection details and
            // gUsr, all assigned above; a failed query throws DataException out of the
            // constructor.
            FillInvoices();
        }

        #region Methods used in amount due process

        /// <summary>
        /// Validates that the invoices are not paid.
        /// </summary>
        /// <returns></returns>
        public (bool, string) ValidatePaidInvoices()
        {
            // Get a dictionary with the ARTransacionIDs and RefNumbers
            Dictionary<int, string> arTransactionRefNumbers = aRTransactions.ToDictionary(at => at.ID, at => at.RefNumber);

            // Find the invoices generated in the transactions to be reversed, that are not voided and have at least one paid payment
            List<McbInvoiceReversal> paidInvoices = Invoices.Values.Where(invoice => !invoice.Voided && invoice.ARTransactionIds.Any(id => arTransactionRefNumbers.ContainsKey(id)) && invoice.Payments.Any(payment => !payment.Value)).ToList();
            // An invoice counts as paid when its own Voided flag is false, it is linked to at
            // least one selected AR transaction, and at least one payment has a false
            // IsPaymentVoided value; the dictionary built above throws if two selected
            // transactions share an ID.
            if (paidInvoices.Any())
            {
                string message = "The reversal process cannot be done because the following items are paid:" + Environment.NewLine;
                message += string.Join(Environment.NewLine, paidInvoices.Select(invoice =>
                {
                    // For example, an invoice linked to selected transactions 10 and 12 gives two
                    // lines with its invoice number, followed by the instruction line, which is
                    // appended once per paid invoice.
                    IEnumerable<int> paidATs = invoice.ARTransactionIds.Where(id => arTransactionRefNumbers.ContainsKey(id));
                    return string.Join(Environment.NewLine,
                        paidATs.Select(arId => "- ARTransaction RefNumber: " + arTransactionRefNumbers[arId] + ", Invoice Number: " + invoice.Invoice.InvoiceNumber)
                        .Concat(new[] { Environment.NewLine + "Please, de-select or choose another batch before attempting the reversal again." }));
                }));

                return (false, message);
            }

            return (true, string.Empty);
        }

        /// <summary>
        /// Void the invoice related to the ARTransaction in the parameter.
        /// </summary>
        /// <param name="aRTransaction">aRTransaction</param>
        /// <param name="pd">pd</param>
        /// <param name="reason">reason</param>
        public void VoidInvoiceByARTransaction(ARTransaction aRTransaction, DateTime pd, string reason)
        {
            string errMsg = string.Empty;
            // If several invoices contain the transaction ID, only the first one enumerated is
            // considered.
            McbInvoiceReversal mcbInvoiceReversal = Invoices.Values.FirstOrDefault(invoice => invoice.ARTransactionIds.Contains(aRTransaction.ID)) ?? new McbInvoiceReversal();
            if (mcbInvoiceReversal.Invoice.InvoiceID > 0 && !mcbInvoiceReversal.Invoice.Voided)
            {
                // Void reports failure through its return value and errMsg, which is rethrown as
                // DataException.
                if (!mcbInvoiceReversal.Invoice.Void(pd, reason, ref errMsg))
                {
                    throw new DataException(errMsg);
                }
                // The local flag is set only after Void succeeds, so a second call skips this
                // invoice.
                mcbInvoiceReversal.Invoice.Voided = true;
            }
        }

        /// <summary>
        /// Enhanced VoidInvoice method that return a Boolean property indicating whether the void was successful or not.<br />
        /// Void the invoice related to the ARTransaction in the parameter.
        /// </summary>
        /// <param name="aRTransaction">aRTransaction</param>
        /// <param name="pd">pd</param>
        /// <param name="reason">reason</param>
        public bool VoidInvoiceByARTransactionEnhanced(ARTransaction aRTransaction, DateTime pd, string reason, out string errorMessage)
        {
            errorMessage = string.Empty;
            // Same lookup as VoidInvoiceByARTransaction, but a failed Void returns false with the
            // text in errorMessage instead of throwing.
            McbInvoiceReversal mcbInvoiceReversal = Invoices.Values.FirstOrDefault(invoice => invoice.ARTransactionIds.Contains(aRTransaction.ID)) ?? new McbInvoiceReversal();
            // An InvoiceID of zero or less also skips Void and falls through to return true.
            if (mcbInvoiceReversal.Invoice.InvoiceID > 0 && !mcbInvoiceReversal.Invoice.Voided)
            {
                bool voided = mcbInvoiceReversal.Invoice.Void(pd, reason, ref errorMessage);
                if (voided)
                {
                    mcbInvoiceReversal.Invoice.Voided = true;
                }
                return voided;
            }

            // If the invoice has already been voided then mark this ARTransaction as successfully voided
            return true;
        }
        #endregion Methods used in amount due process

        #region Validations

        /// <summary>
        /// Validates that the reversal date complies with the closing period if the closing dates are activated.
        /// </summary>
        /// <param name="reversalDate">reversalDate</param>
        /// <returns></returns>
        public (bool, string) ValidateReversalDate(DateTime reversalDate)
        {
            string errorMsg = string.Empty;

            // Closing dates are looked up for the clients of all loaded invoices, while the whole
            // check runs only when at least one invoice is AP-posted under the accrual basis.
            IEnumerable<int> clientIds = Invoices.Values.Select(x => x.Invoice.ClientID).Distinct();
            IEnumerable<McbInvoiceReversal> apPostedAccountingInvoices = Invoices.Values.Where(x => x.Invoice.APPosted && x.Invoice.APBasis == AccountingBasis.Accrual);

            if (apPostedAccountingInvoices.Any())
            {
                KeyValuePair<int, DateTime>? oldestClientClosingDate = GetOldestClosingDate(clientIds);
                // A null result makes the lifted comparison false, so the closing check is
                // skipped; a reversal date equal to the closing date is rejected, and time of day
                // takes part in the comparison.
                if (reversalDate <= oldestClientClosingDate?.Value)
                {
                    // get client name
                    McbInvoiceReversal clientAffectedByClosing = Invoices.Values.FirstOrDefault(x => x.Invoice.ClientID == oldestClientClosingDate?.Key);
                    return (false, $"The reversal must be after the oldest client closing date '{oldestClientClosingDate?.Value.ToShortDateString()}', which corresponds to the client '{ clientAffectedByClosing?.Invoice.ClientName }'.");
                }

                // The invoice with the earliest PostingDate; it cannot be null here because the
                // sequence was just found to be non-empty.
                Invoice invoice = GetOldestInvoicePostingDate(apPostedAccountingInvoices.Select(x => x.Invoice));
                // Compares dates only, so reversing on the posting day itself is allowed.
                if (reversalDate.Date < invoice.PostingDate.Date)
                {
                    return (false, $@"Please choose a different reversal date. The date selected is prior to the GL Posting Date for the Invoice '{invoice.InvoiceNumber}' for the client '{invoice.ClientName}'.");
                }
                bool closingMode = false;
                // The earliest posting date is also checked by
                // MgmtCoFunctions.CheckVoidPostingDate, whose error text is returned as given.
                if (!new MgmtCoFunctions().CheckVoidPostingDate(invoice.PostingDate, reversalDate, ref errorMsg, ref closingMode, gUsr))
                {
                    return (false, errorMsg);
                }
            }
            return (true, string.Empty);
        }

        public AccountingBasis GetInvoiceAccountingBasis()
        {
            // Accrual is returned if any loaded invoice uses it; with no invoices the result is
            // Cash.
            return Invoices.Values.Any(x => x.Invoice.APBasis == AccountingBasis.Accrual) ? AccountingBasis.Accrual : AccountingBasis.Cash;
        }

        #endregion Validations

        #region Initially also used in 'Show Disputes'

        /// <summary>
        /// Fills the Invoice dictionary based on the ARTransactionIDs of the transactions to be reversed.
        /// </summary>
        private void FillInvoices()
        {
            DataSet ds = new DataSet();
            List<int> transactionIds = aRTransactions.Select(x => x.ID).ToList();
            string err = string.Empty;

            // Create the parameters for the within SQL query
            DataTable idTbl = BuildIdIdListDatatable(transactionIds);
            Dictionary<string, DataTable> inputs = new Dictionary<string, DataTable>
            {
                { "@ARTransactionIDs", idTbl },
            };
            // An empty parameter array; the stored procedure gets its only input, the ID table,
            // through the inputs dictionary under @ARTransactionIDs.
            OleDbParameter[] storeParameters = (OleDbParameter[])new System.Collections.ArrayList().ToArray(typeof(OleDbParameter));

            // Results land in the "IV" table of ds; on failure err holds the message and
            // DataException is thrown before any invoice is added.
            if (!mlocaldt.ExecuteSPFillWithTableInputs(inputs, storeParameters, "[MCB_GetInvoicesByARTransactions]", "IV", ref ds, ref err))
            {
                throw new DataException(err);
            }

            foreach (DataRow row in ds.Tables["IV"].Rows)
            {
                int invoiceId = row.FieldOrDefault<int>("InvoiceID");
                // The first row for an InvoiceID builds the Invoice object, and each later row
                // only adds its payment and AR transaction ID.
                if (!Invoices.ContainsKey(invoiceId))
                {
                    Invoices.Add(invoiceId, new McbInvoiceReversal(row, connectionString, wsUrl, connectionType, gUsr.RefID));
                }
                else
                {
                    Invoices[invoiceId].SetProperties(row);
                }
            }
        }

        private KeyValuePair<int, DateTime>? GetOldestClosingDate(IEnumerable<int> clientIds)
        {
            // Starting from the current time means only closing dates earlier than now can win;
            // the smallest wins, and a tie keeps the first client, so for two clients with past
            // closing dates the one that closed earlier is returned.
            DateTime dt = DateTime.Now;
            int clientId = 0;
            foreach (int id in clientIds)
            {
                DateTime lastClosingDate = CCSettings.GetLastClosingDate(id, ClosingTypes.AP);
                if (lastClosingDate < dt)
                {
                    dt = lastClosingDate;
                    clientId = id;
                }
            }

            // Null means no client had a closing date before now or there were no clients; a
            // client ID of 0 also yields null.
            return clientId == 0 ? (KeyValuePair<int, DateTime>?)null : new KeyValuePair<int, DateTime>(clientId, dt);
        }

        private Invoice GetOldestInvoicePostingDate(IEnumerable<Invoice> ApPostedinvoices)
        {
            // Ascending sort puts the earliest PostingDate first; an empty sequence gives null.
            return ApPostedinvoices.OrderBy(x => x.PostingDate).FirstOrDefault();
        }
        #endregion Initially also used in 'Show Disputes'
    }
}
