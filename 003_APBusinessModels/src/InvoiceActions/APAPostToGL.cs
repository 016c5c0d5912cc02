/*
 * An invoice action that also writes GL entries. PostToGL saves an invoice's unsaved GL
 * transactions, and PostReversal writes an opposite-sided copy of the transaction an earlier
 * action posted. Both take loosely typed arguments and cast them to the invoice, the user
 * connection, the actions and the error helper, so an argument of the wrong type throws
 * InvalidCastException. Each method builds its own save helper from the connection's fields.
 */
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
        /// Posts each of the invoice's GL transactions that has no ID yet: it gets a new transaction
        /// ID (recorded on this action too), its records are saved under it, and it is linked to the
        /// invoice. A transaction that does not balance, or a failed save, throws.
        /// </summary>
        public void PostToGL(object oInvoice, object oAppConnObj)
        {
            APInvoiceAbs o = (APInvoiceAbs)oInvoice;
            UserConnectionABS userConnObj = (UserConnectionABS)oAppConnObj;
            // A null transaction list means there is nothing to post, so the method returns
            // without error.
            if (o.GLTransactions == null)
            {
                return;
            }

            var saveFunctions = new SaveFunctionsBusiness(userConnObj.ConnectionString, userConnObj.ConnectionType, userConnObj.DisplayName, userConnObj.Password, userConnObj.UserID, userConnObj.Username, userConnObj.WebServiceUrl);
            // Shared across the save calls; a failing call fills it, and it becomes the exception
            // text.
            string sMessage = "";
            foreach (GLTransactionABS oTransaction in o.GLTransactions)
            {
                // Transactions that already have a TCID, or that have no records, are skipped, so
                // calling this again posts only transactions whose TCID is still 0.
                if (oTransaction.TCID != 0 || oTransaction.GLRecords == null)
                {
                    continue;
                }
                // Balance is checked before any ID is requested, so an unbalanced transaction
                // throws before anything of its own is written. Transactions earlier in the loop
                // stay saved.
                if (!oTransaction.Validate())
                {
                    throw new Exception("GL transaction of invoice " + o.InvoiceID + " does not balance.");
                }

                int iTransactionID = 0;
                if (!saveFunctions.GetNewTransactionID(ref iTransactionID, ref sMessage))
                {
                    throw new Exception(sMessage);
                }
                oTransaction.TCID = iTransactionID;
                oTransaction.InvoiceID = o.InvoiceID;
                // With several new transactions this ends up holding the last one's ID; for
                // example, transactions given 101 and then 102 leave 102.
                this.GLTransactionID = iTransactionID;

                foreach (GLRecordABS oRecord in oTransaction.GLRecords)
                {
                    oRecord.TransactionID = iTransactionID;
                    int iGLRecordID = 0;
                    // A record with no cost-center display is saved with cost center 0.
                    if (!saveFunctions.SaveGLRecord(oRecord.GLID, oRecord.ClientID, iTransactionID, oRecord.Account.AccountID, oRecord.PostingDate, oRecord.Source, oRecord.Debit, oRecord.Amount,
                        oRecord.CostCenterDisplay == null ? 0 : oRecord.CostCenterDisplay.CostCenterID, oRecord.Description, oRecord.Reconciled, oRecord.ReconcileID, oRecord.LongDescription,
                        false, ref iGLRecordID, ref sMessage))
                    {
                        throw new Exception(sMessage);
                    }
                    oRecord.GLID = iGLRecordID;
                }
                // Linking happens only after all of the transaction's records are saved, and uses
                // the invoice's posting date, so o.InvoiceDates must be set.
                saveFunctions.LinkGLTransactionToInvoice(oTransaction, o.InvoiceDates.PostingDate);
            }
        }

        /// <summary>
        /// Posts the reverse of the original action's GL transaction as a new transaction, and
        /// records that transaction's ID on newAction. Failures after the original transaction is
        /// found are reported through helper or by an early return.
        /// </summary>
        public void PostReversal(object oInvoice, object oAppConnObj, object oOrgAction, object oNewAction, object oHelper)
        {
            APInvoiceAbs o = (APInvoiceAbs)oInvoice;
            UserConnectionABS userConnObj = (UserConnectionABS)oAppConnObj;
            APInvoiceActionABS orgAction = (APInvoiceActionABS)oOrgAction;
            APInvoiceActionABS newAction = (APInvoiceActionABS)oNewAction;
            ErrorHelperABS helper = (ErrorHelperABS)oHelper;

            // This case throws instead of reporting through the helper, because there is no
            // transaction to reverse.
            if (orgAction.GLTransactionID == 0)
            {
                throw new Exception("Original invoice action GLTransactionID not set.");
            }

            var loadFunctions = new LoadFunctionsBusiness(userConnObj.ConnectionString, userConnObj.WebServiceUrl, userConnObj.ConnectionType, userConnObj.UserID, userConnObj.Username, userConnObj.Password, userConnObj.DisplayName);
            GLTransactionABS oGLTransaction = loadFunctions.GetGLTransactionFromTransactionIDFull(orgAction.GLTransactionID, helper);

            // A null record list returns without setting the helper, so the caller sees no error;
            // an empty list is flagged as an error.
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

            var saveFunctions = new SaveFunctionsBusiness(userConnObj.ConnectionString, userConnObj.ConnectionType, userConnObj.DisplayName, userConnObj.Password, userConnObj.UserID, userConnObj.Username, userConnObj.WebServiceUrl);

            if (!saveFunctions.GetNewTransactionID(ref iTransactionID, ref sMessage))
            {
                helper.SomethingWrong = true;
                helper.Message = sMessage;
            }

            // This check also catches an error the load step may have reported through the helper.
            if (helper.SomethingWrong)
            {
                return;
            }

            // The ID is set before any record is saved, so if a later save fails, newAction still
            // carries this ID.
            newAction.GLTransactionID = iTransactionID;

            foreach (GLRecordABS orgRecord in oGLTransaction.GLRecords)
            {
                // Clones the record so the loaded original is left unchanged. Setting GLID to 0
                // makes the save create a new row. Example: a debit of 50 with description "Rent"
                // becomes a credit of 50 described "[REVERSAL] - Rent"; the amount itself is not
                // negated.
                var oRecord = (GLRecordABS)orgRecord.Clone();
                oRecord.GLID = 0;
                oRecord.TransactionID = iTransactionID;
                oRecord.Debit = !oRecord.Debit;
                oRecord.Description = "[REVERSAL] - " + oRecord.Description;
                int iGLRecordID = 0;

                if (!saveFunctions.SaveGLRecord(oRecord.GLID,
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
                    false, ref iGLRecordID, ref sMessage))
                {
                    helper.SomethingWrong = true;
                    helper.Message = sMessage;
                    return;
                }

                // Only the clone receives the new record ID.
                oRecord.GLID = iGLRecordID;
            }
        }

        #endregion
    }
}
