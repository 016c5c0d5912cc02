using System;
using System.Linq;
using System.Threading.Tasks;
using TALBERO.DataVault.Sdk;

namespace TALBERO.DataVault.Sdk
{
   /// <summary>
   /// Wraps the payment endpoints under the "payment" base action. This class can only read and
   /// search payments; it offers no add, update or delete.
   /// </summary>
   public class PaymentResource : Resource
   {
      public const string API_BASE_ACTION = "payment";

      public PaymentResource(ApiTaskConfig apiTaskConfig) : base(apiTaskConfig, API_BASE_ACTION)
      {
      }

      /// <summary>
      /// Get the payment list for the account identified by the session token.
      /// </summary>
      /// <returns>ResourceListResult&lt;Payment&gt;</returns>
      public ResourceListResult<Payment> List()
      {
         string path = "/list";
         return GetListResult<Payment>(path);
      }

      /// <summary>
      /// Async Get the payment list for the account identified by the session token.
      /// </summary>
      /// <returns>Task&lt;ResourceListResult&lt;Payment&gt;&gt;</returns>
      public async Task<ResourceListResult<Payment>> ListAsync()
      {
         string path = "/list";
         return await GetListResultAsync<Payment>(path);
      } // ListAsync

      /// <summary>
      /// Get the payment identified by the id.
      /// </summary>
      /// <returns>ResourceItemResult&lt;Payment&gt;</returns>
      public ResourceItemResult<Payment> Get(long id)
      {
         // Payment ids are long values, while payable templates use Guid ids.
         string path = string.Concat("/id/", Utils.AsString(id));
         return GetItemResult<Payment>(path);
      }

      /// <summary>
      /// Async Get the payment identified by the id.
      /// </summary>
      /// <returns>Task&lt;ResourceItemResult&lt;Payment&gt;&gt;</returns>
      public async Task<ResourceItemResult<Payment>> GetAsync(long id)
      {
         string path = string.Concat("/id/", Utils.AsString(id));
         return await GetItemResultAsync<Payment>(path);
      } // GetAsync

      /// <summary>
      /// find the payment for the account identified by the session token.
      /// </summary>
      public ResourceListResult<Payment> Find(decimal? accountNumber=null, decimal? paymentAmount=null, DateTime? date=null, DateTime? endDate=null, long? transactionID=null, long? batchID=null)
      {
         // Unlike the template search, these filters go through Utils.AsStringNull. Every key is
         // still added, so null handling depends on that helper. date and endDate appear to bound
         // a date range, but the code itself sends them as independent fields.
         string path = "/find";
         var parameters = new HttpParamCollection
         {
            {"accountNumber", Utils.AsStringNull(accountNumber)},
            {"paymentAmount", Utils.AsStringNull(paymentAmount)},
            {"date", Utils.AsStringNull(date)},
            {"endDate", Utils.AsStringNull(endDate)},
            {"transactionID", Utils.AsStringNull(transactionID)},
            {"batchID", Utils.AsStringNull(batchID)},
         };
         // The search is sent as a form-encoded POST with the filters in the body.
         return PostListResult<Payment>(path, parameters.ListUrlEncoded());
      }

      /// <summary>
      /// Async find the payment for the account identified by the session token.
      /// </summary>
      public async Task<ResourceListResult<Payment>> FindAsync(decimal? accountNumber=null, decimal? paymentAmount=null, DateTime? date=null, DateTime? endDate=null, long? transactionID=null, long? batchID=null)
      {
         string path = "/find";
         var parameters = new HttpParamCollection
         {
            {"accountNumber", Utils.AsStringNull(accountNumber)},
            {"paymentAmount", Utils.AsStringNull(paymentAmount)},
            {"date", Utils.AsStringNull(date)},
            {"endDate", Utils.AsStringNull(endDate)},
            {"transactionID", Utils.AsStringNull(transactionID)},
            {"batchID", Utils.AsStringNull(batchID)},
         };
         return await PostListResultAsync<Payment>(path, parameters.ListUrlEncoded());
      } // FindAsync
   } // PaymentResource
} // TALBERO.DataVault.Sdk
