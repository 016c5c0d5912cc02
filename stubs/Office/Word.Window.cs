// Stand-in for Microsoft.Office.Interop.Word (continued): the window Word shows a document in. While the application
// is Visible, its active document stands in a plain WinForms text window where the user types it (an RTF document is
// read into it; any other is shown read-only). Closing the document with wdSaveChanges, or the user closing the
// window, writes what was typed to the document's file as RTF, as Word saves an RTF document. The window is Word's, not
// the program's: it opens at the screen's top right, clear of the program's dialogs, and a modal dialog of the program
// leaves it enabled, so the user types into it while the program waits.
using System.IO;
using System.Windows.Forms;

namespace Microsoft.Office.Interop.Word
{
    public partial class Application
    {
        private bool visible;
        /// <summary>Shows the active document's window; False hides every window.</summary>
        public bool Visible
        {
            get => visible;
            set
            {
                visible = value;
                foreach (var d in Documents) d.ShowWindow(false);
                if (value) ActiveDocument?.ShowWindow(true);
            }
        }
    }

    public partial class Document
    {
        private Form window;
        private RichTextBox editor;

        internal void ShowWindow(bool show)
        {
            if (!show) { window?.Hide(); return; }
            if (window == null)
            {
                var s = System.Text.Encoding.Default.GetString(content);
                editor = new RichTextBox { Name = "Text", Dock = DockStyle.Fill, ReadOnly = content.Length > 0 && !s.StartsWith(@"{\rtf") };
                if (s.StartsWith(@"{\rtf")) editor.Rtf = s; else editor.Text = content.Length > 0 ? s : Text.ToString();
                editor.TextChanged += (o, e) => Saved = false;
                // Word is a program of its own: a click in its window gives it the keyboard, also while a window of the
                // program stays in front of it (the View/Edit dialog).
                editor.MouseDown += (o, e) => { window.Activate(); editor.Focus(); };
                var screen = Screen.PrimaryScreen.WorkingArea;
                window = new DocumentWindow { Text = Application.Caption + " - " + Path.GetFileName(FullName), Width = 800, Height = 600,
                    StartPosition = FormStartPosition.Manual, Location = new System.Drawing.Point(screen.Right - 800, screen.Top) };
                // A modal dialog of the program disables every other window of the process once it shows: Word's is enabled again.
                window.EnabledChanged += (o, e) => { var w = (Form)o; if (!w.Enabled) w.BeginInvoke((System.Action)(() => w.Enabled = true)); };
                window.Controls.Add(editor);
                window.FormClosing += (o, e) => { if (e.CloseReason != CloseReason.UserClosing || window == null) return; Save(WdSaveOptions.wdSaveChanges); window = null; owner.Remove(this); };
            }
            window.Show();
            window.Activate();
        }

        /// <summary>Closes the window, saving what was typed when the changes are to be saved.</summary>
        private void CloseWindow(object SaveChanges)
        {
            if (window == null) return;
            Save(SaveChanges);
            var w = window;
            window = null;
            w.Dispose();
        }

        /// <summary>Writes the window's text to the document's file when it was changed and the changes are to be saved.</summary>
        private void Save(object SaveChanges)
        {
            var save = SaveChanges is WdSaveOptions o ? o == WdSaveOptions.wdSaveChanges : SaveChanges is bool b && b;
            if (!save || Saved || FullName == "") return;
            content = System.Text.Encoding.Default.GetBytes(editor.Rtf);
            File.WriteAllBytes(FullName, content);
            Saved = true;
        }
    }

    /// <summary>The window a document stands in.</summary>
    internal class DocumentWindow : Form { }
}
