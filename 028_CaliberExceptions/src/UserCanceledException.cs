/*
 * Signals that the user canceled an operation, with a default message or a caller's message and
 * inner exception.
 */
namespace Caliber.Exceptions
{
    public class UserCanceledException : System.Exception
    {
        public UserCanceledException() :
            base("The operation was canceled by the user.")
        {
        }

        public UserCanceledException(string sMessage) :
            base(sMessage)
        {
        }

        public UserCanceledException(string sMessage, System.Exception oInner) :
            base(sMessage, oInner)
        {
        }
    }
}
