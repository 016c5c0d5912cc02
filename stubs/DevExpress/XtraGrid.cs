// Stand-in for the DevExpress WinForms suite: DevExpress.XtraGrid (GridControl, GridView, columns, event args,
// hit info). Only the members the project's files call. The view keeps its own list of visible rows
// (filtered by ActiveFilterString and CustomRowFilter, sorted by column sort orders and CustomColumnSort) and
// shows them through a WinForms DataGridView in virtual mode.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;

namespace DevExpress.XtraGrid
{
    public enum ColumnSortMode { Default = 0, Value, DisplayText, Custom }

    /// <summary>The grid control: holds a data source and shows it through its MainView.</summary>
    public class GridControl : Control, ISupportInitialize
    {
        /// <summary>The bar manager whose menus the grid uses (072's print-job grid sets it).</summary>
        public System.ComponentModel.Component MenuManager { get; set; }
        public const int InvalidRowHandle = -2147483648;
        public const int NewItemRowHandle = -2147483647;
        public const int AutoFilterRowHandle = -2147483646;
        internal readonly DataGridView Grid;
        Utils.ToolTipController toolTipController;
        /// <summary>The controller that shows tooltips for the grid's cells (it asks GetActiveObjectInfo).</summary>
        public Utils.ToolTipController ToolTipController { get => toolTipController; set { toolTipController = value; value?.Attach(this, Grid); } }
        BaseView mainView;
        object dataSource; string dataMember = "";
        bool loaded;
        int updateCount;
        public GridControl()
        {
            Grid = new DataGridView
            {
                Dock = DockStyle.Fill, VirtualMode = true, AllowUserToAddRows = false, AllowUserToDeleteRows = false,
                SelectionMode = DataGridViewSelectionMode.FullRowSelect, RowHeadersVisible = false, ReadOnly = true,
                AutoGenerateColumns = false, BackgroundColor = SystemColors.Window, BorderStyle = System.Windows.Forms.BorderStyle.None,
                AllowUserToResizeRows = false
            };
            Controls.Add(Grid);
            Grid.MouseClick += (s, e) => OnClick(new DXMouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta));
            Grid.MouseDoubleClick += (s, e) => OnDoubleClick(new DXMouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta));
            Grid.KeyDown += (s, e) => OnKeyDown(e);
            Grid.KeyUp += (s, e) => OnKeyUp(e);
            Grid.KeyPress += (s, e) => OnKeyPress(e);
            Grid.EditingControlShowing += (s, e) => { e.Control.KeyDown -= RelayEditorKeyDown; e.Control.KeyDown += RelayEditorKeyDown; };
            Size = new Size(400, 200);
        }
        /// <summary>Raised for a key pressed in the cell editor that is open.</summary>
        public event KeyEventHandler EditorKeyDown;
        void RelayEditorKeyDown(object sender, KeyEventArgs e) => EditorKeyDown?.Invoke(this, e);
        /// <summary>Raised once, when the control is first created on screen (or by ForceInitialize).</summary>
        public event EventHandler Load;
        public event EventHandler DataSourceChanged;
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public List<BaseView> ViewCollection { get; } = new List<BaseView>();
        /// <summary>The views the grid holds, its MainView among them.</summary>
        public List<BaseView> Views => ViewCollection;
        /// <summary>The view shown at a point of the grid: its MainView (details open in their own window).</summary>
        public BaseView GetViewAt(Point pt) => ClientRectangle.Contains(pt) ? MainView : null;
        public GridLevelNode LevelTree { get; } = new GridLevelNode();
        /// <summary>Shows the record navigator strip under the rows.</summary>
        public bool UseEmbeddedNavigator
        {
            get => useNavigator;
            set { useNavigator = value; if (value && !Controls.Contains(EmbeddedNavigator)) { Controls.Add(EmbeddedNavigator); EmbeddedNavigator.SendToBack(); } EmbeddedNavigator.Visible = value; }
        }
        bool useNavigator;
        GridControlNavigator embeddedNavigator;
        /// <summary>The record navigator strip of the grid: buttons that move through, add, delete and post rows of the main view.</summary>
        public GridControlNavigator EmbeddedNavigator => embeddedNavigator ?? (embeddedNavigator = new GridControlNavigator(this));
        public LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new LookAndFeel.UserLookAndFeel(null);
        public bool ShowOnlyPredefinedDetails { get; set; }
        public BaseView MainView
        {
            get { if (mainView == null) MainView = CreateDefaultView(); return mainView; }
            set
            {
                if (mainView == value) return;
                if (mainView != null) mainView.Detach();
                mainView = value;
                if (value != null)
                {
                    if (!ViewCollection.Contains(value)) ViewCollection.Add(value);
                    value.AttachTo(this);
                }
            }
        }
        public BaseView DefaultView => MainView;
        /// <summary>
        /// The getter always gives MainView and the setter ignores its value, unlike DevExpress,
        /// where setting FocusedView moves focus to the given view, such as an open detail view.
        /// </summary>
        public BaseView FocusedView { get => MainView; set { } }
        protected virtual BaseView CreateDefaultView() => new GridView();
        /// <summary>Makes a view the one the grid starts with.</summary>
        protected void SetDefaultView(BaseView view) { if (view != null && !ViewCollection.Contains(view)) ViewCollection.Add(view); }
        public bool IsDesignMode => DesignMode || LicenseManager.UsageMode == LicenseUsageMode.Designtime;
        [AttributeProvider(typeof(IListSource))]
        public object DataSource
        {
            get => dataSource;
            set { dataSource = value; OnDataSourceChanged(); }
        }
        public string DataMember { get => dataMember; set { dataMember = value ?? ""; OnDataSourceChanged(); } }
        protected virtual void OnDataSourceChanged()
        {
            mainView?.OnDataSourceChanged();
            DataSourceChanged?.Invoke(this, EventArgs.Empty);
        }
        /// <summary>Re-reads the data source.</summary>
        public void RefreshDataSource() => mainView?.RefreshData();
        public void ForceInitialize() { if (mainView == null) MainView = CreateDefaultView(); RaiseLoad(); }
        void RaiseLoad() { if (loaded) return; loaded = true; Load?.Invoke(this, EventArgs.Empty); }
        protected override void OnCreateControl() { base.OnCreateControl(); RaiseLoad(); }
        public void BeginUpdate() => updateCount++;
        public void EndUpdate() { if (updateCount > 0) updateCount--; if (updateCount == 0) mainView?.LayoutChanged(); }
        public void BeginInit() { }
        public void EndInit() { }
        public void Print() => XtraPrinting.PrintHelper.Print(Grid);
        public void ExportToCsv(string filePath) => (mainView as ColumnView)?.ExportToText(filePath, ",");
        public void ExportToText(string filePath) => (mainView as ColumnView)?.ExportToText(filePath, "\t");
        /// <summary>
        /// This writes comma-separated text to the given path, unlike DevExpress, whose
        /// ExportToXlsx writes an XLSX workbook.
        /// </summary>
        public void ExportToXlsx(string filePath) => ExportToCsv(filePath);
        public void ExportToHtml(string filePath) => (mainView as ColumnView)?.ExportToHtml(filePath);
        internal void RaiseMouse(MouseEventArgs e, bool down) { if (down) OnMouseDown(e); else OnMouseUp(e); }
    }

    public class GridLevelNode
    {
        public GridLevelNodeCollection Nodes { get; } = new GridLevelNodeCollection();
        public string RelationName { get; set; }
        public BaseView LevelTemplate { get; set; }
    }

    public class GridLevelNodeCollection : List<GridLevelNode>
    {
        /// <summary>Shows the rows of the named relation with the given view as its template.</summary>
        public GridLevelNode Add(string relationName, BaseView template)
        {
            var node = new GridLevelNode { RelationName = relationName, LevelTemplate = template };
            Add(node);
            return node;
        }
    }

}

