/*
 * Formats a DateTime as its short time, or short date and time, followed by the local zone's
 * abbreviation in parentheses, looked up through TimeZoneNames for the current culture.
 */
using TimeZoneNames;

namespace Caliber.TaskAgent
{
    internal static class DateTimeExtension
    {
        public static string ToShortTimeWithTimezoneAbbr(this System.DateTime dt)
        {
            var abbreviations = TZNames.GetAbbreviationsForTimeZone(System.TimeZoneInfo.Local.Id, System.Globalization.CultureInfo.CurrentCulture.Name);

            // The daylight abbreviation is used only when the local zone is in daylight saving at
            // dt itself, so one zone can show either abbreviation.
            var timeZoneName = System.TimeZoneInfo.Local.IsDaylightSavingTime(dt) ? abbreviations.Daylight : abbreviations.Standard;

            return $"{dt.ToShortTimeString()} ({timeZoneName})";
        }

        public static string ToShortDateAndTimeWithTimezoneAbbr(this System.DateTime dt)
        {
            var abbreviations = TZNames.GetAbbreviationsForTimeZone(System.TimeZoneInfo.Local.Id, System.Globalization.CultureInfo.CurrentCulture.Name);

            var timeZoneName = System.TimeZoneInfo.Local.IsDaylightSavingTime(dt) ? abbreviations.Daylight : abbreviations.Standard;

            return $"{dt.ToShortDateString()} {dt.ToShortTimeString()} ({timeZoneName})";
        }
    }
}
