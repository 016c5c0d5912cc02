// Stand-in for the DevExpress WinForms suite: DevExpress.Export (how pasted rows join a grid's data).
namespace DevExpress.Export
{
    public enum PasteMode { Default = 0, None, Append, Update }
}
