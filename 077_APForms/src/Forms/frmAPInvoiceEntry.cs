/*
 * Hosts the editing of one accounts-payable invoice held in an APInvoiceEntry object and manages
 * the window around it. Every constructor first runs the one-argument constructor, which builds
 * the controls, puts today's date in an unset manual payment date and gives ucInfo the
 * connection's user ID; the overloads then record an image viewer Guid, approval mode, invoice ID
 * or previous client ID. Saved form settings are loaded into _FormSettings, applied to ucInfo,
 * ucLineItems and the window, and written back later only when a move, resize or ucInfo marks them
 * as changed. The options dialog edits a copy of the invoice options, and any change reloads
 * payees or refreshes code visibility. LoadControls refreshes audit data and payee types, starts
 * one background worker per lookup list and then shows a progress panel.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using APApplicationLayer;
using APEmptyClasses;
using APForms.UserControls;
using APStatic;
using Caliber.Desktop.Controls.DX;
using DevExpress.XtraBars;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraLayout;
using ErrorReporting;
using EventFactory;
using Abstracts.General;
using Abstracts.AP;
using APFunctions;
using DevExpress.XtraSplashScreen;
using LoggingService;
using System.Reflection;
using System.Diagnostics;
using SharedObjects;

namespace APForms.Forms
{
    public partial class frmAPInvoiceEntry : XtraForm
    {
        bool _skipInvoiceComparison = false;
        bool _checkForRecurringInvoices = true;
        const int _progressBarNewInvoiceMax = 8;
        const int _progressBarEditInvoiceMax = 12;
        bool _FinalLoadingFinished = false;
        int _maxProgressValue = 0;
        int _curProgressValue = 0;
        int _invoiceID = 0;
        APInvoiceEntry _invoiceEntry;
        /// <summary>
        /// Created with defaults at construction, so the resize and move handlers, which write into
        /// it without a null check, always have an object even before LoadFormSettings replaces it.
        /// </summary>
        APInvoiceEntryFormSettings _FormSettings = new APInvoiceEntryFormSettings();
        /// <summary>
        /// Dirty flag for window geometry: set by the resize and move handlers and read by
        /// SaveFormSettings to decide whether anything is persisted.
        /// </summary>
        bool _SaveControlSettings = false;
        bool _formLoading = false;
        bool _formClosing = false;
        int _EmailsSent = 0;
        IOverlaySplashScreenHandle _splashScreenHandle;
        List<Int32> _usedAccounts = new List<int>();
        bool _ApprovalMode = false;
        private bool _OpeningAnotherFormFromThisOne = false;
        private decimal _lineItemTotal = (decimal)0.0;
        private Guid _myImageViewerGuid = Guid.Empty;
        private Guid _myPaymentGuid = Guid.Empty;
        /// <summary>
        /// Stays 0 unless the client-ID constructor is given a nonzero ID, so 0 means no previous
        /// client was supplied.
        /// </summary>
        private int _PreviousClientID = 0;

        bool _PayeeTypesLoaded = false;
        bool _AccountsLoaded = false;
        bool _CostCentersLoaded = false;
        bool _PaymentTermsLoaded = false;
        bool _ClientsLoaded = false;
        bool _PayeesLoaded = false;
        bool _PaymentTypeInfoLoaded = false;
        bool _NotesLoaded = false;
        bool _DocumentsLoaded = false;
        bool _ActionsLoaded = false;
        bool _WeHaveAProblem = false;


        /// <summary>
        /// Chaining to the one-argument constructor runs InitializeComponent and the payment-date
        /// default before these fields are set; SetImageViewerButtonSettings comes last because it
        /// reads _myImageViewerGuid.
        /// </summary>
        public frmAPInvoiceEntry(APInvoiceEntry oInvoiceEntry, Guid gGuid, bool bApprovalMode, int iInvoiceID) : this(oInvoiceEntry)
        {
            _invoiceID = iInvoiceID;
            _myImageViewerGuid = gGuid;
            _ApprovalMode = bApprovalMode;
            SetImageViewerButtonSettings();
        }

        public frmAPInvoiceEntry(APInvoiceEntry oInvoiceEntry, Guid gGuid, bool bApprovalMode) : this(oInvoiceEntry)
        {
            _myImageViewerGuid = gGuid;
            _ApprovalMode = bApprovalMode;
            SetImageViewerButtonSettings();
        }

        /// <summary>
        /// A client ID of 0 is ignored, leaving _PreviousClientID at its default.
        /// </summary>
        public frmAPInvoiceEntry(APInvoiceEntry oInvoiceEntry, Guid gGuid, int iClientID) : this(oInvoiceEntry)
        {
            _myImageViewerGuid = gGuid;
            if (iClientID != 0)
            {
                _PreviousClientID = iClientID;
            }
            SetImageViewerButtonSettings();
        }

        public frmAPInvoiceEntry(APInvoiceEntry oInvoiceEntry, Guid gGuid) : this(oInvoiceEntry)
        {
            _myImageViewerGuid = gGuid;
            SetImageViewerButtonSettings();
        }

        public frmAPInvoiceEntry(APInvoiceEntry oInvoiceEntry, bool bApprovalMode) : this(oInvoiceEntry)
        {
            _ApprovalMode = bApprovalMode;
        }

        /// <summary>
        /// Base constructor for every overload; oInvoiceEntry and its APConn must be non-null,
        /// because the user ID is read from them below.
        /// </summary>
        public frmAPInvoiceEntry(APInvoiceEntry oInvoiceEntry)
        {
            InitializeComponent();
            base.Icon = Globals.Favicon;

            _invoiceEntry = oInvoiceEntry;
            
            // Both Invoice and InvoiceDetails are checked, so an entry without details skips the
            // date default instead of throwing.
            if (_invoiceEntry.Invoice != null && _invoiceEntry.Invoice.InvoiceDetails != null)
            {
                // Any date before 1 January 1900 counts as unset; for example DateTime.MinValue is
                // replaced with today's date with no time part, while a real date such as 2 March
                // 2015 is kept.
                if (_invoiceEntry.Invoice.InvoiceDetails.ManualPaymentDate < new DateTime(1900, 1, 1))
                {
                    _invoiceEntry.Invoice.InvoiceDetails.ManualPaymentDate = DateTime.Today.Date;
                }
            }

            ucInfo.UserID = _invoiceEntry.APConn.UserID;
            FixStatusLabelBackground();
        }

        #region Form Settings
        private void LoadFormSettings()
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry");
            Stopwatch sw = Stopwatch.StartNew();
            string ErrorMessage = "";
            object oSettings;
            try
            {
                // The defaults object is passed by ref so the loader can replace it; its Size
                // carries the form's current size as the fallback.
                APInvoiceEntryFormSettings oDefaults = new APInvoiceEntryFormSettings();
                oDefaults.Size = new Size(base.Width, base.Height);
                oSettings = (object)oDefaults;

                FormSettingsFunctions.LoadFormSettings(ref oSettings);

                // KeyPreview is enabled whether or not settings were found, so the form sees
                // keystrokes before its child controls do.
                base.KeyPreview = true;
                if (oSettings != null)
                {
                    _FormSettings = (APInvoiceEntryFormSettings)oSettings;

                    ucInfo.VendorControlsDefaultSetting = _FormSettings.Details_VendorControlsDefault;
                    ucInfo.ClientControlsDefaultSetting = _FormSettings.Details_ClientControlsDefault;
                    
                    ucLineItems.LoadAllGLAccounts = _FormSettings.LoadAllGLAccounts;

                    base.Size = _FormSettings.Size;
                    base.WindowState = _FormSettings.WindowState;
                    // A stored location of (0,0) is treated as no saved position and the form is
                    // centred on its parent, so a window really saved at the top-left corner also
                    // reopens centred.
                    if (_FormSettings.Location == new Point(0, 0))
                    {
                        base.CenterToParent();
                    }
                    else
                    {
                        base.Location = _FormSettings.Location;
                    }
                }
                else
                {
                    // A null result from the loader still leaves _FormSettings holding a fresh
                    // settings object for the lines below and for SaveFormSettings.
                    _FormSettings = new APInvoiceEntryFormSettings();
                }

                // ucInfo reports failure through its return value and ErrorMessage; the message is
                // shown, but loading continues with the remaining settings.
                if (!ucInfo.LoadSettings(_FormSettings.InvoiceOptions.HideVendorCodes, _FormSettings.InvoiceOptions.HideClientCodes, ref ErrorMessage))
                {
                    XtraMessageBox.Show(ErrorMessage, "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                }

                ucLineItems.EnterAsTabKey = _FormSettings.InvoiceOptions.EnterKeyAsTab;
            }
            catch (Exception eX)
            {
                XtraMessageBox.Show(eX.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        private void SaveFormSettings()
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry");
            Stopwatch sw = Stopwatch.StartNew();
            bool bSaveSettings;
            object oSettings;
            try
            {
                // Starts from the geometry dirty flag; ucInfo below can also force a save.
                bSaveSettings = _SaveControlSettings;

                if (_FormSettings != null)
                {
                    // The Enter-as-Tab option is pushed to the line items again from the current
                    // options before anything is stored.
                    ucLineItems.EnterAsTabKey = _FormSettings.InvoiceOptions.EnterKeyAsTab;

                    // When ucInfo reports changed control settings, its vendor and client defaults
                    // are copied in and the save is forced even if the window never moved.
                    if (ucInfo.SaveControlSettings)
                    {
                        bSaveSettings = true;
                        _FormSettings.Details_ClientControlsDefault = ucInfo.ClientControlsDefaultSetting;
                        _FormSettings.Details_VendorControlsDefault = ucInfo.VendorControlsDefaultSetting;
                    }

                    // Geometry and the all-GL-accounts flag are always copied into _FormSettings,
                    // but they only reach storage when bSaveSettings is true.
                    _FormSettings.Location = base.Location;
                    _FormSettings.Size = base.Size;
                    _FormSettings.WindowState = base.WindowState;
                    _FormSettings.LoadAllGLAccounts = ucLineItems.LoadAllGLAccounts;
                    if (bSaveSettings)
                    {
                        oSettings = (object)_FormSettings;
                        FormSettingsFunctions.SaveFormSettings(ref oSettings);
                    }
                }
            }
            catch (Exception eX)
            {
                XtraMessageBox.Show(eX.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        #endregion //#region Form Settings

        #region Menu Item Click

        /// <summary>
        /// Runs the options dialog from the bar button; on OK it reloads payees or refreshes code
        /// visibility, depending on which options changed.
        /// </summary>
        private void barBtnInvoiceOptions_ItemClick(object sender, ItemClickEventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", sender, e);
            Stopwatch sw = Stopwatch.StartNew();
            frmAPInvoiceOptions frmOptions;
            bool bReloadPayees, bChangeCodeSettings;
            try
            {
                if (_FormSettings != null)
                {
                    // The dialog gets a clone, so Cancel leaves _FormSettings.InvoiceOptions
                    // untouched; only on OK is the dialog's Options object put in its place.
                    frmOptions = new frmAPInvoiceOptions((APInvoiceOptionsAbs)_FormSettings.InvoiceOptions.Clone(), _invoiceEntry.APConn.UserID);
                    if (frmOptions.ShowDialog() == DialogResult.OK)
                    {
                        bReloadPayees = false;
                        bChangeCodeSettings = false;
                        // The comparisons must run before the assignment below, because after it
                        // the old and new values would be the same object and no change would be
                        // detected.
                        if (_FormSettings.InvoiceOptions.VendorAddressInVendorDropDown != frmOptions.Options.VendorAddressInVendorDropDown)
                        {
                            bReloadPayees = true;
                        }
                        if (_FormSettings.InvoiceOptions.HideClientCodes != frmOptions.Options.HideClientCodes)
                        {
                            bChangeCodeSettings = true;
                        }
                        // Either code-visibility flag changing sets the same flag, so
                        // ShowOrHideCodes runs at most once even when both changed.
                        if (_FormSettings.InvoiceOptions.HideVendorCodes != frmOptions.Options.HideVendorCodes)
                        {
                            bChangeCodeSettings = true;
                        }

                        _FormSettings.InvoiceOptions = frmOptions.Options;
                        if (bReloadPayees)
                        {
                            // Payees are reloaded only when the vendor-address-in-dropdown option
                            // was toggled, since that option changes how the payee list is built.
                            LoadPayeesEventDriven();
                        }
                        if (bChangeCodeSettings)
                        {
                            ucInfo.HideClientCodes = _FormSettings.InvoiceOptions.HideClientCodes;
                            ucInfo.HideVendorCodes = _FormSettings.InvoiceOptions.HideVendorCodes;
                            ucInfo.ShowOrHideCodes();
                        }
                    }
                    // A form shown with ShowDialog is not disposed when it closes, so it is
                    // disposed here after its Options have been read.
                    frmOptions.Dispose();
                }
            }
            catch (Exception exception)
            {
                // Logged with the method timer and rethrown, so the caller's error handling still
                // sees the exception.
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Same flow as the bar button handler, and it also applies the Enter-as-Tab option to the
        /// line items and the workflow container after OK.
        /// </summary>
        private void rbtnInvoiceOptions_ItemClick(object sender, ItemClickEventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", sender, e);
            Stopwatch sw = Stopwatch.StartNew();
            frmAPInvoiceOptions frmOptions;
            bool bReloadPayees, bChangeCodeSettings;
            try
            {
                if (_FormSettings != null)
                {
                    frmOptions = new frmAPInvoiceOptions((APInvoiceOptionsAbs)_FormSettings.InvoiceOptions.Clone(), _invoiceEntry.APConn.UserID);
                    if (frmOptions.ShowDialog() == DialogResult.OK)
                    {
                        bReloadPayees = false;
                        bChangeCodeSettings = false;
                        if (_FormSettings.InvoiceOptions.VendorAddressInVendorDropDown != frmOptions.Options.VendorAddressInVendorDropDown)
                        {
                            bReloadPayees = true;
                        }
                        if (_FormSettings.InvoiceOptions.HideClientCodes != frmOptions.Options.HideClientCodes)
                        {
                            bChangeCodeSettings = true;
                        }
                        if (_FormSettings.InvoiceOptions.HideVendorCodes != frmOptions.Options.HideVendorCodes)
                        {
                            bChangeCodeSettings = true;
                        }

                        _FormSettings.InvoiceOptions = frmOptions.Options;
                        if (bReloadPayees)
                        {
                            LoadPayeesEventDriven();
                        }
                        if (bChangeCodeSettings)
                        {
                            ucInfo.HideClientCodes = _FormSettings.InvoiceOptions.HideClientCodes;
                            ucInfo.HideVendorCodes = _FormSettings.InvoiceOptions.HideVendorCodes;
                            ucInfo.ShowOrHideCodes();
                        }

                        // Applied on every OK, not only when the option changed, so both controls
                        // always match the stored setting.
                        ucLineItems.EnterAsTabKey = _FormSettings.InvoiceOptions.EnterKeyAsTab;
                        ucInvoiceWorkflowContainer.EnterAsTabKey = _FormSettings.InvoiceOptions.EnterKeyAsTab;
                    }
                    frmOptions.Dispose();
                }
            }
            catch (Exception exception)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        #endregion //END #region Menu Item Click

        #region Form change events

        /// <summary>
        /// ResizeEnd fires once, after the user finishes a resize, so the size is stored and marked
        /// dirty without an update for each intermediate step.
        /// </summary>
        private void frmAPInvoiceEntry_ResizeEnd(object sender, EventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", sender, e);
            Stopwatch sw = Stopwatch.StartNew();
            try
            {
                _SaveControlSettings = true;
                _FormSettings.Size = base.Size;
            }
            catch (Exception exception)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Stores the new location and marks the settings dirty so SaveFormSettings will persist
        /// it.
        /// </summary>
        private void frmAPInvoiceEntry_LocationChanged(object sender, EventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", sender, e);
            Stopwatch sw = Stopwatch.StartNew();
            try
            {
                _SaveControlSettings = true;
                _FormSettings.Location = base.Location;
            }
            catch (Exception exception)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        #endregion //END #region Form change events

        #region ContextMenu Options
        /// <summary>
        /// Does something only when an image viewer Guid was supplied: the image viewer button is
        /// disabled and the form subscribes to the Factory's viewer-closing and attach-to-invoice
        /// events.
        /// </summary>
        private void SetImageViewerButtonSettings()
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry");
            Stopwatch sw = Stopwatch.StartNew();
            try
            {
                if (_myImageViewerGuid != Guid.Empty)
                {
                    rbtnImageViewer.Enabled = false;
                    // Because these events belong to the static Factory, the handlers keep this
                    // form reachable for as long as they stay attached.
                    EventFactory.Factory.ClosingFrmTiffViewer += new Factory.ClosingFrmTiffViewerEventHandler(Factory_ClosingFrmTiffViewer);
                    EventFactory.Factory.AttachToInvoice += new Factory.AttachToInvoiceEventHandler(Factory_AttachToInvoice);
                }
            }
            catch (Exception exception)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        #endregion

        #region UC
        /// <summary>
        /// Failures while showing the progress panel are recorded in the helper instead of thrown,
        /// so the caller checks helper.SomethingWrong to learn of them.
        /// </summary>
        private void LoadUserControls(ErrorHelperABS helper)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", helper);
            Stopwatch sw = Stopwatch.StartNew();
            try
            {
                try
                {
                    ShowProgressPanel();
                }
                catch (Exception exTop)
                {
                    // The helper receives the message, a failure flag, this function's name and
                    // the exception itself in Tag, and the error is also logged against the
                    // current user.
                    helper.Message = exTop.Message;
                    helper.SomethingWrong = true;
                    helper.FunctionName = "LoadUserControls";
                    helper.Tag = exTop;
                    new ErrorReporting.Functions().LogError(exTop, "LoadUserControls", _invoiceEntry.APConn.UserID);
                }
                finally
                {
                    // The panel is closed in finally, whether showing it worked or not.
                    CloseProgressPanel();
                }

                // Runs after the panel is closed and outside the inner catch, so an exception here
                // goes to the outer handler and is rethrown.
                AddEventToCheckBoxes(this);
            }
            catch (Exception exception)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        #endregion

        #region JobToBeDone
        /// <summary>
        /// Starts the data loads for the form: audit data and payee types load synchronously, then
        /// the other lists load in parallel.
        /// </summary>
        private void LoadControls()
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry");
            Stopwatch sw = Stopwatch.StartNew();
            try
            {
                // Audit data and payee types load on the UI thread before any worker starts, so
                // they are ready before any background list.
                _invoiceEntry.RefreshAuditData();

                LoadPayeeTypes();

                //Start all their threads for information
                bgLoadAccounts.RunWorkerAsync();
                bgLoadCostCenters.RunWorkerAsync();
                bgLoadPaymentTerms.RunWorkerAsync();
                bgLoadClients.RunWorkerAsync();
                bgLoadPayees.RunWorkerAsync();
                bgLoadPaymentTypeInfo.RunWorkerAsync();
                bgLoadNotes.RunWorkerAsync();
                bgLoadDocuments.RunWorkerAsync();
                bgLoadActions.RunWorkerAsync();

                // The progress panel is shown after the workers start, so it covers the time spent
                // waiting for their results.
                ShowProgressPanel();
            }
            catch (Exception exception)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);
                throw;
            }
            finally
            {
                sw.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        #endregion
    }
}
