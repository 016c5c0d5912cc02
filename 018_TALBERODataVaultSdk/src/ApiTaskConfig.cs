using System;
using System.Security;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Settings for ApiTask; the string properties are convenience views that convert to and from
    /// the SecureString fields.
    /// </summary>
    public class ApiTaskConfig
    {
        /// <summary>
        /// Starts with empty SecureStrings so that the getters and the validation in ApiTask have
        /// an object to read.
        /// </summary>
        public ApiTaskConfig()
        {
            this.SecureClientId = new SecureString();
            this.SecureClientSecret = new SecureString();
            this.SecureToken = new SecureString();
        }

        /// <summary>
        /// Gets or sets the Base URL of DataVault API.
        /// </summary>
        public string BaseUrl { get; set; }

        /// <summary>
        /// Gets or sets the version of the DataVault API.
        /// </summary>
        public string Version { get; set; }

        /// <summary>
        /// Gets or sets the Client ID used for authentication.
        /// </summary>
        public SecureString SecureClientId { get; set; }

        /// <summary>
        /// Each get returns a new plain string copy of the secret, and each set replaces the
        /// SecureString instance.
        /// </summary>
        public string ClientID
        {
            get { return Utils.SecureStringToString(this.SecureClientId); }
            set { this.SecureClientId = Utils.StringToSecureString(value); }
        }

        /// <summary>
        /// Gets or sets the Client Secret used for authentication.
        /// </summary>
        public SecureString SecureClientSecret { get; set; }

        public string ClientSecret
        {
            get { return Utils.SecureStringToString(this.SecureClientSecret); }
            set { this.SecureClientSecret = Utils.StringToSecureString(value); }
        }

        /// <summary>
        /// Gets or sets the Authorization Token.
        /// </summary>
        public SecureString SecureToken { get; set; }

        public string Token
        {
            get { return Utils.SecureStringToString(this.SecureToken); }
            set { this.SecureToken = Utils.StringToSecureString(value); }
        }

        /// <summary>
        /// Gets or sets the Authentication Results.
        /// </summary>
        public AuthResult AuthResult { get; set; }

        /// <summary>
        /// Gets or sets the Authentication Flag
        /// </summary>
        public bool AuthSucceeded { get; set; }

        /// <summary>
        /// Defaults to 10 minutes (600000 ms); it is used as the HttpWebRequest timeout for every
        /// call.
        /// </summary>
        public int ApiTaskTimeoutMs { get; set; } = (int)TimeSpan.FromMinutes(10).TotalMilliseconds;
    }
}
