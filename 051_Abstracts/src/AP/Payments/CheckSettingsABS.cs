/*
 * Layout settings for a printed check: which elements to draw, a font for each text element,
 * position offsets for a few blocks, header and row text, and void options. It is a concrete
 * holder with no logic and no equality override, so instances compare by reference.
 */
namespace Abstracts.AP.Payments
{
    public class CheckSettingsABS
    {
        
        public int CheckSettingID { get; set; }
        public string Name { get; set; } = "";
        public bool IsDefault { get; set; }
        public int Position { get; set; }
        public int Dimensions { get; set; }
        public int DY { get; set; }
        public bool Logo { get; set; } 
        public bool ClientName { get; set; } 
        public bool Phone { get; set; }
        public bool UpperSigLine { get; set; }
        public bool LowerSigLine { get; set; }
        public bool UpperSig { get; set; } 
        public bool LowerSig { get; set; } 
        public bool Center { get; set; }
        public bool MICRAmount { get; set; } 
        public bool Memo { get; set; } 
        public bool Address { get; set; }
        public bool PayeeUpperCase { get; set; }
       
        /// <summary>
        /// Each text element has a name, size and style triple. Names start empty, sizes at 8 and
        /// styles at 0, so settings built without loading stored values carry no font name.
        /// </summary>
        public string ClientNameFontName { get; set; } = "";
        public decimal ClientNameFontSize { get; set; } = new decimal(8);
        public int ClientNameFontStyle { get; set; }
        public string ClientPhoneFontName { get; set; } = "";
        public decimal ClientPhoneFontSize { get; set; } = new decimal(8);
        public int ClientPhoneFontStyle { get; set; }
        public string ClientAddressFontName { get; set; } = "";
        public decimal ClientAddressFontSize { get; set; } = new decimal(8);
        public int ClientAddressFontStyle { get; set; }
        public string CheckNumberFontName { get; set; } = "";
        public decimal CheckNumberFontSize { get; set; } = new decimal(8);
        public int CheckNumberFontStyle { get; set; }
        public string DateFontName { get; set; } = "";
        public decimal DateFontSize { get; set; } = new decimal(8);
        public int DateFontStyle { get; set; }
        public string AddresseeFontName { get; set; } = "";
        public decimal AddresseeFontSize { get; set; } = new decimal(8);
        public int AddresseeFontStyle { get; set; }
        public string AmountFontName { get; set; } = "";
        public decimal AmountFontSize { get; set; } = new decimal(8);
        public int AmountFontStyle { get; set; }
        public string AmountTextFontName { get; set; } = "";
        public decimal AmountTextFontSize { get; set; } = new decimal(8);
        public int AmountTextFontStyle { get; set; }
        public string MailingAddressFontName { get; set; } = "";
        public decimal MailingAddressFontSize { get; set; } = new decimal(8);
        public int MailingAddressFontStyle { get; set; }
        public string MemoFontName { get; set; } = "";
        public decimal MemoFontSize { get; set; } = new decimal(8);
        public int MemoFontStyle { get; set; }
        public string HeaderFontName { get; set; } = "";
        public decimal HeaderFontSize { get; set; } = new decimal(8);
        public int HeaderFontStyle { get; set; }
        public string RowsFontName { get; set; } = "";
        public decimal RowsFontSize { get; set; } = new decimal(8);
        public int RowsFontStyle { get; set; }
        /// <summary>
        /// The pre-printed stock and double-strike MICR switches start off, and the return address
        /// position starts at 0, 0.
        /// </summary>
        public bool UsePrePrintedCheckStock { get; set; }
        public int ReturnAddressLeft { get; set; }
        public int ReturnAddressTop { get; set; }
        public bool DoubleStrikeMICR { get; set; }
        
        /// <summary>
        /// Up/down and left/right offsets for the addressee and written amount blocks, all starting
        /// at 0.
        /// </summary>
        public int AddresseeUpDown { get; set; }
        public int AddresseeLeftRight { get; set; }
        public int WrittenAmountUpDown { get; set; }
        public int WrittenAmountLeftRight { get; set; }
        
        /// <summary>
        /// Headers and Rows start as empty strings rather than null, as does VoidCheckAfterText, so
        /// they can be read without null checks.
        /// </summary>
        public string Headers { get; set; } = "";
        public string Rows { get; set; } = "";
        /// <summary>
        /// VoidCheckAfterText pairs with the VoidCheckAfter switch.
        /// </summary>
        public bool VoidCheckAfter { get; set; }
        public string VoidCheckAfterText { get; set; } = "";

        //Voiding Fields
        public bool HasVoidFields { get; set; }
        
    }
}
