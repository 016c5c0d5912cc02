/*
 * Holds on/off settings for invoice entry and for vendor and client code display, all false by
 * default; subclasses supply Clone.
 */
using System;

namespace Abstracts.AP
{
    [Serializable()]
    public abstract class APInvoiceOptionsAbs : ICloneable
    {
        #region Properties

        public bool EnterKeyAsTab { get; set; } = false;
        public bool VendorAddressInVendorDropDown { get; set; } = false;
        public bool MemorizedPopup { get; set; } = false;
        public bool HideClientCodes { get; set; } = false;
        public bool HideVendorCodes { get; set; } = false;

        #endregion

        #region Abstract Methods

        public abstract object Clone();

        #endregion
    }
}
