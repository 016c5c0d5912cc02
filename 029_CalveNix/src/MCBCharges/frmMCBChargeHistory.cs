/*
 * Shows the history of one charge in a read-only grid. The constructor keeps the data object and
 * charge ID. When the form loads, the handler passes the ID to the stored procedure and fills the
 * "History" table. It then binds that table to the grid and hides every returned column not named
 * in a fixed list. If the call fails, the SQL error is shown and the grid is left unbound.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using CaliberData;
using ControlsLib;
using DevExpress.XtraEditors;
using AlmeVo;

namespace CalveNix.MCBCharges
{
    public class frmMCBChargeHistory : XtraForm
    {
        private readonly int _chargeId;

        private readonly Data _dt;

        private System.ComponentModel.IContainer components;

        private BMDataGridView dgItems;

        private DevExpress.XtraGrid.Views.Grid.GridView gvItems;

        private SimpleButton btnClose;

        public frmMCBChargeHistory(Data dt, int chargeId)
        {
            InitializeComponent();
            _dt = dt;
            _chargeId = chargeId;
        }

        private void frmMCBChargeHistory_Load(object sender, EventArgs e)
        {
            string sSQLError = "";
            var dsHistory = new System.Data.DataSet();
            // Wraps the charge ID in a one-element OleDbParameter array, which ExecuteSPFill takes
            // by ref.
            var oParams = new ArrayList
                                      {
                                          BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, _chargeId, "@ChargeID",
                                                                System.Data.ParameterDirection.Input, 0)
                                      }.ToArray(typeof(System.Data.OleDb.OleDbParameter)) as System.Data.OleDb.OleDbParameter[];

            if (!_dt.ExecuteSPFill("dbo.[MCB_GetChargeHistory]", ref oParams, "History", ref dsHistory,
                                   ref sSQLError))
            {
                System.Windows.Forms.MessageBox.Show(sSQLError, "Caliber",
                                                     System.Windows.Forms.MessageBoxButtons.OK,
                                                     System.Windows.Forms.MessageBoxIcon.Warning);
                // Returning here skips binding, so a failed call leaves the grid empty.
                return;
            }

            // Clearing the columns before binding means the loop below works on the columns built
            // for the returned table.
            gvItems.Columns.Clear();
            dgItems.DataSource = dsHistory.Tables["History"];
            var fieldList = new List<string>
                            {
                                "ClientName",
                                "BillingItemName",
                                "AmountPer",
                                "Quantity",
                                "Amount",
                                "TotalAmount",
                                "Notes",
                                "DateCreated",
                                "User",
                                "Status",
                                "CancellationReason"
                            };

            // Every column becomes read-only. Fields outside the list are also hidden and removed
            // from the customization form, so a user cannot show them again.
            foreach (DevExpress.XtraGrid.Columns.GridColumn c in gvItems.Columns)
            {
                c.OptionsColumn.AllowEdit = false;
                if (!fieldList.Contains(c.FieldName))
                {
                    c.Visible = false;
                    c.OptionsColumn.ShowInCustomizationForm = false;
                }
            }

            // Fitting runs after hiding, so widths are computed for the visible columns only.
            gvItems.BestFitColumns();
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            Close();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            dgItems = new BMDataGridView();
            gvItems = new DevExpress.XtraGrid.Views.Grid.GridView();
            btnClose = new SimpleButton();
            ((System.ComponentModel.ISupportInitialize)dgItems).BeginInit();
            ((System.ComponentModel.ISupportInitialize)gvItems).BeginInit();
            SuspendLayout();
            // 
            // dgItems
            // 
            dgItems.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom
                             | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            dgItems.ExtraViewSettingsString = "";
            dgItems.Location = new System.Drawing.Point(12, 12);
            dgItems.MainView = gvItems;
            dgItems.ManualLoading = false;
            dgItems.Name = "dgItems";
            dgItems.Size = new System.Drawing.Size(1005, 528);
            dgItems.TabIndex = 63;
            dgItems.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] { gvItems });
            dgItems.ViewSettingsFolderName = "Caliber";
            // 
            // gvItems
            // 
            gvItems.ActiveFilterEnabled = false;
            gvItems.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus;
            gvItems.GridControl = dgItems;
            gvItems.Name = "gvItems";
            gvItems.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False;
            gvItems.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False;
            gvItems.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.False;
            gvItems.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.False;
            gvItems.OptionsCustomization.AllowGroup = false;
            gvItems.OptionsDetail.ShowDetailTabs = false;
            gvItems.OptionsSelection.CheckBoxSelectorColumnWidth = 31;
            gvItems.OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.True;
            gvItems.OptionsView.EnableAppearanceOddRow = true;
            gvItems.OptionsView.ShowDetailButtons = false;
            gvItems.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never;
            gvItems.OptionsView.ShowGroupExpandCollapseButtons = false;
            gvItems.OptionsView.ShowGroupPanel = false;
            gvItems.OptionsView.ShowIndicator = false;
            gvItems.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False;
            // 
            // btnClose
            // 
            btnClose.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            btnClose.ImageOptions.ImageUri.Uri = "Cancel;Size16x16";
            btnClose.Location = new System.Drawing.Point(942, 552);
            btnClose.Name = "btnClose";
            btnClose.Size = new System.Drawing.Size(75, 28);
            btnClose.TabIndex = 64;
            btnClose.Text = "Close";
            btnClose.Click += new EventHandler(btnClose_Click);
            // 
            // frmMCBChargeHistory
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(1029, 592);
            Controls.Add(btnClose);
            Controls.Add(dgItems);
            IconOptions.ShowIcon = false;
            Name = "frmMCBChargeHistory";
            Text = "Charge History";
            Load += new EventHandler(frmMCBChargeHistory_Load);
            ((System.ComponentModel.ISupportInitialize)dgItems).EndInit();
            ((System.ComponentModel.ISupportInitialize)gvItems).EndInit();
            ResumeLayout(false);
        }
    }
}
