/*
 * Copies chosen parts of one email setting (From, Reply-To, Cc, return receipt, subject, body)
 * onto other email setting types, in the local list, the global list or both. The constructor
 * takes the source setting, the combo items, whether the source is global, and the data object;
 * Load then fills the combo and both checklists and selects the source. Selecting a combo entry
 * disables the matching checklist item on the source's own side. Propagate runs one stored
 * procedure call per checked item and gathers the error messages. The Check All and Uncheck All
 * menu items act on whichever checklist the shared popup menu was opened over.
 */
using System;
using System.Data.OleDb;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using CaliberData;
using SharedObjects;
using static EmailLibrary.Email;
using EmailLibrary.Classes;

namespace EmailFormsLibrary.Forms
{
    public partial class frmPropagate : DevExpress.XtraEditors.XtraForm
    {
        /// <summary>
        /// True when the source setting belongs to the global side; chooses the form caption and
        /// which checklist gets its item disabled.
        /// </summary>
        bool IsGlobal;
        EmailSetting fromSetting;
        ComboBoxItemCollection allSettings;
        Data DT;
        Usr gUsr;
        /// <summary>
        /// The checklist the popup menu was opened over; set in QueryShowPopupMenu and cleared on
        /// CloseUp.
        /// </summary>
        CheckedListBoxControl clst;

        public frmPropagate(EmailSetting _setting, ComboBoxItemCollection _settings, bool _global, Data _dt)
        {
            InitializeComponent();
            Icon = Globals.Favicon;

            fromSetting = _setting;
            allSettings = _settings;
            IsGlobal = _global;
            DT = _dt;
            gUsr = DT.GetUsr();

            grpFrom.Text = "From (" + (IsGlobal ? "global" : "local") + ")";
            // Only users whose role properties contain "Administrator" can target global settings.
            chkGlobal.Enabled = gUsr.AllowedRoleProperties.Contains("Administrator");
        }

        private void frmPropagate_Load(object sender, EventArgs e)
        {
            cboEmailTypes.Properties.Items.AddRange(allSettings);

            // The lists are reloaded before the source is selected, because selecting fires
            // SelectedIndexChanged, which disables an item by index; Clear would discard a
            // disabled item set earlier.
            LoadCheckListBoxes();
            cboEmailTypes.SelectedItem = fromSetting;
            cboEmailTypes.Properties.DropDownRows = cboEmailTypes.Properties.Items.Count;
        }

        /// <summary>
        /// Replaces the items set in the designer with every EmailSettingTypes value, sorted by
        /// name, in the same order in both lists.
        /// </summary>
        private void LoadCheckListBoxes()
        {
            clstLocal.Items.Clear();
            clstGlobal.Items.Clear();
            
            var mylist = Enum.GetValues(typeof(EmailSettingTypes)).Cast<EmailSettingTypes>().ToList<EmailSettingTypes>();
            var sorez = new EnumSortByName();
            mylist.Sort(sorez);

            foreach (EmailSettingTypes val in mylist)
            {
                clstLocal.Items.Add(val);
                clstGlobal.Items.Add(val);
            }
        }

        private void btnPropagate_Click(object sender, EventArgs e)
        {
            string eMsg = "";
            string errors = "";

            // Each list is processed only when its side's box is ticked, even if items inside it
            // are checked.
            if (chkLocal.Checked)
            {
                for (int i = 0; i < clstLocal.Items.Count; i++)
                {
                    if (clstLocal.Items[i].CheckState == CheckState.Checked)
                    {
                        if (!PropagateThis(false, (int)(EmailSettingTypes)((DevExpress.XtraEditors.Controls.ListBoxItem)clstLocal.Items[i]).Value, ref eMsg))
                            errors += eMsg + Environment.NewLine;
                    }
                }
            }

            if (chkGlobal.Checked)
            {
                for (int i = 0; i < clstGlobal.Items.Count; i++)
                {
                    if (clstGlobal.Items[i].CheckState == CheckState.Checked)
                    {
                        if (!PropagateThis(true, (int)(EmailSettingTypes)((DevExpress.XtraEditors.Controls.ListBoxItem)clstGlobal.Items[i]).Value, ref eMsg))
                            errors += eMsg + Environment.NewLine;
                    }
                }
            }
            // When a copy fails, the gathered error text is shown and the dialog stays open.
            if (errors.Length > 0)
            {
                XtraMessageBox.Show(errors, "Propagate", MessageBoxButtons.OK, MessageBoxIcon.Error);
                DialogResult = DialogResult.None;
                return;
            }
            DialogResult = DialogResult.OK;
        }

