/*
 * Shows a modal picker that lists the memorized recurring invoices passed in by the caller and
 * records which one the user chooses. The constructor copies the array into a list and binds the
 * grid to a read-only view of it. Select, double-click and Return store the row's bound
 * RecurrenceABS and close with OK. Cancel and Escape close with Cancel. The right-click menu loads
 * a recurrence's line items through the supplied load functions the first time, keeps them on the
 * recurrence, and opens a separate line-items dialog. Callers read SelectedRecurrence after
 * ShowDialog returns.
 */
#region

using Abstracts.AP;
using Abstracts.AP.Recurrence;
using Abstracts.General;

using DevExpress.XtraEditors;
using SharedObjects;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows.Forms;

#endregion

namespace APForms.Forms
{
    public class frmRecurringInvoices : XtraForm
    {
        /// <summary>
        /// Data-access object, used here only to fetch line items for a recurrence that has none
        /// yet.
        /// </summary>
        private APFunctions.LoadFunctionsBusiness _lfb;
        private List<RecurrenceABS> _recurrences;
        /// <summary>
        /// Set by whichever selection path the user takes; stays null if the dialog closes before
        /// any row is picked.
        /// </summary>
        private RecurrenceABS _selectedRecurrence;

        private System.ComponentModel.IContainer components;
        private ControlsLib.DJWindowsDataGridView dgv;
        private LabelControl labelControl1;
        private DataGridViewTextBoxColumn dataGridViewTextBoxColumn1;
        private DataGridViewTextBoxColumn dataGridViewTextBoxColumn2;
        private DataGridViewTextBoxColumn dataGridViewTextBoxColumn3;
        private SimpleButton btnCancel;
        private SimpleButton btnSelect;
        private DataGridViewTextBoxColumn colCategory;
        private DataGridViewTextBoxColumn colEndDate;
        private DataGridViewTextBoxColumn colUseAmounts;
        private DataGridViewTextBoxColumn colAutoPay;
        private DataGridViewTextBoxColumn colClientCode;
        private DataGridViewTextBoxColumn colRecurSequence;
        private DataGridViewTextBoxColumn colRecurrenceName;
        private DataGridViewTextBoxColumn colAmount;
        private DataGridViewTextBoxColumn colLastUsed;
        private DataGridViewTextBoxColumn colRecurrenceID;
        private DataGridViewTextBoxColumn colCategoryID;
        private DataGridViewTextBoxColumn colInvoiceID;
        private DataGridViewTextBoxColumn colFrequency;
        private DataGridViewTextBoxColumn colStartDate;
        private ContextMenuStrip contextMenuStrip1;
        private ToolStripMenuItem menuItemViewLineItems;

        /// <summary>
        /// Read-only wrapper over the list, so neither the bound grid nor callers can add or remove
        /// recurrences through it.
        /// </summary>
        public ReadOnlyCollection<RecurrenceABS> Recurrences => _recurrences.AsReadOnly();

        public frmRecurringInvoices(RecurrenceABS[] oRecurrances, APFunctions.LoadFunctionsBusiness oLoadFunctionsBusiness)
        {
            InitializeComponent();
            // Set after InitializeComponent, so it replaces the icon the designer code loads from
            // resources.
            Icon = Globals.Favicon;
            // A null array is rejected, but an empty array is accepted and just shows an empty
            // grid.
            if (oRecurrances == null)
            { 
                throw new ArgumentNullException("oRecurrences",@"There are no recurrences to display for this client/payee.");
            }

            // Copies the elements into a new list, so later changes to the caller's array do not
            // alter the grid's source.
            _recurrences = new List<RecurrenceABS>();
            _recurrences.AddRange(oRecurrances);
            _lfb = oLoadFunctionsBusiness; 
            LoadData();
        }
        
        public RecurrenceABS SelectedRecurrence()
        {
            return _selectedRecurrence ?? null;
        }

        private void LoadData()
        {
            dgv.DataSource = Recurrences;
        }

        /// <summary>
        /// Closes with OK even when no row is selected; SelectedRecurrence then keeps its earlier
        /// value, which is null unless the context menu set it first.
        /// </summary>
        private void btnSelect_Click(object sender, EventArgs e)
        {
            if (dgv.SelectedRows.Count > 0)
            {
                _selectedRecurrence = (RecurrenceABS)dgv.SelectedRows[0].DataBoundItem;
            }

            DialogResult = DialogResult.OK;
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
        }

