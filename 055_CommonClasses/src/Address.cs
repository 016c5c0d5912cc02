/*
 * Models a postal address, either a general one tied to another record through RefID and RefType
 * or, in the AlternateAddress subclass, one tied to a contact with an optional month-and-day span.
 * Instances are filled from a DataRow or from individual parts. They are rendered as text through
 * ToString, the one-line properties or Get5Lines, each of which skips empty parts so no stray
 * separators appear. Saving builds an ordered OleDb parameter array and runs a stored procedure.
 * For a new record, the generated key comes back in the final output parameter and is written into
 * AddressID. Save copies the acting user's RefID from the connection parameters into a private
 * field before building the parameters, because the parameter list reads that field.
 */
using CaliberData;
using AlmeVo;
using SharedObjects;
using EventFactory;
using StaticObjects;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Linq;
using System.Text;

namespace CommonClasses
{
    public class Address
    {
        public int AddressID { get; set; }
        public int RefID { get; set; }
        public Enums.ObjectTypes RefType { get; set; }
        public string UnitNumber { get; set; } = "";
        public string Name { get; set; } = "";
        public string InCareOf { get; set; } = "";
        public string Address1 { get; set; } = "";
        public string Address2 { get; set; } = "";

        public string City { get; set; } = "";
        public string State { get; set; } = "";
        public string Zip { get; set; } = "";
        public string Country { get; set; } = "";

        public bool IsDeleted { get; set; } = new bool();

        private int UserRefID;
        public string OneLine
        {
            get
            {
                // Reuses the multi-line ToString layout and swaps each CRLF for a comma, so "12
                // Main St, Apt 4\r\nSpringfield, IL  62701" becomes "12 Main St, Apt 4,
                // Springfield, IL  62701".
                return ToString().Replace("\r\n", ", ");
            }
        }

        public string GetOneLineShort
        {
            get
            {
                // Gives the street part only: Address1, then Address2, then the unit, each of the
                // last two prefixed by a comma only when non-empty; city, state and zip are left
                // out.
                return this.Address1 + (!string.IsNullOrEmpty(this.Address2) ? ", " + this.Address2 : "") + (!string.IsNullOrEmpty(this.UnitNumber) ? ", " + this.UnitNumber : "");
            }
        }

        public string GetOneLineLong
        {
            get
            {
                // Unlike ToString, the commas before city and state are written even when those
                // fields are empty. The country is dropped when it is empty or, ignoring case,
                // "usa", "us" or "united states".
                return this.Address1 + (!string.IsNullOrEmpty(this.Address2) ? ", " + this.Address2 : "") + (!string.IsNullOrEmpty(this.UnitNumber) ? ", " + this.UnitNumber : "") +
                    ", " + this.City + ", " + this.State + "  " + this.Zip + (string.IsNullOrEmpty(this.Country) || this.Country.ToLower() == "usa" || this.Country.ToLower() == "us" || this.Country.ToLower() == "united states" ? "" : "  " + this.Country);
            }
        }

        public Address() { }

        public Address(DataRow dr)
        {
            // Every column read here except InCareOf must exist in the row's table, since the
            // DataRow indexer throws ArgumentException for an unknown column name; Name is not
            // read from the row and stays empty.
            this.AddressID = (int)xNullFunctions.iNull(dr["AddressID"]);
            this.RefID = (int)xNullFunctions.iNull(dr["RefID"]);
            this.RefType = (Enums.ObjectTypes)xNullFunctions.iNull(dr["RefType"]);
            // InCareOf is optional, so rows from queries without that column still load.
            if (dr.Table.Columns.Contains("InCareOf"))
                this.InCareOf = xNullFunctions.sNull(dr["InCareOf"]);
            this.UnitNumber = xNullFunctions.sNull(dr["UnitNumber"]);
            this.Address1 = xNullFunctions.sNull(dr["Address1"]);
            this.Address2 = xNullFunctions.sNull(dr["Address2"]);
            this.City = xNullFunctions.sNull(dr["City"]);
            this.State = xNullFunctions.sNull(dr["State"]);
            // The zip comes from the ZipCode column, matching the @ZipCode parameter used when
            // saving.
            this.Zip = xNullFunctions.sNull(dr["ZipCode"]);
            this.Country = xNullFunctions.sNull(dr["Country"]);
        }

