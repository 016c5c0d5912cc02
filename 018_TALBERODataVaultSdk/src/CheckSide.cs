namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Class representing an object that can hold one of the pre-defined check sides.
    /// </summary>
    public sealed class CheckSide : DataType
    {
        /// <summary>
        /// Constructor that accepts no value.
        /// </summary>
        public CheckSide() : base() { }

        /// <summary>
        /// Constructor that accepts a string value.
        /// </summary>
        /// <param name="value">The underlying value behind this object.</param>
        public CheckSide(string value) : base(value) { }

        /// <summary>
        /// Static readonly class that represents "front" string value.
        /// </summary>
        public static readonly CheckSide Front = new CheckSide("front");

        /// <summary>
        /// Static readonly class that represents "back" string value.
        /// </summary>
        public static readonly CheckSide Back = new CheckSide("back");
    }

}
