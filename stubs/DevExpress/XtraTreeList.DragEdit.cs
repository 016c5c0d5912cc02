// Stand-in for the DevExpress WinForms suite: DevExpress.XtraTreeList in-place editing of a node's text
// (CellValueChanged), AfterFocusNode, and dragging nodes (DXDragEventArgs from a WinForms drag over the tree).
using System;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraTreeList.Columns;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList
{
    public class CellValueChangedEventArgs : NodeEventArgs
    {
        public CellValueChangedEventArgs(TreeListNode node, TreeListColumn column, object value) : base(node) { Column = column; Value = value; }
        public TreeListColumn Column { get; }
        public object Value { get; }
    }
    public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);

    /// <summary>Where a dragged node goes relative to the node under the mouse.</summary>
    public enum DragInsertPosition { None, AsChild, Before, After }

    /// <summary>A drag over a tree list: the dragged node, the node under the mouse and where the drop would put it.</summary>
    public class DXDragEventArgs : EventArgs
    {
        readonly DragEventArgs args;
        public DXDragEventArgs(DragEventArgs args, TreeListNode node, TreeListNode targetNode, DragInsertPosition position)
        { this.args = args; Node = node; TargetNode = targetNode; DragInsertPosition = position; }
        public TreeListNode Node { get; }
        public TreeListNode TargetNode { get; }
        public DragInsertPosition DragInsertPosition { get; }
        public DragDropEffects Effect { get => args.Effect; set => args.Effect = value; }
        public IDataObject Data => args.Data;
    }

    public partial class TreeList
    {
        /// <summary>Raised after a node has taken the focus.</summary>
        public event NodeEventHandler AfterFocusNode;
        /// <summary>Raised when the user has edited a node's text (first column).</summary>
        public event CellValueChangedEventHandler CellValueChanged;

        void HookEditAndDrag()
        {
            View.LabelEdit = true;
            View.BeforeLabelEdit += (s, e) =>
            {
                var first = Columns.Count > 0 ? Columns[0] : null;
                if (!OptionsBehavior.Editable || OptionsBehavior.ReadOnly || first != null && (!first.OptionsColumn.AllowEdit || first.OptionsColumn.ReadOnly)) e.CancelEdit = true;
            };
            View.AfterLabelEdit += (s, e) =>
            {
                if (e.Label == null || !(e.Node.Tag is TreeListNode n)) return;
                n.SetValue(0, e.Label);
                CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(n, Columns.Count > 0 ? Columns[0] : null, e.Label));
            };
            View.ItemDrag += (s, e) =>
            {
                if (!AllowDrop || !(e.Item is TreeNode tn) || !(tn.Tag is TreeListNode n)) return;
                var data = new DataObject();
                data.SetData(typeof(TreeListNode).ToString(), n);
                View.DoDragDrop(data, DragDropEffects.Move | DragDropEffects.Copy);
            };
            View.DragEnter += (s, e) => OnDragEnter(e);
            View.DragOver += (s, e) => OnDragOver(e);
            View.DragDrop += (s, e) => OnDragDrop(e);
            View.DragLeave += (s, e) => OnDragLeave(e);
        }
        public override bool AllowDrop { get => base.AllowDrop; set { base.AllowDrop = value; if (View != null) View.AllowDrop = value; } }
    }
}

namespace System.Windows.Forms
{
    /// <summary>In the WinForms namespace, so that a drag handler reaches it without importing the tree list's.</summary>
    public static class DXDragEventArgsExtensions
    {
        /// <summary>The dragged node (held in the data under the TreeListNode type name), the node under the mouse and,
        /// from the mouse height in that node's row, the insert position: top quarter Before, bottom quarter After,
        /// else AsChild.</summary>
        public static DevExpress.XtraTreeList.DXDragEventArgs GetDXDragEventArgs(this DragEventArgs e, DevExpress.XtraTreeList.TreeList treeList)
        {
            var node = e.Data?.GetData(typeof(DevExpress.XtraTreeList.Nodes.TreeListNode).ToString()) as DevExpress.XtraTreeList.Nodes.TreeListNode;
            var pt = treeList.View.PointToClient(new Point(e.X, e.Y));
            var tn = treeList.View.GetNodeAt(pt);
            var target = tn?.Tag as DevExpress.XtraTreeList.Nodes.TreeListNode;
            var pos = DevExpress.XtraTreeList.DragInsertPosition.None;
            if (tn != null)
            {
                int y = pt.Y - tn.Bounds.Top, h = Math.Max(1, tn.Bounds.Height);
                pos = y < h / 4 ? DevExpress.XtraTreeList.DragInsertPosition.Before : y >= h - h / 4 ? DevExpress.XtraTreeList.DragInsertPosition.After : DevExpress.XtraTreeList.DragInsertPosition.AsChild;
            }
            return new DevExpress.XtraTreeList.DXDragEventArgs(e, node, target, pos);
        }
    }
}
