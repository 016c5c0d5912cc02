/*
 * Transfer request that names the source and target accounts and their types, an amount and a
 * memo, plus the inherited coupon IDs and date, check and transaction filters.
 */
using System;

namespace LanbeDex.Models
{
    public class PostAccountTransferRequest : ApiRequest
    {

        [Newtonsoft.Json.JsonProperty("fromBankAccountNumber")]
        public string FromBankAccountNumber { get; set; }

        [Newtonsoft.Json.JsonProperty("fromAccountType")]
        public string FromAccountType { get; set; }

        [Newtonsoft.Json.JsonProperty("toBankAccountNumber")]
        public string ToBankAccountNumber { get; set; }

        [Newtonsoft.Json.JsonProperty("toAccountType")]
        public string ToAccountType { get; set; }

        /// <summary>
        /// A string, so the amount is sent exactly as the caller formatted it.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("amount")]
        public string Amount { get; set; }

        [Newtonsoft.Json.JsonProperty("memo")]
        public string Memo { get; set; }

        [Newtonsoft.Json.JsonProperty("bankAccountNumber")]
        public string BankAccountNumber { get; set; }

        /// <summary>
        /// Unset dates are DateTime.MinValue, which HttpHelper leaves out of both query strings and
        /// JSON.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("fromDate")]
        public DateTime FromDate { get; set; }

        [Newtonsoft.Json.JsonProperty("toDate")]
        public DateTime ToDate { get; set; }

        [Newtonsoft.Json.JsonProperty("date")]
        public string Date { get; set; }

        [Newtonsoft.Json.JsonProperty("checkNumber")]
        public string CheckNumber { get; set; }

        [Newtonsoft.Json.JsonProperty("tranNumber")]
        public string TranNumber { get; set; }
    }
}
