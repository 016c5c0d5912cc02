using APClasses;
using CaliberData;
using SharedObjects;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace MCBClasses.BillingImport
{
    /// <summary>
    /// A record in TblMCBBilling that will not receive a Client Expense GL Account - and an issue that
    /// the account could not be found there, with an explanation of the problem and how to resolve it.
    /// </summary>
    public class ExpenseGlExclusion
    {
        /// <summary>
        /// The import file row the client (and so the Client Expense GL Account) was derived from.
        /// </summary>
        public DataRow Row { get; set; }

        public int ClientId { get; set; }
        public string Source { get; set; }
        public string ClientCode { get; set; }
        public string ClientName { get; set; }
        public string Description { get; set; }
        public decimal Amount { get; set; }

        /// <summary>
        /// Why the client could not be linked to a usable Client Expense GL Account:
        /// client matrix not set up, the selected matrix item meant nothing usable, or the account
        /// itself was missing, deleted, inactive or the wrong type.
        /// </summary>
        public ExpenseGlIssue Issue { get; set; }

        /// <summary>
        /// An explanation of the problem - the same wording whichever route found it.
        /// </summary>
        public string Reason
        {
            get
            {
                // Any issue not listed, including None, gives an empty reason. The same holds for
                // the resolution.
                switch (Issue)
                {
                    case ExpenseGlIssue.NoBillingMatrixItemSelected:
                        return "No Billing Matrix Item is selected for this client under this definition, so there is no Client Expense GL Account to post to";

                    case ExpenseGlIssue.BillingMatrixItemDeleted:
                        return "The Billing Matrix Item selected for this client no longer exists, so its Client Expense GL Account cannot be used";

                    case ExpenseGlIssue.NoValidExpenseGlAccount:
                        return "The Client Expense GL Account on the client's Billing Matrix Item is missing, deleted, inactive or not an expense account";

                    default:
                        return string.Empty;
                }
            }
        }

        /// <summary>
        /// What the user needs to do to resolve the issue.
        /// </summary>
        public string Resolution
        {
            get
            {
                switch (Issue)
                {
                    case ExpenseGlIssue.NoBillingMatrixItemSelected:
                        return "Data Import Configuration → this definition → Set Client Defaults: select the client's Billing Matrix Item, then re-run for this client.";

                    case ExpenseGlIssue.BillingMatrixItemDeleted:
                        return "Data Import Configuration → this definition → Set Client Defaults: re-select the client's current Billing Matrix Item, then re-run for this client.";

                    case ExpenseGlIssue.NoValidExpenseGlAccount:
                        return "Client billing matrix → edit the Billing Matrix Item → set an active Client Expense GL Account, then re-run for this client.";

                    default:
                        return string.Empty;
                }
            }
        }
    }

    /// <summary>
    /// The column names on an import file - or in the report copy of it - that carry the information
    /// needed to report a pending row and to link it back to its import matrix.
    /// The link columns are absent from a file that has no Corporate Client Mapping with a Source column.
    /// </summary>
    public class ExpenseGlRowColumns
    {
        public string ClientIdColumn { get; set; }
        public string ClientCodeColumn { get; set; }
        public string ClientNameColumn { get; set; }
        public string DescriptionColumn { get; set; }
        public string AmountColumn { get; set; }
        public string ExpenseGlAccountColumn { get; set; }
        public string SourceColumn { get; set; }
        public string LinkIssueColumn { get; set; }
    }

    /// <summary>
    /// Checks the Client Expense GL Accounts produced by an Add Processed File run against the accounts
    /// that are genuine Expense type and live for each client - and so could actually be linked into the
    /// expense batch - in a single round trip to Caliber. Constructed once per run, so the cache is
    /// naturally discarded with the run.
    /// </summary>
    public class ExpenseGlValidator
    {
        private const string EligibleAccountsProcedure = "[MCB_LoadExpenseGLByClients]";
        private const string EligibleAccountsTableName = "GL";
        private const string ClientIdsParameter = "@ClientIDs";
        private const string ClientIdColumn = "ClientID";
        private const string AccountIdColumn = "AccountID";

        private readonly Data _localDt;
        private readonly Dictionary<int, HashSet<int>> _accountsByClient = new Dictionary<int, HashSet<int>>();
        private readonly HashSet<int> _loadedClients = new HashSet<int>();

        public ExpenseGlValidator(Data localDt)
        {
            _localDt = localDt;
        }

        /// <summary>
        /// The rows behind IsValid, as the validator holds them - ClientID and AccountID.
        /// </summary>
        public DataTable EligibleAccounts { get; private set; }

        /// <summary>
        /// Loads the eligible accounts for any of the clients not already loaded, so a mixed batch
        /// of imports costs one query, not one per import.
        /// </summary>
        public void LoadEligibleAccounts(List<int> clientIds)
        {
            // Distinct plus the loaded-client filter means a repeat call queries only clients not
            // seen before. An empty or fully loaded list returns without a round trip.
            var clientsToLoad = clientIds.Distinct().Where(clientId => !_loadedClients.Contains(clientId)).ToList();
            if (!clientsToLoad.Any()) { return; }

            var dataSet = new DataSet();
            var errorMessage = string.Empty;
            var tableInputs = new Dictionary<string, DataTable>
            {
                { ClientIdsParameter, Functions.BuildIdIdListDatatable(clientsToLoad) }
            };

            // The client ids go as one table input, so a single call covers every client. A
            // failure throws before the cache or the loaded set is touched.
            if (!_localDt.ExecuteSPFillWithTableInputs(tableInputs, new System.Data.OleDb.OleDbParameter[] { }, EligibleAccountsProcedure, EligibleAccountsTableName, ref dataSet, ref errorMessage))
            {
                throw new DataException(errorMessage);
            }

            var accounts = dataSet.Tables[EligibleAccountsTableName];
            // The first load keeps the returned table. Later loads merge into it so that rows for
            // earlier clients are kept.
            if (EligibleAccounts == null)
            {
                EligibleAccounts = accounts;
            }
            else
            {
                EligibleAccounts.Merge(accounts);
            }

            // Clients are marked loaded even when no accounts came back. A client with no eligible
            // account is then never queried again, and IsValid stays false for it.
            clientsToLoad.ForEach(clientId => _loadedClients.Add(clientId));
            // The index is rebuilt from the whole merged table, not only the new rows, so it
            // always matches EligibleAccounts.
            IndexEligibleAccounts();
        }

        /// <summary>
        /// Whether accountId is one of the client's accounts that could actually be linked into the
        /// expense batch. False for an account that is missing, deleted, not Expense type or belongs
        /// to another client - and false for an account that was never resolved.
        /// </summary>
        public bool IsValid(int clientId, int accountId)
        {
            HashSet<int> accounts;
            // An accountId of 0 or less counts as never resolved. A client with no loaded accounts
            // also gives false.
            return accountId > 0 && _accountsByClient.TryGetValue(clientId, out accounts) && accounts.Contains(accountId);
        }

        /// <summary>
        /// The rows in the set whose Client Expense GL Account could not be linked into the expense batch.
        /// </summary>
        public List<ExpenseGlExclusion> FindUnresolvedRows(IEnumerable<DataRow> rows, ExpenseGlRowColumns columns)
        {
            return rows
                .Select(row => Classify(row, columns))
                .Where(exclusion => exclusion != null)
                .ToList();
        }

        private void IndexEligibleAccounts()
        {
            _accountsByClient.Clear();
            // Duplicate ClientID/AccountID rows collapse, because each client's accounts are held
            // in a HashSet.
            foreach (DataRow row in EligibleAccounts.Rows)
            {
                var clientId = row.FieldOrDefault<int>(ClientIdColumn);
                if (!_accountsByClient.ContainsKey(clientId)) { _accountsByClient.Add(clientId, new HashSet<int>()); }
                _accountsByClient[clientId].Add(row.FieldOrDefault<int>(AccountIdColumn));
            }
        }

        private ExpenseGlExclusion Classify(DataRow row, ExpenseGlRowColumns columns)
        {
            var clientId = row.FieldOrDefault<int>(columns.ClientIdColumn);
            var accountId = row.FieldOrDefault<int>(columns.ExpenseGlAccountColumn);

            // A row with a valid account gives null, which FindUnresolvedRows filters out.
            if (IsValid(clientId, accountId)) { return null; }

            // An issue already recorded on the row takes precedence. When it reads as None, the
            // row is reported as NoValidExpenseGlAccount, because its account failed IsValid.
            var linkIssueCode = GetLinkIssue(row, columns.LinkIssueColumn);
            return new ExpenseGlExclusion
            {
                Row = row,
                ClientId = clientId,
                Source = GetText(row, columns.SourceColumn),
                ClientCode = GetText(row, columns.ClientCodeColumn),
                ClientName = GetText(row, columns.ClientNameColumn),
                Description = GetText(row, columns.DescriptionColumn),
                Amount = row.FieldOrDefault<decimal>(columns.AmountColumn),
                Issue = linkIssueCode != ExpenseGlIssue.None ? linkIssueCode : ExpenseGlIssue.NoValidExpenseGlAccount
            };
        }

        private static ExpenseGlIssue GetLinkIssue(DataRow row, string columnName)
        {
            // An unnamed or absent link column gives None, so files without Source mapping still
            // classify.
            if (!HasColumn(row, columnName)) { return ExpenseGlIssue.None; }
            return (ExpenseGlIssue)row.FieldOrDefault<int>(columnName);
        }

        private static string GetText(DataRow row, string columnName)
        {
            // A column that is not named or not present gives empty text rather than an exception.
            if (!HasColumn(row, columnName)) { return string.Empty; }
            return row.FieldOrDefault<string>(columnName);
        }

        private static bool HasColumn(DataRow row, string columnName)
        {
            return !string.IsNullOrEmpty(columnName) && row.Table.Columns.Contains(columnName);
        }
    }
}
