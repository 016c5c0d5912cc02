/*
 * Saves an invoice and everything attached to it, then posts the needed GL transactions. The
 * header is saved first so its new id can be stamped on line items, dates and workflow actions.
 * Line items are saved and summed into the invoice amount. Pending stage actions are gathered into
 * Invoice.Actions and saved: reversals first, then each untaken action is posted to the GL where
 * needed. Approval flags, the remaining balance from applied payments, details and any recurrence
 * are saved after that. A failed save sets helper and returns early, while unexpected exceptions
 * are logged and rethrown. FixRejectedAndOnHoldActions runs before the actions are saved, so the
 * corrective actions it adds are saved with the rest.
 */
using Abstracts.AP;
using Abstracts.AP.Payments;
using Abstracts.General;
using Abstracts.GL;
using APEmptyClasses.Functions;
using APFunctions;
using APStatic.Enums;
using APUtilities;
using APBusiness;
using AlmeVo;
using static AlmeVo.Enums;
using WorkFlowActionTypes = APStatic.Enums.APEnums.WorkFlowActionTypes;
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using static APStatic.Enums.APEnums;

namespace APApplicationLayer
{
	public partial class APInvoiceEntry
	{
		/// <summary>
		/// Saves the Invoice and its Detail records.  GL Transaction records are created if needed.
		/// </summary>
		/// <param name="helper"></param>
		public void SaveInvoice(ErrorHelperABS helper)
		{
			// Entry is logged with helper as the argument. The elapsed time is logged in the
			// finally block whether the save returns, fails through helper or throws.
			LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod() as System.Reflection.MethodInfo, "AP.New Invoice Entry", new object[] { helper }, false);
			Stopwatch sw = Stopwatch.StartNew();
			try
			{
				bool repost = false;
				string message = "";

				var handling = new APFunctions.SaveFunctionsBusiness(APConn);

				int invoiceId = 0;
				// This is captured before SaveAPInvoice assigns the id. It decides below whether
				// RemainingBalance is seeded and whether a recurrence record is created.
				bool wasNew = Invoice.InvoiceID == 0;

				// The header must be saved first because the returned id is stamped on the
				// details, line items, dates and actions that follow.
				if (!handling.SaveAPInvoice(Invoice, ref invoiceId, ref message))
				{
					helper.SomethingWrong = true;
					helper.Message = message;
					return;
				}
				Invoice.InvoiceID = invoiceId;
				Invoice.InvoiceDetails.InvoiceID = Invoice.InvoiceID;

				#region line items

				// This is the net invoice amount. Non-deleted lines add and vendor-credit lines
				// subtract. Example: lines of 100 and 30, where the 30 is a vendor credit, give
				// 70. Deleted lines are still saved so the deletion persists, but they are not
				// counted.
				decimal currentInvoieAmount = 0.0M;
				foreach (var item in Invoice.LineItems)
				{
					string thisMessage;
					// Lines this check turns down are neither saved nor counted in the amount.
					if (ShouldISaveThisLineItem(item))
					{
						int lineItemId = 0;
						thisMessage = "";
						item.InvoiceID = Invoice.InvoiceID;
						// Vendor line codes are validated only when the code is non-empty and the
						// payee is a vendor. The resolved code id is stored on the line before it
						// is saved.
						if (item.VendorLICode != "" && Invoice.InvoiceDetails.Payee.PayeeType == ObjectTypes.Vendor)
						{
							int vendorCodeId = 0;
							if (!handling.ValidateVendorLineItemCode(item, Invoice.InvoiceDetails.Payee.PayeeID, Invoice.ClientID, APConn.UserID, ref vendorCodeId, ref message))
							{
								helper.SomethingWrong = true;
								helper.FunctionName = "";
								helper.Message = message;
								return;
							}
							item.VendorCodeID = vendorCodeId;
						}
						if (!handling.SaveInvoiceLineItem(item, ref lineItemId, ref thisMessage))
						{
							helper.SomethingWrong = true;
							helper.FunctionName = "";
							helper.Message = thisMessage;
							return;
						}
						item.LineItemID = lineItemId;
						if (!item.IsDeleted)
						{
							if (!item.VendorCredit)
							{
								currentInvoieAmount += item.Amount;
							}
							else
							{
								currentInvoieAmount -= item.Amount;
							}
						}
					}
				}

				// The repost decision uses the freshly summed amount. When true, it makes the
				// Expensed stage unpost and then repost below.
				if (DoWeNeedToRepostExpense(currentInvoieAmount))
				{
					repost = true;
				}

				Invoice.InvoiceDetails.Amount = currentInvoieAmount;
				// RemainingBalance is seeded only for a new invoice. It is set from the applied
				// payments further below.
				if (wasNew)
				{
					Invoice.InvoiceDetails.RemainingBalance = currentInvoieAmount;
				}
				#endregion

				#region Dates
				// Dates are saved here, and again at the end only when a StagePosted action
				// changed PostingDate.
				if (!handling.SaveAPInvoiceDates(Invoice.InvoiceID, Invoice.InvoiceDates, ref message))
				{
					helper.SomethingWrong = true;
					helper.FunctionName = "";
					helper.Message = message;
					return;
				}
				#endregion

				#region Actions

				bool postingSet = false;
				var emptyClass = new CreateEmptyClass();

				// A process attached to the invoice takes precedence over the entry's own Process.
				APWorkFlowProcessAbs process2 = Invoice.Process ?? Process;

				foreach (var stage in process2.Stages)
				{
					// For a repost, one StageUnposted and one StagePosted action are added unless
					// one of that type is already pending, so the expense is reversed and then
					// posted again.
					if (repost && stage.Type == WorkFlowTypes.Expensed)
					{
						if (!stage.PendingActions.Any(pa => pa.ActionType == WorkFlowActionTypes.StageUnposted))
						{
							stage.PendingActions.Add(APBusiness.APFactory.CreateInvoiceAction(
								Invoice.InvoiceID,
								stage,
								APConn.UserID,
								APConn.DisplayName,
								WorkFlowActionTypes.StageUnposted
								));
						}

						if (!stage.PendingActions.Any(pa => pa.ActionType == WorkFlowActionTypes.StagePosted))
						{
							stage.PendingActions.Add(APBusiness.APFactory.CreateInvoiceAction(
								Invoice.InvoiceID,
								stage,
								APConn.UserID,
								APConn.DisplayName,
								WorkFlowActionTypes.StagePosted
								));
						}
					}

					// Each stage's pending actions are copied into Invoice.Actions with the
					// invoice id. An action whose type casts to 255 stops the save and reports the
					// current message.
					for (int i = 0; i < stage.PendingActions.Count; i++)
					{
						if ((int)stage.PendingActions[i].ActionType == 255)
						{
							helper.SomethingWrong = true;
							helper.FunctionName = "";
							helper.Message = message;
							return;
						}

						stage.PendingActions[i].InvoiceID = Invoice.InvoiceID;
						Invoice.Actions.Add(stage.PendingActions[i]);
					}

					foreach (var toReverse in Invoice.Actions.DistinctActionsToReverse(stage.StageID))
					{
						//if we find a reversal but no unreversed action of the same type, we need to create an pending action of the same type so that the code below will reverse the action.  It will appear as though the reversed action is NEW but will closely mirror the old action with some different dates.
						if (!Invoice.Actions.Any(a => a.ActionType == toReverse.OppositeType() && !a.IsTaken))
						{
							Invoice.Actions.Add(APBusiness.APFactory.CreateInvoiceAction(
													Invoice.InvoiceID,
													stage,
													APConn.UserID,
													APConn.DisplayName,
													toReverse.OppositeType()));
						}
					}
				}

				// This is null when the process has no CheckRequest stage, and the auto
				// ready-to-pay step below is then skipped.
				APStageAbs readyToPay = process2.Stages.FirstOrDefault(p => p.Type == WorkFlowTypes.CheckRequest);

				// Clients are loaded lazily. A failure reported through helper is turned into an
				// exception, which the catch block logs and rethrows.
				if (Clients == null)
				{
					var loading = new APFunctions.LoadFunctionsBusiness(APConn);
					Clients = loading.LoadAPInvoiceClients(helper);
					if (helper.SomethingWrong)
					{
						throw new Exception(helper.Message);
					}
				}

				APClientDisplayAbs client = Clients.FirstOrDefault(p => p.ClientID == Invoice.ClientID);

				// This only fires on the change from not rejected (in the snapshot of the last
				// save) to rejected. A ReadyToPay action that is not pending reversal is then
				// countered with an automatic NotReadyToPay action dated now.
				if (this.OldInvoice.InvoiceDetails.Status != null && this.OldInvoice.InvoiceDetails.Status.Rejected == false && this.Invoice.InvoiceDetails.Status.Rejected == true)
				{
					if (Invoice.Actions.Any(a => a.ActionType == WorkFlowActionTypes.ReadyToPay && !a.IsPendingReversal()))
					{
						APInvoiceActionABS reverseAction = APBusiness.APFactory.CreateInvoiceAction(Invoice.InvoiceID, readyToPay, APConn.UserID, APConn.DisplayName, WorkFlowActionTypes.NotReadyToPay, DateTime.Now);
						reverseAction.ActionText = "Auto: " + reverseAction.ActionText;
						Invoice.Actions.Add(reverseAction);
					}

				}

				if (readyToPay != null)
				{ //this is a system flag that this invoice is is the last stage and is approved so just create and save the ready to pay step.
					// The ready-to-pay action is added automatically only when the invoice allows
					// advancing and the client's workflow has AutoCheck set. Its text is prefixed
					// "Auto: " like the rejection counter above.
					if (Invoice.AllowAdvanceToReadyToPay() && client.WorkflowSettings.AutoCheck)
					{
						APInvoiceActionABS autoCompleteAction = this.AutoCompleteAction(readyToPay, ReadyToPayActionDate());
						autoCompleteAction.InvoiceID = this.Invoice.InvoiceID;
						autoCompleteAction.ActionText = "Auto: " + autoCompleteAction.ActionText;
						Invoice.Actions.Add(autoCompleteAction);
					}
				}

				// This must run before the saving loops so that any Rejected, Unrejected, OnHold
				// or Released action it adds gets saved and alerted.
				FixRejectedAndOnHoldActions();


				// Only untaken reversal actions are handled in this first pass. Each is saved to
				// get an ActionID. Every saved, unreversed action of the opposite type is then
				// marked Reversed, given that id as ReversalID, and set untaken so the main loop
				// saves it again. The reversal itself stays untaken, so the main loop posts its GL
				// reversal. That loop finds the reversed action through the ReversalID set here.
				foreach (var action in Invoice.Actions.FindAll(c => !c.IsTaken && c.IsReversalType()))
				{//Reversals only
					int actionId = 0;
					string thisMessage = "";
					if (action.InvoiceID == 0) { action.InvoiceID = Invoice.InvoiceID; }

					if (!handling.SaveInvoiceAction(action, ref actionId, ref thisMessage))
					{
						helper.SomethingWrong = true;
						helper.FunctionName = "";
						helper.Message = thisMessage;
						return;
					}
					action.ActionID = actionId;

					if (Invoice.Actions.Any(a => a.ActionType == action.OppositeType() && a.ReversalID == 0 && a.ActionID > 0))
					{
						foreach (var a in Invoice.Actions.FindAll(a => a.ActionType == action.OppositeType() && a.ReversalID == 0 && a.ActionID > 0))
						{
							a.Reversed = true;
							a.ReversalID = action.ActionID;
							a.IsTaken = false;
							//in case this gets called again, we want to recognize immediately that this action has been reversed.  This is important when posting later.
						}
					}
				}


				if (Clients == null)
				{
					LoadClients(helper);
					if (helper.SomethingWrong)
					{
						throw new Exception(helper.Message);
					}
				}

				//reclass to post to the GL
				foreach (var tp in ReclassTransactionsToPost)
				{
					// Each reclass transaction gets a fresh id from CreateTransaction, which is
					// copied to every one of its GL records before posting. It is recorded on a
					// LineItemReclassed action and added to Invoice.Actions for the loop below.
					var actionToPost = APBusiness.APFactory.CreateInvoiceAction(Invoice.InvoiceID, WorkFlowActionTypes.LineItemReclassed, APConn.UserID, APConn.DisplayName, "Invoice Line Item Reclassed");
					tp.TCID = this.CreateTransaction().TCID;
					foreach (var record in tp.GLRecords)
						record.TransactionID = tp.TCID;
					PostToGL(tp);
					actionToPost.GLTransactionID = tp.TCID;
					if (Invoice.GLTransactions == null)
					{
						Invoice.GLTransactions = new List<GLTransactionABS>();
					}
					Invoice.GLTransactions.Add(tp);
					Invoice.Actions.Add(actionToPost);
				}

				//create list of actions, ordering reversals first.
				foreach (APInvoiceActionABS action in Invoice.Actions.FindAll(c => !c.IsTaken).OrderByDescending(a => a.IsReversalType()))
				{
					if (action.InvoiceID == 0)
					{
						action.InvoiceID = Invoice.InvoiceID;
					}

					GLTransactionABS t = null;

					//if this is a reversal action we skip everything and post the reversal
					if (!action.IsReversalType())
					{
						//Just need to validate these are the actions we expect to use:
						if (action.ShouldPostToGL() && !action.Reversed)
						{
							//code for dealing with manual transactions
							var actionDate = action.ActionTakenDate;

							// For manual-check and credit-memo payments, a Paid action posts on
							// ManualPaymentDate instead of the action date.
							if (Invoice.InvoiceDetails.PaymentType == AlmeVo.Enums.PaymentTypes.ManualCheck || Invoice.InvoiceDetails.PaymentType == AlmeVo.Enums.PaymentTypes.CreditMemoApplied)
							{
								if (action.ActionType == WorkFlowActionTypes.Paid)
								{
									actionDate = Invoice.InvoiceDetails.ManualPaymentDate;
								}
							}

							// The transaction is built against the client's AP account for the
							// chosen date. Being non-null, it is posted to the GL below.
							t = GetTransaction(Invoice, GetClient(Invoice.ClientID).APAccount, actionDate);
							// Posting records the date on the invoice dates and status, creating
							// an empty status if none exists. It then stamps every line item,
							// deleted ones included, with the transaction id and date and saves
							// it. Any failed line save stops the save.
							if (action.ActionType == WorkFlowActionTypes.StagePosted)
							{
								postingSet = true;
								Invoice.InvoiceDates.PostingDate = actionDate;
								if (Invoice.InvoiceDetails.Status == null)
								{
									Invoice.InvoiceDetails.Status = emptyClass.GetEmptyInvoiceStatus();
								}
								Invoice.InvoiceDetails.Status.APPosted = true;
								Invoice.InvoiceDetails.Status.APPostingDate = actionDate;
								foreach (var lineItem in Invoice.LineItems)
								{
									int itemId = 0;
									string thisMessage = "";
									lineItem.GLTransactionID = t.TCID;
									lineItem.PostingDate = actionDate;
									if (!handling.SaveInvoiceLineItem(lineItem, ref itemId, ref thisMessage))
									{
										helper.SomethingWrong = true;
										helper.FunctionName = "";
										helper.Message = thisMessage;
										return;
									}
								}
							}
						}
					}
					else
					{
						if (action.ShouldPostToGL())
						{
							// This is the action whose ReversalID was set to this reversal's id in
							// the reversal pass above; the GL reversal transaction is built from
							// it.
							var reverseAction = Invoice.Actions.FirstOrDefault(a => a.ReversalID == action.ActionID);
							t = GetReversalTransaction(reverseAction);
							t.InvoiceID = Invoice.InvoiceID;
							Invoice.InvoiceDetails.Status.APPosted = false;
							// Unposting clears the GL link and resets the posting date on each
							// non-deleted line. A failure of these line saves stops the save.
							if (action.ActionType == WorkFlowActionTypes.StageUnposted)
							{//reset some items
								foreach (var lineItem in Invoice.LineItems)
								{
									if (!lineItem.IsDeleted)
									{
										lineItem.GLTransactionID = 0;
										lineItem.PostingDate = DateTime.Parse("1899-12-30 00:00:00.000");
										int thisId = 0;
										string thisMessage = "";
										if (!handling.SaveInvoiceLineItem(lineItem, ref thisId, ref thisMessage))
										{
											helper.SomethingWrong = true;
											helper.FunctionName = "";
											helper.Message = thisMessage;
											return;
										}
									}
								}
								// The status posting date gets the same reset value as the line
								// items.
								Invoice.InvoiceDetails.Status.APPostingDate = DateTime.Parse("1899-12-30 00:00:00.000");
							}
						}
					}

					// Any action that produced a transaction has it posted, linked by TCID and
					// added to Invoice.GLTransactions, which is created on first use.
					if (t != null)
					{
						PostToGL(t);
						action.GLTransactionID = t.TCID;
						if (Invoice.GLTransactions == null)
						{
							Invoice.GLTransactions = new List<GLTransactionABS>();
						}
						Invoice.GLTransactions.Add(t);
					}

					int actionId = 0;
					string actionMessage = "";
					// Every processed action is saved, whether or not it posted. ActionID and
					// IsTaken are set only after the save, so an action already marked taken is
					// skipped by these loops on a later save.
					if (!handling.SaveInvoiceAction(action, ref actionId, ref actionMessage))
					{
						helper.SomethingWrong = true;
						helper.FunctionName = "";
						helper.Message = actionMessage;
						return;
					}
					// A StageApproved action also saves an approval record when TakenBy is
					// positive. The username defaults to the current display name.
					if (action.ActionType == WorkFlowActionTypes.StageApproved)
					{
						if (action.TakenByUsername == null)
						{
							action.TakenByUsername = APConn.DisplayName;
						}
						if (action.TakenBy > 0)
						{
							if (!handling.SaveInvoiceApproval(action.TakenBy, Invoice.InvoiceID, Invoice.ClientID, action.TakenByUsername, ref actionMessage))
							{
								helper.SomethingWrong = true;
								helper.FunctionName = "";
								helper.Message = actionMessage;
								return;
							}
						}
					}
					action.ActionID = actionId;
					action.IsTaken = true;
					CreateActionAlert(action);
				}

				// The approval flags and their dates are recomputed from the full action list on
				// each save.
				Invoice.APApproved = IsInvoiceApprovalComplete(Invoice, WorkFlowTypes.APApproval);
				if (Invoice.APApproved)
				{
					Invoice.APApprovedDate = ActionDate(Invoice, WorkFlowTypes.APApproval);
				}
				Invoice.MgrApproved = IsInvoiceApprovalComplete(Invoice, WorkFlowTypes.MgrApproval);
				if (Invoice.MgrApproved)
				{
					Invoice.MgrApprovedDate = ActionDate(Invoice, WorkFlowTypes.MgrApproval);
				}
				Invoice.BoardApproved = IsInvoiceApprovalComplete(Invoice, WorkFlowTypes.BoardApproval);
				if (Invoice.BoardApproved)
				{
					Invoice.BoardApprovedDate = ActionDate(Invoice, WorkFlowTypes.BoardApproval);
				}

				// Each check pairs a positive action type with its opposite, such as Received with
				// Paper.
				Invoice.Received = IsThisActionTrue(Invoice, WorkFlowActionTypes.Received, WorkFlowActionTypes.Paper);
				if (Invoice.Received)
				{
					Invoice.ReceivedDate = ActionDate(Invoice, WorkFlowTypes.Receive);
				}
				Invoice.Validated = IsThisActionTrue(Invoice, WorkFlowActionTypes.Valid, WorkFlowActionTypes.Invalid);
				if (Invoice.Validated)
				{
					Invoice.ValidatedDate = ActionDate(Invoice, WorkFlowTypes.Validation);
				}
				Invoice.ReadyToPay = IsThisActionTrue(Invoice, WorkFlowActionTypes.ReadyToPay, WorkFlowActionTypes.NotReadyToPay);
				if (Invoice.ReadyToPay)
				{
					Invoice.ReadyToPayDate = ActionDate(Invoice, WorkFlowTypes.CheckRequest);
				}

				#region Status

				decimal totalAppliedPayment = 0.00M;

				// Payments are loaded lazily and may still be null afterwards, in which case no
				// payments are applied.
				if (Payments == null)
				{
					this.LoadPaymentsForInvoice();
				}
				if (Payments != null)
				{
					foreach (var payment in Payments)
					{
						if (payment != null)
						{
							decimal oustandingAppliedAmount = 0.00M;
							foreach (var app in payment.AppliedPayments)
							{
								// Only applications from non-voided payments, aimed at this
								// invoice and not deleted, count. An application whose line is
								// found with ObjectState Deleted is skipped. Against a
								// vendor-credit line the absolute amount subtracts; otherwise,
								// including when no matching line is found, it adds. Example: 50
								// on a normal line and 20 on a credit line give 30.
								if (!payment.Voided && app.InvoiceID == Invoice.InvoiceID && !app.IsDeleted)
								{
									APInvoiceLineItemAbs li = Invoice.LineItems.Find(l => l.LineItemID == app.LineItemID);
									if (li == null || li.ObjectState != ObjectStates.Deleted)
									{
										if (li != null)
										{
											if (li.VendorCredit)
											{
												oustandingAppliedAmount = oustandingAppliedAmount - Math.Abs(app.Amount);
											}
											else
											{
												oustandingAppliedAmount = oustandingAppliedAmount + Math.Abs(app.Amount);
											}
										}
										else
										{
											oustandingAppliedAmount = oustandingAppliedAmount + Math.Abs(app.Amount);
										}
									}
								}
							}
							totalAppliedPayment += oustandingAppliedAmount;
						}
					}
				}
				// remainingBalance is computed here and stored with the invoice details.
				decimal remainingBalance = Invoice.InvoiceDetails.Amount - totalAppliedPayment;
				// Example: an amount of 70 with 30 applied leaves 40. This replaces the seed set
				// for a new invoice earlier.
				Invoice.InvoiceDetails.RemainingBalance = remainingBalance;

				// Details are saved only after the amount, status flags and balance are all set.
				if (!handling.SaveAPInvoiceDetails(Invoice, false, ref message))
				{
					helper.SomethingWrong = true;
					helper.FunctionName = "APApplicationLayer.APInvoiceEntry.SaveInvoice.SaveAPInvoiceDetails";
					helper.Message = message;
					return;
				}

				if (postingSet)
				{
					if (!handling.SaveAPInvoiceDates(Invoice.InvoiceID, Invoice.InvoiceDates, ref message))
					{
						helper.SomethingWrong = true;
						helper.FunctionName = "";
						helper.Message = message;
						return;
					}
				}

				#endregion

				#endregion

				#region Recurring

				// A recurrence record is created only the first time a recurring invoice is saved.
				// It links the new id to the recurrence found for ParentInvoiceID.
				if (wasNew && Invoice.Recurring)
				{
					var record = APBusiness.APFactory.GetEmptyInvoiceRecurrence();
					var repeat = Recurrence(Invoice.ParentInvoiceID);
					record.InvoiceID = Invoice.InvoiceID;
					record.RecurrenceID = repeat.RecurrenceID;
					SaveInvoiceRecurrence(record);
				}
				#endregion

				// The list is cleared so a later save does not post the same reclass transactions
				// again.
				if (ReclassTransactionsToPost != null)
				{
					ReclassTransactionsToPost.Clear();
				}

				OldInvoice = null;
				// The clone becomes the baseline for the rejection check on the next save. Early
				// returns leave the previous baseline in place.
				OldInvoice = (APInvoiceAbs)Invoice.Clone();

			}
			catch (Exception ex)
			{
				// Failures reported through helper return without throwing. Only exceptions reach
				// this block, where they are logged and rethrown.
				LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod() as System.Reflection.MethodInfo, ex);
				throw;
			}
			finally
			{
				sw.Stop();
				LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod() as System.Reflection.MethodInfo, sw.ElapsedMilliseconds, "AP.New Invoice Entry");
			}
		}

		private void FixRejectedAndOnHoldActions()
		{
			LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod() as System.Reflection.MethodInfo, "AP.New Invoice Entry", false);
			Stopwatch sw = Stopwatch.StartNew();
			try
			{
				// This keeps the action history in line with the Rejected and OnHold status flags
				// by adding one corrective action when the counts and the flag disagree.
				bool rejected = false, unrejected = false, shouldBeRejected = false;

				// Deleted actions are ignored. More rejections than unrejections means the history
				// reads as rejected.
				int rejects = Invoice.Actions.Where(a => a.ActionType == WorkFlowActionTypes.Rejected && !a.IsDeleted).Count();
				int unrejects = Invoice.Actions.Where(a => a.ActionType == WorkFlowActionTypes.Unrejected && !a.IsDeleted).Count();

				if (rejects > unrejects)
				{
					shouldBeRejected = true;
				}
				else
				{
					shouldBeRejected = false;
				}
				if (Invoice.InvoiceDetails != null)
				{
					if (Invoice.InvoiceDetails?.Status != null)
					{
						// When the history says rejected but the flag is clear, an Unrejected
						// action is added. Example: 2 rejects, 1 unreject and Rejected false add
						// an Unrejected, making it 2 to 2. In the reverse case a Rejected action
						// is added.
						if (shouldBeRejected && Invoice.InvoiceDetails.Status.Rejected == false)
						{//invoice not tagged properly
							rejected = false;
							unrejected = true;
						}
						else if (!shouldBeRejected && Invoice.InvoiceDetails.Status.Rejected == true)
						{
							rejected = true;
							unrejected = false;
						}
					}
				}


				// The rejection text is built from the status's RejectedByType and RejectedReason.
				if (rejected)
				{
					// create the rejection action
					Invoice.Actions.Add(APBusiness.APFactory.CreateInvoiceAction(Invoice.InvoiceID, WorkFlowActionTypes.Rejected, this.APConn.UserID, this.APConn.DisplayName, "Invoice Rejected by: " + this.Invoice.InvoiceDetails.Status.RejectedByType.ToString() + ", Reason: " + this.Invoice.InvoiceDetails.Status.RejectedReason));
				}
				if (unrejected)
				{
					//create the unrejection action
					Invoice.Actions.Add(APBusiness.APFactory.CreateInvoiceAction(Invoice.InvoiceID, WorkFlowActionTypes.Unrejected, this.APConn.UserID, this.APConn.DisplayName, "Invoice Rejection Cleared"));
				}

				bool onHold = false, released = false, shouldBeOnHold = false;

				// Hold state is worked out the same way: more ActionOnHold than ActionReleased
				// actions means the history reads as on hold.
				int onHolds = Invoice.Actions.Where(a => a.ActionType == WorkFlowActionTypes.ActionOnHold && !a.IsDeleted).Count();
				int offHolds = Invoice.Actions.Where(a => a.ActionType == WorkFlowActionTypes.ActionReleased && !a.IsDeleted).Count();

				if (onHolds > offHolds)
				{
					shouldBeOnHold = true;
				}
				else
				{
					shouldBeOnHold = false;
				}
				if (Invoice.InvoiceDetails != null)
				{
					if (Invoice.InvoiceDetails?.Status != null)
					{
						// When the history says on hold but the flag is clear, a Released action
						// is added. When the flag is set but the history is balanced, an OnHold
						// action is added.
						if (shouldBeOnHold && Invoice.InvoiceDetails.Status.OnHold == false)
						{//invoice not tagged properly
							onHold = false;
							released = true;
						}
						else if (!shouldBeOnHold && Invoice.InvoiceDetails.Status.OnHold == true)
						{
							onHold = true;
							released = false;
						}
					}
				}
				if (onHold)
				{
					Invoice.Actions.Add(APBusiness.APFactory.CreateInvoiceAction(Invoice.InvoiceID, WorkFlowActionTypes.ActionOnHold, APConn.UserID, APConn.DisplayName, "Invoice On Hold"));
				}
				if (released)
				{
					//create the release action
					Invoice.Actions.Add(APBusiness.APFactory.CreateInvoiceAction(Invoice.InvoiceID, WorkFlowActionTypes.ActionReleased, APConn.UserID, APConn.DisplayName, "Invoice On Hold Cleared"));
				}

			}
			catch (Exception ex)
			{
				LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod() as System.Reflection.MethodInfo, ex);
				throw;
			}
			finally
			{
				sw.Stop();
				LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod() as System.Reflection.MethodInfo, sw.ElapsedMilliseconds, "AP.New Invoice Entry");
			}
		}
	}
}
