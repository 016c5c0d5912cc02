// Stand-in for the DevExpress WinForms suite: master-detail of DevExpress.XtraGrid grid views. A master row's
// detail (the rows of a DataRelation of its DataRow) opens in a window under the grid, shown by the level's
// template view (GridControl.LevelTree) or a plain grid view; MasterRowExpanded is raised once it is open.
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace DevExpress.XtraGrid.Views.Grid
{
    public class CustomMasterRowEventArgs : EventArgs
    {
        public CustomMasterRowEventArgs(int rowHandle, int relationIndex) { RowHandle = rowHandle; RelationIndex = relationIndex; }
        public int RowHandle { get; }
        public int RelationIndex { get; }
    }
    public delegate void CustomMasterRowEventHandler(object sender, CustomMasterRowEventArgs e);

    /// <summary>Asks for the caption of a master row's detail; RelationName comes in as the relation's name.</summary>
    public class MasterRowGetRelationNameEventArgs : CustomMasterRowEventArgs
    {
        public MasterRowGetRelationNameEventArgs(int rowHandle, int relationIndex, string relationName) : base(rowHandle, relationIndex) { RelationName = relationName; }
        public string RelationName { get; set; }
    }
    public delegate void MasterRowGetRelationNameEventHandler(object sender, MasterRowGetRelationNameEventArgs e);

    public partial class GridView
    {
        readonly Dictionary<Tuple<int, int>, GridView> detailViews = new Dictionary<Tuple<int, int>, GridView>();
        Form detailWindow;
        public event CustomMasterRowEventHandler MasterRowExpanded;
        public event CustomMasterRowEventHandler MasterRowCollapsed;
        public event MasterRowGetRelationNameEventHandler MasterRowGetRelationDisplayCaption;
        public event MasterRowCanExpandEventHandler MasterRowExpanding;
        public event MasterRowCanExpandEventHandler MasterRowCollapsing;
        public event MasterRowGetChildListEventHandler MasterRowGetChildList;
        bool AllowMasterRow(MasterRowCanExpandEventHandler h, int rowHandle, int relationIndex)
        {
            var a = new MasterRowCanExpandEventArgs(rowHandle, relationIndex);
            h?.Invoke(this, a);
            return a.Allow;
        }
        /// <summary>For a detail view: the relation whose rows it shows.</summary>
        public string LevelName { get; internal set; } = "";

        DataRelation Relation(int rowHandle, int relationIndex)
        {
            DataRow row = GetDataRow(rowHandle);
            if (row == null || relationIndex < 0 || relationIndex >= row.Table.ChildRelations.Count) return null;
            return row.Table.ChildRelations[relationIndex];
        }

        /// <summary>The view that shows an open master row's detail rows; Nothing while it is closed.</summary>
        public GridView GetDetailView(int rowHandle, int relationIndex)
        {
            detailViews.TryGetValue(Tuple.Create(rowHandle, relationIndex), out GridView v);
            return v;
        }


        /// <summary>Opens (or closes) the detail rows of a master row.</summary>
        public void SetMasterRowExpanded(int rowHandle, int relationIndex, bool expand)
        {
            var key = Tuple.Create(rowHandle, relationIndex);
            if (!expand)
            {
                if (!detailViews.ContainsKey(key) || !AllowMasterRow(MasterRowCollapsing, rowHandle, relationIndex)) return;
                if (!detailViews.Remove(key)) return;
                detailWindow?.Close();
                MasterRowCollapsed?.Invoke(this, new CustomMasterRowEventArgs(rowHandle, relationIndex));
                return;
            }
            DataRelation rel = Relation(rowHandle, relationIndex);
            if (rel == null || detailViews.ContainsKey(key)) return;
            if (!AllowMasterRow(MasterRowExpanding, rowHandle, relationIndex)) return;
            // Every other open detail is closed first, so only one master row is open at a time in
            // this stub; DevExpress keeps several open unless
            // OptionsDetail.AllowOnlyOneMasterRowExpanded is set.
            foreach (var k in detailViews.Keys.ToList()) SetMasterRowExpanded(k.Item1, k.Item2, false);
            DataTable rows = rel.ChildTable.Clone();
            foreach (DataRow r in GetDataRow(rowHandle).GetChildRows(rel)) rows.ImportRow(r);
            var childList = new MasterRowGetChildListEventArgs(rowHandle, relationIndex, rows.DefaultView);
            MasterRowGetChildList?.Invoke(this, childList);
            var level = GridControl?.LevelTree.Nodes.FirstOrDefault(n => n.RelationName == rel.RelationName);
            // The level's template view itself shows the detail rows here, while DevExpress shows
            // each detail in a clone of that pattern view.
            var view = level?.LevelTemplate as GridView ?? new GridView();
            var grid = new GridControl { Dock = DockStyle.Fill };
            grid.MainView = view;
            grid.DataSource = childList.ChildList is DataView dv && dv.Table == rows ? (object)rows : childList.ChildList;
            // The detail opens in a separate tool window placed under the grid, unlike DevExpress,
            // which shows it inside the grid beneath the master row.
            detailWindow = new Form { Text = rel.RelationName, FormBorderStyle = FormBorderStyle.SizableToolWindow, ShowInTaskbar = false, StartPosition = FormStartPosition.Manual, Size = new Size(Math.Max(300, GridControl?.Width ?? 300), 200) };
            if (GridControl != null) detailWindow.Location = GridControl.PointToScreen(new Point(0, GridControl.Height));
            detailWindow.Controls.Add(grid);
            detailWindow.FormClosed += (s, e) => { if (detailViews.Remove(key)) MasterRowCollapsed?.Invoke(this, new CustomMasterRowEventArgs(rowHandle, relationIndex)); };
            view.LevelName = rel.RelationName;
            view.ParentView = this;
            detailViews[key] = view;
            var caption = new MasterRowGetRelationNameEventArgs(rowHandle, relationIndex, rel.RelationName);
            MasterRowGetRelationDisplayCaption?.Invoke(this, caption);
            detailWindow.Text = caption.RelationName;
            detailWindow.Show(GridControl?.FindForm());
            MasterRowExpanded?.Invoke(this, new CustomMasterRowEventArgs(rowHandle, relationIndex));
        }
    }
}
