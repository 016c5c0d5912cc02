/*
 * Raised when a posting code has no billing item configured for corporate accounting; the type is
 * serializable and keeps the protected constructor the runtime serializer uses to rebuild it.
 */
using System;
using System.Runtime.Serialization;

namespace Caliber.Exceptions.CorporateAccountingExceptions
{
    [Serializable]
    public class McbMissingApBillingItemException : Exception
    {
        public McbMissingApBillingItemException() : base("There's no billing item configured for this posting code.")
        {
        }

        public McbMissingApBillingItemException(string message) : base(message)
        {
        }

        public McbMissingApBillingItemException(string message, Exception innerException) : base(message, innerException)
        {
        }

        /// <summary>
        /// Restores message and inner exception from serialized data; no extra state exists to
        /// read.
        /// </summary>
        protected McbMissingApBillingItemException(SerializationInfo info, StreamingContext context) : base(info, context)
        {
        }
    }
}
