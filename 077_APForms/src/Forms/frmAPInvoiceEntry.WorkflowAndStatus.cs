using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using Abstracts.AP;
using Abstracts.AP.Recurrence;
using APApplicationLayer;
using APBusiness;
using APBusiness.Functions;
using APEmptyClasses.Functions;
using APForms.UserControls;
using APFunctions;
using APStatic.Enums;
using APUtilities;
using Caliber.Desktop.Controls.Classes;
using Caliber.Exceptions;
using CaliberData;
using CommonClasses;
using DevExpress.Utils;
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using DevExpress.XtraLayout;
using EventFactory;

namespace APForms.Forms
{
	public partial class frmAPInvoiceEntry : DevExpress.XtraEditors.XtraForm
	{
        #region keyup
		void frmAPInvoiceEntry_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			LayoutItem focusItem = null;

            // F2, F3 and F4 select the Info, Comments and Notes/Docs tabs and scroll each tab's
            // first item into view.
            switch (e.KeyCode)
			{
				case Keys.F2:lcgTabs.SelectedTabPage = lcgInfo;
					focusItem = (LayoutItem)lcgInfo.Items[0];
					break;
				case Keys.F3:lcgTabs.SelectedTabPage = lcgCommentsMemorize;
					focusItem = (LayoutItem)lcgCommentsMemorize.Items[0];
					break;
				case Keys.F4:lcgTabs.SelectedTabPage = lcgNotesDocs;
					focusItem = (LayoutItem)lcgNotesDocs.Items[0];
					break;
			}

			if (focusItem != null) {focusItem.ViewInfo.OwnerILayoutControl.FocusHelper.PlaceItemIntoView(focusItem);}

			try
			{
				// With the EnterKeyAsTab setting on, Enter moves focus like Tab; any failure here
				// is swallowed so a keystroke never raises an error.
				if (_FormSettings.InvoiceOptions.EnterKeyAsTab && e.KeyData == Keys.Enter)
				{
					SendKeys.Send("{TAB}");
					e.Handled = true;
				}
			}
			catch { }
		}
		#endregion keyup

		#region log
		private void barBtnInvoiceLog_ItemClick(object sender, ItemClickEventArgs e)
		{
            // Opens the log without a modal wait, whereas the ribbon button below opens it
            // modally.
            var frm = new frmAPInvoiceLog(_invoiceEntry);
			frm.Show();
		}
		private void rbtnInvoiceLog_ItemClick(object sender, ItemClickEventArgs e)
		{
            using (var frm = new frmAPInvoiceLog(_invoiceEntry))
			{
				frm.ShowDialog();
			}
		}
		#endregion log


		void ucInvoiceWorkflowContainer_StageChanged(object sender, EventArgs e)
		{
            // if the stage changes then check to see if the invoice is eligable for ReadyToPay status

            // make sure the invoice has a process, if not load it
            if (_invoiceEntry.Invoice.Process == null)
			{
				// might as well load a process if it exists
				_invoiceEntry.Invoice.Process = _invoiceEntry.GetProcess();
			}

			// try to add on completion of Entry Stage if needed
			if (ucInfo.SelectedClient.WorkflowSettings.AutoCheck && _invoiceEntry.Invoice.AllowAdvanceToReadyToPay())
			{
				// The stage list is read from GetProcess rather than from Invoice.Process, so an
				// entry stage is looked up even if the process just assigned above differs.
				APStageAbs entryStage = _invoiceEntry.GetProcess().Stages.FirstOrDefault(s => s.Type == APEnums.WorkFlowTypes.WF_StageType_Entry);
				if (entryStage != null)
				{
					entryStage.PendingActions.Add(_invoiceEntry.AutoCompleteAction(entryStage, _invoiceEntry.ReadyToPayActionDate()));
				}
				// The flag is set even when no entry stage exists, so the advance is recorded
				// without a pending action in that case.
				_invoiceEntry.Invoice.AdvancedToReadyToPay = true;
				ucInvoiceWorkflowContainer.LoadProcess(_invoiceEntry, _invoiceEntry.GetProcess(), EnterAsTabKey);
			}

			// Runs on every stage change, whether or not the invoice advanced, so control locking
			// follows the current stage.
			LockControls();

		}

