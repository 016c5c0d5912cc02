namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Class representing an object that can hold one of the pre-defined account types.
    /// </summary>
    public sealed class AccountType : DataType
    {
        /// <summary>
        /// Constructor that accepts no value.
        /// </summary>
        public AccountType() : base() { }

        /// <summary>
        /// Constructor that accepts a string value.
        /// </summary>
        /// <param name="value">The underlying value behind this object.</param>
        public AccountType(string value) : base(value) { }

        /// <summary>
        /// Static readonly class that represents "DD" string value.
        /// </summary>
        public static readonly AccountType Checking = new AccountType("DD");

        /// <summary>
        /// Static readonly class that represents "SV" string value.
        /// </summary>
        public static readonly AccountType Savings = new AccountType("SV");

        /// <summary>
        /// Static readonly class that represents "CD" string value.
        /// </summary>
        public static readonly AccountType CD = new AccountType("CD");

        /// <summary>
        /// Static readonly class that represents "IR" string value.
        /// </summary>
        public static readonly AccountType IRA = new AccountType("IR");
    }

}
