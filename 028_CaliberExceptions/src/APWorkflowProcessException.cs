/*
 * Reports a failure in a workflow process and can carry the numeric ID of the failing process
 * beside the usual message and inner exception.
 */
namespace Caliber.Exceptions
{
    public class APWorkflowProcessException : System.Exception
    {
        /// <summary>
        /// Stays 0 when a constructor without iProcessID is used, so 0 cannot be told apart from an
        /// explicit ID of 0.
        /// </summary>
        public int ProcessID { get; private set; }

        public APWorkflowProcessException(int iProcessID) :
            base("Workflow Process Exception.")
        {
            ProcessID = iProcessID;
        }

        public APWorkflowProcessException(string sMessage) :
            base(sMessage)
        {
        }

        public APWorkflowProcessException(string sMessage, int iProcessID) :
            base(sMessage)
        {
            ProcessID = iProcessID;
        }

        public APWorkflowProcessException(string sMessage, System.Exception oInnerException) :
            base(sMessage, oInnerException)
        {
        }

        public APWorkflowProcessException(string sMessage, System.Exception oInnerException, int iProcessID) :
            base(sMessage, oInnerException)
        {
            ProcessID = iProcessID;
        }
    }
}
