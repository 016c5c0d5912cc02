/*
 * Check and stub images with a page number; subclasses render a voided check Bitmap at res.
 */
using System.Drawing;

namespace Abstracts.AP.Payments
{
    public abstract class CheckPageABS
    {        
        public PaymentImageABS Check { get; set; }
        public PaymentImageABS Stub { get; set; }
        public int PageNumber { get; set; }
        public abstract Bitmap VoidedCheckImage(int res);
    }
}
