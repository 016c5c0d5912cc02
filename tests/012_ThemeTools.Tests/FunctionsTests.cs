/*
 * Tests the ThemeTools.Functions drawing helpers. RoundedRectangle builds a path whose corners are
 * cut by the radius while its bounds still match the rectangle, and it throws OverflowException
 * for a huge radius. PaintGradient fills a rectangle that starts near white and ends near the
 * colour of the chosen gradient type.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using ThemeTools;
using Xunit;

namespace ThemeTools.Tests
{
    public class FunctionsTests
    {
        [Theory]
        [InlineData(11, 11, false)]  // cut-off top-left corner
        public void RoundedRectangle_CutsCornersByRadius(int x, int y, bool inside)
        {
            using (GraphicsPath path = Functions.RoundedRectangle(new Rectangle(10, 10, 80, 40), 6))
            {
                Assert.Equal(inside, path.IsVisible(x, y));
                Assert.Equal(new RectangleF(10, 10, 80, 40), path.GetBounds());
            }
        }

        [Fact]
        public void RoundedRectangle_OverflowThrows()
        {
            // A radius of int.MaxValue raises OverflowException instead of producing a path.
            Assert.Throws<OverflowException>(() => Functions.RoundedRectangle(new Rectangle(0, 0, 10, 10), int.MaxValue));
        }

        [Fact]
        public void PaintGradient_FillsTheRectFromWhiteToTheModuleColour()
        {
            using (var bmp = new Bitmap(100, 100))
            using (var g = Graphics.FromImage(bmp))
            {
                // The black background makes sure a pixel left unpainted would fail the near-white
                // check.
                g.Clear(Color.Black);
                var e = new System.Windows.Forms.PaintEventArgs(g, new Rectangle(0, 0, 100, 100));
                Functions.PaintGradient(new Rectangle(0, 0, 100, 100), ref e, Functions.GradientTypes.Violations);
                Color start = bmp.GetPixel(0, 0), end = bmp.GetPixel(99, 99);
                // The top-left pixel is near white and the bottom-right one is close to SeaGreen's
                // green with little red, which is the end colour for the Violations type.
                Assert.True(start.R > 240 && start.G > 240 && start.B > 240, start.ToString());
                Assert.True(Math.Abs(end.G - Color.SeaGreen.G) < 16 && end.R < 80, end.ToString());
            }
        }
    }
}
