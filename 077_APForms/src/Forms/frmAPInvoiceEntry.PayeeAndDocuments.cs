/*
 * Keeps the invoice entry form in step with the payee chosen in ucInfo. It refreshes the email
 * button's caption and enabled state, the vendor line item codes and the payment type list, and
 * after a payee change it prompts for recurring invoices. It also sets which approval-override
 * menu items are visible, emails the selected payee through the in-app email form or a mailto
 * link, and adds dropped files or Outlook items as documents, copying edited note documents back
 * into the notes. Every method here except the EnterAsTabKey property calls
 * MethodTimeLogger.Enter, times its body with a Stopwatch, logs Fault and rethrows on any
 * exception, and logs the elapsed milliseconds in finally. Errors from data loads come back
 * through the SomethingWrong and Message fields of a helper made fresh by GetNewThreadHelper for
 * each operation, not through exceptions.
 */
using APForms.UserControls;
using Caliber.Desktop.Controls.Classes;
using System;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using LoggingService;
using DevExpress.XtraEditors;
using Caliber.Desktop.Controls.DX;
using DevExpress.Utils;
using DevExpress.XtraLayout;
using DevExpress.XtraBars;
using Abstracts.AP;

namespace APForms.Forms
{
    public partial class frmAPInvoiceEntry : DevExpress.XtraEditors.XtraForm
    {

        #region Event Handlers

