/*
 * Shows one workflow process as a stages grid and a client-assignment grid that share one area,
 * toggled by a button. Setting Process fills the stages grid and then re-derives the client check
 * marks. Setting Clients re-derives only the check marks. User actions are not applied here; they
 * are raised as events for the host to handle. The _IsLoading flag keeps check marks set by code
 * from being reported as user changes.
 */
using Abstracts;
using Abstracts.AP;
using APForms.Forms;
using APUtilities.Models;
using DevExpress.XtraLayout.Utils;
using DevExpress.XtraEditors;
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using DevExpress.XtraGrid.Views.Base;
using System.Linq;
using AlmeVo;

namespace APForms.UserControls
{
    public partial class ucAPWFProcessInfo : XtraUserControl
    {
        #region Properties
        /// <summary>
        /// Only passed to the edit dialog opened by btnEdit_Click.
        /// </summary>
        public int UserID { get; set; }
        /// <summary>
        /// Write-only switches for the layout items that hold the buttons; an item set to Never is
        /// removed from the layout and the remaining items reflow.
        /// </summary>
        public LayoutVisibility SetMasterButtonVisible
        {
            set { lci_btnSetMaster.Visibility = value; }
        }
        public LayoutVisibility SwitchClientProcessButtonVisible
        {
            set { lci_btnSwitchClientProcess.Visibility = value; }
        }
        public LayoutVisibility EditButtonVisible
        {
            set { lci_btnEdit.Visibility = value; }
        }
        public LayoutVisibility DeleteButtonVisible
        {
            set { lci_btnDelete.Visibility = value; }
        }
        private APWorkFlowProcessAbs _Process;
        public APWorkFlowProcessAbs Process
        {
            get { return _Process; }
            // Assigning a process rebinds the stages grid at once. A null process leaves the
            // previous stages and caption on screen.
            set
            {
                _Process = value;
                UpdateStageList();
            }
        }
        private List<DisplayObj> _Clients;
        public List<DisplayObj> Clients
        {
            get { return _Clients; }
            // Only the check marks are rebuilt from the current Process; the stages grid is left
            // as it is.
            set
            {
                _Clients = value;
                UpdateClientList();
            }
        }
        #endregion
        #region Delegates
        public delegate void SetAsMasterEventHandler(object oProcess);
        public event SetAsMasterEventHandler SetAsMaster;
        public delegate void DeleteProcessEventHandler(object oProcess);
        public event DeleteProcessEventHandler DeleteProcess;
        public delegate void EditProcessEventHandler(object oProcess);
        public event EditProcessEventHandler EditProcess;
        public delegate void ChangedClientAssignmentEventHandler(bool bChecked, int iClientiD);
        public event ChangedClientAssignmentEventHandler ChangedClientAssignment;
        #endregion
        #region Public Methods
        public ucAPWFProcessInfo()
        {
            InitializeComponent();
            colActive.OptionsColumn.AllowEdit = true;
            colName.OptionsColumn.AllowEdit = false;
        }
        /// <summary>
        /// Also calls UpdateClientList, so the assigned check marks follow whichever process is now
        /// shown.
        /// </summary>
        public void UpdateStageList()
        {
            if (_Process != null)
            {
                lblProcessName.Text = string.Format("Current Process: {0}", _Process.DisplayName);
                gvStages.RefreshData();
                gcStages.DataSource = _Process.Stages;
                gvStages.RefreshData();
                gcStages.Refresh();                
                UpdateClientList();
            }
        }
        /// <summary>
        /// True while UpdateClientList rewrites Selected flags, so colAssigned_cb_CheckedChanged
        /// ignores the resulting check changes.
        /// </summary>
        private bool _IsLoading;
        /// <summary>
        /// Marks as Selected each client whose ID is in the process's ClientIDs and clears all
        /// others. For example, with ClientIDs {2, 80} and clients 1, 2, 3 and 80, only clients 2
        /// and 80 end up checked. If there is no process or no ID list, every client ends up
        /// unchecked. Errors are shown in a message box rather than thrown, and the finally block
        /// always clears _IsLoading.
        /// </summary>
        public void UpdateClientList()
        {
            _IsLoading = true;
            try
            {
                if (_Clients != null)
                {
                    /******************************************/
                    /* SET all existing selected to FALSE     */
                    /******************************************/
                    foreach (DisplayObj client in _Clients)
                    {
                        client.Selected = false;
                    }
                    /******************************************/
                    /* SET all the assigned to TRUE           */
                    /******************************************/
                    if(_Process != null && _Process.ClientIDs != null)
                    {
                        foreach (DisplayObj client in _Clients)
                        {
                            if (_Process.ClientIDs.Contains(client.ID))
                            {
                                client.Selected = true;
                            }
                        }
                    }

                    gcClients.RefreshDataSource();
                    gcClients.DataSource = _Clients;
                    gcClients.RefreshDataSource();
                    gvClients.RefreshData();                    
                }
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally 
            { 
                _IsLoading = false; 
            }
        }
        /// <summary>
        /// Replaces the client list with six fixed entries and binds them directly, without going
        /// through UpdateClientList, so none of them is checked from the process.
        /// </summary>
        public void SetDummyData()
        {
            _Clients = new List<DisplayObj>();
            _Clients.Add(new DisplayObj(1, "Client1"));
            _Clients.Add(new DisplayObj(2, "Client2"));
            _Clients.Add(new DisplayObj(3, "Client3"));
            _Clients.Add(new DisplayObj(4, "Client4"));
            _Clients.Add(new DisplayObj(80, "Client80"));
            _Clients.Add(new DisplayObj(85, "Client85"));

            gvClients.RefreshData();
            gcClients.DataSource = _Clients;
            gvClients.RefreshData();
        }
        #endregion
        #region "User Events"
        /// <summary>
        /// Swaps which grid is visible and relabels the button. The clients grid starts hidden in
        /// the designer layout, so the first click shows it.
        /// </summary>
        private void btnSwitchClientProcess_Click(object sender, EventArgs e)
        {
            if (lci_Stages.Visibility == LayoutVisibility.Always)
            {
                lci_Stages.Visibility = LayoutVisibility.Never;
                lci_Clients.Visibility = LayoutVisibility.Always;
                btnSwitchClientProcess.Text = "View Process";
            }
            else
            {
                lci_Stages.Visibility = LayoutVisibility.Always;
                lci_Clients.Visibility = LayoutVisibility.Never;
                btnSwitchClientProcess.Text = "Assign Clients";
            }
        }
        private void btnEdit_Click(object sender, EventArgs e)
        {
            // Only an OK result with a non-null edited process raises EditProcess. This control
            // keeps its old Process until the host assigns the new one.
            using (frmAPEditWFProcess frm = new frmAPEditWFProcess(_Process, UserID))
            {
                if (frm.ShowDialog() == DialogResult.OK)
                {
                    if (frm.Process != null)
                    {
                        EditProcess(frm.Process);
                    }
                }
            }
        }
        private void btnSetMaster_Click(object sender, EventArgs e)
        {
            if (_Process != null)
            {
                SetAsMaster(_Process);
            }
        }
        private void btnDelete_Click(object sender, EventArgs e)
        {
            if (_Process != null)
            {
                DeleteProcess(_Process);
            }
        }
        private void colAssigned_cb_CheckedChanged(object sender, EventArgs e)
        {
            if (!_IsLoading)
            {
                DevExpress.XtraEditors.CheckEdit cb = (DevExpress.XtraEditors.CheckEdit)sender;
                // The focused row handle is converted to a data-source index so the right client
                // is found even when the grid is sorted or filtered.
                DisplayObj client = _Clients[gvClients.GetDataSourceRowIndex(gvClients.FocusedRowHandle)];
                // Clients with an ID of zero or less are never reported.
                if (client != null && client.ID > 0)
                {
                    ChangedClientAssignment(cb.Checked, client.ID);
                }
            }
        }
        #endregion
        #region GridView Functionality
        /*******************************************************/
        /* All this stuff is to fix the fact that the grid     */
        /* always does that "Scroll down one row" thing when   */
        /* you're scrolling using the wheel on the mouse       */
        /*******************************************************/
        private void GridViewEdits_MouseWheel(object sender, MouseEventArgs e)
        {
            // Moves the top row by exactly one row for each wheel event: up when Delta is
            // positive, down otherwise.
            if (e.Delta > 0)
            {
                this.gvClients.TopRowIndex--;
            }
            else
            {
                this.gvClients.TopRowIndex++;
            }
        }

        #endregion
    }
}
