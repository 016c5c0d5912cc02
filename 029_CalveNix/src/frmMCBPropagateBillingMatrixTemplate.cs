/*
 * Copies one billing item template to a set of selected clients, letting the user adjust each
 * client's copy in a grid before posting it. The constructor starts a background load and then
 * blocks on a modal wait form. The load fills three tables of one shared DataSet through stored
 * procedures: the per-client rows "BRI", expense GL accounts "GL" and cost centers "CC". It then
 * gives each row a default GL account and cost center and binds "BRI" to the grid. Grid events
 * colour cells that need attention, build per-client lookup editors, limit editing by calculation
 * type and recompute amounts. Propagate checks the GL cells, then a second worker calls the
 * propagation procedure once per row; its completion handler closes the wait form and ends the
 * dialog unless posting was stopped.
 */
using CaliberData;
using ControlsLib;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraWaitForm;
using AlmeVo;
using MCBClasses;
using SharedObjects;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Data.OleDb;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DataRowExtensions = MCBClasses.DataRowExtensions;


namespace CalveNix
{
    public partial class frmMCBPropagateBillingMatrixTemplate : XtraForm
    {
        /// <summary>
        /// Template being propagated; its BillingItemID, GLAccountID, CostCenterID and
        /// BillingCalcType drive the loads and the default values.
        /// </summary>
        private readonly MCBBillingItem mBillingItemTemplate;
        private readonly List<int> mSelectedClients;
        /// <summary>
        /// A calc type's position in this list is its numeric code: "Fixed Amount" is 0 and "Amount
        /// Per Item" is 1. A text not in the list gives -1, which the grid handlers treat as not
        /// fixed.
        /// </summary>
        readonly List<string> mCalcTypes = new List<string> { "Fixed Amount", "Amount Per Item" };
        /// <summary>
        /// Holds the "BRI", "GL" and "CC" tables; each load passes it by ref so the fill adds its
        /// table to this one DataSet.
        /// </summary>
        private DataSet mDSBillingItemTemplate = new DataSet();
        private readonly Data mlocaldt;
        /// <summary>
        /// Wait form shown while either worker runs; each completion handler disposes it and clears
        /// the field.
        /// </summary>
        private frmWait mfw;
        /// <summary>
        /// Set by the post worker when a row lacks a GL account, so the completion handler neither
        /// reports success nor closes the dialog.
        /// </summary>
        private bool isPropagationCancelled;

        public frmMCBPropagateBillingMatrixTemplate(MCBBillingItem billingItemTemplate, List<int> selectedClients,
            string cnstring, string wsurl, AlmeVo.Enums.ConnectionTypes ct, Usr usr)
        {
            this.mBillingItemTemplate = billingItemTemplate;
            this.mSelectedClients = selectedClients;
            this.mlocaldt = new Data(cnstring, wsurl, ct, usr);

            this.InitializeComponent();

            // The worker is started before the wait form is shown because ShowDialog blocks the
            // constructor until the load completes and the wait form is disposed.
            bwLoadItems.RunWorkerAsync();
            mfw = new frmWait();
            ShowLoadingForm();
        }

        private void ShowLoadingForm()
        {
            mfw.StartPosition = FormStartPosition.CenterParent;
            mfw.ShowOnTopMode = ShowFormOnTopMode.AboveAll;
            // Modal call; it returns only when a worker's completion handler disposes the form.
            mfw.ShowDialog();
        }

