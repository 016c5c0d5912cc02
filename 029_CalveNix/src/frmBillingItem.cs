/*
 * A WinForms dialog that creates or edits one billing item, held as an MCBBillingItem, for one
 * client. The constructors copy the connection details and user into a new data object, then build
 * the controls. In Load, stored procedures fill the lookup lists, and any existing item's values
 * are copied into the controls. Save checks the input, writes the controls back into the item,
 * calls its Save and returns OK; the caller then reads the item through MBI(). When the client id
 * equals the corporate accounting client's id, the form runs as a template editor: different
 * title, posting code in the cost center's place, and GL accounts loaded for client 0.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid;
using DevExpress.XtraEditors.Controls;
using AlmeVo;

namespace CalveNix
{
    public class frmBillingItem : XtraForm
    {
        /// <summary>
        /// Item being edited. It is null when the form was opened for a new item, until
        /// btnSave_Click creates one.
        /// </summary>
        MCBClasses.MCBBillingItem mcb;
        /// <summary>
        /// Private data object built from the caller's connection string, URL, connection type and
        /// user. Every stored procedure call in this form goes through it.
        /// </summary>
        CaliberData.Data mlocaldt;
        SharedObjects.Usr musr;
        /// <summary>
        /// Compared with mclientid to switch template mode. SetViewForCorporateAccountingClient and
        /// LoadGLAccounts read its ClientID without a null check, so a null here throws a
        /// NullReferenceException.
        /// </summary>
        private readonly Common_Objects.Client corporateAccountingClient;
        int mclientid;

        private System.ComponentModel.IContainer components = null;
        private DevExpress.XtraEditors.TextEdit txtBillingTypeName;
        private DevExpress.XtraEditors.LabelControl labelControl1;
        private DevExpress.XtraEditors.SimpleButton btnSave;
        private DevExpress.XtraEditors.SimpleButton btnCancel;
        private DevExpress.XtraEditors.LookUpEdit cmbTypes;
        private DevExpress.XtraEditors.LabelControl labelControl2;
        private DevExpress.XtraEditors.LabelControl labelControl3;
        private DevExpress.XtraEditors.LookUpEdit cmbCalcType;
        private DevExpress.XtraEditors.LookUpEdit cmbTimeType;
        private DevExpress.XtraEditors.TextEdit txtFixedAmount;
        private DevExpress.XtraEditors.TextEdit txtTimeRate;
        private DevExpress.XtraEditors.LabelControl labelControl4;
        private DevExpress.XtraEditors.LabelControl labelTimeRate;
        private DevExpress.XtraEditors.LabelControl labelTimeType;
        private DevExpress.XtraEditors.LabelControl lblAmountPer;
        private DevExpress.XtraEditors.TextEdit txtAmountPer;
        private DevExpress.XtraEditors.LabelControl labelControl6;
        private DevExpress.XtraEditors.TextEdit txtItemCount;
        private DevExpress.XtraEditors.PanelControl pnlAmountPer;
        private DevExpress.XtraEditors.PanelControl pnlAmountFixed;
        private DevExpress.XtraEditors.PanelControl pnlTime;
        private DevExpress.XtraEditors.MemoEdit txtDescription;
        private DevExpress.XtraEditors.LabelControl labelControl5;
        private DevExpress.XtraEditors.LabelControl labelControl9;
        private DevExpress.XtraEditors.LookUpEdit cmbGLAccountID;
        private DevExpress.XtraEditors.LabelControl lblCostCenter;
        private DevExpress.XtraEditors.LookUpEdit cmbCostCenters;
        private DevExpress.XtraEditors.TextEdit txtFloor;
        private DevExpress.XtraEditors.LabelControl labelControl11;
        private DevExpress.XtraEditors.SimpleButton btnPropagate;
        private DevExpress.XtraEditors.LabelControl lblPostingCode;
        private DevExpress.XtraEditors.LookUpEdit cmbCaPostingCodes;
        private System.Windows.Forms.DateTimePicker dtpStart;
        private System.Windows.Forms.DateTimePicker dtpEnd;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label2;

        /// <summary>
        /// New-item constructor: mcb stays null, so Save builds a fresh item and the Propagate
        /// button stays hidden.
        /// </summary>
        public frmBillingItem(int iclientid, CaliberData.Data dt, SharedObjects.Usr usr,
            Common_Objects.Client corporateAccountingClient)
        {
            mlocaldt = new CaliberData.Data(dt.ConnectionString, dt.URL, dt.ConnectionType,
                usr);
            musr = usr;
            mclientid = iclientid;
            InitializeComponent();
            this.Icon = SharedObjects.Globals.Favicon;
            this.corporateAccountingClient = corporateAccountingClient;
            SetViewForCorporateAccountingClient();
        }

        /// <summary>
        /// Edit constructor: mcb is the caller's item. Load copies its values into the controls,
        /// and Save writes the changes back into the same object.
        /// </summary>
        public frmBillingItem(MCBClasses.MCBBillingItem billingItem, int iclientid, CaliberData.Data dt, SharedObjects.Usr usr,
            Common_Objects.Client corporateAccountingClient)
        {
            mlocaldt = new CaliberData.Data(dt.ConnectionString, dt.URL, dt.ConnectionType,
                usr);
            musr = usr;
            mcb = billingItem;
            mclientid = iclientid;
            InitializeComponent();
            this.Icon = SharedObjects.Globals.Favicon;
            this.corporateAccountingClient = corporateAccountingClient;
            SetViewForCorporateAccountingClient();
        }

        /// <summary>
        /// Runs after InitializeComponent, because it moves and hides controls created there. It
        /// also needs corporateAccountingClient and mcb assigned first. In template mode the
        /// posting code label and combo take the cost center's position, and the cost center
        /// controls are hidden.
        /// </summary>
        private void SetViewForCorporateAccountingClient()
        {
            if (corporateAccountingClient.ClientID == mclientid)
            {
                Text = "Billing Matrix Template";
                lblPostingCode.Location = lblCostCenter.Location;
                lblCostCenter.Visible = false;
                cmbCaPostingCodes.Location = cmbCostCenters.Location;
                cmbCostCenters.Visible = false;
                // Propagate needs a saved item to pass on, so it shows only when an existing item
                // is being edited.
                btnPropagate.Visible = mcb != null;
                return;
            }

            btnPropagate.Visible = false;
        }

        /// <summary>
        /// Order matters: default texts, then the three lookup lists, the fixed calc types, the
        /// remaining lookups and default dates, and last the existing item's values. A later step
        /// can therefore overwrite an earlier default.
        /// </summary>
        private void frmBillType_Load(object sender, EventArgs e)
        {
            // Both amount panels share one spot. cmbCalcType_EditValueChanged keeps at most one of
            // them visible.
            this.pnlAmountPer.Location = pnlAmountFixed.Location;
            // Hidden panels still feed btnSave_Click, which parses all these boxes with
            // decimal.Parse. The "0" defaults keep that parse from failing on an empty box.
            this.txtAmountPer.Text = "0.00";
            this.txtFixedAmount.Text = "0.00";
            this.txtTimeRate.Text = "0.00";
            this.txtItemCount.Text = "0";

            List<SharedObjects.ComboObj> cmbobj = new List<SharedObjects.ComboObj>();
            //Load the Billing Types

            String emsg = "";
            DataSet ds = new DataSet();
            // On failure the message is shown and Load returns at once. Every later list then
            // stays unfilled, and an existing item's values are never copied in.
            if (!this.mlocaldt.ExecuteSPFill("[MCB_LoadBillingTypes]", "BT", ref ds, ref emsg))
            {
                MessageBox.Show(emsg);
                return;
            }

            foreach(DataRow dr in ds.Tables["BT"].Rows)
            {
                cmbobj.Add(new SharedObjects.ComboObj(dr.FieldOrDefault<int>("BillingTypeID"), 
                    dr.FieldOrDefault<string>("BillingTypeName")));
            }

            cmbTypes.Properties.DataSource = cmbobj;
            cmbTypes.Properties.DisplayMember = "Text";
            cmbTypes.Properties.ValueMember = "ID";
            cmbTypes.Properties.PopulateColumns();
            // Only the Text column stays visible, so the drop-down lists names alone.
            cmbTypes.Properties.Columns["Tag"].Visible = false;
            cmbTypes.Properties.Columns["ID"].Visible = false;
            cmbTypes.Properties.ShowHeader = false;
            cmbTypes.Properties.ShowFooter = false;
            // Zero stands for "nothing chosen". Validate rejects a Billing Type of 0 or below.
            cmbTypes.EditValue = 0;

            List<SharedObjects.ComboObj> cmbTimeObj = new List<SharedObjects.ComboObj>();

            emsg = "";
            ds = new DataSet();
            if (!this.mlocaldt.ExecuteSPFill("[LoadTimeTypes]", "TT", ref ds, ref emsg))
            {
                MessageBox.Show(emsg);
                return;
            }

            foreach (DataRow dr in ds.Tables["TT"].Rows)
            {
                // The third argument, the Rate, goes into the item's Tag.
                // cmbTimeType_EditValueChanged later reads it back to fill txtTimeRate.
                cmbTimeObj.Add(new SharedObjects.ComboObj(dr.FieldOrDefault<int>("TimeTypeID"),
                    dr.FieldOrDefault<string>("Name"), dr.FieldOrDefault<decimal>("Rate")));
            }

            cmbTimeType.Properties.DataSource = cmbTimeObj;
            cmbTimeType.Properties.DisplayMember = "Text";
            cmbTimeType.Properties.ValueMember = "ID";
            cmbTimeType.Properties.PopulateColumns();
            cmbTimeType.Properties.Columns["Tag"].Visible = false;
            cmbTimeType.Properties.Columns["ID"].Visible = false;
            cmbTimeType.Properties.ShowHeader = false;
            cmbTimeType.Properties.ShowFooter = false;
            cmbTimeType.EditValue = 0;

            List<SharedObjects.ComboObj> cmbCCalt = new List<SharedObjects.ComboObj>();
            // These ids are cast to AlmeVo.Enums.MCBBillingCalcType in
            // cmbCalcType_EditValueChanged, so they must keep matching that enum's values.
            cmbCCalt.Add(new SharedObjects.ComboObj(0, "Fixed Amount"));
            cmbCCalt.Add(new SharedObjects.ComboObj(1, "Amount per Item"));

            this.cmbCalcType.Properties.DataSource = cmbCCalt;
            this.cmbCalcType.Properties.DisplayMember = "Text";
            this.cmbCalcType.Properties.ValueMember = "ID";
            this.cmbCalcType.Properties.PopulateColumns();
            this.cmbCalcType.Properties.Columns["Tag"].Visible = false;
            this.cmbCalcType.Properties.Columns["ID"].Visible = false;
            this.cmbCalcType.Properties.ShowHeader = false;
            this.cmbCalcType.Properties.ShowFooter = false;
            // When this changes the value, cmbCalcType_EditValueChanged runs and shows the
            // fixed-amount panel, since 0 is the Fixed Amount entry.
            this.cmbCalcType.EditValue = 0;

            LoadCostCenters();
            LoadGLAccounts();
            LoadCorporateAccountingPostingCodes();
            LoadDefaultValues();

            // SetComboDataSource has already set these to 0. Setting them again keeps 0 as the
            // starting value for both new and existing items.
            this.cmbCostCenters.EditValue = 0;
            this.cmbGLAccountID.EditValue = 0;
            this.cmbCaPostingCodes.EditValue = 0;
            
            if (this.mcb != null)
            {
                // Any exception stops the copying at that line, and the fields after it keep their
                // defaults. For example, if StartDate falls outside the DateTimePicker's MinDate
                // and MaxDate, setting Value throws, so the end date and posting code are not
                // loaded.
                try
                {
                    this.txtBillingTypeName.Text = this.mcb.BillingItemName;
                    this.cmbTypes.EditValue = this.mcb.BillingTypeID;
                    this.cmbCalcType.EditValue = this.mcb.BillingCalcType;
                    this.txtDescription.Text = this.mcb.Description;
                    this.txtFixedAmount.Text = this.mcb.FixedAmount.ToString();
                    this.txtAmountPer.Text = this.mcb.AmountPer.ToString();
                    this.txtItemCount.Text = this.mcb.ItemCounts.ToString();
                    this.txtFloor.Text = this.mcb.Floor.ToString();
                    this.cmbGLAccountID.EditValue = mcb.GLAccountID;
                    this.cmbCostCenters.EditValue = mcb.CostCenterID;
                    this.dtpStart.Value = mcb.StartDate;
                    this.dtpEnd.Value = mcb.EndDate;
                    cmbCaPostingCodes.EditValue = mcb.ApPostingCodeId;
                }
                catch (Exception)
                {
                    //ignore error
                }
            }
        }

        /// <summary>
        /// In template mode this passes ClientID 0 instead of the form's client. For example, with
        /// corporate client 7: a form for client 42 passes 42, while a form for client 7 passes 0.
        /// </summary>
        private void LoadGLAccounts()
        {
            string emsg = "";
            DataSet ds = new DataSet();
            ArrayList oleparamlist = new ArrayList();
            var clientId = corporateAccountingClient.ClientID == mclientid ? 0 : mclientid;

            oleparamlist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, clientId, "@ClientID",
                ParameterDirection.Input, 0));
            OleDbParameter[] oleparams = (OleDbParameter[])oleparamlist.ToArray(typeof(OleDbParameter));

            if (!this.mlocaldt.ExecuteSPFill("[MCB_LoadExpenseGLAccounts]", ref oleparams, "GL", ref ds, ref emsg))
            {
                MessageBox.Show(emsg);
                return;
            }

            SetComboDataSource(ds.Tables["GL"], cmbGLAccountID, "Account", "AccountID");
        }

        /// <summary>
        /// Always passes the form's own client id, even in template mode, where the cost center
        /// combo is hidden.
        /// </summary>
        private void LoadCostCenters()
        {
            string emsg = "";
            DataSet ds = new DataSet();
            ArrayList oleparamlist = new ArrayList();

            oleparamlist.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mclientid, "@ClientID",
                ParameterDirection.Input, 0));
            OleDbParameter[] oleparams = (OleDbParameter[])oleparamlist.ToArray(typeof(OleDbParameter));

            if (!this.mlocaldt.ExecuteSPFill("[MCB_LoadCostCenters]", ref oleparams, "CC", ref ds, ref emsg))
            {
                MessageBox.Show(emsg);
                return;
            }

            SetComboDataSource(ds.Tables["CC"], cmbCostCenters, "CostCenter", "CostCenterID");
        }

        /// <summary>
        /// Posting codes are keyed by the corporate accounting client, not by the form's client. If
        /// that client is null, -1 is passed.
        /// </summary>
        private void LoadCorporateAccountingPostingCodes()
        {
            var emsg = string.Empty;
            var ds = new DataSet();
            var parameters = new OleDbParameter[]
            {
                AlmeVo.BuildParam.BuildParam(
                    OleDbType.Integer, corporateAccountingClient?.ClientID ?? -1, "@ClientID",
                    ParameterDirection.Input)
            };

            if (!mlocaldt.ExecuteSPFill("[LoadPostingCodes]",ref parameters, "PC", ref ds, ref emsg))
            {
                MessageBox.Show(emsg);
                return;
            }

            SetComboDataSource(ds.Tables["PC"], cmbCaPostingCodes, "PostingCode", "PostingCodeID");
        }

        /// <summary>
        /// Defaults to the current calendar year, from 1 January to 31 December. An existing item's
        /// dates replace these later in Load.
        /// </summary>
        private void LoadDefaultValues()
        {
            dtpStart.Value = new DateTime(DateTime.Today.Year,1, 1);
            dtpEnd.Value = new DateTime(DateTime.Today.Year,12,31);
        }

        /// <summary>
        /// Binds a lookup to a DataTable and hides every column except the display column. It
        /// selects 0 as the "nothing chosen" value and sizes the drop-down to the row count, capped
        /// at seven. For example, 3 rows give 3 drop-down rows and 12 rows give 7.
        /// </summary>
        private void SetComboDataSource(DataTable dt, LookUpEdit cmb, string displaymember, string valuemember)
        {
            cmb.Properties.DataSource = dt;
            cmb.Properties.DisplayMember = displaymember;
            cmb.Properties.ValueMember = valuemember;
            cmb.Properties.PopulateColumns();
            foreach (LookUpColumnInfo lc in cmb.Properties.Columns)
            {
                if (lc.FieldName != cmb.Properties.DisplayMember) { lc.Visible = false; }
            }
            cmb.Properties.ShowHeader = false;
            cmb.Properties.ShowFooter = false;
            cmb.EditValue = 0;

            if (dt.Rows.Count < 7)
            {
                cmb.Properties.DropDownRows = dt.Rows.Count;
            }
            else
            {
                cmb.Properties.DropDownRows = 7;
            }
        }

        /// <summary>
        /// Stops at the first failing check: it shows its message, focuses a control and returns
        /// false. The order of the checks decides which message the user sees. It runs inside
        /// btnSave_Click's try block, so an exception from an (int) cast here ends up as that
        /// method's generic save-failure message.
        /// </summary>
        private bool Validate()
        {
            if ((int)this.cmbGLAccountID.EditValue <= 0)
            {
                MessageBox.Show("You must select an Expense GL Account before proceeding.");
                this.cmbGLAccountID.Focus();
                return false;
            }
            if ((int)this.cmbTypes.EditValue <= 0)
            {
                MessageBox.Show("You must select a Billing Type before proceeding.");
                this.cmbTypes.Focus();
                return false;
            }
            if ((int)this.cmbGLAccountID.EditValue <= 0)
            {
                MessageBox.Show("You must select a Calculation Type before proceeding.");
                this.cmbCalcType.Focus();
                return false;
            }
            // A name made only of spaces counts as empty, because of Trim.
            if (this.txtBillingTypeName.Text.Trim() == "")
            {
                MessageBox.Show("You must enter a name for this item before proceeding.");
                this.txtDescription.Focus();
                return false;
            }

            return true;
        }

        /// <summary>
        /// Validate first. Then make sure an item exists, copy every control into it and call its
        /// Save. The dialog returns OK only when no exception occurred and Save returned true.
        /// </summary>
        private void btnSave_Click(object sender, EventArgs e)
        {
            try
            {
                if (!this.Validate()) { return; }

                // Once created here, mcb stays set even if Save fails. A second click reuses the
                // same object, and MBI no longer returns null.
                if (this.mcb == null)
                {
                    this.mcb = new MCBClasses.MCBBillingItem(mlocaldt.ConnectionString, mlocaldt.URL,
                        mlocaldt.ConnectionType, musr);
                }

                this.mcb.AmountPer = decimal.Parse(this.txtAmountPer.Text);
                this.mcb.BillingCalcType = (int)this.cmbCalcType.EditValue;
                this.mcb.BillingItemName = this.txtBillingTypeName.Text;
                this.mcb.BillingTypeID = (int)this.cmbTypes.EditValue;
                this.mcb.BillingTypeName = this.cmbTypes.Text;
                this.mcb.ClientID = mclientid;
                this.mcb.Description = this.txtDescription.Text;
                this.mcb.GLAccountID = (int)this.cmbGLAccountID.EditValue;
                this.mcb.CostCenterID = (int)cmbCostCenters.EditValue;
                // Convert.ToInt32 turns a null EditValue into 0 and accepts other numeric types,
                // unlike the direct casts above.
                mcb.ApPostingCodeId = Convert.ToInt32(cmbCaPostingCodes.EditValue);
                this.mcb.StartDate = dtpStart.Value;
                this.mcb.EndDate = dtpEnd.Value;
                this.mcb.FixedAmount = decimal.Parse(this.txtFixedAmount.Text);
                this.mcb.ItemCounts = decimal.Parse(this.txtItemCount.Text);
                // A blank floor leaves mcb.Floor untouched. An existing item keeps its old floor,
                // and a new one keeps whatever value MCBBillingItem starts with.
                if (this.txtFloor.Text.Trim() != "") { this.mcb.Floor = decimal.Parse(this.txtFloor.Text); }

                String emsg = "";
                // When Save returns false, its message is shown and the dialog stays open, so the
                // user can correct the input and try again.
                if (!this.mcb.Save(ref emsg))
                {
                    DevExpress.XtraEditors.XtraMessageBox.Show(emsg, "Caliber");
                    return;
                }
            }
            catch (Exception)
            {
                MessageBox.Show("Unable to save information, please verify input.");
                return;
            }
            // Setting DialogResult on a form shown with ShowDialog closes it. The caller sees OK.
            this.DialogResult = DialogResult.OK;
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
        }

        /// <summary>
        /// Lets the caller collect the saved item after an OK result. It returns null only if the
        /// form was opened for a new item and Save never got past Validate.
        /// </summary>
        public MCBClasses.MCBBillingItem MBI()
        {
            return this.mcb;
        }

        /// <summary>
        /// All three panels are hidden first, so a value that matches no case leaves none of them
        /// visible.
        /// </summary>
        private void cmbCalcType_EditValueChanged(object sender, EventArgs e)
        {
            this.pnlAmountPer.Visible = false;
            this.pnlAmountFixed.Visible = false;
            this.pnlTime.Visible = false;
            try
            {
                if (this.cmbCalcType.EditValue != null)
                {
                    // The boxed int from the ComboObj ID is read here as the enum; values 0 and 1
                    // come from the list built in Load.
                    switch ((AlmeVo.Enums.MCBBillingCalcType)this.cmbCalcType.EditValue)
                    {
                        case AlmeVo.Enums.MCBBillingCalcType.AmountPer:
                            this.pnlAmountPer.Visible = true;
                            break;
                        case AlmeVo.Enums.MCBBillingCalcType.FixedAmount:
                            this.pnlAmountFixed.Visible = true;
                            break;
                        case AlmeVo.Enums.MCBBillingCalcType.TimeCharge:
                            this.pnlTime.Visible = true;
                            break;
                    }
                }
            }
            catch (Exception)
            {
                //ignore error
            }
        }

        /// <summary>
        /// Looks up the ComboObj row behind the selected key and copies its Tag, the Rate loaded in
        /// frmBillType_Load, into txtTimeRate. For example, a type with Rate 85.50 gives "85.50".
        /// Any exception during the lookup or cast is swallowed, and the rate text stays as it was.
        /// </summary>
        private void cmbTimeType_EditValueChanged(object sender, EventArgs e)
        {
            try
            {
                if (this.cmbTimeType.EditValue != null)
                {
                    SharedObjects.ComboObj ctime = (SharedObjects.ComboObj)cmbTimeType.Properties.GetDataSourceRowByKeyValue(this.cmbTimeType.EditValue);
                    this.txtTimeRate.Text = ctime.Tag.ToString();
                }
            }
            catch (Exception)
            {
                //ignore error
            }
        }

        /// <summary>
        /// Opens the client-selection dialog modally with the current item and the same connection
        /// details. The button is visible only in template mode while editing an existing item. Any
        /// exception is swallowed, and this form stays open.
        /// </summary>
        private void btnPropagate_click(object sender, EventArgs e)
        {
            try
            {
                var form = new frmSelectMCBClients(mcb, mlocaldt.ConnectionString, mlocaldt.URL, mlocaldt.ConnectionType, musr);
                form.ShowDialog();
            }
            catch (Exception)
            {
                //ignore error
            }
        }

        /// <summary>
        /// Disposes the designer component container, if one was created, before the base form
        /// cleans up its controls.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer layout. It must run before any code touches the controls, so both constructors
        /// call it before SetViewForCorporateAccountingClient. pnlAmountFixed and pnlTime share
        /// position (8, 284), pnlAmountPer starts hidden and Load moves it there. The BeginInit and
        /// EndInit pairs wrap the property setup of the DevExpress editors.
        /// </summary>
        private void InitializeComponent()
        {
            this.txtBillingTypeName = new DevExpress.XtraEditors.TextEdit();
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.btnSave = new DevExpress.XtraEditors.SimpleButton();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            this.cmbTypes = new DevExpress.XtraEditors.LookUpEdit();
            this.labelControl2 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl3 = new DevExpress.XtraEditors.LabelControl();
            this.cmbCalcType = new DevExpress.XtraEditors.LookUpEdit();
            this.cmbTimeType = new DevExpress.XtraEditors.LookUpEdit();
            this.txtFixedAmount = new DevExpress.XtraEditors.TextEdit();
            this.txtTimeRate = new DevExpress.XtraEditors.TextEdit();
            this.labelControl4 = new DevExpress.XtraEditors.LabelControl();
            this.labelTimeRate = new DevExpress.XtraEditors.LabelControl();
            this.labelTimeType = new DevExpress.XtraEditors.LabelControl();
            this.lblAmountPer = new DevExpress.XtraEditors.LabelControl();
            this.txtAmountPer = new DevExpress.XtraEditors.TextEdit();
            this.labelControl6 = new DevExpress.XtraEditors.LabelControl();
            this.txtItemCount = new DevExpress.XtraEditors.TextEdit();
            this.pnlAmountPer = new DevExpress.XtraEditors.PanelControl();
            this.txtFloor = new DevExpress.XtraEditors.TextEdit();
            this.labelControl11 = new DevExpress.XtraEditors.LabelControl();
            this.pnlTime = new DevExpress.XtraEditors.PanelControl();
            this.pnlAmountFixed = new DevExpress.XtraEditors.PanelControl();
            this.txtDescription = new DevExpress.XtraEditors.MemoEdit();
            this.labelControl5 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl9 = new DevExpress.XtraEditors.LabelControl();
            this.cmbGLAccountID = new DevExpress.XtraEditors.LookUpEdit();
            this.lblCostCenter = new DevExpress.XtraEditors.LabelControl();
            this.cmbCostCenters = new DevExpress.XtraEditors.LookUpEdit();
            this.btnPropagate = new DevExpress.XtraEditors.SimpleButton();
            this.lblPostingCode = new DevExpress.XtraEditors.LabelControl();
            this.cmbCaPostingCodes = new DevExpress.XtraEditors.LookUpEdit();
            this.dtpStart = new System.Windows.Forms.DateTimePicker();
            this.dtpEnd = new System.Windows.Forms.DateTimePicker();
            this.label1 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this.txtBillingTypeName.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTypes.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCalcType.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTimeType.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFixedAmount.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTimeRate.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtAmountPer.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtItemCount.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlAmountPer)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFloor.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlTime)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlAmountFixed)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescription.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGLAccountID.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCostCenters.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCaPostingCodes.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // txtBillingTypeName
            // 
            this.txtBillingTypeName.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.txtBillingTypeName.Location = new System.Drawing.Point(14, 30);
            this.txtBillingTypeName.Margin = new System.Windows.Forms.Padding(4);
            this.txtBillingTypeName.Name = "txtBillingTypeName";
            this.txtBillingTypeName.Size = new System.Drawing.Size(567, 22);
            this.txtBillingTypeName.TabIndex = 0;
            // 
            // labelControl1
            // 
            this.labelControl1.Location = new System.Drawing.Point(14, 9);
            this.labelControl1.Margin = new System.Windows.Forms.Padding(4);
            this.labelControl1.Name = "labelControl1";
            this.labelControl1.Size = new System.Drawing.Size(100, 16);
            this.labelControl1.TabIndex = 1;
            this.labelControl1.Text = "Billing Item Name";
            // 
            // btnSave
            // 
            this.btnSave.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnSave.ImageOptions.ImageUri.Uri = "Save;Size16x16";
            this.btnSave.Location = new System.Drawing.Point(399, 560);
            this.btnSave.Margin = new System.Windows.Forms.Padding(4);
            this.btnSave.Name = "btnSave";
            this.btnSave.Size = new System.Drawing.Size(88, 34);
            this.btnSave.TabIndex = 19;
            this.btnSave.Text = "Save";
            this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancel.ImageOptions.ImageUri.Uri = "Cancel;Size16x16";
            this.btnCancel.Location = new System.Drawing.Point(493, 560);
            this.btnCancel.Margin = new System.Windows.Forms.Padding(4);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(88, 34);
            this.btnCancel.TabIndex = 0;
            this.btnCancel.Text = "Cancel";
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // cmbTypes
            // 
            this.cmbTypes.Location = new System.Drawing.Point(14, 80);
            this.cmbTypes.Margin = new System.Windows.Forms.Padding(4);
            this.cmbTypes.Name = "cmbTypes";
            this.cmbTypes.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cmbTypes.Size = new System.Drawing.Size(567, 22);
            this.cmbTypes.TabIndex = 1;
            // 
            // labelControl2
            // 
            this.labelControl2.Location = new System.Drawing.Point(14, 59);
            this.labelControl2.Margin = new System.Windows.Forms.Padding(4);
            this.labelControl2.Name = "labelControl2";
            this.labelControl2.Size = new System.Drawing.Size(65, 16);
            this.labelControl2.TabIndex = 5;
            this.labelControl2.Text = "Billing Type";
            // 
            // labelControl3
            // 
            this.labelControl3.Location = new System.Drawing.Point(14, 111);
            this.labelControl3.Margin = new System.Windows.Forms.Padding(4);
            this.labelControl3.Name = "labelControl3";
            this.labelControl3.Size = new System.Drawing.Size(94, 16);
            this.labelControl3.TabIndex = 7;
            this.labelControl3.Text = "Calculation Type";
            // 
            // cmbCalcType
            // 
            this.cmbCalcType.Location = new System.Drawing.Point(14, 132);
            this.cmbCalcType.Margin = new System.Windows.Forms.Padding(4);
            this.cmbCalcType.Name = "cmbCalcType";
            this.cmbCalcType.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cmbCalcType.Properties.DropDownRows = 3;
            this.cmbCalcType.Size = new System.Drawing.Size(567, 22);
            this.cmbCalcType.TabIndex = 2;
            this.cmbCalcType.EditValueChanged += new System.EventHandler(this.cmbCalcType_EditValueChanged);
            // 
            // cmbTimeType
            // 
            this.cmbTimeType.Location = new System.Drawing.Point(6, 26);
            this.cmbTimeType.Margin = new System.Windows.Forms.Padding(4);
            this.cmbTimeType.Name = "cmbTimeType";
            this.cmbTimeType.Properties.DropDownRows = 3;
            this.cmbTimeType.Size = new System.Drawing.Size(117, 22);
            this.cmbTimeType.TabIndex = 2;
            this.cmbTimeType.EditValueChanged += new System.EventHandler(this.cmbTimeType_EditValueChanged);
            // 
            // txtFixedAmount
            // 
            this.txtFixedAmount.Location = new System.Drawing.Point(6, 23);
            this.txtFixedAmount.Margin = new System.Windows.Forms.Padding(4);
            this.txtFixedAmount.Name = "txtFixedAmount";
            this.txtFixedAmount.Properties.EditFormat.FormatString = "n6";
            this.txtFixedAmount.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.txtFixedAmount.Size = new System.Drawing.Size(117, 22);
            this.txtFixedAmount.TabIndex = 10;
            // 
            // txtTimeRate
            // 
            this.txtTimeRate.Location = new System.Drawing.Point(134, 26);
            this.txtTimeRate.Margin = new System.Windows.Forms.Padding(4);
            this.txtTimeRate.Name = "txtTimeRate";
            this.txtTimeRate.Properties.EditFormat.FormatString = "n6";
            this.txtTimeRate.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.txtTimeRate.Size = new System.Drawing.Size(117, 22);
            this.txtTimeRate.TabIndex = 4;
            // 
            // labelControl4
            // 
            this.labelControl4.Location = new System.Drawing.Point(6, 0);
            this.labelControl4.Margin = new System.Windows.Forms.Padding(4);
            this.labelControl4.Name = "labelControl4";
            this.labelControl4.Size = new System.Drawing.Size(81, 16);
            this.labelControl4.TabIndex = 9;
            this.labelControl4.Text = "Billing Amount";
            // 
            // labelTimeRate
            // 
            this.labelTimeRate.Location = new System.Drawing.Point(134, 0);
            this.labelTimeRate.Margin = new System.Windows.Forms.Padding(4);
            this.labelTimeRate.Name = "labelTimeRate";
            this.labelTimeRate.Size = new System.Drawing.Size(26, 16);
            this.labelTimeRate.TabIndex = 4;
            this.labelTimeRate.Text = "Rate";
            // 
            // labelTimeType
            // 
            this.labelTimeType.Location = new System.Drawing.Point(6, 0);
            this.labelTimeType.Margin = new System.Windows.Forms.Padding(4);
            this.labelTimeType.Name = "labelTimeType";
            this.labelTimeType.Size = new System.Drawing.Size(61, 16);
            this.labelTimeType.TabIndex = 7;
            this.labelTimeType.Text = "Time Type";
            // 
            // lblAmountPer
            // 
            this.lblAmountPer.Location = new System.Drawing.Point(6, 2);
            this.lblAmountPer.Margin = new System.Windows.Forms.Padding(4);
            this.lblAmountPer.Name = "lblAmountPer";
            this.lblAmountPer.Size = new System.Drawing.Size(97, 16);
            this.lblAmountPer.TabIndex = 11;
            this.lblAmountPer.Text = "Amount Per Item";
            // 
            // txtAmountPer
            // 
            this.txtAmountPer.Location = new System.Drawing.Point(6, 26);
            this.txtAmountPer.Margin = new System.Windows.Forms.Padding(4);
            this.txtAmountPer.Name = "txtAmountPer";
            this.txtAmountPer.Properties.EditFormat.FormatString = "n6";
            this.txtAmountPer.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.txtAmountPer.Size = new System.Drawing.Size(117, 22);
            this.txtAmountPer.TabIndex = 2;
            // 
            // labelControl6
            // 
            this.labelControl6.Location = new System.Drawing.Point(130, 2);
            this.labelControl6.Margin = new System.Windows.Forms.Padding(4);
            this.labelControl6.Name = "labelControl6";
            this.labelControl6.Size = new System.Drawing.Size(63, 16);
            this.labelControl6.TabIndex = 13;
            this.labelControl6.Text = "Item Count";
            // 
            // txtItemCount
            // 
            this.txtItemCount.Location = new System.Drawing.Point(130, 25);
            this.txtItemCount.Margin = new System.Windows.Forms.Padding(4);
            this.txtItemCount.Name = "txtItemCount";
            this.txtItemCount.Properties.EditFormat.FormatString = "n6";
            this.txtItemCount.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.txtItemCount.Size = new System.Drawing.Size(117, 22);
            this.txtItemCount.TabIndex = 6;
            // 
            // pnlAmountPer
            // 
            this.pnlAmountPer.Appearance.BackColor = System.Drawing.Color.Transparent;
            this.pnlAmountPer.Appearance.Options.UseBackColor = true;
            this.pnlAmountPer.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.pnlAmountPer.Controls.Add(this.txtFloor);
            this.pnlAmountPer.Controls.Add(this.labelControl11);
            this.pnlAmountPer.Controls.Add(this.txtItemCount);
            this.pnlAmountPer.Controls.Add(this.labelControl6);
            this.pnlAmountPer.Controls.Add(this.txtAmountPer);
            this.pnlAmountPer.Controls.Add(this.lblAmountPer);
            this.pnlAmountPer.Location = new System.Drawing.Point(212, 284);
            this.pnlAmountPer.Margin = new System.Windows.Forms.Padding(4);
            this.pnlAmountPer.Name = "pnlAmountPer";
            this.pnlAmountPer.Size = new System.Drawing.Size(379, 59);
            this.pnlAmountPer.TabIndex = 14;
            this.pnlAmountPer.Visible = false;
            // 
            // txtFloor
            // 
            this.txtFloor.Location = new System.Drawing.Point(253, 23);
            this.txtFloor.Margin = new System.Windows.Forms.Padding(4);
            this.txtFloor.Name = "txtFloor";
            this.txtFloor.Properties.EditFormat.FormatString = "n6";
            this.txtFloor.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
            this.txtFloor.Size = new System.Drawing.Size(117, 22);
            this.txtFloor.TabIndex = 14;
            // 
            // labelControl11
            // 
            this.labelControl11.Location = new System.Drawing.Point(253, 1);
            this.labelControl11.Margin = new System.Windows.Forms.Padding(4);
            this.labelControl11.Name = "labelControl11";
            this.labelControl11.Size = new System.Drawing.Size(90, 16);
            this.labelControl11.TabIndex = 15;
            this.labelControl11.Text = "Floor Threshold";
            // 
            // pnlTime
            // 
            this.pnlTime.Appearance.BackColor = System.Drawing.Color.Transparent;
            this.pnlTime.Appearance.Options.UseBackColor = true;
            this.pnlTime.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.pnlTime.Controls.Add(this.labelTimeType);
            this.pnlTime.Controls.Add(this.cmbTimeType);
            this.pnlTime.Controls.Add(this.labelTimeRate);
            this.pnlTime.Controls.Add(this.txtTimeRate);
            this.pnlTime.Location = new System.Drawing.Point(8, 284);
            this.pnlTime.Margin = new System.Windows.Forms.Padding(4);
            this.pnlTime.Name = "pnlTime";
            this.pnlTime.Size = new System.Drawing.Size(350, 59);
            this.pnlTime.TabIndex = 5;
            // 
            // pnlAmountFixed
            // 
            this.pnlAmountFixed.Appearance.BackColor = System.Drawing.Color.Transparent;
            this.pnlAmountFixed.Appearance.Options.UseBackColor = true;
            this.pnlAmountFixed.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.pnlAmountFixed.Controls.Add(this.labelControl4);
            this.pnlAmountFixed.Controls.Add(this.txtFixedAmount);
            this.pnlAmountFixed.Location = new System.Drawing.Point(8, 284);
            this.pnlAmountFixed.Margin = new System.Windows.Forms.Padding(4);
            this.pnlAmountFixed.Name = "pnlAmountFixed";
            this.pnlAmountFixed.Size = new System.Drawing.Size(206, 59);
            this.pnlAmountFixed.TabIndex = 5;
            // 
            // txtDescription
            // 
            this.txtDescription.Location = new System.Drawing.Point(14, 183);
            this.txtDescription.Margin = new System.Windows.Forms.Padding(4);
            this.txtDescription.Name = "txtDescription";
            this.txtDescription.Size = new System.Drawing.Size(567, 96);
            this.txtDescription.TabIndex = 3;
            // 
            // labelControl5
            // 
            this.labelControl5.Location = new System.Drawing.Point(14, 162);
            this.labelControl5.Margin = new System.Windows.Forms.Padding(4);
            this.labelControl5.Name = "labelControl5";
            this.labelControl5.Size = new System.Drawing.Size(63, 16);
            this.labelControl5.TabIndex = 18;
            this.labelControl5.Text = "Description";
            // 
            // labelControl9
            // 
            this.labelControl9.Location = new System.Drawing.Point(14, 390);
            this.labelControl9.Margin = new System.Windows.Forms.Padding(4);
            this.labelControl9.Name = "labelControl9";
            this.labelControl9.Size = new System.Drawing.Size(150, 16);
            this.labelControl9.TabIndex = 24;
            this.labelControl9.Text = "Client Expense GL Account";
            // 
            // cmbGLAccountID
            // 
            this.cmbGLAccountID.Location = new System.Drawing.Point(14, 410);
            this.cmbGLAccountID.Margin = new System.Windows.Forms.Padding(4);
            this.cmbGLAccountID.Name = "cmbGLAccountID";
            this.cmbGLAccountID.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cmbGLAccountID.Properties.DropDownRows = 2;
            this.cmbGLAccountID.Size = new System.Drawing.Size(567, 22);
            this.cmbGLAccountID.TabIndex = 17;
            // 
            // lblCostCenter
            // 
            this.lblCostCenter.Location = new System.Drawing.Point(16, 445);
            this.lblCostCenter.Margin = new System.Windows.Forms.Padding(4);
            this.lblCostCenter.Name = "lblCostCenter";
            this.lblCostCenter.Size = new System.Drawing.Size(103, 16);
            this.lblCostCenter.TabIndex = 26;
            this.lblCostCenter.Text = "Client Cost Center";
            // 
            // cmbCostCenters
            // 
            this.cmbCostCenters.Location = new System.Drawing.Point(14, 466);
            this.cmbCostCenters.Margin = new System.Windows.Forms.Padding(4);
            this.cmbCostCenters.Name = "cmbCostCenters";
            this.cmbCostCenters.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cmbCostCenters.Properties.DropDownRows = 2;
            this.cmbCostCenters.Size = new System.Drawing.Size(567, 22);
            this.cmbCostCenters.TabIndex = 18;
            // 
            // btnPropagate
            // 
            this.btnPropagate.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnPropagate.ImageOptions.ImageUri.Uri = "Forward;Size16x16";
            this.btnPropagate.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight;
            this.btnPropagate.Location = new System.Drawing.Point(14, 560);
            this.btnPropagate.Margin = new System.Windows.Forms.Padding(4);
            this.btnPropagate.Name = "btnPropagate";
            this.btnPropagate.Size = new System.Drawing.Size(122, 34);
            this.btnPropagate.TabIndex = 27;
            this.btnPropagate.Text = "Propagate";
            this.btnPropagate.Click += new System.EventHandler(this.btnPropagate_click);
            // 
            // lblPostingCode
            // 
            this.lblPostingCode.Location = new System.Drawing.Point(16, 502);
            this.lblPostingCode.Margin = new System.Windows.Forms.Padding(4);
            this.lblPostingCode.Name = "lblPostingCode";
            this.lblPostingCode.Size = new System.Drawing.Size(206, 16);
            this.lblPostingCode.TabIndex = 29;
            this.lblPostingCode.Text = "Corporate Accounting- Posting Code";
            // 
            // cmbCaPostingCodes
            // 
            this.cmbCaPostingCodes.Location = new System.Drawing.Point(14, 522);
            this.cmbCaPostingCodes.Margin = new System.Windows.Forms.Padding(4);
            this.cmbCaPostingCodes.Name = "cmbCaPostingCodes";
            this.cmbCaPostingCodes.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.cmbCaPostingCodes.Properties.DropDownRows = 2;
            this.cmbCaPostingCodes.Size = new System.Drawing.Size(567, 22);
            this.cmbCaPostingCodes.TabIndex = 28;
            // 
            // dtpStart
            // 
            this.dtpStart.Location = new System.Drawing.Point(12, 357);
            this.dtpStart.Name = "dtpStart";
            this.dtpStart.Size = new System.Drawing.Size(216, 23);
            this.dtpStart.TabIndex = 30;
            // 
            // dtpEnd
            // 
            this.dtpEnd.Location = new System.Drawing.Point(247, 357);
            this.dtpEnd.Name = "dtpEnd";
            this.dtpEnd.Size = new System.Drawing.Size(218, 23);
            this.dtpEnd.TabIndex = 31;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(12, 338);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(41, 16);
            this.label1.TabIndex = 32;
            this.label1.Text = "Start Date";
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(244, 338);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(41, 16);
            this.label2.TabIndex = 33;
            this.label2.Text = "End Date";
            // 
            // frmBillingItem
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(7F, 16F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(595, 611);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.dtpEnd);
            this.Controls.Add(this.dtpStart);
            this.Controls.Add(this.lblPostingCode);
            this.Controls.Add(this.cmbCaPostingCodes);
            this.Controls.Add(this.btnPropagate);
            this.Controls.Add(this.lblCostCenter);
            this.Controls.Add(this.cmbCostCenters);
            this.Controls.Add(this.labelControl9);
            this.Controls.Add(this.cmbGLAccountID);
            this.Controls.Add(this.labelControl5);
            this.Controls.Add(this.txtDescription);
            this.Controls.Add(this.pnlAmountFixed);
            this.Controls.Add(this.pnlTime);
            this.Controls.Add(this.labelControl3);
            this.Controls.Add(this.cmbCalcType);
            this.Controls.Add(this.labelControl2);
            this.Controls.Add(this.cmbTypes);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnSave);
            this.Controls.Add(this.labelControl1);
            this.Controls.Add(this.txtBillingTypeName);
            this.Controls.Add(this.pnlAmountPer);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
            this.Margin = new System.Windows.Forms.Padding(4);
            this.Name = "frmBillingItem";
            this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Billing Item";
            this.Load += new System.EventHandler(this.frmBillType_Load);
            ((System.ComponentModel.ISupportInitialize)(this.txtBillingTypeName.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTypes.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCalcType.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTimeType.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFixedAmount.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTimeRate.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtAmountPer.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtItemCount.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlAmountPer)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtFloor.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlTime)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlAmountFixed)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDescription.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbGLAccountID.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCostCenters.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbCaPostingCodes.Properties)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
