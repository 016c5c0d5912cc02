/*
 * Supplies one fixed NumberFormatInfo as an IFormatProvider so that currency, number and percent
 * strings follow the same rules. Each Format method passes the holder itself to ToString, which
 * then asks GetFormat for that NumberFormatInfo.
 */
using System;
using System.Globalization;

namespace BinarySerializer
{
    public class FormatInfoHolder : IFormatProvider
    {
        private readonly NumberFormatInfo _numberFormatInfo;

        public FormatInfoHolder(NumberFormatInfo numberFormatInfo)
        {
            _numberFormatInfo = numberFormatInfo ?? throw new ArgumentNullException(nameof(numberFormatInfo));
        }

        public object GetFormat(Type formatType)
        {
            if (formatType == typeof(NumberFormatInfo))
                return _numberFormatInfo;
            // Other format types get null, so the caller falls back to its own default for that
            // request.
            return null;
        }

        public string FormatCurrency(decimal value)
        {
            return value.ToString("C", this);
        }

        public string FormatNumber(double value, int decimals = 2)
        {
            // Passing 3 for decimals gives the format "N3".
            string format = "N" + decimals.ToString();
            return value.ToString(format, this);
        }

        public string FormatPercent(double value, int decimals = 2)
        {
            string format = "P" + decimals.ToString();
            return value.ToString(format, this);
        }

        public NumberFormatInfo NumberFormat => _numberFormatInfo;
    }
}
