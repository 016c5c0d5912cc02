/*
 * Gathers one invoice with its payments and AR transaction IDs from the rows of an invoice query,
 * where one invoice can span several rows. The row-based constructor builds the Invoice from the
 * first row, and SetProperties merges each later row into the same object.
 */
using APClasses;
using static AlmeVo.Enums;
using System.Collections.Generic;
using System.Data;
using static MCBClasses.DataRowExtensions;

namespace MCBClasses.BatchReversals
{
    public class McbInvoiceReversal
    {
        public Invoice Invoice { get; set; }
        /// <summary>
        /// Copied from Invoice.Voided at construction; the handler's void methods change
        /// Invoice.Voided, not this flag.
        /// </summary>
        public bool Voided { get; set; }
        public Dictionary<int, bool> Payments { get; set; } = new Dictionary<int, bool>();
        public HashSet<int> ARTransactionIds { get; set; } = new HashSet<int>();

        public McbInvoiceReversal()
        {
        }

        public McbInvoiceReversal(DataRow dr, string connectionString, string wsUrl, ConnectionTypes connectionType, int userId)
        {
            Invoice = new Invoice(dr, connectionString, wsUrl, connectionType, userId);
            Voided = Invoice.Voided;
            SetProperties(dr);
        }

        public void SetProperties(DataRow dr)
        {
            int paymentId = dr.FieldOrDefault<int>("PaymentID");
            // A zero PaymentID is skipped, and for a repeated PaymentID the first void flag is
            // kept.
            if (paymentId != 0 && !Payments.ContainsKey(paymentId))
            {
                Payments.Add(dr.FieldOrDefault<int>("PaymentID"), dr.FieldOrDefault<bool>("IsPaymentVoided"));
            }

            ARTransactionIds.Add(dr.FieldOrDefault<int>("ARTransactionID"));
        }
    }
}
