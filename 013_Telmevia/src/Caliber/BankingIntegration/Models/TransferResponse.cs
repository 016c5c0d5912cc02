/*
 * Declares its own BankKey string instead of inheriting it from AccountResponse.
 */
namespace Caliber.BankingIntegration.Models
{
    public class TransferResponse
    {
        public string BankKey { get; set; }
    }
}
