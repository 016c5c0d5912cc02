using System;

namespace APBusiness.Models.InvoiceActions
{
    /// <summary>
    /// Marker type for hold actions.
    /// </summary>
    [Serializable]
    public class APAOnHold : APInvoiceAction
    {
    }
}
