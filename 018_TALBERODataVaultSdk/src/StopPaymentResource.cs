/*
 * Wraps the stoppayment action: listing stop payments for one account, adding one for a single
 * check or for a check-number range, and deleting one. Each method sets an endpoint suffix, fills
 * an HttpParamCollection through Utils.AsStringNull, encodes it with ListUrlEncoded and hands both
 * to a base Resource helper that returns a typed list or item result. Each synchronous method has
 * an async twin that builds the same keys in the same order and only awaits the Async helper, so a
 * change to one must be repeated in the other. No state is kept beyond what the constructor passes
 * to the base.
 */
using System;

namespace TALBERO.DataVault.Sdk
{
    public class StopPaymentResource : Resource
    {
#pragma warning disable 1591
        /// <summary>
        /// Given to the base Resource constructor together with the config; the methods below
        /// supply only suffixes such as "/list" and "/addcheck".
        /// </summary>
        public const string API_BASE_ACTION = "stoppayment";
#pragma warning restore 1591

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="apiTaskConfig"></param>
        public StopPaymentResource(ApiTaskConfig apiTaskConfig) : base(apiTaskConfig, API_BASE_ACTION)
        {

        }

        /// <summary>
        /// List StopPayment resources.
        /// </summary>
        /// <param name="accountNumber"></param>
        /// <returns></returns>
        public ResourceListResult<StopPayment> List(decimal accountNumber)
        {
            // This List needs an account, unlike the parameterless List of the transfer and wire
            // resources, and it sends the account as a parameter rather than in the path.
            var endpoint = "/list";
            var dict = new HttpParamCollection();
            // accountNumber is a non-nullable decimal, so some value, such as 0 when a caller
            // passes default, always reaches this key.
            dict.Add("accountNumber", Utils.AsStringNull(accountNumber));
            return GetListResult<StopPayment>(endpoint, dict.ListUrlEncoded());
        }

        /// <summary> 
        /// Async Task for the List StopPayment resources.
        /// </summary>
        /// <param name="accountNumber"></param>
        /// <returns></returns>
        public async System.Threading.Tasks.Task<ResourceListResult<StopPayment>> ListAsync(decimal accountNumber)
        {
            var endpoint = "/list";
            var dict = new HttpParamCollection();
            dict.Add("accountNumber", Utils.AsStringNull(accountNumber));
            // Uses the same key as List, so both variants build the same query.
            return await GetListResultAsync<StopPayment>(endpoint, dict.ListUrlEncoded());
        }

        /// <summary>
        /// Adds a StopPayment for the identified Check Account.
        /// </summary>
        /// <param name="accountNumber"></param>
        /// <param name="checkNumber"></param>
        /// <param name="checkdate"></param>
        /// <param name="amount"></param>
        /// <param name="expirationDate"></param>
        /// <param name="reason"></param>
        /// <returns></returns>
        public ResourceItemResult<StopPayment> AddCheck(decimal accountNumber, decimal checkNumber, DateTime checkdate, decimal? amount = null, DateTime? expirationDate = null, string reason = null)
        {
            // A single-check stop needs the account, check number and check date. Amount,
            // expiration date and reason are optional and arrive as null when omitted.
            var endpoint = "/addcheck";
            var dict = new HttpParamCollection();
            dict.Add("accountNumber", Utils.AsStringNull(accountNumber));
            dict.Add("checkNumber", Utils.AsStringNull(checkNumber));
            // This key is spelled "checkdate" in lower case, while Delete sends "CheckDate". The
            // key text is what goes into the collection, so keep each spelling as it is.
            dict.Add("checkdate", Utils.AsStringNull(checkdate));
            // amount and expirationDate are nullable and reason is a string. These keys are added
            // even when the caller left them out, with null handed to AsStringNull.
            dict.Add("amount", Utils.AsStringNull(amount));
            dict.Add("expirationDate", Utils.AsStringNull(expirationDate));
            dict.Add("reason", Utils.AsStringNull(reason));
            // Posts the encoded parameters and expects one StopPayment back as an item result, not
            // a list.
            return PostItemResult<StopPayment>(endpoint, dict.ListUrlEncoded());
        }

        /// <summary> 
        /// Async Task for adding a StopPayment for the identified Check Account.
        /// </summary>
        /// <param name="accountNumber"></param>
        /// <param name="checkNumber"></param>
        /// <param name="checkdate"></param>
        /// <param name="amount"></param>
        /// <param name="expirationDate"></param>
        /// <param name="reason"></param>
        /// <returns></returns>
        public async System.Threading.Tasks.Task<ResourceItemResult<StopPayment>> AddCheckAsync(decimal accountNumber, decimal checkNumber, DateTime checkdate, decimal? amount = null, DateTime? expirationDate = null, string reason = null)
        {
            // Must add the same six keys as AddCheck, in the same order.
            var endpoint = "/addcheck";
            var dict = new HttpParamCollection();
            dict.Add("accountNumber", Utils.AsStringNull(accountNumber));
            dict.Add("checkNumber", Utils.AsStringNull(checkNumber));
            dict.Add("checkdate", Utils.AsStringNull(checkdate));
            dict.Add("amount", Utils.AsStringNull(amount));
            dict.Add("expirationDate", Utils.AsStringNull(expirationDate));
            dict.Add("reason", Utils.AsStringNull(reason));
            return await PostItemResultAsync<StopPayment>(endpoint, dict.ListUrlEncoded());
        }

