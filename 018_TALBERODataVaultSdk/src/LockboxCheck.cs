/*
 * Describes one lockbox check: its ID, account, check number and amount, processed and effective
 * dates, the linked TransactionID, front and back image file types and an AttributeData string.
 */
using System;

namespace TALBERO.DataVault.Sdk {
    public class LockboxCheck : ResourceType {

        public long LockboxCheckID { get; set; }
        public decimal AccountNumber { get; set; }
        public decimal CheckNumber { get; set; }
        public decimal CheckAmount { get; set; }
        public DateTime CheckProcessedDate { get; set; }
        public DateTime CheckEffectiveDate { get; set; }
        public long TransactionID { get; set; }
        public string CheckFrontFileType { get; set; }
        public string CheckBackFileType { get; set; }
        public string AttributeData { get; set; }

    }
}
