/*
 * Draws a bank check onto the first page's check bitmap with GDI+: return address and logo, bank
 * block, a check number or payment-type label, the date, signatures, the payee, the numeric and
 * written amounts, mailing address, memo, void text, signature lines and a MICR line. DrawCheck
 * reads the module-level fields (page, payment or invoice, client, account, bank, payee,
 * addresses, signer bitmaps, amount, date, memo) plus check settings it loads for the client. It
 * calls GetBankAddress, GetAmountText and DrawMICRLine. GetAmountText gets its words from
 * ConvertCurrencyToEnglish, which splits the dollars into three-digit groups for ConvertHundreds,
 * ConvertTens and ConvertDigit. LoadSignatures downloads signature images and scales them into
 * _FirstSigner or _SecondSigner, so it must run before DrawCheck for signatures to appear.
 * DrawMICRLine and LoadSignatures read the _ckSet field, while DrawCheck uses its own freshly
 * loaded settings.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Drawing.Text;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Resources;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Text;
using Abstracts.AP;
using Abstracts.AP.Payments;
using Abstracts.General;
using APEmptyClasses.Functions;
using APFunctions;
using CaliberData;

namespace APCheckPrinting
{
    public class ImageFunctions
    {
        #region Module Level Variables

        /// <summary>
        /// Printed as "MMMM dd, yyyy", right-aligned near the top right of the check.
        /// </summary>
        private DateTime _CheckDate;
        /// <summary>
        /// Resolution in pixels per inch. DrawCheck uses it to convert a signature bitmap's size
        /// from the bitmap's own DPI, and passes it to VoidedCheckImage for pages after the first.
        /// </summary>
        private int _res = 304;
        /// <summary>
        /// Base height bound in LoadSignatures for a scaled signature; it is doubled when the first
        /// signer is the only signature and goes on the lower line.
        /// </summary>
        private int _MaxSigHeight = 43;
        /// <summary>
        /// Bounds of the drawn date. The right edge is fixed at x = 2475 rather than at the
        /// measured text end.
        /// </summary>
        private Rectangle _rectDate;
        private UserConnectionABS _AppConn;
        private PaymentABS _curPayment;
        private APInvoiceAbs _curInvoice;
        private CheckPageABS _curPage;
        /// <summary>
        /// Settings read by DrawMICRLine (MICR amount, double strike) and LoadSignatures
        /// (UpperSig). DrawCheck loads and uses a separate local copy.
        /// </summary>
        private CheckSettingsABS _ckSet;
        private APPayeeAbs _curPayee;
        private CheckImageClientABS _curClient;
        private CheckImageAccountABS _curAccount;
        private CheckImageBankABS _curBank;
        private List<CheckPageABS> _CheckPages;
        /// <summary>
        /// DrawCheck replaces _CheckNumber with a payment-type label or an empty string. Only an
        /// all-digit value, including the empty string, leads to a MICR line.
        /// </summary>
        private string _CheckNumber = "", _CheckMemo = "";
        private decimal _CheckAmount = 0.0m;

        /// <summary>
        /// Filled from the embedded "micrenc.ttf" resource by InitializeObjects.
        /// </summary>
        private PrivateFontCollection pfc;
        /// <summary>
        /// Font that DrawMICRLine draws the MICR string with.
        /// </summary>
        private Font micrFont;

        /// <summary>
        /// These fonts are built once per instance and shared by all drawing and measuring calls.
        /// The FontFamily(string) constructor throws ArgumentException if a named family is not
        /// installed, so construction fails on a machine without Arial, OCRb, Tahoma or Microsoft
        /// Sans Serif.
        /// </summary>
        private Font fntClientName = new Font(new FontFamily("Arial"), 12, FontStyle.Bold);
        private Font fntClientPhone = new Font(new FontFamily("Arial"), 10, FontStyle.Regular);
        private Font fntClientAddress = new Font(new FontFamily("Arial"), 10, FontStyle.Regular);
        private Font fntCheckNumber = new Font(new FontFamily("OCRb"), 18, FontStyle.Regular);
        private Font fntDate = new Font(new FontFamily("Tahoma"), 12, FontStyle.Regular);
        private Font fntAddressee = new Font(new FontFamily("Tahoma"), 16, FontStyle.Regular);
        private Font fntAmount = new Font(new FontFamily("OCRb"), 12, FontStyle.Bold);
        private Font fntAmountText = new Font(new FontFamily("OCRb"), 12, FontStyle.Bold);
        private Font fntMailingAddress = new Font(new FontFamily("Microsoft Sans Serif"), 12, FontStyle.Regular);
        private Font fntMemo = new Font(new FontFamily("Arial"), 10, FontStyle.Regular);
        private Font fntHeader = new Font(new FontFamily("Arial"), 10, FontStyle.Regular);
        private Font fntRows = new Font(new FontFamily("Arial"), 8, FontStyle.Regular);

        private bool _UseOfficialAddress = false;
        /// <summary>
        /// DrawCheck draws _ClientLogo only when the Logo setting is on. LoadSignatures fills
        /// _FirstSigner and _SecondSigner.
        /// </summary>
        private Bitmap _ClientLogo, _FirstSigner, _SecondSigner;
        private string _ClientBillingPhone = "", _ClientMailingPhone = "";


        /// <summary>
        /// _BankAddress feeds GetBankAddress. _PayeeAddress is drawn through its ToString under the
        /// payee name when the Address setting is on.
        /// </summary>
        private AddressABS _ClientBillingAddress, _ClientMailingAddress, _BankAddress, _PayeeAddress;

        #region Import Font Files
        /// <summary>
        /// GDI call that installs font bytes from memory for the process; pcFonts receives the
        /// number of fonts installed.
        /// </summary>
        [DllImport("Gdi32.dll")]
        private static extern IntPtr AddFontMemResourceEx(IntPtr pbFont, int cbFont, int pdv, ref int pcFonts);

        #endregion Import Font Files

        #endregion Module Level Variables

        #region Constructor

        /// <summary>
        /// Builds the user connection from the supplied credentials and connection type. CData
        /// rebuilds a data accessor from it on each call.
        /// </summary>
        public ImageFunctions(string sConnectionString, string sWSURL, AlmeVo.Enums.ConnectionTypes eConnType, string sUsername, string sPassword, int iUserID, string sDisplayName)
        {
            var ecc = new CreateEmptyClass();
            _AppConn = ecc.CreateNewUserConnection(sConnectionString, sWSURL, (int)eConnType, iUserID, sUsername, sPassword, sDisplayName);
        }

        /// <summary>
        /// Returns a new CaliberData.Data per call, built from the stored connection's string, URL,
        /// type, user ID and credentials.
        /// </summary>
        private Data CData()
        {
            return new CaliberData.Data(_AppConn.ConnectionString, _AppConn.WebServiceUrl, (AlmeVo.Enums.ConnectionTypes)_AppConn.ConnectionType, _AppConn.UserID, _AppConn.Username, _AppConn.Password);
        }

        /// <summary>
        /// Loads the embedded MICR font file into pfc through GetFont.
        /// </summary>
        private void InitializeObjects()
        {
            pfc = GetFont(new string[] { "micrenc.ttf" });
        }

        public PrivateFontCollection GetFont(string[] FontResource)
        {
            var assname = Assembly.GetExecutingAssembly().GetName().Name.ToString();
            Stream fontstream;
            var pfc = new PrivateFontCollection();
            for (int i = 0, loopTo = FontResource.GetUpperBound(0); i <= loopTo; i++)
            {
                fontstream = Assembly.GetExecutingAssembly().GetManifestResourceStream(assname + "." + FontResource[i]);
                // The buffer is one byte longer than the stream. Convert.ToInt32 throws
                // OverflowException on a stream longer than int.MaxValue, and the checked add
                // throws at exactly int.MaxValue.
                var fontdata = new byte[checked(Convert.ToInt32(fontstream.Length) + 1)];
                fontstream.Read(fontdata, 0, (int)fontstream.Length);
                // The allocation covers the full buffer (1 byte per element), including the extra
                // trailing byte, and that same length is passed to both font calls.
                var fontptr = Marshal.AllocHGlobal(Marshal.SizeOf(typeof(byte)) * fontdata.Length);
                Marshal.Copy(fontdata, 0, fontptr, fontdata.Length);
                pfc.AddMemoryFont(fontptr, fontdata.Length);
                int dummy = 1;
                AddFontMemResourceEx(fontptr, fontdata.Length, 0, ref dummy);
                Marshal.FreeHGlobal(fontptr);
            }

            return pfc;
        }

        #endregion Constructor

        #region Private Functions

        // Checks Only. Purchase Orders use only the webservice.
        private void DrawCheck()
        {
            // Resolves the payment type in order: the payment if present, else the invoice
            // details, else Check. The branches below map that type to the text drawn where the
            // check number goes. ManualCheck, Check and TBD blank it; other listed types get a
            // label. A type not listed leaves _CheckNumber unchanged.
            AlmeVo.Enums.PaymentTypes ptType = AlmeVo.Enums.PaymentTypes.Check;
            if ((_curPayment != null))
            {
                ptType = _curPayment.PaymentType;
            }
            else if ((_curInvoice != null))
            {
                ptType = _curInvoice.InvoiceDetails.PaymentType;
            }

            if ((int)ptType == (int)AlmeVo.Enums.PaymentTypes.ManualCheck)
            {
                _CheckNumber = "";
            }
            else if ((int)ptType == (int)AlmeVo.Enums.PaymentTypes.Check)
            {
                _CheckNumber = "";
            }
            else if ((int)ptType == (int)AlmeVo.Enums.PaymentTypes.CreditMemoApplied)
            {
                _CheckNumber = "Credit Memo Applied";
            }
            else if ((int)ptType == (int)AlmeVo.Enums.PaymentTypes.TBD)
            {
                _CheckNumber = "";
            }
            else if ((int)ptType == (int)AlmeVo.Enums.PaymentTypes.Online)
            {
                _CheckNumber = "On-Line";
            }
            else if ((int)ptType == (int)AlmeVo.Enums.PaymentTypes.ACH)
            {
                _CheckNumber = "ACH";
            }
            else if ((int)ptType == (int)AlmeVo.Enums.PaymentTypes.API)
            {
                _CheckNumber = "API";
            }
            else if ((int)ptType == (int)AlmeVo.Enums.PaymentTypes.Cash)
            {
                _CheckNumber = "Cash";
            }
            else if ((int)ptType == (int)AlmeVo.Enums.PaymentTypes.CashiersCheck)
            {
                _CheckNumber = "Cashiers Check";
            }
            else if ((int)ptType == (int)AlmeVo.Enums.PaymentTypes.CreditCard)
            {
                _CheckNumber = "Credit Card";
            }
            else if ((int)ptType == (int)AlmeVo.Enums.PaymentTypes.MoneyOrder)
            {
                _CheckNumber = "Money Order";
            }
            else if ((int)ptType == (int)AlmeVo.Enums.PaymentTypes.PayPal)
            {
                _CheckNumber = "PayPal";
            }
            else if ((int)ptType == (int)AlmeVo.Enums.PaymentTypes.WireTransfer)
            {
                _CheckNumber = "Wire Transfer";
            }

            // Check settings are reloaded for the current client on every draw. offset is
            // Dimensions × 15 clamped at 0 (Dimensions 2 gives 30), and it pushes most rows down.
            // lineHeight 42 is the vertical step between text rows.
            var ErrorClass = new CreateEmptyClass().GetEmptyErrorHelper();
            CheckSettingsABS ckSet = new LoadFunctionsBusiness(_AppConn).LoadCheckSettings(_curClient.ClientID, ErrorClass);
            int lineHeight = 42, offset = Math.Max(0, ckSet.Dimensions * 15);
            // The return address starts at x = 600 and at ReturnAddressTop. x is recomputed below
            // once it is known whether a logo is drawn.
            float x = 600, y = ckSet.ReturnAddressTop;

            // Nothing is drawn when the page has no check bitmap.
            if ((_curPage.Check.Image == null))
            {
                return;
            }

            // The whole bitmap is painted white first, so every draw starts from a blank check,
            // including the voided later pages.
            Graphics checkImageToTest = Graphics.FromImage((Image)_curPage.Check.Image);
            checkImageToTest.FillRectangle(Brushes.White, x: 0, y: 0, width: _curPage.Check.Image.Width, height: _curPage.Check.Image.Height);

            // Pages after the first get a voided check image in place of the bitmap, and nothing
            // else is drawn on them.
            if (_curPage.PageNumber > 1)
            {
                _curPage.Check.Image = _curPage.VoidedCheckImage(_res);
                return;
            }

            // Plain stock only: the return address block, bank block and check number are drawn
            // here because preprinted stock already carries them.
            if (!ckSet.UsePrePrintedCheckStock)
            {
                Bitmap logoImg = null;
                if (ckSet.Logo)
                {
                    logoImg = _ClientLogo;
                }

                // The logo goes 75 px left of ReturnAddressLeft, and the text then starts at 600 −
                // (150 − ReturnAddressLeft) = 450 + ReturnAddressLeft. For example, a left of 150
                // puts the logo at 75 and the text at 600.
                if (ckSet.Logo & (logoImg != null))
                {
                    checkImageToTest.DrawImage((Image)logoImg, x: ckSet.ReturnAddressLeft - 75, y: y);
                    x = 600 - (150 - ckSet.ReturnAddressLeft);
                }
                else
                {
                    // Without a logo, the text starts at ReturnAddressLeft.
                    x = 150;
                    x = ckSet.ReturnAddressLeft;
                }

                string AccountName = "";
                // UseName picks AccountName; otherwise OtherName is shown.
                if (_curAccount.UseName)
                {
                    AccountName = _curAccount.AccountName;
                }
                else
                {
                    AccountName = _curAccount.OtherName;
                }

                string phoneNum = "";
                string address1 = "", address2 = "", city = "", state = "", zip = "";
                phoneNum = _ClientBillingPhone;
                address1 = _ClientBillingAddress.Address1;
                address2 = _ClientBillingAddress.Address2;
                city = _ClientBillingAddress.City;
                state = _ClientBillingAddress.State;
                zip = _ClientBillingAddress.Zip;
                if (_UseOfficialAddress)
                {
                    phoneNum = _ClientBillingPhone;
                    address1 = _ClientBillingAddress.Address1;
                    address2 = _ClientBillingAddress.Address2;
                    city = _ClientBillingAddress.City;
                    state = _ClientBillingAddress.State;
                    zip = _ClientBillingAddress.Zip;
                }

                // find the widest return address item
                float wide = checkImageToTest.MeasureString(_curClient.CheckName, fntClientName, _curPage.Check.Image.Width).Width;
                wide = Math.Max(wide, checkImageToTest.MeasureString(AccountName, fntClientPhone, _curPage.Check.Image.Width).Width);
                wide = Math.Max(wide, checkImageToTest.MeasureString(phoneNum, fntClientPhone, _curPage.Check.Image.Width).Width);
                wide = Math.Max(wide, checkImageToTest.MeasureString(address1, fntClientAddress, _curPage.Check.Image.Width).Width);
                wide = Math.Max(wide, checkImageToTest.MeasureString(address2, fntClientAddress, _curPage.Check.Image.Width).Width);
                wide = Math.Max(wide, checkImageToTest.MeasureString(city + ", " + state + "  " + zip, fntClientAddress, _curPage.Check.Image.Width).Width);

                // x1, x2 and x3 are the left edges of the lines. When centering, each line is
                // shifted right by half the gap between its width and the widest line. For
                // example, with x = 600, wide = 400 and a 300 px line, the line starts at 650.
                double x1 = x, x2 = x, x3 = x;

                // After the client name, y jumps to ReturnAddressTop + 70 (Dimensions > 0) or +
                // 55, minus offset. If the name is not shown, y stays at ReturnAddressTop, so the
                // following lines move up.
                if (ckSet.ClientName)
                {
                    x1 = ckSet.Center ? x + (wide - checkImageToTest.MeasureString(_curClient.CheckName, fntClientName, _curPage.Check.Image.Width).Width) / 2d : x;
                    checkImageToTest.DrawString(_curClient.CheckName, fntClientName, Brushes.Black, (float)x1, y: y);
                    int tempy = 0;
                    if (ckSet.Dimensions > 0)
                    {
                        tempy = 70;
                    }
                    else
                    {
                        tempy = 55;
                    }

                    y = ckSet.ReturnAddressTop + tempy - offset;
                }

                // The account name line is drawn only when the account enables it and the name is
                // not blank; it advances y by one line.
                if (_curAccount.ShowAccountName && AccountName.Trim() != "")
                {
                    x1 = ckSet.Center ? x + (wide - checkImageToTest.MeasureString(AccountName, fntClientPhone, _curPage.Check.Image.Width).Width) / 2d : x;
                    checkImageToTest.DrawString(AccountName, fntClientPhone, Brushes.Black, (float)x1, y: y);
                    y += lineHeight;
                }

                if (ckSet.Phone)
                {
                    x1 = ckSet.Center ? x + (wide - checkImageToTest.MeasureString(phoneNum, fntClientPhone, _curPage.Check.Image.Width).Width) / 2d : x;
                    checkImageToTest.DrawString(phoneNum, fntClientPhone, Brushes.Black, (float)x1, y: y);
                    y += lineHeight;
                }

                string addLine1, addLine2, addLine3;
                addLine1 = address1;
                addLine2 = address2;
                addLine3 = city + ", " + state + "  " + zip;
                // In the centered case all three address lines are measured separately. In the
                // uncentered case only x1 is set, and x2 and x3 keep their starting value of x,
                // which gives the same left edge.
                if (ckSet.Center)
                {
                    x1 = ckSet.Center ? x + (wide - checkImageToTest.MeasureString(addLine1, fntClientAddress, _curPage.Check.Image.Width).Width) / 2d : x;
                    x2 = ckSet.Center ? x2 + (wide - checkImageToTest.MeasureString(addLine2, fntClientAddress, _curPage.Check.Image.Width).Width) / 2d : x;
                    x3 = ckSet.Center ? x3 + (wide - checkImageToTest.MeasureString(addLine3, fntClientAddress, _curPage.Check.Image.Width).Width) / 2d : x;
                }
                else
                {
                    x1 = x;
                }

                // When Address2 is empty, the city/state/zip line is drawn at y + lineHeight, on
                // the row the blank second line would occupy, so no gap appears.
                int hSkew = lineHeight;
                if (addLine2 == "")
                {
                    hSkew = 0;
                }

                checkImageToTest.DrawString(addLine1, fntClientAddress, Brushes.Black, (float)x1, y: y);
                checkImageToTest.DrawString(addLine2, fntClientAddress, Brushes.Black, (float)x2, y: y + lineHeight);
                checkImageToTest.DrawString(addLine3, fntClientAddress, Brushes.Black, (float)x3, y: y + lineHeight + hSkew);

                // The bank block is centered on x = 1635 and starts at 75 − offset. It starts one
                // line lower when the client address has a second line.
                x = 1635f;
                y = 75 - offset;
                if (addLine2 != "")
                {
                    y += lineHeight;
                }

                // Each bank line is centered by subtracting half its measured width from 1635.
                // Each line that is drawn advances y by lineHeight, so skipped lines leave no gap.
                if (_curBank != null)
                {
                    checkImageToTest.DrawString(_curBank.Name, new Font(new FontFamily("Arial"), 7, FontStyle.Bold), Brushes.Black, x - checkImageToTest.MeasureString(_curBank.Name, new Font(new FontFamily("Arial"), 7, FontStyle.Bold), _curPage.Check.Image.Width).Width / 2f, y: y);
                    y += lineHeight;
                    string bankAddr1 = "", bankAddr2 = "";

                    // Fills two display lines from _BankAddress.
                    GetBankAddress(ref bankAddr1, ref bankAddr2);

                    if (bankAddr1 != "" & _curAccount.ShowBankAddress)
                    {
                        checkImageToTest.DrawString(bankAddr1, new Font(new FontFamily("Arial"), 7, FontStyle.Regular), Brushes.Black, x - checkImageToTest.MeasureString(bankAddr1, new Font(new FontFamily("Arial"), 7, FontStyle.Regular), _curPage.Check.Image.Width).Width / 2f, y: y);
                        y += lineHeight;
                    }

                    if (bankAddr2 != "" & _curAccount.ShowBankAddress)
                    {
                        checkImageToTest.DrawString(bankAddr2, new Font(new FontFamily("Arial"), 7, FontStyle.Regular), Brushes.Black, x - checkImageToTest.MeasureString(bankAddr2, new Font(new FontFamily("Arial"), 7, FontStyle.Regular), _curPage.Check.Image.Width).Width / 2f, y: y);
                        y += lineHeight;
                    }

                    if (_curBank.CheckBranchIdentifier != "" & _curAccount.ShowLocation)
                    {
                        checkImageToTest.DrawString(_curBank.CheckBranchIdentifier, new Font(new FontFamily("Arial"), 7, FontStyle.Regular), Brushes.Black, x - checkImageToTest.MeasureString(_curBank.CheckBranchIdentifier, new Font(new FontFamily("Arial"), 7, FontStyle.Regular), _curPage.Check.Image.Width).Width / 2f, y: y);
                        y += lineHeight;
                    }

                    if (_curBank.CheckFractional != "" & _curAccount.ShowFractional)
                    {
                        checkImageToTest.DrawString(_curBank.CheckFractional, new Font(new FontFamily("Arial"), 7, FontStyle.Regular), Brushes.Black, x - checkImageToTest.MeasureString(_curBank.CheckFractional, new Font(new FontFamily("Arial"), 7, FontStyle.Regular), _curPage.Check.Image.Width).Width / 2f, y: y);
                        y += lineHeight;
                    }
                }

                // The check number (or label) is right-aligned 75 px from the right edge, in dark
                // red, on the top row.
                y = 75 - offset;
                float tmpX = _curPage.Check.Image.Width - 75;
                x = tmpX - checkImageToTest.MeasureString(_CheckNumber, fntCheckNumber, _curPage.Check.Image.Width).Width;
                checkImageToTest.DrawString(_CheckNumber, fntCheckNumber, Brushes.DarkRed, x, y);
            }

            // The date row is at y = 245, or 190 when Dimensions > 0. It is not shifted by offset.
            // The text is right-aligned 75 px from the right edge on both stock types.
            y = 245f;
            if (ckSet.Dimensions > 0)
            {
                y = 190f;
            }

            float tempValue = _curPage.Check.Image.Width - 75;
            x = tempValue - checkImageToTest.MeasureString(_CheckDate.ToString("MMMM dd, yyyy"), fntDate, _curPage.Check.Image.Width).Width;
            _rectDate = new Rectangle((int)x, (int)y, 2475 - (int)x, (int)checkImageToTest.MeasureString(_CheckDate.ToString("MMMM dd, yyyy"), fntDate, _curPage.Check.Image.Width).Height);

            checkImageToTest.DrawString(_CheckDate.ToString("MMMM dd, yyyy"), fntDate, Brushes.Black, x, y);

            // The upper signature is scaled to _res: a 300 px wide bitmap at 96 DPI becomes 300 ×
            // 304 / 96 = 950 px. It is placed with its right edge at width − 75 and its bottom at
            // 710 + offset, plus 75 on preprinted stock.
            if (ckSet.UpperSig && (_FirstSigner != null))
            {
                int tmpOffset = 0;
                if (ckSet.UsePrePrintedCheckStock)
                {
                    tmpOffset = 75;
                }

                checkImageToTest.DrawImage((Image)_FirstSigner, _curPage.Check.Image.Width - 75 - _FirstSigner.Width * _res / _FirstSigner.HorizontalResolution, 710 + offset + tmpOffset - _FirstSigner.Height * _res / _FirstSigner.VerticalResolution);
            }

            // The lower line takes the second signer when the upper line is in use. Otherwise the
            // first signer moves down to the lower line, with its bottom at 855 + offset.
            if (ckSet.LowerSig)
            {
                if (ckSet.UpperSig)
                {
                    if (_SecondSigner != null)
                    {
                        checkImageToTest.DrawImage((Image)_SecondSigner, _curPage.Check.Image.Width - 75 - _SecondSigner.Width * _res / _SecondSigner.HorizontalResolution, 855 + offset - _SecondSigner.Height * _res / _SecondSigner.VerticalResolution);
                    }
                }
                else if (_FirstSigner != null)
                {
                    checkImageToTest.DrawImage((Image)_FirstSigner, _curPage.Check.Image.Width - 75 - _FirstSigner.Width * _res / _FirstSigner.HorizontalResolution, 855 + offset - _FirstSigner.Height * _res / _FirstSigner.VerticalResolution);
                }
            }

            // PAY TO THE ORDER OF - Addressee
            int i = 385;
            // i is the base row for the payee and numeric amount: 385, or 330 when Dimensions > 0,
            // each plus offset below.
            if (ckSet.Dimensions > 0)
            {
                i = 330;
            }

            // The "PAY TO THE / ORDER OF" caption is printed only on plain stock, two rows
            // starting at x = 75.
            if (!ckSet.UsePrePrintedCheckStock)
            {
                x = 75;
                y = i + offset;
                checkImageToTest.DrawString("PAY TO THE", new Font("Microsoft Sans Serif", 10, FontStyle.Regular), Brushes.Black, x, y);
                checkImageToTest.DrawString("ORDER OF", new Font("Microsoft Sans Serif", 10, FontStyle.Regular), Brushes.Black, x, y + lineHeight);
            }

            // The payee position can be adjusted by settings. AddresseeUpDown is negated, so a
            // positive value moves the name up. UpperCase affects only this line, not the
            // mailing-address copy of the name.
            x = 380 + ckSet.AddresseeLeftRight;
            y = i + offset + ckSet.AddresseeUpDown * -1;
            string payeeDisplayName = _curPayee.DisplayName;
            if (ckSet.PayeeUpperCase)
            {
                payeeDisplayName = _curPayee.DisplayName.ToUpper();
            }

            checkImageToTest.DrawString(payeeDisplayName, fntAddressee, Brushes.Black, x, y);

            // Check Amount

            {
                // The numeric amount is formatted "0.00" and right-aligned at width − 75. It drops
                // 32 px on preprinted stock.
                var withBlock = checkImageToTest;
                tempValue = _curPage.Check.Image.Width - 75;
                x = tempValue - withBlock.MeasureString(_CheckAmount.ToString("0.00"), fntAmount, _curPage.Check.Image.Width).Width;
                int OPS;
                if (ckSet.UsePrePrintedCheckStock)
                {
                    OPS = 32;
                }
                else
                {
                    OPS = 0;
                }

                y = i + offset + OPS;
                withBlock.DrawString(_CheckAmount.ToString("0.00"), fntAmount, Brushes.Black, x, y);
            }

            // Returns the words already padded with asterisks toward the 2330 px limit.
            string checkAmountText = GetAmountText(ckSet, _CheckAmount, ref checkImageToTest);

            Font cAmountTextFont = fntAmountText;

            // If the words are wider than 2330 px, the font is rebuilt 0.25 pt smaller per pass,
            // starting from the 12 pt amount font. The loop exits only once the text is under 2330
            // px and the size is still at least 4 pt.
            if (checkImageToTest.MeasureString(checkAmountText, fntAmountText, _curPage.Check.Image.Width).Width > 2330f)
            {
                do
                {
                    cAmountTextFont = new Font(new FontFamily(cAmountTextFont.FontFamily.Name), Convert.ToSingle(cAmountTextFont.Size - 0.25), cAmountTextFont.Style);
                    if (checkImageToTest.MeasureString(checkAmountText, cAmountTextFont, _curPage.Check.Image.Width).Width < 2330f && cAmountTextFont.Size >= 4f)
                    {
                        break;
                    }
                }
                while (true);
            }

            // The written amount row is 510, or 455 when Dimensions > 0, plus offset, moved up by
            // WrittenAmountUpDown. On preprinted stock the right edge sits 175 px further left,
            // and WrittenAmountLeftRight shifts it horizontally.
            int paythisamtY = 510;
            if (ckSet.Dimensions > 0)
            {
                paythisamtY = 455;
            }

            int OPS44;
            if (ckSet.UsePrePrintedCheckStock)
            {
                OPS44 = 175;
            }
            else
            {
                OPS44 = 0;
            }

            y = paythisamtY + offset + ckSet.WrittenAmountUpDown * -1;
            tempValue = _curPage.Check.Image.Width - 75 - OPS44;
            x = tempValue - checkImageToTest.MeasureString(checkAmountText, cAmountTextFont, _curPage.Check.Image.Width).Width + ckSet.WrittenAmountLeftRight;

            // Right anchor of the written amount, reused to right-align the void text under it.
            int thousandDollars = _curPage.Check.Image.Width - 75 - OPS44 + ckSet.WrittenAmountLeftRight;

            // Only rct.Bottom is read later, to place the void text below the written amount.
            RectangleF rct = new RectangleF(x, y: y, width: Convert.ToSingle(_curPage.Check.Image.Width - 75 - OPS44), height: checkImageToTest.MeasureString(checkAmountText, cAmountTextFont).Height);

            checkImageToTest.DrawString(checkAmountText, cAmountTextFont, Brushes.Black, x, y);

            // Adress
            if (ckSet.Address)
            {
                // The mailing address goes at x = 300 and y = 600 + offset: the payee name, with
                // the address text 50 px below it.
                x = 300;
                y = 600 + offset;
                checkImageToTest.DrawString(_curPayee.DisplayName, fntMailingAddress, Brushes.Black, x, y);
                checkImageToTest.DrawString(_PayeeAddress.ToString(), fntMailingAddress, Brushes.Black, x, y + 50f);
            }
            // Memo
            if (ckSet.Memo & _CheckMemo != "")
            {
                // The memo is printed at x = 75 and y = 820 + offset, and only when the setting is
                // on and the memo is non-empty.
                x = 75;
                y = 820 + offset;
                checkImageToTest.DrawString("MEMO:  " + _CheckMemo, fntMemo, Brushes.Black, x, y);
            }

            // Add customizable void after 90
            if (ckSet.VoidCheckAfter)
            {
                {
                    // Custom text replaces the default when it is non-empty. It is right-aligned 6
                    // px left of thousandDollars, and drawn lineHeight below a point 4 px under
                    // the written amount.
                    var withBlock = checkImageToTest;
                    string VCAText = "**Void After 90 Days**";
                    if (ckSet.VoidCheckAfterText != "")
                    {
                        VCAText = ckSet.VoidCheckAfterText;
                    }

                    Font VCAFont = new Font("Microsoft Sans Serif", 10, FontStyle.Regular);

                    x = (float)(thousandDollars - withBlock.MeasureString(VCAText, VCAFont).Width - 6d);
                    y = rct.Bottom + 4f;
                    withBlock.DrawString(VCAText, VCAFont, Brushes.Black, x, y + lineHeight);
                }
            }

            // The upper signature line runs from x = 1530 to width − 75 at 710 + offset, plus 75
            // on preprinted stock. That matches where the upper signature's bottom edge is placed.
            if (ckSet.UpperSigLine)
            {
                int OPS55;
                if (ckSet.UsePrePrintedCheckStock)
                {
                    OPS55 = 75;
                }
                else
                {
                    OPS55 = 0;
                }

                y = 710 + offset + OPS55;
                checkImageToTest.DrawLine(new Pen(Color.Black, 3), 1530f, y, _curPage.Check.Image.Width - 75, y);
            }

            // The lower signature line (855 + offset) and the MICR line are drawn only on plain
            // stock.
            if (!ckSet.UsePrePrintedCheckStock)
            {
                if (ckSet.LowerSigLine)
                {
                    y = 855 + offset;
                    checkImageToTest.DrawLine(new Pen(Color.Black, 3), 1530f, y, _curPage.Check.Image.Width - 75, y);
                }

                // Payment types that produce a text label skip the MICR line. A blank check number
                // passes, because All is true on an empty sequence.
                if (IsNumbers(_CheckNumber))
                {
                    DrawMICRLine(ref checkImageToTest);
                }
            }
        }

        /// <summary>
        /// Builds the MICR string with letters C, A and B as delimiters around the check number,
        /// routing number, account number and optional amount. It then draws the string
        /// right-aligned near the bottom of the check with micrFont.
        /// </summary>
        private void DrawMICRLine(ref Graphics g)
        {
            string checkMICRLine = "";
            int MICRx = 0;
            // The MICR baseline sits 110 px above the bottom edge of the bitmap.
            int MICRy = _curPage.Check.Image.Height - 110;

            {
                string acctNum = _curAccount.BankAccountNumber;
                string checkAmt = _CheckAmount.ToString("0.00");
                // Account numbers shorter than 12 characters are left-padded with spaces to 12;
                // longer ones are kept whole. The space removal below strips that padding again.
                if (acctNum.Length < 12)
                {
                    acctNum = "            " + acctNum;
                    acctNum = acctNum.Substring(acctNum.Length - 12);
                }

                // The amount is left-padded with zeros to exactly 10 characters, counting the
                // decimal point. For example, 123.45 becomes "0000123.45". A longer amount keeps
                // only its rightmost 10 characters.
                checkAmt = "0000000000" + checkAmt;
                checkAmt = checkAmt.Substring(checkAmt.Length - 10);
                // With no bank, the string stays empty, and an empty line is drawn at width − 94.
                var withBlock = _curBank;
                if (withBlock != null)
                {
                    if (withBlock.BankFormatID == (int)AlmeVo.Enums.BankFormatTypes.UnitedStates)
                    {
                        acctNum = acctNum.Replace("-", "").Replace(" ", "");
                        if (_ckSet.MICRAmount)
                        {
                            // The space run keeps the line length steady as the parts vary. With
                            // account "12345" (after stripping) and check "1001", the count is 6 −
                            // (5 − 12) − (4 − 6) = 15. A negative count makes the string
                            // constructor throw ArgumentOutOfRangeException.
                            checkMICRLine = "C" + _CheckNumber + "C A" + withBlock.CheckRoutingNumber + "A " + acctNum + "C" + new string(' ', 6 - (acctNum.Length - 12) - (_CheckNumber.Length - 6)) + "B" + checkAmt + "B";
                        }
                        else
                        {
                            // Without the amount, the same layout uses a base of 18 spaces, so
                            // that account "12345" and check "1001" give 27 spaces.
                            checkMICRLine = "C" + _CheckNumber + "C A" + withBlock.CheckRoutingNumber + "A " + acctNum + "C" + new string(' ', 18 - (acctNum.Length - 12) - (_CheckNumber.Length - 6));
                        }
                    }
                    else
                    {
                        // For every format other than UnitedStates, dashes in the account and
                        // routing numbers are written as "D" in the MICR string rather than
                        // removed.
                        acctNum = acctNum.Replace("-", "D").Replace(" ", "");
                        // Same layout as the United States branch, except that the routing
                        // number's dashes also become "D".
                        if (_ckSet.MICRAmount)
                        {
                            checkMICRLine = "C" + _CheckNumber + "C A" + withBlock.CheckRoutingNumber.Replace("-", "D") + "A " + acctNum + "C" + new string(' ', 6 - (acctNum.Length - 12) - (_CheckNumber.Length - 6)) + "B" + checkAmt + "B";
                        }
                        else
                        {
                            checkMICRLine = "C" + _CheckNumber + "C A" + withBlock.CheckRoutingNumber.Replace("-", "D") + "A " + acctNum + "C" + new string(' ', 18 - (acctNum.Length - 12) - (_CheckNumber.Length - 6));
                        }
                    }
                }
            }

            // The line is right-aligned by assuming 38 px per character. A 40-character line
            // starts at width − 94 − 1520.
            MICRx = _curPage.Check.Image.Width - 94 - checkMICRLine.Length * 38;

            g.DrawString(checkMICRLine, micrFont, Brushes.Black, MICRx, MICRy);
            // The double strike draws the same line again 1 px right and 1 px down.
            if (_ckSet.DoubleStrikeMICR)
            {
                g.DrawString(checkMICRLine, micrFont, Brushes.Black, MICRx + 1, MICRy + 1);
            }
        }

        /// <summary>
        /// Downloads the Signature column for an employee or client contact by ID, then scales it
        /// to fit a box maxSigWidth wide (width − 75 − 1530) and _MaxSigHeight × divBy tall. divBy
        /// is 2 when the first signer is placed alone on the lower line. An unlisted signer type
        /// downloads nothing and leaves the signer fields unchanged.
        /// </summary>
        private void LoadSignatures(int iSigOrder, int SignerID, AlmeVo.Enums.SignerTypes SignerType)
        {
            byte[] stuArray = default;
            bool bFileSaved = false;
            string errLocation = "";
            int divBy = 1;
            int maxSigWidth = _curPage.Check.Image.Width - 75 - 1530;

            if (iSigOrder == 1 & !_ckSet.UpperSig)
            {
                divBy = 2;
            }

            if (SignerType == AlmeVo.Enums.SignerTypes.Employee)
            {
                bFileSaved = CData().DownloadObject(ref stuArray, "Employees", "EmployeeID", "Signature", ref SignerID, ref errLocation);
            }
            else if (SignerType == AlmeVo.Enums.SignerTypes.ClientContact)
            {
                bFileSaved = CData().DownloadObject(ref stuArray, "ClientContacts", "ClientContactID", "Signature", ref SignerID, ref errLocation);
            }

            // Scaling runs only if the download reports success and returns a non-empty byte
            // array.
            if (bFileSaved & !(stuArray == null))
            {
                if (stuArray.Length > 0)
                {
                    var ms = new MemoryStream(stuArray.Length);
                    ms.Write(stuArray, 0, checked(stuArray.Length - 1));
                    var sourceImage = new Bitmap(ms);
                    decimal r = default;
                    Image.GetThumbnailImageAbort abort = null;
                    var callback = new IntPtr();
                    int toH = 0, toW = 0;
                    // r is height over width. Taller than the box ratio, the image is
                    // height-limited: toH = 43 × divBy × VerticalResolution / 96. Otherwise it is
                    // width-limited: toW = maxSigWidth × HorizontalResolution / 96. For example, a
                    // 600×100 image at 96 DPI against a 945 px box has r ≈ 0.167 > 43/945, so toH
                    // = 43 and toW = 258.
                    r = (decimal)sourceImage.Height / sourceImage.Width;

                    if (r > (decimal)_MaxSigHeight * divBy / maxSigWidth)
                    {
                        toH = checked(_MaxSigHeight * divBy * (int)sourceImage.VerticalResolution / 96);
                        toW = (int)Math.Round(toH / r);
                    }
                    else
                    {
                        toW = maxSigWidth * (int)sourceImage.HorizontalResolution / 96;
                        toH = (int)Math.Round(Convert.ToDouble(checked(toW * r)));
                    }

                    var newImage = new Bitmap(sourceImage.GetThumbnailImage(toW, toH, abort, callback));
                    // Order 1 fills _FirstSigner and order 2 fills _SecondSigner. Any other order
                    // discards the scaled image.
                    switch (iSigOrder)
                    {
                        case 1:
                            {
                                _FirstSigner = new Bitmap(newImage);
                                break;
                            }

                        case 2:
                            {
                                _SecondSigner = new Bitmap(newImage);
                                break;
                            }
                    }

                    ms.Close();
                    ms.Dispose();
                }
            }
        }

        public void GetBankAddress(ref string addr1, ref string addr2)
        {
            if (_BankAddress.Address2 != "" && _BankAddress.City == "" && _BankAddress.State == "" && _BankAddress.Zip == "" && _BankAddress.Country == "")
            {
                addr1 = _BankAddress.Address1;
                addr2 = _BankAddress.Address2;
                return;
            }
            else
            {
                var sb = new StringBuilder(_BankAddress.Address1);
                if (_BankAddress.Address2 != "")
                    sb.Append(", " + _BankAddress.Address2);
                addr1 = sb.ToString();

                var sb2 = new StringBuilder(_BankAddress.City);
                if (_BankAddress.State != "")
                    sb2.Append(", " + _BankAddress.State);
                if (_BankAddress.Zip != "")
                    sb2.Append("  " + _BankAddress.Zip);
                if (_BankAddress.Country != "" && _BankAddress.Country.ToLower() != "usa" && _BankAddress.Country.ToLower() != "united states" && _BankAddress.Country.ToLower() != "united states of america")
                    sb2.Append("  " + _BankAddress.Country);
                addr2 = sb2.ToString();
            }
        }

        /// <summary>
        /// Returns true for an empty string, because All finds no failing character.
        /// </summary>
        private bool IsNumbers(string s) => s.All(char.IsDigit);

        /// <summary>
        /// Builds the upper-case amount line as words plus " and NN/100 * DOLLARS". DOLLARS is
        /// dropped on preprinted stock. If the text fits under 2330 px, it adds asterisk padding
        /// until it fills the line.
        /// </summary>
        private string GetAmountText(CheckSettingsABS ckSet, decimal amt, ref Graphics g)
        {
            string sText = ConvertCurrencyToEnglish(amt);
            string sCents = "";
            // Convert.ToString uses the current culture, so a comma decimal separator gives a
            // single part and the "00/100" branch. For 1234.5, the parts are "1234" and "5", and
            // the cents become "50".
            string[] amts = Convert.ToString(amt).Split('.');
            string sAmount = "";
            string DictatedWord = "DOLLARS", DictatedWordCaps = "Dollars";
            if (ckSet.UsePrePrintedCheckStock)
            {
                DictatedWord = "";
                DictatedWordCaps = "";
            }

            if (amts.Length == 2)
            {
                if (amts[1].Length == 1)
                {
                    amts[1] += "0";
                }

                sCents = " and " + amts[1] + "/100 * " + DictatedWordCaps;
            }
            else
            {
                sCents = " and 00/100 * " + DictatedWord;
            }

            // A zero dollar amount produces no words, so "ZERO" is used.
            if (sText == "")
            {
                sText = "ZERO";
            }

            sAmount = (sText + sCents).ToUpper();
            int maximumLength;
            // The loop runs at least once when it is entered. On preprinted stock it appends "* "
            // until the width exceeds 2155 px (2330 − 175). On plain stock each pass inserts "* "
            // before DOLLARS, giving "* * DOLLARS" and so on, until the width exceeds 2330 px.
            if (g.MeasureString(sAmount, fntAmountText, _curPage.Check.Image.Width).Width < 2330f)
            {
                if (ckSet.UsePrePrintedCheckStock)
                {
                    maximumLength = 175;
                }
                else
                {
                    maximumLength = 0;
                }

                do
                {
                    if (ckSet.UsePrePrintedCheckStock)
                    {
                        sAmount = sAmount + "* ";
                    }
                    else
                    {
                        sAmount = sAmount.Replace("DOLLARS", "* DOLLARS");
                    }
                }
                while (g.MeasureString(sAmount, fntAmountText, _curPage.Check.Image.Width).Width <= 2330 - maximumLength);
            }

            return sAmount;
        }

        #region Number to English

        /// <summary>
        /// Formats the amount "0.00", drops the cents, and left-pads the dollars to a multiple of
        /// three digits: "1234" becomes "001234". It then names each group from the right. "234"
        /// gives "Two Hundred Thirty Four" with no scale word, because index 1 of BigWordList is
        /// null. "001" gives "One" plus " Thousand ". Groups of "000" are skipped, so 1000005 reads
        /// "One Million Five".
        /// </summary>
        private string ConvertCurrencyToEnglish(decimal decMyNumber)
        {
            string sMyCents = "";
            string sEnglish = "";
            string[] BigWordList = new string[10];
            BigWordList[2] = " Thousand ";
            BigWordList[3] = " Million ";
            BigWordList[4] = " Billion ";
            BigWordList[5] = " Trillion ";
            string sMyNumber = decMyNumber.ToString("0.00");
            int iDotPos = sMyNumber.IndexOf(".");
            if (iDotPos > 0)
            {
                sMyCents = sMyNumber.Substring(iDotPos + 1, 2);
                ConvertTens(sMyCents);
                sMyNumber = sMyNumber.Substring(0, iDotPos); // Rest the original value of the sMyNumber sans cents
            }

            // (Length + 2) / 3 × 3 rounds the length up to a multiple of three. For example, a
            // length of 4 gives 6 and a length of 3 stays 3.
            sMyNumber = sMyNumber.PadLeft((sMyNumber.Length + 2) / 3 * 3, '0');

            int c = 1;
            while (sMyNumber != "")
            {
                sMyCents = ConvertHundreds(sMyNumber.Substring(sMyNumber.Length - 3, 3));
                if (sMyCents != "")
                {
                    sEnglish = sMyCents + BigWordList[c] + sEnglish;
                }

                if (sMyNumber.Length > 3)
                {
                    sMyNumber = sMyNumber.Substring(0, sMyNumber.Length - 3);
                }
                else
                {
                    sMyNumber = "";
                }

                c = c + 1;
            }

            return sEnglish;
        }

        /// <summary>
        /// "000" gives an empty string. A non-zero hundreds digit adds "X Hundred ". A non-zero
        /// tens digit sends the last two digits to ConvertTens; otherwise only the units digit is
        /// named. For example, "305" gives "Three Hundred Five" and "045" gives "Forty Five". Trim
        /// removes the trailing space of results like "Two Hundred ".
        /// </summary>
        string ConvertHundreds(string sMyNumber)
        {
            string sEnglish = "";
            if (sMyNumber == "000")
            {
                return "";
            }

            if (sMyNumber.Substring(0, 1) != "0")
            {
                sEnglish = ConvertDigit(sMyNumber.Substring(0, 1)) + " Hundred ";
            }

            if (sMyNumber.Substring(1, 1) != "0")
            {
                sEnglish = sEnglish + ConvertTens(sMyNumber.Substring(1, 2));
            }
            else
            {
                sEnglish = sEnglish + ConvertDigit(sMyNumber.Substring(2, 1));
            }

            return sEnglish.Trim();
        }

        /// <summary>
        /// A leading "1" maps the pair to Ten through Nineteen. Otherwise the tens word keeps a
        /// trailing space and the units word is appended, so "40" gives "Forty " and "47" gives
        /// "Forty Seven". A leading "0" adds no tens word.
        /// </summary>
        string ConvertTens(string MyTens)
        {
            string MyResult = "";
            if (MyTens.Substring(0, 1) == "1") // If value between 10-19...
            {
                switch (MyTens ?? "")
                {
                    case "10":
                        {
                            MyResult = "Ten";
                            break;
                        }

                    case "11":
                        {
                            MyResult = "Eleven";
                            break;
                        }

                    case "12":
                        {
                            MyResult = "Twelve";
                            break;
                        }

                    case "13":
                        {
                            MyResult = "Thirteen";
                            break;
                        }

                    case "14":
                        {
                            MyResult = "Fourteen";
                            break;
                        }

                    case "15":
                        {
                            MyResult = "Fifteen";
                            break;
                        }

                    case "16":
                        {
                            MyResult = "Sixteen";
                            break;
                        }

                    case "17":
                        {
                            MyResult = "Seventeen";
                            break;
                        }

                    case "18":
                        {
                            MyResult = "Eighteen";
                            break;
                        }

                    case "19":
                        {
                            MyResult = "Nineteen";
                            break;
                        }
                }
            }
            else // If value between 20-99...
            {
                switch (MyTens.Substring(0, 1))
                {
                    case "2":
                        {
                            MyResult = "Twenty ";
                            break;
                        }

                    case "3":
                        {
                            MyResult = "Thirty ";
                            break;
                        }

                    case "4":
                        {
                            MyResult = "Forty ";
                            break;
                        }

                    case "5":
                        {
                            MyResult = "Fifty ";
                            break;
                        }

                    case "6":
                        {
                            MyResult = "Sixty ";
                            break;
                        }

                    case "7":
                        {
                            MyResult = "Seventy ";
                            break;
                        }

                    case "8":
                        {
                            MyResult = "Eighty ";
                            break;
                        }

                    case "9":
                        {
                            MyResult = "Ninety ";
                            break;
                        }
                }

                MyResult = MyResult + ConvertDigit(MyTens.Substring(1, 1));
            }

            return MyResult;
        }

        /// <summary>
        /// Maps "1" to "9" to their words. "0" and any other input give an empty string, so zero
        /// digits add nothing to the amount text.
        /// </summary>
        string ConvertDigit(string MyDigit)
        {
            string MyResult = "";
            switch (MyDigit ?? "")
            {
                case "1":
                    {
                        MyResult = "One";
                        break;
                    }

                case "2":
                    {
                        MyResult = "Two";
                        break;
                    }

                case "3":
                    {
                        MyResult = "Three";
                        break;
                    }

                case "4":
                    {
                        MyResult = "Four";
                        break;
                    }

                case "5":
                    {
                        MyResult = "Five";
                        break;
                    }

                case "6":
                    {
                        MyResult = "Six";
                        break;
                    }

                case "7":
                    {
                        MyResult = "Seven";
                        break;
                    }

                case "8":
                    {
                        MyResult = "Eight";
                        break;
                    }

                case "9":
                    {
                        MyResult = "Nine";
                        break;
                    }

                default:
                    {
                        MyResult = "";
                        break;
                    }
            }

            return MyResult;
        }

        #endregion Number to English

        #endregion Private Functions
    }
}
