/*
 * Records one run of a scheduled job: its status, success flag, and UTC start and end times; the
 * Local properties convert those times on every read.
 */
using System;

namespace Caliber.TaskAgent.Models
{
    public class JobHistoryItem
    {
        public string Status { get; set; }
        public DateTime StartTimeUtc { get; set; }
        /// <summary>
        /// ToLocalTime treats a Kind of Unspecified as UTC and converts it, while a value already
        /// marked Local comes back unchanged.
        /// </summary>
        public DateTime StartTimeLocal
        {
            get { return StartTimeUtc.ToLocalTime(); }
        }
        public DateTime EndTimeUtc { get; set; }
        public DateTime EndTimeLocal
        {
            get { return EndTimeUtc.ToLocalTime(); }
        }
        public int ScheduledJobId { get; set; }
        public bool IsSuccess { get; set; }
        public string StatusText { get; set; }
    }
}
