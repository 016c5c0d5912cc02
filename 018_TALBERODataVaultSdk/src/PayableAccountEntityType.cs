namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Class representing an object that can hold one of the pre-defined payable account entity types.
    /// </summary>
    public sealed class PayableAccountEntityType : DataType
    {
        /// <summary>
        /// Constructor that accepts no value.
        /// </summary>
        public PayableAccountEntityType() : base() { }

        /// <summary>
        /// Constructor that accepts a string value.
        /// </summary>
        /// <param name="value">The underlying value behind this object.</param>
        public PayableAccountEntityType(string value) : base(value) { }

        /// <summary>
        /// Static readonly class that represents "Personal" string value.
        /// </summary>
        public static readonly PayableAccountEntityType Personal = new PayableAccountEntityType("Personal");

        /// <summary>
        /// Static readonly class that represents "Corporate" string value.
        /// </summary>
        public static readonly PayableAccountEntityType Corporate = new PayableAccountEntityType("Corporate");
    }

}
