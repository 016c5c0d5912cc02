// Stand-in for the DevExpress WinForms suite: conditional formatting of grid cells (GridFormatRule with a value
// or expression rule of DevExpress.XtraEditors) and further GridView/BaseView members the project's files call
// (sort info, master-row helpers, indents, print options). A rule whose condition holds for a row's value in
// Column gives its appearance to the cell of ColumnApplyTo (or Column); StopIfTrue ends the rules for that cell.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;
using DevExpress.Utils;
using DevExpress.XtraGrid.Columns;

namespace DevExpress.XtraEditors
{
    public enum FormatCondition { None = 0, Equal, NotEqual, Between, NotBetween, Less, Greater, GreaterOrEqual, LessOrEqual, Expression }

    public abstract class FormatConditionRuleBase
    {
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        /// <summary>A named style ("Red Fill, Red Text" ...): its colour fills the cell and tints the text.</summary>
        public string PredefinedName { get; set; } = "";
        /// <summary>Whether the rule holds for a cell value of its row.</summary>
        public abstract bool IsFit(object value, Func<string, object> field);
        /// <summary>
        /// A predefined name changes anything here only when its first word is a known colour
        /// followed by Fill, as in "Red Fill". Both colours are then derived from that one colour:
        /// the back colour is that colour a quarter of the way from white, and the text is that
        /// colour at half strength. Other names, such as "Bold Text", add nothing in this stub,
        /// whereas DevExpress applies the named appearance it defines.
        /// </summary>
        internal void ApplyTo(AppearanceObject target)
        {
            var m = Regex.Match(PredefinedName ?? "", @"^(\w+) Fill");
            if (m.Success)
            {
                var c = Color.FromName(m.Groups[1].Value);
                if (c.IsKnownColor) { target.BackColor = ControlPaintLight(c); target.ForeColor = ControlPaintDark(c); }
            }
            if (Appearance.Options.UseBackColor) target.BackColor = Appearance.BackColor;
            if (Appearance.Options.UseForeColor) target.ForeColor = Appearance.ForeColor;
            if (Appearance.Options.UseFont) target.Font = Appearance.Font;
        }
        static Color ControlPaintLight(Color c) => Color.FromArgb(255 - (255 - c.R) / 4, 255 - (255 - c.G) / 4, 255 - (255 - c.B) / 4);
        static Color ControlPaintDark(Color c) => Color.FromArgb(c.R / 2, c.G / 2, c.B / 2);
    }

    /// <summary>Compares the cell value with Value1 (and Value2 for the range conditions).</summary>
    public class FormatConditionRuleValue : FormatConditionRuleBase
    {
        public FormatCondition Condition { get; set; }
        public object Value1 { get; set; }
        public object Value2 { get; set; }
        public string Expression { get; set; } = "";
        public override bool IsFit(object value, Func<string, object> field)
        {
            if (Condition == FormatCondition.Expression) return FormatConditionRuleExpression.Evaluate(Expression, field);
            int c1 = Compare(value, Value1), c2 = Compare(value, Value2);
            switch (Condition)
            {
                case FormatCondition.Equal: return c1 == 0;
                case FormatCondition.NotEqual: return c1 != 0;
                case FormatCondition.Less: return c1 < 0;
                case FormatCondition.LessOrEqual: return c1 <= 0;
                case FormatCondition.Greater: return c1 > 0;
                case FormatCondition.GreaterOrEqual: return c1 >= 0;
                case FormatCondition.Between: return c1 >= 0 && c2 <= 0;
                case FormatCondition.NotBetween: return c1 < 0 || c2 > 0;
                default: return false;
            }
        }
        /// <summary>Numbers compare as numbers, anything else as text; a missing value is the least.</summary>
        internal static int Compare(object a, object b)
        {
            bool na = a == null || a is DBNull, nb = b == null || b is DBNull;
            if (na || nb) return na && nb ? 0 : na ? -1 : 1;
            if (IsNumber(a) && IsNumber(b)) return Convert.ToDecimal(a, CultureInfo.InvariantCulture).CompareTo(Convert.ToDecimal(b, CultureInfo.InvariantCulture));
            if (a is DateTime da && b is DateTime db) return da.CompareTo(db);
            return string.Compare(Convert.ToString(a, CultureInfo.CurrentCulture), Convert.ToString(b, CultureInfo.CurrentCulture), StringComparison.CurrentCultureIgnoreCase);
        }
        static bool IsNumber(object o) => o is byte || o is short || o is int || o is long || o is float || o is double || o is decimal;
    }

    /// <summary>A rule given as an expression over the row's fields: IsNullOrEmpty([Field]), [Field] op value,
    /// joined with And / Or.</summary>
    public class FormatConditionRuleExpression : FormatConditionRuleBase
    {
        public string Expression { get; set; } = "";
        public override bool IsFit(object value, Func<string, object> field) => Evaluate(Expression, field);

