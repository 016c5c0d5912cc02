// Stand-in for the DevExpress WinForms suite: DevExpress.Utils.Controls (where a customization form snaps).
namespace DevExpress.Utils.Controls
{
    public enum SnapMode { None = 0, OwnerControl = 1, OwnerForm = 2, All = 3 }
}
