/*
 * Asks for a lockbox import for a scheduled job using a file template, with an optional posting
 * date.
 */
namespace Caliber.TaskAgent.Models
{
    public class LockboxImportRequest
    {
        public int ScheduledJobId { get; set; }
        public int FileTemplateId { get; set; }
        public System.DateTime? PostingDate { get; set; }
    }
}
