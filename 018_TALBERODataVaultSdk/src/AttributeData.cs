/*
 * Holds one AttributeData record as a plain ResourceType with settable properties and no logic;
 * ParentID and TransactionID are nullable links that start as null, and AccountNumber is a
 * decimal, like the account numbers in the other models.
 */
using System;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// An object that represents an AttributeData from the TALBEROAttributeData table in DataVault.
    /// </summary>
    public class AttributeData : ResourceType
    {
#pragma warning disable 1591
        public long AttributeDataID { get; set; }
        public string AttributeDataType { get; set; }
        public string AttributeDataSource { get; set; }
        public long? ParentID { get; set; } = null;
        public DateTime ProcessedDate { get; set; }
        public decimal ItemAmount { get; set; }
        public string SourceSubType { get; set; }
        public string Data { get; set; }
        public decimal AccountNumber { get; set; }
        public string MatchType { get; set; }
        public long? TransactionID { get; set; } = null;
#pragma warning restore 1591
    }
}
