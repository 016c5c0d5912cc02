using Newtonsoft.Json;
using System.Net.Http;

namespace Caliber.TaskAgent
{
    /// <summary>
    /// Reads the task agent's JSON replies into models.
    /// </summary>
    internal static class HttpHelper
    {
        /// <summary>
        /// Blocks until the whole body is read, then deserializes it.
        /// </summary>
        public static T DeserializeJson<T>(HttpContent httpContent)
        {
            return DeserializeJson<T>(httpContent.ReadAsStringAsync().Result);
        }

        public static T DeserializeJson<T>(string json)
        {
            return JsonConvert.DeserializeObject<T>(json);
        }
    }
}
