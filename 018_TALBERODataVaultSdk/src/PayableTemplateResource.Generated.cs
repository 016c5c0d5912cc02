/*
 * Wraps the remote payable template endpoints in synchronous and asynchronous calls. Each call
 * builds a sub-path and, where needed, a form of named string parameters, then hands both to the
 * inherited Get or Post helpers, which return list or item result wrappers. List, Get and Delete
 * need only a path. Find and Add turn caller values into an HttpParamCollection and post it
 * URL-encoded. Update is the only method that chains calls: it loads the stored template through
 * Get, stops with that result or a not-found error if the lookup fails or finds nothing, and only
 * then posts the new values. Each async method repeats its sync twin's path and keys, so every
 * pair must be changed together.
 */
using System;
using System.Linq;
using System.Threading.Tasks;
using TALBERO.DataVault.Sdk;

namespace TALBERO.DataVault.Sdk
{
   /// <summary>
   /// The class declares no instance fields, so everything a call needs comes from its arguments
   /// and from what the base Resource holds.
   /// </summary>
   public class PayableTemplateResource : Resource
   {
      /// <summary>
      /// Handed to the base constructor together with the config. Every method below passes only a
      /// short sub-path such as "/list", so this constant is the one place in the class that names
      /// the payable template endpoint.
      /// </summary>
      public const string API_BASE_ACTION = "payabletemplate";

      /// <summary>
      /// Has no setup of its own: the config and base action go straight to Resource, so the object
      /// is ready for calls as soon as it is constructed.
      /// </summary>
      public PayableTemplateResource(ApiTaskConfig apiTaskConfig) : base(apiTaskConfig, API_BASE_ACTION)
      {
      }

      /// <summary>
      /// Get the payable template list for the account identified by the session token.
      /// </summary>
      /// <returns>ResourceListResult&lt;PayableTemplate&gt;</returns>
      public ResourceListResult<PayableTemplate> List()
      {
         // Takes no arguments, so nothing in this call narrows the list beyond what the config and
         // session already carry.
         string path = "/list";
         // Uses the GET list helper; ListAsync below uses the same path and must stay in step with
         // it.
         return GetListResult<PayableTemplate>(path);
      }

      /// <summary>
      /// Async Get the payable template list for the account identified by the session token.
      /// </summary>
      /// <returns>Task&lt;ResourceListResult&lt;PayableTemplate&gt;&gt;</returns>
      public async Task<ResourceListResult<PayableTemplate>> ListAsync()
      {
         // Same sub-path as List; only the helper differs.
         string path = "/list";
         // Awaits the async list helper, so the caller's thread is not held while the request
         // runs.
         return await GetListResultAsync<PayableTemplate>(path);
      } // ListAsync

      /// <summary>
      /// Get the payable template identified by the id.
      /// </summary>
      /// <returns>ResourceItemResult&lt;PayableTemplate&gt;</returns>
      public ResourceItemResult<PayableTemplate> Get(Guid id)
      {
         // The Guid is turned into text with Utils.AsString and appended after "/id/", so the id
         // travels in the path rather than in a form body. Update calls this method to load the
         // stored template before changing it.
         string path = string.Concat("/id/", Utils.AsString(id));
         // Update reads HasError, HasException and Data from the wrapper this returns, so any
         // change to this call also changes how Update decides whether to proceed.
         return GetItemResult<PayableTemplate>(path);
      }

      /// <summary>
      /// Async Get the payable template identified by the id.
      /// </summary>
      /// <returns>Task&lt;ResourceItemResult&lt;PayableTemplate&gt;&gt;</returns>
      public async Task<ResourceItemResult<PayableTemplate>> GetAsync(Guid id)
      {
         // Builds the same /id/ path as Get; UpdateAsync depends on it in the same way Update
         // depends on Get.
         string path = string.Concat("/id/", Utils.AsString(id));
         // Awaits the async item helper and returns its wrapper unchanged.
         return await GetItemResultAsync<PayableTemplate>(path);
      } // GetAsync

