using Newtonsoft.Json;
using System;
using System.Linq;
using System.Net.Http;
using System.Text;
using System.Threading.Tasks;

namespace MibeNo.Helpers
{
    /// <summary>
    /// Every request method creates and disposes its own HttpClient. The synchronous variants block
    /// on .Result.
    /// </summary>
    public class HttpHelper
    {
        /// <summary>
        /// Gets/sets date in string format.
        /// </summary>
        public string DateFormat { get; set; } = "yyyy-MM-dd";

        /// <summary>
        /// Parses object to parameter string.
        /// </summary>
        /// <typeparam name="T">Object type.</typeparam>
        /// <param name="data">Object data.</param>
        /// <returns>Constructed query string.</returns>
        public string BuildQueryString<T>(T data)
        {
            var sb = new StringBuilder();
            BuildQueryString(sb, data);
            return sb.ToString();
        }

        /// <summary>
        /// Parses object to parameter string.
        /// </summary>
        /// <typeparam name="T">Object type.</typeparam>
        /// <param name="sb">String builder.</param>
        /// <param name="data">Object data.</param>
        /// <returns>Constructed query string.</returns>
        public void BuildQueryString<T>(StringBuilder sb, T data)
        {
            if (sb == null)
            {
                return;
            }
            if (data == null)
            {
                return;
            }

            // Remembers where this call's output starts, so the '?' goes before the new pairs and
            // not before any existing url text.
            var originalLength = sb.Length;
            // Only public instance properties are read, including inherited ones such as
            // PmcCouponId and HoaCouponId.
            foreach (var pInfo in data.GetType().GetProperties())
            {
                var value = pInfo.GetValue(data);

                // continue if value has default data
                if (value == null || IsDefault(value))
                {
                    continue;
                }

                // continue if property is not readable
                if (!pInfo.CanRead)
                {
                    continue;
                }
                // default name is the property name
                var name = string.Empty;

                // override property name, if there is json property attribute
                var attribs = pInfo.GetCustomAttributes(typeof(JsonPropertyAttribute), false);
                if (attribs == null)
                {
                    name = pInfo.Name;
                }
                else if (attribs.Length == 1)
                {
                    // The JsonProperty name becomes the key. A property without the attribute
                    // keeps its CLR name.
                    name = (attribs[0] as JsonPropertyAttribute).PropertyName;
                }
                else
                {
                    name = pInfo.Name;
                }

                // Each pair is written with a leading '&'. The fix-up below turns the first '&'
                // into '?'. Values are escaped after conversion by GetStringValue.
                sb.AppendFormat("&{0}={1}", name, Uri.EscapeDataString(GetStringValue(value)));
            }

            // check if coming from an empty string builder
            if (sb.Length > originalLength)
            {
                // Inserts '?' unless the url already holds one. For example, "base" plus
                // "&a=1&b=2" becomes "base?&a=1&b=2", and the Replace then gives "base?a=1&b=2".
                if (originalLength == 0 || sb.ToString(0, originalLength).IndexOf('?') < 0)
                {
                    sb.Insert(originalLength, '?');
                }
            }

            // replace ?&
            sb.Replace("?&", "?");
        }

        /// <summary>
        /// Deserializes json string into an object.
        /// </summary>
        /// <typeparam name="T">Object type.</typeparam>
        /// <param name="json">Json string.</param>
        /// <returns>Object.</returns>
        public T DeserializeJson<T>(string json)
        {
            return JsonConvert.DeserializeObject<T>(json);
        }

        /// <summary>
        /// Deserializes json from http content.
        /// </summary>
        /// <typeparam name="T">Object type.</typeparam>
        /// <param name="httpContent">Http content data.</param>
        /// <returns>Object.</returns>
        public T DeserializeJson<T>(HttpContent httpContent)
        {
            // Blocks until the whole body is read.
            var json = httpContent.ReadAsStringAsync().Result;
            return DeserializeJson<T>(json);
        }

        /// <summary>
        /// Serializes an object into json string.
        /// </summary>
        /// <param name="data">Data to serialize.</param>
        /// <returns>Serialized json string.</returns>
        public string SerializeJson(object data)
        {
            return JsonConvert.SerializeObject(
                data, new JsonSerializerSettings
                {
                    NullValueHandling = NullValueHandling.Ignore,                    
                    DateFormatHandling = DateFormatHandling.IsoDateFormat,                    
                    DefaultValueHandling = DefaultValueHandling.Ignore
                }
            );
        }

        /// <summary>
        /// POSTs data to url.
        /// </summary>
        /// <param name="url">Request url.</param>
        /// <param name="queryStringData">Http query string data included in url.</param>
        /// <param name="jsonData">Http json data included in the body.</param>
        /// <returns>Http response.</returns>
        public HttpResponseMessage Post(string url, object queryStringData, object jsonData)
        {
            // build url
            var sb = new StringBuilder(url);
            BuildQueryString(sb, queryStringData);
            url = sb.ToString();

            // response
            return Post(url, jsonData);
        }

