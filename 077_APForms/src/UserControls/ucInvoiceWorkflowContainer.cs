/*
 * Hosts a vertical list of workflow step controls (ucWorkFlowItem) built from an invoice entry's
 * workflow process, and keeps their enabled state and the process model in step with user edits.
 * Either LoadProcess overload stores the invoice entry, shows the loading panel, rebuilds the
 * steps through GenerateStageControls and then raises ProcessLoadCompleted. When a step reports a
 * change, OnStageItemChanged re-enables or reverses the affected steps, and OnStageChanged then
 * calls Save, reloads every step and raises StageChanged and EditMade. Save collects every step's
 * actions into Actions and writes each step's Stage back into the invoice's process. Most queries
 * walk pnlSteps.Controls, whose order follows the order of the process stages.
 */
using Abstracts.AP;
using Abstracts.General;
using APApplicationLayer;
using APBusiness.Models.InvoiceActions;
using APEmptyClasses.Functions;
using APForms.EventArguments;
using APStatic.Enums;
using APUtilities.Interfaces;
using Caliber.Exceptions;
using DevExpress.XtraEditors;
using static AlmeVo.Enums;
using WorkFlowActionTypes = APStatic.Enums.APEnums.WorkFlowActionTypes;
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using static APStatic.Enums.APEnums;

namespace APForms.UserControls
{
    public partial class ucInvoiceWorkflowContainer : DevExpress.XtraEditors.XtraUserControl, ISaveable
    {
        /// <summary>
        /// Set only by the client-ID overload of LoadProcess; GenerateStageControls reads it to
        /// drop PostToGL stages for clients whose accounting basis is not accrual, and while it is
        /// null no stage is removed.
        /// </summary>
        private APClientDisplayAbs _client;
        /// <summary>
        /// Several methods dereference this without a null check, so one of the LoadProcess
        /// overloads must run before the other public members are used.
        /// </summary>
        private APInvoiceEntry _invoiceEntry;
        /// <summary>
        /// Null until the first Save that finds stages; each such Save replaces it with a new list,
        /// while a Save that fails date validation leaves the previous list in place.
        /// </summary>
        public APInvoiceActionListABS Actions { get; private set; }
        /// <summary>
        /// Passed to each step's constructor when steps are built; the EnterAsTabKey setter also
        /// pushes a new value into steps that already exist.
        /// </summary>
        private bool _enterAsTabKey = false;

        /// <summary>
        /// Raised from OnStageChanged after Save and the step reload, carrying the same event args
        /// that the step raised.
        /// </summary>
        public event EventHandler StageChanged;

        public delegate void ProcessLoadCompletedEventHandler();
        /// <summary>
        /// Invoked without a null check at the end of both LoadProcess overloads, so a handler must
        /// be attached before either overload is called.
        /// </summary>
        public event ProcessLoadCompletedEventHandler ProcessLoadCompleted;

        public delegate void EditMadeEventHandler();
        /// <summary>
        /// Raised last in OnStageChanged, after StageChanged, and only when a handler is attached.
        /// </summary>
        public event EditMadeEventHandler EditMade;

        private List<APInvoiceActionABS> _unsavedActions = new List<APInvoiceActionABS>();

        public ucInvoiceWorkflowContainer()
        {
            InitializeComponent();
        }

        //load process from existing Process model.
        public void LoadProcess(APInvoiceEntry oInvoiceEntry, APWorkFlowProcessAbs oProcess, bool enterAsTabKey)
        {
            // Both fields are set before any control is built because GenerateStageControls reads
            // them while creating the steps.
            _invoiceEntry = oInvoiceEntry;
            _enterAsTabKey = enterAsTabKey;

            try
            {
                // The loading panel stays up while the old steps are removed and the new ones are
                // built; the catch hides it again before wrapping the error, so the control is not
                // left showing the loading message.
                SetLoading(true);
                GenerateStageControls(oProcess);
            }
            catch (Exception ex)
            {
                SetLoading(false);
                throw new Exception("Error loading workflow process.", ex);
            }
            SetLoading(false);

            // Only reached when no exception was thrown, so subscribers are told only about
            // successful loads.
            ProcessLoadCompleted();
        }

