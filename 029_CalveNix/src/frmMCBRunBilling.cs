/*
 * Runs a corporate billing cycle from one form. At construction it loads clients, billing records,
 * posting codes, transaction accounts, the billing items and the vendor, and it can also
 * pre-select ready-to-post charges. Checking clients and billing records, changing the date or
 * switching the radio group rebuilds a filter over the items grid. Users can edit amounts and
 * import extra items. Posting first validates the visible rows and asks for a workflow level, a
 * posting date and a payment type. A background worker then groups the selected rows by client and
 * creates one AP invoice per client with linked AR transactions, reporting errors through the
 * bposterror and mpostermsg fields that the completion handler reads.
 */
using APBusiness.Models;
using APEmptyClasses.Functions;
using APStatic.Enums;
using CaliberData;
using Common_Objects;
using DevExpress.XtraGrid.Columns;
using AlmeVo;
using MCBClasses;
using MCBClasses.BillingImport;
using CalveNix.MCBCharges;
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Data.OleDb;
using System.Drawing;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using static APClasses.Approval;
using CommonClasses;
using System.IO;
using CaliberPrinting;
using DevExpress.XtraEditors;
using DevExpress.XtraPrinting;
using DevExpress.XtraRichEdit;
using CalveNix.Properties;



namespace CalveNix
{
    public partial class frmMCBRunBilling : DevExpress.XtraEditors.XtraForm
    {
        /// <summary>
        /// Stores the session objects and builds the data object before InitializeComponent creates
        /// the grids. LoadGrids then runs every query and binds all three grids. The loadCharges
        /// flag decides two things: whether items start checked, and whether ready-to-post charges
        /// are pre-selected afterwards.
        /// </summary>
        public frmMCBRunBilling(string cnstring, string url, AlmeVo.Enums.ConnectionTypes ct, SharedObjects.Usr usr, DataCore.Core mgCore, int corpClientId, bool loadCharges)
        {
            this.musr = usr;
            this.gCore = mgCore;
            this.mCorpClientId = corpClientId;
            // Every loader and posting call goes through this data object, so it must exist before
            // LoadGrids runs below.
            this.mlocaldt = new CaliberData.Data(cnstring, url, ct);
            this.mLoadCharges = loadCharges;
            // The grids, editors and event wiring are created here, and LoadGrids needs them to
            // bind data.
            InitializeComponent();
            this.Icon = SharedObjects.Globals.Favicon;
            LoadGrids();
            // This flag is read once. It decides whether non-imported buckets post through
            // PostThisItemNew or PostThisItemOriginal. Imported buckets ignore it.
            _useNewAPProcess = (bool)this.mlocaldt.UseNewAPProcess();
        }

        /// <summary>
        /// Runs when the form is shown, after the constructor has already loaded and filtered the
        /// grids.
        /// </summary>
        private void frmMCBRunBilling_Load(object sender, EventArgs e)
        {
            // Gives the first day of the following month at midnight. For example, the 15th of a
            // month gives the 1st of the next month, and AddMonths carries the last month of a
            // year into the next year.
            DateTime dtMcbPostDate = new DateTime(DateTime.Today.Year, DateTime.Today.Month, 1, 0, 0, 0).AddMonths(1);
            // Assigning the date raises dePostingDate_EditValueChanged. The time is midnight, so
            // that handler goes straight to LoadAppropriateItems and refilters the items for the
            // new date.
            dePostingDate.EditValue = dtMcbPostDate;
        }

        /// <summary>
        /// Paints every cell of an imported row light green. It also bolds the Last Posting cell
        /// when that date equals today, which shows items already posted in this session or earlier
        /// today.
        /// </summary>
        private void gvItems_RowCellStyle(object sender, DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs e)
        {
            // Only a GridView sender can supply row values, so any other sender is ignored.
            if (!(sender is DevExpress.XtraGrid.Views.Grid.GridView gridView))
                return;

            var row = gridView.GetRowCellValue(e.RowHandle, "IsImported");
            // The pattern match treats DBNull or a missing IsImported value as not imported, so
            // rows loaded from the database keep their normal colour.
            if (row is bool isImported && isImported)
            {
                e.Appearance.BackColor = Color.FromArgb(220, 255, 220);
            }

            // Equals compares the stored value to today's date at midnight, so a stored value with
            // a time part never gets the bold font.
            if (e.Column.FieldName == "LastPostedDate" && gridView.GetRowCellValue(e.RowHandle, "LastPostedDate").Equals(DateTime.Now.Date))
            {
                e.Appearance.Font = new Font(e.Appearance.Font, FontStyle.Bold);
            }
        }

        /// <summary>
        /// Refills the items grid from the MCB_LoadBillingRecordsForPosting procedure into table
        /// "BRI". It configures every column, then applies the client, record and date filter and
        /// the client grouping. LoadGrids calls it, and so does btnSave_Click after each posting
        /// attempt.
        /// </summary>
        private void LoadBillingRecordPostingData()
        {
            string erMsg = "";
            int col_MaxWidth = 40;
            // The field is replaced before the fill. If the procedure fails, the field holds a
            // DataSet with no "BRI" table while the grid keeps its previous source.
            mDSBillingRecordItems = new System.Data.DataSet();
            if (!mlocaldt.ExecuteSPFill("[MCB_LoadBillingRecordsForPosting]", "BRI", ref mDSBillingRecordItems, ref erMsg))
            {
                MessageBox.Show(erMsg);
                return;
            }

            // Reads MCBClientID from the first row only, then leaves the loop. That id becomes the
            // ClientID of every AR transaction and is also passed to the import form. When no rows
            // return, the previous value stays, which is 0 on first load.
            foreach (System.Data.DataRow dr in mDSBillingRecordItems.Tables["BRI"].Rows)
            {
                mMCBClientID = dr.FieldOrDefault<int>("MCBClientID");
                break;
            }

            // Only these columns stay visible. All others are hidden and also removed from the
            // column customization form, so users cannot bring them back.
            List<string> edicols = new List<string>() { "Selected", "ClientName", "AmountPer", "Quantity", "Amount", "BillingType", "Floor", "TotalAmount", "LastPostedDate", "BillingNotes" };
            textNitem.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric;
            // The mask shows currency with two decimals, and the editor is shared by the Amount,
            // AmountPer and TotalAmount columns.
            textNitem.Mask.EditMask = $"c2";
            textNitem.AllowNullInput = DevExpress.Utils.DefaultBoolean.True;
            // The helper adds BillingNotes, Selected and IsImported to the table and initializes
            // every row before binding. This way the grid creates columns for them along with the
            // procedure's columns.
            dgItems.DataSource = AddCustomColumnsToDt(mDSBillingRecordItems.Tables["BRI"]);

            // Adds view columns for BillingNotes and Selected only if binding did not already
            // create them.
            AddCustomColumnsToGv();

            foreach (DevExpress.XtraGrid.Columns.GridColumn gc in gvItems.Columns)
            {
                if (!edicols.Contains(gc.FieldName))
                {
                    gc.Visible = false;
                    gc.OptionsColumn.ShowInCustomizationForm = false;
                }
                // Hides any field whose name ends in "id" in any case, such as ClientID, PayeeID
                // or GLAccountID. This holds even if the name were in the visible list.
                if (gc.FieldName.ToLower().EndsWith("id"))
                {
                    gc.Visible = false;
                }

                if (gc.FieldName == "Selected")
                {
                    gc.Caption = "   ✔ ";
                    gc.MaxWidth = col_MaxWidth;
                    gc.Width = col_MaxWidth;
                    gc.MinWidth = col_MaxWidth;
                    gc.VisibleIndex = 0;
                    // The check editor stores true and false directly, so the Selected cell always
                    // holds a bool that the summaries and filters can read.
                    checkEditSelected.ValueChecked = true;
                    checkEditSelected.ValueUnchecked = false;
                    // Removing the handler before adding it keeps exactly one subscription, even
                    // though this method runs again after every post and every grid reload.
                    checkEditSelected.EditValueChanged -= CheckEditSelected_EditValueChanged;
                    checkEditSelected.EditValueChanged += CheckEditSelected_EditValueChanged;
                    gc.ColumnEdit = checkEditSelected;
                }

                if (gc.FieldName == "Amount" || gc.FieldName == "AmountPer" || gc.FieldName == "TotalAmount")
                {
                    gc.ColumnEdit = textNitem;
                    gc.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
                    gc.DisplayFormat.FormatString = "c2";
                }

                // Quantity and Floor share the spin editor, which feeds the per-unit calculation
                // in gvItems_CellValueChanged.
                if (gc.FieldName == "Quantity" || gc.FieldName == "Floor") 
                {
                    gc.ColumnEdit = textRitem;
                    gc.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
                    gc.DisplayFormat.FormatString =  "n2";
                }

                if (gc.FieldName == "LastPostedDate")
                {
                    gc.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime;
                    gc.DisplayFormat.FormatString = "d";
                    gc.Caption = "Last Posting";
                }

                // Notes are limited to 150 characters. They become the long description of the
                // invoice line and the description of the AR transaction.
                if (gc.FieldName == "BillingNotes")
                {
                    textNotes.MaxLength = 150;
                    gc.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom;
                    gc.ColumnEdit = textNotes;
                    gc.Caption = "Notes";
                }
            }

            dgItems.SetProperties();

            // Applies the current client, billing-record, date and pending filter, which ends by
            // calling SortColumns.
            LoadAppropriateItems();

            // Runs the grouping and summary setup again after the filter, so the footers and total
            // labels match the final view.
            SortColumns();
        }

        /// <summary>
        /// Rebuilds the grid's grouping and per-client footers. The two custom summaries are
        /// computed by gvItems_CustomSummaryCalculate, which tells them apart by their Tag. Rows
        /// are then grouped by ClientName in ascending order and every group is expanded. Filter
        /// changes and imports call this method.
        /// </summary>
        private void SortColumns()
        {
            // Clearing first keeps summaries from piling up, since this method runs many times.
            gvItems.ClearSorting();
            gvItems.ClearGrouping();
            gvItems.GroupSummary.Clear();

            var SelectedSumSummary = new DevExpress.XtraGrid.GridGroupSummaryItem();
            SelectedSumSummary.FieldName = "TotalAmount";
            SelectedSumSummary.SummaryType = DevExpress.Data.SummaryItemType.Custom;
            SelectedSumSummary.DisplayFormat = "{0:c2}";
            SelectedSumSummary.ShowInGroupColumnFooter = gvItems.Columns["TotalAmount"];
            // The Tag strings "SelectedSum" and "SelectedCount" are the keys the custom summary
            // handler switches on. Renaming one side only would leave that footer at its start
            // value.
            SelectedSumSummary.Tag = "SelectedSum";
            gvItems.GroupSummary.Add(SelectedSumSummary);
            var SelectedSumCount = new DevExpress.XtraGrid.GridGroupSummaryItem();
            SelectedSumCount.FieldName = "Selected";
            SelectedSumCount.SummaryType = DevExpress.Data.SummaryItemType.Custom;
            SelectedSumCount.DisplayFormat = "Count: {0}";
            SelectedSumCount.Tag = "SelectedCount";
            gvItems.GroupSummary.Add(SelectedSumCount);
            // Keeps the footer shown for every group, so each client shows its selected total and
            // count even when nothing in the group is checked.
            gvItems.OptionsView.GroupFooterShowMode = DevExpress.XtraGrid.Views.Grid.GroupFooterShowMode.VisibleAlways;

            DevExpress.XtraGrid.Columns.GridColumn gcClientName = gvItems.Columns["ClientName"];
            if (gcClientName != null)
            {
                // Grouping by ClientName gives one group per client name, which lines up with the
                // one-invoice-per-client posting.
                gcClientName.GroupIndex = 0;
                gcClientName.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending;
            }
            // The client name appears only in the group row, not as a repeated column.
            gvItems.OptionsView.ShowGroupedColumns = false;
            // PostItems walks only visible row handles, so groups must stay expanded for their
            // rows to be posted.
            gvItems.ExpandAllGroups();
            UpdateTotalsLabels();
        }

        /// <summary>
        /// Fills the two total labels from rows that pass the active filter and are checked. For
        /// example, checked rows of 100 and 50 for one client and 25 for another give "Total
        /// Invoices: 2" and a total of 175.00. Imported rows count as well.
        /// </summary>
        private void UpdateTotalsLabels()
        {
            try
            {
                // Field<bool> and Field<decimal> throw when a Selected or TotalAmount cell is
                // DBNull. The catch then resets both labels to zero instead of showing partial
                // totals.
                var gv = gvItems;
                //get visible, selected rows
                var selectedRows = gv.DataController
                    .GetAllFilteredAndSortedRows()
                    .OfType<DataRowView>()
                    .Where(rv => rv.Row.Field<bool>("Selected"))
                    .ToList();

                //count of unique client names
                var clientCount = selectedRows
                    .Select(rv => rv.Row.Field<string>("ClientName"))
                    .Distinct()
                    .Count();

                //sum of TotalAmount
                var totalAmount = selectedRows.Sum(rv => rv.Row.Field<decimal>("TotalAmount"));

                // Counts distinct client names, while PostItems builds buckets by ClientID. The
                // two counts match only while each name belongs to one id.
                lblTotalInvoices.Text = $"Total Invoices: {clientCount}";
                // The C2 format follows the current culture, while the fallback text in the catch
                // is fixed.
                lblTotalAmount.Text = $"Total Amount: {totalAmount:C2}";
            }
            catch
            {
                lblTotalInvoices.Text = "Total Invoices: 0";
                lblTotalAmount.Text = "Total Amount: $0.00";
            }
        }

        /// <summary>
        /// Computes the two group-footer summaries one row at a time. On Start the total is reset:
        /// to a decimal for the sum and an int for the count. On Calculate the value is added only
        /// when the row's Selected cell is true. No Finalize step exists, so the running value is
        /// shown as is. For example, a group with checked rows of 10 and 20 and an unchecked row of
        /// 5 shows 30.00 and "Count: 2".
        /// </summary>
        private void gvItems_CustomSummaryCalculate(object sender, DevExpress.Data.CustomSummaryEventArgs e)
        {
            var summaryItem = e.Item as DevExpress.XtraGrid.GridSummaryItem;
            // Summaries that are not grid summary items carry no Tag, so they are ignored.
            if (summaryItem == null) return;

            var tag = summaryItem.Tag?.ToString();
            var gridView = gvItems;

            if (tag == "SelectedSum")
            {
                switch (e.SummaryProcess)
                {
                    case DevExpress.Data.CustomSummaryProcess.Start:
                        // The start value must be a decimal literal, because the Calculate step
                        // unboxes TotalValue as decimal.
                        e.TotalValue = 0m;
                        break;

                    case DevExpress.Data.CustomSummaryProcess.Calculate:
                        var row = gridView.GetDataRow(e.RowHandle);
                        // A DBNull or missing Selected value fails the pattern match and is
                        // treated as unchecked.
                        if (row != null && row["Selected"] is bool selected && selected)
                        {
                            e.TotalValue = (decimal)e.TotalValue + Convert.ToDecimal(row["TotalAmount"]);
                        }
                        break;
                }
            }
            else if (tag == "SelectedCount")
            {
                switch (e.SummaryProcess)
                {
                    case DevExpress.Data.CustomSummaryProcess.Start:
                        // The count starts as a boxed int, which matches the (int) unboxing used
                        // when each checked row is added.
                        e.TotalValue = 0;
                        break;

                    case DevExpress.Data.CustomSummaryProcess.Calculate:
                        var row = gridView.GetDataRow(e.RowHandle);
                        if (row != null && row["Selected"] is bool selected && selected)
                        {
                            e.TotalValue = (int)e.TotalValue + 1;
                        }
                        break;
                }
            }
        }

        /// <summary>
        /// Changes the given table in place and returns it. Missing helper columns are added, then
        /// every row is reset. Notes start as a copy of BillingType. Selected starts as the
        /// opposite of mLoadCharges, so every item starts checked unless LoadCharges will pick
        /// specific charges later. IsImported starts as false.
        /// </summary>
        private System.Data.DataTable AddCustomColumnsToDt(System.Data.DataTable dataTable)
        {
            if (!dataTable.Columns.Contains("BillingNotes"))
            {
                dataTable.Columns.Add("BillingNotes", typeof(string));
            }
            if (!dataTable.Columns.Contains("Selected"))
            {
                dataTable.Columns.Add("Selected", typeof(bool));
            }
            if (!dataTable.Columns.Contains("IsImported"))
            {
                dataTable.Columns.Add("IsImported", typeof(bool));
            }
            foreach (System.Data.DataRow dr in dataTable.Rows)
            {
                dr["BillingNotes"] = dr["BillingType"];
                // When charges are loaded, every item starts unchecked so that only the rows
                // LoadCharges marks end up selected.
                dr["Selected"] = !mLoadCharges;
                dr["IsImported"] = false;
            }
            return dataTable;
        }

        /// <summary>
        /// Makes sure the view has BillingNotes and Selected columns when the grid's own column
        /// creation did not produce them. A column that already exists is left alone.
        /// </summary>
        private void AddCustomColumnsToGv()
        {
            // Add "BillingNotes" column to the view
            if (!gvItems.Columns.Any(c => c.FieldName == "BillingNotes"))
            {
                var billingNotesColumn = new DevExpress.XtraGrid.Columns.GridColumn
                {
                    FieldName = "BillingNotes",
                    Caption = "Notes",
                    Visible = true
                };
                gvItems.Columns.Add(billingNotesColumn);
            }

            // Add "Selected" column to the view
            if (!gvItems.Columns.Any(c => c.FieldName == "Selected"))
            {
                var selectedColumn = new DevExpress.XtraGrid.Columns.GridColumn
                {
                    FieldName = "Selected",
                    Caption = "",
                    Visible = true,
                    VisibleIndex = 0
                };
                gvItems.Columns.Add(selectedColumn);
            }
        }