      /// <summary>
      /// Delete the payable template for the account identified by the session token.
      /// </summary>
      /// <param name="id">id of the payable template to delete</param>
      /// <returns>ResourceItemResult&lt;OperationResult&gt;</returns>
      public ResourceItemResult<OperationResult> Delete(Guid id)
      {
         // Keyed by id in the path, like Get, and sends no form parameters.
         string path = string.Concat("/delete/", Utils.AsString(id));
         // Goes through the GET item helper rather than a POST helper, and expects an
         // OperationResult back instead of the deleted template.
         return GetItemResult<OperationResult>(path);
      }

      /// <summary>
      /// Async Delete the payable template for the account identified by the session token.
      /// </summary>
      /// <param name="id">id of the payable template to delete</param>
      /// <returns>Task&lt;ResourceItemResult&lt;OperationResult&gt;&gt;</returns>
      public async Task<ResourceItemResult<OperationResult>> DeleteAsync(Guid id)
      {
         // Same path as Delete; the two must be changed together.
         string path = string.Concat("/delete/", Utils.AsString(id));
         // Awaits the same kind of GET item call as Delete, typed to OperationResult.
         return await GetItemResultAsync<OperationResult>(path);
      } // DeleteAsync

      /// <summary>
      /// Find payable templates for the account identified by the session token.
      /// </summary>
      /// <param name="lastUsedDate">lastUsedDate is optional</param>
      /// <param name="lastUsedEndDate">lastUsedEndDate is optional</param>
      /// <param name="channel">channel is optional</param>
      /// <param name="foreignAccountName">foreignAccountName is optional</param>
      /// <param name="accountReference">accountReference is optional</param>
      /// <param name="foreignAccountReference">foreignAccountReference is optional</param>
      /// <param name="accountNumber">accountNumber is optional</param>
      /// <param name="amount">amount is optional</param>
      /// <returns>ResourceListResult&lt;PayableTemplate&gt;</returns>
      public ResourceListResult<PayableTemplate> Find(DateTime? lastUsedDate=null, DateTime? lastUsedEndDate=null, string channel=null, string foreignAccountName=null, string accountReference=null, string foreignAccountReference=null, decimal? accountNumber=null, decimal? amount=null)
      {
         // All eight filters are optional, but the collection below always lists every key,
         // including those whose argument was left null.
         string path = "/find";
         // Each value is converted with Utils.AsString, whereas Add and Update use
         // Utils.AsStringNull. Check how each helper renders a missing value before swapping one
         // for the other.
         var parameters = new HttpParamCollection
         {
            {"lastUsedDate", Utils.AsString(lastUsedDate)},
            {"lastUsedEndDate", Utils.AsString(lastUsedEndDate)},
            {"channel", Utils.AsString(channel)},
            {"foreignAccountName", Utils.AsString(foreignAccountName)},
            {"accountReference", Utils.AsString(accountReference)},
            {"foreignAccountReference", Utils.AsString(foreignAccountReference)},
            {"accountNumber", Utils.AsString(accountNumber)},
            {"amount", Utils.AsString(amount)},
         };
         // The filters travel as a URL-encoded body posted to /find, not as a query string on a
         // GET.
         return PostListResult<PayableTemplate>(path, parameters.ListUrlEncoded());
      }

      /// <summary>
      /// Async Find payable templates for the account identified by the session token.
      /// </summary>
      /// <param name="lastUsedDate">lastUsedDate is optional</param>
      /// <param name="lastUsedEndDate">lastUsedEndDate is optional</param>
      /// <param name="channel">channel is optional</param>
      /// <param name="foreignAccountName">foreignAccountName is optional</param>
      /// <param name="accountReference">accountReference is optional</param>
      /// <param name="foreignAccountReference">foreignAccountReference is optional</param>
      /// <param name="accountNumber">accountNumber is optional</param>
      /// <param name="amount">amount is optional</param>
      /// <returns>Task&lt;ResourceListResult&lt;PayableTemplate&gt;&gt;</returns>
      public async Task<ResourceListResult<PayableTemplate>> FindAsync(DateTime? lastUsedDate=null, DateTime? lastUsedEndDate=null, string channel=null, string foreignAccountName=null, string accountReference=null, string foreignAccountReference=null, decimal? accountNumber=null, decimal? amount=null)
      {
         // Mirrors Find exactly; a new filter must be added to both methods with the same key
         // spelling.
         string path = "/find";
         // Uses the same Utils.AsString conversion as Find, so null filters are handled the same
         // way in both.
         var parameters = new HttpParamCollection
         {
            {"lastUsedDate", Utils.AsString(lastUsedDate)},
            {"lastUsedEndDate", Utils.AsString(lastUsedEndDate)},
            {"channel", Utils.AsString(channel)},
            {"foreignAccountName", Utils.AsString(foreignAccountName)},
            {"accountReference", Utils.AsString(accountReference)},
            {"foreignAccountReference", Utils.AsString(foreignAccountReference)},
            {"accountNumber", Utils.AsString(accountNumber)},
            {"amount", Utils.AsString(amount)},
         };
         // Posts the same encoded body as Find through the async list helper.
         return await PostListResultAsync<PayableTemplate>(path, parameters.ListUrlEncoded());
      } // FindAsync

