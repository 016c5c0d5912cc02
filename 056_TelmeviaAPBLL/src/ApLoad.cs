using Telmevia.AP.BLL;
using CaliberData;
using AlmeVo;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;

namespace Telmevia.AP.BLL
{
    public class APLoad
    {
        public Data _dt;

        public APLoad(Data dt)
        {
            _dt = dt;
        }


        /// <summary>
        /// The parameter name must match the one declared by the stored procedure.
        /// </summary>
        private OleDbParameter[] GetParams_ValidateAPInvoiceModifiedBy(int iInvoiceID)
        {
            return new List<OleDbParameter>
            {
                BuildParam.BuildParam(OleDbType.Integer, iInvoiceID, "@InvoiceID")
            }.ToArray();
        }

        /// <summary>
        /// <para>Looks up an invoice's last modified timestamp and last modified username from the db.</para>
        /// <para>The reason returned the timestamp is nullable is that PostgreSQL doesn't fill that in by default upon the insertion of a record.  It is slightly 
        ///   complicated, and not in the spirit of this particular commit, to fill it in with the current timestamp when the record is inserted in PostgreSQL, so returning
        ///   a nullable value is a simple workaround for that.</para>
        /// </summary>
        public (DateTime? LastModified, string ModifiedBy) GetInvoiceLastModified(int iInvoiceID)
        {
            DataSet ds = new DataSet();
            OleDbParameter[] sp_params = GetParams_ValidateAPInvoiceModifiedBy(iInvoiceID);

            string sErr = "";
            // A failed database call is raised as an exception carrying the database's error text.
            if (!_dt.ExecuteSPFill("[AP_GetInvoiceLastModifiedByID]", ref sp_params, "mod", ref ds, ref sErr))
            {
                throw new Exception(sErr);
            }

            // A missing table or no matching row is reported as "no information" rather than an
            // error.
            if (ds.Tables["mod"] == null) { return (null, null); }
            if (ds.Tables["mod"].Rows.Count <= 0) { return (null, null); }

            DataRow dr = ds.Tables["mod"].Rows[0];

            DateTime? dtLastModified;
            // Database nulls map to C# null for both values, so callers must check before using
            // them.
            if (dr["LastModified"] != DBNull.Value) { dtLastModified = Convert.ToDateTime(dr["LastModified"]); }
            else { dtLastModified = null; }
            string sModifiedBy = dr["ModifiedBy"] == DBNull.Value ? null : Convert.ToString(dr["ModifiedBy"]);

            return (LastModified: dtLastModified, ModifiedBy: sModifiedBy);
        }
    }
}
