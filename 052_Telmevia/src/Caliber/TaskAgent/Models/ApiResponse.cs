/*
 * Carries an HTTP status code and reason phrase; ScheduledJobGetResponse inherits both.
 */
using System.Net;

namespace Caliber.TaskAgent.Models
{
    public class ApiResponse
    {
        public HttpStatusCode StatusCode { get; set; }
        public string ReasonPhrase { get; set; }
    }
}
