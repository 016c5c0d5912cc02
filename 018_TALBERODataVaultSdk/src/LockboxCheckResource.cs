/*
 * Wraps the lockbox endpoints of the API in typed calls that return LockboxCheck results. Each
 * method builds a relative path, optionally collects named values in an HttpParamCollection, and
 * passes both to an inherited request helper. Each operation comes as a synchronous and an
 * awaitable pair that build the same path and parameters, so a change to one must be made in the
 * other too.
 */
using System;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace TALBERO.DataVault.Sdk
{
    public class LockboxCheckResource : Resource
    {
        /// <summary>
        /// Base action passed to the Resource constructor; the relative paths below leave it out
        /// and start with a slash.
        /// </summary>
        public const string API_BASE_ACTION = "lockbox";

        public LockboxCheckResource(ApiTaskConfig apiTaskConfig) : base(apiTaskConfig, API_BASE_ACTION)
        {
        }

        /// <summary>
        /// Gets a list of lockbox checks for the logged in user
        /// </summary>
        public ResourceListResult<LockboxCheck> List()
        {
            string relativeUrl = "/list";

            // A listing takes no parameters, so null is passed in place of an encoded parameter
            // list.
            return GetListResult<LockboxCheck>(relativeUrl, null);
        }

        /// <summary>
        /// Gets a list of lockbox checks for the logged in user
        /// </summary>
        public async Task<ResourceListResult<LockboxCheck>> ListAsync()
        {
            string relativeUrl = "/list";

            return await GetListResultAsync<LockboxCheck>(relativeUrl, null);
        }

        /// <summary>
        /// Returns the lockbox checks matching the supplied ID
        /// </summary>
        public ResourceItemResult<LockboxCheck> Get(long id)
        {
            // AsString converts the ID, which is then appended as a path segment after "/id/".
            string relativeUrl = "/id/" + id.AsString();

            return GetItemResult<LockboxCheck>(relativeUrl, null);
        }

        /// <summary>
        /// Returns the lockbox checks matching the supplied ID
        /// </summary>
        public async Task<ResourceItemResult<LockboxCheck>> GetAsync(long id)
        {
            string relativeUrl = "/id/" + id.AsString();

            return await GetItemResultAsync<LockboxCheck>(relativeUrl, null);
        }

        /// <summary>
        /// Queries the API using the supplied parameters to locate one or more lockbox checks matching the query.
        /// </summary>
        public ResourceListResult<LockboxCheck> Find(
            DateTime? date = null,
            DateTime? endDate = null,
            long? transactionID = null,
            decimal? checkNumber = null,
            decimal? checkAmount = null,
            decimal? accountNumber = null,
            long? batchID = null )
        {
            string relativeUrl = "/find";

            var postParams = new HttpParamCollection();

            // All seven filters are added unconditionally, even when left null, and each nullable
            // value is converted by AsStringNull. ListUrlEncoded then turns the collection into
            // the list that is handed to PostListResult.
            postParams.Add("date", date.AsStringNull());
            postParams.Add("endDate", endDate.AsStringNull());
            postParams.Add("transactionID", transactionID.AsStringNull());
            postParams.Add("checkNumber", checkNumber.AsStringNull());
            postParams.Add("checkAmount", checkAmount.AsStringNull());
            postParams.Add("accountNumber", accountNumber.AsStringNull());
            postParams.Add("batchID", batchID.AsStringNull());

            return PostListResult<LockboxCheck>(relativeUrl, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Awaitable counterpart of Find, using the same seven filter names in the same order; add
        /// any new filter to both.
        /// </summary>
        public async Task<ResourceListResult<LockboxCheck>> FindAsync(
            DateTime? date = null,
            DateTime? endDate = null,
            long? transactionID = null,
            decimal? checkNumber = null,
            decimal? checkAmount = null,
            decimal? accountNumber = null,
            long? batchID = null)
        {
            string relativeUrl = "/find";

            var postParams = new HttpParamCollection();

            postParams.Add("date", date.AsStringNull());
            postParams.Add("endDate", endDate.AsStringNull());
            postParams.Add("transactionID", transactionID.AsStringNull());
            postParams.Add("checkNumber", checkNumber.AsStringNull());
            postParams.Add("checkAmount", checkAmount.AsStringNull());
            postParams.Add("accountNumber", accountNumber.AsStringNull());
            postParams.Add("batchID", batchID.AsStringNull());


            return await PostListResultAsync<LockboxCheck>(relativeUrl, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Fetches the image file for one lockbox check. The ID goes into the path, and side is
        /// added as a named parameter even when it is null, before GetFileResult receives the
        /// encoded list.
        /// </summary>
        public ResourceFileResult<LockboxCheck> File(long id, CheckSide side = null)
        {
            string relativeUrl = "/file/" + id.AsString();

            var postParams = new HttpParamCollection();

            postParams.Add("side", side.AsStringNull());

            return GetFileResult<LockboxCheck>(relativeUrl, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Awaitable counterpart of File, sending the same path and side parameter.
        /// </summary>
        public async Task<ResourceFileResult<LockboxCheck>> FileAsync(long id, CheckSide side = null)
        {
            string relativeUrl = "/file/" + id.AsString();

            var postParams = new HttpParamCollection();

            postParams.Add("side", side.AsStringNull());

            return await GetFileResultAsync<LockboxCheck>(relativeUrl, postParams.ListUrlEncoded());
        }

    }
}
