/*
 * Holds one client's billing matrix item choice under a set of import client defaults and writes
 * it to the database. When built from a joined query row, the constructor also builds the billing
 * item model and records whether that row really held item data. Save sends the three ids to a
 * stored procedure and reports failure through errorMessage rather than by throwing.
 */
using CaliberData;
using AlmeVo;
using static AlmeVo.Enums;
using SharedObjects;
using System;
using System.Collections;
using System.Data;
using System.Data.OleDb;
using System.Linq;

namespace MCBClasses.BillingImport
{
    public class McbClientDefaultDetails
    {
        private readonly Data _localDt;
        public int ImportClientDefaultId { get; set; }
        public int ClientId { get; set; }
        public int BillingItemId { get; set; }
        public MCBBillingItem BillingMatrixItem { get; set; }
        public bool BillingMatrixItemExists { get; private set; }

        /// <summary>
        /// A row counts as having an existing item if any one of these columns is present and not
        /// null.
        /// </summary>
        private static readonly string[] BillingItemColumns = { "Name", "CalcType", "FixedAmount", "AmountPer", "ItemCount" };

        public McbClientDefaultDetails(Data localDt)
        {
            _localDt = localDt;
        }

        public McbClientDefaultDetails(Data localDt, int importClientDefaultId, int clientId, int billingItemId, DataRow billingItemRow = null)
        {
            _localDt = localDt;
            ImportClientDefaultId = importClientDefaultId;
            ClientId = clientId;
            BillingItemId = billingItemId;
            if (billingItemRow != null)
            {
                BillingMatrixItem = new MCBBillingItem(billingItemRow, string.Empty, string.Empty, ConnectionTypes.None, localDt.GetUsr());
                // Only set here, so a detail built without a row keeps the default of false.
                BillingMatrixItemExists = HasBillingItemData(billingItemRow);
            }
        }

        /// <summary>
        /// True when the LEFT JOIN found a TblMCBBillingItem row. The model object
        /// defaults to a brand-new item, so checking the model itself cannot tell
        /// an existing item apart from a missing one.
        /// </summary>
        private static bool HasBillingItemData(DataRow billingItemRow)
        {
            return BillingItemColumns.Any(column => billingItemRow.Table.Columns.Contains(column) && !billingItemRow.IsNull(column));
        }

        /// <summary>
        /// Returns false with errorMessage set when the procedure reports failure or any exception
        /// is thrown, so callers decide how to show it.
        /// </summary>
        public bool Save(ref string errorMessage)
        {
            try
            {
                var parameters = (OleDbParameter[])new ArrayList
                {
                    BuildParam.BuildParam(OleDbType.Integer, ImportClientDefaultId, "@ImportClientDefaultId"),
                    BuildParam.BuildParam(OleDbType.Integer, ClientId, "@ClientID"),
                    BuildParam.BuildParam(OleDbType.Integer, BillingItemId, "@BillingItemID")
                }.ToArray(typeof(OleDbParameter));

                // ImportClientDefaultId must already be the saved parent id here; a parent still
                // at 0 has not been saved yet.
                if (!_localDt.ExecuteSP("[MCB_SaveImportClientDefaultDetails]", ref parameters, ref errorMessage))
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                errorMessage = ex.Message;
                return false;
            }

            return true;
        }
    }
}
