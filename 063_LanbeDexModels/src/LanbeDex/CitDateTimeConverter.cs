/*
 * Makes Json.NET read and write dates as year-month-day strings only.
 */
using Newtonsoft.Json.Converters;

namespace LanbeDex {
    public class CitDateTimeConverter : IsoDateTimeConverter {
        public CitDateTimeConverter() {
            // Any time of day is dropped when writing.
            DateTimeFormat = "yyyy-MM-dd";
        }
    }
}
