/*
 * Represents a resident, built either fully from a data row or from its ResidentID alone, and
 * renders it as a Resident XML fragment. LoadBankAccounts and LoadCreditCards each take a table
 * holding rows for many residents and keep only those whose ResidentID text equals this
 * resident's, replacing any earlier list. The payment method lists are not part of the ToString
 * output.
 */
using DataLib;
using PayLeaseAPI.Classes.Response;
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using System.Security;

namespace PayLeaseAPI.Classes
{
    public class Resident
    {
        public string ResidentID { get; set; }
        public string PropertyID { get; set; }
        public string FirstName { get; set; }
        public string LastName { get; set; }
        public string StreetAddress { get; set; }
        public string City { get; set; }
        public string State { get; set; }
        public string PostalCode { get; set; }
        public string Phone { get; set; }
        public decimal Amount { get; set; }
        public bool Hold { get; set; }
        public string Unit { get; set; }
        public string SecondaryResidentID { get; set; }
        public bool GenerateRegistrationUrl { get; set; }

        /// <summary>
        /// Null until the matching Load method runs; no constructor creates these lists.
        /// </summary>
        public List<CreditCard> CreditCards { get; set; }
        public List<BankAccount> BankAccounts { get; set; }

        /// <summary>
        /// Template filled by ToString; string values are XML-escaped.
        /// </summary>
        private string _xml = "<Resident>" +
                                "<ResidentID>[RESIDENTID]</ResidentID>" +
                                "<PropertyID>[PROPERTYID]</PropertyID>" +
                                "<FirstName>[FIRSTNAME]</FirstName>" +
                                "<LastName>[LASTNAME]</LastName>" +
                                "<StreetAddress>[STREETADDRESS]</StreetAddress>" +
                                "<City>[CITY]</City>" +
                                "<State>[STATE]</State>" +
                                "<PostalCode>[POSTALCODE]</PostalCode>" +
                                "<Phone>[PHONE]</Phone>" +
                                "<Amount>[AMOUNT]</Amount>" +
                                "<Hold>[HOLD]</Hold>" +
                                "<Unit>[UNIT]</Unit>" +
                                "<SecondaryResidentID>[SECONDARYRESIDENTID]</SecondaryResidentID>" +
                                "<GenerateRegistrationUrl>[GENERATEREGISTRATIONURL]</GenerateRegistrationUrl>" +
                              "</Resident>";

        public override string ToString()
        {
            // Amount uses the invariant culture so the decimal separator is always a point, e.g.
            // 1250.5 renders as 1250.5 under any locale; the flags render as TRUE or FALSE, and a
            // null string leaves its element empty.
            return _xml.Replace("[RESIDENTID]", SecurityElement.Escape(ResidentID)).Replace("[PROPERTYID]", SecurityElement.Escape(PropertyID)).Replace("[FIRSTNAME]", SecurityElement.Escape(FirstName))
                .Replace("[LASTNAME]", SecurityElement.Escape(LastName)).Replace("[STREETADDRESS]", SecurityElement.Escape(StreetAddress)).Replace("[CITY]", SecurityElement.Escape(City)).Replace("[STATE]", SecurityElement.Escape(State))
                .Replace("[POSTALCODE]", SecurityElement.Escape(PostalCode)).Replace("[PHONE]", SecurityElement.Escape(Phone)).Replace("[AMOUNT]", Amount.ToString(CultureInfo.InvariantCulture)).Replace("[HOLD]", Hold ? "TRUE" : "FALSE")
                .Replace("[UNIT]", SecurityElement.Escape(Unit)).Replace("[SECONDARYRESIDENTID]", SecurityElement.Escape(SecondaryResidentID)).Replace("[GENERATEREGISTRATIONURL]", GenerateRegistrationUrl ? "TRUE" : "FALSE");
        }

        /// <summary>
        /// With bForPaymentMethodsOnly set, only ResidentID is read, so the row needs just that
        /// column and everything else keeps its default; otherwise every column except PropertyID
        /// must exist or indexing throws ArgumentException.
        /// </summary>
        public Resident(DataRow dr, bool bForPaymentMethodsOnly = false)
        {
            this.ResidentID = xNull.sNull(dr["ResidentID"]);
            if (!bForPaymentMethodsOnly)
            {
                if (dr.Table.Columns.Contains("PropertyID"))
                {
                    this.PropertyID = xNull.sNull(dr["PropertyID"]);
                }
                this.FirstName = xNull.sNull(dr["FirstName"]);
                this.LastName = xNull.sNull(dr["LastName"]);
                this.StreetAddress = xNull.sNull(dr["StreetAddress"]);
                this.City = xNull.sNull(dr["City"]);
                this.State = xNull.sNull(dr["State"]);
                this.PostalCode = xNull.sNull(dr["PostalCode"]);
                this.Phone = xNull.sNull(dr["Phone"]);
                this.Amount = xNull.decNull(dr["Amount"]);
                this.Hold = xNull.bNull(dr["Hold"]);
                this.Unit = xNull.sNull(dr["Unit"]);
                this.SecondaryResidentID = xNull.sNull(dr["SecondaryResidentID"]);
                this.GenerateRegistrationUrl = xNull.bNull(dr["GenerateRegistrationUrl"]);
            }
        }

        public Resident()
        {

        }

        /// <summary>
        /// Reuses the list after clearing it, so calling twice gives the same contents in table
        /// order. Matching is ordinal string equality on ResidentID, so "A1" and "a1" count as
        /// different residents.
        /// </summary>
        public void LoadBankAccounts(DataTable bas)
        {
            if (BankAccounts == null)
            {
                BankAccounts = new List<BankAccount>();
            }
            BankAccounts.Clear();
            foreach (DataRow ba in bas.Rows)
            {
                if (xNull.sNull(ba["ResidentID"]) == this.ResidentID)
                {
                    BankAccounts.Add(new BankAccount(ba));
                }
            }
        }

        /// <summary>
        /// Same filtering as LoadBankAccounts, applied to credit card rows.
        /// </summary>
        public void LoadCreditCards(DataTable ccs)
        {
            if (CreditCards == null)
            {
                CreditCards = new List<CreditCard>();
            }
            CreditCards.Clear();
            foreach (DataRow cc in ccs.Rows)
            {
                if (xNull.sNull(cc["ResidentID"]) == this.ResidentID)
                {
                    CreditCards.Add(new CreditCard(cc));
                }
            }
        }

    }
}
