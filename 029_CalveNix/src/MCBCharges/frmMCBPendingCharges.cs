/*
 * Shows charges in a filterable grid and lets the user move checked charges between review states
 * or cancel them. The constructor keeps the caller's data handle and opens a second handle on the
 * same connection details. On Load, the four lookup filters and the date range are filled while
 * isLoading is raised, so their change events skip querying; LoadCharges then runs once. Every
 * later filter or date change reruns LoadCharges, which rebuilds the grid from the stored
 * procedure and adds an unchecked "selected" column. Checkbox edits, header clicks and cell
 * changes feed SetActionButtonsAvailability, and the action buttons go through
 * UpdateSelectedChargeStatus, which saves, sets chargesUpdated and reloads.
 */
#region Usings
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Drawing;
using System.Windows.Forms;
using MCBClasses;
using MCBClasses.MCBCharges;
using CaliberData;
using Common_Objects;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Mask;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using AlmeVo;
using SharedObjects;
using Enums = AlmeVo.Enums;
using Functions = SharedObjects.Functions;
using Usr = SharedObjects.Usr;
#endregion

namespace CalveNix.MCBCharges
{
    public partial class frmMCBPendingCharges : XtraForm
    {
        #region Init

        /// <summary>
        /// Handle built in the constructor from dt's connection string, URL, connection type and
        /// the user; every stored-procedure call in this form goes through it.
        /// </summary>
        private CaliberData.Data mlocaldt;
        /// <summary>
        /// Caller's handle, used here only to hand connection details to the charge object and the
        /// edit form opened on double-click.
        /// </summary>
        private readonly CaliberData.Data dt;
        private Usr musr;
        private readonly DataCore.Clients mClients;
        /// <summary>
        /// Raised by the Load handler while the filter controls get their default values.
        /// LoadCharges returns at once while it is true, so the EditValueChanged events fired by
        /// those defaults do not each start a query.
        /// </summary>
        private bool isLoading = false;
        /// <summary>
        /// Set to true after each successful status update and never reset in this form, so a
        /// caller can check after closing whether anything was saved.
        /// </summary>
        public bool chargesUpdated = false;

        public frmMCBPendingCharges(CaliberData.Data dt, Usr usr, DataCore.Clients clients)
        {
            InitializeComponent();
            Icon = SharedObjects.Globals.Favicon;
            mlocaldt = new CaliberData.Data(dt.ConnectionString, dt.URL, dt.ConnectionType, usr);
            this.dt = dt;
            musr = usr;
            mClients = clients;
        }

        #endregion

        #region Load Methods

