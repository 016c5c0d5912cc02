using System;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Client for the "nsf" service, which handles returned checks: list, get, find, redeposit
    /// (Pay), return to depositor, and fetch check images.
    /// </summary>
    public class NsfResource : Resource
    {
#pragma warning disable 1591
        public const string API_BASE_ACTION = "nsf";
#pragma warning restore 1591

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="apiTaskConfig"></param>
        public NsfResource(ApiTaskConfig apiTaskConfig) : base(apiTaskConfig, API_BASE_ACTION)
        {

        }

        /// <summary>
        /// List Nsf resources.
        /// </summary>
        /// <returns></returns>
        public ResourceListResult<Nsf> List()
        {
            var endpoint = "/list";
            // The list call sends no parameters, so no HttpParamCollection is built.
            return GetListResult<Nsf>(endpoint, null);
        }

        /// <summary> 
        /// Async Task for the List Nsf resources.
        /// </summary>
        /// <returns></returns>
        public async System.Threading.Tasks.Task<ResourceListResult<Nsf>> ListAsync()
        {
            var endpoint = "/list";
            return await GetListResultAsync<Nsf>(endpoint, null);
        }

        /// <summary>
        /// Get details about a specific Nsf resource
        /// </summary>
        /// <param name="id"></param>
        /// <returns></returns>
        public ResourceItemResult<Nsf> Get(long id)
        {
            // The id is part of the path, not a query parameter.
            var endpoint = "/id/" + Utils.AsString(id);
            return GetItemResult<Nsf>(endpoint, null);
        }

        /// <summary> 
        /// Async Task for the Get details about a specific Nsf resource
        /// </summary>
        /// <param name="id"></param>
        /// <returns></returns>
        public async System.Threading.Tasks.Task<ResourceItemResult<Nsf>> GetAsync(long id)
        {
            var endpoint = "/id/" + Utils.AsString(id);
            return await GetItemResultAsync<Nsf>(endpoint, null);
        }

        /// <summary>
        /// Find Nsf resources by search criteria
        /// </summary>
        /// <param name="date"></param>
        /// <param name="endDate"></param>
        /// <param name="accountType"></param>
        /// <param name="nsfSource"></param>
        /// <param name="accountNumber"></param>
        /// <param name="batchID"></param>
        /// <returns></returns>
        public ResourceListResult<Nsf> Find(DateTime? date = null, DateTime? endDate = null, AccountType accountType = null, string nsfSource = null, decimal? accountNumber = null, long? batchID = null)
        {
            var endpoint = "/find";
            var dict = new HttpParamCollection();
            // The method parameter is named date, but it is sent as nsfDate. endDate is sent as
            // nsfEndDate.
            dict.Add("nsfDate", Utils.AsStringNull(date));
            dict.Add("nsfEndDate", Utils.AsStringNull(endDate));
            // accountType and side are reference types defaulting to null, so AsStringNull has to
            // handle a null object as well as nullable values.
            dict.Add("accountType", Utils.AsStringNull(accountType));
            dict.Add("nsfSource", Utils.AsStringNull(nsfSource));
            dict.Add("accountNumber", Utils.AsStringNull(accountNumber));
            dict.Add("batchID", Utils.AsStringNull(batchID));
            // Find uses POST even though it only searches, so the criteria travel in the request
            // body.
            return PostListResult<Nsf>(endpoint, dict.ListUrlEncoded());
        }

        /// <summary> 
        /// Async Task for the Find Nsf resources by search criteria
        /// </summary>
        /// <param name="date"></param>
        /// <param name="endDate"></param>
        /// <param name="accountType"></param>
        /// <param name="nsfSource"></param>
        /// <param name="accountNumber"></param>
        /// <param name="batchID"></param>
        /// <returns></returns>
        public async System.Threading.Tasks.Task<ResourceListResult<Nsf>> FindAsync(DateTime? date = null, DateTime? endDate = null, AccountType accountType = null, string nsfSource = null, decimal? accountNumber = null, long? batchID = null)
        {
            var endpoint = "/find";
            var dict = new HttpParamCollection();
            // Keep the parameter names identical to Find.
            dict.Add("nsfDate", Utils.AsStringNull(date));
            dict.Add("nsfEndDate", Utils.AsStringNull(endDate));
            dict.Add("accountType", Utils.AsStringNull(accountType));
            dict.Add("nsfSource", Utils.AsStringNull(nsfSource));
            dict.Add("accountNumber", Utils.AsStringNull(accountNumber));
            dict.Add("batchID", Utils.AsStringNull(batchID));
            return await PostListResultAsync<Nsf>(endpoint, dict.ListUrlEncoded());
        }

        /// <summary>
        /// Payment redeposit for this NSF
        /// </summary>
        /// <param name="nsfRequest"></param>
        /// <returns></returns>
        public ResourceItemResult<Nsf> Pay(NewNsfRequest nsfRequest)
        {
            var endpoint = "/pay";
            var dict = new HttpParamCollection();
            // Pay sends four fields from NewNsfRequest. A null nsfRequest throws before the
            // request.
            dict.Add("NsfID", Utils.AsStringNull(nsfRequest.NsfID));
            dict.Add("NsfRequestReason", Utils.AsStringNull(nsfRequest.NsfRequestReason));
            dict.Add("FundingDetails", Utils.AsStringNull(nsfRequest.FundingDetails));
            dict.Add("ReferenceID", Utils.AsStringNull(nsfRequest.ReferenceID));
            return PostItemResult<Nsf>(endpoint, dict.ListUrlEncoded());
        }

        /// <summary> 
        /// Async Task for the Payment redeposit for this NSF
        /// </summary>
        /// <param name="nsfRequest"></param>
        /// <returns></returns>
        public async System.Threading.Tasks.Task<ResourceItemResult<Nsf>> PayAsync(NewNsfRequest nsfRequest)
        {
            var endpoint = "/pay";
            var dict = new HttpParamCollection();
            dict.Add("NsfID", Utils.AsStringNull(nsfRequest.NsfID));
            dict.Add("NsfRequestReason", Utils.AsStringNull(nsfRequest.NsfRequestReason));
            dict.Add("FundingDetails", Utils.AsStringNull(nsfRequest.FundingDetails));
            dict.Add("ReferenceID", Utils.AsStringNull(nsfRequest.ReferenceID));
            return await PostItemResultAsync<Nsf>(endpoint, dict.ListUrlEncoded());
        }

        /// <summary>
        /// Return the check to the depositor
        /// </summary>
        /// <param name="nsfRequest"></param>
        /// <returns></returns>
        public ResourceItemResult<Nsf> Return(NewNsfRequest nsfRequest)
        {
            var endpoint = "/return";
            var dict = new HttpParamCollection();
            // Return sends only NsfID. Any other fields set on nsfRequest are ignored.
            dict.Add("NsfID", Utils.AsStringNull(nsfRequest.NsfID));
            return PostItemResult<Nsf>(endpoint, dict.ListUrlEncoded());
        }

        /// <summary> 
        /// Async Task for the Return the check to the depositor
        /// </summary>
        /// <param name="nsfRequest"></param>
        /// <returns></returns>
        public async System.Threading.Tasks.Task<ResourceItemResult<Nsf>> ReturnAsync(NewNsfRequest nsfRequest)
        {
            var endpoint = "/return";
            var dict = new HttpParamCollection();
            // Keep this in step with Return.
            dict.Add("NsfID", Utils.AsStringNull(nsfRequest.NsfID));
            return await PostItemResultAsync<Nsf>(endpoint, dict.ListUrlEncoded());
        }

        /// <summary>
        /// Get the file data for a checkID.
        /// </summary>
        /// <param name="id"></param>
        /// <param name="side"></param>
        /// <returns></returns>
        public ResourceFileResult<Check> File(long id, CheckSide side = null)
        {
            // The typed result is Check, because the file is a check image. side is optional and
            // selects the image face.
            var endpoint = "/file/" + Utils.AsString(id);
            var dict = new HttpParamCollection();
            dict.Add("side", Utils.AsStringNull(side));
            return GetFileResult<Check>(endpoint, dict.ListUrlEncoded());
        }

        /// <summary> 
        /// Async Task for the Get the file data for a checkID.
        /// </summary>
        /// <param name="id"></param>
        /// <param name="side"></param>
        /// <returns></returns>
        public async System.Threading.Tasks.Task<ResourceFileResult<Check>> FileAsync(long id, CheckSide side = null)
        {
            // Keep this in step with File.
            var endpoint = "/file/" + Utils.AsString(id);
            var dict = new HttpParamCollection();
            dict.Add("side", Utils.AsStringNull(side));
            return await GetFileResultAsync<Check>(endpoint, dict.ListUrlEncoded());
        }
    }
}
