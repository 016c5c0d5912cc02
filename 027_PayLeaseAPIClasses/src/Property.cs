/*
 * Represents a property record filled from a data row and renders it as a Property XML fragment
 * with payment fields nested inside. The row constructor accepts tables that lack the optional
 * columns, while LoadPaymentFields and LoadResidents pull related rows from a DataSet through two
 * levels of id columns and replace the current lists. ToString fills a copy of a fixed template,
 * escaping each string value and appending one PaymentField fragment per list entry; Residents are
 * not rendered.
 */
using DataLib;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Security;

namespace PayLeaseAPI.Classes
{
    public class Property
    {
        public string PropertyID { get; set; }
        public string PropertyName { get; set; }
        public string StreetAddress { get; set; }
        public string City { get; set; }
        public string State { get; set; }
        public string PostalCode { get; set; }
        public string Phone { get; set; }
        public string Fax { get; set; }
        public string Email { get; set; }
        public int UnitCount { get; set; }
        public int FreqID { get; set; }
        public string LogoUrl { get; set; }
        public List<object> PaymentFields { get; set; }
        public List<object> Residents { get; set; }

        /// <summary>
        /// Template whose bracketed tokens are swapped for values by ToString; values are XML
        /// escaped before insertion.
        /// </summary>
        private string _xml = "<Property>" +
                                "<PropertyID>[PROPERTYID]</PropertyID>" +
                                "<PropertyName>[PROPERTYNAME]</PropertyName>" +
                                "<StreetAddress>[STREETADDRESS]</StreetAddress>" +
                                "<City>[CITY]</City>" +
                                "<State>[STATE]</State>" +
                                "<PostalCode>[POSTALCODE]</PostalCode>" +
                                "<Phone>[PHONE]</Phone>" +
                                "<Fax>[FAX]</Fax>" +
                                "<Email>[EMAIL]</Email>" +
                                "<UnitCount>[UNITCOUNT]</UnitCount>" +
                                "<FreqID>[FREQID]</FreqID>" +
                                "<LogoUrl>[LOGOURL]</LogoUrl>" +
                                "<PaymentFields>[PAYMENTFIELDS]</PaymentFields>" +
                              "</Property>";

        /// <summary>
        /// Renders into a fresh copy of _xml, so every call reflects the current property values.
        /// </summary>
        public override string ToString()
        {
            // SecurityElement.Escape turns <, >, &, quote and apostrophe into entities, so "A & B"
            // becomes "A &amp; B"; it returns null for null, and Replace with null removes the
            // token, so an unset field renders as an empty element.
            string xml = this._xml.Replace("[PROPERTYID]", SecurityElement.Escape(PropertyID)).Replace("[PROPERTYNAME]", SecurityElement.Escape(PropertyName)).Replace("[STREETADDRESS]", SecurityElement.Escape(StreetAddress)).Replace("[CITY]", SecurityElement.Escape(City)).Replace("[STATE]", SecurityElement.Escape(State)).Replace("[POSTALCODE]", SecurityElement.Escape(PostalCode)).Replace("[PHONE]", SecurityElement.Escape(Phone)).Replace("[FAX]", SecurityElement.Escape(Fax)).Replace("[EMAIL]", SecurityElement.Escape(Email)).Replace("[UNITCOUNT]", UnitCount.ToString()).Replace("[FREQID]", FreqID.ToString()).Replace("[LOGOURL]", SecurityElement.Escape(LogoUrl));
            // Per-entry template; each loop pass fills its own copy, so one field's values never
            // carry into the next.
            string paymentfieldxml = "<PaymentField>" +
                                    "<FieldName>[FIELDNAME]</FieldName>" +
                                    "<VarName>[VARNAME]</VarName>" +
                                    "<BankName>[BANKNAME]</BankName>" +
                                    "<BankAccountType>[BANKACCOUNTTYPE]</BankAccountType>" +
                                    "<BankAccountRouting>[BANKACCOUNTROUTING]</BankAccountRouting>" +
                                    "<BankAccountNumber>[BANKACCOUNTNUMBER]</BankAccountNumber>" +
                                  "</PaymentField>";
            // With an empty list this stays empty and the output contains an empty PaymentFields
            // element.
            string paymentfields = "";
            // The foreach casts every element to PaymentField, so the list must hold only that
            // type when this runs.
            foreach (Classes.PaymentField pf in PaymentFields)
            {
                string _pfx = paymentfieldxml;
                _pfx = _pfx.Replace("[FIELDNAME]", SecurityElement.Escape(pf.FieldName)).Replace("[VARNAME]", SecurityElement.Escape(pf.VarName)).Replace("[BANKNAME]", SecurityElement.Escape(pf.BankName)).Replace("[BANKACCOUNTTYPE]", SecurityElement.Escape(pf.BankAccountType)).Replace("[BANKACCOUNTROUTING]", SecurityElement.Escape(pf.BankAccountRouting)).Replace("[BANKACCOUNTNUMBER]", SecurityElement.Escape(pf.BankAccountNumber));
                paymentfields = paymentfields + _pfx;
            }
            // Inserted after all property tokens are replaced, so payment field text is never
            // scanned for property tokens.
            xml = xml.Replace("[PAYMENTFIELDS]", paymentfields);
            return xml;
        }

