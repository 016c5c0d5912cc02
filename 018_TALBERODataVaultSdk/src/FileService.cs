namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Class representing an object that can hold one of the pre-defined file services.
    /// </summary>
    public sealed class FileService : DataType
    {
        /// <summary>
        /// Constructor that accepts no value.
        /// </summary>
        public FileService() : base() { }

        /// <summary>
        /// Constructor that accepts a string value.
        /// </summary>
        /// <param name="value">The underlying value behind this object.</param>
        public FileService(string value) : base(value) { }

        /// <summary>
        /// Static readonly class that represents "BEB" string value.
        /// </summary>
        public static readonly FileService BEB = new FileService("BEB");

        /// <summary>
        /// Static readonly class that represents "TALBERO" string value.
        /// </summary>
        public static readonly FileService TALBERO = new FileService("TALBERO");

        /// <summary>
        /// Static readonly class that represents "Klik" string value.
        /// </summary>
        public static readonly FileService Klik = new FileService("Klik");

        /// <summary>
        /// Static readonly class that represents "TransCentra" string value.
        /// </summary>
        public static readonly FileService TransCentra = new FileService("TransCentra");

        /// <summary>
        /// Static readonly class that represents "Payer" string value.
        /// </summary>
        public static readonly FileService Payer = new FileService("Payer");

        /// <summary>
        /// Static readonly class that represents "RevoPay" string value.
        /// </summary>
        public static readonly FileService RevoPay = new FileService("RevoPay");
    }

}
