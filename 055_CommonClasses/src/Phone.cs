/*
 * Moves one phone record, which belongs to another object named by RefType and RefID, between a
 * DataRow, its fields and the database. LoadPhone reads a row, and Save runs SavePhone and copies
 * back a generated ID for new phones. Delete calls DeleteObject by object type and ID. Each
 * database method first records the current user's RefID, which is sent as the employee argument,
 * and reports failure through a false return and eMsg.
 */
using CaliberData;
using AlmeVo;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Linq;
using static AlmeVo.BuildParam;
using static AlmeVo.Enums;
using static AlmeVo.xNullFunctions;

namespace CommonClasses
{
    public class Phone
    {
        /// <summary>
        /// Holds 0 until Save or Delete sets it from cp.User.RefID.
        /// </summary>
        private int UserRefID;

        public int PhoneID { get; set; }
        public ObjectTypes RefType { get; set; }
        public int RefID { get; set; }
        public int PhoneType { get; set; }
        public string PhoneTypeName { get; set; }
        public string AreaCode { get; set; }
        public string Number { get; set; }
        public string Extension { get; set; }
        public bool IsPrimary { get; set; }
        public bool IsSecondary { get; set; }
        public NameOptions NameOption { get; set; }
        public string NameOptionName { get; set; }
        public ObjectStates State { get; set; }

        public override string ToString()
        {
            // The area code and extension appear only when non-empty: AreaCode "555", Number
            // "1234" and Extension "9" give "(555) 1234, x9", while Number "1234" alone gives
            // "1234".
            return (!string.IsNullOrEmpty(AreaCode) ? "(" + AreaCode + ") " : "") + Number
                + (!string.IsNullOrEmpty(Extension) ? ", x" + Extension : "");
        }

        public Phone()
        {
            State = ObjectStates.New;
        }

        public Phone(DataRow dr)
        {
            LoadPhone(dr);
        }

        private void LoadPhone(DataRow dr)
        {
            PhoneID = (int)iNull(dr["PhoneID"]);
            // RefType and NameOption are cast directly from the integer column values to their
            // enums.
            RefType = (ObjectTypes)iNull(dr["RefType"]);
            RefID = (int)iNull(dr["RefID"]);
            PhoneType = (int)iNull(dr["PhoneType"]);
            // PhoneTypeName and NameOptionName are read only when the source table has those
            // columns; otherwise they stay null.
            if (dr.Table.Columns.Contains("PhoneTypeName"))
                PhoneTypeName = sNull(dr["PhoneTypeName"]);
            AreaCode = sNull(dr["AreaCode"]);
            Number = sNull(dr["Number"]);
            Extension = sNull(dr["Extension"]);
            IsPrimary = (bool)bNull(dr["IsPrimary"]);
            IsSecondary = (bool)bNull(dr["IsSecondary"]);
            NameOption = (NameOptions)iNull(dr["NameOption"]);
            if (dr.Table.Columns.Contains("NameOptionName"))
                NameOptionName = sNull(dr["NameOptionName"]);

            // State
            State = ObjectStates.NoChange;
        }

        private OleDbParameter[] LoadDBParameters()
        {
            OleDbParameter[] dbParam;

            // @NewID must remain the final element, because Save reads the generated ID from the
            // last position.
            List<OleDbParameter> dbParamList = new List<OleDbParameter> {
                BuildParam(OleDbType.Integer, PhoneID, "@PhoneID", ParameterDirection.Input),
                BuildParam(OleDbType.Integer, RefType, "@RefType", ParameterDirection.Input),
                BuildParam(OleDbType.Integer, RefID, "@RefID", ParameterDirection.Input),
                BuildParam(OleDbType.Integer, PhoneType, "@PhoneType", ParameterDirection.Input),
                BuildParam(OleDbType.VarChar, sNull(AreaCode), "@AreaCode", ParameterDirection.Input, 50),
                BuildParam(OleDbType.VarChar, sNull(Number), "@Number", ParameterDirection.Input, 50),
                BuildParam(OleDbType.VarChar, sNull(Extension), "@Extension", ParameterDirection.Input, 50),
                BuildParam(OleDbType.Boolean, IsPrimary, "@IsPrimary", ParameterDirection.Input),
                BuildParam(OleDbType.Boolean, IsSecondary, "@IsSecondary", ParameterDirection.Input),
                BuildParam(OleDbType.Integer, NameOption, "@NameOption", ParameterDirection.Input),
                BuildParam(OleDbType.Integer, UserRefID, "@EmployeeID", ParameterDirection.Input),
                BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
            };

            dbParam = dbParamList.ToArray();

            return dbParam;
        }

        public bool Save(ConnectionParameters cp, ref string eMsg)
        {
            eMsg = "";
            Data d = new Data(cp);

            UserRefID = cp.User.RefID;

            try
            {
                OleDbParameter[] p = LoadDBParameters();
                // After a successful call, only a PhoneID of 0 or less is replaced by the @NewID
                // output, and State is left unchanged either way.
                if (!d.ExecuteSP("SavePhone", ref p, ref eMsg))
                    return false;

                // NewID
                if (PhoneID <= 0)
                    PhoneID = (int)iNull(p[p.Length - 1].Value);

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
            Data cd = new Data(cp);

            UserRefID = cp.User.RefID;

            try
            {
                // Phone
                string strSql = "EXEC DeleteObject " + iNull(ObjectTypes.Phone) + ", " + iNull(PhoneID) + ", " +
                    iNull(UserRefID);

                // DeleteObject gets the Phone object type, PhoneID and UserRefID as integer
                // literals in that order.
                return cd.ExecuteSQL(strSql, ref eMsg);
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }
        }
    }
}