        /// <summary>
        /// Adds a StopPayment range for the identified Check Account.
        /// </summary>
        /// <param name="accountNumber"></param>
        /// <param name="firstCheckNumber"></param>
        /// <param name="lastCheckNumber"></param>
        /// <param name="expirationDate"></param>
        /// <param name="reason"></param>
        /// <returns></returns>
        public ResourceItemResult<StopPayment> AddCheckRange(decimal accountNumber, decimal firstCheckNumber, decimal lastCheckNumber, DateTime? expirationDate = null, string reason = null)
        {
            // A range stop takes first and last check numbers in place of a check number, date and
            // amount. The code does not compare the two, so a first of 1005 and a last of 1001 are
            // sent as given.
            var endpoint = "/addcheckrange";
            var dict = new HttpParamCollection();
            dict.Add("accountNumber", Utils.AsStringNull(accountNumber));
            dict.Add("firstCheckNumber", Utils.AsStringNull(firstCheckNumber));
            dict.Add("lastCheckNumber", Utils.AsStringNull(lastCheckNumber));
            // Only the expiration date and reason are optional here; both default to null.
            dict.Add("expirationDate", Utils.AsStringNull(expirationDate));
            dict.Add("reason", Utils.AsStringNull(reason));
            return PostItemResult<StopPayment>(endpoint, dict.ListUrlEncoded());
        }

        /// <summary> 
        /// Async Task for adding a StopPayment range for the identified Check Account.
        /// </summary>
        /// <param name="accountNumber"></param>
        /// <param name="firstCheckNumber"></param>
        /// <param name="lastCheckNumber"></param>
        /// <param name="expirationDate"></param>
        /// <param name="reason"></param>
        /// <returns></returns>
        public async System.Threading.Tasks.Task<ResourceItemResult<StopPayment>> AddCheckRangeAsync(decimal accountNumber, decimal firstCheckNumber, decimal lastCheckNumber, DateTime? expirationDate = null, string reason = null)
        {
            var endpoint = "/addcheckrange";
            var dict = new HttpParamCollection();
            dict.Add("accountNumber", Utils.AsStringNull(accountNumber));
            dict.Add("firstCheckNumber", Utils.AsStringNull(firstCheckNumber));
            dict.Add("lastCheckNumber", Utils.AsStringNull(lastCheckNumber));
            dict.Add("expirationDate", Utils.AsStringNull(expirationDate));
            dict.Add("reason", Utils.AsStringNull(reason));
            return await PostItemResultAsync<StopPayment>(endpoint, dict.ListUrlEncoded());
        }

        /// <summary> 
        /// Delete a StopPayment resource.
        /// </summary>
        /// <param name="stopPayment">The StopPayment object instance to be deleted.</param>
        /// <returns></returns>
        public ResourceItemResult<StopPayment> Delete(StopPayment stopPayment)
        {
            // Identifies the stop payment to remove by its field values, not by an ID. All eight
            // fields of the passed object are sent, so one method serves both single-check and
            // range entries. A null stopPayment throws a NullReferenceException at the first
            // property read, before any request is made.
            var endpoint = "/delete";
            var dict = new HttpParamCollection();
            // These keys are PascalCase, unlike the camelCase keys of the add methods.
            dict.Add("AccountNumber", Utils.AsStringNull(stopPayment.AccountNumber));
            dict.Add("CheckNumber", Utils.AsStringNull(stopPayment.CheckNumber));
            dict.Add("CheckDate", Utils.AsStringNull(stopPayment.CheckDate));
            dict.Add("Amount", Utils.AsStringNull(stopPayment.Amount));
            dict.Add("FirstCheckNumber", Utils.AsStringNull(stopPayment.FirstCheckNumber));
            dict.Add("LastCheckNumber", Utils.AsStringNull(stopPayment.LastCheckNumber));
            dict.Add("ExpirationDate", Utils.AsStringNull(stopPayment.ExpirationDate));
            dict.Add("Reason", Utils.AsStringNull(stopPayment.Reason));
            return PostItemResult<StopPayment>(endpoint, dict.ListUrlEncoded());
        }

        /// <summary> 
        /// Async Task to delete a StopPayment resource.
        /// </summary>
        /// <param name="stopPayment">The StopPayment object instance to be deleted.</param>
        /// <returns></returns>
        public async System.Threading.Tasks.Task<ResourceItemResult<StopPayment>> DeleteAsync(StopPayment stopPayment)
        {
            // Reads the same eight fields as Delete. Because the method is async, a null argument
            // faults the returned task with a NullReferenceException rather than throwing at the
            // call.
            var endpoint = "/delete";
            var dict = new HttpParamCollection();
            dict.Add("AccountNumber", Utils.AsStringNull(stopPayment.AccountNumber));
            dict.Add("CheckNumber", Utils.AsStringNull(stopPayment.CheckNumber));
            dict.Add("CheckDate", Utils.AsStringNull(stopPayment.CheckDate));
            dict.Add("Amount", Utils.AsStringNull(stopPayment.Amount));
            dict.Add("FirstCheckNumber", Utils.AsStringNull(stopPayment.FirstCheckNumber));
            dict.Add("LastCheckNumber", Utils.AsStringNull(stopPayment.LastCheckNumber));
            dict.Add("ExpirationDate", Utils.AsStringNull(stopPayment.ExpirationDate));
            dict.Add("Reason", Utils.AsStringNull(stopPayment.Reason));
            return await PostItemResultAsync<StopPayment>(endpoint, dict.ListUrlEncoded());
        }
    }
}
