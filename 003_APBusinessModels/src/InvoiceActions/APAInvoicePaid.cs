using System;

namespace APBusiness.Models.InvoiceActions
{
    /// <summary>
    /// Marker type for invoice paid actions.
    /// </summary>
    [Serializable]
    public class APAInvoicePaid : APInvoiceAction
    {
    }
}
