/*
 * Base response that holds an HTTP status code and a reason phrase; neither property has a JSON
 * attribute.
 */
using System.Net;

namespace LanbeDex.Models
{
    public class ApiResponse
    {       
        public HttpStatusCode StatusCode { get; set; }

        public string ReasonPhrase { get; set; }
    }
}
