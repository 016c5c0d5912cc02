/*
 * One bank account inside BalanceAll; it inherits Success and Message from ResponseResult, and
 * JSON ignores both of those.
 */
namespace LanbeDex.Models
{
    public class BankAccount : ResponseResult
    {
        [Newtonsoft.Json.JsonProperty("bankAccountNumber")]
        public string BankAccountNumber { get; set; }

        [Newtonsoft.Json.JsonProperty("accountName")]
        public string AccountName { get; set; }

        [Newtonsoft.Json.JsonProperty("accountStatus")]
        public string AccountStatus { get; set; }

        [Newtonsoft.Json.JsonProperty("accountType")]
        public string AccountType { get; set; }

        /// <summary>
        /// The flags and balances are nullable, so a field missing from the JSON stays null instead
        /// of reading as false or 0.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("loanAccount")]
        public bool? LoanAccount { get; set; }

        [Newtonsoft.Json.JsonProperty("openingBalance")]
        public double? OpeningBalance { get; set; }

        [Newtonsoft.Json.JsonProperty("realtimeBalance")]
        public double? RealtimeBalance { get; set; }

        [Newtonsoft.Json.JsonProperty("validAccount")]
        public bool? ValidAccount { get; set; }
    }
}
