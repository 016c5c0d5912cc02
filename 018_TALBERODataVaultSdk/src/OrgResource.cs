/*
 * Reads the caller's org configuration: both methods pass the same "/config" path to the inherited
 * item-result helpers, along with the "org" base action that the constructor hands to the base
 * class.
 */
using System;
using System.Web;
using System.Threading.Tasks;

namespace TALBERO.DataVault.Sdk
{
    public class OrgResource : Resource
    {
        public const string API_BASE_ACTION = "org";

        public OrgResource(ApiTaskConfig apiTaskConfig) : base(apiTaskConfig, API_BASE_ACTION) { }

        /// <summary>
        /// Get the caller's org configuration.
        /// </summary>
        public ResourceItemResult<OrgConfig> GetConfig()
        {
            // GetConfigAsync uses this same path, so change both together.
            string apiActionPath = "/config";
            return GetItemResult<OrgConfig>(apiActionPath);
        }

        /// <summary>
        /// Get the caller's org configuration (asynchronously).
        /// </summary>
        public async Task<ResourceItemResult<OrgConfig>> GetConfigAsync()
        {
            string apiActionPath = "/config";
            return await GetItemResultAsync<OrgConfig>(apiActionPath);
        }
    }

}
