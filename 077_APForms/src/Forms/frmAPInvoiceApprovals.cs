using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Abstracts.AP;
using Abstracts.General;
using APBusiness.Models.InvoiceActions;
using APForms.EventArguments;

namespace APForms.Forms
{
    /// <summary>
    /// The approvals of one workflow stage. It lists the stage's standing approvals (who, when) and
    /// lets the user add an approval of his own (dated today), reverse the selected approval, or
    /// override the stage. The stage item that opens it does the bookkeeping of reversals and
    /// overrides through ActionReversed and ApprovalOverride; an added approval goes on the stage's
    /// pending actions and is announced through ActionAdded.
    /// </summary>
    public class frmAPInvoiceApprovals : DevExpress.XtraEditors.XtraForm
    {
        private readonly APStageAbs _stage;
        private readonly APInvoiceActionListABS _actions;
        private readonly UserConnectionABS _conn;
        private readonly ListView lvApprovals = new ListView { Dock = DockStyle.Fill, View = View.Details, FullRowSelect = true, MultiSelect = false, HideSelection = false };
        private readonly FlowLayoutPanel pnlButtons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 36, FlowDirection = FlowDirection.RightToLeft };
        private readonly Button btnClose = new Button { Text = "Close", DialogResult = DialogResult.OK };
        private readonly Button btnApprove = new Button { Text = "Approve" };
        private readonly Button btnReverse = new Button { Text = "Reverse" };
        private readonly Button btnOverride = new Button { Text = "Override" };

        public event EventHandler ActionAdded;
        public event EventHandler<ActionEventArgs> ActionReversed;
        public event EventHandler ApprovalOverride;

        public frmAPInvoiceApprovals(APStageAbs oStage, APInvoiceActionListABS oActions, UserConnectionABS conn)
        {
            _stage = oStage;
            _actions = oActions;
            _conn = conn;

            Text = "Approvals - " + oStage.StageName;
            Size = new Size(480, 300);
            StartPosition = FormStartPosition.CenterParent;
            lvApprovals.Columns.Add("Approved by", 200);
            lvApprovals.Columns.Add("Date", 120);
            lvApprovals.Columns.Add("", 100);
            pnlButtons.Controls.AddRange(new Control[] { btnClose, btnOverride, btnReverse, btnApprove });
            Controls.Add(lvApprovals);
            Controls.Add(pnlButtons);
            AcceptButton = btnClose;

            btnApprove.Click += (s, e) => Approve();
            btnReverse.Click += (s, e) => ReverseSelected();
            btnOverride.Click += (s, e) => { ApprovalOverride?.Invoke(this, EventArgs.Empty); ShowApprovals(); };
            lvApprovals.SelectedIndexChanged += (s, e) => btnReverse.Enabled = lvApprovals.SelectedItems.Count > 0;
            ShowApprovals();
        }

        /// <summary>The saved approvals that stand (net of reversals) and the approvals not saved yet.</summary>
        private void ShowApprovals()
        {
            lvApprovals.Items.Clear();
            foreach (var a in _actions.NetActions(_stage.StageID).Concat(_stage.PendingActions))
            {
                lvApprovals.Items.Add(new ListViewItem(new[] { a.TakenByUsername ?? "", a.ActionTakenDate.ToShortDateString(), a.ActionID == 0 ? "not saved" : "" }) { Tag = a });
            }
            btnReverse.Enabled = lvApprovals.SelectedItems.Count > 0;
            // A user approves a stage once: his own standing approval must be reversed first.
            btnApprove.Enabled = !_actions.NetActions(_stage.StageID).Any(a => a.TakenBy == _conn.UserID) && !_stage.PendingActions.Any(a => a.TakenBy == _conn.UserID);
        }

        private void Approve()
        {
            var action = new APAFactory().CreateAction(0, _stage, _stage.WorkFlowActionType(true), _conn.UserID, _conn.DisplayName, DateTime.Now);
            _stage.AddApproval(action);
            ActionAdded?.Invoke(this, EventArgs.Empty);
            ShowApprovals();
        }

        private void ReverseSelected()
        {
            if (lvApprovals.SelectedItems.Count == 0) return;
            var action = (APInvoiceActionABS)lvApprovals.SelectedItems[0].Tag;
            ActionReversed?.Invoke(this, new ActionEventArgs(action.ActionID));
            ShowApprovals();
        }
    }
}