namespace DevExpress.XtraGrid.Columns
{
    public enum FixedStyle { None = 0, Left, Right }

    public class OptionsColumn
    {
        public bool AllowEdit { get; set; } = true;
        public bool ReadOnly { get; set; }
        public DefaultBoolean AllowSort { get; set; }
        public bool AllowMove { get; set; } = true;
        public bool AllowSize { get; set; } = true;
        public bool AllowShowHide { get; set; } = true;
        public bool AllowFocus { get; set; } = true;
        public bool AllowGroup { get; set; } = true;
        public bool ShowCaption { get; set; } = true;
        public bool FixedWidth { get; set; }
        public bool ShowInCustomizationForm { get; set; } = true;
        public bool ShowInExpressionEditor { get; set; } = true;
    }

    public class OptionsColumnFilter
    {
        public bool AllowFilter { get; set; } = true;
        public bool AllowAutoFilter { get; set; } = true;
    }

    /// <summary>A column of a grid view bound to a field of the data source.</summary>
    /// <summary>A filter condition (criteria text) and the text shown for it.</summary>
    public class ColumnFilterInfo
    {
        public ColumnFilterInfo(string filterString, string displayText) { FilterString = filterString ?? ""; DisplayText = displayText ?? ""; }
        public string FilterString { get; }
        public string DisplayText { get; }
    }