      /// <summary>
      /// Add a new payable template to the session requested bank and division
      /// </summary>
      /// <param name="newTemplate"></param>
      /// <returns>ResourceItemResult&lt;PayableTemplate&gt;</returns>
      public ResourceItemResult<PayableTemplate> Add(NewPayableTemplate newTemplate)
      {
         // Creates a new template. Unlike Update, it sends no PayableTemplateID and does not read
         // any stored record first.
         string path = "/add";
         // Keys are sent exactly as written, including the lower-case defaultAmount,
         // defaultAmountCurrency and defaultTransactionDesc, so renaming a key changes what the
         // server receives. ForeignAccountNumber is always included here, whereas Update adds it
         // only under a condition. A null newTemplate throws NullReferenceException at the first
         // property read, before any request is made.
         var parameters = new HttpParamCollection
         {
            {"AccountNumber", Utils.AsStringNull(newTemplate.AccountNumber)},
            {"AccountType", Utils.AsStringNull(newTemplate.AccountType)},
            {"defaultAmount", Utils.AsStringNull(newTemplate.DefaultAmount)},
            {"defaultAmountCurrency", Utils.AsStringNull(newTemplate.DefaultAmountCurrency)},
            {"PayableChannel", Utils.AsStringNull(newTemplate.PayableChannel)},
            {"PayableTransactionType", Utils.AsStringNull(newTemplate.PayableTransactionType)},
            {"ForeignAccountEntityType", Utils.AsStringNull(newTemplate.ForeignAccountEntityType)},
            {"ForeignAccountName", Utils.AsStringNull(newTemplate.ForeignAccountName)},
            {"ForeignAccountNumber", Utils.AsStringNull(newTemplate.ForeignAccountNumber)},
            {"ForeignAccountType", Utils.AsStringNull(newTemplate.ForeignAccountType)},
            {"ForeignAccountAddress1", Utils.AsStringNull(newTemplate.ForeignAccountAddress1)},
            {"ForeignAccountAddress2", Utils.AsStringNull(newTemplate.ForeignAccountAddress2)},
            {"ForeignAccountAddress3", Utils.AsStringNull(newTemplate.ForeignAccountAddress3)},
            {"ForeignBankName", Utils.AsStringNull(newTemplate.ForeignBankName)},
            {"ForeignBankRoutingNumber", Utils.AsStringNull(newTemplate.ForeignBankRoutingNumber)},
            {"ForeignBankAddress1", Utils.AsStringNull(newTemplate.ForeignBankAddress1)},
            {"ForeignBankAddress2", Utils.AsStringNull(newTemplate.ForeignBankAddress2)},
            {"ForeignBankAddress3", Utils.AsStringNull(newTemplate.ForeignBankAddress3)},
            {"AchCompanyID", Utils.AsStringNull(newTemplate.AchCompanyID)},
            {"AchSecCode", Utils.AsStringNull(newTemplate.AchSecCode)},
            {"AccountReference", Utils.AsStringNull(newTemplate.AccountReference)},
            {"ForeignAccountReference", Utils.AsStringNull(newTemplate.ForeignAccountReference)},
            {"defaultTransactionDesc", Utils.AsStringNull(newTemplate.DefaultTransactionDesc)},
            {"IntermediaryBankName", Utils.AsStringNull(newTemplate.IntermediaryBankName)},
            {"IntermediaryBankRoutingNumber", Utils.AsStringNull(newTemplate.IntermediaryBankRoutingNumber)},
            {"IntermediaryBankAddress1", Utils.AsStringNull(newTemplate.IntermediaryBankAddress1)},
            {"IntermediaryBankAddress2", Utils.AsStringNull(newTemplate.IntermediaryBankAddress2)},
            {"IntermediaryBankAddress3", Utils.AsStringNull(newTemplate.IntermediaryBankAddress3)},
            {"PayeeNumber", Utils.AsStringNull(newTemplate.PayeeNumber)},
         };
         // Posts the encoded form and returns the created template inside the item wrapper.
         return PostItemResult<PayableTemplate>(path, parameters.ListUrlEncoded());
      }

