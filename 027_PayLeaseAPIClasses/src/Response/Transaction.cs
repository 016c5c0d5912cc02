/*
 * Maps one transaction row into a response object; all twelve columns are read unconditionally, so
 * each must exist in the row's table, while the parameterless constructor leaves every value at
 * its default.
 */
using DataLib;
using System;
using System.Data;

namespace PayLeaseAPI.Classes.Response
{
    public class Transaction
    {
        public int TransactionID { get; set; }
        public DateTime Date { get; set; }
        public decimal Amount { get; set; }
        public decimal FeeAmount { get; set; }
        public decimal TotalAmount { get; set; }
        public string PaymentType { get; set; }
        public string PaymentTypeDetail { get; set; }
        public string PropertyReferenceID { get; set; }
        public string ResidentReferenceID { get; set; }
        public string SecondaryResidentID { get; set; }
        public string ResidentName { get; set; }
        public string Status { get; set; }

        public Transaction()
        {

        }

        public Transaction(DataRow dr)
        {
            TransactionID = xNull.iNull(dr["TransactionID"]);
            Date = (DateTime)xNull.dNull(dr["Date"]);
            Amount = xNull.decNull(dr["Amount"]);
            FeeAmount = xNull.decNull(dr["FeeAmount"]);
            // Read from its own column rather than computed from Amount and FeeAmount, so nothing
            // here checks that they add up.
            TotalAmount = xNull.decNull(dr["TotalAmount"]);
            PaymentType = xNull.sNull(dr["PaymentType"]);
            PaymentTypeDetail = xNull.sNull(dr["PaymentTypeDetail"]);
            // Reference ids are kept as text here, unlike the int ids in AutoPay.
            PropertyReferenceID = xNull.sNull(dr["PropertyReferenceID"]);
            ResidentReferenceID = xNull.sNull(dr["ResidentReferenceID"]);
            SecondaryResidentID = xNull.sNull(dr["SecondaryResidentID"]);
            ResidentName = xNull.sNull(dr["ResidentName"]);
            Status = xNull.sNull(dr["Status"]);
        }
    }

}
