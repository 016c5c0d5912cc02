namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Represents a NewAccountFile type descendant of ResourceType.
    /// </summary>
    public class NewAccountFile : ResourceType
    {
#pragma warning disable 1591
        /// <summary>
        /// FileData is a string, so binary content must be text-encoded by the caller.
        /// </summary>
        public string FileName { get; set; }
        public string FileData { get; set; }
        public string FileService { get; set; }
        public string ReferenceID { get; set; }
#pragma warning restore 1591
    }
}