        /// <summary>
        /// Runs when the payee type changes: it retitles the email button for the new type, then
        /// does the same payee refresh as SelectedPayeeChanged but skips the recurring invoice
        /// prompt.
        /// </summary>
        private void SelectedPayeeTypeChanged()
        {
            //--> This is called every time a PayeeType is selected ex. Vendor
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            // The stopwatch starts after Enter, and the finally block logs the elapsed time
            // whether the body returns normally or rethrows.
            Stopwatch stopWatch = Stopwatch.StartNew();

            try
            {
                //--> Rename Send Email Button after Payee Type matches 
                switch (ucInfo.SelectedPayeeType.PayeeType)
                {
                    // Only these four payee types are matched; any other type leaves the caption
                    // as it was for the previous type.
                    case global::AlmeVo.Enums.ObjectTypes.Vendor:
                        rBtnSendEmailToVendor.Caption = "Email Vendor";
                        break;
                    case global::AlmeVo.Enums.ObjectTypes.Employee:
                        rBtnSendEmailToVendor.Caption = "Email Employee";
                        break;
                    case global::AlmeVo.Enums.ObjectTypes.Owner:
                        rBtnSendEmailToVendor.Caption = "Email Owner";
                        break;
                    case global::AlmeVo.Enums.ObjectTypes.OtherPayee:
                        rBtnSendEmailToVendor.Caption = "Email Other Payee";
                        break;
                }

                // This must run after the switch, because EnableDisableEmailButton copies the
                // Caption into the Hint; called earlier, the hint would keep the old type's
                // caption.
                EnableDisableEmailButton();
                UpdateVendorLineItemCodes();

                // A new helper is made for each change so that a flag left from an earlier load
                // cannot mark this one as failed.
                APPayeeAbs selectedPayee = ucInfo.SelectedPayee;
                Abstracts.General.ErrorHelperABS configThreadNewThreadHelper = GetNewThreadHelper();
                //--> This populates the _invoiceEntry.PaymentTypes dataTable
                _invoiceEntry.LoadPaymentTypeInfo(selectedPayee, configThreadNewThreadHelper, GetSelectedClientID());




                string MessageHold = "";
                // Because of the short circuit, ucInfo.LoadPaymentTypes only runs when the data
                // load succeeded. If it returns false, the message it gave back through
                // MessageHold goes into the helper, so both failures end up on the one error path
                // below.
                if (!configThreadNewThreadHelper.SomethingWrong && !ucInfo.LoadPaymentTypes(_invoiceEntry.PaymentTypes, ref MessageHold))
                {
                    configThreadNewThreadHelper.Message = MessageHold;
                    configThreadNewThreadHelper.FunctionName = "ucInfo.LoadPaymentTypeInfo";
                    configThreadNewThreadHelper.SomethingWrong = true;
                }

                if (configThreadNewThreadHelper.SomethingWrong)
                {
                    // A load failure is logged and shown to the user, but it is not thrown, so the
                    // type change stands and the payment type list may be empty or out of date.
                    LogError(configThreadNewThreadHelper.Message, "bgLoadPaymentTypeInfo");
                    XtraMessageBox.Show("An error occurred while loading the Payment Types.", "Load AP Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
            catch (System.Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                // A bare throw rethrows the exception with its original stack trace, after the
                // fault has been logged.
                throw;
            }
            finally
            {
                stopWatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }

        }

        /// <summary>
        /// Runs when a different payee is picked. It refreshes the email button, the line item
        /// codes and the payment types, then prompts for recurring invoices.
        /// </summary>
        private void SelectedPayeeChanged()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            Stopwatch stopWatch = Stopwatch.StartNew();

            try
            {
                // No caption change is needed here, because the payee type, and so the button's
                // caption, stays the same.
                EnableDisableEmailButton();
                UpdateVendorLineItemCodes();

                APPayeeAbs selectedPayee = ucInfo.SelectedPayee;
                Abstracts.General.ErrorHelperABS configThreadNewThreadHelper = GetNewThreadHelper();
                //--> This populates the _invoiceEntry.PaymentTypes dataTable
                _invoiceEntry.LoadPaymentTypeInfo(selectedPayee, configThreadNewThreadHelper, GetSelectedClientID());




                // The same two-stage check as in SelectedPayeeTypeChanged: ucInfo only fills its
                // list when the data load reported no error.
                string MessageHold = "";
                if (!configThreadNewThreadHelper.SomethingWrong && !ucInfo.LoadPaymentTypes(_invoiceEntry.PaymentTypes, ref MessageHold))
                {
                    configThreadNewThreadHelper.Message = MessageHold;
                    configThreadNewThreadHelper.FunctionName = "ucInfo.LoadPaymentTypeInfo";
                    configThreadNewThreadHelper.SomethingWrong = true;
                }

                if (configThreadNewThreadHelper.SomethingWrong)
                {
                    LogError(configThreadNewThreadHelper.Message, "bgLoadPaymentTypeInfo");
                    XtraMessageBox.Show("An error occurred while loading the Payment Types.", "Load AP Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }

                // The recurring invoice prompt runs even when the payment types failed to load,
                // after the error box has been closed.
                PromptForRecurringInvoices();

            }
            catch (System.Exception ex)
            {

                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopWatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }

        }

        /// <summary>
        /// Loads the line item codes for the selected payee and client pair, and tells ucLineItems
        /// which vendor, if any, is current.
        /// </summary>
        private void UpdateVendorLineItemCodes()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            Stopwatch stopWatch = Stopwatch.StartNew();


            try
            {
                Abstracts.General.ErrorHelperABS hlpr = GetNewThreadHelper();
                // Both a payee and a client are needed. If either is null the method returns
                // early, ucLineItems.SelectedVendorID keeps its previous value, and the finally
                // block still logs the timing.
                if (ucInfo.SelectedPayee == null || ucInfo.SelectedClient == null)
                {
                    return;
                }

                _invoiceEntry.LoadVendorLineItemCodes(ucInfo.SelectedPayee.PayeeID, ucInfo.SelectedPayee.PayeeType, ucInfo.SelectedClient.ClientID, hlpr);

                // Only vendors give their ID to the line items. An employee with PayeeID 57, for
                // example, sets SelectedVendorID to 0, while a vendor with PayeeID 57 sets it to
                // 57.
                if (ucInfo.SelectedPayee.PayeeType == global::AlmeVo.Enums.ObjectTypes.Vendor)
                {
                    ucLineItems.SelectedVendorID = ucInfo.SelectedPayee.PayeeID;
                }
                else
                {
                    ucLineItems.SelectedVendorID = 0;
                }
            }
            catch (System.Exception ex)
            {

                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopWatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }

        }

        /// <summary>
        /// A change to the rejected or on-hold status only reapplies the form's control locking.
        /// </summary>
        private void RejectedOnHoldChanged()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            Stopwatch stopWatch = Stopwatch.StartNew();

            try
            {
                LockControls();
            }
            catch (System.Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopWatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Opens the add payee dialog for the selected client, reloads the payee list, and then
        /// selects the new payee.
        /// </summary>
        private void AddNewOtherPayee()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            Stopwatch stopWatch = Stopwatch.StartNew();

            try
            {
                //clientID is required when creating a new payee
                Abstracts.AP.APClientDisplayAbs selectedClient = ucInfo.SelectedClient;
                // The new payee is tied to the client ID, so with no client selected the user gets
                // a warning and no dialog opens.
                if (selectedClient == null)
                {
                    XtraMessageBox.Show("A client must be selected before payees can be added.", "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return;
                }
                frmAddPayee addPayeeForm = new frmAddPayee(_invoiceEntry, selectedClient.ClientID);

                // Anything other than OK, such as Cancel or closing the dialog, leaves the payee
                // list and the current selection unchanged.
                if (addPayeeForm.ShowDialog() == DialogResult.OK)
                {
                    int newPayeeID = addPayeeForm.NewPayeeID;
                    var hlpr = GetNewThreadHelper();
                    // The payees are reloaded before the selection is made, so the new ID is in
                    // ucInfo's list when SelectPayee_THREADSAFE looks it up.
                    LoadPayeesManually(hlpr);

                    // If the reload fails, the message is shown and the new payee is not selected,
                    // though it was already saved by the dialog.
                    if (hlpr.SomethingWrong)
                    {
                        XtraMessageBox.Show(hlpr.Message, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                        return;
                    }

                    // A NewPayeeID of 0 or less skips the selection. The type is always
                    // OtherPayee, since that is the only kind this dialog adds.
                    if (newPayeeID > 0)
                    {
                        ucInfo.SelectPayee_THREADSAFE(newPayeeID, global::AlmeVo.Enums.ObjectTypes.OtherPayee);
                    }



                }

            }
            catch (System.Exception ex)
            {

                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopWatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }


        }

        /// <summary>
        /// Shows or hides controls that depend on the invoice's current workflow process: the
        /// rejected and on-hold status controls, and the approval override buttons with their
        /// parent menu.
        /// </summary>
        private void ShowHideProcessReliantControls()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            Stopwatch stopWatch = Stopwatch.StartNew();

            try
            {
                //this does enable or disable the rejected and onhold controls
                if (_invoiceEntry.GetProcess().Options != null)
                {
                    // When Options is null the status controls are left as they are; otherwise
                    // EnableRejected and EnableOnHold decide what ucInfo shows.
                    ucInfo.ShowOrHideStatusControls(_invoiceEntry.GetProcess().Options.EnableRejected, _invoiceEntry.GetProcess().Options.EnableOnHold);
                }


                // Records whether any of the three override buttons ends up visible, so the parent
                // menu is only shown when it has at least one item.
                bool somethingVisible = false;

                //AP Approval Overrides
                if (_invoiceEntry.ShouldIShowApprovalOverrideButton(APStatic.Enums.APEnums.WorkFlowTypes.APManager))
                {
                    barBtnAPApprovalCountOverride.Visibility = BarItemVisibility.Always;
                    somethingVisible = true;
                }
                else
                {
                    barBtnAPApprovalCountOverride.Visibility = BarItemVisibility.Never;
                }

                //Board Approval Overrides
                if (_invoiceEntry.ShouldIShowApprovalOverrideButton(APStatic.Enums.APEnums.WorkFlowTypes.Board))
                {
                    barBtnBoardApprovalCount.Visibility = BarItemVisibility.Always;
                    somethingVisible = true;
                }
                else
                {
                    barBtnBoardApprovalCount.Visibility = BarItemVisibility.Never;
                }

                //Requestor Approval Overrides
                if (_invoiceEntry.ShouldIShowApprovalOverrideButton(APStatic.Enums.APEnums.WorkFlowTypes.Manager))
                {
                    barBtnManagerApprovalCountOverride.Visibility = BarItemVisibility.Always;
                    somethingVisible = true;
                }
                else
                {
                    barBtnManagerApprovalCountOverride.Visibility = BarItemVisibility.Never;
                }

                // For example, if only the Board check passes, the menu is set to Always with one
                // item in it; if none pass, the whole menu is hidden.
                if (somethingVisible)
                {
                    barMenuApprovalOverrides.Visibility = BarItemVisibility.Always;
                }
                else
                {
                    barMenuApprovalOverrides.Visibility = BarItemVisibility.Never;
                }
            }
            catch (System.Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopWatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }

        }

        /// <summary>
        /// Saves ucInfo's current values and then refreshes the status label, in that order.
        /// </summary>
        private void EditsMade()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            Stopwatch stopWatch = Stopwatch.StartNew();

            try
            {
                ucInfo.Save();
                UpdateStatusLabel();
            }
            catch (System.Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopWatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }

        }

        #endregion

        #region Properties

        /// <summary>
        /// Reads the EnterKeyAsTab setting. It gives false when _FormSettings is null, and also
        /// when reading InvoiceOptions.EnterKeyAsTab throws, for instance because InvoiceOptions is
        /// null.
        /// </summary>
        private bool EnterAsTabKey
        {
            get
            {
                bool _result;
                if (_FormSettings != null)
                {
                    try
                    {
                        _result = _FormSettings.InvoiceOptions.EnterKeyAsTab;
                    }
                    catch (Exception)
                    {
                        // The exception is swallowed without logging, so a missing setting simply
                        // turns the feature off.
                        _result = false;
                    }

                }
                else
                {
                    return false;
                }

                return _result;
            }
        }

        #endregion


        #region Payee Email

        /// <summary>
        /// Enables the email button only while a payee is selected. Its hint then repeats the
        /// type-specific caption; otherwise it tells the user to pick a payee.
        /// </summary>
        private void EnableDisableEmailButton()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            Stopwatch stopWatch = Stopwatch.StartNew();

            try
            {
                if (ucInfo.SelectedPayee != null)
                {
                    rBtnSendEmailToVendor.Enabled = true;
                    rBtnSendEmailToVendor.Hint = rBtnSendEmailToVendor.Caption;
                }
                else
                {
                    rBtnSendEmailToVendor.Enabled = false;
                    rBtnSendEmailToVendor.Hint = "Please select a payee to enable sending an email.";
                }
            }
            catch (System.Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopWatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }

        }

        /// <summary>
        /// Loads the selected payee's email addresses, then opens either the in-app email form or
        /// the system's default mail client with them.
        /// </summary>
        private void rBtnSendEmailToVendor_ItemClick(object sender, DevExpress.XtraBars.ItemClickEventArgs e)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            Stopwatch stopWatch = Stopwatch.StartNew();

            try
            {
                // The button should already be disabled with no payee, but this guard also returns
                // quietly if the handler runs anyway.
                if (ucInfo.SelectedPayee == null)
                {
                    return;
                }

                var hlpr = GetNewThreadHelper();
                string email = _invoiceEntry.LoadPayeeEmails(ucInfo.SelectedPayee.PayeeID, ucInfo.SelectedPayee.PayeeType, hlpr);
                // An empty result means no address was found for this payee, so the user is told
                // and no mail client opens.
                if (email == "")
                {
                    XtraMessageBox.Show("Emails failed to load for selected payee. Please check if the payee has any emails set up.", "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return;
                }


                // The connection settings for the email library are built from
                // _invoiceEntry.APConn, with a user object made from its UserID.
                CaliberData.ConnectionParameters parms = new CaliberData.ConnectionParameters((_invoiceEntry.APConn).ConnectionString, (_invoiceEntry.APConn).WebServiceUrl, (AlmeVo.Enums.ConnectionTypes)(_invoiceEntry.APConn).ConnectionType, new SharedObjects.Usr((_invoiceEntry.APConn).UserID, 0, "", ""));
                bool betaVersion = EmailLibrary.Email.IsEmailBeta(parms);
                bool useDefaultEmail = _invoiceEntry.DoesUserUseDefaultEmailClient(hlpr);

                // The in-app form is used only when email is in beta and the user does not use the
                // default client. In the other three combinations of these two flags, a mailto
                // link is launched instead.
                if (betaVersion && !useDefaultEmail)
                {
                    EmailFormsLibrary.Forms.frmMain emailForm = new EmailFormsLibrary.Forms.frmMain(email, EmailLibrary.Email.EmailProviders.Undecided, parms);
                    if (emailForm.ShowDialog() == DialogResult.OK)
                    {
                        // _EmailsSent only goes up when the email form returns OK; a cancelled
                        // form shows "Email not sent."
                        _EmailsSent++;
                        XtraMessageBox.Show("Email sent to Payee.", "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Information);

                    }
                    else
                    {
                        XtraMessageBox.Show("Email not sent.", "Email Error", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                }
                else
                {
                    try
                    {
                        // Process.Start with a mailto URI hands the addresses to whatever mail
                        // handler is registered on the system.
                        System.Diagnostics.Process.Start("mailto:" + email);
                    }
                    catch (Exception)
                    {
                        // The failure is caught here and shown to the user, so it never reaches
                        // the outer Fault log.
                        XtraMessageBox.Show("Email client failed to start.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                }
            }
            catch (System.Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopWatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        #endregion

        #region Document

        /// <summary>
        /// Adds dropped files, and dropped Outlook items, to the invoice's documents, then switches
        /// to the notes and documents tab.
        /// </summary>
        private void frmAPInvoiceEntry_DragDrop(object sender, DragEventArgs e)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            Stopwatch stopWatch = Stopwatch.StartNew();


            try
            {
                bool addedDocuments = false;
                // In the FileDrop format the data is a string array of full file paths, one for
                // each dropped file.
                if (e.Data.GetDataPresent(DataFormats.FileDrop))
                {
                    //--> Get the path of file from the DragEventArgs.
                    var Paths = (string[])e.Data.GetData(DataFormats.FileDrop);

                    //--> adds each dropped file as a document
                    for (int i = 0; i < Paths.Length; i++)
                    {
                        ucDocuments.AddDocument(Paths[i]);
                        // The flag is set inside the loop, so an empty path array leaves it false
                        // and the tab does not change.
                        addedDocuments = true;
                    }
                }

                // FileGroupDescriptor is the shell format for virtual files, as when items are
                // dragged from Outlook. This check is separate from the one above, so data in both
                // formats runs both branches.
                if (e.Data.GetDataPresent("FileGroupDescriptor"))
                {
                    ucDocuments.AddDocumentsFromOutlookData(e.Data);
                    addedDocuments = true;
                }

                // Shows the tab holding the documents so the user can see what was added.
                if (addedDocuments)
                {
                    lcgTabs.SelectedTabPage = lcgNotesDocs;
                }
            }
            catch (System.Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopWatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }


        }

        /// <summary>
        /// Accepts a drag only when it carries file paths or virtual files; for any other data,
        /// Effect is left untouched.
        /// </summary>
        private void frmAPInvoiceEntry_DragEnter(object sender, DragEventArgs e)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            Stopwatch stopWatch = Stopwatch.StartNew();

            try
            {

                // These are the same two formats that DragDrop handles, so any drag this handler
                // accepts can be processed there.
                if (e.Data.GetDataPresent(DataFormats.FileDrop) || e.Data.GetDataPresent("FileGroupDescriptor"))
                {
                    e.Effect = DragDropEffects.Copy;
                }
            }
            catch (System.Exception ex)
            {

                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopWatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }
        /// <summary>
        /// Only documents that are of the Note type and have an ItemID of 0 are passed on to
        /// UpdateNoteDocument; all others are ignored here.
        /// </summary>
        private void DocumentsEdited(object sender, DocumentsAddedEventArgs e)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { sender, e }, false);
            Stopwatch stopWatch = Stopwatch.StartNew();


            try
            {
                //--> If the item id is 0 then the document came from a note, so replace the note's copy with the new document.
                foreach (var doc in e.Documents)
                {
                    if (doc.ItemType == global::AlmeVo.Enums.ObjectTypes.Note && doc.ItemID == 0)
                        UpdateNoteDocument(doc);
                }

            }
            catch (System.Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopWatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Puts the edited document in place of the copy held by each note, matching the two by
        /// Guid.
        /// </summary>
        private void UpdateNoteDocument(CommonClasses.Document oDocument)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oDocument }, false);
            Stopwatch stopWatch = Stopwatch.StartNew();

            try
            {

                var updatedDoc = oDocument;

                //--> Update all instances of the document in the notes area.
                foreach (var note in ucNotes.NoteItems)
                {

                    //--> Check if the document is contained in the note
                    if (note.Documents.Any(doc => doc.Guid == updatedDoc.Guid))
                    {
                        var oldDoc = note.Documents.First(doc => doc.Guid == updatedDoc.Guid);
                        // FindIndex returns the first match, so if one note held the same Guid
                        // twice, only its first copy would be replaced.
                        var index = note.Documents.FindIndex(doc => doc.Guid == updatedDoc.Guid);
                        // The list element is replaced in place, so the document keeps its
                        // position in the note's list.
                        note.Documents[index] = updatedDoc;
                    }
                }

                // One refresh after the loop redraws the notes with every replacement applied.
                ucNotes.Refresh();
            }
            catch (System.Exception ex)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex);
                throw;
            }
            finally
            {
                stopWatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        #endregion




    }
}
