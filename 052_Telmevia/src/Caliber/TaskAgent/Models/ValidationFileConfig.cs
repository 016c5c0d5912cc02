/*
 * Holds validation file options for a job config: which account number forms to include (current,
 * prior, 10-digit and 9-digit), whether to include a second owner, and an output id.
 */
namespace Caliber.TaskAgent.Models
{
    public class ValidationFileConfig
    {
        public bool IncludeCurrentAccountNumbers { get; set; }
        public bool Include10DigitAccountNumber { get; set; }
        public bool Include9DigitAccountNumber { get; set; }
        public bool UsePriorAccountNumbers { get; set; }
        public bool IncludeSecondOwner { get; set; }
        public int ValidationOutputId { get; set; }
        public int ValidationFileConfigId { get; set; }
        public int JobConfigId { get; set; }
    }
}
