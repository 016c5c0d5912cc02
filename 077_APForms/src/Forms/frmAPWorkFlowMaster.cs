/*
 * Runs the master workflow-process setup window. It loads the assigned clients and all master
 * processes into a list control and an info panel, and turns events from those two user controls
 * into load and save calls. Selecting a process fills in its stages, stage parameters, additional
 * options and client IDs on the process object before handing it to the info panel. Creating
 * (blank or copied with zeroed IDs), editing, setting the master, deleting and linking or
 * unlinking clients each go through SaveFunctionsBusiness on the one connection built in the
 * constructor. After an edit or a new process is saved, LoadForm rebuilds the lists and the
 * current selection is loaded again.
 */
using APForms.Forms;
using System;
using System.Collections.Generic;


namespace APForms.Forms
{
    public partial class frmAPWorkFlowMaster : DevExpress.XtraEditors.XtraForm
    {
        /// <summary>
        /// Built once in the constructor from its arguments. Every load and save object in the form
        /// is created from it, and its UserID goes to the info panel, the list and the error log.
        /// </summary>
        private Abstracts.General.UserConnectionABS _AppConn;
        /// <summary>
        /// Master processes from the last LoadProcess. Each reload replaces it wholesale, so
        /// details filled in on earlier objects are dropped. SetAsMaster scans it to clear the
        /// previous default.
        /// </summary>
        private List<Abstracts.AP.APWorkFlowProcessAbs> _Processes;
        /// <summary>
        /// Assigned clients from the last LoadClients, also handed to the info panel.
        /// </summary>
        private List<APUtilities.Models.DisplayObj> _Clients;

        #region Constructors

        /// <summary>
        /// Only wiring happens here. No data is read until the Load event runs LoadForm, and the
        /// seven arguments go straight into the UserConnection.
        /// </summary>
        public frmAPWorkFlowMaster(string sConnectionString, string sWSURL, int iConnType, int iUserID, string sUsername, string sPassword, string sDisplayName)
        {
            //Prepare the Form
            InitializeComponent();
            // Replaces the icon InitializeComponent read from the form's resources.
            this.Icon = SharedObjects.Globals.Favicon;
            _AppConn = new Caliber.Models.General.UserConnection(sConnectionString, sWSURL, iConnType, iUserID, sUsername, sPassword, sDisplayName);
            //Attach events
            ucProcesses.OnSelectionChanged += SelectedProcessChanged;
            // These two list subscriptions and the four info-panel ones below are all removed
            // again in frmAPWorkFlowMaster_FormClosing.
            ucProcesses.NewProcessStarted += NewProcessStarted;

            // The info panel gets the user ID before any process is shown in it.
            ucInfo.UserID = _AppConn.UserID;
            ucInfo.SetAsMaster += SetAsMaster;
            ucInfo.DeleteProcess += DeleteProcess;
            ucInfo.EditProcess += SaveEditProcess;
            ucInfo.ChangedClientAssignment += ChangedClientAssignment;
        }

        #endregion

        #region UC Events

