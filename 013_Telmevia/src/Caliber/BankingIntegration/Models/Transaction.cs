using System;

namespace Caliber.BankingIntegration.Models
{
    /// <summary>
    /// One pending bank transaction from the integration service's transaction list.
    /// </summary>
    public class Transaction
    {
        public DateTime Date { get; set; }
        public string Description { get; set; }
        public string CheckNumber { get; set; }
        public decimal Amount { get; set; }
    }
}
