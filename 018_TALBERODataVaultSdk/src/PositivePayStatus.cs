namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Class representing an object that can hold one of the pre-defined positive pay statuses.
    /// </summary>
    public sealed class PositivePayStatus : DataType
    {
        /// <summary>
        /// Constructor that accepts no value.
        /// </summary>
        public PositivePayStatus() : base() { }

        /// <summary>
        /// Constructor that accepts a string value.
        /// </summary>
        /// <param name="value">The underlying value behind this object.</param>
        public PositivePayStatus(string value) : base(value) { }

        /// <summary>
        /// Static readonly class that represents "all" string value.
        /// </summary>
        public static readonly PositivePayStatus All = new PositivePayStatus("all");

        /// <summary>
        /// Static readonly class that represents "pending" string value.
        /// </summary>
        public static readonly PositivePayStatus Pending = new PositivePayStatus("pending");

        /// <summary>
        /// Static readonly class that represents "processed" string value.
        /// </summary>
        public static readonly PositivePayStatus Processed = new PositivePayStatus("processed");
    }

}
