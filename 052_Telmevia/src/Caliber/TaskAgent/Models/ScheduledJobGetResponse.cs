/*
 * Adds the returned ScheduledJob to the status code and reason phrase inherited from ApiResponse.
 */
namespace Caliber.TaskAgent.Models
{
    public class ScheduledJobGetResponse : ApiResponse
    {
        public ScheduledJob ScheduledJob { get; set; }
    }
}
