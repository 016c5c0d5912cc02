/*
 * Concrete central disbursement invoice that adds nothing to APCentralDisbursementInvoiceABS
 * beyond a parameterless constructor.
 */
using Abstracts.AP;

namespace APBusiness.Models.Payments
{
    public class CentralDisbursementInvoice : APCentralDisbursementInvoiceABS
    {
        public CentralDisbursementInvoice()
            : base()
        {

        }
    }
}
