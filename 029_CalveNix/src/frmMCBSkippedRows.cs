using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using MCBClasses.BillingImport;

namespace CalveNix
{
    /// <summary>
    /// Lists the billing rows that can't be posted (no usable expense GL account) and asks
    /// whether to go on without them.
    /// </summary>
    public class frmMCBSkippedRows : XtraForm
    {
        private frmMCBSkippedRows(List<ExpenseGlExclusion> exclusions)
        {
            Text = "Rows That Will Be Skipped";
            ClientSize = new Size(760, 360);
            StartPosition = FormStartPosition.CenterParent;
            var grid = new DataGridView
            {
                Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false, RowHeadersVisible = false,
                AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill,
                DataSource = exclusions.Select(x => new { x.ClientCode, x.ClientName, x.Source, x.Description, x.Amount, x.Reason, x.Resolution }).ToList()
            };
            var buttons = new Panel { Dock = DockStyle.Bottom, Height = 32, Padding = new Padding(4) };
            buttons.Controls.Add(new SimpleButton { Text = "Cancel", Dock = DockStyle.Right, Width = 90, DialogResult = DialogResult.Cancel });
            buttons.Controls.Add(new SimpleButton { Text = "Skip and Post", Dock = DockStyle.Right, Width = 110, DialogResult = DialogResult.OK });
            Controls.Add(grid);
            Controls.Add(buttons);
            Controls.Add(new LabelControl { Text = exclusions.Count + " row(s) have no usable expense GL account and will not be posted.", Dock = DockStyle.Top, Height = 24 });
        }

        /// <summary>OK when the user goes on without the rows listed.</summary>
        public static DialogResult ConfirmExclusion(IWin32Window owner, List<ExpenseGlExclusion> exclusions)
        {
            using (var f = new frmMCBSkippedRows(exclusions)) return f.ShowDialog(owner);
        }
    }
}
