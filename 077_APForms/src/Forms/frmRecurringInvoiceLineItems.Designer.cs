namespace APForms.Forms
{
    partial class frmRecurringInvoiceLineItems
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmRecurringInvoiceLineItems));
            this.dgvLineItems = new ControlsLib.DJWindowsDataGridView();
            this.colCode = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colDescription = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colExpenseGLAccount = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colAmount = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colCostCenter = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colQuantity = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colUnitOfMeasure = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colUnitPrice = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.col1099 = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.colAdjustment = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colWorkOrderNumber = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colPostingDate = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colVendorCredit = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.colCostCenterID = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colVendorLICode = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colGLTransactionID = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.colExpenseGLName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            ((System.ComponentModel.ISupportInitialize)(this.dgvLineItems)).BeginInit();
            this.SuspendLayout();
            // 
            // dgvLineItems
            // 
            this.dgvLineItems.AllowUserToAddRows = false;
            this.dgvLineItems.AllowUserToDeleteRows = false;
            this.dgvLineItems.BackgroundColor = System.Drawing.Color.White;
            this.dgvLineItems.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal;
            this.dgvLineItems.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single;
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(202, 203, 211);
            dataGridViewCellStyle1.Font = new System.Drawing.Font("Tahoma", 8.25F);
            dataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(32, 31, 53);
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvLineItems.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1;
            this.dgvLineItems.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvLineItems.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.colCode,
            this.colDescription,
            this.colExpenseGLAccount,
            this.colAmount,
            this.colCostCenter,
            this.colQuantity,
            this.colUnitOfMeasure,
            this.colUnitPrice,
            this.col1099,
            this.colAdjustment,
            this.colWorkOrderNumber,
            this.colPostingDate,
            this.colVendorCredit,
            this.colCostCenterID,
            this.colVendorLICode,
            this.colGLTransactionID,
            this.colExpenseGLName});
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle2.Font = new System.Drawing.Font("Tahoma", 8.25F);
            dataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(32, 31, 53);
            dataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(226, 234, 253);
            dataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(32, 31, 53);
            dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvLineItems.DefaultCellStyle = dataGridViewCellStyle2;
            this.dgvLineItems.EnableHeadersVisualStyles = false;
            this.dgvLineItems.GridColor = System.Drawing.Color.FromArgb(217, 218, 224);
            this.dgvLineItems.Location = new System.Drawing.Point(2, 2);
            this.dgvLineItems.Name = "dgvLineItems";
            this.dgvLineItems.ReadOnly = true;
            this.dgvLineItems.RowHeadersVisible = false;
            this.dgvLineItems.Size = new System.Drawing.Size(580, 229);
            this.dgvLineItems.TabIndex = 0;
            this.dgvLineItems.DataBindingComplete += new System.Windows.Forms.DataGridViewBindingCompleteEventHandler(this.dgvLineItems_DataBindingComplete);
            this.dgvLineItems.DataError += new System.Windows.Forms.DataGridViewDataErrorEventHandler(this.dgvLineItems_DataError);
            // 
            // colCode
            // 
            this.colCode.DataPropertyName = "VendorCodeID";
            this.colCode.HeaderText = "Code";
            this.colCode.Name = "colCode";
            this.colCode.ReadOnly = true;
            // 
            // colDescription
            // 
            this.colDescription.DataPropertyName = "ShortDesc";
            this.colDescription.HeaderText = "Description";
            this.colDescription.Name = "colDescription";
            this.colDescription.ReadOnly = true;
            // 
            // colExpenseGLAccount
            // 
            this.colExpenseGLAccount.DataPropertyName = "ExpenseGLAccount";
            this.colExpenseGLAccount.HeaderText = "Expense GL Account";
            this.colExpenseGLAccount.Name = "colExpenseGLAccount";
            this.colExpenseGLAccount.ReadOnly = true;
            this.colExpenseGLAccount.Visible = false;
            // 
            // colAmount
            // 
            this.colAmount.DataPropertyName = "Amount";
            this.colAmount.HeaderText = "Amount";
            this.colAmount.Name = "colAmount";
            this.colAmount.ReadOnly = true;
            // 
            // colCostCenter
            // 
            this.colCostCenter.HeaderText = "Cost Center";
            this.colCostCenter.Name = "colCostCenter";
            this.colCostCenter.ReadOnly = true;
            // 
            // colQuantity
            // 
            this.colQuantity.DataPropertyName = "Quantity";
            this.colQuantity.HeaderText = "Quantity";
            this.colQuantity.Name = "colQuantity";
            this.colQuantity.ReadOnly = true;
            // 
            // colUnitOfMeasure
            // 
            this.colUnitOfMeasure.DataPropertyName = "UnitOfMeasure";
            this.colUnitOfMeasure.HeaderText = "Unit of Measure";
            this.colUnitOfMeasure.Name = "colUnitOfMeasure";
            this.colUnitOfMeasure.ReadOnly = true;
            // 
            // colUnitPrice
            // 
            this.colUnitPrice.DataPropertyName = "UnitPrice";
            this.colUnitPrice.HeaderText = "Unit Price";
            this.colUnitPrice.Name = "colUnitPrice";
            this.colUnitPrice.ReadOnly = true;
            // 
            // col1099
            // 
            this.col1099.DataPropertyName = "Is1099Item";
            this.col1099.HeaderText = "1099 Item";
            this.col1099.Name = "col1099";
            this.col1099.ReadOnly = true;
            // 
            // colAdjustment
            // 
            this.colAdjustment.DataPropertyName = "Adjustment";
            this.colAdjustment.HeaderText = "Adjustment";
            this.colAdjustment.Name = "colAdjustment";
            this.colAdjustment.ReadOnly = true;
            this.colAdjustment.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.colAdjustment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // colWorkOrderNumber
            // 
            this.colWorkOrderNumber.DataPropertyName = "WorkOrderNumber";
            this.colWorkOrderNumber.HeaderText = "Work Order #";
            this.colWorkOrderNumber.Name = "colWorkOrderNumber";
            this.colWorkOrderNumber.ReadOnly = true;
            this.colWorkOrderNumber.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.colWorkOrderNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // colPostingDate
            // 
            this.colPostingDate.DataPropertyName = "PostingDate";
            this.colPostingDate.HeaderText = "Posting Date";
            this.colPostingDate.Name = "colPostingDate";
            this.colPostingDate.ReadOnly = true;
            this.colPostingDate.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.colPostingDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // colVendorCredit
            // 
            this.colVendorCredit.DataPropertyName = "VendorCredit";
            this.colVendorCredit.HeaderText = "Vendor Credit";
            this.colVendorCredit.Name = "colVendorCredit";
            this.colVendorCredit.ReadOnly = true;
            // 
            // colCostCenterID
            // 
            this.colCostCenterID.HeaderText = "Cost Center ID";
            this.colCostCenterID.Name = "colCostCenterID";
            this.colCostCenterID.ReadOnly = true;
            this.colCostCenterID.Visible = false;
            // 
            // colVendorLICode
            // 
            this.colVendorLICode.HeaderText = "Vendor Line Item Code";
            this.colVendorLICode.Name = "colVendorLICode";
            this.colVendorLICode.ReadOnly = true;
            this.colVendorLICode.Visible = false;
            // 
            // colGLTransactionID
            // 
            this.colGLTransactionID.HeaderText = "GL Transaction ID";
            this.colGLTransactionID.Name = "colGLTransactionID";
            this.colGLTransactionID.ReadOnly = true;
            this.colGLTransactionID.Visible = false;
            // 
            // colExpenseGLName
            // 
            this.colExpenseGLName.HeaderText = "Expense GL Account";
            this.colExpenseGLName.Name = "colExpenseGLName";
            this.colExpenseGLName.ReadOnly = true;
            // 
            // btnCancel
            // 
            this.btnCancel.ImageOptions.ImageUri.Uri = "Delete;Size16x16";
            this.btnCancel.Location = new System.Drawing.Point(494, 242);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(75, 23);
            this.btnCancel.TabIndex = 1;
            this.btnCancel.Text = "Cancel";
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // frmRecurringInvoiceLineItems
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(581, 277);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.dgvLineItems);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmRecurringInvoiceLineItems";
            this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Memorized Invoice Line Items";
            this.Load += new System.EventHandler(this.frmRecurringInvoiceLineItems_Load);
            ((System.ComponentModel.ISupportInitialize)(this.dgvLineItems)).EndInit();
            this.ResumeLayout(false);
        }

        private ControlsLib.DJWindowsDataGridView dgvLineItems;
        private System.Windows.Forms.DataGridViewTextBoxColumn colCode;
        private System.Windows.Forms.DataGridViewTextBoxColumn colDescription;
        private System.Windows.Forms.DataGridViewTextBoxColumn colExpenseGLAccount;
        private System.Windows.Forms.DataGridViewTextBoxColumn colAmount;
        private System.Windows.Forms.DataGridViewTextBoxColumn colCostCenter;
        private System.Windows.Forms.DataGridViewTextBoxColumn colQuantity;
        private System.Windows.Forms.DataGridViewTextBoxColumn colUnitOfMeasure;
        private System.Windows.Forms.DataGridViewTextBoxColumn colUnitPrice;
        private System.Windows.Forms.DataGridViewCheckBoxColumn col1099;
        private System.Windows.Forms.DataGridViewTextBoxColumn colAdjustment;
        private System.Windows.Forms.DataGridViewTextBoxColumn colWorkOrderNumber;
        private System.Windows.Forms.DataGridViewTextBoxColumn colPostingDate;
        private System.Windows.Forms.DataGridViewCheckBoxColumn colVendorCredit;
        private System.Windows.Forms.DataGridViewTextBoxColumn colCostCenterID;
        private System.Windows.Forms.DataGridViewTextBoxColumn colVendorLICode;
        private System.Windows.Forms.DataGridViewTextBoxColumn colGLTransactionID;
        private System.Windows.Forms.DataGridViewTextBoxColumn colExpenseGLName;
        private DevExpress.XtraEditors.SimpleButton btnCancel;
    }
}
