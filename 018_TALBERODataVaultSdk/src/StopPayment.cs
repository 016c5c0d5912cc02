/*
 * A stop payment on an account, carrying a CheckNumber and a FirstCheckNumber/LastCheckNumber
 * pair, with optional amount, check date and expiration date, plus a reason and account type.
 */
using System;

namespace TALBERO.DataVault.Sdk {
    public  class StopPayment : ResourceType {
        public decimal AccountNumber { get; set; }
        public string AccountType { get; set; }
        public decimal? Amount { get; set; }
        public DateTime? ExpirationDate { get; set; }
        public string Reason { get; set; }
        public decimal CheckNumber { get; set; }
        public DateTime? CheckDate { get; set; }
        public decimal FirstCheckNumber { get; set; }
        public decimal LastCheckNumber { get; set; }
    }
}
