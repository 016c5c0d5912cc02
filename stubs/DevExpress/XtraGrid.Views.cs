// Stand-in for the DevExpress WinForms suite: DevExpress.XtraGrid.Views (BaseView, ColumnView, GridView and
// their event args, hit info). Only the members the project's files call. Row handles are positions in the
// view's filtered and sorted row list; a WinForms DataGridView in virtual mode shows that list.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;

namespace DevExpress.XtraGrid.Views.Base
{
    /// <summary>A view of a grid's data.</summary>
    public partial class BaseView : Component, ISupportInitialize
    {
        public GridControl GridControl { get; set; }
        public string Name { get; set; } = "";
        /// <summary>Whether a change to a detail view's layout is copied to the other views of its level.</summary>
        public bool SynchronizeClones { get; set; } = true;
        /// <summary>Adds a column for each field of the data source (column views).</summary>
        public void PopulateColumns() { if (this is ColumnView cv) cv.PopulateColumns(); }
        public object Tag { get; set; }
        public bool Editable => this is ColumnView cv && cv.OptionsBehavior.Editable && !cv.OptionsBehavior.ReadOnly;
        public event EventHandler DataSourceChanged;
        public event EventHandler Layout;
        public event EventHandler Click;
        public event EventHandler DoubleClick;
        public event MouseEventHandler MouseDown;
        public event MouseEventHandler MouseUp;
        public event MouseEventHandler MouseMove;
        public event KeyEventHandler KeyDown;
        public event KeyEventHandler KeyUp;
        public event KeyPressEventHandler KeyPress;
        public event EventHandler AsyncCompleted;
        public event EventHandler GotFocus;
        public event EventHandler LostFocus;
        protected void RaiseDataSourceChanged() => DataSourceChanged?.Invoke(this, EventArgs.Empty);
        protected void RaiseLayout() => Layout?.Invoke(this, EventArgs.Empty);
        protected void RaiseClick(EventArgs e) => Click?.Invoke(this, e);
        protected void RaiseDoubleClick(EventArgs e) => DoubleClick?.Invoke(this, e);
        protected void RaiseMouseDown(MouseEventArgs e) => MouseDown?.Invoke(this, e);
        protected void RaiseMouseUp(MouseEventArgs e) => MouseUp?.Invoke(this, e);
        protected void RaiseMouseMove(MouseEventArgs e) => MouseMove?.Invoke(this, e);
        protected void RaiseKeyDown(KeyEventArgs e) => KeyDown?.Invoke(this, e);
        protected void RaiseKeyUp(KeyEventArgs e) => KeyUp?.Invoke(this, e);
        protected void RaiseKeyPress(KeyPressEventArgs e) => KeyPress?.Invoke(this, e);
        protected void RaiseAsyncCompleted() => AsyncCompleted?.Invoke(this, EventArgs.Empty);
        protected void RaiseFocus(bool got) { if (got) GotFocus?.Invoke(this, EventArgs.Empty); else LostFocus?.Invoke(this, EventArgs.Empty); }
        /// <summary>The grid's data source (or the view's own, for detail views); for a DataTable, the DataView whose rows
        /// the view lists, so a list source index reads its row.</summary>
        public object DataSource => GridControl?.DataSource is DataTable t ? t.DefaultView : GridControl?.DataSource;
        internal virtual void AttachTo(GridControl grid) { GridControl = grid; }
        internal virtual void Detach() { }
        internal virtual void OnDataSourceChanged() { RaiseDataSourceChanged(); }
        public virtual void RefreshData() { }
        public virtual void LayoutChanged() { }
        public virtual void BeginUpdate() { }
        public virtual void EndUpdate() { LayoutChanged(); }
        public void BeginDataUpdate() => BeginUpdate();
        public void EndDataUpdate() { EndUpdate(); RefreshData(); }
        public void BeginSort() => BeginUpdate();
        public void EndSort() => EndUpdate();
        public void BeginInit() { }
        public void EndInit() { }
        public virtual void SaveLayoutToXml(string xmlFile) { }
        public virtual void RestoreLayoutFromXml(string xmlFile) { }
        public virtual void Invalidate() => GridControl?.Invalidate();
        public bool Focus() => GridControl != null && GridControl.Focus();
        public bool IsDesignMode => GridControl != null && GridControl.Site != null && GridControl.Site.DesignMode;
    }

    /// <summary>A view with columns and rows. Keeps the list-source indices of the shown rows in order.</summary>
    public partial class ColumnView : BaseView
    {
        internal readonly List<int> rows = new List<int>();
        internal IList list = new ArrayList();
        PropertyDescriptorCollection props = new PropertyDescriptorCollection(null);
        int focused = GridControl.InvalidRowHandle;
        internal readonly List<int> selected = new List<int>();
        int lockCount;
        string activeFilter = "";
        bool activeFilterEnabled = true;
        public ColumnView() { Columns = new GridColumnCollection(this); }
        public ColumnView(GridControl grid) : this() { if (grid != null) GridControl = grid; }
        public GridColumnCollection Columns { get; }
        public ColumnViewOptionsBehavior OptionsBehavior { get; } = new ColumnViewOptionsBehavior();
        public ColumnViewOptionsSelection OptionsSelection { get; } = new ColumnViewOptionsSelection();
        public ColumnViewOptionsFind OptionsFind { get; } = new ColumnViewOptionsFind();
        public ViewAppearances Appearance { get; } = new ViewAppearances();
        public event FocusedRowChangedEventHandler FocusedRowChanged;
        public event FocusedColumnChangedEventHandler FocusedColumnChanged;
        /// <summary>Raised when a column's settings (caption, field, visibility, width ...) change.</summary>
        public event EventHandler ColumnChanged;
        internal void RaiseColumnChanged() => ColumnChanged?.Invoke(this, EventArgs.Empty);
        public event SelectionChangedEventHandler SelectionChanged;
        public event CellValueChangedEventHandler CellValueChanged;
        public event CellValueChangedEventHandler CellValueChanging;
        public event CustomColumnDisplayTextEventHandler CustomColumnDisplayText;
        public event CustomColumnSortEventHandler CustomColumnSort;
        public event RowFilterEventHandler CustomRowFilter;
        public event EventHandler ColumnFilterChanged;
        public event RowAllowEventHandler BeforeLeaveRow;
        public event ValidateRowEventHandler ValidateRow;
        public event XtraEditors.Controls.BaseContainerValidateEditorEventHandler ValidatingEditor;
        /// <summary>False when ValidatingEditor refused the value.</summary>
        internal bool RaiseValidatingEditor(ref object value)
        {
            if (ValidatingEditor == null) return true;
            var e = new XtraEditors.Controls.BaseContainerValidateEditorEventArgs(value);
            ValidatingEditor(this, e);
            value = e.Value;
            return e.Valid;
        }
        /// <summary>False when BeforeLeaveRow or ValidateRow keeps the focus in the row.</summary>
        internal bool RaiseLeavingRow(int rowHandle)
        {
            var a = new RowAllowEventArgs(rowHandle, true);
            BeforeLeaveRow?.Invoke(this, a);
            if (!a.Allow) return false;
            var v = new ValidateRowEventArgs(rowHandle, GetRow(rowHandle));
            ValidateRow?.Invoke(this, v);
            return v.Valid;
        }
        public event EventHandler RowCountChanged;
        public event EventHandler StartSorting;
        public event EventHandler EndSorting;
        public event SubstituteSortInfoEventHandler SubstituteSortInfo;
        public event EventHandler TopRowChanged;
        public event EventHandler ShownEditor;
        public event EventHandler HiddenEditor;
        public event CancelEventHandler ShowingEditor;
        public event FilterControlEventHandler FilterEditorCreated;
        public event Grid.InitNewRowEventHandler InitNewRow;
        public event CustomColumnDataEventHandler CustomUnboundColumnData;
        public event RowCellCustomDrawEventHandler CustomDrawCell;

        // ---- data ----
        internal override void AttachTo(GridControl grid) { base.AttachTo(grid); OnDataSourceChanged(); }
        internal override void OnDataSourceChanged()
        {
            ReadList();
            if (Columns.Count == 0 && OptionsBehavior.AutoPopulateColumns) PopulateColumns();
            Rebuild(true);
            RaiseRowsLoaded();
            RaiseDataSourceChanged();
            if (DataSource is VirtualServerModeSource) RaiseAsyncCompleted();
        }
        IBindingList watched;
        /// <summary>Rows added, removed or moved in a bound list show at once; a changed row is repainted.</summary>
        void OnListChanged(object sender, ListChangedEventArgs e)
        {
            if (e.ListChangedType == ListChangedType.ItemChanged) { GridControl?.Grid.Invalidate(); return; }
            if (e.ListChangedType == ListChangedType.PropertyDescriptorAdded || e.ListChangedType == ListChangedType.PropertyDescriptorDeleted || e.ListChangedType == ListChangedType.PropertyDescriptorChanged)
            { props = ItemProperties(list); return; }
            Rebuild(false);
        }
        void ReadList()
        {
            if (watched != null) { watched.ListChanged -= OnListChanged; watched = null; }
            list = new ArrayList(); props = new PropertyDescriptorCollection(null);
            var ds = DataSource;
            if (ds == null) return;
            if (ds is VirtualServerModeSource vs)
            {
                vs.Refreshed -= OnServerRefreshed;
                if (vs.Count == 0) vs.Refresh();
                vs.Refreshed += OnServerRefreshed;
            }
            string member = GridControl?.DataMember ?? "";
            try
            {
                if (ds is VirtualServerModeSource v2) { list = v2.GetList(); props = v2.GetItemProperties(null); return; }
                object src = ds is DataSet set && member.Length > 0 && set.Tables.Contains(member) ? set.Tables[member] : ds;
                if (src is IListSource ls) src = ls.GetList();
                list = src as IList ?? (src is IEnumerable en ? new ArrayList(en.Cast<object>().ToList()) : new ArrayList { src });
                props = ItemProperties(list);
                if (list is IBindingList bl) { watched = bl; bl.ListChanged += OnListChanged; }
            }
            catch { list = new ArrayList(); }
        }
        /// <summary>The fields of the list's items: from ITypedList, the item type, or the first item.</summary>
        static PropertyDescriptorCollection ItemProperties(IList l)
        {
            if (l is ITypedList tl) return tl.GetItemProperties(null);
            var itemType = l.GetType().GetInterfaces().Where(i => i.IsGenericType && i.GetGenericTypeDefinition() == typeof(IList<>)).Select(i => i.GetGenericArguments()[0]).FirstOrDefault();
            if (itemType != null && itemType != typeof(object)) return TypeDescriptor.GetProperties(itemType);
            return l.Count > 0 && l[0] != null ? TypeDescriptor.GetProperties(l[0]) : new PropertyDescriptorCollection(null);
        }
        internal Type FieldType(string field)
        {
            var p = props.Find(field, true);
            if (p != null) return Nullable.GetUnderlyingType(p.PropertyType) ?? p.PropertyType;
            return null;
        }
        /// <summary>Adds a column for each field of the data source.</summary>
        public void PopulateColumns()
        {
            BeginUpdate();
            Columns.Clear();
            int i = 0;
            foreach (PropertyDescriptor p in props)
            {
                if (typeof(IList).IsAssignableFrom(p.PropertyType) && p.PropertyType != typeof(byte[])) continue;
                var c = new GridColumn { FieldName = p.Name, Name = "col" + p.Name.Replace(" ", ""), Caption = p.DisplayName }; // as the suite names them: "Client Name" -> colClientName
                Columns.Add(c);
                c.VisibleIndex = i++;
            }
            EndUpdate();
        }
        /// <summary>
        /// The dataSource argument is ignored, and the columns come from the fields of the view's
        /// current source. DevExpress builds the columns from the fields of the source that is
        /// passed in.
        /// </summary>
        public void PopulateColumns(object dataSource) => PopulateColumns();
        public override void RefreshData() { ReadList(); Rebuild(false); RaiseRowsLoaded(); }
        public void RefreshRow(int rowHandle) => GridControl?.Grid.InvalidateRow(rowHandle >= 0 && rowHandle < RowCount ? rowHandle : 0);
        public void InvalidateRow(int rowHandle) => RefreshRow(rowHandle);
        public override void BeginUpdate() { lockCount++; }
        bool needResort;
        public override void EndUpdate()
        {
            if (lockCount > 0) lockCount--;
            if (lockCount != 0) return;
            if (needResort && GridControl != null) { needResort = false; Rebuild(false); }
            LayoutChanged();
        }
        protected bool IsLocked => lockCount > 0;

