using System;

namespace APBusiness.Models.InvoiceActions
{
    /// <summary>
    /// Marker type for insurance override actions.
    /// </summary>
    [Serializable]
    public class APAInsuranceOverride : APInvoiceAction
    {
    }
}
