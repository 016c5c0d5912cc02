/*
 * Holds one statement's fields as settable properties with no logic, and derives from the empty
 * ResourceType base like the other models.
 */
using System;

namespace TALBERO.DataVault.Sdk
{
    public class Statement : ResourceType
    {
        public long StatementID { get; set; }

        public decimal AccountNumber { get; set; }

        public string AccountType { get; set; }

        public DateTime StatementDate { get; set; }

        public string FileType { get; set; }

        public DateTime AvailableDate { get; set; }

        public string StatementType { get; set; }
    }
}
