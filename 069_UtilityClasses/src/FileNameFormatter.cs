using System;
using System.Globalization;

namespace UtilityClasses
{
    /// <summary>
    /// Expands the date tags of a custom file's name (the tags its file name help lists):
    /// [Date] MM_DD_YYYY, [Year]/[YYYY], [YY], [Month], [MONTH], [Mon], [MON], [MM], [M].
    /// Any other text stays as it is.
    /// </summary>
    public class FileNameFormatter
    {
        public FileNameFormatter(string fileName)
        {
            FormattedOutput = ReplaceDateTags(fileName ?? "", DateTime.Now);
        }

        /// <summary>The name with every tag replaced.</summary>
        public string FormattedOutput { get; private set; }

        internal static string ReplaceDateTags(string text, DateTime v)
        {
            string month = CultureInfo.InvariantCulture.DateTimeFormat.GetMonthName(v.Month);
            string mon = CultureInfo.InvariantCulture.DateTimeFormat.GetAbbreviatedMonthName(v.Month);
            return text.Replace("[Date]", v.ToString("MM_dd_yyyy", CultureInfo.InvariantCulture))
                       .Replace("[Year]", v.ToString("yyyy", CultureInfo.InvariantCulture))
                       .Replace("[YYYY]", v.ToString("yyyy", CultureInfo.InvariantCulture))
                       .Replace("[YY]", v.ToString("yy", CultureInfo.InvariantCulture))
                       .Replace("[Month]", month)
                       .Replace("[MONTH]", month.ToUpperInvariant())
                       .Replace("[Mon]", mon)
                       .Replace("[MON]", mon.ToUpperInvariant())
                       .Replace("[MM]", v.ToString("MM", CultureInfo.InvariantCulture))
                       .Replace("[M]", v.Month.ToString(CultureInfo.InvariantCulture));
        }
    }
}
