/*
 * Check print layout settings loaded from a database row. The row constructor copies required
 * columns with direct casts, so each must exist, be non-null and have the exact type, or it
 * throws. Each text element has a font block of name, style and size, where a stored size of 0
 * becomes 8. The columns after Headers, Rows and UsePrePrintedCheckStock are read only when the
 * row's table has them. Rows from tables without those columns still load, with the properties
 * left at their defaults.
 */
using System;
using System.Data;
using Abstracts.AP.Payments;

namespace APBusiness.Models.Payments
{
    public class CheckSetting : CheckSettingsABS
    {
        /// <summary>
        /// Leaves every property at its default, for settings built in code.
        /// </summary>
        public CheckSetting()
        {

        }

        /// <summary>
        /// Type rules for the casts below: the flag columns must be bool, the positions, sizes and
        /// styles int, the font sizes decimal, and the names text. A column of another numeric
        /// type, such as a long, throws InvalidCastException.
        /// </summary>
        public CheckSetting(DataRow dr)
        {
            CheckSettingID = (int)dr["CheckSettingID"];
            Name = (string)dr["Name"];
            IsDefault = (bool)dr["IsDefault"];
            Position = (int)dr["Position"];
            Dimensions = (int)dr["Dimensions"];
            DY = (int)dr["DY"];
            Logo = (bool)dr["Logo"];
            ClientName = (bool)dr["ClientName"];
            Phone = (bool)dr["Phone"];
            UpperSigLine = (bool)dr["UpperSigLine"];
            LowerSigLine = (bool)dr["LowerSigLine"];
            UpperSig = (bool)dr["UpperSig"];
            LowerSig = (bool)dr["LowerSig"];
            Center = (bool)dr["Center"];
            MICRAmount = (bool)dr["MICRAmount"];
            Memo = (bool)dr["Memo"];
            Address = (bool)dr["Address"];
            PayeeUpperCase = (bool)dr["PayeeUpperCase"];
            ClientNameFontName = (string)dr["ClientNameFontName"];
            ClientNameFontStyle = (int)dr["ClientNameFontStyle"];

            // A zero size means unset and is replaced with 8, for example 0 becomes 8 while 10.5
            // stays 10.5. The same rule repeats for every font block below.
            if ((decimal)dr["ClientNameFontSize"] == 0)
            {
                ClientNameFontSize = 8;
            }
            else
            {
                ClientNameFontSize = (decimal)dr["ClientNameFontSize"];
            }

            ClientPhoneFontName = (string)dr["ClientPhoneFontName"];
            ClientPhoneFontStyle = (int)dr["ClientPhoneFontStyle"];

            if ((decimal)dr["ClientPhoneFontSize"] == 0)
            {
                ClientPhoneFontSize = 8;
            }
            else
            {
                ClientPhoneFontSize = (decimal)dr["ClientPhoneFontSize"];
            }

            ClientAddressFontName = (string)dr["ClientAddressFontName"];
            ClientAddressFontStyle = (int)dr["ClientAddressFontStyle"];

            if ((decimal)dr["ClientAddressFontSize"] == 0)
            {
                ClientAddressFontSize = 8;
            }
            else
            {
                ClientAddressFontSize = (decimal)dr["ClientAddressFontSize"];
            }

            CheckNumberFontName = (string)dr["CheckNumberFontName"];
            CheckNumberFontStyle = (int)dr["CheckNumberFontStyle"];

            if ((decimal)dr["CheckNumberFontSize"] == 0)
            {
                CheckNumberFontSize = 8;
            }
            else
            {
                CheckNumberFontSize = (decimal)dr["CheckNumberFontSize"];
            }

            DateFontName = (string)dr["DateFontName"];
            DateFontStyle = (int)dr["DateFontStyle"];

            if ((decimal)dr["DateFontSize"] == 0)
            {
                DateFontSize = 8;
            }
            else
            {
                DateFontSize = (decimal)dr["DateFontSize"];
            }

            AddresseeFontName = (string)dr["AddresseeFontName"];
            AddresseeFontStyle = (int)dr["AddresseeFontStyle"];

            if ((decimal)dr["AddresseeFontSize"] == 0)
            {
                AddresseeFontSize = 8;
            }
            else
            {
                AddresseeFontSize = (decimal)dr["AddresseeFontSize"];
            }

            AmountFontName = (string)dr["AmountFontName"];
            AmountFontStyle = (int)dr["AmountFontStyle"];

            if ((decimal)dr["AmountFontSize"] == 0)
            {
                AmountFontSize = 8;
            }
            else
            {
                AmountFontSize = (decimal)dr["AmountFontSize"];
            }

            AmountTextFontName = (string)dr["AmountTextFontName"];
            AmountTextFontStyle = (int)dr["AmountTextFontStyle"];

            if ((decimal)dr["AmountTextFontSize"] == 0)
            {
                AmountTextFontSize = 8;
            }
            else
            {
                AmountTextFontSize = (decimal)dr["AmountTextFontSize"];
            }

            MailingAddressFontName = (string)dr["MailingAddressFontName"];
            MailingAddressFontStyle = (int)dr["MailingAddressFontStyle"];

            if ((decimal)dr["MailingAddressFontSize"] == 0)
            {
                MailingAddressFontSize = 8;
            }
            else
            {
                MailingAddressFontSize = (decimal)dr["MailingAddressFontSize"];
            }

            MemoFontName = (string)dr["MemoFontName"];
            MemoFontStyle = (int)dr["MemoFontStyle"];

            if ((decimal)dr["MemoFontSize"] == 0)
            {
                MemoFontSize = 8;
            }
            else
            {
                MemoFontSize = (decimal)dr["MemoFontSize"];
            }

            HeaderFontName = (string)dr["HeaderFontName"];
            HeaderFontStyle = (int)dr["HeaderFontStyle"];

            if ((decimal)dr["HeaderFontSize"] == 0)
            {
                HeaderFontSize = 8;
            }
            else
            {
                HeaderFontSize = (decimal)dr["HeaderFontSize"];
            }

            RowsFontName = (string)dr["RowsFontName"];
            RowsFontStyle = (int)dr["RowsFontStyle"];

            if ((decimal)dr["RowsFontSize"] == 0)
            {
                RowsFontSize = 8;
            }
            else
            {
                RowsFontSize = (decimal)dr["RowsFontSize"];
            }

            // Headers and Rows are stored as raw strings; they are not parsed here.
            Headers = (string)dr["Headers"];
            Rows = (string)dr["Rows"];
            UsePrePrintedCheckStock = (bool)dr["UsePrePrintedCheckStock"];
            
            // The optional columns are looked up on the row's table, so the same row type works
            // whether or not the table includes them.
            if (dr.Table.Columns.Contains("ReturnAddressLeft"))
            {
                ReturnAddressLeft = (int)dr["ReturnAddressLeft"];
            }

            if (dr.Table.Columns.Contains("ReturnAddressTop"))
            {
                ReturnAddressTop = (int)dr["ReturnAddressTop"];
            }

            if (dr.Table.Columns.Contains("DoubleStrikeMICR"))
            {
                DoubleStrikeMICR = (bool)dr["DoubleStrikeMICR"];
            }

            if (dr.Table.Columns.Contains("AddresseeUpDown"))
            {
                AddresseeUpDown = (int)dr["AddresseeUpDown"];
            }

            if (dr.Table.Columns.Contains("AddresseeLeftRight"))
            {
                AddresseeLeftRight = (int)dr["AddresseeLeftRight"];
            }

            if (dr.Table.Columns.Contains("WrittenAmountUpDown"))
            {
                WrittenAmountUpDown = (int)dr["WrittenAmountUpDown"];
            }

            if (dr.Table.Columns.Contains("WrittenAmountLeftRight"))
            {
                WrittenAmountLeftRight = (int)dr["WrittenAmountLeftRight"];
            }

            // HasVoidFields becomes true whenever this column exists, whatever its value.
            // VoidCheckAfterText is checked separately, so a table with only the text column
            // leaves HasVoidFields false.
            if (dr.Table.Columns.Contains("VoidCheckAfter"))
            {
                VoidCheckAfter = (bool) dr["VoidCheckAfter"];
                HasVoidFields = true;
            }

            if (dr.Table.Columns.Contains("VoidCheckAfterText"))
            {
                VoidCheckAfterText = (string) dr["VoidCheckAfterText"];
            }
        }
    }
}
