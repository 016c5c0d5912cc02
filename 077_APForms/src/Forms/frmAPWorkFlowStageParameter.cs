/*
 * Edits a stage's account thresholds in a grid. Each row's Tag links it to the parameter object it
 * came from. LoadForm must run first: it keeps a reference to the caller's list and fills the grid
 * from the parameters not marked deleted. Apply runs only on OK. It validates each row, updates or
 * creates parameter objects, marks parameters whose rows are gone as deleted, and changes the
 * caller's list in place. Cancel leaves the list as it is.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Abstracts.AP;
using APEmptyClasses.Functions;
using APUtilities.Models;

namespace APForms.Forms
{
    /// <summary>
    /// Edits the parameters of a workflow stage: one threshold amount per GL account. Rows are
    /// added for the stage; a removed row that was saved before is only marked deleted. The
    /// caller's list is changed only when the user confirms with OK.
    /// </summary>
    public class frmAPWorkFlowStageParameter : DevExpress.XtraEditors.XtraForm
    {
        /// <summary>
        /// Stored by the constructor.
        /// </summary>
        private readonly int _userID;
        private List<APWFStageParameterAbs> _parameters;
        private int _stageID;
        private readonly DataGridView dgParameters = new DataGridView { Dock = DockStyle.Fill, AllowUserToAddRows = false, AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, SelectionMode = DataGridViewSelectionMode.FullRowSelect };
        private readonly DataGridViewComboBoxColumn colAccount = new DataGridViewComboBoxColumn { HeaderText = "Account", DisplayMember = "DisplayName", ValueMember = "ID" };
        private readonly DataGridViewTextBoxColumn colThreshold = new DataGridViewTextBoxColumn { HeaderText = "Threshold Amount" };
        private readonly FlowLayoutPanel pnlButtons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 36, FlowDirection = FlowDirection.RightToLeft };
        private readonly Button btnCancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel };
        private readonly Button btnOK = new Button { Text = "OK" };
        private readonly Button btnAdd = new Button { Text = "Add" };
        private readonly Button btnRemove = new Button { Text = "Remove" };

        public frmAPWorkFlowStageParameter(int iUserID)
        {
            _userID = iUserID;
            Text = "Stage Parameters";
            Size = new Size(520, 340);
            StartPosition = FormStartPosition.CenterParent;
            dgParameters.Columns.AddRange(colAccount, colThreshold);
            pnlButtons.Controls.AddRange(new Control[] { btnCancel, btnOK, btnRemove, btnAdd });
            Controls.Add(dgParameters);
            Controls.Add(pnlButtons);
            CancelButton = btnCancel;
            // A new row has no account and a threshold of "0.00". Apply rejects it until an
            // account is chosen.
            btnAdd.Click += (s, e) => dgParameters.Rows.Add(null, "0.00");
            // This only removes the grid row. Apply later marks that row's parameter deleted
            // because no row refers to it any more.
            btnRemove.Click += (s, e) => { foreach (DataGridViewRow r in dgParameters.SelectedRows) dgParameters.Rows.Remove(r); };
            // When Apply finds an invalid row, the form stays open so the user can correct it.
            btnOK.Click += (s, e) => { if (Apply()) { DialogResult = DialogResult.OK; Close(); } };
        }

        /// <summary>Shows the stage's parameters that are not deleted; accounts are the choices for each row.</summary>
        public void LoadForm(List<APWFStageParameterAbs> parameters, int iStageID, int iClientID, List<DisplayObj> accounts)
        {
            _parameters = parameters;
            _stageID = iStageID;
            // The account list is copied, so adding placeholder accounts below never changes the
            // caller's list.
            var choices = (accounts ?? new List<DisplayObj>()).ToList();
            // accounts already named by a parameter stay selectable even when the list lacks them
            foreach (var p in parameters.Where(p => !p.IsDeleted && choices.All(a => a.ID != p.AccountID)))
                choices.Add(new DisplayObj(p.AccountID, "Account " + p.AccountID));
            colAccount.DataSource = choices;
            dgParameters.Rows.Clear();
            // The Tag keeps the parameter object so that Apply updates it in place. Rows added
            // with the Add button have no Tag.
            foreach (var p in parameters.Where(p => !p.IsDeleted))
                dgParameters.Rows[dgParameters.Rows.Add(p.AccountID, p.ThresholdAmount.ToString("0.00"))].Tag = p;
        }

        /// <summary>Writes the rows back: edited rows update their parameter, new rows add one, missing rows are deleted.</summary>
        private bool Apply()
        {
            // Holds the parameter object of every valid row, whether it already existed or was
            // just created.
            var kept = new List<APWFStageParameterAbs>();
            foreach (DataGridViewRow r in dgParameters.Rows)
            {
                // The combo cell holds the account ID. A row whose account was never chosen has no
                // int value and stops Apply.
                if (!(r.Cells[0].Value is int account))
                {
                    DevExpress.XtraEditors.XtraMessageBox.Show("Every row needs an account.", "Stage Parameters", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return false;
                }
                // The threshold text is parsed with the current culture. A value such as "-5" or
                // "abc" is rejected.
                if (!decimal.TryParse(Convert.ToString(r.Cells[1].Value), out decimal amount) || amount < 0)
                {
                    DevExpress.XtraEditors.XtraMessageBox.Show("The threshold amount must be a number of 0 or more.", "Stage Parameters", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return false;
                }
                // A row without a Tag gets a new parameter for the current stage.
                var p = r.Tag as APWFStageParameterAbs ?? new CreateEmptyClass().GetNewAPWorkFlowStageParameter(_stageID);
                p.AccountID = account;
                p.ThresholdAmount = amount;
                kept.Add(p);
            }
            // Every parameter without a row is marked deleted, including ones that were already
            // deleted and never shown.
            foreach (var p in _parameters.Where(p => !kept.Contains(p)))
            {
                p.IsDeleted = true;
            }
            // Parameters that are deleted and have ParameterID 0 are dropped from the list instead
            // of being kept with a deleted mark.
            _parameters.RemoveAll(p => p.IsDeleted && p.ParameterID == 0);
            // Parameters that already exist are in the list by reference, so only the newly
            // created ones are appended.
            _parameters.AddRange(kept.Where(p => !_parameters.Contains(p)));
            return true;
        }
    }
}
