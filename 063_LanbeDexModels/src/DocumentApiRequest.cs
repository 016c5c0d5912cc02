/*
 * Request for one document, identified by its ID and a bank account number.
 */
namespace LanbeDex.Models
{
    public class DocumentApiRequest : ApiRequest
    {
        /// <summary>
        /// It has no JsonProperty, so HttpHelper.BuildQueryString names it DocumentId; there a
        /// value of 0 is still written, while SerializeJson leaves it out.
        /// </summary>
        public long DocumentId { get; set; }

        [Newtonsoft.Json.JsonProperty("bankAccountNumber")]
        public string BankAccountNumber { get; set; }
    }
}
