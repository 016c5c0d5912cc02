/*
 * A workflow stage variant whose constructors both set StageType to StageTypes.Override.
 */
using Abstracts.AP;
using APStatic.Enums;
using System;
using System.Data;
using System.IO;

namespace APBusiness.Models
{
    [Serializable]
    public class APWorkFlowStageOverride : APStageAbs
    {
        public APWorkFlowStageOverride()
            : base()
        {
            StageType = APEnums.StageTypes.Override;
        }

        public APWorkFlowStageOverride(DataRow dr)
        {
            StageType = APEnums.StageTypes.Override;
        }

        /// <summary>
        /// Returns a deep copy made by binary serialization, with the stream rewound before
        /// reading. Returns null if the runtime type is not marked serializable.
        /// </summary>
        public override Object Clone()
        {
            using (MemoryStream memStream = new MemoryStream())
            {
                if (GetType().IsSerializable)
                {
                    System.Runtime.Serialization.Formatters.Binary.BinaryFormatter binaryFormatter = new System.Runtime.Serialization.Formatters.Binary.BinaryFormatter();
                    binaryFormatter.Serialize(memStream, this);
                    memStream.Position = 0;
                    return binaryFormatter.Deserialize(memStream);
                }
                return null;
            }
        }
    }
}