        /// <summary>Recomputes the shown rows: filter, then sort; keeps the focused data row where it can.</summary>
        internal void Rebuild(bool resetFocus)
        {
            if (newRow != null && (list.IndexOf(newRow) < 0 || newRow is DataRowView nd && !nd.IsNew)) { entered = newRow; newRow = null; }
            bool onNewRow = focused == GridControl.NewItemRowHandle;
            int prevFocusedSource = focused >= 0 && focused < rows.Count ? rows[focused] : onNewRow && entered != null ? list.IndexOf(entered) : -1;
            int prevGroup = IsGroupRow(focused) ? focused : 0;
            entered = null;
            int prevCount = rows.Count;
            var selSources = selected.Where(h => h >= 0 && h < rows.Count).Select(h => rows[h]).ToList();
            rows.Clear();
            var server = DataSource as VirtualServerModeSource;
            if (server != null && ApplyServerConfig(server)) list = server.GetList();
            HashSet<object> filterRows = server != null ? null : FilterMatches();
            for (int i = 0; i < list.Count; i++)
            {
                if (server != null) { rows.Add(i); continue; }
                if (newRow != null && ReferenceEquals(list[i], newRow)) continue;
                bool visible = filterRows == null || filterRows.Contains(RowKey(i));
                if (CustomRowFilter != null)
                {
                    var e = new RowFilterEventArgs(i) { Visible = visible };
                    CustomRowFilter(this, e);
                    if (e.Handled) visible = e.Visible;
                }
                if (visible) rows.Add(i);
            }
            if (server == null) SortRows();
            BuildGroups();
            selected.Clear();
            foreach (var s in selSources) { int h = rows.IndexOf(s); if (h >= 0) selected.Add(h); }
            int newFocus = resetFocus || prevFocusedSource < 0 ? (rows.Count > 0 ? 0 : GridControl.InvalidRowHandle) : rows.IndexOf(prevFocusedSource);
            if (newFocus < 0 && rows.Count > 0) newFocus = Math.Min(Math.Max(focused, 0), rows.Count - 1);
            if (rows.Count == 0) newFocus = GridControl.InvalidRowHandle;
            if (onNewRow && !resetFocus && prevFocusedSource < 0 && NewRowVisible) newFocus = GridControl.NewItemRowHandle;
            if (prevGroup != 0 && !resetFocus && IsGroupRow(prevGroup)) newFocus = prevGroup;
            SyncGrid();
            int prev = focused;
            focused = newFocus;
            if (focused >= 0 && !selected.Contains(focused) && !OptionsSelection.MultiSelect) { selected.Clear(); selected.Add(focused); }
            ShowFocus();
            if (prev != focused || resetFocus) FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(prev, focused));
            if (prevCount != rows.Count) RowCountChanged?.Invoke(this, EventArgs.Empty);
        }
        /// <summary>A server-mode source filters and sorts itself: hands it the active filter and the sorted
        /// columns, and reloads it when they changed. True when it was reloaded.</summary>
        bool ApplyServerConfig(VirtualServerModeSource server)
        {
            var filter = activeFilterEnabled ? Data.Filtering.CriteriaOperator.Parse(activeFilter) : null;
            var sorts = Columns.Cast<GridColumn>().Where(c => c.SortOrder != ColumnSortOrder.None).OrderBy(c => c.SortIndex)
                .Select(c => new ServerModeOrderDescriptor(new Data.Filtering.OperandProperty(c.FieldName), c.SortOrder == ColumnSortOrder.Descending)).ToArray();
            var cur = server.ConfigurationInfo;
            string Key(VirtualServerModeConfigurationInfo i) => (i.Filter?.ToString() ?? "") + "|" + string.Join(",", (i.SortInfo ?? new ServerModeOrderDescriptor[0]).Select(d => d.ToString()));
            var next = new VirtualServerModeConfigurationInfo(filter, sorts.Length == 0 ? null : sorts);
            if (Key(cur) == Key(next)) return false;
            if (sorts.Length > 0) StartSorting?.Invoke(this, EventArgs.Empty);
            server.Refreshed -= OnServerRefreshed;
            try { server.Apply(next); } finally { server.Refreshed += OnServerRefreshed; }
            if (sorts.Length > 0) EndSorting?.Invoke(this, EventArgs.Empty);
            return true;
        }
        void OnServerRefreshed(object sender, EventArgs e) { list = ((VirtualServerModeSource)sender).GetList(); Rebuild(false); RaiseAsyncCompleted(); }
        object RowKey(int listIndex) => list[listIndex] is DataRowView drv ? (object)drv.Row : list[listIndex];
        /// <summary>Rows that pass ActiveFilterString (null: no filter). The criteria is evaluated as a DataView
        /// expression against a DataTable source.</summary>
        HashSet<object> FilterMatches()
        {
            if (!activeFilterEnabled || string.IsNullOrWhiteSpace(activeFilter)) return null;
            // Filtering works only for a DataTable or DataView source, where the string is run
            // through DataTable.Select and so must use DataView expression syntax. Any other list
            // source shows every row, and a string that DataTable.Select cannot parse also shows
            // every row. DevExpress evaluates the filter as a criteria expression against any kind
            // of list source.
            DataTable table = (list as DataView)?.Table ?? (DataSource as DataTable) ?? (DataSource as DataView)?.Table;
            if (table == null) return null;
            try { return new HashSet<object>(table.Select(activeFilter)); } catch { return null; }
        }
        void SortRows()
        {
            var sortCols = GroupedColumns.Concat(Columns.Cast<GridColumn>().Where(c => c.SortOrder != ColumnSortOrder.None && c.GroupIndex < 0).OrderBy(c => c.SortIndex)).ToList();
            if (sortCols.Count == 0) return;
            StartSorting?.Invoke(this, EventArgs.Empty);
            var arr = rows.ToArray();
            var keyed = arr.Select((r, i) => new { r, i }).ToList();
            keyed.Sort((a, b) =>
            {
                foreach (var c in sortCols)
                {
                    int res = CompareRows(c, a.r, b.r);
                    if (res != 0) return c.SortOrder == ColumnSortOrder.Descending ? -res : res;
                }
                return a.i.CompareTo(b.i);
            });
            rows.Clear(); rows.AddRange(keyed.Select(k => k.r));
            EndSorting?.Invoke(this, EventArgs.Empty);
        }
        int CompareRows(GridColumn c, int r1, int r2)
        {
            object v1 = GetListSourceRowCellValue(r1, c), v2 = GetListSourceRowCellValue(r2, c);
            if (c.SortMode == ColumnSortMode.Custom && CustomColumnSort != null)
            {
                var e = new CustomColumnSortEventArgs(c, v1, v2, r1, r2, c.SortOrder, list[r1], list[r2]);
                CustomColumnSort(this, e);
                if (e.Handled) return e.Result;
            }
            if (c.SortMode == ColumnSortMode.DisplayText) return string.Compare(GetListSourceDisplayText(r1, c), GetListSourceDisplayText(r2, c), StringComparison.CurrentCulture);
            return CompareValues(v1, v2);
        }
        static int CompareValues(object a, object b)
        {
            bool na = a == null || a is DBNull, nb = b == null || b is DBNull;
            if (na || nb) return na == nb ? 0 : na ? -1 : 1;
            try { return Comparer.Default.Compare(a, b); } catch { return string.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCulture); }
        }
        internal void SortChanged(GridColumn c)
        {
            if (IsLocked) { needResort = true; return; }
            var e = new SubstituteSortInfoEventArgs(Columns.Cast<GridColumn>().Where(x => x.SortOrder != ColumnSortOrder.None).ToList());
            SubstituteSortInfo?.Invoke(this, e);
            if (GridControl != null) Rebuild(false);
        }
        public void ClearSorting() { BeginUpdate(); foreach (GridColumn c in Columns) c.SortOrder = ColumnSortOrder.None; EndUpdate(); Rebuild(false); }
        /// <summary>A new non-empty filter is switched on, as one the user picks in a column filter.</summary>
        public string ActiveFilterString { get => activeFilter; set { activeFilter = value ?? ""; if (activeFilter.Length > 0) activeFilterEnabled = true; ColumnFilterChanged?.Invoke(this, EventArgs.Empty); if (GridControl != null) Rebuild(false); } }
        public bool ActiveFilterEnabled { get => activeFilterEnabled; set { activeFilterEnabled = value; if (GridControl != null && activeFilter.Length > 0) Rebuild(false); } }

        // ---- rows and values ----
        /// <summary>The rows shown, the new item row among them.</summary>
        public int RowCount => ShownCount + (NewRowVisible ? 1 : 0);
        public int DataRowCount => rows.Count;
        // ---- the new item row: the empty row after the rows, where the user types a new row ----
        /// <summary>Whether the view shows the new item row (GridView: NewItemRowPosition; the row is shown last).</summary>
        internal virtual bool NewItemRowShown => false;
        bool NewRowVisible => NewItemRowShown || newRow != null;
        internal object newRow; object entered; // the item typed into the new item row (in the list, not yet entered); the one just entered
        int ListIndex(int rowHandle) => IsValidRowHandle(rowHandle) ? rows[rowHandle] : rowHandle == GridControl.NewItemRowHandle && newRow != null ? list.IndexOf(newRow) : -1;
        /// <summary>The grid row that shows a row handle (the new item row: the last).</summary>
        internal int GridRowOf(int rowHandle) => rowHandle == GridControl.NewItemRowHandle && NewRowVisible ? ShownCount : shown != null ? shown.IndexOf(rowHandle) : rowHandle;
        internal int HandleOfGridRow(int index) => index == ShownCount && NewRowVisible ? GridControl.NewItemRowHandle : shown == null ? index : index >= 0 && index < shown.Count ? shown[index] : GridControl.InvalidRowHandle;
        /// <summary>Enters the row typed into the new item row into the data source; it becomes a row of the view.</summary>
        void EndNewRow()
        {
            var item = newRow;
            if (item == null) return;
            if (item is IEditableObject eo) eo.EndEdit(); else if (list is ICancelAddNew ca) ca.EndNew(list.IndexOf(item));
            if (newRow != null) { newRow = null; entered = item; Rebuild(false); }
        }
        public bool IsValidRowHandle(int rowHandle) => rowHandle >= 0 && rowHandle < rows.Count;
        public bool IsDataRow(int rowHandle) => IsValidRowHandle(rowHandle);
        public bool IsNewItemRow(int rowHandle) => rowHandle == GridControl.NewItemRowHandle;
        public int GetDataSourceRowIndex(int rowHandle) => ListIndex(rowHandle);
        public int ViewRowHandleToDataSourceIndex(int rowHandle) => GetDataSourceRowIndex(rowHandle);
        ViewFilter viewFilter;
        /// <summary>The view's filter; its NonColumnFilter is the ActiveFilterString.</summary>
        public ViewFilter ActiveFilter => viewFilter ?? (viewFilter = new ViewFilter(this));
        public int GetRowHandle(int dataSourceIndex) { int h = rows.IndexOf(dataSourceIndex); return h < 0 ? GridControl.InvalidRowHandle : h; }
        public int GetVisibleIndex(int rowHandle) => IsValidRowHandle(rowHandle) || IsGroupRow(rowHandle) ? GridRowOf(rowHandle) : -1;
        public int GetVisibleRowHandle(int visibleIndex) => visibleIndex >= 0 && visibleIndex < ShownCount ? HandleOfGridRow(visibleIndex) : GridControl.InvalidRowHandle;
        public object GetRow(int rowHandle) { int i = ListIndex(rowHandle); return i >= 0 ? list[i] : null; }
        public DataRow GetDataRow(int rowHandle) => (GetRow(rowHandle) as DataRowView)?.Row;
        public object GetFocusedRow() => GetRow(focused);
        public DataRow GetFocusedDataRow() => GetDataRow(focused);
        public object GetRowCellValue(int rowHandle, GridColumn column) { int i = ListIndex(rowHandle); return i >= 0 ? GetListSourceRowCellValue(i, column) : null; }
        public object GetRowCellValue(int rowHandle, string fieldName) => GetRowCellValue(rowHandle, Columns.ColumnByFieldName(fieldName) ?? new GridColumn { FieldName = fieldName });
        public object GetFocusedRowCellValue(GridColumn column) => GetRowCellValue(focused, column);
        public object GetFocusedRowCellValue(string fieldName) => GetRowCellValue(focused, fieldName);
        public string GetRowCellDisplayText(int rowHandle, GridColumn column) { int i = ListIndex(rowHandle); return i >= 0 ? GetListSourceDisplayText(i, column) : ""; }
        public string GetRowCellDisplayText(int rowHandle, string fieldName) => GetRowCellDisplayText(rowHandle, Columns.ColumnByFieldName(fieldName));
        public object GetListSourceRowCellValue(int listSourceRowIndex, GridColumn column)
        {
            if (column == null || listSourceRowIndex < 0 || listSourceRowIndex >= list.Count) return null;
            if (column.UnboundType != UnboundColumnType.Bound)
            {
                var e = new CustomColumnDataEventArgs(column, listSourceRowIndex, null, true, list[listSourceRowIndex]);
                CustomUnboundColumnData?.Invoke(this, e);
                // A field of the data source under the column's name is shown where the handler gives no value (DevExpress
                // binds such a column to the field).
                return e.Value ?? (FieldType(column.FieldName) != null ? ReadField(list[listSourceRowIndex], column.FieldName) : null);
            }
            return ReadField(list[listSourceRowIndex], column.FieldName);
        }
        public object GetListSourceRowCellValue(int listSourceRowIndex, string fieldName) => GetListSourceRowCellValue(listSourceRowIndex, Columns.ColumnByFieldName(fieldName) ?? new GridColumn { FieldName = fieldName });
        object ReadField(object item, string field)
        {
            if (item == null || string.IsNullOrEmpty(field)) return null;
            if (item is DataRowView drv) return drv.Row.Table.Columns.Contains(field) ? drv[field] : null;
            var p = props.Find(field, true) ?? TypeDescriptor.GetProperties(item).Find(field, true);
            return p?.GetValue(item);
        }
        internal string GetListSourceDisplayText(int listIndex, GridColumn column)
        {
            object v = GetListSourceRowCellValue(listIndex, column);
            string text;
            if (column.ColumnEdit != null) text = column.ColumnEdit.GetDisplayText(v);
            else if (column.DisplayFormat.FormatType != FormatType.None && !string.IsNullOrEmpty(column.DisplayFormat.FormatString)) text = column.DisplayFormat.GetDisplayText(v);
            else text = v == null || v is DBNull ? "" : Convert.ToString(v, CultureInfo.CurrentCulture);
            if (CustomColumnDisplayText != null)
            {
                var e = new CustomColumnDisplayTextEventArgs(column, v, text, listIndex, GetRowHandle(listIndex));
                CustomColumnDisplayText(this, e);
                text = e.DisplayText;
            }
            return text;
        }
        /// <summary>Writes a cell of the data source and raises CellValueChanged.</summary>
        public void SetRowCellValue(int rowHandle, GridColumn column, object value)
        {
            int index = ListIndex(rowHandle);
            if (index < 0 || column == null) return;
            object item = list[index];
            if (item is DataRowView drv) drv.Row[column.FieldName] = value ?? DBNull.Value;
            else
            {
                var p = props.Find(column.FieldName, true) ?? TypeDescriptor.GetProperties(item).Find(column.FieldName, true);
                if (p == null || p.IsReadOnly) return;
                p.SetValue(item, value);
            }
            CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(rowHandle, column, value));
            RefreshRow(GridRowOf(rowHandle));
        }
        public void SetRowCellValue(int rowHandle, string fieldName, object value) => SetRowCellValue(rowHandle, Columns.ColumnByFieldName(fieldName), value);
        public void SetFocusedRowCellValue(GridColumn column, object value) => SetRowCellValue(focused, column, value);
        public void SetFocusedRowCellValue(string fieldName, object value) => SetRowCellValue(focused, fieldName, value);
        internal void RaiseCellValueChanging(int rowHandle, GridColumn column, object value) => CellValueChanging?.Invoke(this, new CellValueChangedEventArgs(rowHandle, column, value));
        /// <summary>Removes a row from a DataTable or IList source.</summary>
        public void DeleteRow(int rowHandle)
        {
            if (!IsValidRowHandle(rowHandle)) return;
            object item = list[rows[rowHandle]];
            if (!RaiseRowDeleting(rowHandle, item)) return;
            if (item is DataRowView drv) drv.Row.Delete(); else if (!list.IsFixedSize) list.RemoveAt(rows[rowHandle]);
            RefreshData();
            RaiseRowDeleted(rowHandle, item);
        }
        public void DeleteSelectedRows() { foreach (var h in GetSelectedRows().OrderByDescending(x => x)) DeleteRow(h); }
        /// <summary>Starts a new row in the new item row and focuses it; it is entered when the focus leaves it or UpdateCurrentRow.</summary>
        public void AddNewRow()
        {
            EndNewRow();
            if (!(list is IBindingList bl && bl.AllowNew)) return;
            if (watched != null) watched.ListChanged -= OnListChanged; // the new row is not a row of the view until it is entered
            try { newRow = bl.AddNew(); } finally { if (watched != null) watched.ListChanged += OnListChanged; }
            Rebuild(false);
            FocusedRowHandle = GridControl.NewItemRowHandle;
            InitNewRow?.Invoke(this, new Grid.InitNewRowEventArgs(GridControl.NewItemRowHandle));
            RefreshRow(rows.Count);
        }

        // ---- focus and selection ----
        public int FocusedRowHandle
        {
            get => focused;
            set
            {
                if (value != GridControl.InvalidRowHandle && !IsValidRowHandle(value) && !IsGroupRow(value) && !(value == GridControl.NewItemRowHandle && NewRowVisible)) value = rows.Count > 0 ? Math.Max(0, Math.Min(value, rows.Count - 1)) : GridControl.InvalidRowHandle;
                if (value == focused) return;
                if (newRow != null && focused == GridControl.NewItemRowHandle) { int source = value >= 0 && value < rows.Count ? rows[value] : -1; EndNewRow(); if (source >= 0) value = rows.IndexOf(source); if (value == focused) return; }
                int prev = focused;
                focused = value;
                if (!OptionsSelection.MultiSelect) { selected.Clear(); if (value >= 0) selected.Add(value); }
                ShowFocus();
                FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(prev, value));
                if (!OptionsSelection.MultiSelect) SelectionChanged?.Invoke(this, new SelectionChangedEventArgs(CollectionChangeAction.Refresh, value));
            }
        }
        GridColumn focusedColumn;
        public GridColumn FocusedColumn
        {
            // as in the suite, the first visible column has the focus until another is focused
            get => focusedColumn ?? VisibleColumns.FirstOrDefault();
            set { if (focusedColumn == value) return; var old = focusedColumn; focusedColumn = value; FocusedColumnChanged?.Invoke(this, new FocusedColumnChangedEventArgs(old, value)); }
        }
        public bool IsMultiSelect => OptionsSelection.MultiSelect;
        public int SelectedRowsCount => selected.Count;
        public int[] GetSelectedRows() => selected.OrderBy(h => h).ToArray();
        public bool IsRowSelected(int rowHandle) => selected.Contains(rowHandle);
        /// <summary>Focuses the cell and selects its row.</summary>
        public void SelectCell(int rowHandle, GridColumn column) { FocusedRowHandle = rowHandle; FocusedColumn = column; SelectRow(rowHandle); }
        public void SelectRow(int rowHandle)
        {
            if (!IsValidRowHandle(rowHandle) || selected.Contains(rowHandle)) return;
            if (!OptionsSelection.MultiSelect) selected.Clear();
            selected.Add(rowHandle);
            ShowSelection();
            SelectionChanged?.Invoke(this, new SelectionChangedEventArgs(CollectionChangeAction.Add, rowHandle));
        }
        public void UnselectRow(int rowHandle)
        {
            if (!selected.Remove(rowHandle)) return;
            ShowSelection();
            SelectionChanged?.Invoke(this, new SelectionChangedEventArgs(CollectionChangeAction.Remove, rowHandle));
        }
        public void ClearSelection()
        {
            if (selected.Count == 0) return;
            selected.Clear();
            ShowSelection();
            SelectionChanged?.Invoke(this, new SelectionChangedEventArgs(CollectionChangeAction.Refresh, GridControl.InvalidRowHandle));
        }
        public void SelectAll()
        {
            if (!OptionsSelection.MultiSelect) return;
            selected.Clear(); selected.AddRange(Enumerable.Range(0, rows.Count));
            ShowSelection();
            SelectionChanged?.Invoke(this, new SelectionChangedEventArgs(CollectionChangeAction.Refresh, GridControl.InvalidRowHandle));
        }
        public void MoveFirst() { if (rows.Count > 0) FocusedRowHandle = 0; }
        public void MoveLast() { LoadMoreRows(); if (rows.Count > 0) FocusedRowHandle = rows.Count - 1; }
        /// <summary>For a server-mode source: fetches the next batch, as when the last row comes into view.</summary>
        internal void LoadMoreRows()
        {
            if (DataSource is VirtualServerModeSource vs && vs.MoreRowsAvailable && vs.LoadMore()) { list = vs.GetList(); Rebuild(false); RaiseAsyncCompleted(); }
        }
        public void MoveNext() { if (focused + 1 < rows.Count) FocusedRowHandle = focused + 1; }
        public void MovePrev() { if (focused > 0) FocusedRowHandle = focused - 1; }
        public int TopRowIndex
        {
            get => GridControl != null && GridControl.Grid.RowCount > 0 ? Math.Max(0, GridControl.Grid.FirstDisplayedScrollingRowIndex) : 0;
            set { if (GridControl != null && value >= 0 && value < GridControl.Grid.RowCount) { try { GridControl.Grid.FirstDisplayedScrollingRowIndex = value; } catch (InvalidOperationException) { } } }
        }
        public void MakeRowVisible(int rowHandle) => MakeRowVisible(rowHandle, false);
        /// <summary>
        /// The invalidate argument is ignored here, and the row is only scrolled into view. In
        /// DevExpress, passing true also repaints the row.
        /// </summary>
        public void MakeRowVisible(int rowHandle, bool invalidate)
        {
            int at = GridRowOf(rowHandle);
            if (GridControl == null || !IsValidRowHandle(rowHandle) || at < 0) return;
            var g = GridControl.Grid;
            if (g.Rows[at].Displayed) return;
            try { g.FirstDisplayedScrollingRowIndex = at; } catch (InvalidOperationException) { }
        }
        internal bool pushing;
        /// <summary>
        /// In this stub the result is always true. DevExpress returns false when the editor's value
        /// could not be posted, for example when ValidatingEditor rejects it, so code that checks
        /// the result never sees a failure here.
        /// </summary>
        public bool PostEditor() { if (!pushing) GridControl?.Grid.EndEdit(); return true; }
        public void CloseEditor() { if (GridControl != null && GridControl.Grid.IsCurrentCellInEditMode) { GridControl.Grid.EndEdit(); HiddenEditor?.Invoke(this, EventArgs.Empty); } }
        /// <summary>
        /// In this stub, HideEditor does the same as CloseEditor, which ends the edit through
        /// DataGridView.EndEdit and so commits the typed value. DevExpress HideEditor closes the
        /// editor and discards the value that is being edited.
        /// </summary>
        public void HideEditor() => CloseEditor();
        public void ShowEditor()
        {
            var c = new CancelEventArgs(); ShowingEditor?.Invoke(this, c);
            if (!c.Cancel && GridControl != null && Editable) { GridControl.Grid.ReadOnly = false; GridControl.Grid.BeginEdit(true); ShownEditor?.Invoke(this, EventArgs.Empty); }
        }
        /// <summary>
        /// In this stub the result is always true, whatever row validation decides. DevExpress
        /// returns false when the row cannot be updated, such as when ValidateRow marks it invalid.
        /// </summary>
        public bool UpdateCurrentRow() { PostEditor(); EndNewRow(); return true; }
        public bool IsEditing => GridControl != null && GridControl.Grid.IsCurrentCellInEditMode;
        /// <summary>The editor open in the focused cell (the grid's editing control), Nothing when no cell is being edited.</summary>
        public object ActiveEditor => IsEditing ? GridControl.Grid.EditingControl : null;
        /// <summary>The value in the focused cell's editor, before it is posted; setting it changes what the editor posts.</summary>
        public object EditingValue
        {
            get => GridControl?.Grid.CurrentCell?.EditedFormattedValue;
            set
            {
                var g = GridControl?.Grid;
                if (g?.EditingControl is IDataGridViewEditingControl ec) ec.EditingControlFormattedValue = value;
                else if (g?.CurrentCell is IDataGridViewEditingCell c) c.EditingCellFormattedValue = value;
            }
        }

        // ---- showing it ----
        internal bool syncing;
        internal virtual void SyncGrid()
        {
            var g = GridControl?.Grid;
            if (g == null || IsLocked) return;
            syncing = true;
            try
            {
                var vis = Columns.Cast<GridColumn>().Where(c => c.Visible && (c.GroupIndex < 0 || GroupedColumnsShown)).OrderBy(c => c.VisibleIndex).ToList();
                bool same = g.Columns.Count == vis.Count && vis.Select((c, i) => g.Columns[i].Tag == c).All(x => x);
                if (!same)
                {
                    g.RowCount = 0;
                    g.Columns.Clear();
                    foreach (var c in vis)
                    {
                        DataGridViewColumn dc = c.ColumnType == typeof(bool) || c.ColumnEdit is RepositoryItemCheckEdit ? new DataGridViewCheckBoxColumn() : (DataGridViewColumn)new DataGridViewTextBoxColumn();
                        dc.Tag = c; dc.Name = c.Name; g.Columns.Add(dc);
                    }
                }
                for (int i = 0; i < vis.Count; i++)
                {
                    var c = vis[i]; var dc = g.Columns[i];
                    dc.HeaderText = c.OptionsColumn.ShowCaption ? c.GetCaption() : "";
                    dc.Width = Math.Max(c.Width, 5);
                    dc.ReadOnly = c.ReadOnly || !c.OptionsColumn.AllowEdit;
                    dc.SortMode = DataGridViewColumnSortMode.Programmatic;
                    dc.HeaderCell.SortGlyphDirection = c.SortOrder == ColumnSortOrder.Ascending ? SortOrder.Ascending : c.SortOrder == ColumnSortOrder.Descending ? SortOrder.Descending : SortOrder.None;
                    if (c.AppearanceCell.Options.UseBackColor) dc.DefaultCellStyle.BackColor = c.AppearanceCell.BackColor;
                    if (c.AppearanceCell.Options.UseForeColor) dc.DefaultCellStyle.ForeColor = c.AppearanceCell.ForeColor;
                }
                g.RowCount = vis.Count > 0 ? RowCount : 0; // a grid with no column holds no row
                ApplyOptions(g);
                ShowSelection();
                g.Invalidate();
            }
            finally { syncing = false; }
        }
        internal virtual bool GroupedColumnsShown => true;
        internal virtual void ApplyOptions(DataGridView g)
        {
            g.ReadOnly = !Editable;
            g.MultiSelect = OptionsSelection.MultiSelect;
        }
        internal void ShowFocus()
        {
            var g = GridControl?.Grid;
            if (g == null || syncing || IsLocked) return;
            syncing = true;
            try
            {
                int at = GridRowOf(focused);
                if (at >= 0 && at < g.RowCount && g.Columns.Count > 0)
                {
                    int col = g.CurrentCell != null ? g.CurrentCell.ColumnIndex : g.Columns.Cast<DataGridViewColumn>().First(c => c.Visible).Index;
                    if (g.CurrentCell == null || g.CurrentCell.RowIndex != at) g.CurrentCell = g.Rows[at].Cells[col];
                }
                ShowSelection();
            }
            catch (InvalidOperationException) { }
            finally { syncing = false; }
        }
        void ShowSelection()
        {
            var g = GridControl?.Grid;
            if (g == null || IsLocked) return;
            bool was = syncing; syncing = true;
            try
            {
                for (int i = 0; i < g.RowCount; i++) { bool s = selected.Contains(HandleOfGridRow(i)); if (g.Rows[i].Selected != s) g.Rows[i].Selected = s; }
            }
            finally { syncing = was; }
        }
        internal void UserFocus(int gridRow) { if (!syncing) FocusedRowHandle = HandleOfGridRow(gridRow); }
        internal void UserSelection(IEnumerable<int> handles)
        {
            if (syncing) return;
            var now = handles.OrderBy(h => h).ToList();
            if (now.SequenceEqual(selected.OrderBy(h => h))) return;
            selected.Clear(); selected.AddRange(now);
            SelectionChanged?.Invoke(this, new SelectionChangedEventArgs(CollectionChangeAction.Refresh, GridControl.InvalidRowHandle));
        }
        internal void RaiseTopRowChanged() => TopRowChanged?.Invoke(this, EventArgs.Empty);
        internal bool RaiseCustomDrawCell(RowCellCustomDrawEventArgs e) { CustomDrawCell?.Invoke(this, e); return e.Handled; }
        public override void LayoutChanged() { if (!IsLocked) { SyncGrid(); RaiseLayout(); } }

        /// <summary>The width that fits the caption and the longest cell text of a column.</summary>
        internal int CalcBestWidth(GridColumn c)
        {
            var font = GridControl?.Font ?? Control.DefaultFont;
            int w = TextRenderer.MeasureText(c.GetCaption(), font).Width + 16;
            int n = BestFitMaxRowCount > 0 ? Math.Min(BestFitMaxRowCount, rows.Count) : rows.Count;
            for (int i = 0; i < n; i++) w = Math.Max(w, TextRenderer.MeasureText(GetListSourceDisplayText(rows[i], c), font).Width + 8);
            return w;
        }
        public int BestFitMaxRowCount { get; set; } = -1;
        public void BestFitColumns() { BeginUpdate(); foreach (GridColumn c in Columns) if (c.Visible && !c.OptionsColumn.FixedWidth) c.Width = CalcBestWidth(c); EndUpdate(); }
        public void BestFitColumns(bool useRowsLimit) => BestFitColumns();
        /// <summary>Columns with Visible set, ordered by VisibleIndex.</summary>
        public List<GridColumn> VisibleColumns => Columns.Cast<GridColumn>().Where(c => c.Visible).OrderBy(c => c.VisibleIndex).ToList();

        /// <summary>Saves the columns' field, visibility, position, width and sort order.</summary>
        public override void SaveLayoutToXml(string xmlFile)
        {
            // Only each column's field, name, position, width and sort, plus the filter string,
            // find panel state and layout version, are written, in an XML shape of this stub's
            // own. DevExpress writes the view's whole layout in its own layout format, including
            // options and appearances as OptionsLayout selects, so a layout file from one cannot
            // be restored by the other.
            var x = new XElement("Layout", new XAttribute("FindPanel", IsFindPanelVisibleCore),
                new XAttribute("Filter", activeFilter),
                Columns.Cast<GridColumn>().Select(c => new XElement("Column",
                    new XAttribute("Name", c.Name ?? ""), new XAttribute("FieldName", c.FieldName), new XAttribute("VisibleIndex", c.VisibleIndex),
                    new XAttribute("Width", c.Width), new XAttribute("SortOrder", (int)c.SortOrder), new XAttribute("SortIndex", c.SortIndex))));
            x.SetAttributeValue("LayoutVersion", CurrentLayoutVersion);
            x.Save(xmlFile);
        }
        /// <summary>Applies a layout written by SaveLayoutToXml to the columns that have the same field.</summary>
        public override void RestoreLayoutFromXml(string xmlFile)
        {
            var x = XElement.Load(xmlFile);
            BeginUpdate();
            try
            {
                foreach (var e in x.Elements("Column"))
                {
                    var c = Columns.ColumnByFieldName((string)e.Attribute("FieldName")) ?? Columns.ColumnByName((string)e.Attribute("Name"));
                    if (c == null) continue;
                    c.VisibleIndex = (int)e.Attribute("VisibleIndex");
                    c.Width = (int)e.Attribute("Width");
                    c.SortIndex = (int)e.Attribute("SortIndex");
                    c.SortOrder = (ColumnSortOrder)(int)e.Attribute("SortOrder");
                }
                IsFindPanelVisibleCore = (bool?)x.Attribute("FindPanel") ?? false;
                activeFilter = (string)x.Attribute("Filter") ?? "";
            }
            finally { EndUpdate(); }
            Rebuild(false);
            RaiseLayoutUpgrade((string)x.Attribute("LayoutVersion") ?? "");
        }
        internal bool IsFindPanelVisibleCore { get; set; }
        internal void ExportToText(string path, string sep)
        {
            var cols = VisibleColumns;
            using (var w = new StreamWriter(path))
            {
                w.WriteLine(string.Join(sep, cols.Select(c => Quote(c.GetCaption(), sep))));
                for (int h = 0; h < rows.Count; h++) w.WriteLine(string.Join(sep, cols.Select(c => Quote(GetRowCellDisplayText(h, c), sep))));
            }
        }
        static string Quote(string s, string sep) => s.Contains(sep) || s.Contains("\"") ? "\"" + s.Replace("\"", "\"\"") + "\"" : s;
        internal void ExportToHtml(string path)
        {
            var cols = VisibleColumns;
            using (var w = new StreamWriter(path))
            {
                // Only a bare table element is written, with no document, head or style markup,
                // and cell text is HTML-encoded. DevExpress exports a complete HTML document that
                // carries the view's formatting.
                w.Write("<table><tr>"); foreach (var c in cols) w.Write("<th>" + System.Net.WebUtility.HtmlEncode(c.GetCaption()) + "</th>"); w.WriteLine("</tr>");
                for (int h = 0; h < rows.Count; h++) { w.Write("<tr>"); foreach (var c in cols) w.Write("<td>" + System.Net.WebUtility.HtmlEncode(GetRowCellDisplayText(h, c)) + "</td>"); w.WriteLine("</tr>"); }
                w.WriteLine("</table>");
            }
        }
        public void ExportToHtml(Stream stream)
        {
            var path = Path.GetTempFileName();
            try { ExportToHtml(path); var b = File.ReadAllBytes(path); stream.Write(b, 0, b.Length); }
            finally { File.Delete(path); }
        }
        /// <summary>
        /// The file gets comma-separated text, the same as ExportToCsv, even when the path ends in
        /// .xlsx. DevExpress writes an Excel workbook.
        /// </summary>
        public void ExportToXlsx(string path) => ExportToText(path, ",");
        public void ExportToCsv(string path) => ExportToText(path, ",");
    }

    public class ViewFilter
    {
        readonly ColumnView view;
        internal ViewFilter(ColumnView view) { this.view = view; }
        public string NonColumnFilter { get => view.ActiveFilterString; set => view.ActiveFilterString = value; }
        public void Clear() => view.ActiveFilterString = "";
        /// <summary>Adds a column's condition; it joins the conditions already set with AND.</summary>
        public void Add(ViewColumnFilterInfo filter)
        {
            // The column condition is added with AND to the view's ActiveFilterString, so
            // NonColumnFilter returns it as well. Filter.Column plays no part here. In DevExpress
            // the condition becomes the filter of that column, and NonColumnFilter stays apart
            // from it.
            var cond = "(" + filter.Filter.FilterString + ")";
            view.ActiveFilterString = string.IsNullOrEmpty(view.ActiveFilterString) ? cond : view.ActiveFilterString + " AND " + cond;
        }
    }

    /// <summary>A column's filter condition, as given to ViewFilter.Add.</summary>
    public class ViewColumnFilterInfo
    {
        public ViewColumnFilterInfo(XtraGrid.Columns.GridColumn column, XtraGrid.Columns.ColumnFilterInfo filter) { Column = column; Filter = filter; }
        public XtraGrid.Columns.GridColumn Column { get; }
        public XtraGrid.Columns.ColumnFilterInfo Filter { get; }
    }

    public class ColumnViewOptionsBehavior
    {
        public DefaultBoolean AllowGroupExpandAnimation { get; set; }
        public bool KeepGroupExpandedOnSorting { get; set; } = true;
        public Grid.GridEditingMode EditingMode { get; set; }
        public bool Editable { get; set; } = true;
        public bool ReadOnly { get; set; }
        public DefaultBoolean AllowAddRows { get; set; }
        public DefaultBoolean AllowDeleteRows { get; set; }
        public DefaultBoolean AllowFixedGroups { get; set; }
        public DefaultBoolean AlignGroupSummaryInGroupRow { get; set; }
        public DefaultBoolean AllowPartialGroups { get; set; }
        public bool AutoPopulateColumns { get; set; } = true;
        public bool AutoSelectAllInEditor { get; set; } = true;
        public EditorShowMode EditorShowMode { get; set; }
    }

    public class ColumnViewOptionsSelection
    {
        public bool MultiSelect { get; set; }
        public bool EnableAppearanceFocusedRow { get; set; } = true;
        public bool EnableAppearanceFocusedCell { get; set; } = true;
        public bool EnableAppearanceHideSelection { get; set; } = true;
        public bool UseIndicatorForSelection { get; set; } = true;
        public GridMultiSelectMode MultiSelectMode { get; set; }
        public int CheckBoxSelectorColumnWidth { get; set; }
        public DefaultBoolean ShowCheckBoxSelectorInColumnHeader { get; set; }
    }

    public class GridOptionsDetail
    {
        public bool AllowZoomDetail { get; set; } = true;
        public Grid.DetailMode DetailMode { get; set; }
        public bool SmartDetailHeight { get; set; }
        public Grid.DetailExpandButtonMode SmartDetailExpandButtonMode { get; set; }
        public bool EnableDetailToolTip { get; set; }
        public bool EnableMasterViewMode { get; set; } = true;
        public bool ShowDetailTabs { get; set; } = true;
    }

    public class ColumnViewOptionsFind
    {
        public bool AlwaysVisible { get; set; }
        public bool AllowFindPanel { get; set; } = true;
        public bool ShowCloseButton { get; set; } = true;
        public bool ShowFindButton { get; set; } = true;
        public bool ShowClearButton { get; set; } = true;
        public FindMode FindMode { get; set; }
    }
    public enum FindMode { Default = 0, Always, FindClick }

    public class ViewAppearances
    {
        public AppearanceObject Row { get; } = new AppearanceObject();
        public AppearanceObject OddRow { get; } = new AppearanceObject();
        public AppearanceObject FocusedRow { get; } = new AppearanceObject();
        public AppearanceObject FocusedCell { get; } = new AppearanceObject();
        public AppearanceObject SelectedRow { get; } = new AppearanceObject();
        public AppearanceObject HeaderPanel { get; } = new AppearanceObject();
        public AppearanceObject Empty { get; } = new AppearanceObject();
        public AppearanceObject GroupRow { get; } = new AppearanceObject();
        public AppearanceObject HideSelectionRow { get; } = new AppearanceObject();
        public AppearanceObject Preview { get; } = new AppearanceObject();
    }

    public class FocusedRowChangedEventArgs : EventArgs
    {
        public FocusedRowChangedEventArgs(int prevFocusedRowHandle, int focusedRowHandle) { PrevFocusedRowHandle = prevFocusedRowHandle; FocusedRowHandle = focusedRowHandle; }
        public int PrevFocusedRowHandle { get; }
        public int FocusedRowHandle { get; }
    }
    public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);

    public class FocusedColumnChangedEventArgs : EventArgs
    {
        public FocusedColumnChangedEventArgs(GridColumn prev, GridColumn focused) { PrevFocusedColumn = prev; FocusedColumn = focused; }
        public GridColumn PrevFocusedColumn { get; }
        public GridColumn FocusedColumn { get; }
    }
    public delegate void FocusedColumnChangedEventHandler(object sender, FocusedColumnChangedEventArgs e);

    public class CellValueChangedEventArgs : EventArgs
    {
        public CellValueChangedEventArgs(int rowHandle, GridColumn column, object value) { RowHandle = rowHandle; Column = column; Value = value; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object Value { get; }
    }
    public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);

    public class CustomColumnDisplayTextEventArgs : EventArgs
    {
        public CustomColumnDisplayTextEventArgs(GridColumn column, object value, string displayText, int listSourceRowIndex, int rowHandle)
        { Column = column; Value = value; DisplayText = displayText; ListSourceRowIndex = listSourceRowIndex; GroupRowHandle = rowHandle; }
        public GridColumn Column { get; }
        public object Value { get; }
        public string DisplayText { get; set; }
        public int ListSourceRowIndex { get; }
        public int GroupRowHandle { get; }
    }
    public delegate void CustomColumnDisplayTextEventHandler(object sender, CustomColumnDisplayTextEventArgs e);

    public class CustomColumnSortEventArgs : EventArgs
    {
        public CustomColumnSortEventArgs(GridColumn column, object value1, object value2, int listSourceRowIndex1, int listSourceRowIndex2, ColumnSortOrder sortOrder, object row1, object row2)
        { Column = column; Value1 = value1; Value2 = value2; ListSourceRowIndex1 = listSourceRowIndex1; ListSourceRowIndex2 = listSourceRowIndex2; SortOrder = sortOrder; RowObject1 = row1; RowObject2 = row2; }
        public GridColumn Column { get; }
        public object Value1 { get; }
        public object Value2 { get; }
        public int ListSourceRowIndex1 { get; }
        public int ListSourceRowIndex2 { get; }
        public ColumnSortOrder SortOrder { get; }
        public object RowObject1 { get; }
        public object RowObject2 { get; }
        public int Result { get; set; }
        public bool Handled { get; set; }
    }
    public delegate void CustomColumnSortEventHandler(object sender, CustomColumnSortEventArgs e);

    public class RowFilterEventArgs : EventArgs
    {
        public RowFilterEventArgs(int listSourceRow) { ListSourceRow = listSourceRow; }
        public int ListSourceRow { get; }
        public bool Visible { get; set; }
        public bool Handled { get; set; }
    }
    public delegate void RowFilterEventHandler(object sender, RowFilterEventArgs e);

    public class CustomColumnDataEventArgs : EventArgs
    {
        public CustomColumnDataEventArgs(GridColumn column, int listSourceRowIndex, object value, bool isGetData, object row)
        { Column = column; ListSourceRowIndex = listSourceRowIndex; Value = value; IsGetData = isGetData; Row = row; }
        public GridColumn Column { get; }
        public int ListSourceRowIndex { get; }
        public object Value { get; set; }
        public bool IsGetData { get; }
        public object Row { get; }
    }
    public delegate void CustomColumnDataEventHandler(object sender, CustomColumnDataEventArgs e);


    public class FilterControlEventArgs : EventArgs
    {
        public FilterControlEventArgs(Control filterControl) { FilterControl = filterControl; }
        public Control FilterControl { get; }
    }
    public delegate void FilterControlEventHandler(object sender, FilterControlEventArgs e);

    /// <summary>Arguments for painting a cell; DefaultDraw paints the display text with the appearance.</summary>
    public class RowCellCustomDrawEventArgs : EventArgs
    {
        public RowCellCustomDrawEventArgs(GraphicsCache cache, Rectangle bounds, AppearanceObject appearance, int rowHandle, GridColumn column, object cellValue, string displayText)
        { Cache = cache; Bounds = bounds; Appearance = appearance; RowHandle = rowHandle; Column = column; CellValue = cellValue; DisplayText = displayText; }
        public GraphicsCache Cache { get; }
        public Graphics Graphics => Cache.Graphics;
        public Rectangle Bounds { get; }
        public AppearanceObject Appearance { get; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object CellValue { get; }
        public string DisplayText { get; set; }
        public bool Handled { get; set; }
        internal Action DefaultPainter;
        public void DefaultDraw() { if (Handled) return; DefaultPainter?.Invoke(); Handled = true; }
    }
    public delegate void RowCellCustomDrawEventHandler(object sender, RowCellCustomDrawEventArgs e);

    public class RowObjectCustomDrawEventArgs : EventArgs
    {
        public RowObjectCustomDrawEventArgs(GraphicsCache cache, int rowHandle, Rectangle bounds, AppearanceObject appearance)
        { Cache = cache; RowHandle = rowHandle; Bounds = bounds; Appearance = appearance; }
        public GraphicsCache Cache { get; }
        public Graphics Graphics => Cache.Graphics;
        public int RowHandle { get; }
        public Rectangle Bounds { get; }
        public AppearanceObject Appearance { get; }
        public bool Handled { get; set; }
    }
    public delegate void RowObjectCustomDrawEventHandler(object sender, RowObjectCustomDrawEventArgs e);
}

