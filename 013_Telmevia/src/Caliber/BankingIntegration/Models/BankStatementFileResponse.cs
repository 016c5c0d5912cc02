/*
 * JSON shape for a downloaded statement file, with each property bound to a camelCase name through
 * JsonProperty.
 */
using Newtonsoft.Json;

namespace Caliber.BankingIntegration.Models
{
    public class BankStatementFileResponse
    {
        /// <summary>
        /// Every property is a string, so file contents, timestamps, tags and flags all arrive as
        /// text, and any further parsing is left to the caller.
        /// </summary>
        [JsonProperty("fileContents")]
        public string FileContents { get; set; }

        [JsonProperty("contentType")]
        public string ContentType { get; set; }

        [JsonProperty("fileDownloadName")]
        public string FileDownloadName { get; set; }

        [JsonProperty("lastModified")]
        public string LastModified { get; set; }

        [JsonProperty("entityTag")]
        public string EntityTag { get; set; }

        [JsonProperty("enableRangeProcessing")]
        public string EnableRangeProcessing { get; set; }
    }
}
