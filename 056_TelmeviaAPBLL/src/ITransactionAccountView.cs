/*
 * Describes the view that TransactionAccountPresenter drives: it supplies the current account ids
 * and flags, receives the filtered account rows, and is told which transaction account to select.
 */
using System.Collections.Generic;
using System.Data;

namespace Telmevia.AP.BLL
{
    public interface ITransactionAccountView
    {
        int CurUnitAccountId { get; }
        bool HideBalanceZeroAccount { get; }
        int CurUnitTransactionAccountId { get; }
        /// <summary>
        /// When false, LoadData returns without touching the view.
        /// </summary>
        bool LoadFromDb { get; }

        void ReplaceUnitAccountList(IEnumerable<DataRow> unitAccounts);
        void LoadTransactionAccountsBox();
        void SelectedUnitTransactionAccountById(int transactionAccountId);

        /// <summary>Adds the transaction's open balance to the bucket of its posting code.</summary>
        void AddToPCBuckets(ref System.Collections.ArrayList pcBuckets, Common_Objects.ARTransaction art);

        void SelectItem(int tid);
    }
}
