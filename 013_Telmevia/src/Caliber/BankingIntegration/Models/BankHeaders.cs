/*
 * Plain holder of five lowercase-named strings with no logic: token, base URL, redirect URL,
 * client id and API URL.
 */
namespace Caliber.BankingIntegration.Models
{
    public class BankHeaders
    {
        public string token { get; set; }
        public string baseUrl { get; set; }
        public string redirectUrl { get; set; }
        public string clientId { get; set; }
        public string apiUrl { get; set; }
    }
}
