/*
 * Turns data-layer results for AP workflow into business objects. It covers processes and stages,
 * clients, GL accounts, cost centers, payees, invoices, payments, recurrences, check data, role
 * properties and company settings. Data access goes through a LoadFunctionsData built fresh from
 * the shared _AppConn on each call, and the named tables it fills are walked row by row into model
 * objects. Most loaders report a failed data call by setting Message and SomethingWrong on the
 * caller's ErrorHelperABS and then still map whatever tables came back; others throw. Composite
 * loaders chain the simple ones: an invoice pulls in line items, actions, GL transactions and its
 * workflow process, and a payment pulls in applied payments and invoices. For process ID 1 the
 * older per-client workflow definition is read and laid over the loaded options and stages.
 */
using Caliber.Models;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Text;
using APData;
using APBusiness;
using APBusiness.Functions;
using Caliber.Models.General;
using APBusiness.Models;
using GLFunctions;
using Abstracts.General;
using Abstracts.AP;
using Abstracts.AR;
using AlmeVo;
using APUtilities.Models;
using Abstracts.AP.Payments;
using AP_PaymentLibrary;
using Abstracts.AP.Recurrence;
using APBusiness.Models.Payments;
using static AlmeVo.Enums;
using Abstracts.GL;
using Caliber.Exceptions;
using Caliber.Models.Settings;
using APEmptyClasses.Functions;
using APBusiness.Models.Rental;
using CreateEmptyClass = APEmptyClasses.Functions.CreateEmptyClass;
using Enums = APStatic.Enums;

namespace APFunctions
{
    // Using some GL methods here. Make sure to update GLFunctions project if more are needed.

    public class LoadFunctionsBusiness
    {
        /// <summary>
        /// Connection and user context behind every call. Each data access wraps it in a new
        /// LoadFunctionsData, and the GL loader is rebuilt from its fields. LoadAPInvoicePayees
        /// caches RoleProperties on it, so that cache lasts as long as this object and anything
        /// else holding the same connection reference.
        /// </summary>
        private Abstracts.General.UserConnectionABS _AppConn;

        /// <summary>
        /// Keeps the caller's connection object itself rather than a copy, so property changes made
        /// through either side are seen by the other.
        /// </summary>
        public LoadFunctionsBusiness(Abstracts.General.UserConnectionABS oAppConn)
        {
            this._AppConn = oAppConn;
        }

        public LoadFunctionsBusiness(string sConnectionString, string sWSURL, ConnectionTypes eType, int iUserID, string sUsername, string sPassword, string sDisplayName)
        {
            // Builds an empty connection from the factory and fills it from the arguments. The
            // enum connection type is stored as its int value, which is also how it is handed back
            // to the GL loader later.
            CreateEmptyClass emptyFactory = new CreateEmptyClass();
            this._AppConn = emptyFactory.CreateEmptyUserConnection();
            this._AppConn.ConnectionString = sConnectionString;
            this._AppConn.WebServiceUrl = sWSURL;
            this._AppConn.ConnectionType = (int)eType;
            this._AppConn.UserID = iUserID;
            this._AppConn.Username = sUsername;
            this._AppConn.Password = sPassword;
            this._AppConn.DisplayName = sDisplayName;
        }

        /// <summary>
        /// Loads all master processes from the database, regardless of admin setup.
        /// </summary>
        /// <param name="helper"></param>
        /// <returns></returns>
        public List<APWorkFlowProcessAbs> LoadAllMasterProcesses(ErrorHelperABS helper)
        {
            string sError = "";
            List<APWorkFlowProcessAbs> lProcesses = new List<APWorkFlowProcessAbs>();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);

            // The data call returns false and fills sError on failure. The helper is flagged, but
            // mapping below still runs on whatever the DataSet holds, so the caller may get a
            // partial or empty list and must check helper.SomethingWrong.
            if (!data.LoadAllMasterProcesses(ref ds, ref sError))
            {
                helper.SomethingWrong = true;
                helper.Message = sError;
            }

            // The null-conditional chain turns a missing "Processes" table into an empty list
            // instead of a NullReferenceException.
            if (ds?.Tables?["Processes"] != null)
            {
                foreach (DataRow row in ds.Tables["Processes"].Rows)
                {
                    // Rows become processes in table order with no filtering by client, active
                    // flag or admin setup.
                    APWorkFlowProcess p = new APWorkFlowProcess(row);
                    lProcesses.Add(p);
                }
            }

            return lProcesses;
        }

        /// <summary>
        /// Loads all clients that the user has access to
        /// </summary>
        /// <param name="helper"></param>
        /// <returns></returns>
        public List<DisplayObj> LoadAssignedClients(ErrorHelperABS helper)
        {
            string sError = "";
            List<DisplayObj> lDisplayObjs = new List<DisplayObj>();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // Same pattern as the master process load: a failure flags the helper and the method
            // carries on with whatever tables exist.
            if (!data.LoadAssignedClients(ref ds, ref sError))
            {
                helper.SomethingWrong = true;
                helper.Message = sError;
            }

            if (ds?.Tables?["Clients"] != null)
            {
                foreach (DataRow dr in ds.Tables["Clients"].Rows)
                {
                    // Both columns are cast directly, so a DBNull ClientID or ClientName throws
                    // InvalidCastException; every row must carry both.
                    DisplayObj obj = new DisplayObj((int)dr["ClientID"], (string)dr["ClientName"]);
                    lDisplayObjs.Add(obj);
                }
            }

            return lDisplayObjs;
        }

