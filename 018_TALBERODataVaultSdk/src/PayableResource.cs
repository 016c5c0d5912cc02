/*
 * Wraps the payable endpoints of a remote API. Each public method turns its arguments into a
 * relative action string, such as "/id/42" or "/add". For writes it also builds a URL-encoded form
 * body. It hands both to a request helper inherited from Resource and returns that helper's typed
 * item or list result. The constructor passes the fixed action name "payable" to the base class.
 * No other member of the class keeps state, so each call builds its own parameters. Every
 * operation has a synchronous method and an async twin whose bodies are copies, so any change to a
 * key, field or path must be made in both.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// For performing payable resource
    /// </summary>
    public class PayableResource : Resource
    {
        /// <summary>
        /// Payable base API action
        /// </summary>
        public const string API_BASE_ACTION = "payable";

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="apiTaskConfig">API task configuration</param>
        public PayableResource(ApiTaskConfig apiTaskConfig) : base(apiTaskConfig, API_BASE_ACTION)
        {

        }

        /// <summary>
        /// Get payable by id.
        /// </summary>
        public ResourceItemResult<PayableTransaction> Get(long id)
        {
            // The id is turned into text with Utils.AsString and appended to the path, so id 42
            // gives the action "/id/42". No form parameters are built, which is why the second
            // argument to the item helper is null.
            string apiAction = "/id/" + Utils.AsString(id);
            // The inherited helper's result is returned unchanged; this method adds no checks on
            // the reply.
            return GetItemResult<PayableTransaction>(apiAction, null);
        }

        /// <summary>
        /// Async twin of Get: it builds the same "/id/{id}" action and awaits the inherited async
        /// item helper, so the path format must stay identical in both methods.
        /// </summary>
        public async System.Threading.Tasks.Task<ResourceItemResult<PayableTransaction>> GetAsync(long id)
        {
            // Same path building as in Get; a change to the segment here must be copied there.
            var apiAction = "/id/" + Utils.AsString(id);
            return await GetItemResultAsync<PayableTransaction>(apiAction, null);
        }

        /// <summary>
        /// Cancel payable by id.
        /// </summary>
        public ResourceItemResult<PayableTransaction> Cancel(long id)
        {
            // Cancel uses the same item-fetch helper as Get rather than a post helper, and only
            // the path segment differs. For id 7 the action is "/cancel/7", and nothing goes in a
            // body.
            string apiAction = "/cancel/" + Utils.AsString(id);
            return GetItemResult<PayableTransaction>(apiAction, null);
        }

        /// <summary>
        /// Async twin of Cancel; keep its "/cancel/" segment in step with the synchronous method.
        /// </summary>
        public async System.Threading.Tasks.Task<ResourceItemResult<PayableTransaction>> CancelAsync(long id)
        {
            var apiAction = "/cancel/" + Utils.AsString(id);
            return await GetItemResultAsync<PayableTransaction>(apiAction, null);
        }

        /// <param name="rsaUsername">RSA username</param>
        /// <param name="rsaTokenCode">RSA Key</param>
        /// <param name="payableTransactionList">List of payable transaction id</param>
        /// <returns>List of transaction settlement result</returns>
        public ResourceListResult<PayableTransactionSettlementResult> Settle(string rsaUsername, string rsaTokenCode, List<long> payableTransactionList)
        {
            // Unlike Add and Find, Settle sends camelCase keys. All the ids go as one joined
            // string rather than one parameter per id.
            string apiAction = "/settle";
            // The collection is a local created on every call, so concurrent calls on one
            // PayableResource do not share parameter state.
            HttpParamCollection param = new HttpParamCollection();
            param.Add("rsaUsername", Utils.AsString(rsaUsername));
            param.Add("rsaTokenCode", Utils.AsString(rsaTokenCode));
            // The ids are turned to text and joined with commas: 12, 34 and 56 become "12,34,56",
            // and a single id gives just that id. An empty list gives an empty string, which is
            // still sent. A null list fails here, because LINQ's Select throws
            // ArgumentNullException on a null source before any request is made.
            param.Add("commaSeparatedPayableTransactionList", Utils.AsString(string.Join(",", payableTransactionList.Select(t => t.ToString()).ToArray())));
            // The collection is encoded into one form body and posted. The reply is read as a list
            // of settlement results rather than a single item.
            return PostListResult<PayableTransactionSettlementResult>(apiAction, param.ListUrlEncoded());
        }

        /// <summary>
        /// Async twin of Settle, with the same three keys and the same comma joining, so it behaves
        /// the same on null and empty id lists.
        /// </summary>
        public async System.Threading.Tasks.Task<ResourceListResult<PayableTransactionSettlementResult>> SettleAsync(string rsaUsername, string rsaTokenCode, List<long> payableTransactionList)
        {
            var apiAction = "/settle";
            HttpParamCollection param = new HttpParamCollection();
            param.Add("rsaUsername", Utils.AsString(rsaUsername));
            param.Add("rsaTokenCode", Utils.AsString(rsaTokenCode));
            param.Add("commaSeparatedPayableTransactionList", Utils.AsString(string.Join(",", payableTransactionList.Select(t => t.ToString()).ToArray())));
            return await PostListResultAsync<PayableTransactionSettlementResult>(apiAction, param.ListUrlEncoded());
        }

        /// <summary>
        /// Add payable
        /// </summary>
        public ResourceItemResult<PayableTransaction> Add(NewPayableTransaction newTransaction)
        {
            // Add sends every listed field of NewPayableTransaction as its own form key, spelled
            // exactly like the property. Values go through Utils.AsStringNull, while Settle and
            // Find use Utils.AsString. These are separate helpers, so swapping one for the other
            // can change what is sent for unset values.
            string apiAction = "/add";
            HttpParamCollection param = new HttpParamCollection();
            // This is the first member read on newTransaction, so a null argument throws
            // NullReferenceException here, before any request leaves. PayableTokenID is the one
            // key Add sends that Token never sends.
            param.Add("PayableTokenID", Utils.AsStringNull(newTransaction.PayableTokenID));
            param.Add("AccountNumber", Utils.AsStringNull(newTransaction.AccountNumber));
            param.Add("AccountType", Utils.AsStringNull(newTransaction.AccountType));
            // Amount and EffectiveDate go through the same AsStringNull helper as the text fields,
            // so number and date formatting is decided in Utils, not in this class.
            param.Add("Amount", Utils.AsStringNull(newTransaction.Amount));
            param.Add("AmountCurrency", Utils.AsStringNull(newTransaction.AmountCurrency));
            param.Add("EffectiveDate", Utils.AsStringNull(newTransaction.EffectiveDate));
            param.Add("OrNextAvailableDate", Utils.AsStringNull(newTransaction.OrNextAvailableDate));
            param.Add("PayableChannel", Utils.AsStringNull(newTransaction.PayableChannel));
            param.Add("PayableTransactionType", Utils.AsStringNull(newTransaction.PayableTransactionType));
            param.Add("ForeignAccountEntityType", Utils.AsStringNull(newTransaction.ForeignAccountEntityType));
            param.Add("ForeignAccountName", Utils.AsStringNull(newTransaction.ForeignAccountName));
            param.Add("ForeignAccountNumber", Utils.AsStringNull(newTransaction.ForeignAccountNumber));
            param.Add("ForeignAccountType", Utils.AsStringNull(newTransaction.ForeignAccountType));
            param.Add("ForeignAccountAddress1", Utils.AsStringNull(newTransaction.ForeignAccountAddress1));
            param.Add("ForeignAccountAddress2", Utils.AsStringNull(newTransaction.ForeignAccountAddress2));
            param.Add("ForeignAccountAddress3", Utils.AsStringNull(newTransaction.ForeignAccountAddress3));
            param.Add("ForeignBankName", Utils.AsStringNull(newTransaction.ForeignBankName));
            param.Add("ForeignBankRoutingNumber", Utils.AsStringNull(newTransaction.ForeignBankRoutingNumber));
            param.Add("ForeignBankAddress1", Utils.AsStringNull(newTransaction.ForeignBankAddress1));
            param.Add("ForeignBankAddress2", Utils.AsStringNull(newTransaction.ForeignBankAddress2));
            param.Add("ForeignBankAddress3", Utils.AsStringNull(newTransaction.ForeignBankAddress3));
            param.Add("AchCompanyID", Utils.AsStringNull(newTransaction.AchCompanyID));
            param.Add("AchSecCode", Utils.AsStringNull(newTransaction.AchSecCode));
            param.Add("AccountReference", Utils.AsStringNull(newTransaction.AccountReference));
            param.Add("ForeignAccountReference", Utils.AsStringNull(newTransaction.ForeignAccountReference));
            param.Add("TransactionInstruction", Utils.AsStringNull(newTransaction.TransactionInstruction));
            param.Add("TransactionDesc", Utils.AsStringNull(newTransaction.TransactionDesc));
            param.Add("TransactionReference", Utils.AsStringNull(newTransaction.TransactionReference));
            param.Add("BatchReference", Utils.AsStringNull(newTransaction.BatchReference));
            param.Add("IntermediaryBankName", Utils.AsStringNull(newTransaction.IntermediaryBankName));
            param.Add("IntermediaryBankRoutingNumber", Utils.AsStringNull(newTransaction.IntermediaryBankRoutingNumber));
            param.Add("IntermediaryBankAddress1", Utils.AsStringNull(newTransaction.IntermediaryBankAddress1));
            param.Add("IntermediaryBankAddress2", Utils.AsStringNull(newTransaction.IntermediaryBankAddress2));
            param.Add("IntermediaryBankAddress3", Utils.AsStringNull(newTransaction.IntermediaryBankAddress3));
            param.Add("PaymentNumber", Utils.AsStringNull(newTransaction.PaymentNumber));
            param.Add("PayeeNumber", Utils.AsStringNull(newTransaction.PayeeNumber));
            // All 36 keys go into one URL-encoded body posted with the "/add" action. The reply is
            // read as a single PayableTransaction item.
            return PostItemResult<PayableTransaction>(apiAction, param.ListUrlEncoded());
        }

        /// <summary>
        /// Async twin of Add. Its 36 key lines copy the synchronous list, so a new
        /// NewPayableTransaction field must be added to both, and to Token and TokenAsync if it
        /// belongs there too.
        /// </summary>
        public async System.Threading.Tasks.Task<ResourceItemResult<PayableTransaction>> AddAsync(NewPayableTransaction newTransaction)
        {
            // Same "/add" action as the synchronous Add and as both template variants.
            var apiAction = "/add";
            HttpParamCollection param = new HttpParamCollection();
            param.Add("PayableTokenID", Utils.AsStringNull(newTransaction.PayableTokenID));
            param.Add("AccountNumber", Utils.AsStringNull(newTransaction.AccountNumber));
            param.Add("AccountType", Utils.AsStringNull(newTransaction.AccountType));
            param.Add("Amount", Utils.AsStringNull(newTransaction.Amount));
            param.Add("AmountCurrency", Utils.AsStringNull(newTransaction.AmountCurrency));
            param.Add("EffectiveDate", Utils.AsStringNull(newTransaction.EffectiveDate));
            param.Add("OrNextAvailableDate", Utils.AsStringNull(newTransaction.OrNextAvailableDate));
            param.Add("PayableChannel", Utils.AsStringNull(newTransaction.PayableChannel));
            param.Add("PayableTransactionType", Utils.AsStringNull(newTransaction.PayableTransactionType));
            param.Add("ForeignAccountEntityType", Utils.AsStringNull(newTransaction.ForeignAccountEntityType));
            param.Add("ForeignAccountName", Utils.AsStringNull(newTransaction.ForeignAccountName));
            param.Add("ForeignAccountNumber", Utils.AsStringNull(newTransaction.ForeignAccountNumber));
            param.Add("ForeignAccountType", Utils.AsStringNull(newTransaction.ForeignAccountType));
            param.Add("ForeignAccountAddress1", Utils.AsStringNull(newTransaction.ForeignAccountAddress1));
            param.Add("ForeignAccountAddress2", Utils.AsStringNull(newTransaction.ForeignAccountAddress2));
            param.Add("ForeignAccountAddress3", Utils.AsStringNull(newTransaction.ForeignAccountAddress3));
            param.Add("ForeignBankName", Utils.AsStringNull(newTransaction.ForeignBankName));
            param.Add("ForeignBankRoutingNumber", Utils.AsStringNull(newTransaction.ForeignBankRoutingNumber));
            param.Add("ForeignBankAddress1", Utils.AsStringNull(newTransaction.ForeignBankAddress1));
            param.Add("ForeignBankAddress2", Utils.AsStringNull(newTransaction.ForeignBankAddress2));
            param.Add("ForeignBankAddress3", Utils.AsStringNull(newTransaction.ForeignBankAddress3));
            param.Add("AchCompanyID", Utils.AsStringNull(newTransaction.AchCompanyID));
            param.Add("AchSecCode", Utils.AsStringNull(newTransaction.AchSecCode));
            param.Add("AccountReference", Utils.AsStringNull(newTransaction.AccountReference));
            param.Add("ForeignAccountReference", Utils.AsStringNull(newTransaction.ForeignAccountReference));
            param.Add("TransactionInstruction", Utils.AsStringNull(newTransaction.TransactionInstruction));
            param.Add("TransactionDesc", Utils.AsStringNull(newTransaction.TransactionDesc));
            param.Add("TransactionReference", Utils.AsStringNull(newTransaction.TransactionReference));
            param.Add("BatchReference", Utils.AsStringNull(newTransaction.BatchReference));
            param.Add("IntermediaryBankName", Utils.AsStringNull(newTransaction.IntermediaryBankName));
            param.Add("IntermediaryBankRoutingNumber", Utils.AsStringNull(newTransaction.IntermediaryBankRoutingNumber));
            param.Add("IntermediaryBankAddress1", Utils.AsStringNull(newTransaction.IntermediaryBankAddress1));
            param.Add("IntermediaryBankAddress2", Utils.AsStringNull(newTransaction.IntermediaryBankAddress2));
            param.Add("IntermediaryBankAddress3", Utils.AsStringNull(newTransaction.IntermediaryBankAddress3));
            param.Add("PaymentNumber", Utils.AsStringNull(newTransaction.PaymentNumber));
            param.Add("PayeeNumber", Utils.AsStringNull(newTransaction.PayeeNumber));
            return await PostItemResultAsync<PayableTransaction>(apiAction, param.ListUrlEncoded());
        }

        /// <summary>
        /// Add payable with template id
        /// </summary>
        public ResourceItemResult<PayableTransaction> AddWithTemplate(NewPayableTransactionWithTemplate newTransaction)
        {
            // AddWithTemplate uses the same "/add" action as Add but a smaller key set. It sends
            // PayableTemplateID and leaves out the account, channel, transaction type, foreign
            // account, foreign bank, AchCompanyID, AchSecCode, intermediary bank and PayeeNumber
            // keys.
            string apiAction = "/add";
            HttpParamCollection param = new HttpParamCollection();
            param.Add("PayableTokenID", Utils.AsStringNull(newTransaction.PayableTokenID));
            // PayableTemplateID is the only key here that Add never sends.
            param.Add("PayableTemplateID", Utils.AsStringNull(newTransaction.PayableTemplateID));
            param.Add("Amount", Utils.AsStringNull(newTransaction.Amount));
            param.Add("AmountCurrency", Utils.AsStringNull(newTransaction.AmountCurrency));
            param.Add("EffectiveDate", Utils.AsStringNull(newTransaction.EffectiveDate));
            param.Add("OrNextAvailableDate", Utils.AsStringNull(newTransaction.OrNextAvailableDate));
            param.Add("AccountReference", Utils.AsStringNull(newTransaction.AccountReference));
            param.Add("ForeignAccountReference", Utils.AsStringNull(newTransaction.ForeignAccountReference));
            param.Add("TransactionInstruction", Utils.AsStringNull(newTransaction.TransactionInstruction));
            param.Add("TransactionDesc", Utils.AsStringNull(newTransaction.TransactionDesc));
            param.Add("TransactionReference", Utils.AsStringNull(newTransaction.TransactionReference));
            param.Add("BatchReference", Utils.AsStringNull(newTransaction.BatchReference));
            param.Add("PaymentNumber", Utils.AsStringNull(newTransaction.PaymentNumber));
            // Thirteen keys in all; the reply is read as the same PayableTransaction item type
            // that Add returns.
            return PostItemResult<PayableTransaction>(apiAction, param.ListUrlEncoded());
        }

        /// <summary>
        /// Async twin of AddWithTemplate, with the same thirteen keys in the same order and the
        /// same "/add" action.
        /// </summary>
        public async System.Threading.Tasks.Task<ResourceItemResult<PayableTransaction>> AddWithTemplateAsync(NewPayableTransactionWithTemplate newTransaction)
        {
            var apiAction = "/add";
            HttpParamCollection param = new HttpParamCollection();
            param.Add("PayableTokenID", Utils.AsStringNull(newTransaction.PayableTokenID));
            param.Add("PayableTemplateID", Utils.AsStringNull(newTransaction.PayableTemplateID));
            param.Add("Amount", Utils.AsStringNull(newTransaction.Amount));
            param.Add("AmountCurrency", Utils.AsStringNull(newTransaction.AmountCurrency));
            param.Add("EffectiveDate", Utils.AsStringNull(newTransaction.EffectiveDate));
            param.Add("OrNextAvailableDate", Utils.AsStringNull(newTransaction.OrNextAvailableDate));
            param.Add("AccountReference", Utils.AsStringNull(newTransaction.AccountReference));
            param.Add("ForeignAccountReference", Utils.AsStringNull(newTransaction.ForeignAccountReference));
            param.Add("TransactionInstruction", Utils.AsStringNull(newTransaction.TransactionInstruction));
            param.Add("TransactionDesc", Utils.AsStringNull(newTransaction.TransactionDesc));
            param.Add("TransactionReference", Utils.AsStringNull(newTransaction.TransactionReference));
            param.Add("BatchReference", Utils.AsStringNull(newTransaction.BatchReference));
            param.Add("PaymentNumber", Utils.AsStringNull(newTransaction.PaymentNumber));
            return await PostItemResultAsync<PayableTransaction>(apiAction, param.ListUrlEncoded());
        }

        /// <summary>
        /// Add bath of payable
        /// </summary>
        public ResourceListResult<PayableTransactionBatch> AddBatch(List<NewPayableTransactionBatch> newTransactions)
        {
            // AddBatch does not build parameters field by field. The whole list goes to the
            // inherited GetFormUrlEncodedString, so that helper decides how the batch is laid out
            // as form data.
            string apiAction = "/addbatch";
            // The body is a plain string here, not an HttpParamCollection, so it is passed
            // straight to the post helper with no ListUrlEncoded call.
            string param = GetFormUrlEncodedString(newTransactions);
            // Posts with the "/addbatch" action and reads a list of PayableTransactionBatch
            // results, the list counterpart of Add's single item.
            return PostListResult<PayableTransactionBatch>(apiAction, param);
        }

        /// <summary>
        /// Async twin of AddBatch; the body string is fully built before the awaited post begins.
        /// </summary>
        public async System.Threading.Tasks.Task<ResourceListResult<PayableTransactionBatch>> AddBatchAsync(List<NewPayableTransactionBatch> newTransactions)
        {
            var apiAction = "/addbatch";
            string param = GetFormUrlEncodedString(newTransactions);
            return await PostListResultAsync<PayableTransactionBatch>(apiAction, param);
        }

        /// <summary>
        /// Token payable
        /// </summary>
        public ResourceItemResult<PayableToken> Token(NewPayableTransaction newTransaction)
        {
            // Token sends the same fields as Add, minus PayableTokenID, with the "/token" action.
            // It reads the reply as a PayableToken instead of a PayableTransaction, though it
            // takes the same NewPayableTransaction argument as Add.
            string apiAction = "/token";
            HttpParamCollection param = new HttpParamCollection();
            // As in Add, a null newTransaction throws NullReferenceException at this first
            // property read.
            param.Add("AccountNumber", Utils.AsStringNull(newTransaction.AccountNumber));
            param.Add("AccountType", Utils.AsStringNull(newTransaction.AccountType));
            param.Add("Amount", Utils.AsStringNull(newTransaction.Amount));
            param.Add("AmountCurrency", Utils.AsStringNull(newTransaction.AmountCurrency));
            param.Add("EffectiveDate", Utils.AsStringNull(newTransaction.EffectiveDate));
            param.Add("OrNextAvailableDate", Utils.AsStringNull(newTransaction.OrNextAvailableDate));
            param.Add("PayableChannel", Utils.AsStringNull(newTransaction.PayableChannel));
            param.Add("PayableTransactionType", Utils.AsStringNull(newTransaction.PayableTransactionType));
            param.Add("ForeignAccountEntityType", Utils.AsStringNull(newTransaction.ForeignAccountEntityType));
            param.Add("ForeignAccountName", Utils.AsStringNull(newTransaction.ForeignAccountName));
            param.Add("ForeignAccountNumber", Utils.AsStringNull(newTransaction.ForeignAccountNumber));
            param.Add("ForeignAccountType", Utils.AsStringNull(newTransaction.ForeignAccountType));
            param.Add("ForeignAccountAddress1", Utils.AsStringNull(newTransaction.ForeignAccountAddress1));
            param.Add("ForeignAccountAddress2", Utils.AsStringNull(newTransaction.ForeignAccountAddress2));
            param.Add("ForeignAccountAddress3", Utils.AsStringNull(newTransaction.ForeignAccountAddress3));
            param.Add("ForeignBankName", Utils.AsStringNull(newTransaction.ForeignBankName));
            param.Add("ForeignBankRoutingNumber", Utils.AsStringNull(newTransaction.ForeignBankRoutingNumber));
            param.Add("ForeignBankAddress1", Utils.AsStringNull(newTransaction.ForeignBankAddress1));
            param.Add("ForeignBankAddress2", Utils.AsStringNull(newTransaction.ForeignBankAddress2));
            param.Add("ForeignBankAddress3", Utils.AsStringNull(newTransaction.ForeignBankAddress3));
            param.Add("AchCompanyID", Utils.AsStringNull(newTransaction.AchCompanyID));
            param.Add("AchSecCode", Utils.AsStringNull(newTransaction.AchSecCode));
            param.Add("AccountReference", Utils.AsStringNull(newTransaction.AccountReference));
            param.Add("ForeignAccountReference", Utils.AsStringNull(newTransaction.ForeignAccountReference));
            param.Add("TransactionInstruction", Utils.AsStringNull(newTransaction.TransactionInstruction));
            param.Add("TransactionDesc", Utils.AsStringNull(newTransaction.TransactionDesc));
            param.Add("TransactionReference", Utils.AsStringNull(newTransaction.TransactionReference));
            param.Add("BatchReference", Utils.AsStringNull(newTransaction.BatchReference));
            param.Add("IntermediaryBankName", Utils.AsStringNull(newTransaction.IntermediaryBankName));
            param.Add("IntermediaryBankRoutingNumber", Utils.AsStringNull(newTransaction.IntermediaryBankRoutingNumber));
            param.Add("IntermediaryBankAddress1", Utils.AsStringNull(newTransaction.IntermediaryBankAddress1));
            param.Add("IntermediaryBankAddress2", Utils.AsStringNull(newTransaction.IntermediaryBankAddress2));
            param.Add("IntermediaryBankAddress3", Utils.AsStringNull(newTransaction.IntermediaryBankAddress3));
            param.Add("PaymentNumber", Utils.AsStringNull(newTransaction.PaymentNumber));
            param.Add("PayeeNumber", Utils.AsStringNull(newTransaction.PayeeNumber));
            // The 35 keys, each spelled as in Add, are encoded into one body. Keep this list
            // aligned with Add's when a NewPayableTransaction field changes.
            return PostItemResult<PayableToken>(apiAction, param.ListUrlEncoded());
        }

        /// <summary>
        /// Async twin of Token; its 35 key lines copy the synchronous list and must change with it.
        /// </summary>
        public async System.Threading.Tasks.Task<ResourceItemResult<PayableToken>> TokenAsync(NewPayableTransaction newTransaction)
        {
            var apiAction = "/token";
            HttpParamCollection param = new HttpParamCollection();
            param.Add("AccountNumber", Utils.AsStringNull(newTransaction.AccountNumber));
            param.Add("AccountType", Utils.AsStringNull(newTransaction.AccountType));
            param.Add("Amount", Utils.AsStringNull(newTransaction.Amount));
            param.Add("AmountCurrency", Utils.AsStringNull(newTransaction.AmountCurrency));
            param.Add("EffectiveDate", Utils.AsStringNull(newTransaction.EffectiveDate));
            param.Add("OrNextAvailableDate", Utils.AsStringNull(newTransaction.OrNextAvailableDate));
            param.Add("PayableChannel", Utils.AsStringNull(newTransaction.PayableChannel));
            param.Add("PayableTransactionType", Utils.AsStringNull(newTransaction.PayableTransactionType));
            param.Add("ForeignAccountEntityType", Utils.AsStringNull(newTransaction.ForeignAccountEntityType));
            param.Add("ForeignAccountName", Utils.AsStringNull(newTransaction.ForeignAccountName));
            param.Add("ForeignAccountNumber", Utils.AsStringNull(newTransaction.ForeignAccountNumber));
            param.Add("ForeignAccountType", Utils.AsStringNull(newTransaction.ForeignAccountType));
            param.Add("ForeignAccountAddress1", Utils.AsStringNull(newTransaction.ForeignAccountAddress1));
            param.Add("ForeignAccountAddress2", Utils.AsStringNull(newTransaction.ForeignAccountAddress2));
            param.Add("ForeignAccountAddress3", Utils.AsStringNull(newTransaction.ForeignAccountAddress3));
            param.Add("ForeignBankName", Utils.AsStringNull(newTransaction.ForeignBankName));
            param.Add("ForeignBankRoutingNumber", Utils.AsStringNull(newTransaction.ForeignBankRoutingNumber));
            param.Add("ForeignBankAddress1", Utils.AsStringNull(newTransaction.ForeignBankAddress1));
            param.Add("ForeignBankAddress2", Utils.AsStringNull(newTransaction.ForeignBankAddress2));
            param.Add("ForeignBankAddress3", Utils.AsStringNull(newTransaction.ForeignBankAddress3));
            param.Add("AchCompanyID", Utils.AsStringNull(newTransaction.AchCompanyID));
            param.Add("AchSecCode", Utils.AsStringNull(newTransaction.AchSecCode));
            param.Add("AccountReference", Utils.AsStringNull(newTransaction.AccountReference));
            param.Add("ForeignAccountReference", Utils.AsStringNull(newTransaction.ForeignAccountReference));
            param.Add("TransactionInstruction", Utils.AsStringNull(newTransaction.TransactionInstruction));
            param.Add("TransactionDesc", Utils.AsStringNull(newTransaction.TransactionDesc));
            param.Add("TransactionReference", Utils.AsStringNull(newTransaction.TransactionReference));
            param.Add("BatchReference", Utils.AsStringNull(newTransaction.BatchReference));
            param.Add("IntermediaryBankName", Utils.AsStringNull(newTransaction.IntermediaryBankName));
            param.Add("IntermediaryBankRoutingNumber", Utils.AsStringNull(newTransaction.IntermediaryBankRoutingNumber));
            param.Add("IntermediaryBankAddress1", Utils.AsStringNull(newTransaction.IntermediaryBankAddress1));
            param.Add("IntermediaryBankAddress2", Utils.AsStringNull(newTransaction.IntermediaryBankAddress2));
            param.Add("IntermediaryBankAddress3", Utils.AsStringNull(newTransaction.IntermediaryBankAddress3));
            param.Add("PaymentNumber", Utils.AsStringNull(newTransaction.PaymentNumber));
            param.Add("PayeeNumber", Utils.AsStringNull(newTransaction.PayeeNumber));
            return await PostItemResultAsync<PayableToken>(apiAction, param.ListUrlEncoded());
        }

        /// <summary>
        /// Token payable with template id
        /// </summary>
        public ResourceItemResult<PayableToken> TokenWithTemplate(NewPayableTransactionWithTemplate newTransaction)
        {
            // TokenWithTemplate uses the "/token" action like Token, but sends only the
            // template-based keys: the set AddWithTemplate sends, minus PayableTokenID.
            string apiAction = "/token";
            HttpParamCollection param = new HttpParamCollection();
            // Twelve keys in all, starting with PayableTemplateID. The argument's PayableTokenID,
            // which AddWithTemplate does send, is not sent here.
            param.Add("PayableTemplateID", Utils.AsStringNull(newTransaction.PayableTemplateID));
            param.Add("Amount", Utils.AsStringNull(newTransaction.Amount));
            param.Add("AmountCurrency", Utils.AsStringNull(newTransaction.AmountCurrency));
            param.Add("EffectiveDate", Utils.AsStringNull(newTransaction.EffectiveDate));
            param.Add("OrNextAvailableDate", Utils.AsStringNull(newTransaction.OrNextAvailableDate));
            param.Add("AccountReference", Utils.AsStringNull(newTransaction.AccountReference));
            param.Add("ForeignAccountReference", Utils.AsStringNull(newTransaction.ForeignAccountReference));
            param.Add("TransactionInstruction", Utils.AsStringNull(newTransaction.TransactionInstruction));
            param.Add("TransactionDesc", Utils.AsStringNull(newTransaction.TransactionDesc));
            param.Add("TransactionReference", Utils.AsStringNull(newTransaction.TransactionReference));
            param.Add("BatchReference", Utils.AsStringNull(newTransaction.BatchReference));
            // The value read here is PaymentNumber, and it is sent under the key PaymentNumber.
            // Whatever the server keys on depends on this key name, so keep it aligned with
            // TokenWithTemplateAsync.
            param.Add("PaymentNumber", Utils.AsStringNull(newTransaction.PaymentNumber));
            // The reply is read as a single PayableToken, as in Token.
            return PostItemResult<PayableToken>(apiAction, param.ListUrlEncoded());
        }

        /// <summary>
        /// Async twin of TokenWithTemplate, with the same twelve keys in the same order and the
        /// same "/token" action.
        /// </summary>
        public async System.Threading.Tasks.Task<ResourceItemResult<PayableToken>> TokenWithTemplateAsync(NewPayableTransactionWithTemplate newTransaction)
        {
            var apiAction = "/token";
            HttpParamCollection param = new HttpParamCollection();
            param.Add("PayableTemplateID", Utils.AsStringNull(newTransaction.PayableTemplateID));
            param.Add("Amount", Utils.AsStringNull(newTransaction.Amount));
            param.Add("AmountCurrency", Utils.AsStringNull(newTransaction.AmountCurrency));
            param.Add("EffectiveDate", Utils.AsStringNull(newTransaction.EffectiveDate));
            param.Add("OrNextAvailableDate", Utils.AsStringNull(newTransaction.OrNextAvailableDate));
            param.Add("AccountReference", Utils.AsStringNull(newTransaction.AccountReference));
            param.Add("ForeignAccountReference", Utils.AsStringNull(newTransaction.ForeignAccountReference));
            param.Add("TransactionInstruction", Utils.AsStringNull(newTransaction.TransactionInstruction));
            param.Add("TransactionDesc", Utils.AsStringNull(newTransaction.TransactionDesc));
            param.Add("TransactionReference", Utils.AsStringNull(newTransaction.TransactionReference));
            param.Add("BatchReference", Utils.AsStringNull(newTransaction.BatchReference));
            param.Add("PaymentNumber", Utils.AsStringNull(newTransaction.PaymentNumber));
            return await PostItemResultAsync<PayableToken>(apiAction, param.ListUrlEncoded());
        }

        /// <summary>
        /// Token batch payables
        /// </summary>
        public ResourceListResult<PayableTokenBatch> TokenBatch(List<NewPayableTokenBatch> newTransactions)
        {
            // Like AddBatch, the whole list is encoded by GetFormUrlEncodedString and posted, here
            // with the "/tokenbatch" action. The reply is read as a list of PayableTokenBatch.
            string apiAction = "/tokenbatch";
            // The NewPayableTokenBatch list goes to the same encoder AddBatch uses, so any change
            // to that helper affects both batch calls.
            string param = GetFormUrlEncodedString(newTransactions);
            return PostListResult<PayableTokenBatch>(apiAction, param);
        }

        /// <summary>
        /// Async twin of TokenBatch; the body is built before the awaited post begins.
        /// </summary>
        public async System.Threading.Tasks.Task<ResourceListResult<PayableTokenBatch>> TokenBatchAsync(List<NewPayableTokenBatch> newTransactions)
        {
            var apiAction = "/tokenbatch";
            string param = GetFormUrlEncodedString(newTransactions);
            return await PostListResultAsync<PayableTokenBatch>(apiAction, param);
        }

        /// <summary>
        /// Find payable transaction
        /// </summary>
        /// <param name="submitDate">Submitted start date</param>
        /// <param name="submitEndDate">Submitted end date</param>
        /// <param name="channel">Channel</param>
        /// <param name="status">Transaction status</param>
        /// <param name="transactionReference">Transaction Reference</param>
        /// <param name="accountReference">Source account reference</param>
        /// <param name="foreignAccountReference">Foreign account reference</param>
        /// <param name="accountNumber">Account number</param>
        /// <param name="amount">Amount</param>
        /// <param name="transactionID">Transaction id</param>
        public ResourceListResult<PayableTransaction> Find(DateTime? submitDate = null, DateTime? submitEndDate = null, string channel = null, string status = null, string transactionReference = null, string accountReference = null, string foreignAccountReference = null, decimal? accountNumber = null, decimal? amount = null, long? transactionID = null)
        {

            // Every filter is optional and defaults to null. All ten keys are added on every call
            // whatever their values, and Utils.AsString decides what an unset filter becomes.
            string apiAction = "/find";
            HttpParamCollection param = new HttpParamCollection();
            // Nothing here checks that submitDate comes before submitEndDate; both are sent as
            // given under separate keys.
            param.Add("submitDate", Utils.AsString(submitDate));
            param.Add("submitEndDate", Utils.AsString(submitEndDate));
            param.Add("channel", Utils.AsString(channel));
            param.Add("status", Utils.AsString(status));
            param.Add("transactionReference", Utils.AsString(transactionReference));
            param.Add("accountReference", Utils.AsString(accountReference));
            param.Add("foreignAccountReference", Utils.AsString(foreignAccountReference));
            // accountNumber and amount are nullable decimals, turned into text by the same
            // AsString helper used for the string filters.
            param.Add("accountNumber", Utils.AsString(accountNumber));
            param.Add("amount", Utils.AsString(amount));
            param.Add("transactionID", Utils.AsString(transactionID));
            // Find uses the list post helper, so the filters go in a form body with the "/find"
            // action rather than in the path. The reply is a list of PayableTransaction.
            return PostListResult<PayableTransaction>(apiAction, param.ListUrlEncoded());
        }

        /// <summary>
        /// Async twin of Find, with the same ten optional filters and null defaults. A new filter
        /// must be added to both signatures and both key lists.
        /// </summary>
        public async System.Threading.Tasks.Task<ResourceListResult<PayableTransaction>> FindAsync(DateTime? submitDate = null, DateTime? submitEndDate = null, string channel = null, string status = null, string transactionReference = null, string accountReference = null, string foreignAccountReference = null, decimal? accountNumber = null, decimal? amount = null, long? transactionID = null)
        {
            var apiAction = "/find";
            HttpParamCollection param = new HttpParamCollection();
            param.Add("submitDate", Utils.AsString(submitDate));
            param.Add("submitEndDate", Utils.AsString(submitEndDate));
            param.Add("channel", Utils.AsString(channel));
            param.Add("status", Utils.AsString(status));
            param.Add("transactionReference", Utils.AsString(transactionReference));
            param.Add("accountReference", Utils.AsString(accountReference));
            param.Add("foreignAccountReference", Utils.AsString(foreignAccountReference));
            param.Add("accountNumber", Utils.AsString(accountNumber));
            param.Add("amount", Utils.AsString(amount));
            param.Add("transactionID", Utils.AsString(transactionID));
            return await PostListResultAsync<PayableTransaction>(apiAction, param.ListUrlEncoded());
        }
    }
}
