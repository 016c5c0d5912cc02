// Stand-in for the DevExpress WinForms suite: the settings of DevExpress.XtraEditors.XtraInputBox.Show(args):
// a dialog holding the given editor (a text box when none), whose Showing event hands the form out first.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraEditors
{
    public class XtraMessageShowingArgs : EventArgs
    {
        public XtraMessageShowingArgs(Form form) { Form = form; }
        public Form Form { get; }
    }
    public delegate void XtraMessageShowingEventHandler(object sender, XtraMessageShowingArgs e);

    public class XtraInputBoxArgs
    {
        public string Caption { get; set; } = "";
        public string Prompt { get; set; } = "";
        public object DefaultResponse { get; set; }
        public int DefaultButtonIndex { get; set; }
        /// <summary>The editor the user fills in; a TextEdit when none is set.</summary>
        public BaseEdit Editor { get; set; }
        public IWin32Window Owner { get; set; }
        public event XtraMessageShowingEventHandler Showing;
        internal void RaiseShowing(Form f) => Showing?.Invoke(this, new XtraMessageShowingArgs(f));
    }

    internal static class XtraInputBoxShow
    {
        /// <summary>Shows the dialog; the editor's value on OK, else null.</summary>
        internal static object Show(XtraInputBoxArgs args)
        {
            var editor = args.Editor ?? new TextEdit();
            if (args.DefaultResponse != null) editor.EditValue = args.DefaultResponse;
            using (var f = new XtraForm { Text = args.Caption, FormBorderStyle = FormBorderStyle.FixedDialog, StartPosition = FormStartPosition.CenterParent, MinimizeBox = false, MaximizeBox = false, ShowInTaskbar = false, ClientSize = new Size(360, 110) })
            {
                var label = new Label { Text = args.Prompt, Location = new Point(12, 12), Size = new Size(336, 20) };
                editor.Location = new Point(12, 36); editor.Size = new Size(336, 20);
                var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(192, 72) };
                var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(273, 72) };
                f.Controls.AddRange(new Control[] { label, editor, ok, cancel });
                f.AcceptButton = args.DefaultButtonIndex == 1 ? cancel : ok; f.CancelButton = cancel;
                args.RaiseShowing(f);
                var r = args.Owner != null ? f.ShowDialog(args.Owner) : f.ShowDialog();
                f.Controls.Remove(editor);
                return r == DialogResult.OK ? editor.EditValue : null;
            }
        }
    }
}