namespace DevExpress.XtraGrid.Views.Grid
{
    using DevExpress.XtraGrid.Views.Base;

    public class InitNewRowEventArgs : EventArgs
    {
        public InitNewRowEventArgs(int rowHandle) { RowHandle = rowHandle; }
        public int RowHandle { get; }
    }
    public delegate void InitNewRowEventHandler(object sender, InitNewRowEventArgs e);

    public enum DrawFocusRectStyle { None = 0, CellFocus, RowFocus, RowFullFocus }
    public enum EditFormModifiedAction { Default = 0, Save, Cancel, Nothing, Show }
    public enum DetailMode { Default = 0, Classic, Embedded, Inline }
    public enum DetailExpandButtonMode { Default = 0, AlwaysEnabled, CheckDefaultDetail, CheckAllDetails }
    public enum GridBestFitMode { Default = 0, Fast, Full }
    /// <summary>Settings of the edit form; the grid edits its rows in place, so only the action on a modified row is kept.</summary>
    public class GridOptionsEditForm { public EditFormModifiedAction ActionOnModifiedRowChange { get; set; } public int PopupEditFormWidth { get; set; } = 500; }
    public enum NewItemRowPosition { None = 0, Top, Bottom }
    public enum GridMultiSelectMode { RowSelect = 0, CellSelect, CheckBoxRowSelect }
    public enum GridMenuType { User = 0, Summary, Column, Group, Row }
    public enum GroupFooterShowMode { Hidden = 0, VisibleIfExpanded, VisibleAlways }

