/*
 * Runs the MCB report stored procedures and turns each result row into a typed count object. A
 * single Data accessor, created in the constructor, is shared by every report method. Each method
 * fills a table named CNTS, maps every row to its count class and returns the list. A failed
 * procedure call gives null, while a call that returns no rows gives an empty list, so callers
 * must tell the two apart. The date-ranged reports pass both bounds as OleDb Date parameters; the
 * delinquency report takes none.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using CaliberData;
using AlmeVo;
using static AlmeVo.Enums;
using SharedObjects;

namespace MCBClasses
{
    public class ReportDataGen
    {
        #region Objects

        /// <summary>
        /// Shared accessor for every report call made on this instance.
        /// </summary>
        private Data ldt;
        private Usr musr;

        #endregion

        #region Constructors
        
        public ReportDataGen(string cnstring, string wsurl, ConnectionTypes ct, Usr usr)
        {
            this.ldt = new Data(cnstring, wsurl, ct, usr);
            this.musr = usr;
        }
        #endregion
        

        public List<LetterCounts> GetLetterCounts(DateTime startdate, DateTime enddate)
        {
            DataSet ds = new DataSet();

            // The start and end dates are passed in that order as @StartDate and @EndDate.
            OleDbParameter[] param = (OleDbParameter[])new ArrayList
                    {
                        BuildParam.BuildParam(OleDbType.Date, startdate, "@StartDate", ParameterDirection.Input),
                        BuildParam.BuildParam(OleDbType.Date, enddate, "@EndDate", ParameterDirection.Input)
                    }.ToArray(typeof(OleDbParameter));

            List<LetterCounts> list = new List<LetterCounts>();
            string ermsg = "";

            if (!this.ldt.ExecuteSPFill("[MCB_LettersReport]", ref param, "CNTS", ref ds, ref ermsg))
            {
                // Null signals that the call failed; the error text in ermsg is not passed back to
                // the caller.
                return null;
            }

            // Adds one LetterCounts per row, in the order the procedure returns the rows.
            foreach (DataRow dr in ds.Tables["CNTS"].Rows)
            {
                list.Add(new LetterCounts(dr));
            }

            return list;
        }

        public List<InvoiceCounts> GetInvoiceCounts(DateTime startdate, DateTime enddate)
        {
            DataSet ds = new DataSet();

            OleDbParameter[] param = (OleDbParameter[])new ArrayList
                    {
                        BuildParam.BuildParam(OleDbType.Date, startdate, "@StartDate", ParameterDirection.Input),
                        BuildParam.BuildParam(OleDbType.Date, enddate, "@EndDate", ParameterDirection.Input)
                    }.ToArray(typeof(OleDbParameter));

            List<InvoiceCounts> list = new List<InvoiceCounts>();
            string ermsg = "";

            // Same flow as GetLetterCounts, using the invoice report procedure.
            if (!this.ldt.ExecuteSPFill("[MCB_InvoiceReport]", ref param, "CNTS", ref ds, ref ermsg))
            {
                return null;
            }

            foreach (DataRow dr in ds.Tables["CNTS"].Rows)
            {
                list.Add(new InvoiceCounts(dr));
            }

            return list;
        }


        public List<DelinquencyCounts> GetDelinquencyCounts()
        {
            DataSet ds = new DataSet();       

            List<DelinquencyCounts> list = new List<DelinquencyCounts>();
            string ermsg = "";

            // This overload takes no parameter array, because the delinquency report has no date
            // range.
            if (!this.ldt.ExecuteSPFill("[MCB_RPT_GetDelinquencyCounts]", "CNTS", ref ds, ref ermsg))
            {
                return null;
            }

            foreach (DataRow dr in ds.Tables["CNTS"].Rows)
            {
                list.Add(new DelinquencyCounts(dr));
            }

            return list;
        }

        public List<MgmtFeeCounts> GetMgmtFeeCounts(DateTime startdate, DateTime enddate)
        {
            DataSet ds = new DataSet();

            OleDbParameter[] param = (OleDbParameter[])new ArrayList
                   {
                       BuildParam.BuildParam(OleDbType.Date, startdate, "@StartDate", ParameterDirection.Input),
                       BuildParam.BuildParam(OleDbType.Date, enddate, "@EndDate", ParameterDirection.Input)
                   }.ToArray(typeof(OleDbParameter));

            List<MgmtFeeCounts> list = new List<MgmtFeeCounts>();
            string ermsg = "";

            // Same flow as the other date-ranged reports, using the management fee procedure.
            if (!this.ldt.ExecuteSPFill("[MCB_RPT_LoadMgmtFeeData]", ref param, "CNTS", ref ds, ref ermsg))
            {
                return null;
            }

            foreach (DataRow dr in ds.Tables["CNTS"].Rows)
            {
                list.Add(new MgmtFeeCounts(dr));
            }

            return list;
        }

        public List<VendorCounts> GetVendorCounts(DateTime startdate, DateTime enddate)
        {
            DataSet ds = new DataSet();

            OleDbParameter[] param = (OleDbParameter[])new ArrayList
                   {
                       BuildParam.BuildParam(OleDbType.Date, startdate, "@StartDate", ParameterDirection.Input),
                       BuildParam.BuildParam(OleDbType.Date, enddate, "@EndDate", ParameterDirection.Input)
                   }.ToArray(typeof(OleDbParameter));

            List<VendorCounts> list = new List<VendorCounts>();
            string ermsg = "";

            // Same flow again, using the vendor fee procedure; each row becomes a VendorCounts.
            if (!this.ldt.ExecuteSPFill("[MCB_RPT_LoadVendorFeeData]", ref param, "CNTS", ref ds, ref ermsg))
            {
                return null;
            }

            foreach (DataRow dr in ds.Tables["CNTS"].Rows)
            {
                list.Add(new VendorCounts(dr));
            }

            return list;
        }
    }

    /// <summary>
    /// Row shape for the vendor fee report: a client id, a client name and a charged amount, each
    /// read with FieldOrDefault.
    /// </summary>
    public class VendorCounts
    {
        public VendorCounts (DataRow dr)
        {
            this.ClientID = dr.FieldOrDefault<int>("ClientID");
            this.ClientName = dr.FieldOrDefault<string>("ClientName");
            this.AmountCharged = dr.FieldOrDefault<decimal> ("AmountCharged");
        }

        public int ClientID { get; set; }
        public string ClientName { get; set; }
        public decimal AmountCharged { get; set; }
    }

    
}
