namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Class representing an object that can hold one of the pre-defined positive pay services.
    /// </summary>
    public sealed class PositivePayService : DataType
    {
        /// <summary>
        /// Constructor that accepts no value.
        /// </summary>
        public PositivePayService() : base() { }

        /// <summary>
        /// Constructor that accepts a string value.
        /// </summary>
        /// <param name="value">The underlying value behind this object.</param>
        public PositivePayService(string value) : base(value) { }

        /// <summary>
        /// Static readonly class that represents "BEB" string value.
        /// </summary>
        public static readonly PositivePayService BEB = new PositivePayService("BEB");
    }

}
