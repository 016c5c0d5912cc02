/*
 * Windows Forms user control built on DevExpress editors that shows and edits an invoice header:
 * client, payee type and payee, invoice, PO, reference and check numbers, payment method, terms,
 * GL account, cost center, payment date and status checks. Hosts read the current choices through
 * typed getters that cast each editor's EditValue. They push values in through the *_THREADSAFE
 * setters. Each setter re-invokes itself on the editor's UI thread through Control.Invoke when
 * called from another thread, and otherwise writes the editor directly. Several selection setters
 * search the editor's own DataSource and leave it unchanged on a miss, while the payee and
 * GL-account setters build placeholder objects so an unknown ID still shows. Data sources and the
 * _Clients and _Payees caches must therefore be filled before the selection setters run.
 */
using Abstracts.AP;
using Abstracts.General;
using APBusiness;
using APBusiness.Functions;
using APEmptyClasses.Functions;
using APForms.Controls;
using APStatic.Enums;
using APUtilities;
using APUtilities.Interfaces;
using APUtilities.Models;
using DevExpress.XtraEditors;
using static AlmeVo.Enums;
using System;
using System.Collections.Generic;
using System.Linq;
using static APForms.UserControls.ucInvoiceInfo;

namespace APForms.UserControls
{
    public partial class ucInvoiceInfo : DevExpress.XtraEditors.XtraUserControl, ISaveable
    {
        #region Private Props
        /// <summary>
        /// Cached lookup lists. _Clients and _Payees are searched directly by
        /// SetSelectedClient_THREADSAFE, SelectPayeeCode_THREADSAFE and SelectPayee_THREADSAFE, so
        /// they must be filled before those calls or the Find and FirstOrDefault calls fail on a
        /// null list.
        /// </summary>
        private List<AccountDisplayObjABS> _GLAccounts;
        private List<CostCenterDisplayObjABS> _CostCenters;
        private List<DisplayObj> _PaymentTerms;
        private List<APClientDisplayAbs> _Clients;
        private List<APPayeeAbs> _Payees;
        /// <summary>
        /// _PaymentTypes supplies the count that caps the payment-method drop-down height in
        /// SetComboBoxEditDataSource_THREADSAFE, whatever list is actually bound there.
        /// </summary>
        private List<DisplayObj> _PaymentTypes;
        private APInvoiceDatesAbs _invoiceDates;
        private bool _SaveControlsSettings;
        private bool _HideVendorCodes;
        private bool _HideClientCodes;
        /// <summary>
        /// _ManualSetClient is raised only for the span of SetSelectedClient_THREADSAFE, including
        /// its CallClientChanged call, and is cleared in a finally block.
        /// </summary>
        private bool _ManualSetClient;
        private bool _ManualSetPayee;
        private bool _homeownerRefund;
        /// <summary>
        /// Set only through the write-only MgmtCoAllowedTypesBinary property.
        /// </summary>
        int _MgmtCoAllowedTypesBinary;
        private bool _MgmtCoEnableCentralDisbursing;
        private bool _readOnly;
        private bool _statusReadOnly;
        APEnums.RejectedBy _RejectedByType;
        #endregion

