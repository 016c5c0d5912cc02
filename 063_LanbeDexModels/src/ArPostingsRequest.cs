/*
 * Query parameters for fetching receivables postings between two dates; the dates are strings and
 * are sent exactly as set.
 */
namespace LanbeDex.Models
{
    public class ArPostingsRequest : ApiRequest
    {
        [Newtonsoft.Json.JsonProperty("fromDate")]
        public string FromDate { get; set; }

        [Newtonsoft.Json.JsonProperty("toDate")]
        public string ToDate { get; set; }
    }
}
