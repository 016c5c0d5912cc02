/*
 * Loads and saves the import client defaults for one import definition: a header of billing type,
 * posting code, transaction account, cost center and floor, plus a list of per-client billing item
 * details. The constructor that takes an import definition id fills both from one stored procedure
 * whose rows each carry the header fields together with one client's detail. Save writes the
 * header first, spreads a newly issued header id to every detail, then saves each detail in turn.
 * Database failures are shown to the user in a message box and reported as false rather than
 * thrown.
 */
using CaliberData;
using AlmeVo;
using SharedObjects;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Windows.Forms;

namespace MCBClasses.BillingImport
{
    public class McbMasterClientDefaults
    {
        private readonly int _userId;
        private readonly Data _localDt;
        public int ImportDefinitionId { get; set; }
        public int ImportClientDefaultId { get; set; }
        public decimal Floor { get; set; }
        public int BillingTypeId { get; set; }
        public int PostingCodeId { get; set; }
        public int TransactionAccountId { get; set; }
        public int CorporateCostCenterId { get; set; }
        public string BillingTypeName { get; set; }
        public string CorporatePostingCode { get; set; }
        public string TransactionAccount { get; set; }
        public string CorporateCostCenter { get; set; }

        /// <summary>
        /// Holds at most one entry per client when entries are added through AddClientDetail, which
        /// updates an existing entry instead of adding a second.
        /// </summary>
        public List<McbClientDefaultDetails> ClientDefaults { get; set; } = new List<McbClientDefaultDetails>();

        public McbMasterClientDefaults(Data localDt, int userId)
        {
            _localDt = localDt;
            _userId = userId;
        }

        public McbMasterClientDefaults(Data localDt, int userId, int importDefinitionId)
        {
            _localDt = localDt;
            _userId = userId;
            ImportDefinitionId = importDefinitionId;
            // Runs the database query during construction, so a failed load leaves the header at
            // its defaults and ClientDefaults empty.
            FillClientDefaults();
        }

        private void FillClientDefaults()
        {
            var ds = new DataSet();
            var parameters = (OleDbParameter[])new ArrayList
            {
                BuildParam.BuildParam(OleDbType.Integer, ImportDefinitionId, "@ImportDefinitionID")
            }.ToArray(typeof(OleDbParameter));
            var errorMessage = "";

            if (!_localDt.ExecuteSPFill("MCB_GetImportClientDefaults", ref parameters, "ClientDefaults", ref ds, ref errorMessage))
            {
                // The error is shown here and not passed on, so callers cannot tell an empty
                // definition from a failed load.
                MessageBox.Show($"There was a problem when getting the Client Defaults. {errorMessage}", "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                return;
            }

            foreach (DataRow dr in ds.Tables["ClientDefaults"].Rows)
            {
                // The header values repeat on every row, so they are copied only while no header
                // id is known, normally just from the first row.
                if (ImportClientDefaultId == 0)
                {
                    ImportClientDefaultId = dr.FieldOrDefault<int>("ImportClientDefaultId");
                    BillingTypeId = dr.FieldOrDefault<int>("BillingTypeID");
                    PostingCodeId = dr.FieldOrDefault<int>("PostingCodeId");
                    BillingTypeName = dr.FieldOrDefault<string>("BillingTypeName");
                    CorporatePostingCode = dr.FieldOrDefault<string>("PostingCode");
                    TransactionAccountId = dr.FieldOrDefault<int>("TAcctID");
                    TransactionAccount = dr.FieldOrDefault<string>("TransactionAccount");
                    CorporateCostCenterId = dr.FieldOrDefault<int>("CorporateCostCenterID");
                    CorporateCostCenter = dr.FieldOrDefault<string>("CorporateCostCenterName");
                    TransactionAccount = dr.FieldOrDefault<string>("TransactionAccount");
                    Floor = dr.FieldOrDefault<decimal>("Floor");
                }
                var billingItemId = dr.FieldOrDefault<int>("BillingItemID");
                var clientId = dr.FieldOrDefault<int>("ClientID");
                var importClientDefaultId = dr.FieldOrDefault<int>("ImportClientDefaultId");

                // Passing the whole row lets the detail build its billing matrix item from the
                // joined item columns and tell whether the item still exists.
                ClientDefaults.Add(new McbClientDefaultDetails(_localDt, importClientDefaultId, clientId, billingItemId, dr));
            }
        }

        /// <summary>
        /// Returns true only when the header and every detail saved; every failure is reported to
        /// the user by message box before returning false.
        /// </summary>
        public bool Save()
        {
            try
            {
                var errorMessage = string.Empty;
                var newId = 0;
                var parameters = (OleDbParameter[])new ArrayList
                {
                    BuildParam.BuildParam(OleDbType.Integer, ImportClientDefaultId, "@ImportClientDefaultId"),
                    BuildParam.BuildParam(OleDbType.Integer, ImportDefinitionId, "@ImportDefinitionID"),
                    BuildParam.BuildParam(OleDbType.Integer, BillingTypeId, "@BillingTypeID"),
                    BuildParam.BuildParam(OleDbType.Integer, PostingCodeId, "@PostingCodeID"),
                    BuildParam.BuildParam(OleDbType.Integer, CorporateCostCenterId, "@CostCenterID"),
                    BuildParam.BuildParam(OleDbType.Decimal, Floor, "@Floor"),
                    BuildParam.BuildParam(OleDbType.Integer, TransactionAccountId, "@TAcctID"),
                    BuildParam.BuildParam(OleDbType.Integer, _userId, "@UserID"),
                    BuildParam.BuildParam(OleDbType.Integer, newId, "@NewID", ParameterDirection.Output)
                }.ToArray(typeof(OleDbParameter));

                if (!_localDt.ExecuteSP("[MCB_SaveImportClientDefaults]", ref parameters, ref errorMessage))
                {
                    MessageBox.Show($"There was a problem when saving the Client Defaults. {errorMessage}", "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    return false;
                }

                // A zero id means a new header, so the id issued by the procedure must replace it
                // before any detail is saved, otherwise details would be written against id 0.
                if (ImportClientDefaultId == 0)
                {
                    // The output parameter is the last one built above, so it is read by position;
                    // keep @NewID last if parameters are added.
                    newId = int.Parse(parameters[parameters.Length - 1].Value.ToString());
                    ImportClientDefaultId = newId;
                    ClientDefaults.ForEach(x => x.ImportClientDefaultId = newId);
                }

                // Stops at the first detail that fails; details before it have already been sent
                // to the database.
                foreach (var clientDefaultDetail in ClientDefaults)
                {
                    if (!clientDefaultDetail.Save(ref errorMessage))
                    {
                        MessageBox.Show($"There was a problem when saving the Client Default Detail. {errorMessage}", "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                        return false;
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show($"There was a problem when saving the Client Defaults. {ex.Message}", "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                return false;
            }

            return true;
        }

        /// <summary>
        /// Either adds a detail for the client or changes the billing item on the one already
        /// listed; nothing is written until Save.
        /// </summary>
        public void AddClientDetail(int clientId, int billingItemId)
        {
            var clientDetail = ClientDefaults.Find(x => x.ClientId == clientId);
            if (clientDetail == null)
            {
                // On an unsaved header this id is still 0; Save replaces it on every detail once
                // the header gets its new id.
                ClientDefaults.Add(new McbClientDefaultDetails(_localDt, ImportClientDefaultId, clientId, billingItemId));
            }
            else
            {
                // Only the id changes, so BillingMatrixItem and BillingMatrixItemExists still
                // describe the previously loaded item.
                clientDetail.BillingItemId = billingItemId;
            }
        }
    }
}
