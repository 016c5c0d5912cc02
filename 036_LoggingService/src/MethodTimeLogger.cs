using Serilog;
using Serilog.Context;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;

namespace LoggingService
{
    /// <summary>
    /// Emits the per-method QoS timing event. Lives in the LoggingService package because the logger
    /// lives here, so each consuming application calls it the same way.
    /// </summary>
    public partial class MethodTimeLogger
    {
        /// <summary>QoS methods currently executing, as a parent/child timing tree.</summary>
        private sealed class QosOperation
        {
            /// <summary>
            /// Parent links form the stack of open frames. Depth 0 and a null Parent mark the root,
            /// the only frame that owns Scopes.
            /// </summary>
            public QosOperation Parent;
            public MethodBase Method;
            public Guid OperationId;
            public string RootMethodName;
            public string FunctionalArea;
            public int Depth;
            public bool Kpi;
            public bool Faulted;
            public string FaultType;
            public IDisposable[] Scopes;
            // Built by Enter when QosConfig.CaptureParameters is on. Dictionary<string,object>
            // so the event keeps the captured values structured (`QosMethodProperties`).
            public Dictionary<string, object> Parameters;
            // Allocated eagerly: Log reads it unconditionally to fold this operation's
            // subtree into its parent.
            public QosCounters Counters = new QosCounters();
        }

        // Current operation belongs to the logical execution context, not to a shared instance or a
        // thread, so work that resumes on another thread after an await still joins the same tree.
        private static readonly AsyncLocal<QosOperation> Current = new AsyncLocal<QosOperation>();

        public static void Enter(MethodBase method, string functionalArea, object[] parameterValues)
        {
            Enter(method, functionalArea, parameterValues, kpi: false);
        }

        public static void Enter(MethodBase method, string functionalArea, object[] parameterValues, bool kpi)
        {
            if (!QosConfig.Enabled)
            {
                return;
            }

            try
            {
                // The frame is pushed first, then read back from Current to attach parameters.
                Enter(method, functionalArea, kpi);
                QosOperation operation = Current.Value;
                // With KpiOnly on, formatting is skipped for non-KPI frames outside the Data area.
                // Frames under Data still get parameters, since DbCallDisplayName reads spName or
                // SQL from them for the parent's rollup.
                bool formatParameters = operation != null && (!QosConfig.KpiOnly || operation.Kpi || QosAccounting.IsUnderArea(functionalArea, "Data"));
                if (QosConfig.CaptureParameters && formatParameters)
                {
                    long formatStart = Stopwatch.GetTimestamp();
                    Current.Value.Parameters = QosParameterFormatter.Build(method, parameterValues);
                    long formatTicks = Stopwatch.GetTimestamp() - formatStart;

                    // Charged to both categories so the two figures in a heartbeat stay commensurable:
                    // this block runs outside Enter's own clock.
                    QosOverhead.Add(ref QosOverhead.ParameterFormatTicks, formatTicks);
                    QosOverhead.Add(ref QosOverhead.EnterTicks, formatTicks);
                    // Also counted in this frame's own overhead, so its QosOverheadMs includes the
                    // formatting.
                    Current.Value.Counters.OverheadTicks += formatTicks;
                }
            }
            catch
            {
                // QoS is telemetry, never a failure mode for the method it instruments.
            }
        }

        // Overload without parameter capture.
        public static MethodTimeLogger Enter(MethodBase method, string functionalArea)
        {
            return Enter(method, functionalArea, kpi: false);
        }

