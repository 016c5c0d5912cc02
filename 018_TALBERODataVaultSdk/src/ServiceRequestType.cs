namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Class representing an object that can hold one of the pre-defined service request types.
    /// </summary>
    public sealed class ServiceRequestType : DataType
    {
        /// <summary>
        /// Constructor that accepts no value.
        /// </summary>
        public ServiceRequestType() : base() { }

        /// <summary>
        /// Constructor that accepts a string value.
        /// </summary>
        /// <param name="value">The underlying value behind this object.</param>
        public ServiceRequestType(string value) : base(value) { }

        /// <summary>
        /// Static readonly class that represents "CloseAccount" string value.
        /// </summary>
        public static readonly ServiceRequestType CloseAccount = new ServiceRequestType("CloseAccount");

        /// <summary>
        /// Static readonly class that represents "CloseLockbox" string value.
        /// </summary>
        public static readonly ServiceRequestType CloseLockbox = new ServiceRequestType("CloseLockbox");

        /// <summary>
        /// Static readonly class that represents "General" string value.
        /// </summary>
        public static readonly ServiceRequestType General = new ServiceRequestType("General");

        /// <summary>
        /// Static readonly class that represents "NewAccount" string value.
        /// </summary>
        public static readonly ServiceRequestType NewAccount = new ServiceRequestType("NewAccount");

        /// <summary>
        /// Static readonly class that represents "ReviseSigCard" string value.
        /// </summary>
        public static readonly ServiceRequestType ReviseSigCard = new ServiceRequestType("ReviseSigCard");
    }

}
