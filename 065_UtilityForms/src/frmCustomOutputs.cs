/*
 * Builds a list form in code. A combo of FileOutputType values drives LoadOutputs, which runs
 * [LoadCustomFileOutputs] for the chosen type and fills the list with one CustomFile per row. New
 * and Edit open frmCustomValidationOutput modally and reload the list only when it returns OK.
 * Delete marks the selected output deleted and saves it. Selecting the first type on Load triggers
 * the first fill.
 */
using System;
using System.Data;
using System.Data.OleDb;
using System.Drawing;
using System.Windows.Forms;
using AlmeVo;
using CaliberData;
using UtilityClasses;

namespace UtilityForms
{
    /// <summary>
    /// Lists the custom file outputs of one output type ([LoadCustomFileOutputs]); new and edited
    /// outputs open in frmCustomValidationOutput, a removed one is saved as deleted.
    /// </summary>
    public class frmCustomOutputs : Form
    {
        private readonly string mCnStr;
        private readonly string mURL;
        private readonly Enums.ConnectionTypes mCnType;
        private readonly int mUserID;
        /// <summary>
        /// Built once from the same connection values and handed to every CustomFile made from a
        /// row.
        /// </summary>
        private readonly CaliberDataProperties mCDP;

        private readonly ComboBox cboType = new ComboBox { Dock = DockStyle.Top, DropDownStyle = ComboBoxStyle.DropDownList };
        private readonly ListBox lstOutputs = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false };
        private readonly Button btnNew = new Button { Text = "New" };
        private readonly Button btnEdit = new Button { Text = "Edit" };
        private readonly Button btnDelete = new Button { Text = "Delete" };
        private readonly Button btnClose = new Button { Text = "Close", DialogResult = DialogResult.Cancel };

        public frmCustomOutputs(string cnSTR, string wsURL, Enums.ConnectionTypes cnType, int userID)
        {
            mCnStr = cnSTR;
            mURL = wsURL;
            mCnType = cnType;
            mUserID = userID;
            mCDP = new CaliberDataProperties(cnSTR, wsURL, cnType);
            var pnl = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 36, FlowDirection = FlowDirection.RightToLeft };
            // The right-to-left flow puts Close, the first one added, at the right edge and New
            // furthest left.
            pnl.Controls.AddRange(new Control[] { btnClose, btnDelete, btnEdit, btnNew });
            // The Fill list is added before the Top combo and Bottom panel so it is docked last
            // and takes the space they leave.
            Controls.Add(lstOutputs);
            Controls.Add(cboType);
            Controls.Add(pnl);
            foreach (FileOutputType t in Enum.GetValues(typeof(FileOutputType)))
                cboType.Items.Add(t);
            Text = "Custom Outputs";
            Size = new Size(420, 480);
            StartPosition = FormStartPosition.CenterParent;
            CancelButton = btnClose;
            cboType.SelectedIndexChanged += (s, e) => LoadOutputs();
            btnNew.Click += btnNew_Click;
            btnEdit.Click += btnEdit_Click;
            lstOutputs.DoubleClick += btnEdit_Click;
            btnDelete.Click += btnDelete_Click;
            // Setting the index fires SelectedIndexChanged and so the first load; an enum with no
            // values leaves the combo and list empty.
            Load += (s, e) => { if (cboType.Items.Count > 0) cboType.SelectedIndex = 0; };
        }

        private void LoadOutputs()
        {
            // The list is cleared first, so a failed query leaves it empty instead of showing the
            // previous type's outputs.
            lstOutputs.Items.Clear();
            if (cboType.SelectedItem == null) return;
            var data = new Data(mCnStr, mURL, mCnType);
            var ds = new DataSet();
            string err = "";
            // The output type is passed to the procedure as its enum integer.
            OleDbParameter[] ps = { BuildParam.BuildParam(OleDbType.Integer, (int)(FileOutputType)cboType.SelectedItem, "@OutputType") };
            if (!data.ExecuteSPFill("[LoadCustomFileOutputs]", ref ps, "CFoutput", ref ds, ref err))
            {
                MessageBox.Show(err, Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            foreach (DataRow r in ds.Tables["CFoutput"].Rows)
                lstOutputs.Items.Add(new CustomFile(r, mUserID, mCDP));
        }

        private void btnNew_Click(object sender, EventArgs e)
        {
            using (var f = new frmCustomValidationOutput(mCnStr, mURL, mCnType, mUserID))
                if (f.ShowDialog(this) == DialogResult.OK) LoadOutputs();
        }

        private void btnEdit_Click(object sender, EventArgs e)
        {
            // When no CustomFile is selected, the click does nothing; a double-click on the list
            // uses the same handler.
            if (!(lstOutputs.SelectedItem is CustomFile cf)) return;
            string err = "";
            // The output's columns are loaded before the editor opens; if that fails, the editor
            // is not shown.
            if (!cf.loadColumns(ref err))
            {
                MessageBox.Show(err, Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            using (var f = new frmCustomValidationOutput(cf, mCnStr, mURL, mCnType, mUserID))
                if (f.ShowDialog(this) == DialogResult.OK) LoadOutputs();
        }

        private void btnDelete_Click(object sender, EventArgs e)
        {
            if (!(lstOutputs.SelectedItem is CustomFile cf)) return;
            if (MessageBox.Show("Delete the output '" + cf.OutputName + "'?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes) return;
            string err = "";
            // Deletion is a save with IsDeleted set rather than a removal from the list, and the
            // list is reloaded after it succeeds.
            cf.IsDeleted = true;
            if (cf.Save(ref err))
                LoadOutputs();
            else
            {
                // On failure the flag is reset, so the item still shown in the list is not left
                // marked deleted.
                cf.IsDeleted = false;
                MessageBox.Show(err, Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
    }
}
