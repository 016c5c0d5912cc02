/*
 * Represents one client billing item, created blank or filled from a DataRow, and persists it
 * through the MCB_SaveBillingItem stored procedure. Each instance creates its own Data object from
 * the connection string, web service URL, connection type and user. It keeps the user so that Save
 * can send its RefID as @UserID. After a successful Save, BillingItemID holds the ID the procedure
 * returned in its last parameter.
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
    public class MCBBillingItem
    {
        #region Private Variables

        /// <summary>
        /// Created by each constructor and used only by Save.
        /// </summary>
        private Data mlocaldt;
        private Usr lusr;

        #endregion

        #region Constructors

        public MCBBillingItem(string cnstr, string wsurl, ConnectionTypes cnt, Usr usr)
        {
            mlocaldt = new Data(cnstr, wsurl, cnt, usr);
            lusr = usr;
            IsDeleted = false;
        }

        /// <summary>
        /// Every column read here except StartDate and EndDate must exist in the row's table. Those
        /// two are read only when present; otherwise they keep the DateTime default,
        /// DateTime.MinValue.
        /// </summary>
        public MCBBillingItem(DataRow dr, string cnstr, string wsurl, ConnectionTypes cnt, Usr usr)
        {
            mlocaldt = new Data(cnstr, wsurl, cnt, usr);
            lusr = usr;
            BillingItemID = (int) xNullFunctions.iNull(dr["BillingItemID"]);
            BillingTypeID = (int) xNullFunctions.iNull(dr["BillingTypeID"]);
            ClientID = (int) xNullFunctions.iNull(dr["ClientID"]);
            BillingCalcType = (int) xNullFunctions.iNull(dr["CalcType"]);
            BillingItemName = xNullFunctions.sNull(dr["Name"]);
            Description = xNullFunctions.sNull(dr["Description"]);
            // FieldOrDefault turns a null amount, count or floor into 0.
            FixedAmount = dr.FieldOrDefault<decimal>("FixedAmount");
            ItemCounts = dr.FieldOrDefault<decimal>("ItemCount");
            Floor = dr.FieldOrDefault<decimal>("Floor");
            AmountPer = dr.FieldOrDefault<decimal>("AmountPer");
            IsDeleted = false;
            GLAccountID = dr.FieldOrDefault<int>("GLAccountID");
            CostCenterID = dr.FieldOrDefault<int>("CostCenterID");
            if (dr.Table.Columns.Contains("StartDate"))
                StartDate = dr.FieldOrDefault<DateTime>("StartDate");
            if (dr.Table.Columns.Contains("EndDate"))
                EndDate = dr.FieldOrDefault<DateTime>("EndDate");
            ApPostingCodeId = dr.FieldOrDefault<int>("ApPostingCodeId");
        }

        #endregion

        #region Public Properties

        public decimal AmountPer { get; set; }
        public int BillingItemID { get; set; }
        public int BillingTypeID { get; set; }
        public string BillingTypeName { get; set; }
        public string BillingItemName { get; set; }
        public int ClientID { get; set; }
        public int BillingCalcType { get; set; }
        public string Description { get; set; }
        public decimal FixedAmount { get; set; }
        public decimal ItemCounts { get; set; }
        public decimal Floor { get; set; }
        public int GLAccountID { get; set; }
        public int CostCenterID { get; set; }
        public DateTime StartDate { get; set; }
        public DateTime EndDate { get; set; }
        public bool IsDeleted { get; set; }
        public int ApPostingCodeId { get; set; }

        #endregion

        #region Public Methods

        /// <summary>
        ///     This method saves an MCBBillingItem object.
        /// </summary>
        /// <param name="ermsg">Receives the error message when the save fails.</param>
        /// <returns>True when the item was saved.</returns>
        public bool Save(ref string ermsg)
        {
            // Any exception while building the parameters or running the procedure comes back as
            // ermsg with a false result.
            try
            {
                // @NewID must stay the last entry, because after the call Save reads the new ID
                // from the final parameter. Parameter names can differ from the property names, as
                // with FixedAmount, which is sent as @Amount.
                var lparams = new ArrayList
                {
                    BuildParam.BuildParam(OleDbType.Integer, BillingItemID, "@BillingItemID"),
                    BuildParam.BuildParam(OleDbType.LongVarChar, BillingItemName, "@BillingItemName"),
                    BuildParam.BuildParam(OleDbType.LongVarChar, Description, "@Description"),
                    BuildParam.BuildParam(OleDbType.Integer, BillingTypeID, "@BillingTypeID"),
                    BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID"),
                    BuildParam.BuildParam(OleDbType.Integer, BillingCalcType, "@CalcType"),
                    BuildParam.BuildParam(OleDbType.Decimal, FixedAmount, "@Amount"),
                    BuildParam.BuildParam(OleDbType.Decimal, AmountPer, "@AmountPer"),
                    BuildParam.BuildParam(OleDbType.Decimal, ItemCounts, "@Quantity"),
                    BuildParam.BuildParam(OleDbType.Decimal, Floor, "@Floor"),
                    BuildParam.BuildParam(OleDbType.Integer, GLAccountID, "@GLAccountID"),
                    BuildParam.BuildParam(OleDbType.Integer, CostCenterID, "@CostCenterID"),
                    BuildParam.BuildParam(OleDbType.Date, StartDate, "@StartDate"),
                    BuildParam.BuildParam(OleDbType.Date, EndDate, "@EndDate"),
                    BuildParam.BuildParam(OleDbType.Boolean, IsDeleted, "@IsDeleted"),
                    BuildParam.BuildParam(OleDbType.Integer, lusr.RefID, "@UserID"),
                    BuildParam.BuildParam(OleDbType.Integer, ApPostingCodeId, "@ApPostingCodeId"),
                    BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.InputOutput)
                };
                var dbparams = (OleDbParameter[])lparams.ToArray(typeof(OleDbParameter));
                // ermsg is passed by reference to ExecuteSP. On failure, BillingItemID keeps its
                // old value.
                if (!mlocaldt.ExecuteSP("[MCB_SaveBillingItem]", ref dbparams, ref ermsg))
                    return false;
                // For example, if the procedure sets @NewID to 57, BillingItemID becomes 57.
                BillingItemID = (int) xNullFunctions.iNull(dbparams[dbparams.Length - 1].Value);
            }
            catch (Exception ex)
            {
                ermsg = ex.Message;
                return false;
            }

            return true;
        }

        #endregion

        #region Overridden Methods

        /// <summary>
        /// Returns the item's name, so any text or list that formats this object shows
        /// BillingItemName.
        /// </summary>
        public override string ToString()
        {
            return BillingItemName;
        }

        #endregion
    }
}
