/*
 * Loads the invoice-entry form's reference data in independent pairs of BackgroundWorker handlers.
 * Each DoWork handler fills the shared _invoiceEntry object off the UI thread (or, for notes and
 * documents, the notes and documents controls) and, where it uses one, hands an error helper back
 * through e.Result. The matching RunWorkerCompleted handler reads that helper, copies the loaded
 * lists into the ucInfo or ucLineItems controls, and reports failures by logging them, mostly also
 * with a message box and by setting _WeHaveAProblem. Each completion handler ends in a finally
 * block that sets its own loaded flag and calls FinishLoading, so that call is reached whether the
 * load worked, failed or threw. Every handler is wrapped in the same entry, fault and elapsed-time
 * logging.
 */
using APApplicationLayer;
using APForms.UserControls;
using APStatic;
using DevExpress.XtraEditors;
using static AlmeVo.Enums ;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing.Drawing2D;
using System.Reflection;
using System.Windows.Forms;
using DevExpress.XtraLayout;

namespace APForms.Forms
{
    public partial class frmAPInvoiceEntry : DevExpress.XtraEditors.XtraForm
    {
#region Background Cost Center Loading
        /// <summary>
        /// Runs on the worker thread. Gets a fresh helper from GetNewThreadHelper and loads cost
        /// centers into _invoiceEntry only when ReloadRequired("CostCenters") says so, with any
        /// problem recorded on the helper. The helper is still returned through e.Result when no
        /// reload was needed, so the completion handler has one to read.
        /// </summary>
        private void bgLoadCostCenters_DoWork(object sender, DoWorkEventArgs e)
        {
            // Logs entry with the sender and event arguments under the form's log category; the
            // stopwatch started next times the whole handler body.
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
			Stopwatch methodTimer = Stopwatch.StartNew();
			try
			{
            Abstracts.General.ErrorHelperABS _helper;

            _helper = GetNewThreadHelper();

            if (_invoiceEntry.ReloadRequired("CostCenters"))
            {
                _invoiceEntry.LoadCostCenters(_helper);
            }

            e.Result = _helper;
			}
			catch (Exception ex)
			{
				// The fault is logged and then rethrown with a bare throw, which keeps the
				// original stack; BackgroundWorker hands an exception thrown in DoWork to the
				// completion handler through e.Error.
				LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
				throw;
			}
			 finally
			{
			// This finally runs on success and on failure, so the elapsed milliseconds are logged
			// either way.
			methodTimer.Stop();
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
			}
        }

