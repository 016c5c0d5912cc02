using System;
using Abstracts.AP;
using Abstracts.General;
using Abstracts.GL;
using APUtilities.Interfaces;
using GLFunctions;

namespace APBusiness.Models.InvoiceActions
{
    [Serializable]
    public class APAPostToGL : APInvoiceAction, IPostToGL
    {
        #region Implementation of IPostToGL

        /// <summary>
        /// Posts the reverse of the original action's GL transaction as a new transaction, and
        /// records that transaction's ID on newAction. The first three failures are reported
        /// through helper or by an early return.
        /// </summary>
        public void PostReversal(object oInvoice, object oAppConnObj, object oOrgAction, object oNewAction, object oHelper)
        {
            APInvoiceAbs o = (APInvoiceAbs)oInvoice;
            UserConnectionABS userConnObj = (UserConnectionABS)oAppConnObj;
            APInvoiceActionABS orgAction = (APInvoiceActionABS)oOrgAction;
            APInvoiceActionABS newAction = (APInvoiceActionABS)oNewAction;
            ErrorHelperABS helper = (ErrorHelperABS)oHelper;

            // Without the original transaction ID there is nothing to load and reverse.
            if (orgAction.GLTransactionID == 0)
            {
                throw new Exception("Original invoice action GLTransactionID not set.");
            }

            var o1 = new LoadFunctionsBusiness(userConnObj.ConnectionString, userConnObj.WebServiceUrl, userConnObj.ConnectionType, userConnObj.UserID, userConnObj.Username, userConnObj.Password, userConnObj.DisplayName);
            GLTransactionABS oGLTransaction = o1.GetGLTransactionFromTransactionIDFull(orgAction.GLTransactionID, helper);

            // A null record list returns silently without setting helper, while an empty list is
            // reported as an error.
            if (oGLTransaction.GLRecords == null)
            {
                return;
            }
            if (oGLTransaction.GLRecords.Count <= 0)
            {
                helper.SomethingWrong = true;
                helper.Message = "No GLRecords loaded into GLTransaction object.";
                return;
            }

            string sMessage = "";

            int iTransactionID = 0;

            var o2 = new SaveFunctionsBusiness(userConnObj.ConnectionString, userConnObj.ConnectionType, userConnObj.DisplayName, userConnObj.Password, userConnObj.UserID, userConnObj.Username, userConnObj.WebServiceUrl);

            if (!o2.GetNewTransactionID(ref iTransactionID, ref sMessage))
            {
                helper.SomethingWrong = true;
                helper.Message = sMessage;
            }

            // This also catches an error flag that was already set on helper before the call,
            // including one set while loading the transaction.
            if (helper.SomethingWrong)
            {
                return;
            }

            // newAction is given the new ID before any record is saved, so it keeps that ID even
            // if a save below fails.
            newAction.GLTransactionID = iTransactionID;

            foreach (GLRecordABS orgRecord in oGLTransaction.GLRecords)
            {
                // Each record is cloned so the loaded originals are left unchanged.
                var oRecord = (GLRecordABS)orgRecord.Clone();
                // Setting GLID to 0 makes SaveGLRecord insert a new row instead of updating the
                // original.
                oRecord.GLID = 0;
                oRecord.TransactionID = iTransactionID;
                // Flipping the debit/credit side with the same amount offsets the original
                // posting. For example, a debit of 100 becomes a credit of 100.
                oRecord.Debit = !oRecord.Debit;
                oRecord.Description = "[REVERSAL] - " + oRecord.Description;
                int iGLRecordID = 0;

                o2.SaveGLRecord(oRecord.GLID,
                    oRecord.ClientID,
                    oRecord.TransactionID,
                    oRecord.Account.AccountID,
                    oRecord.PostingDate,
                    oRecord.Source,
                    oRecord.Debit,
                    oRecord.Amount,
                    oRecord.CostCenterDisplay.CostCenterID,
                    oRecord.Description,
                    oRecord.Reconciled,
                    oRecord.ReconcileID,
                    oRecord.LongDescription,
                    false, ref iGLRecordID, ref sMessage);

                oRecord.GLID = iGLRecordID;
            }
        }

        #endregion
    }
}
