using System.IO;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Represents a file result from a resource.
    /// </summary>
    public class ResourceFileResult<TResourceType> : ResourceResult<TResourceType> where TResourceType : ResourceType
    {
        /// <summary>
        /// The file.
        /// </summary>
        public byte[] File { get; set; }

        /// <summary>
        /// Indicates whether this query returned any File.
        /// </summary>
        public bool HasFile
        {
            get
            {
                // A null file and an empty file both count as no file.
                if (this.File == null)
                {
                    return false;
                }
                else if (this.File.Length == 0)
                {
                    return false;
                }

                return true;
            }
        }

        public string FileType { get; set; }

        /// <summary>
        /// Saves the file to the specified path.
        /// </summary>
        /// <param name="fileName">The file name.</param>
        /// <returns>Returns 'true' if the file was successfully saved; 'false' - otherwise.</returns>
        public bool Save(string fileName)
        {
            bool success = false;

            try
            {
                System.IO.File.WriteAllBytes(fileName, this.File);

                success = true;
            }
            catch
            { }

            return success;
        }
    }

    /// <summary>
    /// Represents an item result from a resource.
    /// </summary>
    public class ResourceItemResult<TResourceType> : ResourceResult<TResourceType> where TResourceType : ResourceType
    {
        /// <summary>
        /// The data.
        /// </summary>
        public TResourceType Data { get; set; }

        /// <summary>
        /// Indicates whether this query returned any Data.
        /// </summary>
        public bool HasData { get; set; }
    }
}
