/*
 * Reads accounts-payable data (workflow processes and stages, invoices, payees, GL accounts,
 * payments, check images, documents, recurrences) by running stored procedures and a few scalar
 * SQL statements through one Data object. Most public methods build OleDb input parameters, either
 * inline or through a private GetParams_ helper. They pass them to a _DT call, usually one that
 * fills a named table into a DataSet. Bool methods return data through ref DataSet and failures
 * through ref string, mostly logging caught exceptions under a tag; the rest return a DataSet,
 * DataTable or value and throw on failure. The connection set in the constructor is the only
 * shared state, and its UserID feeds parameters and logging.
 */
using System;
using System.Linq;
using System.Data;
using System.Collections;
using System.Collections.Generic;
using Data = CaliberData.Data;
using Abstracts.General;
using Enums = AlmeVo.Enums;
using BuildParam = AlmeVo.BuildParam;
using Document = CommonClasses.Document;

namespace APData
{
    public class LoadFunctionsData
    {
        /// <summary>
        /// Database helper built once per instance from the connection's settings; every query in
        /// the class goes through it, so all calls on one instance share it.
        /// </summary>
        private Data _DT;
        private UserConnectionABS _AppConn;

        /// <summary>
        /// Copies the six connection settings into a new Data, casting ConnectionType to
        /// Enums.ConnectionTypes. The field is assigned first, so a null oAppConn makes the first
        /// property read throw NullReferenceException.
        /// </summary>
        public LoadFunctionsData(UserConnectionABS oAppConn)
        {
            _AppConn = oAppConn;
            _DT = new Data(_AppConn.ConnectionString, _AppConn.WebServiceUrl, (Enums.ConnectionTypes)_AppConn.ConnectionType, _AppConn.UserID, _AppConn.Username, _AppConn.Password);
        }


