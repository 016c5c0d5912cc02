/*
 * Wraps the DataVault HTTP API so that callers get an ApiTaskInfo back and read flags on it,
 * instead of catching exceptions for transport failures or server error documents. Init validates
 * the config and fixes the versioned endpoint. GetToken, GetData and PostData add their paths to
 * that endpoint and hand the request to HttpTask. Each response is then classified in a fixed
 * order: transport exception, 401/403, non-XML body, XML Error document, normal XML result. The
 * first case that matches decides the flags. The sync and async variants run the same steps and
 * differ only in which HttpTask method they await.
 */
using System;
using System.Security;
using System.Net;
using System.Collections.Generic;
using System.Threading.Tasks;
using System.Web;

namespace TALBERO.DataVault.Sdk
{
    public sealed class ApiTask
    {
        /// <summary>
        /// One HttpTask is reused for every call on this instance. Its constructor also adjusts the
        /// process-wide TLS setting.
        /// </summary>
        private HttpTask httpTask;
        /// <summary>
        /// A private copy built in Init. GetToken reads the credentials from it and stores the
        /// token it obtains here.
        /// </summary>
        private ApiTaskConfig apiTaskConfig;

        /// <summary>
        /// The base URL plus "/v" and the version; for example, version "2" gives
        /// CleanBaseUrl(BaseUrl) + "/v2". Every action path is appended to this value.
        /// </summary>
        private string apiBaseEndpoint;
        /// <summary>
        /// Passed to every HttpTask call. In the async POST it applies separately to each of the
        /// two network steps.
        /// </summary>
        private int apiTaskTimeoutMs;

        /// <summary>
        /// Used when the config leaves Version null or empty, which gives an endpoint ending in
        /// "/v1".
        /// </summary>
        private string currentApiVersion = "1";

        /// <summary>
        /// Initializes a new instance of the <see cref="ApiTask"/> class.
        /// </summary>
        public ApiTask()
        {
            this.Init(new ApiTaskConfig());
        }

        /// <summary>
        /// Goes through the same Init checks, so an incomplete config fails here, before any
        /// request can be made.
        /// </summary>
        public ApiTask(ApiTaskConfig apiTaskConfig)
        {
            this.Init(apiTaskConfig);
        }

        /// <summary>
        /// Copies the caller's settings into a fresh ApiTaskConfig, so reassigning the caller's
        /// properties later does not change this instance. The SecureString objects themselves are
        /// shared by reference. The timeout is read first, but the other fields are copied only
        /// after all three checks pass.
        /// </summary>
        private void Init(ApiTaskConfig apiTaskConfig)
        {
            this.httpTask = new HttpTask();
            this.apiTaskConfig = new ApiTaskConfig();

            this.apiTaskTimeoutMs = apiTaskConfig.ApiTaskTimeoutMs;

            if (Utils.IsNullOrEmpty(apiTaskConfig.BaseUrl)) throw new ArgumentException("BaseUrl cannot be empty");
            if (Utils.IsNullOrEmpty(apiTaskConfig.SecureClientId)) throw new ArgumentException("ClientId cannot be empty");
            if (Utils.IsNullOrEmpty(apiTaskConfig.SecureClientSecret)) throw new ArgumentException("ClientSecret cannot be empty");

            this.apiTaskConfig.BaseUrl = apiTaskConfig.BaseUrl;
            // Null or "" falls back to currentApiVersion. Any other text, such as "2", is used as
            // is.
            this.apiTaskConfig.Version = String.IsNullOrEmpty(apiTaskConfig.Version) ? this.currentApiVersion : apiTaskConfig.Version;
            this.apiTaskConfig.SecureClientId = apiTaskConfig.SecureClientId;
            this.apiTaskConfig.SecureClientSecret = apiTaskConfig.SecureClientSecret;

            this.apiBaseEndpoint = Utils.CleanBaseUrl(this.apiTaskConfig.BaseUrl) + "/v" + this.apiTaskConfig.Version;
        }

