using System;
using System.Web;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Client for the "chargeback" endpoints; every path below is appended to that base action.
    /// </summary>
    public class ChargebackResource : Resource
    {
        public const string API_BASE_ACTION = "chargeback";

        public ChargebackResource(ApiTaskConfig apiTaskConfig) : base(apiTaskConfig, API_BASE_ACTION) { }

        /// <summary>
        /// Get a list of chargebacks.
        /// </summary>
        public ResourceListResult<Chargeback> List()
        {
            // The list call sends no filters.
            string apiActionPath = "/list";
            return GetListResult<Chargeback>(apiActionPath);
        }

        /// <summary>
        /// Get a list of chargebacks (asynchronously).
        /// </summary>
        public async Task<ResourceListResult<Chargeback>> ListAsync()
        {
            string apiActionPath = "/list";
            return await GetListResultAsync<Chargeback>(apiActionPath);
        }

        /// <summary>
        /// Get a chargeback by ID.
        /// </summary>
        /// <param name="id">The chargeback's ID</param>
        public ResourceItemResult<Chargeback> Get(long id)
        {
            // The ID becomes a path segment, so for 42 the path is "/id/42".
            string apiActionPath = "/id/" + Utils.AsString(id);
            return GetItemResult<Chargeback>(apiActionPath);
        }

        /// <summary>
        /// Get a chargeback by ID (asynchronously).
        /// </summary>
        /// <param name="id">The chargeback's ID</param>
        public async Task<ResourceItemResult<Chargeback>> GetAsync(long id)
        {
            string apiActionPath = "/id/" + Utils.AsString(id);
            return await GetItemResultAsync<Chargeback>(apiActionPath);
        }

        /// <summary>
        /// Find chargebacks using various filters.
        /// </summary>
        /// <param name="date">The lower-bound date to consider for search.</param>
        /// <param name="endDate">The upper-bound date to consider for search.</param>
        /// <param name="amount">The chargeback amount to consider for search.</param>
        /// <param name="accountNumber">The account number to consider for search.</param>
        /// <param name="type">The type of chargeback to consider for search.</param>
        public ResourceListResult<Chargeback> Find(
            DateTime? date = null,
            DateTime? endDate = null,
            decimal? amount = null,
            decimal? accountNumber = null,
            string type = null)
        {
            // Find posts its filters URL-encoded instead of putting them in the path. Every filter
            // is optional and null means not set.
            string apiActionPath = "/find";
            HttpParamCollection postParams = new HttpParamCollection();
            // The date pair names the range's lower and upper bounds; the service sees them as
            // chargebackDate and chargebackEndDate.
            postParams.Add("chargebackDate", Utils.AsStringNull(date));
            postParams.Add("chargebackEndDate", Utils.AsStringNull(endDate));
            postParams.Add("amount", Utils.AsStringNull(amount));
            // The account number is a decimal here, so it is formatted as a number before it is
            // sent.
            postParams.Add("accountNumber", Utils.AsStringNull(accountNumber));
            postParams.Add("type", Utils.AsStringNull(type));
            // The parameter names added above are the ones the service matches on; renaming one
            // changes the request.
            return PostListResult<Chargeback>(apiActionPath, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Find chargebacks using various filters (asynchronously).
        /// </summary>
        /// <param name="date">The lower-bound date to consider for search.</param>
        /// <param name="endDate">The upper-bound date to consider for search.</param>
        /// <param name="amount">The chargeback amount to consider for search.</param>
        /// <param name="accountNumber">The account number to consider for search.</param>
        /// <param name="type">The type of chargeback to consider for search.</param>
        public async Task<ResourceListResult<Chargeback>> FindAsync(
            DateTime? date = null,
            DateTime? endDate = null,
            decimal? amount = null,
            decimal? accountNumber = null,
            string type = null)
        {
            // Kept in step with Find: same path, same parameter names and same order.
            string apiActionPath = "/find";
            HttpParamCollection postParams = new HttpParamCollection();
            postParams.Add("chargebackDate", Utils.AsStringNull(date));
            postParams.Add("chargebackEndDate", Utils.AsStringNull(endDate));
            postParams.Add("amount", Utils.AsStringNull(amount));
            postParams.Add("accountNumber", Utils.AsStringNull(accountNumber));
            postParams.Add("type", Utils.AsStringNull(type));
            return await PostListResultAsync<Chargeback>(apiActionPath, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Get the front or back image of a chargeback check as a PDF.
        /// </summary>
        /// <param name="id">The chargeback ID.</param>
        /// <param name="side">The check side.</param>
        public ResourceFileResult<Check> File(long id, CheckSide side = null)
        {
            // The chargeback ID goes in the path and the side goes in the query string, so
            // "/file/42" with side "front" asks for the front image.
            string apiActionPath = "/file/" + Utils.AsString(id);
            HttpParamCollection getParams = new HttpParamCollection();
            // Side defaults to null, so no particular side is requested unless one is given.
            getParams.Add("side", Utils.AsStringNull(side));
            return GetFileResult<Check>(apiActionPath, getParams.ListUrlEncoded());
        }

        /// <summary>
        /// Get the front or back image of a chargeback check as a PDF (asynchronously).
        /// </summary>
        /// <param name="id">The chargeback ID.</param>
        /// <param name="side">The check side.</param>
        public async Task<ResourceFileResult<Check>> FileAsync(long id, CheckSide side = null)
        {
            // Same request as File, sent without blocking.
            string apiActionPath = "/file/" + Utils.AsString(id);
            HttpParamCollection getParams = new HttpParamCollection();
            getParams.Add("side", Utils.AsStringNull(side));
            return await GetFileResultAsync<Check>(apiActionPath, getParams.ListUrlEncoded());
        }
    }

}
