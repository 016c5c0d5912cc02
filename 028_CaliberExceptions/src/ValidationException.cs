/*
 * Generic validation failure, defaulting to a message that at least one element is invalid.
 */
namespace Caliber.Exceptions
{
    public class ValidationException : System.Exception
    {
        public ValidationException() :
            base("At least one element is invalid.")
        {
        }

        public ValidationException(string sMessage) :
            base(sMessage)
        {
        }

        public ValidationException(string sMessage, System.Exception oInner) :
            base(sMessage, oInner)
        {
        }
    }
}