        /// <summary>
        /// Builds the items filter from the checked clients, the checked billing records, the
        /// posting date and the radio choice. For example, with clients 5 and 7 and record 3
        /// checked, the filter reads "(IsImported = True) OR ((ClientID = 0  OR ClientID = 5 OR
        /// ClientID = 7) AND (BillingRecordID = 0 OR BillingRecordID = 3) AND (StartDate &lt;= #d#)
        /// AND (EndDate &gt;= #d#) AND (NextPostDate &lt; #d#))".
        /// </summary>
        private void LoadAppropriateItems()
        {
            System.Collections.Generic.List<int> selectedclientids = new System.Collections.Generic.List<int>();
            System.Collections.Generic.List<int> selectedbrids = new System.Collections.Generic.List<int>();

            // Every client row must hold a readable boolean in Selected, because bool.Parse
            // rejects the empty text that a DBNull cell turns into.
            foreach (System.Data.DataRow dr in ((System.Data.DataTable)dgClients.DataSource).Rows)
            {
                if (bool.Parse(dr["Selected"].ToString()))
                {
                    selectedclientids.Add((int)dr["ClientID"]);
                }
            }

            foreach (System.Data.DataRow dr in ((System.Data.DataTable)dgBillingRecords.DataSource).Rows)
            {
                if (bool.Parse(dr["Selected"].ToString()))
                {
                    selectedbrids.Add((int)dr["BillingRecordID"]);
                }
            }

            System.Text.StringBuilder strbld = new System.Text.StringBuilder();
            // Imported rows pass regardless of client, record or dates, because their date columns
            // are never filled when they are merged. The "ClientID = 0" seed keeps the OR chain
            // valid when no client is checked, and in that case only rows with ClientID 0 pass.
            strbld.Append($"(IsImported = True) OR ((ClientID = 0 ");
            foreach (var clientid in selectedclientids)
            {
                strbld.Append($" OR ClientID = {clientid.ToString()}");
            }
            // Closes the client clause and opens the billing-record clause. The "BillingRecordID =
            // 0" seed works the same way as the client seed.
            strbld.Append($") AND (BillingRecordID = 0");
            foreach (var brid in selectedbrids)
            {
                strbld.Append($" OR BillingRecordID = {brid.ToString()}");
            }
            strbld.Append($")");
            // The item's date range must include the posting date. Both bounds are inclusive and
            // are written in the #MM/dd/yyyy# date form that the filter syntax reads.
            strbld.Append($" AND (StartDate <= #{Convert.ToDateTime(dePostingDate.EditValue).ToString("MM/dd/yyyy")}#)");
            strbld.Append($" AND (EndDate >= #{Convert.ToDateTime(dePostingDate.EditValue).ToString("MM/dd/yyyy")}#)");
            // Index 0 is "Load Only Pending Items". It keeps only items whose next post date is
            // strictly before the posting date, while "Load All Items" skips this condition.
            if (rgItems.SelectedIndex == 0)
            {
                strbld.Append($" AND (NextPostDate < #{Convert.ToDateTime(dePostingDate.EditValue).ToString("MM/dd/yyyy")}#)");
            }
            // Closes the outer group that starts after the IsImported test.
            strbld.Append($")");

            // Replacing the filter string re-evaluates which rows are visible, and PostItems and
            // the validation read only those rows.
            gvItems.ActiveFilterString = strbld.ToString();

            SortColumns();
        }

        /// <summary>
        /// Fills the client list from MCB_LoadBillingClients. It shows only the Selected checkbox
        /// and ClientName and turns off per-column filtering. It returns false on failure so that
        /// LoadGrids stops before the items, which depend on this table.
        /// </summary>
        private bool LoadClients()
        {
            System.Data.DataSet ds = new System.Data.DataSet();
            string er = "";
            if (!mlocaldt.ExecuteSPFill("[MCB_LoadBillingClients]", "Clients", ref ds, ref er))
            {
                System.Windows.Forms.MessageBox.Show(er);
                return false;
            }

            // The Selected column must come from the procedure's result. It is not added here, and
            // LoadAppropriateItems, LoadCharges and the click handlers all read it from every row.
            dgClients.DataSource = ds.Tables["Clients"];

            foreach (DevExpress.XtraGrid.Columns.GridColumn gc in gvClients.Columns)
            {
                gc.OptionsFilter.AllowFilter = false;

                if (gc.FieldName == "Selected")
                {
                    gc.Caption = "";
                    gc.OptionsColumn.ShowCaption = false;
                    gc.Width = 24;
                    gc.MaxWidth = 24;
                    gc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
                }
                else if (gc.FieldName != "ClientName")
                {
                    gc.Visible = false;
                }
            }

            gvClients.OptionsView.ColumnAutoWidth = true;
            // Index 0 is taken to be the checkbox column. Its width is set again after auto width
            // has resized the columns.
            gvClients.Columns[0].Width = 24;
            return true;
        }

        /// <summary>
        /// A click on the Selected header toggles every row in the underlying table, including rows
        /// hidden by the filter. The column's Tag stores the next state. The first click finds Tag
        /// null, uses true, clears every row and stores false. The next click checks every row.
        /// This first click clears everything, which suits items that start checked.
        /// </summary>
        private void gvItems_Click(object sender, EventArgs e)
        {
            DevExpress.XtraGrid.Views.Grid.GridView view = (DevExpress.XtraGrid.Views.Grid.GridView)sender;
            Point pt = view.GridControl.PointToClient(Control.MousePosition);
            DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo info = view.CalcHitInfo(pt);
            if (info.HitTest == DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitTest.Column)
            {
                if (info.Column.FieldName == "Selected")
                {
                    // Closes any open editor first, so a pending checkbox edit is not written back
                    // over the bulk change.
                    gvItems.CloseEditor();

                    bool should_select = true;
                    if (info.Column.Tag == null)
                    {
                        info.Column.Tag = should_select;
                    }
                    else
                    {
                        should_select = (bool)info.Column.Tag;
                    }
                    foreach (System.Data.DataRow dr in ((System.Data.DataTable)dgItems.DataSource).Rows)
                    {
                        dr["Selected"] = !should_select;
                    }
                    info.Column.Tag = !should_select;
                }
            }
            // These refreshes run after any click on the view, not only header clicks, so the
            // summaries and labels stay current.
            view.RefreshData();
            gvItems.UpdateSummary();
            UpdateTotalsLabels();
        }

        /// <summary>
        /// Toggles every client row when the Selected header is clicked, using the column Tag as
        /// the stored next state. The first click starts from false and so checks every client. The
        /// items filter is then rebuilt.
        /// </summary>
        private void gvClients_Click(object sender, EventArgs e)
        {
            DevExpress.XtraGrid.Views.Grid.GridView view = (DevExpress.XtraGrid.Views.Grid.GridView)sender;
            Point pt = view.GridControl.PointToClient(Control.MousePosition);
            DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo info = view.CalcHitInfo(pt);
            if (info.HitTest == DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitTest.Column)
            {
                if (info.Column.FieldName == "Selected")
                {
                    bool should_select = false;
                    if (info.Column.Tag == null)
                    {
                        info.Column.Tag = should_select;
                    }
                    else
                    {
                        should_select = (bool)info.Column.Tag;
                    }
                    foreach (System.Data.DataRow dr in ((System.Data.DataTable)dgClients.DataSource).Rows)
                    {
                        dr["Selected"] = !should_select;
                    }
                    info.Column.Tag = !should_select;
                    // The item filter depends on the checked clients, so it is rebuilt after the
                    // bulk change.
                    LoadAppropriateItems();
                }
            }
        }

        /// <summary>
        /// Works like gvClients_Click for the billing-record list. The first header click checks
        /// every record, and later clicks alternate. Each change refilters the items.
        /// </summary>
        private void gvBillingRecords_Click(object sender, EventArgs e)
        {
            DevExpress.XtraGrid.Views.Grid.GridView view = (DevExpress.XtraGrid.Views.Grid.GridView)sender;
            Point pt = view.GridControl.PointToClient(Control.MousePosition);
            DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo info = view.CalcHitInfo(pt);
            if (info.HitTest == DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitTest.Column)
            {
                if (info.Column.FieldName == "Selected")
                {
                    bool should_select = false;
                    if (info.Column.Tag == null)
                    {
                        info.Column.Tag = should_select;
                    }
                    else
                    {
                        should_select = (bool)info.Column.Tag;
                    }
                    foreach (System.Data.DataRow dr in ((System.Data.DataTable)dgBillingRecords.DataSource).Rows)
                    {
                        dr["Selected"] = !should_select;
                    }
                    info.Column.Tag = !should_select;
                    LoadAppropriateItems();
                }
            }
        }

        /// <summary>
        /// Runs on the background worker's thread. PostItems catches its own exceptions and reports
        /// through bposterror and mpostermsg, which bwPostItems_RunWorkerCompleted reads on the UI
        /// thread.
        /// </summary>
        private void bwPostItems_DoWork(object sender, DoWorkEventArgs e)
        {
            PostItems();
        }

