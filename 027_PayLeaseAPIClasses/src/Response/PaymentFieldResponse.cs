/*
 * Maps a payment field row to its name and the linked bank account's name and last four digits;
 * Property.LoadPaymentFields creates one per matching PaymentField row, and all three columns must
 * exist.
 */
using DataLib;
using System.Data;

namespace PayLeaseAPI.Classes.Response
{
    public class PaymentFieldResponse
    {
        public string PaymentFieldName { get; set; }
        public string BankAccountName { get; set; }
        public string BankAccountLast4 { get; set; }

        public PaymentFieldResponse()
        {

        }

        public PaymentFieldResponse(DataRow dr)
        {
            PaymentFieldName = xNull.sNull(dr["PaymentFieldName"]);
            BankAccountName = xNull.sNull(dr["BankAccountName"]);
            BankAccountLast4 = xNull.sNull(dr["BankAccountLast4"]);
        }
    }
}
