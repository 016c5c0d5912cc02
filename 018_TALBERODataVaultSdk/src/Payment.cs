/*
 * One payment: ID, account, amount, processed and effective dates, the linked TransactionID and an
 * AttributeData string; every value-type field is non-nullable, so unset ones read as 0 or
 * DateTime.MinValue.
 */
using System;

namespace TALBERO.DataVault.Sdk {
    public class Payment: ResourceType {

        public long PaymentID { get; set; }
        public decimal AccountNumber { get; set; }
        public decimal PaymentAmount { get; set; }
        public DateTime PaymentProcessedDate { get; set; }
        public DateTime PaymentEffectiveDate { get; set; }
        public long TransactionID { get; set; }
        public string AttributeData { get; set; }

    }
}