        /// <summary>
        /// Method <c>LoadDates</c> LoadDates
        /// </summary>
        private void LoadDates()
        {
            // Both pickers are capped at 23:59:59 today, so no future date can be picked but the
            // whole of today stays selectable.
            deDateInitRange.Properties.MaxValue = DateTime.Today.AddHours(23).AddMinutes(59).AddSeconds(59);
            deDateEndRange.Properties.MaxValue = DateTime.Today.AddHours(23).AddMinutes(59).AddSeconds(59);
            // The default window is the last 45 days. Setting the start date fires
            // deDatesRange_EditValueChanged, which updates the end picker's minimum, but the query
            // is skipped because isLoading is true.
            deDateInitRange.DateTime = DateTime.Now.AddDays(-45);
            deDateEndRange.DateTime = DateTime.Now;
        }
        private void LoadEmployees()
        {
            string strqry = "";
            DataSet dsEmployees = new DataSet();
            string strSqlCommand = "dbo.[LoadAllEmployees]";
            // On failure, the text that ExecuteSPFill left in strqry is shown and the users lookup
            // is left without a data source.
            if (!mlocaldt.ExecuteSPFill(strSqlCommand, "Employees", ref dsEmployees, ref strqry))
            {
                MessageBox.Show(strqry, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }

            // Clone copies only the schema, so the synthetic "All" row can be added first and the
            // real rows imported after it, keeping "All" at the top. Active and HasInvoices must
            // exist in the procedure's result, or assigning them throws.
            DataTable destinationDt = dsEmployees.Tables["Employees"].Clone();
            DataRow newRowAll = destinationDt.NewRow();
            newRowAll["EmployeeID"] = 0;
            newRowAll["FullName"] = "All";
            newRowAll["Active"] = true;
            newRowAll["HasInvoices"] = 0;
            destinationDt.Rows.Add(newRowAll);

            foreach (DataRow row in dsEmployees.Tables["Employees"].Rows)
                destinationDt.ImportRow(row);

            cmbUsers.Properties.DataSource = destinationDt;
            cmbUsers.Properties.DisplayMember = "FullName";
            cmbUsers.Properties.ValueMember = "EmployeeID";
            cmbUsers.Properties.PopulateColumns();
            // Only FullName shows in the drop-down; EmployeeID is still what EditValue holds.
            foreach (LookUpColumnInfo col in cmbUsers.Properties.Columns)
            {
                col.Visible = (col.FieldName == "FullName");
            }
            cmbUsers.Properties.ShowHeader = false;
            cmbUsers.Properties.ShowFooter = false;
            // 0 selects the "All" row, and LoadCharges passes that 0 as @UserID.
            cmbUsers.EditValue = 0;
        }
        private void LoadClients()
        {
            cmbClients.Properties.DataSource = null;
            var dt = new DataTable();
            dt.Columns.Add(new DataColumn("ClientID", typeof(int)));
            dt.Columns.Add(new DataColumn("Name", typeof(string)));
            dt.AcceptChanges();

            var newRowAll = dt.NewRow();
            newRowAll["ClientID"] = 0;
            newRowAll["Name"] = "All";
            dt.Rows.Add(newRowAll);

            // Inactive clients and clients whose main module is MODULE_CELLS are left out of the
            // filter list.
            foreach (Client client in mClients)
            {
                if (!client.IsActive || client.MainModule == Enums.CaliberMainModules.MODULE_CELLS) 
                    continue;
                
                var newRow = dt.NewRow();
                newRow["ClientID"] = client.ClientID;
                newRow["Name"] = client.Name;
                dt.Rows.Add(newRow);
            }
            dt.AcceptChanges();
            cmbClients.Properties.DataSource = dt;
            cmbClients.Properties.DisplayMember = "Name";
            cmbClients.Properties.ValueMember = "ClientID";
            cmbClients.Properties.PopulateColumns();
            cmbClients.Properties.ShowHeader = false;
            cmbClients.Properties.ShowFooter = false;
            foreach (LookUpColumnInfo col in cmbClients.Properties.Columns)
            {
                col.Visible = (col.FieldName == "Name");
            }
            cmbClients.EditValue = 0;
        }
        private void LoadBillingTypes()
        {
            string strqry = "";
            DataSet dsBillingTypes = new DataSet();
            string strSqlCommand = "dbo.[MCB_LoadBillingTypes]";
            if (!mlocaldt.ExecuteSPFill(strSqlCommand, "BillingTypes", ref dsBillingTypes, ref strqry))
            {
                MessageBox.Show(strqry, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }

            // Same clone-and-prepend pattern as the employees lookup, with "All" mapped to
            // BillingTypeID 0.
            DataTable destinationDt = dsBillingTypes.Tables["BillingTypes"].Clone();
            DataRow newRowAll = destinationDt.NewRow();
            newRowAll["BillingTypeID"] = 0;
            newRowAll["BillingTypeName"] = "All";

            destinationDt.Rows.Add(newRowAll);
            foreach (DataRow row in dsBillingTypes.Tables["BillingTypes"].Rows)
                destinationDt.ImportRow(row);

            cmbBillingTypes.Properties.DataSource = destinationDt;
            cmbBillingTypes.Properties.DisplayMember = "BillingTypeName";
            cmbBillingTypes.Properties.ValueMember = "BillingTypeID";
            cmbBillingTypes.Properties.PopulateColumns();
            foreach (LookUpColumnInfo col in cmbBillingTypes.Properties.Columns)
            {
                col.Visible = (col.FieldName == "BillingTypeName");
            }
            cmbBillingTypes.Properties.ShowHeader = false;
            cmbBillingTypes.Properties.ShowFooter = false;
            cmbBillingTypes.EditValue = 0;
        }
        private void LoadStatusOptions()
        {
            var statusOptions = new DataTable();
            statusOptions.Columns.Add("ID", typeof(int));
            statusOptions.Columns.Add("Status", typeof(string));

            // "All" is keyed -1 here, unlike the other lookups' 0, so it cannot clash with an enum
            // member whose value is 0.
            statusOptions.Rows.Add(-1, "All");

            foreach (Enums.MCBChargeStatus status in Enum.GetValues(typeof(Enums.MCBChargeStatus)))
            {
                // One row per MCBChargeStatus member, keyed by its integer value and labelled with
                // its description text.
                statusOptions.Rows.Add((int)status, CommonFunctions.GetEnumDescription((System.Enum)status));
            }

            cmbStatus.Properties.DataSource = statusOptions;
            cmbStatus.Properties.DisplayMember = "Status";
            cmbStatus.Properties.ValueMember = "ID";

            cmbStatus.Properties.PopulateColumns();
            cmbStatus.Properties.ShowHeader = false;
            cmbStatus.Properties.ShowFooter = false;

            if (cmbStatus.Properties.Columns["ID"] != null)
                cmbStatus.Properties.Columns["ID"].Visible = false;

            // The start value is 0, not the -1 "All" row, so the first load filters on the enum
            // member whose value is 0, if there is one.
            cmbStatus.EditValue = 0;
        }
        private void LoadCharges()
        {
            // Skips the query while Load is still filling the filters.
            if (isLoading)
            {
                return;
            }
            var strqry = "";
            var ds1 = new DataSet();

            var chargeID = 0;

            // A null EditValue falls back to the lookups' "All" keys: 0 for client, user and
            // billing type, and -1 for status.
            var clientID =
               (cmbClients.EditValue != null) ? Convert.ToInt32(cmbClients.EditValue) : 0;

            var statusID =
                (cmbStatus.EditValue != null) ? Convert.ToInt32(cmbStatus.EditValue) : -1;

            var userID =
                (cmbUsers.EditValue != null) ? Convert.ToInt32(cmbUsers.EditValue) : 0;

            var billingTypeId =
                (cmbStatus.EditValue != null) ? Convert.ToInt32(cmbBillingTypes.EditValue) : 0;

            // An empty picker falls back to the same 45-day window that LoadDates sets.
            var dateInit = (deDateInitRange.EditValue != null)
                ? Convert.ToDateTime(deDateInitRange.EditValue)
                : DateTime.Now.AddDays(-45);
            var dateEnd = (deDateEndRange.EditValue != null)
                ? Convert.ToDateTime(deDateEndRange.EditValue)
                : DateTime.Now;

            // @ChargeID is always 0 from this form; the other values come straight from the
            // filters.
            OleDbParameter[] param =
            {
                BuildParam.BuildParam(OleDbType.Integer, chargeID, "@ChargeID"),
                BuildParam.BuildParam(OleDbType.Integer, clientID, "@ClientId"),
                BuildParam.BuildParam(OleDbType.Integer, billingTypeId, "@BillingTypeID"),
                BuildParam.BuildParam(OleDbType.Integer, userID, "@UserID"),
                BuildParam.BuildParam(OleDbType.Integer, statusID, "@Status"),

                BuildParam.BuildParam(OleDbType.Date, dateInit, "@DateInit"),
                BuildParam.BuildParam(OleDbType.Date, dateEnd, "@DateEnd")
            };

            if (!mlocaldt.ExecuteSPFill("dbo.[MCB_GetCharges]", ref param, "Charges", ref ds1, ref strqry))
            {
                MessageBox.Show(strqry, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }

            // Each load adds a new checkbox editor to the grid's repository. The previous one is
            // removed and disposed before the columns are cleared, so editors do not pile up
            // across reloads.
            var oldCheckBox = gvItems.Columns["selected"]?.ColumnEdit;
            if (oldCheckBox != null)
            {
                dgItems.RepositoryItems.Remove(oldCheckBox);
                oldCheckBox.Dispose();
            }
            gvItems.Columns.Clear();
            // Clearing the columns lets the grid build them again from the new table, which
            // AddCustomColumn has already extended with the "selected" column.
            dgItems.DataSource = AddCustomColumn(ds1.Tables["Charges"]);

            // Only these fields are shown. The rest, including ChargeId, StatusId and the ID
            // columns read on double-click, stay in the row data but are hidden and kept out of
            // the customization form.
            var columnsToShow = new List<string>
            {
                "selected", "ClientName", "ChargedBy", "DateCreated", "BillingItemName", "AmountPer","Quantity", "Floor", "TotalAmount", "Status", "Notes", "CancellationReason"
            };
            var checkboxSize = 40;
            foreach (GridColumn col in gvItems.Columns)
            {
                // Every column is made read-only here; "selected" is the one column made editable
                // again below.
                col.OptionsColumn.AllowEdit = false;
                if (!columnsToShow.Contains(col.FieldName))
                {
                    col.Visible = false;
                    col.OptionsColumn.ShowInCustomizationForm = false;
                }
                if (col.FieldName == "selected")
                {
                    col.OptionsColumn.AllowEdit = true;
                    col.Caption = "   ✔  ";
                    col.MaxWidth = checkboxSize;
                    col.Width = checkboxSize;
                    col.MinWidth = checkboxSize;
                    col.OptionsColumn.AllowSort = DefaultBoolean.False;
                    var itemCheckBox = new RepositoryItemCheckEdit
                    {
                        ValueChecked = true,
                        ValueUnchecked = false
                    };
                    // The handler runs while the editor is still open, before its value reaches
                    // the row.
                    itemCheckBox.EditValueChanged += SelectedCheckboxChanged;
                    col.ColumnEdit = itemCheckBox;
                    dgItems.RepositoryItems.Add(itemCheckBox);
                }
            }

            // Removing the handler before adding it keeps exactly one subscription, although
            // LoadCharges runs many times.
            gvItems.CustomRowCellEdit -= GvItems_CustomRowCellEdit;
            gvItems.CustomRowCellEdit += GvItems_CustomRowCellEdit;
            gvItems.BestFitColumns();
            // All fresh rows are unchecked, so this disables the three status buttons and resets
            // the count to 0.
            SetActionButtonsAvailability();
        }

        /// <summary>
        /// Scans the bound table. A checked PendingReview row enables Ready to Post and Cancel, and
        /// a checked ReadyToPost row enables Pending Review and Cancel; checked rows of other
        /// statuses only add to the count. For example, one PendingReview and one ReadyToPost row
        /// checked turns all three buttons on and shows 2.
        /// </summary>
        public void SetActionButtonsAvailability()
        {
            bool canApprove = false;
            bool canMoveToPending = false;
            bool canCancel = false;
            int totalCheckedRows = 0;

            // If the grid is not yet bound to a DataTable, all three buttons stay disabled and the
            // count shows 0.
            if (dgItems.DataSource is DataTable chargesTable)
            {
                foreach (DataRow row in chargesTable.Rows)
                {
                    if (row["selected"] != DBNull.Value && Convert.ToBoolean(row["selected"]))
                    {
                        int status = Convert.ToInt32(row["StatusId"]);
                        totalCheckedRows++;

                        if (status == (int) Enums.MCBChargeStatus.PendingReview)
                        {
                            canApprove = true;
                            canCancel = true;
                        }
                        else if (status == (int) Enums.MCBChargeStatus.ReadyToPost)
                        {
                            canMoveToPending = true;
                            canCancel = true;
                        }
                    }
                }
            }

            btnReadyToPost.Enabled = canApprove;
            btnPendingReview.Enabled = canMoveToPending;
            btnCancel.Enabled = canCancel;
            lblTotalItemsSelected.Text = totalCheckedRows.ToString();
        }
        
        /// <summary>
        /// Sends only the checked rows whose status differs from newStatus; if none remain, it
        /// warns and makes no database call. On success it sets chargesUpdated and reloads, which
        /// clears every check. On failure the checks stay, so the user can retry.
        /// </summary>
        private void UpdateSelectedChargeStatus(int newStatus, string cancellationReason = "")
        {
            string errorMessage = string.Empty;
            List<int> chargeIds = GetSelectedChargeIds(newStatus);
            if (chargeIds.Count == 0)
            {
                MessageBox.Show("Make sure you're not trying to update to the current statuses before continue.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            // The IDs travel as the table input @ChargesIds, with the acting user, target status
            // and reason passed as scalar parameters.
            var chargesIdDt = Functions.BuildIdIdListDatatable(chargeIds);
            
            var tableInputs = new Dictionary<string, DataTable>
            {
                { "@ChargesIds", chargesIdDt }
            };
            OleDbParameter[] param =
            {
                BuildParam.BuildParam(OleDbType.Integer, musr.RefID, "@UserId"),
                BuildParam.BuildParam(OleDbType.Integer, newStatus, "@Status"),
                BuildParam.BuildParam(OleDbType.LongVarChar, cancellationReason, "@CancellationReason")

            };
            if (!mlocaldt.ExecuteSPWithTableInputs(tableInputs, ref param, "dbo.MCB_UpdateChargesStatus", ref errorMessage))
            {
                MessageBox.Show("Failed to update charges: " + errorMessage, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            MessageBox.Show("Updated successfully!", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information);
            chargesUpdated = true;
            LoadCharges();
        }
        
        /// <summary>
        /// Walks the view's row handles from 0 to RowCount-1. For example, if the checked rows are
        /// ReadyToPost and PendingReview and the target is ReadyToPost, only the PendingReview
        /// charge's ID is returned.
        /// </summary>
        private List<int> GetSelectedChargeIds(int newStatus)
        {
            var chargeIds = new List<int>();

            for (int rowHandle = 0; rowHandle < gvItems.RowCount; rowHandle++)
            {
                bool isSelected = Convert.ToBoolean(gvItems.GetRowCellValue(rowHandle, "selected"));
                if (!isSelected) continue;
                int chargeId = Convert.ToInt32(gvItems.GetRowCellValue(rowHandle, "ChargeId"));
                int currentChargeStatus = Convert.ToInt32(gvItems.GetRowCellValue(rowHandle, "StatusId"));
                
                if (newStatus == currentChargeStatus) continue;
                chargeIds.Add(chargeId);
            }

            return chargeIds;
        }
        
        /// <summary>
        /// Called for each cell the grid shows or edits. For "selected" cells in rows with StatusId
        /// 2 or 3, it swaps in a read-only checkbox so those rows cannot be checked in place. Other
        /// rows keep the column's editor, which is wired to SelectedCheckboxChanged.
        /// </summary>
        private void GvItems_CustomRowCellEdit(object sender, CustomRowCellEditEventArgs e)
        {
            if (e.Column.FieldName != "selected") return;

            int status = Convert.ToInt32(gvItems.GetRowCellValue(e.RowHandle, "StatusId"));

            // Disable checkbox if status is 2 or Cancelled (3)
            if (status == 2 || status == 3)
            {
                var disabledCheckbox = new RepositoryItemCheckEdit
                {
                    ReadOnly = true,
                    ValueChecked = true,
                    ValueUnchecked = false
                };

                e.RepositoryItem = disabledCheckbox;
            }
        }
        
        /// <summary>
        /// Works on a copy, so the procedure's table is left unchanged. Moving the column to
        /// ordinal 0 makes the grid show it first, and every row starts false, even if the result
        /// already had a "selected" column.
        /// </summary>
        private static DataTable AddCustomColumn(DataTable sourceDt)
        {
            DataTable dt = sourceDt.Copy();

            if (!dt.Columns.Contains("selected"))
                dt.Columns.Add("selected", typeof(bool));

            dt.Columns["selected"].SetOrdinal(0);

            foreach (DataRow row in dt.Rows)
                row["selected"] = false;

            return dt;
        }

        #endregion

        #region Events

        /// <summary>
        /// Treats the focused row as the one being edited.
        /// </summary>
        private void SelectedCheckboxChanged(object sender, EventArgs e)
        {
            // Capture the row being edited
            int rowHandle = gvItems.FocusedRowHandle;
            if (rowHandle < 0) return; // Exit if invalid row
            
            int status = Convert.ToInt32(gvItems.GetRowCellValue(rowHandle, "StatusId"));
            
            // Prevent selection for status 2 or Cancelled (3)
            if (status == 2 || status == 3)
            {
                // The value is forced back to unchecked; this change raises CellValueChanged,
                // whose handler recomputes the buttons.
                gvItems.SetRowCellValue(rowHandle, "selected", false);
                return;
            }
            // Both calls are needed so the new value reaches the DataTable, which
            // SetActionButtonsAvailability reads.
            gvItems.PostEditor(); // Commit the edit immediately
            gvItems.UpdateCurrentRow();
            
            SetActionButtonsAvailability();
        }

        /// <summary>
        /// The filters must be filled before LoadCharges reads their values. isLoading covers all
        /// five loaders, so only the final call queries.
        /// </summary>
        private void frmMCBPendingCharges_Load(object sender, EventArgs e)
        {
            isLoading = true;
            LoadEmployees();
            LoadClients();
            LoadBillingTypes();
            LoadStatusOptions();
            LoadDates();
            isLoading = false;
            
            LoadCharges();
        }
        /// <summary>
        /// Shared by both pickers. The end picker's minimum follows the start date so the end
        /// cannot be set earlier, then the list reloads.
        /// </summary>
        private void deDatesRange_EditValueChanged(object sender, EventArgs e)
        {
            deDateEndRange.Properties.MinValue = deDateInitRange.DateTime;
            LoadCharges();
        }
        
        private void gvItems_DoubleClick(object sender, EventArgs e)
        {
            int currentRow = gvItems.FocusedRowHandle;
            GridView gv = sender as GridView;
            Point pt = gv.GridControl.PointToClient(Control.MousePosition);
            // Double-clicks on a column header or edge are ignored, since those are for sorting or
            // resizing.
            GridHitInfo info = gv.CalcHitInfo(pt);
            if (info.HitTest == GridHitTest.Column || info.HitTest == GridHitTest.ColumnEdge)
            {
                return;
            }
            if (currentRow >= 0)
            {
                // Each of these fields is read by name from the focused row, so all of them must
                // be present in the MCB_GetCharges result, hidden or not.
                var charge = new MCBCharge(dt.ConnectionString, dt.URL, dt.ConnectionType, musr)
                {
                    ChargeId = Convert.ToInt32(gvItems.GetRowCellValue(currentRow, "ChargeId")),
                    ClientId = Convert.ToInt32(gvItems.GetRowCellValue(currentRow, "ClientID")),
                    BillingItemID = Convert.ToInt32(gvItems.GetRowCellValue(currentRow, "BillingItemID")),
                    Details = gvItems.GetRowCellValue(currentRow, "Notes")?.ToString(),
                    Amount = Convert.ToDecimal(gvItems.GetRowCellValue(currentRow, "Amount")),
                    AmountPer = Convert.ToDecimal(gvItems.GetRowCellValue(currentRow, "AmountPer")),
                    Quantity = Convert.ToInt32(gvItems.GetRowCellValue(currentRow, "Quantity")),
                    Floor = Convert.ToInt32(gvItems.GetRowCellValue(currentRow, "Floor")),
                    Status =(Enums.MCBChargeStatus)Convert.ToInt32(gvItems.GetRowCellValue(currentRow, "StatusId")),
                    CreatedBy = Convert.ToInt32(gvItems.GetRowCellValue(currentRow, "CreatedBy")),
                    ChargedBy = Convert.ToInt32(gvItems.GetRowCellValue(currentRow, "ChargedById")),
                };

                var frmEditCharge = new frmMCBCreateCharge(dt, musr, charge)
                {
                    StartPosition = FormStartPosition.CenterScreen
                };
                frmEditCharge.ShowDialog();

                // The list reloads only when the edit form reports a change.
                if (frmEditCharge.ChargeHasChanged())
                {
                    LoadCharges();
                }
                // A form shown with ShowDialog is not disposed when it closes, so it is released
                // here.
                frmEditCharge.Dispose();
            }
        }
        
        /// <summary>
        /// Shared by all four lookups, so any filter change queries again.
        /// </summary>
        private void cmb_EditValueChanged(object sender, EventArgs e)
        {
            LoadCharges();
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            Close();
        }
        
        /// <summary>
        /// A click on the "selected" header toggles all rows. The column's Tag holds the last
        /// state: on the first click it is null, so allowed rows become checked and Tag becomes
        /// true, and the next click clears them. LoadCharges creates new columns, which starts the
        /// toggle over.
        /// </summary>
        private void gvClients_Click(object sender, EventArgs e)
        {
            GridView gridView = (GridView) sender;
            Point pt = gridView.GridControl.PointToClient(Control.MousePosition);
            GridHitInfo info = gridView.CalcHitInfo(pt);

            if (info.HitTest == GridHitTest.Column)
            {
                if (info.Column.FieldName == "selected")
                {
                    bool state = false;
                    if (info.Column.Tag == null)
                    {
                        info.Column.Tag = state;
                    }
                    else
                    {
                        state = (bool)info.Column.Tag;
                    }
                    foreach (DataRow row in ((DataTable)dgItems.DataSource).Rows)
                    {
                        // Rows whose status IsStatusAllowedToSelect rejects are always set to
                        // unchecked, whatever the toggle state.
                        if(IsStatusAllowedToSelect((Enums.MCBChargeStatus)row["StatusId"]))
                            row["Selected"] = !state;
                        else
                            row["Selected"] = false;
                    }
                    info.Column.Tag = !state;
                    SetActionButtonsAvailability();
                }
            }
            // Runs on every click, so changes made straight to the DataRows appear in the view.
            gridView.RefreshData();
        }

        
        /// <summary>
        /// Recomputes the button state after any cell value change in the view.
        /// </summary>
        private void gvItems_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            SetActionButtonsAvailability();
        }
        
        /// <summary>
        /// Handler for the Ready to Post button; after confirmation it moves the checked charges to
        /// ReadyToPost.
        /// </summary>
        private void btnApprove_Click(object sender, EventArgs e)
        {
            var confirmResult = MessageBox.Show("Are you sure you want to approve the selected charges?", 
                "Confirm Approval", 
                MessageBoxButtons.YesNo, 
                MessageBoxIcon.Question);
            if (confirmResult == DialogResult.Yes)
            {
                UpdateSelectedChargeStatus((int)Enums.MCBChargeStatus.ReadyToPost);
            }
        }
        
        /// <summary>
        /// Asks twice: first for confirmation, then for a reason. The update runs only if the
        /// reason dialog returns OK, and that dialog is disposed either way.
        /// </summary>
        private void btnCancel_Click(object sender, EventArgs e)
        {
            var confirmResult = MessageBox.Show("Are you sure you want to cancel the selected charges?", 
                "Confirm Cancellation", 
                MessageBoxButtons.YesNo, 
                MessageBoxIcon.Warning);
            if (confirmResult == DialogResult.Yes)
            {
                var frmCancelReason = new frmMCBReasonCancellation()
                {
                    StartPosition = FormStartPosition.CenterScreen
                };
                if (frmCancelReason.ShowDialog() == DialogResult.OK)
                {
                    UpdateSelectedChargeStatus((int)Enums.MCBChargeStatus.Cancelled, frmCancelReason.CancellationReason);
                }
                frmCancelReason.Dispose();
            }
        }

        
        /// <summary>
        /// After confirmation, moves the checked charges back to PendingReview.
        /// </summary>
        private void btnPendingReview_Click(object sender, EventArgs e)
        {
            var confirmResult = MessageBox.Show("Are you sure you want to move the selected charges back to Pending Review?", 
                "Confirm Action", 
                MessageBoxButtons.YesNo, 
                MessageBoxIcon.Question);
            if (confirmResult == DialogResult.Yes)
            {
                UpdateSelectedChargeStatus((int)Enums.MCBChargeStatus.PendingReview);
            }
        }

        /// <summary>
        /// Only closes the form; each action has already been saved, and chargesUpdated tells the
        /// caller whether any was.
        /// </summary>
        private void btnFinish_Click(object sender, EventArgs e)
        {
            var confirmResult = MessageBox.Show("Are you sure you finished?",
                "Complete changes",
                MessageBoxButtons.YesNo,
                MessageBoxIcon.Question);
            if (confirmResult == DialogResult.Yes)
            {
                Close();
            }
        }
        #endregion
        
        /// <summary>
        /// Used by the header toggle; these are the same two statuses that
        /// SetActionButtonsAvailability acts on.
        /// </summary>
        private bool IsStatusAllowedToSelect(Enums.MCBChargeStatus chargeStatus)
        {   
            return chargeStatus == Enums.MCBChargeStatus.PendingReview || chargeStatus == Enums.MCBChargeStatus.ReadyToPost;
        }
    }
}
