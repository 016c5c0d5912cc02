/*
 * One transaction in a DailyRecon, read from JSON: its ID, amount, dates, code, type, three
 * description lines, account and routing numbers, source ID and check details.
 */
namespace LanbeDex.Models
{
    public class Transaction
    {

        [Newtonsoft.Json.JsonProperty("transactionID")]
        public string TransactionID { get; set; }

        /// <summary>
        /// The amount is the only typed value, a nullable double, so a missing amount stays null.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("transactionAmount")]
        public double? TransactionAmount { get; set; }

        /// <summary>
        /// The dates in this class are plain strings, so their format is whatever the JSON carries
        /// and nothing parses them; DailyRecon parses its own range into DateTime.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("transactionDate")]
        public string TransactionDate { get; set; }

        [Newtonsoft.Json.JsonProperty("transactionCode")]
        public string TransactionCode { get; set; }

        [Newtonsoft.Json.JsonProperty("transactionType")]
        public string TransactionType { get; set; }

        [Newtonsoft.Json.JsonProperty("transactionDescription1")]
        public string TransactionDescription1 { get; set; }

        [Newtonsoft.Json.JsonProperty("transactionDescription2")]
        public string TransactionDescription2 { get; set; }

        [Newtonsoft.Json.JsonProperty("transactionDescription3")]
        public string TransactionDescription3 { get; set; }

        [Newtonsoft.Json.JsonProperty("bankAccountType")]
        public string BankAccountType { get; set; }

        [Newtonsoft.Json.JsonProperty("bankAccountNumber")]
        public string BankAccountNumber { get; set; }

        [Newtonsoft.Json.JsonProperty("routingNumber")]
        public string RoutingNumber { get; set; }

        [Newtonsoft.Json.JsonProperty("sourceId")]
        public string SourceId { get; set; }

        [Newtonsoft.Json.JsonProperty("checkNumber")]
        public string CheckNumber { get; set; }

        [Newtonsoft.Json.JsonProperty("checkProcessedDate")]
        public string CheckProcessedDate { get; set; }

        [Newtonsoft.Json.JsonProperty("checkEffectiveDate")]
        public string CheckEffectiveDate { get; set; }

    }
}
