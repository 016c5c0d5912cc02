/*
 * Models a six-field Quartz cron expression (second, minute, hour, day of month, month, day of
 * week) as CronField objects, built either from separate values or by parsing one string.
 * GetInterval classifies the expression by which fields hold plain integers. DisplayText turns
 * that class into readable text and falls back to CronExpressionDescriptor for every other shape.
 * ToString joins the fields back into an expression, and the scheduled time properties read and
 * write only the hour and minute fields. Day of week is read as 0 to 6 with Sunday as 0, matching
 * System.DayOfWeek.
 */
using CronExpressionDescriptor;
using Quartz;
using System;
using System.Linq;

namespace Caliber.TaskAgent.Models
{
    public class QuartzCron
    {
        #region Constructors
        /// <summary>
        /// Second is fixed to "0"; the other five values are stored as given, with no range check.
        /// </summary>
        public QuartzCron(string minute, string hour, string dayOfMonth, string month, string dayOfWeek)
        {
            Second.Value = "0";
            Minute.Value = minute;
            Hour.Value = hour;
            DayOfMonth.Value = dayOfMonth;
            Month.Value = month;
            DayOfWeek.Value = dayOfWeek;
        }

        public QuartzCron(string second, string minute, string hour, string dayOfMonth, string month, string dayOfWeek)
        {
            Second.Value = second;
            Minute.Value = minute;
            Hour.Value = hour;
            DayOfMonth.Value = dayOfMonth;
            Month.Value = month;
            DayOfWeek.Value = dayOfWeek;
        }

        /// <summary>
        /// Splits on single spaces, so "0 30 14 * * ?" gives six parts, while a doubled space adds
        /// an empty part and fails the count.
        /// </summary>
        public QuartzCron(string expression)
        {
            string[] values = expression.Split(' ');

            if (values.Length != 6)
                throw new ArgumentException("Quartz Cron Expression must contain six parts.");

            Second.Value = values[0];
            Minute.Value = values[1];
            Hour.Value = values[2];
            DayOfMonth.Value = values[3];
            Month.Value = values[4];
            DayOfWeek.Value = values[5];

            // Throws only when every field fails IsValid; a single valid field is enough for the
            // expression to be accepted.
            if (!Second.IsValid() && !Minute.IsValid() && !Hour.IsValid() && !DayOfMonth.IsValid() && !Month.IsValid() && !DayOfWeek.IsValid())
                throw new ArgumentException("Expression is invalid for Quartz Cron.");
        }
        #endregion

        public string Frequency
        {
            get { return DisplayText(); }
        }

        /// <summary>
        /// The daily, weekly and monthly texts use ScheduledTimeLocal; Hourly, Annually and Custom
        /// go to CronExpressionDescriptor with the joined expression.
        /// </summary>
        public string DisplayText()
        {
            switch (GetInterval())
            {
                case TaskIntervals.OnDemand:
                    return "On Demand";
                case TaskIntervals.Daily:
                    return "Daily at " + ScheduledTimeLocal.ToShortTimeWithTimezoneAbbr();
                case TaskIntervals.Weekly:
                    var dayOfWeek = string.Empty;
                    var dayOfWeekNumber = 0;
                    // A value such as "1" becomes Monday; a value that is not an integer leaves
                    // the day name empty.
                    if (int.TryParse(DayOfWeek.Value, out dayOfWeekNumber))
                        dayOfWeek = ((System.DayOfWeek)dayOfWeekNumber).ToString();

                    return $"Weekly on {dayOfWeek} at {ScheduledTimeLocal.ToShortTimeWithTimezoneAbbr()}.";
                case TaskIntervals.Monthly:
                    return $"Monthly on day {DayOfMonth.Value} at {ScheduledTimeLocal.ToShortTimeWithTimezoneAbbr()}.";
                default:
                    return ExpressionDescriptor.GetDescription(ToString());
            }
        }

        /// <summary>
        /// True only when hour and minute are in-range integers: "*" passes IsValid but fails the
        /// digit check, and null or empty fails IsValid before All runs.
        /// </summary>
        public bool HasTime()
        {
            return Hour.IsValid() && Hour.Value.All(char.IsNumber) && Minute.IsValid() && Minute.Value.All(char.IsNumber);
        }

