/*
 * Abstract base for one page image of a payment, keyed by payment ID, image type and page number,
 * with the picture held as a System.Drawing Bitmap.
 */
#region Using Directives

using System.Drawing;

using AlmeVo;
using static AlmeVo.Enums;

#endregion

namespace Abstracts.AP.Payments;

public abstract class PaymentImageABS
{
    public int PaymentImageID
    { get; set; }

    public int PaymentID
    { get; set; }

    public PaymentImageTypes ImageType
    { get; set; }

    public Bitmap Image
    { get; set; }

    public int PageNumber
    { get; set; }

    public abstract object Clone();
}
