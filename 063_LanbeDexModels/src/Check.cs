/*
 * Check image record used by the check image responses, with the front and back images held as
 * strings.
 */
namespace LanbeDex.Models
{
    public class Check
    {
        /// <summary>
        /// The JSON name uses a lower-case "a" in bankaccountNumber, unlike the request classes;
        /// reading still matches it case-insensitively.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("bankaccountNumber")]
        public string BankAccountNumber { get; set; }

        [Newtonsoft.Json.JsonProperty("date")]
        public string PostingDate { get; set; }

        [Newtonsoft.Json.JsonProperty("checkNumber")]
        public string CheckNumber { get; set; }

        [Newtonsoft.Json.JsonProperty("frontImage")]
        public string FrontImage { get; set; }

        [Newtonsoft.Json.JsonProperty("backImage")]
        public string BackImage { get; set; }
    }
}
