/*
 * Builds query strings from the properties of an object by reflection, converts JSON with
 * Newtonsoft, and sends GET and POST calls. Each overload that takes queryStringData first appends
 * it to the URL with BuildQueryString. It then passes the result down to the overload that takes a
 * JSON body or a plain URL. Every call ends in a method that creates a new HttpClient, adds
 * client_id and client_secret headers and sends the request. The synchronous methods block on
 * Task.Result and the async ones await. DateFormat is the only state, and it affects only DateTime
 * query values.
 */
using System;
using System.Net.Http;
using System.Reflection;
using System.Text;
using System.Threading.Tasks;

namespace LanbeDex.Helpers
{
    public class HttpHelper
    {
        /// <summary>
        /// GetStringValue uses this pattern for DateTime query values: a four-digit year, a month
        /// and a day joined by hyphens. JSON dates ignore it.
        /// </summary>
        public string DateFormat { get; set; } = "yyyy-MM-dd";

        #region "Http"

        /// <summary>
        /// Builds the URI data.
        /// </summary>
        /// <param name="data">The data.</param>
        /// <returns>HTTP Query String</returns>
        public string BuildQueryString<T>(T data)
        {
            // The builder starts empty, so index is 0 and the result begins with '?' whenever at
            // least one pair is written, e.g. "?pmcCouponId=A".
            StringBuilder sb = new StringBuilder();
            this.BuildQueryString<T>(sb, data);
            return sb.ToString();
        }

        /// <summary>
        /// Builds the URI data.
        /// </summary>
        /// <param name="sb">The builder the query string is appended to.</param>
        /// <param name="data">The data.</param>        
        public  void BuildQueryString<T>(StringBuilder sb, T data)
        {
            // A null builder or null data leaves the builder unchanged.
            if (sb == null)
                return;
            if (data == null)
                return;

            // Marks where the appended pairs begin, so that '?' can be inserted there and the
            // prefix checked. If the prefix already holds '?', as in "base?x=1", no '?' is added
            // and the pairs follow as "&pmcCouponId=A".
            int index = sb.Length;
            // add all the data the URI query string with Name-Value pairs
            foreach (PropertyInfo pi in data.GetType().GetProperties())
            {
                // GetProperties reads the runtime type, so a derived request class adds its own
                // fields as well as those of ApiRequest; .NET does not guarantee the order of the
                // properties.
                object qdata = pi.GetValue(data);
                // T is inferred as object here, so IsDefault skips only null and
                // DateTime.MinValue, not 0 or false; e.g. a DocumentId of 0 is written as
                // DocumentId=0.
                if (qdata != null && !IsDefault(qdata) && pi.CanRead)
                {
                    // Only JsonProperty is read here; JsonIgnore does not affect the query string.
                    object[] attrs = pi.GetCustomAttributes(typeof(Newtonsoft.Json.JsonPropertyAttribute), false);
                    string name = string.Empty;

                    // The JSON name is used when exactly one JsonProperty attribute is found;
                    // otherwise the CLR property name is used.
                    if (attrs != null && attrs.Length == 1)
                    {
                        Newtonsoft.Json.JsonPropertyAttribute attr = (Newtonsoft.Json.JsonPropertyAttribute)attrs[0];
                        name = attr.PropertyName;
                    }
                    else
                    {
                        name = pi.Name;
                    }

                    // Each pair starts with '&'. Values are URL encoded before they are appended.
                    sb.AppendFormat("&{0}={1}", name, Uri.EscapeDataString(GetStringValue(qdata)));
                }
            }

            // Adds '?' before the first pair unless the text before it already contains '?'. E.g. "base" with
            // PmcCouponId "A" and HoaCouponId "B" gives "base?&pmcCouponId=A&hoaCouponId=B" at
            // this point.
            if (sb.Length > index && (index == 0 || sb.ToString(0, index).IndexOf('?') < 0))
                sb.Insert(index, '?');

            // clean up extra '&' or '?'
            sb.Replace("?&", "?");
        }

        public T DeserializeJson<T>(string json)
        {
            return Newtonsoft.Json.JsonConvert.DeserializeObject<T>(json);
        }

        /// <summary>
        /// Deserialize the base json frame 
        /// </summary>
        /// <param name="httpContent">The HTTP content.</param>
        public T DeserializeJson<T>(System.Net.Http.HttpContent httpContent)
        {
            // Reads the whole body as a string and blocks on Result until it arrives, then parses
            // it.
            var taskResponse = httpContent.ReadAsStringAsync();
            string result = taskResponse.Result;
            return DeserializeJson<T>(result);
        }

        public string SerializeJson(object data)
        {
            // Null properties and properties equal to the default for their type (0, false,
            // DateTime.MinValue) are left out; e.g. a StopCheck with Amount 0 sends no amount
            // field. Dates that are written use ISO 8601.
            return Newtonsoft.Json.JsonConvert.SerializeObject(data, new Newtonsoft.Json.JsonSerializerSettings()
            {
                NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore,
                DateFormatHandling = Newtonsoft.Json.DateFormatHandling.IsoDateFormat,
                DefaultValueHandling = Newtonsoft.Json.DefaultValueHandling.Ignore
            });
        }

