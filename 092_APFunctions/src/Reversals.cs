/*
 * Provides decimal helpers that sign, clamp and total payment applications and GL amounts. It also
 * provides a business layer that turns AP objects (invoices, workflow processes, stages, actions,
 * payments, vendor credits, recurrences) into flat arguments for one data-layer object. Saving an
 * invoice whose process has ProcessID zero first saves the process and copies its stages under it.
 * Each action is then re-saved onto its copied stage, and afterwards the header, details, dates
 * and actions are saved in that order. Saving a payment turns applications into entry items, saves
 * the payment, links it to invoices and reads back the posted check number.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using Abstracts.AP;
using Abstracts.AP.Payments;
using APBusiness;
using APData;
using Caliber.Exceptions;
using Recurrence = Abstracts.AP.Recurrence;
namespace APFunctions
{
	/// <summary>
	/// Stateless sign and limit rules for payment applications; default(decimal) is zero
	/// throughout, and nothing here reads or writes shared state.
	/// </summary>
	public static class PaymentAmountFunctions
	{
		/// <summary>
		/// Any nonzero amount qualifies, so a negative amount such as -5 still creates an
		/// application; only exactly zero is skipped.
		/// </summary>
		public static bool ShouldCreateApplication(decimal paymentAmount)
		{
			return paymentAmount != default(decimal);
		}

		/// <summary>
		/// Zero passes and only a negative total fails, e.g. 0 is valid and -0.01 is not.
		/// </summary>
		public static bool IsNetPaymentAmountValid(decimal paymentAmount)
		{
			return paymentAmount >= default(decimal);
		}

		/// <summary>
		/// Keeps a request from passing the balance in the balance's own direction. For example,
		/// balance 100 with request 150 gives 100; balance -50 with request -80 gives -50; balance
		/// -50 with request 20 gives 0; balance -50 with request -30 stays -30. With a nonnegative
		/// balance there is no lower bound, so request -10 against balance 100 is returned as -10.
		/// </summary>
		public static decimal ClampApplicationAmount(decimal requestedAmount, decimal balance)
		{
			if (balance >= default(decimal) && requestedAmount > balance)
			{
				return balance;
			}

			if (balance < default(decimal) && requestedAmount < balance)
			{
				return balance;
			}

			if (balance < default(decimal) && requestedAmount > default(decimal))
			{
				return default(decimal);
			}

			return requestedAmount;
		}

		/// <summary>
		/// The application is signed first, so a vendor credit always lowers the total: 200 plus a
		/// vendor credit of 30 gives 170.
		/// </summary>
		public static decimal AddToPaymentTotal(decimal currentTotal, decimal applicationAmount, bool vendorCredit)
		{
			return currentTotal + GetSignedApplicationAmount(applicationAmount, vendorCredit);
		}

		/// <summary>
		/// A vendor credit is forced non-positive whatever sign it arrives with (25 and -25 both
		/// give -25); other amounts pass through unchanged.
		/// </summary>
		public static decimal GetSignedApplicationAmount(decimal applicationAmount, bool vendorCredit)
		{
			if (!vendorCredit)
			{
				return applicationAmount;
			}

			return -Math.Abs(applicationAmount);
		}

		/// <summary>
		/// The amount is negated only when its side differs from the side the convention treats as
		/// positive. For example, a credit of 40 under positiveIsDebit true gives -40, and a debit
		/// of 40 gives 40.
		/// </summary>
		public static decimal GetSignedGlAmount(decimal amount, bool debit, bool positiveIsDebit)
		{
			if (debit != positiveIsDebit)
			{
				return -amount;
			}

			return amount;
		}

		/// <summary>
		/// Turns the stored amount and side into one signed value, then adds the signed
		/// application. For example, a debit of 100 with positiveIsDebit true plus a vendor credit
		/// of 30 gives 100 + -30 = 70.
		/// </summary>
		public static decimal AddToSignedGlTotal(decimal currentAmount, bool currentDebit, decimal applicationAmount, bool vendorCredit, bool positiveIsDebit)
		{
			return GetSignedGlAmount(currentAmount, currentDebit, positiveIsDebit) + GetSignedApplicationAmount(applicationAmount, vendorCredit);
		}

		/// <summary>
		/// Gives the side back from a signed total, as the reverse of GetSignedGlAmount. Zero and
		/// positive totals map to positiveIsDebit, and negative ones to the other side; the caller
		/// keeps the magnitude separately.
		/// </summary>
		public static bool GetDebitForSignedAmount(decimal signedAmount, bool positiveIsDebit)
		{
			if (signedAmount < default(decimal))
			{
				return !positiveIsDebit;
			}

			return positiveIsDebit;
		}
	}

	/// <summary>
	/// Maps AP domain objects onto the flat parameter lists of SaveFunctionsData and passes their
	/// results back, writing returned IDs into the objects where shown.
	/// </summary>
	public class SaveFunctionsBusiness
	{
		/// <summary>
		/// Held so that methods can pass the current user's ID and build other business objects on
		/// the same connection.
		/// </summary>
		Abstracts.General.UserConnectionABS _appConn;
		/// <summary>
		/// Built once in the constructor and shared by every save method of this instance.
		/// </summary>
		SaveFunctionsData _SFD;

		public SaveFunctionsBusiness(Abstracts.General.UserConnectionABS oAppConn)
		{
			_appConn = oAppConn;
			_SFD = new SaveFunctionsData(_appConn);
		}

		#region AP_tblAdditionalOptions
		/// <summary>
		/// Only the four option flags are read from oOptions, which must not be null.
		/// </summary>
		public bool SaveAdditionalOptions(int iID, int iProcessID, APWFAdditionalOptionsAbs oOptions, bool bIsDeleted,
		ref int iNewID, ref string erMsg)
		{
			return _SFD
			.SaveAdditionalOptions(iID, iProcessID, oOptions.AutoCheckPostToGL, 
			oOptions.AutoRTPOnFinalApproval, oOptions.AllowBoardApprovalManual, 
			oOptions.AutoHomeownerRefundRTP, bIsDeleted, ref iNewID, ref erMsg);
		}
		#endregion AP_tblAdditionalOptions

		#region AP_tblAdvancedSetup
		public bool SaveAdvancedSetup(int iSetupID, int iStageID, int iClientID, decimal dcAmount, int iAccountID,
		bool bIsDeleted, ref int iNewID, ref string erMsg)
		{
			return _SFD.SaveAdvancedSetup(iSetupID, iStageID, iClientID, dcAmount,iAccountID, bIsDeleted, ref iNewID, ref erMsg);
		} //SaveAdvancedSetup
		#endregion AP_tblAdvancedSetup

		#region AP_tblAPClientLink
		public bool SaveAPClientLink(int iProcessID, int iClientID, bool bIsDeleted, ref string erMsg)
		{
			return _SFD.SaveAPClientLink(iProcessID, iClientID, bIsDeleted, ref erMsg);
		} 
		#endregion AP_tblAPClientLink

		#region AP_tblAPInvoice
		/// <summary>
		/// Saves an APInvoice.
		/// </summary>
		/// <param name="oInvoice">Invoice to be saved.</param>
		/// <param name="iInvoiceID">ID created from Save process.</param>
		/// <param name="sErrMessage">Error that occurred during Save to be returned.</param>
		/// <returns>True on success, false on failure.</returns>
		public bool SaveAPInvoice(APInvoiceAbs oInvoice, ref int iInvoiceID, ref string sErrMessage)
		{
			// Never throws for failures inside the overload: a false result becomes a generic
			// message and an exception becomes its own message; both return false.
			try
			{
				if (SaveAPInvoice(oInvoice, ref iInvoiceID))
				{
					return true;
				}
				sErrMessage = "The invoice could not be saved.";
			}
			catch(Exception e)
			{
				sErrMessage = e.Message;
			}

			return false;
		}

		/// <summary>
		/// Returns false when the process, header, details, dates or action saves report failure.
		/// Stage and action failures inside the new-process branch throw instead, and the wrapper
		/// above turns them into a message.
		/// </summary>
		public bool SaveAPInvoice(APInvoiceAbs oInvoice, ref int iInvoiceID)
		{
			string sErrMsg = "";

			// Only a process with ProcessID zero is treated as unsaved and copied; an existing
			// process is used as it stands.
			if (oInvoice.Process != null
			&& oInvoice.Process.ProcessID == 0)
			{
				string sProcessErrMessage = "";
				int iNewProcessID = 0;
				if (!SaveAPProcess(oInvoice.Process, ref iNewProcessID, ref sProcessErrMessage))
				{
					return false;
				}
				// The new ID must be set before MapProcessToNewStages, which stamps
				// oProcess.ProcessID onto every copied stage.
				oInvoice.Process.ProcessID = iNewProcessID;

				Dictionary<int, APStageAbs> oNewStageIDbyOldStageID = MapProcessToNewStages(oInvoice.Process);

				if (oInvoice.Actions != null && oInvoice.Actions.Count > 0)
				{
					// For each old stage ID, the invoice actions still carrying that ID are moved
					// to the stage copy saved under the new process.
					foreach (var oOldStageIDBySavedStageID in oNewStageIDbyOldStageID)
					foreach (var oAction in oInvoice.Actions.Where(a => a.StageID == oOldStageIDBySavedStageID.Key))
					{
						int iActionID = 0;
						int iNewActionID = 0;
						string sActionErrMessage = "";

						// The clone is taken before the original is marked deleted, so the copy
						// keeps its own IsDeleted value. It then gets the new stage's ID and an
						// ActionID of zero.
						var oUpdatedAction = (APInvoiceActionABS)oAction.Clone();
						oAction.IsDeleted = true;
						oUpdatedAction.StageID = oOldStageIDBySavedStageID.Value.StageID;
						oUpdatedAction.ActionID = 0;

						// The original is saved as deleted before the copy is saved; either
						// failure throws rather than returning false.
						if (!SaveInvoiceAction(oAction, ref iActionID, ref sActionErrMessage))
						{
							throw new Exception(sActionErrMessage);
						}

						if (!SaveInvoiceAction(oUpdatedAction, ref iNewActionID, ref sActionErrMessage))
						{
							throw new Exception(sActionErrMessage);
						}
					}
				}
			}

			// The deleted flag is passed as false. On success the returned ID goes into both the
			// invoice and its details, because SaveAPInvoiceDetails reads
			// InvoiceDetails.InvoiceID.
			if (_SFD.SaveAPInvoice(oInvoice.InvoiceID, oInvoice.ClientID, oInvoice.Process.ProcessID, false, oInvoice.Refund,
			ref iInvoiceID, ref sErrMsg))
			{
				oInvoice.InvoiceID = iInvoiceID;
				oInvoice.InvoiceDetails.InvoiceID = iInvoiceID;
				// Short-circuits: dates are saved only after details succeed, and actions only
				// after dates; a null action list counts as success. Originals marked deleted
				// above remain in Actions and are saved again here.
				if (SaveAPInvoiceDetails(oInvoice, false, ref sErrMsg)
				&& SaveAPInvoiceDates(iInvoiceID, oInvoice.InvoiceDates, ref sErrMsg)
				&& (oInvoice.Actions == null || SaveInvoiceActions(oInvoice.Actions, ref sErrMsg)))
				{
					return true;
				}
			}
			return false;
		}

		/// <summary>
		/// Returns old stage ID mapped to the saved copy, and also rewrites each original stage and
		/// its pending actions to the new IDs. Null or empty Stages give an empty map. A repeated
		/// old StageID makes Dictionary.Add throw, as does any stage save failure.
		/// </summary>
		Dictionary<int, APStageAbs> MapProcessToNewStages(APWorkFlowProcessAbs oProcess)
		{
			Dictionary<int, APStageAbs> oNewStageIDbyOldStageID = new Dictionary<int, APStageAbs>();

			if (oProcess.Stages != null && oProcess.Stages.Count > 0)
			{
				foreach (var oStage in oProcess.Stages)
				{
					int iOldStageID = oStage.StageID;
					int iNewStageID = 0;
					string sStageErrMessage = "";
					var oUpdatedStage = (APStageAbs)oStage.Clone();
					oUpdatedStage.ProcessID = oProcess.ProcessID;
					oUpdatedStage.StageID = 0;

					if (!SaveProcessStage(oUpdatedStage, ref iNewStageID, ref sStageErrMessage))
					{
						throw new Exception(sStageErrMessage);
					}

					oUpdatedStage.StageID = iNewStageID;
					oNewStageIDbyOldStageID.Add(iOldStageID, oUpdatedStage);

					oStage.ProcessID = oProcess.ProcessID;
					oStage.StageID = iNewStageID;
					foreach (var oAction in oStage.PendingActions)
					{
						oAction.StageID = iNewStageID;
					}
				}
			}

			return oNewStageIDbyOldStageID;
		}

		/// <summary>
		/// Throws ArgumentException when details are null, and otherwise returns the data layer's
		/// result.
		/// </summary>
		public bool SaveAPInvoiceDetails(APInvoiceAbs oInvoice, bool bIsDeleted, ref string erMsg)
		{
			if (oInvoice.InvoiceDetails == null)
				throw new ArgumentException("Invoice details is null.");

			int iMultiLinePaymentCCID = 0;
			iMultiLinePaymentCCID = oInvoice.InvoiceDetails.PaymentCCID;
			// A PaymentCostCenter object, when present, overrides the plain PaymentCCID.
			if (oInvoice.InvoiceDetails.PaymentCostCenter != null)
			{
				iMultiLinePaymentCCID = oInvoice.InvoiceDetails.PaymentCostCenter.CostCenterID;
			}

			var oCreateEmptyClasses = new APBusiness.Functions.CreateEmtpyClass();
			APInvoiceStatusAbs oInvoiceStatus;

			// A missing status is replaced by an empty one, so the status fields below can be read
			// without null checks.
			if(oInvoice.InvoiceDetails.Status == null)
				oInvoiceStatus = oCreateEmptyClasses.GetEmptyInvoiceStatus();
			else
				oInvoiceStatus = oInvoice.InvoiceDetails.Status;

			return _SFD.SaveAPInvoiceDetails(
				oInvoice.InvoiceDetails.InvoiceID,
				oInvoice.InvoiceDetails.InvoiceNumber,
				oInvoice.InvoiceDetails.RefNum,
				oInvoice.InvoiceDetails.PayeeType,
				oInvoice.InvoiceDetails.PayeeID,
				oInvoice.InvoiceDetails.PONumber,
				oInvoice.InvoiceDetails.PaymentType,
				oInvoice.InvoiceDetails.AcctTermID,
				oInvoice.InvoiceDetails.ManualPaymentDate,
				oInvoice.InvoiceDetails.ManualCheckNumber,
				iMultiLinePaymentCCID,
				oInvoice.InvoiceDetails.PaymentGLAccount.AccountID,
				oInvoice.InvoiceDetails.CombineWithOtherPayments,
				bIsDeleted,
				oInvoice.InvoiceDetails.Amount,
				oInvoice.InvoiceDetails.AmountPaid,
				oInvoice.InvoiceDetails.RemainingBalance,
				oInvoiceStatus.OnHold,
				oInvoiceStatus.OnHoldDate,
				oInvoiceStatus.Rejected,
				oInvoiceStatus.RejectedDate,
				oInvoiceStatus.RejectedByID,
				oInvoiceStatus.RejectedByType,
				oInvoiceStatus.RejectedReason,
				oInvoiceStatus.Voided,
				oInvoiceStatus.VoidDate,
				oInvoiceStatus.VoidGLTransactionID,
				oInvoiceStatus.APPosted,
				oInvoiceStatus.APPostingDate,
				oInvoice.APApproved,
				oInvoice.APApprovedDate,
				oInvoice.MgrApproved,
				oInvoice.MgrApprovedDate,
				oInvoice.BoardApproved,
				oInvoice.BoardApprovedDate,
				oInvoice.Received,
				oInvoice.ReceivedDate,
				oInvoice.Validated,
				oInvoice.ValidatedDate,
				oInvoice.ReadyToPay,
				oInvoice.ReadyToPayDate,
				ref erMsg);
		}
		public bool SaveAPInvoiceDates(int iInvoiceID, APInvoiceDatesAbs oInvoiceDates, ref string erMsg)
		{
			return _SFD.SaveAPInvoiceDates(iInvoiceID, oInvoiceDates.InvoiceDate, oInvoiceDates.DueDate, oInvoiceDates.PostingDate, ref erMsg);
		}

		/// <summary>
		/// The data layer fills iProcessID; the bool is returned unchanged.
		/// </summary>
		public bool SaveAPProcess(APWorkFlowProcessAbs oProcess, ref int iProcessID, ref string erMsg)
		{
			if (!_SFD
			.SaveAPProcess(oProcess.ProcessID, oProcess.DisplayName, oProcess.IsDefault,
			oProcess.IsCurrent,oProcess.ParentID, oProcess.IsDeleted, ref iProcessID, ref erMsg))
			{
				return false;
			}

			return true;
		}

		public bool SaveProcessStage(APStageAbs oStage, ref int iNewID, ref string erMsg)
		{
			// The stage Type enum is stored as its integer value.
			return _SFD.SaveProcessStage(oStage.StageID, oStage.ProcessID 
			, oStage.StageName, (int)oStage.Type, oStage.Restricted, oStage.ActionCount, oStage.ApprovalOrder, 
			oStage.RequiresPrevious, oStage.IsActive, oStage.IsDeleted, ref iNewID, ref erMsg);

		}

		/// <summary>
		/// Stops at the first failure: earlier actions are already saved with their new IDs and
		/// later ones are left untouched. An empty list returns true.
		/// </summary>
		public bool SaveInvoiceActions(APInvoiceActionListABS oActionList, ref string sErrMessage)
		{
			foreach (var oAction in oActionList)
			{
				int iActionID = 0;
				if (!SaveInvoiceAction(oAction, ref iActionID, ref sErrMessage))
				{
					return false;
				}
				else
				{
					oAction.ActionID = iActionID;
				}
			}
			return true;
		}

		public bool SaveInvoiceAction(APInvoiceActionABS oAction, ref int iNewID, ref string erMsg)
		{
			return _SFD.SaveInvoiceAction(oAction.ActionID, oAction.InvoiceID, oAction.StageID,
										   oAction.ActionType, oAction.ActionTakenDate, oAction.ActionText,
										   oAction.IsDeleted, oAction.Reversed, oAction.ReversalID,
										   oAction.GLTransactionID, ref iNewID, ref erMsg);
		}

		public bool SaveInvoiceApproval(int iapproverid, int iInvoiceID, int iclientid, string approvername, ref string erMsg)
		{
			return _SFD.SaveInvoiceApproval(iapproverid, iInvoiceID, iclientid, approvername, ref erMsg);
		}
		#endregion AP_tblAPInvoice

		#region AP_tblAPInvoiceLineItem
		public bool SaveInvoiceLineItem(APInvoiceLineItemAbs oLineItem, ref int iNewID, ref string erMsg)
		{
			// -1 is passed when there is no expense account.
			int iExpenseAccountID = -1;
			if (oLineItem.ExpenseGLAccount != null)
				iExpenseAccountID = oLineItem.ExpenseGLAccount.AccountID;

		   
			// The cost center object wins; failing that, a positive CostCenterID is used;
			// otherwise 0 is passed.
			var ccid = 0;
			if (oLineItem.CostCenter != null)
				ccid = oLineItem.CostCenter.CostCenterID;
			else if (oLineItem.CostCenterID > 0)
				ccid = oLineItem.CostCenterID;

			return _SFD.SaveApInvoiceLineItem(oLineItem.InvoiceID, oLineItem.LineItemID, oLineItem.VendorCodeID,
			oLineItem.ShortDesc, oLineItem.LongDesc,
			iExpenseAccountID, oLineItem.Amount,
			ccid,
			oLineItem.Quantity,
			oLineItem.UnitOfMeasure,
			oLineItem.UnitPrice, oLineItem.Is1099Item, oLineItem.Adjustment,
				oLineItem.WorkOrderNumber, oLineItem.VendorCredit, oLineItem.PostingDate, oLineItem.GLTransactionID,
				oLineItem.RecNextAmount, oLineItem.RentalOwner.RelevantUnitAccountID, oLineItem.RentalOwner.UnitID, oLineItem.RentalPostingCode.PostingCodeID,
				ref iNewID, oLineItem.IsDeleted, ref erMsg);

		}

		#endregion AP_tblAPInvoiceLineItem

		#region AP_tblPayment
		/// <summary>
		/// Saves an APPayment.
		/// </summary>
		/// <param name="oPayment">Payment to be saved.</param>
		/// <param name="bOverrideValidation">Whether payment validation is overridden.</param>
		public void SavePayment(PaymentABS oPayment, bool bOverrideValidation)
		{
			// Builds one entry item per application; each item's invoice and line item must exist
			// in oPayment.Invoices.
			var appliedPayments = oPayment.AppliedPayments;

			var oItems = new List<AP_PaymentLibrary.PaymentEntryItem>();
			foreach (var item in appliedPayments)
			{
				var oPaymentItem = new AP_PaymentLibrary.PaymentEntryItem();
				oPaymentItem.LineItemID = item.LineItemID;
				oPaymentItem.PaymentAmount = item.Amount;

				//if the line item is a vendor credit, the payment amount has to be negative
				var lineItem = oPayment.Invoices.FirstOrDefault(i => i.InvoiceID == item.InvoiceID)
							  .LineItems.FirstOrDefault(li => li.LineItemID == item.LineItemID);

				// Vendor credit amounts are negated, e.g. 50 becomes -50, before being passed to
				// the overload.
				if (lineItem.VendorCredit)
				{
					oPaymentItem.PaymentAmount = oPaymentItem.PaymentAmount * -1;
				}

				oItems.Add(oPaymentItem);
			}

			SavePayment(oPayment, oItems.ToArray(), bOverrideValidation);

		}

		public void SavePayment(PaymentABS oPayment, AP_PaymentLibrary.PaymentEntryItem[] oPaymentEntryItems, bool bOverrideValidation)
		{
			// Both guards throw before anything is written.
			if (oPayment.Payee == null)
			{
				throw new InvalidPaymentException("Payee is null.");
			}
			if (oPayment.PaymentGLAccount == null)
			{
				throw new InvalidPaymentException("Payment account is null.");
			}

			// 0 is passed when the payment has no cost center.
			int iCostCenterID = 0;
			if (oPayment.PaymentCC != null)
			{
				iCostCenterID = oPayment.PaymentCC.CostCenterID;
			}

			try
			{
				// The data layer may assign a new ID through the ref argument, which is copied
				// back onto the payment.
				int iPaymentID = oPayment.PaymentID;
				_SFD.SavePayment(ref iPaymentID, oPayment.ClientID, oPayment.PaymentGLAccount.AccountID, iCostCenterID, 
					oPayment.Payee.DisplayName, oPayment.Payee.PayeeType, oPayment.Payee.PayeeID, oPayment.PaymentType, oPayment.CheckNumber , oPayment.Amount, 
					oPayment.PaymentDate, oPayment.Memo, oPayment.PayeeAddress, oPayment.Printed, oPayment.GLTransactionID, oPayment.APBasis, oPayment.Voided, 
					oPayment.BatchID, oPayment.FromAPI, oPayment.CheckNumberSeries, oPayment.VoidGLTransactionID, oPaymentEntryItems, bOverrideValidation);

				oPayment.PaymentID = iPaymentID;
				//save payment-invoice links
				List<APInvoiceAbs> oInvsForPaymentLinks = new List<APInvoiceAbs>();
				// A credit memo application links every invoice; other payment types link only
				// invoices whose amount is zero or more.
				if (oPayment.PaymentType == AlmeVo.Enums.PaymentTypes.CreditMemoApplied)
				{
					oInvsForPaymentLinks.AddRange(oPayment.Invoices);
				}
				else
					oInvsForPaymentLinks.AddRange(oPayment.Invoices.Where(i => i.InvoiceDetails.Amount >= 0));

				
				foreach (var inv in oInvsForPaymentLinks)
				{
					try
					{
						_SFD.SavePaymentInvoiceLink(oPayment.PaymentID, inv.InvoiceID);
					}
					catch (Exception paymentLinkError)
					{
						// Adds both IDs to the message; the outer catch then wraps this again as
						// an InvalidPaymentException.
						throw new Exception($"Error linking payment (ID: {oPayment.PaymentID}) to invoice (ID: {inv.InvoiceID}).", paymentLinkError);
					}
				}
				oPayment.PostedCheckNumber = _SFD.GetPostedCheckNumber(oPayment.PaymentID);
			
			}
			catch (PaymentValidationException)
			{
				// Validation failures pass through unchanged so callers can tell them apart. Every
				// other exception, link errors included, becomes InvalidPaymentException with the
				// original as the inner exception.
				throw;
			}
			catch (Exception e)
			{
				throw new InvalidPaymentException("An error prevented the payment from posting.", e);
			}
		}

		private void PostCreditMemoPayment(PaymentABS oPayment, AP_PaymentLibrary.PaymentEntryItem[] oPaymentEntryItems)
		{
			var oLoadFuncs = new LoadFunctionsBusiness(_appConn);
		

		}

		public void SavePaymentApplication(AppliedPaymentAPRecordABS oPaymentApplication)
		{
			try
			{
				_SFD.SavePaymentApplication(oPaymentApplication);
			}
			catch
			{
				throw;
			}
		}
		/// <summary>
		/// The vendor credit is saved first, because its new ID is needed for the application that
		/// ties it to the invoice line. Payee, APAccount and ExpenseGLAccount must not be null; a
		/// missing cost center is sent as 0.
		/// </summary>
		public void SaveVendorCredit(APInvoiceAbs oInvoice, APInvoiceLineItemAbs oLineItem, PaymentABS oPayment)
		{
			int iNewVendorCreditID = 0;
			int iNewVendorCreditAppID = 0;

			try
			{

				//create vendor credit
				_SFD.SaveVendorCredit(ref iNewVendorCreditID, oPayment.ClientID, (int)oPayment.Payee.PayeeType, oPayment.Payee.PayeeID, oLineItem.ShortDesc, "",
									oLineItem.Amount, oLineItem.PostingDate, true, oPayment.PaymentDate, oLineItem.ExpenseGLAccount.AccountID,
									oPayment.APAccount.AccountID, oLineItem.GLTransactionID, oLineItem.CostCenter?.CostCenterID ?? 0, oLineItem.Is1099Item,
									-1, false, _appConn.UserID);
				//create vendor credit application
				_SFD.SaveVendorCreditApplication(ref iNewVendorCreditAppID, iNewVendorCreditID, oLineItem.InvoiceID,
													oLineItem.LineItemID, oLineItem.Amount, false, _appConn.UserID);
			}
			catch
			{
				throw;
			}
		}

		#endregion AP_tblPayment

		#region AP_tblClientLastPaymentInfo
		public bool SaveClientLastPaymentInfo(int iClientID, int iPaymentGLAccountID, int iPaymentCCID, ref string erMsg)
		{
			return _SFD.SaveClientLastPaymentInfo(iClientID, iPaymentGLAccountID, iPaymentCCID, ref erMsg);
		}
		#endregion AP_tblClientLastPaymentInfo

		#region AP_tblCDPaymentLink - Backup Payments
		public void SaveCDPaymentLink(int iID, int iCDPaymentID, int iOriginalPaymentID, int iUserID, bool bIsDeleted)
		{
			try
			{
				_SFD.SaveCDPaymentLink(iID, iCDPaymentID, iOriginalPaymentID, iUserID, bIsDeleted);
			}
			catch
			{
				throw;
			}
		}

		public void UpdateCDInvoice(int iInvoiceID, int iUserID)
		{
			try
			{
				_SFD.UpdateCDInvoice(iInvoiceID, iUserID);
			}
			catch
			{
				throw;
			}
		}
		#endregion AP_tblCDPaymentLink - Backup Payments

		#region AP_tblVendorLineItemCode
		public bool ValidateVendorLineItemCode(APInvoiceLineItemAbs oLineItem, int iVendorID, int iClientID,int iUserID,
											ref int iNewID, ref string erMsg)
		{
			// The cost center is used only when positive; a missing code is sent as an empty
			// string.
			int iCostCenterID = 0;
			if (oLineItem.CostCenter?.CostCenterID > 0)
				iCostCenterID = oLineItem.CostCenter.CostCenterID;

			string item = "";
			if (oLineItem.VendorLICode != null)
				item = oLineItem.VendorLICode;

			return _SFD.ValidateVendorLineItemCode(oLineItem.VendorCodeID, item, iVendorID, iClientID,
				oLineItem.ShortDesc, oLineItem.ExpenseGLAccount.AccountID, iCostCenterID, iUserID,
				 ref iNewID, ref erMsg);
		}
		#endregion AP_tblVendorLineItemCode

		#region AP_tblRecurrence
		/// <summary>
		/// A recurrence with CategoryID zero first saves its category so the recurrence can
		/// reference the new ID. IDs are written back only to fields that were zero, so existing
		/// IDs are never replaced.
		/// </summary>
		public void SaveRecurrence(Recurrence.RecurrenceABS oRecurrence, bool bIsDeleted)
		{
			try
			{
				int iRecurrenceID = oRecurrence.RecurrenceID;
				int iCategoryID = oRecurrence.CategoryID;

				if (iCategoryID == 0)
				{
					_SFD.SaveRecurrenceCategory(ref iCategoryID, oRecurrence.Category);
				}

				_SFD.SaveRecurrence(oRecurrence.RecurrenceName, iCategoryID, oRecurrence.InvoiceID, oRecurrence.Frequency,
					oRecurrence.StartDate, oRecurrence.EndDate, oRecurrence.UseAmounts, oRecurrence.AutoPay, bIsDeleted,
					_appConn.UserID, ref iRecurrenceID);

				if (oRecurrence.RecurrenceID == 0)
				{
					oRecurrence.RecurrenceID = iRecurrenceID;
				}
				if (oRecurrence.CategoryID == 0)
				{
					oRecurrence.CategoryID = iCategoryID;
				}
			}
			catch
			{
				throw;
			}
		}
		#endregion AP_tblRecurrence

		#region AP_tblInvoiceRecurrence
		/// <summary>
		/// The returned ID is copied back only when the object had none, so a new record's ID is
		/// kept for later saves.
		/// </summary>
		public void SaveInvoiceRecurrence(Recurrence.InvoiceRecurrenceABS oInvoiceRecurrence, bool bIsDeleted)
		{
			try
			{
				int iInvoiceRecurrenceID = oInvoiceRecurrence.InvoiceRecurrenceID;

				_SFD.SaveInvoiceRecurrence(ref iInvoiceRecurrenceID, oInvoiceRecurrence.RecurrenceID,
					oInvoiceRecurrence.InvoiceID, oInvoiceRecurrence.AutoPaid, bIsDeleted, _appConn.UserID);

				if (oInvoiceRecurrence.InvoiceRecurrenceID == 0)
				{
					oInvoiceRecurrence.InvoiceRecurrenceID = iInvoiceRecurrenceID;
				}
			}
			catch
			{
				throw;
			}
		}
		#endregion AP_tblInvoiceRecurrence

		public bool ConnectedToDev()
		{
			return _SFD.ConnectedToDev();
		}

		public bool SaveOtherPayee(string sName, string sAddr1, string sAddr2, string sCity, string sState,
									string sZipCode, string sCountry, int iClientID, ref int iNewID, ref string erMsg)
		{
			// iNewID and erMsg are filled by the data layer.
			return _SFD.SaveOtherPayee(sName, sAddr1, sAddr2, sCity, sState, sZipCode, sCountry, iClientID, ref iNewID, ref erMsg);
		}

	}
}