        /// <summary>
        /// Loads all three tables, fills in default GL accounts and cost centers per row, binds the
        /// grid and sets each column's visibility and format. Any failure, including the
        /// DataException thrown by the loaders, is shown as a message and leaves the grid partly
        /// set up.
        /// </summary>
        private void LoadPropagationData()
        {
            try
            {
                // Must run first: every later step reads Tables["BRI"], which this call creates.
                LoadClientsToPropagate();
                LoadExpenseGlAccounts();
                LoadCostCenters();

                // The Contains guard keeps DataColumnCollection.Add from throwing when the column
                // already exists.
                if (!mDSBillingItemTemplate.Tables["BRI"].Columns.Contains("GLAccount"))
                {
                    mDSBillingItemTemplate.Tables["BRI"]
                        .Columns.Add("GLAccount", typeof(string));
                }

                if (!mDSBillingItemTemplate.Tables["BRI"].Columns.Contains("CostCenter"))
                {
                    mDSBillingItemTemplate.Tables["BRI"]
                        .Columns.Add("CostCenter", typeof(string));
                }

                // Default GL account per row: the client's GL row whose AccountNumber matches this
                // row's, else the "Select" placeholder when the client has GL accounts but none
                // match. A client with no GL rows keeps a null value, which is drawn red and
                // blocks Propagate in the same way as "Select".
                foreach (DataRow row in mDSBillingItemTemplate.Tables["BRI"].Rows)
                {
                    object clientId = row["ClientID"], accountNumber = row["AccountNumber"];
                    // Filters by client, for example "ClientID = 42"; the AccountNumber match
                    // below compares both values as text.
                    DataRow[] glRows = mDSBillingItemTemplate.Tables["GL"] .Select(string.Format("ClientID = {0}", clientId));
                    DataRow foundRow = glRows .Where(glRow => glRow["AccountNumber"].ToString() == accountNumber.ToString())
                        .FirstOrDefault();

                    if (foundRow != null)
                    {
                        row["GLAccount"] = foundRow["AccountID"];
                    }
                    else if (glRows.Length > 0)
                    {
                        row["GLAccount"] = "Select";
                    }
                }

                // Default cost center: only when the template itself has a cost center is the
                // client's first "CC" row used; in every other case "0", meaning none, is stored.
                foreach (DataRow row in mDSBillingItemTemplate.Tables["BRI"].Rows)
                {
                    if (mBillingItemTemplate.CostCenterID != 0)
                    {
                        object clientId = row["ClientID"];
                        DataRow matchingCostCenter = mDSBillingItemTemplate.Tables["CC"] .Select( string.Format("ClientID = {0}", clientId)).FirstOrDefault();

                        if (matchingCostCenter != null)
                        {
                            row["CostCenter"] = matchingCostCenter["CostCenterID"];
                        }
                        else
                        {
                            row["CostCenter"] = "0";
                        }
                    }
                    else
                    {
                        row["CostCenter"] = "0";
                    }
                }

                // Field names shown in the grid; the default case of the switch below hides every
                // other column that has no case of its own.
                List<string> visibleColumns = new List<string>
                {
                    "ClientID",
                    "ClientName",
                    "BillingItemID",
                    "BillingItemName",
                    "Description",
                    "BillingTypeName",
                    "BillingTypeID",
                    "CalcType",
                    "BillingAmount",
                    "ApPostingCodeId",
                    "PostingCode",
                    "StartDate",
                    "EndDate",
                    "CostCenter",
                    "GLAccount"
                };

                // A non-zero calc type adds the per-item columns to the list checked by the
                // default case below.
                if (mBillingItemTemplate.BillingCalcType != 0)
                {
                    visibleColumns.Add("Quantity");
                    visibleColumns.Add("Floor");
                    visibleColumns.Add("AmountPer");
                }
                
                // Clearing the columns first lets the grid build a fresh column set from the table
                // it is bound to next.
                gvItems.Columns.Clear();
                dgItems.DataSource = mDSBillingItemTemplate.Tables["BRI"];

                gvItems.OptionsView.ColumnAutoWidth = false;
                gvItems.OptionsView.EnableAppearanceEvenRow = true;
                gvItems.OptionsView.EnableAppearanceOddRow = true;

                var glAccountEdit = new RepositoryItemDateEdit();
                glAccountEdit.TextEditStyle = TextEditStyles.HideTextEditor;
                gvItems.Columns["GLAccount"].ColumnEdit = glAccountEdit;

                foreach (GridColumn column in gvItems.Columns)
                {
                    switch (column.FieldName)
                    {
                        // Checked first, so any field ending in "id" in any case is hidden, for
                        // example ClientID, BillingTypeID and ApPostingCodeId. GLAccount and
                        // CostCenter do not end in "id" and stay visible.
                        case string fieldName when fieldName.ToLower().EndsWith("id"):
                            column.Visible = false;
                            column.OptionsColumn.ShowInCustomizationForm = false;
                            break;
                        // Money columns use two-decimal currency; Quantity and Floor below use
                        // two-decimal plain numbers.
                        case "BillingAmount":
                        case "AmountPer":
                        case "TotalAmount":
                            column.DisplayFormat.FormatType = FormatType.Numeric;
                            column.DisplayFormat.FormatString = "c2";
                            break;
                        case "Quantity":
                        case "Floor":
                            column.DisplayFormat.FormatType = FormatType.Numeric;
                            column.DisplayFormat.FormatString = "n2";
                            break;
                        case "Description":
                        case "BillingItemName":
                            column.DisplayFormat.FormatType = FormatType.None;
                            column.DisplayFormat.FormatString = string.Empty;
                            break;
                        case "StartDate":
                            column.DisplayFormat.FormatType = FormatType.DateTime;
                            break;
                        case "EndDate":
                            column.DisplayFormat.FormatType = FormatType.DateTime;
                            break;
                        // Left as bound so that its editor comes from gvItems_CustomRowCellEdit.
                        case "GLAccount":
                            break;
                        // Columns without their own case are shown only when they appear in
                        // visibleColumns.
                        default:
                            if (!visibleColumns.Contains(column.FieldName))
                            {
                                column.Visible = false;
                                column.OptionsColumn.ShowInCustomizationForm = false;
                            }
                            break;
                    }

                }

                dgItems.SetProperties();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
        }

        private void LoadExpenseGlAccounts()
        {
            var errMsg = string.Empty;
            var clientsDataTable = SharedObjects.Functions.BuildIdIdListDatatable(mSelectedClients);
            var inputDataTablesDic = new Dictionary<string, DataTable>
            {
                { "@ClientIDs", clientsDataTable },
            };
            var parmSqlPairs = (OleDbParameter[])new System.Collections.ArrayList
            {
                 BuildParam.BuildParam(OleDbType.Integer, mBillingItemTemplate.GLAccountID, "@AccountID", ParameterDirection.Input),
            }.ToArray(typeof(OleDbParameter));

            if (!mlocaldt.ExecuteSPFillWithTableInputs(
                                inputDataTablesDic,
                                parmSqlPairs,
                                "[MCB_LoadExpenseGLAccountsByClientAndAccountType]",
                                "GL",
                                ref mDSBillingItemTemplate, ref errMsg))
            {
                throw new DataException(errMsg);
            }
        }

        /// <summary>
        /// Fills "CC" with the cost centers of the selected clients; it passes no scalar
        /// parameters, only the client table input.
        /// </summary>
        private void LoadCostCenters()
        {
            var errMsg = string.Empty;
            var clientsDataTable = SharedObjects.Functions.BuildIdIdListDatatable(mSelectedClients);
            var inputDataTablesDic = new Dictionary<string, DataTable>
            {
                { "@ClientIDs", clientsDataTable },
            };
            var parmSqlPairs = new System.Collections.Generic.List<OleDbParameter>().ToArray();

            if (!mlocaldt.ExecuteSPFillWithTableInputs(
                                inputDataTablesDic,
                                parmSqlPairs,
                                "[MCB_LoadCostCentersByClients]",
                                "CC",
                                ref mDSBillingItemTemplate, ref errMsg))
            {
                throw new DataException(errMsg);
            }
        }

        /// <summary>
        /// Fills "BRI" with one row per selected client built from the template, then makes sure
        /// the CostCenter and GLAccount columns exist so that later code can write to them.
        /// </summary>
        private void LoadClientsToPropagate()
        {
            var errMsg = "";
            var parmSqlPairs = (OleDbParameter[])new System.Collections.ArrayList
            {
                 BuildParam.BuildParam(OleDbType.Integer, mBillingItemTemplate.BillingItemID, "@BillingItemTemplateId", ParameterDirection.Input),
            }.ToArray(typeof(OleDbParameter));
            var clientsDataTable = SharedObjects.Functions.BuildIdIdListDatatable(mSelectedClients);
            var inputDataTablesDic = new Dictionary<string, DataTable>
            {
                { "@ClientIDs", clientsDataTable },
            };

            if (!mlocaldt.ExecuteSPFillWithTableInputs(
                                inputDataTablesDic,
                                parmSqlPairs,
                                "[MCB_LoadBillingItemTemplatePropagation]",
                                "BRI",
                                ref mDSBillingItemTemplate, ref errMsg))
            {
                throw new DataException(errMsg);
            }

            if (!mDSBillingItemTemplate.Tables["BRI"].Columns.Contains("CostCenter"))
            {
                mDSBillingItemTemplate.Tables["BRI"]
                    .Columns.Add("CostCenter", typeof(string));
            }

            if (!mDSBillingItemTemplate.Tables["BRI"].Columns.Contains("GLAccount"))
            {
                mDSBillingItemTemplate.Tables["BRI"]
                    .Columns.Add("GLAccount", typeof(string));
            }
        }

        /// <summary>
        /// Colours the two account cells. GLAccount is red when it holds "Select" or nothing, which
        /// must be fixed. CostCenter is orange when it is "0" or empty while the client does have
        /// cost centers, which needs review only.
        /// </summary>
        private void gvItems_CustomDrawCell(object sender, DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs e)
        {
            if (e.Column.FieldName == "GLAccount")
            {
                object value = (sender as DevExpress.XtraGrid.Views.Grid.GridView).GetRowCellValue(e.RowHandle, "GLAccount");
                if (value != null &&
                    (value.ToString() == "Select" || string.IsNullOrEmpty(value.ToString())))
                {
                    // SetCellColor calls DefaultDraw, so the cell is drawn at once with the
                    // changed colours.
                    SetCellColor(e, Color.Red);
                }
                else if (e.Appearance.BackColor == Color.Red)
                {
                    SetRegularAppearance(e);
                }
            }
            if (e.Column.FieldName == "CostCenter")
            {
                GridView view = sender as GridView;
                object value = view.GetRowCellValue(e.RowHandle, "CostCenter");
                object clientId = view.GetRowCellValue(e.RowHandle, "ClientID");
                var costCenters = mDSBillingItemTemplate.Tables["CC"].Select(string.Format("ClientID = {0}", clientId));

                // Example: a row with CostCenter "0" for a client with two "CC" rows turns orange;
                // the same row for a client with no "CC" rows stays uncoloured.
                if (value != null && (value.ToString() == "0" || string.IsNullOrEmpty(value.ToString())) && costCenters.Length > 0)
                {
                    SetCellColor(e, Color.Orange);
                }
                else if (e.Appearance.BackColor == Color.Orange)
                {
                    SetRegularAppearance(e);
                }
            }
        }

        /// <summary>
        /// Paints white text on the given background and draws the cell immediately.
        /// </summary>
        private static void SetCellColor(DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs e, Color color)
        {
            e.Appearance.BackColor = color;
            e.Appearance.ForeColor = Color.White;
            e.DefaultDraw();
        }

        /// <summary>
        /// Restores the default appearance and draws the cell immediately.
        /// </summary>
        private static void SetRegularAppearance(DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs e)
        {
            e.Appearance.Reset();
            e.DefaultDraw();
        }

        /// <summary>
        /// Gives GLAccount and CostCenter cells a lookup limited to the row's own client, so a
        /// client can only be given its own accounts and cost centers.
        /// </summary>
        private void gvItems_CustomRowCellEdit(object sender, DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs e)
        {
            RepositoryItemLookUpEdit glLookUpEdit = e.RepositoryItem as RepositoryItemLookUpEdit;

            // An item that is already a lookup with a data source is kept as it is.
            if (glLookUpEdit != null && glLookUpEdit.DataSource != null)
                return;

            object clientId = (sender as DevExpress.XtraGrid.Views.Grid.GridView)
                .GetRowCellValue(e.RowHandle, "ClientID");

            switch (e.Column.FieldName)
            {
                case "GLAccount":
                    // Clone copies only the schema; the client's rows are then copied in with
                    // ImportRow, so the lookup's table holds only this client's accounts.
                    var dtGLAccounts = mDSBillingItemTemplate.Tables["GL"].Clone();
                    var glFilteredRows = mDSBillingItemTemplate.Tables["GL"]
                        .Select(string.Format("ClientID = {0}", clientId));

                    if (glFilteredRows.Any())
                    {
                        foreach (var dr in glFilteredRows)
                        {
                            dtGLAccounts.ImportRow(dr);
                        }

                        glLookUpEdit = new RepositoryItemLookUpEdit()
                        {
                            DataSource = dtGLAccounts,
                            DisplayMember = "Account",
                            ValueMember = "AccountID"
                        };

                        // PopulateColumns creates one dropdown column per data column; every
                        // column except the display member is then hidden, leaving only the
                        // account name in the list.
                        glLookUpEdit.PopulateColumns();

                        foreach (LookUpColumnInfo glColumnInfo in glLookUpEdit.Columns)
                        {
                            if (glColumnInfo.FieldName != glLookUpEdit.DisplayMember)
                            {
                                glColumnInfo.Visible = false;
                            }
                        }

                        glLookUpEdit.ShowHeader = false;
                        glLookUpEdit.ShowFooter = false;
                        e.RepositoryItem = glLookUpEdit;
                    }
                    else
                    {
                        // A client with no expense GL account gets a read-only text cell whose
                        // null text tells the user to create one first.
                        e.RepositoryItem = new RepositoryItemTextEdit()
                        {
                            NullText = "You need to create an Expense GL Account for this client.",
                            ReadOnly = true,
                        };
                    }
                    break;

                case "CostCenter":
                    // Built like the GL lookup, but with no fallback: a client without cost
                    // centers gets an empty dropdown.
                    var dt = mDSBillingItemTemplate.Tables["CC"].Clone();
                    var filteredRows = mDSBillingItemTemplate.Tables["CC"]
                        .Select(string.Format("ClientID = {0}", clientId));

                    foreach (var dr in filteredRows)
                    {
                        dt.ImportRow(dr);
                    }

                    var filteredCCLookUpEdit = new RepositoryItemLookUpEdit()
                    {
                        DataSource = dt,
                        DisplayMember = "CostCenterName",
                        ValueMember = "CostCenterID"
                    };

                    filteredCCLookUpEdit.PopulateColumns();

                    foreach (LookUpColumnInfo columnInfo in filteredCCLookUpEdit.Columns)
                    {
                        if (columnInfo.FieldName != filteredCCLookUpEdit.DisplayMember)
                        {
                            columnInfo.Visible = false;
                        }
                    }

                    filteredCCLookUpEdit.ShowHeader = false;
                    filteredCCLookUpEdit.ShowFooter = false;

                    e.RepositoryItem = filteredCCLookUpEdit;
                    break;
            }
        }

        /// <summary>
        /// Decides which cells may be edited. The names in editableColumns can always be edited.
        /// BillingAmount may be edited only on "Fixed Amount" rows, and AmountPer and Quantity only
        /// on other rows. Every other column is refused.
        /// </summary>
        private void gvItems_ShowingEditor(object sender, CancelEventArgs e)
        {
            // Despite its name, this holds the focused column's field name.
            var row = (sender as DevExpress.XtraGrid.Views.Grid.GridView).FocusedColumn.FieldName;
            var editableColumns = new List<string> { "StartDate", "EndDate", "Description", "BillingItemName", "GLAccount", "CostCenter" };
            if (!editableColumns.Contains(row))
            {
                var amountColumns = new List<string> { "BillingAmount", "AmountPer", "Quantity" };
                if (!amountColumns.Contains(row))
                {
                    e.Cancel = true;
                    return;
                }

                // When no data row is focused, the amount columns are left editable.
                var currentRow = gvItems.GetDataRow(gvItems.FocusedRowHandle);
                if (currentRow != null)
                {
                    // Example: CalcType "Amount Per Item" gives index 1, so the row is not fixed
                    // and only AmountPer and Quantity pass the check below.
                    var isFixedAmountType = mCalcTypes.IndexOf(currentRow.FieldOrDefault<string>("CalcType")) == 0;
                    var fixedAmountColumns = new HashSet<string> { "BillingAmount" };
                    var amountPerColumns = new HashSet<string> { "AmountPer", "Quantity" };

                    if (!((isFixedAmountType && fixedAmountColumns.Contains(row)) || (!isFixedAmountType && amountPerColumns.Contains(row))))
                    {
                        e.Cancel = true;
                    }
                }
            }
        }

        /// <summary>
        /// Keeps the amount fields consistent after any edit. A fixed-amount row has AmountPer and
        /// Quantity set to zero; any other row has BillingAmount recomputed from them.
        /// </summary>
        private void gvItems_CellValueChanged(object sender, DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs e)
        {
            var r = gvItems.GetDataRow(e.RowHandle);
            
            if (r != null)
            {
                if (mCalcTypes.IndexOf(r.FieldOrDefault<string>("CalcType")) == 0)
                {
                    r["AmountPer"] = 0d;
                    r["Quantity"] = 0;
                    return;
                }

                // BillingAmount = AmountPer × Quantity, with negative quantities counted as zero:
                // 2.50 × 4 gives 10.00, and 2.50 × -3 gives 0. Both fields must hold text that
                // decimal.Parse accepts.
                r["BillingAmount"] = decimal.Parse(r["AmountPer"].ToString()) * Math.Max(0, decimal.Parse(r["Quantity"].ToString()));
            }
        }
        
        private void btnCancel_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
        }

