/*
 * Wraps GLData.SaveFunctionsData, which is built once from the connection details given to the
 * constructor. Methods follow the data layer's bool-plus-ref-error-message convention. Records are
 * refused without a transaction ID, so one is normally obtained from GetNewTransactionID first.
 * Invoice linking needs a positive InvoiceID.
 */
using System;
using APStatic;
using Caliber.GLModels;
using Abstracts.GL;

namespace GLFunctions
{
    public class SaveFunctionsBusiness
    {
        /// <summary>
        /// Also supplies the UserID recorded when a transaction is linked to an invoice.
        /// </summary>
        private GLGenericConnectionInfo _appConn;
        private GLData.SaveFunctionsData _SFD;

        public SaveFunctionsBusiness(string sConnString, int iConnType, string sDisplayName, string sPassword, int iUserID, string sUserName, string sWSURL)
        {
            _appConn = new GLGenericConnectionInfo(sConnString, sWSURL, iConnType, iUserID, sUserName, sPassword, sDisplayName);
            _SFD = new GLData.SaveFunctionsData(_appConn);
        }

        public bool GetNewTransactionID(ref int iNewID, ref string erMsg)
        {
            return _SFD.GetNewTransactionID(ref iNewID, ref erMsg);
        }

        public bool SaveGLRecord(int iGLID, int iClientID, int iTransactionID, int iAccountID, DateTime dPostingDate, APStatic.Enums.APEnums.GLSources eSource, bool bDebit, decimal decAmount, int iCostCenterID, string sDescription, bool bReconciled, int iReconciledID, string sLongDescription, bool bIsDeleted, ref int iNewID, ref string erMsg)
        {
            // Only zero is checked here; every other value, including negatives, goes to the data
            // layer.
            if (iTransactionID == 0)
            {
                erMsg = "Transaction ID of 0 not allowed";
                return false;
            }

            return _SFD.SaveGLRecord(iGLID, iClientID, iTransactionID, iAccountID, dPostingDate, eSource, bDebit, decAmount, iCostCenterID, sDescription, bReconciled, iReconciledID, sLongDescription, bIsDeleted, ref iNewID, ref erMsg);
        }

        public void LinkGLTransactionToInvoice(GLTransactionABS oTransaction, DateTime dtPostingDate)
        {
            // Zero or negative invoice IDs throw before any data call is made.
            if(oTransaction.InvoiceID <= 0)
            {
                throw new ArgumentException("Invalid invoice number.");
            }

            try
            {
                // The GL source enum is passed as its integer value. Exceptions from the data
                // layer reach the caller unchanged.
                _SFD.LinkGLTransactionToInvoice(oTransaction.InvoiceID, oTransaction.TCID, (int)oTransaction.GetGLSource(), dtPostingDate, _appConn.UserID);
            }
            catch
            {
                throw;
            }
            
        }

    }
}
