/*
 * Provides a DevExpress dialog that either creates a new MCB charge or shows an existing one,
 * editable only while its status is PendingReview. Load fills the employee lookup, then the client
 * lookup. Setting the client raises cmbClients_EditValueChanged, which fills the billing items,
 * and that in turn raises UpdateAmountType to pick the fixed or per-item panel. isLoading stays
 * true through this chain so an existing charge gets its stored billing item back. Save validates
 * the inputs, copies them into the shared charge object, persists it, and sets the flag that
 * ChargeHasChanged reports.
 */
using System;
using System.Data;
using System.Windows.Forms;
using CaliberData;
using SharedObjects;
using MCBClasses.MCBCharges;
using static AlmeVo.Enums;

namespace CalveNix;

public partial class frmMCBCreateCharge : DevExpress.XtraEditors.XtraForm
{
    /// <summary>
    /// A separate Data instance built from the caller's connection settings and this user; all
    /// stored procedure calls go through it.
    /// </summary>
    private Data mlocaldt;
    private Usr musr;
    private MCBCharge charge;
    private DataTable mBillingItemsTable;
    /// <summary>
    /// Fixed at construction; when false, Save is hidden and the inputs are made read-only.
    /// </summary>
    private readonly bool _isEditable;
    /// <summary>
    /// True only while Load runs, so cmbClients_EditValueChanged can tell the initial fill from a
    /// client change made by the user.
    /// </summary>
    private bool isLoading;
    /// <summary>
    /// Becomes true only after charge.Save succeeds in this dialog.
    /// </summary>
    private bool _chargeHasChanged;

    public frmMCBCreateCharge(Data dt, Usr usr)
    {
        InitializeComponent();
        Icon = Globals.Favicon;
        mlocaldt = new Data(dt.ConnectionString, dt.URL, dt.ConnectionType, usr);
        musr = usr;
        _isEditable = true; 
        charge = new MCBCharge(dt.ConnectionString, dt.URL, dt.ConnectionType, usr);
    }

    public frmMCBCreateCharge(Data dt, Usr usr, MCBCharge charge)
    {
        InitializeComponent();
        Icon = Globals.Favicon;
        mlocaldt = new Data(dt.ConnectionString, dt.URL, dt.ConnectionType, usr);
        musr = usr;
        this.charge = charge;
        // Any status other than PendingReview opens the charge in view-only mode.
        _isEditable = charge.Status == MCBChargeStatus.PendingReview;

        Text = "Charge Details";
    }

    private void frmMCBCreateCharge_Load(object sender, EventArgs e)
    {
        isLoading = true;
        LoadEmployees();
        LoadMcbClientBillingItems();
        // Both amount panels share one spot; UpdateAmountType makes one of them visible.
        pnlAmountPer.Location = pnlAmountFixed.Location; 

        // A ChargeId of 0 is treated as a new charge, which has no history to open.
        if (charge.ChargeId == 0)
        {
            btnHistory.Visible = false;
        }
        else
        {
            btnSave.Visible = _isEditable;

            // UpdateAmountType fills the fields with the billing item's defaults, so the stored
            // charge values must be written after it or they would be lost.
            UpdateAmountType();
            txtAmountPer.Text = charge.AmountPer.ToString("N2");
            txtFixedAmount.Text = charge.Amount.ToString("N2");
            // Only units above the floor are charged, never fewer than zero: AmountPer 2.50,
            // Quantity 12, Floor 10 gives 2.50 × 2 = 5.00, and Quantity 8 gives 0.00.
            txtCalculatedTotal.Text = (charge.AmountPer * Math.Max(charge.Quantity - charge.Floor, 0)).ToString("N2");
            txtItemCount.Text = charge.Quantity.ToString();
            txtFloor.Text = charge.Floor.ToString();
            txtDescription.Text = charge.Details;

            txtAmountPer.ReadOnly = !_isEditable;
            txtFloor.ReadOnly = !_isEditable;
            txtFixedAmount.ReadOnly = !_isEditable;
            txtItemCount.ReadOnly = !_isEditable;
            txtDescription.ReadOnly = !_isEditable;
        }

        isLoading = false;

    }