        private void bbiViewLineItems_ItemClick(object sender,
            DevExpress.XtraBars.ItemClickEventArgs e)
        {
            var f = new frmRecurringInvoiceLineItems(SelectedRecurrence().LineItems.ToArray());
            f.ShowDialog();
            f.Dispose();
        }

        /// <summary>
        /// Runs under a wait form. The selected row becomes the current recurrence and its line
        /// items are loaded if missing. Any load error is shown in a message box. The finally block
        /// closes the wait form before the line-items dialog opens, so the wait form never sits
        /// over it.
        /// </summary>
        private void menuItemViewLineItems_Click(object sender, EventArgs e)
        {
            var ssm = new DevExpress.XtraSplashScreen.SplashScreenManager();
            try
            {
                DevExpress.XtraSplashScreen.SplashScreenManager
                    .ShowDefaultWaitForm("Please wait", "Loading Line Items...");
                if (dgv.SelectedRows.Count > 0)
                {
                    _selectedRecurrence = (RecurrenceABS)dgv.SelectedRows[0].DataBoundItem;
                    LoadLineItems(_selectedRecurrence);
                }
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.Message, @"Error Loading Line Items", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                DevExpress.XtraSplashScreen.SplashScreenManager.CloseDefaultWaitForm();
            }

            // No row is selected now and none was chosen before, so there is nothing to show.
            if (SelectedRecurrence() == null)
            {
                return;
            }

            var f = new frmRecurringInvoiceLineItems(SelectedRecurrence().LineItems.ToArray());
            f.ShowDialog();
            f.Dispose();
        }

        /// <summary>
        /// Acts as a load-once cache: a recurrence that already holds line items is left alone, so
        /// reopening the menu on the same row skips the load. Errors gathered in objErrors are
        /// rethrown as one exception for the caller's message box.
        /// </summary>
        private void LoadLineItems(RecurrenceABS rec)
        {
            if (rec == null) { return; }
            if (rec.LineItems.Count != 0) { return; }
            ErrorHelperABS objErrors = new ErrorHelperABS();
            rec.AddLineItems(_lfb.LoadAPInvoiceLineItems(rec.InvoiceID, objErrors).ToArray());
            if (objErrors.SomethingWrong)
            {
                throw new Exception(objErrors.Message);
            }
        }

        /// <summary>
        /// Right-click moves the selection to the clicked row, so the context menu acts on that
        /// row. RowIndex is -1 for the header, which is ignored.
        /// </summary>
        private void dgv_CellMouseDown(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.Button == MouseButtons.Right)
            {
                int iClickedRow = e.RowIndex;
                if (e.RowIndex != -1)
                {
                    dgv.ClearSelection();
                    dgv.Rows[iClickedRow].Selected = true;
                }
            }
        }

        /// <summary>
        /// Tab moves the selection down one row, e.g. from index 2 to 3 in a five-row grid. On the
        /// last row (index 4, where the next index 5 is not below 5), focus moves to the Select
        /// button instead. With no selection, Tab changes nothing but is still marked handled.
        /// </summary>
        private void dgv_KeyDown(object sender, KeyEventArgs e)
        {
            int row = 0;
            switch (e.KeyData)
            {
                case Keys.Tab:
                    row = 0;
                    if (dgv.SelectedRows.Count > 0)
                    {
                        row = dgv.SelectedRows[0].Index + 1;
                        if (row < dgv.Rows.Count)
                        {
                            dgv.ClearSelection();
                            dgv.Rows[row].Selected = true;
                        }
                        else
                        {
                            btnSelect.Focus();
                        }
                    }

                    e.Handled = true;
                    break;
                // Return accepts the selected row directly, the same way Select does.
                case Keys.Return:
                    if (dgv.SelectedRows.Count > 0)
                    {
                        row = dgv.SelectedRows[0].Index;
                        dgv.ClearSelection();
                        dgv.Rows[row].Selected = true;
                        _selectedRecurrence = (RecurrenceABS)dgv.SelectedRows[0].DataBoundItem;
                        DialogResult = DialogResult.OK;
                    }

                    break;
            }
        }

        private void dgv_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            if (dgv.SelectedRows.Count > 0)
            {
                _selectedRecurrence = (RecurrenceABS)dgv.SelectedRows[0].DataBoundItem;
            }

