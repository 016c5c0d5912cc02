/*
 * Invoice action type that the factory builds for approval, denial and escalation.
 */
using System;

namespace APBusiness.Models.InvoiceActions
{
    [Serializable]
    public class APAApproval : APInvoiceAction
    {
    }
}
