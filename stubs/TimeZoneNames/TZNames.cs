// Stand-in for the TimeZoneNames package (TZNames, TimeZoneValues): abbreviations are taken from the
// machine's own time zone data instead of the package's CLDR tables. Only the members the project's
// files call.
using System;
using System.Linq;

namespace TimeZoneNames
{
    /// <summary>Names of one time zone.</summary>
    public class TimeZoneValues
    {
        public string Generic { get; set; }
        public string Standard { get; set; }
        public string Daylight { get; set; }
    }

    public static class TZNames
    {
        /// <summary>
        /// Abbreviations of the zone: a short name the system gives (e.g. "EST") is kept, a long one
        /// ("Eastern Standard Time") is cut to its initials. The language code is not used.
        /// </summary>
        public static TimeZoneValues GetAbbreviationsForTimeZone(string timeZoneId, string languageCode)
        {
            var zone = TimeZoneInfo.FindSystemTimeZoneById(timeZoneId);
            return new TimeZoneValues
            {
                Generic = Abbreviate(zone.Id),
                Standard = Abbreviate(zone.StandardName),
                Daylight = Abbreviate(zone.SupportsDaylightSavingTime ? zone.DaylightName : zone.StandardName)
            };
        }

        private static string Abbreviate(string name)
        {
            if (string.IsNullOrEmpty(name)) return name;
            var words = name.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
            if (words.Length == 1) return name;
            return new string(words.Where(w => char.IsLetter(w[0])).Select(w => char.ToUpperInvariant(w[0])).ToArray());
        }
    }
}
