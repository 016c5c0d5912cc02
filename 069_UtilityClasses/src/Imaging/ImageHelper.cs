using System.Drawing;
using System.Linq;

namespace UtilityClasses.Imaging
{
    /// <summary>Image helpers for pictures taken on phones and cameras (005 frmProblem's photos).</summary>
    public static class ImageHelper
    {
        private const int ExifOrientationId = 0x0112;

        /// <summary>
        /// Turns the picture upright by its EXIF orientation tag, then drops the tag so that the
        /// picture is not turned a second time by a viewer. A picture without the tag is left as it is.
        /// </summary>
        public static void FixImageOrientation(Image img)
        {
            if (img == null || !img.PropertyIdList.Contains(ExifOrientationId)) return;
            var item = img.GetPropertyItem(ExifOrientationId);
            if (item.Value == null || item.Value.Length == 0) return;
            RotateFlipType rotate;
            switch (item.Value[0])
            {
                case 2: rotate = RotateFlipType.RotateNoneFlipX; break;
                case 3: rotate = RotateFlipType.Rotate180FlipNone; break;
                case 4: rotate = RotateFlipType.Rotate180FlipX; break;
                case 5: rotate = RotateFlipType.Rotate90FlipX; break;
                case 6: rotate = RotateFlipType.Rotate90FlipNone; break;
                case 7: rotate = RotateFlipType.Rotate270FlipX; break;
                case 8: rotate = RotateFlipType.Rotate270FlipNone; break;
                default: return;
            }
            img.RotateFlip(rotate);
            img.RemovePropertyItem(ExifOrientationId);
        }
    }
}