        /// <summary>Opens the method's frame; the returned handle logs the elapsed time when disposed (a Using block).</summary>
        public static MethodTimeLogger Enter(MethodBase method, string functionalArea, bool kpi)
        {
            if (!QosConfig.Enabled)
            {
                return new MethodTimeLogger(method, functionalArea, Stopwatch.StartNew());
            }

            // Taken before the try so the finally measures everything, including EnsureHeartbeat's
            // one-time setup on the first call.
            long enterStart = Stopwatch.GetTimestamp();

            // Hoisted out of the try so the finally can charge this call its own cost.
            QosOperation operation = null;
            try
            {
                EnsureHeartbeat();
                QosOperation parent = Current.Value;
                // KPI is decided per frame: a child of a KPI frame is KPI only if its own flag or
                // area makes it one.
                operation = new QosOperation
                {
                    Parent = parent,
                    Method = method,
                    FunctionalArea = functionalArea,
                    Kpi = kpi || QosConfig.IsKpiArea(functionalArea)
                };
                // Only a root gets a new OperationId and LogContext scopes, and children copy the
                // id. While the root is open, every event logged in this context carries these
                // properties, log_type included, not just QoS events.
                if (parent == null)
                {
                    operation.OperationId = Guid.NewGuid();
                    operation.RootMethodName = MethodDisplayName(method);
                    operation.Depth = 0;

                    // Caller-context properties let one query reconstruct a whole workflow.
                    operation.Scopes = new[]
                    {
                        LogContext.PushProperty("QosOperationId", operation.OperationId),
                        LogContext.PushProperty("QosRootMethod", operation.RootMethodName),
                        LogContext.PushProperty("QosRootArea", functionalArea),
                        LogContext.PushProperty("log_type", "QOS")
                    };
                }
                else
                {
                    operation.OperationId = parent.OperationId;
                    operation.RootMethodName = parent.RootMethodName;
                    operation.Depth = parent.Depth + 1;
                }

                // Published only once the frame is complete. If anything above throws, Current is
                // unchanged and the matching Log counts an unmatched pop.
                Current.Value = operation;
            }
            catch
            {
                // QoS is telemetry, never a failure mode for the method it instruments.
            }
            finally
            {
                long enterTicks = Stopwatch.GetTimestamp() - enterStart;
                // Counted even when the try failed, so EnterCalls equals the number of Enter calls
                // made while QoS is enabled.
                QosOverhead.Increment(ref QosOverhead.EnterCalls);
                QosOverhead.Add(ref QosOverhead.EnterTicks, enterTicks);
                if (operation != null)
                {
                    operation.Counters.OverheadTicks += enterTicks;
                }
            }
            return new MethodTimeLogger(method, functionalArea, Stopwatch.StartNew());
        }

        public static void Fault(MethodBase method, Exception exception)
        {
            if (!QosConfig.Enabled)
            {
                return;
            }

            try
            {
                // Only marks the frame; the outcome is written when Log pops it. A fault with no
                // matching open frame is ignored.
                QosOperation operation = FindFrame(method);
                if (operation == null)
                {
                    return;
                }

                operation.Faulted = true;
                // A null exception is recorded as "Unknown".
                operation.FaultType = exception?.GetType().Name ?? "Unknown";
                QosOverhead.Increment(ref QosOverhead.Faults);
            }
            catch
            {
                // QoS is telemetry, never a failure mode for the method it instruments.
            }
        }

