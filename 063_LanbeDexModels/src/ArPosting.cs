/*
 * One receivables posting as listed in ArPostingsResponse, mapped from JSON field by field; it
 * also inherits StatusCode and ReasonPhrase from ApiResponse.
 */
using System;

namespace LanbeDex.Models
{
    public class ArPosting : ApiResponse
    {
        /// <summary>
        /// The JSON name ends in a capital ID, unlike pmcCouponId in ApiRequest; Newtonsoft falls
        /// back to a case-insensitive match when reading, but it writes this exact casing.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("pmcCouponID")]
        public string PmcCouponId { get; set; }

        [Newtonsoft.Json.JsonProperty("hoaCouponId")]
        public string HoaCouponId { get; set; }

        [Newtonsoft.Json.JsonProperty("companyName")]
        public string CompanyName { get; set; }

        /// <summary>
        /// Read from the JSON field dda.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("dda")]
        public string DdaAccountNumber { get; set; }

        [Newtonsoft.Json.JsonProperty("associationAccountNumber")]
        public string BankAccountNumber { get; set; }

        [Newtonsoft.Json.JsonProperty("sequence")]
        public string Sequence { get; set; }

        [Newtonsoft.Json.JsonProperty("serial")]
        public string Serial { get; set; }

        [Newtonsoft.Json.JsonProperty("routingNumber")]
        public string RoutingNumber { get; set; }

        [Newtonsoft.Json.JsonProperty("customerAccountNumber")]
        public string CustomerAccountNumber { get; set; }

        [Newtonsoft.Json.JsonProperty("CustomerName")]
        public string CustomerName { get; set; }

        /// <summary>
        /// Amount and AmountDue are non-nullable decimals, so a field missing from the JSON leaves
        /// them at 0.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("amount")]
        public decimal Amount { get; set; }

        [Newtonsoft.Json.JsonProperty("amountDue")]
        public decimal AmountDue { get; set; }

        /// <summary>
        /// Non-nullable, so a missing dateReceived leaves DateTime.MinValue.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("dateReceived")]
        public DateTime DateReceived { get; set; }

        /// <summary>
        /// Filled from the dbcr field.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("dbcr")]
        public string TransactionType { get; set; }

        [Newtonsoft.Json.JsonProperty("stop")]
        public bool Stop { get; set; }

        [Newtonsoft.Json.JsonProperty("migrate")]
        public bool Migrate { get; set; }
    }
}
