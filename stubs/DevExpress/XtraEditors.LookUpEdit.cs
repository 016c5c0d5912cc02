// Stand-in for the DevExpress WinForms suite: DevExpress.XtraEditors LookUpEdit and its repository item. Only the
// members the project's files call. The editor lists the rows of Properties.DataSource in a drop-down grid (one
// column per LookUpColumnInfo); picking a row sets EditValue to the row's ValueMember field, or to the row itself
// when no ValueMember is set. The text shown is the DisplayMember field of the row that EditValue names.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    public enum PopupFilterMode { Default = 0, StartsWith, Contains }

    public class LookUpEdit : PopupBaseEdit
    {
        public LookUpEdit() { }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemLookUpEdit();
        public new RepositoryItemLookUpEdit Properties => (RepositoryItemLookUpEdit)base.Properties;
        /// <summary>The position of the chosen row in the data source (-1: none).</summary>
        public int ItemIndex
        {
            get => Properties.IndexOfValue(EditValue);
            set { var rows = Properties.Rows(); EditValue = value >= 0 && value < rows.Count ? Properties.ValueOf(rows[value]) : null; }
        }
        /// <summary>The form that holds the open drop-down.</summary>
        public Form GetPopupEditForm() => PopupControl?.FindForm() ?? FindForm();
        public object GetSelectedDataRow() { int i = ItemIndex; return i >= 0 ? Properties.Rows()[i] : null; }
        protected override object ParseText(string text)
        {
            foreach (var r in Properties.Rows()) if (Properties.DisplayOf(r) == text) return Properties.ValueOf(r);
            return string.IsNullOrEmpty(text) ? null : EditValue;
        }
        /// <summary>The box shows the chosen row's display text, also for a text key ("2").</summary>
        protected override string EditText(object value) => Properties.GetDisplayText(value);
        protected override void OnMouseWheel(MouseEventArgs e) { base.OnMouseWheel(e); Properties.RaiseMouseWheel(this, e); }
        protected override Control CreatePopupControl()
        {
            var rows = Properties.Rows();
            var lv = new ListView { View = View.Details, FullRowSelect = true, HideSelection = false, MultiSelect = false, Width = Math.Max(Properties.PopupWidth > 0 ? Properties.PopupWidth : Width, 120),
                HeaderStyle = Properties.ShowHeader ? ColumnHeaderStyle.Nonclickable : ColumnHeaderStyle.None, GridLines = Properties.ShowLines };
            var cols = Properties.Columns.Count > 0 ? Properties.Columns.Cast<LookUpColumnInfo>().Where(c => c.Visible).ToList()
                : new List<LookUpColumnInfo> { new LookUpColumnInfo(Properties.DisplayMember, Properties.DisplayMember) };
            foreach (var c in cols) lv.Columns.Add(c.Caption, c.Width > 0 ? c.Width : Math.Max(60, (lv.Width - 4) / cols.Count));
            foreach (var r in rows)
                lv.Items.Add(new ListViewItem(cols.Select(c => Properties.FieldText(r, c.FieldName)).ToArray()) { Tag = r });
            int sel = ItemIndex;
            if (sel >= 0 && sel < lv.Items.Count) { lv.Items[sel].Selected = true; lv.Items[sel].EnsureVisible(); }
            int rowH = 18;
            lv.Height = (Properties.ShowHeader ? rowH + 4 : 4) + Math.Max(1, Math.Min(rows.Count, Properties.DropDownRows)) * rowH;
            lv.ItemActivate += (s, e) => ClosePopup();
            lv.Click += (s, e) => ClosePopup();
            return lv;
        }
        protected override object PopupValue(Control popup) =>
            popup is ListView lv && lv.SelectedItems.Count > 0 ? Properties.ValueOf(lv.SelectedItems[0].Tag) : EditValue;
    }
}

namespace DevExpress.XtraEditors.Controls
{
    /// <summary>A column shown in a lookup editor's drop-down.</summary>
    public class LookUpColumnInfo
    {
        public LookUpColumnInfo() { }
        public LookUpColumnInfo(string fieldName) : this(fieldName, fieldName) { }
        public LookUpColumnInfo(string fieldName, string caption) { FieldName = fieldName ?? ""; Caption = caption ?? ""; }
        public LookUpColumnInfo(string fieldName, string caption, int width) : this(fieldName, caption) { Width = width; }
        public string FieldName { get; set; } = "";
        public string Caption { get; set; } = "";
        public int Width { get; set; }
        public bool Visible { get; set; } = true;
    }