    public partial class GridColumn : Component
    {
        string fieldName = "", caption = "";
        bool visible; int visibleIndex = -1, width = 75;
        ColumnSortOrder sortOrder;
        public GridColumn() { }
        internal ColumnView OwnerView { get; set; }
        public ColumnView View => OwnerView;
        void Changed() { OwnerView?.LayoutChanged(); OwnerView?.RaiseColumnChanged(); }
        public string Name { get; set; } = "";
        public string FieldName { get => fieldName; set { fieldName = value ?? ""; Changed(); } }
        public string Caption { get => caption; set { caption = value ?? ""; Changed(); } }
        public string GetCaption() => caption.Length > 0 ? caption : SplitName(fieldName);
        static string SplitName(string s) => System.Text.RegularExpressions.Regex.Replace(s ?? "", "(?<=[a-z])(?=[A-Z])", " ");
        /// <summary>A visible column has a VisibleIndex of 0 or more; hiding sets it to -1.</summary>
        public bool Visible
        {
            get => visible;
            set
            {
                if (visible == value) return;
                visible = value;
                if (value && visibleIndex < 0) visibleIndex = OwnerView == null ? 0 : OwnerView.Columns.Cast<GridColumn>().Count(c => c != this && c.visible);
                if (!value) visibleIndex = -1;
                Changed();
            }
        }
        public int VisibleIndex
        {
            get => visibleIndex;
            set { visibleIndex = value; visible = value >= 0; Changed(); }
        }
        public int Width { get => width; set { width = value; Changed(); } }
        public int MinWidth { get; set; } = 20;
        public int MaxWidth { get; set; }
        public int AbsoluteIndex => OwnerView == null ? -1 : OwnerView.Columns.IndexOf(this);
        /// <summary>The type of the field in the data source (or of the unbound column).</summary>
        public Type ColumnType
        {
            get
            {
                if (UnboundType != UnboundColumnType.Bound)
                    switch (UnboundType)
                    {
                        case UnboundColumnType.Integer: return typeof(int);
                        case UnboundColumnType.Decimal: return typeof(decimal);
                        case UnboundColumnType.DateTime: return typeof(DateTime);
                        case UnboundColumnType.String: return typeof(string);
                        case UnboundColumnType.Boolean: return typeof(bool);
                        default: return typeof(object);
                    }
                return OwnerView?.FieldType(fieldName) ?? typeof(object);
            }
        }
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public RepositoryItem ColumnEdit { get; set; }
        public DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum ShowButtonMode { get; set; }
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();
        public OptionsColumnFilter OptionsFilter { get; } = new OptionsColumnFilter();
        public ColumnSortMode SortMode { get; set; }
        public ColumnSortOrder SortOrder { get => sortOrder; set { if (sortOrder == value) return; sortOrder = value; if (value != ColumnSortOrder.None && SortIndex < 0) SortIndex = 0; if (value == ColumnSortOrder.None) SortIndex = -1; OwnerView?.SortChanged(this); } }
        public int SortIndex { get; set; } = -1;
        public int GroupIndex { get; set; } = -1;
        public bool ReadOnly { get => OptionsColumn.ReadOnly; set => OptionsColumn.ReadOnly = value; }
        public object Tag { get; set; }
        public string ToolTip { get; set; }
        public FixedStyle Fixed { get; set; }
        public UnboundColumnType UnboundType { get; set; }
        public string FilterString { get; set; }
        public AppearanceObject AppearanceCell { get; } = new AppearanceObject();
        public AppearanceObject AppearanceHeader { get; } = new AppearanceObject();
        /// <summary>The width that shows the caption and the widest cell text.</summary>
        public int GetBestWidth() => OwnerView == null ? width : OwnerView.CalcBestWidth(this);
        public void BestFit() => Width = GetBestWidth();
        public override string ToString() => GetCaption();
    }

    /// <summary>The columns of a view, by position or field name.</summary>
    public class GridColumnCollection : CollectionBase, IEnumerable<GridColumn>
    {
        readonly ColumnView view;
        public GridColumnCollection(ColumnView view) { this.view = view; }
        public GridColumn this[int index] => (GridColumn)List[index];
        public GridColumn this[string fieldName] => ColumnByFieldName(fieldName);
        public GridColumn ColumnByFieldName(string fieldName) => this.FirstOrDefault(c => string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase));
        public GridColumn ColumnByName(string name) => this.FirstOrDefault(c => c.Name == name);
        public GridColumn Add() { var c = new GridColumn(); Add(c); return c; }
        public void Add(GridColumn column) => List.Add(column);
        public GridColumn AddField(string fieldName) { var c = new GridColumn { FieldName = fieldName, Name = "col" + fieldName }; Add(c); return c; }
        public GridColumn AddVisible(string fieldName) { var c = AddField(fieldName); c.Visible = true; return c; }
        public GridColumn AddVisible(string fieldName, string caption) { var c = AddVisible(fieldName); c.Caption = caption; return c; }
        public void AddRange(GridColumn[] columns) { foreach (var c in columns) Add(c); }
        public void Remove(GridColumn column) => List.Remove(column);
        public int IndexOf(GridColumn column) => column == null ? -1 : List.IndexOf(column);
        public bool Contains(GridColumn column) => List.Contains(column);
        protected override void OnInsertComplete(int index, object value) { ((GridColumn)value).OwnerView = view; view.LayoutChanged(); }
        protected override void OnRemoveComplete(int index, object value) { ((GridColumn)value).OwnerView = null; view.LayoutChanged(); }
        protected override void OnClearComplete() { view.LayoutChanged(); }
        IEnumerator<GridColumn> IEnumerable<GridColumn>.GetEnumerator() { foreach (GridColumn c in List) yield return c; }
    }
}
