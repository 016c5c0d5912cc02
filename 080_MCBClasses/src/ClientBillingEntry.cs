/*
 * Carries one client billing entry: the client, billing record and item IDs, quantity, AmountPer,
 * FixedAmount, GL account, name, calculation type and billing type. It has no behavior of its own.
 */
#region Imports
using static AlmeVo.Enums;
#endregion

namespace MCBClasses
{
    public class ClientBillingEntry
    {
        public int ClientID { get; set; }
        public int BillingRecordID { get; set; }
        public int BillingItemID { get; set; }
        public int Quantity { get; set; }
        public decimal AmountPer { get; set; }
        public decimal FixedAmount { get; set; }
        public int GLAccountID { get; set; }
        public string Name { get; set; }
        public MCBBillingCalcType CalcType { get; set; }
        public MCBBillingTypesTypes BillingType { get; set; }
    }
}
