/*
 * Reports a payment that failed validation with one or more ValidationErrorCode values. Without a
 * caller message, the exception text is built from each code's name and message; either way the
 * codes are kept and exposed read-only through ErrorCodes.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace Caliber.Exceptions
{
    public class PaymentValidationException : Exception
    {
        public ReadOnlyCollection<ValidationErrorCode> ErrorCodes
        {
            get { return _errorCodes.AsReadOnly(); }
        }

        /// <summary>
        /// Holds the codes in the order passed in.
        /// </summary>
        List<ValidationErrorCode> _errorCodes = new List<ValidationErrorCode>();

        public PaymentValidationException(params ValidationErrorCode[] eErrorCodes) :
            base(ErrorCodeMessage(eErrorCodes))
        {
            _errorCodes.AddRange(eErrorCodes);
        }

        public PaymentValidationException(string sMessage, params ValidationErrorCode[] eErrorCodes) :
            base(sMessage)
        {
            _errorCodes.AddRange(eErrorCodes);
        }

        /// <summary>
        /// For PAY100 and PAY104 the result is "\nPAY100: ClientID is missing or invalid.\nPAY104:
        /// Payment amount exceeds remaining balance.", starting with a newline; it reads each
        /// code's current Message, which is settable.
        /// </summary>
        private static string ErrorCodeMessage(ValidationErrorCode[] eErrorCodes)
        {
            if (eErrorCodes == null || eErrorCodes.Length == 0)
            {
                return "Payment is not valid.";
            }

            string sMessage = "";
            for (int i = 0; i < eErrorCodes.Length; i++)
            {
                sMessage += string.Format("\n{0}: {1}", eErrorCodes[i].ToString(), eErrorCodes[i].Message);
            }

            return sMessage;
        }
    }
}
