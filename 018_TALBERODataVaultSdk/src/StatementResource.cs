/*
 * Exposes the statement endpoints under the "statement" base action: listing, lookup by numeric
 * id, filtered search and file download. Each call comes in a blocking and an awaitable form that
 * differ only in which base helper they invoke. Paths are appended to the base action, and search
 * filters are form-encoded and POSTed.
 */
using System;
using System.Threading.Tasks;

namespace TALBERO.DataVault.Sdk
{
    public class StatementResource : Resource
    {
        public const string API_BASE_ACTION = "statement";

        /// <summary>
        /// Fixes the base action to "statement" so every path below resolves under it, e.g.
        /// "statement/list".
        /// </summary>
        public StatementResource(ApiTaskConfig apiTaskConfig) : base (apiTaskConfig, StatementResource.API_BASE_ACTION)
        {
        }

        /// <summary>
        /// GET "statement/list" with no parameters; HasData is false when nothing comes back.
        /// </summary>
        public ResourceListResult<Statement> List()
        {
            string path = "/list";
            return base.GetListResult<Statement>(path, null);
        }

        public async Task<ResourceListResult<Statement>> ListAsync()
        {
			string path = "/list";
			return await base.GetListResultAsync<Statement>(path, null);
		}

        /// <summary>
        /// GET "statement/id/{id}"; for example, an id of 42 gives the path "/id/42" (as formatted
        /// by AsString), and only the first returned item is kept.
        /// </summary>
        public ResourceItemResult<Statement> Get(long id)
        {
            string path = "/id/" + id.AsString();
            return base.GetItemResult<Statement>(path, null);
        }

        public async Task<ResourceItemResult<Statement>> GetAsync(long id)
        {
			string path = "/id/" + id.AsString();
			return await base.GetItemResultAsync<Statement>(path, null);
		}

        /// <summary>
        /// Every one of the seven filters is added to the form whether or not it was supplied; how
        /// a null is rendered is decided by AsStringNull. The encoded string is sent as a POST to
        /// "statement/find".
        /// </summary>
        public ResourceListResult<Statement> Find(DateTime? statementDate = null, DateTime? statementEndDate = null, DateTime? availableDate = null, DateTime? availableEndDate = null, decimal? accountNumber = null, long? batchID = null, string statementTypes = null)
        {
            string path = "/find";
            HttpParamCollection paramCollection = new HttpParamCollection();
            paramCollection.Add("statementDate", statementDate.AsStringNull());
            paramCollection.Add("statementEndDate", statementEndDate.AsStringNull());
            paramCollection.Add("availableDate", availableDate.AsStringNull());
            paramCollection.Add("availableEndDate", availableEndDate.AsStringNull());
            paramCollection.Add("accountNumber", accountNumber.AsStringNull());
            paramCollection.Add("batchID", batchID.AsStringNull());
            paramCollection.Add("statementTypes", statementTypes.AsStringNull());
            return base.PostListResult<Statement>(path, paramCollection.ListUrlEncoded());
        }

        /// <summary>
        /// Awaitable twin of Find, building the same seven form fields in the same order.
        /// </summary>
        public async Task<ResourceListResult<Statement>> FindAsync(DateTime? statementDate = null, DateTime? statementEndDate = null, DateTime? availableDate = null, DateTime? availableEndDate = null, decimal? accountNumber = null, long? batchID = null, string statementTypes = null)
        {
			string path = "/find";
			HttpParamCollection paramCollection = new HttpParamCollection();
			paramCollection.Add("statementDate", statementDate.AsStringNull());
			paramCollection.Add("statementEndDate", statementEndDate.AsStringNull());
			paramCollection.Add("availableDate", availableDate.AsStringNull());
			paramCollection.Add("availableEndDate", availableEndDate.AsStringNull());
			paramCollection.Add("accountNumber", accountNumber.AsStringNull());
			paramCollection.Add("batchID", batchID.AsStringNull());
			paramCollection.Add("statementTypes", statementTypes.AsStringNull());
			return await base.PostListResultAsync<Statement>(path, paramCollection.ListUrlEncoded());
		}

        /// <summary>
        /// GET "statement/file/{id}"; the body comes back in File and FileType rather than Data.
        /// </summary>
        public ResourceFileResult<Statement> File(long id)
        {
            string path = "/file/" + id.AsString();
            return base.GetFileResult<Statement>(path, null);
        }

        public async Task<ResourceFileResult<Statement>> FileAsync(long id)
        {
			string path = "/file/" + id.AsString();
			return await base.GetFileResultAsync<Statement>(path, null);
		}
    }
}
