// Stand-in for the DevExpress WinForms suite: summaries of DevExpress.XtraGrid grid views (group summary items and
// custom summaries). Only the members the project's files call: CalcSummary works a summary out over rows, running
// a Custom one through CustomSummaryCalculate (Start, Calculate per row, Finalize) as the suite does.
using System;
using System.Collections.Generic;
using System.Linq;

namespace DevExpress.Data
{
    public enum CustomSummaryProcess { Start, Calculate, Finalize }

    public class CustomSummaryEventArgs : EventArgs
    {
        public object Item { get; internal set; }
        public CustomSummaryProcess SummaryProcess { get; internal set; }
        public object TotalValue { get; set; }
        public object FieldValue { get; internal set; }
        public int RowHandle { get; internal set; }
        public bool IsGroupSummary { get; internal set; }
    }

    public delegate void CustomSummaryEventHandler(object sender, CustomSummaryEventArgs e);
}

namespace DevExpress.XtraGrid
{
    public class GridSummaryItem
    {
        public string FieldName { get; set; } = "";
        public DevExpress.Data.SummaryItemType SummaryType { get; set; } = DevExpress.Data.SummaryItemType.None;
        public string DisplayFormat { get; set; } = "";
        public object Tag { get; set; }
    }

    public class GridGroupSummaryItem : GridSummaryItem
    {
        public Columns.GridColumn ShowInGroupColumnFooter { get; set; }
    }

    public class GridGroupSummaryItemCollection : List<GridGroupSummaryItem> { }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public partial class GridView
    {
        public GridGroupSummaryItemCollection GroupSummary { get; } = new GridGroupSummaryItemCollection();
        public GridDataController DataController => new GridDataController(this);
        /// <summary>Summary values worked out by the last UpdateSummary, by item.</summary>
        public Dictionary<GridSummaryItem, object> SummaryValues { get; } = new Dictionary<GridSummaryItem, object>();
        /// <summary>Works every group summary out again over the rows shown.</summary>
        public void UpdateSummary()
        {
            SummaryValues.Clear();
            foreach (var item in GroupSummary) SummaryValues[item] = CalcSummary(item);
        }
        public void ClearGrouping() { foreach (Columns.GridColumn c in Columns) c.GroupIndex = -1; }
        public event DevExpress.Data.CustomSummaryEventHandler CustomSummaryCalculate;

        /// <summary>The summary's value over the rows (all data rows when none are given).</summary>
        public object CalcSummary(GridSummaryItem item, IEnumerable<int> rowHandles = null)
        {
            var handles = (rowHandles ?? Enumerable.Range(0, DataRowCount)).ToList();
            var group = item is GridGroupSummaryItem;
            if (item.SummaryType == DevExpress.Data.SummaryItemType.Custom)
            {
                var e = new DevExpress.Data.CustomSummaryEventArgs { Item = item, IsGroupSummary = group, SummaryProcess = DevExpress.Data.CustomSummaryProcess.Start };
                CustomSummaryCalculate?.Invoke(this, e);
                foreach (var h in handles)
                {
                    e.SummaryProcess = DevExpress.Data.CustomSummaryProcess.Calculate;
                    e.RowHandle = h;
                    e.FieldValue = GetRowCellValue(h, item.FieldName);
                    CustomSummaryCalculate?.Invoke(this, e);
                }
                e.SummaryProcess = DevExpress.Data.CustomSummaryProcess.Finalize;
                CustomSummaryCalculate?.Invoke(this, e);
                return e.TotalValue;
            }
            var values = handles.Select(h => GetRowCellValue(h, item.FieldName)).Where(v => v != null && !(v is DBNull)).ToList();
            switch (item.SummaryType)
            {
                case DevExpress.Data.SummaryItemType.Count: return values.Count;
                case DevExpress.Data.SummaryItemType.Sum: return values.Sum(v => Convert.ToDecimal(v));
                case DevExpress.Data.SummaryItemType.Average: return values.Count == 0 ? (object)null : values.Average(v => Convert.ToDecimal(v));
                case DevExpress.Data.SummaryItemType.Min: return values.Count == 0 ? null : values.Min(v => Convert.ToDecimal(v));
                case DevExpress.Data.SummaryItemType.Max: return values.Count == 0 ? null : values.Max(v => Convert.ToDecimal(v));
                default: return null;
            }
        }
    }

    /// <summary>The view's rows as the view holds them (filtered and sorted).</summary>
    public class GridDataController
    {
        readonly GridView view;
        internal GridDataController(GridView view) { this.view = view; }
        public System.Collections.IList GetAllFilteredAndSortedRows() =>
            Enumerable.Range(0, view.DataRowCount).Select(i => view.GetRow(i)).ToList();
    }
}
