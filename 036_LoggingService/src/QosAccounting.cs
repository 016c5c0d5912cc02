namespace LoggingService {

    using System.Diagnostics;
    using System.Threading;

    /// <summary>
    /// Compact external rollup counters carried by one scope until that scope is popped. Direct
    /// Data descendants supply database count/duration/max, direct Shared descendants supply their
    /// external delivery time, and every descendant's own overhead accumulates for a bounded scope
    /// heartbeat.
    /// </summary>
    internal sealed class QosCounters {
        public int ChildCount;
        public int DbCalls;
        public long DbMs;
        public long DbMaxMs;
        public string DbSlowest;
        public long DeliveryMs;
        public long OverheadTicks;

        /// <summary>
        /// Any folded child, even one outside Data and Shared, makes the scope report a rollup.
        /// </summary>
        public bool HasRollup => ChildCount > 0;
    }

    internal static class QosAccounting {

        internal const string DataAreaPrefix = "Data";
        internal const string SharedAreaPrefix = "Shared";

        internal const string DroppedByKpiOnly = "kpi-only";
        internal const string DroppedByThreshold = "threshold";
        internal const string DroppedByArea = "area";
        internal const string DroppedByRootOnly = "root-only";

        /// <summary>True when the child's dotted functional area is the given prefix or a
        /// descendant of it (component boundary, so <c>DataX</c> is not under <c>Data</c>).</summary>
        internal static bool IsUnderArea(string area, string prefix) {
            if (string.IsNullOrEmpty(area) || string.IsNullOrEmpty(prefix)) {
                return false;
            }
            // The character at prefix.Length must be a dot, so "DataX" is rejected while "Data.X"
            // is accepted.
            return string.Equals(area, prefix, System.StringComparison.OrdinalIgnoreCase)
                || (area.Length > prefix.Length
                    && area[prefix.Length] == '.'
                    && area.StartsWith(prefix, System.StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>
        /// Folds one completed child into its direct parent's counters. A direct Data child is a
        /// database unit; a direct Shared child is an external delivery time. The child's own
        /// rollups are added on top, except that a Data child's inner database time and a Shared
        /// child's inner delivery time are not counted again. Every child's overhead is preserved
        /// for the bounded scope heartbeat.
        /// </summary>
        internal static void AccumulateChild(
            QosCounters parent, QosCounters child, string childArea, long childMs, string childDisplayName) {

            if (parent == null) {
                return;
            }

            // Counts every descendant, not just direct children: a child carrying 3 descendants
            // adds 4.
            parent.ChildCount += 1 + (child == null ? 0 : child.ChildCount);
            if (IsUnderArea(childArea, DataAreaPrefix)) {
                // A Data child counts as one call of its own duration; its own nested Data
                // descendants are added below, so nested Data scopes count a call at each level,
                // while their time is already inside this child's duration.
                parent.DbCalls += 1;
                parent.DbMs += childMs;
                // Ties go to the later child, so among equal-duration calls the most recently
                // completed is named slowest.
                if (childMs >= parent.DbMaxMs) {
                    parent.DbMaxMs = childMs;
                    parent.DbSlowest = childDisplayName;
                }
            } else if (IsUnderArea(childArea, SharedAreaPrefix)) {
                parent.DeliveryMs += childMs;
            }

            if (child != null) {
                parent.DbCalls += child.DbCalls;
                // A Data child's own duration already covers its inner database time.
                if (!IsUnderArea(childArea, DataAreaPrefix)) {
                    parent.DbMs += child.DbMs;
                }
                if (child.DbMaxMs > parent.DbMaxMs) {
                    parent.DbMaxMs = child.DbMaxMs;
                    parent.DbSlowest = child.DbSlowest;
                }

                // A Shared child's own duration already covers its inner delivery time; adding the
                // child's DeliveryMs too would count it twice.
                if (!IsUnderArea(childArea, SharedAreaPrefix)) {
                    parent.DeliveryMs += child.DeliveryMs;
                }

                // Overhead is added for every child regardless of area so the heartbeat sees the
                // whole subtree's cost.
                parent.OverheadTicks += child.OverheadTicks;
            }
        }

        /// <summary>
        /// Why a measured scope did NOT produce an informational sample, checked in descending
        /// priority. Returns null for "emit", or one of the DroppedByX constants.
        /// </summary>
        internal static string EmitDecision(bool kpi, string functionalArea, long milliseconds, int depth) {
            // KPI scopes bypass every filter, including threshold, area, and root-only.
            if (kpi) {
                return null;
            }
            // The order fixes which single reason is reported and counted when several filters
            // would drop the same scope.
            if (QosConfig.KpiOnly) {
                return DroppedByKpiOnly;
            }
            if (milliseconds < QosConfig.MinDurationMsFor(functionalArea)) {
                return DroppedByThreshold;
            }
            if (!QosConfig.IsAreaEnabled(functionalArea)) {
                return DroppedByArea;
            }
            if (QosConfig.RootOnly && depth != 0) {
                return DroppedByRootOnly;
            }
            return null;
        }

        internal static long TicksToMilliseconds(long ticks) {
            // Multiplying before dividing keeps sub-millisecond precision; e.g. 15,000 ticks at a
            // 10 MHz frequency gives 1 ms, not 0.
            return ticks <= 0 ? 0L : (ticks * 1000L) / Stopwatch.Frequency;
        }

        internal static double TicksToMicroseconds(long ticks) {
            return ticks <= 0 ? 0d : (ticks * 1000000d) / Stopwatch.Frequency;
        }
    }

    /// <summary>
    /// Overhead of the mechanism itself, accumulated as bounded process counters.
    /// </summary>
    internal static class QosOverhead {

        internal static long EnterCalls;
        internal static long EnterTicks;
        internal static long ParameterFormatTicks;
        internal static long LogCalls;
        internal static long LogTicks;
        internal static long Emitted;
        internal static long KpiEmitted;
        internal static long DroppedKpiOnly;
        internal static long DroppedThreshold;
        internal static long DroppedArea;
        internal static long DroppedRootOnly;
        internal static long UnmatchedPops;
        internal static long Faults;

        internal static void Add(ref long counter, long value) {
            Interlocked.Add(ref counter, value);
        }

        internal static void Increment(ref long counter) {
            Interlocked.Increment(ref counter);
        }

        /// <summary>
        /// An unknown reason, including null for "emit", is silently ignored.
        /// </summary>
        internal static void RecordDrop(string reason) {
            switch (reason) {
                case QosAccounting.DroppedByKpiOnly:
                    Increment(ref DroppedKpiOnly);
                    break;
                case QosAccounting.DroppedByThreshold:
                    Increment(ref DroppedThreshold);
                    break;
                case QosAccounting.DroppedByArea:
                    Increment(ref DroppedArea);
                    break;
                case QosAccounting.DroppedByRootOnly:
                    Increment(ref DroppedRootOnly);
                    break;
            }
        }

        /// <summary>
        /// Each field is read atomically but not as a group, so a snapshot taken during activity
        /// can mix values from slightly different moments.
        /// </summary>
        internal static Snapshot Take() {
            return new Snapshot {
                EnterCalls = Interlocked.Read(ref EnterCalls),
                EnterTicks = Interlocked.Read(ref EnterTicks),
                ParameterFormatTicks = Interlocked.Read(ref ParameterFormatTicks),
                LogCalls = Interlocked.Read(ref LogCalls),
                LogTicks = Interlocked.Read(ref LogTicks),
                Emitted = Interlocked.Read(ref Emitted),
                KpiEmitted = Interlocked.Read(ref KpiEmitted),
                DroppedKpiOnly = Interlocked.Read(ref DroppedKpiOnly),
                DroppedThreshold = Interlocked.Read(ref DroppedThreshold),
                DroppedArea = Interlocked.Read(ref DroppedArea),
                DroppedRootOnly = Interlocked.Read(ref DroppedRootOnly),
                UnmatchedPops = Interlocked.Read(ref UnmatchedPops),
                Faults = Interlocked.Read(ref Faults)
            };
        }

        /// <summary>Test seam: reset all process-wide overhead counters to zero.</summary>
        internal static void ResetForTests() {
            // Plain writes, not Interlocked, so this is only sound when no other thread is
            // updating the counters.
            EnterCalls = 0L;
            EnterTicks = 0L;
            ParameterFormatTicks = 0L;
            LogCalls = 0L;
            LogTicks = 0L;
            Emitted = 0L;
            KpiEmitted = 0L;
            DroppedKpiOnly = 0L;
            DroppedThreshold = 0L;
            DroppedArea = 0L;
            DroppedRootOnly = 0L;
            UnmatchedPops = 0L;
            Faults = 0L;
        }

        internal sealed class Snapshot {
            public long EnterCalls;
            public long EnterTicks;
            public long ParameterFormatTicks;
            public long LogCalls;
            public long LogTicks;
            public long Emitted;
            public long KpiEmitted;
            public long DroppedKpiOnly;
            public long DroppedThreshold;
            public long DroppedArea;
            public long DroppedRootOnly;
            public long UnmatchedPops;
            public long Faults;

            /// <summary>Field-wise <c>this - previous</c>: the cost accumulated since that snapshot.</summary>
            public Snapshot Minus(Snapshot previous) {
                // With no previous snapshot the totals since process start are returned; the same
                // instance is handed back, not a copy.
                if (previous == null) {
                    return this;
                }
                return new Snapshot {
                    EnterCalls = EnterCalls - previous.EnterCalls,
                    EnterTicks = EnterTicks - previous.EnterTicks,
                    ParameterFormatTicks = ParameterFormatTicks - previous.ParameterFormatTicks,
                    LogCalls = LogCalls - previous.LogCalls,
                    LogTicks = LogTicks - previous.LogTicks,
                    Emitted = Emitted - previous.Emitted,
                    KpiEmitted = KpiEmitted - previous.KpiEmitted,
                    DroppedKpiOnly = DroppedKpiOnly - previous.DroppedKpiOnly,
                    DroppedThreshold = DroppedThreshold - previous.DroppedThreshold,
                    DroppedArea = DroppedArea - previous.DroppedArea,
                    DroppedRootOnly = DroppedRootOnly - previous.DroppedRootOnly,
                    UnmatchedPops = UnmatchedPops - previous.UnmatchedPops,
                    Faults = Faults - previous.Faults
                };
            }
        }
    }
}
