/*
 * Raised when workflow dates fall before the invoice date, with a default prompt or a caller's
 * message and inner exception.
 */
namespace Caliber.Exceptions
{
    public class WorkFlowDatesException : System.Exception
    {
        public WorkFlowDatesException() :
            base("Workflow dates cannot be before the Invoice Date. Please select valid dates to proceed.")
        {
        }

        public WorkFlowDatesException(string sMessage) :
            base(sMessage)
        {
        }

        public WorkFlowDatesException(string sMessage, System.Exception oInner) :
            base(sMessage, oInner)
        {
        }
    }
}
