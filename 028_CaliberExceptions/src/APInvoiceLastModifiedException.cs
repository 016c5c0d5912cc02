/*
 * Signals that an invoice cannot be saved because it changed after it was loaded; the constructors
 * only choose the message and optional inner exception given to System.Exception.
 */
namespace Caliber.Exceptions
{
    public class APInvoiceLastModifiedException : System.Exception
    {
        public APInvoiceLastModifiedException() :
            base("This invoice cannot be saved because it has been modified since the data was loaded.")
        {
        }

        /// <summary>
        /// string.Format writes a null modifiedBy as empty text, so the message still forms, just
        /// without a name.
        /// </summary>
        public APInvoiceLastModifiedException(System.DateTime? lastModified, string modifiedBy) :
            base(string.Format("This invoice cannot be saved because it has been modified by {0} since the data was loaded.", modifiedBy))
        {
        }

        public APInvoiceLastModifiedException(string sMessage) :
            base(sMessage)
        {
        }

        public APInvoiceLastModifiedException(string sMessage, System.Exception oException) :
            base(sMessage, oException)
        {
        }
    }
}