        /// <summary>
        /// The getter just returns the field; the setter also copies the value into every existing
        /// step, and any exception thrown while doing so is swallowed.
        /// </summary>
        public bool EnterAsTabKey
        {
            get
            {
                return _enterAsTabKey;
            }
            set
            {
                _enterAsTabKey = value;
                try
                {
                    foreach (Control oControl in this.pnlSteps.Controls)
                    {
                        if (oControl is ucWorkFlowItem)
                        {
                            ((ucWorkFlowItem)oControl).EnterKeyAsTab = _enterAsTabKey;
                        }

                    }
                }
                catch { }
            }
        }

        //load process from stored procedure with client id.
        public void LoadProcess(int iClientID, APInvoiceEntry oInvoiceEntry, bool enterAsTabKey)
        {
            _invoiceEntry = oInvoiceEntry;
            _enterAsTabKey = enterAsTabKey;

            // The error helper is handed to the entry's process loader; this method never reads it
            // back.
            ErrorHelperABS oErrorHelper = new CreateEmptyClass().GetEmptyErrorHelper();
            if (_invoiceEntry.Invoice != null && _invoiceEntry.Invoice.InvoiceID > 0)
                _invoiceEntry.LoadProcess(iClientID, oErrorHelper);
            else
                _invoiceEntry.LoadProcess(iClientID, oErrorHelper);

            // Checked before the loading panel is shown, so a missing process throws without
            // changing the display.
            if (_invoiceEntry.GetProcess() == null)
                throw new APWorkflowProcessException("Error loading workflow. Please contact Fabrikam Support immediately.");
            // Must be set before GenerateStageControls runs, because that method uses the client's
            // accounting basis to decide whether PostToGL stages are kept.
            _client = _invoiceEntry.Clients.FirstOrDefault(c => c.ClientID == iClientID);

            //clean up loading form and workflow process to load synchronous to avoid form repositioning. 
            try
            {
                SetLoading(true);
                GenerateStageControls(_invoiceEntry.GetProcess());

                //added the autopost functionality.
                if (_client.WorkflowSettings != null && _client.WorkflowSettings.AutoPostToGL && _client.WorkflowSettings.APBasis == AccountingBasis.Accrual)
                {
                    if (Actions == null || Actions.Count == 0)
                    {
                        if (_invoiceEntry.GetProcess().Stages.Any(s => s.Type == WorkFlowTypes.PostToGL))
                        {
                            if (_invoiceEntry.Invoice == null || _invoiceEntry.Invoice.InvoiceID == 0)
                            {
                                for (int i = 0; i < this.pnlSteps.Controls.Count; i++)
                                {
                                    Control oControl = this.pnlSteps.Controls[i];
                                    if (oControl is ucWorkFlowItem)
                                    {
                                        ucWorkFlowItem oStepItem = (ucWorkFlowItem)oControl;
                                        // Only the PostToGL step is touched: its date editor gets
                                        // today's date with the time part cut off, while its
                                        // checkbox is left unchecked.
                                        if (oStepItem.Stage.Type == WorkFlowTypes.PostToGL)
                                        {
                                            DevExpress.XtraEditors.CheckEdit chkComplete = (DevExpress.XtraEditors.CheckEdit)oControl.Controls["lcMain"].Controls["chkComplete"];
                                            DevExpress.XtraEditors.DateEdit dtStageDate = (DevExpress.XtraEditors.DateEdit)oControl.Controls["lcMain"].Controls["dtStageDate"];
                                            oStepItem.StageDateEditValue = DateTime.Now.Date; // isn't checked yet, simply needs this value
                                        }
                                    }
                                }
                            }
                        }
                    }
                }

                // Hidden inside the try as well as in the catch, so the steps panel comes back
                // whether or not the auto-post block succeeds.
                SetLoading(false);
            }
            catch (Exception ex)
            {
                SetLoading(false);
                throw new Exception("Error loading workflow process.", ex);
            }

            ProcessLoadCompleted();
        }

        #region Loading Methods

        /// <summary>
        /// Switches between the two panels and sets the label; the text is cleared when loading
        /// ends so the old message is gone the next time the panel shows.
        /// </summary>
        private void SetLoading(bool bLoading)
        {
            SetLabelVisible(bLoading);
            if (bLoading)
                SetLabelMessage_THREADSAFE("Loading process steps, please wait...");
            else
                SetLabelMessage_THREADSAFE("");
        }

