using System;
using System.Web;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Client for the "attributedata" endpoints.
    /// </summary>
    public class AttributeDataResource : Resource
    {
        public const string API_BASE_ACTION = "attributedata";

        public AttributeDataResource(ApiTaskConfig apiTaskConfig) : base(apiTaskConfig, API_BASE_ACTION) { }

        /// <summary>
        /// Get a list of attribute data.
        /// </summary>
        public ResourceListResult<AttributeData> List()
        {
            // Lists attribute data without any filter.
            string apiActionPath = "/list";
            return GetListResult<AttributeData>(apiActionPath);
        }

        /// <summary>
        /// Get a list of attribute data (asynchronously).
        /// </summary>
        public async Task<ResourceListResult<AttributeData>> ListAsync()
        {
            string apiActionPath = "/list";
            return await GetListResultAsync<AttributeData>(apiActionPath);
        }

        /// <summary>
        /// Get one attribute data by ID.
        /// </summary>
        /// <param name="id">The attribute data's ID</param>
        public ResourceItemResult<AttributeData> Get(long id)
        {
            // For ID 3 the path is "/id/3".
            string apiActionPath = "/id/" + Utils.AsString(id);
            return GetItemResult<AttributeData>(apiActionPath);
        }

        /// <summary>
        /// Get one attribute data by ID (asynchronously).
        /// </summary>
        /// <param name="id">The attribute data's ID</param>
        public async Task<ResourceItemResult<AttributeData>> GetAsync(long id)
        {
            string apiActionPath = "/id/" + Utils.AsString(id);
            return await GetItemResultAsync<AttributeData>(apiActionPath);
        }

        /// <summary>
        /// Find attribute data using various filters.
        /// </summary>
        /// <param name="attributeDataType">The type of attribute data to consider for search.</param>
        /// <param name="attributeDataSource">The source of attribute data to consider for search.</param>
        /// <param name="date">The lower-bound date to consider for search.</param>
        /// <param name="endDate">The upper-bound date to consider for search.</param>
        /// <param name="data">The data to consider for search.</param>
        /// <param name="accountNumber">The account number to consider for search.</param>
        /// <param name="matchType">The match type to consider for search.</param>
        /// <param name="batchID">The batch ID to consider for search.</param>
        /// <param name="className">The source class name to consider for search.</param>
        /// <param name="transactionID">The transaction ID to consider for search.</param>
        public ResourceListResult<AttributeData> Find(
            string attributeDataType = null,
            string attributeDataSource = null,
            DateTime? date = null,
            DateTime? endDate = null,
            string data = null,
            decimal? accountNumber = null,
            MatchType matchType = null,
            long? batchID = null,
            string className = null,
            long? transactionID = null)
        {
            // Every filter is optional, and a null argument means that filter is not set. date and
            // endDate bound the range, and matchType takes one of the MatchType values.
            string apiActionPath = "/find";
            HttpParamCollection postParams = new HttpParamCollection();
            postParams.Add("attributeDataType", Utils.AsStringNull(attributeDataType));
            postParams.Add("attributeDataSource", Utils.AsStringNull(attributeDataSource));
            postParams.Add("date", Utils.AsStringNull(date));
            postParams.Add("endDate", Utils.AsStringNull(endDate));
            postParams.Add("data", Utils.AsStringNull(data));
            // The account number is a decimal and the batch and transaction IDs are longs; all are
            // turned into text before posting.
            postParams.Add("accountNumber", Utils.AsStringNull(accountNumber));
            postParams.Add("matchType", Utils.AsStringNull(matchType));
            postParams.Add("batchID", Utils.AsStringNull(batchID));
            // className is the name of the source class, passed through as given.
            postParams.Add("className", Utils.AsStringNull(className));
            postParams.Add("transactionID", Utils.AsStringNull(transactionID));
            return PostListResult<AttributeData>(apiActionPath, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Find attribute data using various filters  (asynchronously).
        /// </summary>
        /// <param name="attributeDataType">The type of attribute data to consider for search.</param>
        /// <param name="attributeDataSource">The source of attribute data to consider for search.</param>
        /// <param name="date">The lower-bound date to consider for search.</param>
        /// <param name="endDate">The upper-bound date to consider for search.</param>
        /// <param name="data">The data to consider for search.</param>
        /// <param name="accountNumber">The account number to consider for search.</param>
        /// <param name="matchType">The match type to consider for search.</param>
        /// <param name="batchID">The batch ID to consider for search.</param>
        /// <param name="className">The source class name to consider for search.</param>
        /// <param name="transactionID">The transaction ID to consider for search.</param>
        public async Task<ResourceListResult<AttributeData>> FindAsync(
            string attributeDataType = null,
            string attributeDataSource = null,
            DateTime? date = null,
            DateTime? endDate = null,
            string data = null,
            decimal? accountNumber = null,
            MatchType matchType = null,
            long? batchID = null,
            string className = null,
            long? transactionID = null)
        {
            // Must keep the same parameter names as Find, because the service matches on these
            // names.
            string apiActionPath = "/find";
            HttpParamCollection postParams = new HttpParamCollection();
            postParams.Add("attributeDataType", Utils.AsStringNull(attributeDataType));
            postParams.Add("attributeDataSource", Utils.AsStringNull(attributeDataSource));
            postParams.Add("date", Utils.AsStringNull(date));
            postParams.Add("endDate", Utils.AsStringNull(endDate));
            postParams.Add("data", Utils.AsStringNull(data));
            postParams.Add("accountNumber", Utils.AsStringNull(accountNumber));
            postParams.Add("matchType", Utils.AsStringNull(matchType));
            postParams.Add("batchID", Utils.AsStringNull(batchID));
            postParams.Add("className", Utils.AsStringNull(className));
            postParams.Add("transactionID", Utils.AsStringNull(transactionID));
            return await PostListResultAsync<AttributeData>(apiActionPath, postParams.ListUrlEncoded());
        }
    }

}
