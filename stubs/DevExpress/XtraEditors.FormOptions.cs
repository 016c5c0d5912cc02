// Stand-in for the DevExpress WinForms suite: the XtraForm's icon options and border effect, and the grid's
// filter-panel mode. Only the members the project's files call, built on WinForms.
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraEditors
{
    public enum FormBorderEffect { Default = 0, None, Shadow, Glow }

    /// <summary>The icon of a form; setting it sets the form's own Icon.</summary>
    public class FormIconOptions
    {
        readonly Form form;
        public FormIconOptions(Form form) { this.form = form; }
        public Icon Icon { get => form.Icon; set => form.Icon = value; }
        public bool ShowIcon { get => form.ShowIcon; set => form.ShowIcon = value; }
        public Image Image { get; set; }
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    public enum ShowFilterPanelMode { Default = 0, ShowAlways, Never }
}
