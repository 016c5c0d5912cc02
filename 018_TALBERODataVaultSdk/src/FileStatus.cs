namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Class representing an object that can hold one of the pre-defined file statuses.
    /// </summary>
    public sealed class FileStatus : DataType
    {
        /// <summary>
        /// Constructor that accepts no value.
        /// </summary>
        public FileStatus() : base() { }

        /// <summary>
        /// Constructor that accepts a string value.
        /// </summary>
        /// <param name="value">The underlying value behind this object.</param>
        public FileStatus(string value) : base(value) { }

        /// <summary>
        /// Static readonly class that represents "Pending" string value.
        /// </summary>
        public static readonly FileStatus Pending = new FileStatus("Pending");

        /// <summary>
        /// Static readonly class that represents "Processing" string value.
        /// </summary>
        public static readonly FileStatus Processing = new FileStatus("Processing");

        /// <summary>
        /// Static readonly class that represents "Complete" string value.
        /// </summary>
        public static readonly FileStatus Complete = new FileStatus("Complete");

        /// <summary>
        /// Static readonly class that represents "Warning" string value.
        /// </summary>
        public static readonly FileStatus Warning = new FileStatus("Warning");

        /// <summary>
        /// Static readonly class that represents "Error" string value.
        /// </summary>
        public static readonly FileStatus Error = new FileStatus("Error");

        /// <summary>
        /// Static readonly class that represents "PendingScanning" string value.
        /// </summary>
        public static readonly FileStatus PendingScanning = new FileStatus("PendingScanning");

        /// <summary>
        /// Static readonly class that represents "PendingScanResult" string value.
        /// </summary>
        public static readonly FileStatus PendingScanResult = new FileStatus("PendingScanResult");
    }

}
