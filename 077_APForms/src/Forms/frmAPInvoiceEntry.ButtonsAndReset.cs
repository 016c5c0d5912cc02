/*
 * Handles the invoice entry form's toolbar and ribbon actions: memorizing an invoice as recurring,
 * starting a new invoice, saving, moving to the next invoice and closing, plus the reset that
 * reloads the form for a blank invoice. The work runs through the shared `_invoiceEntry` object,
 * which holds the current invoice and does validation, saving and recurrence storage. The
 * approval-mode handlers set `_skipInvoiceComparison` and `_OpeningAnotherFormFromThisOne` before
 * the form closes. Each method uses the same timing wrapper: `MethodTimeLogger.Enter`, a
 * stopwatch, `Fault` plus rethrow on an exception, and the elapsed time logged in `finally`.
 */
#region Usings

using System;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Abstracts.General;
using APApplicationLayer;
using APEmptyClasses;
using APStatic;
using APStatic.Enums;
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using Caliber.Exceptions;
using ErrorReporting;
using static AlmeVo.Enums;
using EventFactory;
using LoggingService;

#endregion

namespace APForms.Forms
{
    public partial class frmAPInvoiceEntry : XtraForm
    {

        #region Event Handlers

        /// <summary>
        /// Memorizing needs a saved invoice. When `InvoiceID` is 0, the user is asked to save, and
        /// the invoice is validated and saved before the recurrence dialog opens. After OK in the
        /// dialog, the recurrence is saved against the invoice ID and the invoice is marked
        /// recurring.
        /// </summary>
        private void bbiMemorizeInvoice_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Passed to `LogError` so the error record names this handler.
            const string methodName = "bbiMemorizeInvoice_ItemClick";
            // Logs entry with the sender and event arguments under the "AP.New Invoice Entry"
            // category; the stopwatch below times the call for the log in `finally`.
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            Stopwatch _stopwatch = Stopwatch.StartNew();

