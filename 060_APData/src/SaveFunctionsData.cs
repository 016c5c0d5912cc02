/*
 * Persists accounts-payable records through stored procedures. These cover workflow setup
 * (processes, stages, client links, advanced setup, additional options), invoice headers, details,
 * dates, line items, actions and approvals, documents, payments and payment applications, vendor
 * credits, recurrences and other payees. Most saves pair a private builder, which assembles an
 * ordered OleDbParameter array, with a public method that runs it through the shared Data
 * instance; where the builder ends with an @NewID output, the public method reads the generated
 * key back from the same array after the call. Two error conventions coexist. Methods returning
 * bool catch exceptions, log them through ErrorReporting with an APSF code and hand the caller a
 * fixed message in a ref erMsg string. The payment, vendor-credit, link, recurrence and document
 * methods report failure by throwing instead.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Linq;
using Abstracts.AP;
using AP_PaymentLibrary;
using APStatic.Enums;
using Caliber.Exceptions;
using CaliberData;
using CommonClasses;
using ErrorReporting;
using AlmeVo;
using static AlmeVo.Enums;
using SharedObjects;
using Abstracts.General;
using static AlmeVo.BuildParam;
using Abstracts.AP.Payments;

namespace APData
{
    /// <summary>
    /// Summary description for SaveFunctions.
    /// </summary>
    public class SaveFunctionsData
    {
        /// <summary>
        /// Data access object created once in the constructor. Every stored procedure call in the
        /// class goes through it, and SaveDocument also reads its ConnectionString, URL and
        /// ConnectionType back out to build the connection parameters that Document methods take.
        /// </summary>
        private Data _DT;
        private UserConnectionABS _AppConn;

        /// <summary>
        /// Constructor for class.
        /// </summary>
        /// <param name="oAppConn">UserConnection object</param>
        public SaveFunctionsData(UserConnectionABS oAppConn)
        {

            // The argument must be non-null: its properties are read on the next line, so a null
            // connection fails here with a NullReferenceException before any field is usable.
            _AppConn = oAppConn;
            // All six values come from the connection object; ConnectionType is cast to the
            // ConnectionTypes enum that the Data constructor takes.
            _DT = new Data(_AppConn.ConnectionString, _AppConn.WebServiceUrl, (ConnectionTypes)_AppConn.ConnectionType, _AppConn.UserID, _AppConn.Username, _AppConn.Password);

        }

        /// <summary>
        /// Functions for Advanced Setup save
        /// </summary>
        private OleDbParameter[] GetParams_SaveAdvancedSetup(int iSetupID, int iStageID, int iClientID,
            decimal dcAmount, int iAccountID, bool bIsDeleted)
        {
           
            // Order matters: @NewID is built last because SaveAdvancedSetup reads the generated
            // key from the final array slot, so any new parameter must be inserted before it. The
            // ArrayList is converted to a typed OleDbParameter array so it can be passed by ref to
            // ExecuteSP.
            return new ArrayList()
            {
                BuildParam(OleDbType.Integer, iSetupID, "@SetupID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iStageID, "@StageID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Decimal, dcAmount, "@Amount", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iAccountID, "@AccountID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bIsDeleted, "@IsDeleted", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
            }.ToArray(typeof(OleDbParameter)) as OleDbParameter[];
        }

        /// <summary>
        /// Save Advanced Setup to the Database
        /// </summary>
        /// <param name="iSetupID">0 for new group, otherwise id</param>
        /// <param name="iStageID">Advanced Setup StageID</param>
        /// <param name="iClientID">Advanced Setup ClientID</param>
        /// <param name="dcAmount">Advanced Setup Amount</param>
        /// <param name="iAccountID">Advanced Setup AccountID</param>
        /// <param name="bIsDeleted">Advanced Setup IsDeleted</param>
        /// <param name="iNewID">new ID or 0</param>
        /// <param name="erMsg">String for Error Message</param>
        /// <returns>true/false</returns>
        public bool SaveAdvancedSetup(int iSetupID, int iStageID, int iClientID, decimal
            dcAmount, int iAccountID, bool bIsDeleted, ref int iNewID, ref string erMsg)
        {
            // Two failure paths exist. A false return from ExecuteSP goes straight back to the
            // caller with erMsg as that call left it and nothing logged. Any exception, from
            // building or executing, is logged with code APSF-01 and replaced by the fixed message
            // below.
            try
            {
                OleDbParameter[] Params = GetParams_SaveAdvancedSetup(iSetupID, iStageID, iClientID,
                 dcAmount, iAccountID, bIsDeleted);

                // The array is passed by ref, and output values such as @NewID are read from it
                // after the call returns.
                if (!_DT.ExecuteSP("[SaveAdvancedSetup]", ref Params, ref erMsg))
                    return false;

                // Reads @NewID by position, which depends on the builder keeping it last. The
                // value passes through xNullFunctions.iNull with a default of 0 before the int
                // cast; the doc comment describes the result as the new ID or 0.
                iNewID = (int)xNullFunctions.iNull(Params[Params.Length - 1].Value, 0);
            }
            catch (Exception ex)
            {
                // A new ErrorReporting.Functions instance is created for each logged failure;
                // nothing is shared between calls.
                ErrorReporting.Functions clsError = new ErrorReporting.Functions();
                string strMess = "Error APSF-01 : ";
                // Logs with no object type and object ID 0, the full exception text, its stack
                // trace, the APSF code joined with the method name, and the acting user from the
                // connection.
                clsError.LogError(ObjectTypes.None, 0, ex.ToString(), ex.StackTrace,
                                  strMess + "SaveAdvancedSetup", _AppConn.UserID);
                // The caller only ever sees this fixed text on the exception path; the details
                // exist only in the log written just above.
                erMsg = "Error saving Advanced Setup to the database.";
                return false;
            }

            return true;
        }

        /// <summary>
        /// Functions for AP Client Link save
        /// </summary>
        private OleDbParameter[] GetParams_SaveAPClientLink(int iProcessID, int iClientID, bool bIsDeleted)
        {

            // No output parameter is built here, so SaveAPClientLink returns no key. Besides the
            // acting user, the procedure receives only the process ID, the client ID and the
            // deletion flag.
            return new ArrayList()
            {
                BuildParam(OleDbType.Integer, iProcessID, "@ProcessID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bIsDeleted, "@IsDeleted", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input, 0)
            }.ToArray(typeof(OleDbParameter)) as OleDbParameter[];
        }

        /// <summary>
        /// Save AP Client Link to the Database
        /// </summary>
        /// <param name="iProcessID">AP Process ID</param>
        /// <param name="iClientID">AP Client ID</param>
        /// <param name="bIsDeleted">AP Client Link IsDeleted</param>
        /// <param name="erMsg">String for Error Message</param>
        /// <returns>true/false</returns>
        public bool SaveAPClientLink(int iProcessID, int iClientID, bool bIsDeleted, ref string erMsg)
        {
            // Same pattern as SaveAdvancedSetup, but with code APSF-02 and no key to read back
            // after a successful call.
            try
            {
                OleDbParameter[] Params = GetParams_SaveAPClientLink(iProcessID,
                    iClientID, bIsDeleted);

                // A false result returns immediately with erMsg as ExecuteSP set it. Only
                // exceptions reach the logging in the catch block.
                if (!_DT.ExecuteSP("[SaveAPClientLink]", ref Params, ref erMsg))
                    return false;
            }
            catch (Exception ex)
            {
                ErrorReporting.Functions clsError = new ErrorReporting.Functions();
                string strMess = "Error APSF-02 : ";
                clsError.LogError(ObjectTypes.None, 0, ex.ToString(), ex.StackTrace,
                                  strMess + "SaveAPClientLink", _AppConn.UserID);
                // Replaces whatever ExecuteSP may have written into erMsg with this fixed text.
                erMsg = "Error saving AP Client Link to the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Functions for AP Process save
        /// </summary>
        private OleDbParameter[] GetParams_SaveAPProcess(int iProcessID, string sProcessName, bool
            bIsDefault, bool bIsCurrent, int iParentID, bool bIsDeleted)
        {

            // @ProcessName is the only sized parameter in this list, sent as VarChar with 255 as
            // the trailing argument. @NewID stays last so SaveAPProcess can read it by index.
            return new ArrayList()
            {
                BuildParam(OleDbType.Integer, iProcessID, "@ProcessID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, sProcessName, "@ProcessName", ParameterDirection.Input, 255),
                BuildParam(OleDbType.Boolean, bIsDefault, "@IsDefault", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bIsCurrent, "@IsCurrent", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iParentID, "@ParentID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bIsDeleted, "@IsDeleted", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
            }.ToArray(typeof(OleDbParameter)) as OleDbParameter[];
        }

        /// <summary>
        /// Save AP Process to the Database
        /// </summary>
        /// <param name="iProcessID">AP Process ID</param>
        /// <param name="sProcessName">AP Process Name</param>
        /// <param name="bIsDefault">AP Process IsDefault</param>
        /// <param name="bIsCurrent">AP Process IsCurrent</param>
        /// <param name="iParentID">AP Process ParentID</param>
        /// <param name="bIsDeleted">AP Process IsDeleted</param>
        /// <param name="iNewID">new ID or 0</param>
        /// <param name="erMsg">String for Error Message</param>
        /// <returns>true/false</returns>
        public bool SaveAPProcess(int iProcessID, string sProcessName, bool bIsDefault, bool bIsCurrent,
            int iParentID, bool bIsDeleted, ref int iNewID, ref string erMsg)
        {
            // Exceptions are logged with code APSF-03. A false return from ExecuteSP bypasses the
            // log and keeps its own message.
            try
            {
                OleDbParameter[] Params = GetParams_SaveAPProcess(iProcessID, sProcessName, bIsDefault,
                    bIsCurrent, iParentID, bIsDeleted);

                // The procedure name is bracketed, as in most calls in this class; SaveOtherPayee
                // near the end is the one call without brackets.
                if (!_DT.ExecuteSP("[SaveAPProcess]", ref Params, ref erMsg))
                    return false;

                // Reads the last array slot, which the builder guarantees is @NewID, defaulting
                // through xNullFunctions.iNull to 0.
                iNewID = (int)xNullFunctions.iNull(Params[Params.Length - 1].Value, 0);
            }
            catch (Exception ex)
            {
                ErrorReporting.Functions clsError = new ErrorReporting.Functions();
                string strMess = "Error APSF-03 : ";
                clsError.LogError(ObjectTypes.None, 0, ex.ToString(), ex.StackTrace,
                                  strMess + "SaveAPProcess", _AppConn.UserID);
                erMsg = "Error saving AP Process to the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Functions for Process Stage save
        /// </summary>
        private OleDbParameter[] GetParams_SaveProcessStage(int iStageID, int iProcessID, string
            sStageName, int iStageType, bool bIsRestricted, int iApprovalCount,
            int iApprovalOrder, bool bRequirePrevious, bool bActive, bool bIsDeleted)
        {

            // @StageType, @ApprovalCount and @ApprovalOrder are declared TinyInt although the
            // arguments are int. @NewID is kept last so SaveProcessStage can read it by index.
            return new ArrayList()
            {
                BuildParam(OleDbType.Integer, iStageID, "@StageID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iProcessID, "@ProcessID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, sStageName, "@StageName", ParameterDirection.Input, 255),
                BuildParam(OleDbType.TinyInt, iStageType, "@StageType", ParameterDirection.Input, 255),
                BuildParam(OleDbType.Boolean, bIsRestricted, "@IsRestricted", ParameterDirection.Input, 0),
                BuildParam(OleDbType.TinyInt, iApprovalCount, "@ApprovalCount", ParameterDirection.Input, 255),
                BuildParam(OleDbType.TinyInt, iApprovalOrder, "@ApprovalOrder", ParameterDirection.Input, 255),
                BuildParam(OleDbType.Boolean, bRequirePrevious, "@RequirePrevious", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bActive, "@Active", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bIsDeleted, "@IsDeleted", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
            }.ToArray(typeof(OleDbParameter)) as OleDbParameter[];
        }

        /// <summary>
        /// Save Process Stage to the Database
        /// </summary>
        /// <param name="iStageID">0 for new Process Stage, otherwise id</param>
        /// <param name="iProcessID">Process Stage ProcessID</param>
        /// <param name="sStageName">Process Stage StageName</param>
        /// <param name="iStageType">Process Stage StageType</param>
        /// <param name="bIsRestricted">Process Stage IsRestricted</param>
        /// <param name="iApprovalCount">Process Stage ApprovalCount</param>
        /// <param name="iApprovalOrder">Process Stage ApprovalOrder</param>
        /// <param name="bRequirePrevious">Process Stage RequirePrevious</param>
        /// <param name="bActive">Process Stage Active</param>
        /// <param name="bIsDeleted">Process Stage IsDeleted</param>
        /// <param name="iNewID">new ID or 0</param>
        /// <param name="erMsg">String for Error Message</param>
        /// <returns>true/false</returns>
        public bool SaveProcessStage(int iStageID, int iProcessID, string sStageName,
            int iStageType, bool bIsRestricted, int iApprovalCount, int iApprovalOrder,
            bool bRequirePrevious, bool bActive, bool bIsDeleted, ref int iNewID, ref string erMsg)
        {
            // Exceptions are logged with code APSF-04. The ten stage arguments are forwarded to
            // the builder in the same order they arrive.
            try
            {
                OleDbParameter[] Params = GetParams_SaveProcessStage(iStageID, iProcessID,
                    sStageName, iStageType, bIsRestricted, iApprovalCount, iApprovalOrder,
                    bRequirePrevious, bActive, bIsDeleted);

                if (!_DT.ExecuteSP("[SaveProcessStage]", ref Params, ref erMsg))
                    return false;

                // Same last-slot read as the other setup saves; this depends on @NewID remaining
                // the final parameter in GetParams_SaveProcessStage.
                iNewID = (int)xNullFunctions.iNull(Params[Params.Length - 1].Value, 0);
            }
            catch (Exception ex)
            {
                ErrorReporting.Functions clsError = new ErrorReporting.Functions();
                string strMess = "Error APSF-04 : ";
                clsError.LogError(ObjectTypes.None, 0, ex.ToString(), ex.StackTrace,
                                  strMess + "SaveProcessStage", _AppConn.UserID);
                erMsg = "Error saving Process Stage to the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Functions for Invoice Action save
        /// </summary>
        private OleDbParameter[] GetParams_SaveInvoiceAction(int iActionID, int iInvoiceID,
            int iStageID, APEnums.WorkFlowActionTypes eActionType, DateTime dActionTakenDate,
            string sActionText, bool bIsDeleted, bool bReversed, int iReversalID, int iGLTransactionID)
        {

            // eActionType is handed to BuildParam as the enum value itself for an Integer
            // parameter, while the invoice-details builder casts its enums to int first. @NewID is
            // last for SaveInvoiceAction to read by position.
            return new ArrayList()
            {
                BuildParam(OleDbType.Integer, iActionID, "@ActionID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iInvoiceID, "@InvoiceID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iStageID, "@StageID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, eActionType, "@ActionType", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Date, dActionTakenDate, "@ActionTakenDate", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, sActionText, "@ActionText", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bIsDeleted, "@IsDeleted", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bReversed, "@Reversed", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iReversalID, "@ReversalID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iGLTransactionID, "@GLTransactionID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
            }.ToArray(typeof(OleDbParameter)) as OleDbParameter[];
        }

        /// <summary>
        /// Save Invoice Action to the Database
        /// </summary>
        /// <param name="oAction">InvoiceAction object</param>
        /// <param name="iNewID">new ID or 0</param>
        /// <param name="erMsg">String for Error Message</param>
        /// <returns>true/false</returns>
        public bool SaveInvoiceAction(APInvoiceActionABS oAction, ref int iNewID, ref string erMsg)
        {
            // Unpacks an APInvoiceActionABS into the positional overload below. oAction must be
            // non-null because its properties are read directly. The same iNewID and erMsg
            // references are forwarded, so the caller receives the key and any message.
            return SaveInvoiceAction(oAction.ActionID, oAction.InvoiceID, oAction.StageID, oAction.ActionType,
                oAction.ActionTakenDate, oAction.ActionText, oAction.IsDeleted, oAction.Reversed,
                oAction.ReversalID, oAction.GLTransactionID, ref iNewID, ref erMsg);
        }

        /// <summary>
        /// Save Invoice Action to the Database
        /// </summary>
        /// <param name="iActionID">Invoice Action ActionID</param>
        /// <param name="iInvoiceID">Invoice Action InvoiceID</param>
        /// <param name="iStageID">Invoice Action StageID</param>
        /// <param name="eActionType">Invoice Action ActionType</param>
        /// <param name="dActionTakenDate">Invoice Action ActionTakenDate</param>
        /// <param name="sActionText">Invoice Action ActionText</param>
        /// <param name="bIsDeleted">Invoice Action IsDeleted</param>
        /// <param name="bReversed">Invoice Action Reversed</param>
        /// <param name="iReversalID">Invoice Action ReversalID</param>
        /// <param name="iGLTransactionID">Invoice Action GLTransactionID</param>
        /// <param name="iNewID">new ID or 0</param>
        /// <param name="erMsg">String for Error Message</param>
        /// <returns>true/false</returns>
        public bool SaveInvoiceAction(int iActionID, int iInvoiceID, int iStageID,
            APEnums.WorkFlowActionTypes eActionType, DateTime dActionTakenDate, string sActionText,
            bool bIsDeleted, bool bReversed, int iReversalID, int iGLTransactionID,
            ref int iNewID, ref string erMsg)
        {
            // Exceptions are logged with code APSF-05 and turned into a false return with a fixed
            // message that calls the record an AP Action.
            try
            {
                OleDbParameter[] Params = GetParams_SaveInvoiceAction(iActionID, iInvoiceID,
                    iStageID, eActionType, dActionTakenDate, sActionText, bIsDeleted,
                    bReversed, iReversalID, iGLTransactionID);

                // A false return leaves iNewID untouched, so the caller keeps whatever value it
                // passed in.
                if (!_DT.ExecuteSP("[SaveInvoiceAction]", ref Params, ref erMsg))
                    return false;

                // Key read from the final slot, which GetParams_SaveInvoiceAction fills with
                // @NewID.
                iNewID = (int)xNullFunctions.iNull(Params[Params.Length - 1].Value, 0);
            }
            catch (Exception ex)
            {
                ErrorReporting.Functions clsError = new ErrorReporting.Functions();
                string strMess = "Error APSF-05 : ";
                clsError.LogError(ObjectTypes.None, 0, ex.ToString(), ex.StackTrace,
                                  strMess + "SaveInvoiceAction", _AppConn.UserID);
                erMsg = "Error saving AP Action to the database.";
                return false;
            }
            return true;
        }

        public bool SaveInvoiceApproval(int iapproverid, int iInvoiceID, int iclientid,
              string approvername, ref string erMsg)
        {
            try
            {
                // The builder is declared after this method; the five parameters are approver,
                // invoice, fixed action, client and approver name.
                OleDbParameter[] Params = GetParams_SaveInvoiceApproval(iapproverid, iInvoiceID, iclientid, approvername);

                // Like the other bool methods, a false result returns at once and keeps the
                // message ExecuteSP produced.
                if (!_DT.ExecuteSP("[PostInvoiceApproval]", ref Params, ref erMsg))
                    return false;

            }
            catch (Exception ex)
            {
                ErrorReporting.Functions clsError = new ErrorReporting.Functions();
                string strMess = "Error APSF-05 : ";
                clsError.LogError(ObjectTypes.None, 0, ex.ToString(), ex.StackTrace,
                                  strMess + "SaveInvoiceApproval", _AppConn.UserID);
                // Fixed text for the exception path; the approver and invoice IDs are not included
                // in it.
                erMsg = "Error saving AP Approval to the database.";
                return false;
            }
            return true;
        }
        private OleDbParameter[] GetParams_SaveInvoiceApproval(int iapproverid, int iInvoiceID, int iclientid,
            string approvername)
        {

            return new ArrayList()
            {
                BuildParam(OleDbType.Integer, iapproverid, "@ApproverID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iInvoiceID, "@InvoiceID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, 1, "@Action", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iclientid, "@ClientID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, approvername, "@Name", ParameterDirection.Input, 0),
                
            }.ToArray(typeof(OleDbParameter)) as OleDbParameter[];
        }
        /// <summary>
        /// Functions for AP Additional Options save
        /// </summary>
        private OleDbParameter[] GetParams_SaveAdditionalOptions(int iID, int iProcessID, bool
           bAutoCheckPostToGL, bool bAutoRTPOnFinalApproval, bool bAllowBoardApprovalManual,
           bool bAutoHomeownerRefundRTP, bool bIsDeleted)
        {

            // Maps each abbreviated RTP argument to the longer ReadyToPay parameter name the
            // procedure takes. @NewID is last so SaveAdditionalOptions can read it by position.
            return new ArrayList()
            {
                BuildParam(OleDbType.Integer, iID, "@AdditionalOptionsID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iProcessID, "@ProcessID", ParameterDirection.Input, 0),

                BuildParam(OleDbType.Boolean, bAutoCheckPostToGL, "@AutoCheckPostToGL", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bAutoRTPOnFinalApproval, "@AutoReadyToPayOnFinalApproval", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bAllowBoardApprovalManual, "@AllowBoardApprovalManual", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bAutoHomeownerRefundRTP, "@AutoHomeownerRefundReadyToPay", ParameterDirection.Input, 0),

                BuildParam(OleDbType.Boolean, bIsDeleted, "@IsDeleted", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
            }.ToArray(typeof(OleDbParameter)) as OleDbParameter[];
        }
        /// <summary>
        /// Save Process Additional Options to the Database
        /// </summary>
        /// <param name="iID">0 for new group, otherwise id</param>
        /// <param name="iProcessID">AP Process ID</param>
        /// <param name="bAutoCheckPostToGL">Auto Check to Post to GL option</param>
        /// <param name="bAutoRTPOnFinalApproval">Auto Ready to Pay on final approval option</param>
        /// <param name="bAllowBoardApprovalManual">Allow board approval option</param>
        /// <param name="bAutoHomeownerRefundRTP">Auto Homeowner refund option</param>
        /// <param name="bIsDeleted">Check if deleted</param>
        /// <param name="iNewID">new ID or 0</param>
        /// <param name="erMsg">String for Error Message</param>
        /// <returns>true/false</returns>
        public bool SaveAdditionalOptions(int iID, int iProcessID, bool
           bAutoCheckPostToGL, bool bAutoRTPOnFinalApproval, bool bAllowBoardApprovalManual,
           bool bAutoHomeownerRefundRTP, bool bIsDeleted, ref int iNewID, ref string erMsg)
        {
            // Exceptions are logged with code APSF-05 and the method name, then converted to a
            // false return.
            try
            {
                OleDbParameter[] Params = GetParams_SaveAdditionalOptions(iID, iProcessID,
                    bAutoCheckPostToGL, bAutoRTPOnFinalApproval, bAllowBoardApprovalManual,
                    bAutoHomeownerRefundRTP, bIsDeleted);

                // The procedure is SaveAPAdditionalOptions, while the method and builder drop the
                // AP prefix.
                if (!_DT.ExecuteSP("[SaveAPAdditionalOptions]", ref Params, ref erMsg))
                    return false;

                // Same last-slot key read as the other setup saves.
                iNewID = (int)xNullFunctions.iNull(Params[Params.Length - 1].Value, 0);
            }
            catch (Exception ex)
            {
                ErrorReporting.Functions clsError = new ErrorReporting.Functions();
                string strMess = "Error APSF-05 : ";
                clsError.LogError(ObjectTypes.None, 0, ex.ToString(), ex.StackTrace,
                                  strMess + "SaveAdditionalOptions", _AppConn.UserID);
                erMsg = "Error saving AP Additional Options to the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Functions for AP Invoice Header save
        /// </summary>
        private OleDbParameter[] GetParams_SaveAPInvoice(int iInvoiceID, int iClientID,
           int iProcessID, bool bIsDeleted, bool bIsRefund)
        {

            // bIsRefund is sent as @Refund. @NewID stays last for SaveAPInvoice.
            return new ArrayList()
            {
                BuildParam(OleDbType.Integer, iInvoiceID, "@InvoiceID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iProcessID, "@ProcessID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bIsDeleted, "@IsDeleted", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bIsRefund, "@Refund", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
            }.ToArray(typeof(OleDbParameter)) as OleDbParameter[];
        }

        /// <summary>
        /// Save AP Invoice Header to the Database
        /// </summary>
        /// <param name="iInvoiceID">AP Invoice ID</param> 
        /// <param name="iClientID">AP Invoice ClientID</param> 
        /// <param name="iProcessID">AP Invoice ProcessID</param> 
        /// <param name="bIsDeleted">AP Invoice IsDeleted</param> 
        /// <param name="bIsRefund">AP Invoice Refund</param>
        /// <param name="iNewID">new ID or 0</param>
        /// <param name="erMsg">String for Error Message</param>
        /// <returns>true/false</returns>
        public bool SaveAPInvoice(int iInvoiceID, int iClientID, int iProcessID,
            bool bIsDeleted, bool bIsRefund, ref int iNewID, ref string erMsg)
        {
            // Exceptions are logged with code APSF-06.
            try
            {
                OleDbParameter[] Params = GetParams_SaveAPInvoice(iInvoiceID, iClientID,
                    iProcessID, bIsDeleted, bIsRefund);

                // The method saves through the SaveInvoiceHeader procedure; the header holds only
                // client, process, deletion and refund fields.
                if (!_DT.ExecuteSP("[SaveInvoiceHeader]", ref Params, ref erMsg))
                    return false;

                // The key returned here is what later detail, date and line-item saves take as
                // their invoice ID.
                iNewID = (int)xNullFunctions.iNull(Params[Params.Length - 1].Value, 0);
            }
            catch (Exception ex)
            {
                ErrorReporting.Functions clsError = new ErrorReporting.Functions();
                string strMess = "Error APSF-06 : ";
                clsError.LogError(ObjectTypes.None, 0, ex.ToString(), ex.StackTrace,
                                  strMess + "SaveAPInvoice", _AppConn.UserID);
                erMsg = "Error saving AP Invoice to the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Functions for AP Invoice Details save
        /// </summary>
        private OleDbParameter[] GetParams_SaveAPInvoiceDetails(int iInvoiceID, string sInvoiceNumber, string sRefNum,
            ObjectTypes ePayeeType, int iPayeeID, string sPONumber, PaymentTypes ePaymentType, int iAcctTermID, DateTime
            dManualPaymentDate, int iManualCheckNumber, int iPaymentCCID, int iPaymentGLAccount, bool bCombinePayments,
            decimal decAmount, decimal decAmountPaid, decimal decRemainingBalance, bool bIsDeleted,
            bool bOnHold, DateTime dtOnHoldDate, bool bRejected, DateTime dtRejectedDate,
            int iRejectedBy, APEnums.RejectedBy eRejectedByType, string sRejectedReason, bool bVoided,
            DateTime dtVoidDate, int iVoidGLTransactionID, bool bAPPosted, DateTime dtPostingDate,
            bool bAPApproved, DateTime dtAPApprovalDate, bool bMgrApproved, DateTime dtMgrApprovalDate,
            bool bBoardApproved, DateTime dtBoardApprovalDate, bool bReceived, DateTime dtReceivedDate,
            bool bValidated, DateTime dtValidatedDate, bool bReadyToPay, DateTime dtReadyToPayDate)
        {
            // Built with explicit Add calls and no output parameter, so SaveAPInvoiceDetails
            // returns no key. The order of Add calls is the order the procedure receives.
            ArrayList Params = new ArrayList();
            Params.Add(BuildParam(OleDbType.Integer, iInvoiceID, "@InvoiceID", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.VarChar, sInvoiceNumber, "@InvoiceNumber", ParameterDirection.Input, 255));
            Params.Add(BuildParam(OleDbType.VarChar, sRefNum, "@RefNumber", ParameterDirection.Input, 50));
            // ePayeeType is cast to int and sent as TinyInt, and ePaymentType a few lines down is
            // cast to int and sent as SmallInt. Enum values outside those ranges would not fit the
            // declared types.
            Params.Add(BuildParam(OleDbType.TinyInt, (int)ePayeeType, "@PayeeType", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.Integer, iPayeeID, "@PayeeID", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.VarChar, sPONumber, "@PONumber", ParameterDirection.Input, 50));
            Params.Add(BuildParam(OleDbType.SmallInt, (int)ePaymentType, "@PaymentType", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.Integer, iAcctTermID, "@AcctTermID", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.Date, dManualPaymentDate, "@ManualPaymentDate", ParameterDirection.Input, 0));
            // The int check number is declared BigInt, matching the BigInt check number that
            // SavePaymentParameters uses.
            Params.Add(BuildParam(OleDbType.BigInt, iManualCheckNumber, "@ManualCheckNumber", ParameterDirection.Input, 0));

            Params.Add(BuildParam(OleDbType.Integer, iPaymentCCID, "@PaymentCCID", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.Integer, iPaymentGLAccount, "@PaymentGLAccount", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.Boolean, bCombinePayments, "@CombinePayments", ParameterDirection.Input, 0));

            Params.Add(BuildParam(OleDbType.Decimal, decAmount, "@Amount", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.Decimal, decAmountPaid, "@AmountPaid", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.Decimal, decRemainingBalance, "@RemainingBalance", ParameterDirection.Input, 0));

            // From here down each status flag is followed by its date parameter. Every date is
            // sent regardless of whether its flag is set, so the procedure receives a date value
            // even for states that are false.
            Params.Add(BuildParam(OleDbType.Boolean, bOnHold, "@OnHold", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.Date, dtOnHoldDate, "@OnHoldDate", ParameterDirection.Input, 0));

            Params.Add(BuildParam(OleDbType.Boolean, bRejected, "@Rejected", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.Date, dtRejectedDate, "@RejectedDate", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.Integer, iRejectedBy, "@RejectedBy", ParameterDirection.Input, 0));
            // eRejectedByType is passed as the enum value itself for an Integer parameter, not
            // cast to int like the payee and payment types above.
            Params.Add(BuildParam(OleDbType.Integer, eRejectedByType, "@RejectedByRefType", ParameterDirection.Input, 0));

            // A null rejected reason becomes an empty string, so BuildParam never receives null
            // for @RejectedReason. The other string parameters in this list are passed exactly as
            // given.
            if (sRejectedReason != null)
            {
                Params.Add(BuildParam(OleDbType.VarChar, sRejectedReason, "@RejectedReason", ParameterDirection.Input, 0));
            }
            else
            {
                Params.Add(BuildParam(OleDbType.VarChar, "", "@RejectedReason", ParameterDirection.Input, 0));
            }

            Params.Add(BuildParam(OleDbType.Boolean, bVoided, "@Voided", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.Date, dtVoidDate, "@VoidDate", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.Integer, iVoidGLTransactionID, "@VoidGLTransactionID", ParameterDirection.Input, 0));

            Params.Add(BuildParam(OleDbType.Boolean, bAPPosted, "@APPosted", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.Date, dtPostingDate, "@PostingDate", ParameterDirection.Input, 0));

            Params.Add(BuildParam(OleDbType.Boolean, bAPApproved, "@APApproved", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.Date, dtAPApprovalDate, "@APApprovalDate", ParameterDirection.Input, 0));

            Params.Add(BuildParam(OleDbType.Boolean, bMgrApproved, "@MgrApproved", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.Date, dtMgrApprovalDate, "@MgrApprovalDate", ParameterDirection.Input, 0));

            Params.Add(BuildParam(OleDbType.Boolean, bBoardApproved, "@BoardApproved", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.Date, dtBoardApprovalDate, "@BoardApprovalDate", ParameterDirection.Input, 0));

            Params.Add(BuildParam(OleDbType.Boolean, bReceived, "@Received", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.Date, dtReceivedDate, "@ReceivedDate", ParameterDirection.Input, 0));

            Params.Add(BuildParam(OleDbType.Boolean, bValidated, "@Validated", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.Date, dtValidatedDate, "@ValidatedDate", ParameterDirection.Input, 0));

            Params.Add(BuildParam(OleDbType.Boolean, bReadyToPay, "@ReadyToPay", ParameterDirection.Input, 0));
            Params.Add(BuildParam(OleDbType.Date, dtReadyToPayDate, "@ReadyToPayDate", ParameterDirection.Input, 0));

            // The acting user comes from the connection object and is the last parameter; no
            // @NewID follows.
            Params.Add(BuildParam(OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input, 0));
            // The untyped ArrayList is converted to a typed array because ExecuteSP takes an
            // OleDbParameter array by ref.
            return Params.ToArray(typeof(OleDbParameter)) as OleDbParameter[];
        }
        /// <summary>
        /// Save AP Invoice to the Database
        /// </summary>
        /// <param name="iInvoiceID">AP Invoice InvoiceID</param>
        /// <param name="sInvoiceNumber">AP Invoice InvoiceNumber</param>
        /// <param name="ePayeeType">AP Invoice PayeeType</param>
        /// <param name="iPayeeID">AP Invoice PayeeID</param>
        /// <param name="sPONumber">AP Invoice PONumber</param>
        /// <param name="ePaymentType">AP Invoice PaymentType</param>
        /// <param name="iAcctTermID">AP Invoice AcctTermID</param>
        /// <param name="iPaymentCCID">AP Invoice PaymentCCID</param>
        /// <param name="iPaymentGLAccount">AP Invoice PaymentGLAccount</param>
        /// <param name="bCombinePayments">AP Invoice CombinePayments</param>
        /// <param name="decAmount">AP Invoice Amount</param>
        /// <param name="decAmountPaid">AP Invoice AmountPaid</param>
        /// <param name="decRemainingBalance">AP Invoice RemainingBalance</param>
        /// <param name="bIsDeleted">AP Invoice IsDeleted</param>
        /// <param name="bOnHold">AP Invoice OnHold</param>
        /// <param name="dtOnHoldDate">AP Invoice OnHoldDate</param>
        /// <param name="bRejected">AP Invoice Rejected</param>
        /// <param name="dtRejectedDate">AP Invoice RejectedDate</param>
        /// <param name="iRejectedBy">AP Invoice RejectedBy</param>
        /// <param name="eRejectedByType">AP Invoice RejectedByType</param>
        /// <param name="sRejectedReason">AP Invoice RejectedReason</param>
        /// <param name="bVoided">AP Invoice Voided</param>
        /// <param name="dtVoidDate">AP Invoice VoidDate</param>
        /// <param name="iVoidGLTransactionID">AP Invoice VoidGLTransactionID</param>
        /// <param name="bAPPosted">AP Invoice APPosted</param>
        /// <param name="dtPostingDate">AP Invoice PostDate</param>
        /// <param name="bAPApproved">AP Invoice APApproved</param>
        /// <param name="dtAPApprovalDate">AP Invoice APApprovalDate</param>
        /// <param name="bMgrApproved">AP Invoice MgrApproved</param>
        /// <param name="dtMgrApprovalDate">AP Invoice MgrApprovalDate</param>
        /// <param name="bBoardApproved">AP Invoice BoardApproved</param>
        /// <param name="dtBoardApprovalDate">AP Invoice BoardApprovalDate</param>
        /// <param name="bRecieved">AP Invoice Received</param>
        /// <param name="dtReceivedDate">AP Invoice ReceivedDate</param>
        /// <param name="bValidated">AP Invoice Validated</param>
        /// <param name="dtValidatedDate">AP Invoice ValidatedDate</param>
        /// <param name="bReadyToPay">AP Invoice ReadyToPay</param>
        /// <param name="dtReadyToPayDate">AP Invoice ReadyToPayDate</param>
        /// <param name="erMsg">String for Error Message</param>
        /// <returns>true/false</returns>
        public bool SaveAPInvoiceDetails(int iInvoiceID, string sInvoiceNumber, string sRefNum,
            ObjectTypes ePayeeType, int iPayeeID, string sPONumber, PaymentTypes ePaymentType, int iAcctTermID, DateTime
            dtManualPaymentDate, int iManualCheckNumber, int iPaymentCCID, int iPaymentGLAccount, bool bCombinePayments,
            bool bIsDeleted, decimal decAmount, decimal decAmountPaid, decimal decRemainingBalance, bool bOnHold,
            DateTime dtOnHoldDate, bool bRejected, DateTime dtRejectedDate, int iRejectedBy, APEnums.RejectedBy eRejectedByType, string sRejectedReason, bool bVoided,
            DateTime dtVoidDate, int iVoidGLTransactionID, bool bAPPosted, DateTime dtPostingDate,
            bool bAPApproved, DateTime dtAPApprovalDate, bool bMgrApproved, DateTime dtMgrApprovalDate,
            bool bBoardApproved, DateTime dtBoardApprovalDate, bool bRecieved, DateTime dtReceivedDate,
            bool bValidated, DateTime dtValidatedDate, bool bReadyToPay, DateTime
            dtReadyToPayDate, ref string erMsg)
        {
            // Exceptions are logged with code APSF-07. A false return from ExecuteSP keeps its own
            // message and logs nothing.
            try
            {
                // Arguments go in the builder's order, which differs from this method's own
                // signature: bIsDeleted comes before the three amounts here but after them in the
                // builder. The call lines them up by name, so a reordering edit must change both.
                OleDbParameter[] Params = GetParams_SaveAPInvoiceDetails(iInvoiceID, sInvoiceNumber, sRefNum, ePayeeType,
                    iPayeeID, sPONumber, ePaymentType, iAcctTermID, dtManualPaymentDate, iManualCheckNumber,
                    iPaymentCCID, iPaymentGLAccount, bCombinePayments, decAmount, decAmountPaid, decRemainingBalance,
                    bIsDeleted, bOnHold, dtOnHoldDate, bRejected, dtRejectedDate, iRejectedBy, eRejectedByType, sRejectedReason, bVoided,
                    dtVoidDate, iVoidGLTransactionID, bAPPosted, dtPostingDate, bAPApproved, dtAPApprovalDate,
                    bMgrApproved, dtMgrApprovalDate, bBoardApproved, dtBoardApprovalDate, bRecieved, dtReceivedDate,
                    bValidated, dtValidatedDate, bReadyToPay, dtReadyToPayDate);

                // No key to read back after success; the invoice ID is supplied by the caller.
                if (!_DT.ExecuteSP("[SaveInvoiceDetails]", ref Params, ref erMsg))
                    return false;

            }
            catch (Exception ex)
            {
                ErrorReporting.Functions clsError = new ErrorReporting.Functions();
                string strMess = "Error APSF-07 : ";
                clsError.LogError(ObjectTypes.None, 0, ex.ToString(), ex.StackTrace,
                                  strMess + "SaveAPInvoiceDetails", _AppConn.UserID);
                erMsg = "Error saving AP Invoice Details to the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Functions for AP Invoice Dates save
        /// </summary>
        private OleDbParameter[] GetParams_SaveAPInvoiceDates(int iInvoiceID, DateTime dtInvoiceDate,
           DateTime dtDueDate, DateTime dtPostingDate)
        {

            // Three dates and the acting user are keyed by invoice ID, with no output parameter.
            return new ArrayList()
            {
                BuildParam(OleDbType.Integer, iInvoiceID, "@InvoiceID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Date, dtInvoiceDate, "@InvoiceDate", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Date, dtDueDate, "@DueDate", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Date, dtPostingDate, "@PostingDate", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input, 0)
            }.ToArray(typeof(OleDbParameter)) as OleDbParameter[];
        }

        /// <summary>
        /// Save AP Invoice Dates to the database
        /// </summary>
        /// <param name="iInvoiceID">AP Invoice ID</param> 
        /// <param name="dtInvoiceDate">AP Invoice InvoiceDate</param> 
        /// <param name="dtDueDate">AP Invoice DueDate</param>
        /// <param name="dtPostingDate">AP Invoice PostingDate</param>
        /// <param name="erMsg">String for Error Message</param>
        /// <returns>true/false</returns>
        public bool SaveAPInvoiceDates(int iInvoiceID, DateTime dtInvoiceDate,
           DateTime dtDueDate, DateTime dtPostingDate, ref string erMsg)
        {
            // Exceptions are logged with code APSF-08, and the fixed message names invoice dates.
            try
            {
                OleDbParameter[] Params = GetParams_SaveAPInvoiceDates(iInvoiceID, dtInvoiceDate,
                    dtDueDate, dtPostingDate);

                // Nothing is read back from the array, because the builder declares no output
                // parameter.
                if (!_DT.ExecuteSP("[SaveInvoiceDates]", ref Params, ref erMsg))
                    return false;
            }
            catch (Exception ex)
            {
                ErrorReporting.Functions clsError = new ErrorReporting.Functions();
                string strMess = "Error APSF-08 : ";
                clsError.LogError(ObjectTypes.None, 0, ex.ToString(), ex.StackTrace,
                                  strMess + "SaveAPInvoiceDates", _AppConn.UserID);
                erMsg = "Error saving AP Invoice Dates to the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Functions for AP Invoice LineItem save
        /// </summary>
        private OleDbParameter[] GetParams_SaveApInvoiceLineItem(
            int iInvoiceID, int iLineItemID, int iVendorCodeID, string sShortDesc,
            string sLongDesc, int iExpenseGlAccountID, decimal dAmount, int iCostCenterID, decimal dQuantity,
            string sUnitofMeasure, decimal decUnitPrice, bool bIs1099Item, decimal dAdjustment, string sWorkOrderNumber,
            bool bVendorCredit, DateTime dtPostingDate, int iGLTransID, decimal dRecNextAmount,
            int iRentalOwnerID, int iRentalUnitID, int iRentalPostingCodeID, 
            bool bIsDeleted)
        {

            // @LineItemID is built before @InvoiceID, the reverse of the argument order. String
            // sizes are 200 for ShortDesc, 1000 for LongDesc and 20 for UnitOfMeasure.
            // @ManualVendorCredit receives the same bVendorCredit value as @VendorCredit. @NewID
            // is last for SaveApInvoiceLineItem.
            return new ArrayList()
            {
                BuildParam(OleDbType.Integer, iLineItemID, "@LineItemID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iInvoiceID, "@InvoiceID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iVendorCodeID, "@VendorCodeID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, sShortDesc, "@ShortDesc", ParameterDirection.Input, 200),
                BuildParam(OleDbType.VarChar, sLongDesc, "@LongDesc", ParameterDirection.Input, 1000),
                BuildParam(OleDbType.Integer, iExpenseGlAccountID, "@ExpenseGLID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Decimal, dAmount, "@Amount", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iCostCenterID, "@CostCenterID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Decimal, dQuantity, "@Quantity", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, sUnitofMeasure, "@UnitOfMeasure", ParameterDirection.Input, 20),
                BuildParam(OleDbType.Decimal, decUnitPrice, "@UnitPrice", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bIs1099Item, "@Is1099", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Decimal, dAdjustment, "@Adjustment", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, sWorkOrderNumber, "@WONumber", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Date, dtPostingDate, "@PostingDate", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iGLTransID, "@GLTransID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bVendorCredit, "@VendorCredit", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Decimal, dRecNextAmount, "@RecNextAmount", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bVendorCredit, "@ManualVendorCredit", ParameterDirection.Input, 0),

                BuildParam(OleDbType.Integer, iRentalOwnerID, "@RentalOwnerID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iRentalUnitID, "@RentalUnitID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iRentalPostingCodeID, "@PostingCodeID", ParameterDirection.Input, 0),
                
                BuildParam(OleDbType.Boolean, bIsDeleted, "@IsDeleted", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
            }.ToArray(typeof(OleDbParameter)) as OleDbParameter[];
        }

        /// <summary>
        /// Save Invoice LineItem to the Database
        /// </summary>
        /// <param name="iInvoiceID">AP Invoice LineItem InvoiceID</param> 
        /// <param name="iLineItemID">AP Invoice LineItem LineItemID</param>  
        /// <param name="iVendorCodeID">AP Invoice LineItem VendorCodeID</param> 
        /// <param name="sShortDesc">AP Invoice LineItem ShortDesc</param> 
        /// <param name="sLongDesc">AP Invoice LineItem LongDesc</param> 
        /// <param name="iExpenseGLAccountID">AP Invoice LineItem ExpenseGLAccountID</param> 
        /// <param name="decAmount">AP Invoice LineItem Amount</param> 
        /// <param name="iCostCenterID">AP Invoice LineItem CostCenterID</param> 
        /// <param name="decQuantity">AP Invoice LineItem Quantity</param> 
        /// <param name="sUnitOfMeasure">AP Invoice LineItem UnitOfMeasure</param> 
        /// <param name="decUnitPrice">AP Invoice LineItem UnitPrice</param> 
        /// <param name="bIs1099Item">AP Invoice LineItem Is1099Item</param> 
        /// <param name="decAdjustment">AP Invoice LineItem Adjustment</param> 
        /// <param name="sWorkOrderNumber">AP Invoice LineItem WorkOrderNumber</param>
        /// <param name="bVendorCredit">AP Invoice ManualLineItem VendorCredit Flag</param>
        /// <param name="dtPostingDate">AP Invoice LineItem Posting Date</param>
        /// <param name="iGLTransID">AP Invoice LineItem GLTransactionID</param>
        /// <param name="decRecNextAmount">AP Invoice LineItem RecurringNext Amount</param>
        /// <param name="iNewID">new ID or 0</param>
        /// <param name="erMsg">String for Error Message</param>
        /// <returns>true/false</returns>
        public bool SaveApInvoiceLineItem(
            int iInvoiceID, int iLineItemID, int iVendorCodeID, string sShortDesc,
            string sLongDesc, int iExpenseGLAccountID, decimal decAmount, 
            int iCostCenterID, decimal decQuantity,string sUnitOfMeasure, 
            decimal decUnitPrice, bool bIs1099Item, decimal decAdjustment, 
            string sWorkOrderNumber, bool bVendorCredit, DateTime dtPostingDate, 
            int iGLTransID, decimal decRecNextAmount, 
            int iRentalOwnerID, int iRentalUnitID, int iRentalPostingCodeID, 
            ref int iNewID, bool bIsDeleted, ref string erMsg)
        {
            try
            {
                // The public signature puts ref iNewID before bIsDeleted, while the builder takes
                // bIsDeleted last. The rental owner, unit and posting code IDs are forwarded
                // unchanged.
                OleDbParameter[] Params = GetParams_SaveApInvoiceLineItem(iInvoiceID,
                    iLineItemID, iVendorCodeID, sShortDesc, sLongDesc, iExpenseGLAccountID, decAmount,
                    iCostCenterID, decQuantity, sUnitOfMeasure, decUnitPrice, bIs1099Item, decAdjustment, sWorkOrderNumber, bVendorCredit,
                    dtPostingDate, iGLTransID, decRecNextAmount,
                    iRentalOwnerID, iRentalUnitID, iRentalPostingCodeID, 
                    bIsDeleted);

                // A false return leaves iNewID as the caller passed it, and erMsg holds the
                // message from ExecuteSP.
                if (!_DT.ExecuteSP("[SaveLineItemforInvoice]", ref Params, ref erMsg))
                    return false;

                // Reads @NewID from the last slot; adding a rental or other parameter after it in
                // the builder would make this read the wrong value.
                iNewID = (int)xNullFunctions.iNull(Params[Params.Length - 1].Value, 0);
            }
            catch (Exception ex)
            {
                // Exceptions are logged with code APSF-09 and the method name before the fixed
                // message is set.
                ErrorReporting.Functions clsError = new ErrorReporting.Functions();
                string strMess = "Error APSF-09 : ";
                clsError.LogError(ObjectTypes.None, 0, ex.ToString(), ex.StackTrace,
                                  strMess + "SaveApInvoiceLineItem", _AppConn.UserID);
                erMsg = "Error saving AP Invoice Line Item to the database.";
                return false;
            }
            return true;
        }

        #region Document Save

        /// <summary>
        /// Save documents to the database
        /// </summary>
        /// <param name="oDocs">Array of document objects</param>
        public void SaveDocuments(Document[] oDocs)
        {
            // Collects the titles of documents that failed, so one combined exception can be
            // thrown after every document has been tried.
            List<string> docErrors = new List<string>();

            // Each document is attempted even after an earlier one fails, so one bad document does
            // not stop the rest from being processed. A null array throws at Length before any
            // save.
            for (int i = 0; i < oDocs.Length; i++)
            {
                try
                {
                    // The array element itself is passed by ref, so SaveDocument works directly on
                    // the element rather than a local copy.
                    SaveDocument(ref oDocs[i]);
                }
                catch 
                {
                    // Any exception, including the generic one SaveDocument throws on a false
                    // result, is reduced to the document title. The exception text and erMsg are
                    // discarded at this point.
                    docErrors.Add(oDocs[i].DocTitle);
                }
            }

            // If any documents were not saved, throw an exception
            if (docErrors.Count > 0)
            {
                // The message lists the failed titles in array order.
                string errorMsg = "Error saving documents to the database. The following documents were not saved (";

                // A separator is added only before the second and later titles. For failures
                // titled Lease and Budget the message ends with (Lease, Budget).
                for (int i = 0; i < docErrors.Count; i++)
                    errorMsg += (i > 0 ? ", " : "") + docErrors[i];

                errorMsg += ")";

                // Thrown only after the whole loop has run. Documents that succeeded earlier in
                // the loop are not undone by this exception.
                throw new Exception(errorMsg);
            }
        }

        /// <summary>
        /// Save document to the database
        /// </summary>
        /// <param name="oDoc">Document object</param>
        public void SaveDocument(ref Document oDoc)
        {
            // Save the document
            string erMsg = "";
            // Starts false, so any ObjectStates value not handled in the switch below leads to the
            // exception at the end of the method.
            bool docSaved = false;
            // Usr is built from the current user ID, with 0 and two empty strings for its other
            // arguments. Together with the Data instance's connection string, URL and type it
            // forms the ConnectionParameters that every Document call takes.
            Usr userInfo = new Usr(_AppConn.UserID, 0, "", "");
            ConnectionParameters connParams = new ConnectionParameters(_DT.ConnectionString, _DT.URL,
                _DT.ConnectionType, userInfo);

            // The document's State alone picks the operation, and each Document method reports
            // failure through its bool result and erMsg.
            switch (oDoc.State)
            {
                case ObjectStates.Deleted:
                    // Deleted documents go through Delete.
                    docSaved = oDoc.Delete(connParams, ref erMsg);
                    break;

                // New documents go through Save. Modified documents use SaveNoUpload instead, so
                // only new ones reach Save.
                case ObjectStates.New:
                    docSaved = oDoc.Save(connParams, ref erMsg);
                    break;

                case ObjectStates.Modified:
                    docSaved = oDoc.SaveNoUpload(connParams, ref erMsg);
                    break;

                case ObjectStates.NoChange:
                    // Unchanged documents count as saved without any database call.
                    docSaved = true;
                    break;
            }

            // Throw exception if document fails to save
            if (!docSaved)
                throw new Exception("Error saving document to the database.");
        }

        #endregion

        #region Payment Save

        private OleDbParameter[] PaymentValidationErrorParameters(DateTime dtPaymentDate, bool bOverrideValidation, int iPaymentType)
        {
            return new List<OleDbParameter>
            {
                BuildParam(OleDbType.Date, dtPaymentDate, "@in_PaymentDate", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bOverrideValidation, "@in_Override", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iPaymentType, "@in_PaymentType", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, _AppConn.UserID, "@in_UserID", ParameterDirection.Input, 0),
            }.ToArray();
        }

        /// <summary>
        /// Save payment to the database
        /// </summary>
        /// <param name="iPaymentID">ID to update</param>
        /// <param name="iClientID">Client ID</param>
        /// <param name="iPaymentAccountID">Payment Account ID</param>
        /// <param name="iPaymentCostCenterID">Payment Cost Center ID</param>
        /// <param name="sPayeeName">Payee Name</param>
        /// <param name="ePayeeType">Payee Type</param>
        /// <param name="iPayeeID">Payee ID</param>
        /// <param name="ePaymentType">payment type</param>
        /// <param name="iCheckNumber">Check number</param>
        /// <param name="dPaymentAmount">Amount</param>
        /// <param name="dtPaymentDate">Payment date</param>
        /// <param name="sMemo">Memo</param>
        /// <param name="sPayeeAddress">Payee address</param>
        /// <param name="bPrinted">Flag if printed</param>
        /// <param name="iGLTransactionID">GL transaction ID</param>
        /// <param name="eAccountingBasis">Accounting basis</param>
        /// <param name="bVoided">Flag if voided</param>
        /// <param name="iBatchID">Batch ID</param>
        /// <param name="bFromAPI">Flag if from API</param>
        /// <param name="iCheckNumberSeries">Show Next Check Number Field</param>
        public void SavePayment(ref int iPaymentID, int iClientID, int iPaymentAccountID, int iPaymentCostCenterID, string sPayeeName,
            ObjectTypes ePayeeType, int iPayeeID, PaymentTypes ePaymentType, int iCheckNumber, decimal dPaymentAmount,
            DateTime dtPaymentDate, string sMemo, string sPayeeAddress, bool bPrinted, int iGLTransactionID,
            AccountingBasis eAccountingBasis, bool bVoided, int iBatchID, bool bFromAPI,
            int iCheckNumberSeries, int iVoidGLTransactionID, PaymentEntryItem[] oPaymentItems, bool bOverrideValidation)
        {
            // paymentTypeID and payeeTypeID start at 0 but are always assigned from the enums
            // before use.
            int paymentTypeID = 0;
            int accountingBasisID;
            int payeeTypeID = 0;
            // Receives the message from AP_SavePayment on failure; its contents decide which
            // exception is thrown.
            string errorMsg = "";
            // Sent as @Manual. It stays false unless the payment type is one of the five listed
            // below.
            bool manualCheck = false;
            
            // Convert to int for saving to db
            accountingBasisID = (int)eAccountingBasis;
            // Enums are cast to int because the parameter builder takes plain integers for payee
            // type, payment type and accounting basis.
            payeeTypeID = (int)ePayeeType;

            // Check, ManualCheck, CreditCard, ACH and SystemCredit set the manual flag; every
            // other PaymentTypes value leaves it false.
            if (ePaymentType == PaymentTypes.Check || ePaymentType == PaymentTypes.ManualCheck || ePaymentType == PaymentTypes.CreditCard || ePaymentType == PaymentTypes.ACH || ePaymentType == PaymentTypes.SystemCredit)
                manualCheck = true;

            paymentTypeID = (int)ePaymentType;

            // Create and save params
            OleDbParameter[] paymentParams = SavePaymentParameters(iPaymentID, iClientID, iPaymentAccountID, iPaymentCostCenterID, sPayeeName, payeeTypeID, iPayeeID,
                paymentTypeID, iCheckNumber, dPaymentAmount, dtPaymentDate, sMemo, sPayeeAddress, bPrinted, iGLTransactionID, accountingBasisID,
                bVoided, iBatchID, manualCheck, bFromAPI, iCheckNumberSeries, iVoidGLTransactionID, bOverrideValidation);

            // Table-valued inputs keyed by the procedure parameter name. The same dictionary is
            // reused for the validation lookup if the save fails.
            Dictionary<string, DataTable> tableInputs = new Dictionary<string, DataTable>();

            // The table has two columns, LineItemID and Amount, filled in the order the items
            // arrive.
            DataTable dtPaymentItems = new DataTable("paymentitems");
            dtPaymentItems.Columns.Add("LineItemID", typeof(int));
            dtPaymentItems.Columns.Add("Amount", typeof(decimal));

            // Each payment item becomes one row. An empty oPaymentItems array sends an empty
            // table, and a null array throws a NullReferenceException here before any database
            // call.
            foreach (PaymentEntryItem item in oPaymentItems)
            {
                dtPaymentItems.Rows.Add(item.LineItemID, item.PaymentAmount);
            }

            tableInputs.Add("@in_PaymentItems", dtPaymentItems);

            // Filled only by the validation lookup below; on a successful save it stays empty.
            DataSet ds = new DataSet();

            // On success the method skips straight to the key retrieval at the end. On failure,
            // the text in errorMsg decides which exception is thrown.
            if (!_DT.ExecuteSPWithTableInputs(tableInputs, ref paymentParams, "[AP_SavePayment]", ref errorMsg))
            {
                // A message containing PAY999 is treated as a validation failure whose details
                // need a second procedure call. Any other failure is thrown as a plain Exception
                // carrying the save's message.
                if (errorMsg.Contains("PAY999"))
                {
                    // The validation lookup gets the same payment date, override flag and numeric
                    // payment type that went to the save.
                    OleDbParameter[] validationParams = PaymentValidationErrorParameters(dtPaymentDate, bOverrideValidation, paymentTypeID);
                    // errorMsg is passed by ref again, so the message carried by a later
                    // InvalidPaymentException is whatever the variable holds after this call.
                    if (_DT.ExecuteSPFillWithTableInputs(tableInputs, validationParams, "[LoadPaymentValidationErrors]", ref ds, ref errorMsg))
                    {
                        List<ValidationErrorCode> validationErrors = new List<ValidationErrorCode>();

                        // When the validation query returns no "results" table, or no row with an
                        // ErrorCode, an InvalidPaymentException carrying the save's message is thrown.
                        if (ds.Tables["results"] != null)
                        {                       
                            // Each row of the results table is one candidate validation error.
                            foreach (DataRow errorRow in ds.Tables["results"].Rows)
                            {
                                // Rows whose ErrorCode is null are skipped entirely and never
                                // reach the list.
                                if (errorRow["ErrorCode"] != DBNull.Value)
                                {
                                    // The cast requires ErrorCode to hold a string; GetCode turns
                                    // that code into a ValidationErrorCode object.
                                    var errorValidationCode = ValidationErrorCode.GetCode((string)errorRow["ErrorCode"]);

                                    if (errorRow["ErrorText"] != DBNull.Value)
                                    {
                                        // When present, ErrorText replaces the message on the code
                                        // object.
                                        errorValidationCode.Message = (string)errorRow["ErrorText"];
                                    }

                                    // Only a non-null, true AllowOverride value reaches this
                                    // assignment, which sets PreventOverride to its negation,
                                    // false. A null or false column leaves PreventOverride as
                                    // GetCode returned it.
                                    if (errorRow["AllowOverride"] != DBNull.Value && (bool)errorRow["AllowOverride"] == true)
                                    {
                                        errorValidationCode.PreventOverride = !(bool)errorRow["AllowOverride"];
                                    }

                                    validationErrors.Add(errorValidationCode);
                                }
                            }

                            if (validationErrors.Count > 0)
                            {
                                // If even one error does not allow override, the whole list is
                                // thrown regardless of bOverrideValidation. Example: one
                                // overridable code and one non-overridable code, with override
                                // requested, still throw with both.
                                if (validationErrors.Any(e => !e.AllowOverride()))
                                {
                                    throw new PaymentValidationException(validationErrors.ToArray());
                                }

                                // All errors are overridable and are not overridden yet
                                if (validationErrors.All(e => e.AllowOverride()) && !bOverrideValidation)
                                {
                                    throw new PaymentValidationException(validationErrors.ToArray());
                                }
                            }                            
                        }

                        // A missing results table, or rows that all had a null ErrorCode, leave
                        // the list empty. That case falls back to InvalidPaymentException with the
                        // current errorMsg.
                        if (validationErrors.Count == 0)
                        {
                            throw new InvalidPaymentException(errorMsg);
                        }
                    }
                    else
                    {
                        // The lookup itself failed, so no validation details are available and the
                        // save's failure is reported generically.
                        throw new InvalidPaymentException(errorMsg);
                    }                    
                }
                else
                {
                    // Any failure without the PAY999 marker is thrown as a plain Exception whose
                    // text is the procedure's message.
                    throw new Exception(errorMsg);
                }
                
            }

            // Get the new key
            if (iPaymentID == 0)
            {
                // Runs only for inserts. @NewID is found by name, not position. The
                // null-conditional lets a missing parameter or a null value leave iPaymentID at 0
                // instead of throwing.
                object newID = paymentParams.FirstOrDefault(p => p.ParameterName.Equals("@NewID"))?.Value;
                if (newID != null)
                    iPaymentID = Convert.ToInt32(newID);
            }
        }

        /// <summary>
        /// Get the payment check number embedded into the gl transaction
        /// </summary>
        /// <param name="iPaymentID">Payment ID</param>
        /// <returns>integer value of check number, 0 if not found</returns>
        public int GetPostedCheckNumber(int iPaymentID)
        {
            // A single input; the check number comes back as a scalar, not through an output
            // parameter.
            var parameters = new[]
            {
                BuildParam(OleDbType.Integer, iPaymentID, "@PaymentID", ParameterDirection.Input, 0),
            };

            // Starts at 0, which the doc comment treats as not found, in case the procedure
            // returns no value.
            int checkNumber = 0;
            string error = "";

            // ExecuteSPScalarInteger writes the scalar straight into checkNumber. A false result
            // throws with the procedure's message appended.
            if (!_DT.ExecuteSPScalarInteger("[GetPaymentCheckNumber]", parameters, ref checkNumber, ref error))
            {
                throw new Exception("Error getting posted check number: " + error);
            }

            return checkNumber;
        }

        /// <summary>
        /// Save link between payment and invoice
        /// </summary>
        /// <param name="iPaymentID">Payment ID</param>
        /// <param name="iInvoiceID">Invoice ID</param>
        public void SavePaymentInvoiceLink(int iPaymentID, int iInvoiceID)
        {
            // A fixed two-slot array with InvoiceID first and PaymentID second, the reverse of the
            // method's argument order.
            OleDbParameter[] Params = new OleDbParameter[2];

            Params[0] = BuildParam(OleDbType.Integer, iInvoiceID, "@InvoiceID", ParameterDirection.Input, 0);
            Params[1] = BuildParam(OleDbType.Integer, iPaymentID, "@PaymentID", ParameterDirection.Input, 0);

            string errorMsg = "";

            // No result is read back; failure throws with the procedure's own message.
            if (!_DT.ExecuteSP("[SaveInvoicePaymentLink]", ref Params, ref errorMsg))
            {
                throw new Exception(errorMsg);
            }
        }

        /// <summary>
        /// Build payment save parameters
        /// </summary>
        /// <param name="iPaymentID">Payment ID</param>
        /// <param name="iClientID">Client ID</param>
        /// <param name="iPaymentGLID">Payment GL ID</param>
        /// <param name="iPaymentCostCenterID">Payment Cost Center ID</param>
        /// <param name="sPayeeName">Payee Name</param>
        /// <param name="iPayeeType">Payee Type</param>
        /// <param name="iPayeeID">Payee ID</param>
        /// <param name="iPaymentType">Payment Type</param>
        /// <param name="lCheckNumber">Check Number</param>
        /// <param name="dAmount">Amount</param>
        /// <param name="dtPaymentDate">Payment Date</param>
        /// <param name="sMemo">Memo</param>
        /// <param name="sPayeeAddress">Payee Address</param>
        /// <param name="bPrinted">Printed flag</param>
        /// <param name="iGLTransactionID">GL Transaction ID</param>
        /// <param name="iAPBasis">AP Basis</param>
        /// <param name="bVoided">Voided flag</param>
        /// <param name="iBatchID">Batch ID</param>
        /// <param name="bManual">Manual flag</param>
        /// <param name="bFromAPI">From API flag</param>
        /// <param name="iManualCheckNumberSeries">Wether or not the manual check number series was shown</param>
        private OleDbParameter[] SavePaymentParameters(int iPaymentID, int iClientID, int iPaymentGLID, int iPaymentCostCenterID, string sPayeeName, int iPayeeType,
            int iPayeeID, int iPaymentType, long lCheckNumber, decimal dAmount, DateTime dtPaymentDate, string sMemo,
            string sPayeeAddress, bool bPrinted, int iGLTransactionID, int iAPBasis, bool bVoided, int iBatchID, bool bManual, bool bFromAPI,
            int iManualCheckNumberSeries, int iVoidTransactionID, bool bOverrideValidation)
        {
            // Initial value for the @NewID output parameter; SavePayment reads the actual key from
            // the array after the call.
            int iNewID = 0;

            // SavePayment finds @NewID by name, so its position is not relied on, although it is
            // kept last. The check number arrives widened to long and is sent as BigInt.
            return new List<OleDbParameter>
            {
                BuildParam(OleDbType.Integer, iPaymentID, "@PaymentID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iPaymentGLID, "@PaymentGLAccountID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iPaymentCostCenterID, "@PaymentCCID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, sPayeeName, "@PayeeName", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iPayeeType, "@PayeeType", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iPayeeID, "@PayeeID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iPaymentType, "@PaymentType", ParameterDirection.Input, 0),
                BuildParam(OleDbType.BigInt, lCheckNumber, "@CheckNumber", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Decimal, dAmount, "@Amount", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Date, dtPaymentDate, "@PaymentDate", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, sMemo, "@Memo", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, sPayeeAddress, "@PayeeAddress", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bPrinted, "@Printed", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iGLTransactionID, "@GLTransactionID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iAPBasis, "@APBasis", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bVoided, "@Voided", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iBatchID, "@BatchID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bManual, "@Manual", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bFromAPI, "@FromAPI", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iManualCheckNumberSeries, "@ManualCheckNumSeries",  ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iVoidTransactionID, "@in_VoidGLTransactionID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bOverrideValidation, "@in_Override", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iNewID, "@NewID", ParameterDirection.Output, 0)
            }.ToArray();
        }

        /// <summary>
        /// Save a vendor credit to the database
        /// </summary>
        /// <param name="iVendorCreditID">Vendor Credit ID (0 if null)</param>
        /// <param name="iClientID">Client ID</param>
        /// <param name="iPayeeType">Payee Object Type</param>
        /// <param name="iPayeeID">Payee ID</param>
        /// <param name="sDescription">Description</param>
        /// <param name="sRefNumber">Reference Number</param>
        /// <param name="dAmount">Amount</param>
        /// <param name="dtPostToGLDate">Post To GL Date</param>
        /// <param name="bIsPostedToGL">Is this Posted?</param>
        /// <param name="dtEntryDate">Date of submission</param>
        /// <param name="iExpenseAccountID">Expense Account ID</param>
        /// <param name="iDebitAccountID">Debit Account ID</param>
        /// <param name="iTransactionID">GL Transaction ID</param>
        /// <param name="iCostCenterID">Cost Center</param>
        /// <param name="bIs1099Item">Is this a 1099 Item?</param>
        /// <param name="bIsDeleted">Deleted Flag</param>
        /// <param name="iUserID">User ID</param>
        public void SaveVendorCredit(ref int iVendorCreditID, int iClientID, int iPayeeType, int iPayeeID, 
            string sDescription, string sRefNumber, decimal dAmount, 
            DateTime dtPostToGLDate, bool bIsPostedToGL, DateTime dtEntryDate, int iExpenseAccountID, 
            int iDebitAccountID, int iTransactionID, int iCostCenterID, bool bIs1099Item,
            int iVoidTransactionID, bool bIsDeleted, int iUserID)
        {
            // Initial value for the output parameter; the caller's ID is only replaced for
            // inserts.
            int iNewID = 0;
            string errorMsg = "";

            // Exactly 19 slots. Adding a parameter means raising this size and using the next
            // index, or the extra assignment throws IndexOutOfRangeException.
            OleDbParameter[] p = new OleDbParameter[19];
            p[0] = BuildParam(OleDbType.Integer, iVendorCreditID, "@VendorCreditID", ParameterDirection.Input, 0);
            p[1] = BuildParam(OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input, 0);
            p[2] = BuildParam(OleDbType.Integer, iPayeeType, "@PayeeType", ParameterDirection.Input, 0);
            p[3] = BuildParam(OleDbType.Integer, iPayeeID, "@PayeeID", ParameterDirection.Input, 0);
            p[4] = BuildParam(OleDbType.VarChar, sDescription, "@Description", ParameterDirection.Input, 0);
            p[5] = BuildParam(OleDbType.VarChar, sRefNumber, "@RefNumber", ParameterDirection.Input, 0);
            p[6] = BuildParam(OleDbType.Decimal, dAmount, "@Amount", ParameterDirection.Input, 0);
            p[7] = BuildParam(OleDbType.Date, dtPostToGLDate, "@PostToGLDate", ParameterDirection.Input, 0);
            p[8] = BuildParam(OleDbType.Boolean, bIsPostedToGL, "@PostToGL", ParameterDirection.Input, 0);
            p[9] = BuildParam(OleDbType.Date, dtEntryDate, "@EntryDate", ParameterDirection.Input, 0);
            p[10] = BuildParam(OleDbType.Integer, iExpenseAccountID, "@GLExpenseAccount", ParameterDirection.Input, 0);
            p[11] = BuildParam(OleDbType.Integer, iDebitAccountID, "@GLDebitAccount", ParameterDirection.Input, 0);
            p[12] = BuildParam(OleDbType.Integer, iTransactionID, "@GLTransactionID", ParameterDirection.Input, 0);
            p[13] = BuildParam(OleDbType.Integer, iCostCenterID, "@CostCenterID", ParameterDirection.Input, 0);
            p[14] = BuildParam(OleDbType.Integer, bIs1099Item, "@Is1099Item", ParameterDirection.Input, 0);
            p[15] = BuildParam(OleDbType.Integer, iVoidTransactionID, "@VOIDGLTransactionID", ParameterDirection.Input, 0);
            p[16] = BuildParam(OleDbType.Boolean, bIsDeleted, "@IsDeleted", ParameterDirection.Input, 0);
            // The user ID comes from the caller here, not from the connection object as in the
            // builders above.
            p[17] = BuildParam(OleDbType.Integer, iUserID, "@UserID", ParameterDirection.Input, 0);
            p[18] = BuildParam(OleDbType.Integer, iNewID, "@NewID", ParameterDirection.Output, 0);

            // Failure throws with the procedure's own message; no logging happens in this method.
            if (!_DT.ExecuteSP("[SaveVendorCreditMemo]", ref p, ref errorMsg))
            {
                throw new Exception(errorMsg);
            }

            // Get the new key
            if (iVendorCreditID == 0)
            {
                // For a new credit (input ID 0), the key is read from @NewID. The cast unboxes, so
                // the procedure must return an integer there. For an existing ID the ref value is
                // left unchanged.
                iVendorCreditID = (int)p.FirstOrDefault(param => param.ParameterName.Equals("@NewID")).Value;
            }
        }

        /// <summary>
        /// Save a vendor credit application to an invoice/invoice line item
        /// </summary>
        /// <param name="iVendorCreditItemID">Vendor Credit Item ID (0 if null)</param>
        /// <param name="iVendorCreditID">Reference Vendor Credit ID</param>
        /// <param name="iInvoiceID">Applied-To Invoice ID</param>
        /// <param name="iInvoiceLineItemID">Applied-To Invoice Line Item ID</param>
        /// <param name="dAmount">Amount Applied</param>
        /// <param name="bIsDeleted">Is Deleted</param>
        /// <param name="iUserID">User ID</param>
        public void SaveVendorCreditApplication(ref int iVendorCreditItemID, int iVendorCreditID, 
            int iInvoiceID, int iInvoiceLineItemID, decimal dAmount, bool bIsDeleted, int iUserID)
        {
            int iNewID = 0;
            string errorMsg = "";

            // Eight slots, with @NewID in the final index.
            OleDbParameter[] p = new OleDbParameter[8];
            p[0] = BuildParam(OleDbType.Integer, iVendorCreditItemID, "@VendorCreditItemID", ParameterDirection.Input, 0);
            p[1] = BuildParam(OleDbType.Integer, iVendorCreditID, "@VendorCreditID", ParameterDirection.Input, 0);
            p[2] = BuildParam(OleDbType.Integer, iInvoiceID, "@InvoiceID", ParameterDirection.Input, 0);
            p[3] = BuildParam(OleDbType.Integer, iInvoiceLineItemID, "@InvoiceLineItemID", ParameterDirection.Input, 0);
            p[4] = BuildParam(OleDbType.Decimal, dAmount, "@AppliedAmount", ParameterDirection.Input, 0);
            p[5] = BuildParam(OleDbType.Boolean, bIsDeleted, "@IsDeleted", ParameterDirection.Input, 0);
            p[6] = BuildParam(OleDbType.Integer, iUserID, "@UserID", ParameterDirection.Input, 0);
            p[7] = BuildParam(OleDbType.Integer, iNewID, "@NewID", ParameterDirection.Output, 0);

            if (!_DT.ExecuteSP("[SaveVendorCreditApplication]", ref p, ref errorMsg))
            {
                throw new Exception(errorMsg);
            }

            // Get the new key
            if (iVendorCreditItemID == 0)
            {
                // Same insert-only key read as SaveVendorCredit: the cast unboxes @NewID, and a
                // nonzero incoming ID is left as it was.
                iVendorCreditItemID = (int)p.FirstOrDefault(param => param.ParameterName.Equals("@NewID")).Value;
            }
        }

        /// <summary>
        /// Save payment application to the DB
        /// </summary>
        /// <param name="oPaymentApplication">Payment application object</param>
        public void SavePaymentApplication(AppliedPaymentAPRecordABS oPaymentApplication)
        {
            // A record with no cost center is saved with cost center ID 0.
            int costCenterID = 0;

            if(oPaymentApplication.CostCenter != null)
            {
                costCenterID = oPaymentApplication.CostCenter.CostCenterID;
            }

            // PaymentGLAccount is dereferenced without a check, so it must be non-null. The acting
            // user comes from the connection object, not from the record.
            var parameters = SavePaymentApplicationParameters(oPaymentApplication.ID, oPaymentApplication.PaymentID, oPaymentApplication.InvoiceID,
                oPaymentApplication.LineItemID, oPaymentApplication.PaymentGLAccount.AccountID, costCenterID, oPaymentApplication.Amount,
                oPaymentApplication.GLTransactionID, _AppConn.UserID, oPaymentApplication.IsDeleted);

            string errorMsg = "";

            // On failure the procedure's message is discarded and this generic text is thrown
            // instead.
            if (!_DT.ExecuteSP("[SavePaymentApplicationAP]", ref parameters, ref errorMsg))
            {
                throw new Exception("Error saving payment application.");
            }

            // @out_ID is read after every successful call, updates as well as inserts, and written
            // back into the record object. The cast unboxes, so the output must be an integer.
            oPaymentApplication.ID = (int)parameters.FirstOrDefault(p => p.ParameterName.Equals("@out_ID")).Value;
        }

        /// <summary>
        /// Build payment application save parameters
        /// </summary>
        /// <param name="iPaymentApplicationID">Payment Application ID</param>
        /// <param name="iPaymentID">Payment ID</param>
        /// <param name="iInvoiceID">Invoice ID</param>
        /// <param name="iLineItemID">Line Item ID</param>
        /// <param name="iPaymentGLAccountID">Payment G/L Account ID</param>
        /// <param name="iCostCenterID">Cost Center ID</param>
        /// <param name="dAmount">Amount paid</param>
        /// <param name="iGLTransactionID">G/L Transaction ID</param>
        /// <param name="iUserID">Logged in user</param>
        private OleDbParameter[] SavePaymentApplicationParameters(int iPaymentApplicationID, int iPaymentID, int iInvoiceID, int iLineItemID,
            int iPaymentGLAccountID, int iCostCenterID, decimal dAmount, int iGLTransactionID, int iUserID, bool bIsDeleted)
        {
            // Initial value for the @out_ID output parameter.
            int iNewID = 0;
            // Every name carries the @in_ or @out_ prefix that SavePaymentApplicationAP expects.
            // SavePaymentApplication reads @out_ID by name.
            return new List<OleDbParameter>()
            {
                BuildParam(OleDbType.Integer, iPaymentApplicationID, "@in_AppliedPaymentID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iPaymentID, "@in_PaymentID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iInvoiceID, "@in_InvoiceID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iLineItemID, "@in_LineItemID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iPaymentGLAccountID, "@in_PaymentAccountID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iCostCenterID, "@in_CostCenterID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Decimal, dAmount, "@in_Amount", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iGLTransactionID, "@in_GLTransactionID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iUserID, "@in_UserID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, bIsDeleted, "@in_IsDeleted", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iNewID, "@out_ID", ParameterDirection.Output, 0)
            }.ToArray();
        }

        // Save Client Payment Info
        private OleDbParameter[] GetParams_SaveClientLastPaymentInfo(int iClientID, int iPaymentGLAccountID, int iPaymentCCID)
        {

            // Three inputs and no user ID or output parameter; the procedure is keyed by client.
            return new ArrayList()
            {
                BuildParam(OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iPaymentGLAccountID, "@AccountID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iPaymentCCID, "@CCID", ParameterDirection.Input, 0)
            }.ToArray(typeof(OleDbParameter)) as OleDbParameter[];
        }

        /// <summary>
        /// Save Payment Info for AP Client Last Payment to the Database
        /// </summary>
        /// <param name="iClientID">Client id</param>
        /// <param name="iPaymentGLAccountID">Payment GL Account</param>
        /// <param name="iPaymentCCID">cost center id</param>
        /// <param name="erMsg">String for Error Message</param>
        /// <returns>true/false</returns>
        public bool SaveClientLastPaymentInfo(int iClientID, int iPaymentGLAccountID, int iPaymentCCID, ref string erMsg)
        {
            // Exceptions are logged with code APSF-20 and turned into a false return.
            try
            {
                OleDbParameter[] Params = GetParams_SaveClientLastPaymentInfo(iClientID, iPaymentGLAccountID, iPaymentCCID);

                // A false result keeps the procedure's message in erMsg and skips logging.
                if (!_DT.ExecuteSP("[AP_UpdateClientLastPaymentInfo]", ref Params, ref erMsg))
                    return false;
            }
            catch (Exception ex)
            {
                ErrorReporting.Functions clsError = new ErrorReporting.Functions();
                string strMess = "Error APSF-20 : ";
                clsError.LogError(ObjectTypes.None, 0, ex.ToString(), ex.StackTrace,
                                  strMess + "SaveClientLastPaymentInfo", _AppConn.UserID);
                erMsg = "Error saving last client payment options to the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Save voided payment
        /// </summary>
        /// <param name="iPaymentID">ID to update</param> 
        public void SaveVoidedPayment(int iPaymentID)
        {
            // Only the payment ID is sent; ClearPayment does the rest, and nothing is read back.
            OleDbParameter[] paymentParams = new OleDbParameter[1];
            paymentParams[0] = BuildParam(OleDbType.Integer, iPaymentID, "@PaymentID", ParameterDirection.Input, 0);

            try
            {
                string errorMsg = "";

                // A false result becomes an Exception carrying the procedure's message.
                if (!_DT.ExecuteSP("[ClearPayment]", ref paymentParams, ref errorMsg))
                {
                    throw new Exception(errorMsg);
                }
            }
            catch
            {
                // A bare throw rethrows the original exception with its stack trace, so callers
                // see exactly what the call raised.
                throw;
            }
        }

        /// <summary>
        /// Saves a link between iCDPaymentID and iOriginalPaymentID through SaveCDPaymentLink.
        /// There is no output parameter, so the ID of a newly created link is not returned to the
        /// caller.
        /// </summary>
        public void SaveCDPaymentLink(int iID, int iCDPaymentID, int iOriginalPaymentID, int iUserID, bool bIsDeleted)
        {
            OleDbParameter[] paymentParams = new OleDbParameter[5];
            paymentParams[0] = BuildParam(OleDbType.Integer, iID, "@ID", ParameterDirection.Input, 0);
            paymentParams[1] = BuildParam(OleDbType.Integer, iCDPaymentID, "@CDPaymentID", ParameterDirection.Input, 0);
            paymentParams[2] = BuildParam(OleDbType.Integer, iOriginalPaymentID, "@OriginalPaymentID", ParameterDirection.Input, 0);
            // @IsDeleted comes before @UserID, the reverse of the method's argument order.
            paymentParams[3] = BuildParam(OleDbType.Boolean, bIsDeleted, "@IsDeleted", ParameterDirection.Input, 0);
            paymentParams[4] = BuildParam(OleDbType.Integer, iUserID, "@UserID", ParameterDirection.Input, 0);

            try
            {
                string errorMsg = "";

                // Failure throws with the procedure's own message; the catch below rethrows
                // unchanged.
                if (!_DT.ExecuteSP("[SaveCDPaymentLink]", ref paymentParams, ref errorMsg))
                {
                    throw new Exception(errorMsg);
                }
            }
            catch
            {
                throw;
            }
        }

        public void UpdateCDInvoice(int iInvoiceID, int iUserID)
        {
            OleDbParameter[] paymentParams = new OleDbParameter[2];
            paymentParams[0] = BuildParam(OleDbType.Integer, iInvoiceID, "@CDInvoiceID", ParameterDirection.Input, 0);
            paymentParams[1] = BuildParam(OleDbType.Integer, iUserID, "@UserID", ParameterDirection.Input, 0);

            try
            {
                string errorMsg = "";

                if (!_DT.ExecuteSP("[UpdateCDInvoice]", ref paymentParams, ref errorMsg))
                {
                    throw new Exception(errorMsg);
                }
            }
            catch
            {
                throw;
            }
        }
        #endregion

        #region Validate Vendor Line Item Code

        /// <summary>
        /// Functions for Validation of Vendor Line Item Code save
        /// </summary>
        /// <param name="iUserID">UserID of actor</param>
        private OleDbParameter[] GetParams_ValidateVendorLineItemCode(int iVendorCodeID, string
            sVendorCode, int iVendorID, int iClientID, string sDescription, int iExpenseGLAccountID,
            int iCostCenterID, int iUserID, int iNewID)
        {

            // Eight inputs and no output parameter: the result comes back as the procedure's
            // scalar rather than through the array.
            return new ArrayList()
            {
                BuildParam(OleDbType.Integer, iVendorCodeID, "@VendorCodeID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, sVendorCode, "@VendorCode", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iVendorID, "@VendorID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, sDescription, "@Description", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iExpenseGLAccountID, "@ExpenseGLAccountID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iCostCenterID, "@CostCenterID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iUserID, "@UserID", ParameterDirection.Input, 0)
            }.ToArray(typeof(OleDbParameter)) as OleDbParameter[];
        }

        /// <summary>
        /// Validation of Vendor Line Item Code to the Database
        /// </summary>
        /// <param name="iVendorCodeID">Vendor Code ID</param>
        /// <param name="sVendorCode">Vendor Code</param>
        /// <param name="iVendorID">Vendor ID</param>
        /// <param name="iClientID">Client ID</param>
        /// <param name="sDescription">Vendor Code Description</param>
        /// <param name="iExpenseGLAccountID">Expense GL Account ID</param>
        /// <param name="iCostCenterID">Cost Center ID</param>
        /// <param name="iUserID">UserID of actor</param>
        /// <param name="iNewID">new ID or 0</param>
        /// <param name="erMsg">String for Error Message</param>
        /// <returns>true/false</returns>
        public bool ValidateVendorLineItemCode(int iVendorCodeID, string
            sVendorCode, int iVendorID, int iClientID, string sDescription, int iExpenseGLAccountID,
            int iCostCenterID, int iUserID, ref int iNewID, 
			ref string erMsg)
        {
            // Exceptions are logged with code APSF-21 and turned into a false return with a fixed
            // message.
            try
            {
                OleDbParameter[] Params = GetParams_ValidateVendorLineItemCode(iVendorCodeID,
                    sVendorCode, iVendorID, iClientID, sDescription, iExpenseGLAccountID, iCostCenterID,
                    iUserID, iNewID);

                // ExecuteSPScalarInteger writes the scalar result straight into the caller's
                // iNewID reference; a false result keeps the procedure's message in erMsg.
                if (!_DT.ExecuteSPScalarInteger("[AP_ValidateVendorLineItemCode]", Params, ref iNewID, ref erMsg))
                    return false;
            }
            catch (Exception ex)
            {
                ErrorReporting.Functions clsError = new ErrorReporting.Functions();
                string strMess = "Error APSF-21 : ";
                clsError.LogError(ObjectTypes.None, 0, ex.ToString(), ex.StackTrace,
                                  strMess + "ValidateVendorLineItemCode", _AppConn.UserID);
                erMsg = "Error validating vendor line item code to the database.";
                return false;
            }
            return true;
        }
        #endregion

        #region Recurring Invoices Save
        /// <summary>
        /// Creates or updates a recurrence category and writes the resulting ID back through
        /// iCategoryID.
        /// </summary>
        public void SaveRecurrenceCategory(ref int iCategoryID, string sCategoryName)
        {
            // A null name saves nothing and leaves iCategoryID as the caller passed it. An empty
            // string is still sent.
            if (sCategoryName == null)
            {
                return;
            }

            OleDbParameter[] Params = new OleDbParameter[2];

            // InputOutput carries the existing ID in and the saved ID back out through the same
            // parameter.
            Params[0] = BuildParam(OleDbType.Integer, iCategoryID, "@out_CategoryID", ParameterDirection.InputOutput, 0);
            Params[1] = BuildParam(OleDbType.VarChar, sCategoryName, "@in_CategoryName", ParameterDirection.Input, 0);

            try
            {
                string errorMsg = "";

                if (!_DT.ExecuteSP("[SaveRecurrenceCategory]", ref Params, ref errorMsg))
                {
                    throw new Exception(errorMsg);
                }

                // The cast unboxes, so the procedure must leave an integer in @out_CategoryID.
                iCategoryID = (int)Params.FirstOrDefault(p => p.ParameterName == "@out_CategoryID").Value;
            }
            catch
            {
                throw;
            }
        }

        /// <summary>
        /// Saves a recurrence and, for a new one, also links the source invoice to it.
        /// iRecurrenceID goes in as 0 for a new record and comes back with the saved ID.
        /// </summary>
        public void SaveRecurrence(string sName, int iCategoryID, int iInvoiceID, int iFrequency,
            DateTime dtStartDate, DateTime dtEndDate, bool bUseAmounts, bool bAutoPay, bool bIsDeleted,
            int iUserID, ref int iRecurrenceID)
        {
            // Eleven slots, with @out_RecurrenceID in the last one.
            OleDbParameter[] Params = new OleDbParameter[11];

            // A null name is sent as an empty string.
            string name = "";
            if (sName != null)
                name = sName;

            Params[0] = BuildParam(OleDbType.VarChar, name, "@in_RecurrenceName", ParameterDirection.Input, 0);
            Params[1] = BuildParam(OleDbType.Integer, iCategoryID, "@in_CategoryID", ParameterDirection.Input, 0);
            Params[2] = BuildParam(OleDbType.Integer, iInvoiceID, "@in_InvoiceID", ParameterDirection.Input, 0);
            Params[3] = BuildParam(OleDbType.Integer, iFrequency, "@in_Frequency", ParameterDirection.Input, 0);
            Params[4] = BuildParam(OleDbType.Date, dtStartDate, "@in_StartDate", ParameterDirection.Input, 0);
            Params[5] = BuildParam(OleDbType.Date, dtEndDate, "@in_EndDate", ParameterDirection.Input, 0);
            Params[6] = BuildParam(OleDbType.Boolean, bUseAmounts, "@in_UseAmounts", ParameterDirection.Input, 0);
            Params[7] = BuildParam(OleDbType.Boolean, bAutoPay, "@in_AutoPay", ParameterDirection.Input, 0);
            Params[8] = BuildParam(OleDbType.Boolean, bIsDeleted, "@in_IsDeleted", ParameterDirection.Input, 0);
            Params[9] = BuildParam(OleDbType.Integer, iUserID, "@in_UserID", ParameterDirection.Input, 0);
            // InputOutput sends the caller's ID and returns the saved one in the same parameter.
            Params[10] = BuildParam(OleDbType.Integer, iRecurrenceID, "@out_RecurrenceID", ParameterDirection.InputOutput, 0);

            try
            {
                string errorMsg = "";

                if (!_DT.ExecuteSP("[SaveRecurrence]", ref Params, ref errorMsg))
                {
                    throw new Exception(errorMsg);
                }
            }
            catch
            {
                throw;
            }

            // Captured before the next line overwrites iRecurrenceID, since afterwards it would
            // hold the saved ID. A recurrence counts as new only when the caller passed 0.
            bool startAutoPayProcess = iRecurrenceID == 0;
            // Read after the call, for updates as well as inserts.
            iRecurrenceID = (int)Params.FirstOrDefault(p => p.ParameterName == "@out_RecurrenceID").Value;

            // A new recurrence gets its invoice link in a second, separate call. If that call
            // fails, the recurrence already saved above is not undone here.
            if (startAutoPayProcess)
            {
                try
                {
                    int invoiceRecurrenceID = 0;
                    // The link is created with a fresh ID of 0, not deleted, and with AutoPaid
                    // taken from bAutoPay. The generated link ID stays in this local and is not
                    // returned.
                    SaveInvoiceRecurrence(ref invoiceRecurrenceID, iRecurrenceID, iInvoiceID, bAutoPay, false, iUserID);
                }
                catch
                {
                    throw;
                }
            }
        }

        public void SaveInvoiceRecurrence(ref int iInvoiceRecurrenceID, int iRecurrenceID, int iInvoiceID,
           bool bAutoPaid, bool bIsDeleted, int iUserID)
        {

            OleDbParameter[] Params = new OleDbParameter[6];

            // Declared Output rather than InputOutput, unlike the other two recurrence saves; the
            // ref argument is overwritten after a successful call.
            Params[0] = BuildParam(OleDbType.Integer, iInvoiceRecurrenceID, "@out_InvoiceRecurrenceID", ParameterDirection.Output, 0);
            Params[1] = BuildParam(OleDbType.Integer, iRecurrenceID, "@in_RecurrenceID", ParameterDirection.Input, 0);
            Params[2] = BuildParam(OleDbType.Integer, iInvoiceID, "@in_InvoiceID", ParameterDirection.Input, 0);
            Params[3] = BuildParam(OleDbType.Boolean, bAutoPaid, "@in_AutoPaid", ParameterDirection.Input, 0);
            Params[4] = BuildParam(OleDbType.Boolean, bIsDeleted, "@in_IsDeleted", ParameterDirection.Input, 0);
            Params[5] = BuildParam(OleDbType.Integer, iUserID, "@in_UserID", ParameterDirection.Input, 0);

            try
            {
                string errorMsg = "";

                if (!_DT.ExecuteSP("[SaveInvoiceRecurrence]", ref Params, ref errorMsg))
                {
                    throw new Exception(errorMsg);
                }
            }
            catch
            {
                throw;
            }

            // Unboxing cast: the procedure must return an integer in @out_InvoiceRecurrenceID.
            iInvoiceRecurrenceID = (int)Params.FirstOrDefault(p => p.ParameterName == "@out_InvoiceRecurrenceID").Value;
        }
        #endregion


        #region New Database Field
        /// <summary>
        /// Connect to Dev
        /// </summary>
        /// <returns></returns>
        public bool ConnectedToDev()
        {
            // Returns true only when the Data instance's connection string exactly equals the
            // fixed literal below.
            try
            {
                // Ordinal string inequality, so any difference in case, spacing or key order
                // returns false.
                if (_DT.ConnectionString !=
                    "Provider=SQLOLEDB;Server=devdb.example;Database=CALIBER_DEV;UID=<db-user>;PWD=<db-password>")
                    return false;
                else
                    return true;
            }
            catch
            {
                // Any exception while reading the connection string is treated as not connected.
                return false;
            }
        }

        //Save of Other Payee
        private OleDbParameter[] GetParams_SaveOtherPayee(string sName, string sAddr1, string sAddr2, string sCity,
            string sState, string sZipCode, string sCountry, int iClientID)
        {

            // Fixed values: @PayeeID 0, @PayeeType ObjectTypes.None and @IsDeleted false, so every
            // call saves a not-deleted payee with no type. @NewID is last.
            return new ArrayList()
            {
                BuildParam(OleDbType.Integer, 0, "@PayeeID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, (int)ObjectTypes.None, "@PayeeType", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, sName, "@PayeeName", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, sAddr1, "@Address1", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, sAddr2, "@Address2", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, sCity, "@City", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, sState, "@State", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, sZipCode, "@Zip", ParameterDirection.Input, 0),
                BuildParam(OleDbType.VarChar, sCountry, "@Country", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Boolean, false, "@IsDeleted", ParameterDirection.Input, 0),
                BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
            }.ToArray(typeof(OleDbParameter)) as OleDbParameter[];
        }

        /// <summary>
        /// Save of Other Payee
        /// </summary>
        /// <param name="sName">Payee Name</param>
        /// <param name="sAddr1">Payee Address 1</param>
        /// <param name="sAddr2">Payee Address 2</param> 
        /// <param name="sCity">Payee City</param> 
        /// <param name="sState">Payee State</param> 
        /// <param name="sZipCode">Payee Zipcode</param>
        /// <param name="sCountry">Payee country</param>
        /// <param name="iClientID">Acting Client ID</param>
        /// <param name="erMsg">String for Error Message</param>
        public bool SaveOtherPayee(string sName, string sAddr1, string sAddr2, string sCity,
            string sState, string sZipCode, string sCountry, int iClientID, ref int iNewID, ref string erMsg)
        {
            // Exceptions are logged with code APSF-22 and converted to a false return.
            try
            {
                OleDbParameter[] Params = GetParams_SaveOtherPayee(sName, sAddr1,
                    sAddr2, sCity, sState, sZipCode, sCountry, iClientID);

                // The procedure name is passed without brackets, unlike the other calls in this
                // class.
                if (!_DT.ExecuteSP("SaveOtherPayee", ref Params, ref erMsg))
                    return false;

                // Reads the final slot, which the builder fills with @NewID. Count() here is the
                // LINQ extension and equals Length. The direct cast skips xNullFunctions.iNull, so
                // a non-integer value throws and is logged above.
                iNewID = (int)Params[Params.Count() - 1].Value;
            }
            catch (Exception ex)
            {
                ErrorReporting.Functions clsError = new ErrorReporting.Functions();
                string strMess = "Error APSF-22 : ";
                clsError.LogError(ObjectTypes.None, 0, ex.ToString(), ex.StackTrace,
                                  strMess + "SaveOtherPayee", _AppConn.UserID);
                erMsg = "Error saving Other Payee to the database.";
                return false;
            }

            return true;
        }
        #endregion
    }
}
