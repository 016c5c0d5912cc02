using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using CaliberData;
using DevExpress.XtraEditors;
using MCBClasses;
using SharedObjects;

namespace CalveNix
{
    /// <summary>
    /// Propagates a billing item: lists the other billing clients (all ticked at first) and saves
    /// a copy of the item for each client left ticked.
    /// </summary>
    public class frmSelectMCBClients : XtraForm
    {
        private readonly MCBBillingItem item;
        private readonly string cnstr, url;
        private readonly AlmeVo.Enums.ConnectionTypes cnt;
        private readonly Usr usr;
        private readonly List<MCBPropagateHelper> clients = new List<MCBPropagateHelper>();
        private readonly CheckedListBox lstClients = new CheckedListBox { Dock = DockStyle.Fill, CheckOnClick = true };

        public frmSelectMCBClients(MCBBillingItem item, string cnstr, string url, AlmeVo.Enums.ConnectionTypes cnt, Usr usr)
        {
            this.item = item; this.cnstr = cnstr; this.url = url; this.cnt = cnt; this.usr = usr;
            Text = "Propagate \"" + item.BillingItemName + "\" to Clients";
            ClientSize = new Size(380, 420);
            StartPosition = FormStartPosition.CenterParent;
            var buttons = new Panel { Dock = DockStyle.Bottom, Height = 32, Padding = new Padding(4) };
            var cancel = new SimpleButton { Text = "Cancel", Dock = DockStyle.Right, Width = 80, DialogResult = DialogResult.Cancel };
            var ok = new SimpleButton { Text = "Propagate", Dock = DockStyle.Right, Width = 90 };
            ok.Click += (s, e) => { if (Propagate()) DialogResult = DialogResult.OK; };
            buttons.Controls.Add(ok); buttons.Controls.Add(cancel);
            Controls.Add(lstClients); Controls.Add(buttons);
            CancelButton = cancel;
            LoadClients();
        }

        private void LoadClients()
        {
            var ds = new DataSet();
            string er = "";
            var dt = new Data(cnstr, url, cnt);
            if (!dt.ExecuteSPFill("[MCB_LoadBillingClients]", "Clients", ref ds, ref er)) { MessageBox.Show(er); return; }
            foreach (DataRow r in ds.Tables["Clients"].Rows)
            {
                var id = Convert.ToInt32(r["ClientID"]);
                if (id == item.ClientID) continue;
                clients.Add(new MCBPropagateHelper { clientid = id, clientname = Convert.ToString(r["ClientName"]) });
            }
            foreach (var c in clients) lstClients.Items.Add(c.clientname, c.selected);
        }

        /// <summary>Saves the copies; stops at the first failure with its message.</summary>
        private bool Propagate()
        {
            for (int i = 0; i < clients.Count; i++) clients[i].selected = lstClients.GetItemChecked(i);
            foreach (var c in clients.Where(c => c.selected))
            {
                var copy = new MCBBillingItem(cnstr, url, cnt, usr)
                {
                    ClientID = c.clientid, BillingTypeID = item.BillingTypeID, BillingCalcType = item.BillingCalcType,
                    BillingItemName = item.BillingItemName, Description = item.Description, FixedAmount = item.FixedAmount,
                    AmountPer = item.AmountPer, ItemCounts = item.ItemCounts, Floor = item.Floor, GLAccountID = item.GLAccountID,
                    CostCenterID = item.CostCenterID, StartDate = item.StartDate, EndDate = item.EndDate, ApPostingCodeId = item.ApPostingCodeId
                };
                string er = "";
                if (!copy.Save(ref er)) { MessageBox.Show(c.clientname + ": " + er, "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Warning); return false; }
            }
            return true;
        }
    }
}
