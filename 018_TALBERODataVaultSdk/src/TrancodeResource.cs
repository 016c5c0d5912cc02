/*
 * Exposes the transaction code endpoints under the "trancode" base action: listing, lookup by
 * string id, and search by account type. Each has a blocking and an awaitable form sharing the
 * same paths.
 */
using System;
using System.Threading.Tasks;

namespace TALBERO.DataVault.Sdk
{
    public class TrancodeResource : Resource
    {
        public const string API_BASE_ACTION = "trancode";

        public TrancodeResource(ApiTaskConfig apiTaskConfig) : base (apiTaskConfig, TrancodeResource.API_BASE_ACTION)
        {
        }

        public ResourceListResult<Trancode> List()
        {
            string path = "/list";
            return base.GetListResult<Trancode>(path, null);
        }

        public async Task<ResourceListResult<Trancode>> ListAsync()
        {
			string path = "/list";
			return await base.GetListResultAsync<Trancode>(path, null);
		}

        /// <summary>
        /// Ids here are strings, placed directly into the "/id/" path, and only the first matching
        /// item is returned.
        /// </summary>
        public ResourceItemResult<Trancode> Get(string id)
        {
            string path = "/id/" + id.AsString();
            return base.GetItemResult<Trancode>(path, null);
        }

        public async Task<ResourceItemResult<Trancode>> GetAsync(string id)
        {
			string path = "/id/" + id.AsString();
			return await base.GetItemResultAsync<Trancode>(path, null);
		}

        /// <summary>
        /// Sends the account type as a single form field, "accountType", in a POST to
        /// "trancode/find".
        /// </summary>
        public ResourceListResult<Trancode> Find(AccountType accountType)
        {
            string path = "/find";
            HttpParamCollection paramCollection = new HttpParamCollection();
            paramCollection.Add("accountType", accountType.AsStringNull());
            return base.PostListResult<Trancode>(path, paramCollection.ListUrlEncoded());
        }

        public async Task<ResourceListResult<Trancode>> FindAsync(AccountType accountType)
        {
			string path = "/find";
			HttpParamCollection paramCollection = new HttpParamCollection();
			paramCollection.Add("accountType", accountType.AsStringNull());
			return await base.PostListResultAsync<Trancode>(path, paramCollection.ListUrlEncoded());
		}
    }
}
