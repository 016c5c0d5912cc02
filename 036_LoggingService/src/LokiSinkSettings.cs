using System;
using System.Linq;

namespace LoggingService
{
    /// <summary>
    /// Resolves the Loki sink's settings and says why a sink is not configured. Kept separate from
    /// <see cref="LogService"/> and free of its static state so the resolution rules - and the reason they
    /// refuse - are testable without booting the logger.
    /// </summary>
    public sealed class LokiSinkSettings
    {
        public const string UriKey = "serilog:write-to:Loki.uri";
        public const string UserNameKey = "serilog:write-to:Loki.credentials:Username";
        public const string PasswordKey = "serilog:write-to:Loki.credentials:Password";
        public const string EnvironmentKey = "serilog:enrich:with-property:env";
        public const string DefaultEnvironment = "Unknown";

        public string Uri { get; private set; }

        public string Login { get; private set; }

        public string Password { get; private set; }

        public string Environment { get; private set; }

        // Basic auth needs both halves; a username with no password is a config mistake, not a credential,
        // and sending it would just produce a 401 per batch that drops the whole sink.
        public bool HasCredentials
        {
            // TryResolve sets Login and Password together or leaves both null, so checking Login
            // alone is enough.
            get { return Login != null; }
        }

        private LokiSinkSettings()
        {
        }

        /// <summary>
        /// Resolves the Loki settings from a setting reader. <paramref name="getSetting"/> has to return
        /// <c>null</c> for anything unset. On failure returns a reason naming the exact setting that is missing
        /// or unusable. The environment is the one non-blocking value here: a missing <c>env</c> label only
        /// falls back to a default, it does not make the sink unusable.
        /// </summary>
        public static bool TryResolve(Func<string, string> getSetting, out LokiSinkSettings settings, out string reason)
        {
            if (getSetting == null)
            {
                throw new ArgumentNullException("getSetting");
            }

            // settings stays null on every false return, and reason is null only on success.
            settings = null;

            string rawUri = getSetting(UriKey);
            if (string.IsNullOrWhiteSpace(rawUri))
            {
                reason = $"App setting '{UriKey}' is missing or empty. The executable's .exe.config is probably absent from the install.";
                return false;
            }

            // The value is trimmed before parsing, but the reason quotes it untrimmed so stray
            // whitespace stays visible. A bare host such as "loki:3100/x" is rejected, as are
            // relative paths.
            if (!System.Uri.TryCreate(rawUri.Trim(), UriKind.Absolute, out System.Uri uri))
            {
                reason = $"App setting '{UriKey}' is not an absolute URL: '{rawUri}'.";
                return false;
            }

            if (uri.Scheme != System.Uri.UriSchemeHttp && uri.Scheme != System.Uri.UriSchemeHttps)
            {
                reason = $"App setting '{UriKey}' must be an http or https URL, got scheme '{uri.Scheme}': '{rawUri}'.";
                return false;
            }

            string login = getSetting(UserNameKey);
            string password = getSetting(PasswordKey);
            // An empty username counts as no credentials, but an empty password counts as a
            // password. Only a null password blocks credentials.
            bool hasCredentials = !string.IsNullOrEmpty(login) && password != null;

            string environment = getSetting(EnvironmentKey);
            // Whitespace-only values also fall back to "Unknown", so the env label is never blank.
            if (string.IsNullOrWhiteSpace(environment))
            {
                environment = DefaultEnvironment;
            }

            settings = new LokiSinkSettings
            {
                // Trailing slashes would produce '//loki/api/v1/push'.
                Uri = uri.OriginalString.TrimEnd('/'),
                Login = hasCredentials ? login : null,
                Password = hasCredentials ? password : null,
                Environment = environment
            };

            reason = null;
            return true;
        }
    }
}
