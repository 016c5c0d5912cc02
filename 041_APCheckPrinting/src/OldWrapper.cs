/*
 * Adapts invoices from the newer AP object model into the older invoice and line-item classes, so
 * that the older check printing forms, report and TIFF viewer can be opened through events raised
 * on EventFactory.Factory. Each constructor stores connection settings and subscribes six
 * handlers, and CleanUp removes the same six, so an instance keeps answering those events until
 * CleanUp is called. Handlers that need an invoice cast the incoming object, load its client, copy
 * fields into the older types and then show a form or run a silent print. Refund voiding reads AR
 * transactions through a stored procedure, reverses each one and clears its applied payments, and
 * logs any failure before rethrowing it.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using Caliber.Exceptions;

namespace APCheckPrinting
{
    public class OldWrapper
    {
        #region Constructors

        /// <summary>
        /// Takes the connection settings as separate values. _invoiceEntry is left null here, so
        /// the payment forms opened later receive a null invoice entry from instances built this
        /// way.
        /// </summary>
        public OldWrapper(System.String sConnectionString, System.String sWSURL,
            System.Int32 iConnectionType, int iUserID, string sUsername, string sPassword)
        {
            // The factory's events hold delegates to this instance from here on; CleanUp must run
            // to detach them, or the handlers keep firing for a wrapper that is no longer in use.
            EventFactory.Factory.OpenFrmPaymentHistory += new EventFactory.Factory.OpenFrmPaymentHistoryEventHandler(Open_frmPaymentHistory);
            EventFactory.Factory.OpenFrmPayment += new EventFactory.Factory.OpenFrmPaymentEventHandler(Open_frmPayment);
            EventFactory.Factory.RunNewAPInvoiceLogReport += new EventFactory.Factory.RunNewAPInvoiceLogReportEventHandler(PrintInvoiceLog);
            EventFactory.Factory.OpenFrmTiffViewer += new EventFactory.Factory.OpenFrmTiffViewerEventHandler(Factory_OpenFrmTiffViewer);
            EventFactory.Factory.ReverseRefundARTransactionAndPaymentApplication +=
                new EventFactory.Factory.ReverseRefundARTransactionAndPaymentApplicationEventHandler(ReverseRefundARTransactionAndPaymentApplication);
            EventFactory.Factory.CreateCheckImage +=
                new EventFactory.Factory.CreateCheckImageEventHandler(CreateCheckImage);

            _ConnectionString = sConnectionString;
            _WSURL = sWSURL;
            // The integer is cast straight to the enum with no range check, so any value passes
            // through unchanged.
            _ConnType = (AlmeVo.Enums.ConnectionTypes)iConnectionType;
            _Username = sUsername;
            _Password = sPassword;
            _UserID = iUserID;
        }

        /// <summary>
        /// Takes every connection setting from the invoice entry's APConn and keeps the entry
        /// itself, which the interactive payment forms receive.
        /// </summary>
        public OldWrapper(APApplicationLayer.APInvoiceEntry oInvoiceEntry)
        {
            // The null check runs before any subscription, so a rejected argument leaves no
            // handlers attached to the factory.
            if (oInvoiceEntry == null || oInvoiceEntry.APConn == null)
                throw new System.ArgumentNullException();

            EventFactory.Factory.OpenFrmPaymentHistory += Open_frmPaymentHistory;
            EventFactory.Factory.OpenFrmPayment += Open_frmPayment;
            EventFactory.Factory.RunNewAPInvoiceLogReport += PrintInvoiceLog;
            EventFactory.Factory.OpenFrmTiffViewer += Factory_OpenFrmTiffViewer;
            EventFactory.Factory.ReverseRefundARTransactionAndPaymentApplication += ReverseRefundARTransactionAndPaymentApplication;
            EventFactory.Factory.CreateCheckImage += CreateCheckImage;

            _ConnectionString = oInvoiceEntry.APConn.ConnectionString;
            _WSURL = oInvoiceEntry.APConn.WebServiceUrl;
            _ConnType = (AlmeVo.Enums.ConnectionTypes)oInvoiceEntry.APConn.ConnectionType;
            _Username = oInvoiceEntry.APConn.Username;
            _Password = oInvoiceEntry.APConn.Password;
            _UserID = oInvoiceEntry.APConn.UserID;
            _invoiceEntry = oInvoiceEntry;
        }

        #endregion

        #region Methods

        /// <summary>
        /// Shows the payment history form modally for the converted invoice and reports back
        /// through bRequeryRequired whether the caller should reload its line items.
        /// </summary>
        public void Open_frmPaymentHistory(object oInvoice, System.Guid gFormGuid, ref System.Boolean bRequeryRequired)
        {
            APClasses.Invoice oOldInvoice =
                GetOldInvoiceFromNew(oInvoice);
            APVBCheckPrinting.frmPaymentHistory frmPayment =
                new APVBCheckPrinting.frmPaymentHistory(ref oOldInvoice, _invoiceEntry, gFormGuid);
            frmPayment.ShowDialog();
            // Read after ShowDialog returns, so it reflects what the user did while the form was
            // open.
            bRequeryRequired = frmPayment.NeedToReloadLineItems;
        }
        /// <summary>
        /// Converts the payment type and invoice, then shows the payment form modally with the
        /// stored invoice entry; nothing is returned to the caller.
        /// </summary>
        public void Open_frmPayment(int iPaymentType, object oInvoice, System.Guid gFormGuid)
        {
            AlmeVo.Enums.PaymentTypes paymentType = (AlmeVo.Enums.PaymentTypes)iPaymentType;
            APClasses.Invoice oOldInvoice = GetOldInvoiceFromNew(oInvoice);
            APVBCheckPrinting.frmPayment frmPayment =
                new APVBCheckPrinting.frmPayment(_invoiceEntry, paymentType, oOldInvoice, gFormGuid);
            frmPayment.ShowDialog();
        }

        /// <summary>
        /// Loads and prints a payment without showing the form. Unlike Open_frmPayment it passes
        /// the caller's oAppLayer to the form rather than the stored invoice entry, and
        /// bOverrideValidation is handed on to the print step.
        /// </summary>
        public void CreateCheckImage(object oAppLayer, object oInvoice, int iPaymentType, Guid gFormGuid, bool bOverrideValidation)
        {
            AlmeVo.Enums.PaymentTypes paymentType = (AlmeVo.Enums.PaymentTypes)iPaymentType;
            APClasses.Invoice oOldInvoice = GetOldInvoiceFromNew(oInvoice);

            var sManualCheckNumber = "";
            var sErrorMessage = "";

            // A manual check number is passed only when positive: 1045 becomes "1045", while 0 or
            // a negative leaves the empty string.
            if (oOldInvoice.ManualCheckNumber > 0)
                sManualCheckNumber = oOldInvoice.ManualCheckNumber.ToString();

            var frmPayment = new APVBCheckPrinting.frmPayment(oAppLayer, paymentType, oOldInvoice, gFormGuid);

            try
            {
                if (!frmPayment.LoadSilent(sManualCheckNumber, oOldInvoice.ManualPaymentDate, ref sErrorMessage) || sErrorMessage != "")
                    throw new Exception(sErrorMessage);
                frmPayment.PrintPaymentSilent(sManualCheckNumber, paymentType, ref sErrorMessage, bOverrideValidation);

                // A failed load or a non-empty message after either call is turned into an
                // exception here and then wrapped by the general catch below, so nothing is
                // printed from a form that did not load.
                if (sErrorMessage != "")
                    throw new Exception(sErrorMessage);
            }
            catch (UserCanceledException)
            {
                // Cancellation is rethrown unchanged so callers can tell it apart from a failure.
                throw;
            }
            catch (PaymentValidationException)
            {
                // Validation failures also pass through unwrapped, keeping their own type for the
                // caller to handle.
                throw;
            }
            catch (Exception ex)
            {
                // Every other error, including those raised from sErrorMessage above, reaches the
                // caller as a generic exception with the original as InnerException.
                throw new Exception("Error creating check image.", ex);
            }
        }
        #endregion

        #region Private Methods

        /// <summary>
        /// The object must be an APInvoiceAbs or the cast throws InvalidCastException. The client
        /// is loaded first because TranslateInvoice copies its check name and AP GL account onto
        /// the older invoice.
        /// </summary>
        private APClasses.Invoice GetOldInvoiceFromNew(object oInvoice)
        {
            Abstracts.AP.APInvoiceAbs _invoice = (Abstracts.AP.APInvoiceAbs)oInvoice;

            //first, get APBasis and ClientCheckName
            Common_Objects.Client client = TranslateClient(_invoice.ClientID);
            return TranslateInvoice(_invoice, client);
        }

        /// <summary>
        /// Builds an older Payment from a newer one and attaches the given older invoices as they
        /// are. The payee name and address come from a database lookup by payee type and id, not
        /// from the newer payment's Payee object.
        /// </summary>
        private APClasses.Payment TranslatePayment(Abstracts.AP.Payments.PaymentABS oNewPayment, ArrayList arOldStyleInvoices)
        {
            // The constructor reads oNewPayment.PaymentType, so it runs ahead of the null check
            // below.
            APClasses.Payment oPayment = new APClasses.Payment(_ConnectionString, _WSURL,
                                                               _ConnType, _UserID, false,
                                                               oNewPayment.PaymentType);

            if (oNewPayment != null)
            {
                oPayment.AcceptedAPI = oNewPayment.AcceptedAPI;
                oPayment.Amount = oNewPayment.Amount;
                oPayment.APBasis = oNewPayment.APBasis;
                oPayment.BatchID = oNewPayment.BatchID;
                oPayment.CheckNumber = oNewPayment.CheckNumber;
                oPayment.ClientID = oNewPayment.ClientID;
                oPayment.FromAPI = oNewPayment.FromAPI;
                oPayment.GLTransactionID = oNewPayment.GLTransactionID;
                oPayment.Memo = oNewPayment.Memo;
                oPayment.PayeeID = oNewPayment.Payee.PayeeID;
                oPayment.PayeeType = (int)oNewPayment.Payee.PayeeType;
                oPayment.PaymentCCID = oNewPayment.PaymentCC.CostCenterID;
                oPayment.PaymentDate = oNewPayment.PaymentDate;
                oPayment.PaymentGLAccountID1 = oNewPayment.PaymentGLAccount.AccountID;
                oPayment.PaymentID = oNewPayment.PaymentID;
                oPayment.PaymentType1 = oNewPayment.PaymentType;
                oPayment.Printed = oNewPayment.Printed;
                oPayment.Voided = oNewPayment.Voided;

                APClasses.Payee oPayee = LoadPayee(oPayment.PayeeType, oPayment.PayeeID);
                oPayment.PayeeName = oPayee.PayeeName;
                oPayment.PayeeAddress = oPayee.Address;
                oPayment.Invoices = arOldStyleInvoices;

                // The posted check number is set to the same value as CheckNumber.
                oPayment.PostedCheckNumber = oNewPayment.CheckNumber;
            }

            return oPayment;
        }
        /// <summary>
        /// Copies header fields, dates, payee and GL details into a new older-style invoice, then
        /// rebuilds its line items from the newer ones. The client supplies ClientName and
        /// APAccountID.
        /// </summary>
        private APClasses.Invoice TranslateInvoice(Abstracts.AP.APInvoiceAbs oNewStyleInvoice, Common_Objects.Client oClient)
        {
            APClasses.Invoice oInvoice = new APClasses.Invoice(_ConnectionString, _WSURL, _ConnType, _UserID);

            oInvoice.InvoiceID = oNewStyleInvoice.InvoiceID;
            oInvoice.AcctTermID = oNewStyleInvoice.InvoiceDetails.AcctTermID;
            oInvoice.Amount = oNewStyleInvoice.InvoiceDetails.Amount;
            oInvoice.APBasis = oNewStyleInvoice.APBasis;
            oInvoice.ClientID = oNewStyleInvoice.ClientID;
            oInvoice.APPosted = oNewStyleInvoice.InvoiceDetails.Status.APPosted;
            oInvoice.Received = oNewStyleInvoice.Received;
            oInvoice.ReceivedDate = oNewStyleInvoice.ReceivedDate;
            oInvoice.Validated = oNewStyleInvoice.Validated;
            oInvoice.ValidatedDate = oNewStyleInvoice.ValidatedDate;
            oInvoice.ReadyToPay = oNewStyleInvoice.ReadyToPay;
            oInvoice.ReadyToPayDate = oNewStyleInvoice.ReadyToPayDate;
            oInvoice.DueDate = oNewStyleInvoice.InvoiceDates.DueDate;
            oInvoice.InvoiceDate = oNewStyleInvoice.InvoiceDates.InvoiceDate;
            oInvoice.PostingDate = oNewStyleInvoice.InvoiceDates.PostingDate;
            oInvoice.ManualPaymentDate = oNewStyleInvoice.InvoiceDetails.ManualPaymentDate;
            oInvoice.ManualCheckNumber = oNewStyleInvoice.InvoiceDetails.ManualCheckNumber;
            oInvoice.InvoiceNumber = oNewStyleInvoice.InvoiceDetails.InvoiceNumber;
            oInvoice.PONumber = oNewStyleInvoice.InvoiceDetails.PONumber;
            oInvoice.PaymentTypeID = oNewStyleInvoice.InvoiceDetails.PaymentType;

            // Payee id, type and name are copied only when a payee is present; otherwise they keep
            // whatever the Invoice constructor set.
            if (oNewStyleInvoice.InvoiceDetails.Payee != null)
            {
                oInvoice.PayeeID = oNewStyleInvoice.InvoiceDetails.Payee.PayeeID;
                oInvoice.PayeeType = oNewStyleInvoice.InvoiceDetails.Payee.PayeeType;
                oInvoice.PayeeName = oNewStyleInvoice.InvoiceDetails.Payee.DisplayName;
            }
            oInvoice.PaymentCCID = oNewStyleInvoice.InvoiceDetails.PaymentCCID;
            oInvoice.PaymentGLAccountID1 = oNewStyleInvoice.InvoiceDetails.PaymentGLAccount.AccountID;
            oInvoice.CombinePayments = oNewStyleInvoice.InvoiceDetails.CombineWithOtherPayments;
            oInvoice.ClientName = oClient.CheckName;
            oInvoice.APAccountID = oClient.APGLAccountID;

            // LineItems is always a new list, so a newer invoice with null or no line items yields
            // an empty list rather than null.
            oInvoice.LineItems = new ArrayList();

            if (oNewStyleInvoice.LineItems != null)
            {
                foreach (Abstracts.AP.APInvoiceLineItemAbs oNewStyleLineItem in oNewStyleInvoice.LineItems)
                {
                    // Deleted line items are skipped, so they never reach the older forms.
                    if (!oNewStyleLineItem.IsDeleted)
                    {
                        APClasses.InvoiceLineItem oLineItem = new APClasses.InvoiceLineItem(_ConnectionString, _WSURL, _ConnType, _UserID);

                        oLineItem.Adjustment = oNewStyleLineItem.Adjustment;
                        // The sign is dropped: an amount of -25.50 becomes 25.50.
                        oLineItem.Amount = Math.Abs(oNewStyleLineItem.Amount);
                        // Applied, payment and remaining-balance amounts all start at zero; the
                        // older classes fill them in later.
                        oLineItem.AmountApplied = 0.0m;
                        oLineItem.ClientName = "";
                        // The cost center object's id wins when it is present; otherwise the line
                        // item's own CostCenterID is used.
                        if (oNewStyleLineItem.CostCenter != null)
                            oLineItem.CostCenterID = oNewStyleLineItem.CostCenter.CostCenterID;
                        else
                            oLineItem.CostCenterID = oNewStyleLineItem.CostCenterID;
                        oLineItem.Description = oNewStyleLineItem.ShortDesc;
                        oLineItem.ExpenseGLAccountID = oNewStyleLineItem.ExpenseGLAccount.AccountID;
                        oLineItem.InvoiceID = oNewStyleLineItem.InvoiceID;
                        oLineItem.Is1099Item = oNewStyleLineItem.Is1099Item;
                        oLineItem.IsBudgetedItem = oNewStyleLineItem.IsBudgetedItem;
                        oLineItem.LineItemID = oNewStyleLineItem.LineItemID;
                        oLineItem.LongDescription = oNewStyleLineItem.LongDesc;
                        oLineItem.ManualVendorCredit = oNewStyleLineItem.VendorCredit;
                        oLineItem.PaymentAmount = 0.0m;
                        oLineItem.PostingCodeID = oNewStyleLineItem.RentalPostingCode.PostingCodeID;
                        oLineItem.PostingDate = oNewStyleLineItem.PostingDate;
                        oLineItem.Quantity = oNewStyleLineItem.Quantity;
                        oLineItem.RecNextAmount = oNewStyleLineItem.RecNextAmount;
                        oLineItem.RemainingBalance = 0.0m;
                        oLineItem.VendorCode = oNewStyleLineItem.VendorLICode;
                        oLineItem.VendorCodeID = oNewStyleLineItem.VendorCodeID;
                        // VendorCredit fills both ManualVendorCredit and VendorCredit.
                        oLineItem.VendorCredit = oNewStyleLineItem.VendorCredit;

                        oInvoice.LineItems.Add(oLineItem);
                    }
                }
            }

            return oInvoice;
        }
        /// <summary>
        /// Returns a Client built from the stored connection settings and, for a positive id,
        /// loaded in full.
        /// </summary>
        private Common_Objects.Client TranslateClient(int iClientID)
        {
            Common_Objects.Client client = new Common_Objects.Client(
                _ConnectionString, _WSURL, _ConnType, _UserID);

            // The client is loaded only for a positive id. Any error text from LoadFull is
            // thrown as an exception.
            if (iClientID > 0)
            {
                client.ClientID = iClientID;
                string sErrorMessage = "";
                client.LoadFull(ref sErrorMessage);
                if (sErrorMessage != "")
                    throw new Exception(sErrorMessage);
            }

            return client;
        }

        /// <summary>
        /// Runs the LoadPayee stored procedure with the payee type and id and builds a Payee from
        /// the first row of the "p" table. It returns null when that table is absent or empty, or
        /// when any exception is raised, since the catch below discards it.
        /// </summary>
        private APClasses.Payee LoadPayee(int iPayeeType, int iPayeeID)
        {
            string sErrorMessage = "";

            APClasses.Payee oPayee = null;

            try
            {
                DataSet dstData = new DataSet();

                CaliberData.Data oData =
                    new CaliberData.Data(_ConnectionString, _WSURL, _ConnType, _UserID, _Username, _Password);

                // The parameters are built in an ArrayList and converted with
                // ToArray(typeof(OleDbParameter)), so the cast to OleDbParameter[] holds.
                System.Data.OleDb.OleDbParameter[] oParams = (System.Data.OleDb.OleDbParameter[])new ArrayList() {
                    AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iPayeeType, "@PayeeType", ParameterDirection.Input, 0),
                    AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, iPayeeID, "@PayeeID", ParameterDirection.Input, 0)
                }.ToArray(typeof(System.Data.OleDb.OleDbParameter));

                oData.ExecuteSPFill("[LoadPayee]", ref oParams, "p", ref dstData, ref sErrorMessage);

                if (dstData.Tables["p"] != null)
                {
                    foreach (DataRow drRow in dstData.Tables["p"].Rows)
                    {
                        oPayee = new APClasses.Payee(drRow, _ConnectionString, _WSURL,
                            _ConnType, _UserID);

                        // Only the first row is used; any later rows are ignored.
                        break;
                    }
                }
            }
            catch (Exception)
            {
            }

            return oPayee;
        }

        /// <summary>
        /// Opens the TIFF viewer for the given guid non-modally; any exception while building or
        /// showing it is discarded and the event handler returns normally.
        /// </summary>
        private void Factory_OpenFrmTiffViewer(Guid gGuid)
        {
            try
            {
                APVBCheckPrinting.frmTiffViewer oTiffViewer = new APVBCheckPrinting.frmTiffViewer(gGuid);
                oTiffViewer.Show();
            }
            catch (Exception)
            {

            }
        }

        #endregion
        #region Reports

        /// <summary>
        /// Builds the "Invoice Log" report from the actions and GL transactions passed in, runs it
        /// and shows it in the report viewer.
        /// </summary>
        public void PrintInvoiceLog(object oActions, object oGLTransactions)
        {
            Reports.APNewInvoiceLogReport oInvoiceLog = new Reports.APNewInvoiceLogReport(_ConnectionString, _WSURL,
                _ConnType, _UserID, oActions, oGLTransactions, "Invoice Log");
            string sErrorMessage = "";
            // The viewer is opened after RunReport returns whatever message it leaves in
            // sErrorMessage.
            oInvoiceLog.RunReport(ref sErrorMessage);
            ReportGenUtility.Functions.ShowReportViewer(oInvoiceLog, false);
        }

        #endregion

        #region Clean Up

        /// <summary>
        /// Removes the six handlers that either constructor added. Events raised after this no
        /// longer reach this instance.
        /// </summary>
        public void CleanUp()
        {
            EventFactory.Factory.OpenFrmPaymentHistory -= Open_frmPaymentHistory;
            EventFactory.Factory.OpenFrmPayment -= Open_frmPayment;
            EventFactory.Factory.RunNewAPInvoiceLogReport -= PrintInvoiceLog;
            EventFactory.Factory.OpenFrmTiffViewer -= Factory_OpenFrmTiffViewer;
            EventFactory.Factory.ReverseRefundARTransactionAndPaymentApplication -= ReverseRefundARTransactionAndPaymentApplication;
            EventFactory.Factory.CreateCheckImage -= CreateCheckImage;
        }

        /// <summary>
        /// Voiding a refund reverses every AR transaction returned by LoadRefundARTransaction for
        /// the invoice and then clears the payment applications on each one, both dated dtVoidDate.
        /// Errors are logged and then rethrown, so the caller is told when this fails.
        /// </summary>
        private void ReverseRefundARTransactionAndPaymentApplication(int iInvoiceID, DateTime dtVoidDate)
        {
            try
            {
                // A zero or negative invoice id returns at once, with no database access and no
                // error.
                if (iInvoiceID <= 0)
                    return;

                string sErrorMessage = "";

                //refund was created, first check to see if there is an AR transaction assigned to this invoice.
                List<Common_Objects.ARTransaction> lstARTransactions =
                    new List<Common_Objects.ARTransaction>();

                CaliberData.Data oData = new CaliberData.Data(_ConnectionString, _WSURL,
                    _ConnType, _UserID, _Username, _Password);

                // The id is an int, so string.Format writes it as a plain number in the EXEC text.
                string sSQL = string.Format(@"EXEC [LoadRefundARTransaction] {0}", iInvoiceID);

                DataSet dstData = new DataSet();
                // Every AR transaction is read into the list before any reversal starts, so the
                // loop below works on a fixed set.
                if (!oData.SelectFill(sSQL, "art", ref dstData, ref sErrorMessage))
                    throw new Exception(sErrorMessage);

                if (dstData.Tables["art"] != null)
                {
                    foreach (DataRow drRow in dstData.Tables["art"].Rows)
                    {
                        Common_Objects.ARTransaction oARTransaction =
                            new Common_Objects.ARTransaction(drRow, (int)AlmeVo.Enums.CalledFrom.APCheckPrinting);
                        lstARTransactions.Add(oARTransaction);
                    }
                }

                // For each transaction the entry is reversed first and its applied payments
                // cleared second. If either step fails, the exception stops the loop; transactions
                // handled earlier in the list are not undone here.
                foreach (Common_Objects.ARTransaction oARTransaction in lstARTransactions)
                {
                    //reverse these transactions and all payment applications associated with them
                    if (!oARTransaction.ReverseEntry(oData, dtVoidDate, false, "Refund Voided",
                        ref sErrorMessage, true, false))
                        throw new Exception(sErrorMessage);

                    // Parameters for clearing applications: the transaction id, the void date as
                    // posting date, and the current user id.
                    System.Data.OleDb.OleDbParameter[] oParams = (System.Data.OleDb.OleDbParameter[])
                        new ArrayList() {
                        AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer,
                            oARTransaction.ID, "@ARTransactionID", ParameterDirection.Input, 0),
                        AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Date, dtVoidDate,
                            "@InputPostingDate", ParameterDirection.Input, 0),
                        AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, _UserID,
                            "@UserID", ParameterDirection.Input, 0)
                    }.ToArray(typeof(System.Data.OleDb.OleDbParameter));

                    if (!oData.ExecuteSP("[ClearAppliedPaymentByARTransactionID]", ref oParams, ref sErrorMessage))
                        throw new Exception(sErrorMessage);
                }
            }
            catch (Exception ex)
            {
                // The failure is logged with code APCP-01 before the rethrow, which keeps the
                // original stack trace.
                ReportError(@"Error APCP-01", @"ReverseRefundARTransactionAndPaymentApplication", ex);
                throw;
            }
        }

        #endregion

        #region Private Methods
        /// <summary>
        /// Logs the exception under the APCheckPrinting object type with id 0. The last text joins
        /// the code and function name, for example "Error APCP-01 :
        /// ReverseRefundARTransactionAndPaymentApplication", and the current user id is recorded
        /// with it.
        /// </summary>
        private void ReportError(string sErCode, string sFunctionName, System.Exception ex)
        {
            ErrorReporting.Functions er = new ErrorReporting.Functions();
            er.LogError(AlmeVo.Enums.ObjectTypes.APCheckPrinting, 0,
                        ex.ToString(), ex.StackTrace, sErCode + @" : " + sFunctionName, _UserID);
        }

        #endregion

        #region Private Members
        /// <summary>
        /// Connection settings shared by every translate, load and report call; each constructor
        /// overwrites all of them.
        /// </summary>
        private int _UserID = 0;
        private string _ConnectionString = "";
        private string _WSURL = "";
        /// <summary>
        /// Starts as Dummy until a constructor assigns the real connection type.
        /// </summary>
        private AlmeVo.Enums.ConnectionTypes _ConnType = AlmeVo.Enums.ConnectionTypes.Dummy;
        private string _Username = "";
        private string _Password = "";

        /// <summary>
        /// Set only by the constructor that takes an invoice entry; otherwise null.
        /// </summary>
        private APApplicationLayer.APInvoiceEntry _invoiceEntry = null;

        #endregion
    }
}
