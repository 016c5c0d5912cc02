/*
 * Edits a recurrence object in place. The Dictionary-only constructor starts from a new recurrence
 * running from today to one year later. The main constructor builds the layout, binds the category
 * list and copies the recurrence's values into the editors. Out-of-range dates are moved into the
 * date pickers' range. On OK, the fields are validated in order and the first problem is shown.
 * When all pass, the values are written back to Recurrence with dates reduced to their date part,
 * and the dialog closes with OK.
 */
using Abstracts.AP.Recurrence;
using DevExpress.XtraEditors;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using ComboBox = System.Windows.Forms.ComboBox;

namespace APForms.Forms
{
    /// <summary>
    /// Edits a memorized (recurring) invoice's schedule: its name, category, frequency (the index
    /// of Monthly, Quarterly, Semi-Annually, Annually, as the older schedule form keeps it), start
    /// and end dates, and whether the amounts are reused and the invoice is paid automatically.
    /// OK writes the values into Recurrence (the one passed in, or a new one) and closes; the
    /// caller saves it.
    /// </summary>
    public class frmRecurringInvoiceConfig : XtraForm
    {
        /// <summary>
        /// The chosen index in this array is what Frequency stores: 0 is Monthly and 3 is Annually.
        /// </summary>
        private static readonly string[] Frequencies = { "Monthly", "Quarterly", "Semi-Annually", "Annually" };

        private readonly TextBox txtName = new TextBox();
        private readonly ComboBox cboCategory = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList };
        private readonly ComboBox cboFrequency = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList };
        private readonly DateTimePicker dtStart = new DateTimePicker { Format = DateTimePickerFormat.Short };
        private readonly DateTimePicker dtEnd = new DateTimePicker { Format = DateTimePickerFormat.Short };
        private readonly CheckBox chkUseAmounts = new CheckBox { Text = "Use the invoice amounts", AutoSize = true };
        private readonly CheckBox chkAutoPay = new CheckBox { Text = "Pay automatically", AutoSize = true };

        public RecurrenceABS Recurrence { get; private set; }

        public frmRecurringInvoiceConfig(Dictionary<int, string> categories)
            : this(new APBusiness.Models.Recurrence.Recurrence { StartDate = DateTime.Today, EndDate = DateTime.Today.AddYears(1) }, categories)
        {
        }

        public frmRecurringInvoiceConfig(RecurrenceABS recurrence, Dictionary<int, string> categories)
        {
            // A null recurrence throws at once, because every later step reads from it.
            Recurrence = recurrence ?? throw new ArgumentNullException(nameof(recurrence));
            Text = "Memorized Invoice Schedule";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterParent;
            MaximizeBox = false;
            MinimizeBox = false;
            ClientSize = new Size(340, 270);

            // Each AddRow call fills one two-column row with a label and its editor. The check
            // boxes each span both columns.
            var layout = new TableLayoutPanel { Dock = DockStyle.Top, ColumnCount = 2, AutoSize = true, Padding = new Padding(8) };
            AddRow(layout, "Name:", txtName);
            AddRow(layout, "Category:", cboCategory);
            AddRow(layout, "Frequency:", cboFrequency);
            AddRow(layout, "Start date:", dtStart);
            AddRow(layout, "End date:", dtEnd);
            layout.Controls.Add(chkUseAmounts);
            layout.SetColumnSpan(chkUseAmounts, 2);
            layout.Controls.Add(chkAutoPay);
            layout.SetColumnSpan(chkAutoPay, 2);

            var btnOK = new Button { Text = "OK", Location = new Point(170, 232), Size = new Size(75, 25) };
            var btnCancel = new Button { Text = "Cancel", Location = new Point(255, 232), Size = new Size(75, 25), DialogResult = DialogResult.Cancel };
            btnOK.Click += btnOK_Click;
            Controls.Add(layout);
            Controls.Add(btnOK);
            Controls.Add(btnCancel);
            AcceptButton = btnOK;
            CancelButton = btnCancel;

            cboCategory.DisplayMember = "Value";
            cboCategory.ValueMember = "Key";
            // The dictionary becomes a list of KeyValuePair items, bound by Key and Value.
            // btnOK_Click casts the selected item back to that type.
            cboCategory.DataSource = (categories ?? new Dictionary<int, string>()).ToList();
            cboFrequency.Items.AddRange(Frequencies);

            txtName.Text = recurrence.RecurrenceName;
            // A category ID that is not in the dictionary leaves nothing selected, so the user
            // must pick a category before OK will pass.
            if (categories != null && categories.ContainsKey(recurrence.CategoryID))
                cboCategory.SelectedValue = recurrence.CategoryID;
            else
                cboCategory.SelectedIndex = -1;
            // A recurrence with no frequency yet (-1) shows none chosen.
            cboFrequency.SelectedIndex = recurrence.Frequency >= 0 && recurrence.Frequency < Frequencies.Length ? recurrence.Frequency : -1;
            // Setting a DateTimePicker value outside its MinDate or MaxDate throws, so the stored
            // dates are clamped first. An unset DateTime of year 1, for example, shows as MinDate.
            dtStart.Value = Clamp(recurrence.StartDate);
            dtEnd.Value = Clamp(recurrence.EndDate);
            chkUseAmounts.Checked = recurrence.UseAmounts;
            chkAutoPay.Checked = recurrence.AutoPay;
        }

        private static void AddRow(TableLayoutPanel layout, string label, Control editor)
        {
            editor.Width = 200;
            layout.Controls.Add(new Label { Text = label, AutoSize = true, Anchor = AnchorStyles.Left });
            layout.Controls.Add(editor);
        }

        /// <summary>
        /// Uses the start picker's range for both pickers. Both are created with the default range.
        /// </summary>
        private DateTime Clamp(DateTime value)
        {
            if (value < dtStart.MinDate) return dtStart.MinDate;
            if (value > dtStart.MaxDate) return dtStart.MaxDate;
            return value;
        }

        /// <summary>
        /// The checks run in order, and only the first failing one is reported.
        /// </summary>
        private void btnOK_Click(object sender, EventArgs e)
        {
            string error = null;
            if (txtName.Text.Trim().Length == 0) error = "Enter a name for the memorized invoice.";
            else if (cboCategory.SelectedIndex < 0) error = "Select a category.";
            else if (cboFrequency.SelectedIndex < 0) error = "Select a frequency.";
            else if (dtEnd.Value.Date < dtStart.Value.Date) error = "The end date must not be before the start date.";
            if (error != null)
            {
                XtraMessageBox.Show(error, "Memorized Invoice", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }

            // This cast holds because the validation above ensured a category is selected.
            var category = (KeyValuePair<int, string>)cboCategory.SelectedItem;
            Recurrence.RecurrenceName = txtName.Text.Trim();
            Recurrence.CategoryID = category.Key;
            Recurrence.Category = category.Value;
            Recurrence.Frequency = cboFrequency.SelectedIndex;
            // Only the date parts are stored, so the start and end times of day are always
            // midnight.
            Recurrence.StartDate = dtStart.Value.Date;
            Recurrence.EndDate = dtEnd.Value.Date;
            Recurrence.UseAmounts = chkUseAmounts.Checked;
            Recurrence.AutoPay = chkAutoPay.Checked;
            // Setting DialogResult closes the modal dialog. The caller then reads Recurrence and
            // saves it.
            DialogResult = DialogResult.OK;
        }
    }
}
