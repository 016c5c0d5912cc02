using System;

namespace APBusiness.Models.InvoiceActions
{
    [Serializable]
    public class APAValidated : APInvoiceAction
    {
    }
}
