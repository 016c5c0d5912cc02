using System.Drawing;

namespace UtilityClasses
{
    /// <summary>
    /// Converts screen pixels to twips (1/1440 inch) at the resolution of the given graphics, as
    /// the coupon layout passes its print offsets.
    /// </summary>
    public static class PixelConverter
    {
        public static int ConvertPixelsToXTwips(Graphics g, int pixels)
        {
            return (int)(pixels * 1440 / g.DpiX);
        }

        public static int ConvertPixelsToYTwips(Graphics g, int pixels)
        {
            return (int)(pixels * 1440 / g.DpiY);
        }
    }
}
