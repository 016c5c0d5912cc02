/*
 * Describes one document in a metadata listing: its date, ID, type, name and page values, as read
 * from JSON.
 */
using System;

namespace LanbeDex.Models
{
    public class DocumentMetadata
    {
        [Newtonsoft.Json.JsonProperty("date")]
        public DateTime Date { get; set; }

        /// <summary>
        /// A string here, while DocumentApiRequest takes the ID as a long.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("documentId")]
        public string DocumentId { get; set; }

        [Newtonsoft.Json.JsonProperty("documentType")]
        public string DocumentType { get; set; }

        [Newtonsoft.Json.JsonProperty("name")]
        public string Name { get; set; }

        [Newtonsoft.Json.JsonProperty("pageValue")]
        public string[] PageValue { get; set; }
    }
}