    public class GridOptionsFilter
    {
        public bool AllowColumnMRUFilterList { get; set; } = true;
        public bool AllowFilterIncrementalSearch { get; set; } = true;
        public bool AllowMRUFilterList { get; set; } = true;
        public DefaultBoolean AllowMultiSelectInCheckedFilterPopup { get; set; }
        public bool FilterEditorUseMenuForOperandsAndOperators { get; set; } = true;
        public DefaultBoolean AllowAutoFilterConditionChange { get; set; }
        public bool AllowFilterEditor { get; set; } = true;
    }

    public class OptionsColumnLayout
    {
        public bool AddNewColumns { get; set; } = true;
        public bool RemoveOldColumns { get; set; } = true;
    }

    public class OptionsLayoutGrid
    {
        public bool StoreAppearance { get; set; }
        /// <summary>The version written with a saved layout; restoring a layout of another version raises LayoutUpgrade.</summary>
        public string LayoutVersion { get; set; } = "";
        public OptionsColumnLayout Columns { get; } = new OptionsColumnLayout();
    }

    public class GridOptionsClipboard
    {
        public DevExpress.Export.PasteMode PasteMode { get; set; }
    }

    public class GridOptionsView
    {
        public DefaultBoolean ColumnHeaderAutoHeight { get; set; }
        public GridBestFitMode BestFitMode { get; set; }
        public DevExpress.XtraGrid.Views.Base.GridAnimationType AnimationType { get; set; }
        /// <summary>How many rows BestFitColumns measures (-1: all).</summary>
        public int BestFitMaxRowCount { get; set; } = -1;
        public bool ShowIndicator { get; set; } = true;
        public ShowFilterPanelMode ShowFilterPanelMode { get; set; }
        public bool ShowGroupPanel { get; set; } = true;
        public bool ShowGroupExpandCollapseButtons { get; set; } = true;
        public bool ShowGroupedColumns { get; set; }
        public bool ShowDetailButtons { get; set; } = true;
        public bool ShowColumnHeaders { get; set; } = true;
        public bool ShowFooter { get; set; }
        public bool ShowPreview { get; set; }
        public bool RowAutoHeight { get; set; }
        public bool ColumnAutoWidth { get; set; } = true;
        public bool EnableAppearanceOddRow { get; set; }
        public bool EnableAppearanceEvenRow { get; set; }
        public DefaultBoolean ShowVerticalLines { get; set; }
        public NewItemRowPosition NewItemRowPosition { get; set; }
        public GroupFooterShowMode GroupFooterShowMode { get; set; }
    }

