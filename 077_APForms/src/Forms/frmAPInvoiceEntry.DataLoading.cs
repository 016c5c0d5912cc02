/*
 * Starts and coordinates the loading of the invoice-entry form's lookup data, the invoice itself
 * and the final set-up of its controls. Most Load methods only start a background worker.
 * FinishLoading does its main work only once AreWeFinishedLoading sees all nine loaded flags true,
 * and the _FinalLoadingFinished flag keeps the client and invoice set-up to a single run. The
 * Manually variants load cost centers or payees on the calling thread and push them into ucInfo
 * and ucLineItems, recording failures on an ErrorHelperABS rather than throwing. Every method uses
 * the same wrapper: log entry, time the body, log and rethrow any exception, and log the elapsed
 * milliseconds in finally.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Windows.Forms;
using APApplicationLayer;
using Abstracts.AP;
using APStatic.Enums;
using APUtilities;
using APFunctions;
using Abstracts.General;
using DevExpress.XtraEditors;
using KeyPressEventArgs = System.Windows.Forms.KeyPressEventArgs;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid;
using Abstracts;
using APStatic;
using APEmptyClasses;

namespace APForms.Forms
{
    public partial class frmAPInvoiceEntry : XtraForm
    {
        /// <summary>
        /// Acts as the gate for FinishLoading. It is true only when every one of the nine loaded
        /// flags is set, so a single lookup that has not finished keeps the final set-up from
        /// running.
        /// </summary>
        private bool AreWeFinishedLoading()
        {
            // The stopwatch started here is stopped and logged in the finally block, so a timing
            // is recorded even when the body throws.
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            var watch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                return _AccountsLoaded && _CostCentersLoaded && _PaymentTermsLoaded && _ClientsLoaded && _PayeesLoaded && _PaymentTypeInfoLoaded && _ActionsLoaded && _NotesLoaded && _DocumentsLoaded;
            }
            catch(Exception x)
            {
                // The bare throw rethrows with the original stack trace after the fault is logged,
                // so callers still see the exception.
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), x);
                throw;
            }
            finally
            {
                watch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry");                                                        
            }
        }

        /// <summary>
        /// Safe to call repeatedly, for example after each lookup finishes. Until all data is
        /// loaded it only refreshes the role-based button states at the end.
        /// </summary>
        private void FinishLoading()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            var watch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                if (AreWeFinishedLoading())
                {
                    // When _WeHaveAProblem is set, the client and invoice set-up is skipped, but
                    // the caption, control finalisation and progress-panel steps below still run.
                    // Because the _FinalLoadingFinished guard sits inside this branch, those later
                    // steps run again on every call.
                    if (!_WeHaveAProblem)
                    {
                        // On a second call after a successful set-up, this return leaves the
                        // method at once. The later steps and EnableControlsUsingRoleProperties
                        // are not repeated, though the finally block still logs.
                        if (_FinalLoadingFinished)
                            return;

                        // The flag is set before any of the work, so a call made while this set-up
                        // is running returns at the guard instead of starting it again.
                        _FinalLoadingFinished = true;
                        // Collects errors from the two Select calls below, so a failure is
                        // reported in one message box instead of stopping the set-up.
                        ErrorHelperABS helper = GetNewThreadHelper();
                        // Line items receive the application layer before any values are selected,
                        // so the selection below can work against the loaded invoice data.
                        ucLineItems.LoadApplicationLayer(_invoiceEntry);

                        //Load Client
                        ucInfo.SetSelectedClient_THREADSAFE(_PreviousClientID);
                        // With no invoice loaded there are no details to show, so the control
                        // selection is skipped.
                        if (_invoiceEntry.Invoice != null)
                        {
                            ucInfo.LoadInvoiceDetails(_invoiceEntry.Invoice.InvoiceDetails);
                            ucLineItems.Refresh();

                            // Values are selected only for a saved invoice or one that already has
                            // a client. For example, a new invoice with InvoiceID 0 and ClientID 0
                            // skips both Select calls and keeps the controls' defaults.
                            if (_invoiceEntry.Invoice.InvoiceID > 0 || _invoiceEntry.Invoice.ClientID > 0)
                            {
                                SelectUCInfoControlValues(helper);
                                SelectLineItemControlValues(helper);

                                if (helper.SomethingWrong)
                                {
                                    // While the form is closing the error is not shown, and the
                                    // return also skips the finishing steps below, since the
                                    // controls are going away.
                                    if (_formClosing)
                                        return;
                                    else
                                        XtraMessageBox.Show(helper.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                                }
                            }
                        }
                    }

                    // Only a value of exactly true shows the memorized style. Any other value
                    // falls to the plain Memorize caption and icon.
                    if(_invoiceEntry.Invoice.Recurring == true)
                    {
                        bbiMemorizeInvoice.ImageUri.Uri = "ExportFile;Colored";
                        bbiMemorizeInvoice.Caption = "Memorized Invoice";
                    }
                    else
                    {
                        bbiMemorizeInvoice.ImageUri.Uri = "Copy";
                        bbiMemorizeInvoice.Caption = "Memorize";
                    }

                    // These finishing steps run after the invoice values are in place. Loading is
                    // cleared on the line items, the progress panel is closed, checkbox events are
                    // added, and then the status and workflow displays are refreshed.
                    ucInfo.FinalizeControls();
                    ucLineItems.Loading = false;
                    CloseProgressPanel();
                    AddEventToCheckBoxes(this);
                    UpdateStatusLabel();
                    UpdateWorkflowDisplay();
                }

                // Runs on every call, even before loading is complete, so the buttons reflect
                // whatever invoice state exists at that moment.
                EnableControlsUsingRoleProperties();
            }
            catch (Exception x)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), x);
                throw;
            }
            finally
            {
                watch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry");                                                                            
            }
        }

        /// <summary>
        /// Sets the enabled state of the Void, Make a Payment, status and Payment Viewer controls
        /// from the user's role rights combined with the invoice's current state. It reads the
        /// invoice and its details directly.
        /// </summary>
        private void EnableControlsUsingRoleProperties()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            var watch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                // Voiding needs the role right, a known status that is not already voided, and a
                // saved invoice. An unsaved invoice with InvoiceID 0 cannot be voided.
                rbtnVoidInvoice.Enabled = _invoiceEntry.APConn.RoleProperties.Allowed("Void Invoices") && _invoiceEntry.Invoice.InvoiceDetails.Status != null && !_invoiceEntry.Invoice.InvoiceDetails.Status.Voided && _invoiceEntry.Invoice.InvoiceID > 0;

                // Payment needs the role right, a non-voided status, an outstanding balance and
                // PaymentButtonEnabled. Absolute values let credits compare the same way. Amount
                // 100 with 40 paid enables it because 40 < 100. With 100 paid it stays off. Amount
                // -100 with -40 paid enables it because 40 < 100. The AmountPaid == 0 clause also
                // enables a zero-amount invoice, where 0 < 0 fails.
                rbtnMakeAPayment.Enabled = _invoiceEntry.APConn.RoleProperties.Allowed("Pay Invoices") && _invoiceEntry.Invoice.InvoiceDetails.Status != null && !_invoiceEntry.Invoice.InvoiceDetails.Status.Voided && (Math.Abs(_invoiceEntry.Invoice.InvoiceDetails.AmountPaid) < Math.Abs(_invoiceEntry.Invoice.InvoiceDetails.Amount) || _invoiceEntry.Invoice.InvoiceDetails.AmountPaid == 0.00M) && PaymentButtonEnabled();
                // The reject and hold rights are passed separately, so ucInfo can enable each
                // status control on its own.
                ucInfo.EnableStatusControls(_invoiceEntry.APConn.RoleProperties.Allowed("Reject Invoices"), _invoiceEntry.APConn.RoleProperties.Allowed("Place Invoices on Hold"));
                rbtnPaymentViewer.Enabled = InvoiceHasPaymentOrAction();
              
            }
            catch (Exception x)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), x);
                throw;
            }
            finally
            {
                watch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry");                                                                            
            }
        }

        /// <summary>
        /// Reports whether the invoice has any payment history. It returns false as soon as the
        /// entry, the invoice or its action list is null, so a null action list gives false even
        /// when Payments holds entries.
        /// </summary>
        public bool InvoiceHasPaymentOrAction()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            var watch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                if (_invoiceEntry == null)
                    return false;

                if (_invoiceEntry.Invoice == null)
                    return false;

                if (_invoiceEntry.Invoice.Actions == null)
                    return false;

                // Any single Payment_Created action in the workflow history is enough to return
                // true.
                if (_invoiceEntry.Invoice.Actions.FindAll(f => f.ActionType == APEnums.WorkFlowActionTypes.Payment_Created) .Count > 0)
                    return true;

                // Without such an action, any loaded payment record also counts, and a null
                // Payments list falls through to false.
                if (_invoiceEntry.Payments != null)
                    if (_invoiceEntry.Payments.Count > 0)
                        return true;

                return false;
            }
            catch (Exception x)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), x);
                throw;
            }
            finally
            {
                watch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry");                                                                            
            }
        }

        /// <summary>
        /// Loads the invoice identified by _invoiceID through the application layer. The inner
        /// catch passes the exception on unchanged, so the outer catch logs it as a fault before
        /// rethrowing.
        /// </summary>
        private void LoadInvoice()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            var watch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                try
                {
                    _invoiceEntry.LoadInvoice(_invoiceID);
                }
                catch
                {
                    throw;
                }
            }
            catch (Exception x)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), x);
                throw;
            }
            finally
            {
                watch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry");                                                                            
            }
        }
        /// <summary>
        /// Overload that hands an already-built invoice object to the application layer instead of
        /// loading by ID. The object is also passed to the entry log.
        /// </summary>
        private void LoadInvoice(APInvoiceAbs oInvoice)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oInvoice }, false);
            var watch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                try
                {
                    _invoiceEntry.LoadInvoice(oInvoice);
                }
                catch
                {
                    throw;
                }
            }
            catch (Exception x)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), x);
                throw;
            }
            finally
            {
                watch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry");                                                                            
            }
        }

        /// <summary>
        /// Fills the payee types in ucInfo synchronously. The message filled by reference is not
        /// read afterwards, so only exceptions reach the caller.
        /// </summary>
        private void LoadPayeeTypes()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            var watch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                string message = "";
                ucInfo.LoadPayeeTypes(ref message);
            }
            catch (Exception x)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), x);
                throw;
            }
            finally
            {
                watch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry");                                                                            
            }
        }
        /// <summary>
        /// Only starts the actions worker and returns, so the logged time covers the start alone.
        /// BackgroundWorker.RunWorkerAsync throws InvalidOperationException if that worker is still
        /// busy.
        /// </summary>
        private void LoadActions()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            var watch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                bgLoadActions.RunWorkerAsync();

            }
            catch (Exception x)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), x);
                throw;
            }
            finally
            {
                watch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry");                                                                            
            }
        }

        /// <summary>
        /// Starts the accounts worker without waiting. Like the other worker starters below, it
        /// throws if the same worker is already running.
        /// </summary>
        private void LoadAccounts()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            var watch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                bgLoadAccounts.RunWorkerAsync();
            }
            catch (Exception x)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), x);
                throw;
            }
            finally
            {
                watch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry");                                                                            
            }
        }

        /// <summary>
        /// Starts the notes worker and returns at once.
        /// </summary>
        private void LoadNotes()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            var watch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                bgLoadNotes.RunWorkerAsync();
            }
            catch (Exception x)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), x);
                throw;
            }
            finally
            {
                watch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry");                                                                            
            }
        }

        /// <summary>
        /// Starts the documents worker and returns at once.
        /// </summary>
        private void LoadDocuments()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            var watch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                bgLoadDocuments.RunWorkerAsync();
            }
            catch (Exception x)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), x);
                throw;
            }
            finally
            {
                watch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry");                                                                            
            }
        }

        /// <summary>
        /// Asynchronous counterpart of LoadCostCentersManually: it only starts the cost-center
        /// worker.
        /// </summary>
        private void LoadCostCenters()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            var watch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                bgLoadCostCenters.RunWorkerAsync();
            }
            catch (Exception x)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), x);
                throw;
            }
            finally
            {
                watch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry");                                                                            
            }
        }
        /// <summary>
        /// Loads cost centers on the calling thread into the application layer, then into the
        /// line-item grid and the info panel. Failures are written to the helper, not thrown.
        /// </summary>
        private void LoadCostCentersManually(ErrorHelperABS helper)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { helper }, false);
            var watch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                // A single message variable serves both control loads. If both fail, the helper
                // ends with the second call's message and the name LoadCostCenters - 2.
                string message = "";

                _invoiceEntry.LoadCostCenters(helper);
                // Line items take LineItemCostCenters while ucInfo takes CostCenters, so the two
                // controls can be given different lists.
                if (!ucLineItems.LoadCostCenters(_invoiceEntry.LineItemCostCenters, ref message))
                {
                    helper.Message = message;
                    helper.FunctionName = "LoadCostCenters - 1";
                    helper.SomethingWrong = true;
                }

                if (!ucInfo.LoadCostCenters(_invoiceEntry.CostCenters, ref message))
                {
                    helper.Message = message;
                    helper.FunctionName = "LoadCostCenters - 2";
                    helper.SomethingWrong = true;
                }

            }
            catch (Exception x)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), x);
                throw;
            }
            finally
            {
                watch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry");                                                                            
            }
        }
        /// <summary>
        /// Starts the payment-terms worker and returns at once.
        /// </summary>
        private void LoadPaymentTerms()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            var watch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                bgLoadPaymentTerms.RunWorkerAsync();
            }
            catch (Exception x)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), x);
                throw;
            }
            finally
            {
                watch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry");                                                                            
            }
        }

        /// <summary>
        /// Starts the payees worker and returns at once. LoadPayeesManually is the synchronous path
        /// used for reloads.
        /// </summary>
        private void LoadPayees()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            var watch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                bgLoadPayees.RunWorkerAsync();
            }
            catch (Exception x)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), x);
                throw;
            }
            finally
            {
                watch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry");                                                                            
            }
        }
        /// <summary>
        /// Loads payees on the calling thread and binds them to ucInfo, recording a bind failure on
        /// the helper under the name LoadPayees.
        /// </summary>
        private void LoadPayeesManually(ErrorHelperABS helper)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { helper }, false);
            var watch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                string message = "";
               
                // The filter defaults to false whenever the form settings or their invoice options
                // are null, so a missing setting never blocks the load.
                bool filter = false;
                if (_FormSettings != null)
                    if (_FormSettings.InvoiceOptions != null)
                        filter = _FormSettings.InvoiceOptions.VendorAddressInVendorDropDown;


                // The application layer receives the helper, so a load failure there can be
                // recorded on it before the ucInfo bind.
                _invoiceEntry.LoadPayees(helper,filter);
                if (!ucInfo.LoadPayees(_invoiceEntry.Payees, ref message))
                {
                    helper.Message = message;
                    helper.FunctionName = "LoadPayees";
                    helper.SomethingWrong = true;
                }
            }
            catch (Exception x)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), x);
                throw;
            }
            finally
            {
                watch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry");                                                                            
            }
        }

        /// <summary>
        /// Reloads the payee list on demand. The current vendor is captured first and reselected
        /// afterwards, so the user's choice carries over to the new list.
        /// </summary>
        private void LoadPayeesEventDriven()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            var watch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                APPayeeAbs currentlySelected = ucInfo.SelectedPayee;
                ErrorHelperABS helper = GetNewThreadHelper();
                LoadPayeesManually(helper);
                ucInfo.ReselectVendor(currentlySelected);
                // Any error is shown only after the reselect, so a failed load still attempts to
                // restore the previous vendor.
                if (helper.SomethingWrong)
                    XtraMessageBox.Show(helper.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            catch (Exception x)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), x);
                throw;
            }
            finally
            {
                watch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry");                                                                            
            }
        }


        /// <summary>
        /// Starts the payment-type worker and returns at once.
        /// </summary>
        private void LoadPaymentTypeInfo()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            var watch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                bgLoadPaymentTypeInfo.RunWorkerAsync();
            }
            catch (Exception x)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), x);
                throw;
            }
            finally
            {
                watch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry");                                                                            
            }
        }

        /// <summary>
        /// Any error collected by the helper is shown to the user after the reload.
        /// </summary>
        private void ReloadClientVendorIDs(List<APClientDisplayAbs> lClients)
        {
            // The client list is also recorded in the entry log.
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { lClients }, false);
            var watch = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                // A plain ErrorHelperABS is used here rather than GetNewThreadHelper.
                ErrorHelperABS helper = new ErrorHelperABS();
                // Reuses the invoice entry's connection, so the reload runs against the same data
                // source as the rest of the form.
                new LoadFunctionsBusiness(_invoiceEntry.APConn).ReloadClientVendorIDs(lClients, helper);
                if (helper.SomethingWrong)
                    XtraMessageBox.Show(helper.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            catch (Exception x)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), x);
                throw;
            }
            finally
            {
                watch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "AP.New Invoice Entry");                                                                            
            }
        }
    }
}
