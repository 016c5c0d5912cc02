namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// An object that represents FileInfo from the FileInfo table in DataVault.
    /// </summary>
    public class FileInfo
    {
#pragma warning disable 1591
        /// <summary>
        /// FileInfo does not derive from ResourceType. It is only nested inside File.
        /// </summary>
        public long FileInfoID { get; set; }
        public short FileInfoCode { get; set; }
        public string FileInfoCodeName { get; set; }
        public string FileInfoValue { get; set; }
#pragma warning restore 1591
    }
}
