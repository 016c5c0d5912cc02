/*
 * Represents a billing record with its posting code, T account, billing type, posting day,
 * frequency, cost center, rounding choice and a list of client IDs. It is loaded from a DataRow or
 * created blank. Save writes it through the MCB_SaveBillingRecord stored procedure and takes the
 * new BillingRecordID from the procedure's last parameter.
 */
#region Import

using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using CaliberData;
using Common_Objects;
using static AlmeVo.Enums;
using SharedObjects;
using AlmeVo;

#endregion

namespace MCBClasses
{
    public class MCBBillingRecord
    {
        #region Enumerations

        /// <summary>
        /// Stored as integers. The row's Rounding column is read as this enum through
        /// FieldOrDefault, so a null becomes DoNotRound (0).
        /// </summary>
        public enum RoundingOptions
        {
            DoNotRound = 0,
            RoundToNearestDollar = 1,
            RoundUpToWholeDollar = 2,
            RoundDownToWholeDollar = 3
        }

        #endregion

        #region Private Variables

        private Data mlocaldt;
        private Usr musr;
        /// <summary>
        /// The backing list for ClientIDS; it may be null until the getter first runs.
        /// </summary>
        private List<int> mARClientIDS;

        #endregion

        #region Constructors

        public MCBBillingRecord(DataRow dr, string cnstring, string wsurl, ConnectionTypes cn, Usr usr)
        {
            // Unlike the billing item and billing type classes, this builds the Data object
            // without the user. The user is kept only to send its RefID as @UserID on Save.
            mlocaldt = new Data(cnstring, wsurl, cn);
            musr = usr;
            Amount = dr.FieldOrDefault<decimal>("Amount");
            BillingRecordID = dr.FieldOrDefault<int>("BillingRecordID");
            CostCenterID = dr.FieldOrDefault<int>("CostCenterID");
            Description = dr.FieldOrDefault<string>("Description");
            // A null Frequency column becomes the enum's default value, 0.
            Frequency = dr.FieldOrDefault<Frequencies>("Frequency");
            PostingCodeID = dr.FieldOrDefault<int>("PostingCodeID");
            Name = dr.FieldOrDefault<string>("Name");
            PostingDay = dr.FieldOrDefault<int>("PostingDay");
            Rounding = dr.FieldOrDefault<RoundingOptions>("Rounding");
            TAcctID = dr.FieldOrDefault<int>("TAcctID");
            BillingTypeID = dr.FieldOrDefault<int>("BillingTypeID");
            IsDeleted = false;
        }

        public MCBBillingRecord(string cnstring, string wsurl, ConnectionTypes cn, Usr usr)
        {
            mlocaldt = new Data(cnstring, wsurl, cn);
            musr = usr;
            IsDeleted = false;
        }

        #endregion

        #region Public Properties

        public int BillingRecordID { get; set; }
        public int BillingTypeID { get; set; }
        public string Name { get; set; }
        public int PostingCodeID { get; set; }
        public string Description { get; set; }
        public bool IsDeleted { get; set; }
        public decimal Amount { get; set; }
        public int PostingDay { get; set; }
        public Frequencies Frequency { get; set; }
        public int CostCenterID { get; set; }
        public int TAcctID { get; set; }

        /// <summary>
        /// The getter creates an empty list on first read, so callers can add IDs without a null
        /// check. Assigning null just makes the next read return a new empty list.
        /// </summary>
        public List<int> ClientIDS
        {
            get
            {
                if (mARClientIDS == null)
                    mARClientIDS = new List<int>();
                return mARClientIDS;
            }
            set => mARClientIDS = value;
        }

        public RoundingOptions Rounding { get; set; }

        #endregion

        #region Public Methods
        public bool Expired()
        {
            return false;
        }

        public bool Save(ref string ermsg)
        {
            // There is no try block here, so exceptions from building the parameters or from
            // ExecuteSP reach the caller instead of ermsg.
            var lparams = new ArrayList
            {
                BuildParam.BuildParam(OleDbType.Integer, BillingRecordID, "@BillingRecordID"),
                BuildParam.BuildParam(OleDbType.LongVarChar, Name, "@Name"),
                BuildParam.BuildParam(OleDbType.Integer, PostingCodeID, "@PostingCodeID"),
                BuildParam.BuildParam(OleDbType.Integer, TAcctID, "@TAcctID"),
                BuildParam.BuildParam(OleDbType.LongVarChar, Description, "@Description"),
                BuildParam.BuildParam(OleDbType.Integer, BillingTypeID, "@BillingTypeID"),
                BuildParam.BuildParam(OleDbType.Integer, PostingDay, "@PostingDay"),
                BuildParam.BuildParam(OleDbType.Integer, (int)Frequency, "@Frequency"),
                BuildParam.BuildParam(OleDbType.Integer, CostCenterID, "@CostCenterID"),
                BuildParam.BuildParam(OleDbType.BigInt, IsDeleted, "@IsDeleted"),
                BuildParam.BuildParam(OleDbType.Integer, musr.RefID, "@UserID"),
                BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID",
                    ParameterDirection.InputOutput)
            };
            var dbparams = (OleDbParameter[])lparams.ToArray(typeof(OleDbParameter));
            if (!mlocaldt.ExecuteSP("[MCB_SaveBillingRecord]", ref dbparams, ref ermsg))
            {
                return false;
            }

            // The last parameter, @NewID, is cast straight to int, so the procedure must return an
            // integer there. For example, a returned 12 sets BillingRecordID to 12.
            BillingRecordID = (int)dbparams[dbparams.Length - 1].Value;
            return true;
        }
        #endregion
    }
}
