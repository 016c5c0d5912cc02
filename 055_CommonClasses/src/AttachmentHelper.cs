/*
 * Describes a file to attach by path and display name. Its bytes are loaded from disk on first
 * request, and a Base64 form is computed once from those bytes and then reused.
 */
using System;
using System.IO;
using System.IO.Compression;

namespace CommonClasses
{
    public class AttachmentHelper
    {
        public string Filename { get; set; }
        public string DisplayName { get; set; }
        
        /// <summary>
        /// Cache for GetFileContentBase64; once filled, it is not recomputed even if FileContent is
        /// later replaced.
        /// </summary>
        private string _fileContentBase64;
        public string CID { get; set; }

        public byte[] FileContent { get; set; }
        public byte[] GetFileContent()
        {
            // Reads from Filename only when no bytes are held yet, empty arrays included; the
            // result is kept in FileContent for later calls.
            if (FileContent == null || FileContent.Length == 0)
                FileContent = File.ReadAllBytes(Filename);

            return FileContent;
        }

        public string GetFileContentBase64()
        {
            if (_fileContentBase64 == null)
                _fileContentBase64 = Convert.ToBase64String(GetFileContent());
            return _fileContentBase64;
        }
        

        public int? DocBlobID { get; set; }

        /// <summary>
        /// Empty constructor.
        /// </summary>
        public AttachmentHelper()
        {
        }

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="file">Absolute pathname to a file.</param>
        public AttachmentHelper(string file)
        {
            this.Filename = file;
        }

        public AttachmentHelper(string filename, string displayName)
            : this(filename)
        {
            this.DisplayName = displayName;
        }
    }
}
