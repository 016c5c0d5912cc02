/*
 * Settings editor where each combo entry is an EmailSetting object, and the boxes edit whichever
 * one is `current`. The constructor fills the combo with a fresh setting per type. Setting
 * SelectedIndex then fires cboTypes_SelectedIndexChanged, which swaps in the stored setting on a
 * type's first showing and otherwise makes it `current` and shows it. Before any switch, Save or
 * OK, ApplyEdits copies the boxes back into `current`, so unsaved edits follow each entry until
 * the form closes. Save, OK and Propagate all act on `current` alone.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using CaliberData;
using DevExpress.XtraEditors;
using EmailLibrary.Classes;
using static EmailLibrary.Email;

namespace EmailFormsLibrary.Forms
{
    /// <summary>
    /// Edits the sender settings of each email type: the user's own (local) or the company's
    /// (global). The type list holds one EmailSetting per type, in the order frmPropagate lists
    /// them; a type's setting is read (GetEmailSetting) when it is first shown. Save stores the
    /// shown setting; Propagate copies it to other types. With selectSetting the form is a picker:
    /// OK keeps the edits in SelectedEmailSetting (unsaved) and closes.
    /// </summary>
    public class frmEmailSettings : XtraForm
    {
        private readonly ConnectionParameters cp;
        private readonly bool isGlobal;
        private readonly bool selectSetting;
        /// <summary>
        /// The entry being edited; it is the same object held in the combo's item list, so changes
        /// to it are kept there too.
        /// </summary>
        private EmailSetting current;
        /// <summary>
        /// ApplyEdits does nothing while this is set, during ShowSetting's filling of the boxes.
        /// </summary>
        private bool loading;
        /// <summary>
        /// Indexes of combo entries already replaced by their stored setting; Add returns false on
        /// repeats, so each type is read at most once per form.
        /// </summary>
        private readonly System.Collections.Generic.HashSet<int> read = new System.Collections.Generic.HashSet<int>();

        private readonly ComboBoxEdit cboTypes = new ComboBoxEdit();
        private readonly TextBox txtFromEmail = new TextBox();
        private readonly Label lblFromDomain = new Label { AutoSize = true };
        private readonly TextBox txtFromDisplayName = new TextBox();
        private readonly TextBox txtReplyToEmail = new TextBox();
        private readonly TextBox txtReplyToDisplayName = new TextBox();
        private readonly TextBox txtCc = new TextBox();
        private readonly TextBox txtSubject = new TextBox();
        private readonly TextBox txtBody = new TextBox { Multiline = true, ScrollBars = ScrollBars.Vertical, Height = 120 };
        private readonly CheckBox chkReturnReceipt = new CheckBox { Text = "Request a return receipt", AutoSize = true };

        /// <summary>The shown setting with its edits, set when OK closes a picker.</summary>
        public EmailSetting SelectedEmailSetting { get; private set; }

        /// <summary>
        /// settingType picks the entry shown first; selectSetting turns the form into a picker.
        /// </summary>
        public frmEmailSettings(ConnectionParameters cp, bool isGlobal, bool selectSetting, EmailSettingTypes settingType)
        {
            this.cp = cp;
            this.isGlobal = isGlobal;
            this.selectSetting = selectSetting;
            Text = (isGlobal ? "Global" : "Local") + " Email Settings";
            StartPosition = FormStartPosition.CenterParent;
            ClientSize = new Size(460, 440);
            Icon = SharedObjects.Globals.Favicon;

            // Labels take the auto-sized left column, and editors fill the rest.
            var layout = new TableLayoutPanel { Dock = DockStyle.Fill, ColumnCount = 2, Padding = new Padding(8) };
            layout.ColumnStyles.Add(new ColumnStyle(SizeType.AutoSize));
            layout.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100));
            AddRow(layout, "Email type:", cboTypes);
            // The address box and the sender domain label sit side by side; the domain comes from
            // the setting and is not edited here.
            var from = new FlowLayoutPanel { AutoSize = true, WrapContents = false, Dock = DockStyle.Fill, Margin = Padding.Empty };
            txtFromEmail.Width = 150;
            from.Controls.Add(txtFromEmail);
            from.Controls.Add(lblFromDomain);
            AddRow(layout, "From:", from);
            AddRow(layout, "From name:", txtFromDisplayName);
            AddRow(layout, "Reply to:", txtReplyToEmail);
            AddRow(layout, "Reply to name:", txtReplyToDisplayName);
            AddRow(layout, "Cc (; between):", txtCc);
            AddRow(layout, "Subject:", txtSubject);
            AddRow(layout, "Body:", txtBody);
            // An empty cell in the label column, so the checkbox lines up under the editors.
            layout.Controls.Add(new Label());
            layout.Controls.Add(chkReturnReceipt);

            // With RightToLeft, the first button added is the rightmost: Close or Cancel, then OK,
            // Save and Propagate further left.
            var buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, FlowDirection = FlowDirection.RightToLeft, Height = 36, Padding = new Padding(4) };
            // Closing through this button runs no ApplyEdits or Save, so unsaved edits are
            // dropped.
            var btnClose = new SimpleButton { Text = selectSetting ? "Cancel" : "Close", DialogResult = DialogResult.Cancel };
            buttons.Controls.Add(btnClose);
            if (selectSetting)
            {
                var btnOK = new SimpleButton { Text = "OK" };
                btnOK.Click += btnOK_Click;
                buttons.Controls.Add(btnOK);
                // In picker mode, Enter runs btnOK_Click.
                AcceptButton = btnOK;
            }
            var btnSave = new SimpleButton { Text = "Save" };
            btnSave.Click += btnSave_Click;
            buttons.Controls.Add(btnSave);
            var btnPropagate = new SimpleButton { Text = "Propagate..." };
            btnPropagate.Click += btnPropagate_Click;
            buttons.Controls.Add(btnPropagate);
            CancelButton = btnClose;

            Controls.Add(layout);
            Controls.Add(buttons);

            // One entry per type in frmPropagate's order, so its lists line up with this one.
            var types = Enum.GetValues(typeof(EmailSettingTypes)).Cast<EmailSettingTypes>().ToList();
            types.Sort(new EnumSortByName());
            foreach (EmailSettingTypes t in types)
                cboTypes.Properties.Items.Add(new EmailSetting((int)t, isGlobal, EmployeeID));
            // The handler is hooked after the items exist, so the next line's assignment reads and
            // shows the starting type.
            cboTypes.SelectedIndexChanged += cboTypes_SelectedIndexChanged;
            cboTypes.SelectedIndex = types.IndexOf(settingType);
            // A picker stays on the type it was opened for.
            cboTypes.Enabled = !selectSetting;
        }

        /// <summary>
        /// Zero for global settings or when there is no user, otherwise the user's RefID; the same
        /// value goes to the new entries and to GetEmailSetting.
        /// </summary>
        private int EmployeeID => isGlobal || cp.User == null ? 0 : cp.User.RefID;

        private static void AddRow(TableLayoutPanel layout, string label, Control editor)
        {
            editor.Dock = DockStyle.Fill;
            layout.Controls.Add(new Label { Text = label, AutoSize = true, Anchor = AnchorStyles.Left });
            layout.Controls.Add(editor);
        }

        private void cboTypes_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Edits to the type shown before stay with its setting until Save or OK.
            ApplyEdits();
            int index = cboTypes.SelectedIndex;
            // -1 means no selection, and then nothing is shown.
            if (index < 0) return;
            var setting = (EmailSetting)cboTypes.Properties.Items[index];
            // A type is read when first shown; with no stored setting it gets the default sender,
            // under its own type.
            if (read.Add(index))
            {
                bool isNew = false;
                string eMsg = "";
                var type = setting.EmailType;
                // isNew and eMsg are not used here; the result replaces the new entry.
                setting = GetEmailSetting(cp, type, isGlobal, EmployeeID, ref isNew, ref eMsg);
                // Type and scope are forced back on, so a default setting that comes back is kept
                // under this type and scope.
                setting.EmailType = type;
                setting.IsGlobal = isGlobal;
                cboTypes.Properties.Items[index] = setting;
                // The combo box holds the item itself, so the read one is selected again (which
                // shows it).
                cboTypes.SelectedIndex = index;
                // Stops this outer call from showing the new entry that was just replaced; the
                // reselect above finds the index in `read` and shows the stored one.
                return;
            }
            current = setting;
            ShowSetting();
        }

        private void ShowSetting()
        {
            loading = true;
            txtFromEmail.Text = current.FromEmail;
            lblFromDomain.Text = current.FromDomain;
            txtFromDisplayName.Text = current.FromDisplayName;
            txtReplyToEmail.Text = current.ReplyToEmail;
            txtReplyToDisplayName.Text = current.ReplyToDisplayName;
            // Cc is edited as one string, with ";" between addresses as its label says.
            txtCc.Text = current.CcAddressString;
            txtSubject.Text = current.Subject;
            txtBody.Text = current.Body;
            chkReturnReceipt.Checked = current.ReturnReceipt;
            loading = false;
        }

        private void ApplyEdits()
        {
            // `current` is null until the first type is shown.
            if (loading || current == null) return;
            // Addresses are trimmed; names, subject and body are kept exactly as typed.
            current.FromEmail = txtFromEmail.Text.Trim();
            current.FromDisplayName = txtFromDisplayName.Text;
            current.ReplyToEmail = txtReplyToEmail.Text.Trim();
            current.ReplyToDisplayName = txtReplyToDisplayName.Text;
            current.CcAddressString = txtCc.Text.Trim();
            current.Subject = txtSubject.Text;
            current.Body = txtBody.Text;
            current.ReturnReceipt = chkReturnReceipt.Checked;
        }

        /// <summary>The sender must make an address; a reply-to address, when given, must parse.</summary>
        private bool IsValid()
        {
            string error = null;
            // An empty sender fails before From is looked at; a reply-to is checked only when one
            // is typed.
            if (current.FromEmail.Length == 0 || current.From == null) error = "Enter a valid sender address.";
            else if (current.ReplyToEmail.Length > 0 && current.ReplyTo == null) error = "The reply to address is not valid.";
            if (error == null) return true;
            // The form stays open, so the user can correct the field.
            XtraMessageBox.Show(error, Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            return false;
        }

        private void btnSave_Click(object sender, EventArgs e)
        {
            ApplyEdits();
            // Only the shown type is saved; edits made to other types stay in memory until each is
            // saved.
            if (current == null || !IsValid()) return;
            string eMsg = "";
            // Save's own message is shown on failure.
            if (!current.Save(cp, ref eMsg))
                XtraMessageBox.Show(eMsg, Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            ApplyEdits();
            if (current == null || !IsValid()) return;
            // Nothing is stored here; the caller gets the edited object and decides what to do
            // with it.
            SelectedEmailSetting = current;
            // Setting DialogResult closes the modal form with OK.
            DialogResult = DialogResult.OK;
        }

        private void btnPropagate_Click(object sender, EventArgs e)
        {
            if (current == null) return;
            // An ID of 0 is treated as not yet stored, and the copy is refused until Save.
            if (current.EmailSettingID == 0)
            {
                XtraMessageBox.Show("Save this setting before copying it to other types.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }
            // The combo's own item list is passed, so frmPropagate sees the same objects in the
            // same order.
            using (var frm = new frmPropagate(current, cboTypes.Properties.Items, isGlobal, new Data(cp)))
                frm.ShowDialog(this);
        }
    }
}