      /// <summary>
      /// Async Add a new payable template to the session requested bank and division
      /// </summary>
      /// <param name="newTemplate"></param>
      /// <returns>Task&lt;ResourceItemResult&lt;PayableTemplate&gt;&gt;</returns>
      public async Task<ResourceItemResult<PayableTemplate>> AddAsync(NewPayableTemplate newTemplate)
      {
         // Same sub-path as Add; the two key lists must be kept identical.
         string path = "/add";
         // Repeats Add's twenty-nine keys and Utils.AsStringNull conversions one for one, with the
         // same null-argument behaviour.
         var parameters = new HttpParamCollection
         {
            {"AccountNumber", Utils.AsStringNull(newTemplate.AccountNumber)},
            {"AccountType", Utils.AsStringNull(newTemplate.AccountType)},
            {"defaultAmount", Utils.AsStringNull(newTemplate.DefaultAmount)},
            {"defaultAmountCurrency", Utils.AsStringNull(newTemplate.DefaultAmountCurrency)},
            {"PayableChannel", Utils.AsStringNull(newTemplate.PayableChannel)},
            {"PayableTransactionType", Utils.AsStringNull(newTemplate.PayableTransactionType)},
            {"ForeignAccountEntityType", Utils.AsStringNull(newTemplate.ForeignAccountEntityType)},
            {"ForeignAccountName", Utils.AsStringNull(newTemplate.ForeignAccountName)},
            {"ForeignAccountNumber", Utils.AsStringNull(newTemplate.ForeignAccountNumber)},
            {"ForeignAccountType", Utils.AsStringNull(newTemplate.ForeignAccountType)},
            {"ForeignAccountAddress1", Utils.AsStringNull(newTemplate.ForeignAccountAddress1)},
            {"ForeignAccountAddress2", Utils.AsStringNull(newTemplate.ForeignAccountAddress2)},
            {"ForeignAccountAddress3", Utils.AsStringNull(newTemplate.ForeignAccountAddress3)},
            {"ForeignBankName", Utils.AsStringNull(newTemplate.ForeignBankName)},
            {"ForeignBankRoutingNumber", Utils.AsStringNull(newTemplate.ForeignBankRoutingNumber)},
            {"ForeignBankAddress1", Utils.AsStringNull(newTemplate.ForeignBankAddress1)},
            {"ForeignBankAddress2", Utils.AsStringNull(newTemplate.ForeignBankAddress2)},
            {"ForeignBankAddress3", Utils.AsStringNull(newTemplate.ForeignBankAddress3)},
            {"AchCompanyID", Utils.AsStringNull(newTemplate.AchCompanyID)},
            {"AchSecCode", Utils.AsStringNull(newTemplate.AchSecCode)},
            {"AccountReference", Utils.AsStringNull(newTemplate.AccountReference)},
            {"ForeignAccountReference", Utils.AsStringNull(newTemplate.ForeignAccountReference)},
            {"defaultTransactionDesc", Utils.AsStringNull(newTemplate.DefaultTransactionDesc)},
            {"IntermediaryBankName", Utils.AsStringNull(newTemplate.IntermediaryBankName)},
            {"IntermediaryBankRoutingNumber", Utils.AsStringNull(newTemplate.IntermediaryBankRoutingNumber)},
            {"IntermediaryBankAddress1", Utils.AsStringNull(newTemplate.IntermediaryBankAddress1)},
            {"IntermediaryBankAddress2", Utils.AsStringNull(newTemplate.IntermediaryBankAddress2)},
            {"IntermediaryBankAddress3", Utils.AsStringNull(newTemplate.IntermediaryBankAddress3)},
            {"PayeeNumber", Utils.AsStringNull(newTemplate.PayeeNumber)},
         };
         // Awaits the async POST helper with the same encoded form Add sends.
         return await PostItemResultAsync<PayableTemplate>(path, parameters.ListUrlEncoded());
      } // AddAsync