        #region Controls
        private System.ComponentModel.IContainer components;
        private DevExpress.XtraLayout.LayoutControl lcMain;
        private DevExpress.XtraLayout.LayoutControlGroup lcgMain;
        private DevExpress.XtraEditors.TextEdit txtInvoiceNumber;
        private DevExpress.XtraEditors.TextEdit txtPONumber;
        private DevExpress.XtraLayout.LayoutControlItem lci_txtInvoiceNumber;
        private DevExpress.XtraLayout.LayoutControlItem lci_txtPONumber;
        private DevExpress.XtraEditors.DateEdit dtpPaymentDate;
        private DevExpress.XtraEditors.TextEdit txtCheckNumber;
        private DevExpress.XtraLayout.LayoutControlItem lci_dtpPaymentDate;
        private DevExpress.XtraLayout.LayoutControlItem lci_txtCheckNumber;
        private DevExpress.XtraLayout.LayoutControlGroup lcgPaymentControls;
        private DevExpress.XtraLayout.LayoutControlGroup lcg_ClientInfo;
        private DevExpress.XtraLayout.LayoutControlGroup lcg_InvoicePO;
        private DevExpress.XtraLayout.LayoutControlGroup lcg_Payees;
        private DevExpress.XtraEditors.SimpleButton btnViewVendors;
        private DevExpress.XtraLayout.LayoutControlItem lci_btnViewVendors;
        private DevExpress.XtraEditors.CheckEdit chkCombinePayments;
        private DevExpress.XtraLayout.LayoutControlItem lci_chkCombinePayments;
        private DevExpress.XtraEditors.LookUpEdit cbPaymentGLAccounts;
        private DevExpress.XtraLayout.LayoutControlItem lci_cbPaymentGLAccounts;
        private DevExpress.XtraLayout.EmptySpaceItem esi_PayeeType;
        private DevExpress.XtraEditors.LookUpEdit cbCostCenters;
        private DevExpress.XtraLayout.LayoutControlItem lci_cbCostCenters;
        private DevExpress.XtraEditors.LookUpEdit cbPaymentTerms;
        private DevExpress.XtraEditors.LookUpEdit cbPaymentMethods;
        private DevExpress.XtraLayout.LayoutControlItem lci_cbPaymentMethods;
        private DevExpress.XtraLayout.LayoutControlItem lci_cbPaymentTerms;
        private DevExpress.XtraEditors.LookUpEdit cbPayeeCodes;
        private DevExpress.XtraLayout.LayoutControlItem lci_cbPayeeCode;
        private DevExpress.XtraEditors.LookUpEdit cbClients;
        private DevExpress.XtraEditors.LookUpEdit cbClientCodes;
        private DevExpress.XtraLayout.LayoutControlItem lci_cbClienCodes;
        private DevExpress.XtraLayout.LayoutControlItem lci_cbClients;
        private DevExpress.XtraEditors.SimpleButton btnSwapClientControls;
        private DevExpress.XtraLayout.LayoutControlItem lci_btnSwapClientControls;
        private DevExpress.XtraEditors.SimpleButton btn_SwapVendorControls;
        private DevExpress.XtraLayout.LayoutControlItem lci_btnSwapVendorControls;
        private DevExpress.XtraLayout.LayoutControlGroup lcg_VendorCodesMessages;
        private DevExpress.XtraEditors.LookUpEdit cbPayeeTypes;
        private DevExpress.XtraLayout.LayoutControlItem lci_cbPayeeTypes;
        private DevExpress.XtraEditors.LookUpEdit cbPayees;
        private DevExpress.XtraLayout.LayoutControlItem lci_cbPayees;
        private DevExpress.XtraLayout.EmptySpaceItem emptySpaceItem1;
        private DevExpress.XtraLayout.EmptySpaceItem emptySpaceItem3;
        private DevExpress.XtraEditors.TextEdit txtRefNumber;
        private DevExpress.XtraLayout.LayoutControlItem lci_txtRefNumber;
        private DevExpress.XtraEditors.SimpleButton btnInsurance;
        private DevExpress.XtraEditors.SimpleButton btn1099;
        private DevExpress.XtraLayout.LayoutControlItem lci_btnInsurance;
        private DevExpress.XtraLayout.LayoutControlItem lci_btn1099;
        private DevExpress.XtraLayout.EmptySpaceItem emptySpaceItem2;
        private APInvoiceEntryDatePicker dtpDueDate;
        private APInvoiceEntryDatePicker dtpInvoiceDate;
        private DevExpress.XtraLayout.LayoutControlItem lciInvoiceDate;
        private DevExpress.XtraLayout.LayoutControlItem lciDueDate;
        private DevExpress.XtraLayout.LayoutControlGroup lcgDates;
        private DevExpress.XtraEditors.CheckEdit chkRejected;
        private DevExpress.XtraEditors.CheckEdit chkOnHold;
        private DevExpress.XtraLayout.LayoutControlGroup lcgStatusChecks;
        private DevExpress.XtraLayout.LayoutControlItem lciChkRejected;
        private DevExpress.XtraLayout.LayoutControlItem lcichkOnHold;
        private APInvoiceEntryDatePicker dtpOnHold;
        private APInvoiceEntryDatePicker dtpRejected;
        private DevExpress.XtraLayout.LayoutControlItem lciDTPRejected;
        private DevExpress.XtraLayout.LayoutControlItem lciDTPOnHold;
        private DevExpress.XtraLayout.EmptySpaceItem emptySpaceItem4;
        #endregion

