using System;

namespace APBusiness.Models.InvoiceActions
{
    /// <summary>
    /// Entry type used for creation, email and generic actions, and for every row loaded from
    /// storage that is not a GL posting.
    /// </summary>
    [Serializable]
    public class APAGeneric : APInvoiceAction
    {
    }
}