    /// <summary>
    /// Caches every client billing item in mBillingItemsTable, which cmbClients_EditValueChanged
    /// filters later. On a failed call it warns and returns with nothing bound.
    /// </summary>
    private void LoadMcbClientBillingItems()
    {
        var errorMessage = "";
        var ds = new DataSet();
        var procedure = "dbo.[MCB_LoadClientBillingItemsFull]";

        if (!mlocaldt.ExecuteSPFill(procedure, "BillingItems", ref ds, ref errorMessage))
        {
            MessageBox.Show(errorMessage, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            return;
        }
        mBillingItemsTable = ds.Tables["BillingItems"];

        var dtClients = new DataTable("Clients");
        dtClients.Columns.Add("ClientID", typeof(string));
        dtClients.Columns.Add("ClientName", typeof(string));

        // Filter distinct ClientID and ClientName from BillingItemsDataTable

        var distinctRows = new DataView(mBillingItemsTable).ToTable(true, "ClientID", "ClientName");

        // ToTable(true, ...) above keeps one row per distinct ClientID and ClientName pair; this
        // loop copies those rows into the lookup's table.
        foreach (DataRow row in distinctRows.Rows)
        {
            // Create a new row in distinctTable and populate it
            DataRow newRow = dtClients.NewRow();
            newRow["ClientID"] = row["ClientID"];
            newRow["ClientName"] = row["ClientName"];
            dtClients.Rows.Add(newRow);
        }

        var dv = dtClients.DefaultView;
        dv.Sort = "ClientName ASC";
        cmbClients.Properties.DataSource = dv;
        cmbClients.Properties.DisplayMember = "ClientName";
        cmbClients.Properties.ValueMember = "ClientID";
        cmbClients.Properties.PopulateColumns();
        cmbClients.Properties.Columns["ClientID"].Visible = false;
        cmbClients.Properties.ShowHeader = false;
        cmbClients.Properties.ShowFooter = false;

        // Rows[0] comes from the unsorted table, so a new charge starts on the first client the
        // procedure returned, not the first one alphabetically.
        if (charge.ChargeId == 0)
        {
            cmbClients.EditValue = dtClients.Rows[0]["ClientID"];
            return;
        }

        // Raises cmbClients_EditValueChanged while isLoading is still true, so the saved billing
        // item is restored.
        cmbClients.EditValue = charge.ClientId;
        cmbClients.ReadOnly = !_isEditable;
    }

    /// <summary>
    /// Binds the employee lookup and shows only FullName. Runs before the billing items are loaded,
    /// and on failure it leaves the lookup empty.
    /// </summary>
    private void LoadEmployees()
    {
        var errorMessage = "";
        var ds = new DataSet();
        var procedure = "dbo.[LoadAllEmployees]";

        if (!mlocaldt.ExecuteSPFill(procedure, "Employees", ref ds, ref errorMessage))
        {
            MessageBox.Show(errorMessage, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            return;
        }

        var dv = ds.Tables["Employees"].DefaultView;
        dv.Sort = "FullName ASC";
        cmbUsers.Properties.DataSource = dv;
        cmbUsers.Properties.DisplayMember = "FullName";
        cmbUsers.Properties.ValueMember = "EmployeeID";

        cmbUsers.Properties.PopulateColumns();
        foreach (DevExpress.XtraEditors.Controls.LookUpColumnInfo col in cmbUsers.Properties.Columns)
        {
            col.Visible = (col.FieldName == "FullName");
        }

        cmbUsers.Properties.Columns["EmployeeID"].Visible = false;
        cmbUsers.Properties.ShowHeader = false;
        cmbUsers.Properties.ShowFooter = false;

        // Starts on the first employee, then overwrites that with the current user's RefID for a
        // new charge, or with the stored ChargedBy.
        cmbUsers.EditValue = ds.Tables["Employees"].Rows[0]["EmployeeID"];
        if (charge.ChargeId == 0)
        {
            cmbUsers.EditValue = musr.RefID;
            return;
        }

        cmbUsers.EditValue = charge.ChargedBy;
        cmbUsers.ReadOnly = !_isEditable;
    }

    /// <summary>
    /// Rebinds the billing item lookup to the cached items of the chosen client, sorted by name.
    /// The ClientID is compared as a quoted string in the filter.
    /// </summary>
    private void cmbClients_EditValueChanged(object sender, EventArgs e)
    {
        if (cmbClients.EditValue == null) return;

        var selectedClientId = cmbClients.EditValue.ToString();

        var dv = new DataView(mBillingItemsTable)
        {
            RowFilter = $"ClientID = '{selectedClientId}'",
            Sort = "BillingItemName ASC"
        };

        cmbBillingItems.Properties.DataSource = dv;
        cmbBillingItems.Properties.DisplayMember = "BillingItemName";
        cmbBillingItems.Properties.ValueMember = "BillingItemID";

        cmbBillingItems.Properties.PopulateColumns();
        foreach (DevExpress.XtraEditors.Controls.LookUpColumnInfo col in cmbBillingItems.Properties.Columns)
        {
            col.Visible = (col.FieldName.Equals("BillingItemName"));
        }

        cmbBillingItems.Properties.Columns["BillingItemID"].Visible = false;
        cmbBillingItems.Properties.ShowHeader = false;
        cmbBillingItems.Properties.ShowFooter = false;

        // Picks the first item alphabetically. If the client has no items, the lookup is cleared
        // and shows a placeholder text.
        if (dv.Count > 0)
        {
            cmbBillingItems.EditValue = dv[0]["BillingItemID"];
            cmbBillingItems.Properties.NullText = "";
        }
        else
        {
            cmbBillingItems.EditValue = null;
            cmbBillingItems.Properties.NullText = "No values available";
        }
        // Outside of loading, a client change always resets the item to the first one; only during
        // the initial load is the stored item put back.
        if (charge.ChargeId > 0 && isLoading)
        {
            cmbBillingItems.EditValue = charge.BillingItemID;
            cmbBillingItems.ReadOnly = !_isEditable;
        }
    }

    /// <summary>
    /// Blank inputs count as 0. Text that cannot be converted throws, and the outer catch turns
    /// that into an error box.
    /// </summary>
    private void btnSave_Click(object sender, EventArgs e)
    {
        try
        {
            string message = "";

            decimal amount = Convert.ToDecimal(string.IsNullOrWhiteSpace(txtFixedAmount.Text) ? "0" : txtFixedAmount.Text);
            decimal amountPer = Convert.ToDecimal(string.IsNullOrWhiteSpace(txtAmountPer.Text) ? "0" : txtAmountPer.Text);
            int floor = Convert.ToInt32(string.IsNullOrWhiteSpace(txtFloor.Text) ? "0" : txtFloor.Text);
            int quantity = Convert.ToInt32(string.IsNullOrWhiteSpace(txtItemCount.Text) ? "0" : txtItemCount.Text);
            int minimumQty = Math.Max(quantity - floor, 0);

            // Needs a nonzero fixed amount or a nonzero per-item total. For example, amount 0,
            // amountPer 3, quantity 5 and floor 5 gives 3 × 0 = 0, so it is rejected.
            if (amount == 0m && amountPer * minimumQty == 0m)
            {
                MessageBox.Show("Please add a valid amount.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            if (cmbClients.EditValue == null || cmbBillingItems.EditValue == null || cmbUsers.EditValue == null)
            {
                MessageBox.Show("Please complete all fields are selected.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            charge.ClientId = Convert.ToInt32(cmbClients.EditValue);
            charge.BillingItemID = Convert.ToInt32(cmbBillingItems.EditValue);
            charge.Details = txtDescription.Text;
            // Both the fixed and the per-item values are stored; UpdateAmountType zeroes the
            // fields of the type not in use.
            charge.Amount = amount;
            charge.AmountPer = amountPer;
            charge.Floor = floor;
            charge.Quantity = quantity;
            // CreatedBy is set to the current user on every save, edits included.
            charge.CreatedBy = musr.RefID;
            charge.ChargedBy = Convert.ToInt32(cmbUsers.EditValue);

            bool succeed = charge.Save(ref message);
            if (succeed)
            {
                MessageBox.Show("Charge saved successfully!", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information);
                _chargeHasChanged = true;
                Close();

            }
            else
            {
                MessageBox.Show($"Failed to save charge: {message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
        catch (Exception ex)
        {
            MessageBox.Show($"An error occurred: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
        }
    }
    private void btnCancel_Click(object sender, EventArgs e)
    {
        Close();
    }

    private void cmbBillingItems_EditValueChanged(object sender, EventArgs e)
    {
        UpdateAmountType();
    }
    /// <summary>
    /// Switches panels and default values to match the selected item's CalcType; a null CalcType
    /// counts as 0. A value matching neither branch leaves the panels and fields as they are.
    /// </summary>
    private void UpdateAmountType()
    {
        if (cmbBillingItems.EditValue == null) return;

        var row = cmbBillingItems.GetSelectedDataRow() as DataRowView;
        if (row == null) return;

        int viewMode = row["CalcType"] != DBNull.Value ? Convert.ToInt32(row["CalcType"]) : 0;

        if (viewMode == (int)MCBBillingCalcType.Fixed)
        {
            pnlAmountFixed.Visible = true;
            pnlAmountPer.Visible = false;
            txtAmountPer.Text = "0.0";
            txtFloor.Text = "0";
            txtItemCount.Text = "0";
            txtFixedAmount.Text = row["FixedAmount"] != DBNull.Value ? row["FixedAmount"].ToString() : "0.00";
        }
        else if (viewMode == (int)MCBBillingCalcType.AmountPer)
        {
            pnlAmountFixed.Visible = false;
            pnlAmountPer.Visible = true;
            txtFixedAmount.Text = "0.0";
            // Math.Round on a double rounds halves to even, so a stored 2.5 shows as 2.
            txtItemCount.Text = Math.Round(double.Parse(row["ItemCount"].ToString())).ToString();
            txtFloor.Text = Math.Round(double.Parse(row["Floor"].ToString())).ToString();
            txtAmountPer.Text = row["AmountPer"].ToString();
        }
    }

    /// <summary>
    /// Recomputes the read-only total from the three per-item fields; if any of them does not
    /// parse, for example when blank, the total shows 0.00.
    /// </summary>
    private void CalculateTotal()
    {
        if (decimal.TryParse(txtAmountPer.Text, out decimal perAmount) &&
            decimal.TryParse(txtItemCount.Text, out decimal itemCount) &&
            decimal.TryParse(txtFloor.Text, out decimal floor))
        {
            decimal total = perAmount * Math.Max(itemCount - floor, 0);
            txtCalculatedTotal.Text = total.ToString("N2");
        }
        else
        {
            txtCalculatedTotal.Text = "0.00";
        }
    }

    private void txtAmountPer_EditValueChanged(object sender, EventArgs e)
    {
        CalculateTotal();
    }

    private void txtItemCount_EditValueChanged(object sender, EventArgs e)
    {
        CalculateTotal();
    }

    private void txtFloor_EditValueChanged(object sender, EventArgs e)
    {
        CalculateTotal();
    }

    /// <summary>
    /// Lets through digits, the decimal point and control keys such as Backspace; it is shared by
    /// the fixed and per-item amount boxes.
    /// </summary>
    private void txtAmount_KeyPress(object sender, KeyPressEventArgs e)
    {
        e.Handled = !char.IsControl(e.KeyChar) && !char.IsDigit(e.KeyChar) && e.KeyChar != '.';
    }

    /// <summary>
    /// Item count accepts whole numbers only, which matches the Convert.ToInt32 in btnSave_Click.
    /// </summary>
    private void txtItemCount_KeyPress(object sender, KeyPressEventArgs e)
    {
        e.Handled = !char.IsControl(e.KeyChar) && !char.IsDigit(e.KeyChar);
    }

    private void txtFloor_KeyPress(object sender, KeyPressEventArgs e)
    {
        e.Handled = !char.IsControl(e.KeyChar) && !char.IsDigit(e.KeyChar);
    }

    /// <summary>
    /// True only after this dialog has saved the charge successfully.
    /// </summary>
    public bool ChargeHasChanged()
    {
        return _chargeHasChanged;
    }

    /// <summary>
    /// Opens the history of this charge as a modal window; the button is hidden for new charges.
    /// </summary>
    private void btnHistory_Click(object sender, EventArgs e)
    {
        var form = new CalveNix.MCBCharges.frmMCBChargeHistory(mlocaldt, charge.ChargeId)
        {
            StartPosition = FormStartPosition.CenterScreen
        };
        form.ShowDialog();
    }
}
