// Stand-in for the DevExpress WinForms suite: DevExpress.XtraTreeList (TreeList, nodes, columns, selection).
// Only the members the project's files call. Nodes are shown through a WinForms TreeView; a node's text is
// its value in the first column.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraTreeList.Columns;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList
{
    public class TreeListOptionsMenu
    {
        public bool ShowExpandCollapseItems { get; set; } = true;
        public bool EnableColumnMenu { get; set; } = true;
        public bool EnableFooterMenu { get; set; } = true;
    }
    public class TreeListOptionsCustomization
    {
        public bool ShowBandsInCustomizationForm { get; set; } = true;
        public bool AllowChangeBandParent { get; set; }
        public bool AllowBandMoving { get; set; } = true;
        public bool AllowBandResizing { get; set; } = true;
        public bool AllowColumnMoving { get; set; } = true;
        public bool AllowColumnResizing { get; set; } = true;
        public bool AllowQuickHideColumns { get; set; } = true;
    }
    public class TreeListOptionsBehavior
    {
        /// <summary>Checking a node checks its children (and a parent follows its children).</summary>
        public bool AllowRecursiveNodeChecking { get; set; }
        public bool Editable { get; set; } = true;
        public bool ReadOnly { get; set; }
        public bool KeepSelectedOnClick { get; set; } = true;
        public bool AllowIndeterminateCheckState { get; set; }
        public bool AllowBoundCheckBoxesInVirtualMode { get; set; }
    }
    public class TreeListOptionsSelection
    {
        public bool KeepSelectedOnClick { get; set; } = true;
        public bool UseIndicatorForSelection { get; set; } = true;
        public bool MultiSelect { get; set; }
        public bool EnableAppearanceFocusedCell { get; set; } = true;
        public bool SelectNodesOnRightClick { get; set; }
        public bool EnableAppearanceFocusedRow { get; set; } = true;
    }
    public enum ShowFilterPanelMode { Default, ShowAlways, Never }
    public enum DefaultNodeCheckBoxStyle { Default, Check, Radio }
    public enum LineStyle { None, Percent50, Dark, Light, Solid, Wide, Large }
    public enum TreeListState { Regular, Editing, ColumnDragging, ColumnSizing, NodeDragging, Design }
    public enum DrawFocusRectStyle { None = 0, CellFocus, RowFocus, RowFullFocus }
    public class TreeListOptionsView
    {
        public DefaultBoolean ShowBandsMode { get; set; }
        public bool EnableAppearanceEvenRow { get; set; }
        public TreeListAnimationType AnimationType { get; set; }
        /// <summary>
        /// The getter reads back from the tree view, so it gives Percent50 whenever lines are
        /// shown, whatever style was assigned, and None otherwise. DevExpress returns the style
        /// that was set.
        /// </summary>
        public LineStyle TreeLineStyle { get => Owner?.TreeLineStyle ?? lineStyle; set { lineStyle = value; if (Owner != null) Owner.TreeLineStyle = value; } }
        LineStyle lineStyle = LineStyle.Percent50;
        /// <summary>
        /// ShowColumns, ShowIndicator, ShowHorzLines and ShowVertLines are only stored in this
        /// stub. In DevExpress they show or hide the column headers, the indicator panel and the
        /// cell grid lines.
        /// </summary>
        public bool ShowColumns { get; set; } = true;
        public bool ShowIndicator { get; set; } = true;
        public bool ShowHorzLines { get; set; } = true;
        public bool ShowVertLines { get; set; } = true;
        /// <summary>Shows a check box beside each node (so does CheckBoxStyle Check or Radio).</summary>
        public bool ShowCheckBoxes { get => showChecks; set { showChecks = value; Owner?.SetChecks(value || checkStyle != DefaultNodeCheckBoxStyle.Default); } }
        bool showChecks;
        public bool ShowRoot { get; set; } = true;
        public bool EnableAppearanceOddRow { get; set; }
        public ShowFilterPanelMode ShowFilterPanelMode { get; set; }
        public DefaultNodeCheckBoxStyle CheckBoxStyle { get => checkStyle; set { checkStyle = value; ShowCheckBoxes = showChecks; } }
        DefaultNodeCheckBoxStyle checkStyle;
        internal TreeList Owner;
        bool showButtons = true;
        /// <summary>The expand/collapse buttons beside nodes that have children.</summary>
        public bool ShowButtons { get => showButtons; set { showButtons = value; if (Owner != null) Owner.View.ShowPlusMinus = value; } }
        public DrawFocusRectStyle FocusRectStyle { get; set; }
    }

    public class FocusedNodeChangedEventArgs : EventArgs
    {
        public FocusedNodeChangedEventArgs(TreeListNode oldNode, TreeListNode node) { OldNode = oldNode; Node = node; }
        public TreeListNode OldNode { get; }
        public TreeListNode Node { get; }
    }
    public delegate void FocusedNodeChangedEventHandler(object sender, FocusedNodeChangedEventArgs e);

    /// <summary>Raised before the focus moves to Node; a handler that clears CanFocus keeps it where it is.</summary>
    public class BeforeFocusNodeEventArgs : EventArgs
    {
        public BeforeFocusNodeEventArgs(TreeListNode oldNode, TreeListNode node) { OldNode = oldNode; Node = node; }
        public TreeListNode OldNode { get; }
        public TreeListNode Node { get; }
        public bool CanFocus { get; set; } = true;
    }
    public delegate void BeforeFocusNodeEventHandler(object sender, BeforeFocusNodeEventArgs e);

    /// <summary>Raised for each pair of nodes compared while the tree sorts by a column; the handler sets Result.</summary>
    public class CompareNodeValuesEventArgs : EventArgs
    {
        public CompareNodeValuesEventArgs(TreeListNode node1, TreeListNode node2) { Node1 = node1; Node2 = node2; }
        public TreeListNode Node1 { get; }
        public TreeListNode Node2 { get; }
        public int Result { get; set; }
    }
    public delegate void CompareNodeValuesEventHandler(object sender, CompareNodeValuesEventArgs e);

    public class NodeEventArgs : EventArgs
    {
        public NodeEventArgs(TreeListNode node) { Node = node; }
        public TreeListNode Node { get; }
    }
    public delegate void NodeEventHandler(object sender, NodeEventArgs e);

    public class BeforeExpandEventArgs : NodeEventArgs
    {
        public BeforeExpandEventArgs(TreeListNode node) : base(node) { }
        public bool CanExpand { get; set; } = true;
    }
    public delegate void BeforeExpandEventHandler(object sender, BeforeExpandEventArgs e);

    public class BeforeCollapseEventArgs : NodeEventArgs
    {
        public BeforeCollapseEventArgs(TreeListNode node) : base(node) { }
        public bool CanCollapse { get; set; } = true;
    }
    public delegate void BeforeCollapseEventHandler(object sender, BeforeCollapseEventArgs e);

    public class CheckNodeEventArgs : NodeEventArgs
    {
        public CheckNodeEventArgs(TreeListNode node, CheckState prevState, CheckState state) : base(node) { PrevState = prevState; State = state; }
        public CheckState PrevState { get; }
        public CheckState State { get; set; }
        public bool CanCheck { get; set; } = true;
    }
    public delegate void CheckNodeEventHandler(object sender, CheckNodeEventArgs e);

    /// <summary>Raised before a node's check box is drawn; a handler that draws it itself sets Handled.</summary>
    public class CustomDrawNodeCheckBoxEventArgs : NodeEventArgs
    {
        public CustomDrawNodeCheckBoxEventArgs(TreeListNode node, Graphics graphics, Rectangle bounds) : base(node) { Graphics = graphics; Bounds = bounds; }
        public Graphics Graphics { get; }
        public Rectangle Bounds { get; }
        public bool Handled { get; set; }
        /// <summary>The check box's drawing state; Disabled draws it greyed.</summary>
        public DevExpress.Utils.Drawing.ObjectInfoArgs ObjectArgs { get; } = new DevExpress.Utils.Drawing.ObjectInfoArgs();
    }
    public delegate void CustomDrawNodeCheckBoxEventHandler(object sender, CustomDrawNodeCheckBoxEventArgs e);

    public enum NodeChangeTypeEnum { CheckedState, Add, Remove, Expanded, User1, User2, User3 }
    /// <summary>Raised after a node changed (its check state, by the user or in code).</summary>
    public class NodeChangedEventArgs : NodeEventArgs
    {
        public NodeChangedEventArgs(TreeListNode node, NodeChangeTypeEnum changeType) : base(node) { ChangeType = changeType; }
        public NodeChangeTypeEnum ChangeType { get; }
    }
    public delegate void NodeChangedEventHandler(object sender, NodeChangedEventArgs e);

    /// <summary>Raised before a node's cell is drawn; the handler may change the appearance it is drawn with.</summary>
    public class GetCustomNodeCellStyleEventArgs : NodeEventArgs
    {
        public GetCustomNodeCellStyleEventArgs(TreeListNode node, Columns.TreeListColumn column, AppearanceObject appearance) : base(node) { Column = column; Appearance = appearance; }
        public Columns.TreeListColumn Column { get; }
        public AppearanceObject Appearance { get; }
    }
    public delegate void GetCustomNodeCellStyleEventHandler(object sender, GetCustomNodeCellStyleEventArgs e);

    /// <summary>The brushes the tree list paints with.</summary>
    public class TreeListResourceCache
    {
        readonly TreeList owner;
        internal TreeListResourceCache(TreeList owner) { this.owner = owner; }
        public Brush TreeLineBrush => new SolidBrush(owner.View.LineColor);
    }
    public class TreeListViewInfo
    {
        internal TreeListViewInfo(TreeList owner) { RC = new TreeListResourceCache(owner); }
        public TreeListResourceCache RC { get; }
    }

    /// <summary>What lies under a point of a tree list.</summary>
    public class TreeListHitInfo
    {
        public TreeListNode Node { get; set; }
        public TreeListColumn Column { get; set; }
        public HitInfoType HitInfoType { get; set; }
        public Point MousePoint { get; set; }
        public bool InRow => Node != null;
        /// <summary>
        /// Here this is the same as InRow: true anywhere on a node's row. In DevExpress it is true
        /// only when the point is over a cell.
        /// </summary>
        public bool InRowCell => Node != null;
    }
    public enum HitInfoType { None = 0, Cell, Button, StateImage, SelectImage, Empty, Column }

    /// <summary>The selected nodes; changing it marks the nodes in the tree view.</summary>
    public class TreeListMultiSelection : IEnumerable<TreeListNode>, IEnumerable
    {
        readonly TreeList owner;
        readonly List<TreeListNode> list = new List<TreeListNode>();
        internal TreeListMultiSelection(TreeList owner) { this.owner = owner; }
        public int Count => list.Count;
        public TreeListNode this[int index] => list[index];
        public void Add(TreeListNode node) { if (node != null && !list.Contains(node)) { if (!owner.OptionsSelection.MultiSelect) list.Clear(); list.Add(node); owner.SelectionChangedCore(); } }
        public void Remove(TreeListNode node) { if (list.Remove(node)) owner.SelectionChangedCore(); }
        public void Clear() { if (list.Count == 0) return; list.Clear(); owner.SelectionChangedCore(); }
        public bool Contains(TreeListNode node) => list.Contains(node);
        public IEnumerator<TreeListNode> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    /// <summary>A tree of nodes with column values, shown on a WinForms TreeView.</summary>
    public partial class TreeList : Control, ISupportInitialize
    {
        internal readonly TreeView View;
        TreeListNode focused;
        int nextId;
        bool loaded, syncing;
        public TreeList()
        {
            View = new TreeView { Dock = DockStyle.Fill, HideSelection = false, FullRowSelect = true };
            Controls.Add(View);
            Nodes = new TreeListNodes(this, null);
            Columns = new TreeListColumnCollection(this);
            Selection = new TreeListMultiSelection(this);
            OptionsView.Owner = this;
            View.AfterSelect += (s, e) => { if (!syncing && e.Node?.Tag is TreeListNode n) { if (!Selection.Contains(n)) { Selection.Clear(); Selection.Add(n); } FocusedNode = n; } };
            View.BeforeExpand += (s, e) => { if (e.Node.Tag is TreeListNode n) { var a = new BeforeExpandEventArgs(n); BeforeExpand?.Invoke(this, a); e.Cancel = !a.CanExpand; foreach (var r in e.Node.Nodes.Cast<TreeNode>().Where(x => x.Tag == null).ToList()) r.Remove(); } };
            View.AfterExpand += (s, e) => { if (e.Node.Tag is TreeListNode n) { n.expanded = true; AfterExpand?.Invoke(this, new NodeEventArgs(n)); } };
            View.BeforeCollapse += (s, e) => { if (e.Node.Tag is TreeListNode n) { var a = new BeforeCollapseEventArgs(n); BeforeCollapse?.Invoke(this, a); e.Cancel = !a.CanCollapse; } };
            View.BeforeCheck += (s, e) =>
            {
                if (syncing || !(e.Node.Tag is TreeListNode n)) return;
                var prev = e.Node.Checked ? CheckState.Checked : CheckState.Unchecked;
                var a = new CheckNodeEventArgs(n, prev, e.Node.Checked ? CheckState.Unchecked : CheckState.Checked);
                BeforeCheckNode?.Invoke(this, a); e.Cancel = !a.CanCheck;
            };
            View.DrawNode += (s, e) =>
            {
                e.DrawDefault = true;
                if (nodeCellStyle != null && e.Node.Tag is TreeListNode cn)
                {
                    var app = new AppearanceObject { Font = e.Node.NodeFont ?? View.Font };
                    nodeCellStyle(this, new GetCustomNodeCellStyleEventArgs(cn, Columns.Count > 0 ? Columns[0] : null, app));
                    bool sel = (e.State & TreeNodeStates.Selected) != 0;
                    using (var b = new SolidBrush(sel ? SystemColors.Highlight : app.BackColor.IsEmpty ? View.BackColor : app.BackColor)) e.Graphics.FillRectangle(b, e.Bounds);
                    TextRenderer.DrawText(e.Graphics, e.Node.Text, app.Font, e.Bounds, sel ? SystemColors.HighlightText : app.ForeColor.IsEmpty ? View.ForeColor : app.ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
                    e.DrawDefault = false;
                }
                if (customDrawNodeCheckBox == null || !View.CheckBoxes || !(e.Node.Tag is TreeListNode n)) return;
                var box = new Rectangle(e.Bounds.Left - 16, e.Bounds.Top, 16, e.Bounds.Height);
                var cb = new CustomDrawNodeCheckBoxEventArgs(n, e.Graphics, box);
                customDrawNodeCheckBox(this, cb);
                if (!cb.Handled && cb.ObjectArgs.State == DevExpress.Utils.Drawing.ObjectState.Disabled)
                    CheckBoxRenderer.DrawCheckBox(e.Graphics, new Point(box.Left + 1, box.Top + (box.Height - 13) / 2), n.Checked ? System.Windows.Forms.VisualStyles.CheckBoxState.CheckedDisabled : System.Windows.Forms.VisualStyles.CheckBoxState.UncheckedDisabled);
            };
            View.AfterCollapse += (s, e) => { if (e.Node.Tag is TreeListNode n) { n.expanded = false; AfterCollapse?.Invoke(this, new NodeEventArgs(n)); } };
            View.AfterCheck += (s, e) =>
            {   // a box ticked by the user: NodeChanged CheckedState, then User1 (a change the user made), then AfterCheckNode
                if (syncing || !(e.Node.Tag is TreeListNode n)) return;
                bool changed = n.check != e.Node.Checked; n.check = e.Node.Checked;
                if (changed) { RaiseNodeChanged(n); if (e.Action != TreeViewAction.Unknown) NodeChanged?.Invoke(this, new NodeChangedEventArgs(n, NodeChangeTypeEnum.User1)); CheckChildren(n); }
                AfterCheckNode?.Invoke(this, new NodeEventArgs(n));
            };
            View.NodeMouseClick += (s, e) => OnClick(new MouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta));
            View.NodeMouseDoubleClick += (s, e) => OnDoubleClick(new MouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta));
            View.MouseDown += (s, e) => OnMouseDown(e);
            View.MouseUp += (s, e) => OnMouseUp(e);
            View.KeyDown += (s, e) => OnKeyDown(e);
            HookEditAndDrag();
            Size = new Size(200, 200);
        }
        public event EventHandler Load;
        public event FocusedNodeChangedEventHandler FocusedNodeChanged;
        public event BeforeFocusNodeEventHandler BeforeFocusNode;
        /// <summary>Raised when the tree starts to sort its nodes by its sorted columns (EndSort).</summary>
        public event EventHandler StartSorting;
        public event CompareNodeValuesEventHandler CompareNodeValues;
        public event EventHandler SelectionChanged;
        public event BeforeExpandEventHandler BeforeExpand;
        public event NodeEventHandler AfterExpand;
        public event NodeEventHandler AfterCollapse;
        public event NodeEventHandler AfterCheckNode;
        public event BeforeCollapseEventHandler BeforeCollapse;
        public event CheckNodeEventHandler BeforeCheckNode;
        /// <summary>While it has handlers the tree view draws its nodes' text itself, so that they can paint over the check boxes.</summary>
        public event CustomDrawNodeCheckBoxEventHandler CustomDrawNodeCheckBox
        {
            add { customDrawNodeCheckBox += value; View.DrawMode = TreeViewDrawMode.OwnerDrawText; }
            remove { customDrawNodeCheckBox -= value; if (customDrawNodeCheckBox == null && nodeCellStyle == null) View.DrawMode = TreeViewDrawMode.Normal; }
        }
        CustomDrawNodeCheckBoxEventHandler customDrawNodeCheckBox;
        /// <summary>While it has handlers the tree view draws its nodes' text itself, in the appearance the handlers give.</summary>
        public event GetCustomNodeCellStyleEventHandler NodeCellStyle
        {
            add { nodeCellStyle += value; View.DrawMode = TreeViewDrawMode.OwnerDrawText; }
            remove { nodeCellStyle -= value; if (customDrawNodeCheckBox == null && nodeCellStyle == null) View.DrawMode = TreeViewDrawMode.Normal; }
        }
        GetCustomNodeCellStyleEventHandler nodeCellStyle;
        public event NodeChangedEventHandler NodeChanged;
        internal void RaiseNodeChanged(TreeListNode n) => NodeChanged?.Invoke(this, new NodeChangedEventArgs(n, NodeChangeTypeEnum.CheckedState));
        public TreeListViewInfo ViewInfo => new TreeListViewInfo(this);
        public TreeListNodes Nodes { get; }
        public TreeListColumnCollection Columns { get; }
        public TreeListMultiSelection Selection { get; }
        public TreeListOptionsMenu OptionsMenu { get; } = new TreeListOptionsMenu();
        public TreeListOptionsCustomization OptionsCustomization { get; } = new TreeListOptionsCustomization();
        public TreeListOptionsBehavior OptionsBehavior { get; } = new TreeListOptionsBehavior();
        public TreeListOptionsSelection OptionsSelection { get; } = new TreeListOptionsSelection();
        public TreeListOptionsView OptionsView { get; } = new TreeListOptionsView();
        public object StateImageList { get => View.StateImageList; set => View.StateImageList = value as ImageList; }
        public int RowHeight { get => View.ItemHeight; set { if (value > 0) View.ItemHeight = value; } }
        public string KeyFieldName { get; set; } = "ID";
        public string ParentFieldName { get; set; } = "ParentID";
        public TreeListNode FocusedNode
        {
            get => focused;
            set
            {
                if (focused == value) return;
                var before = new BeforeFocusNodeEventArgs(focused, value);
                BeforeFocusNode?.Invoke(this, before);
                if (!before.CanFocus) { syncing = true; try { View.SelectedNode = focused?.ViewNode; } finally { syncing = false; } return; }
                var old = focused; focused = value;
                if (!OptionsSelection.MultiSelect && value != null) Selection.Add(value);
                syncing = true;
                try { View.SelectedNode = value?.ViewNode; } finally { syncing = false; }
                FocusedNodeChanged?.Invoke(this, new FocusedNodeChangedEventArgs(old, value));
                AfterFocusNode?.Invoke(this, new NodeEventArgs(value));
            }
        }
        internal int NextId() => nextId++;
        internal void SelectionChangedCore()
        {
            foreach (var n in GetNodeList().Cast<TreeListNode>()) if (n.ViewNode != null) n.ViewNode.BackColor = Selection.Contains(n) && OptionsSelection.MultiSelect ? SystemColors.Highlight : Color.Empty;
            SelectionChanged?.Invoke(this, EventArgs.Empty);
        }
        protected override void OnCreateControl() { base.OnCreateControl(); if (!loaded) { loaded = true; Load?.Invoke(this, EventArgs.Empty); } }
        public void ForceInitialize() { if (!loaded) { loaded = true; Load?.Invoke(this, EventArgs.Empty); } }

        /// <summary>Adds a node under the node with the given id (-1: root). nodeData is an array of column values
        /// or a single value.</summary>
        public TreeListNode AppendNode(object nodeData, int parentNodeId) => AppendNode(nodeData, parentNodeId < 0 ? null : FindNodeByID(parentNodeId));
        public TreeListNode AppendNode(object nodeData, int parentNodeId, object tag) { var n = AppendNode(nodeData, parentNodeId); n.Tag = tag; return n; }
        public TreeListNode AppendNode(object nodeData, TreeListNode parentNode) => (parentNode == null ? Nodes : parentNode.Nodes).Add(nodeData);
        public TreeListNode AppendNode(object nodeData, TreeListNode parentNode, object tag) { var n = AppendNode(nodeData, parentNode); n.Tag = tag; return n; }
        public void DeleteNode(TreeListNode node) => node?.owner?.Remove(node);
        /// <summary>Removes every node; the nodes added next are numbered from 0 again.</summary>
        public void ClearNodes() { Nodes.Clear(); nextId = 0; }
        public TreeListNode FindNodeByID(int id) => GetNodeList().Cast<TreeListNode>().FirstOrDefault(n => n.Id == id);
        public TreeListNode FindNodeByFieldValue(string field, object value) => GetNodeList().Cast<TreeListNode>().FirstOrDefault(n => Equals(n.GetValue(field)
            ?? (n.Data != null && !(n.Data is System.Data.DataRow) ? System.ComponentModel.TypeDescriptor.GetProperties(n.Data)[field]?.GetValue(n.Data) : null), value));
        /// <summary>All nodes, parents before children.</summary>
        public IList GetNodeList()
        {
            var l = new List<TreeListNode>();
            void Walk(TreeListNodes ns) { foreach (TreeListNode n in ns) { l.Add(n); Walk(n.Nodes); } }
            Walk(Nodes);
            return l;
        }
        public TreeListHitInfo CalcHitInfo(Point pt)
        {
            var tn = View.GetNodeAt(pt);
            // This stub reports only Empty or Cell, and always the first column. DevExpress also
            // reports expand buttons, images and column headers, and gives the column actually
            // under the point.
            return new TreeListHitInfo { Node = tn?.Tag as TreeListNode, MousePoint = pt, HitInfoType = tn == null ? HitInfoType.Empty : HitInfoType.Cell, Column = Columns.Count > 0 ? Columns[0] : null };
        }
        public void ExpandAll() => View.ExpandAll();

        object dataSource;
        /// <summary>A DataTable (or DataView) names the columns (one per data column) and gives a root node per row; a list of
        /// objects gives a root node per item (its Id the item's index), the columns' values read from the item's properties.</summary>
        public object DataSource
        {
            get => dataSource;
            set
            {
                dataSource = value;
                var table = value as System.Data.DataTable ?? (value as System.Data.DataView)?.Table;
                Nodes.Clear();
                if (table == null && value is IList items)
                {
                    nextId = 0;
                    foreach (var item in items)
                    {
                        var props = System.ComponentModel.TypeDescriptor.GetProperties(item);
                        Nodes.Add(Columns.Cast<Columns.TreeListColumn>().Select(c => props[c.FieldName]?.GetValue(item)).ToArray()).Data = item;
                    }
                }
                if (table == null) return;
                Columns.Clear();
                foreach (System.Data.DataColumn dc in table.Columns) Columns.AddField(dc.ColumnName);
                // Every row, like every list item above, becomes a root node here; KeyFieldName
                // and ParentFieldName are not used. DevExpress builds the parent–child hierarchy
                // from those two fields.
                foreach (System.Data.DataRow r in table.Rows) Nodes.Add(r.ItemArray).Data = r;
            }
        }

        int sortLock;
        /// <summary>Holds the sorting back until the matching EndSort.</summary>
        public void BeginSort() => sortLock++;
        /// <summary>Sorts every level's nodes by the sorted columns (SortOrder), raising StartSorting and, for each
        /// pair compared, CompareNodeValues, whose handler may set Result.</summary>
        public void EndSort()
        {
            if (sortLock > 0 && --sortLock > 0) return;
            var sorted = Columns.Where(c => c.SortOrder != SortOrder.None).ToList();
            if (sorted.Count == 0) return;
            StartSorting?.Invoke(this, EventArgs.Empty);
            int Compare(TreeListNode a, TreeListNode b)
            {
                foreach (var c in sorted)
                {
                    var va = a.GetValue(c); var vb = b.GetValue(c);
                    int r = va == null || va is DBNull ? (vb == null || vb is DBNull ? 0 : -1) : vb == null || vb is DBNull ? 1
                        : va is IComparable ca && va.GetType() == vb.GetType() ? ca.CompareTo(vb) : string.Compare(Convert.ToString(va), Convert.ToString(vb), StringComparison.CurrentCulture);
                    if (c.SortOrder == SortOrder.Descending) r = -r;
                    var e = new CompareNodeValuesEventArgs(a, b) { Result = r };
                    CompareNodeValues?.Invoke(this, e);
                    if (e.Result != 0) return e.Result;
                }
                return 0;
            }
            syncing = true;
            try { Nodes.SortAll(Compare); View.SelectedNode = focused?.ViewNode; } finally { syncing = false; }
        }
        public void CollapseAll() => View.CollapseAll();
        public void BeginUpdate() => View.BeginUpdate();
        public void EndUpdate() => View.EndUpdate();
        public void BeginUnboundLoad() => View.BeginUpdate();
        public void EndUnboundLoad() => View.EndUpdate();
        /// <summary>
        /// BeginInit and EndInit are empty in this stub. In DevExpress they bracket designer
        /// initialization, and EndInit applies the settings made in between.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { }
        /// <summary>
        /// Does nothing in this stub, unlike DevExpress, where it reloads the nodes from the
        /// current data source.
        /// </summary>
        public void RefreshDataSource() { }
        internal void SetChecks(bool show) => View.CheckBoxes = show;
        /// <summary>Clears every node's check box.</summary>
        public void UncheckAll() { foreach (TreeListNode n in GetNodeList()) n.Checked = false; }
        /// <summary>The tree keeps no focused column apart from its first: nothing to clear.</summary>
        public void ClearFocusedColumn() { }
        /// <summary>The index, among the shown nodes, of the node at the top of the view.</summary>
        public int TopVisibleNodeIndex
        {
            get { var shown = GetNodeList().Cast<TreeListNode>().Where(x => x.ViewNode != null && x.ViewNode.IsVisible || x.ViewNode == View.TopNode).ToList(); int i = shown.FindIndex(x => x.ViewNode == View.TopNode); return i < 0 ? 0 : i; }
            set { var shown = GetNodeList().Cast<TreeListNode>().Where(x => x.ViewNode != null).ToList(); if (value >= 0 && value < shown.Count) View.TopNode = shown[value].ViewNode; }
        }
        /// <summary>The tree edits no cells in place, so it is always Regular.</summary>
        public TreeListState State => TreeListState.Regular;
        public LineStyle TreeLineStyle { get => View.ShowLines ? LineStyle.Percent50 : LineStyle.None; set => View.ShowLines = value != LineStyle.None; }
    }
}