        public static void Log(MethodBase method, long milliseconds, string functionalArea)
        {
            if (!QosConfig.Enabled)
            {
                // A mid-process on->off still has open frames holding log context scopes,
                // so drain them without emitting anything.
                if (QosConfig.DisabledMidProcess)
                {
                    // Pops the frame so the root's LogContext scopes are disposed and do not stay
                    // attached to this context's later events.
                    DrainFrame(method);
                }
                return;
            }

            // Timed here rather than in Emit, so the whole cost of this call is measured.
            long logStart = Stopwatch.GetTimestamp();
            QosOperation operation = null;
            try
            {
                // May also discard orphaned frames above the match; see PopOperation.
                operation = PopOperation(method);
                if (operation == null)
                {
                    // A swallowed count, never a thrown exception: a log site that has lost track of
                    // its frame must not start throwing once it reaches production.
                    QosOverhead.Increment(ref QosOverhead.UnmatchedPops);
                }
                // Counters roll up into the parent whether or not this frame's own event is
                // emitted below.
                if (operation?.Parent != null)
                {
                    // Before the emit decision: a child that is dropped still happened, and losing it
                    // would distort the parent's rollup.
                    string dbCallName = DbCallDisplayName(method, operation);
                    lock (operation.Parent.Counters)
                    {
                        QosAccounting.AccumulateChild(operation.Parent.Counters, operation.Counters, functionalArea, milliseconds, dbCallName);
                    }
                }

                // An unmatched pop can still count as KPI by area alone, and it is treated as
                // depth 0.
                bool kpi = operation?.Kpi == true || QosConfig.IsKpiArea(functionalArea);
                int depth = operation?.Depth ?? 0;

                // A null result means emit. Otherwise the string names the drop category handed to
                // RecordDrop.
                string dropReason = QosAccounting.EmitDecision(kpi, functionalArea, milliseconds, depth);
                if (dropReason == null)
                {
                    Emit(method, milliseconds, functionalArea, operation, kpi);
                }
                else
                {
                    QosOverhead.RecordDrop(dropReason);
                }

                // Disposed in reverse push order, as LogContext scopes nest. Frames skipped by
                // PopOperation are never roots, so no scopes are stranded there.
                if (operation != null && operation.Parent == null && operation.Scopes != null)
                {
                    for (int i = operation.Scopes.Length - 1; i >= 0; i--)
                    {
                        operation.Scopes[i]?.Dispose();
                    }
                }
            }
            catch
            {
                // QoS is telemetry, never a failure mode for the method it instruments.
            }
            finally
            {
                long logTicks = Stopwatch.GetTimestamp() - logStart;
                QosOverhead.Increment(ref QosOverhead.LogCalls);
                QosOverhead.Add(ref QosOverhead.LogTicks, logTicks);
                if (operation?.Parent != null)
                {
                    // Into the PARENT's overhead, not this operation's: this operation's event has
                    // already been written.
                    lock (operation.Parent.Counters)
                    {
                        operation.Parent.Counters.OverheadTicks += logTicks;
                    }
                }
            }
        }

        private static void Emit(MethodBase method, long milliseconds, string functionalArea, QosOperation operation, bool kpi)
        {
            // Read on each call rather than cached, so identity stamped after login reaches QoS
            // events.
            ILogger logger = LogService.CurrentLogger;
            if (logger == null)
            {
                return;
            }

            Type declaringType = method?.DeclaringType;
            // The "Qos." prefix is what routes this event to the dedicated QoS file filter set up
            // in InitSerilog.
            ILogger contextLogger = logger
                .ForContext("SourceContext", "Qos." + (declaringType?.FullName ?? "Unknown"));

            if (operation?.Parameters != null)
            {
                // true destructures the dictionary, so captured values stay structured instead of
                // being flattened to a string.
                contextLogger = contextLogger.ForContext("QosMethodProperties", operation.Parameters, true);
            }

            contextLogger = contextLogger.ForContext("QosOutcome", operation != null && operation.Faulted ? "Faulted" : "Success");
            if (operation != null && operation.Faulted)
            {
                contextLogger = contextLogger.ForContext("QosFaultType", operation.FaultType);
            }

            if (kpi)
            {
                contextLogger = contextLogger.ForContext("QosKpi", true);
            }

            QosCounters counters = operation?.Counters;
            // Null only for an unmatched pop, whose event then carries no overhead or rollup
            // properties.
            if (counters != null)
            {
                // Every QoS record carries its own overhead, so the total cost of QoS itself stays
                // measurable from production telemetry.
                contextLogger = contextLogger.ForContext("QosOverheadMs", QosAccounting.TicksToMilliseconds(counters.OverheadTicks));

                // Only operations with a rollup get the rollup properties.
                if (counters.HasRollup)
                {
                    contextLogger = contextLogger
                        .ForContext("QosChildCount", counters.ChildCount)
                        .ForContext("QosDbCalls", counters.DbCalls)
                        .ForContext("QosDbMs", counters.DbMs)
                        .ForContext("QosDbMaxMs", counters.DbMaxMs)
                        .ForContext("QosDbSlowest", counters.DbSlowest)
                        .ForContext("QosDeliveryMs", counters.DeliveryMs);
                }
            }

            // QosParentMethod is null for a root frame and for an unmatched pop.
            contextLogger.Information(
                "QoS {FunctionalArea} {QosClass}.{QosMethod} took {DurationMs} ms (depth {QosDepth}, parent {QosParentMethod})",
                functionalArea,
                declaringType?.Name ?? "Unknown",
                method?.Name ?? "Unknown",
                milliseconds,
                operation?.Depth ?? 0,
                operation?.Parent != null ? MethodDisplayName(operation.Parent.Method) : null);
            // Counted only after the write call returns without throwing.
            QosOverhead.Increment(ref QosOverhead.Emitted);
            if (kpi)
            {
                QosOverhead.Increment(ref QosOverhead.KpiEmitted);
            }
        }

