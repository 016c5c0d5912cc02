/*
 * Defines eight async bank operations, each taking one request model and returning a response
 * model. BisClient fulfils it over HTTP, and each of its methods throws when the service reports
 * failure.
 */
using Caliber.BankingIntegration.Models;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace Caliber.BankingIntegration.Clients
{
    public interface IBankAccountProvider
    {
        Task<Balance> GetBalanceAsync(BalanceRequest balanceRequest);
        Task<TransferResponse> TransferFunds(TransferRequest transferRequest);
        Task<StopPaymentResponse> StopPayment(StopPaymentRequest stopPaymentRequest);
        Task<CheckImagesResponse> GetCheckImages(CheckImagesRequest checkImagesRequest);
        Task<CheckImagesResponse> GetPaymentImages(PaymentImagesRequest paymentImagesRequest);
        Task<BankStatementFileResponse> GetBankStatementById(BankStatementRequest bankStatementRequest);
        Task<IEnumerable<BankStatementResponse>> GetBankStatements(BankStatementRequest bankStatementRequest);
        /// <summary>
        /// Returns a sequence of pages; BisClient always returns a single page.
        /// </summary>
        Task<IEnumerable<PaginatedListViewModel<Models.Transaction>>> GetTransactionsAsync(PendingTransactionsRequest pendingTransactionsRequest);
    }
}
