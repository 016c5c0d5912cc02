using System;

namespace LoggingService
{
    /// <summary>
    /// Audit logging for the optional-exclusion-overlap skip, which falls back to <c>MasterDisplayOrder</c>
    /// for (timeframe, optional exclusion screen) pairs that have no explicit reference order.
    /// </summary>
    public static class DelinquencyOptionalSkipAudit
    {
        /// <summary>Serilog property carrying the <see cref="DelinquencyOptionalSkipAudit"/> event name.</summary>
        public const string EventName = "DelinquencyOptionalSkipReferenceFallback";

        /// <summary>
        /// Logs that the order of a unit account's timeframes was decided by
        /// <c>MasterDisplayOrder</c> because one or more screen timeframes have no display order of their own.
        /// Best effort and silently ignored when logging is not initialized or fails.
        /// </summary>
        public static void LogMasterDisplayOrderFallback(Type source, int unitAccountId, int masterDisplayOrder)
        {
            try
            {
                // Returns before GetLogger, which dereferences the root logger and would throw on
                // every call made before InitSerilog or InitFallback has run.
                if (!LogService.IsInitialized)
                {
                    return;
                }

                // The event name is a property rather than part of the message text, so queries
                // can select these audits by EventName alone.
                LogService.GetLogger(source)
                    .ForContext("EventName", EventName)
                    .Warning(
                        "OptionalSkipReferenceOrder fell back to MasterDisplayOrder {MasterDisplayOrder} for UnitAccountID {UnitAccountID}",
                        masterDisplayOrder,
                        unitAccountId
                    );
            }
            catch
            {
                // Audit logging must never throw into business logic.
            }
        }
    }
}
