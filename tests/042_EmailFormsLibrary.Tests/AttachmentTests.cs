/*
 * Exercises attachment cards. Attachment reads a file's name and size when it is constructed, and
 * the cards in frmMain react to mouse clicks and the Delete key through private ucAttachment
 * handlers that are called by reflection.
 */
using System;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using EmailFormsLibrary.Classes;
using EmailFormsLibrary.Forms;
using Xunit;

namespace EmailFormsLibrary.Tests
{
    public class AttachmentTests
    {
        [Theory]
        [InlineData(999, "999.00 B")]
        [InlineData(1500, "1.50 KB")]
        [InlineData(1500000, "1.50 MB")]
        public void CardShowsNameAndSizeInStepsOf1000(int bytes, string size)
        {
            string file = Path.Combine(Path.GetTempPath(), "report" + bytes + ".log");
            File.WriteAllBytes(file, new byte[bytes]);
            var a = new Attachment(file);
            // Sizes are divided by 1000 per unit: 1500 bytes shows as 1.50 KB, 1500000 as 1.50 MB,
            // and 999 stays in bytes with two decimals.
            Assert.Equal(size, a.Filesize);
            Assert.Equal("report" + bytes + ".log", a.DisplayName);
            Assert.Equal(file, a.Filename);
        }

        [Fact]
        public void MissingFileKeepsDesignerText()
        {
            // With no file to read, the name label keeps the text set in the designer.
            Assert.Equal("lblFilename", new Attachment("/no/such/file.pdf").DisplayName);
        }

        [Fact]
        public void ClickSelectsOneCardAndDeleteRemovesOnlyDeletableSelectedCards()
        {
            var form = new frmMain();
            var a = form.AddAttachment("/no/a.txt");
            var b = form.AddAttachment("/no/b.txt");
            var click = typeof(EmailFormsLibrary.Controls.ucAttachment).GetMethod("ucAttachment_MouseClick", BindingFlags.NonPublic | BindingFlags.Instance);
            // A plain click selects only the clicked card, so clicking b clears a.
            click.Invoke(a.Card, new object[] { a.Card, new MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0) });
            click.Invoke(b.Card, new object[] { b.Card, new MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0) });
            Assert.False(a.Card.Selected);
            Assert.True(b.Card.Selected);

            // With the modifier flag set, clicking a adds it to the selection. Delete then removes
            // only a, since b is marked not deletable.
            form.ctrlShiftDown = true;
            click.Invoke(a.Card, new object[] { a.Card, new MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0) });
            b.CanDelete = false;
            var keyUp = typeof(EmailFormsLibrary.Controls.ucAttachment).GetMethod("ucAttachment_KeyUp", BindingFlags.NonPublic | BindingFlags.Instance);
            keyUp.Invoke(a.Card, new object[] { a.Card, new KeyEventArgs(Keys.Delete) });
            Assert.Equal(new[] { b }, form.Attachments);
        }
    }
}
