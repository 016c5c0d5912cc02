/*
 * Represents one workflow process with its stages and client IDs, built either from explicit
 * values or from a database row. Both value-taking constructors start with empty Stages and
 * ClientIDs lists and mark the process current. These constructors do not add any stages or
 * clients.
 */
using Abstracts.AP;
using Abstracts.General;
using Caliber.Models;
using Caliber.Models.General;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;

namespace APBusiness.Models
{
    [Serializable]
    public class APWorkFlowProcess : APWorkFlowProcessAbs
    {
        /// <summary>
        /// No constructor of this class assigns AdditionalOptions, so it stays null until set.
        /// </summary>
        public APWFAdditionalOptions AdditionalOptions { get; set; }
        public APWorkFlowProcess()
            : base()
        {
        }

        public APWorkFlowProcess(int iProcessID, bool bIsDefault, string sDisplayName)
        {
            ProcessID = iProcessID;
            DisplayName = sDisplayName;
            IsDefault = bIsDefault;
            IsCurrent = true;
            IsDeleted = false;
            Stages = new List<APStageAbs>();
            ClientIDs = new List<Int32>();
        }

        public APWorkFlowProcess(DataRow dr)
        {
            ProcessID = (int)dr["ProcessID"];
            DisplayName = ((string)dr["ProcessName"]);
            IsDefault = ((bool)dr["IsDefault"]);
            ParentID = ((int)dr["ParentID"]);
            Stages = new List<APStageAbs>();
            IsCurrent = true;
            ClientIDs = new List<Int32>();
        }

        /// <summary>
        /// The deep copy includes Stages, ClientIDs and AdditionalOptions. Every object they hold
        /// must itself be serializable, or Serialize throws SerializationException.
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
