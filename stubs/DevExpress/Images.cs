// Stand-in for the DevExpress WinForms suite: DevExpress.Images, the suite's library of built-in icons. The
// icons themselves can't be had, so each one asked for is a blank placeholder of the size its path names.
using System.Collections.Generic;
using System.Drawing;
using System.Text.RegularExpressions;

namespace DevExpress.Images
{
    public class ImageResourceCache
    {
        public static ImageResourceCache Default { get; } = new ImageResourceCache();
        readonly Dictionary<string, Image> images = new Dictionary<string, Image>();
        /// <summary>A blank image for a library path such as "images/setup/pagesetup_16x16.png" (16 x 16 here).</summary>
        public Image GetImage(string uri)
        {
            uri = uri ?? "";
            if (!images.TryGetValue(uri, out var img))
            {
                var m = Regex.Match(uri, @"_(\d+)x(\d+)\.");
                img = m.Success ? new Bitmap(int.Parse(m.Groups[1].Value), int.Parse(m.Groups[2].Value)) : new Bitmap(16, 16);
                images[uri] = img;
            }
            return img;
        }
    }
}
