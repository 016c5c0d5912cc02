// Stand-in for the DevExpress WinForms suite: more of DevExpress.XtraGrid's views: where the focused row stands
// (first, last), its value and data source index, column total summaries (a column's Summary, worked out by
// UpdateTotalSummary), a cell's bounds, and Tab moving between cells. Only the members the project's files call.
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace DevExpress.XtraGrid
{
    /// <summary>A total summary of a column, shown in the view's footer.</summary>
    public class GridColumnSummaryItem : GridSummaryItem
    {
        public GridColumnSummaryItem() { }
        public GridColumnSummaryItem(DevExpress.Data.SummaryItemType summaryType, string fieldName, string displayFormat)
        { SummaryType = summaryType; FieldName = fieldName ?? ""; DisplayFormat = displayFormat ?? ""; }
        /// <summary>The value worked out by the last UpdateTotalSummary.</summary>
        public object SummaryValue { get; internal set; }
    }

    public class GridColumnSummaryItemCollection : List<GridColumnSummaryItem>
    {
        public void AddRange(GridSummaryItem[] items) { foreach (var i in items) if (i is GridColumnSummaryItem c) Add(c); }
    }
}

namespace DevExpress.XtraGrid.Columns
{
    public partial class GridColumn
    {
        public GridColumnSummaryItemCollection Summary { get; } = new GridColumnSummaryItemCollection();
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    public partial class ColumnView
    {
        /// <summary>The focused cell's value.</summary>
        public object GetFocusedValue() => FocusedColumn == null ? null : GetFocusedRowCellValue(FocusedColumn);
        public int GetFocusedDataSourceRowIndex() => GetDataSourceRowIndex(FocusedRowHandle);
        public bool IsFirstRow => RowCount > 0 && FocusedRowHandle == 0;
        public bool IsLastRow => RowCount > 0 && FocusedRowHandle == RowCount - 1;
        /// <summary>Every shown row is a visible row here (no groups are collapsed), so the last one is the last row.</summary>
        public bool IsLastVisibleRow => IsLastRow;
        /// <summary>Filters the rows again by the view's filter.</summary>
        public void ApplyColumnsFilter() { if (GridControl != null) Rebuild(false); }
    }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public partial class GridView
    {
        public Rectangle CustomizationFormBounds { get; set; }
        /// <summary>Works out every column's total summaries over the rows shown.</summary>
        public void UpdateTotalSummary()
        {
            foreach (DevExpress.XtraGrid.Columns.GridColumn c in Columns)
                foreach (var item in c.Summary)
                {
                    if (item.FieldName.Length == 0) item.FieldName = c.FieldName;
                    item.SummaryValue = CalcSummary(item);
                }
            GridControl?.Invalidate(true);
        }
        internal void ApplyTabKey() { if (GridControl != null) GridControl.Grid.StandardTab = !OptionsNavigation.UseTabKey; }
    }

    namespace ViewInfo
    {
        public class GridCellInfo
        {
            public int RowHandle { get; internal set; }
            public DevExpress.XtraGrid.Columns.GridColumn Column { get; internal set; }
            public Rectangle Bounds { get; internal set; }
        }

        public partial class GridViewInfo
        {
            GridView view;
            /// <summary>The cell's place in the grid (empty when the row or column is not shown).</summary>
            public GridCellInfo GetGridCellInfo(int rowHandle, DevExpress.XtraGrid.Columns.GridColumn column)
            {
                var info = new GridCellInfo { RowHandle = rowHandle, Column = column };
                var g = view?.GridControl?.Grid;
                var col = g?.Columns.Cast<DataGridViewColumn>().FirstOrDefault(c => c.Tag == column);
                int at = view.GridRowOf(rowHandle);
                if (col != null && at >= 0 && at < g.RowCount) info.Bounds = g.GetCellDisplayRectangle(col.Index, at, false);
                return info;
            }
        }
    }
}
