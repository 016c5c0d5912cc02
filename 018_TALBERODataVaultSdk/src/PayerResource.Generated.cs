/*
 * Wraps the payer endpoints in sync and async pairs. List fetches all payers, Clear posts an empty
 * request to /clear and returns a PayerClearInfo, and Add posts a URL-encoded form of the new
 * payer's fields to /upsert. Each call builds only a sub-path and, for Add, a parameter
 * collection, then delegates to the inherited Resource helpers. The async methods repeat the same
 * paths and keys and must be kept in step.
 */
using System;
using System.Threading.Tasks;
using TALBERO.DataVault.Sdk;

namespace TALBERO.DataVault.Sdk
{
   /// <summary>
   /// Declares no instance fields; calls depend only on their arguments and on the base Resource.
   /// </summary>
   public class PayerResource : Resource
   {
      /// <summary>
      /// Passed to the base constructor; the methods below supply only sub-paths.
      /// </summary>
      public const string API_BASE_ACTION = "payer";

      /// <summary>
      /// Forwards the config and base action to Resource and does nothing else.
      /// </summary>
      public PayerResource(ApiTaskConfig apiTaskConfig) : base(apiTaskConfig, API_BASE_ACTION)
      {
      }

      /// <summary>
      /// Get the payer list for the account identified by the session token.
      /// </summary>
      /// <returns>ResourceListResult&lt;Payer&gt;</returns>
      public ResourceListResult<Payer> List()
      {
         // No arguments, so nothing here narrows the returned list.
         string path = "/list";
         return GetListResult<Payer>(path);
      }

      /// <summary>
      /// Async Get the payer list for the account identified by the session token.
      /// </summary>
      /// <returns>Task&lt;ResourceListResult&lt;Payer&gt;&gt;</returns>
      public async Task<ResourceListResult<Payer>> ListAsync()
      {
         string path = "/list";
         // Same path as List, through the awaited list helper.
         return await GetListResultAsync<Payer>(path);
      } // ListAsync

      /// <summary>
      /// Clears the  payer list for the account identified by the session token.
      /// </summary>
      public ResourceItemResult<PayerClearInfo> Clear()
      {
         // Takes no arguments and builds no form, so nothing in this call limits what is cleared
         // beyond the session and config.
         string path = "/clear";
         // Calls the POST helper with the path alone, and returns a PayerClearInfo rather than a
         // list.
         return PostItemResult<PayerClearInfo>(path);
      }

      /// <summary>
      /// Async Clears the  payer list for the account identified by the session token.
      /// </summary>
      public async Task<ResourceItemResult<PayerClearInfo>> ClearAsync()
      {
         string path = "/clear";
         // Same empty post as Clear, awaited.
         return await PostItemResultAsync<PayerClearInfo>(path);
      } // ClearAsync

      /// <summary>
      /// Add a new payer to the session requested bank and division
      /// </summary>
      /// <param name="newPayer"></param>
      /// <returns>ResourceItemResult&lt;Payer&gt;</returns>
      public ResourceItemResult<Payer> Add(NewPayer newPayer)
      {
         // Posts to /upsert rather than /add, so the method name and the endpoint differ; keep
         // this path when renaming the method.
         string path = "/upsert";
         // All twenty fields are always included and converted with Utils.AsStringNull. A null
         // newPayer throws NullReferenceException at the first property read, before any request
         // is made.
         var parameters = new HttpParamCollection
         {
            {"CompanyID", Utils.AsStringNull(newPayer.CompanyID)},
            {"AssociationID", Utils.AsStringNull(newPayer.AssociationID)},
            {"AccountNumber", Utils.AsStringNull(newPayer.AccountNumber)},
            {"LastName", Utils.AsStringNull(newPayer.LastName)},
            {"FirstName", Utils.AsStringNull(newPayer.FirstName)},
            {"FullName", Utils.AsStringNull(newPayer.FullName)},
            {"AmountDue", Utils.AsStringNull(newPayer.AmountDue)},
            {"UnitAddress", Utils.AsStringNull(newPayer.UnitAddress)},
            {"UnitCity", Utils.AsStringNull(newPayer.UnitCity)},
            {"UnitState", Utils.AsStringNull(newPayer.UnitState)},
            {"UnitZip", Utils.AsStringNull(newPayer.UnitZip)},
            {"UnitCountry", Utils.AsStringNull(newPayer.UnitCountry)},
            {"MailingAddress", Utils.AsStringNull(newPayer.MailingAddress)},
            {"MailingCity", Utils.AsStringNull(newPayer.MailingCity)},
            {"MailingState", Utils.AsStringNull(newPayer.MailingState)},
            {"MailingZip", Utils.AsStringNull(newPayer.MailingZip)},
            {"MailingCountry", Utils.AsStringNull(newPayer.MailingCountry)},
            {"Email", Utils.AsStringNull(newPayer.Email)},
            {"LockboxName", Utils.AsStringNull(newPayer.LockboxName)},
            {"HoldIndicator", Utils.AsStringNull(newPayer.HoldIndicator)},
         };
         // Returns the stored payer inside the item wrapper.
         return PostItemResult<Payer>(path, parameters.ListUrlEncoded());
      }

      /// <summary>
      /// Async Add a new payer to the session requested bank and division
      /// </summary>
      /// <param name="newPayer"></param>
      /// <returns>Task&lt;ResourceItemResult&lt;Payer&gt;&gt;</returns>
      public async Task<ResourceItemResult<Payer>> AddAsync(NewPayer newPayer)
      {
         // Same /upsert path as Add.
         string path = "/upsert";
         // Must list the same twenty keys with the same spellings as Add.
         var parameters = new HttpParamCollection
         {
            {"CompanyID", Utils.AsStringNull(newPayer.CompanyID)},
            {"AssociationID", Utils.AsStringNull(newPayer.AssociationID)},
            {"AccountNumber", Utils.AsStringNull(newPayer.AccountNumber)},
            {"LastName", Utils.AsStringNull(newPayer.LastName)},
            {"FirstName", Utils.AsStringNull(newPayer.FirstName)},
            {"FullName", Utils.AsStringNull(newPayer.FullName)},
            {"AmountDue", Utils.AsStringNull(newPayer.AmountDue)},
            {"UnitAddress", Utils.AsStringNull(newPayer.UnitAddress)},
            {"UnitCity", Utils.AsStringNull(newPayer.UnitCity)},
            {"UnitState", Utils.AsStringNull(newPayer.UnitState)},
            {"UnitZip", Utils.AsStringNull(newPayer.UnitZip)},
            {"UnitCountry", Utils.AsStringNull(newPayer.UnitCountry)},
            {"MailingAddress", Utils.AsStringNull(newPayer.MailingAddress)},
            {"MailingCity", Utils.AsStringNull(newPayer.MailingCity)},
            {"MailingState", Utils.AsStringNull(newPayer.MailingState)},
            {"MailingZip", Utils.AsStringNull(newPayer.MailingZip)},
            {"MailingCountry", Utils.AsStringNull(newPayer.MailingCountry)},
            {"Email", Utils.AsStringNull(newPayer.Email)},
            {"LockboxName", Utils.AsStringNull(newPayer.LockboxName)},
            {"HoldIndicator", Utils.AsStringNull(newPayer.HoldIndicator)},
         };
         // Awaits the same encoded post Add sends.
         return await PostItemResultAsync<Payer>(path, parameters.ListUrlEncoded());
      } // AddAsync
   } // PayerResource
} // TALBERO.DataVault.Sdk
