/*
 * Stop payment details for one check: account, amount, check date and number, and payee, plus the
 * inherited coupon IDs.
 */
using System;

namespace LanbeDex.Models
{
    public class StopCheck : ApiRequest
    {
        private DateTime _checkDate;
        private const string _dateFormat = "yyyy-MM-dd";

        [Newtonsoft.Json.JsonProperty("accountType")]
        public string AccountType { get; set; }

        [Newtonsoft.Json.JsonProperty("amount")]
        public double Amount { get; set; }

        [Newtonsoft.Json.JsonProperty("bankAccountNumber")]
        public string BankAccountNumber { get; set; }

        [Newtonsoft.Json.JsonProperty("checkDate")]
        [Newtonsoft.Json.JsonConverter(typeof(CitDateTimeConverter))]
        public DateTime CheckDate
        {
            // Returns only the date part, so a time set on CheckDate is stored but never read
            // back; e.g. a value at 15:30 reads as midnight of the same day.
            get { return _checkDate.Date; }
            set { _checkDate = value; }
        }

        [Newtonsoft.Json.JsonProperty("checkNumber")]
        public string CheckNumber { get; set; }

        [Newtonsoft.Json.JsonProperty("payeeName")]
        public string PayeeName { get; set; }
    }
}