namespace DevExpress.XtraTreeList.Columns
{
    /// <summary>Whether the column's cells may be edited; the tree edits no cells in place, so these are kept only.</summary>
    public class TreeListOptionsColumn
    {
        public bool ShowInExpressionEditor { get; set; } = true;
        public bool AllowEdit { get; set; } = true;
        public bool ReadOnly { get; set; }
        public bool ShowInCustomizationForm { get; set; } = true;
        public bool AllowSize { get; set; } = true;
        public bool AllowMove { get; set; } = true;
        public bool AllowSort { get; set; } = true;
        public bool AllowMoveToCustomizationForm { get; set; } = true;
    }
    public class TreeListOptionsColumnFilter
    {
        public bool AllowAutoFilter { get; set; } = true;
        public bool AllowFilter { get; set; } = true;
    }
    public class TreeListColumn
    {
        public Data.UnboundColumnType UnboundType { get; set; }
        string caption = "";
        internal TreeList Owner;
        public string FieldName { get; set; } = "";
        public int MinWidth { get; set; } = 20;
        public string Name { get; set; } = "";
        public string Caption { get => caption; set => caption = value ?? ""; }
        /// <summary>
        /// Visible, VisibleIndex and Width are only stored in this stub, which shows just the first
        /// column's values as node text. In DevExpress they hide, order and size the column.
        /// </summary>
        public bool Visible { get; set; } = true;
        public int VisibleIndex { get; set; }
        public int Width { get; set; } = 75;
        public int AbsoluteIndex => Owner == null ? -1 : Owner.Columns.IndexOf(this);
        public object Tag { get; set; }
        public FormatInfo Format { get; } = new FormatInfo();
        public DevExpress.XtraGrid.ColumnSortMode SortMode { get; set; }
        public TreeListOptionsColumn OptionsColumn { get; } = new TreeListOptionsColumn();
        public TreeListOptionsColumnFilter OptionsFilter { get; } = new TreeListOptionsColumnFilter();
        /// <summary>The order the tree sorts its nodes in by this column (on EndSort).</summary>
        public SortOrder SortOrder { get; set; } = SortOrder.None;
    }

