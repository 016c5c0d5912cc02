/*
 * Edits a working copy of a workflow process: a process name box above a grid of its stages.
 * loadForm clones the given process into _APWFProcess, turns it into a new record by moving its ID
 * to ParentID and zeroing every process and stage ID, and binds the Stages list directly to the
 * grid. Row buttons open the edit form, a parameter dialog or a soft delete, and drag-and-drop
 * reorders the bound list and renumbers ApprovalOrder. Grid events keep the data columns locked
 * except while a row is being edited. User changes raise SomethingChanged, which is invoked
 * without a null check, so a handler must be attached before the control is used.
 */
using Abstracts.AP;
using APEmptyClasses.Functions;
using APForms.Forms;
using APStatic.Enums;
using APUtilities.Models;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.Remoting.Activation;
using System.Security.Policy;
using System.Windows.Forms;
using APApplicationLayer;

namespace APForms.UserControls
{
    [ToolboxItem(true)]
    public partial class ucAPEditWFProcess : DevExpress.XtraEditors.XtraUserControl
    {
        /// <summary>
        /// True only while loadForm runs, so that filling txtProcessName does not raise
        /// SomethingChanged.
        /// </summary>
        private bool _IsLoading = false;
        /// <summary>
        /// The clone being edited; the caller's object passed to loadForm is left untouched, and
        /// results are read back through APWFProcess.
        /// </summary>
        private APWorkFlowProcessAbs _APWFProcess;
        public APWorkFlowProcessAbs APWFProcess { get { return this._APWFProcess; } set { this._APWFProcess = value; } }
        /// <summary>
        /// Reads the live text box, which may differ from _APWFProcess.DisplayName once the user
        /// types.
        /// </summary>
        public string ProcessName { get { return this.txtProcessName.Text; } }

        /// <summary>
        /// Kept only to hand to the stage parameter dialog.
        /// </summary>
        private int _userID = 0;
        public delegate void SomethingChangedEventHandler();
        public event SomethingChangedEventHandler SomethingChanged;
        /// <summary>
        /// Row handle in which data cells may be edited in place; compared against FocusedRowHandle
        /// in gvInfo_ShowingEditor and reset to -1 whenever focus moves.
        /// </summary>
        private int _CurrentEditRowHandle = -1;

        /// <summary>
        /// InitializeComponent must run first, because both helpers use dragDropEvents1 and gvInfo,
        /// which it creates.
        /// </summary>
        public ucAPEditWFProcess()
        {
            InitializeComponent();
            HandleBehaviorDragDropEvents();
            CustomDrawRowIndicator(gcInfo, gvInfo);
        }