      /// <summary>
      /// Update payable template in the session requested bank and division
      /// </summary>
      /// <param name="modifiedTemplate"></param>
      /// <returns>ResourceItemResult&lt;PayableTemplate&gt;</returns>
      public ResourceItemResult<PayableTemplate> Update(UpdatePayableTemplate modifiedTemplate)
      {
         // Update makes two requests in order: a Get of the current template, then the post to
         // this path.
         string path = "/update";

         // The stored template has to be fetched first because its MaskedForeignAccountNumber
         // decides, further down, whether the caller's ForeignAccountNumber is sent. A null
         // modifiedTemplate throws NullReferenceException here, before any request.
         var templateResult = Get(modifiedTemplate.PayableTemplateID);

         // A failed lookup is returned as it is, so the caller sees the Get's error or exception
         // as the Update result and no update request is sent.
         if (templateResult.HasError || templateResult.HasException)
            return templateResult;

         // A lookup with no error flags but null Data is reported as a plain failure with the
         // message Payable Template Not Found. HasException is false because nothing was thrown.
         if (templateResult.Data == null)
            return new ResourceItemResult<PayableTemplate> { Succeeded = false, HasError = true, HasData = false, HasException = false, Error = new Error { ErrorMessage = "Payable Template Not Found" } };

         // Built with separate Add calls instead of an initializer so that ForeignAccountNumber
         // can be appended conditionally after the fixed keys.
         var parameters = new HttpParamCollection();
         // The id is sent in the form body; unlike Get and Delete, the update path carries no id.
         parameters.Add("PayableTemplateID", Utils.AsStringNull(modifiedTemplate.PayableTemplateID));
         // From here down, the keys and their spellings match Add's list, except that
         // ForeignAccountNumber is held back for the check below.
         parameters.Add("AccountNumber", Utils.AsStringNull(modifiedTemplate.AccountNumber));
         parameters.Add("AccountType", Utils.AsStringNull(modifiedTemplate.AccountType));
         parameters.Add("defaultAmount", Utils.AsStringNull(modifiedTemplate.DefaultAmount));
         parameters.Add("defaultAmountCurrency", Utils.AsStringNull(modifiedTemplate.DefaultAmountCurrency));
         parameters.Add("PayableChannel", Utils.AsStringNull(modifiedTemplate.PayableChannel));
         parameters.Add("PayableTransactionType", Utils.AsStringNull(modifiedTemplate.PayableTransactionType));
         parameters.Add("ForeignAccountEntityType", Utils.AsStringNull(modifiedTemplate.ForeignAccountEntityType));
         parameters.Add("ForeignAccountName", Utils.AsStringNull(modifiedTemplate.ForeignAccountName));
         parameters.Add("ForeignAccountType", Utils.AsStringNull(modifiedTemplate.ForeignAccountType));
         parameters.Add("ForeignAccountAddress1", Utils.AsStringNull(modifiedTemplate.ForeignAccountAddress1));
         parameters.Add("ForeignAccountAddress2", Utils.AsStringNull(modifiedTemplate.ForeignAccountAddress2));
         parameters.Add("ForeignAccountAddress3", Utils.AsStringNull(modifiedTemplate.ForeignAccountAddress3));
         parameters.Add("ForeignBankName", Utils.AsStringNull(modifiedTemplate.ForeignBankName));
         parameters.Add("ForeignBankRoutingNumber", Utils.AsStringNull(modifiedTemplate.ForeignBankRoutingNumber));
         parameters.Add("ForeignBankAddress1", Utils.AsStringNull(modifiedTemplate.ForeignBankAddress1));
         parameters.Add("ForeignBankAddress2", Utils.AsStringNull(modifiedTemplate.ForeignBankAddress2));
         parameters.Add("ForeignBankAddress3", Utils.AsStringNull(modifiedTemplate.ForeignBankAddress3));
         parameters.Add("AchCompanyID", Utils.AsStringNull(modifiedTemplate.AchCompanyID));
         parameters.Add("AchSecCode", Utils.AsStringNull(modifiedTemplate.AchSecCode));
         parameters.Add("AccountReference", Utils.AsStringNull(modifiedTemplate.AccountReference));
         parameters.Add("ForeignAccountReference", Utils.AsStringNull(modifiedTemplate.ForeignAccountReference));
         parameters.Add("defaultTransactionDesc", Utils.AsStringNull(modifiedTemplate.DefaultTransactionDesc));
         parameters.Add("IntermediaryBankName", Utils.AsStringNull(modifiedTemplate.IntermediaryBankName));
         parameters.Add("IntermediaryBankRoutingNumber", Utils.AsStringNull(modifiedTemplate.IntermediaryBankRoutingNumber));
         parameters.Add("IntermediaryBankAddress1", Utils.AsStringNull(modifiedTemplate.IntermediaryBankAddress1));
         parameters.Add("IntermediaryBankAddress2", Utils.AsStringNull(modifiedTemplate.IntermediaryBankAddress2));
         parameters.Add("IntermediaryBankAddress3", Utils.AsStringNull(modifiedTemplate.IntermediaryBankAddress3));
         parameters.Add("PayeeNumber", Utils.AsStringNull(modifiedTemplate.PayeeNumber));
         
         // Read from the server's copy loaded above, not from the caller's object.
         var maskedforeignAccountNumber = templateResult.Data.MaskedForeignAccountNumber;
         // ForeignAccountNumber is sent only when the caller gave a non-blank value that differs
         // from the stored masked one. For example, if Get returned masked value M and the caller
         // passes M back unchanged, or passes null, an empty string or only spaces, the key is
         // left out of the form; passing any other value V adds ForeignAccountNumber=V.
         if (!string.IsNullOrWhiteSpace(modifiedTemplate.ForeignAccountNumber) && modifiedTemplate.ForeignAccountNumber != maskedforeignAccountNumber)
         {
            parameters.Add("ForeignAccountNumber", Utils.AsStringNull(modifiedTemplate.ForeignAccountNumber));
         }
         
         // The result of this post replaces the earlier Get result as the method's return value.
         return PostItemResult<PayableTemplate>(path, parameters.ListUrlEncoded());
      }