            try
            {
                //Make sure the user can memorize the invoice.  It needs to be saved first.
                if (_invoiceEntry.Invoice.InvoiceID == 0)
                {
                    // Any answer other than Yes ends the handler, with nothing saved or memorized.
                    if (XtraMessageBox.Show("You must save the invoice before memorizing it. Do you want to save it now?", "AP Invoice Save", MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes) return;
                    Save();

                    //Make sure the invoice is valid.
                    ValidationError[] errors = _invoiceEntry.InvoiceValidationErrors(_invoiceEntry.Invoice, ValidationErrorSeverity.ProcessingErrors, InvoiceValidationState.Full);

                    // Errors whose `AllowOverride()` is true do not block. Only an error that
                    // cannot be overridden stops memorizing.
                    if (errors.Any(er => !er.AllowOverride()))
                    {
                        // Only the first error that cannot be overridden is shown.
                        XtraMessageBox.Show(errors.First(er => !er.AllowOverride()).Message, "Invoice Not Valid", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }

                    //Try to save the invoice.
                    try { SaveInvoice(InvoiceValidationState.Full, false); }
                    catch (UserCanceledException) { return; }
                    catch (Exception ex)
                    {
                        // The failure is logged with the user ID from the connection, shown to the
                        // user, and then memorizing stops.
                        new Functions().LogError(ex, methodName, _invoiceEntry.APConn.UserID);
                        XtraMessageBox.Show(ex.Message);
                        return;
                    }
                }

                //Do first look here if we are editing a memorized invoice
                Abstracts.AP.Recurrence.RecurrenceABS _invRecur;
                // `recurrenceDialog` is assigned on every branch below before `ShowDialog` is
                // called.
                frmRecurringInvoiceConfig recurrenceDialog;
                // For an invoice already marked recurring, its stored recurrence is fetched to
                // prefill the dialog. If none is found, or the invoice is not recurring, the
                // dialog opens with only the recurrence categories.
                if (_invoiceEntry.Invoice.Recurring)
                {
                    _invRecur = _invoiceEntry.Recurrence(_invoiceEntry.Invoice.InvoiceID);

                    //Fill dialog with the invoice recurrence
                    if (_invRecur != null)
                        recurrenceDialog = new frmRecurringInvoiceConfig(_invRecur, _invoiceEntry.RecurrenceCatagories());
                    else
                        recurrenceDialog = new frmRecurringInvoiceConfig(_invoiceEntry.RecurrenceCatagories());
                }
                else
                    recurrenceDialog = new frmRecurringInvoiceConfig(_invoiceEntry.RecurrenceCatagories());

                // Any result other than OK leaves the invoice and its recurrence unchanged.
                if (recurrenceDialog.ShowDialog() == DialogResult.OK)
                {
                    // The dialog's recurrence is linked to the current invoice by ID before it is
                    // saved.
                    _invRecur = recurrenceDialog.Recurrence;
                    _invRecur.InvoiceID = _invoiceEntry.Invoice.InvoiceID;

                    // `Recurring` is set only after `SaveRecurrence` returns. If the save throws,
                    // the flag keeps its old value and the error is shown rather than rethrown.
                    try
                    {
                        _invoiceEntry.SaveRecurrence(_invRecur);

                        //Update Invoice
                        _invoiceEntry.Invoice.Recurring = true;
                        XtraMessageBox.Show("Invoice memorized", "Memorized", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                    catch (Exception ex)
                    {
                        XtraMessageBox.Show(ex.Message, "Error Memorizing Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }
                }

            }
            catch (Exception ex)
            {
                // `throw;` rethrows the same exception after logging, so the caller still sees the
                // failure.
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                // Runs on success, on every early return and on exceptions, so each call logs its
                // elapsed milliseconds.
                _stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        private void ucLineItems_TabRaisedEvent(object sender, EventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            Stopwatch _stopwatch = Stopwatch.StartNew();

            try
            {


            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                _stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Before the layout tab page changes, any selectors that `ucInfo` has open are closed.
        /// </summary>
        private void lcgTabs_SelectedPageChanging(object sender, DevExpress.XtraLayout.LayoutTabPageChangingEventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            Stopwatch _stopwatch = Stopwatch.StartNew();

            try
            {
                ucInfo.CloseSelectors();
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                _stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Puts the form back into the state for a new invoice. The loaded flags are cleared and
        /// `_invoiceID` is set to 0 before `LoadInvoice` and `LoadControls` run. Defaults are then
        /// applied: an Employee payee type, today's dates and the control selections.
        /// </summary>
        private void ResetForm()
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            Stopwatch _stopwatch = Stopwatch.StartNew();

            try
            {
                _FinalLoadingFinished = false;
                _AccountsLoaded = false;
                _CostCentersLoaded = false;
                _PaymentTermsLoaded = false;
                _ClientsLoaded = false;
                _PayeesLoaded = false;
                _PaymentTypeInfoLoaded = false;
                _ActionsLoaded = false;
                _NotesLoaded = false;
                _DocumentsLoaded = false;

                //No Invoice
                _invoiceID = 0;

                // One helper instance is shared by both `Select...ControlValues` calls below.
                ErrorHelperABS _helper = new ErrorHelperABS();
                GetSelectedClientID();
                LoadInvoice();
                // Set after `LoadInvoice` and before `LoadControls`, giving the new invoice an
                // Employee payee type.
                _invoiceEntry.Invoice.InvoiceDetails.PayeeType = ObjectTypes.Employee;
                LoadControls();

                SelectUCInfoControlValues(_helper);

                // `_none` is passed by ref to `LoadDates`. Its value is not read afterwards.
                string _none = string.Empty;
                ucInfo.LoadDates(DateTime.Now, DateTime.Now, _invoiceEntry.APConn.UserID, ref _none);
                // The payment date is set to today through the thread-safe selector.
                ucInfo.SelectPaymentDate_THREADSAFE(DateTime.Now);

                SelectLineItemControlValues(_helper);
                // The progress panel is closed as the last step of a successful reset.
                CloseProgressPanel();
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                _stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Starts a new invoice, first offering to save changes. Cancel keeps the current invoice.
        /// Yes saves it, and a failed save shows the error and keeps the invoice so the edits are
        /// not lost. No discards the changes.
        /// </summary>
        private void rbtnNewInvoice_ItemClick(object sender, ItemClickEventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            Stopwatch _stopwatch = Stopwatch.StartNew();

            try
            {
                //If the user has made changes, create a new invoice with the changes
                if (_invoiceEntry.HasInvoiceChanged())
                {
                    DialogResult _msgResult = XtraMessageBox.Show("You have made unsaved changes, would you like to save your changes?", "Caliber", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);
                    if (_msgResult == DialogResult.Cancel) return;
                    if (_msgResult == DialogResult.Yes)
                    {
                        //Try to save the invoice.
                        try { SaveInvoice(InvoiceValidationState.Full, false); }
                        catch (Exception ex)
                        {
                            XtraMessageBox.Show(ex.Message, "Error Saving Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
                            return;
                        }
                    }
                }

                // Reached when nothing changed, when the user chose No, or when the save
                // succeeded.
                ResetForm();
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                _stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Returns the selected client's ID, or 0 when no client is selected in `ucInfo`.
        /// </summary>
        private int GetSelectedClientID()
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            Stopwatch _stopwatch = Stopwatch.StartNew();

            try
            {
                int _ClientID = 0;
                if (ucInfo.SelectedClient != null) _ClientID = ucInfo.SelectedClient.ClientID;
                return _ClientID;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                _stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Only warns about a duplicate invoice number for the client, payee and payee type; it
        /// does not block the user from continuing.
        /// </summary>
        private void IsInvoiceNumberDuplicate(int iClientID, int iPayeeID, ObjectTypes ePayeeType, string sInvoiceNumber)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { iClientID, iPayeeID, ePayeeType, sInvoiceNumber }, false);
            Stopwatch _stopwatch = Stopwatch.StartNew();

            try
            {
                // Errors from the duplicate check are shown and swallowed here, so they never
                // reach the outer `Fault` logging or rethrow.
                try
                {
                    // A fresh helper from `GetNewThreadHelper` is passed to the duplicate check.
                    ErrorHelperABS _helper = GetNewThreadHelper();
                    if (_invoiceEntry.IsInvoiceNumberDuplicate(iClientID, iPayeeID, ePayeeType, sInvoiceNumber, _helper))
                    {
                        XtraMessageBox.Show("The specified Invoice Number already exists for the selected Client and Payee." +
                            Environment.NewLine + "You may continue with this invoice number, but it will be a duplicate.", "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    }
                }
                catch (Exception ex)
                {
                    XtraMessageBox.Show(ex.Message, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                _stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        #endregion

        /// <summary>
        /// Saves with `SaveAndClose(true)`. In approval mode it also closes this form and raises
        /// the event that opens the next invoice for this image viewer. Outside approval mode only
        /// the save runs.
        /// </summary>
        private void bbiSaveNewNext_Click(object sender, EventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            Stopwatch _stopwatch = Stopwatch.StartNew();

            try
            {
                // In approval mode the invoice comparison is marked to be skipped before saving.
                if (_ApprovalMode)
                    _skipInvoiceComparison = true;

                // Set before `SaveAndClose` so the flag is already in place during the save and
                // close.
                _OpeningAnotherFormFromThisOne = true;
                SaveAndClose(true);

                if (_ApprovalMode)
                {
                    // The form is closed before the next-invoice event is raised.
                    this.Close();
                    EventFactory.Factory.RaiseNewAPOpenNextInvoiceForm(_myImageViewerGuid);
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                _stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Moves to the next invoice without saving. Both flags are set before `Close`, and then
        /// the next-invoice event is raised with this form's image viewer GUID.
        /// </summary>
        private void bbiNext_Click(object sender, EventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            Stopwatch _stopwatch = Stopwatch.StartNew();

            try
            {
                _skipInvoiceComparison = true;
                _OpeningAnotherFormFromThisOne = true;
                this.Close();
                EventFactory.Factory.RaiseNewAPOpenNextInvoiceForm(_myImageViewerGuid);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                _stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Saves through `SaveAndClose(false)`, the variant that does not open another form.
        /// </summary>
        private void bbiSave_Click(object sender, EventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            Stopwatch _stopwatch = Stopwatch.StartNew();

            try
            {
                SaveAndClose(false);
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                _stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Closes the form directly; no save is done in this handler.
        /// </summary>
        private void bbiClose_Click(object sender, EventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            Stopwatch _stopwatch = Stopwatch.StartNew();

            try
            {
                this.Close();
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                _stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Disposes the component container, when there is one, during managed disposal, then lets
        /// the base form release its own resources.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
