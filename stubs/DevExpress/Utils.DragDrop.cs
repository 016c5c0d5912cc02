// Stand-in for the DevExpress WinForms suite: DevExpress.Utils.DragDrop (dragging rows within and between grid
// views) and the grid's drag source, DevExpress.XtraGrid.Extensions. Only the members the project's files call.
// The behavior starts a WinForms drag with the handles of the selected rows when the mouse moves past the drag
// size with the left button down, and raises DragOver and DragDrop on its DragDropEvents over the target view.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.Utils.DragDrop
{
    public enum DragDropActions { None = 0, Copy = 1, Move = 2, Link = 4, All = 7 }
    public enum InsertType { None = 0, Before, After, AsChild }

    public class DragOverEventArgs : EventArgs
    {
        internal DragOverEventArgs(object source, object target, object data, Point location, DragDropActions allowed)
        { Source = source; Target = target; Data = data; Location = location; AllowedActions = allowed; }
        public object Source { get; }
        public object Target { get; }
        public object Data { get; }
        /// <summary>The mouse position in screen coordinates.</summary>
        public Point Location { get; }
        public DragDropActions AllowedActions { get; }
        public DragDropActions Action { get; set; } = DragDropActions.None;
        public InsertType InsertType { get; set; }
        /// <summary>
        /// A location a handler sets is ignored, since no insert indicator is drawn here.
        /// DevExpress draws the indicator line at the place this names.
        /// </summary>
        public object InsertIndicatorLocation { get; set; }
        public Cursor Cursor { get; set; } = Cursors.Default;
        public bool Handled { get; set; }
        public T GetData<T>() => Data is T t ? t : default(T);
    }
    public delegate void DragOverEventHandler(object sender, DragOverEventArgs e);

    public class DragDropEventArgs : EventArgs
    {
        internal DragDropEventArgs(object source, object target, object data, Point location, DragDropActions action, InsertType insertType)
        { Source = source; Target = target; Data = data; Location = location; Action = action; InsertType = insertType; }
        public object Source { get; }
        public object Target { get; }
        public object Data { get; }
        public Point Location { get; }
        public DragDropActions Action { get; set; }
        public InsertType InsertType { get; set; }
        public bool Handled { get; set; }
        public T GetData<T>() => Data is T t ? t : default(T);
    }
    public delegate void DragDropEventHandler(object sender, DragDropEventArgs e);

    /// <summary>The events of drag-and-drop behaviors that name it.</summary>
    public class DragDropEvents : Component
    {
        public DragDropEvents() { }
        public DragDropEvents(IContainer container) : this() { container?.Add(this); }
        /// <summary>
        /// Only DragOver and DragDrop are raised here. The DevExpress DragDropEvents also raises
        /// BeginDragDrop, DragEnter, DragLeave and EndDragDrop.
        /// </summary>
        public event DragOverEventHandler DragOver;
        public event DragDropEventHandler DragDrop;
        internal void RaiseDragOver(object behavior, DragOverEventArgs e) => DragOver?.Invoke(behavior, e);
        internal void RaiseDragDrop(object behavior, DragDropEventArgs e) => DragDrop?.Invoke(behavior, e);
    }

    /// <summary>Lets rows be dragged from a grid view and dropped on one.</summary>
    public class DragDropBehavior : Behaviors.Behavior
    {
        const string Format = "DevExpress.Utils.DragDrop.Rows";
        Point downAt; bool down;
        ColumnView view;
        DragOverEventArgs lastOver;
        public bool AllowDrop { get; set; } = true;
        public bool AllowDrag { get; set; } = true;
        /// <summary>
        /// Stored only. No drag preview is drawn here, unlike DevExpress, which shows an image of
        /// the dragged rows while this is true.
        /// </summary>
        public bool PreviewVisible { get; set; } = true;
        public Type SourceType { get; private set; }
        public DragDropEvents Events { get; private set; }

        public static DragDropBehavior Create(Type sourceType, bool previewVisible, bool allowDrop, bool allowDrag, DragDropEvents events)
            => new DragDropBehavior { SourceType = sourceType, PreviewVisible = previewVisible, AllowDrop = allowDrop, AllowDrag = allowDrag, Events = events };

        protected internal override void Attach(object target)
        {
            view = target as ColumnView;
            if (view == null) return;
            if (view.GridControl != null) Hook(view.GridControl.Grid);
            else view.Layout += OnViewLayout;
        }
        void OnViewLayout(object s, EventArgs e)
        {
            if (view.GridControl == null) return;
            view.Layout -= OnViewLayout;
            Hook(view.GridControl.Grid);
        }
        void Hook(DataGridView g)
        {
            g.AllowDrop = AllowDrop;
            g.MouseDown += (s, e) => { down = e.Button == MouseButtons.Left && g.HitTest(e.X, e.Y).RowIndex >= 0; downAt = e.Location; };
            g.MouseUp += (s, e) => down = false;
            g.MouseMove += (s, e) =>
            {
                if (!down || !AllowDrag) return;
                var drag = SystemInformation.DragSize;
                if (Math.Abs(e.X - downAt.X) < drag.Width && Math.Abs(e.Y - downAt.Y) < drag.Height) return;
                down = false;
                var rows = view.GetSelectedRows();
                if (rows.Length == 0 && view.FocusedRowHandle >= 0) rows = new[] { view.FocusedRowHandle };
                if (rows.Length == 0) return;
                var data = new DataObject(Format, new Payload { Source = view, Rows = rows });
                g.DoDragDrop(data, DragDropEffects.Move | DragDropEffects.Copy);
            };
            g.DragOver += (s, e) =>
            {
                var p = e.Data.GetData(Format) as Payload;
                if (p == null || !AllowDrop) { e.Effect = DragDropEffects.None; return; }
                var a = new DragOverEventArgs(p.Source, view, p.Rows, new Point(e.X, e.Y), DragDropActions.Move | DragDropActions.Copy);
                a.Action = DragDropActions.Move;
                Events?.RaiseDragOver(this, a);
                lastOver = a;
                e.Effect = a.Action == DragDropActions.None ? DragDropEffects.None : a.Action == DragDropActions.Copy ? DragDropEffects.Copy : DragDropEffects.Move;
            };
            g.DragDrop += (s, e) =>
            {
                var p = e.Data.GetData(Format) as Payload;
                if (p == null) return;
                var over = lastOver;
                var d = new DragDropEventArgs(p.Source, view, p.Rows, new Point(e.X, e.Y), over?.Action ?? DragDropActions.Move, over?.InsertType ?? InsertType.None);
                Events?.RaiseDragDrop(this, d);
                lastOver = null;
            };
        }
        [Serializable] class Payload { public ColumnView Source; public int[] Rows; }
    }
}

