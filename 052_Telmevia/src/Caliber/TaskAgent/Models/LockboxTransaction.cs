/*
 * Holds one lockbox payment: lockbox code, account number, posting date, check number, decimal
 * amount and the bank's transaction id.
 */
using System;

namespace Caliber.TaskAgent.Models
{
    public class LockboxTransaction
    {
        public string LockboxCode { get; set; }
        public string AccountNumber { get; set; }
        public DateTime PostingDate { get; set; }
        public string CheckNumber { get; set; }
        public decimal Amount { get; set; }
        public string BankTransactionId { get; set; }
    }
}
