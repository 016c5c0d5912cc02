/*
 * Holds one configurable email template and sender setup, keyed by an EmailSettingTypes value and
 * either global or tied to a client and an employee. It loads from a DataRow and builds From,
 * ReplyTo and CC values from its raw strings. It saves through the SaveEmailSetting stored
 * procedure and deletes through a DeleteObject call. State tracks whether the object is new or
 * matches the database. Save clears the cached settings held by Email before it writes.
 */
using CaliberData;
using static AlmeVo.Enums;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Linq;
using System.Net.Mail;

namespace EmailLibrary.Classes
{
    public class EmailSetting
    {
        public int EmailSettingID { get; set; }
        public bool IsGlobal { get; set; }
        public int ClientID { get; set; }
        public Email.EmailSettingTypes EmailType { get; set; }
        public string FromEmail { get; set; }
        public string FromDomain { get; set; }
        public string FromDisplayName { get; set; }
        /// <summary>
        /// Joins FromEmail and FromDomain into one address, so FromDomain must begin with "@", as
        /// the constructors' default does. If MailAddress rejects the text, the getter returns null
        /// instead of throwing, so callers must check for null.
        /// </summary>
        public MailAddress From
        {
            get
            {
                try
                {
                    return new MailAddress(FromEmail + FromDomain, FromDisplayName);
                }
                catch (Exception)
                {
                    return null;
                }
            }
        }
        public string ReplyToEmail { get; set; }
        public string ReplyToDisplayName { get; set; }
        /// <summary>
        /// Returns null both when no reply-to is set (null, empty or whitespace) and when the text
        /// is not a valid address, so the two cases look the same to the caller.
        /// </summary>
        public MailAddress ReplyTo
        {
            get
            {
                if (String.IsNullOrWhiteSpace(ReplyToEmail))
                {
                    return null;
                }

                try
                {
                    return new MailAddress(ReplyToEmail, ReplyToDisplayName);
                }
                catch (Exception)
                {
                    return null;
                }
            }
        }
        public bool UseManager { get; set; }
        public string CcAddressString { get; set; }
        /// <summary>
        /// Built fresh on each read. When there is a semicolon, empty pieces are dropped but the
        /// others are not trimmed. When there is none, the whole string becomes a single entry,
        /// even an empty one. For example, "a;;b" gives [a, b] and "" gives [""].
        /// </summary>
        public List<string> CcAddresses
        {
            get
            {
                List<string> list = new List<string>();
                if (CcAddressString.Contains(";"))
                {
                    foreach (string s in CcAddressString.Split(';'))
                    {
                        if (!String.IsNullOrEmpty(s))
                        {
                            list.Add(s);
                        }
                    }
                }
                else
                {
                    list.Add(CcAddressString);
                }
                return list;
            }
        }
        public string Subject { get; set; }
        public string Body { get; set; }
        public bool ReturnReceipt { get; set; }
        public int EmployeeID { get; set; }
        public int CustomerID { get; set; }
        /// <summary>
        /// New until saved or loaded from a row, then NoChange.
        /// </summary>
        public ObjectStates State;
        /// <summary>
        /// Returns the enum member name with underscores turned into spaces. EmailTypeSorter orders
        /// settings by this text.
        /// </summary>
        public override string ToString()
        {
            return Enum.GetName(typeof(Email.EmailSettingTypes), this.EmailType).Replace("_", " ");
        }

