using System;

namespace APBusiness.Models.InvoiceActions
{
    /// <summary>
    /// Marker type for line item removal actions.
    /// </summary>
    [Serializable]
    public class APALineItemRemoved : APInvoiceAction
    {
    }
}