        /// <summary>
        /// Exchanges the client id and secret for a token. HasException marks a transport failure
        /// and HasError marks an XML Error body. Succeeded with AuthSucceeded false means
        /// AuthResult.Status was "Failed". Both are true only when a token was issued.
        /// </summary>
        public ApiTaskInfo<ResourceType> GetToken()
        {
            var apiTaskInfo = new ApiTaskInfo<ResourceType>();

            var uri = apiBaseEndpoint + "/auth/token";

            // Both values are URL-encoded before being joined with "&", so an & or = inside a
            // secret cannot split the form fields. For example, a secret "a&b" is sent as a%26b.
            var postData = Utils.DictionaryToString(new Dictionary<string, string> {
                { "client_id", HttpUtility.UrlEncode(Utils.SecureStringToString(this.apiTaskConfig.SecureClientId)) },
                { "client_secret", HttpUtility.UrlEncode(Utils.SecureStringToString(this.apiTaskConfig.SecureClientSecret)) }
            }, "&");

            // Sends no query string and no bearer token, so the credentials travel only in the
            // form body.
            var httpTaskInfo = this.httpTask.SendPostRequest(uri, null, postData, null, this.apiTaskTimeoutMs);

            if (httpTaskInfo.HasException)
            {
                apiTaskInfo.HasException = httpTaskInfo.HasException;
                apiTaskInfo.ExceptionCode = httpTaskInfo.ExceptionCode;
                apiTaskInfo.ExceptionMessage = httpTaskInfo.ExceptionMessage;

                return apiTaskInfo;
            }

            // An HTTP error status alone does not set HasError here. Only a body whose result type
            // is "Error" does; any other body is parsed as an AuthResult.
            if (Utils.GetXmlResultType(httpTaskInfo.ResponseString) == "Error")
            {
                apiTaskInfo.HasError = true;
                apiTaskInfo.Error = Utils.ConvertXMLToObject<Error>(httpTaskInfo.ResponseString);
                return apiTaskInfo;
            }
            // Succeeded means the endpoint answered with an AuthResult, not that the credentials
            // were accepted. AuthSucceeded carries that second meaning.
            apiTaskInfo.Succeeded = true;
            apiTaskInfo.AuthResult = Utils.ConvertXMLToObject<AuthResult>(httpTaskInfo.ResponseString);

            if (apiTaskInfo.AuthResult.Status == "Failed")
            {
                return apiTaskInfo;
            }

            // The token is kept in the private config. GetData and PostData take the token as an
            // argument, so callers pass AuthResult.Token, or its SecureString form, themselves.
            this.apiTaskConfig.SecureToken = Utils.StringToSecureString(apiTaskInfo.AuthResult.Token);
            apiTaskInfo.AuthSucceeded = true;

            return apiTaskInfo;
        }

        /// <summary>
        /// Same steps and flags as GetToken, but it awaits the async POST, which enforces the
        /// timeout by aborting the request.
        /// </summary>
        public async Task<ApiTaskInfo<ResourceType>> GetTokenAsync()
        {
            var apiTaskInfo = new ApiTaskInfo<ResourceType>();

            var uri = apiBaseEndpoint + "/auth/token";

            var postData = Utils.DictionaryToString(new Dictionary<string, string> {
                { "client_id", HttpUtility.UrlEncode(Utils.SecureStringToString(this.apiTaskConfig.SecureClientId)) },
                { "client_secret", HttpUtility.UrlEncode(Utils.SecureStringToString(this.apiTaskConfig.SecureClientSecret)) }
            }, "&");
            var httpTaskInfo = await this.httpTask.SendPostRequestAsync(uri, null, postData, null, this.apiTaskTimeoutMs);

            if (httpTaskInfo.HasException)
            {
                apiTaskInfo.HasException = httpTaskInfo.HasException;
                apiTaskInfo.ExceptionCode = httpTaskInfo.ExceptionCode;
                apiTaskInfo.ExceptionMessage = httpTaskInfo.ExceptionMessage;

                return apiTaskInfo;
            }

            if (Utils.GetXmlResultType(httpTaskInfo.ResponseString) == "Error")
            {
                apiTaskInfo.HasError = true;
                apiTaskInfo.Error = Utils.ConvertXMLToObject<Error>(httpTaskInfo.ResponseString);
                return apiTaskInfo;
            }
            apiTaskInfo.Succeeded = true;
            apiTaskInfo.AuthResult = Utils.ConvertXMLToObject<AuthResult>(httpTaskInfo.ResponseString);

            if (apiTaskInfo.AuthResult.Status == "Failed")
            {
                return apiTaskInfo;
            }

            this.apiTaskConfig.SecureToken = Utils.StringToSecureString(apiTaskInfo.AuthResult.Token);
            apiTaskInfo.AuthSucceeded = true;

            return apiTaskInfo;
        }

