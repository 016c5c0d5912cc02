// Stand-in for the maker's Integrations library: namespace Integrations (integration partner settings).
// A partner as the LoadIntegrationPartner row gives it, with the settings and bank partner a provider is joined to.
// Only the members the project's files call.
namespace Integrations
{
    /// <summary>Integration partners by their IntegrationPartnerID (the ids AlmeVo.Enums.IntegrationPartners gives them).</summary>
    public enum IntegrationPartners
    {
        Foundation = 4,
        JPMorgan = 6
    }

    /// <summary>An outside partner the program talks to: its address and credentials.</summary>
    public class IntegrationPartner
    {
        public int IntegrationPartnerID { get; set; }
        public string CompanyName { get; set; }
        public string Visibility { get; set; }
        public bool AllowCredentialsEdit { get; set; }
        /// <summary>For a provider: the settings row that joins it to a bank.</summary>
        public Integrations.Models.IntegrationPartnerSettings Settings { get; set; }
        /// <summary>For a provider: the bank partner it works for.</summary>
        public IntegrationPartner BankPartner { get; set; }
        public string BaseUrl { get; set; }
        public string ClientId { get; set; }
        public string ClientSecret { get; set; }
        public string Token { get; set; }
    }

    /// <summary>The check-image partners of a bank (Bank.IntegrationPartnerID); which number the maker gave
    /// Goura no file says: this one follows the bank partner ids in Integrations.Banking.</summary>
    public static class CBBank
    {
        public enum IntegrationPartnerTypes
        {
            Goura = 17
        }
    }
}
