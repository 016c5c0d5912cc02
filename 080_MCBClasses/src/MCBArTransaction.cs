#region Imports
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Linq;
using System.Windows.Forms;
using Common_Objects;
using CaliberData;
using AlmeVo;
using static AlmeVo.Enums;
using SharedObjects;
#endregion

namespace MCBClasses
{
    /// <summary>
    /// Runs receivable reversals for one client. Each reversal first passes a chain of checks and
    /// prompts, and any failed check stops it with a message.
    /// </summary>
    public class MCBArTransaction
    {
        #region Private Variables

        private readonly Data _localDT;
        private readonly int _mcbClientId;
        private readonly Usr _gUsr;

        #endregion

        #region Constructors

        public MCBArTransaction(Data localDT, int mcbClientId, Usr gUsr)
        {
            _localDT = localDT;
            _mcbClientId = mcbClientId;
            _gUsr = gUsr;
        }

        #endregion

        #region ReverseEntry
        /// <summary>
        /// Reverses an entry for a given client.
        /// </summary>
        /// <param name="aRTransaction">The transaction whose entry needs reversed.</param>
        /// <param name="postingDate">The posting date of the reversal.</param>
        /// <param name="postingLimitDays">The maximum number of days that entries can be posted to the period from either today (in the future or past) or before the original posting date.</param>
        /// <param name="owner">The object used for the call to the ClosedPeriodMsgBox Function.</param>
        /// <param name="reason">The reason, or description of the reversal.</param>
        /// <param name="showReversal">Tells the object whether the Reversed Invoice Module should open to view the reversed order.</param>
        public void ReverseEntry(ARTransaction aRTransaction, DateTime postingDate, int postingLimitDays, Control owner, string reason = null, bool showReversal = false)
        {
            var sError = "";

            // The AR basis is refreshed from the client's current setting, so the reversal posts
            // under that basis rather than the one stored on the transaction.
            if (aRTransaction.ARBasis != Globals.GetClientARBasis(aRTransaction.ClientID))
                aRTransaction.ARBasis = Globals.GetClientARBasis(aRTransaction.ClientID);

            //Confirm invoice isn't a refund invoice first.
            if (aRTransaction.Refund)
            {
                // Refunds are never reversed here. They are undone by voiding the invoice in AP.
                MessageBox.Show("You cannot reverse a refund from this area, you must void the invoice from AP and it will reverse this entry.", "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return;
            }
            
            //Confirm that no payments have been partially reversed before an entire item can be reversed. 
            if (aRTransaction.PartiallyReversed)
            {
                // A full reversal is refused while any partial reversal is still in place.
                MessageBox.Show("You cannot reverse an item that has been partially reversed, please clear the partial reversal/reversals first.", "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return;
            }

            //Confirm that payments haven't been used to pay a refund invoice
            if (aRTransaction.Amount < 0)
            {
                var arParms = new ArrayList
                {
                    BuildParam.BuildParam(OleDbType.Integer, _mcbClientId * -1, "@UnitAccountID")
                };
                var ds = new DataSet();
                var dbparams = (OleDbParameter[])arParms.ToArray(typeof(OleDbParameter));
                if (!_localDT.ExecuteSPFill("[GetARTransactionPaymentIDSOnRefund]", ref dbparams, "AppPayments", ref ds, ref sError))
                {
                    MessageBox.Show(sError, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return;
                }
                // Any applied-payment row with this transaction's ID blocks the reversal.
                if (ds.Tables["AppPayments"].Select("ARTransactionID = " + aRTransaction.ID).Length != 0)
                {
                    MessageBox.Show(
                        "You cannot reverse this payment, it is applied to a refund. In order to reverse this entry you must first void the refund invoice from AP and it will reverse the refund entry. You can then reverse this payment.",
                        "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return;
                }
            }

            //Confirm that date being posted to should be posted. 
            if (postingLimitDays > 0)
            {
                // The time of day is dropped so the day differences below count whole days.
                var dReceiptDate = new DateTime(postingDate.Year, postingDate.Month, postingDate.Day);
                var iDays = (dReceiptDate - DateTime.Today).Days;
                var iTodayDays = (DateTime.Today - dReceiptDate).Days;
                var adjustDays = (dReceiptDate - aRTransaction.PostingDate).Days;
                // A reversal dated on the original posting date skips every limit check. The
                // compare includes time of day, so an original date that carries a time never
                // matches and always goes through the checks.
                if (dReceiptDate != aRTransaction.PostingDate)
                {
                    var bmsg = false;
                    var smsg = "";
                    // Only the first matching check is shown. For example, with a limit of 30,
                    // today 1 Mar and a date of 15 Apr, iDays is 45 and the future-from-today
                    // message is shown.
                    if (iDays > postingLimitDays)
                    {
                        bmsg = true;
                        smsg =
                            $"you are attempting to post GL entries to a date that is beyond the specified limit of {postingLimitDays} days from today. Do you wish to continue posting these entries with a posting date of {dReceiptDate.ToShortDateString()}?";
                    }
                    else if (adjustDays > postingLimitDays)
                    {
                        bmsg = true;
                        smsg =
                            $"you are attempting to post GL entries to a date that is beyond the specified limit of {postingLimitDays} days from {aRTransaction.PostingDate.ToShortDateString()}. Do you wish to continue posting these entries with a posting date of {dReceiptDate.ToShortDateString()}?";
                    }
                    else if (Math.Abs(iTodayDays) > postingLimitDays)
                    {
                        bmsg = true;
                        smsg =
                            $"you are attempting to post GL entries to a date that is beyond the specified limit of {postingLimitDays} days before today. Do you wish to continue posting these entries with a posting date of {dReceiptDate.ToShortDateString()}?";
                    }

                    // Answering No cancels the reversal. Answering Yes continues past the limit.
                    if (bmsg)
                        if (
                            MessageBox.Show(
                                "For the Corporate Accounting reversal, " + smsg,
                                "Posting Day Limit", MessageBoxButtons.YesNo, MessageBoxIcon.Question) !=
                            DialogResult.Yes)
                        {
                            MessageBox.Show("Reversal cancelled by user.", "Caliber", MessageBoxButtons.OK,
                                MessageBoxIcon.Asterisk);
                            return;
                        }
                }
            }
            
            //Set reversal description/reason
            string description;
            // An empty reason is not null, so it is used as given.
            if (reason != null)
                description = reason;
            else
                description = aRTransaction.Description + "- Void";
            //Confirm that you're not reversing past the original posting date
            if (postingDate <
                new DateTime(aRTransaction.PostingDate.Year, aRTransaction.PostingDate.Month,
                    aRTransaction.PostingDate.Day))
            {
                MessageBox.Show("You cannot select a reversal date prior to the original posting date.", "Caliber",
                    MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                return;
            }
            //Confirm that we can post GL Entries to the specified date
            if (!Globals.CCSettings.AllowPostingToThisPeriod(aRTransaction.ClientID, ClosingTypes.OwnerSite, postingDate))
                if (!Globals.ClosedPeriodMsgBox(owner, _gUsr))
                {
                    MessageBox.Show("Transaction was canceled.", "Caliber", MessageBoxButtons.OK,
                        MessageBoxIcon.Asterisk);
                    return;
                }

            //Confirm whether the user wants to credit interest fees charged to this transaction as well.
            var bReverseInterest = false;
            // Interest is credited only when the user confirms it. Otherwise only the entry itself
            // is reversed.
            if (aRTransaction.InterestHasBeenApplied)
                if (MessageBox.Show(
                        "For the Corporate Accounting reversal, interest fees have been charged to this transaction. Do you wish to credit those fees?",
                        "Caliber", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
                {
                    bReverseInterest = true;
                }
            //Reverse the entry in the transaction.
            aRTransaction.ShowReversal = showReversal;
            // A failure here is only reported. Nothing is rolled back at this level.
            if (!aRTransaction.ReverseEntry(_localDT, postingDate, bReverseInterest, description, ref sError))
                MessageBox.Show("There was a problem when reversing the Corporate Accounting transactions. " + sError,
                    "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }
        #endregion

        #region ReverseEntryFromInvoiceId

        /// <summary>
        /// Reverses ar transactions from an invoice id.
        /// </summary>
        /// <param name="invoiceId">The invoice id of the transaction.</param>
        /// <param name="postingDate">The posting date of the reversal.</param>
        /// <param name="postingLimitDays">The maximum number of days that entries can be posted to the period from either today (in the future or past) or before the original posting date.</param>
        /// <param name="owner">The object used for the call to the ClosedPeriodMsgBox Function.</param>
        /// <param name="reason">The reason, or description of the reversal.</param>
        /// <param name="showReversal">Tells the object whether the Reversed Invoice Module should open to view the reversed order.</param>
        public void ReverseMCBEntriesFromInvoiceId(int invoiceId, DateTime postingDate, int postingLimitDays, Control owner, string reason = null, bool showReversal = false)
        {
            // Reverses every not-yet-reversed AR line linked to the invoice. The checks and
            // prompts run once per line.
            ReverseMCBEntries("[MCB_LoadARTransactionDetailFromInvoiceID]", "@InvoiceID", invoiceId, postingDate, postingLimitDays, owner, reason, showReversal);
        }

        #endregion

        #region ReverseMCBEntriesFromPaymentId

        /// <summary>
        /// Reverses ar transactions from a payment id.
        /// </summary>
        /// <param name="paymentId">A payment id.</param>
        /// <param name="postingDate">The posting date of the reversal.</param>
        /// <param name="postingLimitDays">The maximum number of days that entries can be posted to the period from either today (in the future or past) or before the original posting date.</param>
        /// <param name="owner">The object used for the call to the ClosedPeriodMsgBox Function.</param>
        /// <param name="reason">The reason, or description of the reversal.</param>
        /// <param name="showReversal">Tells the object whether the Reversed Invoice Module should open to view the reversed order.</param>
        public void ReverseMCBEntriesFromPaymentId(int paymentId, DateTime postingDate, int postingLimitDays, Control owner, string reason = null, bool showReversal = false)
        {
            // Same as the invoice version, but the AR lines are loaded by payment.
            ReverseMCBEntries("[MCB_LoadARTransactionDetailFromPaymentID]", "@PaymentID", paymentId, postingDate, postingLimitDays, owner, reason, showReversal);
        }

        #endregion

        #region Private Methods

        #region ReverseMCBEntries
        /// <summary>
        /// Reverses the ar transactions loaded by a stored procedure that have not been reversed yet.
        /// </summary>
        /// <param name="storedProcedure">The stored procedure that loads the ar transactions.</param>
        /// <param name="parameterName">The name of the stored procedure's parameter.</param>
        /// <param name="parameterValue">The value of the stored procedure's parameter.</param>
        /// <param name="postingDate">The posting date of the reversal.</param>
        /// <param name="postingLimitDays">The maximum number of days that entries can be posted to the period from either today (in the future or past) or before the original posting date.</param>
        /// <param name="owner">The object used for the call to the ClosedPeriodMsgBox Function.</param>
        /// <param name="reason">The reason, or description of the reversal.</param>
        /// <param name="showReversal">Tells the object whether the Reversed Invoice Module should open to view the reversed order.</param>
        private void ReverseMCBEntries(string storedProcedure, string parameterName, int parameterValue, DateTime postingDate, int postingLimitDays, Control owner, string reason = null, bool showReversal = false)
        {
            var ds = new DataSet();
            var arParms = new ArrayList
            {
                BuildParam.BuildParam(OleDbType.Integer, parameterValue, parameterName)
            };
            var dbparams = (OleDbParameter[])arParms.ToArray(typeof(OleDbParameter));
            var ars = new List<ARTransaction>();
            var sError = "";

            // A failed load shows the error to the user and returns.
            if (!_localDT.ExecuteSPFill(storedProcedure, ref dbparams, "AR", ref ds, ref sError))
            {
                MessageBox.Show(sError, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            foreach (DataRow dr in ds.Tables["AR"].Rows)
            {
                ars.Add(new ARTransaction(dr, 1));
            }

            if (ars.Any())
            {
                // Lines already reversed are skipped, so running this again only picks up what is
                // left.
                var arplits = ars.Where(x => !x.Reversed);
                foreach (var split in arplits)
                {
                    // Each line is reversed on its own. A line stopped by a check or a cancel does
                    // not stop the remaining lines.
                    ReverseEntry(split, postingDate, postingLimitDays, owner, reason, showReversal);
                }
            }
        }
        #endregion

        #endregion
    }
}