        /// <summary>
        /// Sends a GET to the endpoint plus "/" + action, using the caller's token. For example,
        /// action "records" with queryString "id=5" requests CleanBaseUrl(BaseUrl)/v1/records?id=5.
        /// The first matching case below decides the result, so the order of the checks matters.
        /// </summary>
        public ApiTaskInfo<TResourceType> GetData<TResourceType>(string action, string queryString, SecureString accessToken) where TResourceType : ResourceType
        {
            var apiTaskInfo = new ApiTaskInfo<TResourceType>();

            var uri = apiBaseEndpoint + "/" + action;

            var myHttpTaskInfo = httpTask.SendGetRequest(uri, queryString, accessToken, this.apiTaskTimeoutMs);

            // Copied before the exception check. It is null when the request itself failed, so
            // check HasException before reading Response.
            apiTaskInfo.Response = myHttpTaskInfo.Response;

            if (myHttpTaskInfo.HasException)
            {
                apiTaskInfo.HasException = myHttpTaskInfo.HasException;
                apiTaskInfo.ExceptionCode = myHttpTaskInfo.ExceptionCode;
                apiTaskInfo.ExceptionMessage = myHttpTaskInfo.ExceptionMessage;

                return apiTaskInfo;
            }

            // 401 and 403 arrive as normal responses because HttpTask turns a WebException that
            // carries a response into one. Both mark the token invalid without reading the body.
            if (myHttpTaskInfo.Response.StatusCode == HttpStatusCode.Forbidden || myHttpTaskInfo.Response.StatusCode == HttpStatusCode.Unauthorized)
            {
                apiTaskInfo.AuthSucceeded = false;
                apiTaskInfo.IsTokenValid = false;

                return apiTaskInfo;
            }

            apiTaskInfo.AuthSucceeded = true;
            apiTaskInfo.IsTokenValid = true;

            // Any content type without the lowercase text "xml" is treated as a file download. The
            // raw bytes go to File, and Succeeded requires exactly 200. The match is
            // case-sensitive, so "application/XML" also takes this branch.
            if (!myHttpTaskInfo.Response.ContentType.Contains("xml"))
            {
                apiTaskInfo.AuthSucceeded = true;
                apiTaskInfo.Succeeded = myHttpTaskInfo.Response.StatusCode == HttpStatusCode.OK;
                apiTaskInfo.File = myHttpTaskInfo.ResponseArray;
                apiTaskInfo.FileType = myHttpTaskInfo.Response.ContentType;

                return apiTaskInfo;
            }

            if (Utils.GetXmlResultType(myHttpTaskInfo.ResponseString) == "Error")
            {
                apiTaskInfo.HasError = true;
                apiTaskInfo.Error = Utils.ConvertXMLToObject<Error>(myHttpTaskInfo.ResponseString);
                return apiTaskInfo;
            }

            apiTaskInfo.AuthSucceeded = true;
            // 404 counts as success for XML results, so a not-found lookup returns Succeeded with
            // whatever Result the body holds. Other statuses, such as 500 with a non-Error body,
            // give Succeeded false but Result is still parsed.
            apiTaskInfo.Succeeded = myHttpTaskInfo.Response.StatusCode == HttpStatusCode.OK || myHttpTaskInfo.Response.StatusCode == HttpStatusCode.NotFound;
            apiTaskInfo.Result = Utils.ConvertXMLToObject<Result<TResourceType>>(myHttpTaskInfo.ResponseString);

            return apiTaskInfo;
        }

