/*
 * Shows the custom message box on its own STA thread and has a WinForms timer on that thread click
 * its button. The test then checks the returned result and the static ContinuePrompting flag.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using APForms.Forms;
using Xunit;

namespace APForms.Tests
{
    /// <summary>The prompt that offers to preview auto-generated workflow steps before a save.</summary>
    public class WorkflowPreviewPromptTests
    {
        // Answering the prompt without ticking "don't show again" leaves the prompt on for the next save.
        [Fact]
        public void AnsweringThePromptKeepsItOn()
        {
            DialogResult answer = DialogResult.None;
            Exception failure = null;
            // Show blocks until the box closes. The timer runs on the same thread's message loop,
            // which the modal box keeps pumping.
            var t = new Thread(() =>
            {
                try
                {
                    using (var closer = new System.Windows.Forms.Timer { Interval = 200, Enabled = true })
                    {
                        closer.Tick += (s, e) =>
                        {
                            // The timer can tick before the box is open; it then returns and tries
                            // again on the next tick.
                            var box = Application.OpenForms.OfType<frmMessageBox>().FirstOrDefault();
                            if (box == null) return;
                            // Disabled before clicking so a later tick cannot click again.
                            closer.Enabled = false;
                            // btnYes is private and read by reflection; clicking it must make Show
                            // return DialogResult.Yes.
                            var close = (Control)typeof(frmMessageBox).GetField("btnYes", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(box);
                            ((IButtonControl)close).PerformClick();
                        };
                        answer = frmMessageBox.Show("Workflow Incomplete", "2 workflow steps are about to be created automatically.", "Close", "Preview", "Cancel");
                    }
                }
                catch (Exception ex) { failure = ex; }
            });
            // WinForms dialogs need a single-threaded apartment.
            t.SetApartmentState(ApartmentState.STA);
            t.Start();
            // The 60-second limit makes a box that never closes fail the test instead of hanging
            // it.
            Assert.True(t.Join(TimeSpan.FromSeconds(60)), "the prompt did not close");
            // Exceptions on the worker thread would not fail the test by themselves, so they are
            // captured and checked here.
            Assert.Null(failure);
            Assert.Equal(DialogResult.Yes, answer);
            Assert.True(frmMessageBox.ContinuePrompting);
        }
    }
}