        /// <summary>
        /// Called when the user selects a different process from the list that was already assigned to this Client. Loads Details regarding the Process
        /// </summary>
        private void SelectedProcessChanged(object oProcess)
        {
            #region Variables
            // Null collections are replaced by empty lists so the Count checks below can run on
            // them.
            Abstracts.AP.APWorkFlowProcessAbs process = (Abstracts.AP.APWorkFlowProcessAbs)oProcess;
            if(process.Stages == null)
            {
                process.Stages = new List<Abstracts.AP.APStageAbs>();
            }
            if(process.ClientIDs == null)
            {
                process.ClientIDs = new List<int>();
            }
            // One helper collects errors for all three loads. CheckHelper stops the method at the
            // first failure, before ucInfo.Process is set, so the panel keeps showing the previous
            // process.
            Abstracts.General.ErrorHelperABS helper = new APEmptyClasses.Functions.CreateEmptyClass().GetEmptyErrorHelper();
            #endregion
            //Check if the Process already has filled in data
            if (process.Stages.Count <= 0)
            {
                //Load Data Set
                LoadStagesForProcess(process, helper);
                if (!CheckHelper(helper))
                    return;
            }
            // Options are fetched only while they are null, so once loaded they stay on the
            // process object until LoadForm replaces it.
            LoadAdditionalOptionsForProcess(process, helper);
            if (!CheckHelper(helper))
                return;
            // An empty list counts as not loaded, so a process linked to no clients is queried
            // again on every selection.
            if(process.ClientIDs.Count <= 0)
            {
                //find out which Clients are actively using this
                System.Data.DataSet data = new System.Data.DataSet();
                APFunctions.LoadFunctionsBusiness funcLoad = new APFunctions.LoadFunctionsBusiness(_AppConn);
                List<int> clientIDs = new List<int>();
                clientIDs = funcLoad.LoadClientIDsFromProcessID(process.ProcessID, helper);
                if (!CheckHelper(helper))
                    return;
                process.ClientIDs = clientIDs;
            }
            // Handing the process to the panel is the last step, after stages, options and client
            // IDs have all been set on the object.
            ucInfo.Process = process;
        }

        /// <summary>
        /// Starts a new WF Process to add
        /// </summary>
        private void NewProcessStarted(object oProcess)
        {   //The selected Process
            APEmptyClasses.Functions.CreateEmptyClass builder = new APEmptyClasses.Functions.CreateEmptyClass();
            Abstracts.AP.APWorkFlowProcessAbs processToEmulate;
            Abstracts.General.ErrorHelperABS helper = builder.GetEmptyErrorHelper();
            processToEmulate = (Abstracts.AP.APWorkFlowProcessAbs)oProcess;
            APFunctions.LoadFunctionsBusiness funcLoad = new APFunctions.LoadFunctionsBusiness(_AppConn);
            // With a process passed in, the new one is copied from it. With null, an empty process
            // from CreateEmptyClass is used.
            if(processToEmulate != null)
            {
                //Need to Load data in
                if(processToEmulate.Stages == null)
                {
                    processToEmulate.Stages = new List<Abstracts.AP.APStageAbs>();
                }
                // Stages are loaded onto the listed process itself before cloning, so they exist
                // when Clone runs and stay cached on the listed process for later selections.
                if (processToEmulate.Stages.Count <= 0)
                {
                    //Load Data Set
                    LoadStagesForProcess(processToEmulate, helper);
                    if (!CheckHelper(helper))
                        return;
                }
                // The clone is edited from here on, so the listed process keeps its own IDs.
                // ProcessID 0, StageID 0 and the parameter and option IDs 0 let the save treat the
                // copy, its stages, parameters and options as new rows rather than overwrite the
                // source.
                processToEmulate = (Abstracts.AP.APWorkFlowProcessAbs)processToEmulate.Clone();
                processToEmulate.ProcessID = 0;
                // Only the IDs and the display name are reset. ClientIDs and other fields stay as
                // the clone has them, and SaveEditProcess links every client ID the copy holds to
                // the new process.
                processToEmulate.DisplayName = "New Process";
                if(processToEmulate?.Stages?.Count > 0)
                {
                    foreach(var item in processToEmulate.Stages)
                    {
                        item.StageID = 0;
                        if (item.Parameters != null)
                            foreach (var param in item.Parameters)
                                param.ParameterID = 0;
                    }
                }
                if (processToEmulate.Options != null)
                    processToEmulate.Options.ID = 0;
            }
            else
            {
                processToEmulate = builder.GetEmptyProcess();
            }
            // The editor works on the prepared process. If its dialog returns anything but OK,
            // nothing is saved and the list is left as it was.
            frmAPEditWFProcess frmEditor = new frmAPEditWFProcess(processToEmulate, _AppConn.UserID);
            if (frmEditor.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                Abstracts.AP.APWorkFlowProcessAbs newProcess = frmEditor.Process;
                // The new process goes through the same save path as an edit, so its zero IDs
                // become new rows and the form reloads afterwards.
                SaveEditProcess(newProcess);
            }
        }