namespace DevExpress.XtraGrid.Extensions
{
    /// <summary>Names the rows of a column view as what a drag-and-drop behavior drags.</summary>
    public class ColumnViewDragDropSource { }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    using DevExpress.Utils.DragDrop;
    using DevExpress.XtraGrid.Views.Grid.ViewInfo;

    /// <summary>The drop place in a grid view for a drag: before or after the row under the mouse.</summary>
    public class DragOverGridEventArgs
    {
        public InsertType InsertType { get; set; }
        public object InsertIndicatorLocation { get; set; }
        public DragDropActions Action { get; set; }
        public Cursor Cursor { get; set; } = Cursors.Default;
        public bool Handled { get; set; }
        public GridHitInfo HitInfo { get; private set; }

        public static DragOverGridEventArgs GetDragOverGridEventArgs(DragOverEventArgs e)
        {
            var r = new DragOverGridEventArgs { Action = DragDropActions.None, Cursor = Cursors.No };
            var view = e.Target as GridView;
            var g = view?.GridControl?.Grid;
            if (g == null) return r;
            var pt = g.PointToClient(e.Location);
            r.HitInfo = view.CalcHitInfo(pt);
            var ht = g.HitTest(pt.X, pt.Y);
            if (ht.RowIndex < 0) return r;
            var rect = g.GetRowDisplayRectangle(ht.RowIndex, false);
            r.InsertType = pt.Y < rect.Top + rect.Height / 2 ? InsertType.Before : InsertType.After;
            r.InsertIndicatorLocation = r.InsertType == InsertType.Before ? rect.Top : rect.Bottom;
            r.Action = e.Source == e.Target ? DragDropActions.Move : DragDropActions.Copy;
            r.Cursor = Cursors.Default;
            return r;
        }
    }
}
