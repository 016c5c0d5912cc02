/*
 * Threshold parameter for a workflow stage. A new one starts with ParameterID 0; a loaded one
 * takes all four values from the row.
 */
using Abstracts.AP;
using Abstracts.General;
using System;
using System.Data;

namespace APBusiness.Models
{
    [Serializable]
    public class APWorkFlowStageParameter : APWFStageParameterAbs
    {
        public APWorkFlowStageParameter(Int32 iStageID)
        {
            ParameterID = 0;
            StageID = iStageID;
        }
        public APWorkFlowStageParameter(DataRow dr)
        {
            ParameterID = ((int)dr["SetupID"]);
            StageID = ((int)dr["StageID"]);
            // Must be a decimal-typed column; a double or int value throws on unboxing.
            ThresholdAmount = ((decimal)dr["ThresholdAmount"]);
            AccountID = ((int)dr["AccountID"]);

        }
    }
}
