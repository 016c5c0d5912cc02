/*
 * Represents a named billing type with its MCBBillingTypesTypes category. It is created blank or
 * from a DataRow and saved through the MCB_SaveMasterBillingType stored procedure, which hands
 * back the type's ID.
 */
#region Imports

using System;
using System.Collections;
using System.Data;
using System.Data.OleDb;
using CaliberData;
using AlmeVo;
using static AlmeVo.Enums;
using SharedObjects;

#endregion

namespace MCBClasses
{
    public class MCBBillingType
    {
        #region Private Variables
        /// <summary>
        /// Created for each instance from the connection arguments and the user, and used only by
        /// Save.
        /// </summary>
        private Data mlocaldt;
        private Usr lusr;
        #endregion

        #region Constructors

        public MCBBillingType(string cnstr, string wsurl, ConnectionTypes cnt, Usr usr)
        {
            mlocaldt = new Data(cnstr, wsurl, cnt, usr);
            lusr = usr;
            IsDeleted = false;
        }

        /// <summary>
        /// The row must have BillingTypeID, BillingTypeName and BillingTypeType columns. The stored
        /// integer for BillingTypeType is cast straight to the enum.
        /// </summary>
        public MCBBillingType(DataRow dr, string cnstr, string wsurl, ConnectionTypes cnt, Usr usr)
        {
            mlocaldt = new Data(cnstr, wsurl, cnt, usr);
            lusr = usr;
            BillingTypeID = (int)xNullFunctions.iNull(dr["BillingTypeID"]);
            BillingTypeName = xNullFunctions.sNull(dr["BillingTypeName"]);
            BillingTypeType = (MCBBillingTypesTypes) xNullFunctions.iNull(dr["BillingTypeType"]);
            IsDeleted = false;
        }

        #endregion
        
        #region Public Properties

        public int BillingTypeID { get; set; }
        public string BillingTypeName { get; set; }
        public MCBBillingTypesTypes BillingTypeType { get; set; }
        public bool IsDeleted { get; set; }

        #endregion

        #region Overridden Methods

        /// <summary>
        /// Returns BillingTypeName, so anything that formats this object shows the name.
        /// </summary>
        public override string ToString()
        {
            return BillingTypeName;
        }
        #endregion

        public bool Save(ref string ermsg)
        {
            // Exceptions from building the parameters or running the procedure come back as ermsg
            // with a false result.
            try
            {
                // @NewID is an Output parameter here and must stay last, because the ID is read
                // from the final element after the call.
                var lparams = new ArrayList
                {
                    BuildParam.BuildParam(OleDbType.Integer, BillingTypeID, "@BillingTypeID"),
                    BuildParam.BuildParam(OleDbType.LongVarChar, BillingTypeName, "@BillingTypeName"),
                    BuildParam.BuildParam(OleDbType.Integer, (int)BillingTypeType, "@BillingTypeType"),
                    BuildParam.BuildParam(OleDbType.Integer, lusr.RefID, "@UserID"),
                    BuildParam.BuildParam(OleDbType.Boolean, IsDeleted, "@IsDeleted"),
                    BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
                };
                var dbparams = (OleDbParameter[])lparams.ToArray(typeof(OleDbParameter));
                if (!mlocaldt.ExecuteSP("[MCB_SaveMasterBillingType]", ref dbparams, ref ermsg))
                    return false;
                // On success, BillingTypeID is replaced by the returned ID.
                BillingTypeID = (int) xNullFunctions.iNull(dbparams[dbparams.Length - 1].Value);
            }
            catch (Exception ex)
            {
                ermsg = ex.Message;
                return false;
            }

            return true;
        }
    }
}
