// Stand-in for the maker's Integrations library: namespace Integrations.Models (the settings row that joins
// an integrated bank to its provider). Only the members the project's files call.
namespace Integrations.Models
{
    /// <summary>A row of IntegrationPartnerSettings: the bank's partner id, the provider's partner id and the bank's name.</summary>
    public class IntegrationPartnerSettings
    {
        public int IntegrationPartnerId { get; set; }
        public int ProviderId { get; set; }
        public string BankName { get; set; }
    }
}
