/*
 * Signals data that fails validation, defaulting to a generic message; the fourth constructor
 * rebuilds the exception by handing serialization info straight to the base class.
 */
using System;
using System.Runtime.Serialization;

namespace Caliber.Exceptions
{
    public class InvalidDataException : System.Exception
    {
        public InvalidDataException() :
            base("Data is not valid.")
        {
        }

        public InvalidDataException(string sMessage) :
            base(sMessage)
        {
        }

        public InvalidDataException(string sMessage, Exception oInner) :
            base(sMessage, oInner)
        {
        }

        public InvalidDataException(SerializationInfo oInfo, StreamingContext oContext) :
            base(oInfo, oContext)
        {
        }
    }
}
