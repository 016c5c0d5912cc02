using Abstracts.General;
using System;

namespace Caliber.Models.General
{
    /// <summary>
    /// Serializable is required by Clone, which copies through binary serialization; every field
    /// must be serializable too.
    /// </summary>
    [Serializable]
    public class CostCenterDisplayObj : CostCenterDisplayObjABS, ICloneable 
    {
        /// <summary>
        /// Standard constructor. 
        /// </summary>
        public CostCenterDisplayObj() { }

        /// <summary>
        /// Constructor that initializes the ID, name, and client ID of 
        /// the cost center.
        /// </summary>
        /// <param name="iCostCenterID">a new ID for the cost center.</param>
        /// <param name="sCostCenterName">a new name for the cost center.</param>
        /// <param name="iClientID">a new client ID for the cost center.</param>
        public CostCenterDisplayObj(int iCostCenterID, string sCostCenterName, int iClientID)
        {
            CostCenterID = iCostCenterID;
            Name = sCostCenterName;
            ClientID = iClientID;
        }


        /// <summary>
        /// Returns a deep copy made by serializing and deserializing this object. If the runtime
        /// type is not serializable, it returns null instead of throwing.
        /// </summary>
        public override object Clone()
        {
            using (var ms = new System.IO.MemoryStream())
            {
                if (GetType().IsSerializable)
                {
                    System.Runtime.Serialization.Formatters.Binary.BinaryFormatter bf = new System.Runtime.Serialization.Formatters.Binary.BinaryFormatter();
                    bf.Serialize(ms, this);
                    // The stream must be rewound to the start before it is read back.
                    ms.Position = 0;
                    return (bf.Deserialize(ms));
                }
                return null;

            }
        }

    }
}