        #region Public Props
        public APInvoiceDetailsAbs APInvoiceDetails { get; set; }

        public int UserID { get; set; }

        /// <summary>
        /// Write-only: the host pushes these settings in and no getter exposes them back.
        /// </summary>
        public int MgmtCoAllowedTypesBinary { set { _MgmtCoAllowedTypesBinary = value; } }

        public bool MgmtCoEnableCentralDisbursing {  set { _MgmtCoEnableCentralDisbursing = value; } }

        public bool SaveControlSettings { get => _SaveControlsSettings; }

        /// <summary>
        /// Reads and writes _VendorOnLeft, which starts as true.
        /// </summary>
        public bool VendorControlsDefaultSetting
        {
            get { return _VendorOnLeft; }
            set { _VendorOnLeft = value; }
        }

        /// <summary>
        /// Reads and writes _ClientControlsDefaultLayout, which starts as true.
        /// </summary>
        public bool ClientControlsDefaultSetting
        {
            get { return _ClientControlsDefaultLayout; }
            set { _ClientControlsDefaultLayout = value; }
        }

        public bool HideVendorCodes {
            get { return _HideVendorCodes; }
            set { _HideVendorCodes = value; }
        }

        public bool HideClientCodes
        {
            get {  return _HideClientCodes; }
            set { _HideClientCodes = value; }
        }

        /// <summary>
        /// Direct casts of the editor's EditValue: null when nothing is selected, and
        /// InvalidCastException if the editor holds an object of another type.
        /// </summary>
        public APClientDisplayAbs SelectedClient { get => (APClientDisplayAbs)cbClients.EditValue; }

        public APPayeeAbs SelectedPayee { get => (APPayeeAbs)cbPayees.EditValue; }

        public APPayeeTypeDisplayObjABS SelectedPayeeType { get => (APPayeeTypeDisplayObjABS)cbPayeeTypes.EditValue; }

        /// <summary>
        /// Returns an empty string instead of null when the editor is empty, so callers can compare
        /// or trim the value without a null check.
        /// </summary>
        public string InvoiceNumber
        {
            get
            {
                if (txtInvoiceNumber.EditValue == null)
                    return "";

                return txtInvoiceNumber.EditValue.ToString();
            }
        }

        public string PONumber
        {
            get
            {
                if (txtPONumber.EditValue == null)
                    return "";

                return txtPONumber.EditValue.ToString();
            }
        }

        public AccountDisplayObjABS SelectedPaymentAccount { get => (AccountDisplayObjABS)cbPaymentGLAccounts.EditValue; }

        public DisplayObj SelectedPaymentMethod { get => (DisplayObj)cbPaymentMethods.EditValue; }

        public DisplayObj SelectedPaymentTerms { get => (DisplayObj)cbPaymentTerms.EditValue; }

        public DateTime SelectedPaymentDate { get => dtpPaymentDate.DateTime; }

        /// <summary>
        /// Returns 0 only when the editor is empty. Any non-null text goes through int.Parse, so
        /// "12A" or an empty string throws FormatException, while "-5" returns -5.
        /// </summary>
        public int CheckNumber
        {
            get
            {
                if(txtCheckNumber.EditValue != null)
                    return int.Parse(txtCheckNumber.EditValue.ToString());

                return 0;
            }
        }

