/*
 * Maps one data row describing a recurring payment schedule into typed properties, reading each
 * value through the DataLib xNull helpers. All eleven columns are read unconditionally, so the
 * row's table must contain every one of them or indexing the row throws ArgumentException.
 */
using DataLib;
using System;
using System.Data;

namespace PayLeaseAPI.Classes
{
    public class AutoPay
    {
        public int TransactionID { get; set; }
        public string Status { get; set; }
        public DateTime StartDate { get; set; }
        public DateTime EndDate { get; set; }
        /// <summary>
        /// Held as a full DateTime taken from its column, not as a day number.
        /// </summary>
        public DateTime DayOfMonth { get; set; }
        public int ResidentReferenceID { get; set; }
        public string ResidentName { get; set; }
        public int PropertyReferenceID { get; set; }
        public string Frequency { get; set; }
        public decimal Amount { get; set; }
        public string PaymentType { get; set; }

        public AutoPay(DataRow dr)
        {
            TransactionID = xNull.iNull(dr["TransactionID"]);
            Status = xNull.sNull(dr["Status"]);
            StartDate = (DateTime)xNull.dNull(dr["StartDate"]);
            EndDate = (DateTime)xNull.dNull(dr["EndDate"]);
            DayOfMonth = (DateTime)xNull.dNull(dr["DayOfMonth"]);
            ResidentReferenceID = xNull.iNull(dr["ResidentReferenceID"]);
            ResidentName = xNull.sNull(dr["ResidentName"]);
            PropertyReferenceID = xNull.iNull(dr["PropertyReferenceID"]);
            Frequency = xNull.sNull(dr["Frequency"]);
            Amount = xNull.decNull(dr["Amount"]);
            PaymentType = xNull.sNull(dr["PaymentType"]);
        }
    }
}
