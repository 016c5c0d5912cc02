// Stand-in for the DevExpress WinForms suite: DevExpress.XtraEditors GridLookUpEdit and its repository item. Only
// the members the project's files call. It is the lookup editor (XtraEditors.LookUpEdit.cs) whose drop-down shows
// the visible columns of Properties.View (all the row's fields when the view has none); text typed that names no
// row raises ProcessNewValue, where the handler may take the text as a new value.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraEditors
{
    public class GridLookUpEdit : LookUpEdit
    {
        public GridLookUpEdit() { MaskBox.KeyPress += (s, e) => OnTyped(e); }
        bool completing;
        void OnTyped(KeyPressEventArgs e)
        {
            if (char.IsControl(e.KeyChar) || completing) return;
            if (Properties.ImmediatePopup && !IsPopupOpen) BeginInvoke((Action)ShowPopup);
            if (!Properties.AutoComplete) return;
            string typed = MaskBox.Text.Substring(0, MaskBox.SelectionStart) + e.KeyChar;
            foreach (var r in Properties.Rows())
            {
                string text = Properties.DisplayOf(r);
                if (!text.StartsWith(typed, StringComparison.CurrentCultureIgnoreCase)) continue;
                e.Handled = true; completing = true;
                MaskBox.Text = text; MaskBox.Select(typed.Length, text.Length - typed.Length);
                completing = false;
                return;
            }
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemGridLookUpEdit();
        public new RepositoryItemGridLookUpEdit Properties => (RepositoryItemGridLookUpEdit)base.Properties;
        public event ProcessNewValueEventHandler ProcessNewValue;
        protected override object ParseText(string text)
        {
            var value = base.ParseText(text);
            if (string.IsNullOrEmpty(text) || Properties.IndexOfValue(value) >= 0) return value;
            var e = new ProcessNewValueEventArgs(text);
            ProcessNewValue?.Invoke(this, e);
            Properties.RaiseProcessNewValue(this, e);
            return e.Handled ? e.DisplayValue : value;
        }
        protected override Control CreatePopupControl()
        {
            var view = Properties.View;
            var cols = view?.Columns.Cast<XtraGrid.Columns.GridColumn>().Where(c => c.Visible && c.FieldName.Length > 0).ToList();
            if (cols == null || cols.Count == 0) return base.CreatePopupControl();
            var saved = Properties.Columns.Cast<LookUpColumnInfo>().ToList();
            Properties.Columns.Clear();
            foreach (var c in cols) Properties.Columns.Add(new LookUpColumnInfo(c.FieldName, string.IsNullOrEmpty(c.Caption) ? c.FieldName : c.Caption, c.Width));
            try { return base.CreatePopupControl(); }
            finally { Properties.Columns.Clear(); foreach (var c in saved) Properties.Columns.Add(c); }
        }
    }
}

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemGridLookUpEdit : RepositoryItemLookUpEdit
    {
        GridView view;
        public RepositoryItemGridLookUpEdit() { }
        public override string EditorTypeName => "GridLookUpEdit";
        /// <summary>The grid view whose visible columns the drop-down shows.</summary>
        public GridView View { get => view ?? (view = new GridView()); set => view = value; }
        /// <summary>Typing completes the text from the first row whose display text starts with it.</summary>
        public bool AutoComplete { get; set; } = true;
        /// <summary>Typing opens the drop-down at once.</summary>
        public bool ImmediatePopup { get; set; }
        /// <summary>Puts one visible column per field of the data source's rows into View.</summary>
        public void PopulateViewColumns()
        {
            PopulateColumns();
            View.Columns.Clear();
            foreach (LookUpColumnInfo c in Columns) View.Columns.AddVisible(c.FieldName);
            Columns.Clear();
        }
        public event ProcessNewValueEventHandler ProcessNewValue;
        internal void RaiseProcessNewValue(object sender, ProcessNewValueEventArgs e) => ProcessNewValue?.Invoke(sender, e);
        public override BaseEdit CreateEditor() { var e = new GridLookUpEdit(); e.Properties.Assign(this); return e; }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            if (item is RepositoryItemGridLookUpEdit g && g != this) view = g.view;
        }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    /// <summary>Text typed into a lookup editor that names no row: a handler sets DisplayValue and Handled to keep it.</summary>
    public class ProcessNewValueEventArgs : EventArgs
    {
        public ProcessNewValueEventArgs(object displayValue) { DisplayValue = displayValue; }
        public object DisplayValue { get; set; }
        public bool Handled { get; set; }
    }
    public delegate void ProcessNewValueEventHandler(object sender, ProcessNewValueEventArgs e);
}
