/*
 * Holds one account transaction as settable properties with no logic, and derives from the empty
 * ResourceType base.
 */
using System;

namespace TALBERO.DataVault.Sdk
{
    public class Transaction : ResourceType
    {
        public long TransactionID { get; set; }

        public DateTime TransactionDate { get; set; }

        public decimal TransactionAmount { get; set; }

        public string TransactionType { get; set; }

        public string AccountType { get; set; }

        public decimal AccountNumber { get; set; }

        public string TrancodeID { get; set; }

        public string TransactionDescription { get; set; }

        public string SourceID { get; set; }

        public string AdditionalInfo { get; set; }

        public string AdditionalInfo2 { get; set; }

        /// <summary>
        /// The check fields are nullable or strings, so a transaction without a check can leave
        /// them null. The ID, date, amount and account number are value types, so unless they are
        /// set they hold zero or DateTime.MinValue rather than null.
        /// </summary>
        public decimal? CheckNumber { get; set; }

        public string CheckFrontFileType { get; set; }

        public string CheckBackFileType { get; set; }

        public DateTime? CheckProcessedDate { get; set; }

        public DateTime? CheckEffectiveDate { get; set; }

        public string AttributeData { get; set; }

        public string SourceTraceNumber { get; set; }

        public string AdditionalDescription { get; set; }
    }
}
