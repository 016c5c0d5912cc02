// Stand-in for the DevExpress WinForms suite: DevExpress.Data (sort orders, selection args, filter criteria,
// virtual server-mode source). Only the members the project's files call.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Threading;
using System.Threading.Tasks;

namespace DevExpress.Data
{
    public enum ColumnSortOrder { None = 0, Ascending = 1, Descending = 2 }
    public enum UnboundColumnType { Bound = 0, Integer, Decimal, DateTime, String, Boolean, Object }
    public enum SummaryItemType { Sum = 0, Min, Max, Count, Average, Custom, None }

    public class SelectionChangedEventArgs : EventArgs
    {
        public SelectionChangedEventArgs() : this(CollectionChangeAction.Refresh, -2147483648) { }
        public SelectionChangedEventArgs(CollectionChangeAction action, int controllerRow) { Action = action; ControllerRow = controllerRow; }
        public CollectionChangeAction Action { get; }
        public int ControllerRow { get; }
    }
    public delegate void SelectionChangedEventHandler(object sender, SelectionChangedEventArgs e);

    /// <summary>Raised before sorting so a handler may put other sort columns in place of the clicked one.</summary>
    public class SubstituteSortInfoEventArgs : EventArgs
    {
        public SubstituteSortInfoEventArgs(IList sortInfo) { SortInfo = sortInfo; }
        public IList SortInfo { get; }
    }
    public delegate void SubstituteSortInfoEventHandler(object sender, SubstituteSortInfoEventArgs e);

    /// <summary>One sort term of a server-mode request; ToString gives "[Field] ASC|DESC".</summary>
    public class ServerModeOrderDescriptor
    {
        public ServerModeOrderDescriptor(Filtering.CriteriaOperator sortExpression, bool isDesc) { SortExpression = sortExpression; IsDesc = isDesc; }
        public Filtering.CriteriaOperator SortExpression { get; }
        public bool IsDesc { get; }
        public override string ToString() => SortExpression.LegacyToString() + (IsDesc ? " DESC" : " ASC");
    }

    /// <summary>What the grid asks a server-mode source for: filter and sort.</summary>
    public class VirtualServerModeConfigurationInfo
    {
        public VirtualServerModeConfigurationInfo(Filtering.CriteriaOperator filter, ServerModeOrderDescriptor[] sortInfo)
        { Filter = filter; SortInfo = sortInfo; }
        public Filtering.CriteriaOperator Filter { get; }
        public ServerModeOrderDescriptor[] SortInfo { get; }
    }

    public class VirtualServerModeRowsTaskResult
    {
        public VirtualServerModeRowsTaskResult(IEnumerable rows, bool moreRowsAvailable) : this(rows, moreRowsAvailable, null) { }
        public VirtualServerModeRowsTaskResult(IEnumerable rows, bool moreRowsAvailable, object userData)
        { Rows = rows; MoreRowsAvailable = moreRowsAvailable; UserData = userData; }
        public IEnumerable Rows { get; }
        public bool MoreRowsAvailable { get; }
        public object UserData { get; }
    }

    public class VirtualServerModeRowsEventArgs : EventArgs
    {
        public VirtualServerModeRowsEventArgs(int start, VirtualServerModeConfigurationInfo info, object userData, CancellationToken token)
        { Start = start; ConfigurationInfo = info; UserData = userData; CancellationToken = token; }
        public int Start { get; }
        public VirtualServerModeConfigurationInfo ConfigurationInfo { get; }
        public object UserData { get; set; }
        public CancellationToken CancellationToken { get; }
        public Task<VirtualServerModeRowsTaskResult> RowsTask { get; set; }
    }
    public delegate void VirtualServerModeRowsEventHandler(object sender, VirtualServerModeRowsEventArgs e);

    public class VirtualServerModeGetUniqueValuesEventArgs : EventArgs
    {
        public VirtualServerModeGetUniqueValuesEventArgs(Filtering.CriteriaOperator valuesExpression, VirtualServerModeConfigurationInfo info, CancellationToken token)
        { ValuesExpression = valuesExpression; ConfigurationInfo = info; CancellationToken = token; }
        public Filtering.CriteriaOperator ValuesExpression { get; }
        public VirtualServerModeConfigurationInfo ConfigurationInfo { get; }
        public CancellationToken CancellationToken { get; }
        public Task<object[]> UniqueValuesTask { get; set; }
    }
    public delegate void VirtualServerModeGetUniqueValuesEventHandler(object sender, VirtualServerModeGetUniqueValuesEventArgs e);

