using DevExpress.XtraBars.Ribbon;

namespace APForms.Controls
{
    /// <summary>
    /// The invoice entry form's ribbon: a page group whose Tag is "AlignRight" (the status label)
    /// stands at the right end of its page, the other groups flow from the left.
    /// </summary>
    public class MyRibbonControl : RibbonControl
    {
        protected override bool AlignGroupRight(RibbonPageGroup group) => (group.Tag as string) == "AlignRight";
    }
}
