/*
 * List of document metadata entries read from the JSON content field.
 */
using System.Collections.Generic;

namespace LanbeDex.Models
{
    public class DocumentMetadataApiResponse : ApiResponse
    {
        [Newtonsoft.Json.JsonProperty("content")]
        public List<DocumentMetadata> Documents { get; set; }
    }
}
