// Stand-in for kwNaviToolTip (the outside library that 009's ToolTipFunctions calls): the help-text window it
// opens, and its Navigator look-up. GetToolTipFromNavi stands for the Navigator help server, not to be had here.
using System;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace kwNaviToolTip
{
    /// <summary>Help text for one control, with an optional link to more help.</summary>
    public class NaviToolTip
    {
        public string Text { get; set; } = "";
        public string LinkText { get; set; } = "";

        /// <summary>Stand-in for the Navigator server: no help text can be fetched, so null.</summary>
        public static NaviToolTip GetToolTipFromNavi(string controlName, int customerID)
        {
            return null;
        }
    }

    /// <summary>A borderless window below the control that shows the help text and link.</summary>
    public class frmToolTip : Form
    {
        public delegate void CloseToolTipEventHandler(frmToolTip fTT);
        public event CloseToolTipEventHandler CloseToolTip;

        public frmToolTip(NaviToolTip tip, Rectangle controlBounds)
        {
            FormBorderStyle = FormBorderStyle.FixedToolWindow;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.Manual;
            BackColor = SystemColors.Info;
            AutoSize = true;
            AutoSizeMode = AutoSizeMode.GrowAndShrink;
            Location = new Point(controlBounds.Left, controlBounds.Bottom);

            var panel = new FlowLayoutPanel { FlowDirection = FlowDirection.TopDown, AutoSize = true, Padding = new Padding(6) };
            var text = new Label { Text = tip.Text, AutoSize = true, MaximumSize = new Size(400, 0) };
            text.Click += (s, e) => RaiseClose();
            panel.Controls.Add(text);
            if (!string.IsNullOrEmpty(tip.LinkText))
            {
                var link = new LinkLabel { Text = tip.LinkText, AutoSize = true, MaximumSize = new Size(400, 0) };
                link.LinkClicked += (s, e) => { Process.Start(tip.LinkText); RaiseClose(); };
                panel.Controls.Add(link);
            }
            panel.Click += (s, e) => RaiseClose();
            Controls.Add(panel);
            Deactivate += (s, e) => RaiseClose();
        }

        private void RaiseClose()
        {
            if (!IsDisposed) CloseToolTip?.Invoke(this);
        }
    }
}
