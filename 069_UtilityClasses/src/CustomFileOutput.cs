using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using AlmeVo;

namespace UtilityClasses
{
    /// <summary>
    /// Writes a lockbox validation file in a user-defined layout (CustomFile): an optional header,
    /// one line per account number of each client row, then an optional footer. The account
    /// numbers a client gets follow the layout's AccountNumberType; each column is read from the
    /// client row by its DataColumnName and formatted by its settings.
    /// </summary>
    public class CustomFileOutput
    {
        private readonly CustomFile mFile;
        private readonly int mBankID;
        private readonly CaliberDataProperties mCDP;
        private readonly int mUserID;

        public CustomFileOutput(CustomFile file, int bankID, CaliberDataProperties cdp, int userID)
        {
            mFile = file;
            mBankID = bankID;
            mCDP = cdp;
            mUserID = userID;
        }

        public CustomFileOutput(CustomFile file, CaliberDataProperties cdp, int userID) : this(file, -1, cdp, userID) { }

        /// <summary>
        /// dsValidations holds "Clients" (and "PCGT" for group lockbox codes), dsTransAccounts
        /// holds "TA". Returns False with erMsg set when there is no layout or writing fails.
        /// </summary>
        public bool OutputFile(string outputPath, DataSet dsValidations, DataSet dsTransAccounts, string cnString, string wsURL, Enums.ConnectionTypes cnType, ref string erMsg)
        {
            try
            {
                if (mFile == null)
                {
                    erMsg = "No custom file layout is selected.";
                    return false;
                }
                List<CustomFileColumnSetting> cols = mFile.Columns.Where(c => !c.IsDeleted).OrderBy(c => c.Position).ToList();
                string delim = mFile.Delimiter ?? "";
                var lines = new List<string>();
                var units = new HashSet<string>();
                DataTable ta = dsTransAccounts != null && dsTransAccounts.Tables.Contains("TA") ? dsTransAccounts.Tables["TA"] : null;
                DataTable pcgt = dsValidations.Tables.Contains("PCGT") ? dsValidations.Tables["PCGT"] : null;

                foreach (DataRow row in dsValidations.Tables["Clients"].Rows)
                {
                    // A stop file lists the held accounts only.
                    if (mFile.FileType == FileOutputType.StopFile && !Flag(row, "Hold"))
                        continue;
                    foreach (KeyValuePair<string, string> acct in AccountNumbers(row, ta, pcgt))
                    {
                        units.Add(xNullFunctions.sNull(row["AccountNumber"], 0, true));
                        lines.Add(BuildLine(row, cols, delim, acct.Key, acct.Value, false));
                        if (mFile.includeBothOwners && (Value(row, "FirstName2") + Value(row, "LastName2")).Trim() != "")
                            lines.Add(BuildLine(row, cols, delim, acct.Key, acct.Value, true));
                    }
                }

                var output = new List<string>();
                DateTime now = DateTime.Now;
                if (mFile.HeadersEnabled)
                    output.Add(mFile.UseDefaultHeaders ? string.Join(delim, cols.Select(c => c.ColumnName)) : ReplaceTags(mFile.HeaderString, lines.Count, units.Count, now));
                output.AddRange(lines);
                if (mFile.FootersEnabled)
                    output.Add(ReplaceTags(mFile.FooterString, lines.Count, units.Count, now));

                string newLine = mFile.LineReturnsEnabled ? Environment.NewLine : "";
                File.WriteAllText(outputPath, string.Join(newLine, output) + newLine, new UTF8Encoding(false));
                return true;
            }
            catch (Exception ex)
            {
                erMsg = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// The account numbers (with the lockbox code that goes with each) one client row is
        /// written under. Nine digits is the bare account number; ten digits adds the transaction
        /// account: its SystemTAcctID when AccountNumbersRun is set, else "-" and the two-digit
        /// TAcctID.
        /// </summary>
        private IEnumerable<KeyValuePair<string, string>> AccountNumbers(DataRow row, DataTable ta, DataTable pcgt)
        {
            string acct = Value(row, "AccountNumber");
            string lockbox = Value(row, "LockBoxID");
            AccountNumberTypes t = mFile.AccountNumberType;
            if (t == AccountNumberTypes.NineDigit || t == AccountNumberTypes.NineAndTenDefaultOnly || t == AccountNumberTypes.NineAndTenAll)
                yield return new KeyValuePair<string, string>(acct, lockbox);
            if (t == AccountNumberTypes.NineDigit || ta == null)
                yield break;
            bool allAccounts = t == AccountNumberTypes.TenDigitAll || t == AccountNumberTypes.NineAndTenAll;
            foreach (DataRow tai in ta.Select("ClientID = " + xNullFunctions.iNull(row["ClientID"], 1, true)))
            {
                if (!allAccounts && !Flag(tai, "IsDefault"))
                    continue;
                int tAcctID = Convert.ToInt32(xNullFunctions.iNull(tai["TAcctID"], 0, true));
                string ten = Flag(row, "AccountNumbersRun")
                    ? acct + xNullFunctions.sNull(tai["SystemTAcctID"], 0, true)
                    : acct + "-" + xNullFunctions.Ensure2Digits(tAcctID);
                // A group-level lockbox code for this transaction account overrides the client's.
                string lb = lockbox;
                if (pcgt != null)
                    foreach (DataRow p in pcgt.Select("SetAtGroup = 1 AND ClientID = " + xNullFunctions.iNull(row["ClientID"], 0, true) + " AND GroupID = " + xNullFunctions.iNull(row["GroupID"], 0, true) + " AND TAcctID = " + tAcctID))
                        lb = xNullFunctions.sNull(p["LockboxCode"], 0, true);
                yield return new KeyValuePair<string, string>(ten, lb);
            }
        }

        private string BuildLine(DataRow row, List<CustomFileColumnSetting> cols, string delim, string account, string lockbox, bool secondOwner)
        {
            var fields = new List<string>();
            foreach (CustomFileColumnSetting c in cols)
            {
                string name = c.DataColumnName ?? "";
                string raw;
                if (name.Equals("AccountNumber", StringComparison.OrdinalIgnoreCase)) raw = account;
                else if (name.Equals("LockBoxID", StringComparison.OrdinalIgnoreCase)) raw = lockbox;
                else if (secondOwner && name.Equals("FirstName1", StringComparison.OrdinalIgnoreCase)) raw = Value(row, "FirstName2");
                else if (secondOwner && name.Equals("LastName1", StringComparison.OrdinalIgnoreCase)) raw = Value(row, "LastName2");
                else raw = Value(row, name);
                fields.Add(FormatValue(raw, c));
            }
            return string.Join(delim, fields);
        }

        /// <summary>
        /// Applies one column's settings to a value: special characters (all but letters, digits,
        /// spaces and the . - / of amounts, dates and account numbers) dropped unless allowed,
        /// the transform, the length (Max truncates, Fixed truncates or pads with FillChar on the
        /// FillType side), then double quotes when set.
        /// </summary>
        private static string FormatValue(string raw, CustomFileColumnSetting c)
        {
            string v = raw ?? "";
            if (!c.AllowSpecialChars)
                v = Regex.Replace(v, @"[^A-Za-z0-9 .\-/]", "");
            switch (c.TransformType)
            {
                case TransFormTypes.ParseRx:
                    Match m = Regex.Match(v, c.ParsingExpression ?? "");
                    v = !m.Success ? "" : string.IsNullOrEmpty(c.FormattedOutput) ? m.Value : m.Result(c.FormattedOutput);
                    break;
                case TransFormTypes.DateParse:
                    DateTime d;
                    if (DateTime.TryParse(v, out d) && !string.IsNullOrEmpty(c.FormattedOutput)) v = d.ToString(c.FormattedOutput, CultureInfo.InvariantCulture);
                    break;
                case TransFormTypes.NumericParse:
                    decimal n;
                    if (decimal.TryParse(v, NumberStyles.Any, CultureInfo.InvariantCulture, out n))
                    {
                        int places;
                        // With decimals added the value has that many places; without, it is
                        // written in cents with no decimal point (12.50 -> 1250).
                        v = c.InsertDecimal && int.TryParse(c.FormattedOutput, out places)
                            ? n.ToString("F" + places, CultureInfo.InvariantCulture)
                            : Math.Round(n * 100, 0).ToString("F0", CultureInfo.InvariantCulture);
                    }
                    break;
                case TransFormTypes.Boolean:
                    bool b = v == "1" || v.Equals("true", StringComparison.OrdinalIgnoreCase);
                    v = b ? (c.ParsingExpression ?? "") : (c.FormattedOutput ?? "");
                    break;
            }
            if (c.FieldLengthType == FieldLengthTypes.Max && c.FieldLength > 0 && v.Length > c.FieldLength)
                v = v.Substring(0, c.FieldLength);
            if (c.FieldLengthType == FieldLengthTypes.Fixed)
            {
                char fill = string.IsNullOrEmpty(c.FillChar) ? ' ' : c.FillChar[0];
                if (v.Length > c.FieldLength) v = v.Substring(0, c.FieldLength);
                v = c.FillType == FillTypes.Left ? v.PadLeft(c.FieldLength, fill) : v.PadRight(c.FieldLength, fill);
            }
            return c.DblQuote ? "\"" + v + "\"" : v;
        }

        /// <summary>Header and footer tags: [RowCount] (data lines), [UnitCount] (distinct units) and the date tags.</summary>
        private static string ReplaceTags(string text, int rowCount, int unitCount, DateTime when)
        {
            string s = (text ?? "").Replace("[RowCount]", rowCount.ToString(CultureInfo.InvariantCulture))
                                   .Replace("[UnitCount]", unitCount.ToString(CultureInfo.InvariantCulture));
            return FileNameFormatter.ReplaceDateTags(s, when);
        }

        private static bool Flag(DataRow row, string column)
        {
            return row.Table.Columns.Contains(column) && Convert.ToBoolean(xNullFunctions.bNull(row[column], 0, true));
        }

        private static string Value(DataRow row, string column)
        {
            return row.Table.Columns.Contains(column) ? Convert.ToString(xNullFunctions.sNull(row[column], 0, true)) : "";
        }
    }
}
