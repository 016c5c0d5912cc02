/*
 * Carries one chargeback record: the ChargebackID key plus the linked transaction, account,
 * amount, fee, check details, dates, return reason, source, type and ACH party.
 */
using System;

namespace TALBERO.DataVault.Sdk {
    public class Chargeback : ResourceType {
        /// <summary>
        /// ChargebackID is the only non-nullable value-type field, so it reads 0 when never set,
        /// while every other number and date may be null.
        /// </summary>
        public long ChargebackID { get; set; }
        public long? TransactionID { get; set; }
        public DateTime? ChargebackDate { get; set; }
        public decimal? AccountNumber { get; set; }
        public decimal? Amount { get; set; }
        public int? CheckNumber { get; set; }
        public decimal? Fee { get; set; }
        public DateTime? DepositDate { get; set; }
        public string ReturnReason { get; set; }
        public string Source { get; set; }
        public string CheckFrontFileType { get; set; }
        public string CheckBackFileType { get; set; }
        public DateTime? CheckProcessedDate { get; set; }
        public DateTime? CheckEffectiveDate { get; set; }
        public string Type { get; set; }
        public long? ChargebackTransactionID { get; set; }
        public string ACHIndividualID { get; set; }
        public string ACHIndividualName { get; set; }
    }
}
