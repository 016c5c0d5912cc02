/*
 * Invoice action type built for the dev-support action; it adds nothing to its base.
 */
using System;

namespace APBusiness.Models.InvoiceActions
{
    [Serializable]
    public class APACaliberSupport : APInvoiceAction
    {
    }
}
