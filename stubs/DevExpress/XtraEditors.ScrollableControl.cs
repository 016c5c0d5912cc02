// Stand-in for DevExpress.XtraEditors.XtraScrollableControl: a panel that scrolls its children
// (WinForms AutoScroll), with the Appearance whose back colour it takes.
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraEditors
{
    public class XtraScrollableControl : ScrollableControl
    {
        public LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new LookAndFeel.UserLookAndFeel(null);
        public XtraScrollableControl()
        {
            AutoScroll = true;
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
            Appearance.Changed += (s, e) => { if (Appearance.Options.UseBackColor) BackColor = Appearance.BackColor; };
        }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        /// <summary>Raised when the panel scrolls, with the suite's scroll args.</summary>
        public new event XtraScrollEventHandler Scroll;
        protected override void OnScroll(ScrollEventArgs se)
        {
            base.OnScroll(se);
            Scroll?.Invoke(this, new XtraScrollEventArgs(se.Type, se.OldValue, se.NewValue, se.ScrollOrientation));
        }
    }

    public class XtraScrollEventArgs : ScrollEventArgs
    {
        public XtraScrollEventArgs(ScrollEventType type, int oldValue, int newValue, ScrollOrientation scroll) : base(type, oldValue, newValue, scroll) { }
    }
    public delegate void XtraScrollEventHandler(object sender, XtraScrollEventArgs e);
}