        public DisplayObj SelectedCostCenter { get => (DisplayObj)cbCostCenters.EditValue; }

        public bool CombinePayments { get => chkCombinePayments.Checked; }

        public APInvoiceDatesAbs InvoiceDates { get => _invoiceDates; }

        public bool ReadOnly
        {
            get { 
                return _readOnly; 
            }
            // Every assignment calls SetControlReadOnly with the new value, even when it equals
            // the current one.
            set
            {
                _readOnly = value;
                SetControlReadOnly(_readOnly);
            }
        }

        public string RejectionReason {
            get { return _RejectionReason; } 
            set { _RejectionReason = value; }
        }
        public APEnums.RejectedBy RejectedByType
        {
            get { return _RejectedByType;}
            set { _RejectedByType = value; }
        }

        #endregion

        #region Private Variables
        bool _ClientControlsDefaultLayout = true;
        bool _VendorOnLeft = true;
        private bool _IsLoading = true;
        /// <summary>
        /// Starts as an empty string, so RejectionReason does not return null unless a caller
        /// assigns null.
        /// </summary>
        string _RejectionReason = "";
        bool _FirstLoad = true;
        #endregion

        #region Constructor
        public ucInvoiceInfo()
        {
            // InitializeComponent creates the designer controls, and LoadDefaultDates follows it
            // on every construction.
            InitializeComponent();

            LoadDefaultDates();
        }
        #endregion

        #region Events
        public event SelectedClientChangedEventHandler SelectedClientChanged;
        public event SelectedPayeeTypeChangedEventHandler SelectedPayeeTypeChanged;
        public event SelectedPayeeChangedEventHandler SelectedPayeeChanged;
        public event SelectedPaymentGLAccountChangedEventHandler SelectedAccountChanged;
        public event RejectedStateChangedEventHandler RejectedChanged;
        public event OnHoldStateChangedEventHandler OnHoldChanged;
        public event EditMadeEventHandler EditMade;
        public event AddNewOtherPayeeEventHandler AddNewPayee;
        public event CheckInvoiceNumberForDuplicatesEventHandler CheckInvoiceNumberForDuplicates;
        #endregion

        #region Callers
        /// <summary>
        /// Selects a client by ID and then refreshes everything that depends on it. Off the UI
        /// thread it marshals itself with Control.Invoke, which blocks until the UI thread has run
        /// the whole method.
        /// </summary>
        public void SetSelectedClient_THREADSAFE(int iClientID)
        {
            if (this.cbClients.InvokeRequired)
            {
                SetSelectedClientEventHandler d = new SetSelectedClientEventHandler(SetSelectedClient_THREADSAFE);
                this.cbClients.Invoke(d, iClientID);
            }
            else
            {
                // The lookup uses the _Clients cache rather than the editor's DataSource. If no
                // client has this ID, the editor keeps its previous selection and the dependent
                // refresh below still runs against that client.
                APClientDisplayAbs client = _Clients.Find(c => c.ClientID == iClientID);

                if (client != null)
                {
                    this.cbClients.EditValue = client;
                }

                try
                {
                    // The flag is raised before the code editor is synced and the filters run. The
                    // finally block makes sure CallClientChanged runs and the flag drops even if
                    // validation or a filter throws.
                    _ManualSetClient = true;

                    var selClient = GetSelectedClient();
                    // Mirrors the selection into the client-code editor so both client editors
                    // hold the same object.
                    this.cbClientCodes.EditValue = selClient;
                    // Validation and the four filters run in this fixed order, after both editors
                    // hold the new client.
                    ValidateControls();
                    FilterCostCenters();
                    FilterGLAccounts();
                    FilterPayees();
                    FilterPaymentMethods();
                }
                finally
                {
                    CallClientChanged();
                    _ManualSetClient = false;
                }
            }
        }

