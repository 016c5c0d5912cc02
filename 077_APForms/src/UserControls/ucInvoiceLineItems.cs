/*
 * A grid editor for an invoice's line items that works on a clone of the invoice held by an
 * application-layer entry, so edits reach that entry only through LineItems. The parent supplies
 * accounts and cost centers, calls LoadApplicationLayer to clone and bind, then
 * LoadExistingLineitems to swap each line's account and cost center for the matching list
 * instances, and ClientChanged to filter the lookups by client and show or hide the rental
 * columns. Cell edits flow through CellValueChanged, which fixes credit signs, recomputes the
 * total, marks the row changed and raises EditMade, all gated by the Loading flag. Deleted saved
 * lines stay in the list flagged IsDeleted and are hidden by a grid filter, and a flyout panel
 * shows budget figures for a row's account.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using System.Text;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using static AlmeVo.Enums;
using Abstracts.AP;
using Abstracts.AR;
using Abstracts.General;
using APApplicationLayer;
using DevExpress.XtraGrid.Columns;
using DevExpress.Utils;
using ErrorReporting;
using System.Drawing;
using DevExpress.Utils.Menu;
using APEmptyClasses.Functions;
using APForms.Forms;
using DevExpress.XtraGrid.Views.Grid;

namespace APForms.UserControls
{
    public partial class ucInvoiceLineItems : DevExpress.XtraEditors.XtraUserControl, APUtilities.Interfaces.ISaveable
    {
        #region Delegate Declarations

        /// <summary>
        /// Signature of EditMade; CallEditMade raises it only while Loading is false.
        /// </summary>
        public delegate void EditMadeEventHandler();
        /// <summary>
        /// Signature of UpdateAccountsAndAmounts, raised after an Amount cell changes or the
        /// account combo's value changes.
        /// </summary>
        public delegate void UpdateAccountsAndAmountsEventHandler();

        /// <summary>
        /// The three private delegates let the _THREADSAFE methods re-invoke themselves on the UI
        /// thread through Control.Invoke when called from another thread.
        /// </summary>
        private delegate void CheckDisplayAllGLAccountsDelegate(bool bChecked);
        private delegate void SetDataSourceDelegate();
        private delegate void EnableRefreshGridViewDelegate(APInvoiceLineItemAbs oLineItem);
        #endregion

        #region Enum Declarations
        #endregion

        #region Structure Declarations
        #endregion

        #region Event Declarations
        /// <summary>
        /// Raised from gvMain_CellValueChanged for the Amount column and from
        /// cboAccounts_EditValueChanged, so the parent can recompute amounts per account.
        /// </summary>
        public event UpdateAccountsAndAmountsEventHandler UpdateAccountsAndAmounts;
        /// <summary>
        /// Raised through CallEditMade after a line is added or a cell changes, unless the control
        /// is still loading.
        /// </summary>
        public event EditMadeEventHandler EditMade;
        public event System.EventHandler TabRaisedEvent;
        public delegate void TabRaisedEventHandler(Object sender, EventArgs e);
        #endregion

        #region Class Variables
        /// <summary>
        /// Raised after the reclass dialog returns OK and its transaction has been queued on the
        /// invoice entry.
        /// </summary>
        public event EventHandler ExpenseReclassed;

        /// <summary>
        /// Application-layer entry set by LoadApplicationLayer; it supplies the source invoice,
        /// rental data, vendor line item codes, budget figures, payments and the reclass queue.
        /// </summary>
        private APInvoiceEntry _invoiceEntry = null;
        /// <summary>
        /// Working copy the grid binds to; the constructor starts it as an empty invoice so the
        /// grid has a list before LoadApplicationLayer replaces it with a clone.
        /// </summary>
        private APInvoiceAbs _cloneInvoice = null;
        /// <summary>
        /// Latch set through ClientSet; while false, ValidateControls disables every input whatever
        /// it is asked.
        /// </summary>
        private bool _firstClient = false;
        private bool _readOnly = false;
        /// <summary>
        /// Client whose accounts and cost centers are listed, set by ClientChanged and passed to
        /// the reclass dialog.
        /// </summary>
        private int _filterClientID = 0;
        /// <summary>
        /// Decides whether LoadLineItems_THREADSAFE matches rental values and whether ClientChanged
        /// shows the rental columns.
        /// </summary>
        private bool _rentalClient = false;
        /// <summary>
        /// True while ApplyVendorCodeToLineItem writes into a line, so gvMain_CellValueChanged does
        /// not apply the vendor code again for those changes.
        /// </summary>
        private bool _loadingVendorCode = false;

        /// <summary>
        /// Full account list from LoadAccounts; FilterExpenseGLAccounts narrows it into the account
        /// combo, and lines are pointed at its instances.
        /// </summary>
        private List<AccountDisplayObjABS> _accounts = null;
        /// <summary>
        /// Full cost center list from LoadCostCenters; ClientChanged narrows it into the cost
        /// center lookup.
        /// </summary>
        private List<CostCenterDisplayObjABS> _costCenters = null;
        private List<string> _VendorLineItemCodes = null;
        /// <summary>
        /// Starts true so events raised while the parent fills the control do not count as user
        /// edits; the parent sets Loading false when done.
        /// </summary>
        private bool _Loading = true;
        private List<RepositoryItemLookUpEdit> _comboBoxesToUpdateAfterThreading = new List<RepositoryItemLookUpEdit>();

        /// <summary>
        /// Popup content for popceBudgetInfo, attached in the constructor.
        /// </summary>
        PopupContainerControl _BudgetInfoControl = new PopupContainerControl();
        /// <summary>
        /// One static font reused by every footer cell draw instead of creating a font per paint.
        /// </summary>
        private static readonly Font _footerFont = new Font("Tahoma", (float)11.5);
        #endregion

        #region Properties
        /// <summary>
        /// Passed to the error log when a load method fails.
        /// </summary>
        public int UserID { get; set; }
        public int ClientID { get; set; }
        /// <summary>
        /// Setting it re-applies enablement; clearing it enables editing only if a client has
        /// already been set.
        /// </summary>
        public bool ReadOnly 
        { 
            get 
            {
                return _readOnly;
            }
            set 
            {
                _readOnly = value;
                ValidateControls(!_readOnly);
            }
        }

        /// <summary>
        /// Write-only latch: once a true value is stored, later assignments are ignored. Assigning
        /// false before any true leaves the latch open and keeps the inputs disabled.
        /// </summary>
        public bool ClientSet
        {
            set
            {
                if (!_firstClient)
                {
                    _firstClient = value;
                    ValidateControls(_firstClient && !_readOnly);
                }
            }
        }

        public bool SomethingChanged { get; set; }

        /// <summary>
        /// When true, Enter on the Add button moves focus like Tab instead of adding a line.
        /// </summary>
        public bool EnterAsTabKey { get; set; }

        /// <summary>
        /// Zero means no vendor is selected, and vendor codes are then not applied.
        /// </summary>
        public int SelectedVendorID { get; set; }

        /// <summary>
        /// Returns the clone's list, including saved lines flagged IsDeleted that the grid hides;
        /// new lines deleted by the user are already removed.
        /// </summary>
        public List<APInvoiceLineItemAbs> LineItems
        {
            get
            {
                return _cloneInvoice.LineItems;
            }
        }

        public bool Loading
        {
            get
            {
                return _Loading;
            }
            set
            {
                _Loading = value;
            }
        }
        #endregion

        #region Constructors
        /// <summary>
        /// The empty invoice gives UpdateVisible a list to bind; -1 asks it not to refocus any row.
        /// </summary>
        public ucInvoiceLineItems()
        {
            InitializeComponent();
            CreateEmptyClass oCreateClass = new CreateEmptyClass();
            _cloneInvoice = oCreateClass.GetEmptyInvoice();
            popceBudgetInfo.PopupControl = _BudgetInfoControl;
            UpdateVisible(-1);
        }
        #endregion

        #region Methods

        /// <summary>
        /// Until a client has been set, the requested state is overridden to disabled. Turning off
        /// Editable also changes the context menu and makes gvMain_KeyDown skip its custom
        /// navigation.
        /// </summary>
        private void ValidateControls(bool bEnabled)
        {
            if (!_firstClient)
            {
                bEnabled = false;
            }

            lblLineItems.Enabled = bEnabled;
            btnAddLineItem.Enabled = bEnabled;
            chkDisplayAllGLAccounts.Enabled = bEnabled;
            gvMain.OptionsBehavior.Editable = bEnabled;
            lblTotal.Enabled = bEnabled;
            TabStop = bEnabled;
        }

        /// <summary>
        /// Each line is matched on its own, and each select call marshals to the UI thread
        /// separately when needed.
        /// </summary>
        private void LoadLineItems_THREADSAFE()
        {
            foreach (APInvoiceLineItemAbs oLineItem in _cloneInvoice.LineItems)
            {
                //Select values
                SelectAccountAndCostCenterValue_THREADSAFE(oLineItem);

                //Select values for Rental Values
                if(_rentalClient)
                {
                    SelectRentalValues_THREADSAFE(oLineItem);
                }
            }
        }

        /// <summary>
        /// Called off the UI thread, it re-invokes itself synchronously through Invoke; BeginUpdate
        /// and EndUpdate batch the rebinding into one repaint.
        /// </summary>
        private void SetLineItemDataSource_THREADSAFE()
        {
            if(gcMain.InvokeRequired)
            {
                SetDataSourceDelegate oSetDataSource = new SetDataSourceDelegate(SetLineItemDataSource_THREADSAFE);
                gcMain.Invoke(oSetDataSource);
            }
            else
            {
                //Begin Update!
                gvMain.BeginUpdate();

                //Set Datasource
                gcMain.DataSource = _cloneInvoice.LineItems;

                gvMain.EndUpdate();
            }
        }    

        /// <summary>
        /// Points the line at the account instance in _accounts with the same AccountID, so the
        /// line holds the object the combo lists. If no account matches, the line keeps its own
        /// object.
        /// </summary>
        private void SelectAccountAndCostCenterValue_THREADSAFE(APInvoiceLineItemAbs oLineItem)
        {
            if (gcMain.InvokeRequired)
            {
                EnableRefreshGridViewDelegate oAccCostCenter = new EnableRefreshGridViewDelegate(SelectAccountAndCostCenterValue_THREADSAFE);
                gcMain.Invoke(oAccCostCenter, new object[] { oLineItem });

            }
            else
            {
                //Force account into list
                gvMain.BeginUpdate();
                if (_cloneInvoice.LineItems[_cloneInvoice.LineItems.IndexOf(oLineItem)].ExpenseGLAccount != null)
                {
                    //if exists in dataset, swap out by value otherwise leave it...
                    if (_accounts.FirstOrDefault(a => a.AccountID == oLineItem.ExpenseGLAccount.AccountID) != null)
                    {
                        _cloneInvoice.LineItems[_cloneInvoice.LineItems.IndexOf(oLineItem)].ExpenseGLAccount =
                            _accounts.Find(a => a.AccountID == oLineItem.ExpenseGLAccount.AccountID);

                        // A non-expense account is hidden by the expense-only filter, so Display
                        // All is checked to list it. While _Loading is true the CheckedChanged
                        // handler skips refiltering, so the wider list takes effect the next time
                        // FilterExpenseGLAccounts runs, as in ClientChanged.
                        if (!_cloneInvoice.LineItems[_cloneInvoice.LineItems.IndexOf(oLineItem)].ExpenseGLAccount.IsExpense)
                        {
                            //Check value
                            CheckDisplayAllGLAccounts_THREADSAFE(true);
                        }
                    }
                }

                // Unlike the account step, this searches by the line's CostCenterID, and List.Find
                // returns null when nothing matches, so an unmatched cost center becomes null.
                if (_cloneInvoice.LineItems[_cloneInvoice.LineItems.IndexOf(oLineItem)].CostCenter != null)
                {
                    _cloneInvoice.LineItems[_cloneInvoice.LineItems.IndexOf(oLineItem)].CostCenter =
                        _costCenters.Find(a => a.CostCenterID == oLineItem.CostCenterID);
                }
                gvMain.EndUpdate();
            }
        }

        /// <summary>
        /// Rental counterpart of the account step: the owner is swapped only when an owner with the
        /// same RelevantUnitAccountID exists, while the posting code is replaced by the Find result
        /// and so becomes null when no PostingCodeID matches.
        /// </summary>
        private void SelectRentalValues_THREADSAFE(APInvoiceLineItemAbs oLineItem)
        {
            if (gcMain.InvokeRequired)
            {
                EnableRefreshGridViewDelegate oAccCostCenter = new EnableRefreshGridViewDelegate(SelectRentalValues_THREADSAFE);
                gcMain.Invoke(oAccCostCenter, new object[] { oLineItem });

            }
            else
            {
                //Force account into list
                gvMain.BeginUpdate();
                if (_cloneInvoice.LineItems[_cloneInvoice.LineItems.IndexOf(oLineItem)].RentalOwner != null)
                {
                    //if exists in dataset, swap out by value otherwise leave it...
                    if (_invoiceEntry.RentalOwners.FirstOrDefault(a => a.RelevantUnitAccountID == oLineItem.RentalOwner.RelevantUnitAccountID) != null)
                    {
                        _cloneInvoice.LineItems[_cloneInvoice.LineItems.IndexOf(oLineItem)].RentalOwner =
                            _invoiceEntry.RentalOwners.Find(a => a.RelevantUnitAccountID == oLineItem.RentalOwner.RelevantUnitAccountID);
                    }
                }

                if (_cloneInvoice.LineItems[_cloneInvoice.LineItems.IndexOf(oLineItem)].RentalPostingCode != null)
                {
                    _cloneInvoice.LineItems[_cloneInvoice.LineItems.IndexOf(oLineItem)].RentalPostingCode =
                        _invoiceEntry.RentalPostingCodes.Find(a => a.PostingCodeID == oLineItem.RentalPostingCode.PostingCodeID); 
                }
                gvMain.EndUpdate();
            }
        }

        /// <summary>
        /// Marshals the checkbox change to the UI thread when needed; setting Checked raises
        /// CheckedChanged, which refilters the accounts unless loading.
        /// </summary>
        private void CheckDisplayAllGLAccounts_THREADSAFE(bool bChecked)
        {
            if (chkDisplayAllGLAccounts.InvokeRequired)
            {
                CheckDisplayAllGLAccountsDelegate oCheckDisplayAll = new CheckDisplayAllGLAccountsDelegate(CheckDisplayAllGLAccounts_THREADSAFE);
                chkDisplayAllGLAccounts.Invoke(oCheckDisplayAll, new object[] { bChecked });

            }
            else
            {
                chkDisplayAllGLAccounts.Checked = bChecked;
            }
        }
        #endregion

        #region Event Handlers

        #region Standard Events

        /// <summary>
        /// Clears the ManualLoading flag, which the designer sets true, once the grid has loaded.
        /// </summary>
        private void gcMain_Load(object sender, EventArgs e)
        {
            gcMain.ManualLoading = false;
            
        }
        #endregion

        #region User Control Methods
       
        /// <summary>
        /// Keeps the caller's list itself; AddNewLineItem, the load matching and ClientChanged all
        /// search it, so this must run before them. On failure the error is logged and erMsg is
        /// filled for the caller.
        /// </summary>
        public bool LoadCostCenters(List<CostCenterDisplayObjABS> lCostCenters, ref string erMsg)
        {
            try
            {
                _costCenters = lCostCenters;
            }
            catch (Exception er)
            {
                ErrorReporting.Functions oErrorFunc = new ErrorReporting.Functions();
                oErrorFunc.LogError(AlmeVo.Enums.ObjectTypes.UserControl, 0, er.ToString(), er.StackTrace, "LoadCostCenters", UserID);
                erMsg = "Error loading Cost Centers into drop down menu.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Keeps the caller's list; FilterExpenseGLAccounts and the line matching search it, so it
        /// must be loaded before ClientChanged or LoadExistingLineitems.
        /// </summary>
        public bool LoadAccounts(List<AccountDisplayObjABS> lAccounts, ref string erMsg)
        {
            try
            {
                _accounts = lAccounts;
            }
            catch (Exception er)
            {
                new ErrorReporting.Functions().LogError(AlmeVo.Enums.ObjectTypes.UserControl, 0, er.ToString(), er.StackTrace, "LoadPaymentGLAccounts", UserID);
                erMsg = "Error loading GL Accounts into drop down menu.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Cloning keeps grid edits off the entry's invoice; the grid is then rebound to the
        /// clone's list.
        /// </summary>
        public void LoadApplicationLayer(APInvoiceEntry oAPInvoiceEntry)
        {
            this._invoiceEntry = oAPInvoiceEntry;
            this._cloneInvoice = (APInvoiceAbs)_invoiceEntry.Invoice.Clone();
            SetLineItemDataSource_THREADSAFE();
        }

        /// <summary>
        /// Checks that the entry's original invoice has a line item list, then matches the clone's
        /// lines against the loaded accounts and cost centers. Any exception, for example from
        /// lists not loaded yet, is logged and reported through erMsg with a false result.
        /// </summary>
        public bool LoadExistingLineitems(ref string erMsg)
        {
            try
            {
                if (_invoiceEntry?.Invoice?.LineItems != null)
                {
                    LoadLineItems_THREADSAFE();
                }
                else
                {
                    erMsg = "Failed to load existing line items.";
                    return false;
                }                
            }
            catch (Exception er)
            {
                new ErrorReporting.Functions().LogError(AlmeVo.Enums.ObjectTypes.UserControl, 0, er.ToString(), er.StackTrace, "LoadLineitems", UserID);
                erMsg = "Error loading existing invoice information.";
                return false;
            }
            return true;
        }

        public event System.EventHandler LineItemAdded;

        /// <summary>
        /// A new line takes the list instances for its default cost center and account ID; Find
        /// gives null when none match. After appending, the grid is refreshed and focused on the
        /// new row, then LineItemAdded and EditMade are raised in that order.
        /// </summary>
        private void AddNewLineItem()
        {
            CreateEmptyClass oCreateClass = new CreateEmptyClass();
            APInvoiceLineItemAbs newLineItem = oCreateClass.GetEmptyInvoiceLineItem();
            AccountDisplayObjABS tmpAcct = oCreateClass.GetAccountDisplayObj();
            newLineItem.CostCenter = _costCenters.Find(cc => cc.CostCenterID == newLineItem.CostCenterID);
            newLineItem.ExpenseGLAccount = _accounts.Find(a => a.AccountID == newLineItem.ExpenseGLAccount.AccountID);
            _cloneInvoice.LineItems.Add(newLineItem);
            // The new row is last in the list, so the list count minus one is its data source
            // index. For example, 3 rows plus the new one gives 4 - 1 = 3.
            UpdateVisible(_cloneInvoice.LineItems.Count - 1);

            OnLineItemAdded(EventArgs.Empty);
            CallEditMade();
        }

        /// <summary>
        /// Marking Return as an input key lets it reach KeyPress, where it can be turned into a Tab
        /// instead of being treated as a dialog key.
        /// </summary>
        private void btnAddLineItem_PreviewKeyDown(object sender, System.Windows.Forms.PreviewKeyDownEventArgs e)
        {
            try
            {
                if (EnterAsTabKey && e.KeyData == Keys.Return)
                    e.IsInputKey = true;
            }
            catch
            {
                //Nothing since we aren't doing anything
            }
        }

        /// <summary>
        /// With EnterAsTabKey, Enter becomes a Tab keystroke and is marked handled; otherwise Space
        /// or Enter adds a line. Exceptions here are swallowed.
        /// </summary>
        private void btnAddLineItem_KeyPress(object sender, System.Windows.Forms.KeyPressEventArgs e)
        {
            try
            {
                if (EnterAsTabKey && e.KeyChar == '\r')
                {
                    SendKeys.Send("{TAB}");
                    e.Handled = true;
                    return;
                }
                else if (e.KeyChar == ' ' || e.KeyChar == '\r')
                {
                    AddNewLineItem();
                }
            }
            catch
            {
                //Nothing since we aren't doing anything
            }
        }

        private void btnAddLineItem_Click(object sender, System.EventArgs e)
        {
            AddNewLineItem();
        }

        /// <summary>
        /// Raises LineItemAdded only when it has subscribers.
        /// </summary>
        protected void OnLineItemAdded(EventArgs e)
        {
            if (LineItemAdded != null)
                LineItemAdded(this, e);
        }

        /// <summary>
        /// Opens the details form on the line with the combos' current filtered lists. Cancel, or
        /// any result other than OK, leaves the line unchanged.
        /// </summary>
        private void EditSelectedLineItem(int iLineItemIndex)
        {
            frmAPLineItemDetails oDetailsForm = new frmAPLineItemDetails(_cloneInvoice.LineItems[iLineItemIndex],
                (List<AccountDisplayObjABS>)cboAccounts.DataSource, (List<CostCenterDisplayObjABS>)lueCostCenters.DataSource);
            DialogResult oDiaRes = oDetailsForm.ShowDialog();
            if (oDiaRes == DialogResult.Cancel)
            {
                return;
            }
            else if (oDiaRes == DialogResult.OK)
            {
                // The form's line is cloned into the list, so later edits in the form object do
                // not reach the grid.
                _cloneInvoice.LineItems[iLineItemIndex] = (APInvoiceLineItemAbs)oDetailsForm.LineItem.Clone();
                gcMain.DataSource = _cloneInvoice.LineItems;
                gvMain.RefreshData();
                gcMain.RefreshDataSource();
                gcMain.Refresh();

                if (_cloneInvoice.LineItems[iLineItemIndex].ExpenseGLAccount != null)
                {
                    // Setting the cells through the grid puts the list's account and cost center
                    // instances back on the line and raises CellValueChanged, which marks the row
                    // changed when not loading.
                    gvMain.SetRowCellValue(gvMain.GetRowHandle(iLineItemIndex), colAccount, _accounts.Find(s => s.AccountID == _cloneInvoice.LineItems[iLineItemIndex].ExpenseGLAccount.AccountID));
                }
                if (_cloneInvoice.LineItems[iLineItemIndex].CostCenter != null)
                {
                    gvMain.SetRowCellValue(gvMain.GetRowHandle(iLineItemIndex), colCostCenter, _costCenters.Find(s => s.CostCenterID == _cloneInvoice.LineItems[iLineItemIndex].CostCenter.CostCenterID));
                }

                FixCreditAmountValuesAndTotalLabel();
            }
        }

        /// <summary>
        /// The grid filters out deleted lines, so row handles and list indexes can differ. For
        /// example, with the list [A deleted, B], B shows at handle 0 but is list index 1.
        /// </summary>
        private void btnEdit_ButtonClick(object sender, DevExpress.XtraEditors.Controls.ButtonPressedEventArgs e)
        {
            EditSelectedLineItem(gvMain.GetDataSourceRowIndex(gvMain.FocusedRowHandle));
        }

        /// <summary>
        /// A negative index means no data row is focused, so nothing happens.
        /// </summary>
        private void DeleteSelectedLineItem(int iLineItemIndex)
        {
            if (iLineItemIndex < 0)
            {
                return;
            }

            if (MessageBox.Show("Are you sure you want to delete this line item?", "Caliber", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) == DialogResult.Yes)
            {
                // A line that was never saved is removed outright; a saved line stays in the list
                // marked Deleted and IsDeleted so the save step can act on it, while the grid
                // filter hides it.
                if (_cloneInvoice.LineItems[iLineItemIndex].ObjectState == ObjectStates.New)
                    _cloneInvoice.LineItems.RemoveAt(iLineItemIndex);
                else
                {
                    _cloneInvoice.LineItems[iLineItemIndex].ObjectState = ObjectStates.Deleted;
                    _cloneInvoice.LineItems[iLineItemIndex].IsDeleted = true;
                }
                // Focus moves to the previous list index, for example deleting index 3 refocuses
                // index 2, while deleting index 0 stays on 0.
                int tmpRow = iLineItemIndex;
                if (tmpRow != 0)
                    tmpRow--;

                UpdateVisible(tmpRow);
                FixCreditAmountValuesAndTotalLabel();
            }
        }

        private void btnDelete_ButtonClick(object sender, DevExpress.XtraEditors.Controls.ButtonPressedEventArgs e)
        {
            DeleteSelectedLineItem(gvMain.GetFocusedDataSourceRowIndex());

        }

        /// <summary>
        /// Reads the focused line from the bound list by its data source index, not by row handle.
        /// </summary>
        private void Reclass()
        {
            APInvoiceLineItemAbs item = ((List<APInvoiceLineItemAbs>)gcMain.DataSource)[gvMain.GetFocusedDataSourceRowIndex()];

            // The reclass date defaults to the invoice's posting date; on a cash-basis invoice it
            // becomes the first payment's date, loading payments first when the list is empty. A
            // null Payments list keeps the posting date.
            DateTime dtReclass = _invoiceEntry.Invoice.InvoiceDates.PostingDate;

            if(_invoiceEntry.Invoice.APBasis == AccountingBasis.Cash)
            {
                if (_invoiceEntry.Payments != null)
                {
                    if (_invoiceEntry.Payments.Count == 0)
                    {
                        _invoiceEntry.LoadPaymentsForInvoice();
                    }

                    if (_invoiceEntry.Payments.Count > 0)
                        dtReclass = _invoiceEntry.Payments[0].PaymentDate;
                }
            }

            frmReclassExpense reclassExpenseFrm = new frmReclassExpense(_filterClientID,
                dtReclass, item.Amount, item.ShortDesc, item.ExpenseGLAccount, item.LineItemID, item.VendorCredit, _invoiceEntry.Invoice.InvoiceID, item.CostCenter, _invoiceEntry);
            // Only an OK result queues the dialog's transaction on the entry and raises
            // ExpenseReclassed.
            if (reclassExpenseFrm.ShowDialog() == DialogResult.OK)
            {
                _invoiceEntry.ReclassTransactionsToPost.Add(reclassExpenseFrm.ReclassTransaction);

                ExpenseReclassed?.Invoke(this, EventArgs.Empty);
            }
        }

        /// <summary>
        /// Fills a line from a vendor line item code. It does nothing while loading, with no vendor
        /// selected, or when the focused line's code is null or empty.
        /// </summary>
        private void ApplyVendorCodeToLineItem()
        {
            if(_Loading)
            {
                return;
            }

            if (SelectedVendorID == 0)
            {
                //No Vendor Selected
                return;
            }
            int iDataRow = gvMain.GetDataSourceRowIndex(gvMain.FocusedRowHandle);
            string sVendorLineItemCode = _cloneInvoice.LineItems[iDataRow].VendorLICode;

            if(sVendorLineItemCode == null)
            {
                return;
            }
            else if (sVendorLineItemCode == "")
            {
                return;
            }

            _loadingVendorCode = true;
            // A code with no match leaves the line untouched; when several entries share a code,
            // the first one is used.
            if (_invoiceEntry.VendorLineItemCodes.Where(v => v.VendorCode == sVendorLineItemCode).Count() > 0)
            {
                APVendorCodeClientSettingAbs vc = _invoiceEntry.VendorLineItemCodes.Where(v => v.VendorCode == sVendorLineItemCode).ToArray()[0];
                _cloneInvoice.LineItems[iDataRow].ShortDesc = vc.Description;
                // The account comes from the entry's LineItemAccounts by ID, and a non-expense
                // account checks Display All so the combo can list it.
                if (vc.ExpenseGLAccount?.AccountID > 0)
                {                    
                    AccountDisplayObjABS tmpAcct = _invoiceEntry.LineItemAccounts.Where(a => a.AccountID == vc.ExpenseGLAccount.AccountID).ToArray()[0];
                    if (!tmpAcct.IsExpense)
                    {
                        CheckDisplayAllGLAccounts_THREADSAFE(true);
                    }
                    _cloneInvoice.LineItems[iDataRow].ExpenseGLAccount = tmpAcct;
                    
                }
                // A cost center ID of zero on the code leaves the line's cost center as it was.
                if (vc.CostCenter.CostCenterID > 0)
                {                    
                    _cloneInvoice.LineItems[iDataRow].CostCenter = _invoiceEntry.LineItemCostCenters.Where(c => c.CostCenterID == vc.CostCenter.CostCenterID).ToArray()[0];                    
                }
                _cloneInvoice.LineItems[iDataRow].VendorCodeID = vc.VendorCodeID;
                _cloneInvoice.LineItems[iDataRow].VendorLICode = vc.VendorCode;
            }
            _loadingVendorCode = false;
        }

        /// <summary>
        /// Rebinds, refilters and recomputes the total without refocusing any row.
        /// </summary>
        public void Refresh()
        {
            UpdateVisible(-1);
        }

        /// <summary>
        /// Rebinds the grid to the clone's list and hides lines whose IsDeleted is true, then fixes
        /// credit signs and the total.
        /// </summary>
        private void UpdateVisible(int iReselectIndex)
        {
            gcMain.RefreshDataSource();
            gcMain.DataSource = _cloneInvoice.LineItems;
            //Have to set Active Filter String and filter
            gvMain.ActiveFilterString = "([IsDeleted] == false)";
            gvMain.ApplyColumnsFilter();

            //Have to refresh the data source to let the table know that we are filtering it.
            gcMain.RefreshDataSource();
            gvMain.RefreshData();

            FixCreditAmountValuesAndTotalLabel();

            // The index is a data source index checked against the full list, deleted lines
            // included. For example, with 4 lines, index 3 refocuses the last row while index 4 or
            // -1 is skipped.
            if (iReselectIndex != -1 && _cloneInvoice.LineItems.Count >= iReselectIndex + 1)
            {
                gvMain.FocusedRowHandle = gvMain.GetRowHandle(iReselectIndex);
            }
        }

        /// <summary>
        /// Persists the grid layout through the grid control's own settings store.
        /// </summary>
        public void SaveDataGridViewSettings()
        {
            gcMain.SaveViewSettings();
        }

        /// <summary>
        /// Resets the rental flag and sets the client used by the account, cost center and reclass
        /// filters. A client with no lines gets one blank line, which needs the account and cost
        /// center lists already loaded.
        /// </summary>
        public void ClientChanged(int iClientID)
        {
            _rentalClient = false;
            _filterClientID = iClientID;
            if (_cloneInvoice.LineItems.Count == 0)
            {
                AddNewLineItem();
            }

            FilterExpenseGLAccounts();

            if (_costCenters != null)
            {
                // Cost centers with ClientID 0 are shared across clients. For example, client 12
                // lists cost centers with ClientID 12 or 0.
                lueCostCenters.DataSource = _costCenters.FindAll(s => s.ClientID == _filterClientID || s.ClientID == 0);
            }

            if (_rentalClient)
            {
                // The Contains checks keep repeated client changes from adding a column twice or
                // removing one that is already gone.
                if (!gvMain.Columns.Contains(colRentAddress))
                {
                    gvMain.Columns.Add(colRentAddress);
                }

                if (!gvMain.Columns.Contains(colRentPostingCode))
                {
                    gvMain.Columns.Add(colRentPostingCode);
                }

                _invoiceEntry.LoadRentalDataForClient(iClientID);

                lueRentalAddresses.DataSource = _invoiceEntry.RentalOwners;
                lueRentalPostingCodes.DataSource = _invoiceEntry.RentalPostingCodes;
            }
            else
            {
                if (gvMain.Columns.Contains(colRentAddress))
                {
                    gvMain.Columns.Remove(colRentAddress);
                }

                if (gvMain.Columns.Contains(colRentPostingCode))
                {
                    gvMain.Columns.Remove(colRentPostingCode);
                }
            }
            // Puts focus on the first visible column, the account column in the designer's order.
            gvMain.FocusedColumn = gvMain.VisibleColumns[0];
        }

        /// <summary>
        /// Lists accounts whose ClientID equals the current client exactly, with no shared ID 0 as
        /// cost centers have, keeping only expense accounts unless Display All is checked. The
        /// column caption follows the same checkbox.
        /// </summary>
        private void FilterExpenseGLAccounts()
        {
            cboAccounts.DataSource = _accounts.FindAll(s => s.ClientID == _filterClientID && (s.IsExpense || chkDisplayAllGLAccounts.Checked));
            if (chkDisplayAllGLAccounts.Checked)
            {
                colAccount.Caption = "GL Account";
            }
            else
            {
                colAccount.Caption = "Expense GL Account";
            }
        }
        #endregion

        #region Grid View Event Code
        /// <summary>
        /// Setting it raises CheckedChanged, which refilters the accounts unless the control is
        /// loading.
        /// </summary>
        public bool LoadAllGLAccounts
        {
            get { return chkDisplayAllGLAccounts.Checked; }
            set { chkDisplayAllGLAccounts.Checked = value; }
        }

        /// <summary>
        /// The in-cell editors have mouse wheel input turned off, so a wheel event over them
        /// scrolls the grid one row instead: up for a positive Delta, down otherwise, whatever the
        /// Delta size.
        /// </summary>
        private void GridViewEdits_MouseWheel(object sender, MouseEventArgs e)
        {
            if (e.Delta > 0)
                gvMain.TopRowIndex = gvMain.TopRowIndex - 1;
            else
                gvMain.TopRowIndex = gvMain.TopRowIndex + 1;
            
        }

        #region GridView Events
        private void gvMain_ValidatingEditor(object sender, DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventArgs e)
        {
        }

        private void gvMain_ValidateRow(object sender, DevExpress.XtraGrid.Views.Base.ValidateRowEventArgs e)
        {
            return;
        }

        /// <summary>
        /// Only row menus are extended. An editable grid offers edit and delete plus reclass when
        /// allowed; a read-only grid offers only reclass, set off by a group separator.
        /// </summary>
        private void gvMain_PopupMenuShowing(object sender, DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs e)
        {
            if (e.MenuType != GridMenuType.Row) return;

            if (gvMain.OptionsBehavior.Editable == true)
            {
                DXMenuItem itemEditLineItem = new DXMenuItem("Edit Line Item");
                itemEditLineItem.Click += delegate (object o, EventArgs args)
                {
                    EditSelectedLineItem(gvMain.GetDataSourceRowIndex(gvMain.FocusedRowHandle));
                };
                e.Menu.Items.Add(itemEditLineItem);

                DXMenuItem itemDeleteLineItem = new DXMenuItem("Delete Line Item");
                itemDeleteLineItem.Click += delegate (object o, EventArgs args)
                {
                    DeleteSelectedLineItem(gvMain.GetFocusedDataSourceRowIndex());
                };
                e.Menu.Items.Add(itemDeleteLineItem);

                if (CanIReclass())
                {
                    DXMenuItem itemReclassExpense = new DXMenuItem("Reclass Line Item");
                    itemReclassExpense.BeginGroup = true;
                    itemReclassExpense.Click += delegate (object o, EventArgs args)
                   {
                       Reclass();
                   };
                    e.Menu.Items.Add(itemReclassExpense);
                }
            }
            else
            {
                if (CanIReclass())
                {
                    DXMenuItem itemReclassExpense = new DXMenuItem("Reclass Line Item");
                    itemReclassExpense.BeginGroup = true;
                    itemReclassExpense.Click += delegate (object o, EventArgs args)
                    {
                        Reclass();
                    };
                    e.Menu.Items.Add(itemReclassExpense);


                }
            }
        }

        /// <summary>
        /// Reclass needs the "Manage Journal Entries" role permission, loaded invoice status, a
        /// status that is not voided, and AmountPaid equal to Amount. For example, Amount 500 with
        /// 500 paid allows it, while 200 paid does not.
        /// </summary>
        private bool CanIReclass()
        {
            if (_invoiceEntry.APConn.RoleProperties.Allowed("Manage Journal Entries", true)
                    && _cloneInvoice != null && _cloneInvoice.InvoiceDetails != null && _cloneInvoice.InvoiceDetails.Status != null)
            {
                if (_cloneInvoice.InvoiceDetails.Status.Voided == false &&
                _cloneInvoice.InvoiceDetails.AmountPaid == _cloneInvoice.InvoiceDetails.Amount)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Custom keyboard navigation runs only while the grid is enabled and editable. Every key
        /// press ends with the hover budget flyout check.
        /// </summary>
        private void gvMain_KeyDown(object sender, KeyEventArgs e)
        {
            //If not Editable (User Security) stop here
            if (!gcMain.Enabled || !gvMain.OptionsBehavior.Editable)
                return;

            //Ensures that the user Shift Tabs to the pref. field.
            if (e.KeyCode == Keys.Tab)
            {
                // PostEditor commits the open editor's value before focus moves.
                gvMain.PostEditor();
                // Only Shift alone takes the backward path; Shift with another modifier goes
                // forward.
                if (ModifierKeys == Keys.Shift)
                {
                    GridColumn firstColumn = null;
                    foreach (GridColumn col in gvMain.Columns)
                    {
                        if (col.VisibleIndex == 0)
                        {
                            firstColumn = col;
                            break;
                        }
                    }
                    //User is trying to back up into the filter
                    if (firstColumn == gvMain.FocusedColumn && gvMain.FocusedRowHandle == 0)
                    {
                        gvMain.OptionsNavigation.UseTabKey = false;
                        return;
                    }

                    TabBackward();
                }
                else
                {
                    //Special case for end TAB
                    setTabBehaviorGV(gvMain.FocusedRowHandle);
                    if (gvMain.OptionsNavigation.UseTabKey)
                        TabForward();
                    else
                        return;
                }

                // The editor is reopened in the new cell, and the key is marked handled so the
                // grid does not move focus a second time.
                gvMain.ShowEditor();
                e.Handled = true;
            }

            // In a lookup column Up or Down opens the dropdown instead of changing rows; elsewhere
            // Down moves on, adding a line at the end, and Up moves back.
            if (e.KeyCode == Keys.Up || e.KeyCode == Keys.Down)
            {
                gvMain.ShowEditor();
                if (gvMain.FocusedColumn.ColumnEdit is DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit)
                {
                    ((DevExpress.XtraEditors.LookUpEdit)gvMain.ActiveEditor).ShowPopup();
                }
                else if (e.KeyCode == Keys.Down)
                {
                    MoveNextAddNew();
                }
                else if (e.KeyCode == Keys.Up)
                {
                    MovePrevious();
                }

                e.Handled = true;
            }

            //Enter == MoveNext unless the user is clicking down on a List control.
            if (e.KeyCode == Keys.Return && !(gvMain.FocusedColumn.ColumnEdit is DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit))
            {
                MoveNextAddNew();
                e.Handled = true;
            }

            // Any key press may close a flyout opened from the keyboard once focus has left the
            // budget column.
            HideFOPBudgetInfoHoverMode();
        }

        /// <summary>
        /// The editor is closed and the row committed first so the values reach the line item. On
        /// the last row, or the new item row, a line is appended before MoveNext.
        /// </summary>
        private void MoveNextAddNew()
        {
            gvMain.CloseEditor();
            gvMain.UpdateCurrentRow();
            if (gvMain.IsLastRow || gvMain.IsNewItemRow(gvMain.FocusedRowHandle))
            {
                AddNewLineItem();
            }
            gvMain.MoveNext();
        }

        /// <summary>
        /// Commits the current row before moving up, like MoveNextAddNew.
        /// </summary>
        private void MovePrevious()
        {
            gvMain.CloseEditor();
            gvMain.UpdateCurrentRow();
            gvMain.MovePrev();
        }

        /// <summary>
        /// VisibleColumns.Count - 3 is the column just before the right-fixed Details and Delete
        /// columns. With the twelve visible columns set in the designer, that is index 9, the
        /// posting code column.
        /// </summary>
        private void TabForward()
        {
            try
            {
                GridColumn currentColumn = gvMain.FocusedColumn;
                int currentRow = gvMain.FocusedRowHandle;
                // At that column on the last visible row, an empty row just commits its editor, so
                // tabbing through a blank trailing line does not add another.
                if (gvMain.FocusedColumn.VisibleIndex == (gvMain.VisibleColumns.Count - 3) && gvMain.IsLastVisibleRow && IsRowEmpty(currentRow))
                {
                    gvMain.PostEditor();
                    return;
                }
                else
                {
                    // A filled last row gets a new line here, so the wrap below has a next row to
                    // move to.
                    if (gvMain.FocusedColumn.VisibleIndex == (gvMain.VisibleColumns.Count - 3) && gvMain.IsLastVisibleRow)
                    {
                        AddNewLineItem();
                    }

                    // Steps right, wrapping to the first visible column of the next data row, and
                    // skips read-only columns such as Details and Delete. From index 9 it passes
                    // 10 and 11 and lands on index 0 of the next row. Any exception leaves focus
                    // where it was.
                    do
                    {
                        if (currentColumn.VisibleIndex + 1 >= gvMain.VisibleColumns.Count)
                        {
                            currentColumn = gvMain.VisibleColumns[0];
                            if (gvMain.IsDataRow(currentRow + 1))
                            {
                                currentRow++;
                            }
                        }
                        else
                        {
                            currentColumn = gvMain.VisibleColumns[currentColumn.VisibleIndex + 1];
                        }
                    } while (currentColumn == gvMain.FocusedColumn || currentColumn.ReadOnly == true);

                    gvMain.FocusedColumn = currentColumn;
                    gvMain.FocusedRowHandle = currentRow;
                }
            }
            catch (Exception)
            {

            }
        }

        /// <summary>
        /// Mirror of TabForward: steps left and skips read-only columns, wrapping from the first
        /// visible column to the previous data row's last column. On the first column of the first
        /// row it stops without moving.
        /// </summary>
        private void TabBackward()
        {
            GridColumn currentColumn = gvMain.FocusedColumn;
            int currentRow = gvMain.FocusedRowHandle;

            do
            {
                if (currentColumn.VisibleIndex == 0)
                {
                    if (gvMain.IsFirstRow)
                    {
                        return;
                    }

                    currentColumn = gvMain.VisibleColumns[gvMain.VisibleColumns.Count - 1];
                    if (gvMain.IsDataRow(gvMain.FocusedRowHandle - 1))
                    {
                        currentRow = gvMain.FocusedRowHandle - 1;
                    }
                }
                else
                {
                    currentColumn = gvMain.VisibleColumns[currentColumn.VisibleIndex - 1];
                }
            } while (currentColumn == gvMain.FocusedColumn || currentColumn.ReadOnly == true);

            gvMain.FocusedColumn = currentColumn;
            gvMain.FocusedRowHandle = currentRow;
        }

        /// <summary>
        /// Sums only lines not flagged deleted, with credits already negative. For example, 100, a
        /// 25 credit and a deleted 40 give 75, shown in the current culture's currency format; the
        /// grid footer summary is refreshed too.
        /// </summary>
        private void UpdateTotalLabel()
        {
            decimal decTotal = 0.00m;
            foreach (var oLineItem in _cloneInvoice.LineItems.Where(l => l.IsDeleted == false))
            {
                decTotal += oLineItem.Amount;
            }
            lblTotal.Text = "TOTAL: " + String.Format("{0:C}", decTotal);
            gvMain.UpdateTotalSummary();            
        }

        /// <summary>
        /// Keeps the sign rule that credit lines are negative and other lines positive, across
        /// every line including deleted ones; zero is left as it is. For example, a credit line
        /// entered as 50 becomes -50, and clearing the credit flag turns -50 back into 50.
        /// </summary>
        private void UpdateVendorCreditStatuses()
        {
            foreach (APInvoiceLineItemAbs oLineItem in _cloneInvoice.LineItems)
            {
                if (oLineItem.VendorCredit && oLineItem.Amount > 0)
                {
                    oLineItem.Amount = oLineItem.Amount * -1;
                }
                else if (!oLineItem.VendorCredit && oLineItem.Amount < 0)
                {
                    oLineItem.Amount = oLineItem.Amount * -1;
                }
            }
        }

        /// <summary>
        /// Signs are fixed before the total so the sum counts credits as negative.
        /// </summary>
        private void FixCreditAmountValuesAndTotalLabel()
        {
            UpdateVendorCreditStatuses();
            UpdateTotalLabel();
        }

        /// <summary>
        /// Columns are looked up by field name here. Amount and VendorCredit changes fix signs and
        /// the total; Amount also notifies the parent.
        /// </summary>
        private void gvMain_CellValueChanged(object sender, DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs e)
        {
            if (e.Column == gvMain.Columns["Amount"])
            {
                FixCreditAmountValuesAndTotalLabel();
                UpdateAccountsAndAmounts();
            }

            if (e.Column == gvMain.Columns["VendorCredit"])
            {
                FixCreditAmountValuesAndTotalLabel();                
            }

            // Outside loading, any cell change marks the focused row changed and raises EditMade,
            // and a Code change fills the line from the vendor code unless that fill is already
            // running.
            if (!_Loading)
            {
                ObjectStateChanged();
                 if (e.Column == colCode && !_loadingVendorCode)
                {
                    ApplyVendorCodeToLineItem();
                }
            }
        }

        private void gvMain_CustomDrawFooterCell(object sender, FooterCellCustomDrawEventArgs e)
        {
            e.Appearance.Font = _footerFont;
        }
        #endregion

        #region Control Events
        public void Save()
        {
        }

        /// <summary>
        /// Minus keys are swallowed so typed amounts stay non-negative; a line becomes negative
        /// only through the Vendor Credit flag in UpdateVendorCreditStatuses.
        /// </summary>
        private void txtLineItemAmount_KeyDown(object sender, KeyEventArgs e)
        {
            //Eat Subtraction Signs!!!
            if (e.KeyCode == Keys.Subtract || e.KeyCode == Keys.OemMinus)
            {
                e.SuppressKeyPress = true;
            }
        }

        /// <summary>
        /// Posting on each value change pushes the checkbox into the line at once, so
        /// CellValueChanged fixes signs without waiting for the cell to lose focus.
        /// </summary>
        private void chkCredit_EditValueChanged(object sender, EventArgs e)
        {
            gvMain.PostEditor();
        }

        /// <summary>
        /// Posting on each value change lets CellValueChanged update the total as the amount is
        /// edited.
        /// </summary>
        private void txtLineItemAmount_EditValueChanged(object sender, EventArgs e)
        {
            gvMain.PostEditor();
        }

        /// <summary>
        /// The account is posted first so UpdateDescCol reads the new value from the row.
        /// </summary>
        private void cboAccounts_EditValueChanged(object sender, EventArgs e)
        {
            gvMain.PostEditor();
            UpdateDescCol();
            UpdateAccountsAndAmounts();
        }

        /// <summary>
        /// Copies the chosen account's description into Short Description only when that cell is
        /// empty. It reads the focused value as an account, as it is when called from the account
        /// combo.
        /// </summary>
        private void UpdateDescCol()
        {
            
            if (gvMain.GetFocusedValue() != null)
            {
                int iRowIndex = gvMain.FocusedRowHandle;
                if (gvMain.GetRowCellValue(iRowIndex, colDesc).ToString() != "")
                {
                    return;
                }

                AccountDisplayObjABS oNewAccount = (AccountDisplayObjABS)gvMain.GetFocusedValue();
                gvMain.SetRowCellValue(iRowIndex, colDesc, oNewAccount.Description);
            }                        
        }
        #endregion

        /// <summary>
        /// While loading, the account list is not refiltered; ClientChanged filters it later.
        /// </summary>
        private void chkDisplayAllGLAccounts_CheckedChanged(object sender, EventArgs e)
        {
            if (_Loading)
                return;

            FilterExpenseGLAccounts();
        }

        /// <summary>
        /// Marks the focused row's line as Existing and raises EditMade. A line changed this way is
        /// no longer New, so deleting it later flags it instead of removing it.
        /// </summary>
        private void ObjectStateChanged()
        {
            int iRowHandle = gvMain.GetDataSourceRowIndex(gvMain.FocusedRowHandle);
            _cloneInvoice.LineItems[iRowHandle].ObjectState = ObjectStates.Existing;
            CallEditMade();
        }
        #endregion

        #region New Budget Info
        /// <summary>
        /// The tooltip controller is used only to detect hovering over a Budget cell; it opens the
        /// flyout in hover mode and sets no tooltip of its own.
        /// </summary>
        private void toolTipControllerMain_GetActiveObjectInfo(object sender, ToolTipControllerGetActiveObjectInfoEventArgs e)
        {
            if (e.SelectedControl == gcMain)
            {
                DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo hitInfo =
                    gvMain.CalcHitInfo(e.ControlMousePosition);
                if (hitInfo.InRowCell && hitInfo.Column == colInfoButton)
                {
                    if (!fopanBudgetInfo.IsPopupOpen)
                    {
                        ShowFOPanel(true, false);
                    }
                }
            }
        }

        

        /// <summary>
        /// Reads the controller's non-public toolWindow field by reflection and reports whether
        /// that window exists, is not disposed and is visible.
        /// </summary>
        private bool IsHintVisible(ToolTipController controller)
        {
            var window = typeof(DevExpress.Utils.ToolTipController).GetField("toolWindow", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(controller) as DevExpress.Utils.Win.ToolTipControllerBaseWindow;
            return window != null && !window.IsDisposed && window.Visible;
        }

        /// <summary>
        /// Builds an HTML super tooltip with the account's budget figures, fetched from the entry
        /// on each call. Returns null when the line has no account or AccountID is 0.
        /// </summary>
        private DevExpress.Utils.ToolTipControlInfo GetBudgetToolTipControlInfo(int iRowHandle)
        {            
            int iRowIndex = gvMain.GetDataSourceRowIndex(iRowHandle);
            AccountDisplayObjABS oAccount = _cloneInvoice.LineItems[iRowIndex].ExpenseGLAccount;
            if (oAccount == null || oAccount.AccountID == 0)
            {
                return null;
            }

            ErrorHelperABS oErrHelper = new CreateEmptyClass().GetEmptyErrorHelper();
            APAccountBudgetInfoABS oBudgetInfo = _invoiceEntry.LoadGLAccountBudgetInfo(oAccount, oErrHelper);

            //Set Tooltip
            DevExpress.Utils.SuperToolTip superToolTip = new DevExpress.Utils.SuperToolTip();
            DevExpress.Utils.SuperToolTipSetupArgs superTooltipSetupArgs = new DevExpress.Utils.SuperToolTipSetupArgs(superToolTip);
            superToolTip.AllowHtmlText = DevExpress.Utils.DefaultBoolean.True;
            superTooltipSetupArgs.AllowHtmlText = DevExpress.Utils.DefaultBoolean.True;
            superTooltipSetupArgs.ShowFooterSeparator = true;

            superTooltipSetupArgs.Title.Text = "<size=11>Expense GL Account Information</size>";

            StringBuilder sbBody = new StringBuilder();

            string sNBSP = "<nbsp>";
            string sBreak = "<br>";

            sbBody.Append("<size=10>");
            sbBody.Append(oAccount.AccountNumber);
            sbBody.Append(sNBSP);
            sbBody.Append(oAccount.AccountName);
            sbBody.AppendLine();
            sbBody.AppendLine();
            sbBody.Append("<b>");
            
            string sBudget = "Annual Budget";
            sbBody.Append(sBudget);
            sbBody.Append(sNBSP);
            sbBody.Append(System.DateTime.Today.Year.ToString());
            sbBody.Append("</b>");

            // The tooltip font set in the designer is monospaced, so padding by character counts
            // lines the amounts up in a column.
            int iMaxLength = 35;
            // The count is the 13 letters of "Annual Budget", 4 year digits, 1 space and the
            // amount string. For example, a 9-character amount gives 27 and strlen 8, and the
            // inclusive loop adds 9 spaces; a negative strlen adds none.
            int iStringLength = sBudget.Length + 4 + 1 + oBudgetInfo.BudgetAmountDisplayString().Length;
            int strlen = iMaxLength - iStringLength;
            
            for (int i = 0; i <= (strlen); i++)
            {
                sbBody.Append(sNBSP);
            }
            sbBody.Append(oBudgetInfo.BudgetAmountDisplayString());
            sbBody.Append(sBreak);

            sbBody.Append("<b>Actual</b>");
            // The actual line pads with plain spaces, also with an inclusive loop, so it gets
            // strlen + 1 spaces.
            iStringLength = 7 + oBudgetInfo.CurrentAmount.ToString().Length;
            strlen = iMaxLength - iStringLength;
            for (int i = 0; i <= (strlen); i++)
            {
                sbBody.Append(" ");
            }
            sbBody.Append("$");
            sbBody.Append(oBudgetInfo.CurrentAmount.ToString());
            sbBody.Append(sBreak);
            sbBody.Append(sBreak);
            sbBody.Append("</size=>");
            
            superTooltipSetupArgs.Contents.Text = sbBody.ToString();

            StringBuilder sbFooter = new StringBuilder();
            sbFooter.Append("<size=10><b>Remaining</b>");
            // The footer loop is exclusive, so it adds strlen spaces plus the two placed before
            // the dollar sign.
            iStringLength = 10 + oBudgetInfo.RemainingAmountDisplayString().Length;
            strlen = iMaxLength - iStringLength;
            for (int i = 0; i < strlen; i++)
            {
                sbFooter.Append(sNBSP);
            }
            sbFooter.Append(sNBSP + sNBSP + "$");
            sbFooter.Append(oBudgetInfo.RemainingAmountDisplayString());
            sbFooter.Append("</size>");
            
            superTooltipSetupArgs.Footer.Text = sbFooter.ToString();

            superToolTip.Setup(superTooltipSetupArgs);

            // The info is anchored at the current mouse position with empty text, and the super
            // tooltip supplies the content.
            DevExpress.Utils.ToolTipControlInfo toolTipControlInfo = new DevExpress.Utils.ToolTipControlInfo(Control.MousePosition, "");
            toolTipControlInfo.SuperTip = superToolTip;
            
            return toolTipControlInfo;
        }

        /// <summary>
        /// The mouse path hit-tests the cursor and stops unless it is over a Budget cell; the
        /// Enter-key path uses the focused row and that row's Budget cell position. Nothing opens
        /// for a line without an account.
        /// </summary>
        private void ShowFOPanel(bool bHoverVersion, bool bEnterKey)
        {
            Point ptLocation = new Point();
            int iRowHandle = 0;
            bool bContinue = false;

            if (!bEnterKey)
            {
                var hi = gvMain.CalcHitInfo(gcMain.PointToClient(Control.MousePosition));
                if (hi.InRowCell && hi.Column == colInfoButton)
                {
                    ptLocation = hi.HitPoint;
                    iRowHandle = hi.RowHandle;
                    bContinue = true;
                }
            }
            else
            {
                iRowHandle = gvMain.FocusedRowHandle;
                ptLocation = ((DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo)gvMain.GetViewInfo()).GetGridCellInfo(iRowHandle, colInfoButton).Bounds.Location;
                bContinue = true;
            }

            if (!bContinue)
            {
                return;
            }

            int iRowIndex = gvMain.GetDataSourceRowIndex(iRowHandle);
            AccountDisplayObjABS oAccount = _cloneInvoice.LineItems[iRowIndex].ExpenseGLAccount;

            if (oAccount == null || oAccount.AccountID == 0)
            {
                return;
            }

            ErrorHelperABS oErrHelper = new CreateEmptyClass().GetEmptyErrorHelper();
            APAccountBudgetInfoABS oBudgetInfo = _invoiceEntry.LoadGLAccountBudgetInfo(oAccount, oErrHelper);

            lblFOPANAccountNumber.Text = oBudgetInfo.Account.AccountNumber;
            lblFOPANAccountName.Text = oBudgetInfo.Account.AccountName;
            // The budget year is the current system year, not a date from the invoice.
            lblFOPANBudget.Text = "Annual Budget " + System.DateTime.Today.Year.ToString();
            lblFOPANBudgetAmount.Text = oBudgetInfo.BudgetAmountDisplayString();
            lblFOPANActualAmount.Text = oBudgetInfo.CurrentAmountDisplayString();
            lblFOPANRemainingAmount.Text = oBudgetInfo.RemainingAmountDisplayString();

            // The tag records whether the panel was opened in hover mode and whether it was opened
            // from the keyboard, which decides how HideFOPBudgetInfoHoverMode closes it.
            Tuple<bool, bool> oTag = new Tuple<bool, bool>(bHoverVersion, bEnterKey);

            fopanBudgetInfo.Tag = oTag;
            fopanBudgetInfo.Options.CloseOnOuterClick = true;
            fopanBudgetInfo.Options.Location = ptLocation;
            // When the panel is already open, the labels and location are updated but it is not
            // shown again.
            if (!fopanBudgetInfo.IsPopupOpen)
            {
                fopanBudgetInfo.ShowPopup();
            }
        }

        /// <summary>
        /// Only hover-mode panels close here: one opened from the keyboard closes once focus leaves
        /// the Budget column, one opened by the mouse closes when the cursor is outside it. A panel
        /// opened by clicking stays open until its button or an outside click.
        /// </summary>
        private void HideFOPBudgetInfoHoverMode()
        {
            if (!fopanBudgetInfo.IsPopupOpen)
            {
                return;
            }

            if (fopanBudgetInfo.Tag != null)
            {
                Tuple<bool, bool> oTag = (Tuple<bool, bool>)fopanBudgetInfo.Tag;
                if (oTag.Item1)
                {
                    if (oTag.Item2)
                    {
                        if (gvMain.FocusedColumn != colInfoButton)
                        {
                            fopanBudgetInfo.HidePopup();
                            return;
                        }
                    }
                    else 
                    {
                        if (fopanBudgetInfo.ClientRectangle.Contains(fopanBudgetInfo.PointToClient(Control.MousePosition)))
                        {                             
                            return;
                        }
                        else
                        {
                            fopanBudgetInfo.HidePopup();
                        }
                    }
                }
            }            
        }

        /// <summary>
        /// The panel's button panel closes the flyout in any mode.
        /// </summary>
        private void fopanBudgetInfo_ButtonClick(object sender, DevExpress.Utils.FlyoutPanelButtonClickEventArgs e)
        {
            fopanBudgetInfo.HidePopup();
        }

        /// <summary>
        /// Leaving the panel, the control, the grid or the Budget button runs the hover-mode close
        /// check.
        /// </summary>
        private void fopanBudgetInfo_MouseLeave(object sender, EventArgs e)
        {
            HideFOPBudgetInfoHoverMode();
        }

        private void ucInvoiceLineItems_MouseMove(object sender, MouseEventArgs e)
        {
            HideFOPBudgetInfoHoverMode();
        }

        private void gcMain_MouseMove(object sender, MouseEventArgs e)
        {
            HideFOPBudgetInfoHoverMode();
        }

        /// <summary>
        /// A click opens the flyout in sticky mode, so mouse movement does not close it.
        /// </summary>
        private void btnInfo_ButtonClick(object sender, DevExpress.XtraEditors.Controls.ButtonPressedEventArgs e)
        {
            ShowFOPanel(false, false);
        }
        #endregion

        /// <summary>
        /// Enter or Space on the Budget button opens the flyout in keyboard hover mode, which
        /// closes when focus leaves the column.
        /// </summary>
        private void btnInfo_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Enter || e.KeyCode == Keys.Space)
            {
                ShowFOPanel(true, true);
            }            
        }
        #endregion

        #region LoadGridViewSettings
        /// <summary>
        /// Applies the grid's stored settings through the grid control.
        /// </summary>
        public void LoadGridViewSettings()
        {
            gcMain.SetProperties();
        }
        #endregion

        private void btnInfo_MouseLeave(object sender, EventArgs e)
        {
            HideFOPBudgetInfoHoverMode();
        }

        private void lueCostCenters_EditValueChanged(object sender, EventArgs e)
        {
            gvMain.PostEditor();
        }

        private void txtCode_EditValueChanged(object sender, EventArgs e)
        {
            gvMain.PostEditor();
        }

        private void txtShortDesc_EditValueChanged(object sender, EventArgs e)
        {
            gvMain.PostEditor();
        }

        private void CallEditMade()
        {
            //only raise event when the control isn't loading
            if(!_Loading)
            {
                EditMade();
            }
        }

        private void RaiseTabEvent(Control ctl)
        {
            TabRaisedEvent(this, EventArgs.Empty);
        }

        /// <summary>
        /// A row counts as empty when every column but the cost center is empty: strings equal to
        /// "", ints and decimals equal to 0, and any other value null. Cost center is skipped
        /// because AddNewLineItem may fill it from the default CostCenterID, and booleans are
        /// skipped, so a ticked 1099 box alone leaves the row empty. An amount of 10 makes it
        /// non-empty.
        /// </summary>
        private bool IsRowEmpty(int rowhandle)
        {
            System.Collections.Generic.List<string> ignore = new System.Collections.Generic.List<string>();
            ignore.Add("colCostCenter");
            //Loop the columns
            foreach (GridColumn gCol in gvMain.Columns)
            {
                if (!ignore.Contains(gCol.Name))
                {
                    //deal with the differet types
                    var valobj = gvMain.GetRowCellValue(rowhandle, gCol);
                    if (valobj is string)
                    {
                        if ((String)valobj != "")
                            return false;
                        continue;
                    }

                    if (valobj is int)
                    {
                        if ((int)valobj != 0)
                            return false;
                        continue;
                    }

                    if (valobj is decimal)
                    {
                        if ((decimal)valobj != 0)
                            return false;
                        continue;
                    }

                    if (valobj is bool)
                        continue;

                    //catch all...
                    if (gvMain.GetRowCellValue(rowhandle, gCol) != null)
                        return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Moving to another row or column recomputes whether Tab stays inside the grid.
        /// </summary>
        private void gvMain_FocusedRowChanged(object sender, DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs e)
        {
            setTabBehaviorGV(gvMain.FocusedRowHandle);
        }

        private void gvMain_FocusedColumnChanged(object sender, DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs e)
        {
            setTabBehaviorGV(gvMain.FocusedRowHandle);
        }

        private void gvMain_MouseDown(object sender, MouseEventArgs e)
        {

        }

        /// <summary>
        /// When focus comes back with tabbing turned off and the focused row empty, focus goes to
        /// the column at visible index 0, or to the first column in the collection if none has it.
        /// Tab behavior is then recomputed for that cell.
        /// </summary>
        private void gvMain_GotFocus(object sender, EventArgs e)
        {
            if (gvMain.OptionsNavigation.UseTabKey == false && IsRowEmpty(gvMain.FocusedRowHandle))
            {
                GridColumn col = null;
                foreach (GridColumn gCol in gvMain.Columns)
                {
                    if (col == null)
                        col = gCol;

                    if (gCol.VisibleIndex == 0)
                    {
                        col = gCol;
                        break;
                    }
                }
                gvMain.SelectCell(gvMain.FocusedRowHandle, col);
                gvMain.FocusedColumn = col;
            }
            setTabBehaviorGV(gvMain.FocusedRowHandle);
        }

        /// <summary>
        /// Tab stays in the grid except on the column before Details and Delete, on the last
        /// visible row, when that row is empty; UseTabKey is then turned off so Tab moves to the
        /// next control instead of adding another blank line.
        /// </summary>
        private void setTabBehaviorGV(int rowhandle)
        {
            gvMain.OptionsNavigation.UseTabKey = true;
            if ((gvMain.FocusedColumn.VisibleIndex == (gvMain.VisibleColumns.Count - 3)) && gvMain.IsLastVisibleRow && IsRowEmpty(rowhandle))
            {
                gvMain.OptionsNavigation.UseTabKey = false;
                return;
            }
        }
    }
}
