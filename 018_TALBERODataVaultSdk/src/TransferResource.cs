/*
 * Wraps the transfer action: listing all transfers, finding them by optional criteria and adding a
 * transfer between two accounts. Each method picks an endpoint suffix and may fill an
 * HttpParamCollection whose values go through Utils.AsStringNull. It then passes the URL-encoded
 * parameters to a base Resource helper for a typed list or item result. Sync and async methods
 * come in pairs with identical keys; only the awaited helper differs.
 */
using System;

namespace TALBERO.DataVault.Sdk
{
    public class TransferResource : Resource
    {
#pragma warning disable 1591
        /// <summary>
        /// Passed to the base constructor with the config; each method adds only its suffix.
        /// </summary>
        public const string API_BASE_ACTION = "transfer";
#pragma warning restore 1591

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="apiTaskConfig"></param>
        public TransferResource(ApiTaskConfig apiTaskConfig) : base(apiTaskConfig, API_BASE_ACTION)
        {

        }

        /// <summary>
        /// List Transfer resources.
        /// </summary>
        /// <returns></returns>
        public ResourceListResult<Transfer> List()
        {
            // Passes null instead of an empty collection, so the list call carries no parameters
            // at all.
            var endpoint = "/list";
            return GetListResult<Transfer>(endpoint, null);
        }

        /// <summary> 
        /// Async Task for the List Transfer resources.
        /// </summary>
        /// <returns></returns>
        public async System.Threading.Tasks.Task<ResourceListResult<Transfer>> ListAsync()
        {
            var endpoint = "/list";
            // Uses the same null parameter set as List.
            return await GetListResultAsync<Transfer>(endpoint, null);
        }

        /// <summary>
        /// Find Transfer resources by search criteria
        /// </summary>
        /// <param name="submitDate"></param>
        /// <param name="submitEndDate"></param>
        /// <param name="sourceAccountNumber"></param>
        /// <param name="destAccountNumber"></param>
        /// <param name="transferAmount"></param>
        /// <param name="transferReference"></param>
        /// <returns></returns>
        public ResourceListResult<Transfer> Find(DateTime? submitDate = null, DateTime? submitEndDate = null, decimal? sourceAccountNumber = null, decimal? destAccountNumber = null, decimal? transferAmount = null, string transferReference = null)
        {
            // Every criterion is optional, but each of the six keys is added whatever the caller
            // passed. An omitted criterion reaches AsStringNull as null rather than being left out
            // of the collection.
            var endpoint = "/find";
            var dict = new HttpParamCollection();
            // submitDate and submitEndDate are separate keys, and nothing here checks that the end
            // comes after the start.
            dict.Add("submitDate", Utils.AsStringNull(submitDate));
            dict.Add("submitEndDate", Utils.AsStringNull(submitEndDate));
            dict.Add("sourceAccountNumber", Utils.AsStringNull(sourceAccountNumber));
            dict.Add("destAccountNumber", Utils.AsStringNull(destAccountNumber));
            dict.Add("transferAmount", Utils.AsStringNull(transferAmount));
            dict.Add("transferReference", Utils.AsStringNull(transferReference));
            // Find posts its criteria through PostListResult, while List uses GetListResult with
            // no parameters.
            return PostListResult<Transfer>(endpoint, dict.ListUrlEncoded());
        }

        /// <summary> 
        /// Async Task for the Find Transfer resources by search criteria
        /// </summary>
        /// <param name="submitDate"></param>
        /// <param name="submitEndDate"></param>
        /// <param name="sourceAccountNumber"></param>
        /// <param name="destAccountNumber"></param>
        /// <param name="transferAmount"></param>
        /// <param name="transferReference"></param>
        /// <returns></returns>
        public async System.Threading.Tasks.Task<ResourceListResult<Transfer>> FindAsync(DateTime? submitDate = null, DateTime? submitEndDate = null, decimal? sourceAccountNumber = null, decimal? destAccountNumber = null, decimal? transferAmount = null, string transferReference = null)
        {
            // Keep these keys in step with Find.
            var endpoint = "/find";
            var dict = new HttpParamCollection();
            dict.Add("submitDate", Utils.AsStringNull(submitDate));
            dict.Add("submitEndDate", Utils.AsStringNull(submitEndDate));
            dict.Add("sourceAccountNumber", Utils.AsStringNull(sourceAccountNumber));
            dict.Add("destAccountNumber", Utils.AsStringNull(destAccountNumber));
            dict.Add("transferAmount", Utils.AsStringNull(transferAmount));
            dict.Add("transferReference", Utils.AsStringNull(transferReference));
            return await PostListResultAsync<Transfer>(endpoint, dict.ListUrlEncoded());
        }

        /// <summary>
        /// Adds a Transfer resource
        /// </summary>
        /// <param name="sourceAccountNumber"></param>
        /// <param name="destAccountNumber"></param>
        /// <param name="transferAmount"></param>
        /// <param name="transferReference"></param>
        /// <returns></returns>
        public ResourceItemResult<Transfer> Add(decimal sourceAccountNumber, decimal destAccountNumber, decimal transferAmount, string transferReference)
        {
            // All four arguments are required, and the amount and account numbers are decimals.
            // The code does not check the sign, or that source and destination differ, so a
            // transfer from account 100 to account 100 is sent as given. transferReference is a
            // string and may still be null.
            var endpoint = "/add";
            var dict = new HttpParamCollection();
            // Add uses PascalCase keys while Find uses camelCase for the same fields; for example,
            // SourceAccountNumber here and sourceAccountNumber there.
            dict.Add("SourceAccountNumber", Utils.AsStringNull(sourceAccountNumber));
            dict.Add("DestAccountNumber", Utils.AsStringNull(destAccountNumber));
            dict.Add("TransferAmount", Utils.AsStringNull(transferAmount));
            dict.Add("TransferReference", Utils.AsStringNull(transferReference));
            // Expects a single Transfer back as an item result.
            return PostItemResult<Transfer>(endpoint, dict.ListUrlEncoded());
        }

        /// <summary> 
        /// Async Task to add a Transfer resource
        /// </summary>
        /// <param name="sourceAccountNumber"></param>
        /// <param name="destAccountNumber"></param>
        /// <param name="transferAmount"></param>
        /// <param name="transferReference"></param>
        /// <returns></returns>
        public async System.Threading.Tasks.Task<ResourceItemResult<Transfer>> AddAsync(decimal sourceAccountNumber, decimal destAccountNumber, decimal transferAmount, string transferReference)
        {
            // Must send the same four keys as Add.
            var endpoint = "/add";
            var dict = new HttpParamCollection();
            dict.Add("SourceAccountNumber", Utils.AsStringNull(sourceAccountNumber));
            dict.Add("DestAccountNumber", Utils.AsStringNull(destAccountNumber));
            dict.Add("TransferAmount", Utils.AsStringNull(transferAmount));
            dict.Add("TransferReference", Utils.AsStringNull(transferReference));
            return await PostItemResultAsync<Transfer>(endpoint, dict.ListUrlEncoded());
        }
    }
}
