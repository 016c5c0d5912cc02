/*
 * Reports an invalid payment and can carry the list of validation error texts that caused it. When
 * built from that list, a static helper picks the exception message from how many errors there
 * are, and ValidationErrors exposes the texts read-only.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace Caliber.Exceptions
{
    public class InvalidPaymentException : System.Exception
    {
        /// <summary>
        /// A read-only view over the live list, so callers cannot add or remove entries.
        /// </summary>
        public ReadOnlyCollection<string> ValidationErrors
        {
            get
            {
                return _validationErrors.AsReadOnly();
            }
        }

        /// <summary>
        /// Starts empty, so the message-only constructors give an empty ValidationErrors rather
        /// than null.
        /// </summary>
        private List<string> _validationErrors = new List<string>();

        public InvalidPaymentException(string message)
            : base(message)
        {
        }

        public InvalidPaymentException(string message, Exception inner)
            : base(message, inner)
        {
        }

        public InvalidPaymentException(string[] sValidationErrors)
            : base(ExceptionMessage(sValidationErrors))
        {
            _validationErrors = new List<string>();
            _validationErrors.AddRange(sValidationErrors);
        }

        /// <summary>
        /// Three errors give "3 errors invalidated the payment.", one error becomes the message
        /// itself, none gives the generic text; the array must be non-null since Length is read
        /// first.
        /// </summary>
        private static string ExceptionMessage(string[] validationErrors)
        {
            if (validationErrors.Length > 1)
            {
                return string.Format("{0} errors invalidated the payment.", validationErrors.Length);
            }
            else if (validationErrors.Length == 1)
            {
                return validationErrors[0];
            }
            return "Payment is not valid.";
        }
    }
}
