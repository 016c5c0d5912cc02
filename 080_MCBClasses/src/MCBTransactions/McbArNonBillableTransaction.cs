/*
 * Adapts a single ARTransaction loaded from a row to the IMcbTransaction shape. It lists itself as
 * its only transaction, so code that works on transaction lists treats it like the grouped invoice
 * and payment types.
 */
using System;
using System.Collections.Generic;
using System.Data;
using Common_Objects;
using static AlmeVo.Enums;

namespace MCBClasses.MCBTransactions
{
    public class McbArNonBillableTransaction : ARTransaction, IMcbTransaction
    {
        public DateTime DateCreated { get; set; }

        /// <summary>
        /// Posting code name cut to 15 characters, with a void marker appended once ReversalID is
        /// nonzero.
        /// </summary>
        public string Description => (PostingCodeName.Length <= 15 ? PostingCodeName : PostingCodeName?.Substring(0, 15)) + (ReversalID == 0 ? string.Empty : " ۰۰۰Void۰۰۰");

        public List<ARTransaction> ARTransactions { get; set; }
        public decimal OpenAmount { get; set; }
        public MCBTransactionType TransactionType => MCBTransactionType.NonBillable;
        public bool IsTransactionVoided => Reversed;
        public string VoidMessage => "۰۰۰ REVERSED ۰۰۰";
        public string DescriptionDetails => RefNumber;

        public McbArNonBillableTransaction(DataRow row) : base(row, 0)
        {
            DateCreated = Convert.ToDateTime(base.DateCreated);
            OpenAmount = base.OpenAmount;
            ARTransactions = new List<ARTransaction> { this };
        }

        public bool IsReversed()
        {
            return Reversed || ReversalID > 0;
        }

        public bool IsInDispute()
        {
            return InDispute;
        }

        public bool ShowReversal()
        {
            return base.ShowReversal;
        }

        public decimal FormattedAmount()
        {
            // Posting code type 1 flips the sign: an amount of 50 shows as -50, while any other
            // type keeps 50.
            return (PostingCodeType != 1)
                ? base.Amount
                : -base.Amount;
        }

        public string TransactionTypeDescription()
        {
            return CommonFunctions.GetEnumDescription(TransactionType);
        }
    }
}