        public HttpResponseMessage Post(string url, string clientId, string clientSecret, object queryStringData, object jsonData)
        {
            // Copies url into a builder so that BuildQueryString can append to it, adding '?' only
            // if the url has none.
            StringBuilder inputUri = new StringBuilder(url);
            this.BuildQueryString<object>(inputUri, queryStringData);
            url = inputUri.ToString();
            // jsonData is typed object here, so this call reaches the overload that serializes it.
            // A string passed as jsonData is therefore written as a quoted JSON string. A
            // string-typed argument to Post goes straight to the raw-body overload instead.
            return Post(url, clientId, clientSecret, jsonData);
        }

        public HttpResponseMessage Post(string url, string clientId, string clientSecret, object jsonData)
        {
            // A null payload posts an empty body, which is still labelled application/json.
            string json = jsonData == null ? String.Empty : SerializeJson(jsonData);
            return Post(url, clientId, clientSecret, json);
        }

        public HttpResponseMessage Post(string url, string clientId, string clientSecret, string json)
        {
            // Create Web service call here
            using (HttpClient client = new HttpClient())
            {
                // A new client is made for each call and sends the given clientId and clientSecret
                // as headers; the using block disposes it once the response has been obtained.
                client.DefaultRequestHeaders.Add("client_id", clientId);
                client.DefaultRequestHeaders.Add("client_secret", clientSecret);

                Task<HttpResponseMessage> taskResponse = client.PostAsync(url, new StringContent(json, Encoding.UTF8, "application/json"));
                // Blocks the calling thread until the response is received.
                return taskResponse.Result;
            }
        }

        public System.Threading.Tasks.Task<HttpResponseMessage> PostAsync(string url, string clientId, string clientSecret, object queryStringData, object jsonData)
        {
            StringBuilder inputUri = new StringBuilder(url);
            this.BuildQueryString<object>(inputUri, queryStringData);
            url = inputUri.ToString();
            // Follows the same path as the synchronous Post. The query string and the
            // serialization are built before the task is returned, and the task is not awaited
            // here.
            return PostAsync(url, clientId, clientSecret, jsonData);
        }

        public System.Threading.Tasks.Task<HttpResponseMessage> PostAsync(string url, string clientId, string clientSecret, object jsonData)
        {
            string json = (jsonData == null) ? string.Empty : SerializeJson(jsonData);
            return PostAsync(url, clientId, clientSecret, json);
        }

        public async System.Threading.Tasks.Task<HttpResponseMessage> PostAsync(string url, string clientId, string clientSecret, string json)
        {
            // Create Web service call here
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("client_id", clientId);
                client.DefaultRequestHeaders.Add("client_secret", clientSecret);

                // The await sits inside the using block, so the client stays alive until the
                // response arrives.
                return await client.PostAsync(url, new StringContent(json, Encoding.UTF8, "application/json"));
            }
        }

        public HttpResponseMessage Get(string url, string clientId, string clientSecret)
        {
            // Create Web service call here
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("client_id", clientId);
                client.DefaultRequestHeaders.Add("client_secret", clientSecret);

                // Blocks on Result in the same way as the synchronous Post.
                Task<HttpResponseMessage> taskResponse = client.GetAsync(url);
                return taskResponse.Result;
            }
        }

        public HttpResponseMessage Get(string url, string clientId, string clientSecret, object queryStringData)
        {
            StringBuilder inputUri = new StringBuilder(url);
            this.BuildQueryString<object>(inputUri, queryStringData);
            url = inputUri.ToString();

            return Get(url, clientId, clientSecret);
        }

        public async System.Threading.Tasks.Task<HttpResponseMessage> GetAsync(string url, string clientId, string clientSecret)
        {
            // Create Web service call here
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("client_id", clientId);
                client.DefaultRequestHeaders.Add("client_secret", clientSecret);

                return await client.GetAsync(url);
            }
        }

        public async System.Threading.Tasks.Task<HttpResponseMessage> GetAsync(string url, string clientId, string clientSecret, object queryStringData)
        {
            StringBuilder inputUri = new StringBuilder(url);
            this.BuildQueryString<object>(inputUri, queryStringData);
            url = inputUri.ToString();

            return await GetAsync(url, clientId, clientSecret);
        }
        #endregion

        /// <summary>
        /// Treats null as default, and also any DateTime whose Ticks is 0, which is
        /// DateTime.MinValue. Otherwise it compares with default(T); for the object-typed call in
        /// BuildQueryString that default is null, so non-null values never match.
        /// </summary>
        private bool IsDefault<T>(T value)
        {
            if (value == null)
                return true;
            if (value.GetType() == typeof(DateTime))
            {
                DateTime dt = (DateTime)(object)value;
                if (dt.Ticks.Equals(0))
                    return true;
            }
            return value.Equals(default(T));
        }

        /// <summary>
        /// Gets the string value.
        /// </summary>
        /// <param name="value">The value.</param>
        private string GetStringValue(object value)
        {
            // Returns null for null; BuildQueryString passes only non-null values.
            if (value == null)
                return null;
            // A DateTime uses DateFormat; other values use ToString(), which for numbers follows
            // the format of the current culture.
            if (value.GetType() == typeof(DateTime))
                return ((DateTime)value).ToString(DateFormat);
            return value.ToString();
        }
    }
}