        /// <summary>
        /// Sets a Process as the Master
        /// </summary>
        private void SetAsMaster(object oProcess)
        {
            // Example: with A as default and B chosen, A.IsDefault becomes false and B.IsDefault
            // true. The loop stops at the first default it finds.
            Abstracts.AP.APWorkFlowProcessAbs process = (Abstracts.AP.APWorkFlowProcessAbs)oProcess;
            //Unselect the currently selected process
            if(_Processes != null)
            {
                foreach (var pro in _Processes)
                {
                    if (pro.IsDefault)
                    {
                        pro.IsDefault = false; break;
                    }
                }
            }
            process.IsDefault = true;
            int iNewUserID = 0;
            string erMsg = "";
            // Only the chosen process is passed to SaveAPProcess; the previous default is changed
            // in _Processes alone. The ID returned through the ref argument is not used.
            if(!new APFunctions.SaveFunctionsBusiness(_AppConn).SaveAPProcess(process, ref iNewUserID, ref erMsg))
            {
                DevExpress.XtraEditors.XtraMessageBox.Show(erMsg, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
                return;
            }
            // The list is notified through SomethingChanged; unlike an edit, no LoadForm reload
            // follows.
            ucProcesses.SomethingChanged();
        }

        /// <summary>
        /// Deletes a Process
        /// </summary>
        private void DeleteProcess(object oProcess)
        {
            // A null argument is ignored, and the master process cannot be deleted until another
            // one is made master.
            if(oProcess != null)
            {
                Abstracts.AP.APWorkFlowProcessAbs process = (Abstracts.AP.APWorkFlowProcessAbs)oProcess;
                if (!process.IsDefault)
                {
                    if (DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you wish to delete this Workflow Process?", "AP Workflow", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) != System.Windows.Forms.DialogResult.Yes)
                        return;
                    // Deletion is a flag saved through SaveAPProcess, not a separate call. If the
                    // save fails, the flag is set back so the process in memory is not left marked
                    // deleted.
                    process.IsDeleted = true;
                    int iNewUserID = 0;
                    string erMsg = "";
                    if (!new APFunctions.SaveFunctionsBusiness(_AppConn).SaveAPProcess(process, ref iNewUserID, ref erMsg))
                    {
                        process.IsDeleted = false;
                        DevExpress.XtraEditors.XtraMessageBox.Show(erMsg, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
                        return;
                    }
                    ucProcesses.SomethingChanged();
                }
                else
                {
                    DevExpress.XtraEditors.XtraMessageBox.Show("Please set another process as the Master before deleting this one.", "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
                }
            }
        }

        /// <summary>
        /// Called when the User opens another Frame to edit a Process. Saves out changes to the db
        /// </summary>
        /// <param name="oProcess">The Process that is being edited. NOT NULL</param>
        private void SaveEditProcess(object oProcess)
        {
            // Runs for edits from the info panel and for new processes from NewProcessStarted.
            // Saves go in order: process, each stage with its parameters, client links, then
            // options. A failure shows the message and returns, and saves already made are not
            // undone here.
            Abstracts.AP.APWorkFlowProcessAbs proc = (Abstracts.AP.APWorkFlowProcessAbs)oProcess;
            string sMsg = "";
            int iID = 0;
            APFunctions.SaveFunctionsBusiness funcSave = new APFunctions.SaveFunctionsBusiness(_AppConn);
            if (!funcSave.SaveAPProcess(proc, ref iID, ref sMsg))
            {
                DevExpress.XtraEditors.XtraMessageBox.Show(sMsg, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
                return;
            }
            // The saved process's ID is copied onto it, so its stages and parameters are saved under it.
            if (iID > 0)
                proc.ProcessID = iID;
            // If no positive ID is known, stages and parameters are skipped, while the client
            // links and options below are still saved with the same ProcessID.
            if (proc.ProcessID > 0)
            {
                //Process was saved, save out the stages
                foreach (var stage in proc.Stages)
                {
                    int iStageID = 0;
                    // Each stage is pointed at the process before saving, which matters for a copy
                    // whose stages came from another process.
                    stage.ProcessID = proc.ProcessID;
                    if (!funcSave.SaveProcessStage(stage, ref iStageID, ref sMsg))
                    {
                        DevExpress.XtraEditors.XtraMessageBox.Show(sMsg, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
                        return;
                    }
                    // A positive returned stage ID replaces the old one, so a new stage's
                    // parameters below are saved under its real ID rather than 0.
                    if (iStageID > 0)
                        stage.StageID = iStageID;
                    if (stage.Parameters != null)
                    {
                        foreach (var param in stage.Parameters)
                        {
                            int iNewID = 0;
                            // A parameter with ParameterID 0 is sent as a new row; others update
                            // their existing row. The ID returned is then stored back on it.
                            param.StageID = stage.StageID;
                            if (!funcSave.SaveAdvancedSetup(param.ParameterID, param.StageID, 0, param.ThresholdAmount, param.AccountID, param.IsDeleted, ref iNewID, ref sMsg))
                            {
                                DevExpress.XtraEditors.XtraMessageBox.Show(sMsg, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
                                return;
                            }
                            if (iNewID > 0)
                                param.ParameterID = iNewID;
                        }
                    }
                }
            }
            // Each listed client is linked with false as the third argument, the value
            // ChangedClientAssignment uses to link. IDs that were already linked are sent again.
            if (proc.ClientIDs != null)
            {
                foreach (var clientID in proc.ClientIDs)
                {
                    if (!funcSave.SaveAPClientLink(proc.ProcessID, clientID, false, ref sMsg))
                    {
                        DevExpress.XtraEditors.XtraMessageBox.Show(sMsg, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
                        return;
                    }
                }
            }
            if (proc.Options != null)
            {
                int iNewID = 0;
                // Options with ID 0 are saved as a new record for this process; options loaded
                // from an existing record update it.
                if(!funcSave.SaveAdditionalOptions(proc.Options.ID, proc.ProcessID, proc.Options, false, ref iNewID, ref sMsg))
                {
                    DevExpress.XtraEditors.XtraMessageBox.Show(sMsg, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
                    return;
                }
                if (iNewID > 0)
                    proc.Options.ID = iNewID;
            }
            //Reload the List with the new data
            if (!LoadForm(ref sMsg))
            {
                DevExpress.XtraEditors.XtraMessageBox.Show(sMsg, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Hand);
                return;
            }
            // LoadForm replaces _Processes with fresh objects that have no stages, options or
            // clients loaded. Re-running the selection handler on the list's current selection
            // loads them again for the info panel (none is selected while the book has no master process).
            Abstracts.AP.APWorkFlowProcessAbs selected = ucProcesses.SelectedProcess;
            if (selected != null)
                SelectedProcessChanged(selected);
        }

        /// <summary>
        /// Called when the User changes the Client Link Checkbox
        /// </summary>
        /// <param name="bChecked">The new Checked status. True means linked. False means Unlinked</param>
        /// <param name="iClientID">The ClientID being manipulated</param>
        private void ChangedClientAssignment(bool bChecked, int iClientID)
        {
            string sErMsg = "";
            APFunctions.SaveFunctionsBusiness funcSave = new APFunctions.SaveFunctionsBusiness(_AppConn);
            // The link is applied to the list's current selection, not to the process held by the
            // info panel. Nothing happens when no process is selected.
            Abstracts.AP.APWorkFlowProcessAbs process = ucProcesses.SelectedProcess;
            if (process != null)
            {
                if(process.ClientIDs == null)
                {
                    process.ClientIDs = new List<int>();
                }
                // The third SaveAPClientLink argument is false to link and true to unlink.
                // ClientIDs is changed only after the save succeeds, and the Contains checks stop
                // a duplicate on link and skip an absent ID on unlink.
                if (bChecked)
                {
                    if(!funcSave.SaveAPClientLink(process.ProcessID, iClientID, false, ref sErMsg))
                    {
                        DevExpress.XtraEditors.XtraMessageBox.Show(sErMsg, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
                        return;
                    }
                    if (!process.ClientIDs.Contains(iClientID))
                    {
                        process.ClientIDs.Add(iClientID);
                    }
                }
                else //Unchecked
                {
                    if (!funcSave.SaveAPClientLink(process.ProcessID, iClientID, true, ref sErMsg))
                    {
                        DevExpress.XtraEditors.XtraMessageBox.Show(sErMsg, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
                        return;
                    }
                    if (process.ClientIDs.Contains(iClientID))
                    {
                        process.ClientIDs.Remove(iClientID);
                    }
                }
            }
        }

        #endregion

        #region Helper Functions
        

        /// <summary>
        /// Loads the stage list into proc, then each stage's parameters. The list is assigned
        /// before the parameters load, so an error partway leaves later stages without parameters,
        /// and the caller's CheckHelper reports it.
        /// </summary>
        private void LoadStagesForProcess(Abstracts.AP.APWorkFlowProcessAbs proc, Abstracts.General.ErrorHelperABS helper)
        {
            //Check if the Process already has filled in data
            if (proc.Stages.Count <= 0)
            {
                //Load Data Set
                System.Data.DataSet data = new System.Data.DataSet();
                APFunctions.LoadFunctionsBusiness funcLoad = new APFunctions.LoadFunctionsBusiness(_AppConn);
                List<Abstracts.AP.APStageAbs> stageList = funcLoad.LoadProcessStagesFromProcessID(proc.ProcessID, helper);
                proc.Stages = stageList;
                List<Abstracts.AP.APWFStageParameterAbs> existingParameter = new List<Abstracts.AP.APWFStageParameterAbs>();
                foreach (var stage in proc.Stages)
                {
                    stage.Parameters = funcLoad.LoadStageAdvancedParameter(stage.StageID, 0, helper);
                    if (helper.SomethingWrong)
                        return;
                }
            }
        }

        /// <summary>
        /// Fills proc.Options only when it is null. Whatever the load returns, null included, is
        /// stored, and any error is left in helper for the caller to check.
        /// </summary>
        private void LoadAdditionalOptionsForProcess(Abstracts.AP.APWorkFlowProcessAbs proc, Abstracts.General.ErrorHelperABS helper)
        {
            if (proc.Options == null)
            {
                //Load Data Set
                System.Data.DataSet data = new System.Data.DataSet();
                APFunctions.LoadFunctionsBusiness funcLoad = new APFunctions.LoadFunctionsBusiness(_AppConn);
                Abstracts.AP.APWFAdditionalOptionsAbs additionalOptions = null;
                additionalOptions = funcLoad.LoadProcessAdditionalOptions(proc.ProcessID, helper);
                proc.Options = additionalOptions;
            }
        }

        /// <summary>
        /// Loads the client list
        /// </summary>
        /// <param name="erMsg">The error Message</param>
        /// <returns>True if there is no Errors</returns>
        private bool LoadClients(ref string erMsg)
        {
            try
            {
                // _Clients is emptied first, so after a failed load it is empty while ucInfo keeps
                // its previous client list.
                _Clients = new List<APUtilities.Models.DisplayObj>();
                //Get the Clients
                System.Data.DataSet data = new System.Data.DataSet();
                APFunctions.LoadFunctionsBusiness funcLoad = new APFunctions.LoadFunctionsBusiness(_AppConn);
                List<APUtilities.Models.DisplayObj> clients = new List<APUtilities.Models.DisplayObj>();
                Abstracts.General.ErrorHelperABS helper = new APEmptyClasses.Functions.CreateEmptyClass().GetEmptyErrorHelper();
                clients = funcLoad.LoadAssignedClients(helper);
                if (helper.SomethingWrong)
                {
                    erMsg = helper.Message;
                    return false;
                }
                _Clients = clients;
                ucInfo.Clients = _Clients;
            }
            catch (Exception ex)
            {
                // Unexpected exceptions are logged with the method name and user ID, then turned
                // into a fixed message and false, the same result as the helper-error path.
                ErrorReporting.Functions error = new ErrorReporting.Functions();
                error.LogError(AlmeVo.Enums.ObjectTypes.Client, 0, ex.Message, ex.StackTrace, "LoadClients", _AppConn.UserID);
                erMsg = "Error loading Clients from the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Loads all the Process for the Clients
        /// </summary>
        /// <param name="erMsg">The error message</param>
        /// <returns>True if all good</returns>
        private bool LoadProcess(ref string erMsg)
        {
            try
            {
                // The loaded list replaces _Processes even when the helper then reports an error,
                // since the assignment comes before the check.
                _Processes = new List<Abstracts.AP.APWorkFlowProcessAbs>();
                //Load the data set
                System.Data.DataSet data = new System.Data.DataSet();
                APFunctions.LoadFunctionsBusiness funcLoad = new APFunctions.LoadFunctionsBusiness(_AppConn);
                Abstracts.General.ErrorHelperABS helper = new APEmptyClasses.Functions.CreateEmptyClass().GetEmptyErrorHelper();
                _Processes = funcLoad.LoadAllMasterProcesses(helper);
                if (helper.SomethingWrong)
                {
                    erMsg = helper.Message;
                    return false;
                }
            }
            catch (Exception ex)
            {
                ErrorReporting.Functions error = new ErrorReporting.Functions();
                error.LogError(AlmeVo.Enums.ObjectTypes.Client, 0, ex.Message, ex.StackTrace, "LoadProcess", _AppConn.UserID);
                erMsg = "Error loading AP Process from the database.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Loads all the data needed for the form
        /// </summary>
        private bool LoadForm(ref string erMsg)
        {
            try
            {
                // Clients load before processes, and the list control is refilled only when both
                // loads succeed.
                if (!LoadClients(ref erMsg))
                    return false;
                if (!LoadProcess(ref erMsg))
                    return false;
                ucProcesses.SetList(_Processes, _AppConn.UserID);

            }
            catch (Exception ex)
            {
                // This catch covers SetList; the two loaders catch their own exceptions.
                ErrorReporting.Functions error = new ErrorReporting.Functions();
                error.LogError(AlmeVo.Enums.ObjectTypes.Client, 0, ex.Message, ex.StackTrace, "LoadForm", _AppConn.UserID);
                erMsg = "Something went wrong while loading the Work Flow Processes.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Checks the Error Helper
        /// </summary>
        private bool CheckHelper(Abstracts.General.ErrorHelperABS helper)
        {
            // Used by the selection and new-process handlers: it shows the helper's message and
            // returns false so the caller stops.
            if (helper.SomethingWrong)
            {
                DevExpress.XtraEditors.XtraMessageBox.Show(helper.Message, "Caliber Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
                return false;
            }
            return true;
        }
        #endregion

        #region Events
        private void frmAPWorkFlowMaster_Load(object sender, EventArgs e)
        {
            //Load the Form
            string erMsg = "";
            // On a failed load the error is shown, but the form stays open with whatever data did
            // load.
            if (!LoadForm(ref erMsg))
            {
                DevExpress.XtraEditors.XtraMessageBox.Show(erMsg, "AP Workflow", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
                return;
            }
        }

        private void frmAPWorkFlowMaster_FormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e)
        {
            // Unhooks every handler the constructor attached, so the user controls no longer call
            // into this form once it closes.
            ucProcesses.OnSelectionChanged -= SelectedProcessChanged;
            ucProcesses.NewProcessStarted -= NewProcessStarted;

            ucInfo.SetAsMaster -= SetAsMaster;
            ucInfo.DeleteProcess -= DeleteProcess;
            ucInfo.EditProcess -= SaveEditProcess;
            ucInfo.ChangedClientAssignment -= ChangedClientAssignment;
        }

        private void btnExit_Click(object sender, EventArgs e)
        {
            // Close raises FormClosing, which detaches the handlers.
            this.Close();
        }
        #endregion
    }
}