        /// <summary>
        /// The display name of a database call for the parent's rollup: the method name, followed by the
        /// stored procedure name or SQL text taken from the call's own captured parameters when present.
        /// </summary>
        private static string DbCallDisplayName(MethodBase method, QosOperation operation)
        {
            string name = MethodDisplayName(method);
            Dictionary<string, object> parameters = operation?.Parameters;
            if (parameters == null)
            {
                return name;
            }

            // Stored procedure name first, else the SQL text.
            if (!parameters.TryGetValue("spName", out object value) && !parameters.TryGetValue("SQL", out value))
            {
                return name;
            }

            string text = value?.ToString();
            if (string.IsNullOrWhiteSpace(text))
            {
                return name;
            }

            text = text.Trim();
            // Example: a 200-character SQL text is cut to its first 80 characters plus "…", giving
            // "Repo.Query [SELECT …]".
            if (text.Length > 80)
            {
                text = text.Substring(0, 80) + "…";
            }

            return name + " [" + text + "]";
        }

        /// <summary>
        /// Pops this scope's own frame. A frame further down the chain is found and popped too, together
        /// with anything above it, so an orphan frame cannot strand every later event in this context.
        /// </summary>
        private static QosOperation PopOperation(MethodBase method)
        {
            QosOperation top = Current.Value;
            if (top == null)
            {
                return null;
            }

            // The usual case for properly nested calls. Matching is by reference, so Enter and Log
            // must pass the same MethodBase instance.
            if (ReferenceEquals(top.Method, method))
            {
                Current.Value = top.Parent;
                return top;
            }

            // A match further down moves Current to that frame's parent, discarding every frame
            // above it. With recursion, the innermost frame for the method is matched first.
            for (QosOperation frame = top.Parent; frame != null; frame = frame.Parent)
            {
                if (ReferenceEquals(frame.Method, method))
                {
                    Current.Value = frame.Parent;
                    return frame;
                }
            }

            // No match leaves Current untouched.
            return null;
        }

        /// <summary>Pops the caller's own frame without emitting. For tidying up when QoS was switched off mid-process.</summary>
        private static void DrainFrame(MethodBase method)
        {
            try
            {
                QosOperation operation = PopOperation(method);
                if (operation != null && operation.Parent == null && operation.Scopes != null)
                {
                    for (int i = operation.Scopes.Length - 1; i >= 0; i--)
                    {
                        operation.Scopes[i]?.Dispose();
                    }
                }
            }
            catch
            {
                // QoS is telemetry, never a failure mode for the method it instruments.
            }
        }

        /// <summary>
        /// The innermost live frame for <paramref name="method"/>, else null. Works through the
        /// chain rather than trusting the top frame, for the same reason PopOperation does.
        /// </summary>
        private static QosOperation FindFrame(MethodBase method)
        {
            for (QosOperation frame = Current.Value; frame != null; frame = frame.Parent)
            {
                if (ReferenceEquals(frame.Method, method))
                {
                    return frame;
                }
            }

            return null;
        }

        private static string MethodDisplayName(MethodBase method)
        {
            if (method == null)
            {
                return "Unknown";
            }

            return method.DeclaringType?.Name is string declaringTypeName
                ? declaringTypeName + "." + method.Name
                : method.Name;
        }

        // ---------- Overhead heartbeat ----------

        // The compare-exchange on _heartbeatState is what keeps a racing pair of first events from arming two timers.
        private static Timer _heartbeat;
        private static int _heartbeatState;

        // State of the previous heartbeat, so each one reports only its own interval.
        private static QosOverhead.Snapshot _lastSnapshot;
        private static DateTime _lastHeartbeatUtc;

