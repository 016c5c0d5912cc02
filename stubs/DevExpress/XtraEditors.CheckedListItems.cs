// Stand-in for the DevExpress WinForms suite: DevExpress.XtraEditors.Controls.CheckedListBoxItemCollection, the
// items of a checked list box (or a list of such items of its own).
namespace DevExpress.XtraEditors.Controls
{
    /// <summary>Checked list items; plain values are wrapped in CheckedListBoxItem. Owned by a CheckedListBoxControl,
    /// they are shown in it; made on their own, they are a plain list.</summary>
    public class CheckedListBoxItemCollection : System.Collections.Generic.IEnumerable<CheckedListBoxItem>
    {
        System.Collections.Generic.IEnumerator<CheckedListBoxItem> System.Collections.Generic.IEnumerable<CheckedListBoxItem>.GetEnumerator() => list.GetEnumerator();
        readonly CheckedListBoxControl owner;
        readonly System.Collections.Generic.List<CheckedListBoxItem> list = new System.Collections.Generic.List<CheckedListBoxItem>();
        public CheckedListBoxItemCollection() { }
        internal CheckedListBoxItemCollection(CheckedListBoxControl owner) { this.owner = owner; }
        public int Count => list.Count;
        public CheckedListBoxItem this[int index] => list[index];
        static CheckedListBoxItem Wrap(object value) => value as CheckedListBoxItem ?? new CheckedListBoxItem(value);
        public int Add(object value) => Insert2(list.Count, Wrap(value));
        public int Add(object value, bool isChecked) { var i = Wrap(value); i.CheckState = isChecked ? System.Windows.Forms.CheckState.Checked : System.Windows.Forms.CheckState.Unchecked; return Insert2(list.Count, i); }
        public int Add(object value, System.Windows.Forms.CheckState state) { var i = Wrap(value); i.CheckState = state; return Insert2(list.Count, i); }
        public int Add(object value, string description) => Insert2(list.Count, new CheckedListBoxItem(value, description));
        public void AddRange(CheckedListBoxItem[] items) { foreach (var i in items) Add(i); }
        public void Insert(int index, object value) => Insert2(index, Wrap(value));
        int Insert2(int index, CheckedListBoxItem item)
        {
            list.Insert(index, item);
            if (owner == null) return index;
            item.StateChanged = owner.ItemStateChanged;
            owner.Syncing = true;
            try { owner.Box.Items.Insert(index, item); owner.Box.SetItemCheckState(index, item.CheckState); } finally { owner.Syncing = false; }
            return index;
        }
        public void RemoveAt(int index) { list.RemoveAt(index); owner?.Box.Items.RemoveAt(index); }
        public void Remove(object value) { int i = IndexOf(value); if (i >= 0) RemoveAt(i); }
        public void Clear() { list.Clear(); owner?.Box.Items.Clear(); }
        public int IndexOf(object value)
        {
            for (int i = 0; i < list.Count; i++) if (ReferenceEquals(list[i], value) || Equals(list[i].Value, value)) return i;
            return -1;
        }
        public bool Contains(object value) => IndexOf(value) >= 0;
        public System.Collections.IEnumerator GetEnumerator() => list.GetEnumerator();
    }
}
