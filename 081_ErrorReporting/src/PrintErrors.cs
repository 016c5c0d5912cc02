/*
 * Records one printing failure by sending eight parameters to the CreatePrintErrorLog stored
 * procedure. It uses the Data connection the caller passes in and does nothing when that is null.
 * Unlike Functions.LogError, it sends a PrintingErrors code in place of additional info. It
 * follows no inner exceptions. Machine and user names come from the Functions helpers. Any
 * exception is swallowed, so a failed log call never interrupts the print work.
 */
using System;
using System.Linq;
using AlmeVo;
using CaliberData;
using System.Data.OleDb;
using System.Collections;

namespace ErrorReporting
{
    public class PrintErrors
    {
        public PrintErrors() { }

        public void LogPrintError(AlmeVo.Enums.ObjectTypes eRefType, int iRefID, Enums.PrintingErrors eErrorType, string sErrorMessage, string sStackTrace, int iUserID, Data DT)
        {
            try
            {
                if (DT != null)
                {
                    Functions EF = new Functions();
                    string sMachineName = EF.GetMachineName();
                    string sMachineUser = EF.GetMachineUser();
                    ArrayList myAL = new ArrayList();
                    myAL.Add(BuildParam.BuildParam(OleDbType.Integer, (int)eRefType, "@RefType"));
                    myAL.Add(BuildParam.BuildParam(OleDbType.Integer, iRefID, "@RefID"));
                    // The code is sent as its int value, so merge_error and MergeDocuments both
                    // arrive as 21.
                    myAL.Add(BuildParam.BuildParam(OleDbType.Integer, (int)eErrorType, "@ErrorType"));
                    myAL.Add(BuildParam.BuildParam(OleDbType.VarChar, sErrorMessage, "@ErrorMessage"));
                    myAL.Add(BuildParam.BuildParam(OleDbType.VarChar, sStackTrace, "@StackTrace"));
                    myAL.Add(BuildParam.BuildParam(OleDbType.Integer, iUserID, "@UserID"));
                    myAL.Add(BuildParam.BuildParam(OleDbType.VarChar, sMachineName, "@MachineName"));
                    myAL.Add(BuildParam.BuildParam(OleDbType.VarChar, sMachineUser, "@MachineUser"));

                    String myResult = "";
                    OleDbParameter[] myParams = (OleDbParameter[])myAL.ToArray(typeof(OleDbParameter));
                    DT.ExecuteSP("[CreatePrintErrorLog]", ref myParams, ref myResult);
                }
            }
            catch { };
        }
    }
}