        /// <summary>
        /// Must be called before any grid action, since the handlers index _APWFProcess.Stages and
        /// would throw while it is null.
        /// </summary>
        public void loadForm(APWorkFlowProcessAbs process, int iUserID)
        {
            // Set before the text box is filled; the finally block clears it even when loading
            // fails.
            _IsLoading = true;
            _userID = iUserID;
            try
            {
                // Cloned so that grid edits and reordering never reach the caller's instance.
                _APWFProcess = (APWorkFlowProcessAbs)process.Clone();
                // Saved as a new process derived from the old one, e.g. ProcessID 12 gives
                // ParentID 12 and ProcessID 0; a ProcessID of 0 leaves ParentID as it was.
                if (_APWFProcess.ProcessID > 0) { _APWFProcess.ParentID = _APWFProcess.ProcessID; }
                _APWFProcess.ProcessID = 0;

                if (_APWFProcess.Stages != null)
                {
                    foreach (APStageAbs a in _APWFProcess.Stages)
                    {
                        // Zeroed so that every copied stage is saved as a new stage under the new
                        // process.
                        a.StageID = 0;
                        a.ProcessID = 0;
                    }
                }
                else
                {
                    // Guarantees a non-null list, because addStage, the row filter and the editors
                    // all index Stages.
                    _APWFProcess.Stages = new List<APStageAbs>();
                }
                //get the workflow types
                cbTypes.Items.AddRange(Enum.GetValues(typeof(APStatic.Enums.APEnums.WorkFlowTypes)));
                gvInfo.RefreshData();

                // The list itself is the data source, so grid row order and list order are changed
                // together by drag-and-drop.
                gcInfo.DataSource = _APWFProcess.Stages;
                gvInfo.RefreshData();
                txtProcessName.Text = _APWFProcess.DisplayName;
            }
            catch (Exception ex)
            {
                // Shows the full exception text; the finally block still clears _IsLoading.
                XtraMessageBox.Show(ex.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            finally
            {
                _IsLoading = false;
            }
        }

        /// <summary>
        /// Appends a blank stage, focuses it as the last row on the second visible column (Stage,
        /// given the designer column order) and opens the edit form on it.
        /// </summary>
        private void addStage()
        {
            try
            {
                //add new
                APStageAbs tmp = null;
                APEmptyClasses.Functions.CreateEmptyClass empty = new CreateEmptyClass();
                tmp = empty.GetEmptyStage();
                _APWFProcess.Stages.Add(tmp);
                // List<T> raises no change notifications, so the grid is rebound before the new
                // row can be focused.
                UpdateVisible();
                gvInfo.Focus();
                gvInfo.MoveLast();
                gvInfo.FocusedColumn = gvInfo.VisibleColumns[1];
                editStage();
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Refreshes, reassigns and refreshes again so the grid picks up rows added to the plain
        /// list.
        /// </summary>
        private void UpdateVisible()
        {
            gcInfo.RefreshDataSource();
            gcInfo.DataSource = _APWFProcess.Stages;
            gcInfo.RefreshDataSource();
            gvInfo.RefreshData();
        }

        /// <summary>
        /// Unlocks the four data columns, then opens the in-place edit form on the focused row;
        /// focus changes, leaving the row and double-clicks lock them again.
        /// </summary>
        private void editStage()
        {
            colActive.OptionsColumn.AllowEdit = true;
            colStage.OptionsColumn.AllowEdit = true;
            colReqPrevious.OptionsColumn.AllowEdit = true;
            colApprovalCount.OptionsColumn.AllowEdit = true;
            gvInfo.ShowEditForm();
        }

        /// <summary>
        /// The target stage is the first selected row, mapped from row handle to list index.
        /// </summary>
        private void editStageAdvancedParameter()
        {
            try
            {
                // Raised before the dialog opens, so a cancelled dialog still marks the process as
                // changed.
                SomethingChanged();
                APStageAbs stageToEdit = _APWFProcess.Stages[gvInfo.GetDataSourceRowIndex(gvInfo.GetSelectedRows()[0])];
                // The dialog works on a clone; parameters are copied back only on OK, so Cancel
                // leaves the stage as it was.
                APStageAbs clone = (APStageAbs)stageToEdit.Clone();
                if (clone != null)
                {
                    frmAPWorkFlowStageParameter config = new frmAPWorkFlowStageParameter(_userID);
                    if (clone.Parameters == null)
                    {
                        clone.Parameters = new List<APWFStageParameterAbs>();
                    }
                    // For stages that came through loadForm, clone.StageID has already been
                    // zeroed.
                    config.LoadForm(clone.Parameters, clone.StageID, 0, new List<DisplayObj>());
                    if (config.ShowDialog() == DialogResult.OK)
                    {
                        stageToEdit.Parameters = clone.Parameters;
                    }
                }
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Soft delete: the stage stays in the list with IsDeleted set, and gvInfo_CustomRowFilter
        /// hides it on refresh.
        /// </summary>
        private void deleteStage()
        {
            // Raised before confirmation, so answering No or Cancel still flags a change.
            SomethingChanged();
            try
            {
                // Only Yes deletes; No and Cancel do nothing further.
                if (XtraMessageBox.Show("Are you sure you want to delete this stage?", "Delete Stage", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) == DialogResult.Yes)
                {
                    APStageAbs selectedStage = _APWFProcess.Stages[gvInfo.GetDataSourceRowIndex(gvInfo.GetSelectedRows()[0])];
                    if (selectedStage != null)
                    {
                        selectedStage.IsDeleted = true;
                        gvInfo.RefreshData();
                        gcInfo.Refresh();

                    }
                }
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        #region events
        private void btnAddStage_Click(object sender, EventArgs e)
        {
            SomethingChanged();
            addStage();
        }
        private void btnColAdvancedEditStage_Click(object sender, EventArgs e)
        {
            editStageAdvancedParameter();
        }
        private void btnColEditStage_Click(object sender, EventArgs e)
        {
            editStage();
        }
        private void btnColDeleteStage_Click(object sender, EventArgs e)
        {
            deleteStage();
        }

        /// <summary>
        /// Edits made by the user outside loadForm raise SomethingChanged.
        /// </summary>
        private void txtProcessName_EditValueChanged(object sender, EventArgs e)
        {
            if (!_IsLoading)
            {
                SomethingChanged();
            }
        }

        /// <summary>
        /// Decides per cell whether an editor may open: data columns open only in the row held in
        /// _CurrentEditRowHandle, and the button columns always open except Advanced.
        /// </summary>
        private void gvInfo_ShowingEditor(object sender, CancelEventArgs e)
        {
            //we should not be able to edit certain headers
            //its not right to say none are editable since child controls will have their own issues
            if (!(gvInfo.FocusedColumn == colEdit || gvInfo.FocusedColumn == colAdvanced || gvInfo.FocusedColumn == colDelete))
            {
                // Cancelling here also clears AllowEdit on that column, so it stays locked until
                // editStage unlocks it again.
                if (gvInfo.FocusedRowHandle != _CurrentEditRowHandle)
                {
                    gvInfo.FocusedColumn.OptionsColumn.AllowEdit = false;
                    e.Cancel = true;
                }
                else
                {
                    gvInfo.FocusedColumn.OptionsColumn.AllowEdit = true;
                    e.Cancel = false;
                }
            }
            else
            {
                // Focusing a button column locks all four data columns, ending any in-place
                // editing of them.
                colActive.OptionsColumn.AllowEdit = false;
                colStage.OptionsColumn.AllowEdit = false;
                colReqPrevious.OptionsColumn.AllowEdit = false;
                colApprovalCount.OptionsColumn.AllowEdit = false;
                if (gvInfo.FocusedColumn == colAdvanced)
                {
                    APStageAbs stageToEdit = _APWFProcess.Stages[gvInfo.GetDataSourceRowIndex(gvInfo.FocusedRowHandle)];
                    // Same three types that gvInfo_CustomRowCellEdit gives the Advanced button;
                    // for other rows the cell has no editor to open, so it is cancelled.
                    if (stageToEdit.Type == APEnums.WorkFlowTypes.AssignApprover || stageToEdit.Type == APEnums.WorkFlowTypes.AssignClosure || stageToEdit.Type == APEnums.WorkFlowTypes.APFlexibleAssigner)
                    {
                        e.Cancel = false;
                    }
                    else
                    {
                        e.Cancel = true;
                    }
                }
            }
        }

        /// <summary>
        /// A new focused row has no edit permission, and every column other than the three button
        /// columns is locked.
        /// </summary>
        private void gvInfo_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            _CurrentEditRowHandle = -1;
            foreach (GridColumn col in gvInfo.Columns)
            {
                if (col != colEdit && col != colAdvanced && col != colDelete)
                {
                    col.OptionsColumn.AllowEdit = false;
                }
            }
        }

        /// <summary>
        /// Hides the combo and spin buttons again and locks the data columns as the user leaves a
        /// row.
        /// </summary>
        private void gvInfo_BeforeLeaveRow(object sender, RowAllowEventArgs e)
        {
            //turn off combo boxes
            colType.ShowButtonMode = ShowButtonModeEnum.Default;
            colApprovalCount.ShowButtonMode = ShowButtonModeEnum.Default;
            colActive.OptionsColumn.AllowEdit = false;
            colStage.OptionsColumn.AllowEdit = false;
            colReqPrevious.OptionsColumn.AllowEdit = false;
            colApprovalCount.OptionsColumn.AllowEdit = false;
        }

        private void gvInfo_RowCellStyle(object sender, RowCellStyleEventArgs e)
        {
        }

        /// <summary>
        /// colAdvanced has no designer editor, so only AssignApprover, AssignClosure and
        /// APFlexibleAssigner stages get the Advanced button; other rows show a plain cell.
        /// </summary>
        private void gvInfo_CustomRowCellEdit(object sender, CustomRowCellEditEventArgs e)
        {
            APStageAbs stageToEdit = _APWFProcess.Stages[gvInfo.GetDataSourceRowIndex(e.RowHandle)];
            if(stageToEdit.Type == APEnums.WorkFlowTypes.AssignApprover || stageToEdit.Type == APEnums.WorkFlowTypes.AssignClosure || stageToEdit.Type == APEnums.WorkFlowTypes.APFlexibleAssigner)
            {
                if (e.Column == colAdvanced)
                {
                    e.RepositoryItem = btnColAdvancedEditStage;
                }
            }
        }

        private void gcInfo_DoubleClick(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Locks the data columns and marks the mouse event handled, so a double-click does not
        /// start editing.
        /// </summary>
        private void gvInfo_DoubleClick(object sender, EventArgs e)
        {
            colActive.OptionsColumn.AllowEdit = false;
            colStage.OptionsColumn.AllowEdit = false;
            colReqPrevious.OptionsColumn.AllowEdit = false;
            colApprovalCount.OptionsColumn.AllowEdit = false;
            (e as DevExpress.Utils.DXMouseEventArgs).Handled = true;
        }
        #endregion
        #region "Drag and Drop Rows"
        /// <summary>
        /// Hooks the events of the drag-drop behavior that the designer attached to gvInfo.
        /// </summary>
        public void HandleBehaviorDragDropEvents()
        {
            dragDropEvents1.DragDrop += new DevExpress.Utils.DragDrop.DragDropEventHandler(Behavior_DragDrop);
            dragDropEvents1.DragOver += new DevExpress.Utils.DragDrop.DragOverEventHandler(Behavior_DragOver);
        }
        /// <summary>
        /// Uses the grid's own insert position, indicator, action and cursor; Handled stops default
        /// processing.
        /// </summary>
        void Behavior_DragOver(object sender, DevExpress.Utils.DragDrop.DragOverEventArgs e)
        {
            DragOverGridEventArgs args = DragOverGridEventArgs.GetDragOverGridEventArgs(e);
            e.InsertType = args.InsertType;
            e.InsertIndicatorLocation = args.InsertIndicatorLocation;
            e.Action = args.Action;
            Cursor.Current = args.Cursor;
            args.Handled = true;
        }
        /// <summary>
        /// Only rows dragged within the same view are moved, and the move is made in the bound list
        /// rather than through the grid.
        /// </summary>
        void Behavior_DragDrop(object sender, DevExpress.Utils.DragDrop.DragDropEventArgs e)
        {
            GridView targetGridView = e.Target as GridView;
            GridView sourceGridView = e.Source as GridView;
            if (e.Action == DevExpress.Utils.DragDrop.DragDropActions.None || targetGridView != sourceGridView)
                return;
            //get the datasource that will need to be reordered, this is not a set list its complex so its hard to just use gridcontrol.datasource
            List<APStageAbs> orderBox = sourceGridView.GridControl.DataSource as List<APStageAbs>;
            //figure out where the mouse is dropped, and get the corresponding row
            Point targetPoint = targetGridView.GridControl.PointToClient(Cursor.Position);
            GridHitInfo hitInfo = targetGridView.CalcHitInfo(targetPoint);

            // The dragged data are row handles, turned into list indexes and resolved to objects
            // before any removal shifts the indexes.
            int[] indexes = e.GetData<int[]>();
            int targetHandle = hitInfo.RowHandle;
            int targetIndex = targetGridView.GetDataSourceRowIndex(targetHandle);
            // first find the object that needs to be moved, this way we won't worry about ordering failure
            List<APStageAbs> movingObjecs = new List<APStageAbs>();
            foreach (int i in indexes)
            {
                int rowIdx = sourceGridView.GetDataSourceRowIndex(i);
                APStageAbs tmp = orderBox[rowIdx];
                movingObjecs.Add(tmp);
            }
            int newListIndex;
            switch (e.InsertType)
            {
                case DevExpress.Utils.DragDrop.InsertType.After:
                    // Moving up inserts after the target; moving down, removal shifts the target
                    // up by one. Example: A B C D E, drag B after D: targetIndex 3, remove B gives
                    // A C D E, insert at 3 gives A C D B E.
                    newListIndex = targetIndex < indexes[0] ? targetIndex + 1 : targetIndex;
                    for (int i = 0; i < movingObjecs.Count; i++)
                    {
                        var dataSourceItem = movingObjecs[i]; //use this when dragging multiple rows
                        var removeableItem = dataSourceItem;

                        orderBox.Remove(dataSourceItem);
                        orderBox.Insert(targetIndex < indexes[0] ? newListIndex + i : newListIndex, removeableItem);
                    }
                    break;
                case DevExpress.Utils.DragDrop.InsertType.Before:
                    // Example: A B C D E, drag B before E: targetIndex 4 > 1 so index 3; remove B
                    // gives A C D E, insert at 3 gives A C D B E. Inserting in reverse at one
                    // index keeps several dragged rows in their order.
                    newListIndex = targetIndex > indexes[indexes.Length - 1] ? targetIndex - 1 : targetIndex;
                    for (int i = movingObjecs.Count - 1; i >= 0; i--)
                    {
                        var dataSourceItem = movingObjecs[i]; //use this when dragging multiple rows
                        var removeableItem = dataSourceItem;

                        orderBox.Remove(dataSourceItem);
                        orderBox.Insert(newListIndex, removeableItem);
                    }
                    break;
                // A drop onto a row rather than between rows leaves the list unchanged.
                default: //cannot drop inside
                    newListIndex = -1;
                    break;
            }
            // Taken from the list index before renumbering so the moved row can be focused again.
            int newSelectedRowHandle = targetGridView.GetRowHandle(newListIndex);
            // then in the final order, go through and number them off, note that this does not use sort criteria its just based on the movement which is which order it appears in
            for (int i = 0; i < gvInfo.RowCount; i++)
            {
                // Numbers follow visible grid order, so soft-deleted rows hidden by the filter
                // receive no new number.
                _APWFProcess.Stages[gvInfo.GetDataSourceRowIndex(i)].ApprovalOrder = i;
            }
            //sort them along the same value so that they can be moved around on the next one, but using the Approval order value
            _APWFProcess.Stages.Sort();
            //Once we are done, just reselect the row that was moved when we are done
            targetGridView.FocusedRowHandle = newSelectedRowHandle;
            // Reselects the moved row and reports the reorder as a change.
            targetGridView.SelectRow(targetGridView.FocusedRowHandle);
            SomethingChanged();
        }
        #endregion
        #region "draw on indicator column"
        /// <summary>
        /// Widens the indicator column to 50 pixels and paints data-row indicators itself; header
        /// and other indicator parts keep default drawing.
        /// </summary>
        public void CustomDrawRowIndicator(GridControl gridControl, GridView gridView)
        {
            gridView.IndicatorWidth = 50;
            gridView.CustomDrawRowIndicator += new RowIndicatorCustomDrawEventHandler(
           (object s, RowIndicatorCustomDrawEventArgs e) =>
           {
               if (!e.Info.IsRowIndicator) return;
               e.Handled = true;
               // Fills the cell inset by 2 pixels on every side.
               e.Appearance.FillRectangle(e.Cache, new Rectangle(e.Bounds.X + 2, e.Bounds.Y + 2, e.Bounds.Width - 4, e.Bounds.Height - 4));
               // Rows without a glyph get the fill only; others draw their glyph 20 pixels in and
               // 6 down.
               if (e.Info.ImageIndex < 0) return;
               var list = e.Info.ImageCollection as DevExpress.Utils.ImageCollection;
               var image = list.Images[e.Info.ImageIndex];
               e.Cache.Paint.DrawImage(e.Cache, list, e.Info.ImageIndex, new Rectangle(e.Bounds.X + 20, e.Bounds.Y + 6, image.Width, image.Height), true);
           }
      );
        }
        #endregion

        private void gcInfo_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// ListSourceRow indexes Stages directly because the list is the data source; Handled is
        /// set for every row, so only this rule decides visibility.
        /// </summary>
        private void gvInfo_CustomRowFilter(object sender, RowFilterEventArgs e)
        {
            if (_APWFProcess.Stages[e.ListSourceRow].IsDeleted) { e.Visible = false; }
            e.Handled = true;
        }
    }
}
