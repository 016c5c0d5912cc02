using System;
using System.Collections.Generic;
using BankIntegration.Models;

namespace BankIntegration
{
    /// <summary>
    /// Defines methods for interacting with banking institutions
    /// </summary>
    public interface IIntegratedBank
    {
        /// <summary>
        /// Gets the batch information pertaining to the specified date and
        /// the list of lockbox transactions associated with that batch.
        /// </summary>
        /// <param name="customerId">The customer id for the association:
        /// required for union bank integration</param>
        /// <param name="clientId">
        /// The client id the association is in
        /// </param>
        /// <param name="clientSecret">
        /// The client secret for the specified client
        /// </param>
        /// <param name="batchDate">
        /// The date for which to search for banking transactions
        /// </param>
        /// <param name="lockboxCodes">
        /// The lockbox codes for which to search for transactions
        /// </param>
        /// <returns></returns>
        BankBatch GetBankBatch(string customerId,string clientId, string clientSecret, DateTime batchDate, List<string> lockboxCodes);

        /// <summary>
        /// Gets the check image for the specified transaction in the indicated associations bank
        /// account.
        /// </summary>
        /// <param name="clientId">
        /// The client id the association is in
        /// </param>
        /// <param name="clientSecret">
        /// The client secret for the specified client
        /// </param>
        /// <param name="customerId">The associaion to which this item belongs</param>
        /// <param name="hoaId">The association to which this item belongs (if known)</param>
        /// <param name="bankAccountNumber">
        /// The bank account number associated with the desired check
        /// </param>
        /// <param name="postingDate">
        /// The posting date associated with the item (and associated check, hopefully)
        /// </param>
        /// <param name="transactionId">The Id of the transaction</param>
        /// <returns></returns>
        CheckImage GetArCheckImage(string clientId, string clientSecret, string customerId, string hoaId,
            string bankAccountNumber, DateTime postingDate, object transactionId);

        /// <summary>
        /// Gets the bank statement for the desired associations account and
        /// posting date
        /// </summary>
        /// <param name="customerId">
        /// The customer (association) for which to fetch the statement
        /// </param>
        /// <param name="associationId">
        /// The Id of the association for which to fetch the statement
        /// </param>
        /// <param name="clientId">
        /// The id of the client to which the association pertains
        /// </param>
        /// <param name="clientSecret">
        /// The client secret of the specified client
        /// </param>
        /// <param name="statementDate">
        /// The statement date for the statement to be fetched
        /// </param>
        /// <param name="bankAccountNumber">
        /// The bank account number for which to fetch the statement
        /// </param>
        /// <returns>
        /// A byte array representing the contents of the desired statement
        /// </returns>
        byte[] GetBankStatement(string customerId, string associationId, string clientId, string clientSecret, DateTime statementDate, string bankAccountNumber);
    }
}
