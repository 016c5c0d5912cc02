using System;

namespace APForms.Controls
{
    /// <summary>
    /// The date editor of the invoice entry. 2000-01-01 stands for "no date" in the invoice data,
    /// so SelectedValue gives that date when the editor is empty and an empty editor is shown for
    /// it. OldValue keeps the value before the last change, for the workflow items that compare
    /// old and new dates to decide between creating and reversing an action.
    /// </summary>
    public class APInvoiceEntryDatePicker : DevExpress.XtraEditors.DateEdit
    {
        public static readonly DateTime NullDate = new DateTime(2000, 1, 1);

        public object OldValue { get; set; }

        public object SelectedValue
        {
            get => EditValue is DateTime d ? d : NullDate;
            set => EditValue = value is DateTime d && d.Date != NullDate ? (object)d : null;
        }
    }
}
