/*
 * Describes one recipient of alert emails, built from a DataRow with an address, an optional lot
 * number, an optional manager and a semicolon-separated email list. The row constructor sets
 * EmailString from the Emails column. LoadEmails then splits that string into a lower-cased,
 * de-duplicated Emails list and writes back a normalized string joined with "; ". When the stored
 * string is empty, EmailString's getter can rebuild it from Emails. The lot and unit properties
 * decide which identifier is shown.
 */
using CaliberData;
using CommonClasses;
using static AlmeVo.Enums;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Linq;

namespace EmailLibrary.Classes
{
    public class EmailAlertRecipient
    {
        public int RefID
        {
            get;
            set;
        }
        public AlmeVo.Enums.ObjectTypes RefType { get; set; }
        public string DisplayName { get; set; }
        public string FirstName { get; set; }
        public string LastName { get; set; }
        public Address UnitAddress { get; set; }
        public string AddressString
        {
            get
            {
                return UnitAddress.ToString();
            }
        }
        public string LotNumber { get; set; }
        public bool UsingUnitNumber
        {
            get
            {
                if (UnitAddress != null && !String.IsNullOrEmpty(UnitAddress.UnitNumber))
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
        }
        public bool UsingLotNumber { 
            get
            {
                if (!String.IsNullOrEmpty(LotNumber))
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
        }
        /// <summary>
        /// A lot number takes priority over a unit number. With lot "12" and unit "4B" this returns
        /// "12". With no lot it returns the unit number, and with no address it returns an empty
        /// string.
        /// </summary>
        public string LotUnitNumber
        {
            get
            {
                if (!String.IsNullOrEmpty(LotNumber))
                {
                    return LotNumber;
                }
                else if (UnitAddress != null)
                {
                    return UnitAddress.UnitNumber;
                }
                else
                {
                    return "";
                }
            }
        }
        private string mEmailString = "";
        /// <summary>
        /// Joins Emails with ";" only when the stored string is empty and Emails has entries.
        /// Otherwise, a stored value of just ";" or "null;" (in any case, ignoring surrounding
        /// spaces) is cleared to empty. This joined form has no space, unlike the "; " that
        /// LoadEmails writes.
        /// </summary>
        public string EmailString
        {
            get
            {
                if (String.IsNullOrEmpty(mEmailString) && Emails.Count > 0)
                {
                    mEmailString = "";
                    foreach (string email in Emails)
                    {
                        if (mEmailString == "")
                        {
                            mEmailString = email;
                        }
                        else
                        {
                            mEmailString = mEmailString + ";" + email;
                        }
                    }
                }
                else if(mEmailString.Trim() == ";" || mEmailString.ToLower().Trim() == "null;")
                {
                    mEmailString = "";
                }
                return mEmailString;
            }
            set
            {
                mEmailString = value;
            }
        }
        public List<string> Emails { get; set; }
        public string ClientName { get; set; }
        public string Manager { get; set; }

        public EmailAlertRecipient()
        {
        }
        /// <summary>
        /// The order here matters: EmailString is assigned before LoadEmails, which reads it back
        /// to build Emails. LotNumber and Manager are read only when their columns exist; otherwise
        /// they stay null.
        /// </summary>
        public EmailAlertRecipient(DataRow dr)
        {
            RefID = (int)AlmeVo.xNullFunctions.iNull(dr["RefID"]);
            RefType = (AlmeVo.Enums.ObjectTypes)AlmeVo.xNullFunctions.iNull(dr["RefType"]);
            DisplayName = AlmeVo.xNullFunctions.sNull(dr["DisplayName"]);
            FirstName = AlmeVo.xNullFunctions.sNull(dr["FirstName"]);
            LastName = AlmeVo.xNullFunctions.sNull(dr["LastName"]);
            UnitAddress = new Address()
                {
                    Address1 = AlmeVo.xNullFunctions.sNull(dr["Address1"]),
                    Address2 = AlmeVo.xNullFunctions.sNull(dr["Address2"]),
                    City = AlmeVo.xNullFunctions.sNull(dr["City"]),
                    State = AlmeVo.xNullFunctions.sNull(dr["State"]),
                    Zip = AlmeVo.xNullFunctions.sNull(dr["ZipCode"]),
                    UnitNumber = AlmeVo.xNullFunctions.sNull(dr["UnitNumber"]),
                    Country = AlmeVo.xNullFunctions.sNull(dr["Country"])
                };
            if (dr.Table.Columns.Contains("LotNumber"))
            {
                LotNumber = AlmeVo.xNullFunctions.sNull(dr["LotNumber"]);
            }
            ClientName = AlmeVo.xNullFunctions.sNull(dr["ClientName"]);
            EmailString = AlmeVo.xNullFunctions.sNull(dr["Emails"]);
            if (dr.Table.Columns.Contains("Manager"))
            {
                Manager = AlmeVo.xNullFunctions.sNull(dr["Manager"]);
            }
            LoadEmails();
        }

        /// <summary>
        /// Splits EmailString on ';', trims each piece, drops blanks, lower-cases the rest and
        /// skips duplicates. For "Ann; ann;Bob", Emails becomes [ann, bob] and EmailString becomes
        /// "ann; bob".
        /// </summary>
        private void LoadEmails()
        {
            // Reset first, so the EmailString getter on the next line sees an empty list and
            // returns the stored string, cleared if it is only ";" or "null;".
            Emails = new List<string>();
            string[] temp = EmailString.Split(';');
            string emailString = "";
            for (int i = 0; i < temp.Length; i++)
            {
                string email = temp[i].Trim();
                if (email != "" && !Emails.Contains(email.ToLower()))
                {
                    Emails.Add(email.ToLower());

                    if (emailString == "")
                    {
                        emailString = email.ToLower();
                    }
                    else
                    {
                        emailString = emailString + "; " + email.ToLower();
                    }
                }
            }
            EmailString = emailString;
        }
    }
}
