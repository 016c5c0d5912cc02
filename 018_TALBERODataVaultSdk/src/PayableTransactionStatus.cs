namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Class representing an object that can hold one of the pre-defined payable transaction statuses.
    /// </summary>
    public sealed class PayableTransactionStatus : DataType
    {
        /// <summary>
        /// Constructor that accepts no value.
        /// </summary>
        public PayableTransactionStatus() : base() { }

        /// <summary>
        /// Constructor that accepts a string value.
        /// </summary>
        /// <param name="value">The underlying value behind this object.</param>
        public PayableTransactionStatus(string value) : base(value) { }

        /// <summary>
        /// Static readonly class that represents "Pending" string value.
        /// </summary>
        public static readonly PayableTransactionStatus Pending = new PayableTransactionStatus("Pending");

        /// <summary>
        /// Static readonly class that represents "Ready" string value.
        /// </summary>
        public static readonly PayableTransactionStatus Ready = new PayableTransactionStatus("Ready");

        /// <summary>
        /// Static readonly class that represents "Processing" string value.
        /// </summary>
        public static readonly PayableTransactionStatus Processing = new PayableTransactionStatus("Processing");

        /// <summary>
        /// Static readonly class that represents "Complete" string value.
        /// </summary>
        public static readonly PayableTransactionStatus Complete = new PayableTransactionStatus("Complete");

        /// <summary>
        /// Static readonly class that represents "Error" string value.
        /// </summary>
        public static readonly PayableTransactionStatus Error = new PayableTransactionStatus("Error");

        /// <summary>
        /// Static readonly class that represents "Cancelled" string value.
        /// </summary>
        public static readonly PayableTransactionStatus Cancelled = new PayableTransactionStatus("Cancelled");
    }

}
