using System.Threading.Tasks;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Client for the "batch" endpoints.
    /// </summary>
    public class BatchResource : Resource
    {
        public const string API_BASE_ACTION = "batch";

        public BatchResource(ApiTaskConfig apiTaskConfig) : base(apiTaskConfig, API_BASE_ACTION)
        {
        }

        /// <summary>
        /// Gets a list of Batches for the logged in user
        /// </summary>
        public ResourceListResult<Batch> List()
        {
            string relativeUrl = "/list";

            return GetListResult<Batch>(relativeUrl, null);
        }

        /// <summary>
        /// Gets a list of Batches for the logged in user
        /// </summary>
        public async Task<ResourceListResult<Batch>> ListAsync()
        {
            string relativeUrl = "/list";

            return await GetListResultAsync<Batch>(relativeUrl, null);
        }

        /// <summary>
        /// Returns the batch matching the supplied ID
        /// </summary>
        public ResourceItemResult<Batch> Get(long id)
        {
            // The ID goes into the path, so Get(42) requests "/id/42" under the batch base action.
            string relativeUrl = "/id/" + id.AsString();

            return GetItemResult<Batch>(relativeUrl, null);
        }

        /// <summary>
        /// Returns the batch matching the supplied ID
        /// </summary>
        public async Task<ResourceItemResult<Batch>> GetAsync(long id)
        {
            string relativeUrl = "/id/" + id.AsString();

            return await GetItemResultAsync<Batch>(relativeUrl, null);
        }

        /// <summary>
        /// Queries the API using the supplied parameters to locate one or more batches matching the query.
        /// </summary>
        public ResourceListResult<Batch> Find(System.DateTime? batchDataDate = null)
        {
            string relativeUrl = "/find";

            var postParams = new HttpParamCollection();

            // Leaving batchDataDate null sends the search with no date filter.
            postParams.Add("batchDataDate", batchDataDate.AsStringNull());

            return PostListResult<Batch>(relativeUrl, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Queries the API using the supplied parameters to locate one or more batches matching the query.
        /// </summary>
        public async Task<ResourceListResult<Batch>> FindAsync(
            System.DateTime? batchDataDate = null)
        {
            string relativeUrl = "/find";

            var postParams = new HttpParamCollection();

            // Must match Find so both variants query the same way.
            postParams.Add("batchDataDate", batchDataDate.AsStringNull());

            return await PostListResultAsync<Batch>(relativeUrl, postParams.ListUrlEncoded());
        }

    }
}