    public class LookUpColumnInfoCollection : CollectionBase
    {
        public LookUpColumnInfo this[int index] => (LookUpColumnInfo)List[index];
        public LookUpColumnInfo this[string fieldName] => List.Cast<LookUpColumnInfo>().FirstOrDefault(c => string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase));
        public int Add(LookUpColumnInfo column) => List.Add(column);
        public void AddRange(LookUpColumnInfo[] columns) { foreach (var c in columns) List.Add(c); }
    }
}

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemLookUpEdit : RepositoryItemPopupBase
    {
        /// <summary>Width of the drop-down list (0: the editor's width).</summary>
        public int PopupWidth { get; set; }
        public bool PopupSizeable { get; set; } = true;
        public DevExpress.XtraEditors.Controls.SearchMode SearchMode { get; set; }
        public bool UseReadOnlyAppearance { get; set; } = true;
        /// <summary>Settings take effect at once, so there is nothing left to initialise.</summary>
        public void ForceInitialize() => OnPropertiesChanged();
        object dataSource; string displayMember = "", valueMember = "";
        public RepositoryItemLookUpEdit() { }
        public override string EditorTypeName => "LookUpEdit";
        public object DataSource { get => dataSource; set { dataSource = value; OnPropertiesChanged(); } }
        public string DisplayMember { get => displayMember; set { displayMember = value ?? ""; OnPropertiesChanged(); } }
        public string ValueMember { get => valueMember; set { valueMember = value ?? ""; OnPropertiesChanged(); } }
        public string KeyMember { get; set; } = "";
        public LookUpColumnInfoCollection Columns { get; } = new LookUpColumnInfoCollection();
        public int DropDownRows { get; set; } = 7;
        public bool ShowFooter { get; set; } = true;
        public bool ShowHeader { get; set; } = true;
        public bool ShowLines { get; set; } = true;
        public PopupFilterMode PopupFilterMode { get; set; }
        public KeyShortcut CloseUpKey { get; set; } = KeyShortcut.Empty;
        public event MouseEventHandler MouseWheel;
        internal void RaiseMouseWheel(object sender, MouseEventArgs e) => MouseWheel?.Invoke(sender, e);

        /// <summary>The rows of the data source (a list, a DataTable's rows as DataRowViews, or any enumerable).</summary>
        internal IList Rows()
        {
            var src = dataSource is IListSource ls ? ls.GetList() : dataSource;
            if (src is IList l) return l;
            if (src is IEnumerable e) return e.Cast<object>().ToList();
            return new ArrayList();
        }
        internal static object Field(object row, string field)
        {
            if (row == null || string.IsNullOrEmpty(field)) return row;
            var p = TypeDescriptor.GetProperties(row).Find(field, true);
            return p == null ? null : p.GetValue(row);
        }
        internal string FieldText(object row, string field) => Convert.ToString(Field(row, field));
        internal object ValueOf(object row) => valueMember.Length == 0 ? (IsPair(row) ? Field(row, "Key") : row) : Field(row, valueMember);
        internal string DisplayOf(object row) => displayMember.Length == 0 ? (IsPair(row) ? FieldText(row, "Value") : Convert.ToString(row)) : FieldText(row, displayMember);
        /// <summary>A dictionary's row (a KeyValuePair): with no members named, its key is the value and its value is shown.</summary>
        static bool IsPair(object row) => row != null && row.GetType().IsGenericType && row.GetType().GetGenericTypeDefinition() == typeof(KeyValuePair<,>);
        internal int IndexOfValue(object value)
        {
            if (value == null || value is DBNull) return -1;
            var rows = Rows();
            for (int i = 0; i < rows.Count; i++) if (SameKey(ValueOf(rows[i]), value)) return i;
            return -1;
        }
        /// <summary>A key matches a value of another type once the value is turned into the key's type ("9" and 9).</summary>
        internal static bool SameKey(object key, object value)
        {
            if (Equals(key, value)) return true;
            if (key == null || key is DBNull || value == null || value is DBNull || key.GetType() == value.GetType() || !(value is IConvertible)) return false;
            try { return Equals(key, Convert.ChangeType(value, key.GetType(), System.Globalization.CultureInfo.InvariantCulture)); } catch { return false; }
        }
        /// <summary>The value of the row whose shown text is the text typed, or else begins with it (as auto-complete
        /// fills it in); the text itself when none does.</summary>
        internal object ParseDisplayText(string text)
        {
            if (text.Length == 0) return null;
            var rows = Rows().Cast<object>().ToList();
            var hit = rows.FirstOrDefault(r => string.Equals(DisplayOf(r), text, StringComparison.CurrentCultureIgnoreCase))
                ?? rows.FirstOrDefault(r => DisplayOf(r).StartsWith(text, StringComparison.CurrentCultureIgnoreCase));
            return hit == null ? text : ValueOf(hit);
        }
        /// <summary>One column per property of the data source's rows.</summary>
        public void PopulateColumns()
        {
            Columns.Clear();
            var rows = Rows();
            if (rows.Count == 0 && dataSource is System.Data.DataTable t) { foreach (System.Data.DataColumn c in t.Columns) Columns.Add(new LookUpColumnInfo(c.ColumnName)); return; }
            if (rows.Count == 0) return;
            foreach (PropertyDescriptor p in TypeDescriptor.GetProperties(rows[0])) Columns.Add(new LookUpColumnInfo(p.Name));
        }
        /// <summary>The row whose value member holds the key (null: none).</summary>
        public object GetDataSourceRowByKeyValue(object keyValue)
        {
            int i = IndexOfValue(keyValue);
            return i < 0 ? null : Rows()[i];
        }
        /// <summary>The index of the first row whose field holds the value (-1: none).</summary>
        public int GetDataSourceRowIndex(string fieldName, object value)
        {
            var rows = Rows();
            for (int i = 0; i < rows.Count; i++) if (SameKey(Field(rows[i], fieldName), value)) return i;
            return -1;
        }
        protected override string DefaultDisplayText(object editValue)
        {
            int i = IndexOfValue(editValue);
            return i >= 0 ? DisplayOf(Rows()[i]) : valueMember.Length == 0 && editValue != null && displayMember.Length > 0 ? DisplayOf(editValue) : "";
        }
        public override BaseEdit CreateEditor() { var e = new LookUpEdit(); e.Properties.Assign(this); return e; }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            if (item is RepositoryItemLookUpEdit l && l != this)
            {
                dataSource = l.dataSource; displayMember = l.displayMember; valueMember = l.valueMember; KeyMember = l.KeyMember;
                DropDownRows = l.DropDownRows; ShowHeader = l.ShowHeader; ShowFooter = l.ShowFooter; ShowLines = l.ShowLines;
                Columns.Clear(); foreach (LookUpColumnInfo c in l.Columns) Columns.Add(c);
            }
        }
    }
}