        /// <summary>
        /// Binds a list to any lookup editor on the UI thread. Only the payment-method editor gets
        /// extra handling: a default row, the item index and the drop-down height.
        /// </summary>
        private void SetComboBoxEditDataSource_THREADSAFE(LookUpEdit lue, object list)
        {
            if (lue.InvokeRequired)
            {
                SetLookupEditDataSourceListDelegate d = new SetLookupEditDataSourceListDelegate(this.SetComboBoxEditDataSource_THREADSAFE);
                lue.Invoke(d, lue, list);
            }
            else
            {
                lue.Properties.DataSource = list;

                if(lue == cbPaymentMethods)
                {
                    DisplayObj def = null;
                    try
                    {
                        // Type.Equals means only an exact List<DisplayObj> is scanned. Any other
                        // list type skips the default search, and the editor keeps whatever
                        // EditValue it already had.
                        Type t1 = typeof(List<DisplayObj>);
                        Type t2 = list.GetType();

                        if (t1.Equals(t2))
                        {
                            foreach (DisplayObj item in (List<DisplayObj>)list)
                            {
                                // The first item whose ID is -3 becomes the selected value; the
                                // break stops the loop at that item, so any later items with that
                                // ID are never considered.
                                if(item.ID == -3)
                                {
                                    lue.EditValue = item;
                                    break;
                                }
                            }
                        }
                    }
                    catch 
                    { 
                    }

                    // Any exception in the scan above is swallowed, so execution always reaches
                    // this step. When a value is selected, ItemIndex is set to the first row whose
                    // DisplayName equals its name, so two rows sharing a name resolve to the
                    // earlier one.
                    if(lue.EditValue != null)
                        def = (DisplayObj)lue.EditValue;
                    
                    if (def != null)
                        lue.ItemIndex = lue.Properties.GetDataSourceRowIndex("DisplayName", def.DisplayName);

                    // The drop-down height is capped at seven rows and uses the _PaymentTypes
                    // count, not the bound list: 10 payment types give 7 rows, 4 give 4, and 0
                    // gives 0.
                    if (_PaymentTypes.Count > 7)
                    {
                        lue.Properties.DropDownRows = 7;
                    }
                    else
                    {
                        lue.Properties.DropDownRows = _PaymentTypes.Count;
                    }
                }
            }
        }

        /// <summary>
        /// Picks the first payee type in the bound list. An empty list throws
        /// ArgumentOutOfRangeException, and a null DataSource throws NullReferenceException.
        /// </summary>
        private void SetDefaultPaymentType_THREADSAFE()
        {
            if (this.cbPayeeTypes.InvokeRequired)
            {
                GenericDelegate d = new GenericDelegate(this.SetDefaultPaymentType_THREADSAFE);
                this.cbPayeeTypes.Invoke(d);
            }
            else
            {
                this.cbPayeeTypes.EditValue = ((List<APPayeeTypeDisplayObjABS>)cbPayeeTypes.Properties.DataSource)[0];
            }
        }

        /// <summary>
        /// Uses the same first-item rule for the GL account editor, so the order of the bound list
        /// decides the default.
        /// </summary>
        private void SetDefaultAccount_THREADSAFE()
        {
            if (this.cbPaymentGLAccounts.InvokeRequired)
            {
                GenericDelegate d = new GenericDelegate(this.SetDefaultAccount_THREADSAFE);
                this.cbPaymentGLAccounts.Invoke(d);
            }
            else
            {
                this.cbPaymentGLAccounts.EditValue = ((List<AccountDisplayObjABS>)cbPaymentGLAccounts.Properties.DataSource)[0];
            }
        }