        /// <summary>
        /// Both panels share one location and size and are anchored on all four sides, so exactly
        /// one is visible and brought to the front at a time.
        /// </summary>
        private void SetLabelVisible(bool bVisible)
        {
            this.pnlSteps.Visible = !bVisible;
            this.pnlLoading.Visible = bVisible;

            if (this.pnlLoading.Visible)
                this.pnlLoading.BringToFront();
            else
                this.pnlSteps.BringToFront();
        }

        private delegate void SetMessageTextDelegate(string sText);
        /// <summary>
        /// When called off the UI thread it re-enters itself through Invoke with the same text, so
        /// the label is always written on the thread that owns it; Invoke waits until that write is
        /// done.
        /// </summary>
        private void SetLabelMessage_THREADSAFE(string sText)
        {
            if (this.lblMessage.InvokeRequired)
            {
                //use the invoke and set the label text again
                SetMessageTextDelegate d = new SetMessageTextDelegate(SetLabelMessage_THREADSAFE);
                this.lblMessage.Invoke(d, new object[] { sText });
            }
            else
            {
                //now that we are invoked, we can set the label text
                //without throwing an exception
                this.lblMessage.Text = sText;
            }
        }

        #endregion

        private delegate void StageCompletedDelegate(object sender, EventArgs e);
        private delegate void StageIncompleteDelegate(object sender, EventArgs e);
        /// <summary>
        /// Lets OnStageItemChanged re-invoke itself on the step's UI thread with the original
        /// sender and args.
        /// </summary>
        private delegate void StageItemChangedDelegate(object sender, StageEventArgs e);

