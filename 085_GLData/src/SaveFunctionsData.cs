/*
 * Writes general-ledger data through a Data helper built from a GL connection: fetching a new
 * transaction number, inserting one ledger line and linking a GL transaction to an invoice.
 * GetNewTransactionID and SaveGLRecord report failure through a bool and an erMsg string and log
 * any exception with the connection's UserID. LinkGLTransactionToInvoice throws instead.
 */
using System;
using System.Data;
using System.Data.OleDb;
using CaliberData;
using AlmeVo;
using static AlmeVo.Enums;
using System.Collections;
using APStatic.Enums;
using Caliber.GLModels;

namespace GLData
{
    public class SaveFunctionsData
    {
        private Data _DT;
        private GLGenericConnectionInfo _AppConn;
        public SaveFunctionsData(GLGenericConnectionInfo oAppConn)
        {
            _AppConn = oAppConn;
            _DT = new Data(_AppConn.ConnectionString, _AppConn.WSURL, (ConnectionTypes)_AppConn.ConnType);
        }

        /// <summary>
        /// Reads an integer scalar from a parameterless procedure into iNewID. Callers should use
        /// iNewID only when true is returned.
        /// </summary>
        public bool GetNewTransactionID(ref int iNewID, ref string erMsg)
        {
            
            try
            {
                // An empty array, not null, is passed because the procedure takes no parameters.
                OleDbParameter[] colParams = new OleDbParameter[0];
                string sSP = "[GetTransactionConfirmationToken]";
                if (!_DT.ExecuteSPScalarInteger(sSP, colParams,ref iNewID, ref erMsg)) { return false; }
            }
            catch (Exception exc)
            {
                ErrorReporting.Functions functions = new ErrorReporting.Functions();
                string sErr = "Error GLSF-01 : ";
                functions.LogError(Enums.ObjectTypes.Other, 0, exc.ToString(), exc.StackTrace.ToString(), sErr + "SaveGLEntry", _AppConn.UserID);
                erMsg = "Error saving GL Entry to the database.";
                return false;
            }
            return true;
        }

