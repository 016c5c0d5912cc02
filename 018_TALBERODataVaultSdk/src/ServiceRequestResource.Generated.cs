/*
 * Wraps the service request endpoints in sync and async pairs. List and Get go through the
 * inherited GET helpers on /list and /id/{id}, and Add posts a URL-encoded form of eight request
 * fields to /add. Each call returns the inherited list or item result wrapper, and each async
 * method repeats its twin's path and keys.
 */
using System;
using System.Linq;
using System.Threading.Tasks;
using TALBERO.DataVault.Sdk;

namespace TALBERO.DataVault.Sdk
{
   /// <summary>
   /// Declares no instance fields; each call depends only on its arguments and the base Resource.
   /// </summary>
   public class ServiceRequestResource : Resource
   {
      /// <summary>
      /// Passed to the base constructor; the methods below add only sub-paths to it.
      /// </summary>
      public const string API_BASE_ACTION = "servicerequest";

      /// <summary>
      /// Forwards config and base action to Resource with no further setup.
      /// </summary>
      public ServiceRequestResource(ApiTaskConfig apiTaskConfig) : base(apiTaskConfig, API_BASE_ACTION)
      {
      }

      /// <summary>
      /// Get the ServiceRequest list for the account identified by the session token.
      /// </summary>
      /// <returns>ResourceListResult&lt;ServiceRequest&gt;</returns>
      public ResourceListResult<ServiceRequest> List()
      {
         string path = "/list";
         // Fetches the whole list through the GET list helper; ListAsync must use the same path.
         return GetListResult<ServiceRequest>(path);
      }

      /// <summary>
      /// Async Get the ServiceRequest list for the account identified by the session token.
      /// </summary>
      /// <returns>Task&lt;ResourceListResult&lt;ServiceRequest&gt;&gt;</returns>
      public async Task<ResourceListResult<ServiceRequest>> ListAsync()
      {
         string path = "/list";
         return await GetListResultAsync<ServiceRequest>(path);
      } // ListAsync

      /// <summary>
      /// Get the ServiceRequest identified by the id.
      /// </summary>
      /// <returns>ResourceItemResult&lt;ServiceRequest&gt;</returns>
      public ResourceItemResult<ServiceRequest> Get(long id)
      {
         // The long id is converted with Utils.AsString and placed in the path, so no form body is
         // sent.
         string path = string.Concat("/id/", Utils.AsString(id));
         return GetItemResult<ServiceRequest>(path);
      }

      /// <summary>
      /// Async Get the ServiceRequest identified by the id.
      /// </summary>
      /// <returns>Task&lt;ResourceItemResult&lt;ServiceRequest&gt;&gt;</returns>
      public async Task<ResourceItemResult<ServiceRequest>> GetAsync(long id)
      {
         string path = string.Concat("/id/", Utils.AsString(id));
         // Awaits the same /id/ lookup that Get performs.
         return await GetItemResultAsync<ServiceRequest>(path);
      } // GetAsync

      /// <summary>
      /// Add a new ServiceRequest
      /// </summary>
      /// <param name="newServiceRequest"></param>
      /// <returns>ResourceItemResult&lt;ServiceRequest&gt;</returns>
      public ResourceItemResult<ServiceRequest> Add(NewServiceRequest newServiceRequest)
      {
         // A create call: no id is passed, since this method does not look up an existing request.
         string path = "/add";
         // All eight keys are always sent, each converted with Utils.AsStringNull. A null
         // newServiceRequest throws NullReferenceException before any request.
         var parameters = new HttpParamCollection
         {
            {"RequestType", Utils.AsStringNull(newServiceRequest.RequestType)},
            {"ReferenceID", Utils.AsStringNull(newServiceRequest.ReferenceID)},
            {"RequestForm", Utils.AsStringNull(newServiceRequest.RequestForm)},
            {"RequestSubject", Utils.AsStringNull(newServiceRequest.RequestSubject)},
            {"RequestNote", Utils.AsStringNull(newServiceRequest.RequestNote)},
            {"ContactName", Utils.AsStringNull(newServiceRequest.ContactName)},
            {"ContactEmail", Utils.AsStringNull(newServiceRequest.ContactEmail)},
            {"ContactPhone", Utils.AsStringNull(newServiceRequest.ContactPhone)},
         };
         // Returns the created request inside the item wrapper.
         return PostItemResult<ServiceRequest>(path, parameters.ListUrlEncoded());
      }

      /// <summary>
      /// Async Add a new ServiceRequest
      /// </summary>
      /// <param name="newServiceRequest"></param>
      /// <returns>Task&lt;ResourceItemResult&lt;ServiceRequest&gt;&gt;</returns>
      public async Task<ResourceItemResult<ServiceRequest>> AddAsync(NewServiceRequest newServiceRequest)
      {
         string path = "/add";
         // Must match Add's eight keys and spellings exactly.
         var parameters = new HttpParamCollection
         {
            {"RequestType", Utils.AsStringNull(newServiceRequest.RequestType)},
            {"ReferenceID", Utils.AsStringNull(newServiceRequest.ReferenceID)},
            {"RequestForm", Utils.AsStringNull(newServiceRequest.RequestForm)},
            {"RequestSubject", Utils.AsStringNull(newServiceRequest.RequestSubject)},
            {"RequestNote", Utils.AsStringNull(newServiceRequest.RequestNote)},
            {"ContactName", Utils.AsStringNull(newServiceRequest.ContactName)},
            {"ContactEmail", Utils.AsStringNull(newServiceRequest.ContactEmail)},
            {"ContactPhone", Utils.AsStringNull(newServiceRequest.ContactPhone)},
         };
         // Awaits the same encoded post that Add sends.
         return await PostItemResultAsync<ServiceRequest>(path, parameters.ListUrlEncoded());
      } // AddAsync
   } // ServiceRequestResource
} // TALBERO.DataVault.Sdk
