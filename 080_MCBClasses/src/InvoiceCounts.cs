/*
 * Holds one client's invoice count and total amount, read from a DataRow; null columns become 0,
 * or an empty name, through FieldOrDefault.
 */
#region Imports

using System.Data;

#endregion

namespace MCBClasses
{
    public class InvoiceCounts
    {
        public InvoiceCounts(DataRow dr)
        {
            ClientName = dr.FieldOrDefault<string>("ClientName");
            InvoiceCount = dr.FieldOrDefault<int>("InvoiceCount");
            InvoiceAmount = dr.FieldOrDefault<decimal>("InvoiceAmount");
        }

        public string ClientName { get; set; }
        public int InvoiceCount { get; set; }
        public decimal InvoiceAmount { get; set; }
    }
}