        /// <summary>
        /// Loads the associated clients for a specific AP Process.
        /// </summary>
        /// <param name="iProcessID"></param>
        /// <param name="helper"></param>
        /// <returns></returns>
        public List<int> LoadClientIDsFromProcessID(int iProcessID, ErrorHelperABS helper)
        {
            string sError = "";
            List<int> iClientIDs = new List<int>();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // Failure is reported through the helper and the list below is still built from any
            // rows present.
            if (!data.LoadClientIDsFromProcessID(ref ds, iProcessID, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            iClientIDs = new List<int>();
            if (ds.Tables["ClientIDs"] != null)
            {
                foreach (DataRow dr in ds.Tables["ClientIDs"].Rows)
                {
                    int iClientID = (int)dr["ClientID"];
                    // A client ID repeated across rows is kept once in first-seen order; for
                    // example rows 4, 7, 4 give [4, 7]. Contains scans the list, so the cost grows
                    // with the square of the row count.
                    if (!iClientIDs.Contains(iClientID))
                    {
                        iClientIDs.Add(iClientID);
                    }
                }
            }

            return iClientIDs;
        }

        /// <summary>
        /// Loads a specific ClientID's workflow definition. If not client ID is found,
        /// the function will request the default workflow definition.
        /// </summary>
        /// <param name="iClientID"></param>
        /// <returns></returns>
        public APOldWorkflowDefinitionABS LoadOldWorkFlowDefinition(int iClientID, ErrorHelperABS helper, ref DataSet dswf)
        {
            string sError = "";

            // The DataSet passed by reference acts as a cache across calls. Only an empty DataSet
            // triggers the data call, so later calls with the same dswf skip it and filter
            // whatever rows the first call brought back.
            if (dswf.Tables.Count == 0)
            {
                if (!new LoadFunctionsData(_AppConn).LoadOldWorkflowDefinitions(iClientID, ref dswf, ref sError))
                {
                    helper.Message = sError;
                    helper.SomethingWrong = true;
                }
            }


            APOldWorkflowDefinitionABS oWFDef = null;


            // An error already on the helper, from this call or from an earlier one sharing the
            // helper, makes the method return null rather than a default definition.
            if (!helper.SomethingWrong)
            {
                if (dswf.Tables["WFDefs"] != null && dswf.Tables["WFDefs"].Rows.Count > 0)
                {
                    // Select filters the cached "WFDefs" rows by client with a numeric expression.
                    // When several rows match, each one overwrites oWFDef, so the last one wins.
                    foreach (DataRow row in dswf.Tables["WFDefs"].Select($"ClientID = {iClientID}"))
                    {
                        oWFDef = new APOldWorkflowDefinition(row);
                    }
                }

                if (oWFDef != null)
                {
                    // Board options come from the same dswf, so the "BdAdvanced" table is added to
                    // it once and reused for every later client that shares the DataSet.
                    oWFDef.BoardAdvancedOptions = LoadAllOldBoardAdvancedOptions(iClientID, helper, ref dswf);

                    // A client with no board row gets an empty options object, so callers can read
                    // BoardAdvancedOptions without a null check.
                    if (oWFDef.BoardAdvancedOptions == null)
                    {
                        oWFDef.BoardAdvancedOptions = new APOldBoardAdvancedOptions();
                    }
                }
                else
                {
                    // load the default
                    oWFDef = new APOldWorkflowDefinition();
                    oWFDef.BoardAdvancedOptions = new APOldBoardAdvancedOptions();
                }

            }
            return oWFDef;
        }
        /// <summary>
        /// Uncached overload: it issues its own query per call and takes only the first "WFDef"
        /// row. Board options are read through LoadOldBoardAdvancedOptions instead of the shared
        /// DataSet.
        /// </summary>
        public APOldWorkflowDefinitionABS LoadOldWorkFlowDefinition(int iClientID, ErrorHelperABS helper)
        {
            string sError = "";
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            DataSet dsDefinition = new DataSet();

            if (!data.LoadOldWorkflowDefinition(iClientID, ref dsDefinition, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }


            APOldWorkflowDefinitionABS oWFDef = null;

            // As in the cached overload, any flagged error returns null; otherwise the caller
            // always gets a definition, either loaded or a default with empty board options.
            if (!helper.SomethingWrong)
            {
                if (dsDefinition.Tables["WFDef"] != null && dsDefinition.Tables["WFDef"].Rows.Count > 0)
                {
                    oWFDef = new APOldWorkflowDefinition(dsDefinition.Tables["WFDef"].Rows[0]);
                }

                if (oWFDef != null)
                {
                    oWFDef.BoardAdvancedOptions = LoadOldBoardAdvancedOptions(iClientID, helper);
                    if (oWFDef.BoardAdvancedOptions == null)
                    {
                        oWFDef.BoardAdvancedOptions = new APOldBoardAdvancedOptions();
                    }
                }
                else
                {
                    // load the default
                    oWFDef = new APOldWorkflowDefinition();
                    oWFDef.BoardAdvancedOptions = new APOldBoardAdvancedOptions();
                }

            }
            return oWFDef;
        }

        public APOldBoardAdvancedOptionsABS LoadOldBoardAdvancedOptions(int iClientID, ErrorHelperABS helper)
        {
            string sError = "";
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            DataSet ds = new DataSet();

            // A failed query flags the helper, but the table check below still runs, so the method
            // returns null when nothing usable came back.
            if (!data.LoadOldBoardAdvancedOptions(iClientID, ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            APOldBoardAdvancedOptionsABS oBoardAdvOpt = null;

            // Only the first "BdAdvanced" row is used; no rows gives null, which the callers
            // replace with empty options.
            if (ds.Tables["BdAdvanced"] != null && ds.Tables["BdAdvanced"].Rows.Count > 0)
            {
                oBoardAdvOpt = new APOldBoardAdvancedOptions(ds.Tables["BdAdvanced"].Rows[0]);
            }

            return oBoardAdvOpt;
        }
        //invoice boards
        public APOldBoardAdvancedOptionsABS LoadAllOldBoardAdvancedOptions(int iClientID, ErrorHelperABS helper, ref DataSet ds)
        {
            string sError = "";

            // The test is on the table's presence, not on its rows. Once "BdAdvanced" exists in
            // ds, even with no rows, no client triggers another load.
            if (!ds.Tables.Contains("BdAdvanced"))
            {
                if (!new LoadFunctionsData(_AppConn).LoadAllOldBoardAdvancedOptions(iClientID, ref ds, ref sError))
                {
                    helper.Message = sError;
                    helper.SomethingWrong = true;
                }
            }

            APOldBoardAdvancedOptionsABS oBoardAdvOpt = null;

            // The client filter runs twice, once to test for a match and once to iterate. A client
            // without a row returns null, and with several matching rows the last one is kept.
            if (ds.Tables["BdAdvanced"] != null && ds.Tables["BdAdvanced"].Rows.Count > 0 && ds.Tables["BdAdvanced"].Select($"ClientID = " + iClientID).Count() > 0)
            {
                foreach (DataRow dr in ds.Tables["BdAdvanced"].Select($"ClientID = " + iClientID))
                {
                    oBoardAdvOpt = new APOldBoardAdvancedOptions(dr);
                }

            }
            return oBoardAdvOpt;
        }

        /// <summary>
        /// Loads the process setup for a specific invoice ID.
        /// </summary>
        /// <param name="iInvoiceID"></param>
        /// <param name="helper"></param>
        /// <returns></returns>
        public APWorkFlowProcessAbs LoadAPWorkflowProcess(int iInvoiceID, int iClientID, ErrorHelperABS helper)
        {
            // Starts from an empty process, so the caller always receives an object. With no rows
            // its fields stay as the parameterless constructor left them and Stages is not loaded.
            APWorkFlowProcessAbs oProcess = new APWorkFlowProcess();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            string sError = "";
            // On failure the stage load is skipped, and so is the old-setup overlay below, because
            // the helper is already flagged.
            if (!data.LoadProcess(ref ds, iInvoiceID, iClientID, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }
            else if (ds?.Tables?["Processes"] != null)
            {
                // Only the first process row is used; the break stops after it.
                foreach (DataRow dr in ds.Tables["Processes"].Rows)
                {
                    oProcess = new APWorkFlowProcess(dr);
                    break;
                }

                // Stages are fetched only after a successful process query that produced the
                // "Processes" table.
                oProcess.Stages = LoadProcessStagesFromProcessID(oProcess.ProcessID, helper);
            }

            // If the process ID is  1, then we need to handle the old set up, because it stil exists.
            if (!helper.SomethingWrong && oProcess.ProcessID == 1)
            {
                // The uncached definition overload is used here, with the same helper. After it,
                // options are replaced from the old definition first, and then stages are removed,
                // disabled and configured from it.
                APOldWorkflowDefinitionABS oldDef = LoadOldWorkFlowDefinition(iClientID, helper);

                //Set the processes options from the old setup
                SetOtherOptionsFromOldWorkflow(oldDef, oProcess);

                //Filter out the process stages from the old setup and limit the user to the stage setup
                FilterProcessStagesWithOldWorkflowDefintion(iClientID, oldDef, oProcess, helper);
            }

            return oProcess;
        }

        /// <summary>
        /// Loads the all process stages assigned to this processID.
        /// </summary>
        /// <param name="iProcessID"></param>
        /// <param name="helper"></param>
        /// <returns></returns>
        public List<APStageAbs> LoadProcessStagesFromProcessID(int iProcessID, ErrorHelperABS helper)
        {
            string sError = "";
            List<APStageAbs> lStages = new List<APStageAbs>();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // Failure flags the helper, and any "Stages" rows still present are mapped.
            if (!data.LoadProcessStagesFromProcessID(iProcessID, ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (ds?.Tables?["Stages"] != null)
            {
                foreach (DataRow dr in ds.Tables["Stages"].Rows)
                {
                    APWorkFlowStage stage = new APWorkFlowStage(dr);

                    // A stage ends up disabled when it was marked manually disabled or is
                    // inactive. For example, ManuallyDisabled false with IsActive false becomes
                    // true, while ManuallyDisabled true stays true whatever IsActive says.
                    if (stage.ManuallyDisabled == false)
                    {
                        stage.ManuallyDisabled = !stage.IsActive;
                    }
                    lStages.Add(stage);
                }
            }

            return lStages;
        }

        /// <summary>
        /// Filters out stages based on Old Workflow Definition settings.
        /// </summary>
        /// <param name="iClientID"></param>
        /// <returns></returns>
        private void FilterProcessStagesWithOldWorkflowDefintion(int iClientID, APOldWorkflowDefinitionABS oldDef, APWorkFlowProcessAbs oProcess, ErrorHelperABS helper)
        {
            // Works on oProcess.Stages in place, so removals and flags show through the process.
            // Validation runs before settings so that settings only reach stages that survived
            // removal.
            List<APStageAbs> lStages = oProcess.Stages;
            ValidateStageTypes(oldDef, lStages);
            SetStageSettingsFromClientSettings(oldDef, lStages);
        }

        private void SetOtherOptionsFromOldWorkflow(APOldWorkflowDefinitionABS oldDef, APWorkFlowProcessAbs oProcess)
        {
            CreateEmptyClass emptyFactory = new CreateEmptyClass();
            // Options are replaced by a fresh factory object rather than merged, so options loaded
            // earlier on the process are dropped. Only these six flags come over from the old
            // definition; the rest keep factory defaults.
            oProcess.Options = emptyFactory.GetNewAPWFAdditionalOptions(oProcess.ProcessID);
            oProcess.Options.AllowBoardApprovalManual = oldDef.AllowBoardApprovedOverride;
            oProcess.Options.AutoCheckPostToGL = oldDef.AutoPostToGL;
            oProcess.Options.AutoHomeownerRefundRTP = oldDef.RefundsToReadyToPay;
            oProcess.Options.AutoRTPOnFinalApproval = oldDef.AutoCheck;
            oProcess.Options.EnableOnHold = oldDef.OnHold;
            oProcess.Options.EnableRejected = oldDef.Rejected;

        }

        private void ValidateStageTypes(APOldWorkflowDefinitionABS oldDef, List<APStageAbs> lStages)
        {
            // A null stage list is left untouched. Turned-off Received and Validated stages leave
            // the list entirely, while turned-off approval stages stay in it with ManuallyDisabled
            // set.
            if (lStages != null)
            {
                //Remove if the stage is disabled
                if (!oldDef.Received)
                {
                    RemoveStageType(Enums.APEnums.WorkFlowTypes.Received, lStages);
                }

                if (!oldDef.Validated)
                {
                    RemoveStageType(Enums.APEnums.WorkFlowTypes.Validated, lStages);
                }

                // disable the stage if inactive. We need to be able to see these in the admin portal and workflow tracker
                if (!oldDef.APApproved)
                {
                    // FindIndex returns the first stage of this type, so only that one is flagged.
                    int iStageIndex = lStages.FindIndex(s => s.Type == Enums.APEnums.WorkFlowTypes.FinalApproval);
                    lStages[iStageIndex].ManuallyDisabled = true;
                }

                if (!oldDef.MgrApproved)
                {
                    int iStageIndex = lStages.FindIndex(s => s.Type == Enums.APEnums.WorkFlowTypes.ManagerApproval);
                    lStages[iStageIndex].ManuallyDisabled = true;
                }

                if (!oldDef.BoardApproved)
                {
                    int iStageIndex = lStages.FindIndex(s => s.Type == Enums.APEnums.WorkFlowTypes.BoardApproval);
                    lStages[iStageIndex].ManuallyDisabled = true;
                }

                // PostedToGL is removed only when the old definition turns it on and the basis is
                // anything but Accrual. With the flag off, or on an accrual basis, the stage
                // stays.
                if (oldDef.PostedToGL && oldDef.APBasis != AccountingBasis.Accrual)
                {
                    RemoveStageType(Enums.APEnums.WorkFlowTypes.PostedToGL, lStages);
                }

                //Check to see if the stage is turned off in admin
                for (int i = 0; i < lStages.Count; i++)
                {
                    // This pass only ever adds the disabled flag, never clears it, so a stage
                    // disabled above stays disabled whatever IsActive says.
                    if (lStages[i].ManuallyDisabled == false)
                    {
                        if (!lStages[i].IsActive)
                        {
                            //disable the stage if inactive. We need to be able to see these in the admin portal and workflow tracker
                            lStages[i].ManuallyDisabled = true;
                        }

                    }
                }




            }
        }

        /// <summary>
        /// Use this to remove stages based on client setup.
        /// Example: If the client doesn't want to use the Received Stage, remove
        /// it from the list after loading from the database.
        /// </summary>
        /// <param name="oldDef"></param>
        /// <param name="lStages"></param>
        private void RemoveStageType(Enums.APEnums.WorkFlowTypes eType, List<APStageAbs> lStages)
        {
            // Walking from the end lets RemoveAt shift later items without skipping any, and every
            // stage of the type goes, not just the first. For example, types [A, B, A] with A
            // removed leave [B].
            if (lStages.Count > 0)
            {
                for (int i = lStages.Count - 1; i >= 0; i--)
                {
                    if (lStages[i].Type == eType)
                    {
                        lStages.RemoveAt(i);
                    }
                }
            }
        }

        /// <summary>
        /// Uses client settings to configure stage setup
        /// </summary>
        /// <param name="oldDef"></param>
        /// <param name="lStages"></param>
        private void SetStageSettingsFromClientSettings(APOldWorkflowDefinitionABS oldDef, List<APStageAbs> lStages)
        {
            // Only stages switched on in the old definition get settings. Validated and ReadyToPay
            // are given 0 approvals, and only BoardApproval receives the board advanced options.
            if (oldDef.Validated)
            {
                SetStageSettings(Enums.APEnums.WorkFlowTypes.Validated, oldDef.ValidatedComp, 0, lStages);
            }

            if (oldDef.APApproved)
            {
                SetStageSettings(Enums.APEnums.WorkFlowTypes.FinalApproval, oldDef.APApprovedComp, oldDef.APApprovedNum, lStages);
            }

            if (oldDef.MgrApproved)
            {
                SetStageSettings(Enums.APEnums.WorkFlowTypes.ManagerApproval, oldDef.MgrApprovedComp, oldDef.MgrApprovedNum, lStages);
            }

            if (oldDef.BoardApproved)
            {
                SetStageSettings(Enums.APEnums.WorkFlowTypes.BoardApproval, oldDef.BoardApprovedComp, oldDef.BoardApprovedNum, lStages, oldDef.BoardAdvancedOptions);
            }

            if (oldDef.ReadyToPay)
            {
                SetStageSettings(Enums.APEnums.WorkFlowTypes.ReadyToPay, oldDef.ReadyToPayComp, 0, lStages);
            }
        }

        /// <summary>
        /// Sets the stages settings based on old workflow definition
        /// </summary>
        /// <param name="eType"></param>
        /// <param name="bRequiresPrevious"></param>
        /// <param name="iNumApprovals"></param>
        /// <param name="lStages"></param>
        private void SetStageSettings(Enums.APEnums.WorkFlowTypes eType, bool bRequiresPrevious, int iNumApprovals, List<APStageAbs> lStages, APOldBoardAdvancedOptionsABS advOpt = null)
        {
            // Only the first stage matching eType is changed, because every path through the
            // matching branch ends in break.
            foreach (var stage in lStages)
            {
                if (stage.Type == eType)
                {
                    stage.RequiresPrevious = bRequiresPrevious;
                    stage.ActionCount = iNumApprovals;

                    // Approval stages need at least one action, so a stored count of 0 becomes 1.
                    // Validated and ReadyToPay keep 0.
                    if (stage.Type == Enums.APEnums.WorkFlowTypes.FinalApproval || stage.Type == Enums.APEnums.WorkFlowTypes.BoardApproval || stage.Type == Enums.APEnums.WorkFlowTypes.ManagerApproval)
                    {
                        if (stage.ActionCount == 0)
                        {
                            stage.ActionCount = 1;
                        }
                    }

                    // Non-board stages, and board stages with no advanced options, stop here with
                    // their existing Parameters untouched.
                    if (stage.Type != Enums.APEnums.WorkFlowTypes.BoardApproval || advOpt == null)
                        break;
                    CreateEmptyClass emptyFac = new CreateEmptyClass();
                    // Board parameters are rebuilt from scratch, so any parameters the stage
                    // already held are discarded.
                    stage.Parameters = new List<APWFStageParameterAbs>();
                    decimal thresh = advOpt.Threshold;
                    // With AllAccounts true a single parameter carries the threshold, and its
                    // AccountID is left as the factory set it.
                    if (advOpt.AllAccounts == true)
                    {

                        APWFStageParameterAbs sp = emptyFac.GetNewAPWorkFlowStageParameter(stage.StageID);
                        sp.ThresholdAmount = thresh;
                        stage.Parameters.Add(sp);


                    }
                    else
                    {
                        // One parameter per selected account, all sharing the threshold. For
                        // example, threshold 500 with accounts "12" and "15" gives two parameters,
                        // with AccountID 12 and 15. An empty selection leaves an empty list, and a
                        // non-numeric entry makes int.Parse throw FormatException.
                        foreach (string account in advOpt.SelectedAccounts)
                        {
                            APWFStageParameterAbs sp = emptyFac.GetNewAPWorkFlowStageParameter(stage.StageID);
                            sp.ThresholdAmount = thresh;
                            sp.AccountID = int.Parse(account);
                            stage.Parameters.Add(sp);
                        }
                    }

                    break;

                }
            }
        }

        /// <summary>
        /// Loads all clients GL Accounts.
        /// </summary>
        /// <param name="iClientID"></param>
        /// <returns></returns>
        public List<AccountDisplayObjABS> LoadGLAccounts(int iClientID, ErrorHelperABS helper)
        {
            string sError = "";
            List<AccountDisplayObjABS> lAccounts = new List<AccountDisplayObjABS>();
            DataSet dsAccounts = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // Queries one client's accounts. LoadClientAccounts maps the same four columns from a
            // query that takes no client ID.
            if (!data.LoadClientGLAccounts(ref dsAccounts, iClientID, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (dsAccounts?.Tables?["accounts"] != null)
            {
                // The list is rebuilt only when the "accounts" table exists; without it the empty
                // list from the top is returned.
                lAccounts = new List<AccountDisplayObjABS>();
                foreach (DataRow dr in dsAccounts.Tables["accounts"].Rows)
                {
                    APAccountDisplayObj gla = new APAccountDisplayObj();
                    gla.AccountID = (int)dr["AccountID"];
                    gla.AccountNumber = (string)dr["AccountNumber"];
                    gla.AccountName = (string)dr["AccountName"];
                    // Direct casts require AccountID, AccountNumber, AccountName and IsExpense to
                    // be non-null in every row.
                    gla.IsExpense = (bool)dr["IsExpense"];

                    lAccounts.Add(gla);
                }
            }
            return lAccounts;
        }

        /// <summary>
        /// Default load for client GL accounts.
        /// </summary>
        /// <param name="helper"></param>
        /// <returns></returns>
        public List<AccountDisplayObjABS> LoadClientAccounts(ErrorHelperABS helper)
        {
            string sError = "";
            List<AccountDisplayObjABS> lAccounts = new List<AccountDisplayObjABS>();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // Errors flag the helper, and any returned rows are still mapped into the result.
            if (!data.LoadClientAccounts(ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (ds?.Tables?["accounts"] != null)
            {
                lAccounts = new List<AccountDisplayObjABS>();
                foreach (DataRow dr in ds.Tables["accounts"].Rows)
                {
                    APAccountDisplayObj oAcc = new APAccountDisplayObj();
                    oAcc.AccountID = (int)dr["AccountID"];
                    oAcc.AccountNumber = (string)dr["AccountNumber"];
                    oAcc.AccountName = (string)dr["AccountName"];
                    oAcc.IsExpense = (bool)dr["IsExpense"];
                    lAccounts.Add(oAcc);
                }
            }
            return lAccounts;
        }

        /// <summary>
        /// Loads the process settings based on the Process ID
        /// </summary>
        /// <returns></returns>
        public APWFAdditionalOptionsAbs LoadProcessAdditionalOptions(int iProcessID, ErrorHelperABS helper)
        {
            string sError = "";
            APWFAdditionalOptions oOptions = new APWFAdditionalOptions(iProcessID);
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // Failure flags the helper; the object already built from iProcessID alone is returned
            // if no usable row follows.
            if (!data.LoadAdditionalOptionsFromProcessID(ref ds, iProcessID, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (ds?.Tables?["options"] != null)
            {
                oOptions = new APWFAdditionalOptions(iProcessID);
                foreach (DataRow dr in ds.Tables["options"].Rows)
                {
                    // The first row wins. A table with no rows leaves the default options built
                    // from iProcessID alone.
                    oOptions = new APWFAdditionalOptions(dr, iProcessID);
                    break;
                }

            }

            return oOptions;

        }

        /// <summary>
        /// Loads the AP invoices for a specific payment ID
        /// </summary>
        /// <param name="iPaymentID"></param>
        /// <param name="helper"></param>
        /// <returns></returns>
        public APInvoiceAbs[] LoadInvoicesByPaymentID(int iPaymentID, ErrorHelperABS helper)
        {
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);

            List<APInvoiceAbs> lInvoices = new List<APInvoiceAbs>();

            // This data call returns the DataSet directly, so its failures surface as exceptions
            // rather than through the helper.
            DataSet dsInvoiceIDs = data.LoadInvoicesByPaymentID(iPaymentID);
            if (dsInvoiceIDs.Tables["invoices"] != null)
            {
                foreach (DataRow row in dsInvoiceIDs.Tables["invoices"].Rows)
                {
                    int iInvoiceID = (int)row["InvoiceID"];
                    // Each invoice ID triggers a full LoadSingleInvoiceWithID, which runs several
                    // further queries per invoice, all reporting into the same helper.
                    lInvoices.Add(LoadSingleInvoiceWithID(iInvoiceID, helper));
                }
            }
            return lInvoices.ToArray();
        }

        /// <summary>
        /// Reads the same invoice ID list as LoadInvoicesByPaymentID, but builds each invoice with
        /// LoadInvoiceByID, so a failure throws instead of flagging a helper.
        /// </summary>
        public APInvoiceAbs[] LoadInvoicesByPayment(int iPaymentID)
        {
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);

            List<APInvoiceAbs> lInvoices = new List<APInvoiceAbs>();

            DataSet dsInvoiceIDs = data.LoadInvoicesByPaymentID(iPaymentID);
            if (dsInvoiceIDs.Tables["invoices"] != null)
            {
                foreach (DataRow row in dsInvoiceIDs.Tables["invoices"].Rows)
                {
                    int iInvoiceID = (int)row["InvoiceID"];
                    lInvoices.Add(LoadInvoiceByID(iInvoiceID));
                }
            }
            return lInvoices.ToArray();
        }

        /// <summary>
        /// Returns all the invoice IDs for a payment
        /// </summary>
        /// <param name="iPaymentID">PaymentID</param>
        /// <returns></returns>
        public int[] InvoiceIDsForPayment(int iPaymentID)
        {
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);

            List<int> lInvoiceIDs = new List<int>();

            DataSet dsInvoiceIDs = data.LoadInvoicesByPaymentID(iPaymentID);
            // Returns IDs only, in table order, without loading invoices; a missing table gives an
            // empty array.
            if (dsInvoiceIDs.Tables["invoices"] != null)
            {
                foreach (DataRow row in dsInvoiceIDs.Tables["invoices"].Rows)
                {
                    lInvoiceIDs.Add((int)row["InvoiceID"]);
                }
            }
            return lInvoiceIDs.ToArray();
        }

        /// <summary>
        /// Returns all the payment IDS for an invoice.
        /// </summary>
        /// <param name="iInvoiceID">Invoice ID</param>
        /// <returns></returns>
        public int[] PaymentIDsforInvoice(int iInvoiceID)
        {
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);

            List<int> lPaymentIDs = new List<int>();

            DataSet dsPaymentIDs = data.LoadPaymentsByInvoiceID(iInvoiceID);
            // Returns payment IDs only, in table order; a missing "paymentids" table gives an
            // empty array.
            if (dsPaymentIDs.Tables["paymentids"] != null)
            {
                foreach (DataRow row in dsPaymentIDs.Tables["paymentids"].Rows)
                {
                    lPaymentIDs.Add((int)row["PaymentID"]);
                }
            }
            return lPaymentIDs.ToArray();
        }



        /// <summary>
        /// Loads the AP Invoice from the database using the InvoiceID
        /// </summary>
        /// <param name="iInvoiceID"></param>
        /// <returns></returns>
        public APInvoiceAbs LoadInvoiceByID(int iInvoiceID)
        {
            // Throwing variant of the invoice load. Cost center, payment GL account and payee are
            // filled as placeholder objects carrying only their IDs, not looked up as
            // LoadSingleInvoiceWithID does.
            string sError = "";

            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            APInvoice oInvoice = new APInvoice();
            DataSet ds = new DataSet();
            if (!data.LoadSingleInvoiceWithID(iInvoiceID, ref ds, ref sError))
            {
                // Any data failure throws with the data layer's message instead of being reported
                // through a helper.
                throw new Exception(sError);
            }
            // If several rows come back the last one wins. With none, oInvoice stays the empty
            // APInvoice and its InvoiceID is still used for the loads below.
            if (ds.Tables["Invoice"] != null)
            {

                CreateEmtpyClass emptyFac = new CreateEmtpyClass();
                foreach (DataRow dr in ds.Tables["Invoice"].Rows)
                {
                    oInvoice = new APInvoice(dr);


                    // Each nullable foreign key becomes a placeholder carrying just the ID. A
                    // DBNull leaves the field as APInvoice(dr) set it.
                    if (dr["PaymentCCID"] != DBNull.Value)
                    {
                        oInvoice.InvoiceDetails.PaymentCostCenter = emptyFac.GetEmptyAPCostCenterDisplayObj();
                        oInvoice.InvoiceDetails.PaymentCostCenter.CostCenterID = (int)dr["PaymentCCID"];

                    }

                    if (dr["PaymentGLAccountID"] != DBNull.Value)
                    {
                        oInvoice.InvoiceDetails.PaymentGLAccount = new APAccountDisplayObj();
                        oInvoice.InvoiceDetails.PaymentGLAccount.AccountID = (int)dr["PaymentGLAccountID"];
                    }

                    if (dr["PayeeID"] != DBNull.Value)
                    {
                        oInvoice.InvoiceDetails.Payee = APFactory.GetEmptyPayee();
                        oInvoice.InvoiceDetails.Payee.PayeeID = (int)dr["PayeeID"];
                        oInvoice.InvoiceDetails.Payee.PayeeType = (ObjectTypes)dr["PayeeType"];
                    }

                    // A null Recurring column is read as false.
                    if (dr["Recurring"] != DBNull.Value)
                    {
                        oInvoice.Recurring = (bool)dr["Recurring"];
                    }
                    else
                    {
                        oInvoice.Recurring = false;
                    }
                }
            }

            // A fresh helper collects errors from the line item and GL loads. It is checked after
            // each step, so the first failure throws with its message.
            ErrorHelperABS helper = new ErrorHelperABS();
            oInvoice.LineItems = LoadAPInvoiceLineItems(oInvoice.InvoiceID, helper);
            if (helper.SomethingWrong) { throw new Exception(helper.Message); }
            // InvoiceActions uses its own helper that it does not return, so errors from the
            // action load do not reach this method.
            oInvoice.Actions = InvoiceActions(oInvoice.InvoiceID);
            // Only load the GL when we don't already have transaction records.
            if (oInvoice.GLTransactions == null)
            {
                oInvoice.GLTransactions = LoadAllGLRecordsForInvoice(oInvoice.InvoiceID, helper);
            }
            // This check covers the GL load, which reports through the helper and also reaches
            // GetCostCenter, a method that throws by itself on failure.
            if (helper.SomethingWrong) { throw new Exception(helper.Message); }
            // The workflow process is loaded last. For process 1 it also reads the old workflow
            // definition, and any error flagged there throws here.
            oInvoice.Process = LoadAPWorkflowProcess(oInvoice.InvoiceID, oInvoice.ClientID, helper);
            if (helper.SomethingWrong) { throw new Exception(helper.Message); }

            return oInvoice;
        }
        /// <summary>
        /// Loads the AP Invoice using the invoice ID.
        /// </summary>
        /// <param name="iInvoiceID"></param>
        /// <param name="helper"></param>
        /// <returns></returns>
        public APInvoiceAbs LoadSingleInvoiceWithID(int iInvoiceID, ErrorHelperABS helper)
        {
            // Helper-reporting variant: failures are flagged and loading continues, so a partly
            // filled invoice can come back. Cost center, payment GL account and payee are looked
            // up as full records.
            string sError = "";

            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            APInvoice oInvoice = new APInvoice();
            DataSet ds = new DataSet();
            if (!data.LoadSingleInvoiceWithID(iInvoiceID, ref ds, ref sError))
            {
                // Both fields are set and the method continues, so the invoice table check and the
                // related loads still run.
                helper.SomethingWrong = true;
                helper.Message = sError;
            }
            if (ds.Tables["Invoice"] != null)
            {
                foreach (DataRow dr in ds.Tables["Invoice"].Rows)
                {
                    oInvoice = new APInvoice(dr);

                    if (dr["PaymentCCID"] != DBNull.Value)
                    {
                        // GetCostCenter throws on a failed query even though this method otherwise
                        // reports through the helper. An ID of -1 yields the pseudo cost center
                        // for line-item cost centers.
                        oInvoice.InvoiceDetails.PaymentCostCenter = GetCostCenter((int)dr["PaymentCCID"]);
                    }
                    if (dr["PaymentGLAccountID"] != DBNull.Value)
                    {
                        // The whole payment account list is loaded for this one lookup. An ID not
                        // found there leaves PaymentGLAccount as the row constructor set it.
                        var gla = LoadPaymentGLAccounts(helper).FirstOrDefault(a => a.AccountID == (int)dr["PaymentGLAccountID"]);
                        if (gla != null)
                        {
                            oInvoice.InvoiceDetails.PaymentGLAccount = gla;
                        }

                    }

                    if (dr["PayeeID"] != DBNull.Value)
                    {
                        // The payee must match both ID and type, and without a match Payee becomes
                        // null. LoadAPInvoicePayees can leave out the signed-in user's own payee
                        // row, so that payee also comes back null here.
                        oInvoice.InvoiceDetails.Payee = LoadAPInvoicePayees(true, helper).FirstOrDefault(p => p.PayeeID == (int)dr["PayeeID"] && (int)p.PayeeType == (int)dr["PayeeType"]);

                    }

                    if (dr["Recurring"] != DBNull.Value)
                    {
                        oInvoice.Recurring = (bool)dr["Recurring"];
                    }
                    else
                    {
                        oInvoice.Recurring = false;
                    }
                }
            }



            // These loads run even when the invoice query failed, using the empty invoice's ID,
            // and all report into the same helper except InvoiceActions.
            oInvoice.LineItems = LoadAPInvoiceLineItems(oInvoice.InvoiceID, helper);
            oInvoice.Actions = InvoiceActions(oInvoice.InvoiceID);
            // Only load the GL when we don't already have transaction records.
            if (oInvoice.GLTransactions == null)
            {
                oInvoice.GLTransactions = LoadAllGLRecordsForInvoice(oInvoice.InvoiceID, helper);
            }
            // Process loading reads the client from the invoice, so an invoice that failed to load
            // passes the empty invoice's ClientID.
            oInvoice.Process = LoadAPWorkflowProcess(oInvoice.InvoiceID, oInvoice.ClientID, helper);

            return oInvoice;
        }

        /// <summary>
        /// Loads all AP payment enabled GL accounts
        /// </summary>
        /// <returns></returns>
        public List<AccountDisplayObjABS> LoadPaymentGLAccounts(ErrorHelperABS helper)
        {
            string sError = "";
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            List<AccountDisplayObjABS> lGLAccounts = new List<AccountDisplayObjABS>();

            DataSet ds = new DataSet();
            // Failure flags the helper; any "Accounts" rows present are still mapped.
            if (!data.LoadPaymentGLAccounts(ref ds, ref sError))
            {
                helper.SomethingWrong = true;
                helper.Message = sError;

            }
            if (ds.Tables["Accounts"] != null)
            {
                lGLAccounts = new List<AccountDisplayObjABS>();
                foreach (DataRow dr in ds.Tables["Accounts"].Rows)
                {
                    APAccountDisplayObj oAcc = new APAccountDisplayObj();
                    oAcc.AccountID = (int)dr["AccountID"];
                    oAcc.AccountName = (string)dr["AccountName"];
                    oAcc.AccountNumber = (string)dr["AccountNumber"];
                    oAcc.IsExpense = (bool)dr["IsExpense"];
                    oAcc.ClientID = (int)dr["ClientID"];
                    oAcc.BankID = (int)dr["BankID"];
                    oAcc.Description = (string)dr["Description"];
                    // Convert.ToBoolean accepts numeric values as well as bit values, turning any
                    // nonzero number into true, unlike the direct casts above it.
                    oAcc.UseAdvancedIntegration = Convert.ToBoolean(dr["UseAdvancedIntegration"]);
                    // PaymentTypeID is optional. When the column is missing from the result or
                    // holds null, the property keeps its default.
                    if (dr.Table.Columns.Contains("PaymentTypeID") && dr["PaymentTypeID"] != DBNull.Value) oAcc.PaymentTypeID = Convert.ToInt32(dr["PaymentTypeID"]);

                    lGLAccounts.Add(oAcc);
                }
            }
            return lGLAccounts;
        }

        /// <summary>
        /// Loads the AP line items specific GL account list
        /// </summary>
        /// <param name="helper">ErrorHelperABS</param>
        /// <returns></returns>
        public List<AccountDisplayObjABS> LoadLineItemGLAccounts(ErrorHelperABS helper)
        {
            string sError = "";
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            List<AccountDisplayObjABS> lGLAccounts = new List<AccountDisplayObjABS>();

            DataSet ds = new DataSet();
            // Failure flags the helper, and any rows returned are still mapped.
            if (!data.LoadLineItemsGLAccounts(ref ds, ref sError))
            {
                helper.SomethingWrong = true;
                helper.Message = sError;

            }
            // Maps fewer fields than the payment account list: no BankID, integration flag or
            // payment type.
            if (ds.Tables["Accounts"] != null)
            {
                lGLAccounts = new List<AccountDisplayObjABS>();
                foreach (DataRow dr in ds.Tables["Accounts"].Rows)
                {
                    APAccountDisplayObj oAcc = new APAccountDisplayObj();
                    oAcc.AccountID = (int)dr["AccountID"];
                    oAcc.AccountName = (string)dr["AccountName"];
                    oAcc.AccountNumber = (string)dr["AccountNumber"];
                    oAcc.IsExpense = (bool)dr["IsExpense"];
                    oAcc.ClientID = (int)dr["ClientID"];
                    oAcc.Description = (string)dr["Description"];

                    lGLAccounts.Add(oAcc);
                }
            }
            return lGLAccounts;

        }

        /// <summary>
        /// Returns the cost center based on the cost center ID
        /// </summary>
        /// <param name="iCostCenterID"></param>
        /// <returns></returns>
        public CostCenterDisplayObjABS GetCostCenter(int iCostCenterID)
        {
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            string sError = "";
            // Unlike most loaders here, a failed cost center query throws instead of flagging a
            // helper.
            if (!data.LoadCostCenters(ref ds, ref sError))
            {
                throw new Exception(sError);
            }

            if (ds.Tables["CostCenters"] != null)
            {
                foreach (DataRow dr in ds.Tables["CostCenters"].Rows)
                {
                    // An ID of -1 is answered from the first row of the table: it returns a cost
                    // center named for line-item use, carrying that row's ClientID. As a result an
                    // empty table returns null even for -1.
                    if (iCostCenterID == -1)
                    {
                        return new CostCenterDisplayObj(iCostCenterID, "Use Line Item Cost Centers", (int)dr["ClientID"]);
                    }
                    else if (dr["CostCenterID"] != DBNull.Value && (int)dr["CostCenterID"] == iCostCenterID)
                    {
                        return new CostCenterDisplayObj((int)dr["CostCenterID"], (string)dr["CostCenterName"], (int)dr["ClientID"]);
                    }

                }
            }
            return null;
        }

        /// <summary>
        /// Loads the company wide cost centers.
        /// </summary>
        /// <param name="helper"></param>
        /// <returns></returns>
        public List<CostCenterDisplayObjABS> LoadCostCenters(ErrorHelperABS helper)
        {
            string sError = "";
            List<CostCenterDisplayObjABS> lAccounts = new List<CostCenterDisplayObjABS>();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // Failure flags the helper, and any "CostCenters" rows present are still mapped.
            if (!data.LoadCostCenters(ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (ds.Tables["CostCenters"] != null)
            {
                lAccounts = new List<CostCenterDisplayObjABS>();
                foreach (DataRow dr in ds.Tables["CostCenters"].Rows)
                {
                    CostCenterDisplayObj cc = new CostCenterDisplayObj();
                    // Direct casts require every row to carry CostCenterID, CostCenterName and
                    // ClientID; a DBNull throws InvalidCastException.
                    cc.CostCenterID = (int)dr["CostCenterID"];
                    cc.Name = (string)dr["CostCenterName"];
                    cc.ClientID = (int)dr["ClientID"];

                    lAccounts.Add(cc);
                }
            }
            return lAccounts;
        }

        /// <summary>
        /// Loads the Payment Term Enum Data for a client invoice
        /// </summary>
        /// <param name="helper"></param>
        /// <returns></returns>
        public List<DisplayObj> LoadPaymentTerms(ErrorHelperABS helper)
        {
            string sError = "";
            List<DisplayObj> lPaymentTerms = new List<DisplayObj>();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // Failure flags the helper; any "PaymentTerms" rows present are still mapped.
            if (!data.LoadPaymentTerms(ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (ds.Tables["PaymentTerms"] != null)
            {
                lPaymentTerms = new List<DisplayObj>();
                foreach (DataRow dr in ds.Tables["PaymentTerms"].Rows)
                {
                    DisplayObj obj = new DisplayObj();
                    obj.ID = (int)dr["AcctTermID"];
                    obj.DisplayName = (string)dr["AcctTerm"];
                    // Selected mirrors each row's IsDefault, so callers find the default term by
                    // its Selected flag.
                    obj.Selected = (bool)dr["IsDefault"];

                    lPaymentTerms.Add(obj);
                }
            }

            return lPaymentTerms;

        }


        /// <summary>
        /// Loads obejcts containing the client display name and a list of vendors that the client has associated to them.
        /// </summary>
        /// <param name="helper"></param>
        /// <returns></returns>
        public List<APClientDisplayAbs> LoadAPInvoiceClients(ErrorHelperABS helper)
        {
            string sError = "";
            List<APClientDisplayAbs> lClients = new List<APClientDisplayAbs>();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // One DataSet shared by every client in the loop, so the old workflow definitions and
            // board options are fetched once and filtered per client.
            DataSet dswf = new DataSet();
            // Failure flags the helper, and any returned tables are still mapped.
            if (!data.LoadAPInvoiceClients(ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (ds.Tables["Clients"] != null)
            {
                lClients = new List<APClientDisplayAbs>();
                foreach (DataRow dr in ds.Tables["Clients"].Rows)
                {
                    APClientDisplay ad = new APClientDisplay(dr);

                    // "Clients1" holds client and vendor ID pairs. It is read without a null
                    // check, so it must exist whenever "Clients" does. The scan runs once per
                    // client, comparing every pair each time.
                    foreach (DataRow dr1 in ds.Tables["Clients1"].Rows)
                    {
                        if ((int)dr1["ClientID"] == ad.ClientID)
                        {
                            ad.VendorIDs.Add((int)dr1["VendorID"]);
                        }
                    }

                    // The helper is shared with the definition loader. Once any error is flagged,
                    // every later client in the loop gets null WorkflowSettings.
                    ad.WorkflowSettings = LoadOldWorkFlowDefinition(ad.ClientID, helper, ref dswf);

                    lClients.Add(ad);
                }
            }
            return lClients;
        }


        /// <summary>
        /// Loads obejcts containing the client display name and a list of vendors that the client has associated to them.
        /// </summary>
        /// <param name="clientid"></param>
        /// <returns></returns>
        public List<APClientDisplayAbs> LoadAPInvoiceClient(int clientid, ErrorHelperABS helper)
        {
            string sError = "";
            List<APClientDisplayAbs> lClients = new List<APClientDisplayAbs>();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            if (!data.LoadAPInvoiceClient(clientid, ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (ds.Tables["Clients"] != null)
            {
                lClients = new List<APClientDisplayAbs>();
                foreach (DataRow dr in ds.Tables["Clients"].Rows)
                {
                    APClientDisplay ad = new APClientDisplay(dr);

                    foreach (DataRow dr1 in ds.Tables["Clients1"].Rows)
                    {
                        if ((int)dr1["ClientID"] == ad.ClientID)
                        {
                            ad.VendorIDs.Add((int)dr1["VendorID"]);
                        }
                    }

                    // Uses the uncached definition overload, which queries per call; that cost is
                    // small here because only one client is requested.
                    ad.WorkflowSettings = LoadOldWorkFlowDefinition(ad.ClientID, helper);

                    lClients.Add(ad);
                }
            }
            return lClients;
        }

        public APPayeeAbs LoadAPInvoicePayee(int payeeid, int payeetype, ErrorHelperABS helper)
        {
            string sError = "";

            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // Failure flags the helper; a "Payee" table that still came back is mapped below.
            if (!data.LoadAPInvoicePayeeForPayment(payeeid, payeetype, ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (ds.Tables["Payee"] != null)
            {
                foreach (DataRow dr in ds.Tables["Payee"].Rows)
                {
                    // Only the first "Payee" row is mapped, using the two-argument APPayee
                    // constructor with true; no rows gives null. No role check is applied, unlike
                    // LoadAPInvoicePayees.
                    return new APPayee(dr, true);
                }
            }

            return null;
        }

        /// <summary>
        /// Loads all employees and vendors. Using boolean to include vendor addresses.
        /// </summary>
        /// <param name="helper"></param>
        /// <returns></returns>
        public List<APPayeeAbs> LoadAPInvoicePayees(bool bIncludeVendorAddress, ErrorHelperABS helper)
        {
            string sError = "";
            List<APPayeeAbs> lPayees = new List<APPayeeAbs>();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // The flag chooses whether vendor addresses come with the payee rows. Failure flags
            // the helper and any returned rows are still filtered and mapped.
            if (!data.LoadAPInvoicePayees(bIncludeVendorAddress, ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (ds.Tables["Payees"] != null)
            {
                lPayees = new List<APPayeeAbs>();
                foreach (DataRow dr in ds.Tables["Payees"].Rows)
                {
                    bool bAdd = true;
                    APPayee payee = new APPayee(dr);

                    //Only total admins are permitted to see other payee
                    if (payee.PayeeType == ObjectTypes.User && payee.PayeeID == _AppConn.UserID)
                    {
                        // Role properties are loaded once and cached on the shared connection, so
                        // later calls and other holders of _AppConn reuse them.
                        if (_AppConn.RoleProperties == null)
                        {
                            try
                            {
                                _AppConn.RoleProperties = LoadRolePropertiesByUserID(_AppConn.UserID);
                            }
                            catch (Exception ex)
                            {
                                helper.SomethingWrong = true;
                                helper.Message = ex.Message;
                                // A role lookup failure flags the helper and returns only the
                                // payees gathered so far; later rows are not mapped.
                                return lPayees;
                            }
                        }

                        // Allowed is asked about "Administrator" with true as its second argument.
                        // When it returns false, the user's own payee row is left out of the
                        // result.
                        if (!_AppConn.RoleProperties.Allowed("Administrator", true))
                        {
                            bAdd = false;
                        }

                    }

                    if (bAdd)
                    {
                        lPayees.Add(payee);
                    }
                }
            }

            return lPayees;
        }

        /// <summary>
        /// Results come back through the ref parameters. Only the first "Bitmask" row is read, and
        /// with no rows both values are left as the caller passed them.
        /// </summary>
        public void LoadMgmtCoAllowedPaymentTypes(ref int iAllowedTypes, ref bool bEnableCentralDisbursing, ErrorHelperABS helper)
        {
            string sError = "";
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            if (!data.LoadMgmtCoAllowedPaymentTypes(ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (ds.Tables["Bitmask"]?.Rows?.Count > 0)
            {
                foreach (DataRow dr in ds.Tables["Bitmask"].Rows)
                {
                    iAllowedTypes = (int)dr["AcceptedPaymentTypes"];
                    bEnableCentralDisbursing = (bool)dr["EnableCentralDisbursing"];
                    break;
                }
            }

        }

        public List<APVendorCodeClientSettingAbs> LoadVendorLineItemCodes(int iVendorID, int iClientID, ErrorHelperABS helper)
        {
            string sError = "";
            List<APVendorCodeClientSettingAbs> lCodes = new List<APVendorCodeClientSettingAbs>();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // Failure flags the helper; any "vc" rows present are still mapped, one setting object
            // per row.
            if (!data.LoadVendorCodeLineItems(iVendorID, iClientID, ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (ds.Tables["vc"] != null)
            {
                lCodes = new List<APVendorCodeClientSettingAbs>();
                foreach (DataRow dr in ds.Tables["vc"].Rows)
                {
                    lCodes.Add(new APVendorCodeClientSetting(dr));

                }
            }
            return lCodes;
        }

        /// <summary>
        /// Both ref values come from the first "accounts" row only, and they stay as passed when
        /// there are no rows. The return value is the GL account ID after that; for example,
        /// passing 0 and getting no rows returns 0.
        /// </summary>
        public int LoadLastPaymentInfoForClient(int iClientID, ref int iLastPaymentGLAccountID, ref int iLastPaymentCCID, ErrorHelperABS helper)
        {
            string sError = "";
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            if (!data.LoadLastPaymentInfoForClient(iClientID, ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (ds.Tables["accounts"]?.Rows?.Count > 0)
            {
                foreach (DataRow dr in ds.Tables["accounts"].Rows)
                {
                    iLastPaymentGLAccountID = (int)dr["DefaultGLAccountID"];
                    iLastPaymentCCID = (int)dr["LastPaymentCCID"];
                    break;
                }
            }

            return iLastPaymentGLAccountID;
        }

        /// <summary>
        /// The data layer counts matches for client, payee, payee type and invoice number, and also
        /// receives this invoice's ID. On a failed query iCount stays 0, so the answer is false and
        /// only the helper shows the error.
        /// </summary>
        public bool IsInvoiceNumberDuplicate(int iClientID, int iPayeeID, ObjectTypes ePayeeType, int iInvoiceID, string sInvoiceNumber, ErrorHelperABS helper)
        {
            string sError = "";

            int iCount = 0;
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            if (!data.IsInvoiceNumberDuplicate(iClientID, iPayeeID, ePayeeType, iInvoiceID, sInvoiceNumber, ref iCount, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            return iCount > 0 ? true : false;
        }

        /// <summary>
        /// Load advance options associated with the stageID selected for a specific client.
        /// </summary>
        /// <param name="iStageID"></param>
        /// <param name="helper"></param>
        /// <returns></returns>
        public List<APWFStageParameterAbs> LoadStageAdvancedParameter(int iStageID, int iClientID, ErrorHelperABS helper)
        {
            string sError = "";
            List<APWFStageParameterAbs> lSetups = new List<APWFStageParameterAbs>();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            if (!data.LoadAdvanceSetupFromStageID(ref ds, iStageID, iClientID, ref sError))
            {

                helper.Message = sError;
                // This is the only loader in this class that also records FunctionName on the
                // helper.
                helper.FunctionName = "LoadStageAdvancedParameter";
                helper.SomethingWrong = true;

            }

            if (ds?.Tables?["Setup"] != null)
            {
                lSetups = new List<APWFStageParameterAbs>();
                foreach (DataRow dr in ds.Tables["Setup"].Rows)
                {
                    // Each "Setup" row becomes one stage parameter, in table order.
                    lSetups.Add(new APWorkFlowStageParameter(dr));

                }
            }

            return lSetups;
        }

        /// <summary>
        /// Loads a list of APInvoiceLineItemAbs from the database using the InvoiceID.
        /// </summary>
        /// <param name="iInvoiceID"></param>
        /// <returns></returns>
        public List<APInvoiceLineItemAbs> LoadAPInvoiceLineItems(int iInvoiceID, ErrorHelperABS helper)
        {
            string sError = "";
            List<APInvoiceLineItemAbs> lLineItems = new List<APInvoiceLineItemAbs>();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // Failure flags the helper, and any line item rows that came back are still mapped.
            if (!data.LoadAPInvoiceLineItems(iInvoiceID, ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (ds?.Tables?["LineItems"]?.Rows?.Count > 0)
            {
                lLineItems = new List<APInvoiceLineItemAbs>();
                foreach (DataRow dr in ds.Tables["LineItems"].Rows)
                {
                    APInvoiceLineItem ili = new APInvoiceLineItem(dr);

                    // A line item account ID of 0 means no account, so no lookup is done. When
                    // there is an ID, errors from the account lookup are reported through the
                    // helper.
                    if (ili.ExpenseGLAccount != null && ili.ExpenseGLAccount.AccountID != 0)
                    {
                        // Each line item with an account reloads the whole line-item account list.
                        // An ID not found there sets ExpenseGLAccount to null, because
                        // FirstOrDefault yields null.
                        ili.ExpenseGLAccount = LoadLineItemGLAccounts(helper).FirstOrDefault(a => a.AccountID == ili.ExpenseGLAccount.AccountID);
                    }

                    if (dr["CostCenterID"] != DBNull.Value)
                    {
                        // The full cost center list is reloaded for every line item that has one.
                        // An ID not found there sets CostCenter to null.
                        ili.CostCenter = LoadCostCenters(helper).FirstOrDefault(c => c.CostCenterID == (int)dr["CostCenterID"]);
                    }
                    lLineItems.Add(ili);
                }
            }

            return lLineItems;
        }

        /// <summary>
        /// Loads a list of APInvoiceActionABS from the database using the InvoiceID.
        /// </summary>
        /// <param name="iInvoiceID"></param>
        /// <returns></returns>
        public List<APInvoiceActionABS> LoadAPInvoiceActions(int iInvoiceID, ErrorHelperABS helper)
        {
            string sError = "";
            List<APInvoiceActionABS> lActions = new List<APInvoiceActionABS>();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // Failure flags the helper; any action rows present are still mapped.
            if (!data.LoadAPInvoiceActions(iInvoiceID, ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (ds?.Tables?["InvoiceActions"]?.Rows?.Count > 0)
            {
                APBusiness.Models.InvoiceActions.APAFactory factory = new APBusiness.Models.InvoiceActions.APAFactory();
                lActions = new List<APInvoiceActionABS>();
                foreach (DataRow dr in ds.Tables["InvoiceActions"].Rows)
                {
                    // The factory builds each action from its row, and every action read here is
                    // marked IsTaken.
                    APInvoiceActionABS action = factory.LoadFromDataRow(dr);
                    action.IsTaken = true;

                    lActions.Add(action);
                }
            }
            return lActions;
        }

        /// <summary>
        /// Loads the invoice actions as an action list for an invoice ID.
        /// </summary>
        /// <param name="iInvoiceID"></param>
        /// <returns></returns>
        public APBusiness.Models.InvoiceActions.APInvoiceActionList InvoiceActions(int iInvoiceID)
        {
            ErrorHelperABS helper = new ErrorHelperABS();
            // The helper is local and not returned, so a failed action load simply yields a list
            // wrapping no actions.
            return new APBusiness.Models.InvoiceActions.APInvoiceActionList(LoadAPInvoiceActions(iInvoiceID, helper));
        }

        /// <summary>
        /// Loads specific budget information for a GL account.
        /// </summary>
        /// <param name="oAccount"></param>
        /// <returns></returns>
        public APAccountBudgetInfoABS LoadGLAccountBudgetInfo(AccountDisplayObjABS oAccount, ErrorHelperABS helper)
        {
            string sError = "";
            // Without budget rows the result is the empty info object with only Account set. With
            // rows, the last row wins and Account is passed into its constructor.
            APAccountBudgetInfoABS oBudgetInfo = new APAccountBudgetInfo();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            if (!data.LoadGLAccountBudgetInfo(oAccount.AccountID, ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            oBudgetInfo.Account = oAccount;
            if (ds?.Tables?["BudgetInfo"]?.Rows?.Count > 0)
            {
                foreach (DataRow dr in ds.Tables["BudgetInfo"].Rows)
                {
                    oBudgetInfo = new APAccountBudgetInfo(oAccount, dr);
                }
            }

            return oBudgetInfo;
        }

        /// <summary>
        /// Returns a list of GLRecordABS for an AP invoice.
        /// </summary>
        /// <returns></returns>
        public List<GLTransactionABS> LoadAllGLRecordsForInvoice(int iInvoiceID, ErrorHelperABS helper)
        {
            string sError = "";
            List<GLTransactionABS> lTransactions = new List<GLTransactionABS>();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            if (!data.LoadAllGLRecordsForInvoice(iInvoiceID, ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (ds?.Tables?["gl"]?.Rows?.Count > 0)
            {
                // The GL loader is rebuilt from the same connection fields, so it reads with the
                // same connection string, service URL, type and user.
                GLFunctions.LoadFunctionsBusiness loadFunctions = new GLFunctions.LoadFunctionsBusiness(_AppConn.ConnectionString, _AppConn.WebServiceUrl, _AppConn.ConnectionType, _AppConn.UserID, _AppConn.Username, _AppConn.Password, _AppConn.DisplayName);

                foreach (DataRow dr in ds.Tables["gl"].Rows)
                {
                    // Each transaction ID triggers a full GL load. Each record's cost center is
                    // then swapped for the one GetCostCenter returns, which can be null for an
                    // unknown ID; an ID of 0 is left as is.
                    GLTransactionABS t = loadFunctions.GetGLTransactionFromTransactionIDFull((int)dr["TransactionID"], helper);
                    foreach (var r in t.GLRecords)
                    {
                        if (r.CostCenterDisplay != null && r.CostCenterDisplay.CostCenterID != 0)
                        {
                            r.CostCenterDisplay = GetCostCenter(r.CostCenterDisplay.CostCenterID);
                        }
                    }

                    // Transactions whose TCID is 0 are left out of the result.
                    if (t.TCID != 0)
                    {
                        lTransactions.Add(t);
                    }
                }
            }

            return lTransactions;
        }

        /// <summary>
        /// Done for consistency. This method will send payment ID over to the Payment execute of builder.
        /// </summary>
        /// <param name="oPayment"></param>
        /// <param name="bAllowOverride"></param>
        /// <returns></returns>
        public List<ValidationErrorCode> ValidationErrorCodes(PaymentABS oPayment, bool bAllowOverride)
        {
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            List<ValidationErrorCode> lErrorCodes = new List<ValidationErrorCode>();

            List<PaymentEntryItem> lEntryItems = new List<PaymentEntryItem>();
            foreach (var record in oPayment.AppliedPayments)
            {
                PaymentEntryItem item = new PaymentEntryItem();
                item.LineItemID = record.LineItemID;
                item.PaymentAmount = record.Amount;
                // Every applied payment must belong to an invoice and line item present in
                // oPayment.Invoices, or the chained FirstOrDefault calls throw
                // NullReferenceException. For a vendor credit line the amount is negated, so an
                // applied 50.00 is sent as -50.00.
                if (oPayment.Invoices.FirstOrDefault(i => i.InvoiceID == record.InvoiceID).LineItems.FirstOrDefault(li => li.LineItemID == record.LineItemID).VendorCredit == true)
                {
                    //We don't want the amount to show up as a negative in the post RTP lockdown.
                    //And after void, the amount from the Vendor CR will be negative
                    //We'll keep both the logic for the same purpose
                    item.PaymentAmount = item.PaymentAmount * -1;
                }
                lEntryItems.Add(item);

            }

            DataTable dt = new DataTable();
            // The data layer receives the entry items, the override flag, the payment date and the
            // payment type, and answers with error rows. A null table yields an empty list.
            dt = data.LoadValidationErrorCodes(lEntryItems.ToArray(), bAllowOverride, oPayment.PaymentDate, oPayment.PaymentType);

            if (dt != null)
            {
                foreach (DataRow dr in dt.Rows)
                {
                    if (dr["ErrorCode"] != DBNull.Value)
                    {
                        // GetCode maps the row's code string to a ValidationErrorCode, and the
                        // row's ErrorText, when present, replaces its message. Rows with a null
                        // ErrorCode are skipped.
                        ValidationErrorCode v = ValidationErrorCode.GetCode((string)dr["ErrorCode"]);
                        if (dr["ErrorText"] != DBNull.Value)
                        {
                            v.Message = (string)dr["ErrorText"];
                        }

                        if (dr["AllowOverride"] != DBNull.Value)
                        {
                            if((bool)dr["AllowOverride"])
                            {
                                v.PreventOverride = !(bool)dr["AllowOverride"];
                            }
                        }

                        lErrorCodes.Add(v);
                    }
                }
            }

            return lErrorCodes;
        }

        #region Payment
        /// <summary>
        /// Loads the AP Payments for an invoice ID. 
        /// </summary>
        /// <param name="iInvoiceID"></param>
        /// <returns></returns>
        public List<PaymentABS> LoadPayments(int iInvoiceID)
        {
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            List<PaymentABS> lPayments = new List<PaymentABS>();
            try
            {
                // The "paymentids" table is indexed directly; a missing table throws when its rows
                // are read.
                DataTable dt = data.LoadPaymentsByInvoiceID(iInvoiceID).Tables["paymentids"];
                foreach (DataRow row in dt.Rows)
                {
                    int iPaymentID = 0;
                    // PaymentID goes through ToString and TryParse, so any numeric column type
                    // works, and null or unparsable IDs are skipped. LoadPayment returns null for
                    // an ID with no payment row, and that null is added to the list as is.
                    if (row["PaymentID"] != DBNull.Value && int.TryParse(row["PaymentID"].ToString(), out iPaymentID))
                    {
                        lPayments.Add(LoadPayment(iPaymentID));
                    }

                }
            }
            catch
            {
                throw;
            }

            return lPayments;
        }

        /// <summary>
        /// Loads a payment ABS by PaymentID
        /// </summary>
        /// <param name="iPaymentID"></param>
        /// <returns></returns>
        public PaymentABS LoadPaymentByID(int iPaymentID)
        {
            // Zero and negative IDs are rejected before any query runs.
            if (iPaymentID <= 0)
                throw new ArgumentException(String.Format("PaymentID ({0}) is not valid.", iPaymentID));

            CreateEmptyClass fac = new CreateEmptyClass();

            // This factory payment is returned even when no row is found, so callers get a
            // non-null object with PaymentID unset.
            PaymentABS oPayment = fac.GetEmptyPayment();

            try
            {
                DataSet ds = new LoadFunctionsData(_AppConn).LoadPayment(iPaymentID);
                if (ds != null)
                {
                    if (ds.Tables["payments"]?.Rows?.Count > 0)
                    {
                        foreach (DataRow dr in ds.Tables["payments"].Rows)
                        {
                            oPayment.PaymentID = (int)dr["PaymentID"];
                            if (dr["ClientID"] != DBNull.Value)
                            {
                                oPayment.ClientID = (int)dr["ClientID"];
                            }
                            if (dr["CheckNumber"] != DBNull.Value)
                            {
                                oPayment.CheckNumber = Convert.ToInt32(dr["CheckNumber"]);
                            }
                            if (dr["Amount"] != DBNull.Value)
                            {
                                oPayment.Amount = (decimal)dr["Amount"];
                            }
                            if (dr["PaymentDate"] != DBNull.Value)
                            {
                                oPayment.PaymentDate = (DateTime)dr["PaymentDate"];
                            }
                            if (dr["Memo"] != DBNull.Value)
                            {
                                oPayment.Memo = (string)dr["Memo"];
                            }
                            if (dr["Printed"] != DBNull.Value)
                            {
                                oPayment.Printed = (bool)dr["Printed"];
                            }
                            if (dr["Voided"] != DBNull.Value)
                            {
                                oPayment.Voided = (bool)dr["Voided"];
                            }
                            if (dr["VoidGLTransactionID"] != DBNull.Value)
                            {
                                oPayment.VoidGLTransactionID = (int)dr["VoidGLTransactionID"];
                            }
                            if (dr["FromAPI"] != DBNull.Value)
                            {
                                oPayment.FromAPI = (bool)dr["FromAPI"];
                            }
                            if (dr["AcceptedAPI"] != DBNull.Value)
                            {
                                oPayment.AcceptedAPI = (bool)dr["AcceptedAPI"];
                            }

                            // The int.Parse(ToString()) > 0 guards treat 0 and negative values as
                            // not set; for example, BatchID 0 leaves BatchID at its default. A
                            // non-integer text value would make int.Parse throw FormatException.
                            if (dr["PaymentType"] != DBNull.Value && int.Parse(dr["PaymentType"].ToString()) > 0)
                            {
                                oPayment.PaymentType = (PaymentTypes)(int)dr["PaymentType"];
                            }

                            if (dr["GLTransactionID"] != DBNull.Value && int.Parse(dr["GLTransactionID"].ToString()) > 0)
                            {
                                oPayment.GLTransactionID = (int)dr["GLTransactionID"];
                            }

                            if (dr["BatchID"] != DBNull.Value && int.Parse(dr["BatchID"].ToString()) > 0)
                            {
                                oPayment.BatchID = (int)dr["BatchID"];
                            }

                            if (dr["APBasis"] != DBNull.Value && int.Parse(dr["APBasis"].ToString()) > 0)
                            {
                                // A missing or non-positive basis is stored as
                                // AccountingBasis.None rather than left at the default.
                                oPayment.APBasis = (AccountingBasis)(int)dr["APBasis"];
                            }
                            else { oPayment.APBasis = AccountingBasis.None; }

                            if (dr["CheckNumberSeries"] != DBNull.Value && int.Parse(dr["CheckNumberSeries"].ToString()) > 0)
                            {
                                oPayment.CheckNumberSeries = (int)dr["CheckNumberSeries"];
                            }

                            if (dr["PaymentCCID"] != DBNull.Value && int.Parse(dr["PaymentCCID"].ToString()) > 0)
                            {
                                // Cost center, GL account and payee are placeholders carrying only
                                // IDs; nothing is looked up here, unlike LoadPayment.
                                oPayment.PaymentCC = new CostCenterDisplayObj();
                                oPayment.PaymentCC.CostCenterID = (int)dr["PaymentCCID"];
                            }
                            if (dr["PaymentGLAccountID"] != DBNull.Value && int.Parse(dr["PaymentGLAccountID"].ToString()) > 0)
                            {
                                oPayment.PaymentGLAccount = fac.GetAccountDisplayObj();
                                oPayment.PaymentGLAccount.AccountID = (int)dr["PaymentGLAccountID"];
                            }
                            if (dr["PayeeID"] != DBNull.Value && int.Parse(dr["PayeeID"].ToString()) > 0)
                            {
                                oPayment.Payee = fac.GetEmptyPayee();
                                oPayment.Payee.PayeeID = (int)dr["PayeeID"];
                                oPayment.Payee.PayeeType = (ObjectTypes)(int)dr["PayeeType"];
                            }

                            ErrorHelperABS helper = fac.GetEmptyErrorHelper();
                            oPayment.AppliedPayments = LoadAppliedPaymentsForPayment(iPaymentID, helper);
                            // Invoice IDs come from a separate query and each invoice is built by
                            // LoadInvoiceByID, so any invoice failure throws out of this method.
                            int[] iInvoiceIDs = InvoiceIDsForPayment(iPaymentID);
                            for (int index = 0; index < iInvoiceIDs.Length; ++index)
                            {

                                int iInvoiceID = iInvoiceIDs[index];
                                oPayment.Invoices.Add(LoadInvoiceByID(iInvoiceID));
                            }
                        }
                    }
                }
            }
            catch
            {
                throw;
            }

            return oPayment;
        }

        /// <summary>
        /// Unlike LoadPaymentByID, this returns null when no payment row exists and resolves cost
        /// center, GL account and payee into full records. Several columns are read with direct
        /// casts that require non-null values.
        /// </summary>
        public PaymentABS LoadPayment(int iPaymentID)
        {
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            PaymentABS oPayment = null;
            // One helper collects errors from every lookup below; it is local, so those errors are
            // not passed to the caller.
            ErrorHelperABS helper = new CreateEmptyClass().GetEmptyErrorHelper();

            try
            {
                DataSet ds = data.LoadPayment(iPaymentID);
                if (ds?.Tables["payments"]?.Rows?.Count > 0)
                {
                    foreach (DataRow dr in ds.Tables["payments"].Rows)
                    {
                        // Only the first row is mapped; the break at the end of the loop stops
                        // after it.
                        oPayment = new Payment();

                        if (dr["PaymentCCID"] != DBNull.Value && int.Parse(dr["PaymentCCID"].ToString()) > 0)
                        {
                            // The full cost center list is loaded for this lookup, and an unknown
                            // ID leaves PaymentCC null.
                            oPayment.PaymentCC = LoadCostCenters(helper).FirstOrDefault(cc => cc.CostCenterID == (int)dr["PaymentCCID"]);

                        }


                        oPayment.PaymentID = (int)dr["PaymentID"];
                        oPayment.ClientID = (int)dr["ClientID"];

                        if (dr["PaymentGLAccountID"] != DBNull.Value && int.Parse(dr["PaymentGLAccountID"].ToString()) > 0)
                        {
                            oPayment.PaymentGLAccount = LoadPaymentGLAccounts(helper).FirstOrDefault(a => a.AccountID == (int)dr["PaymentGLAccountID"]);

                        }

                        if (dr["PayeeID"] != DBNull.Value && int.Parse(dr["PayeeID"].ToString()) > 0)
                        {
                            // Payees are loaded without vendor addresses. The signed-in user's own
                            // payee row can be left out by that load, in which case Payee is null.
                            oPayment.Payee = LoadAPInvoicePayees(false, helper).FirstOrDefault(p => p.PayeeID == (int)dr["PayeeID"] && p.PayeeType == (ObjectTypes)dr["PayeeType"]);

                        }

                        if (dr["PaymentType"] != DBNull.Value && int.Parse(dr["PaymentType"].ToString()) > 0)
                        {
                            oPayment.PaymentType = (PaymentTypes)(int)dr["PaymentType"];
                        }

                        // CheckNumber goes through Convert.ToInt32, which accepts numeric column
                        // types other than int; the casts that follow need exact types and
                        // non-null values.
                        oPayment.CheckNumber = Convert.ToInt32(dr["CheckNumber"]);
                        oPayment.Amount = (decimal)dr["Amount"];
                        oPayment.PaymentDate = (DateTime)dr["PaymentDate"];
                        oPayment.Memo = (string)dr["Memo"];
                        oPayment.Printed = (bool)dr["Printed"];
                        if (dr["GLTransactionID"] != DBNull.Value && int.Parse(dr["GLTransactionID"].ToString()) > 0)
                        {
                            oPayment.GLTransactionID = (int)dr["GLTransactionID"];
                        }
                        oPayment.Voided = (bool)dr["Voided"];
                        if (dr["BatchID"] != DBNull.Value && int.Parse(dr["BatchID"].ToString()) > 0)
                        {
                            oPayment.BatchID = (int)dr["BatchID"];
                        }
                        if (dr["APBasis"] != DBNull.Value && int.Parse(dr["APBasis"].ToString()) > 0)
                        {
                            oPayment.APBasis = (AccountingBasis)(int)dr["APBasis"];
                        }
                        else { oPayment.APBasis = AccountingBasis.None; }

                        if (dr["CheckNumberSeries"] != DBNull.Value && int.Parse(dr["CheckNumberSeries"].ToString()) > 0)
                        {
                            oPayment.CheckNumberSeries = (int)dr["CheckNumberSeries"];
                        }

                        oPayment.FromAPI = (bool)dr["FromAPI"];
                        oPayment.AcceptedAPI = (bool)dr["AcceptedAPI"];
                        if (dr["VoidGLTransactionID"] != DBNull.Value)
                        {
                            oPayment.VoidGLTransactionID = (int)dr["VoidGLTransactionID"];
                        }

                        oPayment.AppliedPayments = LoadAppliedPaymentsForPayment(iPaymentID, helper);
                        // Invoices come from the helper-reporting LoadInvoicesByPaymentID and are
                        // appended to whatever the new Payment already holds.
                        oPayment.Invoices.AddRange(LoadInvoicesByPaymentID(iPaymentID, helper));

                        break;
                    }
                }
            }
            catch
            {
                throw;
            }

            return oPayment;
        }

        /// <summary>
        /// Loads a list of Applied Payment objects for a PaymentID.
        /// </summary>
        /// <param name="iPaymentID"></param>
        /// <returns></returns>
        public List<AppliedPaymentAPRecordABS> LoadAppliedPaymentsForPayment(int iPaymentID, ErrorHelperABS helper)
        {
            string sError = "";
            List<AppliedPaymentAPRecordABS> lPayments = new List<AppliedPaymentAPRecordABS>();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // Failure flags the helper; any applied payment rows present are still mapped.
            if (!data.LoadAppliedPaymentsForPayment(iPaymentID, ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (ds?.Tables?["appliedpayments"]?.Rows?.Count > 0)
            {
                foreach (DataRow dr in ds.Tables["appliedpayments"].Rows)
                {
                    APAccountDisplayObj oGLA = new APAccountDisplayObj();
                    CostCenterDisplayObj oCC = new CostCenterDisplayObj();
                    AppliedPaymentAPRecordABS oPayment = new AppliedPaymentAPRecord();
                    oPayment.ID = (int)dr["ID"];
                    oPayment.PaymentID = (int)dr["PaymentID"];
                    oPayment.InvoiceID = (int)dr["InvoiceID"];
                    oPayment.LineItemID = (int)dr["LineItemID"];
                    if (dr["PaymentGLAccount"] != DBNull.Value)
                    {
                        // Each row with an account reloads the whole payment account list, and an
                        // unknown ID leaves PaymentGLAccount null.
                        oPayment.PaymentGLAccount = LoadPaymentGLAccounts(helper).FirstOrDefault(a => a.AccountID == (int)dr["PaymentGLAccount"]);

                    }
                    if (dr["CostCenterID"] != DBNull.Value)
                    {
                        // Each row with a cost center reloads the full cost center list, and an
                        // unknown ID leaves CostCenter null.
                        oPayment.CostCenter = LoadCostCenters(helper).FirstOrDefault(c => c.CostCenterID == (int)dr["CostCenterID"]);

                    }
                    oPayment.Amount = (decimal)dr["Amount"];
                    // Amount and GLTransactionID are cast directly and must be non-null in every
                    // row.
                    oPayment.GLTransactionID = (int)dr["GLTransactionID"];

                    lPayments.Add(oPayment);
                }
            }

            return lPayments;
        }

        /// <summary>
        /// Loads a list of applied payments for a specific invoice ID.
        /// </summary>
        /// <param name="iInvoiceID"></param>
        /// <returns></returns>
        public List<AppliedPaymentAPRecordABS> LoadAppliedPaymentForInvoice(int iInvoiceID)
        {
            List<AppliedPaymentAPRecordABS> lPaymentRecs = new List<AppliedPaymentAPRecordABS>();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);

            try
            {
                // Unlike LoadAppliedPaymentsForPayment, names come from columns joined into this
                // table, so no further lookups run per row.
                DataTable dt = data.AppliedPaymentsByInvoiceID(iInvoiceID);
                foreach (DataRow dr in dt.Rows)
                {
                    AppliedPaymentAPRecordABS oDisRec = new AppliedPaymentAPRecord();
                    // Every scalar column is checked for DBNull, so null values leave the record's
                    // defaults in place.
                    if (dr["ID"] != DBNull.Value)
                        oDisRec.ID = (int)dr["ID"];
                    if (dr["PaymentID"] != DBNull.Value)
                        oDisRec.PaymentID = (int)dr["PaymentID"];
                    if (dr["InvoiceID"] != DBNull.Value)
                        oDisRec.InvoiceID = (int)dr["InvoiceID"];
                    if (dr["LineItemID"] != DBNull.Value)
                        oDisRec.LineItemID = (int)dr["LineItemID"];
                    if (dr["Amount"] != DBNull.Value)
                        oDisRec.Amount = (decimal)dr["Amount"];
                    if (dr["GLTransactionID"] != DBNull.Value)
                        oDisRec.GLTransactionID = (int)dr["GLTransactionID"];

                    //Account and cost center info.
                    oDisRec.PaymentGLAccount = new APAccountDisplayObj();
                    // PaymentGLAccount and CostCenter are always created, so callers get objects
                    // with ID 0 and no names when the columns are null.
                    if (dr["PaymentGLAccount"] != DBNull.Value)
                    {
                        oDisRec.PaymentGLAccount.AccountID = (int)dr["PaymentGLAccount"];
                        if (dr["AccountName"] != DBNull.Value)
                            oDisRec.PaymentGLAccount.AccountName = (string)dr["AccountName"];
                        if (dr["AccountNumber"] != DBNull.Value)
                            oDisRec.PaymentGLAccount.AccountNumber = (string)dr["AccountNumber"];
                    }
                    oDisRec.CostCenter = new CostCenterDisplayObj();
                    if (dr["CostCenterID"] != DBNull.Value)
                    {
                        oDisRec.CostCenter.CostCenterID = (int)dr["CostCenterID"];
                        if (dr["CostCenterName"] != DBNull.Value)
                            oDisRec.CostCenter.Name = (string)dr["CostCenterName"];
                        if (dr["CostCenterNumber"] != DBNull.Value)
                            oDisRec.CostCenter.CostCenterNumber = (int)dr["CostCenterNumber"];
                        if (dr["ClientID"] != DBNull.Value)
                            oDisRec.CostCenter.ClientID = (int)dr["ClientID"];
                    }

                    lPaymentRecs.Add(oDisRec);
                }
            }
            catch
            {
                throw;
            }

            return lPaymentRecs;
        }


        /// <summary>
        /// Loads the check settings for an invoice client.
        /// </summary>
        /// <param name="iClientID"></param>
        /// <returns></returns>
        public CheckSettingsABS LoadCheckSettings(int iClientID, ErrorHelperABS helper)
        {
            CheckSettingsABS ck = null;

            string sError = "";
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // Failure flags the helper, and a "ckSet" table that still came back is used.
            if (!data.LoadCheckSettings(iClientID, ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (ds.Tables["ckSet"] != null)
            {
                if (ds.Tables["ckSet"].Rows.Count > 0)
                {
                    // Only the first row is used; with no table or no rows the result is null.
                    ck = new CheckSetting(ds.Tables["ckSet"].Rows[0]);
                }
            }
            return ck;
        }

        public byte[] LoadCheckImage(int iPaymentID)
        {
            // Returns the first image, or null when the payment has none.
            return LoadCheckImages(iPaymentID).FirstOrDefault();
        }

        public List<byte[]> LoadCheckImages(int iPaymentID)
        {
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            List<byte[]> images = new List<byte[]>();
            DataTable dtCheck = data.LoadCheckImages(iPaymentID);
            foreach (DataRow dr in dtCheck.Rows)
            {
                // Each "blob" value is cast to byte[]; a DBNull there throws InvalidCastException,
                // so every image row must hold data.
                images.Add((byte[])dr["blob"]);
            }

            return images;
        }
        #endregion


        /// <summary>
        /// Loads a list of EMail addresses for a vendor
        /// </summary>
        /// <param name="iPayeeID">iPayeeID is the unique ID for the payee</param>
        /// <param name="ePayeeType">This is the payee type. If this is an employee, then baseEmployeeID needs to be sent in for the iPayee ID.</param>
        public string LoadEmailStringForPayee(int iPayeeID, ObjectTypes ePayeeType, ErrorHelperABS helper)
        {
            StringBuilder strMail = new StringBuilder();
            string sError = "";

            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // Failure flags the helper and returns an empty string without reading any table.
            if (!data.LoadPayeeEmail(iPayeeID, ePayeeType, ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }
            else
            {
                // Null addresses are skipped and the rest are joined with "; " in row order. For
                // example, two addresses give "first; second", and none gives an empty string.
                foreach (DataRow dr in ds.Tables["Emails"].Rows)
                {
                    if (dr["EmailAddress"].GetType() != typeof(DBNull))
                    {
                        if ((string)dr["EmailAddress"] != null) //just being cautious
                        {
                            if (strMail.ToString() != "")
                            {
                                strMail.Append("; ");
                            }
                            strMail.Append((string)dr["EmailAddress"]);
                        }

                    }
                }
            }

            return strMail.ToString();
        }

        #region Load ClientClosingSettings

        public bool DoesUserUseDefaultEmailClient(int iUserID, ErrorHelperABS helper)
        {
            // iUses starts as a boxed false, so if the data call leaves it alone the answer is
            // false. The final cast needs the data layer to store a bool there.
            object iUses = false;
            string sError = "";
            if (!new LoadFunctionsData(_AppConn).CheckUserDefaultEmailClient(iUserID, ref iUses, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            return (bool)iUses;
        }

        /// <summary>
        /// Loads the client closing settings
        /// </summary>
        /// <param name="iClientID"></param>
        /// <returns></returns>
        public ClientClosingSettingABS LoadClientClosingSettings(int iClientID)
        {
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            List<ClientClosingSettingABS> lSettings = new List<ClientClosingSettingABS>();
            DataSet dsClientSettings = new DataSet();
            try
            {
                // All clients' closing settings are loaded and scanned. The first row for
                // iClientID wins, and no match returns null.
                dsClientSettings = data.ClientClosingSettings();
                if (dsClientSettings?.Tables["ClientSettings"]?.Rows?.Count > 0)
                {
                    foreach (DataRow dr in dsClientSettings.Tables["ClientSettings"].Rows)
                    {
                        if ((int)dr["ClientID"] == iClientID)
                        {
                            return new ClientClosingSetting(dr);
                        }
                    }
                }
            }
            catch
            {
                throw;
            }

            return null;
        }
        #endregion

        #region Load mgmt. co settings
        /// <summary>
        /// Loads the management company settings
        /// </summary>
        /// <returns></returns>
        public ManagementCompanyABS LoadManagementCompanySettings()
        {

            LoadFunctionsData data = new LoadFunctionsData(_AppConn);

            DataSet dsMgmtSettings = new DataSet();

            // The company and its GL description settings start from factory objects; fields
            // without a column value keep those defaults.
            ManagementCompanyABS mc = Caliber.Models.CreateEmptyClass.GetManagementCompany();
            mc.GLDescriptionSettings = Caliber.Models.CreateEmptyClass.GetGLDescriptionSettings();
            try
            {
                dsMgmtSettings = data.LoadMgmtCoSettings();
                if (dsMgmtSettings != null)
                {
                    if (dsMgmtSettings.Tables["MgmtSettings"]?.Rows?.Count > 0)
                    {
                        foreach (DataRow dr in dsMgmtSettings.Tables["MgmtSettings"].Rows)
                        {
                            if (dr["PostingLimitDays"] != DBNull.Value)
                            {
                                // A null PostingLimitDays leaves the factory default in place.
                                mc.PostingLimitDays = (int)dr["PostingLimitDays"];
                            }

                            if (dr["APGLSettingID"] != DBNull.Value)
                            {
                                string sPost = (string)dr["APGLSettingID"];
                                if (!string.IsNullOrEmpty(sPost))
                                {
                                    string[] sPosts = new string[sPost.Length];
                                    // Each character position is one flag, read left to right: 1
                                    // IncludePaymentText, 2 IncludeVendor, 3 IncludeCheckNumber, 4
                                    // IncludeInvoiceNumber, 5 IncludeLineItemDescription, 6
                                    // IncludeInvoiceAmount. A digit 1 sets the flag true and any
                                    // other digit sets it false. For example, "101100" turns on
                                    // payment text, check number and invoice number only.
                                    for (int i = 0; i < sPost.Length; ++i)
                                    {
                                        int iTest = 0;

                                        // Non-digit characters are skipped without touching their
                                        // flag, so that position keeps the factory default.
                                        if (int.TryParse(sPost.Substring(i, 1), out iTest))
                                        {
                                            int iInt = i + 1;
                                            //Some old code. Going to reuse the integer values to determine the bits that are flipped.
                                            switch (iInt)//There's 6 bits. Switch structure is easy to read.
                                            {
                                                case 1:
                                                    mc.GLDescriptionSettings.IncludePaymentText = (iTest == 1) ? true : false;
                                                    break;
                                                case 2:
                                                    mc.GLDescriptionSettings.IncludeVendor = (iTest == 1) ? true : false;
                                                    break;
                                                case 3:
                                                    mc.GLDescriptionSettings.IncludeCheckNumber = (iTest == 1) ? true : false;
                                                    break;
                                                case 4:
                                                    mc.GLDescriptionSettings.IncludeInvoiceNumber = (iTest == 1) ? true : false;
                                                    break;
                                                case 5:
                                                    mc.GLDescriptionSettings.IncludeLineItemDescription = (iTest == 1) ? true : false;
                                                    break;
                                                case 6:
                                                    mc.GLDescriptionSettings.IncludeInvoiceAmount = (iTest == 1) ? true : false;
                                                    break;
                                                default:
                                                    // A digit in the seventh or any later position
                                                    // throws ConfigurationException and aborts the whole
                                                    // settings load.
                                                    throw new ConfigurationException("AP GL Settings contains an unsupported value.");
                                            }

                                        }
                                    }
                                }
                            }
                            if (dr["APAppendLongDesc"] != DBNull.Value)
                            {
                                mc.GLDescriptionSettings.AppendLongDescription = (bool)dr["APAppendLongDesc"];
                            }
                            // Only the first settings row is used. When the DataSet is null or the
                            // table has no rows the method returns null, not an empty object.
                            return mc;
                        }
                    }
                }

            }
            catch
            {
                throw;
            }

            return null;
        }
        #endregion

        #region Recurrence Functions
        public List<RecurrenceABS> LoadRecurrences(int iClientID, int iPayeeID)
        {
            List<RecurrenceABS> lRecurring = new List<RecurrenceABS>();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            try
            {
                // Rows come back for one client and payee pair and are mapped in table order.
                DataTable dt = data.LoadRecurrences(iClientID, iPayeeID);
                foreach (DataRow row in dt.Rows)
                {
                    RecurrenceABS r = APFactory.GetEmptyRecurrence();
                    r.RecurrenceID = (int)row["RecurrenceID"];
                    if (row["RecurrenceName"] != DBNull.Value)
                    {
                        r.RecurrenceName = (string)row["RecurrenceName"];
                    }
                    if (row["CategoryID"] != DBNull.Value)
                    {
                        r.CategoryID = (int)row["CategoryID"];
                    }
                    else
                    {
                        // A null CategoryID is stored as 0.
                        r.CategoryID = 0;
                    }
                    if (row["InvoiceID"] != DBNull.Value)
                    {
                        r.InvoiceID = (int)row["InvoiceID"];
                    }
                    else
                    {
                        // A row without an InvoiceID throws, which aborts the whole list rather
                        // than skipping the row.
                        throw new Exception("InvoiceID cannot be null for memorized invoices.");
                    }
                    if (row["Frequency"] != DBNull.Value)
                    {
                        r.Frequency = (int)row["Frequency"];
                    }
                    if (row["StartDate"] != DBNull.Value)
                    {
                        r.StartDate = (DateTime)row["StartDate"];
                    }
                    if (row["EndDate"] != DBNull.Value)
                    {
                        r.EndDate = (DateTime)row["EndDate"];
                    }
                    if (row["UseAmounts"] != DBNull.Value)
                    {
                        r.UseAmounts = (bool)row["UseAmounts"];
                    }
                    if (row["AutoPay"] != DBNull.Value)
                    {
                        r.AutoPay = (bool)row["AutoPay"];
                    }
                    if (row["InvoiceDate"] != DBNull.Value)
                    {
                        r.InvoiceDate = (DateTime)row["InvoiceDate"];
                    }
                    if (row["InvoiceTotal"] != DBNull.Value)
                    {
                        r.InvoiceTotal = (decimal)row["InvoiceTotal"];
                    }
                    if (row["Category"] != DBNull.Value)
                    {
                        r.Category = (string)row["Category"];
                    }
                    // RecurSequence is read here; MapRecurrenceABS and LoadRecurrenceByInvoiceID
                    // do not read it.
                    if(row["RecurSequence"] != DBNull.Value)
                    {
                        r.Sequence = (int)row["RecurSequence"];
                    }

                    ErrorHelperABS helper = new ErrorHelperABS();
                    if (helper.SomethingWrong)
                    {
                        throw new Exception(helper.Message);
                    }

                    lRecurring.Add(r);
                }
            }
            catch
            {
                throw;
            }

            return lRecurring;
        }

        public RecurrenceABS LoadRecurrenceByInvoiceID(int iInvoiceID)
        {
            RecurrenceABS r = APFactory.GetEmptyRecurrence();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // The recurrence query runs twice, once to test for rows and once to read the first
            // one; no rows returns null.
            if (data.LoadRecurrences(iInvoiceID).Rows.Count == 0)
                return null;

            DataRow row = data.LoadRecurrences(iInvoiceID).Rows[0];

            if (row != null)
            {
                // Only the schedule fields are mapped here, not InvoiceDate, InvoiceTotal,
                // Category or Sequence. A null InvoiceID is tolerated instead of throwing as in
                // LoadRecurrences.
                r.RecurrenceID = (int)row["RecurrenceID"];
                if (row["RecurrenceName"] != DBNull.Value)
                {
                    r.RecurrenceName = (string)row["RecurrenceName"];
                }
                if (row["CategoryID"] != DBNull.Value)
                {
                    r.CategoryID = (int)row["CategoryID"];
                }
                if (row["InvoiceID"] != DBNull.Value)
                {
                    r.InvoiceID = (int)row["InvoiceID"];
                }
                if (row["Frequency"] != DBNull.Value)
                {
                    r.Frequency = (int)row["Frequency"];
                }
                if (row["StartDate"] != DBNull.Value)
                {
                    r.StartDate = (DateTime)row["StartDate"];
                }
                if (row["EndDate"] != DBNull.Value)
                {
                    r.EndDate = (DateTime)row["EndDate"];
                }
                if (row["UseAmounts"] != DBNull.Value)
                {
                    r.UseAmounts = (bool)row["UseAmounts"];
                }
                if (row["AutoPay"] != DBNull.Value)
                {
                    r.AutoPay = (bool)row["AutoPay"];
                }
                return r;
            }
            else
            {
                return null;
            }

        }


        public Dictionary<int, string> LoadRecurrenceCategories()
        {
            Dictionary<int, string> dCategories = new Dictionary<int, string>();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            try
            {
                DataTable dt = data.LoadRecurrenceCategories();
                foreach (DataRow row in dt.Rows)
                {
                    string sCategory = "";
                    if (row["Category"] != DBNull.Value)
                    {
                        sCategory = (string)row["Category"];
                    }
                    // A null category name maps to an empty string. A repeated CategoryID makes
                    // Dictionary.Add throw ArgumentException, which the catch rethrows.
                    dCategories.Add((int)row["CategoryID"], sCategory);
                }
            }
            catch
            {
                throw;
            }
            return dCategories;
        }
        #endregion
        public string GetInvoiceNumber(int iClientID, DateTime dtPostingDate)
        {
            string sInvoiceNumber = "";
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            try
            {
                // The number is produced by the data layer from the client and posting date and is
                // passed back unchanged.
                sInvoiceNumber = data.GetInvoiceNumber(iClientID, dtPostingDate);
            }
            catch
            {
                throw;
            }

            return sInvoiceNumber;
        }

        private RecurrenceABS MapRecurrenceABS(DataRow row)
        {
            // Maps a recurrence row the same way as the LoadRecurrences loop, but without
            // Sequence. A null row gives null, and a null InvoiceID throws.
            if (row == null) { return null; }
            RecurrenceABS r = APFactory.GetEmptyRecurrence();
            r.RecurrenceID = (int)row["RecurrenceID"];
            if (row["RecurrenceName"] != DBNull.Value)
            {
                r.RecurrenceName = (string)row["RecurrenceName"];
            }
            if (row["CategoryID"] != DBNull.Value)
            {
                r.CategoryID = (int)row["CategoryID"];
            }
            else
            {
                r.CategoryID = 0;
            }
            if (row["InvoiceID"] != DBNull.Value)
            {
                r.InvoiceID = (int)row["InvoiceID"];
            }
            else
            {
                throw new Exception("InvoiceID cannot be null for memorized invoices.");
            }
            if (row["Frequency"] != DBNull.Value)
            {
                r.Frequency = (int)row["Frequency"];
            }
            if (row["StartDate"] != DBNull.Value)
            {
                r.StartDate = (DateTime)row["StartDate"];
            }
            if (row["EndDate"] != DBNull.Value)
            {
                r.EndDate = (DateTime)row["EndDate"];
            }
            if (row["UseAmounts"] != DBNull.Value)
            {
                r.UseAmounts = (bool)row["UseAmounts"];
            }
            if (row["AutoPay"] != DBNull.Value)
            {
                r.AutoPay = (bool)row["AutoPay"];
            }
            if (row["InvoiceDate"] != DBNull.Value)
            {
                r.InvoiceDate = (DateTime)row["InvoiceDate"];
            }
            if (row["InvoiceTotal"] != DBNull.Value)
            {
                r.InvoiceTotal = (decimal)row["InvoiceTotal"];
            }
            if (row["Category"] != DBNull.Value)
            {
                r.Category = (string)row["Category"];
            }
            return r;
        }


        #region AP testing
        public DataSet LoadAPInvoicesTestData(ErrorHelperABS helper)
        {
            string sError = "";
            DataSet ds = new DataSet();
            List<APTestInvoiceDisplayObject> invobjlist = new List<APTestInvoiceDisplayObject>();
            List<APTestLineItemDisplayObj> lineobjlist = new List<APTestLineItemDisplayObj>();
            DataSet dataReturn = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // Failure flags the helper; with no invoice rows the returned DataSet has no tables at
            // all.
            if (!data.LoadAPInvoicesTestData(ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (ds?.Tables?["Invoices"]?.Rows?.Count > 0)
            {
                invobjlist = new List<APTestInvoiceDisplayObject>();
                foreach (DataRow row in ds.Tables["Invoices"].Rows)
                {
                    APTestInvoiceDisplayObject returnobject = new APTestInvoiceDisplayObject(row);
                    invobjlist.Add(returnobject);
                }
                // The invoice table is built with bInvoiceVersion true, which names it "Invoices";
                // the line item table uses false and is named "LineItems".
                dataReturn.Tables.Add(testDataTableBuilder(invobjlist, true));
                dataReturn.Tables.Add(testDataTableBuilder(lineobjlist, false));
            }

            return dataReturn;
        }


        private DataTable testDataTableBuilder<T>(IList<T> lList, bool bInvoiceVersion)
        {
            Type entityType = typeof(T);
            // The table name picks which test type's properties fill the rows below: "Invoices"
            // for the invoice type and "LineItems" for the line item type.
            DataTable dtReturn = new DataTable("Invoices");
            if (!bInvoiceVersion)
                dtReturn = new DataTable("LineItems");

            // Get the public properties of the invoice or line item object.
            PropertyInfo[] properties = entityType.GetProperties();

            // Get valid underlying type for a nullable property
            foreach (PropertyInfo prop in properties)
            {
                // Nullable properties are unwrapped because a DataColumn cannot take a Nullable
                // type; for example, an int? property becomes an int column that accepts DBNull.
                Type propType = Nullable.GetUnderlyingType(prop.PropertyType) ?? prop.PropertyType;
                dtReturn.Columns.Add(prop.Name, propType);
            }

            // Iterate the collection of invoices.
            foreach (T row in lList)
            {
                DataRow newDataRow = dtReturn.NewRow();
                // Values are read through the properties of the test type chosen by the flag, not
                // through T, so T must be that same type for GetValue to succeed.
                Type typeRow = typeof(APTestInvoiceDisplayObject);

                if (!bInvoiceVersion)
                    typeRow = typeof(APTestLineItemDisplayObj);

                foreach (PropertyInfo prop in typeRow.GetProperties())
                {
                    // A DataRow cannot hold a plain null, so null property values are stored as
                    // DBNull.Value.
                    newDataRow[prop.Name] = prop.GetValue(row) ?? DBNull.Value;
                }
                dtReturn.Rows.Add(newDataRow);


            }

            return dtReturn;

        }

        public int GetNextCheckNumber(int iClientID, int iAccountID)
        {
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            try
            {
                // Convert.ToInt32 turns whatever numeric object the data layer returns into an
                // int.
                return Convert.ToInt32(data.GetNextCheckNumber(iClientID, iAccountID));
            }
            catch
            {
                throw;
            }
        }


        #endregion

        #region Role Functions
        public RolePropertiesCollectionABS LoadRolePropertiesByUserID(int iUserID)
        {
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);

            RolePropertiesCollectionABS props = Caliber.Models.CreateEmptyClass.GetRolePropertyCollection();
            try
            {
                DataSet ds = data.LoadEmployee(iUserID);
                // The "employee" table is indexed directly and each row's RoleID replaces props,
                // so with several rows the last role wins. With no rows the empty collection is
                // returned.
                foreach (DataRow dr in ds.Tables["employee"].Rows)
                {
                    // A null or non-numeric RoleID throws and aborts the load, rather than falling
                    // back to an empty collection.
                    if (dr["RoleID"] == DBNull.Value)
                    {
                        throw new Exception(string.Format("Error loading role properties for user ID ({0}).", iUserID));

                    }

                    int iRoleID = 0;
                    if (int.TryParse(dr["RoleID"].ToString(), out iRoleID))
                    {
                        props = LoadRoleProperties(iRoleID);
                    }
                    else
                    {
                        throw new Exception(string.Format("Unable to read RoleID for user ID ({0}).", iUserID));
                    }
                }
            }
            catch
            {
                throw;
            }

            return props;
        }

        public RolePropertiesCollectionABS LoadRoleProperties(int iRoleID)
        {
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // Our response object
            RolePropertiesCollectionABS props = Caliber.Models.CreateEmptyClass.GetRolePropertyCollection();
            try
            {
                DataSet ds = data.LoadRoleProperties(iRoleID);
                // Every property row must have a numeric ID and a non-null name, or the whole load
                // throws. Valid rows are added to the collection in table order.
                foreach (DataRow dr in ds.Tables["roleproperties"].Rows)
                {
                    int iRolePropertyID = 0;
                    string sRolePropertyName = "";

                    if (dr["RolePropertyID"] == DBNull.Value)
                    {
                        throw new Exception("RolePropertyID is null.");
                    }
                    if (dr["RolePropertyName"] == DBNull.Value)
                    {
                        throw new Exception("RolePropertyName is null.");
                    }
                    if (!int.TryParse(dr["RolePropertyID"].ToString(), out iRolePropertyID))
                    {
                        throw new Exception("RolePropertyID is not numeric. Please contact Northwind Support immediately.");
                    }
                    sRolePropertyName = (string)dr["RolePropertyName"];
                    props.Add(Caliber.Models.CreateEmptyClass.GetRoleProperty(iRolePropertyID, sRolePropertyName));
                }
            }
            catch
            {
                throw;
            }

            return props;
        }
        #endregion

        /// <summary>
        /// Returns a list of posting codes for specific client.
        /// </summary>
        /// <param name="iClientID"></param>
        /// <returns></returns>
        public List<RentalInvoicePostingCodeAbs> RentalPostingCodesForClient(int iClientID, ErrorHelperABS helper)
        {
            string sError = "";
            List<RentalInvoicePostingCodeAbs> lCodes = new List<RentalInvoicePostingCodeAbs>();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // Failure flags the helper; any "pc" rows present are still mapped, one posting code
            // per row.
            if (!data.LoadPostingCodesForRentalClient(iClientID, ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (ds?.Tables?["pc"]?.Rows?.Count > 0)
            {
                foreach (DataRow dr in ds.Tables["pc"].Rows)
                {
                    lCodes.Add(new RentalInvoicePostingCode(dr));
                }
            }
            return lCodes;
        }

        /// <summary>
        /// Loads all rental owners for a specific client.
        /// </summary>
        /// <param name="iClientID"></param>
        /// <returns></returns>
        public List<RentalOwnerAPAbs> RentalOwnersForClient(int iClientID, ErrorHelperABS helper)
        {
            string sError = "";
            List<RentalOwnerAPAbs> lOwners = new List<RentalOwnerAPAbs>();
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            // Failure flags the helper; any "accounts" rows present become rental owners in table
            // order.
            if (!data.LoadRentalAccountsForClient(iClientID, ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            if (ds?.Tables?["accounts"]?.Rows?.Count > 0)
            {
                foreach (DataRow dr in ds.Tables["accounts"].Rows)
                {
                    lOwners.Add(new RentalOwnerAP(dr));
                }
            }
            return lOwners;
        }

        /// <summary>
        /// Reloads the vendor IDs for each client. After a new client is added.
        /// </summary>
        /// <param name="lClients"></param>
        /// <param name="helper"></param>
        public void ReloadClientVendorIDs(List<APClientDisplayAbs> lClients, ErrorHelperABS helper)
        {
            string sError = "";
            DataSet ds = new DataSet();
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            if (!data.GetClientVendorIDs(ref ds, ref sError))
            {
                helper.Message = sError;
                helper.SomethingWrong = true;
            }

            // When the query yields no rows, every client keeps its old vendor list. Otherwise
            // each client is cleared and refilled from the pairs; for example, rows (1,10),
            // (2,20), (1,11) give client 1 [10, 11] and client 2 [20].
            if (ds?.Tables?["vids"]?.Rows?.Count > 0)
            {
                foreach (var client in lClients)
                {
                    client.VendorIDs.Clear();
                    foreach (DataRow dr in ds.Tables["vids"].Rows)
                    {
                        int iClientID = (int)dr["ClientID"];
                        int iVendorID = (int)dr["VendorID"];

                        if (client.ClientID == iClientID)
                        {
                            client.VendorIDs.Add(iVendorID);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Returns a dictionary of all the modified data logs.
        /// </summary>
        /// <returns></returns>
        public Dictionary<string, DateTime> DataModifiedLog()
        {
            LoadFunctionsData data = new LoadFunctionsData(_AppConn);
            Dictionary<string, DateTime> lSettings = new Dictionary<string, DateTime>();
            try
            {
                DataTable dt = data.DataModifiedLog();
                foreach (DataRow dr in dt.Rows)
                {
                    // Rows with either value null are skipped. A repeated TypeName makes
                    // Dictionary.Add throw ArgumentException, which the catch rethrows.
                    if (dr["TypeName"] != DBNull.Value && dr["ModifiedDate"] != DBNull.Value)
                    {
                        lSettings.Add((string)dr["TypeName"], (DateTime)dr["ModifiedDate"]);
                    }
                }
            }
            catch
            {
                throw;
            }

            return lSettings;
        }
    }
}