        /// <summary>
        /// Runs the whole load off the UI thread while the wait form is shown.
        /// </summary>
        private void bwLoadItems_DoWork(object sender, DoWorkEventArgs e)
        {
            LoadPropagationData();
        }

        /// <summary>
        /// Disposing the wait form ends the ShowDialog call that is blocking the constructor.
        /// </summary>
        private void bwLoadItems_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            mfw.Dispose();
            mfw = null;
        }

        /// <summary>
        /// Builds one parameter set per grid row and then calls [MCB_PropagateBillingItemTemplate]
        /// once per set. Every row is checked before any call is made, so a missing GL account on
        /// any row stops the run before anything is posted.
        /// </summary>
        private void bwPostItems_DoWork(object sender, DoWorkEventArgs e)
        {
            try
            {
                List<string> errors = new List<string>();
                var parmSqlPairs = new List<OleDbParameter[]>();

                // Walks rows in view order; IsDataRow skips group rows.
                for (int i = 0; i < gvItems.RowCount; i++)
                {
                    if (gvItems.IsDataRow(i))
                    {
                        string clientName = (string)gvItems.GetRowCellValue(i, "ClientName");
                        object glAccountValue = gvItems.GetRowCellValue(i, "GLAccount");

                        // GLAccount must parse as an integer account ID; "Select" or an empty
                        // value fails here.
                        if (glAccountValue == null || !int.TryParse(glAccountValue.ToString(), out int glAccountID))
                        {
                            MessageBox.Show(
                                $"Propagation cannot be done until you select a valid GL Account for the client '{clientName}'.",
                                "Warning",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning);
                            // Tells the completion handler that posting stopped, so the dialog
                            // stays open.
                            isPropagationCancelled = true;
                            return;
                        }

                        object costCenterValue = gvItems.GetRowCellValue(i, "CostCenter");
                        // Cost center "0" parses and is sent as 0; only text that is not an
                        // integer throws here.
                        if (costCenterValue == null || !int.TryParse(costCenterValue.ToString(), out int costCenterID))
                        {
                            throw new InvalidCastException("The value in the CostCenter column is not valid.");
                        }

                        // These unboxing casts need the exact column types: decimal for the
                        // amounts, int for the IDs, DateTime for the dates. A null or differently
                        // typed value throws and ends the run before any procedure call.
                        var clientID = (int)gvItems.GetRowCellValue(i, "ClientID");
                        var templateID = mBillingItemTemplate.BillingItemID;
                        var userID = mlocaldt.GetUsrRefID();
                        var billingAmount = (decimal)gvItems.GetRowCellValue(i, "BillingAmount");
                        var amountPer = (decimal)gvItems.GetRowCellValue(i, "AmountPer");
                        var quantity = (decimal)gvItems.GetRowCellValue(i, "Quantity");
                        var floor = (decimal)gvItems.GetRowCellValue(i, "Floor");
                        var description = (string)gvItems.GetRowCellValue(i, "Description");
                        var billingTypeID = (int)gvItems.GetRowCellValue(i, "BillingTypeID");
                        // Sends the calc type's position in mCalcTypes, 0 or 1, as @CalcType.
                        var calcType = mCalcTypes.IndexOf((string)gvItems.GetRowCellValue(i, "CalcType"));
                        var billingItemName = (string)gvItems.GetRowCellValue(i, "BillingItemName");
                        var postingCodeId = (int)gvItems.GetRowCellValue(i, "ApPostingCodeId");
                        var startDate = (DateTime)gvItems.GetRowCellValue(i, "StartDate");
                        var endDate = (DateTime)gvItems.GetRowCellValue(i, "EndDate");

                        var parmsql = (OleDbParameter[])new System.Collections.ArrayList
                        {
                            BuildParam.BuildParam(OleDbType.BigInt, clientID, "@ClientID", ParameterDirection.Input),
                            BuildParam.BuildParam(OleDbType.BigInt, templateID, "@BillingItemID", ParameterDirection.Input),
                            BuildParam.BuildParam(OleDbType.Integer, userID, "@UserID", ParameterDirection.Input),
                            BuildParam.BuildParam(OleDbType.BigInt, glAccountID, "@GLAccountID", ParameterDirection.Input),
                            BuildParam.BuildParam(OleDbType.Decimal, billingAmount, "@Amount", ParameterDirection.Input),
                            BuildParam.BuildParam(OleDbType.Decimal, amountPer, "@AmountPer", ParameterDirection.Input),
                            BuildParam.BuildParam(OleDbType.Decimal, quantity, "@Quantity", ParameterDirection.Input),
                            BuildParam.BuildParam(OleDbType.Decimal, floor, "@Floor", ParameterDirection.Input),
                            BuildParam.BuildParam(OleDbType.VarChar, description, "@Description", ParameterDirection.Input),
                            BuildParam.BuildParam(OleDbType.Integer, billingTypeID, "@BillingTypeID", ParameterDirection.Input),
                            BuildParam.BuildParam(OleDbType.Integer, calcType, "@CalcType", ParameterDirection.Input),
                            BuildParam.BuildParam(OleDbType.VarChar, billingItemName, "@BillingItemName", ParameterDirection.Input),
                            BuildParam.BuildParam(OleDbType.BigInt, costCenterID, "@CostCenterID", ParameterDirection.Input),
                            BuildParam.BuildParam(OleDbType.Integer, postingCodeId, "@PostingCodeId", ParameterDirection.Input),
                            BuildParam.BuildParam(OleDbType.Date, startDate, "@StartDate", ParameterDirection.Input),
                            BuildParam.BuildParam(OleDbType.Date, endDate, "@EndDate", ParameterDirection.Input),
                        }.ToArray(typeof(OleDbParameter));
                        parmSqlPairs.Add(parmsql);
                    }
                }

                // Each row is posted separately; a failed row adds its message and the remaining
                // rows are still posted.
                foreach (var parmSql in parmSqlPairs)
                {
                    var sqlParmetros = parmSql;
                    var errMsg = "";
                    if (!mlocaldt.ExecuteSP("[MCB_PropagateBillingItemTemplate]", ref sqlParmetros, ref errMsg))
                    {
                        errors.Add(errMsg);
                    }
                }

                // All procedure errors are shown together, one per line, in a single message.
                if (errors.Any())
                {
                    MessageBox.Show(
                        $"There were the following errors: {string.Join(Environment.NewLine, errors)}",
                        "Errors",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Error);
                }
            }
            catch (Exception ex)
            {
                // Any exception is rethrown as a DataException that carries only the original
                // message.
                throw new DataException(ex.Message);
            }
        }

