namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Class representing an object that can hold one of the pre-defined file types.
    /// </summary>
    public sealed class FileType : DataType
    {
        /// <summary>
        /// Constructor that accepts no value.
        /// </summary>
        public FileType() : base() { }

        /// <summary>
        /// Constructor that accepts a string value.
        /// </summary>
        /// <param name="value">The underlying value behind this object.</param>
        public FileType(string value) : base(value) { }

        /// <summary>
        /// Static readonly class that represents "PositivePay" string value.
        /// </summary>
        public static readonly FileType PositivePay = new FileType("PositivePay");

        /// <summary>
        /// Static readonly class that represents "ACH" string value.
        /// </summary>
        public static readonly FileType ACH = new FileType("ACH");
    }

}
