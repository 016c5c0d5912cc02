/*
 * Builds a dialog in code with two side-by-side groups of six check boxes, one group per
 * DirectorySetting, each box showing one of the setting's display flags. The boxes start from the
 * settings' current flags. OK copies them back into the same objects and saves both, while Cancel
 * closes without touching them. The second constructor supplies two fresh settings, one for
 * contacts and one for client contacts, at the chosen level.
 */
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using UtilityClasses;
using UtilityClasses.Directory;

namespace UtilityForms
{
    /// <summary>
    /// Edits the directory display settings: what the directory shows of contacts and of client
    /// contacts (name, mailing and unit address, email, phone, photo). OK saves both settings.
    /// </summary>
    public class frmConfigDirectorySettings : XtraForm
    {
        /// <summary>
        /// Captions, the values array in AddGroup and the indexes in Apply all use this order, so a
        /// new flag must go in the same place in all three.
        /// </summary>
        private static readonly string[] Captions = { "Name", "Mailing address", "Unit address", "Email", "Phone number", "Photo" };

        private readonly DirectorySetting mContactSettings;
        private readonly DirectorySetting mClientContactSettings;
        private readonly CheckBox[] mContactBoxes;
        private readonly CheckBox[] mClientContactBoxes;

        /// <summary>Opens on settings already stored.</summary>
        public frmConfigDirectorySettings(DirectorySetting contactSettings, DirectorySetting clientContactSettings, int refID, CaliberDataProperties cdp)
        {
            mContactSettings = contactSettings;
            mClientContactSettings = clientContactSettings;
            // The groups sit at x 12 and 190 and are each 166 wide, which leaves a 12-pixel gap
            // between them.
            mContactBoxes = AddGroup("Contacts", 12, mContactSettings);
            mClientContactBoxes = AddGroup("Client contacts", 190, mClientContactSettings);
            AddButtons();
        }

        /// <summary>Opens on new settings at the given level (a client's own when clientID is set).</summary>
        public frmConfigDirectorySettings(DirectorySettingsLevel level, int refID, CaliberDataProperties cdp, int clientID)
            : this(NewSetting(level, AlmeVo.Enums.ObjectTypes.DirectoryContactSetting, refID, cdp, clientID),
                   NewSetting(level, AlmeVo.Enums.ObjectTypes.DirectoryClientContactSetting, refID, cdp, clientID), refID, cdp)
        {
        }

        private static DirectorySetting NewSetting(DirectorySettingsLevel level, AlmeVo.Enums.ObjectTypes type, int refID, CaliberDataProperties cdp, int clientID)
        {
            return new DirectorySetting(refID, cdp) { SettingsLevel = level, SettingsType = type, RefID = refID, ClientID = clientID };
        }

        private CheckBox[] AddGroup(string caption, int left, DirectorySetting s)
        {
            var grp = new GroupBox { Text = caption, Location = new Point(left, 12), Size = new Size(166, 180) };
            bool[] values = { s.NameEnabled, s.MailingAddressEnabled, s.UnitAddressEnabled, s.EmailEnabled, s.PhoneNumberEnabled, s.PhotoEnabled };
            var boxes = new CheckBox[Captions.Length];
            for (int i = 0; i < Captions.Length; i++)
            {
                // Boxes step 25 pixels down from 22, so the sixth (i = 5) sits at y 147 inside the
                // 180-high group.
                boxes[i] = new CheckBox { Text = Captions[i], Checked = values[i], Location = new Point(12, 22 + i * 25), AutoSize = true };
                grp.Controls.Add(boxes[i]);
            }
            Controls.Add(grp);
            return boxes;
        }

        private void AddButtons()
        {
            Text = "Directory Settings";
            StartPosition = FormStartPosition.CenterParent;
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MinimizeBox = false;
            MaximizeBox = false;
            ClientSize = new Size(368, 240);
            // The OK button has no DialogResult, so a click does not close the form by itself;
            // only a successful SaveAndClose does.
            var btnOK = new SimpleButton { Text = "OK", Location = new Point(200, 204), Size = new Size(75, 23) };
            var btnCancel = new SimpleButton { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(281, 204), Size = new Size(75, 23) };
            btnOK.Click += (sender, e) => SaveAndClose();
            Controls.Add(btnOK);
            Controls.Add(btnCancel);
            AcceptButton = btnOK;
            CancelButton = btnCancel;
        }

        private static void Apply(DirectorySetting s, CheckBox[] b)
        {
            s.NameEnabled = b[0].Checked;
            s.MailingAddressEnabled = b[1].Checked;
            s.UnitAddressEnabled = b[2].Checked;
            s.EmailEnabled = b[3].Checked;
            s.PhoneNumberEnabled = b[4].Checked;
            s.PhotoEnabled = b[5].Checked;
        }

        private void SaveAndClose()
        {
            // Apply writes into the objects the caller passed before saving, so after a failed
            // save they still hold the boxes' values while the dialog stays open.
            Apply(mContactSettings, mContactBoxes);
            Apply(mClientContactSettings, mClientContactBoxes);
            string erMsg = "";
            // The second save runs only if the first succeeds, so when the second fails the
            // contact setting is already stored. Either failure shows erMsg and keeps the dialog
            // open.
            if (!mContactSettings.Save(ref erMsg) || !mClientContactSettings.Save(ref erMsg))
            {
                MessageBox.Show(this, erMsg, "Save Directory Settings", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }
            // Setting DialogResult closes the modal dialog and tells the caller that both settings
            // were saved.
            DialogResult = DialogResult.OK;
        }
    }
}
