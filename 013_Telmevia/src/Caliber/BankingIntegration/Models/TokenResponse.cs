using Newtonsoft.Json;

namespace Caliber.BankingIntegration.Models
{
    /// <summary>
    /// OAuth token endpoint reply, read from its snake_case JSON names.
    /// </summary>
    public class TokenResponse
    {
        [JsonProperty("access_token")]
        public string AccessToken { get; set; }

        [JsonProperty("refresh_token")]
        public string RefreshToken { get; set; }

        [JsonProperty("refresh_token_expires_in")]
        public string RefreshTokenTTL { get; set; }
    }
}
