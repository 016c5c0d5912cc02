/*
 * List of receivables postings read from the JSON content field, with the inherited status fields.
 */
using System.Collections.Generic;

namespace LanbeDex.Models
{
    public class ArPostingsResponse : ApiResponse
    {
        [Newtonsoft.Json.JsonProperty("content")]
        public List<ArPosting> ArPostings { get; set; }
    }
}
