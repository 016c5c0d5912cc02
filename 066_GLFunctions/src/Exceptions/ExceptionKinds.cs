/*
 * Defines two exception types for general-ledger work. GLException can carry the GLTransactionABS
 * that failed. When it is built from a transaction without an explicit message, it composes one
 * from the transaction's TCID and the fields of each of its records. InvalidPaymentException keeps
 * a list of validation error strings, exposes it read-only, and summarizes the number of errors in
 * its message.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Text;
using APStatic;
using Abstracts.GL;
using Caliber.GLModels;

namespace GLFunctions.Exceptions
{
    public class GLException : Exception
    {
        /// <summary>
        /// Set only by the constructors that take a transaction; with the others it stays null.
        /// </summary>
        public GLTransactionABS Transaction { get; private set; }
        
        public GLException() { }

        public GLException(string message) : base(message) { }

        public GLException(string message, Exception inner) : base(message, inner) { }

        /// <summary>
        /// The base message is built from oTransaction before Transaction is assigned, so a null
        /// argument raises NullReferenceException inside TransactionErrorMessage when it reads
        /// TCID.
        /// </summary>
        public GLException(GLTransactionABS oTransaction) : base(TransactionErrorMessage(oTransaction)) 
        {
            Transaction = oTransaction;
        }

        public GLException(string message, GLTransactionABS oTransaction) : base(message)
        {
            Transaction = oTransaction;
        }

        public GLException(GLTransactionABS oTransaction, Exception inner) : base(TransactionErrorMessage(oTransaction), inner) 
        {
            Transaction = oTransaction;
        }

        private static string TransactionErrorMessage(GLTransactionABS oTransaction)
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("Invalid GL Transaction");
            sb.AppendFormat("\nTCID: {0}", oTransaction.TCID);

            // With no records the message is just the header line plus the TCID line.
            if(oTransaction.GLRecords != null && oTransaction.GLRecords.Count > 0)
            {
                foreach (Abstracts.GL.GLRecordABS line in oTransaction.GLRecords)
                {
                    sb.AppendFormat("\nSource: {0}", line.Source);
                    // Only Description is optional here; the other record fields are written every
                    // time, and a null value appears as empty text after its label.
                    if (!String.IsNullOrEmpty(line.Description))
                    {
                        sb.AppendFormat("\nDescription: {0}", line.Description);
                    }
                    sb.AppendFormat("\nDebit: {0}", line.Debit);
                    sb.AppendFormat("\nClientID: {0}", line.ClientID);
                    sb.AppendFormat("\nAmount: {0}", line.Amount);
                    // A record with no account gets a placeholder line instead of a dereference
                    // that would throw.
                    if(line.Account != null)
                    {
                        sb.AppendFormat("\nAccountID: {0}", line.Account.AccountID);
                    }
                    else
                    {
                        sb.Append("\nAccountID: Account is null");
                    }
                    sb.AppendFormat("\nCreatedBy: {0}\nCreatedDate: {1}", line.CreatedBy, line.CreatedDate);
                }
            }

            return sb.ToString();
        }
    }

    public class InvalidPaymentException: Exception    
    {
        private List<string> _validationErrors = new List<string>();
        /// <summary>
        /// Each read returns a new read-only wrapper over the same list, so callers see the errors
        /// but cannot add or remove any.
        /// </summary>
        public ReadOnlyCollection<string> ValidationErrors { get { return _validationErrors.AsReadOnly(); } }
        
        public InvalidPaymentException(string message) : base(message) { }
        public InvalidPaymentException(string message, Exception inner) : base(message, inner) { }
        /// <summary>
        /// The message is computed from the array before the errors are copied in. A null array
        /// fails on Length in ExceptionMessage.
        /// </summary>
        public InvalidPaymentException(string[] sValidationErrors) : base(InvalidPaymentException.ExceptionMessage(sValidationErrors)) 
        {
            _validationErrors.AddRange(sValidationErrors);
        }

        private static string ExceptionMessage(string[] validationErrors)
        {
            // For example, three errors give "3 errors invalidated the payment."; an empty array
            // gives the generic text.
            if(validationErrors.Length > 1)
            {
                return $"{validationErrors.Length} errors invalidated the payment.";
            }
            else if(validationErrors.Length == 1)
            {
                return $"1 error invalidated the payment.";
            }
            else
            {
                return "Payment is not valid.";
            }
        }
    }
}