        /// <summary>
        /// Only a small part of the DevExpress criteria language is understood here: Or, And,
        /// Not(...), IsNullOrEmpty([Field]) and [Field] compared with a quoted text, number,
        /// true/false or bare word. Any other expression, such as function calls or arithmetic, is
        /// treated as false. DevExpress evaluates the full language.
        /// </summary>
        internal static bool Evaluate(string expr, Func<string, object> field)
        {
            expr = (expr ?? "").Trim();
            if (expr.Length == 0) return false;
            var or = Regex.Split(expr, @"\s+(?i:or)\s+");
            if (or.Length > 1) return or.Any(x => Evaluate(x, field));
            var and = Regex.Split(expr, @"\s+(?i:and)\s+");
            if (and.Length > 1) return and.All(x => Evaluate(x, field));
            var neg = Regex.Match(expr, @"^(?i:not)\s*\((.*)\)$");
            if (neg.Success) return !Evaluate(neg.Groups[1].Value, field);
            var m = Regex.Match(expr, @"^(?i:IsNullOrEmpty)\(\s*\[([^\]]+)\]\s*\)$");
            if (m.Success) { var v = field(m.Groups[1].Value); return v == null || v is DBNull || Convert.ToString(v).Length == 0; }
            m = Regex.Match(expr, @"^\[([^\]]+)\]\s*(=|==|<>|!=|>=|<=|>|<)\s*(.+)$");
            if (!m.Success) return false;
            object lit = Literal(m.Groups[3].Value.Trim());
            int c = FormatConditionRuleValue.Compare(field(m.Groups[1].Value), lit);
            switch (m.Groups[2].Value)
            {
                case "=": case "==": return c == 0;
                case "<>": case "!=": return c != 0;
                case ">=": return c >= 0;
                case "<=": return c <= 0;
                case ">": return c > 0;
                default: return c < 0;
            }
        }
        static object Literal(string s)
        {
            if (s.Length >= 2 && s[0] == '\'' && s[s.Length - 1] == '\'') return s.Substring(1, s.Length - 2).Replace("''", "'");
            if (decimal.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, out var d)) return d;
            if (s.Equals("true", StringComparison.OrdinalIgnoreCase) || s.Equals("false", StringComparison.OrdinalIgnoreCase)) return bool.Parse(s);
            return s;
        }
    }
}

namespace DevExpress.XtraGrid
{
    public class GridFormatRule
    {
        public string Name { get; set; } = "";
        public GridColumn Column { get; set; }
        public GridColumn ColumnApplyTo { get; set; }
        public XtraEditors.FormatConditionRuleBase Rule { get; set; }
        public bool StopIfTrue { get; set; }
        public bool ApplyToRow { get; set; }
        public bool Enabled { get; set; } = true;
        public object Tag { get; set; }
    }
    public class GridFormatRuleCollection : List<GridFormatRule>
    {
        public GridFormatRule this[string name] => this.FirstOrDefault(r => r.Name == name);
    }
}

namespace DevExpress.XtraGrid.Columns
{
    public class GridColumnSortInfo
    {
        public GridColumnSortInfo(GridColumn column, DevExpress.Data.ColumnSortOrder sortOrder) { Column = column; SortOrder = sortOrder; }
        public GridColumn Column { get; }
        public DevExpress.Data.ColumnSortOrder SortOrder { get; }
    }
    /// <summary>The view's sorted columns in order; changing it re-sorts the view.</summary>
    public class GridColumnSortInfoCollection : IEnumerable<GridColumnSortInfo>
    {
        readonly Views.Base.ColumnView view;
        internal GridColumnSortInfoCollection(Views.Base.ColumnView view) { this.view = view; }
        List<GridColumnSortInfo> Current => view.Columns.Cast<GridColumn>().Where(c => c.SortOrder != DevExpress.Data.ColumnSortOrder.None)
            .OrderBy(c => c.SortIndex).Select(c => new GridColumnSortInfo(c, c.SortOrder)).ToList();
        public int Count => Current.Count;
        public GridColumnSortInfo this[int index] => Current[index];
        public void Clear() { view.BeginUpdate(); foreach (GridColumn c in view.Columns) c.SortOrder = DevExpress.Data.ColumnSortOrder.None; view.EndUpdate(); }
        /// <summary>Sorts by the given columns after the ones already sorted.</summary>
        public void AddRange(GridColumnSortInfo[] infos) => ClearAndAddRange(Current.Concat(infos ?? new GridColumnSortInfo[0]).ToArray());
        public void ClearAndAddRange(GridColumnSortInfo[] infos)
        {
            view.BeginUpdate();
            try
            {
                foreach (GridColumn c in view.Columns) c.SortOrder = DevExpress.Data.ColumnSortOrder.None;
                int i = 0;
                foreach (var si in infos ?? new GridColumnSortInfo[0])
                {
                    if (si.Column == null) continue;
                    si.Column.SortOrder = si.SortOrder; si.Column.SortIndex = i++;
                }
            }
            finally { view.EndUpdate(); }
        }
        public IEnumerator<GridColumnSortInfo> GetEnumerator() => Current.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    public enum ScrollVisibility { Auto = 0, Never, Always }
    public enum GridAnimationType { Default = 0, AnimateAllContent, AnimateFocusedItem, NeverAnimate }

