using Newtonsoft.Json;
using System.Net;

namespace MibeNo.Models
{
    /// <summary>
    /// API response class.
    /// </summary>
    public class ApiResponse
    {
        /// <summary>
        /// Gets/sets http response status code.
        /// </summary>
        public HttpStatusCode StatusCode { get; set; }

        /// <summary>
        /// Gets/sets http response reason.
        /// </summary>
        public string ReasonPhrase { get; set; }
    }

    /// <summary>
    /// StatusCode and ReasonPhrase have no JSON mapping. They are filled from the HTTP response
    /// after the body is deserialized.
    /// </summary>
    class CheckImageResponse : ApiResponse
    {
        /// <summary>
        /// Gets/sets base 64 encoded check front image.
        /// </summary>
        [JsonProperty("frontImage")]
        public string FrontImage { get; set; }

        /// <summary>
        /// Gets/sets base 64 encoded check back image.
        /// </summary>
        [JsonProperty("backImage")]
        public string BackImage { get; set; }

        /// <summary>
        /// Gets/sets check image file type.
        /// </summary>
        [JsonProperty("fileType")]
        public string FileType { get; set; }
    }
}