        /// <summary>
        /// Arms the overhead heartbeat on first QoS use, so it only runs while QoS is actually recording,
        /// and emits a final heartbeat at process exit.
        /// </summary>
        private static void EnsureHeartbeat()
        {
            // The volatile read skips the interlocked operation on every Enter after the first,
            // and CompareExchange lets exactly one caller continue. The state never returns to 0,
            // so a stopped heartbeat is not re-armed in this process. The process-exit handler is
            // registered once and stays registered after StopHeartbeat, but EmitHeartbeat returns
            // while QoS is disabled.
            if (Volatile.Read(ref _heartbeatState) != 0
                || Interlocked.CompareExchange(ref _heartbeatState, 1, 0) != 0)
            {
                return;
            }

            int minutes = QosConfig.OverheadHeartbeatMinutes;

            // Baseline before the timer can fire, or the first heartbeat would be charged the whole
            // process's history instead of its own interval.
            _lastSnapshot = QosOverhead.Take();
            _lastHeartbeatUtc = DateTime.UtcNow;
            _lastQosFileBytes = QosFileBytes();

            // A value of 0 or less means no timer, leaving only the process-exit heartbeat.
            if (minutes > 0)
            {
                TimeSpan interval = TimeSpan.FromMinutes(minutes);
                // The first tick comes one full interval after arming, e.g. 15 minutes for a
                // setting of 15. The static field keeps the timer from being garbage-collected.
                _heartbeat = new Timer(_ => EmitHeartbeat("timer"), null, interval, interval);
            }

            // A short-lived process may exit before the timer above has ever fired. Cannot double-count
            // against it - the snapshot subtracts whatever was already reported.
            AppDomain.CurrentDomain.ProcessExit += (s, e) => EmitHeartbeat("process-exit");
        }

        /// <summary>
        /// Applies the QosEnabled value read from the database by a consuming application and stops the
        /// heartbeat when QoS is off. Returns whether the effective state is enabled.
        /// </summary>
        public static bool ApplyDatabaseSetting(string rawValue)
        {
            try
            {
                QosConfig.ApplyDatabaseSetting(rawValue);
                if (!QosConfig.Enabled)
                {
                    StopHeartbeat();
                }
            }
            catch
            {
                // QoS configuration must never break application startup.
            }

            // Read after the catch, so a setting that fails to apply still returns the current
            // effective state.
            return QosConfig.Enabled;
        }

        /// <summary>
        /// Stops the heartbeat timer after a mid-process QoS->OFF flip.
        /// </summary>
        private static void StopHeartbeat()
        {
            // Exchange ensures concurrent stops dispose the timer only once.
            Timer timer = Interlocked.Exchange(ref _heartbeat, null);
            timer?.Dispose();
        }