            DialogResult = DialogResult.OK;
        }

        /// <summary>
        /// KeyPreview is on, so Escape reaches this handler even while the grid has focus.
        /// </summary>
        private void frmRecurringInvoices_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Escape)
            {
                DialogResult = DialogResult.Cancel;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }

            base.Dispose(disposing);
        }

        /// <summary>
        /// Columns fill from the binding by DataPropertyName. Category, Amount (InvoiceTotal) and
        /// Last Used (InvoiceDate) are visible and the rest are hidden. The grid is read-only,
        /// single-select and full-row, which the handlers rely on when they read SelectedRows[0].
        /// </summary>
        private void InitializeComponent()
        {
            var headerStyle = new DataGridViewCellStyle();
            var cellStyle = new DataGridViewCellStyle();
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(frmRecurringInvoices));
            dgv = new ControlsLib.DJWindowsDataGridView();
            colCategory = new DataGridViewTextBoxColumn();
            colEndDate = new DataGridViewTextBoxColumn();
            colUseAmounts = new DataGridViewTextBoxColumn();
            colAutoPay = new DataGridViewTextBoxColumn();
            colClientCode = new DataGridViewTextBoxColumn();
            colRecurSequence = new DataGridViewTextBoxColumn();
            colRecurrenceName = new DataGridViewTextBoxColumn();
            colAmount = new DataGridViewTextBoxColumn();
            colLastUsed = new DataGridViewTextBoxColumn();
            colRecurrenceID = new DataGridViewTextBoxColumn();
            colCategoryID = new DataGridViewTextBoxColumn();
            colInvoiceID = new DataGridViewTextBoxColumn();
            colFrequency = new DataGridViewTextBoxColumn();
            colStartDate = new DataGridViewTextBoxColumn();
            contextMenuStrip1 = new ContextMenuStrip();
            menuItemViewLineItems = new ToolStripMenuItem();
            labelControl1 = new LabelControl();
            dataGridViewTextBoxColumn1 = new DataGridViewTextBoxColumn();
            dataGridViewTextBoxColumn2 = new DataGridViewTextBoxColumn();
            dataGridViewTextBoxColumn3 = new DataGridViewTextBoxColumn();
            btnCancel = new SimpleButton();
            btnSelect = new SimpleButton();
            ((System.ComponentModel.ISupportInitialize)dgv).BeginInit();
            contextMenuStrip1.SuspendLayout();
            SuspendLayout();
            // 
            // dgv
            // 
            dgv.AllowUserToAddRows = false;
            dgv.AllowUserToDeleteRows = false;
            dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells;
            dgv.BackgroundColor = System.Drawing.Color.White;
            dgv.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal;
            dgv.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single;
            headerStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
            headerStyle.BackColor = System.Drawing.Color.FromArgb(202, 203, 211);
            headerStyle.Font = new System.Drawing.Font("Tahoma", 8.25F);
            headerStyle.ForeColor = System.Drawing.Color.FromArgb(32, 31, 53);
            headerStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            headerStyle.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            headerStyle.WrapMode = DataGridViewTriState.True;
            dgv.ColumnHeadersDefaultCellStyle = headerStyle;
            dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            dgv.Columns.AddRange(new DataGridViewColumn[]
            {
                colCategory,
                colEndDate,
                colUseAmounts,
                colAutoPay,
                colClientCode,
                colRecurSequence,
                colRecurrenceName,
                colAmount,
                colLastUsed,
                colRecurrenceID,
                colCategoryID,
                colInvoiceID,
                colFrequency,
                colStartDate
            });
            dgv.ContextMenuStrip = contextMenuStrip1;
            cellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
            cellStyle.BackColor = System.Drawing.SystemColors.Window;
            cellStyle.Font = new System.Drawing.Font("Tahoma", 8.25F);
            cellStyle.ForeColor = System.Drawing.Color.FromArgb(32, 31, 53);
            cellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(226, 234, 253);
            cellStyle.SelectionForeColor = System.Drawing.Color.FromArgb(32, 31, 53);
            cellStyle.WrapMode = DataGridViewTriState.False;
            dgv.DefaultCellStyle = cellStyle;
            dgv.EnableHeadersVisualStyles = false;
            dgv.GridColor = System.Drawing.Color.FromArgb(217, 218, 224);
            dgv.Location = new System.Drawing.Point(2, 47);
            dgv.MultiSelect = false;
            dgv.Name = "dgv";
            dgv.ReadOnly = true;
            dgv.RowHeadersVisible = false;
            dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            dgv.ShowEditingIcon = false;
            dgv.Size = new System.Drawing.Size(502, 214);
            dgv.TabIndex = 0;
            dgv.CellDoubleClick += dgv_CellDoubleClick;
            dgv.CellMouseDown += dgv_CellMouseDown;
            dgv.KeyDown += dgv_KeyDown;
            // 
            // colCategory
            // 
            colCategory.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
            colCategory.DataPropertyName = "Category";
            colCategory.HeaderText = "Category";
            colCategory.Name = "colCategory";
            colCategory.ReadOnly = true;
            // 
            // colEndDate
            // 
            colEndDate.DataPropertyName = "EndDate";
            colEndDate.HeaderText = "End Date";
            colEndDate.Name = "colEndDate";
            colEndDate.ReadOnly = true;
            colEndDate.Visible = false;
            colEndDate.Width = 75;
            // 
            // colUseAmounts
            // 
            colUseAmounts.DataPropertyName = "UseAmounts";
            colUseAmounts.HeaderText = "Use Amounts";
            colUseAmounts.Name = "colUseAmounts";
            colUseAmounts.ReadOnly = true;
            colUseAmounts.Visible = false;
            colUseAmounts.Width = 94;
            // 
            // colAutoPay
            // 
            colAutoPay.DataPropertyName = "AutoPay";
            colAutoPay.HeaderText = "Auto Pay";
            colAutoPay.Name = "colAutoPay";
            colAutoPay.ReadOnly = true;
            colAutoPay.Visible = false;
            colAutoPay.Width = 75;
            // 
            // colClientCode
            // 
            colClientCode.DataPropertyName = "ClientCode";
            colClientCode.HeaderText = "Client Code";
            colClientCode.Name = "colClientCode";
            colClientCode.ReadOnly = true;
            colClientCode.Visible = false;
            colClientCode.Width = 86;
            // 
            // colRecurSequence
            // 
            colRecurSequence.DataPropertyName = "Sequence";
            colRecurSequence.HeaderText = "Sequence";
            colRecurSequence.Name = "colRecurSequence";
            colRecurSequence.ReadOnly = true;
            colRecurSequence.Visible = false;
            colRecurSequence.Width = 78;
            // 
            // colRecurrenceName
            // 
            colRecurrenceName.DataPropertyName = "RecurrenceName";
            colRecurrenceName.HeaderText = "Name";
            colRecurrenceName.Name = "colRecurrenceName";
            colRecurrenceName.ReadOnly = true;
            colRecurrenceName.Visible = false;
            colRecurrenceName.Width = 58;
            // 
            // colAmount
            // 
            colAmount.DataPropertyName = "InvoiceTotal";
            colAmount.HeaderText = "Amount";
            colAmount.Name = "colAmount";
            colAmount.ReadOnly = true;
            colAmount.Width = 68;
            // 
            // colLastUsed
            // 
            colLastUsed.DataPropertyName = "InvoiceDate";
            colLastUsed.HeaderText = "Last Used";
            colLastUsed.Name = "colLastUsed";
            colLastUsed.ReadOnly = true;
            colLastUsed.Width = 78;
            // 
            // colRecurrenceID
            // 
            colRecurrenceID.DataPropertyName = "RecurrenceID";
            colRecurrenceID.HeaderText = "Recurrence ID";
            colRecurrenceID.Name = "colRecurrenceID";
            colRecurrenceID.ReadOnly = true;
            colRecurrenceID.Visible = false;
            // 
            // colCategoryID
            // 
            colCategoryID.DataPropertyName = "CategoryID";
            colCategoryID.HeaderText = "Category ID";
            colCategoryID.Name = "colCategoryID";
            colCategoryID.ReadOnly = true;
            colCategoryID.Visible = false;
            colCategoryID.Width = 90;
            // 
            // colInvoiceID
            // 
            colInvoiceID.DataPropertyName = "InvoiceID";
            colInvoiceID.HeaderText = "Invoice ID";
            colInvoiceID.Name = "colInvoiceID";
            colInvoiceID.ReadOnly = true;
            colInvoiceID.Visible = false;
            colInvoiceID.Width = 80;
            // 
            // colFrequency
            // 
            colFrequency.DataPropertyName = "Frequency";
            colFrequency.HeaderText = "Frequency";
            colFrequency.Name = "colFrequency";
            colFrequency.ReadOnly = true;
            colFrequency.Visible = false;
            colFrequency.Width = 82;
            // 
            // colStartDate
            // 
            colStartDate.DataPropertyName = "StartDate";
            colStartDate.HeaderText = "Start Date";
            colStartDate.Name = "colStartDate";
            colStartDate.ReadOnly = true;
            colStartDate.Visible = false;
            colStartDate.Width = 81;
            // 
            // contextMenuStrip1
            // 
            contextMenuStrip1.Items.AddRange(new ToolStripItem[] { menuItemViewLineItems });
            contextMenuStrip1.Name = "contextMenuStrip1";
            contextMenuStrip1.Size = new System.Drawing.Size(157, 26);
            // 
            // menuItemViewLineItems
            // 
            menuItemViewLineItems.Name = "menuItemViewLineItems";
            menuItemViewLineItems.Size = new System.Drawing.Size(156, 22);
            menuItemViewLineItems.Text = "View Line Items";
            menuItemViewLineItems.Click += menuItemViewLineItems_Click;
            // 
            // labelControl1
            // 
            labelControl1.Appearance.Options.UseTextOptions = true;
            labelControl1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap;
            labelControl1.AutoSizeMode = LabelAutoSizeMode.None;
            labelControl1.Location = new System.Drawing.Point(12, 3);
            labelControl1.Name = "labelControl1";
            labelControl1.Size = new System.Drawing.Size(481, 38);
            labelControl1.TabIndex = 1;
            labelControl1.Text = "One or more memorized invoices exists for the selected client and vendor.  Please select a memorized invoice or click 'Cancel' to create a new invoice record.";
            // 
            // dataGridViewTextBoxColumn1
            // 
            dataGridViewTextBoxColumn1.HeaderText = "Category";
            dataGridViewTextBoxColumn1.Name = "dataGridViewTextBoxColumn1";
            // 
            // dataGridViewTextBoxColumn2
            // 
            dataGridViewTextBoxColumn2.HeaderText = "Amount";
            dataGridViewTextBoxColumn2.Name = "dataGridViewTextBoxColumn2";
            // 
            // dataGridViewTextBoxColumn3
            // 
            dataGridViewTextBoxColumn3.HeaderText = "LastUsed";
            dataGridViewTextBoxColumn3.Name = "dataGridViewTextBoxColumn3";
            // 
            // btnCancel
            // 
            btnCancel.ImageOptions.ImageUri.Uri = "Delete;Size16x16";
            btnCancel.Location = new System.Drawing.Point(429, 267);
            btnCancel.Name = "btnCancel";
            btnCancel.Size = new System.Drawing.Size(75, 23);
            btnCancel.TabIndex = 3;
            btnCancel.Text = "Cancel";
            btnCancel.Click += btnCancel_Click;
            // 
            // btnSelect
            // 
            btnSelect.ImageOptions.ImageUri.Uri = "Forward;Size16x16";
            btnSelect.Location = new System.Drawing.Point(348, 267);
            btnSelect.Name = "btnSelect";
            btnSelect.Size = new System.Drawing.Size(75, 23);
            btnSelect.TabIndex = 2;
            btnSelect.Text = "Select";
            btnSelect.Click += btnSelect_Click;
            // 
            // frmRecurringInvoices
            // 
            AcceptButton = btnSelect;
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(506, 302);
            Controls.Add(btnSelect);
            Controls.Add(btnCancel);
            Controls.Add(labelControl1);
            Controls.Add(dgv);
            Icon = (System.Drawing.Icon)resources.GetObject("$this.Icon");
            KeyPreview = true;
            Name = "frmRecurringInvoices";
            StartPosition = FormStartPosition.CenterScreen;
            Text = "Select Memorized Invoice";
            KeyDown += frmRecurringInvoices_KeyDown;
            ((System.ComponentModel.ISupportInitialize)dgv).EndInit();
            contextMenuStrip1.ResumeLayout(false);
            ResumeLayout(false);
        }
    }
}
