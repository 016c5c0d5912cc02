// Stand-in for the DevExpress WinForms suite: DevExpress.Utils.Svg (SvgImage). Only the members the project's
// files call. An SvgImage keeps the SVG document's bytes and reads its width and height from the root element;
// a resource file may hold it as a byte array or as the SVG text (its TypeConverter reads both).
using System;
using System.ComponentModel;
using System.Globalization;
using System.IO;
using System.Text;
using System.Xml.Linq;

namespace DevExpress.Utils
{
    public enum SvgImageColorizationMode { Default = 0, None, CommonPalette, Full }
}

namespace DevExpress.Utils.Svg
{
    [TypeConverter(typeof(SvgImageConverter))]
    public class SvgImage
    {
        /// <summary>
        /// Only the raw bytes and the size are kept, and nothing here draws the image. The
        /// DevExpress SvgImage is parsed into elements that the suite's controls render.
        /// </summary>
        readonly byte[] data;
        public SvgImage(Stream stream)
        {
            using (var ms = new MemoryStream()) { stream.CopyTo(ms); data = ms.ToArray(); }
            try
            {
                var root = XDocument.Load(new MemoryStream(data)).Root;
                Width = Number((string)root?.Attribute("width"));
                Height = Number((string)root?.Attribute("height"));
                var box = ((string)root?.Attribute("viewBox"))?.Split(new[] { ' ', ',' }, StringSplitOptions.RemoveEmptyEntries);
                if (box != null && box.Length == 4)
                {
                    if (Width <= 0) Width = Number(box[2]);
                    if (Height <= 0) Height = Number(box[3]);
                }
            }
            catch (System.Xml.XmlException) { }
        }
        static double Number(string s)
        {
            if (string.IsNullOrEmpty(s)) return 0;
            int n = 0; while (n < s.Length && (char.IsDigit(s[n]) || s[n] == '.')) n++;
            return double.TryParse(s.Substring(0, n), NumberStyles.Float, CultureInfo.InvariantCulture, out var v) ? v : 0;
        }
        public double Width { get; }
        public double Height { get; }
        public static SvgImage FromStream(Stream stream) => new SvgImage(stream);
        public static SvgImage FromFile(string path) { using (var f = File.OpenRead(path)) return new SvgImage(f); }
        /// <summary>Writes the SVG document's bytes.</summary>
        public void Save(Stream stream) => stream.Write(data, 0, data.Length);
    }

    public class SvgImageConverter : TypeConverter
    {
        public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType) => sourceType == typeof(byte[]) || sourceType == typeof(string) || base.CanConvertFrom(context, sourceType);
        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            if (value is byte[] b) return new SvgImage(new MemoryStream(b));
            if (value is string s) return new SvgImage(new MemoryStream(Encoding.UTF8.GetBytes(s)));
            return base.ConvertFrom(context, culture, value);
        }
        public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType) => destinationType == typeof(byte[]) || base.CanConvertTo(context, destinationType);
        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(byte[]) && value is SvgImage img) { var ms = new MemoryStream(); img.Save(ms); return ms.ToArray(); }
            return base.ConvertTo(context, culture, value, destinationType);
        }
    }
}
