/*
 * One pending transaction on an account: date, amount, type, description, account type and number,
 * TrancodeID and SourceID, an optional check number and the account's CurrentBalance.
 */
using System;

namespace TALBERO.DataVault.Sdk {
    public class PendingTransaction : ResourceType {
        public DateTime TransactionDate { get; set; }
        public decimal TransactionAmount { get; set; }
        public string TransactionType { get; set; }
        public string AccountType { get; set; }
        public decimal AccountNumber { get; set; }
        public string TrancodeID { get; set; }
        public string TransactionDescription { get; set; }
        public string SourceID { get; set; }
        /// <summary>
        /// CheckNumber is the only nullable field.
        /// </summary>
        public decimal? CheckNumber { get; set; }
        public decimal CurrentBalance { get; set; }
    }
}
