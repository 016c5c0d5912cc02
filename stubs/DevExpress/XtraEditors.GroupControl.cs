// Stand-in for the DevExpress WinForms suite: what a DevExpress.XtraEditors.GroupControl hands to its
// CustomDrawCaption handlers (the painter's info of DevExpress.Utils.Drawing for a group).
using System.Drawing;

namespace DevExpress.Utils.Drawing
{
    public class GroupObjectInfoArgs : ObjectInfoArgs
    {
        public string Caption { get; set; } = "";
        public AppearanceObject AppearanceCaption { get; set; } = new AppearanceObject();
        public Rectangle CaptionBounds { get; set; }
    }
}
