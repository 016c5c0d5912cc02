/*
 * Represents a payment as one MCB transaction row. It is set up by property assignment and backed
 * by a list of ARTransaction records that drive its posting date and its reversal, dispute and
 * show-reversal checks. Its amount is shown negated, and its reference text is built from the
 * payment type and check number. LoadPayment fetches the full Payment model by PaymentId on
 * request and throws DataException when the query fails.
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
    public class McbArPaymentTransaction : IMcbTransaction
    {
        private Payment _paymentModel;

        public DateTime DateCreated { get; set; }

        public string Description => string.Empty;

        public List<ARTransaction> ARTransactions { get; set; }
        public int RefundInvoiceID { get; set; }
        public decimal Amount { get; set; }
        public decimal AppliedAmount { get; set; }
        public decimal OpenAmount { get; set; }
        public bool Refund { get; set; }
        public DateTime PostingDate => ARTransactions.Min(x => x.PostingDate);
        public PaymentTypes PaymentType { get; set; }

        public string RefNumber
        {
            get
            {
                // Checks show the type and the number, so check 1042 reads "Check 1042"; other
                // types show only the enum name.
                return PaymentType == PaymentTypes.Check
                    ? $"{PaymentType} {CheckNumber}"
                    : PaymentType.ToString();
            }
        }

        public MCBTransactionType TransactionType => MCBTransactionType.Payment;
        public bool IsTransactionVoided => IsPaymentVoided;
        public string VoidMessage => "۰۰۰ VOIDED ۰۰۰";
        /// <summary>
        /// Joins the reference with the invoice number, as in "Check 1042 / Invoice 5531".
        /// </summary>
        public string DescriptionDetails => $"{RefNumber} / Invoice {InvoiceNumber}";
         public Payment PaymentModel => _paymentModel;
        public bool IsInvoiceVoided { get; set; }
        public bool IsPaymentVoided { get; set; }
        public int PaymentId { get; set; }
        public string CheckNumber { get; set; }
        public string InvoiceNumber { get; set; }

        public McbArPaymentTransaction()
        {
        }

        public bool IsReversed()
        {
            return ARTransactions.Exists(x => x.Reversed || x.ReversalID > 0);
        }

        public bool IsInDispute()
        {
            return ARTransactions.Exists(x => x.InDispute);
        }

        public bool ShowReversal()
        {
            // False as soon as any transaction has ShowReversal off; an empty list gives true.
            return !ARTransactions.Exists(x => !x.ShowReversal);
        }

        public decimal FormattedAmount()
        {
            // Payments are shown as negative amounts, so an Amount of 100 is returned as -100.
            return -Amount;
        }

        public string TransactionTypeDescription()
        {
            return TransactionType.ToString();
        }

        public void LoadPayment(string connectionString, string webServiceUrl, ConnectionTypes connectionType, int userId)
        {
            // The lookup uses PaymentId, which must be set before this call.
            string sqlPmt = $@"EXEC [LoadPaymentByID] {PaymentId.ToString()}";
            string ermsg = "";
            DataSet ds = new DataSet();
            Data ldt = new Data(connectionString, webServiceUrl, connectionType);

            if (!ldt.SelectFill(sqlPmt, "payments", ref ds, ref ermsg))
            {
                throw new DataException(ermsg);
            }

            // When no row comes back, the model is left as it was, which is null on a fresh
            // object.
            if ((ds.Tables?["payments"].Rows.Count ?? 0) > 0)
            {
                DataRow dr = ds.Tables["payments"].Rows[0];
                _paymentModel =
                    new Payment(dr, connectionString, webServiceUrl, connectionType, userId);
            }
        }
    }
}
