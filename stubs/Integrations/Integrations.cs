// Stand-in for the maker's Integrations library: namespace Integrations (integration partner settings).
// Only the members the project's files call.
namespace Integrations
{
    /// <summary>An outside partner the program talks to: its address and credentials.</summary>
    public class IntegrationPartner
    {
        public string BaseUrl { get; set; }
        public string ClientId { get; set; }
        public string ClientSecret { get; set; }
        public string Token { get; set; }
    }
}
