/*
 * Flattens one invoice row into a display object. Most columns use strict casts, so DBNull there
 * throws; only CreatedBy and InvoiceDate are skipped when null.
 */
using Abstracts.AP;
using System;
using System.Data;

namespace APBusiness.Models
{
    public class APTestInvoiceDisplayObject : APTestInvoiceDisplayObjectABS
    {
        public APTestInvoiceDisplayObject(DataRow dr)
            : base()
        {
            InvoiceID = (int)dr["InvoiceID"];
            ClientName = (string)dr["ClientName"];
            InvoiceNumber = (string)dr["InvoiceNumber"];
            PayeeName = (string)dr["PayeeName"];
            PONumber = (string)dr["PONumber"];
            AcctTerms = (string)dr["AcctTerms"];
            // Any failure to convert ManualPaymentDate, including DBNull, falls back to 1 January
            // 2000.
            try { ManualPaymentDate = Convert.ToDateTime(dr["ManualPaymentDate"]); }
            catch { ManualPaymentDate = new DateTime(2000, 1, 1); }
            // Parsed from the column's text, so an int or a numeric string both work ("1042" gives
            // 1042). Non-numeric text throws FormatException.
            ManualCheckNumber = Int32.Parse(dr["ManualCheckNumber"].ToString());
            CostCenter = (string)dr["CostCenter"];
            PaymentGLAccount = (string)dr["PaymentGLAccount"];
            CombinePayments = (bool)dr["CombinePayments"];
            if (dr["CreatedBy"] != DBNull.Value) { CreatedBy = (string)dr["CreatedBy"]; }
            if (dr["InvoiceDate"] != DBNull.Value) { InvoiceDate = Convert.ToDateTime(dr["InvoiceDate"]); }
        }
    }
}
