// Stand-in for the DevExpress WinForms suite: the picture editor (DevExpress.XtraEditors.PictureEdit and its
// settings). Only the members the project's files call, built on a WinForms PictureBox.
using System;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors.Controls
{
    public enum PictureSizeMode { Clip = 0, Stretch, Zoom, StretchHorizontal, StretchVertical, Squeeze }
    public enum CameraMenuItemVisibility { Auto = 0, Always, Never }
}

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemPictureEdit : RepositoryItem
    {
        public DevExpress.XtraEditors.Controls.PictureInitialImageOptions InitialImageOptions { get; } = new DevExpress.XtraEditors.Controls.PictureInitialImageOptions();
        PictureSizeMode sizeMode;
        public override string EditorTypeName => "PictureEdit";
        public PictureSizeMode SizeMode { get => sizeMode; set { sizeMode = value; OnPropertiesChanged(); } }
        public CameraMenuItemVisibility ShowCameraMenuItem { get; set; }
        public float ZoomAccelerationFactor { get; set; } = 1f;
        ContextMenuStrip contextMenu;
        /// <summary>The menu a right-click on the picture opens.</summary>
        public ContextMenuStrip ContextMenuStrip { get => contextMenu; set { contextMenu = value; if (OwnerEdit != null) OwnerEdit.ContextMenuStrip = value; } }
        public override BaseEdit CreateEditor() { var e = new PictureEdit(); e.Properties.Assign(this); return e; }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            // Only the size mode is copied here, whereas the DevExpress Assign copies the other
            // picture settings as well.
            if (item is RepositoryItemPictureEdit p && p != this) sizeMode = p.sizeMode;
        }
    }
}

namespace DevExpress.XtraEditors
{
    /// <summary>Shows an image (its EditValue) in a PictureBox, sized by Properties.SizeMode. Clicks on the
    /// picture are raised as the editor's own clicks.</summary>
    public class PictureEdit : BaseEdit
    {
        readonly PictureBox box = new PictureBox { Dock = DockStyle.Fill, BackColor = Color.Transparent };
        public PictureEdit()
        {
            Controls.Add(box);
            box.Click += (s, e) => OnClick(e);
            box.DoubleClick += (s, e) => OnDoubleClick(e);
            box.MouseClick += (s, e) => OnMouseClick(new MouseEventArgs(e.Button, e.Clicks, e.X + box.Left, e.Y + box.Top, e.Delta));
            box.MouseDown += (s, e) => OnMouseDown(e);
            Size = new Size(100, 96);
            UpdateDisplay();
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemPictureEdit();
        public new RepositoryItemPictureEdit Properties => (RepositoryItemPictureEdit)base.Properties;
        public Image Image { get => EditValue as Image; set => EditValue = value; }
        protected override void UpdateDisplay()
        {
            if (box == null) return;
            box.Image = EditValue as Image;
            switch (Properties.SizeMode)
            {
                // StretchHorizontal and StretchVertical stretch the image both ways here, because
                // PictureBox can only stretch both ways, while DevExpress stretches each along one
                // axis only.
                case PictureSizeMode.Stretch: case PictureSizeMode.StretchHorizontal: case PictureSizeMode.StretchVertical: box.SizeMode = PictureBoxSizeMode.StretchImage; break;
                // Squeeze also enlarges small images here, while in DevExpress it only shrinks
                // images larger than the editor.
                case PictureSizeMode.Zoom: case PictureSizeMode.Squeeze: box.SizeMode = PictureBoxSizeMode.Zoom; break;
                default: box.SizeMode = PictureBoxSizeMode.Normal; break;
            }
        }
        protected override void OnPaint(PaintEventArgs e) { }
    }
}
