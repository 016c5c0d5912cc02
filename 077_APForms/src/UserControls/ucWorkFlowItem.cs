/*
 * Shows and edits one workflow stage of an invoice: a completion checkbox, the stage name, an "X
 * of Y" approval count, the date of the last action and, for the three approval stage types, an
 * Approvals button that opens a dialog. Each constructor stores the stage, action list and
 * connection, clones the stage and calls LoadControl, which fills the display while _Loading is
 * set so that its date changes create no actions. After loading, date edits (including those made
 * by the checkbox handler) go through dtStageDate_EditValueChanged to CreateActions, which
 * reverses and/or adds approvals. Save then writes completion and the last-action date back to
 * Stage, and OnStageChanged raises StageChanged. The approvals dialog reports back through
 * OnActionApproved, OnActionReversed and ApprovalOverride, which follow the same order of change,
 * Save, then notify.
 */
using Abstracts.AP;
using Abstracts.General;
using APBusiness;
using APBusiness.Models.InvoiceActions;
using APForms.Forms;
using APForms.EventArguments;
using APStatic.Enums;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using static APStatic.Enums.APEnums;

namespace APForms.UserControls
{
    public partial class ucWorkFlowItem : DevExpress.XtraEditors.XtraUserControl, APUtilities.Interfaces.ISaveable
    {
        /// <summary>
        /// Supplies the user ID, display name and role permissions used when building actions,
        /// logging errors and deciding Enabled.
        /// </summary>
        private UserConnectionABS _conn;
        /// <summary>
        /// True only while LoadControl runs. dtStageDate_EditValueChanged checks it, so dates
        /// written during loading only update OldValue and never create or reverse actions.
        /// </summary>
        private bool _Loading = false;
        /// <summary>
        /// Copy made by Stage.Clone in each constructor, before LoadControl can change Stage.
        /// </summary>
        private APStageAbs _originalStage;
        private ManagementCompanyABS _mgmtCoSettings;

        /// <summary>
        /// The stage this row shows and edits. LoadControl, Save, Approve, Reverse and
        /// ApprovalOverride all write to this object, so the caller sees every change through the
        /// instance it passed in.
        /// </summary>
        public APStageAbs Stage { get; private set; }
        /// <summary>
        /// Actions for the invoice; this control works only with entries whose StageID matches
        /// Stage.StageID, except that Reverse(0) removes every ID-0 entry.
        /// </summary>
        public APInvoiceActionListABS Actions { get; private set; }

        /// <summary>
        /// Set to true to have the Enter key send the Tab key.  Shift Tab is not sent by the
        /// KeyPress event as it is constantly being sent as a tab when other characters come 
        /// in as KeyPresses.  In order to send the Shift-Tab you would have to handle the 
        /// KeyDown or KeyUp event not the KeyPresses as this one does.
        /// </summary>
        public bool EnterKeyAsTab { get; set; }

        /// <summary>
        /// Reads the checkbox directly and is not recomputed from the actions.
        /// </summary>
        internal bool Checked { get => chkComplete.Checked; }
        /// <summary>
        /// Setting this after loading raises EditValueChanged with _Loading false, so it runs
        /// CreateActions, Save and OnStageChanged just as a user edit would.
        /// </summary>
        internal object StageDateEditValue
        {
            get => dtStageDate.EditValue;
            set => dtStageDate.EditValue = value;
        }

        /// <summary>
        /// Holds each value the checkbox takes through its CheckedChanged handler, plus a false for
        /// each reversal from the approvals dialog. IsStageIncomplete reads only the last true and
        /// the last false. LoadControl's own setting of the box is left out because it detaches the
        /// handler first.
        /// </summary>
        private List<bool> checkHistory = new List<bool>();

        /// <summary>
        /// Raised by OnStageChanged after the Save that follows a date edit, an approval, a
        /// reversal or an override.
        /// </summary>
        public event EventHandler<StageEventArgs> StageChanged;
        public delegate void ReadyToPayCheckedEventHandler(ucWorkFlowItem oWFItem);
        /// <summary>
        /// Raised from chkComplete_CheckedChanged when the box is checked on a ReadyForAPToPay
        /// stage.
        /// </summary>
        public event ReadyToPayCheckedEventHandler ReadyToPayChecked;

