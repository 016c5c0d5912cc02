namespace LoggingService {

    using System;
    using System.Collections;
    using System.Collections.Concurrent;
    using System.Collections.Generic;
    using System.Configuration;
    using System.IO;
    using Newtonsoft.Json.Linq;

    /// <summary>
    /// Bounded Quality of Service telemetry configuration. Everything here is OFF by default:
    /// switches live in the app.config appSettings (<c>&lt;add key="Qos:..." value="..." /&gt;</c>)
    /// and any key can also be overridden per machine from <c>%APPDATA%\Caliber\dev-info.json</c>
    /// under a top-level <c>qos</c> section. The environment variable <c>CALIBER_QOS=1</c> forces the
    /// whole mechanism on for a single process regardless of the file settings.
    /// </summary>
    public static class QosConfig {

        private static readonly object _sync = new object();

        private static bool? _enabled;
        private static long? _minDurationMs;
        private static bool? _dedicatedFile;
        private static bool? _rootOnly;
        private static bool? _kpiOnly;
        private static bool? _captureParameters;
        private static int? _parameterValueMaxLength;
        private static int? _overheadHeartbeatMinutes;
        private static string[] _redactTokens;

        private static JObject _devInfoQos;
        private static bool _devInfoLoaded;
        private static string _databaseEnabled;
        private static bool _databaseResolved;
        private static bool _disabledMidProcess;

        private static readonly ConcurrentDictionary<string, bool> _areaCache =
            new ConcurrentDictionary<string, bool>(StringComparer.OrdinalIgnoreCase);
        private static readonly ConcurrentDictionary<string, long> _thresholdCache =
            new ConcurrentDictionary<string, long>(StringComparer.OrdinalIgnoreCase);
        private static readonly ConcurrentDictionary<string, bool> _kpiCache =
            new ConcurrentDictionary<string, bool>(StringComparer.OrdinalIgnoreCase);

        /// <summary>Test seam: drop every in-process cache so the next read consults the current configuration.</summary>
        internal static void ResetCachesForTests() {
            lock (_sync) {
                _enabled = null;
                _minDurationMs = null;
                _dedicatedFile = null;
                _rootOnly = null;
                _kpiOnly = null;
                _captureParameters = null;
                _parameterValueMaxLength = null;
                _overheadHeartbeatMinutes = null;
                _redactTokens = null;
                _devInfoQos = null;
                _devInfoLoaded = false;
                _databaseEnabled = null;
                _databaseResolved = false;
                _disabledMidProcess = false;
                _areaCache.Clear();
                _thresholdCache.Clear();
                _kpiCache.Clear();
            }
        }

        // ------------------------------------------------------------------ switches / globals

        /// <summary>
        /// True when the resolved shared setting (or, while unresolved, the local switch) is on,
        /// or CALIBER_QOS=1 forces it on.
        /// </summary>
        public static bool Enabled {
            get {
                // The result is cached for the process lifetime; only ApplyDatabaseSetting or the
                // test reset clear it, so later edits to app.config or the JSON file are not
                // picked up.
                if (_enabled == null) {
                    bool forced = string.Equals(
                        Environment.GetEnvironmentVariable("CALIBER_QOS"), "1", StringComparison.Ordinal);
                    // The shared value, once applied, replaces the local switch entirely, so an
                    // explicit shared "false" turns off a local "true" and a shared "true" turns
                    // on a local default.
                    bool local = IsTrue(_databaseEnabled ?? Setting("enabled", "Qos:Enabled"));
                    _enabled = forced || local;
                }
                return _enabled.Value;
            }
        }

        /// <summary>True once the shared installation environment setting has resolved this process mode.</summary>
        public static bool DatabaseSettingResolved => _databaseResolved;

        /// <summary>Normalized shared setting value: true, false, or null when indeterminate.</summary>
        public static string DatabaseEnabled => _databaseEnabled;

        /// <summary>True when a resolved local setting was later downgraded by an explicit shared OFF.</summary>
        internal static bool DisabledMidProcess => _disabledMidProcess;

        /// <summary>
        /// Applies the shared "QoS Logging Enabled" value once. Null/unknown is indeterminate and
        /// leaves the local setting in charge; OFF on a running local ON downgrades the process to
        /// OFF and marks <see cref="DisabledMidProcess"/>. Returns true when the mode changed.
        /// </summary>
        public static bool ApplyDatabaseSetting(string rawValue) {
            lock (_sync) {
                // Only the first call counts, even when it carried an indeterminate value; later
                // calls never change the mode.
                if (_databaseResolved) {
                    return false;
                }

                // Read before the shared value is stored so the comparison reflects the mode the
                // process has been running in.
                bool before = Enabled;
                _databaseResolved = true;
                _databaseEnabled = NormalizeBool(rawValue);
                // Clearing the cache forces Enabled to recompute against the shared value just
                // stored.
                _enabled = null;
                bool after = Enabled;
                // Only the ON-to-OFF direction is flagged; a shared ON that turns a local OFF
                // process on returns true without marking DisabledMidProcess.
                if (before && !after) {
                    _disabledMidProcess = true;
                }
                return before != after;
            }
        }

        /// <summary>Minimum root/boundary duration (ms) for an informational QoS sample; default 0 (emit all measured).</summary>
        public static long MinDurationMs {
            get {
                if (_minDurationMs == null) {
                    string raw = Setting("min-duration-ms", "Qos:MinDurationMs");
                    long parsed;
                    // Zero, negative, or unparseable values all fall back to 0, meaning no
                    // duration floor.
                    _minDurationMs = long.TryParse(raw, out parsed) && parsed > 0 ? parsed : 0L;
                }
                return _minDurationMs.Value;
            }
        }

        /// <summary>When true, QoS samples are written to a dedicated daily file.</summary>
        public static bool DedicatedFile {
            get {
                if (_dedicatedFile == null) {
                    _dedicatedFile = IsTrue(Setting("dedicated-file", "Qos:DedicatedFile"));
                }
                return _dedicatedFile.Value;
            }
        }

        /// <summary>When true, nested operation scopes (depth > 0) do not raise QoS samples.</summary>
        public static bool RootOnly {
            get {
                if (_rootOnly == null) {
                    _rootOnly = IsTrue(Setting("root-only", "Qos:RootOnly"));
                }
                return _rootOnly.Value;
            }
        }

        /// <summary>
        /// When true, only areas/operations that are <see cref="IsKpiArea">explicitly KPI</see> are kept for
        /// elective QoS samples; all others are dropped.
        /// </summary>
        public static bool KpiOnly {
            get {
                if (_kpiOnly == null) {
                    _kpiOnly = IsTrue(Setting("kpi-only", "Qos:KpiOnly"));
                }
                return _kpiOnly.Value;
            }
        }

        /// <summary>When true (the default), a short, ordered, bounded sample of method parameters is formatted into the sample.</summary>
        public static bool CaptureParameters {
            get {
                if (_captureParameters == null) {
                    // Anything other than an explicit "false", including a missing key or a typo,
                    // leaves capture on.
                    _captureParameters = !IsFalse(Setting("capture-parameters", "Qos:CaptureParameters"));
                }
                return _captureParameters.Value;
            }
        }

        /// <summary>Maximum characters taken from a single parameter value ToString (default 256).</summary>
        public static int ParameterValueMaxLength {
            get {
                if (_parameterValueMaxLength == null) {
                    string raw = Setting("parameter-value-max-length", "Qos:ParameterValueMaxLength");
                    int parsed;
                    // Zero or negative is rejected here, so Truncate always receives a positive
                    // limit from this setting.
                    _parameterValueMaxLength = int.TryParse(raw, out parsed) && parsed > 0 ? parsed : 256;
                }
                return _parameterValueMaxLength.Value;
            }
        }

        // ------------------------------------------------------------------ per functional area

        /// <summary>
        /// Whether QoS samples are emitted for a functional area. A dotted functional area inherits
        /// a disabled prefix: <c>Data.Employee.Get.List</c> follows <c>Data.Employee.Get</c>,
        /// <c>Data.Employee</c>, then <c>Data</c> until a more specific rule answers. No matching
        /// rule means the area is enabled.
        /// </summary>
        public static bool IsAreaEnabled(string functionalArea) {
            if (string.IsNullOrEmpty(functionalArea)) {
                return true;
            }
            // Results are cached per area name, case-insensitively, so a later change to the file
            // or app settings is not seen for an area already asked about.
            return _areaCache.GetOrAdd(functionalArea, area => {
                JObject perArea = DevInfoToken("areas") as JObject;
                // The whole file section is searched before app settings, so any file rule, even a
                // less specific ancestor, beats a more specific app-settings rule.
                foreach (string candidate in AreaPrefixes(area)) {
                    JToken fileValue = perArea == null ? null : perArea[candidate];
                    if (fileValue != null) {
                        // Only an explicit "false" disables; any other present value, such as "0"
                        // or "off", counts as enabled and stops the prefix walk.
                        return !IsFalse(fileValue.ToString());
                    }
                }
                foreach (string candidate in AreaPrefixes(area)) {
                    string appValue = ConfigurationManager.AppSettings["Qos:Area:" + candidate];
                    if (appValue != null) {
                        return !IsFalse(appValue);
                    }
                }
                return true;
            });
        }

        // ------------------------------------------------------------------ per-area threshold

        /// <summary>
        /// Minimum duration (ms) for THIS area's samples: longest inherited rule
        /// (<c>Data.Employee.Get.List</c>, <c>Data.Employee.Get</c>, then <c>Data</c>) wins before
        /// the global floor.
        /// </summary>
        public static long MinDurationMsFor(string functionalArea) {
            if (string.IsNullOrEmpty(functionalArea)) {
                return MinDurationMs;
            }
            return _thresholdCache.GetOrAdd(functionalArea, area => {
                JObject perArea = DevInfoToken("min-duration-ms-by-area") as JObject;
                foreach (string candidate in AreaPrefixes(area)) {
                    JToken fileValue = perArea == null ? null : perArea[candidate];
                    long parsedFile;
                    // A value that does not parse as a long is skipped and the walk continues to
                    // the parent prefix rather than stopping.
                    if (fileValue != null && long.TryParse(fileValue.ToString(), out parsedFile)) {
                        // Negative thresholds are clamped to 0 so every duration passes.
                        return parsedFile < 0 ? 0L : parsedFile;
                    }
                }
                foreach (string candidate in AreaPrefixes(area)) {
                    long parsed;
                    string raw = ConfigurationManager.AppSettings["Qos:Area:" + candidate + ":MinDurationMs"];
                    if (long.TryParse(raw, out parsed)) {
                        return parsed < 0 ? 0L : parsed;
                    }
                }
                // This global fallback is captured into the per-area cache, so it stays fixed for
                // that area afterwards.
                return MinDurationMs;
            });
        }

        /// <summary>
        /// True when this area / operation is designated as a KPI. KPI samples may carry a non-zero
        /// overhead heartbeat (see <see cref="OverheadHeartbeatMinutes"/>) and are kept in
        /// <see cref="KpiOnly"/> mode.
        /// </summary>
        public static bool IsKpiArea(string functionalArea) {
            if (string.IsNullOrEmpty(functionalArea)) {
                return false;
            }
            return _kpiCache.GetOrAdd(functionalArea, area => {
                JToken fileValue = DevInfoToken("kpi");
                JArray list = fileValue as JArray;
                if (list != null) {
                    // Array form: a listed ancestor marks every descendant as KPI, e.g. listing
                    // "Data" makes "Data.Employee.Get" a KPI; there is no way to exclude a
                    // descendant here.
                    foreach (JToken item in list) {
                        foreach (string candidate in AreaPrefixes(area)) {
                            string name = item == null ? null : item.ToString();
                            if (string.Equals(name, candidate, StringComparison.OrdinalIgnoreCase)) {
                                return true;
                            }
                        }
                    }
                }

                // Object form: the most specific key present decides, so a child set to "false"
                // overrides an ancestor set to "true".
                JObject map = fileValue as JObject;
                if (map != null) {
                    foreach (string candidate in AreaPrefixes(area)) {
                        JToken pair = map[candidate];
                        if (pair != null) {
                            return IsTrue(pair.ToString());
                        }
                    }
                }

                // App settings only add KPIs: a "false" here does not stop the walk, so an
                // ancestor set to "true" still applies.
                foreach (string candidate in AreaPrefixes(area)) {
                    if (IsTrue(ConfigurationManager.AppSettings["Qos:Kpi:" + candidate])) {
                        return true;
                    }
                }

                return false;
            });
        }

        // ------------------------------------------------------------------ overhead heartbeat

        /// <summary>
        /// Period (minutes) at which one KPI scope may carry its accumulated bounded overhead counters
        /// (<see cref="QosCounters.OverheadTicks"/>). Default 5; 0 disables per-KPI heartbeats.
        /// </summary>
        public static int OverheadHeartbeatMinutes {
            get {
                if (_overheadHeartbeatMinutes == null) {
                    int parsed;
                    string raw = Setting("overhead-heartbeat-minutes", "Qos:OverheadHeartbeatMinutes");
                    // Negative values clamp to 0 (disabled); unparseable or missing gives the
                    // default of 5.
                    _overheadHeartbeatMinutes = int.TryParse(raw, out parsed)
                        ? Math.Max(0, parsed)
                        : 5;
                }
                return _overheadHeartbeatMinutes.Value;
            }
        }

        /// <summary>
        /// Candidate settings keys from most specific to least specific. A disabled ancestor
        /// rule acts as a prefix and disables its descendants; a child rule may re-enable a
        /// descendant because child rules are evaluated first.
        /// </summary>
        private static IEnumerable<string> AreaPrefixes(string area) {
            string current = area;
            while (!string.IsNullOrEmpty(current)) {
                yield return current;
                int separator = current.LastIndexOf('.');
                // A leading dot (separator 0) ends the walk instead of producing an empty prefix;
                // e.g. "Data.Employee.Get" yields "Data.Employee.Get", "Data.Employee", "Data".
                if (separator <= 0) {
                    yield break;
                }
                current = current.Substring(0, separator);
            }
        }

        // ------------------------------------------------------------------ parameter redaction

        /// <summary>
        /// True when <paramref name="parameterName"/> contains any configured redaction token
        /// (case-insensitive), meaning its VALUE must never be captured or logged.
        /// </summary>
        public static bool IsRedactedParameterName(string parameterName) {
            if (string.IsNullOrEmpty(parameterName)) {
                return false;
            }
            // Built lazily without the lock; concurrent first callers may each build the same
            // array, and the last assignment wins.
            if (_redactTokens == null) {
                var tokens = new List<string>(
                    new[] { "password", "pwd", "secret", "token", "connectionstring", "connstring", "cnstring", "cnstr", "apikey", "ssn", "taxid" });
                string extra = Setting("redact-parameters", "Qos:RedactParameters");
                if (!string.IsNullOrWhiteSpace(extra)) {
                    foreach (string part in extra.Split(',')) {
                        if (!string.IsNullOrWhiteSpace(part)) {
                            tokens.Add(part.Trim());
                        }
                    }
                }
                _redactTokens = tokens.ToArray();
            }
            foreach (string token in _redactTokens) {
                // Substring match, so "pwd" also redacts a parameter named "newPwdHash", and short
                // extra tokens can redact more names than intended.
                if (parameterName.IndexOf(token, StringComparison.OrdinalIgnoreCase) >= 0) {
                    return true;
                }
            }
            return false;
        }

        // ------------------------------------------------------------------ value resolution

        private static string Setting(string devInfoName, string appSettingKey) {
            JToken fileValue = DevInfoToken(devInfoName);
            // Arrays and objects are not scalar settings, so they fall through to app settings
            // instead of being stringified.
            if (fileValue != null && fileValue.Type != JTokenType.Null && fileValue.Type != JTokenType.Array && fileValue.Type != JTokenType.Object) {
                return fileValue.ToString();
            }
            return ConfigurationManager.AppSettings[appSettingKey];
        }

        private static JToken DevInfoToken(string name) {
            // Double-checked load; the file is read at most once per process unless the test reset
            // clears the flag.
            if (!_devInfoLoaded) {
                lock (_sync) {
                    if (!_devInfoLoaded) {
                        _devInfoQos = LoadDevInfoQosSection();
                        _devInfoLoaded = true;
                    }
                }
            }
            return _devInfoQos == null ? null : _devInfoQos[name];
        }

        private static JObject LoadDevInfoQosSection() {
            try {
                string path = DevInfoPathOverride ?? Path.Combine(
                    Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Caliber", "dev-info.json");
                if (!File.Exists(path)) {
                    return null;
                }
                // A missing "qos" section or a non-object value yields null, which behaves like no
                // file.
                return JObject.Parse(File.ReadAllText(path))["qos"] as JObject;
            } catch {
                return null;
            }
        }

        /// <summary>Test seam: read dev-info from this path instead of %APPDATA%\Caliber\dev-info.json.</summary>
        internal static string DevInfoPathOverride;

        private static string NormalizeBool(string value) {
            string trimmed = value == null ? null : value.Trim();
            // "1" and "0" are accepted only for the shared value; the local IsTrue/IsFalse checks
            // recognise only the words.
            if (string.Equals(trimmed, "1", StringComparison.Ordinal) || IsTrue(trimmed)) {
                return "true";
            }
            if (string.Equals(trimmed, "0", StringComparison.Ordinal) || IsFalse(trimmed)) {
                return "false";
            }
            // Null means indeterminate: Enabled then falls back to the local setting.
            return null;
        }

        private static bool IsTrue(string value) =>
            string.Equals(value, "true", StringComparison.OrdinalIgnoreCase);

        private static bool IsFalse(string value) =>
            string.Equals(value, "false", StringComparison.OrdinalIgnoreCase);
    }
}
