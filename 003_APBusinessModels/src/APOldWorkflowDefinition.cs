/*
 * Builds a workflow definition object from one database row by copying each column onto the
 * matching inherited property. Each column may hold DBNull. In that case the property keeps
 * whatever the base type gives it, so a partly filled row produces a partly filled object rather
 * than an error. Every column must still exist in the row's table, because DataRow's string
 * indexer throws ArgumentException for an unknown name. The parameterless constructor sets nothing
 * and leaves the properties for callers to fill.
 */
using Abstracts.AP;
using static AlmeVo.Enums;
using System;
using System.Data;

namespace APBusiness.Models
{
    public class APOldWorkflowDefinition : APOldWorkflowDefinitionABS
    {
        public APOldWorkflowDefinition()
        {
        }

        /// <summary>
        /// Each read is a direct unboxing cast, so the stored type must match exactly. A flag
        /// column holding integers instead of booleans, or an ID held as a long, throws
        /// InvalidCastException rather than converting.
        /// </summary>
        public APOldWorkflowDefinition(DataRow dr)
        {
            if (dr["WorkflowID"] != DBNull.Value)
            {
                WorkflowID = (int)dr["WorkflowID"];
            }
            if (dr["ClientID"] != DBNull.Value)
            {
                ClientID = (int)dr["ClientID"];
            }
            if (dr["Received"] != DBNull.Value)
            {
                Received = (bool)dr["Received"];
            }
            if (dr["Validated"] != DBNull.Value)
            {
                Validated = (bool)dr["Validated"];
            }
            if (dr["OnHold"] != DBNull.Value)
            {
                OnHold = (bool)dr["OnHold"];
            }
            if (dr["PostedToGL"] != DBNull.Value)
            {
                PostedToGL = (bool)dr["PostedToGL"];
            }
            if (dr["APApproved"] != DBNull.Value)
            {
                APApproved = (bool)dr["APApproved"];
            }
            if (dr["MgrApproved"] != DBNull.Value)
            {
                MgrApproved = (bool)dr["MgrApproved"];
            }
            if (dr["BoardApproved"] != DBNull.Value)
            {
                BoardApproved = (bool)dr["BoardApproved"];
            }
            if (dr["AllowBoardApprovedOverride"] != DBNull.Value)
            {
                AllowBoardApprovedOverride = (bool)dr["AllowBoardApprovedOverride"];
            }
            if (dr["ReadyToPay"] != DBNull.Value)
            {
                ReadyToPay = (bool)dr["ReadyToPay"];
            }
            if (dr["Rejected"] != DBNull.Value)
            {
                Rejected = (bool)dr["Rejected"];
            }
            if (dr["ValidatedComp"] != DBNull.Value)
            {
                ValidatedComp = (bool)dr["ValidatedComp"];
            }
            if (dr["PostedToGLComp"] != DBNull.Value)
            {
                PostedToGLComp = (bool)dr["PostedToGLComp"];
            }
            if (dr["AutoPostToGL"] != DBNull.Value)
            {
                AutoPostToGL = (bool)dr["AutoPostToGL"];
            }
            if (dr["APApprovedComp"] != DBNull.Value)
            {
                APApprovedComp = (bool)dr["APApprovedComp"];
            }
            if (dr["MgrApprovedComp"] != DBNull.Value)
            {
                MgrApprovedComp = (bool)dr["MgrApprovedComp"];
            }
            if (dr["BoardApprovedComp"] != DBNull.Value)
            {
                BoardApprovedComp = (bool)dr["BoardApprovedComp"];
            }
            if (dr["ReadyToPayComp"] != DBNull.Value)
            {
                ReadyToPayComp = (bool)dr["ReadyToPayComp"];
            }
            // Unlike the flags around them, the three ...Num columns are unboxed as int.
            if (dr["APApprovedNum"] != DBNull.Value)
            {
                APApprovedNum = (int)dr["APApprovedNum"];
            }
            if (dr["MgrApprovedNum"] != DBNull.Value)
            {
                MgrApprovedNum = (int)dr["MgrApprovedNum"];
            }
            if (dr["BoardApprovedNum"] != DBNull.Value)
            {
                BoardApprovedNum = (int)dr["BoardApprovedNum"];
            }
            if (dr["AutoCheck"] != DBNull.Value)
            {
                AutoCheck = (bool)dr["AutoCheck"];
            }
            if (dr["RefundsToReadyToPay"] != DBNull.Value)
            {
                RefundsToReadyToPay = (bool)dr["RefundsToReadyToPay"];
            }
            // APBasis is read in two steps: it is first unboxed as int, then cast to
            // AccountingBasis. C# does not check enum casts, so an undefined value such as 99 is
            // kept as (AccountingBasis)99 instead of failing.
            if (dr["APBasis"] != DBNull.Value)
            {
                int i = (int)dr["APBasis"];
                APBasis = (AccountingBasis)i;
            }
        }
    }
}
