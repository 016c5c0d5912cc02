// Stand-in for the DevExpress WinForms suite: the record navigator of DevExpress.XtraGrid.GridControl, a strip of
// WinForms buttons acting on the grid's main view (first, previous, next, last, append, remove, end/cancel edit).
using System;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraGrid
{
    public class NavigatorButton
    {
        internal Button Button;
        public bool Enabled { get => Button.Enabled; set => Button.Enabled = value; }
        public bool Visible { get => Button.Visible; set => Button.Visible = value; }
        /// <summary>
        /// Hint is only stored in this stub and never shown, unlike DevExpress, where a navigator
        /// button's hint appears as its tooltip.
        /// </summary>
        public string Hint { get; set; } = "";
    }

    public class NavigatorButtons
    {
        public NavigatorButton First { get; } = new NavigatorButton();
        public NavigatorButton Prev { get; } = new NavigatorButton();
        public NavigatorButton Next { get; } = new NavigatorButton();
        public NavigatorButton Last { get; } = new NavigatorButton();
        public NavigatorButton Append { get; } = new NavigatorButton();
        public NavigatorButton Remove { get; } = new NavigatorButton();
        public NavigatorButton EndEdit { get; } = new NavigatorButton();
        public NavigatorButton CancelEdit { get; } = new NavigatorButton();
    }

    public class GridControlNavigator : FlowLayoutPanel
    {
        readonly GridControl grid;
        public GridControlNavigator(GridControl grid)
        {
            this.grid = grid;
            Dock = DockStyle.Bottom; Height = 24; Visible = false; WrapContents = false;
            Add(Buttons.First, "|<", v => v.MoveFirst());
            Add(Buttons.Prev, "<", v => v.MovePrev());
            Add(Buttons.Next, ">", v => v.MoveNext());
            Add(Buttons.Last, ">|", v => v.MoveLast());
            Add(Buttons.Append, "+", v => v.AddNewRow());
            Add(Buttons.Remove, "-", v => v.DeleteRow(v.FocusedRowHandle));
            Add(Buttons.EndEdit, "\u2713", v => { v.CloseEditor(); v.UpdateCurrentRow(); });
            Add(Buttons.CancelEdit, "x", v => v.CancelUpdateCurrentRow());
        }
        public NavigatorButtons Buttons { get; } = new NavigatorButtons();
        void Add(NavigatorButton nb, string text, Action<ColumnView> act)
        {
            nb.Button = new Button { Text = text, Width = 26, Height = 20, Margin = new Padding(1), FlatStyle = FlatStyle.Flat, TabStop = false };
            nb.Button.Click += (s, e) => { if (grid.MainView is ColumnView v) act(v); };
            Controls.Add(nb.Button);
        }
    }
}
