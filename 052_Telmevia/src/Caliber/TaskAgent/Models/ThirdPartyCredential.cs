/*
 * Holds login details kept per customer id: username, password, API key and a management company
 * identifier.
 */
namespace Caliber.TaskAgent.Models
{
    public class ThirdPartyCredential
    {
        public int ThirdPartyCredentialId { get; set; }
        public string Username { get; set; }
        public string Password { get; set; }
        public string ApiKey { get; set; }
        public string ManagementCompanyIdentifier { get; set; }
        public int CustomerId { get; set; }
    }
}
