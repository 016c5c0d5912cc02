/*
 * Holds one charge against a client billing item and writes it through the MCB_SaveCharge stored
 * procedure. An instance is built either empty or from a query row, and each constructor creates
 * its own Data accessor from the connection settings and user. Save sends every property as a
 * parameter and, on success, copies the id the procedure returns back into ChargeId, so a new
 * charge learns its key after its first save. Failures come back as a false result with the text
 * in the caller's message string, not as exceptions.
 */
using System.Collections;
using System.Data;
using System.Data.OleDb;
using CaliberData;
using static AlmeVo.Enums;
using AlmeVo;
using SharedObjects;

namespace MCBClasses.MCBCharges
{
    public class MCBCharge
    {
        /// <summary>
        /// Data accessor created in the constructors and used by Save to run the procedure.
        /// </summary>
        private Data mlocaldt;
        private Usr lusr;

        #region Properties
        public int ChargeId { get; set; }
        public int ClientId { get; set; }
        public int BillingItemID { get; set; }
        public string Details { get; set; }
        public decimal Amount { get; set; }
        public decimal AmountPer { get; set; }
        public int Floor { get; set; }
        public int Quantity { get; set; }
        public int CreatedBy { get; set; }
        public int ChargedBy { get; set; }
        public MCBChargeStatus Status { get; set; }
        #endregion

        #region Constructors
        public MCBCharge(string cnstr, string wsurl, ConnectionTypes cnt, Usr usr)
        {
            this.mlocaldt = new Data(cnstr, wsurl, cnt, usr);
            this.lusr = usr;
        }

        /// <summary>
        /// Fills the charge from a query row, reading each column through xNullFunctions or
        /// FieldOrDefault instead of a direct cast.
        /// </summary>
        public MCBCharge(DataRow dr, string cnstr, string wsurl, ConnectionTypes cnt, Usr usr)
        {
            this.mlocaldt = new Data(cnstr, wsurl, cnt, usr);
            this.lusr = usr;
            this.ChargeId = (int)xNullFunctions.iNull(dr["ChargeId"]);
            this.ClientId = (int)xNullFunctions.iNull(dr["ClientId"]);
            this.BillingItemID = (int)xNullFunctions.iNull(dr["BillingItemID"]);
            this.Details = xNullFunctions.sNull(dr["Details"]);
            this.Amount = dr.FieldOrDefault<decimal>("Amount");
            this.AmountPer = dr.FieldOrDefault<decimal>("AmountPer");
            this.Quantity = dr.FieldOrDefault<int>("Quantity");
            this.Floor = dr.FieldOrDefault<int>("Floor");
        }
        #endregion

        #region Methods
        public bool Save(ref string ermsg)
        {
            try
            {
                // ToArray(typeof(OleDbParameter)) builds a typed array, which is what lets the
                // cast to OleDbParameter[] succeed. @NewID must stay the last element, because its
                // value is read back by position after the call.
                OleDbParameter[] param = (OleDbParameter[])new ArrayList
               {
                 // CreatedBy goes out as @UserID, and @CancellationReason is always sent as an
                 // empty string from here.
                 BuildParam.BuildParam(OleDbType.Integer, this.ChargeId, "@ChargeId", ParameterDirection.Input),
                 BuildParam.BuildParam(OleDbType.Integer, this.ClientId, "@ClientId", ParameterDirection.Input),
                 BuildParam.BuildParam(OleDbType.Integer, this.BillingItemID, "@BillingItemID", ParameterDirection.Input),
                 BuildParam.BuildParam(OleDbType.Integer, (int)this.Status, "@Status", ParameterDirection.Input),
                 BuildParam.BuildParam(OleDbType.LongVarChar, this.Details, "@Details", ParameterDirection.Input),
                 BuildParam.BuildParam(OleDbType.Decimal, this.Amount, "@Amount", ParameterDirection.Input),
                 BuildParam.BuildParam(OleDbType.Decimal, this.AmountPer, "@AmountPer", ParameterDirection.Input),
                 BuildParam.BuildParam(OleDbType.Integer, this.Quantity, "@Quantity", ParameterDirection.Input),
                 BuildParam.BuildParam(OleDbType.Integer, this.Floor, "@Floor", ParameterDirection.Input),
                 BuildParam.BuildParam(OleDbType.Integer, this.CreatedBy, "@UserID", ParameterDirection.Input),
                 BuildParam.BuildParam(OleDbType.LongVarChar, string.Empty, "@CancellationReason", ParameterDirection.Input),
                 BuildParam.BuildParam(OleDbType.Integer, this.ChargedBy, "@ChargedBy", ParameterDirection.Input),
                 BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.InputOutput),
          }.ToArray(typeof(OleDbParameter));

                // When the procedure call fails, ChargeId is left unchanged and false is returned.
                if (!mlocaldt.ExecuteSP("[MCB_SaveCharge]", ref param, ref ermsg))
                {
                    return false;
                }

                // @NewID is InputOutput and starts at 0, so the id the procedure writes back
                // replaces the local ChargeId after passing through iNull.
                this.ChargeId = (int)xNullFunctions.iNull(param[param.Length - 1].Value);
            }
            catch (System.Exception e)
            {
                // Any exception, including one from reading the returned id, becomes a false
                // result carrying its message.
                ermsg = e.Message;
                return false;
            }

            return true;
        }

        public override string ToString()
        {
            return $"Charge ID: {this.ChargeId}, Amount: {this.Amount}";
        }
        #endregion
    }
}
