// Stand-in for the DevExpress WinForms suite: DevExpress.Utils.Layout (StackPanel). Only the members the
// project's files call. A StackPanel is a WinForms FlowLayoutPanel that lines its controls up in one row or column.
using System.ComponentModel;
using System.Windows.Forms;

namespace DevExpress.Utils.Layout
{
    public enum StackPanelLayoutDirection { LeftToRight = 0, RightToLeft, TopDown, BottomUp }

    public class StackPanel : FlowLayoutPanel, ISupportInitialize
    {
        StackPanelLayoutDirection direction;
        public StackPanel() { WrapContents = false; }
        public StackPanelLayoutDirection LayoutDirection
        {
            get => direction;
            set
            {
                direction = value;
                FlowDirection = value == StackPanelLayoutDirection.RightToLeft ? FlowDirection.RightToLeft : value == StackPanelLayoutDirection.TopDown ? FlowDirection.TopDown : value == StackPanelLayoutDirection.BottomUp ? FlowDirection.BottomUp : FlowDirection.LeftToRight;
            }
        }
        /// <summary>Default and the styles with a line draw a single border; NoBorder draws none.</summary>
        public new DevExpress.XtraEditors.Controls.BorderStyles BorderStyle
        {
            get => borderStyle;
            set { borderStyle = value; base.BorderStyle = value == DevExpress.XtraEditors.Controls.BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle; }
        }
        DevExpress.XtraEditors.Controls.BorderStyles borderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
        public void BeginInit() => SuspendLayout();
        public void EndInit() => ResumeLayout(true);
    }
}