        #region Properties
        /// <summary>
        /// Property initializers run before any constructor body, so each field and its range exist
        /// by the time the constructors assign Value.
        /// </summary>
        public CronField Second { get; set; } = new CronField(0, 59);
        public CronField Minute { get; set; } = new CronField(0, 59);
        public CronField Hour { get; set; } = new CronField(0, 23);
        public CronField Month { get; set; } = new CronField(1, 12);
        public CronField DayOfWeek { get; set; } = new CronField(0, 6);
        public CronField DayOfMonth { get; set; } = new CronField(1, 31);

        /// <summary>
        /// Uses today's date from the machine clock with the stored hour and minute, or midnight
        /// when either is not an integer; the result has Kind Unspecified.
        /// </summary>
        public DateTime ScheduledTimeUtc
        {
            get
            {
                int hourValue, minuteValue;

                if (int.TryParse(Hour.Value, out hourValue) && int.TryParse(Minute.Value, out minuteValue))
                {
                    return new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, hourValue, minuteValue, 0);
                }

                return new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, 0, 0, 0);
            }
            set
            {
                // Stores the hour and minute as given, with no time zone conversion: 09:05 stores
                // "9" and "5".
                Hour.Value = value.Hour.ToString();
                Minute.Value = value.Minute.ToString();
            }
        }

        public DateTime ScheduledTimeLocal
        {
            get
            {
                var result = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, 0, 0, 0);

                int hourValue, minuteValue;
                if (int.TryParse(Hour.Value, out hourValue) && int.TryParse(Minute.Value, out minuteValue))
                    result = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, hourValue, minuteValue, 0);

                // ToLocalTime treats the Unspecified value as UTC, so a stored hour of 14 on a
                // machine at UTC-5 reads as 09:00.
                return result.ToLocalTime();
            }
            set
            {
                int hourValue, minuteValue;

                // The assignment applies only when Hour and Minute already hold integers;
                // otherwise it is ignored and fields such as "*" keep their text.
                if (int.TryParse(Hour.Value, out hourValue) && int.TryParse(Minute.Value, out minuteValue))
                {
                    var utcDateTime = value.ToUniversalTime();

                    Hour.Value = utcDateTime.Hour.ToString();
                    // The hour and minute come from the assigned value converted to UTC.
                    Minute.Value = utcDateTime.Minute.ToString();
                }
            }
        }
        #endregion

        /// <summary>
        /// Unlike ScheduledTimeUtc, this falls back to year 1 at midnight rather than today's
        /// midnight when either field is not an in-range integer.
        /// </summary>
        public DateTime GetScheduledTime()
        {
            int hourValue, minuteValue;

            if (Hour.IsValid() && Minute.IsValid() && int.TryParse(Hour.Value, out hourValue) && int.TryParse(Minute.Value, out minuteValue))
                return new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, hourValue, minuteValue, 0);

            return new DateTime(1, 1, 1, 0, 0, 0);
        }

        public TaskIntervals GetInterval()
        {
            var expression = ToString();

            // An empty joined expression, which happens only when every field is null or empty,
            // means OnDemand. The later checks run from most to fewest fixed fields, so their
            // order decides the result: "0 30 14 * * 1" has no integer day of month and is Weekly,
            // "0 0 9 15 * ?" is Monthly, and "0 0/5 * * * ?" is Custom.
            if (string.IsNullOrEmpty(expression))
                return TaskIntervals.OnDemand;
            else if (Second.IsSet() && Minute.IsSet() && Hour.IsSet() && DayOfMonth.IsSet() && Month.IsSet())
                return TaskIntervals.Annually;
            else if (Second.IsSet() && Minute.IsSet() && Hour.IsSet() && DayOfMonth.IsSet())
                return TaskIntervals.Monthly;
            else if (Second.IsSet() && Minute.IsSet() && Hour.IsSet() && DayOfWeek.IsSet())
                return TaskIntervals.Weekly;
            else if (Second.IsSet() && Minute.IsSet() && Hour.IsSet())
                return TaskIntervals.Daily;
            else if (Second.IsSet() && Minute.IsSet())
                return TaskIntervals.Hourly;
            else
                return TaskIntervals.Custom;
        }

        public override string ToString()
        {
            // string.Format writes null values as empty text and Trim removes the spaces at the
            // ends, so fields that are all empty give an empty string.
            var cronExpression = string.Format("{0} {1} {2} {3} {4} {5}",
                Second.Value,
                Minute.Value,
                Hour.Value,
                DayOfMonth.Value,
                Month.Value,
                DayOfWeek.Value);

            return cronExpression.Trim();
        }
    }
}
