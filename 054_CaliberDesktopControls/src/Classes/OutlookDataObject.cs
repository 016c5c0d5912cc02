/*
 * Wraps another data object and turns the mail program's virtual-file formats into plain .NET
 * values, passing other calls through to the wrapped object. A request for the names decodes the
 * descriptor block in ReadNames. A request for the contents first gets the names to learn the file
 * count. It then fetches each file by index in GetContents, which asks COM for one medium per file
 * and copies it out through ReadMedium before releasing it.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;
using ComTypes = System.Runtime.InteropServices.ComTypes;

namespace Caliber.Desktop.Controls.Classes
{
    /// <summary>
    /// Reads attachments dragged or pasted from a mail program. The data carries them as virtual
    /// files: "FileGroupDescriptorW" (or "FileGroupDescriptor") lists their names and
    /// "FileContents" holds one stream per file, fetched by its index. GetData gives the names as
    /// string[] and the contents as MemoryStream[]; every other format is read as it is.
    /// </summary>
    public class OutlookDataObject : IDataObject
    {
        private const int DescriptorSize = 592;      // FILEDESCRIPTORW
        private const int DescriptorSizeAnsi = 332;  // FILEDESCRIPTORA
        private const int NameOffset = 72;           // cFileName follows the flags, CLSID, sizes, times and file size

        private readonly IDataObject _data;

        public OutlookDataObject(IDataObject data)
        {
            // A null inner object is refused here, so every forwarded call below can rely on it.
            _data = data ?? throw new ArgumentNullException(nameof(data));
        }

        public object GetData(string format)
        {
            switch (format)
            {
                case "FileGroupDescriptorW":
                    return ReadNames(_data.GetData(format) as MemoryStream, true);
                case "FileGroupDescriptor":
                    return ReadNames(_data.GetData(format) as MemoryStream, false);
                case "FileContents":
                    // The Unicode list is preferred. When neither descriptor is present, the ANSI
                    // branch reads a null stream and gets an empty array, so the result is an
                    // empty MemoryStream array.
                    var names = (string[])(GetDataPresent("FileGroupDescriptorW") ? GetData("FileGroupDescriptorW") : GetData("FileGroupDescriptor"));
                    var contents = new MemoryStream[names.Length];
                    // Streams are fetched in descriptor order, so contents[i] belongs to names[i].
                    for (int i = 0; i < names.Length; i++) contents[i] = GetContents(i);
                    return contents;
                default:
                    return _data.GetData(format);
            }
        }

        /// <summary>The names in a file group descriptor: a count, then one fixed-size record per file.</summary>
        private static string[] ReadNames(MemoryStream stream, bool unicode)
        {
            if (stream == null) return new string[0];
            var bytes = stream.ToArray();
            // The first four bytes hold the number of records that follow.
            int count = BitConverter.ToInt32(bytes, 0);
            int size = unicode ? DescriptorSize : DescriptorSizeAnsi;
            var names = new string[count];
            for (int i = 0; i < count; i++)
            {
                // The 4 bytes of the count come first, so the second Unicode record (i = 1) has
                // its name at 4 + 592 + 72 = 668.
                int start = 4 + i * size + NameOffset;
                // The name field holds 260 characters: 520 bytes as UTF-16, or 260 bytes in the
                // system code page.
                int length = unicode ? 520 : 260;
                var name = unicode ? Encoding.Unicode.GetString(bytes, start, length) : Encoding.Default.GetString(bytes, start, length);
                // The field is zero-padded, so the name ends at the first null character; a name
                // filling the whole field is kept as it is.
                int end = name.IndexOf('\0');
                names[i] = end >= 0 ? name.Substring(0, end) : name;
            }
            return names;
        }

        /// <summary>
        /// The contents of file i. Through COM the index goes in FORMATETC.lindex; a data object
        /// without COM (one built in the program) may hold the streams as an array.
        /// </summary>
        private MemoryStream GetContents(int index)
        {
            if (_data is ComTypes.IDataObject com)
            {
                // FileContents is requested by its registered clipboard id and may arrive as a
                // stream or a global memory block, the two kinds ReadMedium copies.
                var format = new ComTypes.FORMATETC
                {
                    cfFormat = (short)DataFormats.GetFormat("FileContents").Id,
                    dwAspect = ComTypes.DVASPECT.DVASPECT_CONTENT,
                    lindex = index,
                    tymed = ComTypes.TYMED.TYMED_ISTREAM | ComTypes.TYMED.TYMED_HGLOBAL
                };
                com.GetData(ref format, out ComTypes.STGMEDIUM medium);
                // The medium is released in finally, after ReadMedium has copied its bytes, so the
                // returned MemoryStream does not depend on it.
                try { return ReadMedium(medium); }
                finally { ReleaseStgMedium(ref medium); }
            }
            // This asks the wrapped object rather than this class, so it does not re-enter the
            // FileContents case of GetData.
            var held = _data.GetData("FileContents");
            if (held is MemoryStream[] streams) return streams[index];
            if (held is MemoryStream single && index == 0) return single;
            throw new InvalidOperationException("The dragged data holds no contents for file " + index + ".");
        }

        private static MemoryStream ReadMedium(ComTypes.STGMEDIUM medium)
        {
            var result = new MemoryStream();
            if (medium.tymed == ComTypes.TYMED.TYMED_ISTREAM)
            {
                var stream = (ComTypes.IStream)Marshal.GetObjectForIUnknown(medium.unionmember);
                stream.Stat(out ComTypes.STATSTG stat, 0);
                // The buffer is sized from the stream's reported length and filled in one read.
                var buffer = new byte[stat.cbSize];
                stream.Read(buffer, buffer.Length, IntPtr.Zero);
                result.Write(buffer, 0, buffer.Length);
            }
            else if (medium.tymed == ComTypes.TYMED.TYMED_HGLOBAL)
            {
                int size = (int)GlobalSize(medium.unionmember);
                var buffer = new byte[size];
                // GlobalLock gives the block's address for the copy, and the block is unlocked
                // right after.
                Marshal.Copy(GlobalLock(medium.unionmember), buffer, 0, size);
                GlobalUnlock(medium.unionmember);
                result.Write(buffer, 0, size);
            }
            // The stream is rewound so callers read from the start; a medium of any other kind
            // yields an empty stream.
            result.Position = 0;
            return result;
        }

        [DllImport("ole32.dll")] private static extern void ReleaseStgMedium(ref ComTypes.STGMEDIUM medium);
        [DllImport("kernel32.dll")] private static extern IntPtr GlobalLock(IntPtr handle);
        [DllImport("kernel32.dll")] private static extern bool GlobalUnlock(IntPtr handle);
        [DllImport("kernel32.dll")] private static extern UIntPtr GlobalSize(IntPtr handle);

        /// <summary>
        /// autoConvert is dropped so this overload also gets the name and contents conversions.
        /// </summary>
        public object GetData(string format, bool autoConvert) => GetData(format);
        /// <summary>
        /// Requests by type skip the conversions and go straight to the wrapped object.
        /// </summary>
        public object GetData(Type format) => _data.GetData(format);
        public bool GetDataPresent(string format) => _data.GetDataPresent(format);
        public bool GetDataPresent(string format, bool autoConvert) => _data.GetDataPresent(format, autoConvert);
        public bool GetDataPresent(Type format) => _data.GetDataPresent(format);
        public string[] GetFormats() => _data.GetFormats();
        public string[] GetFormats(bool autoConvert) => _data.GetFormats(autoConvert);
        public void SetData(object data) => _data.SetData(data);
        public void SetData(string format, object data) => _data.SetData(format, data);
        public void SetData(string format, bool autoConvert, object data) => _data.SetData(format, autoConvert, data);
        public void SetData(Type format, object data) => _data.SetData(format, data);
    }
}
