/*
 * Invoice action list whose constructors start it empty or fill it from an array, a sequence or a
 * single action, using the base list's AddRange and Add.
 */
using System;
using System.Collections.Generic;
using Abstracts.AP;

namespace APBusiness.Models.InvoiceActions
{
    [Serializable]
    public class APInvoiceActionList : APInvoiceActionListABS
    {
        public APInvoiceActionList() { }

        public APInvoiceActionList(APInvoiceActionABS[] actions)
        {
            AddRange(actions);
        }

        public APInvoiceActionList(IEnumerable<APInvoiceActionABS> actions)
        {
            AddRange(actions);
        }

        public APInvoiceActionList(APInvoiceActionABS action)
        {
            Add(action);
        }
    }
}