    /// <summary>A list filled on demand: Refresh raises ConfigurationChanged, then MoreRows while the handler's
    /// task says more rows are available. Items are whatever the handlers return; RowType gives the columns.</summary>
    public class VirtualServerModeSource : Component, IListSource, ITypedList
    {
        readonly ArrayList rows = new ArrayList();
        VirtualServerModeConfigurationInfo config = new VirtualServerModeConfigurationInfo(null, null);
        public Type RowType { get; set; }
        public event VirtualServerModeRowsEventHandler ConfigurationChanged;
        public event VirtualServerModeRowsEventHandler MoreRows;
        /// <summary>
        /// Nothing in this stub raises GetUniqueValues, so a column filter never asks for its
        /// values, unlike DevExpress, where the grid raises this event.
        /// </summary>
        public event VirtualServerModeGetUniqueValuesEventHandler GetUniqueValues;
        public event EventHandler Refreshed;
        public bool ContainsListCollection => false;
        public IList GetList() => rows;
        public int Count => rows.Count;
        public VirtualServerModeConfigurationInfo ConfigurationInfo => config;

        /// <summary>Reloads with the given filter and sort.</summary>
        public void Apply(VirtualServerModeConfigurationInfo info) { config = info ?? new VirtualServerModeConfigurationInfo(null, null); Refresh(); }
        object userData;
        /// <summary>True while the last batch said more rows can be had.</summary>
        public bool MoreRowsAvailable { get; private set; }
        /// <summary>Starts over: ConfigurationChanged (its UserData goes to the MoreRows calls), then the first batch.</summary>
        public void Refresh()
        {
            rows.Clear();
            // Handlers here always get CancellationToken.None, so a request is never cancelled,
            // while DevExpress cancels a running request when the configuration changes.
            var cfg = new VirtualServerModeRowsEventArgs(0, config, null, CancellationToken.None);
            ConfigurationChanged?.Invoke(this, cfg);
            userData = cfg.UserData;
            MoreRowsAvailable = true;
            if (cfg.RowsTask != null) Take(cfg.RowsTask); else LoadMore();
            Refreshed?.Invoke(this, EventArgs.Empty);
        }
        /// <summary>Asks MoreRows for the next batch (as the grid does when the user reaches the last row).</summary>
        public bool LoadMore()
        {
            if (!MoreRowsAvailable) return false;
            var e = new VirtualServerModeRowsEventArgs(rows.Count, config, userData, CancellationToken.None);
            MoreRows?.Invoke(this, e);
            if (e.RowsTask == null) { MoreRowsAvailable = false; return false; }
            return Take(e.RowsTask);
        }
        bool Take(Task<VirtualServerModeRowsTaskResult> task)
        {
            if (task.Status == TaskStatus.Created) task.Start();
            // Result blocks the calling thread until the batch is ready and rethrows a failed task
            // as AggregateException; DevExpress awaits these tasks without blocking the grid.
            var res = task.Result;
            if (res == null) { MoreRowsAvailable = false; return false; }
            int before = rows.Count;
            if (res.Rows != null) foreach (var r in res.Rows) rows.Add(r);
            userData = res.UserData;
            MoreRowsAvailable = res.MoreRowsAvailable && rows.Count > before;
            return rows.Count > before;
        }
        public PropertyDescriptorCollection GetItemProperties(PropertyDescriptor[] listAccessors) =>
            RowType != null ? TypeDescriptor.GetProperties(RowType) : (rows.Count > 0 ? TypeDescriptor.GetProperties(rows[0]) : new PropertyDescriptorCollection(null));
        public string GetListName(PropertyDescriptor[] listAccessors) => RowType?.Name ?? "";
    }
}

namespace DevExpress.Data.Filtering
{
    /// <summary>A filter or sort expression held as its criteria text.</summary>
    public class CriteriaOperator
    {
        protected string text;
        protected CriteriaOperator() { }
        CriteriaOperator(string text) { this.text = text ?? ""; }
        public static CriteriaOperator Parse(string criteria, params object[] parameters)
        {
            if (string.IsNullOrWhiteSpace(criteria)) return null;
            if (parameters != null)
                foreach (var p in parameters)
                {
                    int i = criteria.IndexOf('?');
                    if (i < 0) break;
                    string lit = p is string s ? "'" + s.Replace("'", "''") + "'" : p is DateTime d ? "#" + d.ToString("yyyy-MM-dd HH:mm:ss") + "#" : Convert.ToString(p, System.Globalization.CultureInfo.InvariantCulture);
                    criteria = criteria.Substring(0, i) + lit + criteria.Substring(i + 1);
                }
            // This stub keeps the text without parsing it, so bad syntax is not rejected, and
            // Equals compares texts. DevExpress parses the criteria, throws on bad syntax and
            // compares expression trees.
            return new CriteriaOperator(criteria);
        }
        public static string ToString(CriteriaOperator criteria) => criteria?.ToString() ?? "";
        public string LegacyToString() => ToString();
        public override string ToString() => text;
        public override bool Equals(object obj) => obj is CriteriaOperator c && c.ToString() == ToString();
        public override int GetHashCode() => ToString().GetHashCode();
    }

    /// <summary>A reference to a field: "[Name]".</summary>
    public class OperandProperty : CriteriaOperator
    {
        public OperandProperty(string propertyName) { PropertyName = propertyName; text = "[" + propertyName + "]"; }
        public string PropertyName { get; }
    }
}