        /// <summary>
        /// Creates a fresh action list through the factory instead of taking one from the caller.
        /// </summary>
        public ucWorkFlowItem(APStageAbs oStage, UserConnectionABS conn, ManagementCompanyABS mgmtCoSettings, bool enterAsTabKey)
        {
            InitializeComponent();

            this.EnterKeyAsTab = enterAsTabKey;

            APAFactory oFactory = new APAFactory();
            Actions = oFactory.CreateInvoiceActionList();
            Stage = oStage;
            _conn = conn;
            _mgmtCoSettings = mgmtCoSettings;
            _originalStage = (APStageAbs)Stage.Clone();

            this.LoadControl();
        }

        /// <summary>
        /// Keeps the caller's list object itself, so reversals and removals made here change that
        /// same list.
        /// </summary>
        public ucWorkFlowItem(APStageAbs oStage, APInvoiceActionListABS oActionList, UserConnectionABS conn, ManagementCompanyABS mgmtCoSettings, bool enterAsTabKey)
        {
            InitializeComponent();

            this.EnterKeyAsTab = enterAsTabKey;

            Actions = oActionList;
            Stage = oStage;
            _conn = conn;
            _mgmtCoSettings = mgmtCoSettings;
            _originalStage = (APStageAbs)Stage.Clone();
            LoadControl();
        }

        public ucWorkFlowItem(APStageAbs oStage, List<APInvoiceActionABS> oActionList, UserConnectionABS conn, ManagementCompanyABS mgmtCoSettings, bool enterAsTabKey)
        {
            InitializeComponent();

            this.EnterKeyAsTab = enterAsTabKey;

            APAFactory oFactory = new APAFactory();
            Actions = oFactory.CreateInvoiceActionList(oActionList);
            Stage = oStage;
            _conn = conn;
            _mgmtCoSettings = mgmtCoSettings;
            _originalStage = (APStageAbs)Stage.Clone();

            LoadControl();
        }

        /// <summary>
        /// Decides the checkbox state at load. With ActionCount 0 it uses IsStageComplete.
        /// Otherwise it returns true when this user has a net action or any pending action exists,
        /// when approvals reach ActionCount, or when an unreversed override exists. Example:
        /// ActionCount 3, one approval by another user, nothing pending: 0 net for this user and 1
        /// &lt; 3, so the box loads unchecked.
        /// </summary>
        private bool IsStageCompleteForUser()
        {
            if (Stage.ActionCount == 0)
                return IsStageComplete();

            // Pending actions are counted whoever took them; only saved net actions are filtered
            // by the current user.
            int iNetActions = Actions.NetActions(Stage.StageID)
                .Where(a => a.TakenBy == _conn.UserID).Count() + Stage.PendingActions.Count;
            int iApprovals = Actions.Approvals(Stage.StageID).Count();

            return iNetActions > 0 || iApprovals >= Stage.ActionCount || Actions.Any(a => a.StageID == Stage.StageID && a.ActionType == WorkFlowActionTypes.Override && !a.Reversed);
        }

        /// <summary>
        /// Completion for the stage as a whole, counted across all users. Example: ActionCount 2
        /// with one net action and one pending gives 2 &gt;= 2, so complete.
        /// </summary>
        public bool IsStageComplete()
        {
            // An unreversed override for this stage completes the stage.
            if (Stage.Overridden || Actions.Any(a => a.StageID == Stage.StageID && a.ActionType == WorkFlowActionTypes.Override && !a.Reversed))
                return true;

            // A stage that requires no count is complete as soon as any saved or pending action
            // exists.
            if (Stage.ActionCount == 0)
                return Stage.PendingActions.Count > 0 || Actions.NetActions(Stage.StageID).Count() > 0;

            return (Actions.NetActions(Stage.StageID).Count() + Stage.PendingActions.Count()) >= Stage.ActionCount;
        }

