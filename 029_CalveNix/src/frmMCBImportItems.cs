using System;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Microsoft.VisualBasic.FileIO;

namespace CalveNix
{
    /// <summary>
    /// Imports per-unit billing items from a CSV file (header row) for the billing run. Columns
    /// read: Client (a client ID or name from the billing clients list), Description, Count,
    /// AmountPer and, if present, Floor. Each row takes the client's own values (payee, accounts,
    /// cost centers, bases) from the matching row of the clients list, and TotalAmount is AmountPer
    /// times the count above Floor, never below zero. Rows whose client is not in the list are
    /// reported and left out.
    /// </summary>
    public class frmMCBImportItems : Form
    {
        private static readonly string[] ClientColumns = { "PayeeID", "PayeeName", "ExpenseGL", "CostCenterId", "TAcctID", "ARBasis",
            "CorporateCostCenterId", "PostingCodeID", "APGLAccountID", "LastPaymentGLAccountID", "APBasis" };
        private const int AMOUNT_PER_CALC_TYPE = 1;

        private readonly DataTable clients;
        private readonly DataTable items = NewItemsTable();
        private readonly DataGridView dgItems = new DataGridView { Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false, DataSource = null };
        private readonly Button btnOpen = new Button { Text = "Open file..." , AutoSize = true };
        private readonly Button btnOK = new Button { Text = "Add items", AutoSize = true };
        private readonly Button btnCancel = new Button { Text = "Cancel", AutoSize = true, DialogResult = DialogResult.Cancel };

        public frmMCBImportItems(CaliberData.Data ldt, SharedObjects.Usr usr, DataCore.Core core, int mcbClientId, APClasses.Vendor vendor, DataTable billingClients)
        {
            clients = billingClients;
            Text = "Import Billing Items";
            Size = new Size(800, 450);
            StartPosition = FormStartPosition.CenterParent;
            Icon = SharedObjects.Globals.Favicon;
            var bottom = new FlowLayoutPanel { Dock = DockStyle.Bottom, AutoSize = true, FlowDirection = FlowDirection.RightToLeft };
            bottom.Controls.AddRange(new Control[] { btnCancel, btnOK, btnOpen });
            Controls.Add(dgItems);
            Controls.Add(bottom);
            CancelButton = btnCancel;
            dgItems.DataSource = items;
            btnOpen.Click += (s, e) => OpenFile();
            btnOK.Click += (s, e) =>
            {
                if (items.Rows.Count == 0) { MessageBox.Show("There are no items to add.", "Import Billing Items", MessageBoxButtons.OK, MessageBoxIcon.Information); return; }
                DialogResult = DialogResult.OK;
            };
        }

        /// <summary>The imported rows (columns as NormalizeAndMergeImportedRows reads them).</summary>
        public DataTable GetImportedItems() => items;

        private static DataTable NewItemsTable()
        {
            var t = new DataTable("ImportedItems");
            t.Columns.Add("ClientId", typeof(int));
            t.Columns.Add("ClientName", typeof(string));
            t.Columns.Add("Description", typeof(string));
            t.Columns.Add("Count", typeof(int));
            t.Columns.Add("AmountPer", typeof(decimal));
            t.Columns.Add("Floor", typeof(decimal));
            t.Columns.Add("TotalAmount", typeof(decimal));
            t.Columns.Add("CalcType", typeof(int));
            t.Columns.Add("PayeeName", typeof(string));
            foreach (var c in ClientColumns.Where(c => c != "PayeeName")) t.Columns.Add(c, typeof(int));
            return t;
        }

        private void OpenFile()
        {
            using (var ofd = new OpenFileDialog { Filter = "CSV files (*.csv)|*.csv|All files (*.*)|*.*" })
            {
                if (ofd.ShowDialog(this) != DialogResult.OK) return;
                string skipped = "";
                try { skipped = ReadFile(ofd.FileName); }
                catch (Exception ex) { MessageBox.Show("The file could not be read: " + ex.Message, "Import Billing Items", MessageBoxButtons.OK, MessageBoxIcon.Error); return; }
                if (skipped.Length > 0)
                    MessageBox.Show("These rows were left out because their client is not in the billing clients list:" + Environment.NewLine + skipped, "Import Billing Items", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        /// <summary>Adds the file's rows to the items; returns the lines of rows left out.</summary>
        internal string ReadFile(string path)
        {
            var skipped = new System.Text.StringBuilder();
            using (var p = new TextFieldParser(path) { TextFieldType = FieldType.Delimited })
            {
                p.SetDelimiters(",");
                var head = p.ReadFields()?.Select(h => h.Trim().ToLowerInvariant()).ToList();
                if (head == null) return "";
                int Col(string n) => head.IndexOf(n.ToLowerInvariant());
                foreach (var need in new[] { "Client", "Description", "Count", "AmountPer" })
                    if (Col(need) < 0) throw new InvalidOperationException("The file has no " + need + " column.");
                while (!p.EndOfData)
                {
                    var f = p.ReadFields();
                    string Get(string n) => Col(n) >= 0 && Col(n) < f.Length ? f[Col(n)].Trim() : "";
                    DataRow client = FindClient(Get("Client"));
                    if (client == null) { skipped.AppendLine($"Line {p.LineNumber - 1}: {Get("Client")}"); continue; }
                    var r = items.NewRow();
                    r["ClientId"] = Value(client, "ClientID");
                    r["ClientName"] = client.Table.Columns.Contains("ClientName") ? client["ClientName"] : Get("Client");
                    r["Description"] = Get("Description");
                    int count = int.Parse(Get("Count"));
                    decimal per = decimal.Parse(Get("AmountPer")), floor = Get("Floor") == "" ? 0m : decimal.Parse(Get("Floor"));
                    r["Count"] = count; r["AmountPer"] = per; r["Floor"] = floor;
                    r["TotalAmount"] = per * Math.Max(0m, count - floor);
                    r["CalcType"] = AMOUNT_PER_CALC_TYPE;
                    foreach (var c in ClientColumns) r[c] = Value(client, c);
                    items.Rows.Add(r);
                }
            }
            return skipped.ToString();
        }

        private DataRow FindClient(string key)
        {
            if (clients == null || key == "") return null;
            foreach (DataRow row in clients.Rows)
            {
                if (int.TryParse(key, out int id) && clients.Columns.Contains("ClientID") && Convert.ToString(row["ClientID"]) == id.ToString()) return row;
                if (clients.Columns.Contains("ClientName") && string.Equals(Convert.ToString(row["ClientName"]).Trim(), key, StringComparison.OrdinalIgnoreCase)) return row;
            }
            return null;
        }

        private static object Value(DataRow row, string column) =>
            row.Table.Columns.Contains(column) && row[column] != DBNull.Value ? row[column] : (object)DBNull.Value;
    }
}
