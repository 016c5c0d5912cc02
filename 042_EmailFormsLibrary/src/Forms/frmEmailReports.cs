/*
 * Read-only grid of saved email reports, filled when the form loads. LoadReports runs the
 * LoadEmailReports procedure for the form's report type and wraps each row in an
 * EmailAlertReportHelper. It keeps the rows IsShown accepts and binds them newest first. The View
 * button and a double-click both go through OpenFocusedReport, which opens the row's HTML in the
 * report viewer. Errors from either step go to a message box and are not thrown.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Linq;
using System.Windows.Forms;
using CaliberData;
using CommonClasses;
using static AlmeVo.Enums;

namespace EmailFormsLibrary.Forms
{
    /// <summary>
    /// Lists the saved email reports of one type that were sent between two dates, for the given
    /// clients or for all clients. View (or a double-click) opens the chosen report's HTML.
    /// </summary>
    public class frmEmailReports : DevExpress.XtraEditors.XtraForm
    {
        private readonly EmailReportTypes mReportType;
        private readonly bool mAllClients;
        private readonly List<string> mClients;
        private readonly DateTime mFromDate;
        private readonly DateTime mToDate;
        private readonly ConnectionParameters mCP;

        private DevExpress.XtraGrid.GridControl gcMain;
        private DevExpress.XtraGrid.Views.Grid.GridView gvMain;
        private Button btnView;
        private Button btnClose;

        public frmEmailReports(EmailReportTypes reportType, bool allClients, List<string> clients, DateTime fromDate, DateTime toDate, ConnectionParameters cp)
        {
            mReportType = reportType;
            mAllClients = allClients;
            // A null client list becomes empty; with allClients false, only reports that name no
            // client are then listed.
            mClients = clients ?? new List<string>();
            mFromDate = fromDate;
            mToDate = toDate;
            mCP = cp;
            InitializeComponent();
            // The query runs when the form loads, not in the constructor; on failure the message
            // is shown and the grid stays empty.
            Load += (s, e) =>
            {
                string erMsg = "";
                if (!LoadReports(ref erMsg))
                    MessageBox.Show(erMsg, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            };
        }

        private void InitializeComponent()
        {
            gcMain = new DevExpress.XtraGrid.GridControl();
            gvMain = new DevExpress.XtraGrid.Views.Grid.GridView();
            btnView = new Button();
            btnClose = new Button();
            var pnlButtons = new Panel();

            gcMain.Dock = DockStyle.Fill;
            gcMain.MainView = gvMain;
            gcMain.ViewCollection.AddRange(new DevExpress.XtraGrid.Views.Base.BaseView[] { gvMain });
            gvMain.GridControl = gcMain;
            gvMain.OptionsBehavior.Editable = false;
            gvMain.DoubleClick += (s, e) => OpenFocusedReport();

            btnView.Text = "View";
            btnView.Dock = DockStyle.Right;
            btnView.Click += (s, e) => OpenFocusedReport();
            btnClose.Text = "Close";
            btnClose.Dock = DockStyle.Right;
            btnClose.Click += (s, e) => Close();
            pnlButtons.Dock = DockStyle.Bottom;
            pnlButtons.Height = 32;
            pnlButtons.Controls.Add(btnView);
            pnlButtons.Controls.Add(btnClose);

            Controls.Add(gcMain);
            Controls.Add(pnlButtons);
            ClientSize = new System.Drawing.Size(720, 420);
            StartPosition = FormStartPosition.CenterParent;
            Text = mReportType == EmailReportTypes.StatementEmails ? "Statement Email Reports" : "Email Alert Reports";
        }

        /// <summary>
        /// Loads the saved reports of this form's type and keeps those that <see cref="IsShown"/>
        /// accepts.
        /// </summary>
        private bool LoadReports(ref string erMsg)
        {
            try
            {
                var x = new Data(mCP);
                var ds = new DataSet();
                // The only filter sent to the procedure is the report type, as an integer; the
                // date and client filters are applied afterwards in IsShown.
                var p = new OleDbParameter[] { AlmeVo.BuildParam.BuildParam(OleDbType.Integer, (int)mReportType, "@ReportType", ParameterDirection.Input) };
                // erMsg is passed by reference straight through, so what the Load handler shows is
                // whatever this call leaves in it.
                if (!x.ExecuteSPFill("[LoadEmailReports]", ref p, "Reports", ref ds, ref erMsg))
                    return false;
                var list = new List<EmailAlertReportHelper>();
                // A missing Reports table is not an error: the grid is bound to an empty list and
                // true is returned.
                if (ds.Tables["Reports"] != null)
                    foreach (DataRow dr in ds.Tables["Reports"].Rows)
                    {
                        var r = new EmailAlertReportHelper(dr);
                        if (IsShown(r.DateCreated, r.ClientList, mFromDate, mToDate, mAllClients, mClients))
                            list.Add(r);
                    }
                // Newest first, by DateCreated.
                gcMain.DataSource = list.OrderByDescending(r => r.DateCreated).ToList();
                gvMain.BestFitColumns();
                return true;
            }
            catch (Exception ex)
            {
                // The full exception text, stack included, is what the Load handler shows.
                erMsg = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// A report is listed when it was sent on a day from fromDate to toDate (both whole days)
        /// and, unless all clients are asked for, when it names no client (it went to every
        /// client) or names one of the given clients.
        /// </summary>
        public static bool IsShown(DateTime sent, List<string> reportClients, DateTime fromDate, DateTime toDate, bool allClients, List<string> clients)
        {
            // Only dates are compared, so both ends are whole days: with fromDate the 1st and
            // toDate the 3rd, a report sent on the 3rd at 23:59 is listed whatever time toDate
            // carries.
            if (sent.Date < fromDate.Date || sent.Date > toDate.Date)
                return false;
            // With clients {A}, a report naming {B, A} is listed and one naming only {B} is not; a
            // report naming no client is always listed.
            if (allClients || reportClients.Count == 0)
                return true;
            return reportClients.Any(c => clients.Contains(c));
        }

        private void OpenFocusedReport()
        {
            // No focused row, or a row that is not a report, makes View and double-click do
            // nothing.
            var er = gvMain.GetRow(gvMain.FocusedRowHandle) as EmailAlertReportHelper;
            if (er == null)
                return;
            try
            {
                // The viewer's title follows the row's own report type, not the form's.
                string title = er.ReportType == EmailReportTypes.StatementEmails ? "Statement Email Report" : "Email Alert Results";
                ReportGenUtility.Functions.ShowReportViewer(new Reports.BasicHTMLReport(mCP, title, er.HTML), false);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.ToString(), AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }
    }
}