        /// <summary>
        /// Async counterpart of GetData, with the same case order and flags.
        /// </summary>
        public async Task<ApiTaskInfo<TResourceType>> GetDataAsync<TResourceType>(string action, string queryString, SecureString accessToken) where TResourceType : ResourceType
        {
            var apiTaskInfo = new ApiTaskInfo<TResourceType>();

            var uri = apiBaseEndpoint + "/" + action;

            var myHttpTaskInfo = await httpTask.SendGetRequestAsync(uri, queryString, accessToken, this.apiTaskTimeoutMs);

            apiTaskInfo.Response = myHttpTaskInfo.Response;

            if (myHttpTaskInfo.HasException)
            {
                apiTaskInfo.HasException = myHttpTaskInfo.HasException;
                apiTaskInfo.ExceptionCode = myHttpTaskInfo.ExceptionCode;
                apiTaskInfo.ExceptionMessage = myHttpTaskInfo.ExceptionMessage;

                return apiTaskInfo;
            }

            if (myHttpTaskInfo.Response.StatusCode == HttpStatusCode.Forbidden || myHttpTaskInfo.Response.StatusCode == HttpStatusCode.Unauthorized)
            {
                apiTaskInfo.AuthSucceeded = false;
                apiTaskInfo.IsTokenValid = false;

                return apiTaskInfo;
            }

            apiTaskInfo.AuthSucceeded = true;
            apiTaskInfo.IsTokenValid = true;

            // As in GetData, this branch sets FileType.
            if (!myHttpTaskInfo.Response.ContentType.Contains("xml"))
            {
                apiTaskInfo.AuthSucceeded = true;
                apiTaskInfo.Succeeded = myHttpTaskInfo.Response.StatusCode == HttpStatusCode.OK;
                apiTaskInfo.File = myHttpTaskInfo.ResponseArray;
                apiTaskInfo.FileType = myHttpTaskInfo.Response.ContentType;

                return apiTaskInfo;
            }

            if (Utils.GetXmlResultType(myHttpTaskInfo.ResponseString) == "Error")
            {
                apiTaskInfo.HasError = true;
                apiTaskInfo.Error = Utils.ConvertXMLToObject<Error>(myHttpTaskInfo.ResponseString);
                return apiTaskInfo;
            }

            apiTaskInfo.AuthSucceeded = true;
            apiTaskInfo.Succeeded = myHttpTaskInfo.Response.StatusCode == HttpStatusCode.OK || myHttpTaskInfo.Response.StatusCode == HttpStatusCode.NotFound;
            apiTaskInfo.Result = Utils.ConvertXMLToObject<Result<TResourceType>>(myHttpTaskInfo.ResponseString);

            return apiTaskInfo;
        }

        /// <summary>
        /// Works like GetData but sends postData as a form-encoded body. Any query string is still
        /// appended to the URL.
        /// </summary>
        public ApiTaskInfo<TResourceType> PostData<TResourceType>(string action, string queryString, string postData, SecureString accessToken) where TResourceType : ResourceType
        {
            var apiTaskInfo = new ApiTaskInfo<TResourceType>();

            var uri = apiBaseEndpoint + "/" + action;

            var myHttpTaskInfo = httpTask.SendPostRequest(uri, queryString, postData, accessToken, this.apiTaskTimeoutMs);

            apiTaskInfo.Response = myHttpTaskInfo.Response;

            if (myHttpTaskInfo.HasException)
            {
                apiTaskInfo.HasException = myHttpTaskInfo.HasException;
                apiTaskInfo.ExceptionCode = myHttpTaskInfo.ExceptionCode;
                apiTaskInfo.ExceptionMessage = myHttpTaskInfo.ExceptionMessage;

                return apiTaskInfo;
            }

            if (myHttpTaskInfo.Response.StatusCode == HttpStatusCode.Forbidden || myHttpTaskInfo.Response.StatusCode == HttpStatusCode.Unauthorized)
            {
                apiTaskInfo.AuthSucceeded = false;
                apiTaskInfo.IsTokenValid = false;

                return apiTaskInfo;
            }

            apiTaskInfo.AuthSucceeded = true;
            apiTaskInfo.IsTokenValid = true;

            if (!myHttpTaskInfo.Response.ContentType.Contains("xml"))
            {
                apiTaskInfo.AuthSucceeded = true;
                apiTaskInfo.Succeeded = myHttpTaskInfo.Response.StatusCode == HttpStatusCode.OK;
                apiTaskInfo.File = myHttpTaskInfo.ResponseArray;

                return apiTaskInfo;
            }

            if (Utils.GetXmlResultType(myHttpTaskInfo.ResponseString) == "Error")
            {
                apiTaskInfo.HasError = true;
                apiTaskInfo.Error = Utils.ConvertXMLToObject<Error>(myHttpTaskInfo.ResponseString);
                return apiTaskInfo;
            }

            apiTaskInfo.AuthSucceeded = true;
            apiTaskInfo.Succeeded = myHttpTaskInfo.Response.StatusCode == HttpStatusCode.OK || myHttpTaskInfo.Response.StatusCode == HttpStatusCode.NotFound;
            apiTaskInfo.Result = Utils.ConvertXMLToObject<Result<TResourceType>>(myHttpTaskInfo.ResponseString);

            return apiTaskInfo;
        }

