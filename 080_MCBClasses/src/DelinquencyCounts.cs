#region Imports

using System;
using System.Data;

#endregion

namespace MCBClasses
{
    /// <summary>
    /// Per-client owner and delinquency counts built from one report row.
    /// </summary>
    public class DelinquencyCounts
    {
        public DelinquencyCounts(DataRow dr)
        {
            ClientID = dr.FieldOrDefault<int>("ClientID");
            ClientName = dr.FieldOrDefault<string>("ClientName");
            OwnerCount = dr.FieldOrDefault<int>("CurrentOwnerCount");
            DelinquentCount = dr.FieldOrDefault<int>("CurrentOwnersInDelinquencyCount");
            // This must run after both counts are set, because it reads them.
            SetPercentage();
        }

        public int ClientID { get; set; }
        public string ClientName { get; set; }
        public int OwnerCount{ get; set; }
        public int DelinquentCount { get; set; }
        public decimal DelinquentPercent { get; set; }

        public void SetPercentage()
        {
            // When OwnerCount is 0 the division throws, and the catch below reports 0
            // percent.
            try
            {
                // DelinquentCount is cast to decimal before dividing, so the fraction is kept
                // before scaling to a percentage.
                DelinquentPercent = (decimal)DelinquentCount / OwnerCount * 100;
            }
            catch (Exception)
            {
                DelinquentPercent = 0.0m;
            }
        }
    }
}
