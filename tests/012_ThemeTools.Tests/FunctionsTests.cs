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
            Assert.Throws<OverflowException>(() => Functions.RoundedRectangle(new Rectangle(0, 0, 10, 10), int.MaxValue));
        }
    }
}