        /// <summary>
        /// Only the postal parts are set; Name, InCareOf, the ids and RefType keep their defaults.
        /// </summary>
        public Address(string unitNumber, string address1, string address2, string city, string state, string zip, string country)
        {
            this.UnitNumber = unitNumber;
            this.Address1 = address1;
            this.Address2 = address2;
            this.City = city;
            this.State = state;
            this.Zip = zip;
            this.Country = country;
        }

        /// <summary>
        /// Builds up to four CRLF-separated lines: street plus unit, then Address2, then city,
        /// state and zip, then the country.
        /// </summary>
        public override string ToString()
        {
            System.Text.StringBuilder sb = new System.Text.StringBuilder();

            sb.Append(this.Address1);
            if (!string.IsNullOrEmpty(this.UnitNumber))
            {
                if (!string.IsNullOrEmpty(this.Address1))
                    sb.Append(", ");
                sb.Append(this.UnitNumber);
            }

            // The first line break is written only when the street/unit line produced text, so an
            // address with no Address1 or unit does not begin with a blank line.
            if (!string.IsNullOrEmpty(sb.ToString()))
                sb.Append("\r\n");

            if (!string.IsNullOrEmpty(this.Address2))
            {
                sb.Append(this.Address2);
                sb.Append("\r\n");
            }

            if (!string.IsNullOrEmpty(City))
                sb.Append(City);

            if (!string.IsNullOrEmpty(State))
            {
                if (!string.IsNullOrEmpty(City))
                    sb.Append(", ");
                sb.Append(State);
            }

            if (!string.IsNullOrEmpty(Zip))
            {
                // Two spaces separate the zip from the city or state, as in "Springfield, IL
                // 62701"; with neither present, the zip stands alone.
                if (!string.IsNullOrEmpty(City) || !string.IsNullOrEmpty(State))
                    sb.Append("  ");
                sb.Append(Zip);
            }

            // The country line is added only when some other part was already written and the
            // country is not, ignoring case, "usa", "united states" or "united states of america".
            if (!string.IsNullOrEmpty(Country) && Country.ToLower() != "usa" && Country.ToLower() != "united states" && 
                Country.ToLower() != "united states of america" && !string.IsNullOrEmpty(sb.ToString()))
            {
                sb.Append("\r\n");
                sb.Append(Country);
            }

            return sb.ToString();
        }

