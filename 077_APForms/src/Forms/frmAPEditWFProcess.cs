/*
 * Hosts a ucAPEditWFProcess editor above a bottom row of Cancel and OK buttons. The constructor
 * loads the given process into the editor and adds an asterisk to the title once the editor
 * reports a change. OK only closes the dialog when the process name is not blank, and then exposes
 * the editor's process, renamed, through Process.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Abstracts.AP;
using APForms.UserControls;

namespace APForms.Forms
{
    /// <summary>
    /// The dialog that edits a copy of a workflow process in ucAPEditWFProcess. With OK, Process is
    /// the edited copy under the name typed in the editor; the caller saves it.
    /// </summary>
    public class frmAPEditWFProcess : DevExpress.XtraEditors.XtraForm
    {
        private readonly ucAPEditWFProcess ucEditor = new ucAPEditWFProcess { Dock = DockStyle.Fill };
        private readonly FlowLayoutPanel pnlButtons = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 36, FlowDirection = FlowDirection.RightToLeft };
        private readonly Button btnCancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel };
        private readonly Button btnOK = new Button { Text = "OK" };

        public APWorkFlowProcessAbs Process { get; private set; }

        public frmAPEditWFProcess(APWorkFlowProcessAbs oProcess, int iUserID)
        {
            Text = "Edit Workflow Process";
            Size = new Size(800, 500);
            StartPosition = FormStartPosition.CenterParent;
            // With RightToLeft flow, Cancel, added first, sits at the right edge and OK to its
            // left.
            pnlButtons.Controls.AddRange(new Control[] { btnCancel, btnOK });
            // The Fill editor is added before the bottom panel, so the panel takes its strip first
            // and the editor fills the rest.
            Controls.Add(ucEditor);
            Controls.Add(pnlButtons);
            CancelButton = btnCancel;
            ucEditor.SomethingChanged += () => Text = "Edit Workflow Process *";
            ucEditor.loadForm(oProcess, iUserID);
            // btnOK has no DialogResult of its own, so a blank name returns here and keeps the
            // dialog open.
            btnOK.Click += (s, e) =>
            {
                if (string.IsNullOrWhiteSpace(ucEditor.ProcessName))
                {
                    DevExpress.XtraEditors.XtraMessageBox.Show("Please enter a name for the process.", "AP Workflow", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return;
                }
                // Process stays null unless this point is reached.
                Process = ucEditor.APWFProcess;
                Process.DisplayName = ucEditor.ProcessName;
                DialogResult = DialogResult.OK;
                Close();
            };
        }
    }
}
