/*
 * Validates invoices and payments before they are paid or voided, and builds the GL transaction a
 * payment would post. Each check method gathers ValidationError objects into a list, gated by the
 * minimum severity passed in. Critical gates the blocking checks, and Warning adds the advisory
 * ones. The invoice void check loads the invoice's payments and runs the payment void check on
 * each live one with the with-invoice flag set. The payment check runs an invoice check for each
 * invoice it carries. GetTransaction gets a fresh transaction ID from CreateTransaction and then
 * appends debit and credit GL records, and every method wraps its work in the same enter, fault
 * and elapsed-time logging before rethrowing any exception.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Reflection;

using APEmptyClasses;
using APFunctions;
using APStatic;

using APStatic.Enums;

using Abstracts.AP;
using Abstracts.AP.Payments;
using Abstracts.GL;
using Abstracts.General;
using APUtilities.Models;

using Caliber.Exceptions;
using Caliber.Models;
using Calibre.Constants.Numbers;


using GLEmtpyClasses;
using GLFunctions;
using LoadFunctionsBusiness = APFunctions.LoadFunctionsBusiness;
using SaveFunctionsBusiness = GLFunctions.SaveFunctionsBusiness;

using static AlmeVo.Enums;



namespace APApplicationLayer
{
    public partial class APInvoiceEntry
    {


        #region Validation Errors

        /// <summary>
        /// Used in validation errors method, determines if the Invoice can actually
        ///     be paid
        /// </summary>
        /// <param name="oInvoice"></param>
        /// <param name="eMinSeverity"></param>
        /// <returns></returns>
        private ValidationError[] InvoiceReadyToPayValidationErrors(APInvoiceAbs oInvoice, ValidationErrorSeverity eMinSeverity)
        {
            // Logs entry with the arguments. Together with the stopwatch, the Fault call in the
            // catch and the Log call in the finally, this records one elapsed-milliseconds entry
            // under the same category whether the method returns or throws.
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oInvoice, eMinSeverity }, false);
            var stopwatch = Stopwatch.StartNew();

            try
            {
                List<ValidationError> oErrorList = new List<ValidationError>();

                // Only the status check lives here, and only when the minimum severity reaches
                // Critical; a value below Critical returns an empty array.
                if ( eMinSeverity >= ValidationErrorSeverity.Critical )
                {
                    //Payment Status is not Ready To Pay
                    if ( !InvoiceStatusIsValid( oInvoice ))
                    {
                        oErrorList.Add( new ValidationError( "Invoice is not in a payable state.", ValidationErrorSeverity.Critical ));
                    }
                }

                // Returned unsorted; InvoicePaymentValidationErrors merges this result and sorts
                // the combined list by ErrorLevel.
                return oErrorList.ToArray();
            }
            catch (Exception exception)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);

                // The bare throw keeps the original stack trace after the fault has been logged.
                throw;
            }
            finally
            {
                // Runs on both success and failure, so every call produces exactly one timing
                // entry.
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Used in validation errors method, determines if the Invoice can actually 
        ///     be paid
        /// </summary>
        /// <param name="oInvoice"></param>
        /// <param name="eMinSeverity"></param>
        /// <returns></returns>
        private ValidationError[] InvoicePaymentValidationErrors(APInvoiceAbs oInvoice, ValidationErrorSeverity eMinSeverity)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oInvoice, eMinSeverity }, false);
            var stopwatch = Stopwatch.StartNew();

            try
            {
                List<ValidationError> oErrorList = new List<ValidationError>();

                if ( eMinSeverity >= ValidationErrorSeverity.Critical )
                {
                    // Reuses the status check and then adds the workflow check, so both Critical
                    // errors can come back together. The result matches the Critical part of the
                    // public ValidationErrors(invoice, severity) without its insurance warning.
                    oErrorList.AddRange( InvoiceReadyToPayValidationErrors( oInvoice, eMinSeverity ));

                    //Ready To Pay Workflow task isn't complete
                    if ( !IsWorkflowTypeComplete( oInvoice, APEnums.WorkFlowTypes.ReadyToPay ))
                    {
                        oErrorList.Add( new ValidationError( "Ready to Pay not Complete!", ValidationErrorSeverity.Critical ));
                    }
                }

                //return errors
                return oErrorList.OrderBy( e => e.ErrorLevel() ).ToArray();
            }
            catch (Exception exception)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);

                throw;
            }
            finally
            {
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Error types and descriptions of validation issues for payments.
        /// </summary>
        /// <param name="oInvoice"></param>
        /// <param name="eMinSeverity"></param>
        /// <returns></returns>
        public ValidationError[] ValidationErrors(APInvoiceAbs oInvoice, ValidationErrorSeverity eMinSeverity)
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oInvoice, eMinSeverity }, false);
            var stopwatch = Stopwatch.StartNew();

            try
            {
                List<ValidationError> oErrorList = new List<ValidationError>();

                // Both blocking checks are evaluated, not short-circuited, so the caller sees
                // every reason the invoice cannot be paid at once.
                if ( eMinSeverity >= ValidationErrorSeverity.Critical )
                {
                    //Payment Status is not Ready To Pay
                    if ( !InvoiceStatusIsValid( oInvoice ))
                    {
                        oErrorList.Add( new ValidationError( "Invoice is not in a payable state.", ValidationErrorSeverity.Critical ));
                    }

                    //Ready To Pay Workflow task isn't complete
                    if ( !IsWorkflowTypeComplete( oInvoice, APEnums.WorkFlowTypes.ReadyToPay ))
                    {
                        oErrorList.Add( new ValidationError( "Ready to Pay not Complete!", ValidationErrorSeverity.Critical ));
                    }
                }

                // The insurance check runs only when Warning level is requested. If Critical is 1
                // and Warning 2, as the void overload's comment states, a Warning request runs
                // both blocks and a Critical request skips this one.
                if ( eMinSeverity >= ValidationErrorSeverity.Warning )
                {
                    if (!InsuranceStatusIsValid(oInvoice))
                    {
                        // An expired policy yields a Warning, not a Critical error, so a caller
                        // asking only for Critical errors never sees it.
                        oErrorList.Add(new ValidationError("The selected vendor has an expired insurance policy that designates that payments are to be held if expired.", ValidationErrorSeverity.Warning, new string[] { "Administrator", "Division Administrator", "Accounting Administrator" }));
                    }
                }

                //return errors
                return oErrorList.OrderBy( e => e.ErrorLevel() ).ToArray();
            }
            catch (Exception exception)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);

                throw;
            }
            finally
            {
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Error types and descriptions of validation issues for voiding an invoice.
        /// </summary>
        /// <param name="oInvoice">Invoice to be voided.</param>
        /// <param name="dtVoidDate">The date that the invoice is to be voided under.</param>
        /// <param name="eMinSeverity"></param>
        /// <returns>An array of validation errors an empty array is returned if there are no errors.</returns>
        public ValidationError[] ValidationErrors( APInvoiceAbs oInvoice, DateTime dtVoidDate, ValidationErrorSeverity eMinSeverity )
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oInvoice, dtVoidDate, eMinSeverity }, false);
            var stopwatch = Stopwatch.StartNew();

            try
            {

                var pInvoice = oInvoice;
                // Cast to int so the gates below can compare against the TinyConstants values.
                var iMinSeverity = (int)eMinSeverity;

                var errorList = new List<ValidationError>();
                // Payments are loaded before any gate, so both severity blocks share one load, and
                // the load happens even when no check below reads it.
                var paymentList = new LoadFunctionsBusiness(APConn).LoadPayments(pInvoice.InvoiceID);

                // The severity is compared as an int against One and Two, where the other
                // overloads compare against the enum. This relies on Critical and Warning having
                // those numeric values.
                if ( iMinSeverity >= TinyConstants.One )
                {
                    // The invoice counts as already voided when any of its statuses is Voided with
                    // StatusIsTrue set.
                    if ( InvoiceStatuses( pInvoice ).Any( s => s.StatusType == APEnums.APStatus.Voided && s.StatusIsTrue ))
                    {
                        var invoiceStatus = InvoiceStatuses( pInvoice ).FirstOrDefault( s => s.StatusType == APEnums.APStatus.Voided && !s.StatusIsTrue );
                        errorList.Add( new ValidationError( "Invoice already voided.", ValidationErrorSeverity.Critical ));
                    }
                    // Compares full date-time values, so a void date earlier on the same day as
                    // the invoice date is also rejected.
                    if ( dtVoidDate < pInvoice.InvoiceDates.InvoiceDate )
                    {
                        errorList.Add( new ValidationError( "Void date cannot occur before invoice date.", ValidationErrorSeverity.Critical ));
                    }
                    // Only payments already voided with a recorded void transaction (ID above
                    // zero) are checked here; live payments are validated in the Warning block
                    // below.
                    foreach ( var payment in paymentList.Where( p => p.Voided && p.VoidGLTransactionID > TinyConstants.Zero ))
                    {
                        // The payment's void date is taken as the latest PostingDate among the
                        // void transaction's GL records. Max throws if that transaction has no
                        // records, and the exception is then logged and rethrown below.
                        DateTime paymentVoidDate = LoadTransaction(payment.VoidGLTransactionID).GLRecords.Max( g => g.PostingDate );

                        // Each offending payment adds its own error, so two such payments give two
                        // identical messages. Example: with an invoice void date of 1 March, a
                        // payment voided with records posted 28 February and 5 March yields 5
                        // March, which is later, so the error is added.
                        if ( paymentVoidDate > dtVoidDate )
                        {
                            errorList.Add( new ValidationError( "Void date cannot occur before payment void date.", ValidationErrorSeverity.Critical ));
                        }
                    }
                }

                // Advisory checks; with the values noted above, a Warning request reaches here
                // after the Critical checks have run.
                if ( iMinSeverity >= TinyConstants.Two )
                {
                    if ( pInvoice.Refund )
                    {
                        errorList.Add(new ValidationError("This invoice is for a homeowner refund, reversing this invoice will cause the refund AR Transaction to be reversed.", ValidationErrorSeverity.Warning, new string[] { "Administrator", "Division Administrator", "Accounting Administrator"}));
                    }

                    // Running total of invoice rows across the payments processed, used for the
                    // closing warning.
                    int invoicesOnPayment = 0;
                    
                    foreach ( var payment in paymentList )
                    {
                        // A payment that lists any other invoice adds one warning, and break then
                        // ends the loop, so later payments are neither counted nor validated.
                        if ( payment.Invoices.Any( i => i.InvoiceID != pInvoice.InvoiceID ))
                        {
                            errorList.Add( new ValidationError( "One of the payments for this invoice is linked to another invoice.", ValidationErrorSeverity.Warning, new string[] { "Administrator", "Division Administrator", "Accounting Administrator" } ));
                            break;
                        }

                        // Counts every invoice on the payment, this one included. Example: two
                        // payments each listing only this invoice give 2, and the closing warning
                        // reports 2.
                        invoicesOnPayment = invoicesOnPayment + payment.Invoices.Count();

                        // Already voided payments were covered by the void-date loop above. Only
                        // live payments go through the payment void rules, as voided with their
                        // invoice, so manual and API-imported ones don't block it.
                        if ( !payment.Voided )
                            errorList.AddRange( ValidationErrors( payment, dtVoidDate, eMinSeverity, true ));
                    }

                    // Skipped when there are no payments, or when the first payment hit the
                    // linked-invoice break before anything was counted.
                    if ( invoicesOnPayment > TinyConstants.Zero )
                    {
                        errorList.Add( new ValidationError( $"Voiding this invoice will also void { invoicesOnPayment } payment(s).", ValidationErrorSeverity.Warning, new string[] { "Administrator", "Division Administrator", "Accounting Administrator", "Void Payment" } ));
                    }
                }

                // Unlike the other invoice overloads, this list keeps the order in which errors
                // were added rather than being sorted by ErrorLevel.
                return errorList.ToArray();
            }
            catch (Exception exception)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);

                throw;
            }
            finally
            {
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Error types and descriptions of validation issues for payments.
        /// </summary>
        /// <param name="oPayment"></param>
        /// <param name="eMinSeverity"></param>
        /// <returns></returns>
        public ValidationError[] ValidationErrors( PaymentABS oPayment, ValidationErrorSeverity eMinSeverity )
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oPayment, eMinSeverity }, false);
            var stopwatch = Stopwatch.StartNew();

            try
            {

                List<ValidationError> oErrorList = new List<ValidationError>();

                // Blocking payment checks, run only when the minimum severity reaches Critical.
                if (eMinSeverity >= ValidationErrorSeverity.Critical)
                {
                    //Total Payment Amount has to be greater than 0
                    if ( !PaymentAmountFunctions.IsNetPaymentAmountValid( oPayment.Amount ))
                    {
                        oErrorList.Add(new ValidationError("Payment applications cannot produce a negative check amount. Reduce the applied credit and try again.", ValidationErrorSeverity.Critical));
                    }

                    //Could be a credit and still have no payment.
                    if ( !oPayment.AppliedPayments.Any( ap => ap.ID == 0 ) && !oPayment.CentralDisburmentApplied && oPayment.Amount > 0 )
                    {
                        // Reached when no applied payment has ID 0, no central disbursement is
                        // applied and Amount is above zero; a zero amount or an applied central
                        // disbursement skips this error.
                        oErrorList.Add(new ValidationError("Payment must have at least one payment application.", ValidationErrorSeverity.Critical));
                    }

                    //Payment has to have the AP Account attached to it.
                    if (!PaymentAPAccountIsValid(oPayment))
                    {
                        oErrorList.Add(new ValidationError("AP account is missing! Please contact Zentrix Support immediately.", ValidationErrorSeverity.Critical));
                    }
                }

                // Runs for every invoice on the payment regardless of the gate above; each call
                // gets the same minimum severity, and its errors are merged before the final sort.
                for ( int invoiceIndex = 0; invoiceIndex < oPayment.Invoices.Count; ++invoiceIndex )
                {
                    oErrorList.AddRange( ValidationErrors( oPayment.Invoices[invoiceIndex], eMinSeverity ));
                }

                return oErrorList.OrderBy( e => e.ErrorLevel() ).ToArray();
            }
            catch (Exception exception)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);

                throw;
            }
            finally
            {
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Error types and descriptions of validation issues for a payment.
        /// </summary>
        /// <param name="oPayment"></param>
        /// <param name="dtVoidDate">The date that the payment is to be voided under.</param>
        /// <param name="eMinSeverity"></param>
        /// <param name="bWithInvoice">True where the payment is voided with its whole invoice, as manual and API-imported payments must be.</param>
        /// <returns>An array of validation errors an empty array is returned if there are no errors.</returns>
        public ValidationError[] ValidationErrors( PaymentABS oPayment, DateTime dtVoidDate, ValidationErrorSeverity eMinSeverity, bool bWithInvoice = false )
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oPayment, dtVoidDate, eMinSeverity, bWithInvoice }, false);
            var stopwatch = Stopwatch.StartNew();

            try
            {

                // Same int gates as the invoice void overload: One for the blocking checks, Two
                // for the advisory ones.
                var iMinSeverity = (int)eMinSeverity;

                var errorList = new List<ValidationError>();

                if ( iMinSeverity >= TinyConstants.One )
                {
                    if ( oPayment.Voided )
                    {
                        errorList.Add( new ValidationError( $"Payment has already been voided under transactionID { oPayment.VoidGLTransactionID }.", ValidationErrorSeverity.Critical ));
                        // Returns at once, so an already voided payment gets just this one error
                        // and skips every remaining check, the posting-period warning included.
                        return errorList.ToArray();
                    }
                    // Manual checks, and API-imported payments below, may only be voided with
                    // their invoice. The invoice void overload passes bWithInvoice as true, which
                    // skips both of these errors.
                    if ( oPayment.PaymentType == AlmeVo.Enums.PaymentTypes.ManualCheck && !bWithInvoice )
                    {
                        errorList.Add(new ValidationError("A manual or on-line payment cannot be voided directly, the entire invoice must be voided.", ValidationErrorSeverity.Critical ));
                    }

                    if ( oPayment.FromAPI && !bWithInvoice )
                    {
                        errorList.Add(new ValidationError("A payment imported via the Zentrix API cannot be voided directly, the entire invoice must be voided.", ValidationErrorSeverity.Critical ));
                    }

                    // The original posting transaction is loaded to see whether any of its GL
                    // records is reconciled; a null transaction or a null record list skips the
                    // check.
                    var orginalTransaction = LoadTransaction( oPayment.GLTransactionID );
                    
                    if ( orginalTransaction != null && orginalTransaction.GLRecords != null && orginalTransaction.GLRecords.Any( gl => gl.Reconciled ))
                    {
                        errorList.Add( new ValidationError( "Payments that have been reconciled cannot be voided, you must first rollback the reconciliation for the payment in question.", ValidationErrorSeverity.Critical ));
                    }

                    // Only calendar dates are compared, so a void on the payment's own date
                    // passes. Example: a payment at 10 January 15:00 with a void date of 10
                    // January 09:00 passes, while 9 January fails.
                    if ( dtVoidDate.Date < oPayment.PaymentDate.Date )
                    {
                        errorList.Add( new ValidationError( "You are attempting to Void this payment using a void Date that is prior to the Posting Date of the payment, please choose another date.", ValidationErrorSeverity.Critical ));
                    }
                }

                if ( iMinSeverity >= TinyConstants.Two )
                {
                    // The period is checked for the payment's client at the void date, and a
                    // closed period yields only a Warning.
                    if ( !AllowPostingToThisPeriod( oPayment.ClientID, dtVoidDate ))
                    {
                        errorList.Add( new ValidationError( "Posting period is closed.", ValidationErrorSeverity.Warning, new string[] { "Administrator", "Division Administrator", "Accounting Administrator" } ));
                    }
                }

                return errorList.ToArray();
            }
            catch (Exception exception)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);

                throw;
            }
            finally
            {
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        #endregion
        
        #region Transactions

        /// <summary>
        /// Generates a new transaction ID.
        /// </summary>
        /// <returns>A transaction with a valid ID newly generated to be used in this payment.</returns>
        private GLTransactionABS CreateTransaction()
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", false);
            var stopwatch = Stopwatch.StartNew();

            try
            {

                // Starts from an empty transaction built with 0; only its TCID is filled in below.
                var resultTransaction = new CreateEmptyClasses().GetGLTransaction( 0 );

                // The save service is the GL one, per the using alias, built from the same
                // connection details as APConn.
                var newTransaction = new SaveFunctionsBusiness(APConn.ConnectionString, APConn.ConnectionType, APConn.DisplayName, APConn.Password, APConn.UserID, APConn.Username, APConn.WebServiceUrl);
                var transactionID = TinyConstants.Zero;
                var message = "";

                // GetNewTransactionID reports failure through its return value and the message it
                // fills in; that message becomes the exception text.
                if (!newTransaction.GetNewTransactionID(ref transactionID, ref message ))
                {
                    throw new Exception(message);
                }

                // Even when the call reports success, a zero or negative ID is treated as a
                // failure.
                if ( transactionID <= 0 )
                {
                    throw new Exception( "An error occurred while creating a new GL Transaction ID." );
                }

                // GetTransaction stamps this TCID on the GL records it adds.
                resultTransaction.TCID = transactionID;

                return resultTransaction;
            }
            catch (Exception exception)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);

                throw;
            }
            finally
            {
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        /// <summary>
        /// Summary: gets the what GL transaction should look like once a new invoice is saved
        ///     to a payment
        /// </summary>
        /// <param name="oPayment">The payment in question to get the transacation for.</param>
        /// <returns>A GL transaction that represents the financial transaction that would be
        ///     recorded if the payment is saved to the data store.</returns>
        public GLTransactionABS GetTransaction( PaymentABS oPayment )
        {
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", new object[] { oPayment }, false);
            var stopwatch = Stopwatch.StartNew();

            try
            {
                //Create transaction, get transaction ID, assign to GL Entry
                GLTransactionABS transaction;

                try
                {
                    // Every call requests a new transaction ID, even when the transaction is only
                    // built and never saved.
                    transaction = CreateTransaction();
                }
                catch (Exception exception)
                {
                    // Any ID failure, including the exceptions thrown in CreateTransaction, is
                    // rethrown under one message with the cause kept as the inner exception.
                    throw new Exception("Error posting to GL.", exception);
                }

                try
                {
                    GLRecordABS glRecord = null;

                    // With central disbursement applied, one debit record is built per invoice in
                    // CDInvoices and stamped with the new ID. Otherwise InvoiceFunctions builds
                    // all debits from the payment and receives the ID directly.
                    if ( oPayment.CentralDisburmentApplied )
                    {
                        foreach ( var invoice in oPayment.CDInvoices )
                        {
                            glRecord = new InvoiceFunctions(APConn).GLDebitEntry(invoice, oPayment);

                            glRecord.TransactionID = transaction.TCID;

                            transaction.GLRecords.Add( glRecord );
                        }
                    }
                    else
                    {
                        transaction.GLRecords.AddRange( new InvoiceFunctions(APConn).GLDebitEntries( oPayment, transaction.TCID ));
                    }

                    // Credit records are appended after the debits in both paths, so the record
                    // list holds debits first.
                    transaction.GLRecords.AddRange( GLCreditEntries(oPayment, transaction.TCID));
                }
                catch (Exception exception)
                {
                    // GLException carries the transaction as built so far, including any records
                    // added before the failure.
                    throw new GLException(transaction, exception);
                }

                //Set debit and credit amounts to zero if paying an invoice.
                if ( oPayment.PaymentType == AlmeVo.Enums.PaymentTypes.CreditMemoApplied )
                {
                    // Every record stays in the transaction, but its Amount becomes zero, so the
                    // transaction keeps its lines without monetary effect.
                    foreach ( var glRecord in transaction.GLRecords )
                    {
                        glRecord.Amount = TinyConstants.Zero;
                    }
                }

                // Nothing in this method saves the transaction; it is returned as built.
                return transaction;
            }
            catch (Exception exception)
            {
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exception);

                throw;
            }
            finally
            {
                stopwatch.Stop();
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry");
            }
        }

        #endregion
    }
}
