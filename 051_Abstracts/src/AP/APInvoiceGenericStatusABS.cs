/*
 * Carries one AP status flag: which status it is, whether it holds, and when it was set.
 */
using System;
using APStatic;

namespace Abstracts.AP
{
    [Serializable()]
    public abstract class APInvoiceGenericStatusAbs
    {
        #region Properties

        public APStatic.Enums.APEnums.APStatus StatusType { get; set; }
        public bool StatusIsTrue { get; set; }
        public System.DateTime StatusDate { get; set; }

        #endregion
    }
}
