/*
 * Signals a failure in a third-party printer; serializable, with the protected constructor the
 * runtime serializer uses to restore it.
 */
using System.Runtime.Serialization;
using System;

namespace Caliber.Exceptions
{
    [Serializable]
    public class ThirdPartyPrinterException : Exception
    {
        /// <summary>
        /// Leaves the message to System.Exception's default text.
        /// </summary>
        public ThirdPartyPrinterException()
        {
        }

        public ThirdPartyPrinterException(string message) : base(message)
        {
        }

        public ThirdPartyPrinterException(string message, Exception innerException) : base(message, innerException)
        {
        }

        protected ThirdPartyPrinterException(SerializationInfo info, StreamingContext context) : base(info, context)
        {
        }
    }
}
