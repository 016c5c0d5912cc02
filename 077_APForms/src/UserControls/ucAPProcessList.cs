using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Abstracts.AP;

namespace APForms.UserControls
{
    /// <summary>
    /// The list of AP workflow processes on the workflow master form. Selecting a process raises
    /// OnSelectionChanged with it; "New Process" raises NewProcessStarted with the selected process
    /// as the one to copy (null when none is selected). The master (default) process is marked.
    /// </summary>
    public partial class ucAPProcessList : DevExpress.XtraEditors.XtraUserControl
    {
        public delegate void SelectionChangedEventHandler(object oProcess);
        public event SelectionChangedEventHandler OnSelectionChanged;
        public delegate void NewProcessStartedEventHandler(object oProcess);
        public event NewProcessStartedEventHandler NewProcessStarted;

        private readonly ListBox lstProcesses = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false };
        private readonly Button btnNewProcess = new Button { Text = "New Process", Dock = DockStyle.Bottom, Height = 26 };
        private List<APWorkFlowProcessAbs> _processes = new List<APWorkFlowProcessAbs>();
        private bool _refreshing;

        public int UserID { get; private set; }

        public ucAPProcessList()
        {
            Controls.Add(lstProcesses);
            Controls.Add(btnNewProcess);
            Size = new Size(300, 180);
            lstProcesses.Format += (s, e) =>
            {
                var p = (APWorkFlowProcessAbs)e.ListItem;
                e.Value = p.IsDefault ? p.DisplayName + " (Master)" : p.DisplayName;
            };
            lstProcesses.SelectedIndexChanged += (s, e) =>
            {
                if (!_refreshing && SelectedProcess != null) OnSelectionChanged?.Invoke(SelectedProcess);
            };
            btnNewProcess.Click += (s, e) => NewProcessStarted?.Invoke(SelectedProcess);
        }

        /// <summary>The process selected in the list, or null.</summary>
        public APWorkFlowProcessAbs SelectedProcess => lstProcesses.SelectedItem as APWorkFlowProcessAbs;

        /// <summary>Shows the processes (deleted ones left out) and selects the master process.</summary>
        public void SetList(List<APWorkFlowProcessAbs> processes, int iUserID)
        {
            UserID = iUserID;
            _processes = processes ?? new List<APWorkFlowProcessAbs>();
            ShowList(_processes.FirstOrDefault(p => p.IsDefault && !p.IsDeleted));
        }

        /// <summary>A process was changed, made master or deleted: the list is shown again.</summary>
        public void SomethingChanged()
        {
            ShowList(SelectedProcess != null && !SelectedProcess.IsDeleted ? SelectedProcess : _processes.FirstOrDefault(p => p.IsDefault && !p.IsDeleted));
        }

        private void ShowList(APWorkFlowProcessAbs toSelect)
        {
            _refreshing = true;
            try
            {
                lstProcesses.BeginUpdate();
                lstProcesses.Items.Clear();
                foreach (var p in _processes.Where(p => !p.IsDeleted)) lstProcesses.Items.Add(p);
                lstProcesses.EndUpdate();
            }
            finally { _refreshing = false; }
            if (toSelect != null && lstProcesses.Items.Contains(toSelect)) lstProcesses.SelectedItem = toSelect;
        }
    }
}