        private System.Data.OleDb.OleDbParameter[] GetParams_LoadAllMasterProcesses()
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, 0, "@RefType", ParameterDirection.Input), //Master queue
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, 0, "@RefID", ParameterDirection.Input),
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Fills the Processes table of ds with the master-queue rows. Returns false in two cases.
        /// If ExecuteSPFill reports failure, erMsg is left as that call set it. If anything throws,
        /// the exception is logged under APLD-01 and erMsg is overwritten with a fixed text that
        /// drops the exception detail.
        /// </summary>
        public bool LoadAllMasterProcesses(ref DataSet ds, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadAllMasterProcesses();

                // ds and erMsg pass straight through by ref, so whatever the call writes into them
                // reaches the caller. Every LoadAPProcess caller in this class uses the table name
                // Processes.
                if (!_DT.ExecuteSPFill("[LoadAPProcess]", ref paramArray, "Processes", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                // LogError receives ex.ToString(), which already includes the stack trace, plus
                // ex.StackTrace separately, with Site and 0 as the object type and ID. Most catch
                // blocks below repeat this call shape with their own tag and message.
                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "APLD-01" + " : " + "LoadAllMasterProcesses", _AppConn.UserID);
                erMsg = "Error loading master processes from the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Same three-parameter shape as the master-process helper, but with RefType 1 and RefID
        /// set to the client, so LoadAPProcess is asked for that client's rows.
        /// </summary>
        private System.Data.OleDb.OleDbParameter[] GetParams_LoadAPClientProcess(int iClientID)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, 1, "@RefType", ParameterDirection.Input), //Client Process
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iClientID, "@RefID", ParameterDirection.Input),
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        public bool LoadProcess(ref DataSet oDataSet, int iInvoiceID, int iClientID, ref string sErrMessage)
        {
            // The array is built before the try, so an exception from BuildParam reaches the
            // caller instead of being logged and turned into false.
            System.Data.OleDb.OleDbParameter[] paramArray = new System.Data.OleDb.OleDbParameter[2];
            paramArray[0] = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iInvoiceID, "@in_InvoiceID", ParameterDirection.Input);
            paramArray[1] = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iClientID, "@in_ClientID", ParameterDirection.Input);

            try
            {
                if (!_DT.ExecuteSPFill("[LoadAPWorkflowByInvoiceAndClient]", ref paramArray, "Processes", ref oDataSet, ref sErrMessage))
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                var olog = new ErrorReporting.Functions();
                const string TAG = "APData.LoadFunctionsData.LoadProcess(System.Data.DataSet, int, int, string)";
                olog.LogError(ex, TAG, _AppConn.UserID);
                sErrMessage = "Error loading AP Processes from the database. " + ex.Message;
                return false;
            }
            return true;
        }
        public bool LoadProcess(ref DataSet oDataSet, Enums.ObjectTypes eObjectType, int iRefID, ref string sErrMessage)
        {
            System.Data.OleDb.OleDbParameter[] paramArray = new System.Data.OleDb.OleDbParameter[3];
            paramArray[0] = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, (int)eObjectType, "@RefType", ParameterDirection.Input);
            paramArray[1] = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iRefID, "@RefID", ParameterDirection.Input);
            paramArray[2] = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input);

            try
            {
                if (!_DT.ExecuteSPFill("[LoadAPProcess]", ref paramArray, "Processes", ref oDataSet, ref sErrMessage))
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-02" + " : " + "LoadAPClientProcess", _AppConn.UserID);
                sErrMessage = "Error loading AP Processes from the database.";
                return false;
            }
            return true;
        }
        /// <summary>
        /// Client-level counterpart of LoadAllMasterProcesses. The parameter array is built inside
        /// the try, so even a BuildParam failure returns false with an APLD-02 log entry rather
        /// than throwing.
        /// </summary>
        public bool LoadAPClientProcess(ref DataSet ds, int iClientID, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadAPClientProcess(iClientID);

                // On a false return the method exits at once with erMsg as the callee left it; no
                // logging happens on this path.
                if (!_DT.ExecuteSPFill("[LoadAPProcess]", ref paramArray, "Processes", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-02" + " : " + "LoadAPClientProcess", _AppConn.UserID);
                erMsg = "Error loading AP Processes from the database.";
                return false;
            }
            return true;
        }


        /// <summary>
        /// RefType 2, with RefID holding a process ID, asks LoadAPProcess for one process, still
        /// scoped by the current user.
        /// </summary>
        private System.Data.OleDb.OleDbParameter[] GetParams_LoadSingleProcessFromID(int iProcessID)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, 2, "@RefType", ParameterDirection.Input), //Single process
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iProcessID, "@RefID", ParameterDirection.Input),
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Fills Processes with the process whose ID is iProcessID. This method adds no row-count
        /// check of its own, so callers should inspect the Processes table before reading a row
        /// from it.
        /// </summary>
        public bool LoadSingleProcessFromID(ref DataSet ds, int iProcessID, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadSingleProcessFromID(iProcessID);

                if (!_DT.ExecuteSPFill("[LoadAPProcess]", ref paramArray, "Processes", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-03" + " : " + "LoadSingleProcessFromID", _AppConn.UserID);
                erMsg = "Error loading AP Processes from the database.";
                return false;
            }
            return true;
        }

        private System.Data.OleDb.OleDbParameter[] GetParams_LoadClientIDsFromProcessID(int iProcessID)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iProcessID, "@ProcessID", ParameterDirection.Input),
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Fills a ClientIDs table with the clients linked to a process. Failure is reported the
        /// same two ways as in the loaders above: the callee's message on a false return, or a
        /// fixed text after a logged exception tagged APLD-04.
        /// </summary>
        public bool LoadClientIDsFromProcessID(ref DataSet ds, int iProcessID, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadClientIDsFromProcessID(iProcessID);

                if (!_DT.ExecuteSPFill("[GetClientsbyProcessID]", ref paramArray, "ClientIDs", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-04" + " : " + "LoadClientIDsFromProcessID", _AppConn.UserID);
                erMsg = "Error loading Client IDs from the database.";
                return false;
            }
            return true;
        }

        private System.Data.OleDb.OleDbParameter[] GetParams_LoadOldWorkflowDefinition(int iClientID)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Fills WFDef for one client through AP_LoadPaymentWorkflowDefinition; exceptions are
        /// logged under APLD-1000.
        /// </summary>
        public bool LoadOldWorkflowDefinition(int iClientID, ref DataSet ds, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadOldWorkflowDefinition(iClientID);

                if (!_DT.ExecuteSPFill("[AP_LoadPaymentWorkflowDefinition]", ref paramArray, "WFDef", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-1000" + " : " + "LoadOldWorkflowDefinition", _AppConn.UserID);
                erMsg = "Error loading Client Workflow Definition from the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Uses the ExecuteSPFill overload that takes no parameter array, so
        /// AP_LoadPaymentWorkflowDefinitions runs with no inputs and its rows go into WFDefs.
        /// </summary>
        public bool LoadOldWorkflowDefinitions(int iClientID, ref DataSet ds, ref string erMsg)
        {
            try {
                if (!_DT.ExecuteSPFill("[AP_LoadPaymentWorkflowDefinitions]", "WFDefs", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-1000" + " : " + "LoadOldWorkflowDefinition", _AppConn.UserID);
                erMsg = "Error loading Client Workflow Definition from the database.";
                return false;
            }
            return true;
        }

        private System.Data.OleDb.OleDbParameter[] GetParams_LoadOldBoardAdvancedOptions(int iClientID)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Fills BdAdvanced for one client from AP_LoadBoardAdvancedOptions; exceptions are logged
        /// under APLD-1001 with a fixed message.
        /// </summary>
        public bool LoadOldBoardAdvancedOptions(int iClientID, ref DataSet ds, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadOldBoardAdvancedOptions(iClientID);

                if (!_DT.ExecuteSPFill("[AP_LoadBoardAdvancedOptions]", ref paramArray, "BdAdvanced", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-1001" + " : " + "LoadOldBoardAdvancedOptions", _AppConn.UserID);
                erMsg = "Error loading Client Board Advanced Options from the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Runs AP_LoadAllBoardAdvancedOptions with no inputs and fills BdAdvanced, the same table
        /// name the single-client loader uses.
        /// </summary>
        public bool LoadAllOldBoardAdvancedOptions(int iClientID, ref DataSet ds, ref string erMsg)
        {
            try {
                if (!_DT.ExecuteSPFill("[AP_LoadAllBoardAdvancedOptions]", "BdAdvanced", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-1001" + " : " + "LoadOldBoardAdvancedOptions", _AppConn.UserID);
                erMsg = "Error loading Client Board Advanced Options from the database.";
                return false;
            }
            return true;
        }


        private System.Data.OleDb.OleDbParameter[] GetParams_LoadProcessStageFromStageID(int iStageID)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iStageID, "@StageID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Fills Stage with the stage identified by iStageID through LoadProcessStageFromID;
        /// exceptions are logged under APLD-05.
        /// </summary>
        public bool LoadProcessStageFromStageID(int iStageID, ref DataSet ds, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadProcessStageFromStageID(iStageID);

                if (!_DT.ExecuteSPFill("[LoadProcessStageFromID]", ref paramArray, "Stage", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-05" + " : " + "LoadProcessStageFromStageID", _AppConn.UserID);
                erMsg = "Error loading AP Process Stage from the database.";
                return false;
            }
            return true;
        }

        private System.Data.OleDb.OleDbParameter[] GetParams_LoadProcessStagesFromProcessID(int iProcessID)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iProcessID, "@ProcessID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Fills Stages with every stage the procedure returns for one process. It pairs with
        /// LoadProcessStageFromStageID, which reads a single stage by its own ID.
        /// </summary>
        public bool LoadProcessStagesFromProcessID(int iProcessID, ref DataSet ds, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadProcessStagesFromProcessID(iProcessID);

                if (!_DT.ExecuteSPFill("[LoadProcessStagesFromProcessID]", ref paramArray, "Stages", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-06" + " : " + "LoadProcessStagesFromProcessID", _AppConn.UserID);
                erMsg = "Error AP Process Stages from the database.";
                return false;
            }
            return true;
        }

        private System.Data.OleDb.OleDbParameter[] GetParams_LoadAdvanceSetupFromStageID(int iStageID, int iClientID)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iStageID, "@StageID", ParameterDirection.Input),
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Fills Setup from LoadAdvancedSetupfromStageID for the given stage and client; exceptions
        /// are logged under APLD-07.
        /// </summary>
        public bool LoadAdvanceSetupFromStageID(ref DataSet ds, int iStageID, int iClientID, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadAdvanceSetupFromStageID(iStageID, iClientID);

                if (!_DT.ExecuteSPFill("[LoadAdvancedSetupfromStageID]", ref paramArray, "Setup", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-07" + " : " + "LoadAdvanceSetupFromStageID", _AppConn.UserID);
                erMsg = "Error loading AP Stage Advanced Setup from the database.";
                return false;
            }
            return true;
        }

        private System.Data.OleDb.OleDbParameter[] GetParams_LoadClientAccounts(int iClientID)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        public bool LoadClientGLAccounts(ref DataSet ds, int iClientID, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadClientAccounts(iClientID);

                if (!_DT.ExecuteSPFill("[APLoadClientAccounts]", ref paramArray, "accounts", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-08" + " : " + "LoadClientAccounts", _AppConn.UserID);
                erMsg = "Error loading Client Accounts from the database.";
                return false;
            }
            return true;
        }

        public bool LoadClientAccounts(ref DataSet ds, ref string erMsg)
        {
            try {
                if (!_DT.ExecuteSPFill("[APLoadClientAccounts]", "accounts", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-08" + " : " + "LoadClientAccounts", _AppConn.UserID);
                erMsg = "Error loading Client Accounts from the database.";
                return false;
            }
            return true;
        }

        private System.Data.OleDb.OleDbParameter[] GetParams_LoadAdditionalOptionsFromProcessID(int iProcessID)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iProcessID, "@ProcessID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Fills options with the process's additional options from LoadAPAdditionalOptions;
        /// exceptions are logged under APLD-09.
        /// </summary>
        public bool LoadAdditionalOptionsFromProcessID(ref DataSet ds, int iProcessID, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadAdditionalOptionsFromProcessID(iProcessID);

                if (!_DT.ExecuteSPFill("[LoadAPAdditionalOptions]", ref paramArray, "options", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-09" + " : " + "LoadAdditionalOptionsFromProcessID", _AppConn.UserID);
                erMsg = "Error loading Additional Options from the database.";
                return false;
            }
            return true;
        }

        private System.Data.OleDb.OleDbParameter[] GetParams_LoadSingleInvoiceWithID(int iInvoiceID)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iInvoiceID, "@InvoiceID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Fills Invoice with the invoice whose ID is iInvoiceID. Unlike the line-item and GL-entry
        /// loaders, this method does not reject an ID of 0; it passes it to the database.
        /// </summary>
        public bool LoadSingleInvoiceWithID(int iInvoiceID, ref DataSet ds, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadSingleInvoiceWithID(iInvoiceID);

                if (!_DT.ExecuteSPFill("[LoadInvoiceByInvoiceID]", ref paramArray, "Invoice", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-9.5" + " : " + "LoadSingleInvoiceWithID", _AppConn.UserID);
                erMsg = "Error loading invoice from the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Sends only the current user; used by LoadLineItemsGLAccounts.
        /// </summary>
        private System.Data.OleDb.OleDbParameter[] GetParams_LoadGLAccounts()
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Runs APLoadInvoicePaymentGLAccounts with no inputs and fills Accounts.
        /// </summary>
        public bool LoadPaymentGLAccounts(ref DataSet ds, ref string erMsg)
        {
            try {
                if (!_DT.ExecuteSPFill("[APLoadInvoicePaymentGLAccounts]", "Accounts", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-10" + " : " + "LoadPaymentGLAccounts", _AppConn.UserID);
                erMsg = "Error loading Payment GL Accounts from the database.";
                return false;
            }
            return true;
        }
        /// <summary>
        /// Fills Accounts, the same table name the payment GL loader uses, with line-item accounts
        /// scoped by the current user.
        /// </summary>
        public bool LoadLineItemsGLAccounts(ref DataSet ds, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadGLAccounts();

                if (!_DT.ExecuteSPFill("[LoadLineItemGLAccountsforInvoice]", ref paramArray, "Accounts", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-10" + " : " + "LoadLineItemsGLAccounts", _AppConn.UserID);
                erMsg = "Error loading Line Item GL Accounts from the database.";
                return false;
            }
            return true;
        }

        private System.Data.OleDb.OleDbParameter[] GetParams_LoadCostCenters()
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        public bool LoadCostCenters(ref DataSet ds, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadCostCenters();
                if (!_DT.ExecuteSPFill("[LoadCostCentersforInvoice]", ref paramArray, "CostCenters", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();
                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-11" + " : " + "LoadCostCenters", _AppConn.UserID);
                erMsg = "Error loading Cost Centers from the database.";
                return false;
            }
            return true;
        }


        /// <summary>
        /// No inputs; fills PaymentTerms from LoadPaymentTermsforInvoice and logs exceptions under
        /// APLD-13.
        /// </summary>
        public bool LoadPaymentTerms(ref DataSet ds, ref string erMsg)
        {
            try {
                if (!_DT.ExecuteSPFill("[LoadPaymentTermsforInvoice]", "PaymentTerms", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();
                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-13" + " : " + "LoadPaymentTerms", _AppConn.UserID);
                erMsg = "Error loading Payment Terms from the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// User-scoped parameters for the multi-client invoice loader.
        /// </summary>
        private System.Data.OleDb.OleDbParameter[] GetParams_LoadAPIInvoiceClients()
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList
            {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input)
            }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        private System.Data.OleDb.OleDbParameter[] GetParams_LoadAPIInvoiceClient(int clientid)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList
            {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, clientid, "@ClientID", ParameterDirection.Input)
            }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Fills Clients with the clients the procedure returns for the current user.
        /// </summary>
        public bool LoadAPInvoiceClients(ref DataSet ds, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadAPIInvoiceClients();
                if (!_DT.ExecuteSPFill("[LoadClientsforInvoice]", ref paramArray, "Clients", ref ds, ref erMsg)) {
                    return false;
                }

            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();
                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-14" + " : " + "LoadAPInvoiceClients", _AppConn.UserID);
                erMsg = "Error loading AP Invoice Clients from the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Fills Clients with one client from LoadClientforInvoice. The table name matches the
        /// multi-client loader, so a caller reading Clients handles both results the same way.
        /// </summary>
        public bool LoadAPInvoiceClient(int clientid, ref DataSet ds, ref string erMsg)
        {
            try
            {
                var paramArray = GetParams_LoadAPIInvoiceClient(clientid);
                if (!_DT.ExecuteSPFill("[LoadClientforInvoice]", ref paramArray, "Clients", ref ds, ref erMsg))
                {
                    return false;
                }

            }
            catch (Exception ex)
            {
                var olog = new ErrorReporting.Functions();
                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-14" + " : " + "LoadAPInvoiceClients", _AppConn.UserID);
                erMsg = "Error loading AP Invoice Clients from the database.";
                return false;
            }
            return true;
        }

        private System.Data.OleDb.OleDbParameter[] GetParams_LoadAPInvoicePayees(bool bIncludeVendorAddress)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList
            {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Boolean, bIncludeVendorAddress, "@IncludeVendorAddress", ParameterDirection.Input),
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input)
            }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Payee lookups take both an ID and a type; payeetype arrives here as a plain int.
        /// </summary>
        private System.Data.OleDb.OleDbParameter[] GetParams_LoadAPInvoicePayee(int payeeid, int payeetype)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList
            {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, payeeid, "@PayeeID", ParameterDirection.Input),
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, payeetype, "@PayeeType", ParameterDirection.Input)
            }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Fills Payees for the current user from LoadPayeesforInvoice, forwarding
        /// bIncludeVendorAddress to the procedure.
        /// </summary>
        public bool LoadAPInvoicePayees(bool bIncludeVendorAddress, ref DataSet ds, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadAPInvoicePayees(bIncludeVendorAddress);
                if (!_DT.ExecuteSPFill("[LoadPayeesforInvoice]", ref paramArray, "Payees", ref ds, ref erMsg)) {
                    return false;
                }

            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();
                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-15" + " : " + "LoadAPInvoicePayees", _AppConn.UserID);
                erMsg = "Error loading AP Invoice Payees from the database.";
                return false;
            }
            return true;
        }
        /// <summary>
        /// Fills Payee with the single payee identified by payeeid and payeetype.
        /// </summary>
        public bool LoadAPInvoicePayeeForPayment(int payeeid, int payeetype, ref DataSet ds, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadAPInvoicePayee(payeeid, payeetype);
                if (!_DT.ExecuteSPFill("[LoadPayeeforInvoice]", ref paramArray, "Payee", ref ds, ref erMsg)) {
                    return false;
                }

            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();
                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-15" + " : " + "LoadAPInvoicePayees", _AppConn.UserID);
                erMsg = "Error loading AP Invoice Payees from the database.";
                return false;
            }
            return true;
        }
        /// <summary>
        /// No inputs; fills a table named Bitmask from LoadAcceptedPaymentTypesforInvoice.
        /// </summary>
        public bool LoadMgmtCoAllowedPaymentTypes(ref DataSet ds, ref string erMsg)
        {
            try {
                if (!_DT.ExecuteSPFill("[LoadAcceptedPaymentTypesforInvoice]", "Bitmask", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();
                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-16" + " : " + "LoadMgmtCoAllowedPaymentTypes", _AppConn.UserID);
                erMsg = "Error loading setting for Allowed Payment Types from the database.";
                return false;
            }
            return true;
        }


        private System.Data.OleDb.OleDbParameter[] GetParams_LoadLastPaymentInfoForClient(int iClientID)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Fills accounts with the client's last payment info from AP_GetLastPaymentInfoForClient;
        /// exceptions are logged under the tag APLD-16A.
        /// </summary>
        public bool LoadLastPaymentInfoForClient(int iClientID, ref DataSet ds, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadLastPaymentInfoForClient(iClientID);

                if (!_DT.ExecuteSPFill("[AP_GetLastPaymentInfoForClient]", ref paramArray, "accounts", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-16" + "A : " + "LoadLastPaymentGLAccountForClient", _AppConn.UserID);
                erMsg = "Error loading last payment GL account from the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Five inputs in fixed order: client, payee, payee type (enum cast to int), invoice ID,
        /// and the invoice number as VarChar.
        /// </summary>
        private System.Data.OleDb.OleDbParameter[] GetParams_CheckInvoiceNumberForDuplicates(int iClientID, int iPayeeID, Enums.ObjectTypes ePayeeType, int iInvoiceID, string sInvoiceNumber)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input),
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iPayeeID, "@PayeeID", ParameterDirection.Input),
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, (int)ePayeeType, "@PayeeType", ParameterDirection.Input),
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iInvoiceID, "@InvoiceID", ParameterDirection.Input),
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.VarChar, sInvoiceNumber, "@InvoiceNumber", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// True means only that the scalar query ran. The answer is the count written into iCount,
        /// so callers must test iCount rather than the return value. ExecuteSPScalarInteger takes
        /// the array by value, not by ref as the fill calls do.
        /// </summary>
        public bool IsInvoiceNumberDuplicate(int iClientID, int iPayeeID, Enums.ObjectTypes ePayeeType, int iInvoiceID, string sInvoiceNumber, ref int iCount, ref string erMsg)
        {
            try {
                var paramArray = GetParams_CheckInvoiceNumberForDuplicates(iClientID, iPayeeID, ePayeeType, iInvoiceID, sInvoiceNumber);

                if (!_DT.ExecuteSPScalarInteger("[AP_CheckInvoiceNumberUsage]", paramArray, ref iCount, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-100" + "0 : " + "CheckInvoiceNumberForDuplicates", _AppConn.UserID);
                erMsg = "Error checking for duplicate Invoice Numbers in the database.";
                return false;
            }
            return true;
        }

        private System.Data.OleDb.OleDbParameter[] GetParams_LoadVendorCodeLineItems(int iVendorID, int iClientID)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iVendorID, "@VendorID", ParameterDirection.Input),
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Fills vc with the vendor-code links for one vendor and client from
        /// LoadVendorCodeClientLinks.
        /// </summary>
        public bool LoadVendorCodeLineItems(int iVendorID, int iClientID, ref DataSet ds, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadVendorCodeLineItems(iVendorID, iClientID);
                if (!_DT.ExecuteSPFill("[LoadVendorCodeClientLinks]", ref paramArray, "vc", ref ds, ref erMsg)) {
                    return false;
                }

            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-16" + "B : " + "LoadVendorCodeLineItems", _AppConn.UserID);
                erMsg = "Error loading vendor line item codes from the database.";
                return false;
            }
            return true;
        }

        private System.Data.OleDb.OleDbParameter[] GetParams_LoadAPInvoiceActions(int iInvoiceID)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iInvoiceID, "@InvoiceID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Fills InvoiceActions for one invoice; exceptions are logged under APLD-16.5.
        /// </summary>
        public bool LoadAPInvoiceActions(int iInvoiceID, ref DataSet ds, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadAPInvoiceActions(iInvoiceID);
                if (!_DT.ExecuteSPFill("[LoadInvoiceActions]", ref paramArray, "InvoiceActions", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-16" + ".5 : " + "LoadAPInvoiceActions", _AppConn.UserID);
                erMsg = "Error loading Invoice Actions.";
                return false;
            }
            return true;
        }

        private System.Data.OleDb.OleDbParameter[] GetParams_LoadAssignedClients()
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, _AppConn.UserID, "@UserID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Fills Clients with the clients assigned to the current user via
        /// LoadAssignedClientsShortNew. LoadAPInvoiceClients uses the same table name.
        /// </summary>
        public bool LoadAssignedClients(ref DataSet ds, ref string erMsg)
        {
            try {
                var paramArray = GetParams_LoadAssignedClients();

                if (!_DT.ExecuteSPFill("[LoadAssignedClientsShortNew]", ref paramArray, "Clients", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();

                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-17" + " : " + "LoadAssignedClients", _AppConn.UserID);
                erMsg = "Error loading user's assigned Clients from the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Shortcut for GetDocuments with the Invoice object type.
        /// </summary>
        public IEnumerable<Document> GetInvoiceDocuments(int iInvoiceID)
        {
            return GetDocumentsFromDb(Enums.ObjectTypes.Invoice, iInvoiceID);
        }

        /// <summary>
        /// Public wrapper over GetDocumentsFromDb. Unlike most loaders here, it throws on failure
        /// instead of returning false.
        /// </summary>
        public IEnumerable<Document> GetDocuments(Enums.ObjectTypes oItemType, int iItemID)
        {
            return GetDocumentsFromDb(oItemType, iItemID);
        }

        /// <summary>
        /// Fills Documents from LoadDocuments and converts each row into a Document. If a
        /// successful call leaves no Documents table, the result is an empty list. A failed call
        /// becomes an exception that this method's own catch logs and rethrows wrapped.
        /// </summary>
        private IEnumerable<Document> GetDocumentsFromDb(Enums.ObjectTypes oItemType, int iItemID)
        {
            var docs = new List<Document>();
            // @ItemType receives the enum's integer value.
            int objType = (int)oItemType;

            var oDataSet = new DataSet();
            var paramArray = new System.Data.OleDb.OleDbParameter[]
            {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, objType, "@ItemType", ParameterDirection.Input),
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iItemID, "@ItemID", ParameterDirection.Input)
            };

            string sErrMessage = "";

            try
            {
                // A false return is converted into an exception carrying the callee's message, so
                // it follows the same log-and-wrap path as a thrown failure.
                if (_DT.ExecuteSPFill("[LoadDocuments]", ref paramArray, "Documents", ref oDataSet, ref sErrMessage))
                {
                    if (oDataSet.Tables.Contains("Documents"))
                    {
                        foreach (DataRow dr in oDataSet.Tables["Documents"].Rows)
                        {
                            // Document(dr) reads its values from the row. An exception there also
                            // ends in the catch, and documents already built are discarded.
                            docs.Add(new Document(dr));
                        }
                    }
                }
                else
                { throw new Exception(sErrMessage); }
            }
            catch (Exception ex)
            {
                var olog = new ErrorReporting.Functions();
                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "APLD-20" + "GetDocumentsFromDb", _AppConn.UserID);

                // Callers see a fixed message; the original exception, including any callee
                // message from a false fill, is kept as InnerException.
                throw new Exception("Error loading documents from the database.", ex);
            }

            return docs;
        }

        private System.Data.OleDb.OleDbParameter[] GetParams_LoadAPInvoiceLineItems(int iInvoiceID)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iInvoiceID, "@InvoiceID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Fills LineItems from GetLineItemsByInvoiceID.
        /// </summary>
        public bool LoadAPInvoiceLineItems(int iInvoiceID, ref DataSet ds, ref string erMsg)
        {
            try {
                // The zero check sits inside the try but returns before any database call, setting
                // erMsg without logging.
                if (iInvoiceID == 0) {
                    erMsg = "InvoiceID of 0 passed. Loading line items failed.";
                    return false;
                }
                var paramArray = GetParams_LoadAPInvoiceLineItems(iInvoiceID);

                if (!_DT.ExecuteSPFill("[GetLineItemsByInvoiceID]", ref paramArray, "LineItems", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();
                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-18" + " : " + "LoadAPInvoiceLineItems", _AppConn.UserID);
                erMsg = "Error loading Invoice Line Items from the database.";
                return false;
            }
            return true;
        }
        private System.Data.OleDb.OleDbParameter[] GetParams_LoadGLAccountBudgetInfo(int iAccountID)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iAccountID, "@AccountID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Rejects AccountID 0 the same way as the line-item loader, then fills BudgetInfo with the
        /// account's budget balance.
        /// </summary>
        public bool LoadGLAccountBudgetInfo(int iAccountID, ref DataSet ds, ref string erMsg)
        {
            try {
                if (iAccountID == 0) {
                    erMsg = "AccountID of 0 passed. Loading budget info failed.";
                    return false;
                }
                var paramArray = GetParams_LoadGLAccountBudgetInfo(iAccountID);

                if (!_DT.ExecuteSPFill("[LoadBudgetBalanceforAcctID]", ref paramArray, "BudgetInfo", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();
                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-19" + " : " + "LoadGLAccountBudgetInfo", _AppConn.UserID);
                erMsg = "Error loading budget info from the database.";
                return false;
            }
            return true;
        }



        /// <summary>
        /// Throwing-style loader: fills ClientSettings with no inputs and raises an Exception
        /// carrying the callee's message on a false return. It has no catch, so other exceptions
        /// also reach the caller.
        /// </summary>
        public DataSet ClientClosingSettings()
        {
            var ds = new DataSet();
            string sErrMessage = "";
            if (!_DT.ExecuteSPFill("[LoadClientClosings]", "ClientSettings", ref ds, ref sErrMessage)) {
                throw new Exception(sErrMessage);
            }
            return ds;
        }
        /// <summary>
        /// Same contract as ClientClosingSettings. The catch only rethrows with throw;, which keeps
        /// the original stack trace, so the behavior matches having no try.
        /// </summary>
        public DataSet LoadMgmtCoSettings()
        {
            var ds = new DataSet();
            string sErrMessage = "";
            try {
                if (!_DT.ExecuteSPFill("[LoadMgmtCoSettings]", "MgmtSettings", ref ds, ref sErrMessage)) {
                    throw new Exception(sErrMessage);
                }
            }
            catch {
                throw;
            }
            return ds;
        }

        private System.Data.OleDb.OleDbParameter[] GetParams_LoadAllGLRecordsForInvoice(int iInvoiceID)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iInvoiceID, "@InvoiceID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Rejects InvoiceID 0 without logging, then fills gl with the invoice's GL entries from
        /// AP_LoadGLEntriesForInvoice.
        /// </summary>
        public bool LoadAllGLRecordsForInvoice(int iInvoiceID, ref DataSet ds, ref string erMsg)
        {
            try {
                if (iInvoiceID == 0) {
                    erMsg = "InvoiceID of 0 passed. Loading GL Transactions failed.";
                    return false;
                }
                var paramArray = GetParams_LoadAllGLRecordsForInvoice(iInvoiceID);
                if (!_DT.ExecuteSPFill("[AP_LoadGLEntriesForInvoice]", ref paramArray, "gl", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();
                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-20" + " : " + "LoadAllGLRecordsForInvoice", _AppConn.UserID);
                erMsg = "Error loading GL records for invoice from the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Scalar inputs for LoadPaymentValidationErrors in the order date, override flag, payment
        /// type, user. Because they are built with a typed List, no cast is needed.
        /// </summary>
        private System.Data.OleDb.OleDbParameter[] PaymentValidationErrorParameters(DateTime dtPaymentDate, bool bOverrideValidation, int iPaymentType)
        {
            var ps = new List<System.Data.OleDb.OleDbParameter>();
            ps.Add(BuildParam.BuildParam(System.Data.OleDb.OleDbType.Date, dtPaymentDate, "@in_PaymentDate", ParameterDirection.Input));
            ps.Add(BuildParam.BuildParam(System.Data.OleDb.OleDbType.Boolean, bOverrideValidation, "@in_Override", ParameterDirection.Input));
            ps.Add(BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iPaymentType, "@in_PaymentType", ParameterDirection.Input));
            ps.Add(BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, _AppConn.UserID, "@in_UserID", ParameterDirection.Input));
            return ps.ToArray();
        }
        /// <summary>
        /// Asks LoadPaymentValidationErrors which validation errors apply to a proposed payment.
        /// The items go in as a table input and the other settings as scalar parameters, and the
        /// results table comes back. A failed call or a missing results table yields null; the
        /// callee's message is discarded, so callers only learn that no table was returned.
        /// </summary>
        public DataTable LoadValidationErrorCodes(AP_PaymentLibrary.PaymentEntryItem[] oPaymentItems, bool bOverrideValidation, DateTime dtPaymentDate, Enums.PaymentTypes ePaymentType)
        {
            var tables = new Dictionary<string, DataTable>();

            // One row per payment item, in array order. For example, items (LineItemID 10, 25.00)
            // and (11, 5.50) become two rows. An empty array sends an empty table, and a null
            // array throws in the foreach.
            var paymentitemsInput = new DataTable("paymentitems");
            paymentitemsInput.Columns.Add("LineItemID", typeof(int));
            paymentitemsInput.Columns.Add("Amount", typeof(decimal));
            foreach (var oItem in oPaymentItems)
            {
                paymentitemsInput.Rows.Add(oItem.LineItemID, oItem.PaymentAmount);
            }
            // The key names the parameter this table is passed as. ExecuteSPFillWithTableInputs
            // receives the table inputs and the scalar parameters separately.
            tables.Add("@in_PaymentItems", paymentitemsInput);

            var ds = new DataSet();
            string sErrMessage = "";
            int iPaymentType = (int)ePaymentType;
            var ps = PaymentValidationErrorParameters(dtPaymentDate, bOverrideValidation, iPaymentType);
            // && short-circuits, so the results table is looked up only after a successful call.
            // DataTableCollection's string indexer returns null for an absent name rather than
            // throwing.
            if ((_DT.ExecuteSPFillWithTableInputs(tables, ps, "[LoadPaymentValidationErrors]", ref ds, ref sErrMessage)) && (ds.Tables["results"] != null))
            {
                return ds.Tables["results"];
            }
            return null;
        }


        /// <summary>
        /// Fills payments for one payment ID and returns the whole DataSet; a false fill becomes an
        /// Exception with the callee's message.
        /// </summary>
        public DataSet LoadPayment(int iPaymentID)
        {
            var paramArray = new System.Data.OleDb.OleDbParameter[1];
            var ds = new DataSet();
            string sErrMessage = "";

            paramArray[0] = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iPaymentID, "@in_PaymentID", ParameterDirection.Input);

            try
            {
                if (!_DT.ExecuteSPFill("[LoadPaymentByID]", ref paramArray, "payments", ref ds, ref sErrMessage))
                {
                    throw new Exception(sErrMessage);
                }
            }
            catch
            {
                throw;
            }

            return ds;
        }
        /// <summary>
        /// Returns a payment's check images as a one-column table of byte arrays. It first fills
        /// checkimages with the image rows. Then, for each row, it makes one DownloadObject call to
        /// fetch that image's ImageBLOB from PaymentImages by PaymentImageID, adding the bytes in
        /// row order.
        /// </summary>
        public DataTable LoadCheckImages(int iPaymentID)
        {
            var paramArray = new System.Data.OleDb.OleDbParameter[1];
            var ds = new DataSet();
            string sErrMessage = "";

            paramArray[0] = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iPaymentID, "@PaymentID", ParameterDirection.Input);

            try
            {
                if (!_DT.ExecuteSPFill("[GetCheckImages]", ref paramArray, "checkimages", ref ds, ref sErrMessage))
                {
                    throw new Exception(sErrMessage);
                }

                // The images table is added to the same DataSet as checkimages; its only column,
                // blob, holds the downloaded byte arrays.
                var oImages = new DataTable("images");
                oImages.Columns.Add("blob", typeof(byte[]));
                ds.Tables.Add(oImages);
                // Relies on the fill having produced a checkimages table. If that table is absent,
                // the indexer returns null and .Rows throws NullReferenceException.
                foreach (System.Data.DataRow dr in ds.Tables["checkimages"].Rows)
                {
                    int iID = 0;
                    byte[] b = new byte[0];
                    // Rows with a null PaymentImageID are skipped, so images can have fewer rows
                    // than checkimages. For example, three image rows with one null ID give two
                    // blobs.
                    if (dr["PaymentImageID"] != DBNull.Value)
                    {
                        // Unboxing with (int) requires the column to hold an Int32; any other
                        // numeric type throws InvalidCastException.
                        iID = (int)dr["PaymentImageID"];
                        // b and iID go by ref, and each row's download replaces b. One failed
                        // download aborts the whole method with the callee's message, and images
                        // already fetched are discarded.
                        if (!_DT.DownloadObject(ref b, "PaymentImages", "PaymentImageID", "ImageBLOB", ref iID, ref sErrMessage))
                        {
                            throw new Exception(sErrMessage);
                        }
                        ds.Tables["images"].Rows.Add(b);
                    }

                }
            }
            catch
            {
                throw;
            }

            return ds.Tables["images"];
        }
        /// <summary>
        /// Returns the appliedpayments table for an invoice, or null if the fill produced no such
        /// table. A false fill throws with the callee's message.
        /// </summary>
        public DataTable AppliedPaymentsByInvoiceID(int iInvoiceID)
        {
            var ds = new DataSet();
            if (iInvoiceID == 0)
            {
                // The zero check runs before any database call and throws ArgumentException rather
                // than returning null.
                throw new ArgumentException("Invoice ID cannot equal 0. Failed to load applied payments.");
            }

            var paramArray = new System.Data.OleDb.OleDbParameter[1];
            paramArray[0] = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iInvoiceID, "@in_InvoiceID", ParameterDirection.Input);

            string sErrMessage = "";
            if (!_DT.ExecuteSPFill("[AP_LoadAppliedPaymentsByInvoiceID]", ref paramArray, "appliedpayments", ref ds, ref sErrMessage))
            {
                throw new Exception(sErrMessage);
            }

            if (ds.Tables.Contains("appliedpayments"))
            {
                return ds.Tables["appliedpayments"];
            }

            return null;
        }
        /// <summary>
        /// Fills invoices with the invoices tied to one payment and returns the DataSet; errors
        /// surface as exceptions.
        /// </summary>
        public DataSet LoadInvoicesByPaymentID(int iPaymentID)
        {
            var paramArray = new System.Data.OleDb.OleDbParameter[1];
            var ds = new DataSet();
            string sErrMessage = "";

            paramArray[0] = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iPaymentID, "@PaymentID", ParameterDirection.Input);

            try
            {
                if (!_DT.ExecuteSPFill("[AP_LoadPaymentInvoices]", ref paramArray, "invoices", ref ds, ref sErrMessage))
                {
                    throw new Exception(sErrMessage);
                }
            }
            catch
            {
                throw;
            }


            return ds;
        }
        /// <summary>
        /// Bool-style loader that fills appliedpayments in the caller's DataSet. It checks the ID
        /// outside the try and does no logging: a caught exception only copies ex.Message into
        /// errMsg.
        /// </summary>
        public bool LoadAppliedPaymentsForPayment(int iPaymentID, ref DataSet ds, ref string errMsg)
        {
            if (iPaymentID == 0) {
                errMsg = "PaymentID of 0 is invalid.";
                return false;
            }
            var paramArray = new System.Data.OleDb.OleDbParameter[1];
            paramArray[0] = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iPaymentID, "@in_PaymentID", ParameterDirection.Input);

            try {
                if (!_DT.ExecuteSPFill("[AP_LoadAppliedPaymentsByPaymentID]", ref paramArray, "appliedpayments", ref ds, ref errMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                errMsg = ex.Message;
                return false;
            }
            return true;
        }
        /// <summary>
        /// Runs LoadCheckSettings with no inputs and fills ckSet; exceptions are logged under
        /// APLD-22.
        /// </summary>
        public bool LoadCheckSettings(int iClientID, ref DataSet ds, ref string erMsg)
        {
            try {
                if (!_DT.ExecuteSPFill("[LoadCheckSettings]", "ckSet", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();
                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-22" + " : " + "LoadCheckSettings", _AppConn.UserID);
                erMsg = "Error loading check settings from the database.";
                return false;
            }
            return true;
        }
        /// <summary>
        /// Fills paymentids with the payment IDs linked to an invoice and returns the DataSet. This
        /// method has no zero check, so ID 0 goes to the procedure.
        /// </summary>
        public DataSet LoadPaymentsByInvoiceID(int iInvoiceID)
        {
            var paramArray = new System.Data.OleDb.OleDbParameter[1];
            var ds = new DataSet();
            string sErrMessage = "";

            paramArray[0] = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iInvoiceID, "@in_InvoiceID", ParameterDirection.Input);

            try
            {
                if (!_DT.ExecuteSPFill("[AP_LoadPaymentIDsByInvoiceID]", ref paramArray, "paymentids", ref ds, ref sErrMessage))
                {
                    throw new Exception(sErrMessage);
                }
            }
            catch
            {
                throw;
            }

            return ds;
        }


        private System.Data.OleDb.OleDbParameter[] GetParams_LoadPayeeEmail(int iPayeeID, Enums.ObjectTypes ePayeeType)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList
            {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iPayeeID, "@id", ParameterDirection.Input),
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, ePayeeType, "@type", ParameterDirection.Input)
            }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Rejects PayeeID 0 with a message and no log entry, then fills emails from
        /// GetEmailAddressesFromID.
        /// </summary>
        public bool LoadPayeeEmail(int iPayeeID, Enums.ObjectTypes ePayeeType, ref DataSet ds, ref string erMsg)
        {
            try
            {
                if (iPayeeID == 0)
                {
                    erMsg = "PayeeID of 0 passed. Loading email failed.";
                    return false;
                }
                var paramArray = GetParams_LoadPayeeEmail(iPayeeID, ePayeeType);
                if (!_DT.ExecuteSPFill("[GetEmailAddressesFromID]", ref paramArray, "emails", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();
                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-23" + " : " + "LoadPayeeEmail", _AppConn.UserID);
                erMsg = "Error loading payee email info from the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Reads the UseDefaultEmailClient column for one employee as a scalar object into
        /// oReturnVal; the bool result only reports whether the query ran. ID 0 is rejected first.
        /// </summary>
        public bool CheckUserDefaultEmailClient(int iUserID, ref object oReturnVal, ref string erMsg)
        {
            try
            {
                if (iUserID == 0)
                {
                    erMsg = "UserID of 0 passed. Loading email settings failed.";
                    return false;
                }
                // The ID is formatted into the SQL text rather than sent as a parameter; for
                // example, 42 gives a WHERE clause of EmployeeID = 42.
                string sSql = "SELECT UseDefaultEmailClient FROM Employees WHERE EmployeeID = " + iUserID;
                if (!_DT.SelectScalarObject(sSql, ref oReturnVal, "b", ref erMsg))
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                var olog = new ErrorReporting.Functions();
                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-24" + " : " + "CheckUserDefaultEmailClient", _AppConn.UserID);
                erMsg = "Error loading user email settings info from the database.";
                return false;
            }
            return true;
        }
        /// <summary>
        /// Returns RecurringInvoices for a client and payee, scoped by the current user; the result
        /// is null if the fill produced no such table.
        /// </summary>
        public DataTable LoadRecurrences(int iClientID, int iPayeeID)
        {
            var ds = new DataSet();
            string sErrMessage = "";

            var paramArray = new System.Data.OleDb.OleDbParameter[3];
            paramArray[0] = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iClientID, "@in_ClientID", ParameterDirection.Input);
            paramArray[1] = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iPayeeID, "@in_PayeeID", ParameterDirection.Input);
            paramArray[2] = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, _AppConn.UserID, "@in_UserID", ParameterDirection.Input);

            try
            {
                if (!_DT.ExecuteSPFill("[GetRecurringInvoices]", ref paramArray, "RecurringInvoices", ref ds, ref sErrMessage))
                {
                    throw new Exception(sErrMessage);
                }


            }
            catch
            {
                throw;
            }

            return ds.Tables["RecurringInvoices"];
        }
        /// <summary>
        /// Overload keyed by invoice: returns the recurrences table from GetRecurrenceByInvoiceID,
        /// or null when that table is absent.
        /// </summary>
        public DataTable LoadRecurrences(int iInvoiceID)
        {
            var ds = new DataSet();
            string sErrMessage = "";

            var paramArray = new System.Data.OleDb.OleDbParameter[1];
            paramArray[0] = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iInvoiceID, "@in_InvoiceID", ParameterDirection.Input);

            try
            {
                if (!_DT.ExecuteSPFill("[GetRecurrenceByInvoiceID]", ref paramArray, "recurrences", ref ds, ref sErrMessage))
                {
                    throw new Exception(sErrMessage);
                }
            }
            catch
            {
                throw;
            }

            return ds.Tables["recurrences"];
        }
        /// <summary>
        /// Fills categories from LoadRecurringInvoiceCategories with no inputs and returns that
        /// table, or null when it is absent.
        /// </summary>
        public DataTable LoadRecurrenceCategories()
        {
            var ds = new DataSet();
            string sErrMessage = "";

            try
            {
                if (!_DT.ExecuteSPFill("LoadRecurringInvoiceCategories", "categories", ref ds, ref sErrMessage))
                {
                    throw new Exception(sErrMessage);
                }
            }
            catch
            {
                throw;
            }

            return ds.Tables["categories"];
        }
        /// <summary>
        /// Asks GenerateInvoiceNumber for a number for the client and posting date, and returns the
        /// first column of the single result row as text. Any other shape returns the initial empty
        /// string: no invno table, zero or several rows, or a null value. A false fill throws with
        /// the callee's message.
        /// </summary>
        public string GetInvoiceNumber(int iClientID, DateTime dtPostingDate)
        {
            var ds = new DataSet();
            string sErrMessage = "";

            var paramArray = new System.Data.OleDb.OleDbParameter[2];
            string sInvoiceNumber = "";
            paramArray[0] = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input);
            paramArray[1] = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Date, dtPostingDate, "@PostingDate", ParameterDirection.Input);

            try
            {
                if (!_DT.ExecuteSPFill("[GenerateInvoiceNumber]", ref paramArray, "invno", ref ds, ref sErrMessage))
                {
                    throw new Exception(sErrMessage);
                }

                // The null check comes first so Rows is never read on an absent table. For
                // example, a single row holding 1045 returns "1045".
                if ((ds.Tables["invno"] != null) && (ds.Tables["invno"].Rows.Count == 1) && (ds.Tables["invno"].Rows[0][0] != DBNull.Value))
                {
                    sInvoiceNumber = ds.Tables["invno"].Rows[0][0].ToString();
                }

            }
            catch
            {
                throw;
            }

            return sInvoiceNumber;
        }

        /// <summary>
        /// Fills Invoices from APTEST_LoadInvoices with no inputs; exceptions are logged under
        /// APLD-TESTDATA.
        /// </summary>
        public bool LoadAPInvoicesTestData(ref DataSet ds, ref string erMsg)
        {
            try
            {
                if (!_DT.ExecuteSPFill("[APTEST_LoadInvoices]", "Invoices", ref ds, ref erMsg))
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                var olog = new ErrorReporting.Functions();
                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-TESTDATA" + " : " + "LoadAPInvoicesTestData", _AppConn.UserID);
                erMsg = "Error loading AP Invoice Test Data from the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Returns the next check number for a client and account by selecting the scalar function
        /// dbo.GetNextCheckNum. A false query or a result of 0 throws, so this method never returns
        /// 0.
        /// </summary>
        public long GetNextCheckNumber(int iClientID, int iAccountID)
        {
            long result = 0;
            string sErrMessage = "";

            try
            {
                // For example, client 12 and account 3 produce SELECT dbo.GetNextCheckNum(12, 3).
                string s = string.Format("SELECT dbo.GetNextCheckNum({0}, {1})", iClientID, iAccountID);
                if (!_DT.SelectScalarInteger(s, ref result, ref sErrMessage))
                {
                    throw new Exception(sErrMessage);
                }

                if (result == 0)
                {
                    throw new Exception("Error getting next check number.");
                }

            }
            catch
            {
                throw;
            }

            return result;
        }

        /// <summary>
        /// Fills roleproperties with the properties mapped to a role and returns the DataSet;
        /// errors surface as exceptions.
        /// </summary>
        public DataSet LoadRoleProperties(int iRoleID)
        {
            var ds = new DataSet();
            string sErrMessage = "";

            var paramArray = new System.Data.OleDb.OleDbParameter[1];
            paramArray[0] = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iRoleID, "@RoleID", ParameterDirection.Input);

            try
            {
                if (!_DT.ExecuteSPFill("[LoadRoleToRolePropertiesLookup]", ref paramArray, "roleproperties", ref ds, ref sErrMessage))
                {
                    throw new Exception(sErrMessage);
                }
            }
            catch
            {
                throw;
            }


            return ds;
        }

        public DataSet LoadEmployee(int iUserID)
        {
            var ds = new DataSet();
            string sErrMessage = "";

            var paramArray = new System.Data.OleDb.OleDbParameter[1];
            paramArray[0] = BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iUserID, "@EmployeeID", ParameterDirection.Input);

            try
            {
                if (!_DT.ExecuteSPFill("[LoadEmployee]", ref paramArray, "employee", ref ds, ref sErrMessage))
                {
                    throw new Exception(sErrMessage);
                }
            }
            catch
            {
                throw;
            }


            return ds;
        }


        private System.Data.OleDb.OleDbParameter[] GetParams_ClientID(int iClientID)
        {
            return (System.Data.OleDb.OleDbParameter[])new ArrayList {
                BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input) }.ToArray(typeof(System.Data.OleDb.OleDbParameter));
        }
        /// <summary>
        /// Rejects ClientID 0 without logging, then fills pc with the rental posting codes;
        /// exceptions are logged as APLD-300.
        /// </summary>
        public bool LoadPostingCodesForRentalClient(int iClientID, ref DataSet ds, ref string erMsg)
        {
            try
            {
                if (iClientID == 0)
                {
                    erMsg = "ClientID of 0 passed. Loading posting codes failed.";
                    return false;
                }
                var paramArray = GetParams_ClientID(iClientID);
                if (!_DT.ExecuteSPFill("[LoadRentalAPPostingCodes]", ref paramArray, "pc", ref ds, ref erMsg))
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                var olog = new ErrorReporting.Functions();
                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-300" + " : " + "LoadPostingCodesForRentalClient", _AppConn.UserID);
                erMsg = "Error loading posting code info from the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Same zero guard and log code as the posting-code loader; fills accounts from
        /// LoadRentalOwnersForAP.
        /// </summary>
        public bool LoadRentalAccountsForClient(int iClientID, ref DataSet ds, ref string erMsg)
        {
            try
            {
                if (iClientID == 0)
                {
                    erMsg = "ClientID of 0 passed. Loading rental accounts failed.";
                    return false;
                }
                var paramArray = GetParams_ClientID(iClientID);
                if (!_DT.ExecuteSPFill("[LoadRentalOwnersForAP]", ref paramArray, "accounts", ref ds, ref erMsg))
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                var olog = new ErrorReporting.Functions();
                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error APLD-300" + " : " + "LoadRentalAccountsForClient", _AppConn.UserID);
                erMsg = "Error loading rental accounts info from the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Fills vids with no inputs from AP_GetClientVendorIDs; its log tag uses the CLNT prefix
        /// rather than APLD.
        /// </summary>
        public bool GetClientVendorIDs(ref DataSet ds, ref string erMsg)
        {
            try {
                if (!_DT.ExecuteSPFill("[AP_GetClientVendorIDs]", "vids", ref ds, ref erMsg)) {
                    return false;
                }
            }
            catch (Exception ex) {
                var olog = new ErrorReporting.Functions();
                olog.LogError(Enums.ObjectTypes.Site, 0, ex.ToString(), ex.StackTrace, "Error CLNT-001" + " : " + "GetClientVendorIDs", _AppConn.UserID);
                erMsg = "Error loading Client's Vendor IDs from the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Returns the modlog table from LoadDataAudit with no inputs, or null when that table is
        /// absent; a false fill throws with the callee's message.
        /// </summary>
        public DataTable DataModifiedLog()
        {
            var ds = new DataSet();
            string sErrMessage = "";

            try
            {
                if (!_DT.ExecuteSPFill("[LoadDataAudit]", "modlog", ref ds, ref sErrMessage))
                {
                    throw new Exception(sErrMessage);
                }
            }
            catch
            {
                throw;
            }


            return ds.Tables["modlog"];
        }
    }
}