        /// <summary>
        /// Unlike most selectors, an unknown account ID is still shown. For example, asking for ID
        /// 9999 when no bound account has it puts an empty account from CreateEmptyClass, with
        /// AccountID 9999, into EditValue even though that object is not in the DataSource.
        /// </summary>
        private void SelectPaymentGLAccount_THREADSAFE(int iAccountID)
        {
            if (this.cbPaymentGLAccounts.InvokeRequired)
            {
                SetLUEEditValueDelegate d = new SetLUEEditValueDelegate(this.SelectPaymentGLAccount_THREADSAFE);
                this.cbPaymentGLAccounts.Invoke(d, iAccountID);
            }
            else
            {
                AccountDisplayObjABS account =  ((List<AccountDisplayObjABS>)cbPaymentGLAccounts.Properties.DataSource).Find(a => a.AccountID == iAccountID);

                if(account != null)
                {
                    this.cbPaymentGLAccounts.EditValue = account;
                }
                else
                {
                    CreateEmptyClass cec = new CreateEmptyClass();

                    account = cec.GetAccountDisplayObj();

                    account.AccountID = iAccountID;

                    this.cbPaymentGLAccounts.EditValue = account;
                }
            }
        }

        /// <summary>
        /// Matches the enum's integer value against DisplayObj.ID; with no match the current
        /// payment method stays selected.
        /// </summary>
        private void SelectPaymentMethod_THREADSAFE(PaymentTypes ePaymentType)
        {
            if (this.cbPaymentMethods.InvokeRequired)
            {
                SetPaymentMethodValueDelegate d = new SetPaymentMethodValueDelegate(this.SelectPaymentMethod_THREADSAFE);
                this.cbPaymentMethods.Invoke(d, ePaymentType);
            }
            else
            {
                DisplayObj account = ((List<DisplayObj>)cbPaymentMethods.Properties.DataSource).Find(a => a.ID == (int)ePaymentType);

                if (account != null)
                {
                    this.cbPaymentMethods.EditValue = account;
                }
            }
        }

        /// <summary>
        /// Searches the editor's own DataSource, so the list must be bound first; an unknown ID
        /// leaves the selection as it was.
        /// </summary>
        private void SelectClient_THREADSAFE(int iClientID)
        {
            if (this.cbClients.InvokeRequired)
            {
                SetLUEEditValueDelegate d = new SetLUEEditValueDelegate(this.SelectClient_THREADSAFE);
                this.cbClients.Invoke(d, iClientID);
            }
            else
            {
                APClientDisplayAbs client = ((List<APClientDisplayAbs>)cbClients.Properties.DataSource).Find(a => a.ClientID == iClientID);

                if (client != null)
                {
                    this.cbClients.EditValue = client;
                }
            }
        }

        /// <summary>
        /// Same lookup for the client-code editor, which is searched through its own DataSource
        /// rather than the client editor's.
        /// </summary>
        private void SelectClientCode_THREADSAFE(int iClientID)
        {
            if (this.cbClientCodes.InvokeRequired)
            {
                SetLUEEditValueDelegate d = new SetLUEEditValueDelegate(this.SelectClientCode_THREADSAFE);
                this.cbClientCodes.Invoke(d, iClientID);
            }
            else
            {
                APClientDisplayAbs client = ((List<APClientDisplayAbs>)cbClientCodes.Properties.DataSource).Find(a => a.ClientID == iClientID);

                if (client != null)
                {
                    this.cbClientCodes.EditValue = client;
                }
            }
        }

        //Set the Vendor type
        private void SelectPayeeType_THREADSAFE(ObjectTypes ePayeeType)
        {
            if (this.cbPayeeTypes.InvokeRequired)
            {
                SetPayeeTypeDelegate d = new SetPayeeTypeDelegate(this.SelectPayeeType_THREADSAFE);
                this.cbPayeeTypes.Invoke(d, ePayeeType);
            }
            else
            {
                // FirstOrDefault returns null when no entry has this type, which clears the
                // payee-type selection instead of keeping the old one.
                this.cbPayeeTypes.EditValue = ((List<APPayeeTypeDisplayObjABS>)cbPayeeTypes.Properties.DataSource).FirstOrDefault(a => a.PayeeType == ePayeeType);
            }
        }

