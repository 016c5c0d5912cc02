/*
 * Exposes the transaction endpoints under the "transaction" base action: listing, lookup by id,
 * filtered search and pending transactions for an account. Each call has a blocking and an
 * awaitable form. Search posts form-encoded filters, while the pending call sends its account
 * number through a GET and yields PendingTransaction rather than Transaction items.
 */
using System;
using System.Threading.Tasks;

namespace TALBERO.DataVault.Sdk
{
    public class TransactionResource : Resource
    {
        public const string API_BASE_ACTION = "transaction";

        public TransactionResource(ApiTaskConfig apiTaskConfig) : base (apiTaskConfig, TransactionResource.API_BASE_ACTION)
        {
        }

        public ResourceListResult<Transaction> List()
        {
            string path = "/list";
            return base.GetListResult<Transaction>(path, null);
        }

        public async Task<ResourceListResult<Transaction>> ListAsync()
        {
			string path = "/list";
			return await base.GetListResultAsync<Transaction>(path, null);
		}

        /// <summary>
        /// GET "transaction/id/{id}"; only the first returned item is kept.
        /// </summary>
        public ResourceItemResult<Transaction> Get(long id)
        {
            string path = "/id/" + id.AsString();
            return base.GetItemResult<Transaction>(path, null);
        }

        public async Task<ResourceItemResult<Transaction>> GetAsync(long id)
        {
			string path = "/id/" + id.AsString();
			return await base.GetItemResultAsync<Transaction>(path, null);
		}

        /// <summary>
        /// Builds eight form fields, one for each filter, whether supplied or not. The parameter
        /// names differ from the field names in two places: date is sent as "transactionDate" and
        /// endDate as "transactionEndDate".
        /// </summary>
        public ResourceListResult<Transaction> Find(DateTime? date = null, DateTime? endDate = null, string trancodeID = null, AccountType accountType = null, TransactionType type = null, decimal? accountNumber = null, string transactionDescription = null, long? batchID = null)
		{
			string path = "/find";
			HttpParamCollection paramCollection = new HttpParamCollection();
			paramCollection.Add("transactionDate", date.AsStringNull());
			paramCollection.Add("transactionEndDate", endDate.AsStringNull());
			paramCollection.Add("trancodeID", trancodeID.AsStringNull());
			paramCollection.Add("accountType", accountType.AsStringNull());
			paramCollection.Add("type", type.AsStringNull());
			paramCollection.Add("accountNumber", accountNumber.AsStringNull());
			paramCollection.Add("transactionDescription", transactionDescription.AsStringNull());
			paramCollection.Add("batchID", batchID.AsStringNull());
			return base.PostListResult<Transaction>(path, paramCollection.ListUrlEncoded());
		}

		/// <summary>
		/// Awaitable twin of Find, using the same field names, including the renamed date fields.
		/// </summary>
		public async Task<ResourceListResult<Transaction>> FindAsync(DateTime? date = null, DateTime? endDate = null, string trancodeID = null, AccountType accountType = null, TransactionType type = null, decimal? accountNumber = null, string transactionDescription = null, long? batchID = null)
        {
			string path = "/find";
			HttpParamCollection paramCollection = new HttpParamCollection();
			paramCollection.Add("transactionDate", date.AsStringNull());
			paramCollection.Add("transactionEndDate", endDate.AsStringNull());
			paramCollection.Add("trancodeID", trancodeID.AsStringNull());
			paramCollection.Add("accountType", accountType.AsStringNull());
			paramCollection.Add("type", type.AsStringNull());
			paramCollection.Add("accountNumber", accountNumber.AsStringNull());
			paramCollection.Add("transactionDescription", transactionDescription.AsStringNull());
			paramCollection.Add("batchID", batchID.AsStringNull());
			return await base.PostListResultAsync<Transaction>(path, paramCollection.ListUrlEncoded());
		}

        /// <summary>
        /// Unlike Find, this passes its encoded accountNumber to a GET request at
        /// "transaction/pending", and the list is typed as PendingTransaction.
        /// </summary>
        public ResourceListResult<PendingTransaction> Pending(decimal accountNumber)
        {
            string path = "/pending";
            HttpParamCollection paramCollection = new HttpParamCollection();
            paramCollection.Add("accountNumber", accountNumber.AsStringNull());
            return base.GetListResult<PendingTransaction>(path, paramCollection.ListUrlEncoded());
        }

		/// <summary>
		/// Awaitable twin of Pending, using the same GET path and parameter.
		/// </summary>
		public async Task<ResourceListResult<PendingTransaction>> PendingAsync(decimal accountNumber)
		{
			string path = "/pending";
			HttpParamCollection paramCollection = new HttpParamCollection();
			paramCollection.Add("accountNumber", accountNumber.AsStringNull());
			return await base.GetListResultAsync<PendingTransaction>(path, paramCollection.ListUrlEncoded());
		}
	}
}
