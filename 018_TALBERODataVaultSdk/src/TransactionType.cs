namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Class representing an object that can hold one of the pre-defined transaction types.
    /// </summary>
    public sealed class TransactionType : DataType
    {
        /// <summary>
        /// Constructor that accepts no value.
        /// </summary>
        public TransactionType() : base() { }

        /// <summary>
        /// Constructor that accepts a string value.
        /// </summary>
        /// <param name="value">The underlying value behind this object.</param>
        public TransactionType(string value) : base(value) { }

        /// <summary>
        /// Static readonly class that represents "D" string value.
        /// </summary>
        public static readonly TransactionType Debit = new TransactionType("D");

        /// <summary>
        /// Static readonly class that represents "C" string value.
        /// </summary>
        public static readonly TransactionType Credit = new TransactionType("C");
    }

}