    public class GridOptionsCustomization
    {
        public DefaultBoolean AllowMergedGrouping { get; set; }
        public bool AllowRowSizing { get; set; }
        public bool CustomizationFormSearchBoxVisible { get; set; }
        public bool AllowGroup { get; set; } = true;
        public bool AllowColumnMoving { get; set; } = true;
        public bool AllowColumnResizing { get; set; } = true;
        public bool AllowQuickHideColumns { get; set; } = true;
        public bool AllowSort { get; set; } = true;
        public bool AllowFilter { get; set; } = true;
        public DevExpress.Utils.Controls.SnapMode CustomizationFormSnapMode { get; set; }
    }

    public class GridOptionsMenu
    {
        public bool ShowGroupSortSummaryItems { get; set; } = true;
        public bool ShowAutoFilterRowItem { get; set; } = true;
        public bool EnableColumnMenu { get; set; } = true;
        public bool EnableFooterMenu { get; set; } = true;
        public bool EnableGroupPanelMenu { get; set; } = true;
    }

    /// <summary>The table view of a grid.</summary>
    public partial class GridView : ColumnView
    {
        public GridOptionsEditForm OptionsEditForm { get; } = new GridOptionsEditForm();
        GridControl hooked;
        int rowHeight = -1;
        public GridView() { }
        public GridView(GridControl grid) : base(grid) { }
        public GridOptionsView OptionsView { get; } = new GridOptionsView();
        public GridOptionsDetail OptionsDetail { get; } = new GridOptionsDetail();
        public GridOptionsCustomization OptionsCustomization { get; } = new GridOptionsCustomization();
        public GridOptionsMenu OptionsMenu { get; } = new GridOptionsMenu();
        public GridOptionsFilter OptionsFilter { get; } = new GridOptionsFilter();
        public OptionsLayoutGrid OptionsLayout { get; } = new OptionsLayoutGrid();
        public GridOptionsClipboard OptionsClipboard { get; } = new GridOptionsClipboard();
        GridColumn autoFill;
        /// <summary>The column that takes the width the other columns leave.</summary>
        public GridColumn AutoFillColumn { get => autoFill; set { autoFill = value; LayoutChanged(); } }
        public DrawFocusRectStyle FocusRectStyle { get; set; }
        public int RowHeight { get => rowHeight; set { rowHeight = value; if (GridControl != null && value > 0) GridControl.Grid.RowTemplate.Height = value; } }
        public int DetailHeight { get; set; } = 350;
        public int FixedLineWidth { get; set; } = 2;
        public Form CustomizationForm { get; private set; }
        internal override bool NewItemRowShown => OptionsView.NewItemRowPosition != NewItemRowPosition.None && Editable && OptionsBehavior.AllowAddRows != DefaultBoolean.False && list is IBindingList b && b.AllowNew;
        public event RowClickEventHandler RowClick;
        public event RowCellClickEventHandler RowCellClick;
        public event RowStyleEventHandler RowStyle;
        public event RowCellStyleEventHandler RowCellStyle;
        public event ColumnHeaderCustomDrawEventHandler CustomDrawColumnHeader;
        public event RowObjectCustomDrawEventHandler CustomDrawRowPreview;
        public event RowHeightEventHandler CalcRowHeight;
        public event RowHeightEventHandler MeasurePreviewHeight;
        public event CalcPreviewTextEventHandler CalcPreviewText;
        public event EventHandler EndGrouping;
        public event EventHandler ColumnPositionChanged;
        public event DevExpress.XtraGrid.Views.Base.ColumnEventHandler ColumnWidthChanged;
        public event PopupMenuShowingEventHandler PopupMenuShowing;
        public event CustomRowCellEditEventHandler CustomRowCellEdit;
        /// <summary>Raised for each row indicator cell (the row header) being painted.</summary>
        public event RowIndicatorCustomDrawEventHandler CustomDrawRowIndicator;
        public GridOptionsNavigation OptionsNavigation => optionsNavigation ?? (optionsNavigation = new GridOptionsNavigation { View = this });
        GridOptionsNavigation optionsNavigation;
        int indicatorWidth = -1;
        public int IndicatorWidth { get => indicatorWidth; set { indicatorWidth = value; if (GridControl != null && value > 0) GridControl.Grid.RowHeadersWidth = Math.Max(4, value); } }
        int columnPanelRowHeight = -1;
        public int ColumnPanelRowHeight { get => columnPanelRowHeight; set { columnPanelRowHeight = value; if (GridControl != null && value > 0) GridControl.Grid.ColumnHeadersHeight = Math.Max(4, value); } }
        public XtraEditors.Controls.BorderStyles BorderStyle { get; set; }
        /// <summary>Edits the focused row: the edit form of this view is the row itself, put in edit mode at its first editable cell.</summary>
        public void ShowEditForm()
        {
            if (GridControl == null || !IsValidRowHandle(FocusedRowHandle) || !Editable) return;
            var g = GridControl.Grid;
            var col = g.Columns.Cast<DataGridViewColumn>().FirstOrDefault(c => !c.ReadOnly && c.Visible);
            if (col == null) return;
            g.CurrentCell = g.Rows[GridRowOf(FocusedRowHandle)].Cells[col.Index];
            ShowEditor();
        }
        /// <summary>Raised for each footer cell the view draws (this view draws no footer).</summary>
        public event FooterCellCustomDrawEventHandler CustomDrawFooterCell;
        /// <summary>The editor CustomRowCellEdit chose for the cell being edited.</summary>
        public XtraEditors.Repository.RepositoryItem ActiveCellEdit { get; private set; }
        public event EventHandler ShowCustomizationForm;
        public event EventHandler HideCustomizationForm;
        public event ShowingPopupEditFormEventHandler ShowingPopupEditForm;

