/*
 * Holds a workflow process's additional switches. The process ID always comes from the caller,
 * never from the row.
 */
using Abstracts.AP;
using System;
using System.Data;

namespace APBusiness.Models
{
    [Serializable]
    public class APWFAdditionalOptions : APWFAdditionalOptionsAbs
    {
        public APWFAdditionalOptions(int iProcessID)
            : base()
        {
            ProcessID = iProcessID;
        }

        /// <summary>
        /// The four flags are unguarded bool casts, so DBNull in any of them throws
        /// InvalidCastException. Two column names differ from their property names.
        /// </summary>
        public APWFAdditionalOptions(DataRow dr, int iProcessID)
        {
            ID = (int)dr["AdditionalOptionsID"];
            ProcessID = iProcessID;
            AutoCheckPostToGL = (bool)dr["AutoCheckPostToGL"];
            AutoRTPOnFinalApproval = (bool)dr["AutoReadyToPayOnFinalApproval"];
            AllowBoardApprovalManual = (bool)dr["AllowBoardApprovalManual"];
            AutoHomeownerRefundRTP = (bool)dr["AutoHomeownerRefundReadyToPay"];
        }

    }
}