        /// <summary>
        /// Starts both lists empty so ToString can run before any load.
        /// </summary>
        public Property()
        {
            PaymentFields = new List<object>();
            Residents = new List<object>();
        }

        /// <summary>
        /// PropertyReferenceID, City, State and PostalCode columns are required, since indexing a
        /// missing column throws ArgumentException; every other column is read only if present and
        /// otherwise keeps its default of null or 0.
        /// </summary>
        public Property(DataRow dr)
        {
            this.PropertyID = xNull.sNull(dr["PropertyReferenceID"]);
            if (dr.Table.Columns.Contains("PropertyName")) {
                PropertyName = xNull.sNull(dr["PropertyName"]);
            }
            if (dr.Table.Columns.Contains("StreetAddress"))
            {
                StreetAddress = xNull.sNull(dr["StreetAddress"]);
            }
            // An Address column fills StreetAddress and wins over a StreetAddress column
            // because it is read afterwards.
            if (dr.Table.Columns.Contains("Address"))
            {
                StreetAddress = xNull.sNull(dr["Address"]);
            }
            City = xNull.sNull(dr["City"]);
            State = xNull.sNull(dr["State"]);
            PostalCode = xNull.sNull(dr["PostalCode"]);
            if (dr.Table.Columns.Contains("Phone"))
            {
                Phone = xNull.sNull(dr["Phone"]);
            }
            if (dr.Table.Columns.Contains("Fax"))
            {
                Fax = xNull.sNull(dr["Fax"]);
            }
            if (dr.Table.Columns.Contains("Email"))
            {
                Email = xNull.sNull(dr["Email"]);
            }
            if (dr.Table.Columns.Contains("UnitCount"))
            {
                UnitCount = xNull.iNull(dr["UnitCount"]);
            }
            if (dr.Table.Columns.Contains("FreqID"))
            {
                FreqID = xNull.iNull(dr["FreqID"]);
            }
            if (dr.Table.Columns.Contains("LogoUrl"))
            {
                LogoUrl = xNull.sNull(dr["LogoUrl"]);
            }
            PaymentFields = new List<object>();
            Residents = new List<object>();
        }

        /// <summary>
        /// Replaces rather than appends, so repeated calls do not duplicate entries; the DataSet
        /// must hold tables named PaymentFields and PaymentField. For prop_id 3 it selects rows
        /// matching "Property_Id = 3", then for each row's PaymentFields_Id, say 7, the
        /// PaymentField rows matching "PaymentFields_Id = 7".
        /// </summary>
        public void LoadPaymentFields(DataSet ds, int prop_id)
        {
            PaymentFields = new List<object>();
            foreach(DataRow pf in ds.Tables["PaymentFields"].Select("Property_Id = " + prop_id)){
                foreach (DataRow f in ds.Tables["PaymentField"].Select("PaymentFields_Id = " + xNull.iNull(pf["PaymentFields_Id"]))){
                    PaymentFields.Add(new PayLeaseAPI.Classes.Response.PaymentFieldResponse(f));
                }
            }
        }

        /// <summary>
        /// Same two-level walk over the Residents and Resident tables, linked by Property_Id and
        /// Residents_Id; the list is replaced each call.
        /// </summary>
        public void LoadResidents(DataSet ds, int prop_id)
        {
            Residents = new List<object>();
            foreach (DataRow r in ds.Tables["Residents"].Select("Property_Id = " + prop_id))
            {
                foreach (DataRow rx in ds.Tables["Resident"].Select("Residents_Id = " + xNull.iNull(r["Residents_Id"])))
                {
                    Residents.Add(new PayLeaseAPI.Classes.Response.ResidentResponse(rx));
                }
            }
        }

    }
}