        /// <summary>
        /// Refuses to start while any GLAccount cell is red, then resets the stop flag and runs the
        /// post worker behind the modal wait form.
        /// </summary>
        private void btnSave_Click(object sender, EventArgs e)
        {
            if (!TableIsValid())
            {
                MessageBox.Show("Complete the colored cells before propagation.",
                        "Error",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Error);

                return;
            }

            isPropagationCancelled = false;
            // Started before the modal wait form is shown, because ShowDialog blocks here until
            // the worker's completion handler disposes it.
            bwPostItems.RunWorkerAsync();
            mfw = new frmWait();
            ShowLoadingForm();
        }

        /// <summary>
        /// True only when no row's GLAccount is "Select" or empty, matching the red cells. Orange
        /// cost center cells are allowed to pass.
        /// </summary>
        private bool TableIsValid()
        {
            for (int i = 0; i < gvItems.RowCount; ++i)
            {
                // The pattern match skips group rows, which are not DataRowView objects.
                if (gvItems.GetRow(i) is DataRowView dr)
                {
                    // A DBNull value gives an empty string from ToString, so a row with no GL
                    // account also fails this check.
                    object glAccountValue = dr.Row["GLAccount"];
                    if (glAccountValue != null &&
                        (glAccountValue.ToString() == "Select" || string.IsNullOrEmpty(glAccountValue.ToString())))
                    {
                        return false;
                    }
                }
            }
            return true;
        }

        /// <summary>
        /// Closes the wait form. When posting was not stopped, it reports success and closes the
        /// dialog with OK. Otherwise it clears the flag so the user can fix the row and propagate
        /// again.
        /// </summary>
        private void bwPostItems_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            mfw.Dispose();
            mfw = null;

            if (!isPropagationCancelled)
            {
                MessageBox.Show("Propagation completed correctly.", "Completed", MessageBoxButtons.OK, MessageBoxIcon.Information);
                this.DialogResult = DialogResult.OK;
            }
            else
            {
                isPropagationCancelled = false;
            }
        }

        /// <summary>
        /// Shown after the form appears, so that the colour legend is visible over the loaded grid.
        /// </summary>
        protected override void OnShown(EventArgs e)
        {
            base.OnShown(e);
            MessageBox.Show(
                "Items highlighted in orange should be reviewed before propagation, and items highlighted in red must be fixed before propagation.",
                "Information",
                MessageBoxButtons.OK,
                MessageBoxIcon.Information);
        }
    }
}