        /// <summary>
        /// Builds the EXEC text from the selected setting's ID, six 1/0 part flags, the target
        /// side, the type number and the user's RefID. With ID 12, every part ticked, local target,
        /// type 3 and RefID 7 this gives "EXEC PropagateEmailSetting 12, 1, 1, 1, 1, 1, 1, 0, 3,
        /// 7". An exception becomes eMsg and a false result.
        /// </summary>
        private bool PropagateThis(bool _global, int _emailType, ref string eMsg)
        {
            try
            {
                int settingID = ((EmailSetting)cboEmailTypes.SelectedItem).EmailSettingID;
                string sql = "EXEC PropagateEmailSetting " + settingID.ToString() + ", " + 
                    (chkFrom.Checked ? "1" : "0") + ", " + 
                    (chkReplyTo.Checked ? "1" : "0") + ", " +
                    (chkCc.Checked ? "1" : "0") + ", " +
                    (chkReturnReceipt.Checked ? "1" : "0") + ", " +
                    (chkSubject.Checked ? "1" : "0") + ", " +
                    (chkBody.Checked ? "1" : "0") + ", " +
                    (_global ? "1" : "0") + ", " +
                    _emailType.ToString() + ", " +
                    gUsr.RefID.ToString();

                return DT.ExecuteSQL(sql, ref eMsg, (System.Collections.Generic.List<OleDbParameter>)null);
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
        }

        private void chkLocal_CheckedChanged(object sender, EventArgs e)
        {
            clstLocal.Enabled = chkLocal.Checked;
        }

        private void chkGlobal_CheckedChanged(object sender, EventArgs e)
        {
            clstGlobal.Enabled = chkGlobal.Checked;
        }

        /// <summary>
        /// Handles both checklists: the value is an enum member, so its name is shown with
        /// underscores as spaces.
        /// </summary>
        private void clstLocal_CustomItemDisplayText(object sender, CustomItemDisplayTextEventArgs e)
        {
            e.DisplayText = e.Value.ToString().Replace("_", " ");
        }

        private void cboEmailTypes_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                // Re-enables every item first, so only the current selection's item ends up
                // disabled; both lists have the same count.
                for (int i = 0; i < clstLocal.Items.Count; i++)
                {
                    clstLocal.Items[i].Enabled = true;
                    clstGlobal.Items[i].Enabled = true;
                }

                if (cboEmailTypes.SelectedItem != null)
                {
                    int local = 0;
                    local = cboEmailTypes.SelectedIndex;

                    // The item at the combo's selected index is disabled, so the source cannot be
                    // chosen as its own target.
                    if (IsGlobal)
                    {
                        clstGlobal.Items[local].Enabled = false;
                    }
                    else
                    {
                        clstLocal.Items[local].Enabled = false;
                    }
                }
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Skips disabled items so the source type stays unchecked; Uncheck All clears every item.
        /// </summary>
        private void barCheckAll_ItemClick(object sender, ItemClickEventArgs e)
        {            
            for (int i = 0; i < clst.ItemCount; i++)
            {
                if (clst.Items[i].Enabled)
                {
                    clst.Items[i].CheckState = CheckState.Checked;
                }
            }
        }
        
        private void barUncheckAll_ItemClick(object sender, ItemClickEventArgs e)
        {
            clst.UnCheckAll();
        }

        private void barManager1_QueryShowPopupMenu(object sender, QueryShowPopupMenuEventArgs e)
        {
            // The as cast leaves clst null when the menu opens over anything that is not a checked
            // list.
            clst = e.Control as CheckedListBoxControl;
        }

        private void popupMenu1_CloseUp(object sender, EventArgs e)
        {
            clst = null;
        }
    }
}
