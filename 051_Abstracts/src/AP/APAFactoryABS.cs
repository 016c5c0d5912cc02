/*
 * Abstract factory contract: subclasses build an invoice workflow action from an invoice, a stage,
 * an action type, a user and a date.
 */
using System;
using APStatic.Enums;

namespace Abstracts.AP
{
    public abstract class APAFactoryABS
    {
        public abstract APInvoiceActionABS CreateAction(int iInvoiceID, APStageAbs oStage, APEnums.WorkFlowActionTypes eActionType, int iUserID, string sUsername, DateTime dtRelevantDate);
    }
}
