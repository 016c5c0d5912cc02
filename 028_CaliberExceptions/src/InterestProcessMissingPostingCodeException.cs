/*
 * Raised when the chosen interest process has no posting code set; the constructors only supply
 * the message and optional inner exception.
 */
using System;

namespace Caliber.Exceptions
{
    public class InterestProcessMissingPostingCodeException : Exception
    {
        public InterestProcessMissingPostingCodeException()
            : base("The selected Interest Process does not have a Posting Code set.")
        {
        }

        public InterestProcessMissingPostingCodeException(string message)
            : base(message)
        {
        }

        public InterestProcessMissingPostingCodeException(string message, Exception innerEx)
            : base(message, innerEx)
        {
        }
    }
}
