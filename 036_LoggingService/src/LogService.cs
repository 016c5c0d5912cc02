using Newtonsoft.Json.Linq;
using Serilog;
using Serilog.Configuration;
using Serilog.Context;
using Serilog.Core;
using Serilog.Debugging;
using Serilog.Events;
using Serilog.Filters;
using Serilog.Formatting.Json;
using Serilog.Sinks.Grafana.Loki;
using System;
using System.IO;

namespace LoggingService
{
    public static class LogService
    {
        /// <summary>
        /// Stays null until InitSerilog or InitFallback runs. IsInitialized and GetLogger both
        /// depend on this.
        /// </summary>
        private static ILogger _logger;

        /// <summary>Undecorated logger all per-user copies derive from; <see cref="BeforeLoginFromLastKnownUser"/> and <see cref="AfterLogin"/> must not compound.</summary>
        private static ILogger _baseLogger;

        /// <summary>
        /// The effective Serilog logger, exposed for the QoS heartbeat. <see cref="BeforeLoginFromLastKnownUser"/>
        /// and <see cref="AfterLogin"/> reassign <c>_logger</c> to a per-user child logger, so the heartbeat must
        /// read this rather than holding its own reference.
        /// </summary>
        internal static ILogger CurrentLogger
        {
            get { return _logger; }
        }

        private const string DefaultLogFilePath = "%appdata%/Caliber/Serilog.txt";

        /// <summary>Path the dedicated QoS file sink writes to, set by <see cref="InitSerilog(string)"/>;
        /// null when QoS isn't diverted into its own file. The QoS heartbeat reads this to measure how
        /// fast QoS events are arriving.</summary>
        internal static string QosLogPath { get; private set; }

        /// <summary>
        /// Whether a logging pipeline has been built. <c>false</c> means logging is
        /// still running on <c>Serilog.Log.Logger</c>'s default black hole.
        /// </summary>
        public static bool IsInitialized
        {
            get { return _logger != null; }
        }

        public static void InitSerilog(string pVersion)
        {
            InitSerilog(pVersion, key => System.Configuration.ConfigurationManager.AppSettings[key]);
        }

        /// <summary>
        /// <paramref name="getSetting"/> lets callers resolve the Loki settings from their own settings store;
        /// the single-argument overload reads them from app.config. It must not be <c>null</c>.
        /// </summary>
        public static void InitSerilog(string pVersion, Func<string, string> getSetting)
        {
            if (getSetting == null)
            {
                throw new ArgumentNullException("getSetting");
            }

            // Overrides match by SourceContext prefix, so anything logged through
            // LoggerExtensions.EssentialInfo passes whatever minimum level app.config sets.
            // FromLogContext is also what carries MethodTimeLogger's QosOperationId scopes onto
            // every event.
            LoggerConfiguration serilogConfig = new LoggerConfiguration()
              .ReadFrom.AppSettings()  // Reads from App.config / Web.config
              .Enrich.FromLogContext() // This is needed for the ILogger.ForContext to correctly log elements overriding SourceContext
              .MinimumLevel.Override("EssentialInfo", LogEventLevel.Verbose)
              .WriteTo.Debug(new JsonFormatter()) // for the json formated file to be used for log viewer.
              .Enrich.WithProperty("Version", pVersion)
              .Enrich.WithProperty("Build", Environment.Is64BitProcess ? "x64" : "x86")
              .Enrich.With<SystemInformationEnricher>()
              ;

            // The reason is kept rather than logged here, because nothing can be logged until the
            // root logger exists below.
            string lokiBypass = TryAddLokiSink(serilogConfig, getSetting);

            // QoS off the shared file: its volume would otherwise crowd the main log file.
            // QoS events get their own rolling file next to it, with the same field schema.
            if (QosConfig.DedicatedFile)
            {
                // The path is read from app.config directly, not through getSetting, so the QoS
                // file sits beside the main file sink. DefaultLogFilePath is used when the key is
                // unset.
                string rawPath = Environment.ExpandEnvironmentVariables(
                    System.Configuration.ConfigurationManager.AppSettings["serilog:write-to:File.path"]
                        ?? DefaultLogFilePath);
                // Example: "%appdata%/Caliber/Serilog.txt" expands under the roaming profile and
                // gives "…\Caliber\CaliberQos.txt". "." applies only when GetDirectoryName returns
                // null, as it does for a root path.
                string qosLogPath = Path.Combine(Path.GetDirectoryName(rawPath) ?? ".", "CaliberQos.txt");
                QosLogPath = qosLogPath;
                // FromSource("Qos") matches the contexts "Qos" and "Qos.*", which are the prefixes
                // Emit and EmitHeartbeat set. 10485760 bytes is 10 MiB per file, and at most 10
                // files are kept.
                serilogConfig = serilogConfig.WriteTo.Logger(lc => lc
                    .Filter.ByIncludingOnly(Matching.FromSource("Qos"))
                    .WriteTo.File(new JsonFormatter(), qosLogPath,
                        fileSizeLimitBytes: 10485760,
                        rollOnFileSizeLimit: true,
                        retainedFileCountLimit: 10
                        // shared:true omitted: no competing writer, and the shared lock
                        // is the single biggest added per-write cost on a file share.
                    ));
            }

            // Must come before the Loki warning, because _logger is null until SetRootLogger runs.
            SetRootLogger(serilogConfig.CreateLogger());

            // A missing Loki sink would otherwise leave telemetry silently local-only.
            if (lokiBypass != null)
            {
                _logger
                    .ForContext(typeof(LogService))
                    .ForContext("eventName", "logging.loki.disabled")
                    .Warning("Grafana Loki sink disabled - telemetry is local only. {Reason}", lokiBypass);
            }
        }

