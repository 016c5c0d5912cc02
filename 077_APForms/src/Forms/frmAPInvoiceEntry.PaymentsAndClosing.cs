/*
 * Runs the payment actions and the close-down of the AP invoice entry form. CheckPaymentGuid
 * creates _myPaymentGuid once. That guid is passed to the payment, check-image and payment-history
 * factory events, and APPaymentPosted uses it to pick which posting notices to act on. The ribbon
 * payment handler saves the invoice, rejects a negative net total, saves again for processing and
 * then calls PostPayment. PostPayment routes by payment type and can retry once with validation
 * overridden. FormClosing saves or prompts, stores view settings and detaches every handler, and
 * each method is wrapped in the same MethodTimeLogger timing pattern.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Abstracts;
using Abstracts.AP;
using Abstracts.General;
using APApplicationLayer;
using APForms.UserControls;
using APStatic;
using Caliber.Exceptions;
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using EventFactory;
using LoggingService;
using ErrorReporting;

namespace APForms.Forms
{
    public partial class frmAPInvoiceEntry : XtraForm
    {
        /// <summary>
        /// Assigns a guid only while the field is still empty, so every later call keeps the same
        /// value for the life of the form. The payment and history events raised from this form can
        /// then be matched back to it.
        /// </summary>
        private void CheckPaymentGuid()
        {
            // Logs entry, times the body, logs and rethrows any fault, and in finally logs the
            // elapsed milliseconds even when the body throws. Every method in this file follows
            // the same pattern.
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            Stopwatch stopwatch = Stopwatch.StartNew();
            try
            {
                if (_myPaymentGuid == Guid.Empty)
                {
                    _myPaymentGuid = Guid.NewGuid();
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Handler for Factory.APPaymentPosted, detached in FormClosing. It reacts when this form
        /// has no payment guid yet or when the posting carries this form's guid, and ignores
        /// postings tagged for other forms.
        /// </summary>
        private void APPaymentPosted(Guid gFormGuid, int iGLTransactionID)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { gFormGuid, iGLTransactionID }, false);
            Stopwatch stopwatch = Stopwatch.StartNew();
            try
            {
                if (_myPaymentGuid == Guid.Empty || _myPaymentGuid == gFormGuid)
                {
                    // An invoice id of zero means the invoice was never saved, so there is nothing
                    // to reload.
                    if (_invoiceID > 0)
                    {
                        // The helper is taken before the load and checked after it. Errors it only
                        // records, rather than throws, are turned into an exception so they go
                        // through the same log-and-message path.
                        ErrorHelperABS eh = GetNewThreadHelper();
                        try
                        {
                            _invoiceEntry.LoadInvoice(_invoiceID);
                            ucInfo.LoadInvoiceDetails(_invoiceEntry.Invoice.InvoiceDetails);

                            if (eh.SomethingWrong)
                            {
                                throw new Exception(eh.Message);
                            }
                        }
                        catch (Exception ex)
                        {
                            // The failure is logged and shown but not rethrown, so the code that
                            // raised the posting event is not interrupted.
                            Functions erfx = new Functions();
                            erfx.LogError(ex, "APPaymentPosted", _invoiceEntry.APConn.UserID);
                            XtraMessageBox.Show("Unable to load updated invoice.", "Update Payment", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Opens the make-payment dialog modally on the shared invoice entry and disposes it once
        /// it closes. Unlike the ribbon handler, it makes no guid check, save or negative-total
        /// check first.
        /// </summary>
        private void barBtnMakeAPayment_ItemClick(object sender, ItemClickEventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            Stopwatch stopwatch = Stopwatch.StartNew();
            try
            {
                using (frmAPMakePayment f = new frmAPMakePayment(_invoiceEntry))
                {
                    f.ShowDialog();
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Payment types other than Check and ElectronicFile go to the payment form with override
        /// forced on. A validation failure on those types is therefore rethrown without an override
        /// prompt. Check and ElectronicFile go to check-image creation with the caller's flag
        /// passed through.
        /// </summary>
        private void PostPayment(bool bOverrideValidation)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { bOverrideValidation }, false);
            Stopwatch stopwatch = Stopwatch.StartNew();
            try
            {
                try
                {
                    if (_invoiceEntry.Invoice.InvoiceDetails.PaymentType != APStatic.Enums.PaymentType.Check &&
                        _invoiceEntry.Invoice.InvoiceDetails.PaymentType != APStatic.Enums.PaymentType.ElectronicFile)
                    {
                        bOverrideValidation = true;
                        Factory.RaiseOpenFrmPayment((int)_invoiceEntry.Invoice.InvoiceDetails.PaymentType, _invoiceEntry.Invoice, _myPaymentGuid);
                    }
                    else
                    {
                        Factory.RaiseCreateCheckImage(_invoiceEntry, _invoiceEntry.Invoice, (int)_invoiceEntry.Invoice.InvoiceDetails.PaymentType, _myPaymentGuid, bOverrideValidation);
                    }

                    // Runs only when the raise call returned normally, so a thrown validation
                    // error leaves the payment list unrefreshed in this call.
                    _invoiceEntry.LoadPaymentsForInvoice();
                }
                catch (PaymentValidationException pvEx)
                {
                    // Example: the first call passes false, validation fails, and the override
                    // dialog opens. Yes reruns with true, and a second failure is then rethrown
                    // rather than prompting again, so the user sees at most one dialog. Any answer
                    // other than Yes rethrows the original exception.
                    if (!bOverrideValidation)
                    {
                        using (frmValidationOverride frmvo = new frmValidationOverride(pvEx.ErrorCodes.ToArray(), _invoiceEntry.APConn.RoleProperties))
                        {
                            if (frmvo.ShowDialog() == DialogResult.Yes)
                            {
                                // When the retry succeeds, it refreshes payments itself and this
                                // outer call returns normally.
                                this.PostPayment(true);
                            }
                            else
                            {
                                throw;
                            }
                        }
                    }
                    else
                    {
                        throw;
                    }
                }
                catch
                {
                    throw;
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Order matters: guid, save, negative-total check, save for processing, optional posting,
        /// then status and lock. Any exception skips the rest.
        /// </summary>
        private void rbtnMakeAPayment_ItemClick(object sender, ItemClickEventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            Stopwatch stopwatch = Stopwatch.StartNew();
            try
            {
                // Ensures the guid exists before PostPayment raises events with it, so
                // APPaymentPosted can recognise the resulting notice.
                CheckPaymentGuid();
                try
                {
                    Save();
                    // The net total is the sum of the non-credit line amounts minus the sum of the
                    // vendor-credit amounts. Example: lines of 500 and 200 with a 800 credit give
                    // 700 - 800 = -100, which throws. A net of exactly zero passes.
                    if ((_invoiceEntry.Invoice.LineItems.Where(x => !x.VendorCredit).Sum(y => y.Amount)) - (_invoiceEntry.Invoice.LineItems.Where(x => x.VendorCredit).Sum(y => y.Amount)) < 0)
                    {
                        throw new InvalidPaymentException("Payments cannot be produced for a negative invoice. Negative invoices must be combined with other invoices through the Invoice Viewer in order to produce a payment.");
                    }

                    // Saves with the OkToProcess validation state before posting. A
                    // ValidationException from here is shown below as "Invoice Not Valid".
                    SaveInvoice(APStatic.Enums.InvoiceValidationState.OkToProcess, false);
                    // Posts when the type is neither Check nor ElectronicFile, or when it is one
                    // of them and nothing has been paid. Example: a Check invoice with AmountPaid
                    // 50 skips PostPayment but still updates the status label and locks the
                    // controls.
                    if ((_invoiceEntry.Invoice.InvoiceDetails.PaymentType != APStatic.Enums.PaymentType.ElectronicFile &&
                          _invoiceEntry.Invoice.InvoiceDetails.PaymentType != APStatic.Enums.PaymentType.Check)
                         || ((_invoiceEntry.Invoice.InvoiceDetails.PaymentType == APStatic.Enums.PaymentType.ElectronicFile
                             || _invoiceEntry.Invoice.InvoiceDetails.PaymentType == APStatic.Enums.PaymentType.Check)
                             && _invoiceEntry.Invoice.InvoiceDetails.AmountPaid == 0))
                    {
                        PostPayment(false);
                    }
                    // Reached only when no exception was thrown, so a cancelled or failed payment
                    // leaves the label and lock state as they were.
                    UpdateStatusLabel();
                    LockControls();
                }
                catch (UserCanceledException) { }
                catch (PaymentValidationException) { }
                catch (ValidationException vexc)
                {
                    XtraMessageBox.Show(vexc.Message, "Invoice Not Valid", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                catch (InvalidPaymentException pexc)
                {
                    XtraMessageBox.Show(pexc.Message, "Payment Not Valid", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                catch (Exception exc)
                {
                    // Any other error is logged with the user id and shown, so none of these
                    // escape to the outer timing catch.
                    Functions errFx = new Functions();
                    errFx.LogError(exc, "rbtnMakeAPayment_ItemClick", _invoiceEntry.APConn.UserID);
                    XtraMessageBox.Show(exc.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Copies the payee currently selected in the info control into the invoice details before
        /// raising, so the history form works with that selection.
        /// </summary>
        private void rbtnPaymentViewer_ItemClick(object sender, ItemClickEventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            Stopwatch stopwatch = Stopwatch.StartNew();
            try
            {
                CheckPaymentGuid();
                _invoiceEntry.Invoice.InvoiceDetails.Payee = ucInfo.SelectedPayee;
                bool reload = false;
                // The handler can set reload through the ref parameter. When it does, the invoice
                // is reloaded by id and the status and lock state are refreshed.
                Factory.RaiseOpenFrmPaymentHistory(_invoiceEntry.Invoice, _myPaymentGuid, ref reload);
                if (reload)
                {
                    _invoiceEntry.LoadInvoice(_invoiceID);
                    UpdateStatusLabel();
                    LockControls();
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        private void frmAPInvoiceEntry_FormClosed(object sender, FormClosedEventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            Stopwatch stopwatch = Stopwatch.StartNew();
            try
            {
                // Runs after closing has gone through. A cancelled FormClosing never reaches this
                // dispose.
                ucInvoiceWorkflowContainer.Dispose();
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            Stopwatch stopwatch = Stopwatch.StartNew();
            try
            {
                // Close raises FormClosing, which can cancel it when the user picks Cancel or the
                // save fails.
                this.Close();
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        private void frmAPInvoiceEntry_FormClosing(object sender, FormClosingEventArgs e)
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            Stopwatch stopwatch = Stopwatch.StartNew();
            try
            {
                // Saves first when the invoice has changed. The prompt below appears only when
                // _skipInvoiceComparison is false and HasInvoiceChanged still reports a change
                // after that call.
                if (_invoiceEntry.HasInvoiceChanged())
                {
                    Save();
                }
                if (!_skipInvoiceComparison && _invoiceEntry.HasInvoiceChanged())
                {
                    DialogResult dr = XtraMessageBox.Show("You have made unsaved changes, would you like to save your changes?", "Caliber", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);
                    if (dr == DialogResult.Cancel)
                    {
                        // Returning here keeps the form open and skips saving settings and
                        // detaching handlers, so the next close attempt runs the whole sequence
                        // again.
                        e.Cancel = true;
                        return;
                    }
                    else if (dr == DialogResult.Yes)
                    {
                        try
                        {
                            // Yes saves with only BasicValidation. Any exception shows its message
                            // and cancels the close, so the form is not lost with a failed save.
                            this.SaveInvoice(APStatic.Enums.InvoiceValidationState.BasicValidation, false);
                        }
                        catch (Exception exc)
                        {
                            XtraMessageBox.Show(exc.Message, "Error Saving Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
                            e.Cancel = true;
                            return;
                        }
                    }
                    else if (dr == DialogResult.No)
                    {
                        // No discards the changes, and the workflow container's stage dates are
                        // cleared as part of that.
                        ucInvoiceWorkflowContainer.ClearStageDates();
                    }
                }

                // Set only once closing will go ahead, after every path that can cancel it.
                _formClosing = true;
                this.SaveFormSettings();
                ucLineItems.SaveDataGridViewSettings();
                ucNotes.SaveViewSettings();
                ucDocuments.SaveViewSettings();

                if (!_OpeningAnotherFormFromThisOne)
                {
                    // When no other form is being opened from this one, the image viewer tied to
                    // _myImageViewerGuid is asked to close.
                    Factory.RaiseCloseFrmTiffViewer(_myImageViewerGuid);
                }
                else
                {
                    try
                    {
                        // Otherwise the viewer stays open, and this form detaches from its events.
                        // Errors while detaching are ignored, and the invoice is replaced with an
                        // empty one.
                        Factory.ClosingFrmTiffViewer -= new Factory.ClosingFrmTiffViewerEventHandler(Factory_ClosingFrmTiffViewer);
                        Factory.AttachToInvoice -= new Factory.AttachToInvoiceEventHandler(Factory_AttachToInvoice);
                    }
                    catch { }
                    _invoiceEntry.Invoice = APBusiness.APFactory.GetEmptyInvoice();
                }

                // These are events on the Factory type itself, which holds a reference to this
                // form while they stay attached. Each is removed with the same handler method it
                // was added with, so the closed form stops receiving them.
                Factory.VendorChangesSaved -= new Factory.VendorChangesSavedEventHandler(LoadPayeesEventDriven);
                Factory.VendorChangesSaved -= new Factory.VendorChangesSavedEventHandler(ReloadInvoice);
                Factory.APPaymentPosted -= new Factory.APPaymentPostedEventHandler(APPaymentPosted);

                // Detaches the info control's events from this form's handlers.
                ucInfo.EditMade -= new ucInvoiceInfo.EditMadeEventHandler(EditsMade);
                ucInfo.SelectedClientChanged -= new ucInvoiceInfo.SelectedClientChangedEventHandler(SelectedClientChanged);
                ucInfo.SelectedPayeeTypeChanged -= new ucInvoiceInfo.SelectedPayeeTypeChangedEventHandler(SelectedPayeeTypeChanged);
                ucInfo.SelectedPayeeChanged -= new ucInvoiceInfo.SelectedPayeeChangedEventHandler(SelectedPayeeChanged);
                ucInfo.SelectedAccountChanged -= new ucInvoiceInfo.SelectedPaymentGLAccountChangedEventHandler(UpdateWorkflowDisplay);
                ucInfo.RejectedChanged -= new ucInvoiceInfo.RejectedStateChangedEventHandler(RejectedOnHoldChanged);
                ucInfo.OnHoldChanged -= new ucInvoiceInfo.OnHoldStateChangedEventHandler(RejectedOnHoldChanged);
                ucInfo.AddNewPayee -= new ucInvoiceInfo.AddNewOtherPayeeEventHandler(AddNewOtherPayee);
                ucInfo.CheckInvoiceNumberForDuplicates -= new ucInvoiceInfo.CheckInvoiceNumberForDuplicatesEventHandler(IsInvoiceNumberDuplicate);

                ucInvoiceWorkflowContainer.ProcessLoadCompleted -= new ucInvoiceWorkflowContainer.ProcessLoadCompletedEventHandler(ShowHideProcessReliantControls);
                ucInvoiceWorkflowContainer.EditMade -= new ucInvoiceWorkflowContainer.EditMadeEventHandler(EditsMade);
                ucLineItems.UpdateAccountsAndAmounts -= new ucInvoiceLineItems.UpdateAccountsAndAmountsEventHandler(UpdateWorkflowDisplay);
                ucInvoiceWorkflowContainer.EditMade -= new ucInvoiceWorkflowContainer.EditMadeEventHandler(EditsMade);
                ucNotes.EditMade -= new Caliber.Desktop.Controls.DX.Notes.EditMadeEventHandler(EditsMade);
                ucDocuments.EditMade -= new Caliber.Desktop.Controls.DX.Documents.EditMadeEventHandler(EditsMade);
                ucDocuments.DocumentsEdited -= new EventHandler<Caliber.Desktop.Controls.Classes.DocumentsAddedEventArgs>(DocumentsEdited);

                // Counterpart of AddEventToCheckBoxes, which SelectedClientChanged calls after
                // loading the process.
                RemoveCheckboxEventHandler(this);

                DisposeBackGroundWorkers();
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        private void DisposeBackGroundWorkers()
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            Stopwatch stopwatch = Stopwatch.StartNew();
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
                stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// With no client selected it returns at once and changes nothing.
        /// </summary>
        private void SelectedClientChanged()
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            Stopwatch stopwatch = Stopwatch.StartNew();
            try
            {
                APClientDisplayAbs client = ucInfo.SelectedClient;
                if (client == null)
                {
                    return;
                }
                // Only a new invoice (id 0) has its process cleared and takes the client's
                // accounting basis. A saved invoice keeps its own values.
                if (_invoiceEntry.Invoice != null && _invoiceEntry.Invoice.InvoiceID == 0)
                {
                    _invoiceEntry.Invoice.Process = null;
                    _invoiceEntry.Invoice.APBasis = client.AccountingBasis;
                }

                // Line items learn the client before the workflow process loads.
                ucLineItems.ClientSet = true;
                ucLineItems.ClientChanged(client.ClientID);
                try
                {
                    // If the process fails to load, the error is logged and shown and the method
                    // returns. That skips checkbox wiring, GL preselection, vendor codes, locking
                    // and the recurring-invoice prompt.
                    ucInvoiceWorkflowContainer.LoadProcess(client.ClientID, _invoiceEntry, EnterAsTabKey);
                }
                catch (Exception e)
                {
                    Functions err = new Functions();
                    err.LogError(e, "frmApInvoiceEntry.SelectedClientChanged", _invoiceEntry.APConn.UserID);
                    XtraMessageBox.Show(e.Message, "Error Loading Process", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }

                // Runs only after the process loaded. The recurring-invoice prompt comes last,
                // once the controls reflect the new client.
                AddEventToCheckBoxes(this);
                PreselectPaymentGLAccountForClient();
                UpdateVendorLineItemCodes();
                LockControls();
                PromptForRecurringInvoices();
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Acts only when no payment account is chosen yet, so a user's choice is never
        /// overwritten. It relies on SelectedClientChanged having already checked that a client is
        /// selected.
        /// </summary>
        private void PreselectPaymentGLAccountForClient()
        {
            MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            Stopwatch stopwatch = Stopwatch.StartNew();
            try
            {
                int paymentGLID;
                ErrorHelperABS eh;
                if (ucInfo.SelectedPaymentAccount == null)
                {
                    paymentGLID = 0;
                    eh = GetNewThreadHelper();
                    paymentGLID = _invoiceEntry.LoadLastPaymentGLAccountIDForClient(ucInfo.SelectedClient.ClientID, eh);

                    // Zero means the client has no earlier payment GL account, so the selection is
                    // left empty.
                    if (paymentGLID != 0)
                    {
                        ucInfo.SelectPaymentGLAccountThreadsafeForPrepopSelection(paymentGLID);
                    }
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopwatch.Stop();
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
    }
}