        /// <summary>
        /// Async counterpart of PostData. Opening the request stream and waiting for the response
        /// each get the full timeout.
        /// </summary>
        public async Task<ApiTaskInfo<TResourceType>> PostDataAsync<TResourceType>(string action, string queryString, string postData, SecureString accessToken) where TResourceType : ResourceType
        {
            var apiTaskInfo = new ApiTaskInfo<TResourceType>();

            var uri = apiBaseEndpoint + "/" + action;

            var myHttpTaskInfo = await httpTask.SendPostRequestAsync(uri, queryString, postData, accessToken, this.apiTaskTimeoutMs);

            apiTaskInfo.Response = myHttpTaskInfo.Response;

            if (myHttpTaskInfo.HasException)
            {
                apiTaskInfo.HasException = myHttpTaskInfo.HasException;
                apiTaskInfo.ExceptionCode = myHttpTaskInfo.ExceptionCode;
                apiTaskInfo.ExceptionMessage = myHttpTaskInfo.ExceptionMessage;

                return apiTaskInfo;
            }

            if (myHttpTaskInfo.Response.StatusCode == HttpStatusCode.Forbidden || myHttpTaskInfo.Response.StatusCode == HttpStatusCode.Unauthorized)
            {
                apiTaskInfo.AuthSucceeded = false;
                apiTaskInfo.IsTokenValid = false;

                return apiTaskInfo;
            }

            apiTaskInfo.AuthSucceeded = true;
            apiTaskInfo.IsTokenValid = true;

            if (!myHttpTaskInfo.Response.ContentType.Contains("xml"))
            {
                apiTaskInfo.AuthSucceeded = true;
                apiTaskInfo.Succeeded = myHttpTaskInfo.Response.StatusCode == HttpStatusCode.OK;
                apiTaskInfo.File = myHttpTaskInfo.ResponseArray;

                return apiTaskInfo;
            }

            if (Utils.GetXmlResultType(myHttpTaskInfo.ResponseString) == "Error")
            {
                apiTaskInfo.HasError = true;
                apiTaskInfo.Error = Utils.ConvertXMLToObject<Error>(myHttpTaskInfo.ResponseString);
                return apiTaskInfo;
            }

            apiTaskInfo.AuthSucceeded = true;
            apiTaskInfo.Succeeded = myHttpTaskInfo.Response.StatusCode == HttpStatusCode.OK || myHttpTaskInfo.Response.StatusCode == HttpStatusCode.NotFound;
            apiTaskInfo.Result = Utils.ConvertXMLToObject<Result<TResourceType>>(myHttpTaskInfo.ResponseString);

            return apiTaskInfo;
        }

        /// <summary>
        /// Probes the raw BaseUrl, not the versioned endpoint, without a token, and returns a
        /// HostStatus rather than throwing. Every failure path returns this starting value, Message
        /// "error" and StatusCode 999, and only Message is refined.
        /// </summary>
        public HostStatus GetHostStatus()
        {
            var myHostStatus = new HostStatus
            {
                UtcDateTime = DateTime.UtcNow,
                Message = "error",
                StatusCode = 999
            };

            if (apiTaskConfig == null || string.IsNullOrWhiteSpace(apiTaskConfig.BaseUrl))
            {
                myHostStatus.Message = "error - API config undefined";
                return myHostStatus;
            }

            var uri = apiTaskConfig.BaseUrl;
            // A separate HttpTask instance, so its constructor runs the TLS adjustment again.
            var myHttpTask = new HttpTask();

            var httpTaskInfo = myHttpTask.SendGetRequest(uri, null, null, this.apiTaskTimeoutMs);

            if (httpTaskInfo.HasException)
            {
                myHostStatus.Message = "error - network errors or bad request";
                return myHostStatus;
            }

            // Only 403 gets its own message. Any other status, including 401 or 500, goes on to
            // parsing.
            if (httpTaskInfo.Response.StatusCode == HttpStatusCode.Forbidden)
            {
                myHostStatus.Message = "error - unauthorized";
                return myHostStatus;
            }

            // A body that does not deserialize as HostStatus leaves the default status in place,
            // and the exception is not passed on.
            try
            {
                myHostStatus = Utils.ConvertXMLToObject<HostStatus>(httpTaskInfo.ResponseString);
                return myHostStatus;
            }
            catch (Exception)
            {
                return myHostStatus;
            }
        }

    } // ApiTask
}
