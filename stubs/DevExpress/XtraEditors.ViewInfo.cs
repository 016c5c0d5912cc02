// Stand-in for the DevExpress WinForms suite: DevExpress.XtraEditors.ViewInfo and .Drawing (editor layout and
// painters used by owner-drawn code). Only the members the project's files call; painting uses WinForms renderers.
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;
using DevExpress.Utils.Drawing;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors.ViewInfo
{
    /// <summary>An object that can tell the height it needs for a width.</summary>
    public interface IHeightAdaptable
    {
        int CalcHeight(GraphicsCache cache, int width);
    }

    /// <summary>Layout of an editor: its bounds, client area and text area.</summary>
    public class BaseEditViewInfo
    {
        public const int BorderWidth = 2;
        public BaseEditViewInfo(RepositoryItem item) { Item = item; }
        public BaseEditViewInfo(BaseEdit edit) : this(edit.Properties)
        {
            OwnerEdit = edit;
            Bounds = edit.ClientRectangle;
            EditValue = edit.EditValue;
            CalcViewInfo(null);
        }
        public RepositoryItem Item { get; }
        public BaseEdit OwnerEdit { get; }
        public object EditValue { get; set; }
        public Rectangle Bounds { get; set; }
        public Rectangle ClientRect { get; protected set; }
        public Rectangle MaskBoxRect { get; protected set; }
        public ObjectPainter BorderPainter { get; } = new ObjectPainter(BorderWidth);
        public virtual void CalcViewInfo(Graphics g)
        {
            ClientRect = Rectangle.Inflate(Bounds, -BorderWidth, -BorderWidth);
            MaskBoxRect = ClientRect;
        }
    }

    public class TextEditViewInfo : BaseEditViewInfo
    {
        public TextEditViewInfo(BaseEdit edit) : base(edit) { }
    }

    /// <summary>Layout of a memo editor; CalcHeight measures its wrapped text.</summary>
    public class MemoEditViewInfo : TextEditViewInfo, IHeightAdaptable
    {
        public MemoEditViewInfo(BaseEdit edit) : base(edit) { }
        public int CalcHeight(GraphicsCache cache, int width)
        {
            var font = OwnerEdit?.Font ?? Control.DefaultFont;
            string text = OwnerEdit?.Text ?? Convert.ToString(EditValue);
            if (string.IsNullOrEmpty(text)) text = " ";
            var size = TextRenderer.MeasureText(cache.Graphics, text, font, new Size(Math.Max(1, width), int.MaxValue), TextFormatFlags.WordBreak | TextFormatFlags.TextBoxControl);
            return size.Height;
        }
    }

    /// <summary>Layout of a check box glyph.</summary>
    public class CheckEditViewInfo : BaseEditViewInfo
    {
        public CheckEditViewInfo(RepositoryItemCheckEdit item) : base(item) { }
        public Rectangle CheckRect { get; private set; }
        public CheckState CheckState => ((RepositoryItemCheckEdit)Item).GetStateByValue(EditValue);
        public override void CalcViewInfo(Graphics g)
        {
            base.CalcViewInfo(g);
            var size = new Size(13, 13);
            CheckRect = new Rectangle(Bounds.X + (Bounds.Width - size.Width) / 2, Bounds.Y + (Bounds.Height - size.Height) / 2, size.Width, size.Height);
        }
    }
}

namespace DevExpress.XtraEditors.Drawing
{
    using DevExpress.XtraEditors.ViewInfo;

    /// <summary>What a painter needs: the view info, the graphics and the bounds.</summary>
    public class ControlGraphicsInfoArgs : ObjectInfoArgs
    {
        public ControlGraphicsInfoArgs(BaseEditViewInfo viewInfo, GraphicsCache cache, Rectangle bounds) { ViewInfo = viewInfo; Cache = cache; Bounds = bounds; }
        public BaseEditViewInfo ViewInfo { get; }
    }

    public class BaseEditPainter
    {
        public virtual void Draw(ControlGraphicsInfoArgs info) { }
    }

    /// <summary>Draws a check box glyph for the check state of the view info's value.</summary>
    public class CheckEditPainter : BaseEditPainter
    {
        public override void Draw(ControlGraphicsInfoArgs info)
        {
            if (!(info.ViewInfo is CheckEditViewInfo vi)) return;
            var state = vi.CheckState == CheckState.Checked ? ButtonState.Checked : vi.CheckState == CheckState.Indeterminate ? ButtonState.Checked | ButtonState.Inactive : ButtonState.Normal;
            ControlPaint.DrawCheckBox(info.Graphics, vi.CheckRect, state | ButtonState.Flat);
        }
    }
}