        /// <summary>
        /// BackgroundWorker raises this after DoWork ends, normally on the thread that started the
        /// worker, which is where the ucLineItems and ucInfo controls are filled.
        /// </summary>
        private void bgLoadCostCenters_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
			Stopwatch methodTimer = Stopwatch.StartNew();
			try
			{
            string msg;
            Abstracts.General.ErrorHelperABS _helper;

            try
            {
                msg = "";
                // If DoWork threw, reading e.Result rethrows that exception wrapped in a
                // TargetInvocationException. The inner finally still sets the flag and calls
                // FinishLoading, and then the outer catch logs and rethrows it.
                _helper = (Abstracts.General.ErrorHelperABS)e.Result;

                // The controls are filled only when the background load was clean; a background
                // failure goes straight to the else branch.
                if (!_helper.SomethingWrong)
                {
                    // Line-item cost centers and header cost centers come from separate lists and
                    // are loaded separately. The second load is tried even if the first failed,
                    // and if both fail the helper keeps the second message and function name.
                    if (!ucLineItems.LoadCostCenters(_invoiceEntry.LineItemCostCenters, ref msg))
                    {
                        _helper.Message = msg;
                        _helper.FunctionName = "ucLineItems.LoadCostCenters - 1";
                        _helper.SomethingWrong = true;
                    }

                    if (!ucInfo.LoadCostCenters(_invoiceEntry.CostCenters, ref msg))
                    {
                        _helper.Message = msg;
                        _helper.FunctionName = "ucInfo.LoadCostCenters - 2";
                        _helper.SomethingWrong = true;
                    }

                    // One combined check covers a failure from either control, so this load shows
                    // the user at most one message.
                    if (_helper.SomethingWrong)
                    {
                        _WeHaveAProblem = true;
                        LogError(_helper.Message, "bgLoadCostCenters");
                        XtraMessageBox.Show("An error occurred while loading the Cost Centers.", "Load AP Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }
                }
                else
                { 
                    // A failure recorded on the helper by the background load is logged and shown
                    // with the same message as a control failure.
                    _WeHaveAProblem = true;
                    LogError(_helper.Message, "bgLoadCostCenters");
                    XtraMessageBox.Show("An error occurred while loading the Cost Centers.", "Load AP Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
            finally
            {
                // Set before FinishLoading, so the flag already reads true during that call; being
                // in finally, it is set even when loading failed or threw.
                _CostCentersLoaded = true ;
                FinishLoading();
            }
			}
			catch (Exception ex)
			{
				LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
				throw;
			}
			 finally
			{
			methodTimer.Stop();
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
			}
        }
#endregion

#region Background Payment Terms Loading
        /// <summary>
        /// Unlike the cost-center, client and payee workers, this has no ReloadRequired check, so
        /// payment terms are loaded on every run.
        /// </summary>
        private void bgLoadPaymentTerms_DoWork(object sender, DoWorkEventArgs e)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
			Stopwatch methodTimer = Stopwatch.StartNew();
			try
			{
            Abstracts.General.ErrorHelperABS _helper;

            _helper = GetNewThreadHelper();

            _invoiceEntry.LoadPaymentTerms(_helper);

            e.Result = _helper ;
			}
			catch (Exception ex)
			{
				LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
				throw;
			}
			 finally
			{
			methodTimer.Stop();
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
			}
        }

        /// <summary>
        /// Same completion pattern as cost centers, with a single target control, ucInfo.
        /// </summary>
        private void bgLoadPaymentTerms_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
			Stopwatch methodTimer = Stopwatch.StartNew();
			try
			{
            string msg;
            Abstracts.General.ErrorHelperABS _helper;

            try
            {
                msg = "";
                _helper = (Abstracts.General.ErrorHelperABS)e.Result;

                if (!_helper.SomethingWrong)
                {
                    // This is reached only when the background load reported no problem. A failure
                    // here is recorded on the helper, logged and shown to the user.
                    if (!ucInfo.LoadPaymentTerms(_invoiceEntry.PaymentTerms, ref msg))
                    {
                        _helper.Message = msg;
                        _helper.FunctionName = "ucInfo.LoadPaymentTerms";
                        _helper.SomethingWrong = true;
                        _WeHaveAProblem = true;
                        LogError(_helper.Message, "bgLoadPaymentTerms");
                        XtraMessageBox.Show("An error occurred while loading the Payment Terms.", "Load AP Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }
                }
                else
                {
                    // The background failure path reports with the same log name and message text
                    // as the control failure path above.
                    _WeHaveAProblem = true;
                    LogError(_helper.Message, "bgLoadPaymentTerms");
                    XtraMessageBox.Show("An error occurred while loading the Payment Terms.", "Load AP Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
            finally
            {
                // Set in finally before FinishLoading, so a failed or throwing payment-terms load
                // still counts as finished.
                _PaymentTermsLoaded = true;
                FinishLoading();
            }
			}
			catch (Exception ex)
			{
				LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
				throw;
			}
			 finally
			{
			methodTimer.Stop();
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
			}
        }

#endregion

#region Background Clients Loading
        /// <summary>
        /// Same pattern as the cost-center worker, guarded by the "Clients" reload check; the
        /// helper is returned whether or not a reload ran.
        /// </summary>
        private void bgLoadClients_DoWork(object sender, DoWorkEventArgs e)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
			Stopwatch methodTimer = Stopwatch.StartNew();
			try
			{
            Abstracts.General.ErrorHelperABS _helper;

            _helper = GetNewThreadHelper();

            if (_invoiceEntry.ReloadRequired("Clients"))
            {
                _invoiceEntry.LoadClients(_helper);
            }

            e.Result = _helper;
			}
			catch (Exception ex)
			{
				LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
				throw;
			}
			 finally
			{
			methodTimer.Stop();
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
			}
        }

        private void bgLoadClients_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
			Stopwatch methodTimer = Stopwatch.StartNew();
			try
			{
            string msg;
            Abstracts.General.ErrorHelperABS _helper;

            try
            {
                msg = "";
                _helper = (Abstracts.General.ErrorHelperABS)e.Result;

                // Only a clean background result reaches the client list load into ucInfo.
                if (!_helper.SomethingWrong)
                {
                    if (!ucInfo.LoadClients(_invoiceEntry.Clients, ref msg))
                    {
                        _helper.Message = msg;
                        _helper.FunctionName = "ucInfo.LoadClients";
                        _helper.SomethingWrong = true;

                        // This failure is logged immediately under the given name.
                        LogError(_helper.Message, "bgLoadAccounts");
                    }
                }
                else
                {
                    // A background failure is logged under bgLoadClients, shown to the user and
                    // marks the form as having a problem.
                    _WeHaveAProblem = true;
                    LogError(_helper.Message, "bgLoadClients");
                    XtraMessageBox.Show("An error occurred while loading the Clients.", "Load AP Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
            finally
            {
                // Set in finally before FinishLoading, so FinishLoading sees the clients load as
                // finished on every path.
                _ClientsLoaded = true ;
                FinishLoading() ;

            }
			}
			catch (Exception ex)
			{
				LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
				throw;
			}
			 finally
			{
			methodTimer.Stop();
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
			}
        }
#endregion

#region Background Payees Loading
        private void bgLoadPayees_DoWork(object sender, DoWorkEventArgs e)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
			Stopwatch methodTimer = Stopwatch.StartNew();
			try
			{
            Abstracts.General.ErrorHelperABS _helper ;
            bool IncludeAddressFromHistory;

            _helper = GetNewThreadHelper();

            // Payees are reloaded only when ReloadRequired("Payees") says so; otherwise the helper
            // goes back untouched.
            if (_invoiceEntry.ReloadRequired("Payees"))
            {
                // Whether payee entries include an address from history comes from the form's
                // invoice options. It defaults to false when either _FormSettings or its
                // InvoiceOptions is null, e.g. with no settings loaded the call becomes
                // LoadPayees(_helper, false).
                IncludeAddressFromHistory = false; 
                if (null != _FormSettings)
                {
                    if (null != _FormSettings.InvoiceOptions)
                    { 
                        IncludeAddressFromHistory = _FormSettings.InvoiceOptions.VendorAddressInVendorDropDown; 
                    }                     
                }

                _invoiceEntry.LoadPayees(_helper, IncludeAddressFromHistory);
            }

            e.Result = _helper;
			}
			catch (Exception ex)
			{
				LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
				throw;
			}
			 finally
			{
			methodTimer.Stop();
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
			}
        }

        /// <summary>
        /// Same completion pattern as payment terms, filling ucInfo from _invoiceEntry.Payees.
        /// </summary>
        private void bgLoadPayees_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
			Stopwatch methodTimer = Stopwatch.StartNew();
			try
			{
            string msg;
            Abstracts.General.ErrorHelperABS _helper;

            try
            {
                msg = "";
                _helper = (Abstracts.General.ErrorHelperABS)e.Result;

                // A control failure and a background failure end the same way: logged under
                // bgLoadPayees, one message box, and _WeHaveAProblem set.
                if (!_helper.SomethingWrong)
                {
                    if (!ucInfo.LoadPayees(_invoiceEntry.Payees, ref msg))
                    {
                        _helper.Message = msg;
                        _helper.FunctionName = "ucInfo.LoadPayees";
                        _helper.SomethingWrong = true;
                        _WeHaveAProblem = true;
                        LogError(_helper.Message, "bgLoadPayees");
                        XtraMessageBox.Show("An error occurred while loading the Payees.", "Load AP Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }
                }
                else
                {
                    _WeHaveAProblem = true;
                    LogError(_helper.Message, "bgLoadPayees");
                    XtraMessageBox.Show("An error occurred while loading the Payees.", "Load AP Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }

            }
            finally
            {
                // Set in finally before FinishLoading, so the payees load counts as done even
                // after a failure.
                _PayeesLoaded = true;
                FinishLoading();
            }
			}
			catch (Exception ex)
			{
				LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
				throw;
			}
			 finally
			{
			methodTimer.Stop();
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
			}
        }
#endregion

#region Background Payment Types Info Loading
        /// <summary>
        /// No ReloadRequired check: the payment-type info depends on the payee currently selected
        /// in ucInfo and on GetSelectedClientID, both read at the moment the worker runs.
        /// </summary>
        private void bgLoadPaymentTypeInfo_DoWork(object sender, DoWorkEventArgs e)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
			Stopwatch methodTimer = Stopwatch.StartNew();
			try
			{
            Abstracts.General.ErrorHelperABS _helper;
            Abstracts.AP.APPayeeAbs _selectedPayee;


            _helper = GetNewThreadHelper();

            _selectedPayee = ucInfo.SelectedPayee;
            _invoiceEntry.LoadPaymentTypeInfo(_selectedPayee, _helper, GetSelectedClientID());

            e.Result = _helper;
			}
			catch (Exception ex)
			{
				LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
				throw;
			}
			 finally
			{
			methodTimer.Stop();
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
			}
        }

        private void bgLoadPaymentTypeInfo_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
			Stopwatch methodTimer = Stopwatch.StartNew();
			try
			{
            string msg;
            Abstracts.General.ErrorHelperABS _helper;

            try
            {
                msg = "";
                _helper = (Abstracts.General.ErrorHelperABS)e.Result;

                // The && short-circuits, so LoadPaymentTypes is called only when the background
                // load was clean; a background failure never touches the control, and either
                // failure ends in the single check below.
                if ((!_helper.SomethingWrong) && (!ucInfo.LoadPaymentTypes(_invoiceEntry.PaymentTypes, ref msg)))
                {
                    _helper.Message = msg;
                    _helper.FunctionName = "ucInfo.LoadPaymentTypeInfo";
                    _helper.SomethingWrong = true;
                }

                // Reached by a background failure or a control failure alike, so the user sees one
                // message for this load.
                if (_helper.SomethingWrong)
                {
                    LogError(_helper.Message, "bgLoadPaymentTypeInfo");
                    XtraMessageBox.Show("An error occurred while loading the Payment Types.", "Load AP Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }

            }
            finally
            {
                // Set in finally before FinishLoading, whatever the outcome of the payment-type
                // load.
                _PaymentTypeInfoLoaded = true ;
                FinishLoading();
            }
			}
			catch (Exception ex)
			{
				LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
				throw;
			}
			 finally
			{
			methodTimer.Stop();
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
			}
        }
#endregion

#region Background Notes Loading
        /// <summary>
        /// Prepares and loads the notes control itself off the UI thread, for this invoice's ID
        /// with the connection's user ID and display name. Nothing is put in e.Result, and the
        /// completion handler doesn't read it.
        /// </summary>
        private void bgLoadNotes_DoWork(object sender, DoWorkEventArgs e)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
			Stopwatch methodTimer = Stopwatch.StartNew();
			try
			{

            ucNotes.PrepControl_NoData(ObjectTypes.APInvoice, _invoiceEntry.Invoice.InvoiceID, NoteTypes.APInvoice, _invoiceEntry.APConn.UserID, _invoiceEntry.APConn.DisplayName);
            ucNotes.LoadNotes();
			}
			catch (Exception ex)
			{
				LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
				throw;
			}
			 finally
			{
			methodTimer.Stop();
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
			}
        }

        private void bgLoadNotes_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
			Stopwatch methodTimer = Stopwatch.StartNew();
			try
			{
            try
            {
                // Completes the notes control in the completion handler. Any exception from it is
                // caught, logged, shown and flagged instead of being rethrown, and then the flag
                // and FinishLoading still run.
                ucNotes.LoadControl_NoData();
            }
            catch (Exception ex)
            {
                LogError(ex, "bgLoadNotes");
                XtraMessageBox.Show("An error occurred while loading Notes.", "Load AP Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
                _WeHaveAProblem = true;
            }
            finally
            {
                // Set in finally before FinishLoading, so the notes load counts as finished even
                // when LoadControl_NoData threw.
                _NotesLoaded = true;
                FinishLoading() ;
            }
			}
			catch (Exception ex)
			{
				LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
				throw;
			}
			 finally
			{
			methodTimer.Stop();
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
			}
        }
#endregion
#region Background Documents Loading
        /// <summary>
        /// Loads the documents for this invoice's ID and the AP connection into ucDocuments off the
        /// UI thread, passing the APInvoice object type as an int; like notes, it sets no e.Result.
        /// </summary>
        private void bgLoadDocuments_DoWork(object sender, DoWorkEventArgs e)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
			Stopwatch methodTimer = Stopwatch.StartNew();
			try
			{
            ucDocuments.LoadDocuments((int)ObjectTypes.APInvoice, _invoiceEntry.Invoice.InvoiceID, _invoiceEntry.APConn);
			}
			catch (Exception ex)
			{
				LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
				throw;
			}
			 finally
			{
			methodTimer.Stop();
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
			}
        }

        private void bgLoadDocuments_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
			Stopwatch methodTimer = Stopwatch.StartNew();
			try
			{
            try
            {
                // Any exception from completing the documents control is caught, logged, shown and
                // flagged here, so it doesn't reach the outer fault logging.
                ucDocuments.LoadControl_NoData();
            }
            catch (Exception ex)
            {
                LogError(ex, "bgLoadDocuments");
                XtraMessageBox.Show("An error occurred while loading Documents.", "Load AP Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
                _WeHaveAProblem = true;
            }
            finally
            {
                // Set in finally before FinishLoading, so this is counted as finished whether or
                // not LoadControl_NoData threw.
                _DocumentsLoaded = true;
                FinishLoading();
            }
			}
			catch (Exception ex)
			{
				LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
				throw;
			}
			 finally
			{
			methodTimer.Stop();
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry");
			}
        }
#endregion
    }
}
