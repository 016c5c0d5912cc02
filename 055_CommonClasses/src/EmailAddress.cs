/*
 * Maps an e-mail address row to an editable object and writes changes back through stored
 * procedures. A DataRow fills the properties through LoadEmail and marks the object unchanged,
 * while the parameterless constructor marks it new. Save normalizes the address list, takes the
 * current user from the connection parameters and sends every field to SaveEmail, reading a new
 * key from the last output parameter. Delete issues DeleteObject for the email object type, and
 * both report failure by returning false with a message in eMsg instead of throwing.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using AlmeVo;
using CaliberData;
using System.Data.OleDb;
using static AlmeVo.Enums;

namespace CommonClasses
{
    public class EmailAddress
    {               
        public int EmailID { set; get; }
        public Enums.ObjectTypes RefType { set; get; }
        public int RefID { set; get; }
        public Enums.NameOptions NameOption { set; get; }
        public string NameOptionName { set; get; }
        public string Email { set; get; }
        public Enums.EmailTypes EmailType { set; get; }
        /// <summary>
        /// Enum.GetName returns null when EmailType holds an integer that is not a defined member
        /// of the enum.
        /// </summary>
        public string EmailTypeName => Enum.GetName(typeof(Enums.EmailTypes), EmailType); 
        public bool IsPrimary { set; get; } = true;
        public bool IsSecondary { set; get; }
        public bool UseInMailMatrix { get; set; } = true;
        public ObjectStates State { set; get; }

        /// <summary>
        /// Set from cp.User.RefID at the start of Save and Delete, before LoadDBParameters reads
        /// it; on an object never saved it is 0.
        /// </summary>
        int UserRefID;
        
        public EmailAddress()
        {
            State = ObjectStates.New;
        }

        public EmailAddress(DataRow dr)
        {
            LoadEmail(dr);
        }
         
        public void LoadEmail(DataRow dr)
        {
            EmailID = (int)xNullFunctions.iNull(dr["EmailID"]);
            RefType = (ObjectTypes)xNullFunctions.iNull(dr["RefType"]);
            RefID = (int)xNullFunctions.iNull(dr["RefID"]);
            NameOption = (NameOptions)xNullFunctions.iNull(dr["NameOption"]);
            // NameOptionName is read only when the query supplies that column; every other column
            // is indexed directly and must exist in the row's table.
            if (dr.Table.Columns.Contains("NameOptionName"))
            {
                NameOptionName = xNullFunctions.sNull(dr["NameOptionName"]);
            }
            Email = xNullFunctions.sNull(dr["Email"]);
            EmailType = (Enums.EmailTypes)xNullFunctions.iNull(dr["EmailType"]);
            IsPrimary = (bool)xNullFunctions.bNull(dr["IsPrimary"]);
            IsSecondary = (bool)xNullFunctions.bNull(dr["IsSecondary"]);
            UseInMailMatrix = (bool)xNullFunctions.bNull(dr["UseInMailMatrix"]);

            State = ObjectStates.NoChange;
        }
        
        OleDbParameter[] LoadDBParameters()
        {
            // The output @NewID must stay the last entry, because Save reads the new key from
            // p[p.Length - 1]; the address goes as VarChar of size 50.
            OleDbParameter[] p = new List<OleDbParameter>
            {
                BuildParam.BuildParam(OleDbType.Integer, EmailID, "@EmailID"),
                BuildParam.BuildParam(OleDbType.Integer, RefType, "@RefType"),
                BuildParam.BuildParam(OleDbType.Integer, RefID, "@RefID"),
                BuildParam.BuildParam(OleDbType.Integer, NameOption, "@NameOption"),
                BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Email, 0), "@Email", ParameterDirection.Input, 50),
                BuildParam.BuildParam(OleDbType.Integer, EmailType, "@EmailType"),
                BuildParam.BuildParam(OleDbType.Boolean, IsPrimary, "@IsPrimary"), 
                BuildParam.BuildParam(OleDbType.Boolean, IsSecondary, "@IsSecondary"),
                BuildParam.BuildParam(OleDbType.Boolean, UseInMailMatrix, "@UseInMailMatrix"),
                BuildParam.BuildParam(OleDbType.Integer, UserRefID, "@EmployeeID"),
                BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
            }.ToArray();

            return p;
        }

        public bool Save(ConnectionParameters cp, ref string eMsg)
        {
            eMsg = "";
            Data data = new Data(cp);
            UserRefID = cp.User.RefID;
            Email = (Email ?? "").Replace("\r\n", ";");
            Email = Email.Replace("\r", ";");
            Email = Email.Replace("\n", ";");
            // One pass replaces each non-overlapping pair, so ";;" becomes ";" but ";;;" becomes
            // ";;".
            Email = Email.Replace(";;", ";");

            if (Email.StartsWith(";"))
            {
                Email = Email.TrimStart(';');
            }
            if (Email.EndsWith(";"))
            {
                Email = Email.TrimEnd(';');
            }

            try
            {
                OleDbParameter[] p = LoadDBParameters();
                if (!data.ExecuteSP("SaveEmail", ref p, ref eMsg))
                {
                    return false;
                }

                // Only a new record, with an ID of zero or less, takes the key returned by the
                // procedure; an existing ID is kept.
                if (EmailID <= 0)
                {
                    EmailID = (int)xNullFunctions.iNull(p[p.Length - 1].Value);
                }
                return true;
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }
        }

        public bool Delete(ConnectionParameters cp, ref string eMsg)
        {
            eMsg = "";
            Data data = new Data(cp);
            UserRefID = cp.User.RefID;

            try
            {
                // Passes the object type, this record's ID and the acting user to DeleteObject as
                // values written into the SQL text.
                string sql = "EXEC DeleteObject " + xNullFunctions.iNull(ObjectTypes.Email) + ", " + xNullFunctions.iNull(EmailID, 1) + ", " + xNullFunctions.iNull(UserRefID, 1);
                if (!data.ExecuteSQL(sql, ref eMsg))
                {
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }
        }
    }
}