      /// <summary>
      /// Async Update payable template in the session requested bank and division
      /// </summary>
      /// <param name="modifiedTemplate"></param>
      /// <returns>Task&lt;ResourceItemResult&lt;PayableTemplate&gt;&gt;</returns>
      public async Task<ResourceItemResult<PayableTemplate>> UpdateAsync(UpdatePayableTemplate modifiedTemplate)
      {
         // Follows Update step for step, awaiting each request; any change to Update's rules must
         // be repeated here.
         string path = "/update";

         // Awaits the lookup before building the form, because the masked number from this result
         // is needed below.
         var templateResult = await GetAsync(modifiedTemplate.PayableTemplateID);

         // Returns the failed lookup as the update result without sending an update, as Update
         // does.
         if (templateResult.HasError || templateResult.HasException)
            return templateResult;

         // Builds the same not-found failure as Update when the lookup returns no data.
         if (templateResult.Data == null)
            return new ResourceItemResult<PayableTemplate> { Succeeded = false, HasError = true, HasData = false, HasException = false, Error = new Error { ErrorMessage = "Payable Template Not Found" } };

         // Uses separate Add calls for the same reason as in Update: the foreign account number is
         // appended last, and only conditionally.
         var parameters = new HttpParamCollection();
         // The id goes in the form body, and the key list that follows matches Update's.
         parameters.Add("PayableTemplateID", Utils.AsStringNull(modifiedTemplate.PayableTemplateID));
         parameters.Add("AccountNumber", Utils.AsStringNull(modifiedTemplate.AccountNumber));
         parameters.Add("AccountType", Utils.AsStringNull(modifiedTemplate.AccountType));
         parameters.Add("defaultAmount", Utils.AsStringNull(modifiedTemplate.DefaultAmount));
         parameters.Add("defaultAmountCurrency", Utils.AsStringNull(modifiedTemplate.DefaultAmountCurrency));
         parameters.Add("PayableChannel", Utils.AsStringNull(modifiedTemplate.PayableChannel));
         parameters.Add("PayableTransactionType", Utils.AsStringNull(modifiedTemplate.PayableTransactionType));
         parameters.Add("ForeignAccountEntityType", Utils.AsStringNull(modifiedTemplate.ForeignAccountEntityType));
         parameters.Add("ForeignAccountName", Utils.AsStringNull(modifiedTemplate.ForeignAccountName));
         parameters.Add("ForeignAccountType", Utils.AsStringNull(modifiedTemplate.ForeignAccountType));
         parameters.Add("ForeignAccountAddress1", Utils.AsStringNull(modifiedTemplate.ForeignAccountAddress1));
         parameters.Add("ForeignAccountAddress2", Utils.AsStringNull(modifiedTemplate.ForeignAccountAddress2));
         parameters.Add("ForeignAccountAddress3", Utils.AsStringNull(modifiedTemplate.ForeignAccountAddress3));
         parameters.Add("ForeignBankName", Utils.AsStringNull(modifiedTemplate.ForeignBankName));
         parameters.Add("ForeignBankRoutingNumber", Utils.AsStringNull(modifiedTemplate.ForeignBankRoutingNumber));
         parameters.Add("ForeignBankAddress1", Utils.AsStringNull(modifiedTemplate.ForeignBankAddress1));
         parameters.Add("ForeignBankAddress2", Utils.AsStringNull(modifiedTemplate.ForeignBankAddress2));
         parameters.Add("ForeignBankAddress3", Utils.AsStringNull(modifiedTemplate.ForeignBankAddress3));
         parameters.Add("AchCompanyID", Utils.AsStringNull(modifiedTemplate.AchCompanyID));
         parameters.Add("AchSecCode", Utils.AsStringNull(modifiedTemplate.AchSecCode));
         parameters.Add("AccountReference", Utils.AsStringNull(modifiedTemplate.AccountReference));
         parameters.Add("ForeignAccountReference", Utils.AsStringNull(modifiedTemplate.ForeignAccountReference));
         parameters.Add("defaultTransactionDesc", Utils.AsStringNull(modifiedTemplate.DefaultTransactionDesc));
         parameters.Add("IntermediaryBankName", Utils.AsStringNull(modifiedTemplate.IntermediaryBankName));
         parameters.Add("IntermediaryBankRoutingNumber", Utils.AsStringNull(modifiedTemplate.IntermediaryBankRoutingNumber));
         parameters.Add("IntermediaryBankAddress1", Utils.AsStringNull(modifiedTemplate.IntermediaryBankAddress1));
         parameters.Add("IntermediaryBankAddress2", Utils.AsStringNull(modifiedTemplate.IntermediaryBankAddress2));
         parameters.Add("IntermediaryBankAddress3", Utils.AsStringNull(modifiedTemplate.IntermediaryBankAddress3));
         parameters.Add("PayeeNumber", Utils.AsStringNull(modifiedTemplate.PayeeNumber));

         // The masked number comes from the awaited lookup above.
         var maskedforeignAccountNumber = templateResult.Data.MaskedForeignAccountNumber;
         // Same rule as in Update: a blank value, or one equal to the stored mask, leaves the key
         // out of the form.
         if (!string.IsNullOrWhiteSpace(modifiedTemplate.ForeignAccountNumber) && modifiedTemplate.ForeignAccountNumber != maskedforeignAccountNumber)
         {
            parameters.Add("ForeignAccountNumber", Utils.AsStringNull(modifiedTemplate.ForeignAccountNumber));
         }

         // Awaits the post; its wrapper becomes the method's result.
         return await PostItemResultAsync<PayableTemplate>(path, parameters.ListUrlEncoded());
      } // UpdateAsync
   } // PayableTemplateResource
} // TALBERO.DataVault.Sdk
