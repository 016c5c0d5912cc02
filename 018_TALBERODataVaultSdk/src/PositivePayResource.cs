using System;
using System.Threading.Tasks;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Client for the "positivepay" endpoints; it is the only resource shown that creates entries.
    /// </summary>
    public class PositivePayResource : Resource
    {
        public const string API_BASE_ACTION = "positivepay";

        public PositivePayResource(ApiTaskConfig apiTaskConfig) : base(apiTaskConfig, API_BASE_ACTION)
        {
        }

        /// <summary>
        /// Gets a list of Positive Pay entries for the logged in user
        /// </summary>
        public ResourceListResult<PositivePay> List()
        {
            string relativeUrl = "/list";

            return GetListResult<PositivePay>(relativeUrl, null);
        }

        /// <summary>
        /// Gets a list of Positive Pay entries for the logged in user
        /// </summary>
        public async Task<ResourceListResult<PositivePay>> ListAsync()
        {
            string relativeUrl = "/list";

            return await GetListResultAsync<PositivePay>(relativeUrl, null);
        }

        /// <summary>
        /// Returns the Positive Pay entry matching the supplied ID
        /// </summary>
        public ResourceItemResult<PositivePay> Get(long id)
        {
            string relativeUrl = "/id/" + id.AsString();

            return GetItemResult<PositivePay>(relativeUrl, null);
        }

        /// <summary>
        /// Returns the Positive Pay entry matching the supplied ID
        /// </summary>
        public async Task<ResourceItemResult<PositivePay>> GetAsync(long id)
        {
            string relativeUrl = "/id/" + id.AsString();

            return await GetItemResultAsync<PositivePay>(relativeUrl, null);
        }

        /// <summary>
        /// Queries the API using the supplied parameters to locate one or more Positive Pay entries matching the query.
        /// </summary>
        public ResourceListResult<PositivePay> Find(
            DateTime? submitDate = null,
            DateTime? submitEndDate = null,
            decimal? accountNumber = null,
            PositivePayStatus status = null
        )
        {
            string relativeUrl = "/find";

            var postParams = new HttpParamCollection();

            postParams.Add("submitDate", submitDate.AsStringNull());
            postParams.Add("submitEndDate", submitEndDate.AsStringNull());
            postParams.Add("accountNumber", accountNumber.AsStringNull());
            // A null status sends the search with no status filter.
            postParams.Add("status", status.AsStringNull());

            return PostListResult<PositivePay>(relativeUrl, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Queries the API using the supplied parameters to locate one or more Positive Pay entries matching the query.
        /// </summary>
        public async Task<ResourceListResult<PositivePay>> FindAsync(
            DateTime? submitDate = null,
            DateTime? submitEndDate = null,
            decimal? accountNumber = null,
            PositivePayStatus status = null
        )
        {
            string relativeUrl = "/find";

            var postParams = new HttpParamCollection();

            postParams.Add("submitDate", submitDate.AsStringNull());
            postParams.Add("submitEndDate", submitEndDate.AsStringNull());
            postParams.Add("accountNumber", accountNumber.AsStringNull());
            postParams.Add("status", status.AsStringNull());

            return await PostListResultAsync<PositivePay>(relativeUrl, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Adds an entry to Positive Pay.
        /// </summary>
        public ResourceItemResult<PositivePay> Add(NewPositivePay newPositivePay)
        {
            // Add reads every field of newPositivePay, so a null argument throws before any
            // request is sent.
            string relativeUrl = "/add";

            var postParams = new HttpParamCollection();

            // These parameter names are capitalised, unlike the camel-case names the Find calls
            // use; keep the exact spelling the add endpoint receives.
            postParams.Add("ABANumber", newPositivePay.ABANumber.AsStringNull());

            postParams.Add("AccountNumber", newPositivePay.AccountNumber.AsStringNull());

            postParams.Add("CheckNumber", newPositivePay.CheckNumber.AsStringNull());

            postParams.Add("CheckAmount", newPositivePay.CheckAmount.AsStringNull());

            postParams.Add("IssueDate", newPositivePay.IssueDate.AsStringNull());

            postParams.Add("CompanyID", newPositivePay.CompanyID.AsStringNull());

            postParams.Add("PositivePayService", newPositivePay.PositivePayService.AsStringNull());

            postParams.Add("PayeeDescription", newPositivePay.PayeeDescription.AsStringNull());

            // IsVoid goes through the same string conversion as the other fields, so the form
            // posts text, not a typed boolean.
            postParams.Add("IsVoid", newPositivePay.IsVoid.AsStringNull());

            // The server's reply is read back as the created PositivePay item.
            return PostItemResult<PositivePay>(relativeUrl, postParams.ListUrlEncoded());
        }
        
        /// <summary>
        /// Adds an entry to Positive Pay.
        /// </summary>
        public async Task<ResourceItemResult<PositivePay>> AddAsync(NewPositivePay newPositivePay)
        {
            string relativeUrl = "/add";

            var postParams = new HttpParamCollection();

            // Keep these fields and names identical to Add so both calls post the same form.
            postParams.Add("ABANumber", newPositivePay.ABANumber.AsStringNull());

            postParams.Add("AccountNumber", newPositivePay.AccountNumber.AsStringNull());

            postParams.Add("CheckNumber", newPositivePay.CheckNumber.AsStringNull());

            postParams.Add("CheckAmount", newPositivePay.CheckAmount.AsStringNull());

            postParams.Add("IssueDate", newPositivePay.IssueDate.AsStringNull());

            postParams.Add("CompanyID", newPositivePay.CompanyID.AsStringNull());

            postParams.Add("PositivePayService", newPositivePay.PositivePayService.AsStringNull());

            postParams.Add("PayeeDescription", newPositivePay.PayeeDescription.AsStringNull());

            postParams.Add("IsVoid", newPositivePay.IsVoid.AsStringNull());


            return await PostItemResultAsync<PositivePay>(relativeUrl, postParams.ListUrlEncoded());
        }
        
    }
}
