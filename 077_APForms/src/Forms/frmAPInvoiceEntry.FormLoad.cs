/*
 * Loads and refreshes the AP invoice entry form. The Load handler checks the create permission,
 * loads the invoice and form settings, and then wires events from the factory and the user
 * controls; ReloadVendors rebuilds client and vendor data whenever vendor changes are saved.
 * LockControls sets what stays editable from approvals, client, rejected or on-hold, voided and
 * paid state. Child load failures are mostly recorded on an ErrorHelperABS (Message, FunctionName,
 * SomethingWrong) rather than thrown. A background worker loads GL accounts off the UI thread, and
 * its completion handler fills the account lists, sets _AccountsLoaded and calls FinishLoading.
 * Each method is wrapped in MethodTimeLogger Enter/Fault/Log timing.
 */
using System;
using System.Linq;
using System.Reflection;
using System.ComponentModel;
using System.Diagnostics;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using ErrorReporting;
using CommonClasses;
using Abstracts.AP;
using Abstracts.General;
using APStatic.Enums;
using APUtilities;
using Caliber.Exceptions;
using Caliber.Desktop.Controls.DX;
using Abstracts;
using APApplicationLayer;
using DevExpress.XtraLayout;
using DevExpress.XtraLayout.Utils;
using EventFactory;
using DevExpress.XtraPrinting;
using System.IO;
using APEmptyClasses.Functions;
using Caliber.Desktop.Controls.Classes;
using DevExpress.XtraSplashScreen;
using SharedObjects;
using Functions = ErrorReporting.Functions;
using APStatic;
using static APForms.UserControls.ucInvoiceInfo;
using static APForms.UserControls.ucInvoiceWorkflowContainer;
using DevExpress.XtraEditors.Controls;
using APForms.UserControls;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using LoggingService;

namespace APForms.Forms
{
    public partial class frmAPInvoiceEntry : XtraForm
    {
        #region Loads.