        /// <summary>
        /// Emits one <c>Qos.Overhead</c> event describing what QoS itself cost over the interval since the
        /// last one. Counters are diffed rather than read raw because the answer wanted is per-interval.
        /// </summary>
        public static void EmitHeartbeat(string trigger)
        {
            try
            {
                // A skipped heartbeat leaves the baseline unchanged, so the next one covers the
                // whole time since the last emitted heartbeat.
                if (!QosConfig.Enabled)
                {
                    return;
                }

                ILogger logger = LogService.CurrentLogger;
                if (logger == null)
                {
                    return;
                }

                // Storing now as the baseline makes the next delta start exactly where this one
                // ends.
                QosOverhead.Snapshot now = QosOverhead.Take();
                QosOverhead.Snapshot delta = now.Minus(_lastSnapshot);
                _lastSnapshot = now;

                DateTime nowUtc = DateTime.UtcNow;
                // Clamped so a clock moved backwards reports 0 seconds rather than a negative
                // interval.
                long intervalSeconds = (long)Math.Max(0, (nowUtc - _lastHeartbeatUtc).TotalSeconds);
                _lastHeartbeatUtc = nowUtc;

                long qosFileBytes = QosFileBytes();
                // Computed only when both readings are valid (-1 means no file), and it can be
                // negative once retention deletes old rolled files.
                long qosFileBytesDelta = qosFileBytes >= 0 && _lastQosFileBytes >= 0
                    ? qosFileBytes - _lastQosFileBytes
                    : 0;
                _lastQosFileBytes = qosFileBytes;

                // Averaged per call, with zero calls reporting 0 instead of dividing by zero.
                // Example: 5000 µs over 1000 enters gives 5 µs/enter.
                double enterMicrosPerCall = delta.EnterCalls > 0
                    ? QosAccounting.TicksToMicroseconds(delta.EnterTicks) / delta.EnterCalls
                    : 0;
                double logMicrosPerCall = delta.LogCalls > 0
                    ? QosAccounting.TicksToMicroseconds(delta.LogTicks) / delta.LogCalls
                    : 0;

                // "Qos.Overhead" also matches the QoS file filter, so heartbeats land in the
                // dedicated file alongside the timing events.
                logger.ForContext("SourceContext", "Qos.Overhead")
                    .ForContext("QosHeartbeat", true)
                    .ForContext("QosHeartbeatTrigger", trigger)
                    .ForContext("IntervalSeconds", intervalSeconds)
                    .ForContext("EnterCalls", delta.EnterCalls)
                    .ForContext("EnterMicrosPerCall", Math.Round(enterMicrosPerCall, 2))
                    .ForContext("ParameterFormatMs", QosAccounting.TicksToMilliseconds(delta.ParameterFormatTicks))
                    .ForContext("LogCalls", delta.LogCalls)
                    .ForContext("LogMicrosPerCall", Math.Round(logMicrosPerCall, 2))
                    .ForContext("Emitted", delta.Emitted)
                    .ForContext("KpiEmitted", delta.KpiEmitted)
                    .ForContext("KpiOnly", QosConfig.KpiOnly)
                    .ForContext("DroppedKpiOnly", delta.DroppedKpiOnly)
                    .ForContext("DroppedThreshold", delta.DroppedThreshold)
                    .ForContext("DroppedArea", delta.DroppedArea)
                    .ForContext("DroppedRootOnly", delta.DroppedRootOnly)
                    .ForContext("UnmatchedPops", delta.UnmatchedPops)
                    .ForContext("Faults", delta.Faults)
                    .ForContext("QosFileBytesDelta", qosFileBytesDelta)
                    .ForContext("QosFileBytes", qosFileBytes)
                    .Information(
                        "QoS overhead: {Emitted} of {LogCalls} events emitted in {IntervalSeconds}s ({EnterMicrosPerCall} µs/enter, {LogMicrosPerCall} µs/log, {ParameterFormatMs} ms formatting parameters)",
                        delta.Emitted,
                        delta.LogCalls,
                        intervalSeconds,
                        Math.Round(enterMicrosPerCall, 2),
                        Math.Round(logMicrosPerCall, 2),
                        QosAccounting.TicksToMilliseconds(delta.ParameterFormatTicks));
            }
            catch
            {
                // QoS is telemetry, never a failure mode for the method it instruments.
            }
        }

        /// <summary>Total bytes across the QoS log file including rolls; -1 when there is no dedicated file (or it is unreadable).</summary>
        private static long QosFileBytes()
        {
            try
            {
                string path = LogService.QosLogPath;
                if (string.IsNullOrEmpty(path))
                {
                    return -1;
                }

                string dir = Path.GetDirectoryName(path);
                // "CaliberQos*.txt" matches the base file and its rolled siblings, so the total
                // covers every retained roll.
                string pattern = Path.GetFileNameWithoutExtension(path) + "*" + Path.GetExtension(path);
                if (dir == null || !Directory.Exists(dir))
                {
                    return -1;
                }

                long total = 0;
                foreach (string file in Directory.GetFiles(dir, pattern))
                {
                    total += new FileInfo(file).Length;
                }
                return total;
            }
            catch
            {
                return -1;
            }
        }

        /// <summary>
        /// -1 until EnsureHeartbeat records a baseline. While either reading is -1, the heartbeat
        /// reports a delta of 0.
        /// </summary>
        private static long _lastQosFileBytes = -1;
    }
}
