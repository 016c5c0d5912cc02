/*
 * Reports that an invoice cannot be paid because of a problem with its payment method; the
 * constructors differ only in the message and inner exception passed to the base exception.
 */
namespace Caliber.Exceptions
{
    public class APInvoicePaymentTypeException : System.Exception
    {
        public APInvoicePaymentTypeException() :
            base("This invoice cannot be paid because of a problem with the payment method.")
        {
        }

        public APInvoicePaymentTypeException(string sMessage) :
            base(sMessage)
        {
        }

        public APInvoicePaymentTypeException(string sMessage, System.Exception oException) :
            base(sMessage, oException)
        {
        }
    }
}
