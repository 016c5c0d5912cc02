using System;
using System.Linq;
using System.Drawing;
using System.Windows.Forms;
using System.Data;
using System.IO;
using APStatic.Enums;
using DevExpress.Utils.Menu;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using APBusiness;

namespace Caliber.Desktop.Controls.DX
{
    public partial class ActionsGridView : XtraUserControl
    {
        #region Fields

        private APEnums.WorkFlowActionTypes[] _actionTypes;
        #endregion

        #region Properties

        public Abstracts.AP.APInvoiceActionListABS Actions { get; private set; }

        /// <summary>
        /// This is write-only from outside and is read by Save.
        /// </summary>
        public int InvoiceID { private get; set; }

        /// <summary>
        /// Returns the view's handle, which is negative when no data row is focused.
        /// </summary>
        public int FocusedRowHandle
        {
            get { return gvActions.FocusedRowHandle; }
        }

        public String FilterString { get; set; }

        public bool HideReversals { get; set; }

        public bool AllowShowHideReversals { get; set; }

        public DevExpress.XtraGrid.Views.Grid.GridView GridView
        {
            get => this.gvActions;
        }

        #endregion

        #region Events

        public event EventHandler SelectedIndexChanged;

        #endregion
        #region Constructors

        public ActionsGridView()
        {
            InitializeComponent();
            HideReversals = false;
            AllowShowHideReversals = true;
            Actions = APFactory.EmptyInvoiceActionList();
        }

        #endregion

        #region Load Methods

        /// <summary>
        /// Loads workflow actions into the grid.
        /// </summary>
        /// <param name="actions">The actions to load.</param>
        public void LoadActions(Abstracts.AP.APInvoiceActionListABS actions)
        {
            this.Actions = actions;
            PopulateGridView();
        }

        /// <summary>
        /// Loads workflow actions into the grid, filtering the available actions
        /// based on the workflow action types passed in.
        /// </summary>
        /// <param name="oActions">The workflow actions to load.</param>
        /// <param name="eActionTypes">The types of workflow actions to show in the grid.</param>
        public void LoadActions(Abstracts.AP.APInvoiceActionListABS oActions, params APEnums.WorkFlowActionTypes[] eActionTypes)
        {
            this.Actions = oActions;
            // Calling with no types stores an empty array, which adds no type clause to the
            // filter. The one-argument overload leaves the stored types unchanged.
            this._actionTypes = eActionTypes;
            PopulateGridView();
        }

        #endregion

        /// <summary>
        /// Saves all user-defined workflow actions.
        /// </summary>
        public void Save()
        {
            // An InvoiceID of zero means none has been set, so there is nothing to stamp on the
            // actions.
            if (InvoiceID == 0)
            {
                throw new InvalidOperationException("Can't save invoice actions with an invalid invoice ID.");
            }

            foreach (Abstracts.AP.APInvoiceActionABS oAction in Actions)
            {
                // Only actions with no invoice yet get this ID. Actions that already have one keep
                // it.
                if (oAction.InvoiceID == 0)
                {
                    oAction.InvoiceID = InvoiceID;
                }
            }
        }

        /// <summary>
        /// Adds a workflow action to the grid.
        /// </summary>
        /// <param name="action">The <see cref="Abstracts.AP.APInvoiceActionABS"/> to add.</param>
        public void Add(Abstracts.AP.APInvoiceActionABS action)
        {
            Actions.Add(action);
            PopulateGridView();

            // The list is rebuilt by PopulateGridView, so the new action's data source index is
            // mapped to its current row handle before focusing it.
            gvActions.FocusedRowHandle = gvActions.GetRowHandle(((System.Collections.IEnumerable)gcActions.DataSource).Cast<Abstracts.AP.APInvoiceActionABS>().ToList().IndexOf(action));
        }

        /// <summary>
        /// Removes all the workflow actions from the grid.
        /// </summary>
        public void Clear()
        {
            Actions.Clear();
            PopulateGridView();
        }

        /// <summary>
        /// Exports the view as it is shown, so the active filter and sorting carry into the HTML.
        /// </summary>
        public string GridViewHTMLTable()
        {
            string output;
            MemoryStream stream = new MemoryStream();

            try
            {
                // Stream the actions grid
                gvActions.ExportToHtml(stream);
                stream.Seek(0, SeekOrigin.Begin);

                // Get string from memory stream
                output = new StreamReader(stream).ReadToEnd();
            }
            finally
            {
                stream.Close();
            }

            return output;
        }

