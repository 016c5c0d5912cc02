using System.Collections.Generic;
using System.Threading.Tasks;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Client for the "account" endpoints; every relative URL below is resolved against this base
    /// action by Resource.
    /// </summary>
    public class AccountResource : Resource
    {
        public const string API_BASE_ACTION = "account";

        public AccountResource(ApiTaskConfig apiTaskConfig) : base(apiTaskConfig, API_BASE_ACTION)
        {
        }

        /// <summary>
        /// Gets a list of accounts for the logged in user
        /// </summary>
        public ResourceListResult<Account> List()
        {
            string relativeUrl = "/list";

            return GetListResult<Account>(relativeUrl, null);
        }

        /// <summary>
        /// Gets a list of accounts for the logged in user
        /// </summary>
        public async Task<ResourceListResult<Account>> ListAsync()
        {
            string relativeUrl = "/list";

            return await GetListResultAsync<Account>(relativeUrl, null);
        }

        /// <summary>
        /// Returns the account matching the supplied ID
        /// </summary>
        public ResourceItemResult<Account> Get(decimal accountNumber)
        {
            // The account number is formatted with AsString, so the server receives whatever text
            // form that helper produces for a decimal.
            string relativeUrl = "/id/" + accountNumber.AsString();

            return GetItemResult<Account>(relativeUrl, null);
        }

        /// <summary>
        /// Returns the account matching the supplied ID
        /// </summary>
        public async Task<ResourceItemResult<Account>> GetAsync(decimal accountNumber)
        {
            string relativeUrl = "/id/" + accountNumber.AsString();

            return await GetItemResultAsync<Account>(relativeUrl, null);
        }

        /// <summary>
        /// Queries the API using the supplied parameters to locate one or more Accounts matching the query.
        /// </summary>
        public ResourceListResult<Account> Find(
            decimal? accountNumber = null,
            System.DateTime? date = null,
            System.DateTime? endDate = null,
            long? batchID = null)
        {
            // Find is sent as a POST with form-encoded parameters, not as a query string.
            string relativeUrl = "/find";

            var postParams = new HttpParamCollection();

            // Every filter is added even when null; AsStringNull turns an unset filter into a null
            // value, so the server receives only the filters the caller supplied.
            postParams.Add("accountNumber", accountNumber.AsStringNull());
            postParams.Add("date", date.AsStringNull());
            postParams.Add("endDate", endDate.AsStringNull());
            postParams.Add("batchID", batchID.AsStringNull());

            return PostListResult<Account>(relativeUrl, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Queries the API using the supplied parameters to locate one or more Accounts matching the query.
        /// </summary>
        public async Task<ResourceListResult<Account>> FindAsync(
            decimal? accountNumber = null,
            System.DateTime? date = null,
            System.DateTime? endDate = null,
            long? batchID = null)
        {
            string relativeUrl = "/find";

            var postParams = new HttpParamCollection();

            // Keep these parameter names and values in step with Find so the sync and async calls
            // send the same request.
            postParams.Add("accountNumber", accountNumber.AsStringNull());
            postParams.Add("date", date.AsStringNull());
            postParams.Add("endDate", endDate.AsStringNull());
            postParams.Add("batchID", batchID.AsStringNull());


            return await PostListResultAsync<Account>(relativeUrl, postParams.ListUrlEncoded());
        }
    }
}
