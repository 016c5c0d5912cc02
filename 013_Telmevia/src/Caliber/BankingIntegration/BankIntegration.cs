using System.Threading.Tasks;
using Caliber.BankingIntegration.Clients;
using Caliber.BankingIntegration.Models;

namespace Caliber.BankingIntegration
{
    /// <summary>
    /// Calls the program (005) makes on a bank account provider (CommonFunctions.GetBankAccountProvider)
    /// of a V2 bank integration.
    /// </summary>
    public static class BankIntegration
    {
        /// <summary>The images of a cleared AP check, as the provider gives them for the request.</summary>
        public static Task<CheckImagesResponse> GetApCheckImageAsync(IBankAccountProvider provider, CheckImagesRequest checkImagesRequest)
        {
            return provider.GetCheckImages(checkImagesRequest);
        }
    }
}
