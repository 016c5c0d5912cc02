/*
 * Maps one bank account row into a response object, reading all six columns unconditionally, so
 * each must exist in the row's table.
 */
using DataLib;
using System;
using System.Data;

namespace PayLeaseAPI.Classes.Response
{
    public class BankAccount
    {
        public string BankName { get; set; }
        public string RoutingNumber { get; set; }
        public string AccountNumber { get; set; }
        public string AccountType { get; set; }
        public DateTime CreatedDate { get; set; }
        public string BankAccounts_Id { get; set; }

        public BankAccount(DataRow dr)
        {
            this.BankName = xNull.sNull(dr["BankName"]);
            this.RoutingNumber = xNull.sNull(dr["RoutingNumber"]);
            this.AccountNumber = xNull.sNull(dr["AccountNumber"]);
            this.AccountType = xNull.sNull(dr["AccountType"]);
            this.CreatedDate = (DateTime)xNull.dNull(dr["CreatedDate"]);
            // The row id is kept as text, so callers compare it as a string.
            this.BankAccounts_Id = xNull.sNull(dr["BankAccounts_Id"]);
        }

    }
}
