/*
 * Raised when no corporate accounting payee is configured; the type is serializable and keeps the
 * protected constructor the runtime serializer uses to rebuild it.
 */
using System;
using System.Runtime.Serialization;

namespace Caliber.Exceptions.CorporateAccountingExceptions
{
    [Serializable]
    public class McbMissingApCorpAccPayeeException : Exception
    {
        public McbMissingApCorpAccPayeeException() : base("There's no Corporate Accounting payee configured.")
        {
        }

        public McbMissingApCorpAccPayeeException(string message) : base(message)
        {
        }

        public McbMissingApCorpAccPayeeException(string message, Exception innerException) : base(message, innerException)
        {
        }

        /// <summary>
        /// Restores message and inner exception from serialized data; no extra state exists to
        /// read.
        /// </summary>
        protected McbMissingApCorpAccPayeeException(SerializationInfo info, StreamingContext context) : base(info, context)
        {
        }
    }
}
