using System;
using System.Drawing;
using System.IO;

namespace BankIntegration
{
    /// <summary>
    /// Represents a Check Image
    /// </summary>
    public class CheckImage
    {
        /// <summary>
        /// The Bitmap of the front of the check image
        /// </summary>
        public Bitmap FrontOfCheck { get; set; }

        /// <summary>
        /// The Bitmap of the back of the check image
        /// </summary>
        public Bitmap BackOfCheck { get; set; }

        /// <summary>
        /// Converts a byte array into a <see cref="Bitmap"/>
        /// </summary>
        /// <param name="bytes"></param>
        /// The byte array to be converted
        /// <returns></returns>
        /// The created <see cref="Bitmap"/>
        public static Bitmap ConvertToBitmap(byte[] bytes)
        {
            // Empty input is treated like null and raises ArgumentNullException, so callers cannot
            // tell the two apart.
            if (bytes == null || bytes.Length == 0)
            {
                throw new ArgumentNullException();
            }

            using (var stream = new MemoryStream())
            {
                try
                {
                    // Writing advances the stream position to the end, so it must be reset to 0
                    // before Bitmap reads it, or Bitmap would see no data.
                    stream.Write(bytes, 0, bytes.Length);
                    stream.Position = 0;
                    using (var decoded = new Bitmap(stream))
                    {
                        return new Bitmap(decoded);
                    }
                }
                catch (Exception ex)
                {
                    // Any decode failure, such as bytes that are not a supported image format,
                    // surfaces as InvalidCastException with the original as the inner exception.
                    throw new InvalidCastException("Error converting byte array to bitmap.", ex);
                }
            }
        }

        /// <summary>
        /// Converts a base64 encoded string into a <see cref="Bitmap"/>
        /// </summary>
        /// <param name="base64EncodedString"></param>
        /// The base 64 encoded string to be converted
        /// <returns></returns>
        /// The converted <see cref="Bitmap"/>
        public static Bitmap ConvertToBitmap(string base64EncodedString)
        {
            if (string.IsNullOrEmpty(base64EncodedString))
            {
                throw new ArgumentNullException();
            }

            byte[] bytes;
            try
            {
                // Malformed base64 is rethrown as InvalidDataException, which keeps it separate
                // from image decode errors raised by the byte overload.
                bytes = Convert.FromBase64String(base64EncodedString);
            }
            catch (Exception ex)
            {
                throw new InvalidDataException(
                    "The base 64 encoded string could not be converted to a bitmap",
                    ex);
            }

            return ConvertToBitmap(bytes);
        }
    }
    
}
