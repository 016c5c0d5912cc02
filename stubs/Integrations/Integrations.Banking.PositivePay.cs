// Stand-in for the maker's Integrations library: the positive-pay file builder (Integrations.Banking.PositivePay
// and its columns, items and void marker) and the lockbox import table. Only the members the project's files call.
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using System.Text;

namespace Integrations.Banking
{
    /// <summary>How a positive-pay file lays out its values.</summary>
    public enum PositivePayOutputFormats
    {
        Delimited = 0,
        FixedWidth = 1
    }

    /// <summary>A check's void flag and the texts written for it.</summary>
    public class PositivePayVoid
    {
        public PositivePayVoid(bool value, string trueString, string falseString)
        {
            Value = value;
            TrueString = trueString;
            FalseString = falseString;
        }

        public bool Value { get; set; }
        public string TrueString { get; set; }
        public string FalseString { get; set; }

        public override string ToString() => (Value ? TrueString : FalseString) ?? "";
    }

    /// <summary>One issued check.</summary>
    public class PositivePayItem
    {
        public PositivePayItem(string checkNumber, string bankAccountNumber, DateTime checkDate, string payeeName, decimal amount, PositivePayVoid isVoid)
        {
            CheckNumber = checkNumber;
            BankAccountNumber = bankAccountNumber;
            CheckDate = checkDate;
            PayeeName = payeeName;
            Amount = amount;
            Void = isVoid ?? new PositivePayVoid(false, "", "");
        }

        public string CheckNumber { get; }
        public string BankAccountNumber { get; }
        public DateTime CheckDate { get; }
        public string PayeeName { get; }
        public decimal Amount { get; }
        public PositivePayVoid Void { get; }

        /// <summary>The item's value for a data column (the columns of the payments query).</summary>
        public object ValueOf(string dataColumnName)
        {
            switch ((dataColumnName ?? "").ToLowerInvariant())
            {
                case "checknumber": return CheckNumber;
                case "bankaccountnumber": return BankAccountNumber;
                case "checkdate": return CheckDate;
                case "payeename": return PayeeName;
                case "amount": return Amount;
                case "voided": return Void;
                default: throw new ArgumentException($"Unknown positive pay column '{dataColumnName}'.", nameof(dataColumnName));
            }
        }
    }

    /// <summary>One column of the file: where it stands, its header, width, padding and format.</summary>
    public class PositivePayColumn
    {
        public PositivePayColumn(int position, string columnName, string displayName, int valueMaxLength, char padCharacter, string formatString)
        {
            Position = position;
            DataColumnName = columnName;
            DisplayName = displayName;
            ValueMaxLength = valueMaxLength;
            PadCharacter = padCharacter;
            FormatString = formatString ?? "";
        }

        public int Position { get; }
        public string DataColumnName { get; }
        public string DisplayName { get; }
        public int ValueMaxLength { get; }
        public char PadCharacter { get; }
        public string FormatString { get; }
        /// <summary>"L" pads on the left; anything else pads on the right.</summary>
        public string PadLeftRight { get; set; } = "R";
        /// <summary>Written values swapped for others (e.g. True -> V).</summary>
        public Dictionary<string, string> ReplacementValues { get; set; } = new Dictionary<string, string>();

        /// <summary>Formats, replaces, cuts to ValueMaxLength and pads (when a pad character is set) one value.</summary>
        public string Render(object value)
        {
            string text;
            if (value is IFormattable f && FormatString.Length > 0) text = f.ToString(FormatString, CultureInfo.InvariantCulture);
            else text = Convert.ToString(value, CultureInfo.InvariantCulture) ?? "";
            if (ReplacementValues != null && ReplacementValues.TryGetValue(text, out var replaced)) text = replaced ?? "";
            if (ValueMaxLength > 0 && text.Length > ValueMaxLength) text = text.Substring(0, ValueMaxLength);
            if (ValueMaxLength > 0 && PadCharacter != '\0')
                text = string.Equals(PadLeftRight, "L", StringComparison.OrdinalIgnoreCase) ? text.PadLeft(ValueMaxLength, PadCharacter) : text.PadRight(ValueMaxLength, PadCharacter);
            return text;
        }
    }

    /// <summary>A positive-pay file: its settings, columns and checks; ToString gives the file's text.</summary>
    public class PositivePay
    {
        public bool IncludeHeaders { get; set; }
        public bool DoubleQuoteAllValues { get; set; }
        public string VoidText { get; set; } = "";
        public string FileExtension { get; set; } = "";
        public PositivePayOutputFormats OutputFormat { get; set; } = PositivePayOutputFormats.Delimited;
        public string EndOfLineChars { get; set; } = "\r\n";
        public List<PositivePayColumn> Columns { get; } = new List<PositivePayColumn>();
        public List<PositivePayItem> Items { get; } = new List<PositivePayItem>();

        public override string ToString()
        {
            var columns = Columns.OrderBy(c => c.Position).ToList();
            var sb = new StringBuilder();
            if (IncludeHeaders) sb.Append(Line(columns.Select(c => c.DisplayName ?? ""))).Append(EndOfLineChars);
            foreach (var item in Items)
                sb.Append(Line(columns.Select(c => c.Render(item.ValueOf(c.DataColumnName))))).Append(EndOfLineChars);
            return sb.ToString();
        }

        private string Line(IEnumerable<string> values)
        {
            var cells = DoubleQuoteAllValues ? values.Select(v => "\"" + v.Replace("\"", "\"\"") + "\"") : values;
            return string.Join(OutputFormat == PositivePayOutputFormats.FixedWidth ? "" : ",", cells);
        }
    }

    /// <summary>The lockbox lines handed to the receivables import, one row per payment.</summary>
    public class LockboxDataTable : DataTable
    {
        public LockboxDataTable() : base("Lockbox")
        {
            Columns.Add("CreditAmount", typeof(decimal));
            Columns.Add("RefNumber", typeof(string));
            Columns.Add("Unit Account Number", typeof(string));
            Columns.Add("Posting Code ID", typeof(long));
            Columns.Add("LockboxCheckID", typeof(long));
            Columns.Add("LockboxCheckType", typeof(int));
            Columns.Add("Grouped", typeof(bool));
            Columns.Add("AccountNumber", typeof(int));
            Columns.Add("PostingDate", typeof(DateTime));
            Columns.Add("Description", typeof(string));
            Columns.Add("PostingCode", typeof(int));
            Columns.Add("GroupID", typeof(int));
            Columns.Add("ClientID", typeof(int));
            Columns.Add("Client", typeof(string));
            Columns.Add("TAcctID", typeof(int));
            Columns.Add("DisplayName", typeof(string));
            Columns.Add("RecordID", typeof(long));
        }
    }
}