        private OleDbParameter[] GetParams_SaveGLRecord(int iGLID, int iClientID, int iTransactionID, int iAccountID, DateTime dPostingDate, APEnums.GLSources eSource, bool bDebit, decimal decAmount, int iCostCenterID, string sDescription, bool bReconciled, int iReconciledID, string sLongDescription, bool bIsDeleted)
        {
            ArrayList colParams = new ArrayList();
            colParams.Add(BuildParam.BuildParam(OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input));
            colParams.Add(BuildParam.BuildParam(OleDbType.Integer, iTransactionID, "@TransactionID", ParameterDirection.Input));
            colParams.Add(BuildParam.BuildParam(OleDbType.Integer, iAccountID, "@AccountID", ParameterDirection.Input));
            colParams.Add(BuildParam.BuildParam(OleDbType.Boolean, bDebit, "@Debit", ParameterDirection.Input));
            // The amount is rounded to cents and then stripped of its sign, so the side of the
            // entry rests on @Debit alone. For example, -12.345 rounds half-to-even to -12.34 and
            // is sent as 12.34.
            colParams.Add(BuildParam.BuildParam(OleDbType.Decimal, Math.Abs(Math.Round(decAmount, 2)), "@Amount", ParameterDirection.Input));
            colParams.Add(BuildParam.BuildParam(OleDbType.Integer, iCostCenterID, "@CostCenterID", ParameterDirection.Input));
            colParams.Add(BuildParam.BuildParam(OleDbType.VarChar, sDescription, "@Description", ParameterDirection.Input));
            colParams.Add(BuildParam.BuildParam(OleDbType.VarChar, sLongDescription, "@LongDescription", ParameterDirection.Input));
            colParams.Add(BuildParam.BuildParam(OleDbType.Boolean, bReconciled, "@Reconciled", ParameterDirection.Input));
            colParams.Add(BuildParam.BuildParam(OleDbType.Integer, iReconciledID, "@ReconciledID", ParameterDirection.Input));
            // Only the calendar date is sent, and any time of day is dropped to midnight.
            colParams.Add(BuildParam.BuildParam(OleDbType.Date, dPostingDate.Date, "@PostingDate", ParameterDirection.Input));
            // The enum value is sent as an integer parameter.
            colParams.Add(BuildParam.BuildParam(OleDbType.Integer, eSource, "@Source", ParameterDirection.Input));
            colParams.Add(BuildParam.BuildParam(OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input));
            // Output parameter that holds the inserted row's ID. It must stay the last element
            // because SaveGLRecord reads colParams[Length - 1].
            colParams.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output));
            return (OleDbParameter[])colParams.ToArray(typeof(OleDbParameter));
        }

        /// <summary>
        /// Inserts one ledger line. It returns true with iNewID set, or false with erMsg filled
        /// either by the helper or by the catch below.
        /// </summary>
        public bool SaveGLRecord(int iGLID, int iClientID, int iTransactionID, int iAccountID, DateTime dPostingDate, APEnums.GLSources eSource, bool bDebit, decimal decAmount, int iCostCenterID, string sDescription, bool bReconciled, int iReconciledID, string sLongDescription, bool bIsDeleted, ref int iNewID, ref string erMsg)
        {
            try
            {
                OleDbParameter[] colParams = GetParams_SaveGLRecord(iGLID,iClientID, iTransactionID, iAccountID, dPostingDate, eSource, bDebit, decAmount, iCostCenterID, sDescription, bReconciled, iReconciledID,sLongDescription,bIsDeleted);
                string sSP = "[WriteGeneralLedgerEntry]";
                // colParams is passed by ref so that the output parameter's value can be read
                // after the call.
                if (!_DT.ExecuteSP(sSP, ref colParams, ref erMsg)) { return false; }
                // The output value passes through xNullFunctions.iNull with a default of 0 before
                // it is cast to int.
                iNewID = (int)xNullFunctions.iNull(colParams[colParams.Length - 1].Value,0,true);
            }
            catch (Exception exc)
            {
                ErrorReporting.Functions functions = new ErrorReporting.Functions();
                string sErr = "Error GLSF-02 : ";
                functions.LogError(Enums.ObjectTypes.Other, 0, exc.ToString(), exc.StackTrace.ToString(), sErr + "SaveGLRecord", _AppConn.UserID);
                // The full exception is logged under code GLSF-02, and the caller gets only this
                // general message.
                erMsg = "Error saving GL Entry to the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Unlike the other methods, this one reports failure by throwing, so callers need their
        /// own try/catch.
        /// </summary>
        public void LinkGLTransactionToInvoice(int iInvoiceID, int iTransactionID, int iActionType, DateTime dtActionDate, int iUserID)
        {
            try
            {
                // Fixed array of five inputs. ActionDate keeps its full time of day, unlike
                // PostingDate in SaveGLRecord.
                OleDbParameter[] colParams = new OleDbParameter[5];
                colParams[0] = BuildParam.BuildParam(OleDbType.Integer, iInvoiceID, "@InvoiceID", ParameterDirection.Input);
                colParams[1] = BuildParam.BuildParam(OleDbType.Integer, iTransactionID, "@GLTransactionID", ParameterDirection.Input);
                colParams[2] = BuildParam.BuildParam(OleDbType.Integer, iActionType, "@ActionType", ParameterDirection.Input);
                colParams[3] = BuildParam.BuildParam(OleDbType.Date, dtActionDate, "@ActionDate", ParameterDirection.Input);
                colParams[4] = BuildParam.BuildParam(OleDbType.Integer, iUserID, "@UserID", ParameterDirection.Input);
                string sSP = "[WriteTokenIDToInvoice]";
                string sErrMsg = "";
                // A false result becomes an exception that carries the helper's message.
                if (!_DT.ExecuteSP(sSP, ref colParams, ref sErrMsg)) { throw new Exception(sErrMsg); }
            }
            catch
            {
                // Rethrows with the original stack trace, and nothing is logged here.
                throw;
            }
        }

    }
}
