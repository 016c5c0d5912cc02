// Stand-in for the DevExpress WinForms suite: grouping in DevExpress.XtraGrid views. The columns with a GroupIndex
// order the rows first and gather them under group rows (row handles -1, -2, ... in the order shown) that show the
// column's caption, the value and the group summaries. A group's rows show while it is expanded (ExpandAllGroups,
// or a double click on the group row); the grid's rows are then the group rows and the rows of expanded groups.
// Only the members the project's files call.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraGrid.Columns;

namespace DevExpress.XtraGrid.Views.Base
{
    public partial class ColumnView
    {
        internal class GroupRow { public GroupRow Parent; public int Level, First, Count; public GridColumn Column; public object Value; public string Key; }
        internal readonly List<GroupRow> groups = new List<GroupRow>();
        internal readonly HashSet<string> expanded = new HashSet<string>(); // the groups expanded, by their values
        List<int> shown; // while grouped: the handles of the grid's rows in order (group rows negative); else null
        internal int ShownCount => shown?.Count ?? rows.Count;
        internal List<GridColumn> GroupedColumns => Columns.Cast<GridColumn>().Where(c => c.GroupIndex >= 0).OrderBy(c => c.GroupIndex).ToList();
        public bool IsGroupRow(int rowHandle) => rowHandle < 0 && rowHandle >= -groups.Count;
        /// <summary>Gathers the sorted rows (grouped columns first) under their group rows.</summary>
        void BuildGroups()
        {
            groups.Clear();
            var cols = GroupedColumns;
            var open = new GroupRow[cols.Count];
            for (int h = 0; h < rows.Count; h++)
            {
                int l = 0;
                while (l < cols.Count && open[l] != null && CompareValues(open[l].Value, GetListSourceRowCellValue(rows[h], cols[l])) == 0) l++;
                for (; l < cols.Count; l++)
                {
                    var v = GetListSourceRowCellValue(rows[h], cols[l]);
                    var parent = l > 0 ? open[l - 1] : null;
                    open[l] = new GroupRow { Parent = parent, Level = l, First = h, Column = cols[l], Value = v, Key = parent?.Key + "\u0001" + Convert.ToString(v, CultureInfo.InvariantCulture) };
                    groups.Add(open[l]);
                }
                foreach (var g in open) g.Count++;
            }
            ShowGroups();
        }
        bool IsOpen(GroupRow g) => g == null || expanded.Contains(g.Key) && IsOpen(g.Parent);
        /// <summary>Lists the grid's rows: each group row whose parents are expanded, each data row whose groups are.</summary>
        internal void ShowGroups()
        {
            if (groups.Count == 0) { shown = null; return; }
            shown = new List<int>();
            GroupRow deepest = null;
            for (int h = 0, k = 0; h < rows.Count; h++)
            {
                for (; k < groups.Count && groups[k].First == h; k++) { if (IsOpen(groups[k].Parent)) shown.Add(-(k + 1)); deepest = groups[k]; }
                if (IsOpen(deepest)) shown.Add(h);
            }
        }
        /// <summary>Expands or collapses a group row; false for another row.</summary>
        internal bool ToggleGroup(int rowHandle)
        {
            if (!IsGroupRow(rowHandle)) return false;
            var key = groups[-rowHandle - 1].Key;
            if (!expanded.Remove(key)) expanded.Add(key);
            ShowGroups(); SyncGrid(); ShowFocus();
            return true;
        }
    }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public partial class GridView
    {
        public void ExpandAllGroups()
        {
            foreach (var g in groups) expanded.Add(g.Key);
            ShowGroups(); SyncGrid(); ShowFocus();
        }
        /// <summary>What a group row shows: "Caption: value (summaries)".</summary>
        internal string GroupRowText(int rowHandle)
        {
            var g = groups[-rowHandle - 1];
            var handles = Enumerable.Range(g.First, g.Count).ToList();
            var sums = GroupSummary.Select(i => string.Format(CultureInfo.CurrentCulture, string.IsNullOrEmpty(i.DisplayFormat) ? "{0}" : i.DisplayFormat, CalcSummary(i, handles)));
            var text = g.Column.GetCaption() + ": " + GetListSourceDisplayText(rows[g.First], g.Column);
            return GroupSummary.Count == 0 ? text : text + " (" + string.Join(", ", sums) + ")";
        }
        /// <summary>Paints a group row across the grid: its expand sign, indented by its level, and its text.</summary>
        internal void PaintGroupRow(DataGridViewRowPostPaintEventArgs e, int rowHandle)
        {
            var g = GridControl.Grid;
            var level = groups[-rowHandle - 1].Level;
            var r = Rectangle.FromLTRB(e.RowBounds.Left + (g.RowHeadersVisible ? g.RowHeadersWidth : 0) + 4 + 16 * level, e.RowBounds.Top, e.RowBounds.Right, e.RowBounds.Bottom - 1);
            string sign = !OptionsView.ShowGroupExpandCollapseButtons ? "" : expanded.Contains(groups[-rowHandle - 1].Key) ? "\u25BC " : "\u25BA ";
            using (var bold = new Font(g.Font, FontStyle.Bold))
                TextRenderer.DrawText(e.Graphics, sign + GroupRowText(rowHandle), bold, r, g.DefaultCellStyle.ForeColor, TextFormatFlags.Left | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
        }
    }
}
