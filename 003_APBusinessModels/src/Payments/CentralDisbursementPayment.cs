/*
 * Concrete central disbursement payment, constructed only through the
 * APCentralDisbursementPaymentABS base.
 */
using Abstracts.AP;

namespace APBusiness.Models.Payments
{
    public class CentralDisbursementPayment : APCentralDisbursementPaymentABS
    {
        public CentralDisbursementPayment()
            : base()
        {
        }
    }
}