        //Set the Vendor
        private void SelectPayeeCode_THREADSAFE(int iPayeeID, ObjectTypes ePayeeType)
        {
            if (this.cbPayeeCodes.InvokeRequired)
            {
                SetPayeeValuesDelegate d = new SetPayeeValuesDelegate(this.SelectPayeeCode_THREADSAFE);
                this.cbPayeeCodes.Invoke(d, iPayeeID, ePayeeType);
            }
            else
            {
                // Searches the _Payees cache and needs both ID and type to match; a miss sets the
                // code editor to null.
                this.cbPayeeCodes.EditValue = _Payees.FirstOrDefault(p => p.PayeeID == iPayeeID && p.PayeeType == ePayeeType);
            }
        }
        /// <summary>
        /// Sets the payee type first, then the payee. Called off the UI thread, the type call
        /// marshals itself, then the Invoke below reruns this whole method on the UI thread, so the
        /// type is set twice with the same value.
        /// </summary>
        public void SelectPayee_THREADSAFE(int iPayeeID, ObjectTypes ePayeeType)
        {
            SelectPayeeType_THREADSAFE(ePayeeType);

            if (this.cbPayees.InvokeRequired)
            {
                SetPayeeValuesDelegate d = new SetPayeeValuesDelegate(this.SelectPayee_THREADSAFE);
                this.cbPayees.Invoke(d, iPayeeID, ePayeeType);
            }
            else
            {
                // PayeeID and PayeeType must both match, so a payee with ID 12 under one type is
                // not found when asked for under another type.
                APPayeeAbs payee = _Payees.Find(a => a.PayeeID == iPayeeID && a.PayeeType == ePayeeType);

                if (payee == null)
                {
                    CreateEmtpyClass cec = new CreateEmtpyClass();

                    // On a miss, ID 0 yields no selection and leaves the editor as it was. Any
                    // other ID gets a placeholder from APFactory.GetEmptyPayee carrying that ID,
                    // that type and the display name "Error Loading Payee".
                    payee = APFactory.GetEmptyPayee();
                    payee.PayeeID = iPayeeID;
                    payee.PayeeType = ePayeeType;

                    if(iPayeeID == 0)
                    {
                        payee = null;
                    }
                    else
                    {
                        payee.DisplayName = "Error Loading Payee";
                    }
                }

                // A placeholder, or a cached payee that the bound list lacks, is added to that
                // list, which is then sorted and rebound. The DataSource is the same list instance
                // changed in place, so the EditValue set below is an item the editor actually
                // contains.
                if (payee != null && !((List<APPayeeAbs>)cbPayees.Properties.DataSource).Any(a=> a.PayeeID == iPayeeID && a.PayeeType == ePayeeType))
                {
                    List<APPayeeAbs> lPayee = (List<APPayeeAbs>)cbPayees.Properties.DataSource;
                    lPayee.Add(payee);
                    lPayee.Sort();

                    this.cbPayees.Properties.DataSource = lPayee;
                }

                if (payee != null)
                    this.cbPayees.EditValue = payee;
            }
        }
        /// <summary>
        /// The text setters marshal to the UI thread and assign the string as given; null empties
        /// the editor, and InvoiceNumber then reads back as an empty string.
        /// </summary>
        private void SelectInvoiceNumber_THREADSAFE(string sInvoiceNumber)
        {
            if (this.txtInvoiceNumber.InvokeRequired)
            {
                SetTxtBoxEditValueDelegate d = new SetTxtBoxEditValueDelegate(this.SelectInvoiceNumber_THREADSAFE);
                this.txtInvoiceNumber.Invoke(d, sInvoiceNumber);
            }
            else
            {
                this.txtInvoiceNumber.EditValue = sInvoiceNumber;
            }
        }

