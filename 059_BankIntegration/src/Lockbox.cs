/*
 * Builds an empty lockbox DataTable with eighteen typed columns and returns it for callers to fill
 * with rows of that shape. Column names, including those with spaces such as "Posting Code ID",
 * are part of the schema, so renaming or retyping one changes what consumers of the table receive.
 */
using System;
using System.Data;

namespace BankIntegration
{
    public class Lockbox
    {
        /// <summary>
        /// Creates a DataTable for use in the Calibre Insert Lockbox Items web method.
        /// </summary>
        /// <returns>The created DataTable</returns>
        public static DataTable CaliberLockboxDataTable()
        {
            // CreditAmount and AttributeDate are text columns, so amounts and dates put there are
            // stored as strings; PostingDate is the only DateTime column.
            DataTable lockboxDataTable = new DataTable
            {
                Columns =
                {
                    new DataColumn("AccountNumber", typeof(string)),
                    new DataColumn("CreditAmount", typeof(string)),
                    new DataColumn("PostingDate", typeof(DateTime)),
                    new DataColumn("Description", typeof(string)),
                    new DataColumn("RefNumber", typeof(string)),
                    new DataColumn("PostingCode", typeof(string)),
                    new DataColumn("GroupID", typeof(string)),
                    new DataColumn("ClientID", typeof(int)),
                    new DataColumn("Client", typeof(string)),
                    new DataColumn("Posting Code ID", typeof(string)),
                    new DataColumn("TAcctID", typeof(int)),
                    new DataColumn("Unit Account Number", typeof(string)),
                    new DataColumn("DisplayName", typeof(string)),
                    new DataColumn("LockboxCheckID", typeof(long)),
                    new DataColumn("LockboxCheckType", typeof(int)),
                    new DataColumn("AttributeDate", typeof(string)),
                    new DataColumn("Grouped", typeof(bool)),
                    new DataColumn("RecordID", typeof(int))
                }
            };
            // With no rows added yet, this only leaves the new table with no pending changes.
            lockboxDataTable.AcceptChanges();

            return lockboxDataTable;

        }
    }
}