        /// <summary>
        /// Adds the Loki sink, or explains exactly why it could not be added instead of falling back silently.
        /// Returns a one-line reason when telemetry is going to be local-only, <c>null</c> when it worked.
        /// </summary>
        private static string TryAddLokiSink(LoggerConfiguration configuration, Func<string, string> getSetting)
        {
            if (!LokiSinkSettings.TryResolve(getSetting, out LokiSinkSettings settings, out string reason))
            {
                return reason;
            }

            try
            {
                LokiCredentials credentials = settings.HasCredentials
                    ? new LokiCredentials { Login = settings.Login, Password = settings.Password }
                    : null;

                // WriteTo adds the sink to this same configuration instance, so the return value
                // is not needed.
                configuration.WriteTo.GrafanaLoki(
                    settings.Uri,
                    labels: new[]
                    {
                        new LokiLabel { Key = "app", Value = "caliberdesktop" },
                        new LokiLabel { Key = "env", Value = settings.Environment }
                    },
                    credentials: credentials,
                    tenant: "melribex",
                    batchPostingLimit: 1000,
                    textFormatter: new JsonFormatter());

                return null;
            }
            catch (Exception ex)
            {
                // A throwing sink constructor becomes a reason string, so initialization continues
                // with local sinks only instead of failing.
                return $"The Loki sink could not be created for '{settings.Uri}': {ex.GetType().Name}: {ex.Message}";
            }
        }

