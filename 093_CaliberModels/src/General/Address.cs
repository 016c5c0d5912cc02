/*
 * Formats a postal address as display text, one line per part, skipping empty parts and their
 * separators, and showing the country only when it is not a United States name.
 */
using Abstracts.General;
using System.Text;

namespace Caliber.Models.General
{
    public class Address : AddressABS
    {

        public override string ToString()
        {
            StringBuilder oSBAddress = new StringBuilder();

            

            // The first line is Address1 then UnitNumber, joined by a comma only when both are
            // present.
            oSBAddress.Append(Address1);
            if (!string.IsNullOrEmpty(UnitNumber))
            {
                if (!string.IsNullOrEmpty(Address1)) oSBAddress.Append(", ");
                oSBAddress.Append(UnitNumber);
            }
            // The line break is added only when the first line has text, so an empty street line
            // leaves no blank line at the top.
            if (!string.IsNullOrEmpty(oSBAddress.ToString()))
                oSBAddress.Append("\r\n");

            if (!string.IsNullOrEmpty(Address2))
            {
                oSBAddress.Append(Address2);
                oSBAddress.Append("\r\n");
            }

            if (!string.IsNullOrEmpty(City))
            {
                oSBAddress.Append(City);
            }

            if (!string.IsNullOrEmpty(State))
            {
                if (!string.IsNullOrEmpty(City))
                    oSBAddress.Append(", ");
                oSBAddress.Append(State);
            }

            if (!string.IsNullOrEmpty(Zip))
            {
                if (!string.IsNullOrEmpty(City) || !string.IsNullOrEmpty(State))
                    oSBAddress.Append("  ");
                oSBAddress.Append(Zip);
            }

            // A trailing break is left when City, State and Zip are all empty; trimming its two
            // characters makes the text end on the last street line.
            if (oSBAddress.ToString().EndsWith("\r\n"))
                oSBAddress.Length -= 2;

            // Country names are compared in lower case, and an address that holds only a country
            // gives an empty string because the country is shown only after other text.
            if (!string.IsNullOrEmpty(Country) && Country.ToLower() != "usa" &&
                Country.ToLower() != "united states" && Country.ToLower() != "united states of america" &&
                !string.IsNullOrEmpty(oSBAddress.ToString()))
            {
                oSBAddress.Append("\r\n");
                oSBAddress.Append(Country);
            }

            return oSBAddress.ToString();
        }

        public Address()
        {
            
        }

    }
}