        /// <summary>
        /// A new object gets the default sender domain and State New. EmailSettingID stays 0, which
        /// Save treats as not yet stored.
        /// </summary>
        public EmailSetting()
        {
            this.State = ObjectStates.New;
            this.FromDomain = "@notifications.example";
        }
        /// <summary>
        /// Maps each named column onto a property and marks the object NoChange. FromDomain comes
        /// from the row, not from the default.
        /// </summary>
        public EmailSetting(DataRow dr)
        {
            this.EmailSettingID = (int)AlmeVo.xNullFunctions.iNull(dr["EmailSettingID"]);
            this.IsGlobal = (bool)AlmeVo.xNullFunctions.bNull(dr["IsGlobal"]);
            this.ClientID = (int)AlmeVo.xNullFunctions.iNull(dr["ClientID"]);
            this.EmailType = (Email.EmailSettingTypes)AlmeVo.xNullFunctions.iNull(dr["EmailType"]);
            this.FromEmail = AlmeVo.xNullFunctions.sNull(dr["FromEmail"]);
            this.FromDomain = AlmeVo.xNullFunctions.sNull(dr["FromDomain"]);
            this.FromDisplayName = AlmeVo.xNullFunctions.sNull(dr["FromDisplayName"]);
            this.ReplyToEmail = AlmeVo.xNullFunctions.sNull(dr["ReplyToEmail"]);
            this.ReplyToDisplayName = AlmeVo.xNullFunctions.sNull(dr["ReplyToDisplayName"]);
            this.CcAddressString = AlmeVo.xNullFunctions.sNull(dr["CcAddresses"]);
            this.Subject = AlmeVo.xNullFunctions.sNull(dr["Subject"]);
            this.Body = AlmeVo.xNullFunctions.sNull(dr["Body"]);
            this.ReturnReceipt = (bool)AlmeVo.xNullFunctions.bNull(dr["ReturnReceipt"]);
            this.EmployeeID = (int)AlmeVo.xNullFunctions.iNull(dr["EmployeeID"]);
            this.UseManager = (bool)AlmeVo.xNullFunctions.bNull(dr["UseManager"]);
            this.CustomerID = (int)AlmeVo.xNullFunctions.iNull(dr["CustomerID"]);
            this.State = ObjectStates.NoChange;
        }
        /// <summary>
        /// Creates a new setting from a raw EmailSettingTypes number. ClientID and CustomerID are
        /// left at 0.
        /// </summary>
        public EmailSetting(int _typ, bool _global, int _empId)
        {
            this.EmailType = (Email.EmailSettingTypes)_typ;
            this.IsGlobal = _global;
            this.EmployeeID = _empId;
            this.FromDomain = "@notifications.example";
            this.State = ObjectStates.New;
        }

        private OleDbParameter[] LoadDBParameters()
        {
            List<OleDbParameter> parameters = new List<OleDbParameter>();
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, EmailSettingID, "@EmailSettingID", ParameterDirection.Input));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Boolean, IsGlobal, "@IsGlobal", ParameterDirection.Input));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, EmailType, "@EmailType", ParameterDirection.Input));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, FromEmail ?? "", "@FromEmail", ParameterDirection.Input, 200));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, FromDomain ?? "", "@FromDomain", ParameterDirection.Input, 200));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, FromDisplayName ?? "", "@FromDisplayName", ParameterDirection.Input, 200));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, ReplyToEmail ?? "", "@ReplyToEmail", ParameterDirection.Input, 200));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, ReplyToDisplayName ?? "", "@ReplyToDisplayName", ParameterDirection.Input, 200));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Boolean, UseManager, "@UseManager", ParameterDirection.Input));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.LongVarChar, CcAddressString ?? "", "@CcAddresses", ParameterDirection.Input));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.LongVarChar, Subject ?? "", "@Subject", ParameterDirection.Input));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.LongVarChar, Body ?? "", "@Body", ParameterDirection.Input));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Boolean, ReturnReceipt, "@ReturnReceipt", ParameterDirection.Input));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, EmployeeID, "@EmployeeID", ParameterDirection.Input));
            parameters.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output));

            return parameters.ToArray();
        }

        /// <summary>
        /// Clears the shared cache first, even if the save then fails. On success a new record
        /// takes the generated ID and State becomes NoChange. A failure returns false with eMsg set
        /// by ExecuteSP or by the caught exception.
        /// </summary>
        public bool Save(ConnectionParameters cp, ref string eMsg)
        {
            Email.ClearCachedEmailSettings();
            CaliberData.Data dt = new Data(cp);
            try
            {
                OleDbParameter[] parameters = LoadDBParameters();

                if (!dt.ExecuteSP("SaveEmailSetting", ref parameters, ref eMsg))
                {
                    return false;
                }
                else
                {
                    if (this.EmailSettingID == 0)
                    {
                        // Only a zero ID is replaced, so saving an existing setting again keeps
                        // its ID.
                        this.EmailSettingID = (int)parameters[parameters.Length - 1].Value;
                    }
                    this.State = ObjectStates.NoChange;
                    return true;
                }
            }
            catch (System.Exception ex)
            {
                eMsg = ex.Message;
            }
            return false;
        }

        /// <summary>
        /// Runs DeleteObject with a fixed object type number and this setting's ID passed twice. It
        /// does not clear the cache or change State, and it does not catch exceptions from
        /// ExecuteSQL.
        /// </summary>
        public bool Delete(ConnectionParameters cp, ref string eMsg)
        {
            Data dt = new Data(cp);
            string parseSQL = "EXEC DeleteObject 95, " + this.EmailSettingID.ToString() + ", " + this.EmailSettingID.ToString();
            return dt.ExecuteSQL(parseSQL, ref eMsg, null);
        }
    }
}
