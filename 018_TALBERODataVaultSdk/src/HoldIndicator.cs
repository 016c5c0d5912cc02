namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Class representing an object that can hold one of the pre-defined hold indicators.
    /// </summary>
    public sealed class HoldIndicator : DataType
    {
        /// <summary>
        /// Constructor that accepts no value.
        /// </summary>
        public HoldIndicator() : base() { }

        /// <summary>
        /// Constructor that accepts a string value.
        /// </summary>
        /// <param name="value">The underlying value behind this object.</param>
        public HoldIndicator(string value) : base(value) { }

        /// <summary>
        /// Static readonly class that represents "PAY" string value.
        /// </summary>
        public static readonly HoldIndicator Pay = new HoldIndicator("PAY");

        /// <summary>
        /// Static readonly class that represents "HOLD" string value.
        /// </summary>
        public static readonly HoldIndicator Hold = new HoldIndicator("HOLD");

        /// <summary>
        /// Static readonly class that represents "DELETE" string value.
        /// </summary>
        public static readonly HoldIndicator Delete = new HoldIndicator("DELETE");
    }

}
