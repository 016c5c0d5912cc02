namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Class representing an object that can hold one of the pre-defined payable transaction types.
    /// </summary>
    public sealed class PayableTransactionType : DataType
    {
        /// <summary>
        /// Constructor that accepts no value.
        /// </summary>
        public PayableTransactionType() : base() { }

        /// <summary>
        /// Constructor that accepts a string value.
        /// </summary>
        /// <param name="value">The underlying value behind this object.</param>
        public PayableTransactionType(string value) : base(value) { }

        /// <summary>
        /// Static readonly class that represents "Payment" string value.
        /// </summary>
        public static readonly PayableTransactionType Payment = new PayableTransactionType("Payment");

        /// <summary>
        /// Static readonly class that represents "Collection" string value.
        /// </summary>
        public static readonly PayableTransactionType Collection = new PayableTransactionType("Collection");
    }

}