    public class TreeListColumnCollection : IEnumerable<TreeListColumn>, IEnumerable
    {
        readonly TreeList owner;
        readonly List<TreeListColumn> list = new List<TreeListColumn>();
        internal TreeListColumnCollection(TreeList owner) { this.owner = owner; }
        public int Count => list.Count;
        public TreeListColumn this[int index] => list[index];
        public TreeListColumn this[string fieldName] => list.FirstOrDefault(c => c.FieldName == fieldName);
        public TreeListColumn Add() { var c = new TreeListColumn { Owner = owner }; list.Add(c); return c; }
        public void Add(TreeListColumn c) { c.Owner = owner; list.Add(c); }
        public TreeListColumn AddField(string fieldName) { var c = Add(); c.FieldName = fieldName; c.Caption = fieldName; return c; }
        public void AddRange(TreeListColumn[] cols) { foreach (var c in cols) Add(c); }
        public int IndexOf(TreeListColumn c) => list.IndexOf(c);
        public void Clear() => list.Clear();
        public IEnumerator<TreeListColumn> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }
}

namespace DevExpress.XtraTreeList.Nodes
{
    /// <summary>A node: its column values, child nodes and state.</summary>
    public partial class TreeListNode
    {
        protected internal TreeListNodes owner;
        readonly Dictionary<object, object> values = new Dictionary<object, object>();
        internal bool expanded, check;
        internal TreeNode ViewNode;
        public TreeListNode(int id, TreeListNodes owner)
        {
            Id = id; this.owner = owner;
            Nodes = new TreeListNodes(owner?.TreeList, this);
        }
        public int Id { get; }
        public TreeListNodes Nodes { get; }
        public TreeListNodes Owner => owner;
        public TreeList TreeList => owner?.TreeList;
        public TreeListNode ParentNode => owner?.ParentNode;
        public TreeListNode RootNode { get { var n = this; while (n.ParentNode != null) n = n.ParentNode; return n; } }
        public object Tag { get; set; }
        bool hasChildren;
        /// <summary>True when the node has child nodes or is marked as having some still to load.</summary>
        public bool HasChildren { get => hasChildren || Nodes.Count > 0; set { hasChildren = value; SyncPlaceholder(); } }
        /// <summary>A node marked as having children still to load shows its expander by an empty row, dropped once it has children.</summary>
        internal void SyncPlaceholder()
        {
            if (ViewNode == null) return;
            var row = ViewNode.Nodes.Cast<TreeNode>().FirstOrDefault(n => n.Tag == null);
            if (hasChildren && Nodes.Count == 0) { if (row == null) ViewNode.Nodes.Add(new TreeNode()); }
            else row?.Remove();
        }
        public int Level => ParentNode == null ? 0 : ParentNode.Level + 1;
        public int Index => owner?.IndexOf(this) ?? -1;
        public bool Visible { get; set; } = true;
        public int ImageIndex { get; set; } = -1;
        public int SelectImageIndex { get; set; } = -1;
        public int StateImageIndex { get; set; } = -1;
        public bool Expanded
        {
            get => expanded;
            set { expanded = value; if (ViewNode != null) { if (value) ViewNode.Expand(); else ViewNode.Collapse(); } }
        }
        public bool Checked { get => check; set { bool changed = check != value; check = value; if (ViewNode != null) ViewNode.Checked = value; if (changed) TreeList?.RaiseNodeChanged(this); } }
        /// <summary>
        /// This stub has only Checked and Unchecked: setting Indeterminate unchecks the node.
        /// DevExpress keeps a third, indeterminate state when AllowIndeterminateCheckState is set.
        /// </summary>
        public CheckState CheckState { get => check ? CheckState.Checked : CheckState.Unchecked; set => Checked = value == CheckState.Checked; }
        public bool Selected
        {
            get => TreeList?.Selection.Contains(this) ?? false;
            set { var t = TreeList; if (t == null) return; if (value) t.Selection.Add(this); else t.Selection.Remove(this); if (value && !t.OptionsSelection.MultiSelect) t.FocusedNode = this; }
        }
        public bool Focused => TreeList?.FocusedNode == this;
        public TreeListNode FirstNode => Nodes.FirstNode;
        public TreeListNode LastNode => Nodes.LastNode;
        public TreeListNode NextNode { get { int i = Index; return owner != null && i + 1 < owner.Count ? owner[i + 1] : null; } }
        public TreeListNode PrevNode { get { int i = Index; return owner != null && i > 0 ? owner[i - 1] : null; } }
        /// <summary>Sets a column value (by index, field name or column); the first column is the shown text.</summary>
        public void SetValue(object column, object value)
        {
            values[Key(column)] = value;
            if (ViewNode != null && IsFirstColumn(column)) ViewNode.Text = Convert.ToString(value);
        }
        public object GetValue(object column) => values.TryGetValue(Key(column), out var v) ? v : null;
        public string GetDisplayText(object column) => Convert.ToString(GetValue(column));
        public object this[object column] { get => GetValue(column); set => SetValue(column, value); }
        object Key(object column)
        {
            if (column is Columns.TreeListColumn c) return c.AbsoluteIndex >= 0 ? (object)c.AbsoluteIndex : c.FieldName;
            if (column is string s && TreeList != null) { var col = TreeList.Columns[s]; if (col != null) return col.AbsoluteIndex; }
            if (column is IConvertible && !(column is string)) return Convert.ToInt32(column);
            return column;
        }
        bool IsFirstColumn(object column) => Equals(Key(column), 0);
        internal string Text => Convert.ToString(GetValue(0));
        public void ExpandAll() { Expanded = true; foreach (TreeListNode n in Nodes) n.ExpandAll(); }
        public void Remove() => owner?.Remove(this);
        public override string ToString() => Text;
    }

