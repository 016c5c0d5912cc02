// Stand-in for the DevExpress WinForms suite: DevExpress.XtraEditors.TimeSpanEdit, a text editor whose
// EditValue is a TimeSpan typed as [d.]hh:mm[:ss].
using System;
using System.Globalization;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors.Repository
{
    public enum TimeEditStyle { Default = 0, SpinButtons, TouchUI }

    public class RepositoryItemTimeSpanEdit : RepositoryItemButtonEdit
    {
        public override string EditorTypeName => "TimeSpanEdit";
        /// <summary>Whether days may be typed; when not, a value is kept under one day.</summary>
        public bool AllowEditDays { get; set; } = true;
        public TimeEditStyle TimeEditStyle { get; set; }
        /// <summary>
        /// MaskSettings is kept but not applied to typing here; the suite sets the editor's input
        /// mask from it.
        /// </summary>
        public MaskSettingsCollection MaskSettings { get; } = new MaskSettingsCollection();
        protected override string DefaultDisplayText(object editValue) =>
            editValue is TimeSpan t ? (t.Days != 0 ? t.ToString(@"d\.hh\:mm", CultureInfo.InvariantCulture) : t.ToString(@"hh\:mm", CultureInfo.InvariantCulture)) : base.DefaultDisplayText(editValue);
        public override BaseEdit CreateEditor() { var e = new TimeSpanEdit(); e.Properties.Assign(this); return e; }
    }
}

namespace DevExpress.XtraEditors
{
    public class TimeSpanEdit : ButtonEdit
    {
        public TimeSpanEdit() { EditValue = TimeSpan.Zero; }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemTimeSpanEdit();
        public new RepositoryItemTimeSpanEdit Properties => (RepositoryItemTimeSpanEdit)base.Properties;
        public TimeSpan TimeSpan { get => EditValue is TimeSpan t ? t : TimeSpan.Zero; set => EditValue = value; }
        protected override object ConvertEditValue(object value)
        {
            value = base.ConvertEditValue(value);
            if (value is string s) return ParseText(s);
            if (value is DateTime d) value = d.TimeOfDay;
            if (value is TimeSpan t && !Properties.AllowEditDays && t.Days != 0) return new TimeSpan(t.Hours, t.Minutes, t.Seconds);
            return value;
        }
        protected override object ParseText(string text)
        {
            if (string.IsNullOrWhiteSpace(text)) return TimeSpan.Zero;
            if (TimeSpan.TryParse(text.Trim(), CultureInfo.CurrentCulture, out var t)) return t;
            RaiseInvalidValue(text);
            return EditValue;
        }
        protected override string EditText(object value) => Properties.GetDisplayText(value);
    }
}
