namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Class representing an object that can hold one of the pre-defined match types.
    /// </summary>
    public sealed class MatchType : DataType
    {
        /// <summary>
        /// Constructor that accepts no value.
        /// </summary>
        public MatchType() : base() { }

        /// <summary>
        /// Constructor that accepts a string value.
        /// </summary>
        /// <param name="value">The underlying value behind this object.</param>
        public MatchType(string value) : base(value) { }

        /// <summary>
        /// Static readonly class that represents "Exact" string value.
        /// </summary>
        public static readonly MatchType Exact = new MatchType("Exact");

        /// <summary>
        /// Static readonly class that represents "Fuzzy" string value.
        /// </summary>
        public static readonly MatchType Fuzzy = new MatchType("Fuzzy");

        /// <summary>
        /// Static readonly class that represents "None" string value.
        /// </summary>
        public static readonly MatchType None = new MatchType("None");
    }

}