        /// <summary>
        /// Runs the posting. It creates one batch for the run, copies the visible data rows, and
        /// places the checked rows with a non-zero total into one bucket per ClientID. Each bucket
        /// is then posted through the imported, new or original path, and any BillRun records
        /// collected are saved. Every failure only sets the shared error flag and message. Later
        /// buckets are still attempted.
        /// </summary>
        private void PostItems()
        {
            try
            {
                mBillRunItems = new List<BillRun>();
                bckts = null;
                string erMsg = "";

                // On failure CreateBatch sets the error flag and message and returns 0. This
                // method still goes on, and the flag shows the message when the run completes.
                int batchid = CreateBatch(ref erMsg);

                // Clone copies only the schema of the bound "BRI" table, including the helper
                // columns. The rows added below are separate copies, so the TempIndex column added
                // during posting lands on this clone, not on the grid's table.
                System.Data.DataTable dt = mDSBillingRecordItems.Tables[0].Clone();

                // RowCount includes group rows while the view is grouped. Each index is turned
                // into a row handle, and group handles are skipped, so only filtered data rows are
                // copied.
                for (int i = 0; i < gvItems.RowCount; i++)
                {
                    int rowHandle = gvItems.GetVisibleRowHandle(i);

                    if (!gvItems.IsGroupRow(rowHandle))
                    {
                        System.Data.DataRow dataRow = gvItems.GetDataRow(rowHandle);
                        if (dataRow != null)
                        {
                            dt.Rows.Add(dataRow.ItemArray);
                        }
                    }
                }

                // Sorting by ClientName sets the bucket order, because GetBucket adds a new bucket
                // the first time a ClientID appears.
                foreach (var r in dt.AsEnumerable().OrderBy(dr => dr.Field<string>("ClientName")))
                {
                    // Uses the same test as GetSelectedPostableItems: checked and non-zero.
                    // Negative totals are still posted.
                    if (r.FieldOrDefault<decimal>("TotalAmount") != 0m && r.FieldOrDefault<bool>("Selected"))
                    {
                        GetBucket(r.FieldOrDefault<int>("ClientID"), r.FieldOrDefault<string>("ClientName")).DRS.Add(r);
                    }
                }

                //we have a list of ARBuckets now, and we need to create transactions for them
                //one transaction per client
                mBillRunItems = new List<BillRun>();
                // A fresh posting-code list for this run, searched first by GetPostingCode.
                pcs = new List<PostingCode>();

                // The bucket list stays null only when no row passed the test, because GetBucket
                // creates it on first use.
                if (bckts == null)
                {
                    // Only the message is set. bposterror keeps its value, so the completion
                    // handler normally reports success.
                    mpostermsg = "Nothing to post.";
                    return;
                }

                int taskcounter = 0;
                int taskoftotalcounter = bckts.Count;
                globalTaskIndexProcess = 0;
                // One progress task per bucket for its invoice, plus one per row for its AR
                // transaction. For example, two clients with 3 and 1 rows give 2 + 4 = 6 tasks,
                // and the posting methods show index * 100 / 6 as an integer percentage.
                totalTaskProcess = bckts.Count + bckts.Sum(x => x.DRS.Count);
                foreach (var arb in bckts)
                {
                    taskcounter++;
                    mFrmProgress.SetMessage($"Creating transactions for client: {arb.ClientName} - ({taskcounter}/{taskoftotalcounter})...");

                    if (arb.DRS.Count == 0) continue;

                    // The first row's IsImported flag decides the path for the whole bucket. A
                    // client with both imported and loaded rows shares one bucket.
                    if (arb.DRS[0].FieldOrDefault<bool>("IsImported"))
                    {
                        if (!PostThisImportedItem(arb, mwfa, mpostdate, batchid, mPaymentType))
                        {
                            bposterror = true;
                        }
                    }
                    else
                    {
                        if (!PostThisItem(arb, mwfa, mpostdate, batchid, mPaymentType))
                        {
                            bposterror = true;
                        }
                    }
                }

                //we are done with this process so we can save the bill run items
                if (mBillRunItems.Count > 0)
                {
                    // Only PostThisItemNew calls GetBillRun, so this list is filled only on the
                    // new AP path. Each record is saved through MCB_SaveBillRun, and a failure
                    // overwrites mpostermsg with that record's error.
                    foreach (BillRun br in mBillRunItems)
                    {
                        if (!br.Save(ref erMsg, mlocaldt))
                        {
                            bposterror = true;
                            mpostermsg = erMsg;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                bposterror = true;
                mpostermsg = ex.Message;
            }
        }

        /// <summary>
        /// Runs on the UI thread once PostItems returns. Closing the progress form ends the modal
        /// ShowDialog in btnSave_Click, which then reloads the items itself. On error the message
        /// is shown and the flag is cleared for the next run. On success all grids are reloaded
        /// here as well.
        /// </summary>
        private void bwPostItems_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            //terminate the progress form
            mFrmProgress.Close();

            if (bposterror)
            {
                System.Windows.Forms.MessageBox.Show(this, mpostermsg, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                // The flag is form-wide, so it must be cleared here or the next run would report
                // an error even after succeeding.
                bposterror = false;
                return;
            }

            System.Windows.Forms.MessageBox.Show(this, "Process completed correctly.", "Correct", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
            LoadGrids();
        }

        /// <summary>
        /// Keeps the posting date at midnight. A value with a time part is replaced by its date,
        /// which raises this handler again, and the second call refilters. A midnight value
        /// refilters directly, so each change refilters once.
        /// </summary>
        private void dePostingDate_EditValueChanged(object sender, EventArgs e)
        {
            DateTime dt = (DateTime)this.dePostingDate.EditValue;
            if (dt.Hour != 0 || dt.Minute != 0 || dt.Second != 0)
            {
                this.dePostingDate.EditValue = new DateTime(dt.Year, dt.Month, dt.Day, 0, 0, 0);
            }
            else
            {
                LoadAppropriateItems();
            }
        }

        /// <summary>
        /// Closes the dialog with a Cancel result and leaves any posted data as it is.
        /// </summary>
        private void btnCancel_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
        }

        /// <summary>
        /// Switching between pending-only and all items changes only the NextPostDate clause of the
        /// filter.
        /// </summary>
        private void rgItems_SelectedIndexChanged(object sender, EventArgs e)
        {
            LoadAppropriateItems();
        }

        /// <summary>
        /// The client view is read-only, so a click on the first visible column, the checkbox,
        /// flips Selected directly. Handles below 0, such as group rows, are ignored. The Selected
        /// cell must hold a bool for the cast, and the items are refiltered after each toggle.
        /// </summary>
        private void gvClients_RowCellClick(object sender, DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs e)
        {
            if (e.Column.VisibleIndex == 0 && e.RowHandle >= 0)
            {
                bool selected = (bool)gvClients.GetDataRow(e.RowHandle)["Selected"];
                gvClients.GetDataRow(e.RowHandle)["Selected"] = !selected;
                LoadAppropriateItems();
            }
        }

        /// <summary>
        /// Flips Selected on the clicked item's row when the first visible column is clicked, then
        /// refreshes the footers and labels. Any exception, such as a DBNull Selected cell failing
        /// the cast, is silently ignored.
        /// </summary>
        private void gvItems_RowCellClick(object sender, DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs e)
        {
            try
            {
                if (e.Column.VisibleIndex == 0 && e.RowHandle >= 0)
                {
                    // Closing the editor before the flip keeps the checkbox editor from posting
                    // its old value back over the new one.
                    gvItems.CloseEditor();
                    bool selected = (bool)gvItems.GetDataRow(e.RowHandle)["Selected"];
                    gvItems.GetDataRow(e.RowHandle)["Selected"] = !selected;
                    gvItems.RefreshData();
                    gvItems.UpdateSummary();
                    UpdateTotalsLabels();
                }
            }
            catch (Exception) { }
        }

        /// <summary>
        /// Works like gvClients_RowCellClick for billing records. It toggles the clicked record's
        /// checkbox and refilters the items.
        /// </summary>
        private void gvBillingRecords_RowCellClick(object sender, DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs e)
        {
            if (e.Column.VisibleIndex == 0 && e.RowHandle >= 0)
            {
                bool selected = (bool)gvBillingRecords.GetDataRow(e.RowHandle)["Selected"];
                gvBillingRecords.GetDataRow(e.RowHandle)["Selected"] = !selected;
                LoadAppropriateItems();
            }
        }

        /// <summary>
        /// Posts the checkbox value to the row as soon as it changes, so CellValueChanged runs and
        /// the totals update without leaving the cell.
        /// </summary>
        private void CheckEditSelected_EditValueChanged(object sender, EventArgs e)
        {
            gvItems.PostEditor();
        }

        /// <summary>
        /// Recomputes a row after an edit. A Selected change only refreshes the totals. With the
        /// fixed calc type, TotalAmount takes Amount and the per-unit fields are zeroed. Any other
        /// calc type gives AmountPer times max(0, Quantity - Floor). For example, AmountPer 2.50,
        /// Quantity 120 and Floor 100 give 50.00, while Quantity 80 gives 0.
        /// </summary>
        private void gvItems_CellValueChanged(object sender, DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs e)
        {
            System.Data.DataRow row = gvItems.GetDataRow(e.RowHandle);
            if (row != null)
            {
                //Si la columna que cambió fue "Selected", solo refrescamos el summary
                if (e.Column.FieldName == "Selected")
                {
                    gvItems.UpdateSummary();
                    UpdateTotalsLabels();
                    return;
                }
                // A missing CalcType reads as 0, the fixed-amount value, so such rows are treated
                // as fixed amounts.
                if (row.FieldOrDefault<int>("CalcType") == FIXED_AMOUNT_CALC_TYPE)
                {
                    // The numbers are parsed from text in the current culture. Amount must
                    // therefore hold a value, since the empty text of a DBNull cell does not
                    // parse.
                    row["TotalAmount"] = decimal.Parse(row["Amount"].ToString());
                    row["AmountPer"] = 0.0;
                    row["Quantity"] = 0;
                }
                else
                {
                    // Math.Max keeps usage below the floor from giving a negative total. Floor
                    // itself cannot be edited, so it comes from the loaded or imported data.
                    row["TotalAmount"] = decimal.Parse(row["AmountPer"].ToString()) * Math.Max(0, decimal.Parse(row["Quantity"].ToString()) - decimal.Parse(row["Floor"].ToString()));
                    row["Amount"] = 0.0;
                }
                gvItems.UpdateSummary();
                UpdateTotalsLabels();
            }
        }

        /// <summary>
        /// Decides which cells open an editor. BillingNotes and Selected always do. Amount opens
        /// only on fixed-amount rows, and AmountPer and Quantity only on other calc types. Every
        /// other column is blocked. For example, Quantity on a row with CalcType 0 is cancelled, so
        /// the two formulas in CellValueChanged never get inputs they ignore.
        /// </summary>
        private void gvItems_ShowingEditor(object sender, CancelEventArgs e)
        {
            // This local hides the gvItems field, but it is the same view because only gvItems
            // raises this event.
            var gvItems = (sender as DevExpress.XtraGrid.Views.Grid.GridView);
            var focusedColumnFieldName = gvItems.FocusedColumn.FieldName;

            var allowedColumnsAlwaysEditable = "BillingNotes";
            var selectable = "Selected";

            if (focusedColumnFieldName.Equals(allowedColumnsAlwaysEditable) || focusedColumnFieldName.Equals(selectable))
                return;

            var allowedColumnsForFixedCalc = new List<string> { "Amount", "AmountPer", "Quantity" };
            if (!allowedColumnsForFixedCalc.Contains(focusedColumnFieldName))
            {
                e.Cancel = true;
                return;
            }

            var row = gvItems.GetDataRow(gvItems.FocusedRowHandle);
            // With no data row, such as a focused group row, the editor is not cancelled here.
            if (row == null)
                return;

            int calcType = row.FieldOrDefault<int>("CalcType");
            var allowedForFixedAmount = new HashSet<string> { "Amount" };
            var allowedForOtherCalc = new HashSet<string> { "AmountPer", "Quantity" };
            bool isCalcTypeFixedAmount = calcType == FIXED_AMOUNT_CALC_TYPE;
            if ((isCalcTypeFixedAmount && allowedForFixedAmount.Contains(focusedColumnFieldName)) ||
                (!isCalcTypeFixedAmount && allowedForOtherCalc.Contains(focusedColumnFieldName)))
                return;

            e.Cancel = true;
        }

        /// <summary>
        /// Checks the rows with ValidateBillingRun, then asks for a workflow level, a posting date
        /// and a payment type from the vendor's terms. It starts the worker and shows the progress
        /// form modally until the completion handler closes it. The items are reloaded whether or
        /// not the dialog was confirmed. If the vendor did not load, reading its terms throws and
        /// the catch shows the message.
        /// </summary>
        private void btnSave_Click(object sender, EventArgs e)
        {
            try
            {
                if (!ValidateBillingRun())
                {
                    return;
                }

                frmSelectWFAndDate frm = new frmSelectWFAndDate(mcbVendor.PaymentTypesTerms);
                if (frm.ShowDialog() == DialogResult.OK)
                {
                    // These fields are written before the worker starts and only read by
                    // PostItems, so the worker sees the values chosen in the dialog.
                    mwfa = frm.WorkFlowLevel;
                    mpostdate = frm.PostingDate;
                    mPaymentType = frm.PaymentType;
                    mFrmProgress = new Common_Objects.frmStatusComplex("Starting Billing Run.", true, false, false);
                    // The worker starts before the modal dialog opens. Its completion is delivered
                    // to the UI thread and handled inside the dialog's message loop, where it
                    // closes the dialog.
                    bwPostItems.RunWorkerAsync();
                    mFrmProgress.ShowDialog(this);
                }

                // Runs after the progress dialog closes. It refreshes the items so that rows whose
                // next post date has moved drop out of the pending view.
                LoadBillingRecordPostingData();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
        }

        /// <summary>
        /// Loads the vendor that posting and importing need from MCB_LoadCorpAcctVendor, using the
        /// first row only. It returns null, after showing a message, when the procedure fails or
        /// returns no row. LoadGrids calls it only while the field is null, so the vendor stays
        /// loaded across grid reloads.
        /// </summary>
        private APClasses.Vendor LoadMcbVendor()
        {
            System.Data.DataSet ds = new System.Data.DataSet();
            string er = string.Empty;
            if (!mlocaldt.ExecuteSPFill("[MCB_LoadCorpAcctVendor]", "Vendor", ref ds, ref er))
            {
                MessageBox.Show(er);
                return null;
            }

            DataTable dt = ds.Tables["Vendor"];
            if (dt.Rows.Count == 0)
            {
                MessageBox.Show("You need to configure the MCB Vendor!");
                return null;
            }

            // Builds the vendor with the data object's own connection string, URL, connection type
            // and user reference.
            return new APClasses.Vendor(dt.Rows[0], mlocaldt.ConnectionString, mlocaldt.URL, mlocaldt.ConnectionType, mlocaldt.GetUsrRefID());
        }

        /// <summary>
        /// Asks GetNextBatchID for a new batch id using a fixed batch type and description, the
        /// current time and the user. All AR transactions of one run share this batch. On failure
        /// it sets the shared error flag and message and returns 0.
        /// </summary>
        private int CreateBatch(ref string ermsg)
        {
            int batchid = 0;
            OleDbParameter[] parameters = new OleDbParameter[]
            {
                BuildParam.BuildParam(OleDbType.Integer, 12, "@BatchTypeID"),
                BuildParam.BuildParam(OleDbType.LongVarChar, "Corporate Accounting Billing", "@Desc"),
                BuildParam.BuildParam(OleDbType.Date, DateTime.Now, "@BatchDate"),
                BuildParam.BuildParam(OleDbType.LongVarChar, "", "@SupText"),
                BuildParam.BuildParam(OleDbType.Integer, musr.RefID, "@UserID")
            };

            if (!mlocaldt.ExecuteSPScalarInteger("[GetNextBatchID]", parameters, ref batchid, ref ermsg))
            {
                bposterror = true;
                mpostermsg = ermsg;
            }

            return batchid;
        }

        /// <summary>
        /// Fills the billing-record list from MCB_LoadClientBillingRecords. Only the checkbox,
        /// BillingRecord and Frecuency stay visible and per-column filtering is off. It returns
        /// false on failure so that LoadGrids stops.
        /// </summary>
        private bool LoadBillingRecords()
        {
            System.Data.DataSet ds = new System.Data.DataSet();
            string er = "";
            if (!mlocaldt.ExecuteSPFill("[MCB_LoadClientBillingRecords]", "BR", ref ds, ref er))
            {
                System.Windows.Forms.MessageBox.Show(er);
                return false;
            }

            dgBillingRecords.DataSource = ds.Tables["BR"];

            foreach (DevExpress.XtraGrid.Columns.GridColumn gc in gvBillingRecords.Columns)
            {
                gc.OptionsFilter.AllowFilter = false;

                if (gc.FieldName == "Selected")
                {
                    gc.Caption = "";
                    gc.OptionsColumn.ShowCaption = false;
                    gc.Width = 24;
                    gc.MaxWidth = 24;
                    gc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False;
                }
                else if (gc.FieldName != "BillingRecord" && gc.FieldName != "Frecuency")
                {
                    gc.Visible = false;
                }
            }

            gvBillingRecords.OptionsView.ColumnAutoWidth = true;
            // BestFitColumns sizes the columns to their content, and the checkbox column is set
            // back to 24 afterwards.
            gvBillingRecords.BestFitColumns();
            gvBillingRecords.Columns[0].Width = 24;
            return true;
        }

        /// <summary>
        /// Checks the rows in order and stops at the first failure. It needs a non-empty view and
        /// at least one positive total. Every loaded row with a positive total must have a posting
        /// code and a transaction account that belong to the corporate client. Rows already posted
        /// today need confirmation, and rows without an expense account must be excluded. These
        /// checks look at all filtered rows, checked or not, except for the last one.
        /// </summary>
        private bool ValidateBillingRun()
        {
            if (gvItems.RowCount == 0)
            {
                MessageBox.Show("Nothing to post.", "Unable to proceed", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return false;
            }

            // This query is lazy and runs again for each check below, so it always reflects the
            // current filter and values.
            var gridViewDataRows = gvItems.DataController.GetAllFilteredAndSortedRows().OfType<DataRowView>();
            // Field<decimal> throws on a DBNull TotalAmount, and btnSave_Click's catch shows the
            // message.
            if (!gridViewDataRows.Any(rowView => rowView.Row.Field<decimal>("TotalAmount") > 0))
            {
                MessageBox.Show("Please review these items and assign a valid total amount for at least one of them before proceeding.", "Action Required", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return false;
            }

            // Imported rows skip this check. The comparison relies on LoadCorporatePostingCodes
            // and LoadCorporateTAccts having filled both tables. The accounts table holds only
            // linked, undeleted accounts, so an account outside that set fails the run.
            if (!gridViewDataRows
              .Where(rowView => rowView.Row.Field<decimal>("TotalAmount") > 0 && !rowView.Row.Field<bool>("IsImported"))
              .All(rowView => mCorporatePostingCodesDt.AsEnumerable().Any(pc => pc.Field<int>("PostingCodeID") == rowView.Row.Field<int>("PostingCodeID"))
                           && mCorporateTAcctsDt.AsEnumerable().Any(ta => ta.Field<int>("TAcctID") == rowView.Row.Field<int>("TAcctID"))))
            {
                MessageBox.Show("Some billing records contain missing information. " +
                    "Please, review them and complete their required fields.", "Action Required", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return false;
            }

            // Field<DateTime?> reads DBNull as null, which never equals today. Answering No to the
            // question stops the run, and Yes goes on to the expense check.
            if (gridViewDataRows.Where(rowView => !rowView.Row.Field<bool>("IsImported")).Any(rowView => rowView.Row.Field<DateTime?>("LastPostedDate")?.Date == DateTime.Today) //Exclude IsImported items
                && MessageBox.Show("Some of these items have already posted within their scheduled time." + Environment.NewLine + Environment.NewLine + "Do you wish to continue?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
            {
                return false;
            }

            // The last step may uncheck rows, so it must run after the checks that look only at
            // the filtered rows.
            return ExcludeItemsWithoutExpenseGl();
        }

        /// <summary>
        /// Sends the checked, non-zero rows to ExpenseGlValidator with the column map from
        /// GetPostingRowColumns. It shows any rows the validator cannot resolve, each with its
        /// client code. If the user confirms, those rows are unchecked and the run goes on.
        /// Cancelling, or unchecking every row, returns false and stops the run.
        /// </summary>
        private bool ExcludeItemsWithoutExpenseGl()
        {
            var selectedItems = GetSelectedPostableItems();
            if (!selectedItems.Any())
            {
                // With nothing checked there is nothing to check here. PostItems will then find no
                // buckets.
                return true;
            }

            var validator = new ExpenseGlValidator(mlocaldt);
            // Collects the ClientID of every checked row, repeats included, so the validator can
            // load the accounts allowed for those clients.
            validator.LoadEligibleAccounts(selectedItems.Select(row => row.FieldOrDefault<int>("ClientID")).ToList());
            var exclusions = validator.FindUnresolvedRows(selectedItems, GetPostingRowColumns());
            if (!exclusions.Any())
            {
                return true;
            }

            // The client code is looked up in the client grid's table and is empty when the client
            // is not found.
            exclusions.ForEach(exclusion => exclusion.ClientCode = GetClientCode(exclusion.ClientId));

            if (frmMCBSkippedRows.ConfirmExclusion(this, exclusions) != DialogResult.OK)
            {
                return false;
            }

            // Each exclusion's Row is the grid's own DataRow. Unchecking it here keeps it out of
            // the copy PostItems makes from the view.
            exclusions.ForEach(exclusion => exclusion.Row["Selected"] = false);
            gvItems.RefreshData();
            gvItems.UpdateSummary();
            UpdateTotalsLabels();

            if (!GetSelectedPostableItems().Any())
            {
                MessageBox.Show("There are no items left to post.", "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return false;
            }

            return true;
        }

        /// <summary>
        /// Returns the filtered rows that are checked and have a non-zero total. This is the same
        /// test PostItems uses to build buckets, so the two must stay in step.
        /// </summary>
        private List<DataRow> GetSelectedPostableItems()
        {
            return gvItems.DataController.GetAllFilteredAndSortedRows()
                .OfType<DataRowView>()
                .Select(rowView => rowView.Row)
                .Where(row => row.FieldOrDefault<decimal>("TotalAmount") != 0m && row.FieldOrDefault<bool>("Selected"))
                .ToList();
        }

        /// <summary>
        /// Finds the ClientCode of a client in the client grid's table. It returns an empty string
        /// when the table is missing or no row has that id.
        /// </summary>
        private string GetClientCode(int clientId)
        {
            var clientRow = (dgClients.DataSource as DataTable)?.AsEnumerable()
                .FirstOrDefault(row => row.FieldOrDefault<int>("ClientID") == clientId);
            return clientRow != null ? clientRow.FieldOrDefault<string>("ClientCode") : string.Empty;
        }

        /// <summary>
        /// Tells ExpenseGlValidator which item columns hold the client, description, amount,
        /// expense account and source. These are the same columns the posting methods read for line
        /// items.
        /// </summary>
        private static ExpenseGlRowColumns GetPostingRowColumns()
        {
            return new ExpenseGlRowColumns
            {
                ClientIdColumn = "ClientID",
                ClientNameColumn = "ClientName",
                DescriptionColumn = "BillingNotes",
                AmountColumn = "TotalAmount",
                ExpenseGlAccountColumn = "GLAccountID",
                SourceColumn = "BillingType"
            };
        }

        /// <summary>
        /// Loads everything in a fixed order. Clients and billing records must be bound first,
        /// because the item filter reads both tables. The posting codes and accounts must be in
        /// place before validation. The vendor is loaded once, and the charges come last because
        /// they check rows in all three grids and then refilter. If either of the first two loads
        /// fails, the rest is skipped. Any exception is shown in a message box.
        /// </summary>
        private void LoadGrids()
        {
            try
            {
                if (!LoadClients())
                {
                    return;
                }
                if (!LoadBillingRecords())
                {
                    return;
                }
                LoadCorporatePostingCodes();
                LoadCorporateTAccts();
                // Rebinds the items. Edits, imported rows and checkmarks made since the last load
                // are lost here.
                LoadBillingRecordPostingData();
                if (mcbVendor == null)
                {
                    mcbVendor = LoadMcbVendor();
                }
                if (mLoadCharges)
                {
                    // Runs after the items are bound, because it looks up item rows and needs the
                    // Selected column that AddCustomColumnsToDt added.
                    LoadCharges();
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
        }

        /// <summary>
        /// Pre-selects the charges returned by MCB_GetReadyToPostCharges. For each charge it checks
        /// the matching client, the matching billing record and the item row right after the one
        /// whose BillingItemID matches, then rebuilds the filter. On failure it shows the error and
        /// changes nothing.
        /// </summary>
        private void LoadCharges()
        {
            System.Data.DataSet ds = new System.Data.DataSet();
            string er = "";
            string sQuery = "";

            sQuery = $"EXEC MCB_GetReadyToPostCharges";

            if (!mlocaldt.SelectFill(sQuery, "Charges", ref ds, ref er))
            {
                MessageBox.Show("An error has occurred when trying to get the ready to post charges for the Corporate Client. " + er, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            var dgClientsDataTable = gvClients.GridControl.DataSource as DataTable;
            var dgBillingRecordsDataTable = gvBillingRecords.GridControl.DataSource as DataTable;
            var dgItemsDataTable = gvItems.GridControl.DataSource as DataTable;

            // Iterate through charges and select the appropriate rows in the datagrids
            foreach (DataRow charge in ds.Tables["Charges"].Rows)
            {
                // Both list tables must be bound, since LoadGrids loads them before this method
                // runs.
                if (dgClientsDataTable != null && dgBillingRecordsDataTable != null)
                {
                    // Find rows that match and make sure they are selected
                    int chargeClientId = Convert.ToInt32(charge["ClientID"]);
                    int chargeRecordId = Convert.ToInt32(charge["BillingRecordID"]);
                    int billingItemId = Convert.ToInt32(charge["BillingItemID"]);

                    // The FirstOrDefault lookups skip rows with null ids, and each gives null when
                    // nothing matches.
                    var clientRow = dgClientsDataTable.AsEnumerable().FirstOrDefault(r => !r.IsNull("ClientID") && Convert.ToInt32(r["ClientID"]) == chargeClientId);
                    var recordRow = dgBillingRecordsDataTable.AsEnumerable().FirstOrDefault(r => !r.IsNull("BillingRecordID") && Convert.ToInt32(r["BillingRecordID"]) == chargeRecordId);
                    var itemRow = dgItemsDataTable.AsEnumerable().FirstOrDefault(r => !r.IsNull("BillingItemID") && Convert.ToInt32(r["BillingItemID"]) == billingItemId);
                    
                    // We need the Amount/AmountPer/Quantity row, this is the next one
                    var itemAmountRow = dgItemsDataTable.Rows[dgItemsDataTable.Rows.IndexOf(itemRow) + 1];
                    
                    // All three matches are needed. A charge whose client or billing record is
                    // missing from the lists selects nothing.
                    if (clientRow != null && recordRow != null && itemRow != null)
                    {
                        clientRow["Selected"] = true;
                        recordRow["Selected"] = true;
                        itemAmountRow["Selected"] = true;
                    }
                }
            }

            // Refresh
            LoadAppropriateItems();
        }

        /// <summary>
        /// Loads the corporate client's posting codes into mCorporatePostingCodesDt for
        /// ValidateBillingRun. On failure it shows the error and leaves the field as it was, null
        /// on first load.
        /// </summary>
        private void LoadCorporatePostingCodes()
        {
            System.Data.DataSet ds = new System.Data.DataSet();
            string er = "";
            string sQuery = "";

            // mCorpClientId is an int, so this builds the text "EXEC LoadPostingCodes" followed by
            // a single integer.
            sQuery = "EXEC LoadPostingCodes " + mCorpClientId.ToString();

            if (!mlocaldt.SelectFill(sQuery, "PC", ref ds, ref er))
            {
                MessageBox.Show("An error has ocurred when trying to get the Posting Codes for the Corporate Client. " + er, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            mCorporatePostingCodesDt = ds.Tables["PC"];
        }

        /// <summary>
        /// Loads the corporate client's transaction accounts and keeps only rows with a positive
        /// LinkID and a false LinkIsDeleted. ValidateBillingRun checks every item's TAcctID against
        /// this reduced table.
        /// </summary>
        private void LoadCorporateTAccts()
        {
            System.Data.DataSet ds = new System.Data.DataSet();
            string er = "";
            string sQuery = "";
            int operation = 1;

            sQuery = "EXEC LoadClientTransactionAccounts " + mCorpClientId.ToString() + ", " + operation.ToString();

            if (!mlocaldt.SelectFill(sQuery, "TAccts", ref ds, ref er))
            {
                MessageBox.Show("An error has occurred when trying to get the Transaction Accounts for the Corporate Client. " + er, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            // Clone copies the schema, and ImportRow copies each kept row with its values, so the
            // result has the same columns as the query.
            DataTable dt = ds.Tables["TAccts"].Clone();
            foreach (DataRow dr in ds.Tables["TAccts"].Rows)
            {
                if ((int)xNullFunctions.iNull(dr["LinkID"], 0, true) > 0 && !(bool)xNullFunctions.bNull(dr["LinkIsDeleted"], 0, true))
                {
                    dt.ImportRow(dr);
                }
            }

            mCorporateTAcctsDt = dt;
        }

        /// <summary>
        /// Opens the import form with the data object, the user, the MCB client id, the vendor and
        /// the client table. If confirmed, the returned rows are merged into the items grid. The
        /// vendor must be loaded first, because the import form receives it.
        /// </summary>
        private void btnImportItems_Click(object sender, EventArgs e)
        {
            if (mcbVendor == null)
            {
                MessageBox.Show("You need to configure the MCB Vendor before importing.", "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            using (var form = new frmMCBImportItems(mlocaldt, musr, this.gCore, this.mMCBClientID, mcbVendor, (DataTable)dgClients.DataSource))
            {
                if (form.ShowDialog(this) == DialogResult.OK)
                {
                    var importedDt = form.GetImportedItems();
                    if (importedDt != null && importedDt.Rows.Count > 0)
                    {
                        NormalizeAndMergeImportedRows(importedDt);
                        MessageBox.Show($"{importedDt.Rows.Count} item(s) added to the billing grid.", "Items Added", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                }
            }
        }
        
        /// <summary>
        /// Will normalize the rows from the Imported DataTable to the DataTable supporting the Grid. To make sure that the import works on all scenarios
        /// it will map the correct column/field between the DataTables. At the end it will merge both DataTables.
        /// </summary>
        private void NormalizeAndMergeImportedRows(DataTable importedDt)
        {
            // A missing source table means the items were never bound, so the import is dropped
            // without a message.
            var gridItemsDataTable = (DataTable)dgItems.DataSource;
            if (gridItemsDataTable == null) return;

            // Using the different item types to merge (using Description as there is none) and keep the same logic used here
            foreach (DataRow importedRow in importedDt.Rows)
            {
                // NewRow follows the grid table's schema. Columns not set below, including
                // StartDate, EndDate, NextPostDate and LastPostedDate, stay empty, and the
                // "IsImported = True" part of the filter still keeps these rows visible.
                var normalizedDataRow = gridItemsDataTable.NewRow();

                // Map columns between DataTables (imported to grid DataTable)
                normalizedDataRow["IsImported"] = true;
                normalizedDataRow["Selected"] = true;
                // A BillingRecordID of 0 also passes the filter's seed clause. A BillingItemID of
                // 0 means the posting paths create no charge link for this row.
                normalizedDataRow["BillingRecordID"] = 0;
                normalizedDataRow["BillingItemID"] = 0;
                normalizedDataRow["ClientID"] = importedRow.FieldOrDefault<int>("ClientId");
                normalizedDataRow["ClientName"] = importedRow.FieldOrDefault<string>("ClientName");
                normalizedDataRow["PayeeID"] = importedRow.FieldOrDefault<int>("PayeeID");
                normalizedDataRow["PayeeName"] = importedRow.FieldOrDefault<string>("PayeeName");
                normalizedDataRow["TotalAmount"] = importedRow.FieldOrDefault<decimal>("TotalAmount");
                normalizedDataRow["AmountPer"] = importedRow.FieldOrDefault<decimal>("AmountPer");
                // The imported Count is an int and becomes the decimal Quantity used by the
                // per-unit formula. For example, a count of 12 becomes 12.
                normalizedDataRow["Quantity"] = (decimal)importedRow.FieldOrDefault<int>("Count");
                normalizedDataRow["Floor"] = importedRow.FieldOrDefault<decimal>("Floor");
                // Amount is 0, so a later edit on a fixed-amount imported row starts from 0 while
                // TotalAmount keeps the imported value until then.
                normalizedDataRow["Amount"] = 0m;
                normalizedDataRow["CalcType"] = importedRow.FieldOrDefault<int>("CalcType");
                normalizedDataRow["GLAccountID"] = importedRow.FieldOrDefault<int>("ExpenseGL");
                normalizedDataRow["CostCenterID"] = importedRow.FieldOrDefault<int>("CostCenterId");
                // The Description becomes both BillingType and the notes, so it is the line item's
                // short and long description and, for imported buckets, the AR description.
                normalizedDataRow["BillingType"] = importedRow.FieldOrDefault<string>("Description");
                normalizedDataRow["BillingNotes"] = importedRow.FieldOrDefault<string>("Description");
                normalizedDataRow["TAcctID"] = importedRow.FieldOrDefault<int>("TAcctID");
                normalizedDataRow["ARBasis"] = importedRow.FieldOrDefault<int>("ARBasis");
                normalizedDataRow["CorporateCostCenterID"] = importedRow.FieldOrDefault<int>("CorporateCostCenterId");
                normalizedDataRow["PostingCodeID"] = importedRow.FieldOrDefault<int>("PostingCodeID");
                normalizedDataRow["APGLAccountID"] = importedRow.FieldOrDefault<int>("APGLAccountID");
                normalizedDataRow["LastPaymentGLAccountID"] = importedRow.FieldOrDefault<int>("LastPaymentGLAccountID");
                normalizedDataRow["APBasis"] = importedRow.FieldOrDefault<int>("APBasis");

                // The bound table raises its change notice, so the new rows appear in the grid.
                gridItemsDataTable.Rows.Add(normalizedDataRow);
            }

            gvItems.RefreshData();
            // Regroups so the imported rows join their client's group and footer totals.
            SortColumns();
        }

        /// <summary>
        /// Returns the bucket for a ClientID, creating it, and the list itself, on first use. A new
        /// bucket keeps the client name it was created with, and later rows with the same id add to
        /// the same bucket.
        /// </summary>
        private ARBucket GetBucket(int clntid, string clientName)
        {
            if (bckts == null)
            {
                bckts = new List<ARBucket>();
            }

            ARBucket bucket = bckts.Find(x => x.ClientID == clntid);
            if (bucket == null)
            {
                bucket = new ARBucket();
                bucket.ClientID = clntid;
                bucket.ClientName = clientName;
                bckts.Add(bucket);
            }

            return bucket;
        }

        /// <summary>
        /// Returns the run record for a client and billing record pair, creating and listing it on
        /// first use. The post date comes from the first call for that pair, and the run time is
        /// the current time.
        /// </summary>
        private BillRun GetBillRun(int iclientid, int billingrecordid, DateTime postdate)
        {
            BillRun br = null;

            foreach (BillRun tbr in mBillRunItems)
            {
                if (tbr.ClientID == iclientid && tbr.BillingRecordID == billingrecordid)
                {
                    br = tbr;
                    break;
                }
            }

            if (br == null)
            {
                br = new BillRun();
                br.ClientID = iclientid;
                br.BillingRecordID = billingrecordid;
                br.PostDate = postdate;
                br.RunDate = System.DateTime.Now;
                mBillRunItems.Add(br);
            }

            return br;
        }

        /// <summary>
        /// Sends a non-imported bucket to the new or the original invoice path, according to the
        /// flag read in the constructor.
        /// </summary>
        private bool PostThisItem(ARBucket arb, string workflowlevel, DateTime postingdate, int batchid, AlmeVo.Enums.PaymentTypes paymentType)
        {
            if (_useNewAPProcess)
            {
                return PostThisItemNew(arb, workflowlevel, postingdate, batchid, paymentType);
            }

            return PostThisItemOriginal(arb, workflowlevel, postingdate, batchid, paymentType);
        }

        /// <summary>
        /// Posts one client bucket with the older invoice classes. It builds the invoice from the
        /// first row, adds workflow actions, and adds one line item per row, each tagged with a
        /// running TempIndex. It then attaches a PDF and saves. For each distinct posting code it
        /// posts AR transactions and links each one to its line item, and finally records the
        /// charge link for each billing item. It returns false at the first failure.
        /// </summary>
        private bool PostThisItemOriginal(ARBucket arb, string workflowlevel, DateTime postingdate, int batchid, AlmeVo.Enums.PaymentTypes paymentType)
        {
            try
            {
                // Counts the invoice step in the same counter the AR steps use, which keeps
                // progress within totalTaskProcess.
                globalTaskIndexProcess++;
                mFrmProgress.SetProgress($"Task {globalTaskIndexProcess} of {totalTaskProcess} - Creating invoice for current client.", globalTaskIndexProcess * 100 / totalTaskProcess);

                System.Data.DataRow[] firstDataRowAsArray = new System.Data.DataRow[] { arb.DRS[0] };
                // The first row's billing record id goes into every line-item link in this bucket,
                // even when rows come from different billing records.
                int billingrecordid = firstDataRowAsArray[0].FieldOrDefault<int>("BillingRecordID");
                APClasses.Invoice nInv = new APClasses.Invoice(mlocaldt.ConnectionString, mlocaldt.URL, mlocaldt.ConnectionType, musr.RefID);
                nInv.PayeeName = firstDataRowAsArray[0].FieldOrDefault<string>("PayeeName");
                // An empty number, returned when generation fails, also drops the "| number" part
                // from the AR process descriptions.
                nInv.InvoiceNumber = AutoGenerateInvoiceNumber(firstDataRowAsArray[0].FieldOrDefault<int>("ClientID"), postingdate);
                nInv.Amount = firstDataRowAsArray[0].FieldOrDefault<decimal>("TotalAmount");
                nInv.APAccountID = firstDataRowAsArray[0].FieldOrDefault<int>("APGLAccountID");
                // The cell is unboxed directly, so APBasis must hold a non-null value of the
                // enum's underlying type. Otherwise the catch shows the error and returns false.
                nInv.APBasis = (AlmeVo.Enums.AccountingBasis)firstDataRowAsArray[0]["APBasis"];
                nInv.ClientID = firstDataRowAsArray[0].FieldOrDefault<int>("ClientID");
                nInv.ClientName = (string)firstDataRowAsArray[0]["ClientName"];
                nInv.PayeeID = firstDataRowAsArray[0].FieldOrDefault<int>("PayeeID");
                nInv.PayeeType = AlmeVo.Enums.ObjectTypes.Payee;
                nInv.PaymentCCID = firstDataRowAsArray[0].FieldOrDefault<int>("CostCenterID");
                nInv.PaymentGLAccountID1 = firstDataRowAsArray[0].FieldOrDefault<int>("LastPaymentGLAccountID");
                nInv.PaymentTypeID = paymentType;

                // Workflow actions are added before the save, so the save records them with the
                // invoice.
                AddWFActionsOriginal(nInv, workflowlevel, postingdate, nInv.APBasis);

                // DataTable to store BillingItemID, ClientId, Amount, AmountPer, and Quantity values
                DataTable dtBillingItems = new DataTable();
                dtBillingItems.Columns.Add("BillingItemID", typeof(int));
                dtBillingItems.Columns.Add("ClientId", typeof(int));
                dtBillingItems.Columns.Add("Amount", typeof(decimal));
                dtBillingItems.Columns.Add("AmountPer", typeof(decimal));
                dtBillingItems.Columns.Add("Quantity", typeof(int));

                foreach (var dr in arb.DRS)
                {
                    APClasses.InvoiceLineItem li = new APClasses.InvoiceLineItem(mlocaldt.ConnectionString, mlocaldt.URL, mlocaldt.ConnectionType, musr.RefID);
                    li.Amount = dr.FieldOrDefault<decimal>("TotalAmount");
                    li.CostCenterID = dr.FieldOrDefault<int>("CostCenterID");
                    li.Description = (string)dr["BillingType"];
                    li.LongDescription = (string)dr["BillingNotes"];
                    li.ExpenseGLAccountID = dr.FieldOrDefault<int>("GLAccountID");
                    li.Is1099Item = true;
                    li.Quantity = dr.FieldOrDefault<decimal>("Quantity");
                    li.UnitPrice = dr.FieldOrDefault<decimal>("AmountPer");
                    li.PostingDate = postingdate;
                    // _iliindex is a form-wide counter that is not reset, so TempIndex values stay
                    // unique across every bucket in a run. For example, rows of the first bucket
                    // get 0, 1 and 2, and the next bucket continues from 3. This value is the only
                    // key that later pairs each AR transaction with its saved line item.
                    li.TempIndex = _iliindex;
                    // The column is added to the clone table the first time it is needed, and
                    // every other row in that table then has it too.
                    if (!dr.Table.Columns.Contains("TempIndex"))
                    {
                        dr.Table.Columns.Add("TempIndex", typeof(int));
                    }
                    dr["TempIndex"] = li.TempIndex;
                    _iliindex++;

                    nInv.LineItems.Add(li);

                    // Get BillingItemID and other necessary data
                    if (dr.Table.Columns.Contains("BillingItemID"))
                    {
                        int billingItemId = dr.FieldOrDefault<int>("BillingItemID");
                        // Rows with BillingItemID 0, such as merged imports, get no charge record.
                        if (billingItemId > 0) // Only add if BillingItemID exists
                        {
                            DataRow row = dtBillingItems.NewRow();
                            row["BillingItemID"] = billingItemId;
                            row["ClientId"] = dr.FieldOrDefault<int>("ClientID");
                            row["Amount"] = dr.FieldOrDefault<decimal>("TotalAmount");
                            row["AmountPer"] = dr.FieldOrDefault<decimal>("AmountPer");
                            // The cast cuts off the fraction, so a quantity of 2.75 is recorded as
                            // 2 in the charge link.
                            row["Quantity"] = (int)dr.FieldOrDefault<decimal>("Quantity");
                            dtBillingItems.Rows.Add(row);
                        }
                    }
                }

                // The PDF document is added to the invoice before Save, so it is stored with the
                // invoice.
                CreateInvoicePDF(nInv);

                string erMsg = "";
                // The message box is raised from the worker thread. The false result makes
                // PostItems set the error flag for the completion handler.
                if (!nInv.Save(ref erMsg))
                {
                    System.Windows.Forms.MessageBox.Show(erMsg);
                    return false;
                }

                // Field<int> throws on a DBNull posting code, which ends the bucket in the catch.
                // The distinct codes keep the order in which they first appear.
                var uniquePostingCodes = arb.DRS
                    .Where(row => row.Table.Columns.Contains("PostingCodeID"))
                    .Select(row => row.Field<int>("PostingCodeID"))
                    .Distinct()
                    .ToList();

                // These description trackers are not reset between posting-code groups, so a group
                // without a description of its own uses the last one seen.
                string sLastTaAccountDescriptionUsed = String.Empty;
                int taTransactionCounter = 0;
                int taTotalmountOfTransactions = arb.DRS.Count;
                string sTransactionDescUsed = string.Empty;

                foreach (var postingCodeId in uniquePostingCodes)
                {
                    // One TransactionProcess, and one PostAR call, per posting code. For example,
                    // rows with codes 4, 4 and 9 give two calls: one with two transactions and one
                    // with a single transaction.
                    TransactionProcess tp = new TransactionProcess(nInv.PaymentCCID);
                    var rowsMatchingPostingCode = arb.DRS
                        .Where(row => row.Table.Columns.Contains("PostingCodeID") && row.Field<int>("PostingCodeID") == postingCodeId);

                    foreach (var dr in rowsMatchingPostingCode)
                    {
                        taTransactionCounter++;
                        globalTaskIndexProcess++;
                        mFrmProgress.SetProgress($"Task {globalTaskIndexProcess} of {totalTaskProcess} - Creating AR transaction {taTransactionCounter} of {taTotalmountOfTransactions} for current client.", globalTaskIndexProcess * 100 / totalTaskProcess);
                        ARTransaction t = new ARTransaction();
                        t.ACH = false;
                        t.ACHDefinitionID = 0;
                        t.ACHItemID = 0;
                        t.Amount = dr.FieldOrDefault<decimal>("TotalAmount");
                        t.ARBasis = (AlmeVo.Enums.AccountingBasis)dr.FieldOrDefault<int>("ARBasis");
                        t.BatchID = batchid; //Batch is common for all AR transactions
                        t.CCID = dr.FieldOrDefault<int>("CorporateCostCenterID");
                        // Every AR transaction goes to the MCB client taken from the first loaded
                        // item row. The billed client is carried in UnitAccountID, negated, so
                        // ClientID 57 becomes -57.
                        t.ClientID = mMCBClientID;
                        t.CostCenterID = t.CCID;
                        t.Description = (string)dr["BillingNotes"];
                        // GetPostingCode returns null when no code row matches. Reading
                        // LineItemDescription two steps later then throws, and the catch handles
                        // it.
                        t.PostingCode = GetPostingCode(dr.FieldOrDefault<int>("PostingCodeID"));
                        t.PostingCodeID = dr.FieldOrDefault<int>("PostingCodeID");
                        t.PostingDate = postingdate;
                        t.RefundInvoiceID = nInv.InvoiceID;
                        t.Source = AlmeVo.Enums.TransactionSources.INVOICE;
                        t.TAcctID = dr.FieldOrDefault<int>("TAcctID");
                        t.UnitAccountID = dr.FieldOrDefault<int>("ClientID") * -1;
                        t.TempIndex = dr.FieldOrDefault<int>("TempIndex");
                        t.PaymentType = nInv.PaymentTypeID;
                        t.RefNumber = nInv.InvoiceNumber;
                        tp.ARTransactions.Add(t);
                        // An empty BillingType falls back to the notes. The value from the group's
                        // last row is used in the description below.
                        sTransactionDescUsed = (string)dr["BillingType"] == string.Empty ? t.Description : (string)dr["BillingType"];
                        sLastTaAccountDescriptionUsed = t.PostingCode.LineItemDescription == string.Empty ? sLastTaAccountDescriptionUsed : t.PostingCode.LineItemDescription;
                    }

                    int intReturn = 0;
                    string separator = " | ";
                    // The description takes the group's billing type, or failing that the last
                    // posting-code description, then the client name and the invoice number. For
                    // example: "Parking | Client A | 1001".
                    string descriptionToUse = sTransactionDescUsed != string.Empty ? sTransactionDescUsed : sLastTaAccountDescriptionUsed;
                    string invoiceNumber = nInv.InvoiceNumber != string.Empty ? separator + nInv.InvoiceNumber : string.Empty;
                    tp.Description = string.Concat(descriptionToUse, separator, nInv.ClientName, invoiceNumber);
                    tp.PostingDate = postingdate;
                    // The process uses the cost center of its first transaction. Every group has
                    // at least one row, so FirstOrDefault finds one.
                    tp.CostCenterID = tp.ARTransactions.OfType<ARTransaction>().FirstOrDefault().CostCenterID;

                    // A failure returns false after the invoice save and any earlier groups'
                    // postings have already run.
                    if (!tp.PostAR(ref mlocaldt, ref intReturn, ref erMsg, false))
                    {
                        return false;
                    }

                    // After PostAR each transaction has an ID and after Save each line item has a
                    // LineItemID. Matching on TempIndex pairs them, and a pair is skipped when
                    // either id is still 0.
                    ArrayList SQLS = new ArrayList();
                    foreach (ARTransaction ta in tp.ARTransactions)
                    {
                        int tatid = ta.ID;
                        int liid = 0;

                        foreach (APClasses.InvoiceLineItem li in nInv.LineItems)
                        {
                            if (li.TempIndex == ta.TempIndex)
                            {
                                liid = li.LineItemID;
                                break;
                            }
                        }

                        if (tatid != 0 && liid != 0)
                        {
                            SQLS.Add("EXEC [MCB_SaveARTLineItemLink] " + tatid.ToString() + "," + liid.ToString() + "," + nInv.InvoiceID.ToString() + "," + billingrecordid.ToString());
                        }
                    }

                    // Sends all link statements of this posting-code group in one call.
                    mlocaldt.ExecuteMultipleASYNC(SQLS, ref erMsg);
                }

                // After successful save of nInv, insert rows in tblMCBCBillingItemInvoiceLinks
                foreach (DataRow row in dtBillingItems.Rows)
                {
                    // Records one charge per billing item through MCB_PostCharge, with the amount,
                    // unit price, whole quantity and current user. A failure shows the error and
                    // returns false, and later items are skipped.
                    OleDbParameter[] param = new OleDbParameter[]
                    {
                        BuildParam.BuildParam(OleDbType.Integer, (int)row["BillingItemID"], "@BillingItemID"), 
                        BuildParam.BuildParam(OleDbType.Integer, (int)row["ClientId"], "@ClientId"), 
                        BuildParam.BuildParam(OleDbType.Decimal, (decimal)row["Amount"], "@Amount"), 
                        BuildParam.BuildParam(OleDbType.Decimal, (decimal)row["AmountPer"], "@AmountPer"), 
                        BuildParam.BuildParam(OleDbType.Integer, (int)row["Quantity"], "@Quantity"), 
                        BuildParam.BuildParam(OleDbType.Integer, musr.RefID, "@UserId")
                    };

                    // Call the stored procedure to save the invoice item
                    if (!mlocaldt.ExecuteSP("[MCB_PostCharge]", ref param, ref erMsg))
                    {
                        System.Windows.Forms.MessageBox.Show(erMsg);
                        return false;
                    }
                }
            }
            catch (Exception ex)
            {
                System.Windows.Forms.MessageBox.Show(ex.Message);
                return false;
            }

            return true;
        }

        /// <summary>
        /// Builds the invoice PDF. It fills placeholder codes in the RTF template resource with the
        /// corporate and client billing details, the invoice number and date, eight item slots and
        /// a total. It writes the result to a temp RTF file, converts that to PDF, and adds the PDF
        /// to the invoice as a new document.
        /// </summary>
        private void CreateInvoicePDF(APClasses.Invoice invoice)
        {
            // 0. Create a copy of the Invoice Template
            string newRTFString = Resources.ResourceManager.GetObject("CorporateInvoiceTemplate").ToString();
            // The corporate client supplies the letterhead fields and the invoice's client
            // supplies the bill-to fields.
            Common_Objects.Client corporatClient = this.gCore.GetCorporateAccountingClient();
            Common_Objects.Client client = this.gCore.Clients.GetClientFromID(invoice.ClientID);
            PrintEngine printEngine = new PrintEngine();

            // Maps
            List<CustomFieldCode> customFieldMap = new List<CustomFieldCode>()
            {
                new CustomFieldCode{ Code = "CorporateName", CurrentValue = corporatClient.Name },
                new CustomFieldCode{ Code = "CorporateStreetAddress", CurrentValue = corporatClient.BillingAddress1 },
                new CustomFieldCode{ Code = "CorporateCitySTZIP", CurrentValue = corporatClient.BillingCity + ", " + corporatClient.BillingState + ", " + corporatClient.BillingZip},
                new CustomFieldCode{ Code = "CorporatePhone", CurrentValue = corporatClient.BillingPhone},
                new CustomFieldCode{ Code = "ClientName", CurrentValue = client.Name },
                new CustomFieldCode{ Code = "ClientStreetAddress", CurrentValue = client.BillingAddress1 },
                new CustomFieldCode{ Code = "ClientCitySTZIP", CurrentValue = client.BillingCity + ", " + client.BillingState + ", " + client.BillingZip},
                new CustomFieldCode{ Code = "ClientPhone", CurrentValue = client.BillingPhone},
                new CustomFieldCode{ Code = "InvoiceNumber", CurrentValue = invoice.InvoiceNumber},
                new CustomFieldCode{ Code = "InvoiceDate", CurrentValue = invoice.InvoiceDate.ToString("yyyy-MM-dd")}
            };

            // The total is rebuilt from the item amounts shown, not read from the invoice header.
            decimal total = 0.0m;

            // The template has eight item slots. Slots beyond the line count are blanked so no
            // placeholder code is left in the text. Lines past the eighth appear neither in the
            // table nor in TotalDue.
            for (var i = 0; i < 8; i++)
            {
                var itemIndex = (i + 1).ToString();
                if (i < invoice.LineItems.Count)
                {
                    APClasses.InvoiceLineItem notNullInvoiceLineItem = (APClasses.InvoiceLineItem)invoice.LineItems[i];
                    customFieldMap.Add(new CustomFieldCode { Code = $"ItemDesc{itemIndex}", CurrentValue = notNullInvoiceLineItem.Description });
                    // F2 prints no group separators while N2 does, so 1234.5 shows as 1234.50 for
                    // quantity but 1,234.50 for price and total under a culture that groups
                    // thousands.
                    customFieldMap.Add(new CustomFieldCode { Code = $"ItemQ{itemIndex}", CurrentValue = notNullInvoiceLineItem.Quantity.ToString("F2") }); // Quantity
                    customFieldMap.Add(new CustomFieldCode { Code = $"ItemP{itemIndex}", CurrentValue = notNullInvoiceLineItem.UnitPrice.ToString("N2") }); // Unit Price
                    customFieldMap.Add(new CustomFieldCode { Code = $"ItemT{itemIndex}", CurrentValue = notNullInvoiceLineItem.Amount.ToString("N2") });
                    total += notNullInvoiceLineItem.Amount;
                }
                else
                {
                    customFieldMap.Add(new CustomFieldCode { Code = $"ItemDesc{itemIndex}", CurrentValue = string.Empty });
                    customFieldMap.Add(new CustomFieldCode { Code = $"ItemQ{itemIndex}", CurrentValue = string.Empty });
                    customFieldMap.Add(new CustomFieldCode { Code = $"ItemP{itemIndex}", CurrentValue = string.Empty });
                    customFieldMap.Add(new CustomFieldCode { Code = $"ItemT{itemIndex}", CurrentValue = string.Empty });
                }
            }

            customFieldMap.Add(new CustomFieldCode { Code = "TotalDue", CurrentValue = total.ToString("N2") });

            // Replacement is plain text in list order. A code that also occurs inside other
            // template text, or inside an earlier replacement value, is replaced there too.
            foreach (CustomFieldCode item in customFieldMap)
            {
                // Update Custom Fields
                newRTFString = newRTFString.Replace(item.Code, item.CurrentValue);
            }

            // 1. Generate a temp RTF file
            string sourceRTFPath = Common_Objects.Globals.gmUserSettingsPath + @"/temp/" + Guid.NewGuid().ToString() + ".rtf";
            // The temp folder under the user settings path must already exist. Guid names keep
            // parallel invoices from overwriting each other's files.
            File.WriteAllText(sourceRTFPath, newRTFString);

            // 2. Create the PDF.
            string sTestPath1 = Common_Objects.Globals.gmUserSettingsPath + @"/temp/" + Guid.NewGuid().ToString() + ".pdf";
            // The returned path is ignored. On a conversion failure the PDF path is unchanged, and
            // LoadBin then reads from that path.
            ConvertRTFToPDF(sourceRTFPath, ref sTestPath1);

            // 3. Save the Document as an attachment to the Invoice before finishing the process.
            string docTitle = "CorporateInvoice.pdf";
            string erMsg = "";
            if (!String.IsNullOrEmpty(docTitle))
            {
                Document d = new Document();
                d.CreatedBy = musr.RefID;
                d.AddedBy = musr.FirstName + " " + musr.LastName;
                d.DocTitle = docTitle;
                d.DocPath = sTestPath1;
                // Takes the text after the last dot of the temp path, which is "pdf".
                d.Extension = sTestPath1.Substring(sTestPath1.LastIndexOf(@".") + 1);
                d.ItemID = invoice.InvoiceID;
                d.ItemType = AlmeVo.Enums.ObjectTypes.Invoice;
                d.State = AlmeVo.Enums.ObjectStates.New;
                // Loads the PDF bytes into the document, so the stored attachment does not depend
                // on the temp file.
                d.LoadBin(sTestPath1, ref erMsg);
                invoice.Documents.Add(d);
            }
        }

        /// <summary>
        /// Loads the RTF into a RichEditDocumentServer and exports it to pdfPath through a
        /// printable component link. It returns the path on success and an empty string on any
        /// exception. The server is disposed in both cases.
        /// </summary>
        public string ConvertRTFToPDF(string rtfPath, ref string pdfPath)
        {
            try
            {
                // Load the RTF file
                using (RichEditDocumentServer server = new RichEditDocumentServer())
                {
                    server.LoadDocument(rtfPath, DevExpress.XtraRichEdit.DocumentFormat.Rtf);

                    // Export as PDF
                    DevExpress.XtraPrinting.PrintableComponentLink link =
                        new DevExpress.XtraPrinting.PrintableComponentLink(new PrintingSystem());
                    link.Component = server;

                    // Export the file
                    link.ExportToPdf(pdfPath);
                }

                return pdfPath;
            }
            catch (Exception)
            {
                return string.Empty;
            }
        }

        /// <summary>
        /// Posts one client bucket with the newer AP invoice entry. It loads the client's AP
        /// process, builds the header from the first row, and adds workflow actions up to the
        /// chosen level. It adds one line item per row and records a BillRun per client and billing
        /// record, then saves. All AR transactions of the bucket then go into a single posting,
        /// with each linked to its line item by TempIndex. Unlike the original path, it attaches no
        /// PDF and calls no MCB_PostCharge.
        /// </summary>
        private bool PostThisItemNew(ARBucket arb, string workflowlevel, DateTime postingdate, int batchid, AlmeVo.Enums.PaymentTypes paymentType)
        {
            try
            {
                globalTaskIndexProcess++;

                mFrmProgress.SetProgress($"Task {globalTaskIndexProcess} of {totalTaskProcess} - Creating invoice for current client.", globalTaskIndexProcess * 100 / totalTaskProcess);

                string erMsg = "";

                var dataRow = arb.DRS[0];
                int billingrecordid = dataRow.FieldOrDefault<int>("BillingRecordID");

                //Load invoice data
                Abstracts.AP.APInvoiceAbs invoice;

                var functions = new CreateEmptyClass();
                var erHelper = functions.GetEmptyErrorHelper();

                var entry = new APApplicationLayer.APInvoiceEntry(mlocaldt.ConnectionString, mlocaldt.URL, (int)mlocaldt.ConnectionType, musr.RefID, musr.Username, musr.Password, musr.DisplayFL.ToString());
                invoice = entry.Invoice;
                // The process is loaded before the header fields are set from the row, so it uses
                // the ClientID the new entry object starts with.
                entry.LoadProcess(invoice.ClientID, erHelper);

                // The flag and message are set here directly, so the completion handler shows the
                // process-load error.
                if (erHelper.SomethingWrong)
                {
                    bposterror = true;
                    mpostermsg = erHelper.Message;
                    return false;
                }

                // The invoice carries the loaded process, which AddWFActionsNew walks again when
                // it adds actions.
                invoice.Process = entry.GetProcess();

                var account = functions.GetAccountDisplayObj();
                account.AccountID = dataRow.FieldOrDefault<int>("LastPaymentGLAccountID");

                invoice.InvoiceDetails.InvoiceNumber = AutoGenerateInvoiceNumber(dataRow.FieldOrDefault<int>("ClientID"), postingdate);
                invoice.InvoiceDetails.Amount = dataRow.FieldOrDefault<decimal>("TotalAmount");
                invoice.ClientID = dataRow.FieldOrDefault<int>("ClientID");

                var payee = new APBusiness.Models.APPayee();
                payee.PayeeID = dataRow.FieldOrDefault<int>("PayeeID");

                invoice.InvoiceDetails.Payee = payee;
                invoice.InvoiceDetails.PayeeID = dataRow.FieldOrDefault<int>("PayeeID");
                invoice.InvoiceDetails.PayeeType = AlmeVo.Enums.ObjectTypes.Payee;
                invoice.InvoiceDetails.PaymentCCID = dataRow.FieldOrDefault<int>("CostCenterID");
                invoice.InvoiceDetails.PaymentGLAccount = account;
                invoice.InvoiceDetails.PaymentType = paymentType;

                // Invoice, posting and due dates all take the posting date, so the invoice is due
                // at once.
                invoice.InvoiceDates.InvoiceDate = postingdate;
                invoice.InvoiceDates.PostingDate = postingdate;
                invoice.InvoiceDates.DueDate = postingdate;

                AddWFActionsNew(invoice, workflowlevel, postingdate, invoice.APBasis);

                string billingType = string.Empty;
                int taTransactionCounter = 0;
                int taTotalmountOfTransactions = arb.DRS.Count;

                foreach (var dr in arb.DRS)
                {
                    taTransactionCounter++;
                    globalTaskIndexProcess++;
                    mFrmProgress.SetProgress($"Task {globalTaskIndexProcess} of {totalTaskProcess} - Creating AR transaction {taTransactionCounter} of {taTotalmountOfTransactions} for current client.", globalTaskIndexProcess * 100 / totalTaskProcess);

                    // Creates or reuses the run record for this client and billing record.
                    // PostItems saves these records after every bucket is done.
                    var billrun = GetBillRun(invoice.ClientID, dr.FieldOrDefault<int>("BillingRecordID"), postingdate);

                    var li = functions.GetEmptyInvoiceLineItem();

                    var expenseAccount = functions.GetAccountDisplayObj();
                    expenseAccount.AccountID = dr.FieldOrDefault<int>("GLAccountID");

                    // Each line is marked Modified so that SaveInvoice writes it.
                    li.ObjectState = AlmeVo.Enums.ObjectStates.Modified;
                    li.Amount = dr.FieldOrDefault<decimal>("TotalAmount");
                    li.CostCenterID = dr.FieldOrDefault<int>("CostCenterID");
                    li.ShortDesc = (string)dr["BillingType"];
                    li.LongDesc = (string)dr["BillingNotes"];
                    li.ExpenseGLAccount = expenseAccount;
                    li.Is1099Item = true;
                    li.Quantity = dr.FieldOrDefault<decimal>("Quantity");
                    li.UnitPrice = dr.FieldOrDefault<decimal>("AmountPer");
                    li.PostingDate = postingdate;
                    // Uses the same form-wide counter as the other paths, so these TempIndex
                    // values never repeat another bucket's.
                    li.tempindex = _iliindex;

                    if (!dr.Table.Columns.Contains("TempIndex"))
                    {
                        dr.Table.Columns.Add("TempIndex", typeof(int));
                    }
                    dr["TempIndex"] = li.tempindex;
                    // Keeps the last non-empty short description, which becomes the AR process
                    // description below.
                    billingType = li.ShortDesc == string.Empty ? billingType : li.ShortDesc;
                    _iliindex++;

                    invoice.LineItems.Add(li);
                }

                // The save fills in InvoiceID and the LineItemIDs that the transactions and link
                // statements below read.
                entry.SaveInvoice(erHelper);

                // One process for every row in the bucket, whatever the posting code, on the
                // invoice's payment cost center.
                TransactionProcess tp = new TransactionProcess(invoice.InvoiceDetails.PaymentCCID);
                string ataTypeDescUsed = string.Empty;
                foreach (var dr in arb.DRS)
                {
                    ARTransaction t = new ARTransaction();
                    t.ACH = false;
                    t.ACHDefinitionID = 0;
                    t.ACHItemID = 0;
                    t.Amount = dr.FieldOrDefault<decimal>("TotalAmount");
                    t.ARBasis = (AlmeVo.Enums.AccountingBasis)dr.FieldOrDefault<int>("ARBasis");
                    t.BatchID = batchid; //Batch is common for all AR transactions
                    t.CCID = dr.FieldOrDefault<int>("CorporateCostCenterID");
                    t.ClientID = mMCBClientID;
                    t.CostCenterID = t.CCID;
                    t.Description = (string)dr["BillingNotes"];
                    // A posting code that cannot be found gives null, and the LineItemDescription
                    // read later in this loop then throws into the catch.
                    t.PostingCode = GetPostingCode(dr.FieldOrDefault<int>("PostingCodeID"));
                    t.PostingCodeID = dr.FieldOrDefault<int>("PostingCodeID");
                    t.PostingDate = postingdate;
                    t.RefundInvoiceID = invoice.InvoiceID;
                    t.Source = AlmeVo.Enums.TransactionSources.INVOICE;
                    t.TAcctID = dr.FieldOrDefault<int>("TAcctID");
                    t.UnitAccountID = dr.FieldOrDefault<int>("ClientID") * -1;
                    t.TempIndex = dr.FieldOrDefault<int>("TempIndex");
                    t.RefNumber = invoice.InvoiceDetails.InvoiceNumber;
                    tp.ARTransactions.Add(t);
                    ataTypeDescUsed = t.PostingCode.LineItemDescription == string.Empty ? ataTypeDescUsed : t.PostingCode.LineItemDescription;
                }

                int intReturn = 0;
                string separator = " | ";
                string descriptionToUse = billingType != string.Empty ? billingType : ataTypeDescUsed;
                string invoiceNumber = invoice.InvoiceDetails.InvoiceNumber != string.Empty ? separator + invoice.InvoiceDetails.InvoiceNumber : string.Empty;
                // The description is the billing type, or the last posting-code description,
                // followed by " | " and the client name. For example: "Parking | Client A".
                tp.Description = string.Concat(descriptionToUse, separator, (string)dataRow["ClientName"]);
                tp.PostingDate = postingdate;
                tp.CostCenterID = tp.ARTransactions.OfType<ARTransaction>().FirstOrDefault().CostCenterID;

                // A failure returns false after the invoice has already been saved.
                if (!tp.PostAR(ref mlocaldt, ref intReturn, ref erMsg, false))
                {
                    return false;
                }

                ArrayList SQLS = new ArrayList();
                // Pairs each posted transaction with its line item through TempIndex. The stored
                // procedure links the two ids with the invoice and the first row's billing record.
                foreach (ARTransaction ta in tp.ARTransactions)
                {
                    int tatid = ta.ID;
                    int liid = 0;

                    foreach (Abstracts.AP.APInvoiceLineItemAbs li in invoice.LineItems)
                    {
                        if (li.tempindex == ta.TempIndex)
                        {
                            liid = li.LineItemID;
                            break;
                        }
                    }

                    if (tatid != 0 && liid != 0)
                    {
                        SQLS.Add("EXEC [MCB_SaveARTLineItemLink] " + tatid.ToString() + "," + liid.ToString() + "," + invoice.InvoiceID.ToString() + "," + billingrecordid.ToString());
                    }
                }

                mlocaldt.ExecuteMultipleASYNC(SQLS, ref erMsg);
            }
            catch (Exception ex)
            {
                System.Windows.Forms.MessageBox.Show(ex.Message);
                return false;
            }

            return true;
        }

        /// <summary>
        /// Posts a bucket of imported rows with the older invoice classes. It follows the original
        /// path with these differences: the billing record id is 0 and the AP basis comes from the
        /// ARBasis column. Each posting-code group also opens on the first row's corporate cost
        /// center, and each AR transaction is described by its BillingType. The catch also sets
        /// mpostermsg, so the completion handler shows the exception text.
        /// </summary>
        private bool PostThisImportedItem(ARBucket arb, string workflowlevel, DateTime postingdate, int batchid, AlmeVo.Enums.PaymentTypes paymentType)
        {
            try
            {
                globalTaskIndexProcess++;
                mFrmProgress.SetProgress($"Task {globalTaskIndexProcess} of {totalTaskProcess} - Creating invoice for current client.", globalTaskIndexProcess * 100 / totalTaskProcess);

                System.Data.DataRow[] firstDataRowAsArray = new System.Data.DataRow[] { arb.DRS[0] };
                // Merged imports have no billing record, so every line-item link from this bucket
                // records 0.
                int billingrecordid = 0;
                APClasses.Invoice nInv = new APClasses.Invoice(mlocaldt.ConnectionString, mlocaldt.URL, mlocaldt.ConnectionType, musr.RefID);
                nInv.PayeeName = firstDataRowAsArray[0].FieldOrDefault<string>("PayeeName");
                nInv.InvoiceNumber = AutoGenerateInvoiceNumber(firstDataRowAsArray[0].FieldOrDefault<int>("ClientID"), postingdate);
                nInv.Amount = firstDataRowAsArray[0].FieldOrDefault<decimal>("TotalAmount");
                nInv.APAccountID = firstDataRowAsArray[0].FieldOrDefault<int>("APGLAccountID");
                // Imported rows take the invoice's AP basis from their AR basis value.
                nInv.APBasis = (AlmeVo.Enums.AccountingBasis)firstDataRowAsArray[0].FieldOrDefault<int>("ARBasis");
                nInv.ClientID = firstDataRowAsArray[0].FieldOrDefault<int>("ClientID");
                nInv.ClientName = (string)firstDataRowAsArray[0]["ClientName"];
                nInv.PayeeID = firstDataRowAsArray[0].FieldOrDefault<int>("PayeeID");
                nInv.PayeeType = AlmeVo.Enums.ObjectTypes.Payee;
                nInv.PaymentCCID = firstDataRowAsArray[0].FieldOrDefault<int>("CostCenterID");
                nInv.PaymentGLAccountID1 = firstDataRowAsArray[0].FieldOrDefault<int>("LastPaymentGLAccountID");
                nInv.PaymentTypeID = paymentType;

                AddWFActionsOriginal(nInv, workflowlevel, postingdate, nInv.APBasis);

                // DataTable to store BillingItemID, ClientId, Amount, AmountPer, and Quantity values
                DataTable dtBillingItems = new DataTable();
                dtBillingItems.Columns.Add("BillingItemID", typeof(int));
                dtBillingItems.Columns.Add("ClientId", typeof(int));
                dtBillingItems.Columns.Add("Amount", typeof(decimal));
                dtBillingItems.Columns.Add("AmountPer", typeof(decimal));
                dtBillingItems.Columns.Add("Quantity", typeof(int));

                string billingType = String.Empty;

                foreach (var dr in arb.DRS)
                {
                    APClasses.InvoiceLineItem li = new APClasses.InvoiceLineItem(mlocaldt.ConnectionString, mlocaldt.URL, mlocaldt.ConnectionType, musr.RefID);
                    li.Amount = dr.FieldOrDefault<decimal>("TotalAmount");
                    li.CostCenterID = dr.FieldOrDefault<int>("CostCenterID");
                    li.Description = (string)dr["BillingType"];
                    li.LongDescription = (string)dr["BillingNotes"];
                    li.ExpenseGLAccountID = dr.FieldOrDefault<int>("GLAccountID");
                    li.Is1099Item = true;
                    li.Quantity = dr.FieldOrDefault<decimal>("Quantity");
                    li.UnitPrice = dr.FieldOrDefault<decimal>("AmountPer");
                    li.PostingDate = postingdate;
                    if (!dr.Table.Columns.Contains("TempIndex"))
                    {
                        dr.Table.Columns.Add("TempIndex", typeof(int));
                    }
                    // Tags the line and the row with the same running counter value, the key used
                    // to pair transactions and lines after saving.
                    li.TempIndex = _iliindex;
                    dr["TempIndex"] = li.TempIndex;
                    // Keeps the last non-empty line description, used first when each group's
                    // process description is built.
                    billingType = li.Description == string.Empty ? billingType : li.Description;
                    _iliindex++;

                    nInv.LineItems.Add(li);

                    // Get BillingItemID and other necessary data
                    if (dr.Table.Columns.Contains("BillingItemID"))
                    {
                        int billingItemId = dr.FieldOrDefault<int>("BillingItemID");
                        if (billingItemId > 0) // Only add if BillingItemID exists
                        {
                            DataRow row = dtBillingItems.NewRow();
                            row["BillingItemID"] = billingItemId;
                            row["ClientId"] = dr.FieldOrDefault<int>("ClientID");
                            row["Amount"] = dr.FieldOrDefault<decimal>("TotalAmount");
                            row["AmountPer"] = dr.FieldOrDefault<decimal>("AmountPer");
                            row["Quantity"] = (int)dr.FieldOrDefault<decimal>("Quantity");
                            dtBillingItems.Rows.Add(row);
                        }
                    }
                }
                CreateInvoicePDF(nInv);

                string erMsg = "";
                if (!nInv.Save(ref erMsg))
                {
                    System.Windows.Forms.MessageBox.Show(erMsg);
                    return false;
                }

                var uniquePostingCodes = arb.DRS
                    .Where(row => row.Table.Columns.Contains("PostingCodeID"))
                    .Select(row => row.Field<int>("PostingCodeID"))
                    .Distinct()
                    .ToList();

                string sLastTaAccountDescriptionUsed = string.Empty;
                int taTransactionCounter = 0;
                int taTotalmountOfTransactions = arb.DRS.Count;

                foreach (var postingCodeId in uniquePostingCodes)
                {
                    // The cost center comes from the bucket's first row and is used for every
                    // posting-code group of this bucket.
                    TransactionProcess tp = new TransactionProcess(arb.DRS[0].FieldOrDefault<int>("CorporateCostCenterID"));
                    var rowsMatchingPostingCode = arb.DRS
                        .Where(row => row.Table.Columns.Contains("PostingCodeID") && row.Field<int>("PostingCodeID") == postingCodeId);

                    foreach (var dr in rowsMatchingPostingCode)
                    {
                        taTransactionCounter++;
                        globalTaskIndexProcess++;
                        mFrmProgress.SetProgress($"Task {globalTaskIndexProcess} of {totalTaskProcess} - Creating AR transaction {taTransactionCounter} of {taTotalmountOfTransactions} for current client.", globalTaskIndexProcess * 100 / totalTaskProcess);
                        ARTransaction t = new ARTransaction();
                        t.ACH = false;
                        t.ACHDefinitionID = 0;
                        t.ACHItemID = 0;
                        t.Amount = dr.FieldOrDefault<decimal>("TotalAmount");
                        t.ARBasis = (AlmeVo.Enums.AccountingBasis)dr.FieldOrDefault<int>("ARBasis");
                        t.BatchID = batchid; //Batch is common for all AR transactions
                        t.CCID = dr.FieldOrDefault<int>("CorporateCostCenterID");
                        t.ClientID = mMCBClientID;
                        t.CostCenterID = t.CCID;
                        // The billing type here is the imported Description, not the editable
                        // notes used by the other paths.
                        t.Description = (string)dr["BillingType"];
                        t.PostingCode = GetPostingCode(dr.FieldOrDefault<int>("PostingCodeID"));
                        t.PostingCodeID = dr.FieldOrDefault<int>("PostingCodeID");
                        t.PostingDate = postingdate;
                        t.RefundInvoiceID = nInv.InvoiceID;
                        t.Source = AlmeVo.Enums.TransactionSources.INVOICE;
                        t.TAcctID = dr.FieldOrDefault<int>("TAcctID");
                        t.UnitAccountID = dr.FieldOrDefault<int>("ClientID") * -1;
                        t.TempIndex = dr.FieldOrDefault<int>("TempIndex");
                        t.PaymentType = nInv.PaymentTypeID;
                        t.RefNumber = nInv.InvoiceNumber;
                        tp.ARTransactions.Add(t);
                        sLastTaAccountDescriptionUsed = t.PostingCode.LineItemDescription == string.Empty ? sLastTaAccountDescriptionUsed : t.PostingCode.LineItemDescription;
                    }

                    int intReturn = 0;
                    string separator = " | ";
                    // The billing type collected from the lines comes first, and the last
                    // posting-code description is used only when every line's type was empty.
                    string descriptionToUse = billingType != string.Empty ? billingType : sLastTaAccountDescriptionUsed;
                    string invoiceNumber = nInv.InvoiceNumber != string.Empty ? separator + nInv.InvoiceNumber : string.Empty;
                    tp.Description = string.Concat(descriptionToUse, separator, nInv.ClientName, invoiceNumber);
                    tp.PostingDate = postingdate;

                    // Returns false after the invoice save and any earlier groups' postings have
                    // already run.
                    if (!tp.PostAR(ref mlocaldt, ref intReturn, ref erMsg, false))
                    {
                        return false;
                    }

                    ArrayList SQLS = new ArrayList();
                    foreach (ARTransaction ta in tp.ARTransactions)
                    {
                        int tatid = ta.ID;
                        int liid = 0;

                        foreach (APClasses.InvoiceLineItem li in nInv.LineItems)
                        {
                            if (li.TempIndex == ta.TempIndex)
                            {
                                liid = li.LineItemID;
                                break;
                            }
                        }

                        if (tatid != 0 && liid != 0)
                        {
                            // The link records 0 as the billing record for every imported line.
                            SQLS.Add("EXEC [MCB_SaveARTLineItemLink] " + tatid.ToString() + "," + liid.ToString() + "," + nInv.InvoiceID.ToString() + "," + billingrecordid.ToString());
                        }
                    }

                    mlocaldt.ExecuteMultipleASYNC(SQLS, ref erMsg);
                }

                // After successful save of nInv, insert rows in tblMCBCBillingItemInvoiceLinks
                foreach (DataRow row in dtBillingItems.Rows)
                {
                    OleDbParameter[] param = new OleDbParameter[]
                    {
                        BuildParam.BuildParam(OleDbType.Integer, (int)row["BillingItemID"], "@BillingItemID"), BuildParam.BuildParam(OleDbType.Integer, (int)row["ClientId"], "@ClientId"), BuildParam.BuildParam(OleDbType.Decimal, (decimal)row["Amount"], "@Amount"), BuildParam.BuildParam(OleDbType.Decimal, (decimal)row["AmountPer"], "@AmountPer"), BuildParam.BuildParam(OleDbType.Integer, (int)row["Quantity"], "@Quantity"), BuildParam.BuildParam(OleDbType.Integer, musr.RefID, "@UserId") };
                    // Call the stored procedure to save the invoice item
                    if (!mlocaldt.ExecuteSP("[MCB_PostCharge]", ref param, ref erMsg))
                    {
                        System.Windows.Forms.MessageBox.Show(erMsg);
                        return false;
                    }
                }
            }
            catch (Exception ex)
            {
                // Storing the text lets the completion handler show it, once PostItems sets the
                // error flag from the false result.
                mpostermsg = ex.Message;
                System.Windows.Forms.MessageBox.Show(ex.Message);
                return false;
            }

            return true;
        }

        /// <summary>
        /// Finds a posting code by id. The run's list is checked first. On a miss the full
        /// posting-code table is loaded into dspc the first time it is needed and reused
        /// afterwards, and a PostingCode is built from the first matching row. It returns null when
        /// no row has the id.
        /// </summary>
        private PostingCode GetPostingCode(int pcid)
        {
            PostingCode pc = pcs.Find(delegate (PostingCode x) { return x.ID == pcid; });
            if (pc == null)
            {
                string erMsg = "";
                if (dspc == null)
                {
                    dspc = new System.Data.DataSet();
                    OleDbParameter[] parameters = new OleDbParameter[]
                    {
                        BuildParam.BuildParam(OleDbType.Integer, -2, "@ClientID")
                    };

                    // A fill failure shows a message from the worker thread, and dspc is still
                    // kept as loaded.
                    if (!mlocaldt.ExecuteSPFill("[LoadPostingCodes]", ref parameters, "PC", ref dspc, ref erMsg))
                    {
                        System.Windows.Forms.MessageBox.Show(erMsg);
                    }
                }

                // The id is an int, so the Select expression is a plain numeric comparison.
                DataRow[] drs = dspc.Tables["PC"].Select("PostingCodeID = " + pcid.ToString());
                for (int i = 0; i < drs.Length; i++)
                {
                    pc = new PostingCode(drs[i]);
                    break;
                }
            }

            return pc;
        }
        /// <summary>
        /// Opens the pending-charges form as a modal dialog, then reloads every grid so changes to
        /// charges show up. The reload rebinds the tables, so earlier checkmarks and imported rows
        /// are dropped.
        /// </summary>
        private void btnManageCharges_Click(object sender, EventArgs e)
        {
            using (var frm = new MCBCharges.frmMCBPendingCharges(this.mlocaldt, this.musr, this.gCore.Clients))
            {
                frm.ShowDialog(this);
            }

            this.LoadGrids();
        }

        /// <summary>
        /// Adds the older-style workflow actions up to the chosen level. Create is always added.
        /// The client's workflow settings come from the first matching row of
        /// MCB_LoadClientWorkFlows, loaded once per form. Each level adds the earlier steps that
        /// the client enables, and PostToGL is added only for accrual invoices. For example, "AP
        /// Approved" for a cash-basis client with received, validated and AP approval enabled
        /// (count 2) and auto check adds Create, Receive, Validate, two override approvals,
        /// APApprove and ReadyToPay.
        /// </summary>
        private void AddWFActionsOriginal(APClasses.Invoice nInv, string WorkFlowLevel, DateTime PostingDate, AlmeVo.Enums.AccountingBasis APBasis)
        {
            nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Create);

            bool accrualPosting = false;
            bool received = false;
            bool validated = false;
            bool onhold = false;
            bool posted = false;
            bool apaprv = false;
            bool mgraprv = false;
            bool bdaprv = false;
            bool readytopay = false;
            bool autopay = false;
            DateTime postdate = PostingDate;
            int approvalsnum = 0;
            int mgrapprovalsnum = 0;
            int boardapprovalsnum = 0;

            string erMsg = "";

            // The workflow DataSet is cached on the form, so changes to workflows made after the
            // first posting are not seen until the form is reopened.
            if (mDSWF == null)
            {
                mDSWF = new System.Data.DataSet();
                mlocaldt.ExecuteSPFill("[MCB_LoadClientWorkFlows]", "WF", ref mDSWF, ref erMsg);
            }

            // Only the first row for the client is read. A client with no row keeps every flag
            // false and gets only Create.
            foreach (System.Data.DataRow dr in mDSWF.Tables["WF"].Select("ClientID = " + nInv.ClientID.ToString()))
            {
                received = dr.FieldOrDefault<bool>("Received");
                validated = dr.FieldOrDefault<bool>("Validated");
                onhold = dr.FieldOrDefault<bool>("OnHold");
                posted = dr.FieldOrDefault<bool>("PostedToGL");
                apaprv = dr.FieldOrDefault<bool>("APApproved");
                mgraprv = dr.FieldOrDefault<bool>("MgrApproved");
                bdaprv = dr.FieldOrDefault<bool>("BoardApproved");
                readytopay = dr.FieldOrDefault<bool>("ReadyToPay");
                autopay = dr.FieldOrDefault<bool>("AutoCheck");
                approvalsnum = dr.FieldOrDefault<int>("APApprovedNum");
                mgrapprovalsnum = dr.FieldOrDefault<int>("MgrApprovedNum");
                boardapprovalsnum = dr.FieldOrDefault<int>("BoardApprovedNum");
                break;
            }

            // This switch only decides whether GL posting applies: every level from "Post to GL"
            // up counts when the AP basis is Accrual.
            switch (WorkFlowLevel)
            {
                case "Post to GL":
                    if (APBasis == AlmeVo.Enums.AccountingBasis.Accrual)
                    {
                        accrualPosting = true;
                    }
                    break;
                case "AP Approved":
                    if (APBasis == AlmeVo.Enums.AccountingBasis.Accrual)
                    {
                        accrualPosting = true;
                    }
                    break;
                case "Manager Approved":
                    if (APBasis == AlmeVo.Enums.AccountingBasis.Accrual)
                    {
                        accrualPosting = true;
                    }
                    break;
                case "Board Approved":
                    if (APBasis == AlmeVo.Enums.AccountingBasis.Accrual)
                    {
                        accrualPosting = true;
                    }
                    break;
                case "Ready to Pay":
                    if (APBasis == AlmeVo.Enums.AccountingBasis.Accrual)
                    {
                        accrualPosting = true;
                    }
                    break;
            }
            // Every level sets the invoice date to the posting date, even "Received".
            nInv.InvoiceDate = PostingDate;
            switch (WorkFlowLevel)
            {
                case "Received":
                    if (received)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Receive);
                        nInv.Received = true;
                        nInv.ReceivedDate = PostingDate;
                    }
                    break;
                case "Validated":
                    if (received)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Receive);
                        nInv.Received = true;
                        nInv.ReceivedDate = PostingDate;
                    }
                    if (validated)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Validate);
                        nInv.Validated = true;
                        nInv.ValidatedDate = PostingDate;
                    }
                    break;
                // "On Hold" adds receive, validate and hold but never GL posting, because
                // accrualPosting stays false for this level.
                case "On Hold":
                    if (received)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Receive);
                        nInv.Received = true;
                        nInv.ReceivedDate = PostingDate;
                    }
                    if (validated)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Validate);
                        nInv.Validated = true;
                        nInv.ValidatedDate = PostingDate;
                    }
                    if (onhold)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Hold);
                        nInv.OnHold = true;
                        nInv.OnHoldDate = PostingDate;
                    }
                    break;
                case "Post to GL":
                    if (received)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Receive);
                        nInv.Received = true;
                        nInv.ReceivedDate = PostingDate;
                    }
                    if (validated)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Validate);
                        nInv.Validated = true;
                        nInv.ValidatedDate = PostingDate;
                    }
                    // Both conditions must hold: the client's workflow includes GL posting and the
                    // invoice is accrual-based.
                    if (posted && accrualPosting)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.PostToGL);
                        nInv.APPosted = true;
                        nInv.PostingDate = PostingDate;
                    }
                    break;
                case "AP Approved":
                    if (received)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Receive);
                        nInv.Received = true;
                        nInv.ReceivedDate = PostingDate;
                    }
                    if (validated)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Validate);
                        nInv.Validated = true;
                        nInv.ValidatedDate = PostingDate;
                    }
                    if (posted && accrualPosting)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.PostToGL);
                        nInv.APPosted = true;
                        nInv.PostingDate = PostingDate;
                    }
                    if (apaprv)
                    {
                        // With more than one required AP approval, the override approvals and
                        // actions are added first, then the single APApprove action.
                        ApprovalsAndActions(ApproverTypes.AP, approvalsnum, nInv);
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.APApprove);
                        nInv.APApproved = true;
                        nInv.APApprovedDate = PostingDate;
                    }
                    // At this level the invoice becomes ready to pay only when the client has auto
                    // check on and needs neither manager nor board approval.
                    if (autopay && !bdaprv && !mgraprv)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.ReadyToPay);
                        nInv.ReadyToPay = true;
                        nInv.ReadyToPayDate = PostingDate;
                    }
                    break;
                case "Manager Approved":
                    if (received)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Receive);
                        nInv.Received = true;
                        nInv.ReceivedDate = PostingDate;
                    }
                    if (validated)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Validate);
                        nInv.Validated = true;
                        nInv.ValidatedDate = PostingDate;
                    }
                    if (posted && accrualPosting)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.PostToGL);
                        nInv.APPosted = true;
                        nInv.PostingDate = PostingDate;
                    }
                    if (apaprv)
                    {
                        ApprovalsAndActions(ApproverTypes.AP, approvalsnum, nInv);
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.APApprove);
                        nInv.APApproved = true;
                        nInv.APApprovedDate = PostingDate;
                    }
                    if (mgraprv)
                    {
                        ApprovalsAndActions(ApproverTypes.Manager, mgrapprovalsnum, nInv);
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.ManagerApprove);
                        nInv.MgrApproved = true;
                        nInv.MgrApprovedDate = PostingDate;
                    }
                    // At manager level the board approval is the only later step that stops
                    // automatic ready-to-pay.
                    if (autopay && !bdaprv)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.ReadyToPay);
                        nInv.ReadyToPay = true;
                        nInv.ReadyToPayDate = PostingDate;
                    }
                    break;
                case "Board Approved":
                    if (received)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Receive);
                        nInv.Received = true;
                        nInv.ReceivedDate = PostingDate;
                    }
                    if (validated)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Validate);
                        nInv.Validated = true;
                        nInv.ValidatedDate = PostingDate;
                    }
                    if (posted && accrualPosting)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.PostToGL);
                        nInv.APPosted = true;
                        nInv.PostingDate = PostingDate;
                    }
                    if (apaprv)
                    {
                        ApprovalsAndActions(ApproverTypes.AP, approvalsnum, nInv);
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.APApprove);
                        nInv.APApproved = true;
                        nInv.APApprovedDate = PostingDate;
                    }
                    if (mgraprv)
                    {
                        ApprovalsAndActions(ApproverTypes.Manager, mgrapprovalsnum, nInv);
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.ManagerApprove);
                        nInv.MgrApproved = true;
                        nInv.MgrApprovedDate = PostingDate;
                    }
                    if (bdaprv)
                    {
                        ApprovalsAndActions(ApproverTypes.Board, boardapprovalsnum, nInv);
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.BoardApprove);
                        nInv.BoardApproved = true;
                        nInv.BoardApprovedDate = PostingDate;
                    }
                    // At board level every approval step has run, so auto check alone sets
                    // ready-to-pay.
                    if (autopay)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.ReadyToPay);
                        nInv.ReadyToPay = true;
                        nInv.ReadyToPayDate = PostingDate;
                    }
                    break;
                case "Ready to Pay":
                    if (received)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Receive);
                        nInv.Received = true;
                        nInv.ReceivedDate = PostingDate;
                    }
                    if (validated)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Validate);
                        nInv.Validated = true;
                        nInv.ValidatedDate = PostingDate;
                    }
                    if (posted && accrualPosting)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.PostToGL);
                        nInv.APPosted = true;
                        nInv.PostingDate = PostingDate;
                    }
                    if (apaprv)
                    {
                        ApprovalsAndActions(ApproverTypes.AP, approvalsnum, nInv);
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.APApprove);
                        nInv.APApproved = true;
                        nInv.APApprovedDate = PostingDate;
                    }
                    if (mgraprv)
                    {
                        ApprovalsAndActions(ApproverTypes.Manager, mgrapprovalsnum, nInv);
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.ManagerApprove);
                        nInv.MgrApproved = true;
                        nInv.MgrApprovedDate = PostingDate;
                    }
                    if (bdaprv)
                    {
                        ApprovalsAndActions(ApproverTypes.Board, boardapprovalsnum, nInv);
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.BoardApprove);
                        nInv.BoardApproved = true;
                        nInv.BoardApprovedDate = PostingDate;
                    }
                    // The "Ready to Pay" level uses the client's ReadyToPay flag, not the
                    // auto-check flag the approval levels use.
                    if (readytopay)
                    {
                        nInv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.ReadyToPay);
                        nInv.ReadyToPay = true;
                        nInv.ReadyToPayDate = PostingDate;
                    }
                    break;
            }
        }

        /// <summary>
        /// Adds the newer-style actions by walking the client's AP process stages in order. An
        /// action is created for each stage up to and including the first one that matches the
        /// chosen level. AP, manager and board approval actions are stored with the Approved type.
        /// For example, stages Received, Validated, ApApproved and ReadyToPay with level
        /// "Validated" produce actions for Received and Validated.
        /// </summary>
        private void AddWFActionsNew(Abstracts.AP.APInvoiceAbs nInv, string WorkFlowLevel, DateTime PostingDate, AlmeVo.Enums.AccountingBasis APBasis)
        {
            var erFunctions = new CreateEmptyClass();
            var erHelper = erFunctions.GetEmptyErrorHelper();
            
            var entry = new APApplicationLayer.APInvoiceEntry(mlocaldt.ConnectionString, mlocaldt.URL, (int)mlocaldt.ConnectionType, musr.RefID, musr.Username, musr.Password, musr.DisplayFL.ToString());
            entry.LoadProcess(nInv.ClientID, erHelper);

            // The action list is replaced, so any actions already on the invoice are dropped.
            entry.Invoice = nInv;
            nInv.Actions = erFunctions.CreateInvoiceActionList();

            foreach (var stage in entry.GetProcess().Stages)
            {
                bool apply = false;

                // A level with no case here, such as "On Hold", never sets apply, so every stage
                // gets an action.
                switch (WorkFlowLevel)
                {
                    case "Received":
                        if (stage.Type == APStatic.Enums.APEnums.WorkFlowTypes.Received)
                        {
                            apply = true;
                        }
                        break;
                    case "Validated":
                        if (stage.Type == APStatic.Enums.APEnums.WorkFlowTypes.Validated)
                        {
                            apply = true;
                        }
                        break;
                    case "Post to GL":
                        if (stage.Type == APStatic.Enums.APEnums.WorkFlowTypes.PostToGL)
                        {
                            apply = true;
                        }
                        break;
                    case "AP Approved":
                        if (stage.Type == APStatic.Enums.APEnums.WorkFlowTypes.ApApproved)
                        {
                            apply = true;
                        }
                        break;
                    case "Manager Approved":
                        if (stage.Type == APStatic.Enums.APEnums.WorkFlowTypes.ManagerApproved)
                        {
                            apply = true;
                        }
                        break;
                    case "Board Approved":
                        if (stage.Type == APStatic.Enums.APEnums.WorkFlowTypes.BoardApproved)
                        {
                            apply = true;
                        }
                        break;
                    case "Ready to Pay":
                        if (stage.Type == APStatic.Enums.APEnums.WorkFlowTypes.ReadyToPay)
                        {
                            apply = true;
                        }
                        break;
                }

                // The action is created before the apply check, so the stage that matches the
                // level is included.
                var action = new APBusiness.Models.InvoiceActions.APAFactory().CreateAction(nInv.InvoiceID, stage, stage.WorkFlowActionType(true), musr.RefID, musr.DisplayFL.ToString(), nInv.InvoiceDates.PostingDate);

                switch (stage.WorkFlowActionType(true))
                {
                    case APStatic.Enums.APEnums.WorkFlowActionTypes.APApproved:
                    case APStatic.Enums.APEnums.WorkFlowActionTypes.BoardApproved:
                    case APStatic.Enums.APEnums.WorkFlowActionTypes.ManagerApproved:
                        action.ActionType = APStatic.Enums.APEnums.WorkFlowActionTypes.Approved;
                        break;
                }

                ((List<Abstracts.AP.APInvoiceActionABS>)nInv.Actions).Add(action);

                // Stops right after the matching stage, so later stages get no action.
                if (apply)
                {
                    break;
                }
            }
        }

        /// <summary>
        /// Adds override approvals only when more than one approval of this type is needed. For
        /// each required approval it adds an Approval signed by the current user and a matching
        /// workflow action with an override note. For example, num 3 adds three of each, while num
        /// 0 or 1 adds nothing. The caller still adds its own single approve action in every case.
        /// </summary>
        private void ApprovalsAndActions(APClasses.Approval.ApproverTypes ApproverType, int num, APClasses.Invoice inv)
        {
            if (num > 1)
            {
                for (int i = 1; i <= num; i++)
                {
                    APClasses.Approval appr = new APClasses.Approval(mlocaldt.ConnectionString, mlocaldt.URL, mlocaldt.ConnectionType, musr.RefID);
                    appr.ApprovalDate = System.DateTime.Now;
                    appr.ApproverID = musr.RefID;
                    appr.ApproverName = musr.DisplayFL.ToString();
                    appr.ApproverRefType = AlmeVo.Enums.UserTypes.Normal;
                    appr.ApproverType = ApproverType;
                    appr.ClientID = inv.ClientID;
                    appr.InvoiceID = inv.InvoiceID;
                    appr.State = AlmeVo.Enums.ObjectStates.New;

                    inv.PendingApprovals.Add(appr);

                    Common_Objects.WorkFlowAction a = new Common_Objects.WorkFlowAction()
                    {
                        ActionDate = System.DateTime.Now,
                        ActionType = (ApproverType == ApproverTypes.AP) ? AlmeVo.Enums.WorkFlowActionTypes.APApprove : (ApproverType == ApproverTypes.Manager) ? AlmeVo.Enums.WorkFlowActionTypes.ManagerApprove : AlmeVo.Enums.WorkFlowActionTypes.BoardApprove,
                        ItemID = inv.InvoiceID,
                        ItemType = AlmeVo.Enums.WorkFlowItemTypes.Invoice,
                        Notes = (musr.DisplayFL)?.ToString() + " overrode all remaining " + ((ApproverType == ApproverTypes.AP) ? "AP" : (ApproverType == ApproverTypes.Manager) ? "Manager" : "Board") + " approvals (via 'generate memorized invoice' process).",
                        PersonID = musr.RefID,
                        PersonType = Common_Objects.WorkFlowAction.PersonTypes.Contact
                    };

                    inv.NewWorkFlowActions.Add(a);
                }
            }
        }

        /// <summary>
        /// Asks the GenerateInvoiceNumber procedure for a number, based on the client and the
        /// posting date. It returns an empty string when the call fails, and the posting paths then
        /// leave the number out of their AR descriptions.
        /// </summary>
        private string AutoGenerateInvoiceNumber(int cID, DateTime postingdate)
        {
            string erMsg = "";

            OleDbParameter[] parameters = new OleDbParameter[]
            {
                BuildParam.BuildParam(OleDbType.Integer, cID, "@ClientID"),
                BuildParam.BuildParam(OleDbType.Date, postingdate, "@PostingDate")
            };

            object result = null;
            if (mlocaldt.ExecuteSPScalarObject("[GenerateInvoiceNumber]", parameters, ref result, ref erMsg))
            {
                return result.ToString();
            }

            return "";
        }

        /// <summary>
        /// Disposes the designer components along with the form.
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
        /// Creates the controls and wires every event this form handles, including the grid clicks,
        /// the editor and summary events, and the background worker's DoWork and
        /// RunWorkerCompleted. The posting date set here is overwritten in the Load handler.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmMCBRunBilling));
            this.rgItems = new DevExpress.XtraEditors.RadioGroup();
            this.dgClients = new DevExpress.XtraGrid.GridControl();
            this.gvClients = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.dePostingDate = new DevExpress.XtraEditors.DateEdit();
            this.dgBillingRecords = new DevExpress.XtraGrid.GridControl();
            this.gvBillingRecords = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.dgItems = new ControlsLib.BMDataGridView();
            this.gvItems = new DevExpress.XtraGrid.Views.Grid.GridView();
            this.btnSave = new ControlsLib.DJButton();
            this.btnCancel = new ControlsLib.DJButton();
            this.btnImportItems = new ControlsLib.DJButton();
            this.btnManageCharges = new ControlsLib.DJButton();
            this.bwPostItems = new System.ComponentModel.BackgroundWorker();
            this.lblTotalInvoices = new DevExpress.XtraEditors.LabelControl();
            this.lblTotalAmount = new DevExpress.XtraEditors.LabelControl();
            ((System.ComponentModel.ISupportInitialize)(this.rgItems.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgClients)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvClients)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dePostingDate.Properties.CalendarTimeProperties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dePostingDate.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgBillingRecords)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvBillingRecords)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgItems)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvItems)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSave)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCancel)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnImportItems)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnManageCharges)).BeginInit();
            this.SuspendLayout();
            // 
            // rgItems
            // 
            this.rgItems.Location = new System.Drawing.Point(4, 28);
            this.rgItems.Name = "rgItems";
            this.rgItems.Properties.Appearance.BackColor = System.Drawing.Color.Transparent;
            this.rgItems.Properties.Appearance.Options.UseBackColor = true;
            this.rgItems.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.rgItems.Properties.Items.AddRange(new DevExpress.XtraEditors.Controls.RadioGroupItem[] {
            new DevExpress.XtraEditors.Controls.RadioGroupItem(null, "Load Only Pending Items"),
            new DevExpress.XtraEditors.Controls.RadioGroupItem(null, "Load All Items")});
            this.rgItems.Size = new System.Drawing.Size(270, 60);
            this.rgItems.TabIndex = 3;
            this.rgItems.SelectedIndexChanged += new System.EventHandler(this.rgItems_SelectedIndexChanged);
            // 
            // dgClients
            // 
            this.dgClients.Location = new System.Drawing.Point(6, 90);
            this.dgClients.MainView = this.gvClients;
            this.dgClients.Name = "dgClients";
            this.dgClients.Size = new System.Drawing.Size(297, 290);
            this.dgClients.TabIndex = 1;
            this.dgClients.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gvClients});
            // 
            // gvClients
            // 
            this.gvClients.ActiveFilterEnabled = false;
            this.gvClients.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus;
            this.gvClients.GridControl = this.dgClients;
            this.gvClients.Name = "gvClients";
            this.gvClients.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False;
            this.gvClients.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False;
            this.gvClients.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.False;
            this.gvClients.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.False;
            this.gvClients.OptionsBehavior.Editable = false;
            this.gvClients.OptionsCustomization.AllowGroup = false;
            this.gvClients.OptionsDetail.ShowDetailTabs = false;
            this.gvClients.OptionsSelection.EnableAppearanceFocusedCell = false;
            this.gvClients.OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.True;
            this.gvClients.OptionsSelection.UseIndicatorForSelection = false;
            this.gvClients.OptionsView.ColumnAutoWidth = false;
            this.gvClients.OptionsView.EnableAppearanceOddRow = true;
            this.gvClients.OptionsView.ShowDetailButtons = false;
            this.gvClients.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never;
            this.gvClients.OptionsView.ShowGroupExpandCollapseButtons = false;
            this.gvClients.OptionsView.ShowGroupPanel = false;
            this.gvClients.OptionsView.ShowIndicator = false;
            this.gvClients.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False;
            this.gvClients.RowCellClick += new DevExpress.XtraGrid.Views.Grid.RowCellClickEventHandler(this.gvClients_RowCellClick);
            this.gvClients.Click += new System.EventHandler(this.gvClients_Click);
            // 
            // labelControl1
            // 
            this.labelControl1.Location = new System.Drawing.Point(7, 7);
            this.labelControl1.Name = "labelControl1";
            this.labelControl1.Size = new System.Drawing.Size(58, 13);
            this.labelControl1.TabIndex = 3;
            this.labelControl1.Text = "Items as of:";
            // 
            // dePostingDate
            // 
            this.dePostingDate.EditValue = new System.DateTime(2024, 12, 18, 0, 0, 0, 0);
            this.dePostingDate.Location = new System.Drawing.Point(67, 7);
            this.dePostingDate.Name = "dePostingDate";
            this.dePostingDate.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.dePostingDate.Properties.CalendarTimeProperties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)});
            this.dePostingDate.Size = new System.Drawing.Size(139, 20);
            this.dePostingDate.TabIndex = 2;
            this.dePostingDate.EditValueChanged += new System.EventHandler(this.dePostingDate_EditValueChanged);
            // 
            // dgBillingRecords
            // 
            this.dgBillingRecords.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.dgBillingRecords.Location = new System.Drawing.Point(6, 395);
            this.dgBillingRecords.MainView = this.gvBillingRecords;
            this.dgBillingRecords.Name = "dgBillingRecords";
            this.dgBillingRecords.Size = new System.Drawing.Size(297, 290);
            this.dgBillingRecords.TabIndex = 2;
            this.dgBillingRecords.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gvBillingRecords});
            // 
            // gvBillingRecords
            // 
            this.gvBillingRecords.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus;
            this.gvBillingRecords.GridControl = this.dgBillingRecords;
            this.gvBillingRecords.Name = "gvBillingRecords";
            this.gvBillingRecords.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False;
            this.gvBillingRecords.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False;
            this.gvBillingRecords.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.False;
            this.gvBillingRecords.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.False;
            this.gvBillingRecords.OptionsBehavior.Editable = false;
            this.gvBillingRecords.OptionsCustomization.AllowGroup = false;
            this.gvBillingRecords.OptionsDetail.ShowDetailTabs = false;
            this.gvBillingRecords.OptionsSelection.EnableAppearanceFocusedCell = false;
            this.gvBillingRecords.OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.True;
            this.gvBillingRecords.OptionsSelection.UseIndicatorForSelection = false;
            this.gvBillingRecords.OptionsView.ColumnAutoWidth = false;
            this.gvBillingRecords.OptionsView.EnableAppearanceOddRow = true;
            this.gvBillingRecords.OptionsView.ShowDetailButtons = false;
            this.gvBillingRecords.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never;
            this.gvBillingRecords.OptionsView.ShowGroupExpandCollapseButtons = false;
            this.gvBillingRecords.OptionsView.ShowGroupPanel = false;
            this.gvBillingRecords.OptionsView.ShowIndicator = false;
            this.gvBillingRecords.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False;
            this.gvBillingRecords.RowCellClick += new DevExpress.XtraGrid.Views.Grid.RowCellClickEventHandler(this.gvBillingRecords_RowCellClick);
            this.gvBillingRecords.Click += new System.EventHandler(this.gvBillingRecords_Click);
            // 
            // dgItems
            // 
            this.dgItems.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.dgItems.ExtraViewSettingsString = "";
            this.dgItems.Location = new System.Drawing.Point(307, 10);
            this.dgItems.MainView = this.gvItems;
            this.dgItems.ManualLoading = false;
            this.dgItems.Name = "dgItems";
            this.dgItems.Size = new System.Drawing.Size(829, 673);
            this.dgItems.TabIndex = 1;
            this.dgItems.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] {
            this.gvItems});
            this.dgItems.ViewSettingsFolderName = "Caliber";
            // 
            // gvItems
            // 
            this.gvItems.ActiveFilterEnabled = false;
            this.gvItems.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus;
            this.gvItems.GridControl = this.dgItems;
            this.gvItems.Name = "gvItems";
            this.gvItems.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False;
            this.gvItems.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False;
            this.gvItems.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.False;
            this.gvItems.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.False;
            this.gvItems.OptionsCustomization.AllowGroup = false;
            this.gvItems.OptionsDetail.ShowDetailTabs = false;
            this.gvItems.OptionsSelection.CheckBoxSelectorColumnWidth = 31;
            this.gvItems.OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.True;
            this.gvItems.OptionsView.ColumnAutoWidth = false;
            this.gvItems.OptionsView.EnableAppearanceOddRow = true;
            this.gvItems.OptionsView.ShowDetailButtons = false;
            this.gvItems.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never;
            this.gvItems.OptionsView.ShowGroupExpandCollapseButtons = false;
            this.gvItems.OptionsView.ShowGroupPanel = false;
            this.gvItems.OptionsView.ShowIndicator = false;
            this.gvItems.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False;
            this.gvItems.ShowingEditor += new System.ComponentModel.CancelEventHandler(this.gvItems_ShowingEditor);
            this.gvItems.CellValueChanged += new DevExpress.XtraGrid.Views.Base.CellValueChangedEventHandler(this.gvItems_CellValueChanged);
            this.gvItems.RowCellClick += new DevExpress.XtraGrid.Views.Grid.RowCellClickEventHandler(this.gvItems_RowCellClick);
            // Add custom summary calculation handler
            this.gvItems.CustomSummaryCalculate += new DevExpress.Data.CustomSummaryEventHandler(this.gvItems_CustomSummaryCalculate);
            this.gvItems.Click += new System.EventHandler(this.gvItems_Click);
            // 
            // btnSave
            // 
            this.btnSave.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnSave.ImageKey = "";
            this.btnSave.ImageOptions.ImageIndex = 0;
            this.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            this.btnSave.ImageOptions.ImageUri.Uri = "DoubleNext;Size16x16";
            this.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnSave.Location = new System.Drawing.Point(984, 700);
            this.btnSave.Name = "btnSave";
            this.btnSave.Size = new System.Drawing.Size(74, 27);
            this.btnSave.TabIndex = 11;
            this.btnSave.Text = "Post";
            this.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnSave.UseVisualStyleBackColor = false;
            this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnCancel.ImageKey = "";
            this.btnCancel.ImageOptions.ImageIndex = 1;
            this.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            this.btnCancel.ImageOptions.ImageUri.Uri = "Close;Size16x16";
            this.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnCancel.Location = new System.Drawing.Point(1064, 700);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(74, 27);
            this.btnCancel.TabIndex = 12;
            this.btnCancel.Text = "Close";
            this.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnCancel.UseVisualStyleBackColor = false;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // btnImportItems
            // 
            this.btnImportItems.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnImportItems.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnImportItems.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnImportItems.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnImportItems.ImageKey = "";
            this.btnImportItems.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            this.btnImportItems.ImageOptions.ImageUri.Uri = "Import;Size16x16";
            this.btnImportItems.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnImportItems.Location = new System.Drawing.Point(12, 700);
            this.btnImportItems.Name = "btnImportItems";
            this.btnImportItems.Size = new System.Drawing.Size(110, 27);
            this.btnImportItems.TabIndex = 10;
            this.btnImportItems.Text = "Import Items";
            this.btnImportItems.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnImportItems.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnImportItems.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnImportItems.UseVisualStyleBackColor = false;
            this.btnImportItems.Click += new System.EventHandler(this.btnImportItems_Click);
            // 
            // btnManageCharges
            // 
            this.btnManageCharges.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnManageCharges.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnManageCharges.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnManageCharges.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnManageCharges.ImageKey = "";
            this.btnManageCharges.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter;
            this.btnManageCharges.ImageOptions.ImageUri.Uri = "Properties;Size16x16";
            this.btnManageCharges.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft;
            this.btnManageCharges.Location = new System.Drawing.Point(130, 700);
            this.btnManageCharges.Name = "btnManageCharges";
            this.btnManageCharges.Size = new System.Drawing.Size(130, 27);
            this.btnManageCharges.TabIndex = 13;
            this.btnManageCharges.Text = "Manage Charges";
            this.btnManageCharges.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnManageCharges.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnManageCharges.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
            this.btnManageCharges.UseVisualStyleBackColor = false;
            this.btnManageCharges.Click += new System.EventHandler(this.btnManageCharges_Click);
            // 
            // bwPostItems
            // 
            this.bwPostItems.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bwPostItems_DoWork);
            this.bwPostItems.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bwPostItems_RunWorkerCompleted);
            // 
            // lblTotalInvoices
            // 
            this.lblTotalInvoices.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.lblTotalInvoices.Appearance.Font = new System.Drawing.Font(lblTotalInvoices.Font.FontFamily, lblTotalInvoices.Font.Size * 1.2f);
            this.lblTotalInvoices.Appearance.Options.UseFont = true;
            this.lblTotalInvoices.Location = new System.Drawing.Point(705, 706);
            this.lblTotalInvoices.Name = "lblTotalInvoices";
            this.lblTotalInvoices.Size = new System.Drawing.Size(100, 30);
            this.lblTotalInvoices.TabIndex = 14;
            this.lblTotalInvoices.Text = "Total Invoices: 0";
            // 
            // lblTotalAmount
            // 
            this.lblTotalAmount.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.lblTotalAmount.Appearance.Font = new System.Drawing.Font(lblTotalAmount.Font.FontFamily, lblTotalAmount.Font.Size * 1.2f);
            this.lblTotalAmount.Appearance.Options.UseFont = true;
            this.lblTotalAmount.Location = new System.Drawing.Point(815, 706);
            this.lblTotalAmount.Name = "lblTotalAmount";
            this.lblTotalAmount.Size = new System.Drawing.Size(120, 30);
            this.lblTotalAmount.TabIndex = 15;
            this.lblTotalAmount.Text = "Total Amount: $0.00";
            // 
            // frmMCBRunBilling
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1150, 746);
            this.Controls.Add(this.lblTotalAmount);
            this.Controls.Add(this.lblTotalInvoices);
            this.Controls.Add(this.rgItems);
            this.Controls.Add(this.dgClients);
            this.Controls.Add(this.labelControl1);
            this.Controls.Add(this.dePostingDate);
            this.Controls.Add(this.dgBillingRecords);
            this.Controls.Add(this.dgItems);
            this.Controls.Add(this.btnImportItems);
            this.Controls.Add(this.btnManageCharges);
            this.Controls.Add(this.btnSave);
            this.Controls.Add(this.btnCancel);
            this.IconOptions.Icon = ((System.Drawing.Icon)(resources.GetObject("frmMCBRunBilling.IconOptions.Icon")));
            this.Name = "frmMCBRunBilling";
            this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Run Corporate Accounting Billing";
            this.Load += new System.EventHandler(this.frmMCBRunBilling_Load);
            ((System.ComponentModel.ISupportInitialize)(this.rgItems.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgClients)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvClients)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dePostingDate.Properties.CalendarTimeProperties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dePostingDate.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgBillingRecords)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvBillingRecords)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgItems)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.gvItems)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnSave)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnCancel)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnImportItems)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnManageCharges)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
        /// <summary>
        /// The data object for every query and save. PostAR receives it by reference.
        /// </summary>
        CaliberData.Data mlocaldt = null;
        SharedObjects.Usr musr = null;
        /// <summary>
        /// The corporate client id that selects the posting codes and transaction accounts used in
        /// validation.
        /// </summary>
        readonly int mCorpClientId;
        /// <summary>
        /// Holds only linked, undeleted accounts. A null value, left when loading fails, makes
        /// validation throw into btnSave_Click's catch.
        /// </summary>
        private System.Data.DataTable mCorporateTAcctsDt;
        private System.Data.DataTable mCorporatePostingCodesDt;
        /// <summary>
        /// Table 0, "BRI", is the grid's data source. PostItems clones its schema to copy the
        /// visible rows.
        /// </summary>
        private System.Data.DataSet mDSBillingRecordItems = null;
        DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit textRitem = new DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit();
        /// <summary>
        /// Currency editor shared by the Amount, AmountPer and TotalAmount columns.
        /// </summary>
        DevExpress.XtraEditors.Repository.RepositoryItemTextEdit textNitem = new DevExpress.XtraEditors.Repository.RepositoryItemTextEdit();
        DevExpress.XtraEditors.Repository.RepositoryItemTextEdit textNotes = new DevExpress.XtraEditors.Repository.RepositoryItemTextEdit();
        /// <summary>
        /// Check editor for Selected. Its change handler posts each click to the row at once.
        /// </summary>
        DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit checkEditSelected = new DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit();
        /// <summary>
        /// When true, items start unchecked and LoadCharges checks the charged rows.
        /// </summary>
        private bool mLoadCharges;
        /// <summary>
        /// Set from the first loaded item row. It is the ClientID of every AR transaction and is
        /// passed to the import form.
        /// </summary>
        private int mMCBClientID;
        /// <summary>
        /// Set by the posting code on the worker thread, read and cleared by the completion handler
        /// on the UI thread.
        /// </summary>
        bool bposterror = false;
        /// <summary>
        /// This field and the next three are set from the dialog in btnSave_Click before the worker
        /// starts.
        /// </summary>
        DateTime mpostdate;
        AlmeVo.Enums.PaymentTypes mPaymentType;
        string mpostermsg = "";
        string mwfa = "";
        /// <summary>
        /// Cached client workflow settings, loaded on the first original-path invoice and kept for
        /// the life of the form.
        /// </summary>
        System.Data.DataSet mDSWF;
        /// <summary>
        /// Per-run list searched by GetPostingCode, reset at the start of each PostItems call.
        /// </summary>
        List<CaliberData.PostingCode> pcs;
        /// <summary>
        /// Cached full posting-code table, loaded on the first lookup miss and kept for the life of
        /// the form.
        /// </summary>
        System.Data.DataSet dspc;

        const int AMOUNT_PER_CALC_TYPE = 1;
        /// <summary>
        /// CalcType 0 takes TotalAmount straight from Amount. Any other value uses AmountPer times
        /// the quantity above Floor.
        /// </summary>
        const int FIXED_AMOUNT_CALC_TYPE = 0;

        /// <summary>
        /// Read once in the constructor, and chooses the AP invoice path for loaded rows.
        /// </summary>
        private readonly bool _useNewAPProcess;
        /// <summary>
        /// Loaded once by LoadGrids. Posting needs its payment terms and importing needs the vendor
        /// itself.
        /// </summary>
        APClasses.Vendor mcbVendor;
        public DataCore.Core gCore { get; }
        Common_Objects.frmStatusComplex mFrmProgress;
        /// <summary>
        /// Progress counter shared by all buckets of a run. PostItems resets it and the posting
        /// methods raise it by one per invoice and per transaction.
        /// </summary>
        int globalTaskIndexProcess;
        int totalTaskProcess;

        /// <summary>
        /// Running TempIndex source shared across buckets and runs, so values never repeat within
        /// the form's life.
        /// </summary>
        private int _iliindex;
        frmWait mfw;

        /// <summary>
        /// One record per client and billing record posted on the new AP path, saved through
        /// MCB_SaveBillRun after all buckets are done.
        /// </summary>
        class BillRun
        {
            public int BillingRecordID { get; set; }

            public int ClientID { get; set; }

            public DateTime RunDate { get; set; }

            public DateTime PostDate { get; set; }

            /// <summary>
            /// Saves this record's billing record, client, post date and run time. It returns false
            /// with the error text when the procedure fails.
            /// </summary>
            public bool Save(ref string ermsg, CaliberData.Data ldt)
            {
                OleDbParameter[] parameters = new OleDbParameter[]
                {
                    BuildParam.BuildParam(OleDbType.Integer, this.BillingRecordID, "@BillingRecordID"),
                    BuildParam.BuildParam(OleDbType.Integer, this.ClientID, "@ClientID"),
                    BuildParam.BuildParam(OleDbType.Date, this.PostDate, "@PostDate"),
                    BuildParam.BuildParam(OleDbType.Date, this.RunDate, "@RunDate")
                };

                if (!ldt.ExecuteSP("[MCB_SaveBillRun]", ref parameters, ref ermsg))
                {
                    return false;
                }

                return true;
            }
        }

        /// <summary>
        /// Client buckets for the current run, created on first use by GetBucket and reset at the
        /// start of each run.
        /// </summary>
        List<ARBucket> bckts;

        List<BillRun> mBillRunItems;
        /// <summary>
        /// The rows for one client in a run. PostItems fills it and a posting method turns it into
        /// one invoice.
        /// </summary>
        private sealed class ARBucket
        {
            public int ClientID { get; set; }

            public string ClientName { get; set; }

            private List<DataRow> mdrs;
            /// <summary>
            /// The list is created on first read, so callers can add to DRS without checking for
            /// null.
            /// </summary>
            public List<DataRow> DRS
            {
                get
                {
                    if (mdrs == null)
                    {
                        mdrs = new List<DataRow>();
                    }

                    return mdrs;
                }
                set
                {
                    mdrs = value;
                }
            }
        }

        private ControlsLib.BMDataGridView dgItems;
        private DevExpress.XtraGrid.Views.Grid.GridView gvItems;
        private DevExpress.XtraGrid.GridControl dgClients;
        private DevExpress.XtraGrid.Views.Grid.GridView gvClients;
        private DevExpress.XtraGrid.GridControl dgBillingRecords;
        private DevExpress.XtraGrid.Views.Grid.GridView gvBillingRecords;
        internal ControlsLib.DJButton btnSave;
        internal ControlsLib.DJButton btnCancel;
        private ControlsLib.DJButton btnImportItems;
        private ControlsLib.DJButton btnManageCharges;
        private DevExpress.XtraEditors.LabelControl labelControl1;
        private DevExpress.XtraEditors.DateEdit dePostingDate;
        private DevExpress.XtraEditors.LabelControl lblTotalInvoices;
        private DevExpress.XtraEditors.LabelControl lblTotalAmount;
        private DevExpress.XtraEditors.RadioGroup rgItems;
        private System.ComponentModel.BackgroundWorker bwPostItems;
        private System.ComponentModel.IContainer components;
    }
}
