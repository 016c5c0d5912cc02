// Stand-in for DevExpress.XtraEditors.SplitContainerControl: two panels and a movable splitter, built on
// WinForms' SplitContainer. Horizontal (the default) lays the panels side by side; SplitterPosition is
// the size of the fixed panel (Panel1 unless FixedPanel is Panel2), kept within the control's size.
// Panel1 and Panel2 are SplitGroupPanels filling WinForms' panels (the designers cast them to ISupportInitialize).
using System;
using System.Windows.Forms;

namespace DevExpress.XtraEditors
{
    public enum SplitFixedPanel { None, Panel1, Panel2 }

    public class SplitGroupPanel : Panel, System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class SplitContainerControl : SplitContainer
    {
        public new SplitGroupPanel Panel1 { get; } = new SplitGroupPanel { Dock = DockStyle.Fill };
        public new SplitGroupPanel Panel2 { get; } = new SplitGroupPanel { Dock = DockStyle.Fill };
        private int _position = -1;
        private SplitFixedPanel _fixed = SplitFixedPanel.Panel1;
        private DevExpress.XtraEditors.Controls.BorderStyles _border = DevExpress.XtraEditors.Controls.BorderStyles.Default;

        public SplitContainerControl()
        {
            Orientation = Orientation.Vertical;
            base.Panel1.Controls.Add(Panel1);
            base.Panel2.Controls.Add(Panel2);
            SplitterMoved += (s, e) => { if (_position >= 0) _position = _fixed == SplitFixedPanel.Panel2 ? Extent - SplitterDistance - SplitterWidth : SplitterDistance; };
        }

        /// <summary>True: Panel1 left of Panel2; false: Panel1 above Panel2.</summary>
        public bool Horizontal
        {
            get => Orientation == Orientation.Vertical;
            set { Orientation = value ? Orientation.Vertical : Orientation.Horizontal; ApplyPosition(); }
        }

        public new SplitFixedPanel FixedPanel
        {
            get => _fixed;
            set
            {
                _fixed = value;
                base.FixedPanel = value == SplitFixedPanel.Panel2 ? System.Windows.Forms.FixedPanel.Panel2
                    : value == SplitFixedPanel.Panel1 ? System.Windows.Forms.FixedPanel.Panel1 : System.Windows.Forms.FixedPanel.None;
                ApplyPosition();
            }
        }

        public new DevExpress.XtraEditors.Controls.BorderStyles BorderStyle
        {
            get => _border;
            set { _border = value; base.BorderStyle = value == DevExpress.XtraEditors.Controls.BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle; }
        }

        private int Extent => Horizontal ? Width : Height;

        /// <summary>Size of the fixed panel (Panel2 when FixedPanel is Panel2, else Panel1).</summary>
        public int SplitterPosition
        {
            get
            {
                if (_position < 0) return _fixed == SplitFixedPanel.Panel2 ? Extent - SplitterDistance - SplitterWidth : SplitterDistance;
                return _position;
            }
            set { _position = value; ApplyPosition(); }
        }

        private void ApplyPosition()
        {
            if (_position < 0) return;
            int extent = Extent;
            if (extent <= SplitterWidth) return;
            int distance = _fixed == SplitFixedPanel.Panel2 ? extent - _position - SplitterWidth : _position;
            distance = Math.Max(Panel1MinSize, Math.Min(distance, extent - Panel2MinSize - SplitterWidth));
            if (distance < 0) return;
            try { SplitterDistance = distance; } catch (InvalidOperationException) { } catch (ArgumentOutOfRangeException) { }
        }

        protected override void OnSizeChanged(EventArgs e)
        {
            base.OnSizeChanged(e);
            ApplyPosition();
        }
    }
}
