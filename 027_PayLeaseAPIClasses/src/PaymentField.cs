/*
 * Carries one payment field entry and its bank account details, filled from a data row whose table
 * must have all six named columns. Property.ToString writes these six values into each
 * PaymentField XML fragment.
 */
using DataLib;
using System.Data;

namespace PayLeaseAPI.Classes
{
    public class PaymentField
    {
        public string FieldName { get; set; }
        public string VarName { get; set; }
        public string BankName { get; set; }
        public string BankAccountType { get; set; }
        public string BankAccountRouting { get; set; }
        public string BankAccountNumber { get; set; }

        /// <summary>
        /// Leaves every value null, which Property.ToString renders as empty elements.
        /// </summary>
        public PaymentField()
        {

        }

        public PaymentField(DataRow dr)
        {
            FieldName = xNull.sNull(dr["FieldName"]);
            VarName = xNull.sNull(dr["VarName"]);
            BankName = xNull.sNull(dr["BankName"]);
            BankAccountType = xNull.sNull(dr["BankAccountType"]);
            BankAccountRouting = xNull.sNull(dr["BankAccountRouting"]);
            BankAccountNumber = xNull.sNull(dr["BankAccountNumber"]);
        }

    }
}