        /// <summary>
        /// Completes all requirments to be flushable to the db.
        /// </summary>
        public void Save()
        {
            try
            {
                // Any exception from date validation is shown in a message box and Save returns at
                // once, so neither Actions nor the process stages are changed.
                ValidateDates();
            }
            catch (Exception ex)
            {
                DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Invalid Dates", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            // The null-conditional chain makes Save do nothing when the entry, invoice, process or
            // stage list is missing or when there are no stages; Actions is not reset in that
            // case.
            if (_invoiceEntry?.Invoice?.Process?.Stages?.Count > 0)
            {
                APAFactory acnFactory = new APAFactory();

                // A fresh list on each pass keeps repeated saves from adding the same step actions
                // twice.
                Actions = acnFactory.CreateInvoiceActionList();

                for (int i = 0; i < this.pnlSteps.Controls.Count; i++)
                {
                    Control oControl = this.pnlSteps.Controls[i];
                    if (oControl is ucWorkFlowItem)
                    {
                        ucWorkFlowItem row = (ucWorkFlowItem)oControl;
                        if (row != null)
                        {
                            Actions.AddRange(row.Actions);
                            // Replaces the stage in the invoice's process that has the same
                            // StageID with the step's own Stage object, keeping its position in
                            // the list; this relies on every step's StageID being present in that
                            // process.
                            _invoiceEntry.Invoice.Process.Stages[_invoiceEntry.Invoice.Process.Stages.IndexOf(_invoiceEntry.Invoice.Process.Stages.FirstOrDefault(s => s.StageID == row.Stage.StageID))] = row.Stage;
                        }
                    }
                }
            }
        }

        private void ValidateDates()
        {
            // When the invoice date equals the fixed date compared here, no step dates are checked
            // at all.
            if (_invoiceEntry?.Invoice?.InvoiceDates != null && _invoiceEntry?.Invoice?.InvoiceDates?.InvoiceDate == new DateTime(2000, 1, 1))
                return;

            for (int i = 0; i < this.pnlSteps.Controls.Count; i++)
            {
                Control oControl = this.pnlSteps.Controls[i];
                if (oControl is ucWorkFlowItem)
                {
                    ucWorkFlowItem oStepItem = (ucWorkFlowItem)oControl;
                    // Steps whose stage is manually disabled and steps that are not checked are
                    // never validated.
                    if (oStepItem == null || oStepItem.Stage.ManuallyDisabled == true)
                        continue;

                    if (oStepItem.Checked == false)
                        continue;

                    if (oStepItem.StageDateEditValue != null)
                    {
                        try
                        {
                            // The cast is the whole check and its result is discarded: an editor
                            // value holding anything other than a DateTime throws
                            // InvalidCastException, which is rethrown with the stage name so Save
                            // can show it.
                            DateTime? success = (DateTime?)oStepItem.StageDateEditValue;
                        }
                        catch (Exception e)
                        {
                            throw new WorkFlowDatesException("Date validation error for: " + oStepItem.Stage.StageName + ".", e);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Reloads each step from its Stage and then recomputes whether it is enabled, top to
        /// bottom, so when EnableStep looks at a step's predecessor that predecessor has already
        /// been reloaded.
        /// </summary>
        private void UpdateStageControls()
        {
            for (int i = 0; i < this.pnlSteps.Controls.Count; i++)
            {
                Control oControl = this.pnlSteps.Controls[i];
                if (oControl is ucWorkFlowItem)
                {
                    ucWorkFlowItem oStepItem = (ucWorkFlowItem)oControl;
                    if (oStepItem != null)
                    {
                        oStepItem.LoadControl();
                        EnableStep(oStepItem);
                    }
                }
            }
        }

        /// <summary>
        /// Clears the date on every step; enabled states are not recomputed here.
        /// </summary>
        public void ClearStageDates()
        {
            for (int i = 0; i < this.pnlSteps.Controls.Count; i++)
            {
                Control oControl = this.pnlSteps.Controls[i];
                if (oControl is ucWorkFlowItem)
                {
                    ucWorkFlowItem oStepItem = null;

                    try
                    {
                        oStepItem = (ucWorkFlowItem)oControl;
                    }
                    catch { }

                    if (oStepItem != null)
                    {
                        oStepItem.ClearDate();
                    }
                }
            }
        }

        private void GenerateStageControls(APWorkFlowProcessAbs oProcess)
        {
            // The old steps are copied out before Clear so their handlers can still be detached;
            // once detached, a step that is being disposed can no longer call back into this
            // container.
            List<Control> lOldControls = this.pnlSteps.Controls.Cast<Control>().ToList();
            this.pnlSteps.Controls.Clear();
            foreach (Control oOldControl in lOldControls)
            {
                if (oOldControl is ucWorkFlowItem)
                {
                    ((ucWorkFlowItem)oOldControl).StageChanged -= OnStageItemChanged;
                    ((ucWorkFlowItem)oOldControl).ReadyToPayChecked -= ReadyToPayChecked;
                    // A step's own StageChanged can lead here, so it is disposed once its handler
                    // has returned.
                    if (IsHandleCreated)
                        BeginInvoke(new Action(oOldControl.Dispose));
                    else
                        oOldControl.Dispose();
                }
            }

            //remove PostToGLStage if accounting basis is not Accrual.
            if (oProcess.Stages.Any(s => s.Type == WorkFlowTypes.PostToGL) && _client != null && _client.AccountingBasis != AccountingBasis.Accrual)
                oProcess.Stages.RemoveAll(s => s.Type == WorkFlowTypes.PostToGL);

            // Each step is 44 pixels high on a 47-pixel pitch starting at 3; with four stages the
            // tops are 3, 50, 97 and 144, iTopOffset ends at 191 and the panel height becomes 194.
            int iTopOffset = 3;

            // The width is taken from this control's width at build time, less a 3-pixel margin on
            // each side.
            int iWidth = this.Width - (3 * 2);

            foreach (APStageAbs s in oProcess.Stages)
            {
                ucWorkFlowItem oStepItem;
                // Invoice must be non-null here. Without an action list each step is built without
                // actions; otherwise each step gets only the actions whose StageID matches its
                // stage.
                if (_invoiceEntry.Invoice.Actions == null)
                {
                    oStepItem = new ucWorkFlowItem(s, _invoiceEntry.APConn, _invoiceEntry.ManagementCompanySettings, _enterAsTabKey);
                }
                else
                {
                    CreateEmptyClass CEC = new CreateEmptyClass();
                    oStepItem = new ucWorkFlowItem(s, _invoiceEntry.Invoice.Actions.Where(a => a.StageID == s.StageID).ToList(), _invoiceEntry.APConn, _invoiceEntry.ManagementCompanySettings, _enterAsTabKey);
                }

                oStepItem.StageChanged += new EventHandler<StageEventArgs>(OnStageItemChanged);
                oStepItem.ReadyToPayChecked += ReadyToPayChecked;
                oStepItem.Location = new Point(3, iTopOffset);
                oStepItem.Size = new Size(iWidth, 44);
                this.pnlSteps.Controls.Add(oStepItem);

                iTopOffset += 47;

                // Enabled right after it is added, so PreviousStep sees only the earlier steps,
                // which have already been evaluated.
                EnableStep(oStepItem);
            }
            this.pnlSteps.Height = iTopOffset + 3;
        }

        public void EvaluateBoardApprovalAdvancedOptions(decimal decTotal, List<int> lAccountIDs)
        {
            if (_invoiceEntry == null)
                return;

            APWorkFlowProcessAbs oProcess = _invoiceEntry.GetProcess();
            if (oProcess == null)
                return;

            if (!oProcess.Stages.Any(s => s.Type == WorkFlowTypes.BoardApproval))
                return;

            APStageAbs oStage = oProcess.Stages.FirstOrDefault(s => s.Type == WorkFlowTypes.BoardApproval);
            if (oStage != null && oStage.Parameters != null && oStage.Parameters.Count > 0)
            {
                // Each pass overwrites the threshold, so it ends as the last parameter's
                // ThresholdAmount, while the account flag becomes true if any parameter's
                // AccountID is in the list.
                decimal decThreshold = 0.0M;
                bool bGLAccountMatched = false;
                foreach (APWFStageParameterAbs p in oStage.Parameters)
                {
                    decThreshold = p.ThresholdAmount;

                    if (lAccountIDs.Contains(p.AccountID))
                        bGLAccountMatched = true;
                }

                // With thresholds 500 then 1000 and a total of 800, the threshold is 1000: if none
                // of the accounts match, the stage is disabled; if one matches, it stays enabled
                // whatever the total.
                if (bGLAccountMatched == false && decTotal < decThreshold)
                    oStage.ManuallyDisabled = true;
                else
                    oStage.ManuallyDisabled = false;
            }

            // Runs even when the stage has no parameters, so all steps are reloaded and their
            // enabled states recomputed on every call that gets this far.
            UpdateStageControls();
        }

        private void EnableStep(ucWorkFlowItem oStep)
        {
            if (oStep != null)
            {
                // A manually disabled stage always disables its step, whatever its predecessors'
                // state.
                if (oStep.Stage.ManuallyDisabled)
                {
                    oStep.Enabled = false;
                }
                else
                {
                    // A step that requires a previous one is enabled only when the nearest earlier
                    // step that is not manually disabled exists and is complete; the first such
                    // step, having no predecessor, stays disabled.
                    if (oStep.Stage.RequiresPrevious)
                    {
                        if (PreviousStep(oStep) != null && (PreviousStep(oStep)).IsStageComplete())
                            oStep.Enabled = true;
                        else
                            oStep.Enabled = false;
                    }
                    else
                    {
                        oStep.Enabled = true;
                    }
                }
            }
        }

        /// <summary>
        /// Finds oStep's position in the panel, then walks backward to the first earlier step whose
        /// stage is not manually disabled; returns null when oStep is not in the panel or has no
        /// such predecessor.
        /// </summary>
        private ucWorkFlowItem PreviousStep(ucWorkFlowItem oStep)
        {
            for (int i = this.pnlSteps.Controls.Count - 1; i >= 0; i--)
            {
                Control oControl = this.pnlSteps.Controls[i];
                if (oControl is ucWorkFlowItem && (ucWorkFlowItem)oControl == oStep)
                {
                    if (i - 1 >= 0)
                    {
                        for (int j = i - 1; j >= 0; j--)
                        {
                            Control oPrevControl = this.pnlSteps.Controls[j];
                            if (oPrevControl is ucWorkFlowItem)
                            {
                                ucWorkFlowItem oStepItem = (ucWorkFlowItem)oPrevControl;
                                if (oStepItem != null && oStepItem.Stage.ManuallyDisabled == false)
                                    return (ucWorkFlowItem)oPrevControl;
                            }
                        }
                    }
                }
            }
            return null;
        }

        /// <summary>
        /// Handler for a step's ReadyToPayChecked event: if any approval stage is still incomplete,
        /// the step's date is cleared and the user is warned.
        /// </summary>
        private void ReadyToPayChecked(ucWorkFlowItem oReadyToPayItem)
        {
            if (!HasAllApprovalStagesChecked())
            {
                oReadyToPayItem.ClearDate();
                XtraMessageBox.Show("All previous Approvals must be complete before checking Ready to Pay.", "Fabrikam", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        private void CheckStageDate(ucWorkFlowItem oStage)
        {
        }

        /// <summary>
        /// Looks only at board, owner and special committee approval stages and ignores those that
        /// are manually disabled; returns true when no such stages exist.
        /// </summary>
        private bool HasAllApprovalStagesChecked()
        {
            for (int i = 0; i < this.pnlSteps.Controls.Count; i++)
            {
                Control oControl = this.pnlSteps.Controls[i];
                if (oControl is ucWorkFlowItem)
                {
                    ucWorkFlowItem oStepItem = (ucWorkFlowItem)oControl;
                    if (oStepItem != null)
                    {
                        if (oStepItem.Stage.Type == WorkFlowTypes.BoardApproval
                        || oStepItem.Stage.Type == WorkFlowTypes.OwnerApproval
                        || oStepItem.Stage.Type == WorkFlowTypes.SpecialCommittee)
                        {
                            if (oStepItem.Stage.ManuallyDisabled == false && oStepItem.IsStageComplete() == false)
                                return false;
                        }
                    }
                }
            }
            return true;
        }

        /// <summary>
        /// True when any step has a net approval-type action for its own stage or a pending
        /// approval-type action on its stage; the scan runs from the last step to the first and
        /// stops at the first hit.
        /// </summary>
        public bool HasApprovals()
        {
            for (int i = this.pnlSteps.Controls.Count - 1; i >= 0; i--)
            {
                Control oControl = this.pnlSteps.Controls[i];
                if (oControl is ucWorkFlowItem)
                {
                    ucWorkFlowItem oStepItem = null;

                    try
                    {
                        oStepItem = (ucWorkFlowItem)oControl;
                    }
                    catch (Exception)
                    {
                        //do nothing
                    }

                    if (oStepItem != null)
                    {
                        int iAccrualCount = oStepItem.Actions.NetActions(oStepItem.Stage.StageID).Count(a => a.IsApprovalType());
                        int iActionsCount = oStepItem.Actions.NetActions(oStepItem.Stage.StageID).Count(a => a.IsApprovalType());
                        if (iActionsCount > 0 || iAccrualCount > 0)
                            return true;

                        if (oStepItem.Stage.PendingActions.Count(a => APInvoiceActionABS.IsApprovalType(a.ActionType)) > 0)
                            return true;
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// Counts every step that reports its stage complete, including steps whose stage is
        /// manually disabled.
        /// </summary>
        public int NumberOfStepsCompleted()
        {
            int iSteps = 0;
            for (int i = 0; i < this.pnlSteps.Controls.Count; i++)
            {
                Control oControl = this.pnlSteps.Controls[i];
                if (oControl is ucWorkFlowItem)
                {
                    ucWorkFlowItem oStepItem = (ucWorkFlowItem)oControl;
                    if (oStepItem != null)
                    {
                        if (oStepItem.IsStageComplete())
                            iSteps += 1;
                    }
                }
            }
            return iSteps;
        }

        /// <summary>
        /// Reads the process model rather than the step controls and only asks whether some
        /// PostToGL stage has CurrentValue true; other stages are not examined, and any exception,
        /// such as one from a missing entry, gives false.
        /// </summary>
        public bool IsOnlyPostToGLChecked()
        {
            try
            {
                APWorkFlowProcessAbs oProcess = _invoiceEntry.GetProcess();
                if (oProcess == null || oProcess.Stages == null)
                    return false;
                return (oProcess.Stages.Any(x => x.Type == WorkFlowTypes.PostToGL && x.CurrentValue == true));
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// True as soon as any complete step's stage maps to the requested action type through
        /// WorkFlowActionType(true).
        /// </summary>
        public bool IsActionTypeComplete(WorkFlowActionTypes eActionType)
        {
            for (int i = this.pnlSteps.Controls.Count - 1; i >= 0; i--)
            {
                Control oControl = this.pnlSteps.Controls[i];
                if (oControl is ucWorkFlowItem)
                {
                    ucWorkFlowItem oStepItem = (ucWorkFlowItem)oControl;
                    if (oStepItem != null && oStepItem.Stage.WorkFlowActionType(true) == eActionType && oStepItem.IsStageComplete())
                        return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Compares ApprovalOrder values rather than positions in the panel; any step with a lower
        /// order that is incomplete, including a manually disabled one, makes the result false.
        /// </summary>
        private bool AllPreviousStepsCompleted(ucWorkFlowItem oCurrentStep)
        {
            for (int i = this.pnlSteps.Controls.Count - 1; i >= 0; i--)
            {
                Control oControl = this.pnlSteps.Controls[i];
                if (oControl is ucWorkFlowItem)
                {
                    ucWorkFlowItem oStepItem = (ucWorkFlowItem)oControl;
                    if (oStepItem != null)
                    {
                        if (oStepItem.Stage.ApprovalOrder < oCurrentStep.Stage.ApprovalOrder && !oStepItem.IsStageComplete())
                        {
                            return false;
                        }
                    }
                }
            }
            return true;
        }

        protected void OnStageItemChanged(object sender, StageEventArgs e)
        {
            ucWorkFlowItem oStageItem = (ucWorkFlowItem)sender;
            // Events raised off the UI thread are sent back onto the step's own thread through
            // Invoke before anything touches the controls.
            if (oStageItem.InvokeRequired)
            {
                //use the invoke and set the message column
                StageItemChangedDelegate d = new StageItemChangedDelegate(OnStageItemChanged);
                oStageItem.Invoke(d, new object[] { sender, e });
            }
            else
            {
                // Stage Completed
                if (e.Completed)
                {
                    // A completed stage can unlock the following steps, so every step's enabled
                    // state is recomputed from top to bottom.
                    for (int i = 0; i < this.pnlSteps.Controls.Count; i++)
                    {
                        Control oControl = this.pnlSteps.Controls[i];
                        if (oControl is ucWorkFlowItem)
                        {
                            ucWorkFlowItem oWorkflowItem = (ucWorkFlowItem)oControl;
                            EnableStep(oWorkflowItem);
                        }
                    }
                }
                // Stage Incompleted, reversal
                else if (e.Incompleted)
                {
                    // On an uncheck, every step whose ApprovalOrder is at or after the changed
                    // step's has its saved non-reversal actions for that stage marked Reversed,
                    // its pending actions cleared and its Overridden flag reset. With orders 1, 2
                    // and 3 and step 2 unchecked, steps 2 and 3 are reversed and step 1 is left
                    // alone.
                    for (int i = this.pnlSteps.Controls.Count - 1; i >= 0; i--)
                    {
                        Control oControl = this.pnlSteps.Controls[i];
                        if (oControl is ucWorkFlowItem)
                        {
                            ucWorkFlowItem oWorkflowItem = (ucWorkFlowItem)oControl;
                            if (oWorkflowItem != null)
                            {
                                if (oWorkflowItem.Stage.ApprovalOrder >= oStageItem.Stage.ApprovalOrder)
                                {
                                    if (_invoiceEntry.Invoice.Actions != null)
                                    {
                                        foreach (APInvoiceActionABS oAction in _invoiceEntry.Invoice.Actions.Where(a => a.StageID == oWorkflowItem.Stage.StageID && a.IsReversalType() == false))
                                        {
                                            oAction.Reversed = true;
                                        }
                                    }

                                    if (oWorkflowItem.Stage.PendingActions != null)
                                        oWorkflowItem.Stage.PendingActions.Clear();

                                    oWorkflowItem.Stage.Overridden = false;
                                }

                                // The walk runs bottom-up, so these enabled states can be computed
                                // before the earlier steps are updated; UpdateStageControls in
                                // OnStageChanged recomputes them afterwards in top-down order.
                                EnableStep(oWorkflowItem);
                            }
                        }
                    }
                }
                // Forwarded whether the step was completed, reversed or neither.
                OnStageChanged(e);
            }
        }

        protected void OnStageChanged(EventArgs e)
        {
            // Save runs first so that Actions and the invoice's process reflect the change before
            // every step is reloaded and subscribers are notified.
            Save();
            UpdateStageControls();

            if (StageChanged != null)
                StageChanged(this, e);

            if (EditMade != null)
                EditMade();
        }

        /// <summary>
        /// Hides rather than overrides the inherited Dispose, so it runs only when called through
        /// this class's type; it only detaches this container's handlers from each step.
        /// </summary>
        protected new void Dispose()
        {
            foreach (Control oControl in this.pnlSteps.Controls)
            {
                if (oControl is ucWorkFlowItem)
                {
                    ucWorkFlowItem oWorkflowItem = (ucWorkFlowItem)oControl;
                    oWorkflowItem.StageChanged -= OnStageItemChanged;
                    oWorkflowItem.ReadyToPayChecked -= ReadyToPayChecked;
                }
            }
        }

        /// <summary>
        /// Disposes the designer's components container when disposing and always passes on to the
        /// base implementation.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
