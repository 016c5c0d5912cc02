// Stand-in for the DevExpress WinForms suite: further DevExpress.XtraTreeList members the project's files call
// (drag-and-drop options, node order, node copies, checked nodes, unbound column types, cell tool tips).
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraTreeList.Columns;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList.Data
{
    public enum UnboundColumnType { Bound = 0, Integer, Decimal, DateTime, String, Boolean, Object }
}

namespace DevExpress.XtraTreeList.ViewInfo
{
    /// <summary>The tool tip of a cell: its node, column and text.</summary>
    public class TreeListCellToolTipInfo
    {
        public TreeListCellToolTipInfo(TreeListNode node, TreeListColumn column, object obj) { Node = node; Column = column; Object = obj; }
        public TreeListNode Node { get; }
        public TreeListColumn Column { get; }
        public object Object { get; }
        public string Text => Node?.GetDisplayText(Column != null ? (object)Column : 0) ?? "";
    }
}

namespace DevExpress.XtraTreeList
{
    public enum DragNodesMode { None = 0, Single, Multiple }
    public enum TreeListAnimationType { Default = 0, AnimateAllContent, AnimateFocusedNode, NeverAnimate }

    /// <summary>Whether nodes may be dragged; any mode but None lets the user drag nodes within and out of the tree.</summary>
    public class TreeListOptionsDragAndDrop
    {
        internal TreeList Owner;
        DragNodesMode mode;
        public DragNodesMode DragNodesMode { get => mode; set { mode = value; if (Owner != null && value != DragNodesMode.None) Owner.AllowDrop = true; } }
    }

    public partial class TreeList
    {
        /// <summary>Starts editing the focused node's text.</summary>
        public void ShowEditor() { if (OptionsBehavior.Editable && !OptionsBehavior.ReadOnly) focused?.ViewNode?.BeginEdit(); }
        /// <summary>Ends editing, keeping the text typed.</summary>
        public void HideEditor() { if (focused?.ViewNode != null && focused.ViewNode.IsEditing) focused.ViewNode.EndEdit(false); }
        public int MinWidth { get; set; } = 20;
        /// <summary>The indent of each level of nodes.</summary>
        public int TreeLevelWidth { get => View.Indent; set { if (value > 0) View.Indent = value; } }
        public DevExpress.Utils.ToolTipController ToolTipController { get; set; }
        TreeListOptionsDragAndDrop dragOptions;
        public TreeListOptionsDragAndDrop OptionsDragAndDrop => dragOptions ?? (dragOptions = new TreeListOptionsDragAndDrop { Owner = this });
        /// <summary>The tree keeps no filter; the flag is kept as set.</summary>
        public bool ActiveFilterEnabled { get; set; } = true;
        /// <summary>The node's position among its siblings.</summary>
        public int GetNodeIndex(TreeListNode node) => node?.Owner?.IndexOf(node) ?? -1;
        /// <summary>Moves the node to the given position among its siblings.</summary>
        public void SetNodeIndex(TreeListNode node, int index) => node?.Owner?.Move(node, index);
        /// <summary>Shows the node's current first-column value.</summary>
        public void RefreshNode(TreeListNode node) { if (node?.ViewNode != null) node.ViewNode.Text = node.GetDisplayText(0); }
        public List<TreeListNode> GetAllCheckedNodes() => GetNodeList().Cast<TreeListNode>().Where(n => n.Checked).ToList();
        internal void CheckChildren(TreeListNode n)
        {
            if (!OptionsBehavior.AllowRecursiveNodeChecking) return;
            foreach (TreeListNode c in n.Nodes) if (c.Checked != n.Checked) c.Checked = n.Checked;
        }
    }
}

namespace DevExpress.XtraTreeList.Nodes
{
    public partial class TreeListNode
    {
        /// <summary>The data row (or object) the node was made from; Nothing for unbound nodes.</summary>
        public object Data { get; set; }
        /// <summary>A copy of the node (its values, tag, state and child nodes), belonging to no tree yet.</summary>
        public object Clone()
        {
            var c = new TreeListNode(TreeList?.NextId() ?? -1, null) { Tag = Tag, Data = Data, ImageIndex = ImageIndex, SelectImageIndex = SelectImageIndex, StateImageIndex = StateImageIndex, expanded = expanded, check = check };
            foreach (var kv in values) c.values[kv.Key] = kv.Value;
            foreach (TreeListNode child in Nodes) c.Nodes.Add((TreeListNode)child.Clone());
            return c;
        }
        /// <summary>The next node shown below this one (its first child when expanded, else the next sibling of it or of a parent).</summary>
        public TreeListNode NextVisibleNode
        {
            get
            {
                if (Expanded && Nodes.Count > 0) return Nodes[0];
                for (var n = this; n != null; n = n.ParentNode) if (n.NextNode != null) return n.NextNode;
                return null;
            }
        }
        /// <summary>Expands the node, and its children too when expandChildren is set.</summary>
        public void Expand(bool expandChildren = false) { if (expandChildren) ExpandAll(); else Expanded = true; }
        public void Collapse() => Expanded = false;
    }

    public partial class TreeListNodes
    {
        internal void Move(TreeListNode node, int index)
        {
            if (!list.Remove(node)) return;
            index = Math.Max(0, Math.Min(index, list.Count));
            list.Insert(index, node);
            var vn = ViewNodes;
            if (vn == null || node.ViewNode == null) return;
            bool exp = node.expanded;
            node.ViewNode.Remove();
            vn.Insert(index, node.ViewNode);
            if (exp) node.ViewNode.Expand();
        }
    }
}
