/*
 * Holds one client's ID, name and AmountCharged, read from a DataRow; null columns become 0 or an
 * empty string through FieldOrDefault.
 */
#region Imports

using System.Data;

#endregion

namespace MCBClasses
{
    public class MgmtFeeCounts
    {
        public MgmtFeeCounts(DataRow dr)
        {
            ClientID = dr.FieldOrDefault<int>("ClientID");
            ClientName = dr.FieldOrDefault<string>("ClientName");
            AmountCharged = dr.FieldOrDefault<decimal>("AmountCharged");
        }

        public int ClientID { get; set; }
        public string ClientName { get; set; }
        public decimal AmountCharged { get; set; }
    }
}
