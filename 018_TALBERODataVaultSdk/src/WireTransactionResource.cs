using System;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Client for the "wiretransaction" service. It is read-only here: list, get by id, and find.
    /// </summary>
    public class WireTransactionResource : Resource
    {
#pragma warning disable 1591
        public const string API_BASE_ACTION = "wiretransaction";
#pragma warning restore 1591

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="apiTaskConfig"></param>
        public WireTransactionResource(ApiTaskConfig apiTaskConfig) : base(apiTaskConfig, API_BASE_ACTION)
        {

        }

        /// <summary>
        /// List WireTransaction resources.
        /// </summary>
        /// <returns></returns>
        public ResourceListResult<WireTransaction> List()
        {
            var endpoint = "/list";
            return GetListResult<WireTransaction>(endpoint, null);
        }

        /// <summary> 
        /// Async Task for the List WireTransaction resources.
        /// </summary>
        /// <returns></returns>
        public async System.Threading.Tasks.Task<ResourceListResult<WireTransaction>> ListAsync()
        {
            var endpoint = "/list";
            return await GetListResultAsync<WireTransaction>(endpoint, null);
        }

        /// <summary>
        /// Get details about a specific WireTransaction resource
        /// </summary>
        /// <param name="id"></param>
        /// <returns></returns>
        public ResourceItemResult<WireTransaction> Get(long id)
        {
            // The id goes in the path.
            var endpoint = "/id/" + Utils.AsString(id);
            return GetItemResult<WireTransaction>(endpoint, null);
        }

        /// <summary> 
        /// Async Task for the Get details about a specific WireTransaction resource
        /// </summary>
        /// <param name="id"></param>
        /// <returns></returns>
        public async System.Threading.Tasks.Task<ResourceItemResult<WireTransaction>> GetAsync(long id)
        {
            var endpoint = "/id/" + Utils.AsString(id);
            return await GetItemResultAsync<WireTransaction>(endpoint, null);
        }

        /// <summary>
        /// Find WireTransaction resources by search criteria
        /// </summary>
        /// <param name="paymentStartDate"></param>
        /// <param name="paymentEndDate"></param>
        /// <param name="wireTransactionType"></param>
        /// <param name="accountNumber"></param>
        /// <param name="wireAmount"></param>
        /// <param name="senderReference"></param>
        /// <param name="beneficiaryReference"></param>
        /// <param name="transactionID"></param>
        /// <param name="completed"></param>
        /// <param name="cancelled"></param>
        /// <returns></returns>
        public ResourceListResult<WireTransaction> Find(DateTime? paymentStartDate = null, DateTime? paymentEndDate = null, string wireTransactionType = null, decimal? accountNumber = null, decimal? wireAmount = null, string senderReference = null, string beneficiaryReference = null, long? transactionID = null, bool? completed = null, bool? cancelled = null)
        {
            var endpoint = "/find";
            var dict = new HttpParamCollection();
            // Unlike the other Find methods, this one converts its values with AsString rather
            // than AsStringNull, so absent criteria go through a different conversion than in the
            // other resources.
            dict.Add("paymentStartDate", Utils.AsString(paymentStartDate));
            dict.Add("paymentEndDate", Utils.AsString(paymentEndDate));
            dict.Add("wireTransactionType", Utils.AsString(wireTransactionType));
            dict.Add("accountNumber", Utils.AsString(accountNumber));
            dict.Add("wireAmount", Utils.AsString(wireAmount));
            dict.Add("senderReference", Utils.AsString(senderReference));
            dict.Add("beneficiaryReference", Utils.AsString(beneficiaryReference));
            dict.Add("transactionID", Utils.AsString(transactionID));
            // completed and cancelled are nullable, so null leaves a flag unspecified, which is
            // distinct from false.
            dict.Add("completed", Utils.AsString(completed));
            dict.Add("cancelled", Utils.AsString(cancelled));
            // Find is a POST with the criteria in the body.
            return PostListResult<WireTransaction>(endpoint, dict.ListUrlEncoded());
        }

        /// <summary> 
        /// Async Task for the Find WireTransaction resources by search criteria
        /// </summary>
        /// <param name="paymentStartDate"></param>
        /// <param name="paymentEndDate"></param>
        /// <param name="wireTransactionType"></param>
        /// <param name="accountNumber"></param>
        /// <param name="wireAmount"></param>
        /// <param name="senderReference"></param>
        /// <param name="beneficiaryReference"></param>
        /// <param name="transactionID"></param>
        /// <param name="completed"></param>
        /// <param name="cancelled"></param>
        /// <returns></returns>
        public async System.Threading.Tasks.Task<ResourceListResult<WireTransaction>> FindAsync(DateTime? paymentStartDate = null, DateTime? paymentEndDate = null, string wireTransactionType = null, decimal? accountNumber = null, decimal? wireAmount = null, string senderReference = null, string beneficiaryReference = null, long? transactionID = null, bool? completed = null, bool? cancelled = null)
        {
            var endpoint = "/find";
            var dict = new HttpParamCollection();
            // Keep this identical to Find, including the use of AsString.
            dict.Add("paymentStartDate", Utils.AsString(paymentStartDate));
            dict.Add("paymentEndDate", Utils.AsString(paymentEndDate));
            dict.Add("wireTransactionType", Utils.AsString(wireTransactionType));
            dict.Add("accountNumber", Utils.AsString(accountNumber));
            dict.Add("wireAmount", Utils.AsString(wireAmount));
            dict.Add("senderReference", Utils.AsString(senderReference));
            dict.Add("beneficiaryReference", Utils.AsString(beneficiaryReference));
            dict.Add("transactionID", Utils.AsString(transactionID));
            dict.Add("completed", Utils.AsString(completed));
            dict.Add("cancelled", Utils.AsString(cancelled));
            return await PostListResultAsync<WireTransaction>(endpoint, dict.ListUrlEncoded());
        }
    }
}