        /// <summary>
        /// Returns the invoice workflow action currently selected in the grid.
        /// </summary>
        /// <returns>The selected invoice workflow action.</returns>
        public Abstracts.AP.APInvoiceActionABS GetSelectedAction()
        {
            // A negative data source index means no data row has focus, so null is returned
            // instead of indexing into Actions.
            return gvActions.GetDataSourceRowIndex(gvActions.FocusedRowHandle) >= 0
                ? (Abstracts.AP.APInvoiceActionABS)gvActions.GetRow(gvActions.FocusedRowHandle)
                : null;
        }

        private delegate void LoadGridControlDelegate();

        /// <summary>
        /// Loads actions into the grid view.
        /// </summary>
        private void PopulateGridView()
        {
            // Called off the UI thread, this re-runs itself on the grid's thread through Invoke
            // and waits for it to finish before returning.
            if (gcActions.InvokeRequired)
            {
                LoadGridControlDelegate d = new LoadGridControlDelegate(PopulateGridView);
                gcActions.Invoke(d);
                return;
            }

            // The grid binds to a list copied from Actions, so later changes to Actions show only
            // after PopulateGridView runs again.
            gcActions.DataSource = this.Actions.ToList()
                                                    .OrderBy(a => a.ActionTakenDate)
                                                    .ThenBy(a => a.ActionID);

            // Set filter on grid view
            FilterString = GetFilterString();
            // With no actions the filter is left as it was, so a filter from an earlier load stays
            // on the view.
            if (Actions.Count() > 0)
                gvActions.ActiveFilter.NonColumnFilter = GetFilterString();
            // Hide the filter panel
            gvActions.OptionsView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
            gvActions.BestFitColumns();

        }

        /// <summary>
        /// Called before the popupmenu is shown; allows for customizing the menu
        /// </summary>
        private void gvActions_PopupMenuShowing(object sender, DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs e)
        {
            if (e.Menu != null && e.Menu.Items != null)
            {
                foreach (DXMenuItem thisItem in e.Menu.Items)
                {
                    // The menu item is found by its caption text, so a different caption or a
                    // localized one would not be disabled.
                    if (thisItem.Caption == "Hide This Column")
                    {
                        thisItem.Enabled = false;
                    }
                }
            }
        }

        /// <summary>
        /// Called when the style for an individual cell is required
        /// </summary>
        private void gvActions_RowCellStyle(object sender, DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs e)
        {
            DevExpress.XtraGrid.Views.Grid.GridView thisView = (DevExpress.XtraGrid.Views.Grid.GridView)sender;
            // This cast assumes every row the view styles is an invoice action.
            Abstracts.AP.APInvoiceActionABS action = (Abstracts.AP.APInvoiceActionABS)thisView.GetRow(e.RowHandle);

            // Strike-through text for reversed actions
            for (int colIndex = 0; colIndex < thisView.Columns.Count; colIndex++)
                e.Appearance.Font = new Font(e.Appearance.Font, (action.Reversed ? FontStyle.Strikeout : FontStyle.Regular));
        }

        /// <summary>
        /// Returns a string that can be used to filter actions.
        /// </summary>
        /// <returns>Filter string to apply to the actions.</returns>
        private string GetFilterString()
        {
            string filter = string.Empty;
            // With two types and HideReversals set, the result is "[ActionType] IN
            // ('<first>','<second>') AND  [Reversed] = false".
            if (_actionTypes?.Length > 0)
            {
                filter = "[ActionType] IN (";
                for (int i = 0; i < _actionTypes.Length; i++)
                {
                    if (i > 0) filter += ",";
                    filter += "'" + _actionTypes[i].ToString() + "'";
                }
                filter += ")";
            }

            if (HideReversals)
            {
                // AND is added only when a type clause comes before it, so the reversal clause can
                // also stand alone.
                if (filter != "") filter += " AND ";
                filter += " [Reversed] = false";
            }

            return filter;
        }

        private void gvActions_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
        }

        public object GetRow(int rowHandle)
        {
            return gvActions.GetRow(rowHandle);
        }

        public object GetFocusedRow()
        {
            return gvActions.GetRow(gvActions.FocusedRowHandle);
        }

        public void SetFocus()
        {
            gcActions.FocusedView.Focus();
        }

        private void btnShowHideReversals_Click(object sender, EventArgs e)
        {
            HideReversals = !HideReversals;
            // Reloading the same list rebuilds the filter string with the toggled HideReversals
            // value.
            this.LoadActions(Actions);
        }

    }
}
