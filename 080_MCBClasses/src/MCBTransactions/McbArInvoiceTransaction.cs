/*
 * Represents an accounts receivable invoice as one MCB transaction row. It is built by property
 * assignment and backed by a list of ARTransaction records. Most members summarise that list: the
 * posting date is its earliest entry, and the reversal, dispute and show-reversal checks scan
 * every entry. The full Invoice model is not loaded up front. LoadInvoice fetches it with its line
 * items by RefundInvoiceID, and LoadInvoicePayments builds on it to attach the non-voided
 * payments. Database failures in both loaders surface as DataException.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using APClasses;
using CaliberData;
using Common_Objects;
using AlmeVo;
using static AlmeVo.Enums;

namespace MCBClasses.MCBTransactions
{
    public class McbArInvoiceTransaction : IMcbTransaction
    {
        /// <summary>
        /// Stays null until LoadInvoice finds a row for RefundInvoiceID; InvoiceModel exposes it.
        /// </summary>
        private Invoice _invoiceModel;

        public DateTime DateCreated { get; set; }

        public string Description
        {
            get
            {
                // Uses the first transaction's posting code name cut to 15 characters, plus an
                // ellipsis when the list holds more than one entry. For example, a 20-character
                // name over two transactions gives its first 15 characters followed by "...". A
                // null or empty list yields an empty string.
                var transaction = ARTransactions?.FirstOrDefault();
                var transactionDescription = transaction?.PostingCodeName.Length <= 15 ? transaction.PostingCodeName : transaction?.PostingCodeName?.Substring(0, 15);
                return transactionDescription + (ARTransactions?.Count > 1 ? "..." : string.Empty);
            }
        }

        public List<ARTransaction> ARTransactions { get; set; }
        public int RefundInvoiceID { get; set; }
        public decimal Amount { get; set; }
        public decimal AppliedAmount { get; set; }
        public decimal OpenAmount { get; set; }
        public bool Refund { get; set; }
        /// <summary>
        /// Earliest posting date among the transactions; Min throws when the list is null or empty,
        /// so at least one entry is required.
        /// </summary>
        public DateTime PostingDate => ARTransactions.Min(x => x.PostingDate);
        public PaymentTypes PaymentType { get; set; }
        public string RefNumber => InvoiceNumber;
        public MCBTransactionType TransactionType => MCBTransactionType.Invoice;
        public bool IsTransactionVoided => IsInvoiceVoided;
        public string VoidMessage => "۰۰۰ VOIDED ۰۰۰";
        public string DescriptionDetails => RefNumber;
        public Invoice InvoiceModel => _invoiceModel;
        public bool IsInvoiceVoided { get; set; }
        public string InvoiceNumber { get; set; }

        public McbArInvoiceTransaction()
        {
        }

        public bool IsReversed()
        {
            // True when any transaction is marked reversed or has a nonzero reversal id.
            return ARTransactions.Exists(x => x.Reversed || x.ReversalID > 0);
        }

        public bool IsInDispute()
        {
            return ARTransactions.Exists(x => x.InDispute);
        }

        public bool ShowReversal()
        {
            // True only when no transaction has ShowReversal off, which also makes an empty list
            // true.
            return !ARTransactions.Exists(x => !x.ShowReversal);
        }

        public decimal FormattedAmount()
        {
            return Amount;
        }

        public string TransactionTypeDescription()
        {
            return TransactionType.ToString();
        }

        public void LoadInvoice(string connectionString, string webServiceUrl, ConnectionTypes connectionType, int userId)
        {
            DataSet ds = new DataSet();

            string ermsg = string.Empty;

            // The invoice is looked up by RefundInvoiceID, not by InvoiceNumber, so that id must
            // be set before loading.
            string sqlInvoice = $@"EXEC LoadInvoiceFromID {RefundInvoiceID.ToString()}";

            Data ldt = new Data(connectionString, webServiceUrl, connectionType);
            // A failed query throws instead of returning, so callers receive a DataException
            // carrying the accessor's message.
            if (!ldt.SelectFill(sqlInvoice, "Inv", ref ds, ref ermsg))
            {
                throw new DataException(ermsg);
            }

            // When no row is returned the model stays null, and LoadInvoicePayments then loads no
            // payments.
            if (ds.Tables["Inv"].Rows.Count > 0)
            {
                DataRow dr = ds.Tables["Inv"].Rows[0];
                _invoiceModel = new Invoice(dr, connectionString, webServiceUrl, connectionType, userId);
                // With its lines, as Save (on a void) sets the invoice's amount to their sum.
                System.Data.OleDb.OleDbParameter[] lineParams = { BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, RefundInvoiceID, "@InvoiceID", ParameterDirection.Input) };
                if (!ldt.ExecuteSPFill("LoadInvoiceLineItems", ref lineParams, "ILI", ref ds, ref ermsg))
                {
                    throw new DataException(ermsg);
                }
                foreach (DataRow line in ds.Tables["ILI"].Rows)
                {
                    _invoiceModel.LineItems.Add(new InvoiceLineItem(connectionString, webServiceUrl, connectionType, userId, line));
                }
            }
        }

        public void LoadInvoicePayments(string connectionString, string webServiceUrl, ConnectionTypes connectionType, int userId)
        {
            // Loads the invoice on demand, so this method can be called without calling
            // LoadInvoice first.
            if (_invoiceModel == null)
            {
                LoadInvoice(connectionString, webServiceUrl, connectionType, userId);
            }

            // Still null means LoadInvoice found no row, so there is no invoice to attach payments
            // to.
            if (_invoiceModel == null)
            {
                return;
            }

            // Clearing first lets the method run again without adding the same payments twice.
            _invoiceModel.Payments.Clear();

            Data ldt = new Data(connectionString, webServiceUrl, connectionType);
            DataSet ds = new DataSet();

            string ermsg = string.Empty;

            // Payments come from the LoadPaymentsAP procedure, keyed on the same RefundInvoiceID.
            string sql = $@"EXEC LoadPaymentsAP {RefundInvoiceID.ToString()}";

            if (!ldt.SelectFill(sql, "Payments", ref ds, ref ermsg))
            {
                throw new DataException(ermsg);
            }

            foreach (DataRow dr in ds.Tables["Payments"].Rows)
            {
                Payment pmt = new Payment(dr, connectionString, webServiceUrl, connectionType, userId);
                // Voided payments are skipped, so Payments ends up holding only the unvoided ones.
                if (!pmt.Voided)
                {
                    _invoiceModel.Payments.Add(pmt);
                }
            }
        }
    }
}
