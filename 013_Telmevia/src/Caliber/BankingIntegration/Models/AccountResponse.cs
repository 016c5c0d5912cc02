/*
 * Abstract base whose only member is the BankKey string, inherited by response models.
 */
namespace Caliber.BankingIntegration.Models
{
    public abstract class AccountResponse
    {
        public string BankKey { get; set; }
        
    }

}
