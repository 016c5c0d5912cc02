/*
 * Holds a scheduled job's settings along with read-only display text derived from them. Frequency,
 * NextScheduledRunText and GetQuartzCron parse CronExpression through QuartzCron, so a rejected
 * expression throws when they are read. HasRun treats the default DateTime as never run, and
 * Status, NextScheduledRunText and AllowRunImmediately all depend on Inactive.
 */
using Quartz;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Caliber.TaskAgent.Models
{
    public class ScheduledJob
    {
        /// <summary>
        /// Equal to DateTime.MinValue, which is what an unset LastSuccessfulRun holds.
        /// </summary>
        private readonly DateTime _minDate = new DateTime(1, 1, 1, 0, 0, 0);

        public int ScheduledJobId { get; set; }
        public string Name { get; set; }
        public int? DefinitionTypeId { get; set; } = 2;
        public DateTime StartDate { get; set; }
        public string CronExpression { get; set; }
        public string JobType { get; set; }
        public int CustomerId { get; set; }
        public bool RunImmediately { get; set; }
        public bool Inactive { get; set; }
        public DateTime LastSuccessfulRun { get; set; }
        public bool IsDeleted { get; set; }
        public string Frequency
        {
            get
            {
                // A pending immediate run takes precedence over the expression; a missing
                // expression gives empty text rather than "On Demand".
                if (RunImmediately)
                    return "ASAP";

                if (string.IsNullOrEmpty(CronExpression))
                    return string.Empty;
                var quartz = new QuartzCron(CronExpression);
                return quartz.DisplayText();
            }
        }
        public string NextScheduledRunText
        {
            get
            {
                if (Inactive)
                    return "[N/A]";

                if (RunImmediately)
                    return "ASAP";

                if (!RunImmediately && string.IsNullOrEmpty(CronExpression))
                    return "Error";

                // The expression is read in UTC, then the next fire time is shown in local time.
                // If no future fire time exists, Value throws. Its day of week is kept 0-6 (Sunday 0,
                // System.DayOfWeek, as QuartzCron reads it); Quartz counts 1-7 from Sunday.
                var cron = new QuartzCron(CronExpression);
                // For example, a stored 1 for Monday is sent to Quartz as 2.
                if (cron.DayOfWeek.IsSet())
                    cron.DayOfWeek.Value = (int.Parse(cron.DayOfWeek.Value) + 1).ToString();
                return new Quartz.CronExpression(cron.ToString()) { TimeZone = TimeZoneInfo.Utc }
                    .GetNextValidTimeAfter(DateTime.UtcNow)
                    .Value.LocalDateTime.ToShortDateAndTimeWithTimezoneAbbr();
            }
        }
        public ICollection<JobConfig> JobConfigurations { get; set; }
        public byte[] FormFile { get; set; }
        public bool SaveFormFile { get; set; }
        public string JobTypeDisplayText
        {
            get
            {
                if (string.IsNullOrEmpty(JobType))
                    return JobType;

                // Inserts a space before each capital letter and trims the leading one, so
                // "LockboxImport" becomes "Lockbox Import"; null or empty input is returned
                // unchanged.
                return string.Concat(JobType.Select(c => char.IsUpper(c) ? $" {c}" : c.ToString())).TrimStart(' ');
            }
        }
        public string LastSuccessfulRunText
        {
            get
            {
                if (!HasRun)
                    return "[N/A]";

                return LastSuccessfulRun.ToLocalTime().ToShortDateAndTimeWithTimezoneAbbr();
            }
        }
        public string Status
        {
            get
            {
                if (!Inactive)
                    return "Active";

                return "Inactive";
            }
        }
        public bool HasRun
        {
            get { return LastSuccessfulRun != _minDate; }
        }
        public bool AllowRunImmediately
        {
            // False once an immediate run is pending or the job is inactive.
            get { return !RunImmediately && !Inactive; }
        }

        public QuartzCron GetQuartzCron()
        {
            // Returns null when no expression is set, and throws ArgumentException when QuartzCron
            // rejects the expression.
            if (!string.IsNullOrEmpty(CronExpression))
                return new QuartzCron(CronExpression);

            return null;
        }
    }
}