        /// <summary>
        /// POSTs data to url.
        /// </summary>
        /// <param name="url">Request url.</param>
        /// <param name="jsonData">Http json data included in the body.</param>
        /// <returns>Http response.</returns>
        public HttpResponseMessage Post(string url, object jsonData)
        {
            // A null body is posted as empty content, not as the JSON literal null.
            var json = jsonData == null ? string.Empty : SerializeJson(jsonData);
            return Post(url, json);
        }

        /// <summary>
        /// POSTs json string to url.
        /// </summary>
        /// <param name="url">Request url.</param>
        /// <param name="json">Json string.</param>
        /// <returns>Http response.</returns>
        public HttpResponseMessage Post(string url, string json)
        {
            // response
            using (var client = new HttpClient())
            {
                return client.PostAsync(
                        url, 
                        new StringContent(json, Encoding.UTF8, "application/json")
                    ).Result;
            }
        }

        /// <summary>
        /// POSTs data asynchronously to url.
        /// </summary>
        /// <param name="url">Request url.</param>
        /// <param name="queryStringData">Http query string data included in url.</param>
        /// <param name="jsonData">Http json data included in the body.</param>
        /// <returns>Http response.</returns>
        public Task<HttpResponseMessage> PostAsync(string url, object queryStringData, object jsonData)
        {
            // build url
            var sb = new StringBuilder(url);
            BuildQueryString(sb, queryStringData);
            url = sb.ToString();

            // response
            return PostAsync(url, jsonData);
        }

        /// <summary>
        /// POSTs data asynchronously to url.
        /// </summary>
        /// <param name="url">Request url.</param>
        /// <param name="jsonData">Http json data included in the body.</param>
        /// <returns>Http response.</returns>
        public Task<HttpResponseMessage> PostAsync(string url, object jsonData)
        {
            var json = jsonData == null ? string.Empty : SerializeJson(jsonData);
            return PostAsync(url, json);
        }

        /// <summary>
        /// POSTs json string asynchronously to url.
        /// </summary>
        /// <param name="url">Request url.</param>
        /// <param name="json">Json string.</param>
        /// <returns>Http response.</returns>
        public async Task<HttpResponseMessage> PostAsync(string url, string json)
        {
            // response
            using (var client = new HttpClient())
            {
                return await client.PostAsync(
                        url, 
                        new StringContent(json, Encoding.UTF8, "application/json"));
            }
        }

        /// <summary>
        /// Performs a GET call.
        /// </summary>
        /// <param name="url">Request url.</param>
        /// <returns>Http response.</returns>
        public HttpResponseMessage Get(string url)
        {
            using (var client = new HttpClient())
            {
                return client.GetAsync(url).Result;
            }
        }

        /// <summary>
        /// Performs a GET call.
        /// </summary>
        /// <param name="url">Request url.</param>
        /// <param name="queryStringData">Http query string data included in url.</param>
        /// <returns>Http response.</returns>
        public HttpResponseMessage Get(string url, object queryStringData)
        {
            // build url
            var sb = new StringBuilder(url);
            BuildQueryString(sb, queryStringData);
            url = sb.ToString();

            // response
            return Get(url);
        }

        /// <summary>
        /// Performs a GET call asynchronously.
        /// </summary>
        /// <param name="url">Request url.</param>
        /// <returns>Http response.</returns>
        public async Task<HttpResponseMessage> GetAsync(string url)
        {
            using (var client = new HttpClient())
            {
                return await client.GetAsync(url);
            }
        }

        /// <summary>
        /// Performs a GET call asynchronously.
        /// </summary>
        /// <param name="url">Request url.</param>
        /// <param name="queryStringData">Http query string data included in url.</param>
        /// <returns>Http response.</returns>
        public async Task<HttpResponseMessage> GetAsync(string url, object queryStringData)
        {
            // build url
            var sb = new StringBuilder(url);
            BuildQueryString(sb, queryStringData);
            url = sb.ToString();

            // response
            return await GetAsync(url);
        }

        #region private methods

        /// <summary>
        /// Determines if value has default value.
        /// </summary>
        /// <typeparam name="T">Object type.</typeparam>
        /// <param name="value">Value to determine default value.</param>
        /// <returns>True if value is default within its type, otherwise false.</returns>
        private bool IsDefault<T>(T value)
        {
            if (value == null)
            {
                return true;
            }

            // A DateTime reaches here boxed, so Equals(default(T)) against null would never match.
            // The tick check is what makes an unset date count as default.
            if (value.GetType() == typeof(DateTime))
            {
                if (((DateTime)(object)value).Ticks.Equals(0))
                {
                    return true;
                }
            }
            // Other boxed values compare with their own type's default, so 0 and false count too.
            return value.Equals(value.GetType().IsValueType ? Activator.CreateInstance(value.GetType()) : default(T));
        }

        /// <summary>
        /// Constructs value string.
        /// </summary>
        /// <param name="value">Value to be processed.</param>
        /// <returns>Processed value string</returns>
        private string GetStringValue(object value)
        {
            if (value == null)
            {
                return null;
            }

            if (value.GetType() == typeof(DateTime))
            {
                // Formatted with DateFormat, using the current culture for any culture-sensitive
                // parts of the pattern.
                return ((DateTime)value).ToString(DateFormat);
            }

            return value.ToString();
        }

        #endregion
    }
}
