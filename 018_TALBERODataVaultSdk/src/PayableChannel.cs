namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Class representing an object that can hold one of the pre-defined payable channels.
    /// </summary>
    public sealed class PayableChannel : DataType
    {
        /// <summary>
        /// Constructor that accepts no value.
        /// </summary>
        public PayableChannel() : base() { }

        /// <summary>
        /// Constructor that accepts a string value.
        /// </summary>
        /// <param name="value">The underlying value behind this object.</param>
        public PayableChannel(string value) : base(value) { }

        /// <summary>
        /// Static readonly class that represents "ACH" string value.
        /// </summary>
        public static readonly PayableChannel ACH = new PayableChannel("ACH");

        /// <summary>
        /// Static readonly class that represents "Wire" string value.
        /// </summary>
        public static readonly PayableChannel Wire = new PayableChannel("Wire");

        /// <summary>
        /// Static readonly class that represents "Check" string value.
        /// </summary>
        public static readonly PayableChannel Check = new PayableChannel("Check");
    }

}