        /// <summary>
        /// Lays out a label of up to five lines in this order: Name, "c/o " plus InCareOf,
        /// Address1, unit, Address2, then one line for city, state, zip and country. Empty parts
        /// are skipped, so later lines move up. For example, Name "Accounts Dept", Address1 "12
        /// Main St", UnitNumber "Apt 4", Address2 "Building B", City "Springfield", State "IL" and
        /// Zip "62701" give "Accounts Dept", "12 Main St, Apt 4", "Building B", "Springfield, IL
        /// 62701" and an empty fifth line.
        /// </summary>
        public void Get5Lines(ref string line1, ref string line2, ref string line3, ref string line4, ref string line5)
        {
            string[] lines = new string[5];
            int lineIndex = 0;
            string line;

            if (!string.IsNullOrEmpty(Name))
            {
                lines[lineIndex] = Name;
                lineIndex++;
            }
            if (!string.IsNullOrEmpty(this.InCareOf))
            {
                lines[lineIndex] = "c/o " + this.InCareOf;
                lineIndex++;
            }
            if (!string.IsNullOrEmpty(Address1))
            {
                lines[lineIndex] = Address1;
                lineIndex++;
            }
            // When Address2 is present, the unit joins the line before it rather than taking its
            // own line. If Address1, Name and InCareOf are all empty, the unit takes its own line
            // instead.
            if (!string.IsNullOrEmpty(UnitNumber))
            {
                if (!string.IsNullOrEmpty(Address2) && lineIndex > 0)
                    lines[lineIndex - 1] += ", " + UnitNumber;
                else
                {
                    lines[lineIndex] = UnitNumber;
                    lineIndex++;
                }
            }
            if (!string.IsNullOrEmpty(Address2))
            {
                lines[lineIndex] = Address2;
                lineIndex++;
            }

            line = City;
            if (!string.IsNullOrEmpty(State))
            {
                if (!string.IsNullOrEmpty(City))
                    line += ", ";
                line += State;
            }

            if (!string.IsNullOrEmpty(Zip))
            {
                if (!string.IsNullOrEmpty(line))
                    line += "  ";
                line += Zip;
            }

            // Unlike ToString, the country is always appended here after two spaces, US spellings
            // included.
            if (!string.IsNullOrEmpty(Country))
            {
                if (!string.IsNullOrEmpty(line))
                    line += "  ";
                line += Country;
            }

            // The final line is stored at the next free slot without advancing lineIndex, as
            // nothing follows it.
            if (!string.IsNullOrEmpty(line))
            {
                lines[lineIndex] = line;
            }

            // Slots never filled remain null in the array and pass through sNull before being
            // handed back.
            line1 = xNullFunctions.sNull(lines[0]);
            line2 = xNullFunctions.sNull(lines[1]);
            line3 = xNullFunctions.sNull(lines[2]);
            line4 = xNullFunctions.sNull(lines[3]);
            line5 = xNullFunctions.sNull(lines[4]);
        }