        private bool IsStageIncomplete()
        {
            // A stage counts as incomplete only when the last recorded uncheck comes after the
            // last check. An uncheck at index 0 counts as well. An empty history returns false.
            int iIndexOfFalse = checkHistory.LastIndexOf(false);
            int iIndexOfTrue = checkHistory.LastIndexOf(true);
            if (iIndexOfFalse >= 0 && iIndexOfFalse > iIndexOfTrue)
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Fills the labels, date and checkbox from Stage and Actions, then sets button visibility
        /// and Enabled by stage type. _Loading stays true for the whole body and is reset in
        /// finally even when an exception is rethrown.
        /// </summary>
        public void LoadControl()
        {
            _Loading = true;

            try
            {
                if (Stage != null)
                {
                    lblStageName.Text = Stage.StageName;

                    // Both the value CreateActions treats as empty and the picker's NullDate count
                    // as no date, so neither is shown.
                    if (!DateTime.Equals(Stage.LastActionTaken, new DateTime(2000, 1, 1)) &&
                        !DateTime.Equals(Stage.LastActionTaken, new DateTime(1776, 7, 4)))
                    {
                        dtStageDate.EditValue = Stage.LastActionTaken;
                    }
                    else
                    {
                        dtStageDate.EditValue = null;
                    }

                    // The single space remains when Actions is null, or when the stage is neither
                    // overridden nor has an ActionCount.
                    lblXofY.Text = " ";
                    if (Actions != null)
                    {
                        if (Stage.Overridden || Actions.Any(a => a.StageID == Stage.StageID && a.ActionType == WorkFlowActionTypes.Override && !a.Reversed))
                        {
                            lblXofY.Text = "(Overridden)";
                            lblXofY.ImageOptions.Image = DevExpress.Images.ImageResourceCache.Default.GetImage("images/actions/apply_16x16.png");
                            lblXofY.ImageOptions.Alignment = ContentAlignment.TopLeft;
                        }
                        else if (Stage.ActionCount > 0)
                        {
                            // The count includes pending actions that have not been saved yet. For
                            // example, 1 approval plus 1 pending with ActionCount 3 shows "(2 of
                            // 3)" and the cancel icon. The apply icon appears once the count
                            // reaches ActionCount.
                            int iApprovals = Actions.Approvals(Stage.StageID).Count() + Stage.PendingActions.Count;
                            int iActionCount = Stage.ActionCount;
                            if (iActionCount <= 0) iActionCount = 1;

                            // Example: 1 approval plus 1 pending with ActionCount 3 shows "(2 of
                            // 3)".
                            lblXofY.Text = "("
                                + (Actions.Approvals(Stage.StageID).Count() + Stage.PendingActions.Count).ToString()
                                + " of "
                                + Stage.ActionCount.ToString()
                                + ")";

                            if (iApprovals >= iActionCount)
                            {
                                lblXofY.ImageOptions.Image = DevExpress.Images.ImageResourceCache.Default.GetImage("images/actions/apply_16x16.png");
                                lblXofY.ImageOptions.Alignment = ContentAlignment.TopLeft;
                            }
                            else
                            {
                                lblXofY.ImageOptions.Image = DevExpress.Images.ImageResourceCache.Default.GetImage("images/actions/cancel_16x16.png");
                                lblXofY.ImageOptions.Alignment = ContentAlignment.TopLeft;
                            }
                        }

                        // Detaching the handler means setting the box from data adds nothing to
                        // checkHistory, changes no date and raises no ReadyToPayChecked.
                        chkComplete.CheckedChanged -= chkComplete_CheckedChanged;

                        chkComplete.Checked = IsStageCompleteForUser();

                        chkComplete.CheckedChanged += chkComplete_CheckedChanged;

                        // When checked with no stored last-action date, the date comes from the
                        // newest pending action if any, else from Actions.LastActionDate for the
                        // stage. A stored LastActionTaken is used as is.
                        if (chkComplete.Checked == true)
                        {
                            if (Stage.LastActionTaken == DateTime.Parse("01/01/00"))
                            {
                                if (Actions != null || Actions.Count() == 0)
                                {
                                    if (Stage.PendingActions.Count > 0)
                                    {
                                        dtStageDate.EditValue = Stage.PendingActions.OrderByDescending(pa => pa.ActionTakenDate).FirstOrDefault().ActionTakenDate;
                                    }
                                    else
                                    {
                                        dtStageDate.EditValue = Actions.LastActionDate(Stage.StageID);
                                    }
                                }
                                else
                                {
                                    // No actions, just click it on....
                                    dtStageDate.EditValue = Actions.LastActionDate(Stage.StageID);
                                }
                            }
                            else
                            {
                                dtStageDate.EditValue = Stage.LastActionTaken;
                            }
                        }
                        else
                        {
                            // Unchecked stages lose their date, and Stage.LastActionTaken is reset
                            // to the value parsed from the same "01/01/00" text that the checked
                            // branch compares against.
                            dtStageDate.EditValue = null;
                            Stage.LastActionTaken = DateTime.Parse("01/01/00");
                        }
                    }
                    // Only the three approval types show the Approvals button; every other type
                    // shows the empty space in its place.
                    switch (Stage.Type)
                    {
                        case WorkFlowTypes.APApproval:
                            emptySpaceItem1.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
                            lci_btnApprove.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
                            break;
                        case WorkFlowTypes.ManagerApproval:
                            emptySpaceItem1.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
                            lci_btnApprove.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
                            break;
                        case WorkFlowTypes.BoardApproval:
                            emptySpaceItem1.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
                            lci_btnApprove.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
                            break;
                        default:
                            emptySpaceItem1.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always;
                            lci_btnApprove.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
                            break;
                    }

                    // ucWorkFlowItem_EnabledChanged keeps this from being switched back on from
                    // outside when the role forbids it.
                    this.Enabled = AllowEnabled();
                }
            }
            catch (Exception ex)
            {
                // Logs the error and shows a message, then rethrows, so a failure inside a
                // constructor's LoadControl also fails the construction.
                new ErrorReporting.Functions().LogError(ex, "LoadControls", _conn.UserID);
                XtraMessageBox.Show("An error occurred while loading the workflow stages.", "Load WorkFlow Stages", MessageBoxButtons.OK, MessageBoxIcon.Error);
                throw;
            }
            finally
            {
                _Loading = false;
            }
        }

        /// <summary>
        /// Writes state back to Stage. CurrentValue gets IsStageComplete, and LastActionTaken gets
        /// the picker date when one is set. With no picker date it takes Actions.LastActionDate,
        /// except when that equals the picker's NullDate and pending actions exist; then the
        /// current time is used, so that unsaved actions still get a real date.
        /// </summary>
        public void Save()
        {
            Stage.CurrentValue = IsStageComplete();
            if (dtStageDate.EditValue != null)
            {
                Stage.LastActionTaken = dtStageDate.DateTime;
            }
            else
            {
                if (DateTime.Equals(Actions.LastActionDate(Stage.StageID), new DateTime(1776, 7, 4)) == true)
                {
                    if ( !(Stage.PendingActions != null && Stage.PendingActions.Count > 0))
                    {
                        Stage.LastActionTaken = Actions.LastActionDate(Stage.StageID);
                    }
                    else
                    {
                        Stage.LastActionTaken = DateTime.Now;
                    }
                }
                else
                {
                    Stage.LastActionTaken = Actions.LastActionDate(Stage.StageID);
                }
            }
        }

        /// <summary>
        /// Completed and Incompleted are computed independently, so both can be true at once. For
        /// example, a stage with an unreversed override whose last history entry is false reports
        /// both.
        /// </summary>
        protected void OnStageChanged()
        {
            //Tell my parent control that i am complete.
            StageEventArgs e = new StageEventArgs();
            e.Completed = this.IsStageComplete();
            e.Incompleted = this.IsStageIncomplete();


            StageChanged?.Invoke(this, e);
        }

        #region Controls

        private void btnApprove_KeyDown(object sender, KeyEventArgs e)
        {
        }

        /// <summary>
        /// With EnterKeyAsTab on, Enter moves focus instead of opening the dialog. Otherwise Space
        /// or Enter opens approvals as a click does. Any exception is swallowed.
        /// </summary>
        private void btnApprove_KeyPress(object sender, KeyPressEventArgs e)
        {
            try
            {
                if (EnterKeyAsTab && e.KeyChar == (char)Keys.Return)
                {
                    SendKeys.Send("{TAB}");
                    e.Handled = true;
                    return;
                }

                if (e.KeyChar == (char)Keys.Space || e.KeyChar == (char)Keys.Return)
                {
                    ApproveClicked();
                }
            }
            catch
            {
                return;
            }
        }

        private void btnApprove_MouseClick(object sender, MouseEventArgs e)
        {
            ApproveClicked();
        }

        /// <summary>
        /// Opens the approvals dialog modally on this stage and action list. Its three events are
        /// subscribed only for the dialog's lifetime: finally unsubscribes and disposes even when
        /// showing fails, and errors are logged and shown, not rethrown.
        /// </summary>
        private void ApproveClicked()
        {
            var a = new frmAPInvoiceApprovals(Stage, Actions, _conn);
            try
            {
                a.ActionAdded += this.OnActionApproved;
                a.ActionReversed += OnActionReversed;
                a.ApprovalOverride += ApprovalOverride;

                a.ShowDialog();

            }
            catch(Exception ex)
            {
                new ErrorReporting.Functions().LogError(ex, "ReloadVendors", _conn.UserID);
                XtraMessageBox.Show("An error occurred while processing the approval/reversal.", "Action Error", 
                    MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                a.ActionAdded -= this.OnActionApproved;
                a.ActionReversed -= OnActionReversed;
                a.ApprovalOverride -= ApprovalOverride;
                a.Dispose();
            }
        }

        /// <summary>
        /// Records the new state, then acts only through the date. Checking sets today's date when
        /// the picker's SelectedValue still holds the CreateActions empty value, and unchecking
        /// clears the date. The resulting EditValueChanged is what creates or reverses actions and
        /// notifies the parent.
        /// </summary>
        private void chkComplete_CheckedChanged(object sender, EventArgs e)
        {
            var x = IsStageComplete();

            if (sender != null)
            {
                CheckEdit ce = (CheckEdit)sender;
                checkHistory.Add(ce.Checked);

                if (ce.Checked)
                {
                    if ((DateTime)dtStageDate.SelectedValue == new DateTime(2000, 1, 1))
                    {
                        dtStageDate.EditValue = DateTime.Now.Date;
                    }

                    if (Stage.Type == WorkFlowTypes.ReadyForAPToPay)
                    {
                        // The parent handles the invoice computations.
                        ReadyToPayChecked(this);
                    }
                }
                else
                {
                    dtStageDate.EditValue = null;
                }
            }
        }

        /// <summary>
        /// Toggling here runs chkComplete_CheckedChanged exactly as a click on the box does.
        /// </summary>
        private void lblStageName_Click(object sender, EventArgs e)
        {
            chkComplete.Checked = !chkComplete.Checked;
        }

        private void dtStageDate_EditValueChanging(object sender, DevExpress.XtraEditors.Controls.ChangingEventArgs e)
        {
        }

        /// <summary>
        /// Main path after loading. CreateActions compares OldValue with the new value, so OldValue
        /// must be updated only after that call. Save and OnStageChanged then report the new state.
        /// </summary>
        private void dtStageDate_EditValueChanged(object sender, EventArgs e)
        {
            if (_Loading == true)
            {
                dtStageDate.OldValue = dtStageDate.EditValue;
                return;
            }

            CreateActions(sender, e);

            dtStageDate.OldValue = dtStageDate.EditValue;

            Save();
            OnStageChanged();

            dtStageDate.DoValidate();

        }

        private void dtStageDate_InvalidValue(object sender, DevExpress.XtraEditors.Controls.InvalidValueExceptionEventArgs e)
        {
        }

        /// <summary>
        /// Any click on the picker opens its calendar.
        /// </summary>
        private void dtStageDate_Click(object sender, EventArgs e)
        {
            dtStageDate.ShowPopup();
        }

        /// <summary>
        /// Any key pressed while the calendar is open closes it, so typing goes to the text.
        /// </summary>
        private void dtStageDate_KeyDown(object sender, KeyEventArgs e)
        {
            if (dtStageDate.IsPopupOpen)
                dtStageDate.ClosePopup();
        }

        #endregion

        #region Methods

        /// <summary>
        /// Drops the time of day so edits within the same day compare equal, and maps null to the
        /// value CreateActions uses as empty. Example: 9:00 and 15:45 on one day both become
        /// midnight of that day, so changing between them produces no action.
        /// </summary>
        private DateTime CleanDateTime(object d)
        {
            if (d == null) return new DateTime(2000, 1, 1);

            var t = (DateTime)d;
            return new DateTime(t.Year, t.Month, t.Day);
        }

        private void CreateActions(object sender, EventArgs e)
        {

            // There are 4 operations to handle when we get here.
            //
            // OldValue:		NEW VALUE	    WHAT TO DO
            // ========			=========       ====================
            // Null				==Null			NOTHING - CANT HAPPEN, BUT HAS
            // Null				Date?			Create an action
            // Date?			Null			Reverse the hell out of it
            // Date?			Date?			Reverse the old, create the new
            //
            // Distilling it some more...
            //
            // Null				==Null			NOTHING							- Cant ever happen, but whatever
            // Null				Date?			Create an action				- Create
            // Date?			Null			Reverse the latest action		- Reverse
            // Date?			Date?			Reverse the old, create the new	- Reverse and Create
            //

            bool bCreate = false;
            bool bReverse = false;

            // Only a CheckEdit or date picker sender sets the flags; any other sender leaves both
            // false, and nothing is done.
            if (sender.GetType() == typeof(CheckEdit))
            {
                CheckEdit ce = (CheckEdit)sender;
                bCreate = ce.Checked;
                bReverse = !ce.Checked;

            }
            else if (sender.GetType() == typeof(DevExpress.XtraEditors.DateEdit) || sender.GetType() == typeof(Controls.APInvoiceEntryDatePicker))
            {
                var de = (Controls.APInvoiceEntryDatePicker)sender;
                DateTime nullDateValue = new DateTime(2000, 1, 1);
                DateTime oldYear = CleanDateTime(de.OldValue);
                DateTime newDate = CleanDateTime(de.EditValue);

                // Example: old empty and new day A gives Create; old day A and new day B gives
                // Reverse and Create; old day A and new empty gives Reverse.
                if (newDate != oldYear)
                {
                    if (newDate != nullDateValue)
                    {
                        if (oldYear == nullDateValue)
                        {
                            // Create
                            bCreate = true;
                        }
                        else
                        {
                            // Reverse and Create
                            bCreate = true;
                            bReverse = true;
                        }
                    }
                    else
                    {
                        // Reverse
                        bReverse = true;
                    }
                }
                else
                {
                    // When both old and new are empty, the checkbox decides: a checked box creates
                    // an action and an unchecked one reverses.
                    if (newDate == nullDateValue)
                    {
                        // Reverse
                        bCreate = chkComplete.Checked;
                        bReverse = !chkComplete.Checked;
                    }
                }

            }

            // Reverses the first unreversed non-reversal action of this stage in list order, which
            // need not be the newest. With none found, Reverse(0) drops the unsaved actions
            // instead.
            if (bReverse)
            {
                var uaa = Actions.Where(a => a.StageID == Stage.StageID && a.Reversed == false && a.IsReversalType() == false).FirstOrDefault();

                if (uaa != null)
                {
                    Reverse(uaa.ActionID);

                }
                else
                {
                    Reverse(0);
                }
            }

            // Runs after any reversal and adds a new approval dated from the picker.
            if (bCreate)
            {
                Approve();
            }
        }


        /// <summary>
        /// Called by the approvals dialog. The false added to checkHistory lets IsStageIncomplete
        /// report the stage as reopened, since the checkbox itself is not changed here.
        /// </summary>
        private void OnActionReversed(object sender, ActionEventArgs e)
        {
            Reverse(e.ActionID);
            //Manually make the checkbox checked to false.
            checkHistory.Add(false);
            Save();
            OnStageChanged();
        }

        /// <summary>
        /// Same order as the date path: add the approval, Save, then notify, then validate the
        /// picker.
        /// </summary>
        public void OnActionApproved(object sender, EventArgs e)
        {
            Approve();
            Save();
            OnStageChanged();
            dtStageDate.DoValidate();

        }

        /// <summary>
        /// The override is stored as a pending action with ID 0 and Overridden is set directly.
        /// Reverse recomputes Overridden from Actions only, so after Reverse(0) clears the pending
        /// list this override no longer keeps it true.
        /// </summary>
        private void ApprovalOverride(object sender, EventArgs e)
        {
            Stage.PendingActions.Add(APFactory.CreateInvoiceAction(0, Stage, _conn.UserID, _conn.DisplayName, WorkFlowActionTypes.Override));
            Stage.Overridden = true;
            Save();
            OnStageChanged();
        }


        /// <summary>
        /// ID 0 means unsaved: all pending actions of the stage are cleared and every ID-0 entry is
        /// removed from Actions, whatever its stage. A saved ID is marked reversed and not taken.
        /// An ID absent from Actions makes Find return null, and the assignment throws.
        /// </summary>
        private void Reverse(int iActionID)
        {
            if (iActionID == 0)
            {
                Stage.PendingActions.Clear();
                Actions.RemoveAll(a => a.ActionID == 0);
            }
            else
            {
                Actions.Find(a => a.ActionID == iActionID).Reversed = true;
                Actions.Find(a => a.ActionID == iActionID).IsTaken = false;
            }

            // Overridden is recomputed from the actions for this stage. Any unreversed override
            // for this stage keeps it true.
            Stage.Overridden = Actions.Any(a => a.StageID == Stage.StageID && a.ActionType == WorkFlowActionTypes.Override && !a.Reversed);
        }

        /// <summary>
        /// Builds an unsaved action with ID 0, dated from the picker when it has a value, else from
        /// the current time, and hands it to Stage.AddApproval.
        /// </summary>
        private void Approve()
        {
            var af = new APAFactory();
            DateTime dtTransactionDate;
            if (dtStageDate.EditValue != null)
            {
                dtTransactionDate = dtStageDate.DateTime;
            }
            else
            {
                dtTransactionDate = DateTime.Now;
            }
            var x = af.CreateAction(0, Stage, Stage.WorkFlowActionType(true), _conn.UserID, _conn.DisplayName, dtTransactionDate);
            Stage.AddApproval(x);
        }
        #endregion



        /// <summary>
        /// Because _Loading is false, the first line raises EditValueChanged while OldValue still
        /// holds the previous date, so that date is reversed before OldValue is cleared.
        /// </summary>
        public void ClearDate()
        {
            dtStageDate.EditValue = null;
            dtStageDate.OldValue = null;
        }

        /// <summary>
        /// Forces the control back to disabled whenever it is enabled without the role permission.
        /// </summary>
        private void ucWorkFlowItem_EnabledChanged(object sender, EventArgs e)
        {
            if (AllowEnabled() == false && this.Enabled == true)
            {
                this.Enabled = false;
            }
        }

        /// <summary>
        /// Maps each stage type to a named role permission; any type not listed is always allowed.
        /// </summary>
        private bool AllowEnabled()
        {
            switch (Stage.Type)
            {
                case WorkFlowTypes.APApproval:
                    return _conn.RoleProperties.Allowed("Approve Invoices as AP", true);
                case WorkFlowTypes.ManagerApproval:
                    return _conn.RoleProperties.Allowed("Approve Invoices as Manager", true);
                case WorkFlowTypes.BoardApproval:
                    return _conn.RoleProperties.Allowed("Approve Invoices as Board Member", true);
                case WorkFlowTypes.PostToGL:
                    return _conn.RoleProperties.Allowed("Post Invoices to GL", true);
                case WorkFlowTypes.ReadyForAPToPay:
                    return _conn.RoleProperties.Allowed("Mark Invoices as Ready To Pay", true);
                case WorkFlowTypes.Receiving:
                    return _conn.RoleProperties.Allowed("Mark Invoices as Received", true);
                case WorkFlowTypes.Rejection:
                    return _conn.RoleProperties.Allowed("Reject Invoices", true);
                case WorkFlowTypes.Validation:
                    return _conn.RoleProperties.Allowed("Mark Invoices as Validated", true);
                default:
                    return true;
            }
        }

        private void dtStageDate_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
        }

        /// <summary>
        /// Marks Enter as an input key when EnterKeyAsTab is on, so that it reaches the button's
        /// KeyPress, where it is turned into a Tab.
        /// </summary>
        private void btnApprove_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
        {
            try
            {
                if (EnterKeyAsTab && e.KeyData == Keys.Return)
                {
                    e.IsInputKey = true;
                }
            }
            catch
            {
                return;
            }
        }

        private void ucWorkFlowItem_KeyDown(object sender, KeyEventArgs e)
        {
        }

        private void ucWorkFlowItem_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
        {
        }
    }
}
