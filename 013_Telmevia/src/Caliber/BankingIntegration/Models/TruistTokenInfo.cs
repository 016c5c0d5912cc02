/*
 * Holds a refresh token, a current token and a time-to-live, all stored as strings.
 */
namespace Caliber.BankingIntegration.Models
{
    public class TruistTokenInfo
    {
        public string RefreshToken { get; set; }
        public string CurrentToken { get; set; }
        public string TimeToLive { get; set; }
    }
}
