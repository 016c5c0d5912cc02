/*
 * Maps one directory opt-out record between a DataRow, its properties and two stored procedures. A
 * record is built either from a query row or from explicit values, and in the second case OptOutID
 * starts at 0. Save and Delete each build an OLE DB parameter array from the current properties.
 * They run SaveDirectoryOptOut or DeleteDirectoryOptOut through CaliberData.Data. After a
 * successful save of a record whose OptOutID is zero or less, the output parameter is read back
 * into OptOutID, so later calls address the stored row.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Data.OleDb;
using AlmeVo;

namespace CommonClasses
{
    public class DirectoryOptOut
    {
        #region Properties
        /// <summary>
        /// Overwritten with cp.User.RefID at the start of each Save and Delete call.
        /// </summary>
        int UserRefID = 0;

        public int OptOutID { get; set; }
        public Enums.ObjectTypes RefType { get; set; }
        public int RefID { get; set; }
        public int ContactGroupID { get; set; }
        public string ColumnName { get; set; }
        public bool OptOutEntirely { get; set; }
        public Enums.OptOutTypes OptOutType { get; set; }
        #endregion

        #region Constructor
        public DirectoryOptOut()
        {
            
        }

        /// <summary>
        /// Reads each field by column name, so the row must contain all seven columns; the RefType
        /// and OptOutType integers are cast straight to their enums without a range check.
        /// </summary>
        public DirectoryOptOut(DataRow dr)
        {
            OptOutID = (int)xNullFunctions.iNull(dr["OptOutID"]);
            RefType = (Enums.ObjectTypes)xNullFunctions.iNull(dr["RefType"]);
            RefID = (int)xNullFunctions.iNull(dr["RefID"]);
            ContactGroupID = (int)xNullFunctions.iNull(dr["ContactGroupID"]);
            ColumnName = xNullFunctions.sNull(dr["ColumnName"]);
            OptOutEntirely = (bool)xNullFunctions.bNull(dr["OptOutEntirely"]);
            OptOutType = (Enums.OptOutTypes)xNullFunctions.iNull(dr["OptOutType"]);
        }

        /// <summary>
        /// OptOutID 0 marks the record as not yet stored, which makes the first Save take its ID
        /// from the procedure's output parameter.
        /// </summary>
        public DirectoryOptOut(Enums.ObjectTypes refType, int refID, int contactGroupID, string columnName, bool optOutEntirely, Enums.OptOutTypes optOutType)
        {
            OptOutID = 0;
            RefType = refType;
            RefID = refID;
            ContactGroupID = contactGroupID;
            ColumnName= columnName;
            OptOutEntirely = optOutEntirely;
            OptOutType = optOutType;
        }
        #endregion

        #region Db Parameters
        OleDbParameter[] LoadDBParameters()
        {
            List<OleDbParameter> sqlParams = new List<OleDbParameter>();
            sqlParams.Add(BuildParam.BuildParam(OleDbType.Integer, OptOutID, "@ID", ParameterDirection.Input));
            sqlParams.Add(BuildParam.BuildParam(OleDbType.Integer, (int)RefType, "@RefType", ParameterDirection.Input));
            sqlParams.Add(BuildParam.BuildParam(OleDbType.Integer, RefID, "@RefID", ParameterDirection.Input));
            sqlParams.Add(BuildParam.BuildParam(OleDbType.Integer, ContactGroupID, "@ContactGroupID", ParameterDirection.Input));
            sqlParams.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(ColumnName), "@ColumnName", ParameterDirection.Input, 50));
            sqlParams.Add(BuildParam.BuildParam(OleDbType.Integer, (int)OptOutType, "@OptOutType", ParameterDirection.Input));
            sqlParams.Add(BuildParam.BuildParam(OleDbType.Boolean, OptOutEntirely, "@OptOutEntirely", ParameterDirection.Input));
            sqlParams.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output));

            return sqlParams.ToArray();
        }

        OleDbParameter[] LoadDBParametersDelete()
        {
            List<OleDbParameter> sqlParams = new List<OleDbParameter>();
            sqlParams.Add(BuildParam.BuildParam(OleDbType.Integer, OptOutID, "@ID", ParameterDirection.Input));
            sqlParams.Add(BuildParam.BuildParam(OleDbType.Integer, (int)RefType, "@RefType", ParameterDirection.Input));
            sqlParams.Add(BuildParam.BuildParam(OleDbType.Integer, RefID, "@RefID", ParameterDirection.Input));
            sqlParams.Add(BuildParam.BuildParam(OleDbType.Integer, ContactGroupID, "@ContactGroupID", ParameterDirection.Input));
            sqlParams.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(ColumnName), "@ColumnName", ParameterDirection.Input, 50));
            sqlParams.Add(BuildParam.BuildParam(OleDbType.Boolean, OptOutEntirely, "@OptOutEntirely", ParameterDirection.Input));
            sqlParams.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output));

            return sqlParams.ToArray();
        }
        #endregion

        #region ISave Members
        /// <summary>
        /// Returns true only when ExecuteSP succeeds. When ExecuteSP fails, eMsg holds whatever it
        /// set, and the message of any exception thrown replaces that.
        /// </summary>
        public bool Save(CaliberData.ConnectionParameters cp, ref string eMsg)
        {
            eMsg = "";

            CaliberData.Data data = new CaliberData.Data(cp);

            UserRefID = cp.User.RefID;

            try
            {
                OleDbParameter[] sqlParams = LoadDBParameters();
                if (!(data.ExecuteSP("SaveDirectoryOptOut", ref sqlParams, ref eMsg)))
                {
                    return false;
                }

                // Example: a record built with the value constructor has OptOutID 0; if the
                // procedure returns 17 in @NewID, OptOutID becomes 17 and a second Save passes @ID
                // 17. An existing positive ID is never overwritten.
                if (OptOutID <= 0)
                {
                    OptOutID = (int)xNullFunctions.iNull(sqlParams[sqlParams.Length - 1].Value);
                }

                return true;
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }


        }
        #endregion

        #region IDelete Members

        /// <summary>
        /// Passes every current property value except OptOutType, not just OptOutID, to
        /// DeleteDirectoryOptOut and returns its success flag; an exception becomes false with its
        /// message in eMsg.
        /// </summary>
        public bool Delete(CaliberData.ConnectionParameters cp, ref string eMsg)
        {

            eMsg = "";

            CaliberData.Data data = new CaliberData.Data(cp);

            UserRefID = cp.User.RefID;

            try
            {
                OleDbParameter[] sqlParams = LoadDBParametersDelete();
                return data.ExecuteSP("DeleteDirectoryOptOut", ref sqlParams, ref eMsg);
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }

        }

        #endregion
    }
}