        public bool IsFindPanelVisible => IsFindPanelVisibleCore || OptionsFind.AlwaysVisible;
        public Rectangle ViewRect => GridControl == null ? Rectangle.Empty : GridControl.ClientRectangle;
        /// <summary>
        /// This returns the selected row handles as integers, not cells. DevExpress returns an
        /// array of GridCell objects, which pair a row handle with a column, one for each selected
        /// cell.
        /// </summary>
        public int[] GetSelectedCells() => GetSelectedRows();

        /// <summary>Which part of the grid lies at a point in grid client coordinates.</summary>
        public GridHitInfo CalcHitInfo(Point pt)
        {
            var hi = new GridHitInfo { HitPoint = pt };
            var g = GridControl?.Grid;
            if (g == null) return hi;
            var h = g.HitTest(pt.X, pt.Y);
            if (h.ColumnIndex >= 0 && h.ColumnIndex < g.Columns.Count) hi.Column = g.Columns[h.ColumnIndex].Tag as GridColumn;
            // Only RowCell, Column, RowIndicator and EmptyRow are ever reported. Every other area
            // of the grid, such as column edges, the group panel, the filter panel or the footer,
            // falls into EmptyRow. DevExpress reports those areas by their own GridHitTest values.
            switch (h.Type)
            {
                case DataGridViewHitTestType.Cell: hi.HitTest = GridHitTest.RowCell; hi.RowHandle = HandleOfGridRow(h.RowIndex); break;
                case DataGridViewHitTestType.ColumnHeader: hi.HitTest = GridHitTest.Column; break;
                case DataGridViewHitTestType.RowHeader: hi.HitTest = GridHitTest.RowIndicator; hi.RowHandle = HandleOfGridRow(h.RowIndex); break;
                default: hi.HitTest = GridHitTest.EmptyRow; break;
            }
            return hi;
        }
        public GridHitInfo CalcHitInfo(int x, int y) => CalcHitInfo(new Point(x, y));
        public GridViewInfo GetViewInfo() => new GridViewInfo(this);

