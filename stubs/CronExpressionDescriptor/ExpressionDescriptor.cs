// Stand-in for the CronExpressionDescriptor package (ExpressionDescriptor.GetDescription): an English
// description of a cron expression (5, 6 or 7 fields; day of week 0 = Sunday). Only the members the
// project's files call.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;

namespace CronExpressionDescriptor
{
    public static class ExpressionDescriptor
    {
        private static readonly string[] Days = CultureInfo.InvariantCulture.DateTimeFormat.DayNames;
        private static readonly string[] Months = CultureInfo.InvariantCulture.DateTimeFormat.MonthNames;

        public static string GetDescription(string expression)
        {
            if (string.IsNullOrWhiteSpace(expression)) throw new ArgumentException("Expression is empty.", nameof(expression));
            var f = expression.Trim().Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries).ToList();
            if (f.Count == 5) f.Insert(0, "0");
            if (f.Count != 6 && f.Count != 7) throw new FormatException($"Expression has {f.Count} parts. Exactly 5, 6, or 7 parts are allowed.");

            var parts = new List<string>();
            int s, m, h;
            if (int.TryParse(f[0], out s) && int.TryParse(f[1], out m) && int.TryParse(f[2], out h))
            {
                parts.Add("At " + new DateTime(2000, 1, 1, h, m, s).ToString(s == 0 ? "hh:mm tt" : "hh:mm:ss tt", CultureInfo.InvariantCulture));
            }
            else
            {
                parts.Add(Segment(f[0], "second", "seconds past the minute", null));
                // "every minute" goes without saying once the seconds repeat.
                if (!(f[1] == "*" && f[0] != "0")) parts.Add(Segment(f[1], "minute", "minutes past the hour", null));
                parts.Add(Segment(f[2], "hour", null, v => new DateTime(2000, 1, 1, int.Parse(v), 0, 0).ToString("hh:mm tt", CultureInfo.InvariantCulture)));
            }
            parts.Add(Segment(f[3], "day", "day of the month", null, "on"));
            // Weekday and month names such as MON or JAN, which the package accepts, make
            // int.Parse throw FormatException here, as do weekday forms such as 5L or 2#3.
            parts.Add(Segment(f[5], "day of the week", null, v => Days[int.Parse(v) % 7], "only on"));
            parts.Add(Segment(f[4], "month", null, v => Months[int.Parse(v) - 1], "only in"));
            if (f.Count == 7) parts.Add(Segment(f[6], "year", null, v => v, "only in"));

            var text = string.Join(", ", parts.Where(p => !string.IsNullOrEmpty(p)));
            if (text.Length == 0) text = "every second";
            return char.ToUpperInvariant(text[0]) + text.Substring(1);
        }

        /// <summary>
        /// Describes one field: "*" and "?" say nothing (but "every second" / "every minute"), "a/b"
        /// is a step, "a-b" a range, "a,b" a list, a number a fixed value. "L" is the last day.
        /// </summary>
        private static string Segment(string value, string unit, string numberSuffix, Func<string, string> name, string prefix = "at")
        {
            Func<string, string> show = name ?? (v => v);
            if (value == "*" || value == "?")
                return unit == "second" ? "every second" : unit == "minute" ? "every minute" : null;
            if (value == "0" && unit == "second") return null;
            // This stub reads L in any field as the last day of the month and gives LW or L-3 no
            // special wording, unlike the package.
            if (value == "L") return "on the last day of the month";
            if (value.Contains("/"))
            {
                var step = value.Split('/');
                var plural = unit == "day of the week" ? "days of the week" : unit + "s";
                var text = $"every {step[1]} {plural}";
                return step[0] == "*" || step[0] == "0" || step[0] == "1" && unit == "day" ? text : $"{text}, starting at {show(step[0])}";
            }
            if (value.Contains(","))
            {
                var items = value.Split(',').Select(v => v.Contains("-") ? Range(v, show) : show(v)).ToList();
                var list = string.Join(", ", items.Take(items.Count - 1)) + " and " + items.Last();
                return numberSuffix == null ? $"{prefix} {list}" : $"{prefix} {list} {numberSuffix}";
            }
            if (value.Contains("-"))
            {
                var r = value.Split('-');
                if (unit == "hour") return $"between {show(r[0])} and {show(r[1])}";
                if (unit == "day") return $"between day {r[0]} and {r[1]} of the month";
                if (numberSuffix != null) return $"{unit}s {r[0]} through {r[1]} past the {(unit == "second" ? "minute" : "hour")}";
                return $"{prefix} {Range(value, show)}";
            }
            if (unit == "day") return $"on day {value} of the month";
            return numberSuffix == null ? $"{prefix} {show(value)}" : $"{prefix} {value} {numberSuffix}";
        }

        private static string Range(string value, Func<string, string> show)
        {
            var r = value.Split('-');
            return $"{show(r[0])} through {show(r[1])}";
        }
    }
}
