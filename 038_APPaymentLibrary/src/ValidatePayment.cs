/*
 * Packs a list of invoice or line-item entries into a DataTable named "Input" and passes it, with
 * the stored user id, to a stored procedure through the CaliberData.Data object given at
 * construction. The two ValidateWith methods differ only in the columns they build and the
 * procedure they name. Each returns true after making the call, and ermsg is passed by reference
 * into that call.
 */
using System.Collections.Generic;
using System.Data;

namespace AP_PaymentLibrary
{
    public class ValidatePayment
    {
        /// <summary>
        /// The data-access object and user id are fixed at construction and reused by every call.
        /// </summary>
        private CaliberData.Data _ldt;
        private int _userid;
        public ValidatePayment(CaliberData.Data dt, int userid)
        {
            _ldt = dt;
            _userid = userid;
        }
        public bool ValidateWithInvoices(List<InvoiceEntryItem> invoiceEntries, ref string ermsg)
        {
            DataTable dt = new DataTable();
            // Only the invoice id goes into the table. The entry's PaymentAmount is not sent.
            dt.Columns.Add("InvoiceID", typeof(int));
            // An empty list still produces a table, with zero rows, and the query still runs.
            foreach (var l in invoiceEntries)
            {
                var row = dt.NewRow();
                row["InvoiceID"] = l.InvoiceID;
                dt.Rows.Add(row);
            }
            dt.TableName = "Input";
            var ds = new DataSet();
            // The table travels as the @LineItems parameter, the same parameter name the line-item
            // method uses.
            _ldt.ExecuteQueryWithTableInput(dt, "@LineItems", "[AP_CreatePendingPayments]", "Return", _userid, ref ds, ref ermsg);

            return true;

        }

        public bool ValidateWithLineItems(List<PaymentEntryItem> paymentEntries, ref string ermsg)
        {
            DataTable dt = new DataTable();
            // The columns follow the order LineItemID then PaymentAmount, one row per entry in
            // list order.
            dt.Columns.Add("LineItemID", typeof(int));
            dt.Columns.Add("PaymentAmount", typeof(decimal));
            foreach (var l in paymentEntries)
            {
                var row = dt.NewRow();
                row["LineItemID"] = l.LineItemID;
                row["PaymentAmount"] = l.PaymentAmount;
                dt.Rows.Add(row);
            }
            dt.TableName = "Input";
            var ds = new DataSet();
            _ldt.ExecuteQueryWithTableInput(dt, "@LineItems", "[AP_CreatePendingPaymentLineItems]", "Return", _userid, ref ds, ref ermsg);

            return true;
        }

         /// <summary>
         /// Validate the List of Line Items 
         /// </summary>
         /// <param name="oPaymentLineItems">list of line items to be manually assigned to a payment </param>
        public void ValidatePaymentLineItems(List<PaymentEntryItem> oPaymentLineItems)
        {
            DataTable dt = new DataTable();
            dt.Columns.Add("LineItemID", typeof(int));
            dt.Columns.Add("PaymentAmount", typeof(decimal));
            foreach (var l in oPaymentLineItems)
            {
                var row = dt.NewRow();
                row["LineItemID"] = l.LineItemID;
                row["PaymentAmount"] = l.PaymentAmount;
                dt.Rows.Add(row);
            }
            dt.TableName = "Input";
            var ds = new DataSet();
        }
    }
}