    /// <summary>Child nodes of a tree list or of a node; adding one adds its TreeNode to the view.</summary>
    public partial class TreeListNodes : IEnumerable<TreeListNode>, IEnumerable
    {
        readonly List<TreeListNode> list = new List<TreeListNode>();
        TreeList tree;
        public TreeListNodes(TreeList treeList) : this(treeList, null) { }
        internal TreeListNodes(TreeList treeList, TreeListNode parent) { tree = treeList; ParentNode = parent; }
        public TreeList TreeList => tree ?? ParentNode?.TreeList;
        public TreeListNode ParentNode { get; }
        public int Count => list.Count;
        public TreeListNode this[int index] => list[index];
        public TreeListNode FirstNode => list.FirstOrDefault();
        public TreeListNode LastNode => list.LastOrDefault();
        public int IndexOf(TreeListNode node) => list.IndexOf(node);
        TreeNodeCollection ViewNodes => ParentNode != null ? ParentNode.ViewNode?.Nodes : TreeList?.View.Nodes;
        /// <summary>Creates a node from an array of column values (or one value) and adds it.</summary>
        public TreeListNode Add(object nodeData)
        {
            var t = TreeList;
            var n = new TreeListNode(t?.NextId() ?? list.Count, this);
            if (nodeData is object[] arr) for (int i = 0; i < arr.Length; i++) n.SetValue(i, arr[i]);
            else if (nodeData != null) n.SetValue(0, nodeData);
            Add(n);
            return n;
        }
        /// <summary>Adds an existing node (for example a derived node class) to this collection.</summary>
        public void Add(TreeListNode node)
        {
            if (node.owner != null && node.owner != this) node.owner.Remove(node);
            node.owner = this;
            list.Add(node);
            Show(node);
        }
        void Show(TreeListNode node)
        {
            var vn = ViewNodes;
            if (vn == null) return;
            node.ViewNode = new TreeNode(node.Text) { Tag = node, Checked = node.check };
            vn.Add(node.ViewNode);
            foreach (TreeListNode c in node.Nodes) node.Nodes.Show(c);
            node.SyncPlaceholder(); ParentNode?.SyncPlaceholder();
            if (node.expanded) node.ViewNode.Expand();
        }
        public void Remove(TreeListNode node)
        {
            if (!list.Remove(node)) return;
            node.ViewNode?.Remove();
            var t = TreeList;
            if (t != null) { if (t.Selection.Contains(node)) t.Selection.Remove(node); if (t.FocusedNode == node) t.FocusedNode = null; }
        }
        public void Clear() { foreach (var n in list.ToArray()) Remove(n); }
        /// <summary>Orders these nodes and, below them, each level (stable), and the shown nodes with them.</summary>
        internal void SortAll(Comparison<TreeListNode> compare)
        {
            var ordered = list.Select((n, i) => (n, i)).OrderBy(x => x.n, Comparer<TreeListNode>.Create(compare)).ThenBy(x => x.i).Select(x => x.n).ToList();
            list.Clear(); list.AddRange(ordered);
            var vn = ViewNodes;
            if (vn != null && list.All(n => n.ViewNode != null))
            {
                foreach (var n in list) n.ViewNode.Remove();
                foreach (var n in list) { vn.Add(n.ViewNode); if (n.expanded) n.ViewNode.Expand(); }
            }
            foreach (var n in list) n.Nodes.SortAll(compare);
        }
        public IEnumerator<TreeListNode> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }
}