        /// <summary>
        /// Last-resort logging pipeline for when the configured one cannot be built. Writes to the same
        /// file <c>DefaultLogFilePath</c> resolves to, and logs <paramref name="cause"/> as the reason.
        /// </summary>
        public static void InitFallback(string pVersion, Exception cause)
        {
            try
            {
                // Only the built-in default path is used here, not the app.config setting, so this
                // pipeline does not depend on app settings.
                string filePath = Environment.ExpandEnvironmentVariables(DefaultLogFilePath);
                SetRootLogger(new LoggerConfiguration()
                    .MinimumLevel.Information()
                    .Enrich.FromLogContext()
                    .Enrich.WithProperty("Version", pVersion)
                    .Enrich.WithProperty("Build", Environment.Is64BitProcess ? "x64" : "x86")
                    .Enrich.WithProperty("LoggingMode", "fallback")
                    .WriteTo.Debug(new JsonFormatter())
                    .WriteTo.File(new JsonFormatter(), filePath, rollOnFileSizeLimit: true, shared: true,
                        retainedFileCountLimit: 10, fileSizeLimitBytes: 10L * 1024 * 1024)
                    .CreateLogger());
            }
            catch
            {
                // Even the Debug/file sinks failed (e.g. no write access to %appdata%). Give callers a
                // valid, severed logger rather than null, so their first logging call cannot NRE.
                SetRootLogger(new LoggerConfiguration().CreateLogger());
            }

            try
            {
                // Both branches above call SetRootLogger, so _logger is non-null here.
                _logger.ForContext(typeof(LogService))
                    .ForContext("eventName", "logging.init.failed")
                    .Error(cause, "The configured Serilog pipeline could not be built; running with fallback file logging only");
            }
            catch
            {
                // Logging the failure must not throw either.
            }
        }

        private static void SetRootLogger(ILogger logger)
        {
            // All three are replaced together. Re-initializing drops any identity stamped earlier
            // until AfterLogin or BeforeLoginFromLastKnownUser runs again. Log.Logger is set so
            // code using Serilog's static Log writes into the same pipeline.
            _logger = logger;
            _baseLogger = _logger;
            Log.Logger = _logger;
        }

        public static void AfterLogin(string pUserName, string pUserType, int pMgmtCoID, int pCustomerId, string pMgmtCoName)
        {
            ApplyIdentity(pUserName, pMgmtCoID, pCustomerId, pMgmtCoName, "session");
        }

        /// <summary>
        /// The app can run code paths before the user has logged in, which would emit telemetry with an
        /// empty user identity. When a previous login exists, stamp the logger with that last known user's
        /// identity so pre-login telemetry is attributed to a real user, company and customer.
        /// </summary>
        public static void BeforeLoginFromLastKnownUser(string pUserName, int pMgmtCoID, int pCustomerId, string pMgmtCoName)
        {
            ApplyIdentity(pUserName, pMgmtCoID, pCustomerId, pMgmtCoName, "last-known");
        }

        /// <summary>
        /// Re-stamps the active logger, derived from the base logger, with user/customer identity properties
        /// and where that identity came from.
        /// </summary>
        private static void ApplyIdentity(string pUserName, int pMgmtCoID, int pCustomerId, string pMgmtCoName, string source)
        {
            // Identity applied before any initialization is discarded, not remembered for later.
            if (_baseLogger == null)
            {
                return;
            }

            // Built from _baseLogger, not _logger, so moving from "last-known" to "session"
            // replaces the identity properties instead of stacking a second set.
            _logger = _baseLogger
                .ForContext("UserName", pUserName)
                .ForContext("MgmtCoID", pMgmtCoID)
                .ForContext("CustomerID", pCustomerId)
                .ForContext("CustomerName", pMgmtCoName)
                .ForContext("IdentitySource", source);
        }

        public static ILogger GetLogger(Type type, object instanceOfType = null)
        {
            // Requires prior initialization: with _logger still null this throws
            // NullReferenceException, which is why the audit classes check IsInitialized first.
            var logger = _logger.ForContext(type); // Used to make available the SourceClass property
            if (instanceOfType != null)
            {
                // Used to make available the ClassInstance property - business logic calling should provide .this as the 2nd param.
                logger = logger.ForContext("ClassInstance", instanceOfType, destructureObjects: true); // The `destructureObjects: true` logs the object's structure instead of its ToString().
            }

            return logger;
        }

        /// <summary>
        /// Flushes the static Log.Logger, which SetRootLogger keeps pointing at the base pipeline.
        /// Without this, batched Loki posts and file buffers pending at exit can be lost.
        /// </summary>
        public static void ShutDownLogger()
        {
            // This Close's any file streams or similar; needed for well behave async logging.
            Log.CloseAndFlush();
        }
    }
}
