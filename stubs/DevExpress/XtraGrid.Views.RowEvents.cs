// Stand-in for the DevExpress WinForms suite: row events of DevExpress.XtraGrid column views (RowLoaded,
// RowDeleting/RowDeleted, LayoutUpgrade) and the master-row events of grid views.
using System;
using System.Collections;
using System.ComponentModel;

namespace DevExpress.Data
{
    /// <summary>Raised before a row is deleted; Cancel keeps it.</summary>
    public class RowDeletingEventArgs : CancelEventArgs
    {
        public RowDeletingEventArgs(int rowHandle, object row) { RowHandle = rowHandle; Row = row; }
        public int RowHandle { get; }
        public object Row { get; }
    }
    public delegate void RowDeletingEventHandler(object sender, RowDeletingEventArgs e);

    public class RowDeletedEventArgs : EventArgs
    {
        public RowDeletedEventArgs(int rowHandle, object row) { RowHandle = rowHandle; Row = row; }
        public int RowHandle { get; }
        public object Row { get; }
    }
    public delegate void RowDeletedEventHandler(object sender, RowDeletedEventArgs e);
}

namespace DevExpress.Utils
{
    /// <summary>Raised when a layout saved under another version is restored.</summary>
    public class LayoutUpgradeEventArgs : EventArgs
    {
        public LayoutUpgradeEventArgs(string previousVersion) { PreviousVersion = previousVersion; }
        public string PreviousVersion { get; }
    }
    public delegate void LayoutUpgradeEventHandler(object sender, LayoutUpgradeEventArgs e);
}

namespace DevExpress.XtraGrid.Views.Base
{
    public class RowEventArgs : EventArgs
    {
        public RowEventArgs(int rowHandle) { RowHandle = rowHandle; }
        public int RowHandle { get; }
    }
    public delegate void RowEventHandler(object sender, RowEventArgs e);

    public partial class ColumnView
    {
        /// <summary>Raised for each row once the view has read its data.</summary>
        public event RowEventHandler RowLoaded;
        public event DevExpress.Data.RowDeletingEventHandler RowDeleting;
        public event DevExpress.Data.RowDeletedEventHandler RowDeleted;
        public event DevExpress.Utils.LayoutUpgradeEventHandler LayoutUpgrade;

        /// <summary>Drops the edits of the focused row: the open cell editor and the uncommitted changes of its data row.</summary>
        public void CancelUpdateCurrentRow()
        {
            var g = GridControl?.Grid;
            if (g != null && g.IsCurrentCellInEditMode) g.CancelEdit();
            if (GetRow(FocusedRowHandle) is System.Data.DataRowView drv) drv.CancelEdit();
            RefreshRow(FocusedRowHandle);
        }
        internal void RaiseRowsLoaded()
        {
            if (RowLoaded == null) return;
            for (int h = 0; h < DataRowCount; h++) RowLoaded(this, new RowEventArgs(h));
        }
        internal bool RaiseRowDeleting(int rowHandle, object row)
        {
            var e = new DevExpress.Data.RowDeletingEventArgs(rowHandle, row);
            RowDeleting?.Invoke(this, e);
            return !e.Cancel;
        }
        internal void RaiseRowDeleted(int rowHandle, object row) => RowDeleted?.Invoke(this, new DevExpress.Data.RowDeletedEventArgs(rowHandle, row));
        internal string CurrentLayoutVersion => (this as Grid.GridView)?.OptionsLayout.LayoutVersion ?? "";
        internal void RaiseLayoutUpgrade(string savedVersion)
        {
            if (savedVersion != CurrentLayoutVersion) LayoutUpgrade?.Invoke(this, new DevExpress.Utils.LayoutUpgradeEventArgs(savedVersion));
        }
    }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    /// <summary>Raised before a master row opens or closes its detail; Allow = False keeps it as it is.</summary>
    public class MasterRowCanExpandEventArgs : CustomMasterRowEventArgs
    {
        public MasterRowCanExpandEventArgs(int rowHandle, int relationIndex) : base(rowHandle, relationIndex) { }
        public bool Allow { get; set; } = true;
    }
    public delegate void MasterRowCanExpandEventHandler(object sender, MasterRowCanExpandEventArgs e);

    /// <summary>Asks for the detail rows of a master row; ChildList comes in as the rows of the relation.</summary>
    public class MasterRowGetChildListEventArgs : CustomMasterRowEventArgs
    {
        public MasterRowGetChildListEventArgs(int rowHandle, int relationIndex, IList childList) : base(rowHandle, relationIndex) { ChildList = childList; }
        public IList ChildList { get; set; }
    }
    public delegate void MasterRowGetChildListEventHandler(object sender, MasterRowGetChildListEventArgs e);
}
