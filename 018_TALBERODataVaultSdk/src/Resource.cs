/*
 * Turns resource paths into authenticated GET or POST calls against a remote API and repackages
 * each raw reply as a list, single-item or file result for the concrete resource classes. Every
 * public-facing helper joins its base action with a path, then hands off to QueryResource or
 * QueryResourceAsync. Those two fetch a token through Authenticate when none is held, send the
 * request, and retry up to three times while the server reports the token as invalid. Token, auth
 * result and auth flag live in the shared ApiTaskConfig, so every Resource built on the same
 * config reuses and refreshes one token. The copied result fields and the closing of the HTTP
 * response follow the same order in every helper.
 */
using System;
using System.Threading.Tasks;
using System.Reflection;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Text;
using System.Xml.Serialization;
using System.Linq;
using System.Security;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Base class for the resource endpoints; EditorBrowsable(Never) hides it from IntelliSense,
    /// while subclasses expose the public calls and pass their base action to the constructor.
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    public abstract class Resource
    {
        /// <summary>
        /// Prefix for indexed form keys built by GetFormUrlEncodedString, such as "Param[0].Name".
        /// </summary>
        protected const string ParamKey = "Param";

        /// <summary>
        /// Shared, mutable authentication state: Authenticate writes SecureToken, AuthResult and
        /// AuthSucceeded here, and QueryResource clears SecureToken when the server rejects it, so
        /// other holders of the same config see the change.
        /// </summary>
        private ApiTaskConfig apiTaskConfig;

        /// <summary>
        /// Request sender built once per Resource from the same config; it receives the current
        /// SecureToken on every call.
        /// </summary>
        private ApiTask apiTask;

        /// <summary>
        /// Leading segment of every action; each helper appends its path to it, e.g. "statement" +
        /// "/list" gives "statement/list".
        /// </summary>
        private string apiBaseAction;

        /// <summary>
        /// Keeps the config by reference rather than copying it, so token updates made here reach
        /// every object sharing it.
        /// </summary>
        public Resource(ApiTaskConfig apiTaskConfig, string apiBaseAction)
		{
            this.apiTaskConfig = apiTaskConfig;
            this.apiTask = new ApiTask(apiTaskConfig);
            this.apiBaseAction = apiBaseAction;
        }

        /// <summary>
        /// Sends a GET to base action + path and copies the status, error, auth and exception
        /// fields onto a list result; Data and HasData are set only when the reply holds at least
        /// one item.
        /// </summary>
        internal ResourceListResult<TResourceType> GetListResult<TResourceType>(string path, string parameters = null) where TResourceType : ResourceType
		{
			ResourceListResult<TResourceType> result = new ResourceListResult<TResourceType>();
            string action = this.apiBaseAction + path;
            ApiTaskInfo<TResourceType> dataTaskInfo = QueryResource<TResourceType>(action, parameters, Resource.HttpTaskType.GetRequest);
            result.AuthResult = dataTaskInfo.AuthResult;
            result.Error = dataTaskInfo.Error;
            result.Succeeded = dataTaskInfo.Succeeded;
            result.AuthSucceeded = dataTaskInfo.AuthSucceeded;
            result.HasError = dataTaskInfo.HasError;
            result.HasException = dataTaskInfo.HasException;
            result.ExceptionCode = dataTaskInfo.ExceptionCode;
            result.ExceptionMessage = dataTaskInfo.ExceptionMessage;
            // With no rows, Data keeps its default and HasData stays false, so callers should test
            // HasData rather than Data.
            if (dataTaskInfo.Result.Data.IsNotNullOrEmpty())
            {
                result.Data = dataTaskInfo.Result.Data;
                result.HasData = true;
            }
            // Response is closed only after every field has been copied, since a successful
            // QueryResource returns it still open.
            if (dataTaskInfo.Response != null)
            {
                dataTaskInfo.Response.Close();
            }
            return result;
		}

		/// <summary>
		/// Awaitable twin of GetListResult, with the same field copying, data check and response
		/// closing.
		/// </summary>
		internal async Task<ResourceListResult<TResourceType>> GetListResultAsync<TResourceType>(string path, string parameters = null) where TResourceType : ResourceType
		{
			ResourceListResult<TResourceType> result = new ResourceListResult<TResourceType>();
			string action = this.apiBaseAction + path;
			var dataTaskInfo = await QueryResourceAsync<TResourceType>(action, parameters, Resource.HttpTaskType.GetRequest);
			result.AuthResult = dataTaskInfo.AuthResult;
			result.Error = dataTaskInfo.Error;
			result.Succeeded = dataTaskInfo.Succeeded;
			result.AuthSucceeded = dataTaskInfo.AuthSucceeded;
			result.HasError = dataTaskInfo.HasError;
			result.HasException = dataTaskInfo.HasException;
			result.ExceptionCode = dataTaskInfo.ExceptionCode;
			result.ExceptionMessage = dataTaskInfo.ExceptionMessage;
			if (dataTaskInfo.Result.Data.IsNotNullOrEmpty())
			{
				result.Data = dataTaskInfo.Result.Data;
				result.HasData = true;
			}
			if (dataTaskInfo.Response != null)
			{
				dataTaskInfo.Response.Close();
			}
			return result;
		}

        /// <summary>
        /// Same flow as GetListResult, but keeps only the first returned item; any further rows are
        /// dropped, and an empty reply leaves HasData false.
        /// </summary>
        internal ResourceItemResult<TResourceType> GetItemResult<TResourceType>(string path, string parameters = null) where TResourceType : ResourceType
        {
            ResourceItemResult<TResourceType> result = new ResourceItemResult<TResourceType>();
            string action = this.apiBaseAction + path;
            ApiTaskInfo<TResourceType> dataTaskInfo = QueryResource<TResourceType>(action, parameters, Resource.HttpTaskType.GetRequest);
            result.AuthResult = dataTaskInfo.AuthResult;
            result.Error = dataTaskInfo.Error;
            result.Succeeded = dataTaskInfo.Succeeded;
            result.AuthSucceeded = dataTaskInfo.AuthSucceeded;
            result.HasError = dataTaskInfo.HasError;
            result.HasException = dataTaskInfo.HasException;
            result.ExceptionCode = dataTaskInfo.ExceptionCode;
            result.ExceptionMessage = dataTaskInfo.ExceptionMessage;
            if (dataTaskInfo.Result.Data.IsNotNullOrEmpty())
            {
                result.Data = dataTaskInfo.Result.Data.First();
                result.HasData = true;
            }
            if (dataTaskInfo.Response != null)
            {
                dataTaskInfo.Response.Close();
            }
            return result;
        }

        /// <summary>
        /// Awaitable twin of GetItemResult; on a non-empty reply it likewise keeps only the first
        /// item.
        /// </summary>
        internal async Task<ResourceItemResult<TResourceType>> GetItemResultAsync<TResourceType>(string path, string parameters = null) where TResourceType : ResourceType
		{
			ResourceItemResult<TResourceType> result = new ResourceItemResult<TResourceType>();
			string action = this.apiBaseAction + path;
			var dataTaskInfo = await QueryResourceAsync<TResourceType>(action, parameters, Resource.HttpTaskType.GetRequest);
			result.AuthResult = dataTaskInfo.AuthResult;
			result.Error = dataTaskInfo.Error;
			result.Succeeded = dataTaskInfo.Succeeded;
			result.AuthSucceeded = dataTaskInfo.AuthSucceeded;
			result.HasError = dataTaskInfo.HasError;
			result.HasException = dataTaskInfo.HasException;
			result.ExceptionCode = dataTaskInfo.ExceptionCode;
			result.ExceptionMessage = dataTaskInfo.ExceptionMessage;
			if (dataTaskInfo.Result.Data.IsNotNullOrEmpty())
			{
				result.Data = dataTaskInfo.Result.Data.First();
				result.HasData = true;
			}
			if (dataTaskInfo.Response != null)
			{
				dataTaskInfo.Response.Close();
			}
			return result;
		}

		/// <summary>
		/// POST counterpart of GetListResult; parameters is required here and goes to PostData as
		/// the request body argument.
		/// </summary>
		internal ResourceListResult<TResourceType> PostListResult<TResourceType>(string path, string parameters) where TResourceType : ResourceType
		{
			var result = new ResourceListResult<TResourceType>();
			string action = this.apiBaseAction + path;
			ApiTaskInfo<TResourceType> dataTaskInfo = QueryResource<TResourceType>(action, parameters, Resource.HttpTaskType.PostRequest);
			result.AuthResult = dataTaskInfo.AuthResult;
			result.Error = dataTaskInfo.Error;
			result.Succeeded = dataTaskInfo.Succeeded;
			result.AuthSucceeded = dataTaskInfo.AuthSucceeded;
			result.HasError = dataTaskInfo.HasError;
			result.HasException = dataTaskInfo.HasException;
			result.ExceptionCode = dataTaskInfo.ExceptionCode;
			result.ExceptionMessage = dataTaskInfo.ExceptionMessage;
			if (dataTaskInfo.Result.Data.IsNotNullOrEmpty())
			{
				result.Data = dataTaskInfo.Result.Data;
				result.HasData = true;
			}
			if (dataTaskInfo.Response != null)
			{
				dataTaskInfo.Response.Close();
			}
			return result;
		}

		/// <summary>
		/// Awaitable twin of PostListResult.
		/// </summary>
		internal async Task<ResourceListResult<TResourceType>> PostListResultAsync<TResourceType>(string path, string parameters) where TResourceType : ResourceType
		{
			var result = new ResourceListResult<TResourceType>();
			string action = this.apiBaseAction + path;
			var dataTaskInfo = await QueryResourceAsync<TResourceType>(action, parameters, Resource.HttpTaskType.PostRequest);
			result.AuthResult = dataTaskInfo.AuthResult;
			result.Error = dataTaskInfo.Error;
			result.Succeeded = dataTaskInfo.Succeeded;
			result.AuthSucceeded = dataTaskInfo.AuthSucceeded;
			result.HasError = dataTaskInfo.HasError;
			result.HasException = dataTaskInfo.HasException;
			result.ExceptionCode = dataTaskInfo.ExceptionCode;
			result.ExceptionMessage = dataTaskInfo.ExceptionMessage;
			if (dataTaskInfo.Result.Data.IsNotNullOrEmpty())
			{
				result.Data = dataTaskInfo.Result.Data;
				result.HasData = true;
			}
			if (dataTaskInfo.Response != null)
			{
				dataTaskInfo.Response.Close();
			}
			return result;
		}

		/// <summary>
		/// POST counterpart of GetItemResult: the first returned item becomes Data, and parameters
		/// may be omitted.
		/// </summary>
		internal ResourceItemResult<TResourceType> PostItemResult<TResourceType>(string path, string parameters = null) where TResourceType : ResourceType
		{
			var result = new ResourceItemResult<TResourceType>();
			string action = this.apiBaseAction + path;
			ApiTaskInfo<TResourceType> dataTaskInfo = QueryResource<TResourceType>(action, parameters, Resource.HttpTaskType.PostRequest);
			result.AuthResult = dataTaskInfo.AuthResult;
			result.Error = dataTaskInfo.Error;
			result.Succeeded = dataTaskInfo.Succeeded;
			result.AuthSucceeded = dataTaskInfo.AuthSucceeded;
			result.HasError = dataTaskInfo.HasError;
			result.HasException = dataTaskInfo.HasException;
			result.ExceptionCode = dataTaskInfo.ExceptionCode;
			result.ExceptionMessage = dataTaskInfo.ExceptionMessage;
			if (dataTaskInfo.Result.Data.IsNotNullOrEmpty())
			{
				result.Data = dataTaskInfo.Result.Data.First();
				result.HasData = true;
			}
			if (dataTaskInfo.Response != null)
			{
				dataTaskInfo.Response.Close();
			}
			return result;
		}

		/// <summary>
		/// Awaitable twin of PostItemResult.
		/// </summary>
		internal async Task<ResourceItemResult<TResourceType>> PostItemResultAsync<TResourceType>(string path, string parameters = null) where TResourceType : ResourceType
		{
			var result = new ResourceItemResult<TResourceType>();
			string action = this.apiBaseAction + path;
			var dataTaskInfo = await QueryResourceAsync<TResourceType>(action, parameters, Resource.HttpTaskType.PostRequest);
			result.AuthResult = dataTaskInfo.AuthResult;
			result.Error = dataTaskInfo.Error;
			result.Succeeded = dataTaskInfo.Succeeded;
			result.AuthSucceeded = dataTaskInfo.AuthSucceeded;
			result.HasError = dataTaskInfo.HasError;
			result.HasException = dataTaskInfo.HasException;
			result.ExceptionCode = dataTaskInfo.ExceptionCode;
			result.ExceptionMessage = dataTaskInfo.ExceptionMessage;
			if (dataTaskInfo.Result.Data.IsNotNullOrEmpty())
			{
				result.Data = dataTaskInfo.Result.Data.First();
				result.HasData = true;
			}
			if (dataTaskInfo.Response != null)
			{
				dataTaskInfo.Response.Close();
			}
			return result;
		}

        /// <summary>
        /// GET for a file payload: copies File and FileType without any emptiness check, so a
        /// failed call hands back whatever those fields held.
        /// </summary>
        internal ResourceFileResult<TResourceType> GetFileResult<TResourceType>(string path, string parameters) where TResourceType : ResourceType
        {
            ResourceFileResult<TResourceType> result = new ResourceFileResult<TResourceType>();
            string action = this.apiBaseAction + path;
            ApiTaskInfo<TResourceType> dataTaskInfo = QueryResource<TResourceType>(action, parameters, Resource.HttpTaskType.GetRequest);
            result.AuthResult = dataTaskInfo.AuthResult;
            result.Error = dataTaskInfo.Error;
            result.Succeeded = dataTaskInfo.Succeeded;
            result.AuthSucceeded = dataTaskInfo.AuthSucceeded;
            result.HasError = dataTaskInfo.HasError;
            result.File = dataTaskInfo.File;
			result.FileType = dataTaskInfo.FileType;
			result.HasException = dataTaskInfo.HasException;
			result.ExceptionCode = dataTaskInfo.ExceptionCode;
			result.ExceptionMessage = dataTaskInfo.ExceptionMessage;
            if (dataTaskInfo.Response != null)
            {
                dataTaskInfo.Response.Close();
            }
            return result;
        }

        /// <summary>
        /// Awaitable twin of GetFileResult.
        /// </summary>
        internal async Task<ResourceFileResult<TResourceType>> GetFileResultAsync<TResourceType>(string path, string parameters) where TResourceType : ResourceType
		{
			ResourceFileResult<TResourceType> result = new ResourceFileResult<TResourceType>();
			string action = this.apiBaseAction + path;
			var dataTaskInfo = await this.QueryResourceAsync<TResourceType>(action, parameters, Resource.HttpTaskType.GetRequest);
			result.AuthResult = dataTaskInfo.AuthResult;
			result.Error = dataTaskInfo.Error;
			result.Succeeded = dataTaskInfo.Succeeded;
			result.AuthSucceeded = dataTaskInfo.AuthSucceeded;
			result.HasError = dataTaskInfo.HasError;
			result.File = dataTaskInfo.File;
			result.FileType = dataTaskInfo.FileType;
			result.HasException = dataTaskInfo.HasException;
			result.ExceptionCode = dataTaskInfo.ExceptionCode;
			result.ExceptionMessage = dataTaskInfo.ExceptionMessage;
			if (dataTaskInfo.Response != null)
			{
				dataTaskInfo.Response.Close();
			}
			return result;
		}

		/// <summary>
		/// Core request loop: authenticate if needed, send, and retry on a rejected token; then
		/// normalise failures into a fresh ApiTaskInfo, or return the live reply with its Response
		/// still open on success.
		/// </summary>
		internal ApiTaskInfo<TResourceType> QueryResource<TResourceType>(string action, string parameters, HttpTaskType httpTaskType) where TResourceType : ResourceType
		{
			ApiTaskInfo<TResourceType> result = new ApiTaskInfo<TResourceType>();
			int retryMax = 3;
			int retryCount = 1;
			ApiTaskInfo<TResourceType> dataTaskInfo = new ApiTaskInfo<TResourceType>();
			// At most three sends. Example: token rejected, then accepted, gives two requests;
			// rejected three times leaves retryCount at 4, and the last rejected reply flows into
			// the failure handling below.
			while (retryCount <= retryMax)
			{
				// Its return value is ignored; it only refreshes the shared token when SecureToken
				// is null or empty.
				Authenticate<TResourceType>();
				// Closes the reply from the previous attempt before it is replaced; on the first
				// pass this is the empty placeholder.
				if (dataTaskInfo.Response != null)
				{
					dataTaskInfo.Response.Close();
				}
				switch (httpTaskType)
				{
					case HttpTaskType.GetRequest:
						dataTaskInfo = this.apiTask.GetData<TResourceType>(action, parameters, this.apiTaskConfig.SecureToken);
						break;
					case HttpTaskType.PostRequest:
						dataTaskInfo = this.apiTask.PostData<TResourceType>(action, null, parameters, this.apiTaskConfig.SecureToken);
						break;
				}
				// A null IsTokenValid means the reply gave no token verdict, so the result is used
				// as is, without retrying.
				if (!dataTaskInfo.IsTokenValid.HasValue)
				{
					break;
				}
				if (dataTaskInfo.IsTokenValid ?? false)
				{
					break;
				}
				// Replacing a rejected token with an empty SecureString makes the next
				// Authenticate fetch a new one; a null token is left null, which Authenticate also
				// treats as missing.
				if (this.apiTaskConfig.SecureToken != null)
				{
					this.apiTaskConfig.SecureToken = new SecureString();
				}
				// Reached only when IsTokenValid is false.
				retryCount++;
			}
			// Auth fields come from the shared config, not from the request, so they reflect the
			// latest token fetch.
			dataTaskInfo.AuthResult = this.apiTaskConfig.AuthResult;
            dataTaskInfo.AuthSucceeded = this.apiTaskConfig.AuthSucceeded;
			// On failure a new ApiTaskInfo is built from the error, auth and exception fields
			// only; result data and file are not carried over.
			if (!dataTaskInfo.Succeeded)
			{
                result.Error = dataTaskInfo.Error;
                result.HasError = dataTaskInfo.HasError;
                result.AuthResult = dataTaskInfo.AuthResult;
                result.AuthSucceeded = dataTaskInfo.AuthSucceeded;
				result.HasException = dataTaskInfo.HasException;
				result.ExceptionCode = dataTaskInfo.ExceptionCode;
				result.ExceptionMessage = dataTaskInfo.ExceptionMessage;
				// When the server gave no error but an exception was recorded, the exception code
				// and message become the Error.
				if (!result.HasError)
				{
                    if (dataTaskInfo.HasException)
                    {
                        result.Error = new Error { ErrorCode = dataTaskInfo.ExceptionCode, ErrorMessage = dataTaskInfo.ExceptionMessage };
                        result.HasError = true;
                    }
                }
                // A failed authentication with a known AuthResult overrides any earlier Error,
                // using code 0 and the auth message.
                if (!result.AuthSucceeded)
                {
                    if (result.AuthResult != null)
                    {
                        result.Error = new Error { ErrorCode = 0, ErrorMessage = result.AuthResult.Message };
                        result.HasError = true;
                    }
                }
                // The failure path closes the raw response itself, since the returned object is a
                // different instance.
                if (dataTaskInfo.Response != null)
                {
                    dataTaskInfo.Response.Close();
                }
                return result;
			}
            // On success the request's own object is returned, and the caller must close its
            // Response.
            result = dataTaskInfo;
            return result;
		}

		/// <summary>
		/// Awaitable twin of QueryResource, with the same three-attempt loop, token clearing and
		/// failure normalisation.
		/// </summary>
		internal async Task<ApiTaskInfo<TResourceType>> QueryResourceAsync<TResourceType>(string action, string parameters, HttpTaskType httpTaskType) where TResourceType : ResourceType
		{
			ApiTaskInfo<TResourceType> result = new ApiTaskInfo<TResourceType>();
			int retryMax = 3;
			int retryCount = 1;
			var dataTaskInfo = new ApiTaskInfo<TResourceType>();
			while (retryCount <= retryMax)
			{
				await this.AuthenticateAsync<TResourceType>();
				if (dataTaskInfo.Response != null)
				{
					dataTaskInfo.Response.Close();
				}
				switch (httpTaskType)
				{
					case HttpTaskType.GetRequest:
						dataTaskInfo = await apiTask.GetDataAsync<TResourceType>(action, parameters, apiTaskConfig.SecureToken);
						break;
					case HttpTaskType.PostRequest:
						dataTaskInfo = await apiTask.PostDataAsync<TResourceType>(action, null, parameters, apiTaskConfig.SecureToken);
						break;
				}
				if (!dataTaskInfo.IsTokenValid.HasValue)
				{
					break;
				}
				if (dataTaskInfo.IsTokenValid ?? false)
				{
					break;
				}
				if (this.apiTaskConfig.SecureToken != null)
				{
					this.apiTaskConfig.SecureToken = new SecureString();
				}
				retryCount++;
			}
			dataTaskInfo.AuthResult = apiTaskConfig.AuthResult;
			dataTaskInfo.AuthSucceeded = apiTaskConfig.AuthSucceeded;
			if (!dataTaskInfo.Succeeded)
			{
				result.Error = dataTaskInfo.Error;
				result.HasError = dataTaskInfo.HasError;
				result.AuthResult = dataTaskInfo.AuthResult;
				result.AuthSucceeded = dataTaskInfo.AuthSucceeded;
				result.HasException = dataTaskInfo.HasException;
				result.ExceptionCode = dataTaskInfo.ExceptionCode;
				result.ExceptionMessage = dataTaskInfo.ExceptionMessage;
				if (!result.HasError)
				{
					if (dataTaskInfo.HasException)
					{
						result.Error = new Error { ErrorCode = dataTaskInfo.ExceptionCode, ErrorMessage = dataTaskInfo.ExceptionMessage };
						result.HasError = true;
					}
				}
				if (!result.AuthSucceeded)
				{
					if (result.AuthResult != null)
					{
						result.Error = new Error { ErrorCode = 0, ErrorMessage = result.AuthResult.Message };
						result.HasError = true;
					}
				}
				if (dataTaskInfo.Response != null)
				{
					dataTaskInfo.Response.Close();
				}
				return result;
			}
			result = dataTaskInfo;
			return result;
		}

		/// <summary>
		/// Fetches a token only when none is held and stores it in the shared config; the returned
		/// info carries only auth or exception fields.
		/// </summary>
		internal ApiTaskInfo<TResourceType> Authenticate<TResourceType>() where TResourceType : ResourceType
		{
            ApiTaskInfo<TResourceType> result = new ApiTaskInfo<TResourceType>();
            // A non-empty token is trusted without contacting the server; only QueryResource's
            // clearing after a rejection forces a new fetch.
            if (this.apiTaskConfig.SecureToken != null && this.apiTaskConfig.SecureToken.Length > 0)
            {
                return result;
            }
            var dataTaskInfo = this.apiTask.GetToken();
            // On a fetch exception the config is left untouched, so the token stays missing and
            // the next request is sent without a fresh one.
            if (dataTaskInfo.HasException)
            {
                result.HasException = dataTaskInfo.HasException;
                result.ExceptionCode = dataTaskInfo.ExceptionCode;
                result.ExceptionMessage = dataTaskInfo.ExceptionMessage;
                return result;
            }
            this.apiTaskConfig.AuthResult = dataTaskInfo.AuthResult;
            // The plain token from the auth result is converted to a SecureString before being
            // stored in the config.
            this.apiTaskConfig.SecureToken = dataTaskInfo.AuthResult.Token.StringToSecureString();
            this.apiTaskConfig.AuthSucceeded = dataTaskInfo.AuthSucceeded;
            result.AuthResult = this.apiTaskConfig.AuthResult;
            result.AuthSucceeded = this.apiTaskConfig.AuthSucceeded;
            // Closed only on the success path; the exception path returns before reaching it.
            if (dataTaskInfo.Response != null)
            {
                dataTaskInfo.Response.Close();
            }
            return result;
        }

        /// <summary>
        /// Awaitable twin of Authenticate, with the same early return, exception handling and
        /// config updates.
        /// </summary>
        internal async Task<ApiTaskInfo<TResourceType>> AuthenticateAsync<TResourceType>() where TResourceType : ResourceType
		{
			var taskInfo = new ApiTaskInfo<TResourceType>();
			if (apiTaskConfig.SecureToken != null && apiTaskConfig.SecureToken.Length > 0)
			{
				return taskInfo;
			}
			var dataTaskInfo = await apiTask.GetTokenAsync();
			if (dataTaskInfo.HasException)
			{
				taskInfo.HasException = dataTaskInfo.HasException;
				taskInfo.ExceptionCode = dataTaskInfo.ExceptionCode;
				taskInfo.ExceptionMessage = dataTaskInfo.ExceptionMessage;
				return taskInfo;
			}
			apiTaskConfig.AuthResult = dataTaskInfo.AuthResult;
			apiTaskConfig.SecureToken = dataTaskInfo.AuthResult.Token.StringToSecureString();
			apiTaskConfig.AuthSucceeded = dataTaskInfo.AuthSucceeded;
			taskInfo.AuthResult = apiTaskConfig.AuthResult;
			taskInfo.AuthSucceeded = apiTaskConfig.AuthSucceeded;
			if (dataTaskInfo.Response != null)
			{
				dataTaskInfo.Response.Close();
			}
			return taskInfo;
		}

        /// <summary>
        /// Flattens a list of resource objects into one form string with an indexed key per public
        /// property; an empty list yields "".
        /// </summary>
        internal string GetFormUrlEncodedString<T>(List<T> list) where T : ResourceType, new()
        {
            int j = 0;
            StringBuilder sb = new StringBuilder();
            foreach (T t in list)
            {
                HttpParamCollection paramCollection = new HttpParamCollection();
                foreach (PropertyInfo propertyInfo in typeof(T).GetProperties())
                {
                    string name = propertyInfo.Name;
                    object value = propertyInfo.GetValue(t, null);
                    // Example: with a property named Id, the second item (j = 1) yields the key
                    // "Param[1].Id".
                    paramCollection.Add(string.Format("{0}[{1}].{2}", new object[]
                    {
                                Resource.ParamKey,
                                j,
                                name
                    }), value.AsStringNull());
                }
                // Each item's encoded pairs are joined with "&", with no separator before the
                // first item.
                sb.Append(((j == 0) ? "" : "&") + paramCollection.ListUrlEncoded());
                j++;
            }
            return sb.ToString();
        }

        /// <summary>
        /// Chooses which ApiTask call QueryResource makes; these are the only two cases its switch
        /// handles.
        /// </summary>
        internal enum HttpTaskType
        {
            GetRequest,
            PostRequest
        }
    }
}