        /// <summary>
        /// Pushes on-screen edits into the invoice, then rebuilds everything that depends on
        /// clients and vendors. Errors inside the reload are logged and shown but not rethrown, so
        /// ReloadInvoice sees no exception from them; only failures in Save, the copies or
        /// GetNewThreadHelper reach the outer catch.
        /// </summary>
        private void ReloadVendors()
        {
            // Enter here, Fault on exception and Log with elapsed milliseconds in finally form the
            // timing wrapper repeated in every method; the bare throw keeps the original stack
            // trace.
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry");

            Stopwatch stopWatch = Stopwatch.StartNew();
            try
            {
                // Runs before the copies below, which read ucInfo's details and dates, because the
                // reload that follows reloads those controls from the invoice.
                ucInfo.Save();

                _invoiceEntry.Invoice.InvoiceDetails = ucInfo.APInvoiceDetails;
                _invoiceEntry.Invoice.InvoiceDates = ucInfo.InvoiceDates;
                // With no client selected, the invoice keeps its existing ClientID.
                if (ucInfo.SelectedClient != null)
                {
                    _invoiceEntry.Invoice.ClientID = ucInfo.SelectedClient.ClientID;
                }

                // One helper is passed to the payee, cost center, payment type info and select
                // calls below, each of which may record a problem on it.
                ErrorHelperABS helper = GetNewThreadHelper();
                try
                {
                    //Reload all of the client/vendors and all of the fields that depend on them.
                    ReloadClientVendorIDs(_invoiceEntry.Clients);
                    LoadPayeesManually(helper);
                    LoadCostCentersManually(helper);
                    // The invoice details go back into ucInfo only after the payee and cost center
                    // lists have been rebuilt.
                    ucInfo.LoadInvoiceDetails(_invoiceEntry.Invoice.InvoiceDetails);
                    if(_invoiceEntry.Invoice.InvoiceDetails.Payee != null && _invoiceEntry.Invoice != null)
                    {
                        /**
                         * This is to retreive payment information based on the client vendor associtions. 
                         * eg, a client's maintenance payment type may be mandatory ACH. 
                         * This retreival is used to automatically switch payment type and payment account.
                         */
                        _invoiceEntry.LoadPaymentTypeInfo(_invoiceEntry.Invoice.InvoiceDetails.Payee, helper, _invoiceEntry.Invoice.ClientID);
                    }
                    string strError = "";
                    // Runs after LoadPaymentTypeInfo, so the list reflects any automatic payment
                    // type switch described above.
                    ucInfo.LoadPaymentTypes(_invoiceEntry.PaymentTypes, ref strError);
                    // Vendor messages are refreshed before and again after
                    // SelectUCInfoControlValues, so the final messages match the values it
                    // selects.
                    ucInfo.UpdateVendorMessages();
                    SelectUCInfoControlValues(helper);
                    ucInfo.UpdateVendorMessages();
                }
                catch (Exception ex)
                {
                    // The failure is logged against the current user's ID and reported in a
                    // message box; the method then returns normally.
                    var logger = new Functions();
                    logger.LogError(ex, MethodBase.GetCurrentMethod().Name, _invoiceEntry.APConn.UserID);

                    XtraMessageBox.Show("Unable to update vendor info.", "Save Changes to Vendor", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }

            finally
            {
                stopWatch.Stop();

                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Attached to Factory.VendorChangesSaved in the Load handler; it only delegates to
        /// ReloadVendors inside its own timing wrapper.
        /// </summary>
        private void ReloadInvoice()
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry");

            Stopwatch stopWatch = Stopwatch.StartNew();
            try
            {
                ReloadVendors();
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }

            finally
            {
                stopWatch.Stop();

                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Decides the payment button state from the workflow stage of type APPayment. With net
        /// actions at that stage it is enabled only while no pending action is APPaymentApproved;
        /// with none, only while a pending action is APPaymentStarted. Example: one net action plus
        /// a pending APPaymentApproved gives false. No APPayment stage or a null invoice also gives
        /// false.
        /// </summary>
        private bool PaymentButtonEnabled()
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry");

            Stopwatch stopWatch = Stopwatch.StartNew();
            try
            {
                bool strState = false;

                try
                {
                    APStageAbs pendStage = _invoiceEntry.GetProcess().Stages.FirstOrDefault(s => s.Type == APEnums.WorkFlowTypes.APPayment);

                    if (pendStage != null && _invoiceEntry.Invoice != null)
                    {
                        if (_invoiceEntry.Invoice.Actions != null)
                        {
                            // When Actions is null, strState stays false and the else branch
                            // checks for a started payment instead.
                            strState = _invoiceEntry.Invoice.Actions.NetActions(pendStage.StageID).Count() > 0;
                        }
                        if (strState)
                        {
                            strState = !pendStage.PendingActions.Any(s => s.ActionType == APEnums.WorkFlowActionTypes.APPaymentApproved);
                        }
                        else
                        {
                            strState = pendStage.PendingActions.Any(s => s.ActionType == APEnums.WorkFlowActionTypes.APPaymentStarted);
                        }
                    }
                }
                catch
                {
                    // Any exception while reading the workflow disables the button rather than
                    // propagating; the finally still logs timing.
                    return false;
                }
                return strState;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }

            finally
            {
                stopWatch.Stop();

                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Sets which parts of the form are editable. Close and Save are always enabled; ucInfo,
        /// line items and approval overrides are locked when there are approvals, no client is
        /// selected, the invoice is rejected or on hold, or it is voided.
        /// </summary>
        private void LockControls()
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry");

            Stopwatch stopWatch = Stopwatch.StartNew();
            try
            {
                int iPostToGL = 0;
                if (ucInvoiceWorkflowContainer.IsOnlyPostToGLChecked())
                {
                    iPostToGL++;
                }

                // A null Status is replaced by an empty status object so Status.Voided can be read
                // below without a null check.
                if (_invoiceEntry.Invoice.InvoiceDetails.Status == null)
                {
                    CreateEmptyClass empty = new CreateEmptyClass();
                    _invoiceEntry.Invoice.InvoiceDetails.Status = empty.GetEmptyInvoiceStatus();
                }

                //read-only if there are approvals
                bool blReadOnly = ucInvoiceWorkflowContainer.HasApprovals() || ucInfo.SelectedClient == null || ucInfo.Rejected || ucInfo.OnHold || (_invoiceEntry.Invoice.InvoiceDetails.Status != null && _invoiceEntry.Invoice.InvoiceDetails.Status.Voided == true);
                bbiClose.Enabled = true;
                bbiSave.Enabled = true;
                // The three settings share blReadOnly. Example: a voided invoice with a client and
                // no approvals is still read-only, and approval overrides are disabled.
                ucInfo.ReadOnly = blReadOnly;
                ucLineItems.ReadOnly = blReadOnly;
                barMenuApprovalOverrides.Enabled = !blReadOnly;

                APStageAbs pendStage = _invoiceEntry.GetProcess().Stages.FirstOrDefault(s => s.Type == APEnums.WorkFlowTypes.APPayment);
                if (pendStage != null && _invoiceEntry.Invoice != null && _invoiceEntry.Invoice.Actions != null)
                {
                    var netActionCount = _invoiceEntry.Invoice.Actions.NetActions(pendStage.StageID).Count();
                }

                // PaymentButtonEnabled does its own APPayment stage lookup.
                rbtnMakeAPayment.Enabled = PaymentButtonEnabled();

                //global punch list says to prevent approval edits to the actions if the invoice has been voided/paid
                if (_invoiceEntry.Invoice.InvoiceDetails.Status.Voided || (_invoiceEntry.Invoice.Actions != null && _invoiceEntry.Invoice.InvoiceDetails.AmountPaid > 0))
                {
                    // The workflow container and ucInfo's status controls are locked when the
                    // invoice is voided, or when it has actions and AmountPaid is above zero. An
                    // invoice with actions and AmountPaid of 0 keeps them editable.
                    ucInvoiceWorkflowContainer.Enabled = false;
                    ucInfo.SetStatusControlsReadOnly(true);
                }
                else
                {
                    ucInvoiceWorkflowContainer.Enabled = true;
                    ucInfo.SetStatusControlsReadOnly(false);
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }

            finally
            {
                stopWatch.Stop();

                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Selects ucInfo values, then line item values. Exceptions are turned into helper fields,
        /// with the exception itself in Tag, so they do not propagate to the caller.
        /// </summary>
        private void SelectUserControlValues(int iProgressCount, ErrorHelperABS helper)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { iProgressCount, helper });

            Stopwatch stopWatch = Stopwatch.StartNew();
            try
            {
                try
                {
                    int id = _invoiceEntry.Invoice.InvoiceID;

                    // If this throws, line items are not loaded; if it only reports failure on
                    // helper, line items still load, and a later line item failure overwrites
                    // Message and FunctionName.
                    SelectUCInfoControlValues(helper);
                    iProgressCount++;

                    SelectLineItemControlValues(helper);
                    iProgressCount++;
                }
                catch (Exception ex)
                {
                    helper.Message = ex.Message;
                    helper.SomethingWrong = true;
                    helper.FunctionName = "SelectUserControlValues";
                    helper.Tag = ex;
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }

            finally
            {
                stopWatch.Stop();

                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Asks ucInfo to select values for the current invoice. A false return is recorded on
        /// helper with the returned error text instead of being thrown; on success helper is left
        /// untouched, so an earlier problem stays flagged.
        /// </summary>
        private void SelectUCInfoControlValues(ErrorHelperABS helper)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { helper });

            Stopwatch stopWatch = Stopwatch.StartNew();
            try
            {
                string strError = "";
                if (ucInfo.SelectControlValues(_invoiceEntry.Invoice, ref strError) == false)
                {
                    helper.Message = strError;
                    helper.FunctionName = "SelectUCInfoControlValues";
                    helper.SomethingWrong = true;
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }

            finally
            {
                stopWatch.Stop();

                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        /// <summary>
        /// Loads the existing line items into ucLineItems. A false return is recorded on helper the
        /// same way as for ucInfo.
        /// </summary>
        private void SelectLineItemControlValues(ErrorHelperABS helper)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { helper });

            Stopwatch stopWatch = Stopwatch.StartNew();
            try
            {
                string strError = "";
                if (ucLineItems.LoadExistingLineitems(ref strError) == false)
                {
                    helper.Message = strError;
                    helper.FunctionName = "SelectLineItemControlValues";
                    helper.SomethingWrong = true;
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }

            finally
            {
                stopWatch.Stop();

                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Form Load handler. A new invoice (_invoiceID 0) needs the "Create Invoices" permission,
        /// or the form closes at once. Load failures of any kind are logged, reported, have their
        /// invoice changes overridden, and close the form.
        /// </summary>
        private void frmAPInvoiceEntry_Load(object sender, EventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e });

            Stopwatch stopWatch = Stopwatch.StartNew();
            try
            {
                if (_invoiceID == 0 && _invoiceEntry.APConn.RoleProperties.Allowed("Create Invoices", true) == false)
                {
                    XtraMessageBox.Show("You do not have the permissions necessary to create an invoice.", "Access Denied", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    // Set before Close so the flag is already true while the form closes.
                    _skipInvoiceComparison = true;
                    Close();
                    return;
                }

                try
                {
                    // A new recurring invoice that was passed in is loaded from that object; any
                    // other case uses the parameterless LoadInvoice. Inside this branch Recurring
                    // is true, so the next line assigns false.
                    if (_invoiceEntry.Invoice != null && _invoiceEntry.Invoice.InvoiceID == 0 && _invoiceEntry.Invoice.Recurring == true)
                    {
                        _checkForRecurringInvoices = _invoiceEntry.Invoice.Recurring == false;

                        LoadInvoice(_invoiceEntry.Invoice);
                    }
                    else
                    {
                        LoadInvoice();
                    }

                    // Handlers are attached only after LoadInvoice and LoadFormSettings have run,
                    // so events raised while those calls run reach no handler from this form.
                    LoadFormSettings();

                    Factory.VendorChangesSaved += ReloadInvoice;
                    Factory.APPaymentPosted += APPaymentPosted;
                    // EditsMade receives EditMade from ucInfo, the workflow container, line items,
                    // notes and documents. RejectedChanged and OnHoldChanged share one handler
                    // because both flags feed the read-only rule in LockControls.
                    ucInfo.EditMade += EditsMade;
                    ucInfo.SelectedClientChanged += SelectedClientChanged;
                    ucInfo.SelectedPayeeTypeChanged += SelectedPayeeTypeChanged;
                    ucInfo.SelectedPayeeChanged += SelectedPayeeChanged;
                    ucInfo.SelectedAccountChanged += UpdateWorkflowDisplay;
                    ucInfo.RejectedChanged += RejectedOnHoldChanged;
                    ucInfo.OnHoldChanged += RejectedOnHoldChanged;
                    ucInfo.AddNewPayee += AddNewOtherPayee;
                    ucInfo.CheckInvoiceNumberForDuplicates += IsInvoiceNumberDuplicate;
                    // Controls that rely on the workflow process are shown or hidden once the
                    // container reports its process has loaded.
                    ucInvoiceWorkflowContainer.ProcessLoadCompleted += ShowHideProcessReliantControls;
                    ucInvoiceWorkflowContainer.EditMade += EditsMade;
                    ucLineItems.UpdateAccountsAndAmounts += UpdateWorkflowDisplay;
                    ucLineItems.EditMade += EditsMade;
                    ucLineItems.LoadGridViewSettings();
                    ucLineItems.ExpenseReclassed += ReclassExpense;
                    ucNotes.EditMade += EditsMade;
                    ucDocuments.EditMade += EditsMade;
                    ucDocuments.DocumentsEdited += DocumentsEdited;
                    // Runs after every handler is attached.
                    LoadControls();
                    if (_ApprovalMode == true)
                    {
                        // In WinForms text "&&" shows a literal ampersand and "&N" makes N the
                        // access key.
                        bbiSaveNewNext.Text = "Save && &Next";
                        lci_NextButton.Visibility = LayoutVisibility.Always;
                    }

                    // Always start with the Invoice and Info tabs.
                    lcgTabs.SelectedTabPage = lcgInfo;
                }
                catch (Caliber.Exceptions.InvalidDataException ex)
                {
                    // Caliber.Exceptions is named in full because System.IO, also imported, has
                    // its own InvalidDataException. This case and the workflow one show the
                    // exception's own message; other exceptions get a generic one. All three log
                    // under the name "LoadInvoice".
                    var logger = new Functions();
                    logger.LogError(ex, "LoadInvoice", _invoiceEntry.APConn.UserID);
                    XtraMessageBox.Show(ex.Message, "Error Loading Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    _invoiceEntry.OverrideInvoiceChanges();
                    Close();
                }
                catch (APWorkflowProcessException ex)
                {
                    var logger = new Functions();
                    logger.LogError(ex, "LoadInvoice", _invoiceEntry.APConn.UserID);
                    XtraMessageBox.Show(ex.Message, "Error Loading Workflow", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    _invoiceEntry.OverrideInvoiceChanges();
                    Close();
                }
                catch (Exception ex)
                {
                    // Unexpected exceptions get a generic message, but the same override-and-close
                    // handling.
                    var logger = new Functions();
                    logger.LogError(ex, "LoadInvoice", _invoiceEntry.APConn.UserID);
                    XtraMessageBox.Show("Error loading invoice.", "Data Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    _invoiceEntry.OverrideInvoiceChanges();
                    Close();
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }

            finally
            {
                stopWatch.Stop();

                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        #endregion

        #region Background worker.

        /// <summary>
        /// Shows a DevExpress overlay over the form and keeps its handle for CloseProgressPanel.
        /// Called off the UI thread, it uses Invoke to re-run itself on the UI thread, which takes
        /// the else branch, so Enter and Log are written twice.
        /// </summary>
        private void ShowProgressPanel()
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry");

            Stopwatch stopWatch = Stopwatch.StartNew();
            try
            {
                if (InvokeRequired)
                {
                    var d = new OverlayFormDelegate(ShowProgressPanel);
                    Invoke(d);
                }
                else
                {
                    _splashScreenHandle = SplashScreenManager.ShowOverlayForm(this);
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }

            finally
            {
                stopWatch.Stop();

                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Closes the overlay by its stored handle; with no handle yet it does nothing.
        /// </summary>
        private void CloseProgressPanel()
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry");

            Stopwatch stopWatch = Stopwatch.StartNew();
            try
            {
                if (_splashScreenHandle != null)
                {
                    SplashScreenManager.CloseOverlayForm(_splashScreenHandle);
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }

            finally
            {
                stopWatch.Stop();

                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /*******************************************************************
         * Background thread codes.
         *******************************************************************/

        private void bgLoadAccounts_DoWork(object sender, DoWorkEventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e });

            Stopwatch stopWatch = Stopwatch.StartNew();
            try
            {
                // Runs on the BackgroundWorker thread. The helper goes back through e.Result to
                // the completion handler.
                ErrorHelperABS helper = GetNewThreadHelper();

                // GL accounts are fetched only when a reload of "Accounts" is required; otherwise
                // the helper comes back unchanged and the completion handler fills the controls
                // from the lists already on _invoiceEntry.
                if (_invoiceEntry.ReloadRequired("Accounts"))
                {
                    _invoiceEntry.LoadGLAccounts(helper);
                }
                e.Result = helper;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }

            finally
            {
                stopWatch.Stop();

                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Fills the payment GL account and line item account lists from what DoWork loaded. If
        /// DoWork threw, BackgroundWorker sets e.Error and reading e.Result throws, which the inner
        /// catch handles like any other load error.
        /// </summary>
        private void bgLoadAccounts_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e });

            Stopwatch stopWatch = Stopwatch.StartNew();
            try
            {
                try
                {
                    string strError = "";
                    ErrorHelperABS helper = (ErrorHelperABS)e.Result;

                    if (helper.SomethingWrong == false)
                    {
                        // Both loads are attempted even if the first fails; a second failure
                        // overwrites the first's Message and FunctionName.
                        if (ucInfo.LoadPaymentGLAccounts(_invoiceEntry.PaymentGLAccounts, ref strError) == false)
                        {
                            helper.Message = strError;
                            helper.FunctionName = "ucInfo.LoadPaymentGLAccounts";
                            helper.SomethingWrong = true;
                        }

                        if (ucLineItems.LoadAccounts(_invoiceEntry.LineItemAccounts, ref strError) == false)
                        {
                            helper.Message = strError;
                            helper.FunctionName = "ucLineItems.LoadAccounts";
                            helper.SomethingWrong = true;
                        }

                        if (helper.SomethingWrong)
                        {
                            // Any account load failure sets _WeHaveAProblem, logs under
                            // "bgLoadAccounts" and shows the same message in each of the three
                            // error paths.
                            _WeHaveAProblem = true;

                            LogError(helper.Message, "bgLoadAccounts");
                            XtraMessageBox.Show("An error occurred while loading the Accounts.", "Load AP Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        }
                    }
                    else
                    {
                        _WeHaveAProblem = true;

                        LogError(helper.Message, "bgLoadAccounts");
                        XtraMessageBox.Show("An error occurred while loading the Accounts.", "Load AP Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }
                }
                catch (Exception ex)
                {
                    _WeHaveAProblem = true;

                    LogError(ex, "bgLoadAccounts");
                    XtraMessageBox.Show("An error occurred while loading the Accounts.", "Load AP Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                finally
                {
                    // Runs on success and on every error path, so _AccountsLoaded is always set
                    // and FinishLoading always called once the worker completes.
                    _AccountsLoaded = true;
                    FinishLoading();
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }

            finally
            {
                stopWatch.Stop();

                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        #endregion
    }
}
