// Stand-in for the DevExpress WinForms suite: DevExpress.Utils FlyoutPanel and FlyoutPanelControl. Only the
// members the project's files call. The flyout panel is a WinForms panel that ShowPopup places over its owner
// control (at Options.Location, in the owner's coordinates) and HidePopup hides; with its button panel shown it
// has a close button at the bottom that raises ButtonClick, and with CloseOnOuterClick a click elsewhere hides it.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils.Win;

namespace DevExpress.Utils
{
    public enum FlyoutPanelButtonPanelLocation { Top = 0, Bottom }

    public class FlyoutPanelOptions
    {
        public PopupToolWindowAnchor AnchorType { get; set; }
        public PopupToolWindowAnimation AnimationType { get; set; }
        public bool CloseOnOuterClick { get; set; }
        public Point Location { get; set; }
    }

    public class FlyoutPanelButtonOptions
    {
        public int ButtonPanelHeight { get; set; } = 25;
        public FlyoutPanelButtonPanelLocation ButtonPanelLocation { get; set; }
        public bool ShowButtonPanel { get; set; }
    }

    public class FlyoutPanelButtonClickEventArgs : EventArgs
    {
        public FlyoutPanelButtonClickEventArgs(object button) { Button = button; }
        public object Button { get; }
    }
    public delegate void FlyoutPanelButtonClickEventHandler(object sender, FlyoutPanelButtonClickEventArgs e);

    public class FlyoutPanel : Panel, ISupportInitialize
    {
        Panel buttonPanel;
        OuterClickFilter filter;
        public FlyoutPanel() { Visible = false; BorderStyle = BorderStyle.FixedSingle; }
        public FlyoutPanelOptions Options { get; } = new FlyoutPanelOptions();
        public FlyoutPanelButtonOptions OptionsButtonPanel { get; } = new FlyoutPanelButtonOptions();
        public Control OwnerControl { get; set; }
        public int AnimationRate { get; set; }
        public event FlyoutPanelButtonClickEventHandler ButtonClick;
        public bool IsPopupOpen => Visible;
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }

        public void ShowPopup()
        {
            if (OptionsButtonPanel.ShowButtonPanel && buttonPanel == null)
            {
                buttonPanel = new Panel { Height = OptionsButtonPanel.ButtonPanelHeight, Dock = OptionsButtonPanel.ButtonPanelLocation == FlyoutPanelButtonPanelLocation.Top ? DockStyle.Top : DockStyle.Bottom };
                var close = new Button { Text = "Close", Dock = DockStyle.Right, Width = 70 };
                close.Click += (s, e) => ButtonClick?.Invoke(this, new FlyoutPanelButtonClickEventArgs(close));
                buttonPanel.Controls.Add(close);
                Controls.Add(buttonPanel);
            }
            if (OwnerControl != null && Parent != null)
            {
                var screen = OwnerControl.PointToScreen(Options.Location);
                var p = Parent.PointToClient(screen);
                Location = new Point(Math.Max(0, Math.Min(p.X, Parent.ClientSize.Width - Width)), Math.Max(0, Math.Min(p.Y, Parent.ClientSize.Height - Height)));
            }
            // The panel appears at once. AnchorType, AnimationType and AnimationRate are ignored,
            // so only Options.Location places it. DevExpress places the flyout by its anchor and
            // animates it in.
            Visible = true;
            BringToFront();
            if (Options.CloseOnOuterClick && filter == null) { filter = new OuterClickFilter(this); Application.AddMessageFilter(filter); }
        }

        public void HidePopup()
        {
            Visible = false;
            if (filter != null) { Application.RemoveMessageFilter(filter); filter = null; }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && filter != null) { Application.RemoveMessageFilter(filter); filter = null; }
            base.Dispose(disposing);
        }

        /// <summary>Hides the panel when a mouse button goes down outside it.</summary>
        class OuterClickFilter : IMessageFilter
        {
            const int WM_LBUTTONDOWN = 0x0201, WM_RBUTTONDOWN = 0x0204;
            readonly FlyoutPanel panel;
            public OuterClickFilter(FlyoutPanel panel) { this.panel = panel; }
            public bool PreFilterMessage(ref Message m)
            {
                if ((m.Msg == WM_LBUTTONDOWN || m.Msg == WM_RBUTTONDOWN) && panel.Visible
                    && !panel.RectangleToScreen(panel.ClientRectangle).Contains(Control.MousePosition))
                    panel.BeginInvoke((Action)panel.HidePopup);
                return false;
            }
        }
    }

    /// <summary>The content area of a flyout panel.</summary>
    public class FlyoutPanelControl : Panel, ISupportInitialize
    {
        public FlyoutPanel FlyoutPanel { get; set; }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }
}