		private void GetLineItemTotalsAndUsedAccountIDs()
		{
            // Both values are rebuilt from scratch each call; deleted lines count toward neither
            // the total nor the account list. An account used on several lines is added once per
            // line, and the payment account is added too.
            _usedAccounts = new List<int>();
			_lineItemTotal = 0.0M;

			#region line item stuffs

			// check all line items for totals and account usage
			if ((ucLineItems.LineItems != null) && (ucLineItems.LineItems.Count > 0))
			{
				foreach (APInvoiceLineItemAbs item in ucLineItems.LineItems)
				{
					if (!item.IsDeleted)
					{
						_lineItemTotal += item.Amount;

						// Get the accounts for potential use
						if ((item.ExpenseGLAccount != null) && (item.ExpenseGLAccount.AccountID > 0))
						{
							_usedAccounts.Add(item.ExpenseGLAccount.AccountID);
						}
					}
				}
			}

			// is there a payment account selected?
			if ((ucInfo.SelectedPaymentAccount != null) && (ucInfo.SelectedPaymentAccount.AccountID > 0))
			{
				_usedAccounts.Add(ucInfo.SelectedPaymentAccount.AccountID);
			}

			#endregion
		}

		private void UpdateWorkflowDisplay()
		{
			if (!ucLineItems.Loading) {
				GetLineItemTotalsAndUsedAccountIDs();

				// Skipped while line items are loading so approval options are evaluated only
				// against a complete line set.
				ucInvoiceWorkflowContainer.EvaluateBoardApprovalAdvancedOptions(_lineItemTotal, _usedAccounts);
			}
		}