    public partial class BaseView
    {
        /// <summary>The view whose master row opened this (detail) view; Nothing for a main view.</summary>
        public BaseView ParentView { get; internal set; }
        public int RowCount => (this as ColumnView)?.RowCount ?? 0;
        public Grid.ViewInfo.GridHitInfo CalcHitInfo(Point pt) => (this as Grid.GridView)?.CalcHitInfo(pt) ?? new Grid.ViewInfo.GridHitInfo();
        /// <summary>Whether this view is the one its grid has focused.</summary>
        public bool IsFocusedView => GridControl != null && GridControl.FocusedView == this;
    }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public class GridOptionsPrint
    {
        public bool AutoWidth { get; set; } = true;
        public bool PrintPreview { get; set; }
        public bool EnableAppearanceEvenRow { get; set; }
        public bool EnableAppearanceOddRow { get; set; }
    }
    public class OptionsImageLoad
    {
        public Size DesiredThumbnailSize { get; set; }
    }

    public partial class GridView
    {
        GridColumnSortInfoCollection sortInfo;
        public GridFormatRuleCollection FormatRules { get; } = new GridFormatRuleCollection();
        public GridColumnSortInfoCollection SortInfo => sortInfo ?? (sortInfo = new GridColumnSortInfoCollection(this));
        public GridOptionsPrint OptionsPrint { get; } = new GridOptionsPrint();
        public OptionsImageLoad OptionsImageLoad { get; } = new OptionsImageLoad();
        public int DetailVerticalIndent { get; set; }
        public int LevelIndent { get; set; } = -1;
        public int PreviewIndent { get; set; } = -1;
        public int FooterPanelHeight { get; set; } = -1;
        public string ChildGridLevelName { get; set; } = "";
        public Base.ScrollVisibility VertScrollVisibility
        {
            get => vertScroll;
            // Auto and Always both map to ScrollBars.Both on the inner DataGridView, which shows a
            // bar only when the rows overflow. Always therefore does not keep the vertical bar on
            // screen here, unlike DevExpress. Never leaves only the horizontal bar.
            set { vertScroll = value; var g = GridControl?.Grid; if (g != null) g.ScrollBars = value == Base.ScrollVisibility.Never ? System.Windows.Forms.ScrollBars.Horizontal : System.Windows.Forms.ScrollBars.Both; }
        }
        Base.ScrollVisibility vertScroll;

        /// <summary>The index, among the master row's data relations, of the named one; -1 when there is none.</summary>
        public int GetRelationIndex(int rowHandle, string relationName)
        {
            DataRow row = GetDataRow(rowHandle);
            if (row == null) return -1;
            for (int i = 0; i < row.Table.ChildRelations.Count; i++)
                if (string.Equals(row.Table.ChildRelations[i].RelationName, relationName, StringComparison.OrdinalIgnoreCase)) return i;
            return -1;
        }
        /// <summary>Opens or closes a master row's detail (as SetMasterRowExpanded).</summary>
        public void SetMasterRowExpandedEx(int rowHandle, int relationIndex, bool expand) => SetMasterRowExpanded(rowHandle, relationIndex, expand);
        /// <summary>Selects the row when it is not selected, else unselects it.</summary>
        public void InvertRowSelection(int rowHandle) { if (IsRowSelected(rowHandle)) UnselectRow(rowHandle); else SelectRow(rowHandle); }

        internal void ApplyFormatRules(int rowHandle, GridColumn column, AppearanceObject app)
        {
            if (FormatRules.Count == 0) return;
            object Field(string name) { var c = Columns.ColumnByFieldName(name); return c != null ? GetRowCellValue(rowHandle, c) : GetDataRow(rowHandle) is DataRow r && r.Table.Columns.Contains(name) ? r[name] : null; }
            foreach (var rule in FormatRules)
            {
                if (!rule.Enabled || rule.Rule == null || rule.Column == null) continue;
                if (!rule.ApplyToRow && (rule.ColumnApplyTo ?? rule.Column) != column) continue;
                if (!rule.Rule.IsFit(GetRowCellValue(rowHandle, rule.Column), Field)) continue;
                rule.Rule.ApplyTo(app);
                if (rule.StopIfTrue) break;
            }
        }
    }
}
