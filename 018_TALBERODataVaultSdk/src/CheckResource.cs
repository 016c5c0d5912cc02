using System.Threading.Tasks;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Client for the "check" endpoints, including check image downloads.
    /// </summary>
    public class CheckResource : Resource
    {
        public const string API_BASE_ACTION = "check";

        public CheckResource(ApiTaskConfig apiTaskConfig) : base(apiTaskConfig, API_BASE_ACTION)
        {
        }

        /// <summary>
        /// Gets a list of checks for the logged in user
        /// </summary>
        public ResourceListResult<Check> List()
        {
            string relativeUrl = "/list";

            return GetListResult<Check>(relativeUrl, null);
        }

        /// <summary>
        /// Gets a list of checks for the logged in user
        /// </summary>
        public async Task<ResourceListResult<Check>> ListAsync()
        {
            string relativeUrl = "/list";

            return await GetListResultAsync<Check>(relativeUrl, null);
        }

        /// <summary>
        /// Returns the check matching the supplied ID
        /// </summary>
        public ResourceItemResult<Check> Get(long id)
        {
            string relativeUrl = "/id/" + id.AsString();

            return GetItemResult<Check>(relativeUrl, null);
        }

        /// <summary>
        /// Returns the check matching the supplied ID
        /// </summary>
        public async Task<ResourceItemResult<Check>> GetAsync(long id)
        {
            string relativeUrl = "/id/" + id.AsString();

            return await GetItemResultAsync<Check>(relativeUrl, null);
        }

        /// <summary>
        /// Queries the API using the supplied parameters to locate one or more checks matching the query.
        /// </summary>
        public ResourceListResult<Check> Find(
            System.DateTime? date = null,
            System.DateTime? endDate = null,
            decimal? accountNumber = null,
            decimal? checkNumber = null,
            decimal? checkAmount = null,
            long? batchID = null)
        {
            string relativeUrl = "/find";

            var postParams = new HttpParamCollection();

            // The date and endDate pair bound a date range; either may be left null.
            postParams.Add("date", date.AsStringNull());
            postParams.Add("endDate", endDate.AsStringNull());
            postParams.Add("accountNumber", accountNumber.AsStringNull());
            postParams.Add("checkNumber", checkNumber.AsStringNull());
            postParams.Add("checkAmount", checkAmount.AsStringNull());
            postParams.Add("batchID", batchID.AsStringNull());

            return PostListResult<Check>(relativeUrl, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Queries the API using the supplied parameters to locate one or more checks matching the query.
        /// </summary>
        public async Task<ResourceListResult<Check>> FindAsync(
            System.DateTime? date = null,
            System.DateTime? endDate = null,
            decimal? accountNumber = null,
            decimal? checkNumber = null,
            decimal? checkAmount = null,
            long? batchID = null)
        {
            string relativeUrl = "/find";

            var postParams = new HttpParamCollection();

            // Keep these parameters identical to Find.
            postParams.Add("date", date.AsStringNull());
            postParams.Add("endDate", endDate.AsStringNull());
            postParams.Add("accountNumber", accountNumber.AsStringNull());
            postParams.Add("checkNumber", checkNumber.AsStringNull());
            postParams.Add("checkAmount", checkAmount.AsStringNull());
            postParams.Add("batchID", batchID.AsStringNull());


            return await PostListResultAsync<Check>(relativeUrl, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Returns the image file for the check matching the supplied ID
        /// </summary>
        public ResourceFileResult<Check> File(long id, CheckSide side = null)
        {
            // The image request is a GET, yet the side is still built with the same encoded
            // parameter list used by the POST searches.
            string relativeUrl = "/file/" + id.AsString();

            var postParams = new HttpParamCollection();

            // A null side leaves the choice of image side to the server.
            postParams.Add("side", side.AsStringNull());

            return GetFileResult<Check>(relativeUrl, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Returns the image file for the check matching the supplied ID
        /// </summary>
        public async Task<ResourceFileResult<Check>> FileAsync(long id, CheckSide side = null)
        {
            string relativeUrl = "/file/" + id.AsString();

            var postParams = new HttpParamCollection();

            // Must mirror File so both calls fetch the same image.
            postParams.Add("side", side.AsStringNull());

            return await GetFileResultAsync<Check>(relativeUrl, postParams.ListUrlEncoded());
        }

    }
}