		private void btnAddComment_Click(object sender, EventArgs e)
		{
            string input = this.GetCommentInput("");

			// Keeps reopening the box with the rejected text so the user can trim it, e.g. 1,200
			// characters must lose at least 200.
			while (input.Length > 1000)
			{
				XtraMessageBox.Show("Comment cannot exceed 1000 characters.", "Comment Too Long", MessageBoxButtons.OK, MessageBoxIcon.Error);

				input = GetCommentInput(input);
			}

			// Repeats until the user confirms or cancels; the entry cannot be edited once logged.
			// Cancelling the input box yields "", which ends both loops without writing anything.
			while (input != "" && XtraMessageBox.Show($"Are you sure you want to write '{input}' to the invoice log? You can't change it later.", "Confirm Invoice Log Entry", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
			{
				input = GetCommentInput(input);
			}

			if (input != "")
			{
				ucActionsGridView.Add(APFactory.CreateInvoiceAction(_invoiceEntry.Invoice.InvoiceID, APEnums.WorkFlowActionTypes.WorkFlow_Comment, _invoiceEntry.APConn, input));
			}
		}

		#region documents

		private string GetCommentInput(string sCurrentText)
		{
            var args = new XtraInputBoxArgs();
			var memo = new MemoEdit();
			args.Caption = "Comment";
			args.Prompt = "Enter a Comment";
			args.DefaultResponse = sCurrentText;
			args.Editor = memo;

			var result = XtraInputBox.Show(args);

			// A cancelled input box returns null, mapped to "" so callers can compare text without
			// null checks.
			return result == null ? "" : result.ToString();
		}

		private void ucNotes_DocumentsAdded(object sender, DocumentsAddedEventArgs e)
		{
			// Only documents not yet flagged are added, and the flag is set first, so a repeat of
			// the same event never shows a document twice in the viewer.
			foreach (Document doc in e.Documents.FindAll(d => !d.HandledInViewer))
			{
				doc.HandledInViewer = true;

				ucDocuments.AddDocument(doc);
			}
		}

		#endregion

		#region status

		// I swear it didn't used to default this way. <3
		private void FixStatusLabelBackground()
		{
            txtLabel.Appearance.BackColor = ribbonPageMain.Appearance.BackColor;
			txtLabel.Appearance.Options.UseBackColor = true;
		}

		private void UpdateStatusLabel()
		{
            // A null entry or invoice leaves "STATUS: NONE"; role-based control enabling still
            // runs afterwards.
            if (_invoiceEntry == null)
			{
				barTxtStatus.EditValue = "STATUS: NONE";
			}
			else if (_invoiceEntry.Invoice == null)
			{
				barTxtStatus.EditValue = "STATUS: NONE";
			}

			var invFunctions = new InvoiceFunctions();

			if (_invoiceEntry != null && _invoiceEntry.Invoice != null)
			{
				var status = "NONE";

				status = _invoiceEntry.Invoice.DisplayStatus();

				// Payment and negative statuses keep their own display text; otherwise a completed
				// ReadyToPay action outranks a completed Approve.
				if (!(_invoiceEntry.Invoice.HasPaymentStatus() || _invoiceEntry.Invoice.HasNegativeStatus()))
				{
					if (ucInvoiceWorkflowContainer.IsActionTypeComplete(APEnums.WorkFlowActionTypes.WorkFlow_ReadyToPay))
					{
						status = "Ready To Pay";
					}
					else if (ucInvoiceWorkflowContainer.IsActionTypeComplete(APEnums.WorkFlowActionTypes.WorkFlow_Approve))
					{
						status = "Posted";
					}
				}

				barTxtStatus.EditValue = status;
			}

			EnableControlsUsingRoleProperties();
		}

		#endregion status

		private void PromptForRecurringInvoices()
		{
			// only new invoices can pop this up
			if (_invoiceID > 0)
			{
				return;
			}

			if (!_checkForRecurringInvoices)
			{
				return;
			}

			if (ucInfo.SelectedClient == null)
			{
				return;
			}

			if (ucInfo.SelectedPayee == null)
			{
				return;
			}

			// check to see if there are any recurrences for this client and payee
			RecurrenceABS[] recurrences = _invoiceEntry.Recurrences(ucInfo.SelectedClient.ClientID, ucInfo.SelectedPayee.PayeeID).ToArray();

			// if no recurrences, bail out!
			if (recurrences.Length == 0)
			{
				return;
			}

			// if there are any recurrences then prompt the user to pick from a list
			frmRecurringInvoices recurringForm = null;

			try
			{
				recurringForm = new frmRecurringInvoices(recurrences, new LoadFunctionsBusiness(_invoiceEntry.APConn));
        if (recurringForm.ShowDialog() == DialogResult.OK)
				{
					// then use the picked recurrence to load up a new invoice
					RecurrenceABS rec = recurringForm.SelectedRecurrence();

					// if there was no recurrence selected, do nothing!
					if (rec == null)
					{
						return;
					}

					// close the current invoice and open a new one with the recurring information subbed in... stuff gets complicated!
					_invoiceID = rec.InvoiceID;

					// load the selected recurring invoice
					LoadInvoice();

					var createClass = new CreateEmtpyClass();
					APInvoiceAbs newInvoice = APFactory.GetEmptyInvoice();

					// make sure the basics are loaded info
					newInvoice.APBasis = _invoiceEntry.Invoice.APBasis;
					newInvoice.ClientID = _invoiceEntry.Invoice.ClientID;
					newInvoice.Process = _invoiceEntry.Invoice.Process;
					newInvoice.Recurring = true;
					newInvoice.ParentInvoiceID = rec.InvoiceID;

					// load the empty invoice and get the dates from the screen
					newInvoice.InvoiceDates = createClass.GetEmptyInvoiceDates();

					if (ucInfo.InvoiceDates != null)
					{
						newInvoice.InvoiceDates.InvoiceDate = ucInfo.InvoiceDates.InvoiceDate;

						newInvoice.InvoiceDates.DueDate = ucInfo.InvoiceDates.DueDate;
					}
					else
					{
						newInvoice.InvoiceDates.InvoiceDate = rec.InvoiceDate;
					}

					// load the empty invoice and get the invoice number from the screen
					newInvoice.InvoiceDetails = createClass.GetEmptyInvoiceDetailsWithInvoiceID(0);
					newInvoice.InvoiceDetails.AcctTermID = _invoiceEntry.Invoice.InvoiceDetails.AcctTermID;
					newInvoice.InvoiceDetails.CombineWithOtherPayments = _invoiceEntry.Invoice.InvoiceDetails.CombineWithOtherPayments;
					newInvoice.InvoiceDetails.Payee = _invoiceEntry.Invoice.InvoiceDetails.Payee;
					newInvoice.InvoiceDetails.PayeeID = _invoiceEntry.Invoice.InvoiceDetails.PayeeID;
					newInvoice.InvoiceDetails.PayeeType = _invoiceEntry.Invoice.InvoiceDetails.PayeeType;
					newInvoice.InvoiceDetails.PaymentCCID = _invoiceEntry.Invoice.InvoiceDetails.PaymentCCID;
					newInvoice.InvoiceDetails.PaymentCostCenter = _invoiceEntry.Invoice.InvoiceDetails.PaymentCostCenter;
					newInvoice.InvoiceDetails.PaymentGLAccount = _invoiceEntry.Invoice.InvoiceDetails.PaymentGLAccount;
					newInvoice.InvoiceDetails.PaymentType = _invoiceEntry.Invoice.InvoiceDetails.PaymentType;

					var createEqClass = new CreateEmptyClass();
					newInvoice.InvoiceDetails.Status = createEqClass.GetEmptyInvoiceStatus();

					if (String.IsNullOrEmpty(ucInfo.InvoiceNumber))
					{
						// A blank invoice number on screen gets a freshly generated number for the
						// client instead of the template's number.
						newInvoice.InvoiceDetails.InvoiceNumber = _invoiceEntry.GetInvoiceNumber(newInvoice.ClientID);
					}
					else
					{
						newInvoice.InvoiceDetails.InvoiceNumber = ucInfo.InvoiceNumber;
					}

					// should the amounts be copied over?
					if (rec.UseAmounts)
					{
						newInvoice.InvoiceDetails.Amount = _invoiceEntry.Invoice.InvoiceDetails.Amount;
					}

					// copy over the line items... along with the amounts if specified
					foreach (APInvoiceLineItemAbs sourceItem in _invoiceEntry.Invoice.LineItems)
					{
						// Each line is cloned and its GL transaction, invoice and line IDs are
						// zeroed so the copy is treated as new rows instead of pointing back at
						// the template's records.
						var item = (APInvoiceLineItemAbs)sourceItem.Clone();
						item.GLTransactionID = 0;
						item.InvoiceID = 0;
						item.LineItemID = 0;

						if (!rec.UseAmounts)
						{
							// With UseAmounts off, each line keeps its accounts but its amount is
							// zeroed, and the header Amount keeps whatever the empty details
							// started with.
							item.Amount = 0M;
						}

						newInvoice.LineItems.Add(item);
					}

					// close the current form without prompting for changes
					_skipInvoiceComparison = true;

					// set the reopen invoice flag so we force open the new invoice after the current one closes
					_OpeningAnotherFormFromThisOne = true;

					this.Close();

					// open a new invoice with the pre-filled in information
					EventFactory.Factory.RaiseOpenRecurringInvoice(newInvoice, _myImageViewerGuid);
				}
			}
			catch
			{
				throw;
			}
			finally
			{
				if (recurringForm != null)
				{
					recurringForm.Dispose();
				}
			}
		}
	}
}
