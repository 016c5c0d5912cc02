/*
 * Loads the unit transaction account summary for the view's current unit account and hands the
 * filtered, sorted rows to the view. LoadData then optionally reloads the view's account box and
 * reselects the transaction account that was current before the reload.
 */
using Telmevia.AP.BLL;
using CaliberData;
using System.Data;
using System.Linq;

namespace Telmevia.AP.BLL
{
    public class TransactionAccountPresenter
    {
        private readonly ITransactionAccountView _transactionAccountView;
        private readonly Data _data;
        public TransactionAccountPresenter(ITransactionAccountView transactionAccountView, Data data)
        {
            _transactionAccountView = transactionAccountView;
            _data = data;
        }

        public void LoadData(bool reloadTransactionAccountBox = false)
        {
            if (!_transactionAccountView.LoadFromDb)
                return;

            var ds = new DataSet();
            //Unit Account Summary
            string sSQL = $"EXEC [LoadUnitTransactionAccountSummary] {_transactionAccountView.CurUnitAccountId}";
            string sErr = string.Empty;

            // A failed fill returns quietly, leaving the view's list as it was.
            if (!_data.SelectFill(sSQL, "Sum", ref ds, ref sErr))
                return;

            var rowFilter = string.Empty;

            // Default accounts stay listed even at a zero balance; the empty filter otherwise
            // selects all rows.
            if (_transactionAccountView.HideBalanceZeroAccount)
                rowFilter = "Balance <> 0 OR IsDefault=1";

            // LINQ sorts are stable, so rows end up in descending IsDefault string order, with
            // account number order kept within each group.
            var rows = ds.Tables["Sum"]
                .Select(rowFilter).Reverse()
                .OrderBy(x => x["AccountNumber"].ToString())
                .OrderByDescending(x => x["IsDefault"].ToString());

            var tranId = _transactionAccountView.CurUnitTransactionAccountId;
            _transactionAccountView.ReplaceUnitAccountList(rows);

            if (reloadTransactionAccountBox)
                _transactionAccountView.LoadTransactionAccountsBox();

            //ID = 0 for The Default Account. Need to Find the index of the Default DB
            _transactionAccountView.SelectedUnitTransactionAccountById(tranId);
        }  
    }
}