        private void SelectRefNumber_THREADSAFE(string sRefNumber)
        {
            if (this.txtRefNumber.InvokeRequired)
            {
                SetTxtBoxEditValueDelegate d = new SetTxtBoxEditValueDelegate(this.SelectRefNumber_THREADSAFE);
                this.txtRefNumber.Invoke(d, sRefNumber);
            }
            else
            {
                this.txtRefNumber.EditValue = sRefNumber;
            }
        }

        /// <summary>
        /// The check number is stored as text and later parsed by CheckNumber, so a non-numeric
        /// string here makes that getter throw.
        /// </summary>
        private void SelectCheckNumber_THREADSAFE(string sCheckNumber)
        {
            if (this.txtCheckNumber.InvokeRequired)
            {
                SetTxtBoxEditValueDelegate d = new SetTxtBoxEditValueDelegate(this.SelectCheckNumber_THREADSAFE);
                this.txtCheckNumber.Invoke(d, sCheckNumber);
            }
            else
            {
                this.txtCheckNumber.EditValue = sCheckNumber;
            }
        }

        private void SelectPONumber_THREADSAFE(string sPONumber)
        {
            if (this.txtPONumber.InvokeRequired)
            {
                SetTxtBoxEditValueDelegate d = new SetTxtBoxEditValueDelegate(this.SelectPONumber_THREADSAFE);
                this.txtPONumber.Invoke(d, sPONumber);
            }
            else
            {
                this.txtPONumber.EditValue = sPONumber;
            }
        }

        /// <summary>
        /// Looks the terms ID up in the bound terms list; no match leaves the current terms
        /// selected.
        /// </summary>
        private void SelectPaymentTerms_THREADSAFE(int iPaymentTermsID)
        {
            if (this.cbPaymentTerms.InvokeRequired)
            {
                SetLUEEditValueDelegate d = new SetLUEEditValueDelegate(this.SelectPaymentTerms_THREADSAFE);
                this.cbPaymentTerms.Invoke(d, iPaymentTermsID);
            }
            else
            {
                DisplayObj terms = ((List<DisplayObj>)cbPaymentTerms.Properties.DataSource).Find(a => a.ID == iPaymentTermsID);

                if (terms != null)
                {
                    this.cbPaymentTerms.EditValue = terms;
                }
            }
        }

        /// <summary>
        /// Internal rather than private, so other types in this assembly can set the payment date.
        /// </summary>
        internal void SelectPaymentDate_THREADSAFE(DateTime dtPaymentDate)
        {
            if (this.dtpPaymentDate.InvokeRequired)
            {
                SetDateValueDelegate d = new SetDateValueDelegate(this.SelectPaymentDate_THREADSAFE);
                this.dtpPaymentDate.Invoke(d, dtPaymentDate);
            }
            else
            {
                this.dtpPaymentDate.EditValue = dtPaymentDate;
            }
        }

        /// <summary>
        /// These generic setters take the target editor as an argument, and the delegate passes
        /// that editor along so the marshalled call writes the same one.
        /// </summary>
        private void SetSelectedDateTime_THREADSAFE(DateEdit dtp, DateTime dtValue)
        {
            if (dtp.InvokeRequired)
            {
                SetSelectedDateTimeDelegate d = new SetSelectedDateTimeDelegate(this.SetSelectedDateTime_THREADSAFE);
                dtp.Invoke(d, dtp, dtValue);
            }
            else
            {
                dtp.EditValue = dtValue;
            }
        }

        /// <summary>
        /// Assigns the bool through EditValue on the editor's UI thread.
        /// </summary>
        private void SetSelectedCheckValue_THREADSAFE(CheckEdit ce, bool bCheckValue)
        {
            if (ce.InvokeRequired)
            {
                SetSelectedCheckValueDelegate d = new SetSelectedCheckValueDelegate(this.SetSelectedCheckValue_THREADSAFE);
                ce.Invoke(d, ce, bCheckValue);
            }
            else
            {
                ce.EditValue = bCheckValue;
            }
        }
        #endregion

    }
}
