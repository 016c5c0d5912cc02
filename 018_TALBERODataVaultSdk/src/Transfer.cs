/*
 * A transfer between two accounts: its ID and reference, source and destination account numbers,
 * amount and submit date.
 */
using System;

namespace TALBERO.DataVault.Sdk {

    public class Transfer : ResourceType {
        public long TransferID { get; set; }
        public string TransferReference { get; set; }
        public decimal SourceAccountNumber { get; set; }
        public decimal DestAccountNumber { get; set; }
        public decimal TransferAmount { get; set; }
        public DateTime SubmitDate { get; set; }

        /// <summary>
        /// TransferPID has no setter and returns TransferID, so it always equals it.
        /// </summary>
        [Obsolete]
        public long TransferPID {
            get {
                return TransferID;
            }
        }
    }
}
