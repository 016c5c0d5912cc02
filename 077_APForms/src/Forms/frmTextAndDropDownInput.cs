/*
 * Builds a fixed-size modal dialog with a multiline text box and a drop-down list in a two-column
 * table, with Cancel and OK below. The choices are copied into the list and the first one is
 * preselected, so callers read both properties after ShowDialog returns.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace APForms.Forms
{
    /// <summary>
    /// Asks for a text and a choice from a list (for example a rejection reason and who
    /// rejected). With OK, TextInput and DropDownSelection hold what was entered; OK needs a
    /// choice.
    /// </summary>
    public class frmTextAndDropDownInput : DevExpress.XtraEditors.XtraForm
    {
        private readonly TextBox txtInput = new TextBox { Multiline = true, Height = 60, Width = 300 };
        /// <summary>
        /// The DropDownList style blocks typed text, so SelectedItem is always one of the supplied
        /// choices or null.
        /// </summary>
        private readonly ComboBox cboChoices = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Width = 300 };
        /// <summary>
        /// This button has no DialogResult of its own, because its Click handler sets it only after
        /// the selection check.
        /// </summary>
        private readonly Button btnOK = new Button { Text = "OK" };
        private readonly Button btnCancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel };

        public string TextInput => txtInput.Text;
        public object DropDownSelection => cboChoices.SelectedItem;

        public frmTextAndDropDownInput(string sTextLabel, string sDropDownLabel, List<object> choices)
        {
            Text = "Input";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterParent;
            MinimizeBox = MaximizeBox = false;
            var layout = new TableLayoutPanel { Dock = DockStyle.Fill, ColumnCount = 2, Padding = new Padding(8), AutoSize = true };
            layout.Controls.Add(new Label { Text = sTextLabel, AutoSize = true }, 0, 0);
            layout.Controls.Add(txtInput, 1, 0);
            layout.Controls.Add(new Label { Text = sDropDownLabel, AutoSize = true }, 0, 1);
            layout.Controls.Add(cboChoices, 1, 1);
            var buttons = new FlowLayoutPanel { FlowDirection = FlowDirection.RightToLeft, AutoSize = true, Dock = DockStyle.Fill };
            buttons.Controls.AddRange(new Control[] { btnCancel, btnOK });
            layout.Controls.Add(buttons, 1, 2);
            Controls.Add(layout);
            ClientSize = new Size(440, 160);
            AcceptButton = btnOK;
            CancelButton = btnCancel;
            // A null list counts as empty, so the drop-down stays blank, OK cannot close the
            // dialog and only Cancel can.
            foreach (var c in choices ?? new List<object>()) cboChoices.Items.Add(c);
            if (cboChoices.Items.Count > 0) cboChoices.SelectedIndex = 0;
            btnOK.Click += (s, e) =>
            {
                // Returning here keeps the dialog open, and pressing Enter reaches this same check
                // through AcceptButton.
                if (cboChoices.SelectedItem == null) return;
                DialogResult = DialogResult.OK;
                Close();
            };
        }
    }
}