        private OleDbParameter[] LoadDBParameters()
        {
            List<OleDbParameter> colParams = new List<OleDbParameter>();

            colParams.Add(BuildParam.BuildParam(OleDbType.Integer, this.AddressID, "@AddressID", ParameterDirection.Input));
            // RefType is an enum value sent under an Integer parameter type.
            colParams.Add(BuildParam.BuildParam(OleDbType.Integer, this.RefType, "@RefType", ParameterDirection.Input));
            colParams.Add(BuildParam.BuildParam(OleDbType.Integer, this.RefID, "@RefID", ParameterDirection.Input));
            colParams.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(this.UnitNumber), "@UnitNumber", ParameterDirection.Input, 50));
            colParams.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(this.Address1), "@Address1", ParameterDirection.Input, 200));
            colParams.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(this.Address2), "@Address2", ParameterDirection.Input, 200));
            colParams.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(this.City), "@City", ParameterDirection.Input, 200));
            colParams.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(this.State), "@State", ParameterDirection.Input, 200));
            colParams.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(this.Zip), "@ZipCode", ParameterDirection.Input, 200));
            colParams.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(this.Country), "@Country", ParameterDirection.Input, 200));
            colParams.Add(BuildParam.BuildParam(OleDbType.Boolean, this.IsDeleted, "@IsDeleted", ParameterDirection.Input));
            colParams.Add(BuildParam.BuildParam(OleDbType.Integer, this.UserRefID, "@UserID", ParameterDirection.Input));
            // This output parameter starts at 0; after a successful insert, Save reads the
            // generated AddressID from it.
            colParams.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output));

            return colParams.ToArray();
        }

        /// <summary>
        /// Returns false with eMsg set when the stored procedure reports failure or any exception
        /// is thrown; eMsg is cleared first, so a successful call leaves it empty.
        /// </summary>
        public bool Save(ConnectionParameters cp, ref string eMsg)
        {
            eMsg = "";
            Data data = new Data(cp);

            // This must run before LoadDBParameters so that @UserID carries the current user.
            this.UserRefID = cp.User.RefID;

            try
            {
                OleDbParameter[] param = LoadDBParameters();
                if (!data.ExecuteSP("SaveAddress", ref param, ref eMsg))
                    return false;
                else
                {
                    // Only a new record (AddressID zero or below) takes its id from @NewID; for
                    // example, AddressID 0 with @NewID returning 57 becomes 57, while an existing
                    // record keeps its id.
                    if (this.AddressID <= 0)
                        this.AddressID = (int)xNullFunctions.iNull(param[param.Length - 1].Value);
                    return true;
                }
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }
        }
    }

    /// <summary>
    /// A contact-specific address with default and same-as-unit flags and a seasonal span stored as
    /// "month|day" strings, using its own parameter list, save procedure and delete.
    /// </summary>
    public class AlternateAddress : Address
    {
        public int ContactID { get; set; }
        public bool IsDefault { get; set; }
        public bool SameAsUnit { get; set; }
        public string MonthDayStart { get; set; }
        public string MonthDayEnd { get; set; }
        public Enums.ObjectStates ObjectState { get; set; }
        /// <summary>
        /// This field is separate from the base class's private field of the same name; this
        /// class's Save and Delete set this one.
        /// </summary>
        private int UserRefID;

        /// <summary>
        /// Zero-based month names, indexed by the month part of MonthDayStart or MonthDayEnd.
        /// </summary>
        string[] months = new string[12] {
            "January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December"
        };

        public string Start
        {
            get
            {
                string[] sArr;
                string thisDay = "";
                string dateSpan = "";

                // "0|0" in both fields means no span, and both Start and End then return an empty
                // string.
                if (MonthDayStart == "0|0" && MonthDayEnd == "0|0")
                    dateSpan = "";
                else
                {
                    try
                    {
                        // Both parts are zero-based: "2|14" becomes months[2] = "March" and day 14
                        // + 1 = 15, giving "March 15". A null value, a missing part, non-numeric
                        // text or a month outside 0–11 throws inside the try and yields an empty
                        // string.
                        sArr = MonthDayStart.Split('|');

                        string month = months[int.Parse(sArr[0])];

                        thisDay = (int.Parse(sArr[1]) + 1).ToString();

                        dateSpan = month + " " + thisDay;
                    }
                    catch (Exception)
                    {
                        dateSpan = "";
                    }
                }

                return dateSpan;
            }
        }

        public string End
        {
            get
            {
                string[] sArr;
                string thisDay = "";
                string dateSpan = "";

                // Like Start, this tests both fields, so End is empty only when the whole span is
                // "0|0"; otherwise MonthDayEnd is formatted the same way.
                if (MonthDayStart == "0|0" && MonthDayEnd == "0|0")
                    dateSpan = "";
                else
                {
                    try
                    {
                        sArr = MonthDayEnd.Split('|');

                        string month = months[int.Parse(sArr[0])];

                        thisDay = (int.Parse(sArr[1]) + 1).ToString();

                        dateSpan = month + " " + thisDay;
                    }
                    catch (Exception)
                    {
                        dateSpan = "";
                    }
                }
                return dateSpan;
            }
        }

        /// <summary>
        /// Only this constructor marks the object as New; the DataRow constructor leaves
        /// ObjectState at its default.
        /// </summary>
        public AlternateAddress()
        {
            this.ObjectState = Enums.ObjectStates.New;
        }
        
        /// <summary>
        /// Fills only the address parts, the contact link, the flags and the span; RefID, RefType
        /// and InCareOf are not read, and the row must contain every column named here.
        /// </summary>
        public AlternateAddress(DataRow dr)
        {
            this.AddressID = (int)xNullFunctions.iNull(dr["AddressID"]);
            this.UnitNumber = xNullFunctions.sNull(dr["UnitNumber"]);
            this.Address1 = xNullFunctions.sNull(dr["Address1"]);
            this.Address2 = xNullFunctions.sNull(dr["Address2"]);
            this.City = xNullFunctions.sNull(dr["City"]);
            this.State = xNullFunctions.sNull(dr["State"]);
            this.Zip = xNullFunctions.sNull(dr["ZipCode"]);
            this.Country = xNullFunctions.sNull(dr["Country"]);
            this.ContactID = (int)xNullFunctions.iNull(dr["ContactID"]);
            this.IsDefault = (bool)xNullFunctions.bNull(dr["IsDefault"]);
            this.SameAsUnit = (bool)xNullFunctions.bNull(dr["SameAsUnit"]);
            this.MonthDayStart = xNullFunctions.sNull(dr["MonthDayStart"]);
            this.MonthDayEnd = xNullFunctions.sNull(dr["MonthDayEnd"]);
        }

        private OleDbParameter[] LoadDBParameters()
        {
            List<OleDbParameter> colParams = new List<OleDbParameter>();

            colParams.Add(BuildParam.BuildParam(OleDbType.Integer, this.AddressID, "@AddressID", ParameterDirection.Input));
            colParams.Add(BuildParam.BuildParam(OleDbType.Integer, this.ContactID, "@ContactID", ParameterDirection.Input));
            colParams.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(this.UnitNumber), "@UnitNumber", ParameterDirection.Input, 50));
            colParams.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(this.Address1), "@Address1", ParameterDirection.Input, 100));
            colParams.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(this.Address2), "@Address2", ParameterDirection.Input, 100));
            colParams.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(this.City), "@City", ParameterDirection.Input, 100));
            colParams.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(this.State), "@State", ParameterDirection.Input, 50));
            colParams.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(this.Zip), "@ZipCode", ParameterDirection.Input, 50));
            colParams.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(this.Country), "@Country", ParameterDirection.Input, 100));
            colParams.Add(BuildParam.BuildParam(OleDbType.Boolean, this.IsDefault, "@IsDefault", ParameterDirection.Input));
            colParams.Add(BuildParam.BuildParam(OleDbType.Boolean, this.SameAsUnit, "@SameAsUnit", ParameterDirection.Input));
            colParams.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(this.MonthDayStart), "@MonthDayStart", ParameterDirection.Input, 50));
            colParams.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(this.MonthDayEnd), "@MonthDayEnd", ParameterDirection.Input, 50));
            colParams.Add(BuildParam.BuildParam(OleDbType.Integer, this.UserRefID, "@UserID", ParameterDirection.Input));
            colParams.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output));
            return colParams.ToArray();
        }

        /// <summary>
        /// Mirrors the base Save, but calls SaveContactAlternateAddress with this class's parameter
        /// list.
        /// </summary>
        public bool Save(ConnectionParameters cp, ref string eMsg)
        {
            eMsg = "";
            Data data = new Data(cp);
            
            this.UserRefID = cp.User.RefID;
            //init RefID if it's a new object
            if (this.AddressID <= 0)
                this.RefID = cp.User.RefID;

            try
            {
                OleDbParameter[] param = LoadDBParameters();
                if (!data.ExecuteSP("SaveContactAlternateAddress", ref param, ref eMsg))
                    return false;
                else
                {
                    if (this.AddressID <= 0)
                        this.AddressID = (int)xNullFunctions.iNull(param[param.Length - 1].Value);
                    return true;
                }
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Runs DeleteObject with three integers in this order: the ContactAlternateAddress type
        /// code, this AddressID and the current user id. Returns ExecuteSQL's result, or false with
        /// eMsg set if an exception is thrown.
        /// </summary>
        public bool Delete(ConnectionParameters cp, ref string eMsg)
        {
            eMsg = "";
            Data data = new Data(cp);

            this.UserRefID = cp.User.RefID;
            //init RefID if it's a new object
            if (this.AddressID <= 0)
                this.RefID = cp.User.RefID;

            try
            {
                string sql = "EXEC DeleteObject " + xNullFunctions.iNull((int)Enums.ObjectTypes.ContactAlternateAddress) +
                    ", " + xNullFunctions.iNull(this.AddressID) +
                    ", " + xNullFunctions.iNull(this.UserRefID);

                return data.ExecuteSQL(sql, ref eMsg, null);
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }
        }
    }
}
