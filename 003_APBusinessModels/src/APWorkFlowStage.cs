/*
 * One stage of a workflow process, loaded from a stage row and tagged StageTypes.Regular by both
 * constructors.
 */
using Abstracts.AP;
using APStatic.Enums;
using System;
using System.Data;
using System.IO;

namespace APBusiness.Models
{
    [Serializable]
    public class APWorkFlowStage : APStageAbs, ICloneable
    {
        /// <summary>
        /// Neither constructor sets it, so it stays null until assigned.
        /// </summary>
        public APStageAbs StageOverride { get; set; }
        public APWorkFlowStage()
            : base()
        {
            StageType = APEnums.StageTypes.Regular;
        }

        public APWorkFlowStage(DataRow dr)
        {
            StageType = APEnums.StageTypes.Regular;
            StageID = (int)dr["StageID"];
            ProcessID = (int)dr["ProcessID"];
            StageName = (string)dr["StageName"];
            IsActive = (bool)dr["Active"];
            // Convert.ToInt32 accepts any numeric column type, so a tinyint 3 becomes 3 where a
            // direct (int) unbox would throw. DBNull still throws InvalidCastException.
            Type = (APEnums.WorkFlowTypes)Convert.ToInt32(dr["StageType"]);
            Restricted = (bool)dr["IsRestricted"];
            ActionCount = Convert.ToInt32(dr["ApprovalCount"]);
            ApprovalOrder = Convert.ToInt32(dr["ApprovalOrder"]);
            RequiresPrevious = (bool)dr["RequirePrevious"];
        }

        /// <summary>
        /// Deep copy by binary serialization. StageOverride, when set, is copied along with the
        /// stage and must be serializable too.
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