        internal override void AttachTo(GridControl grid)
        {
            if (hooked != grid) Hook(grid);
            base.AttachTo(grid);
        }
        internal override bool GroupedColumnsShown => OptionsView.ShowGroupedColumns;
        internal override void ApplyOptions(DataGridView g)
        {
            base.ApplyOptions(g);
            g.RowHeadersVisible = OptionsView.ShowIndicator;
            g.ColumnHeadersVisible = OptionsView.ShowColumnHeaders;
            g.AllowUserToOrderColumns = OptionsCustomization.AllowColumnMoving;
            g.AllowUserToResizeColumns = OptionsCustomization.AllowColumnResizing;
            g.AutoSizeColumnsMode = OptionsView.ColumnAutoWidth ? DataGridViewAutoSizeColumnsMode.Fill : DataGridViewAutoSizeColumnsMode.None;
            g.CellBorderStyle = OptionsView.ShowVerticalLines == DefaultBoolean.False ? DataGridViewCellBorderStyle.SingleHorizontal : DataGridViewCellBorderStyle.Single;
            if (rowHeight > 0) g.RowTemplate.Height = rowHeight;
            if (indicatorWidth > 0) g.RowHeadersWidth = Math.Max(4, indicatorWidth);
            if (columnPanelRowHeight > 0) { g.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing; g.ColumnHeadersHeight = Math.Max(4, columnPanelRowHeight); }
            if (autoFill != null && !OptionsView.ColumnAutoWidth)
                foreach (DataGridViewColumn dc in g.Columns) dc.AutoSizeMode = dc.Tag == autoFill ? DataGridViewAutoSizeColumnMode.Fill : DataGridViewAutoSizeColumnMode.NotSet;
            g.AlternatingRowsDefaultCellStyle.BackColor = OptionsView.EnableAppearanceOddRow && Appearance.OddRow.Options.UseBackColor ? Appearance.OddRow.BackColor : Color.Empty;
        }
        void Hook(GridControl grid)
        {
            hooked = grid;
            var g = grid.Grid;
            g.CellValueNeeded += (s, e) =>
            {
                if (e.RowIndex >= RowCount || !(g.Columns[e.ColumnIndex].Tag is GridColumn c)) return;
                int h = HandleOfGridRow(e.RowIndex);
                e.Value = g.Columns[e.ColumnIndex] is DataGridViewCheckBoxColumn ? ToBool(GetRowCellValue(h, c)) : (object)GetRowCellDisplayText(h, c);
            };
            g.CellValuePushed += (s, e) =>
            {
                if (e.RowIndex >= RowCount || !(g.Columns[e.ColumnIndex].Tag is GridColumn c)) return;
                object v = e.Value;
                var t = c.ColumnType;
                if (c.ColumnEdit is RepositoryItemLookUpEdit lk && v is string typed) v = lk.ParseDisplayText(typed);
                if (v is string str && t != typeof(string) && t != typeof(object)) { try { v = str.Length == 0 ? null : Convert.ChangeType(str, t, CultureInfo.CurrentCulture); } catch { return; } }
                if (!RaiseValidatingEditor(ref v)) return;
                int h = HandleOfGridRow(e.RowIndex);
                if (h == GridControl.NewItemRowHandle && newRow == null) AddNewRow();
                // a lookup cell's value is picked as from its drop-down: the column editor's CloseUp (which may change or refuse it)
                if (c.ColumnEdit is RepositoryItemLookUpEdit cl) { var cu = new DevExpress.XtraEditors.Controls.CloseUpEventArgs(v); cl.RaiseCloseUp(ActiveEditor ?? this, cu); if (!cu.AcceptValue) return; v = cu.Value; }
                pushing = true; // the editor's value is being posted: a PostEditor from a handler has nothing more to post
                try { SetRowCellValue(h, c, v); } finally { pushing = false; }
            };
            g.RowValidating += (s, e) => { if (IsValidRowHandle(HandleOfGridRow(e.RowIndex)) && !syncing && !RaiseLeavingRow(HandleOfGridRow(e.RowIndex))) e.Cancel = true; };
            g.CellBeginEdit += (s, e) =>
            {
                if (IsGroupRow(HandleOfGridRow(e.RowIndex))) { e.Cancel = true; return; }
                if (CustomRowCellEdit == null || e.RowIndex >= ShownCount || !(g.Columns[e.ColumnIndex].Tag is GridColumn c)) return;
                var a = new CustomRowCellEditEventArgs(HandleOfGridRow(e.RowIndex), c, c.ColumnEdit);
                CustomRowCellEdit(this, a);
                ActiveCellEdit = a.RepositoryItem;
            };
            // a click on a check box cell changes its check editor's value at once, as the suite's editor does: the column editor's
            // CheckedChanged (a check editor's) and EditValueChanged, while the row still holds the old value
            g.CellContentClick += (s, e) =>
            {
                if (e.RowIndex < 0 || e.ColumnIndex < 0 || !(g.Columns[e.ColumnIndex] is DataGridViewCheckBoxColumn) || !(g.Columns[e.ColumnIndex].Tag is GridColumn c) || c.ColumnEdit == null || !g.IsCurrentCellInEditMode) return;
                (c.ColumnEdit as RepositoryItemCheckEdit)?.RaiseCheckedChanged(g);
                c.ColumnEdit.RaiseEditValueChanged(g, EventArgs.Empty);
            };
            g.CurrentCellDirtyStateChanged += (s, e) =>
            {
                if (!g.IsCurrentCellDirty || g.CurrentCell == null || !(g.Columns[g.CurrentCell.ColumnIndex].Tag is GridColumn c)) return;
                object nv = g.CurrentCell.EditedFormattedValue;
                RaiseCellValueChanging(HandleOfGridRow(g.CurrentCell.RowIndex), c, nv);
                if (g.CurrentCell is DataGridViewCheckBoxCell) g.CommitEdit(DataGridViewDataErrorContexts.Commit);
            };
            // as in the suite, only a user's click or key moves the focused row: the grid's own move to row 0 when its window
            // is made or rebound (after these events) is undone, once done, to the row and selection the program set
            bool rebinding = false;
            EventHandler rebound = (s, e) => { if (!g.IsHandleCreated) return; rebinding = true; g.BeginInvoke((Action)(() => { rebinding = false; if (!g.IsDisposed) ShowFocus(); })); };
            g.HandleCreated += rebound; g.BindingContextChanged += rebound;
            g.CurrentCellChanged += (s, e) =>
            {
                if (g.CurrentCell == null || rebinding) return;
                FocusedColumn = g.Columns[g.CurrentCell.ColumnIndex].Tag as GridColumn;
                UserFocus(g.CurrentCell.RowIndex);
            };
            g.SelectionChanged += (s, e) => { if (!rebinding) UserSelection(g.SelectedRows.Cast<DataGridViewRow>().Select(r => HandleOfGridRow(r.Index))); };
            g.CellMouseClick += (s, e) =>
            {
                if (e.RowIndex < 0) return;
                var c = e.ColumnIndex >= 0 ? g.Columns[e.ColumnIndex].Tag as GridColumn : null;
                int h = HandleOfGridRow(e.RowIndex);
                // as in the suite, a click that opens a cell's editor goes to the editor (an editable check box cell
                // toggles itself and posts its value); RowCellClick comes only for cells the click doesn't edit
                bool edited = e.ColumnIndex >= 0 && g.Columns[e.ColumnIndex] is DataGridViewCheckBoxColumn && !IsGroupRow(h) && !g.ReadOnly && !g.Columns[e.ColumnIndex].ReadOnly;
                if (!edited) RowCellClick?.Invoke(this, new RowCellClickEventArgs(new DXMouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta), h, c, c == null ? null : GetRowCellValue(h, c)));
                RowClick?.Invoke(this, new RowClickEventArgs(new DXMouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta), h) { HitInfo = CalcHitInfo(g.PointToClient(Cursor.Position)) });
            };
            g.CellMouseDoubleClick += (s, e) => { if (e.RowIndex >= 0) ToggleGroup(HandleOfGridRow(e.RowIndex)); };
            g.RowPostPaint += (s, e) => { if (IsGroupRow(HandleOfGridRow(e.RowIndex))) PaintGroupRow(e, HandleOfGridRow(e.RowIndex)); };
            g.ColumnHeaderMouseClick += (s, e) =>
            {
                if (e.Button != MouseButtons.Left || !(g.Columns[e.ColumnIndex].Tag is GridColumn c)) return;
                if (!OptionsCustomization.AllowSort || c.OptionsColumn.AllowSort == DefaultBoolean.False) return;
                var order = c.SortOrder == ColumnSortOrder.Ascending ? ColumnSortOrder.Descending : ColumnSortOrder.Ascending;
                BeginUpdate();
                // A header click always leaves the clicked column as the only sorted column. In
                // DevExpress, a Shift+click adds the column to the sorting that is already set,
                // without clearing it.
                foreach (GridColumn o in Columns) if (o != c) o.SortOrder = ColumnSortOrder.None;
                EndUpdate();
                c.SortOrder = order;
            };
            // as the suite's grid, a click takes the keyboard focus (Mono's grid doesn't when it lost it to another control)
            g.MouseDown += (s, e) => { if (!g.Focused) g.Focus(); RaiseMouseDown(e); grid.RaiseMouse(e, true); };
            g.MouseUp += (s, e) => { RaiseMouseUp(e); grid.RaiseMouse(e, false); };
            g.MouseMove += (s, e) => RaiseMouseMove(e);
            g.Click += (s, e) => RaiseClick(e);
            g.DoubleClick += (s, e) => RaiseDoubleClick(e);
            g.KeyDown += (s, e) => RaiseKeyDown(e);
            g.KeyUp += (s, e) => RaiseKeyUp(e);
            ApplyTabKey();
            g.KeyPress += (s, e) => RaiseKeyPress(e);
            g.GotFocus += (s, e) => RaiseFocus(true);
            g.LostFocus += (s, e) => RaiseFocus(false);
            // a row typed into the new item row is entered when the focus leaves the grid (Tab past its last cell, a button)
            g.Leave += (s, e) => { if (newRow != null && FocusedRowHandle == GridControl.NewItemRowHandle) UpdateCurrentRow(); };
            g.Scroll += (s, e) =>
            {
                if (e.ScrollOrientation != ScrollOrientation.VerticalScroll) return;
                RaiseTopRowChanged();
                if (g.RowCount > 0 && g.Rows[g.RowCount - 1].Displayed) LoadMoreRows();
            };
            g.ColumnWidthChanged += (s, e) =>
            {
                if (syncing || !(e.Column.Tag is GridColumn c)) return;
                syncing = true; try { c.Width = e.Column.Width; } finally { syncing = false; }
                ColumnWidthChanged?.Invoke(this, new DevExpress.XtraGrid.Views.Base.ColumnEventArgs(c));
            };
            g.ColumnDisplayIndexChanged += (s, e) =>
            {
                if (syncing || !(e.Column.Tag is GridColumn c)) return;
                syncing = true;
                try { foreach (DataGridViewColumn dc in g.Columns) if (dc.Tag is GridColumn gc) gc.VisibleIndex = dc.DisplayIndex; } finally { syncing = false; }
                ColumnPositionChanged?.Invoke(this, EventArgs.Empty);
            };
            g.RowPrePaint += (s, e) =>
            {
                int h = HandleOfGridRow(e.RowIndex);
                if (RowStyle == null || !IsValidRowHandle(h)) return;
                var a = new AppearanceObject { BackColor = g.DefaultCellStyle.BackColor, ForeColor = g.DefaultCellStyle.ForeColor, Font = g.Font };
                var rs = new RowStyleEventArgs(h, a, IsRowSelected(h) ? GridRowCellState.Selected : GridRowCellState.Default);
                RowStyle(this, rs);
                var st = g.Rows[e.RowIndex].DefaultCellStyle;
                if (a.Options.UseBackColor || !a.BackColor.IsEmpty) st.BackColor = a.BackColor;
                if (!a.ForeColor.IsEmpty) st.ForeColor = a.ForeColor;
                if (a.Options.UseFont) st.Font = a.Font;
                // a second colour: the cells' background is the gradient from BackColor to BackColor2 (GradientMode)
                if (a.BackColor2.IsEmpty) return;
                using (var b = new System.Drawing.Drawing2D.LinearGradientBrush(e.RowBounds, a.BackColor, a.BackColor2, a.GradientMode)) e.Graphics.FillRectangle(b, e.RowBounds);
                e.PaintParts &= ~DataGridViewPaintParts.Background;
            };
            g.CellPainting += (s, e) =>
            {
                int h = e.RowIndex < 0 ? GridControl.InvalidRowHandle : HandleOfGridRow(e.RowIndex);
                if (IsGroupRow(h)) { using (var b = new SolidBrush(SystemColors.Control)) e.Graphics.FillRectangle(b, e.CellBounds); e.Handled = true; return; }
                if (e.ColumnIndex < 0 && IsValidRowHandle(h) && CustomDrawRowIndicator != null)
                {
                    var ia = new RowIndicatorCustomDrawEventArgs(new GraphicsCache(e.Graphics), e.CellBounds,
                        new AppearanceObject { BackColor = e.CellStyle.BackColor, ForeColor = e.CellStyle.ForeColor, Font = e.CellStyle.Font }, h);
                    ia.Info.DisplayText = (e.RowIndex + 1).ToString(CultureInfo.CurrentCulture);
                    CustomDrawRowIndicator(this, ia);
                    e.Handled = ia.Handled;
                    return;
                }
                if (e.RowIndex < 0)
                {
                    if (e.ColumnIndex < 0 || CustomDrawColumnHeader == null) return;
                    var ha = new ColumnHeaderCustomDrawEventArgs(new GraphicsCache(e.Graphics), g.Columns[e.ColumnIndex].Tag as GridColumn, e.CellBounds);
                    var ev = e;
                    ha.DefaultPainter = () => ev.Paint(ev.CellBounds, DataGridViewPaintParts.All);
                    CustomDrawColumnHeader(this, ha);
                    e.Handled = ha.Handled;
                    return;
                }
                if (e.ColumnIndex < 0 || !IsValidRowHandle(h) || !(g.Columns[e.ColumnIndex].Tag is GridColumn col)) return;
                var app = new AppearanceObject { BackColor = e.CellStyle.BackColor, ForeColor = e.CellStyle.ForeColor, Font = e.CellStyle.Font };
                var cs = new RowCellStyleEventArgs(h, col, app);
                ApplyFormatRules(h, col, app);
                RowCellStyle?.Invoke(this, cs);
                e.CellStyle.BackColor = app.BackColor; e.CellStyle.ForeColor = app.ForeColor;
                if (app.Font != null) e.CellStyle.Font = app.Font;
                var args = new RowCellCustomDrawEventArgs(new GraphicsCache(e.Graphics), e.CellBounds, app, h, col, GetRowCellValue(h, col), Convert.ToString(e.FormattedValue));
                var pe = e;
                args.DefaultPainter = () => pe.Paint(pe.CellBounds, pe.PaintParts);
                if (RaiseCustomDrawCell(args)) e.Handled = true;
            };
            g.RowHeightInfoNeeded += (s, e) =>
            {
                if (CalcRowHeight == null || !IsValidRowHandle(HandleOfGridRow(e.RowIndex))) return;
                var a = new RowHeightEventArgs(HandleOfGridRow(e.RowIndex), e.Height);
                CalcRowHeight(this, a);
                e.Height = Math.Max(a.RowHeight, 2);
            };
            g.MouseUp += (s, e) =>
            {
                if (e.Button != MouseButtons.Right || PopupMenuShowing == null) return;
                var hi = CalcHitInfo(e.Location);
                var menu = new Utils.Menu.DXPopupMenu();
                var pa = new PopupMenuShowingEventArgs(hi.InColumn ? GridMenuType.Column : hi.InRow ? GridMenuType.Row : GridMenuType.User, menu, e.Location, hi);
                PopupMenuShowing(this, pa);
                if (pa.Allow && menu.Items.Count > 0) menu.ShowPopup(g, e.Location);
            };
        }
        static bool ToBool(object v) { try { return v != null && !(v is DBNull) && Convert.ToBoolean(v); } catch { return false; } }
        internal void RaiseEndGrouping() => EndGrouping?.Invoke(this, EventArgs.Empty);
        internal void RaisePreview(int rowHandle, ref string text)
        {
            var e = new CalcPreviewTextEventArgs(rowHandle, GetDataSourceRowIndex(rowHandle), text);
            CalcPreviewText?.Invoke(this, e);
            text = e.PreviewText;
        }
    }

    public enum GridRowCellState { Default = 0, Focused = 1, Selected = 2, FocusedAndGridFocused = 4 }

    public class RowClickEventArgs : DXMouseEventArgs
    {
        public RowClickEventArgs(DXMouseEventArgs me, int rowHandle) : base(me.Button, me.Clicks, me.X, me.Y, me.Delta) { RowHandle = rowHandle; }
        public int RowHandle { get; }
        public GridHitInfo HitInfo { get; set; }
    }
    public delegate void RowClickEventHandler(object sender, RowClickEventArgs e);

    public class RowCellClickEventArgs : DXMouseEventArgs
    {
        public RowCellClickEventArgs(DXMouseEventArgs me, int rowHandle, GridColumn column, object cellValue) : base(me.Button, me.Clicks, me.X, me.Y, me.Delta)
        { RowHandle = rowHandle; Column = column; CellValue = cellValue; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object CellValue { get; }
    }
    public delegate void RowCellClickEventHandler(object sender, RowCellClickEventArgs e);

    public class RowStyleEventArgs : EventArgs
    {
        public RowStyleEventArgs(int rowHandle, AppearanceObject appearance, GridRowCellState state) { RowHandle = rowHandle; Appearance = appearance; State = state; }
        public int RowHandle { get; }
        public AppearanceObject Appearance { get; }
        public GridRowCellState State { get; }
        /// <summary>
        /// The RowPrePaint handler never reads this flag, and the row colours chosen in RowStyle
        /// are applied the same way either way. In DevExpress, HighPriority lets the row's
        /// appearance win over the appearance of selected and focused rows.
        /// </summary>
        public bool HighPriority { get; set; }
    }
    public delegate void RowStyleEventHandler(object sender, RowStyleEventArgs e);

    public class RowCellStyleEventArgs : EventArgs
    {
        public RowCellStyleEventArgs(int rowHandle, GridColumn column, AppearanceObject appearance) { RowHandle = rowHandle; Column = column; Appearance = appearance; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public AppearanceObject Appearance { get; }
        /// <summary>
        /// In this stub this is always Default. DevExpress reports whether the cell is focused or
        /// selected, so RowCellStyle handlers that branch on State always take their Default path
        /// here.
        /// </summary>
        public GridRowCellState State => GridRowCellState.Default;
    }
    public delegate void RowCellStyleEventHandler(object sender, RowCellStyleEventArgs e);

    /// <summary>Arguments for painting a column header; DefaultDraw paints the standard header.</summary>
    public class ColumnHeaderCustomDrawEventArgs : EventArgs
    {
        public ColumnHeaderCustomDrawEventArgs(GraphicsCache cache, GridColumn column, Rectangle bounds) { Cache = cache; Column = column; Bounds = bounds; }
        public GraphicsCache Cache { get; }
        public Graphics Graphics => Cache.Graphics;
        public GridColumn Column { get; }
        public Rectangle Bounds { get; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public bool Handled { get; set; }
        internal Action DefaultPainter;
        public void DefaultDraw() { if (Handled) return; DefaultPainter?.Invoke(); Handled = true; }
    }
    public delegate void ColumnHeaderCustomDrawEventHandler(object sender, ColumnHeaderCustomDrawEventArgs e);

    public class RowHeightEventArgs : EventArgs
    {
        public RowHeightEventArgs(int rowHandle, int rowHeight) { RowHandle = rowHandle; RowHeight = rowHeight; }
        public int RowHandle { get; }
        public int RowHeight { get; set; }
    }
    public delegate void RowHeightEventHandler(object sender, RowHeightEventArgs e);

    public class CalcPreviewTextEventArgs : EventArgs
    {
        public CalcPreviewTextEventArgs(int rowHandle, int dataSourceRowIndex, string previewText) { RowHandle = rowHandle; DataSourceRowIndex = dataSourceRowIndex; PreviewText = previewText; }
        public int RowHandle { get; }
        public int DataSourceRowIndex { get; }
        public string PreviewText { get; set; }
    }
    public delegate void CalcPreviewTextEventHandler(object sender, CalcPreviewTextEventArgs e);

    public class ShowingPopupEditFormEventArgs : CancelEventArgs
    {
        public ShowingPopupEditFormEventArgs(Form editForm, int rowHandle) { EditForm = editForm; RowHandle = rowHandle; }
        public Form EditForm { get; }
        public int RowHandle { get; }
    }
    public delegate void ShowingPopupEditFormEventHandler(object sender, ShowingPopupEditFormEventArgs e);

    public class PopupMenuShowingEventArgs : EventArgs
    {
        public PopupMenuShowingEventArgs(GridMenuType menuType, Utils.Menu.DXPopupMenu menu, Point point, GridHitInfo hitInfo)
        { MenuType = menuType; Menu = menu; Point = point; HitInfo = hitInfo; }
        public GridMenuType MenuType { get; }
        public Utils.Menu.DXPopupMenu Menu { get; }
        public Point Point { get; }
        public GridHitInfo HitInfo { get; }
        public bool Allow { get; set; } = true;
    }
    public delegate void PopupMenuShowingEventHandler(object sender, PopupMenuShowingEventArgs e);
}

namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
{
    public enum GridHitTest { None = 0, Column, ColumnEdge, RowCell, Row, RowIndicator, EmptyRow, GroupPanel, FilterPanel, Footer }

    /// <summary>What lies under a point of a grid view.</summary>
    public class GridHitInfo
    {
        public GridHitTest HitTest { get; set; }
        public Point HitPoint { get; set; }
        public int RowHandle { get; set; } = GridControl.InvalidRowHandle;
        public GridColumn Column { get; set; }
        public bool InRowCell => HitTest == GridHitTest.RowCell;
        public bool InRow => HitTest == GridHitTest.RowCell || HitTest == GridHitTest.Row || HitTest == GridHitTest.RowIndicator;
        public bool InColumn => HitTest == GridHitTest.Column;
        public bool InColumnPanel => HitTest == GridHitTest.Column || HitTest == GridHitTest.ColumnEdge;
        public bool IsValid => HitTest != GridHitTest.None;
    }

    public class GridColumnInfoArgs
    {
        public GridColumn Column { get; set; }
        public Rectangle Bounds { get; set; }
    }

    /// <summary>Layout of a grid view: the header cells with their bounds (an indicator cell first when shown).</summary>
    public partial class GridViewInfo
    {
        public GridViewInfo(GridView view)
        {
            this.view = view;
            var g = view.GridControl?.Grid;
            ColumnsInfo = new List<GridColumnInfoArgs>();
            if (g == null) return;
            int x = 0;
            if (g.RowHeadersVisible) { ColumnsInfo.Add(new GridColumnInfoArgs { Bounds = new Rectangle(0, 0, g.RowHeadersWidth, g.ColumnHeadersHeight) }); x = g.RowHeadersWidth; }
            foreach (DataGridViewColumn c in g.Columns.Cast<DataGridViewColumn>().OrderBy(c => c.DisplayIndex))
            {
                if (!c.Visible) continue;
                ColumnsInfo.Add(new GridColumnInfoArgs { Column = c.Tag as GridColumn, Bounds = new Rectangle(x, 0, c.Width, g.ColumnHeadersHeight) });
                x += c.Width;
            }
            ViewRects = new GridViewRects { Client = g.ClientRectangle };
        }
        public List<GridColumnInfoArgs> ColumnsInfo { get; }
        public GridViewRects ViewRects { get; }
    }
    public class GridViewRects { public Rectangle Client { get; set; } }
}

namespace DevExpress.XtraGrid.Views.Layout
{
    /// <summary>A card-style view; shown as the table view here.</summary>
    public class LayoutView : Grid.GridView
    {
        public LayoutView() { }
        public LayoutView(GridControl grid) : base(grid) { }
    }

    /// <summary>The card template of a layout view: a layout group with header buttons.</summary>
    public class LayoutViewCard : XtraLayout.LayoutControlGroup
    {
        public Utils.GroupElementLocation HeaderButtonsLocation { get; set; }
    }
}

namespace DevExpress.XtraGrid.Menu
{
    /// <summary>The popup menu of a grid view.</summary>
    public class GridViewMenu : Utils.Menu.DXPopupMenu
    {
        public GridViewMenu(Views.Grid.GridView view) { View = view; }
        public Views.Grid.GridView View { get; }
    }
}
