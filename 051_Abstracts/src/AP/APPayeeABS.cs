using System;
using System.Collections.Generic;
using Abstracts.General;

namespace Abstracts.AP
{
    /// <summary>
    /// Base for payees. Clone and CompareTo are left to subclasses, and ToString shows the display
    /// name.
    /// </summary>
    [Serializable()]
    public abstract class APPayeeAbs : ICloneable, IComparable
    {
        public override string ToString()
        {
            return this.DisplayName;
        }

        #region Properties

        public int PayeeID { get; set; } = 0;
        public string DisplayName { get; set; }
        public string PayeeCode { get; set; }
        public int ClientID { get; set; } = 0;
        public AlmeVo.Enums.ObjectTypes PayeeType { get; set; }
        /// <summary>
        /// Holds payment types as bit flags, so several types can be combined in one int.
        /// </summary>
        public int AllowedPaymentTypes { get; set; }// we allow a bitmap vlue of the payment types to be stored
        public bool Requires1099 { get; set; } = false;
        public int InsuranceStatus { get; set; }
        public AddressABS Address { get; set; } = null;

        #endregion

        #region Overrides

        /// <summary>
        /// Only instances of a subclass take the field comparison. Anything else falls back to
        /// reference equality.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj != null && obj.GetType().IsSubclassOf(typeof(APPayeeAbs)))
                return Equals((APPayeeAbs)obj);
            return base.Equals(obj);
        }
        public bool Equals(APPayeeAbs oPayee)
        {
            if (oPayee == null)
                return false;
            // Address is checked only for null on both sides. Its contents are never compared, so
            // two payees whose addresses differ can still be equal.
            if ((this.Address == null) != (oPayee.Address == null))//there is the main option of there being no solid address for the payee
                return false;//this is what we use to figure out if the class isnt equal if there exists an address variable within this header

            return this.PayeeID == oPayee.PayeeID
                && this.DisplayName == oPayee.DisplayName
                && this.PayeeCode == oPayee.PayeeCode
                && this.ClientID == oPayee.ClientID
                && this.PayeeType == oPayee.PayeeType
                && this.AllowedPaymentTypes == oPayee.AllowedPaymentTypes
                && this.Requires1099 == oPayee.Requires1099
                && this.InsuranceStatus == oPayee.InsuranceStatus;
        }
        public override int GetHashCode()
        {
            // Only whether an address is present is hashed, matching Equals, which never compares
            // address content.
            return (((((((unchecked(1553652574 * -1521134295 + PayeeID.GetHashCode()) * -1521134295 + System.Collections.Generic.EqualityComparer<string>.Default.GetHashCode(DisplayName)) * -1521134295 + System.Collections.Generic.EqualityComparer<string>.Default.GetHashCode(PayeeCode)) * -1521134295 + ClientID.GetHashCode()) * -1521134295 + PayeeType.GetHashCode()) * -1521134295 + AllowedPaymentTypes.GetHashCode()) * -1521134295 + Requires1099.GetHashCode()) * -1521134295 + InsuranceStatus.GetHashCode()) * -1521134295 + (Address == null).GetHashCode();
        }
        #endregion

        #region Abstract Methods

        public abstract object Clone();
        public abstract int CompareTo(object obj);

        #endregion
    }
}
