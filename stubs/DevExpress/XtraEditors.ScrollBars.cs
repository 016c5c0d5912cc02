// Stand-in for the DevExpress WinForms suite: DevExpress.XtraEditors scroll bars, the WinForms scroll bars.
namespace DevExpress.XtraEditors
{
    public class HScrollBar : System.Windows.Forms.HScrollBar { }
    public class VScrollBar : System.Windows.Forms.VScrollBar { }
}
