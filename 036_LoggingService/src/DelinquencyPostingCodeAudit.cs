using System;

namespace LoggingService
{
    /// <summary>
    /// Audit logging for saves of a delinquency process's posting code selection, recording who
    /// changed it and what it changed to.
    /// </summary>
    public static class DelinquencyPostingCodeAudit
    {
        /// <summary>Serilog property carrying the <see cref="DelinquencyPostingCodeAudit"/> event name.</summary>
        public const string EventName = "DelinquencyPostingCodesSaved";

        /// <summary>One posting code row: its id, code and description.</summary>
        public sealed class PostingCodeInfo
        {
            public int Id { get; set; }

            public string Code { get; set; }

            public string Description { get; set; }
        }

        /// <summary>
        /// Records a saved posting code selection with before/intended/added/removed codes.
        /// <paramref name="after"/> is the intended selection, so a failed save is still visible;
        /// <paramref name="failure"/> is null when the save succeeded.
        /// Best effort and silently ignored when logging is not initialized or fails.
        /// </summary>
        public static void LogSaved(
            Type source,
            int userId,
            int clientId,
            int delinquencyProcessId,
            string delinquencyProcessName,
            int[] before,
            System.Collections.Generic.IList<PostingCodeInfo> after,
            int[] added,
            int[] removed,
            string failure)
        {
            try
            {
                if (!LogService.IsInitialized)
                {
                    return;
                }

                // Null inputs become empty so the Length and Count reads below cannot throw. A
                // missing list is then recorded as 0 rather than losing the whole event.
                before = before ?? new int[0];
                added = added ?? new int[0];
                removed = removed ?? new int[0];
                after = after ?? new System.Collections.Generic.List<PostingCodeInfo>();

                // source must be non-null: source.Name throws otherwise, and the catch below drops
                // the event without a trace. destructureObjects: true records the arrays and
                // PostingCodeInfo rows as structured values instead of their ToString().
                Serilog.ILogger logger = LogService.GetLogger(source)
                    .ForContext("EventName", EventName)
                    .ForContext("Source", source.Name)
                    .ForContext("UserID", userId)
                    .ForContext("ClientID", clientId)
                    .ForContext("DelinquencyProcessID", delinquencyProcessId)
                    .ForContext("DelinquencyProcessName", delinquencyProcessName)
                    .ForContext("PostingCodesBefore", before, destructureObjects: true)
                    .ForContext("PostingCodesAfter", after, destructureObjects: true)
                    .ForContext("PostingCodesAdded", added, destructureObjects: true)
                    .ForContext("PostingCodesRemoved", removed, destructureObjects: true);

                // A null failure means the save succeeded. Both outcomes are logged at Warning, so
                // they differ only by message template.
                if (failure == null)
                {
                    logger.Warning(
                        "Delinquency posting codes saved: {AddedCount} added, {RemovedCount} removed, {AfterCount} now selected",
                        added.Length,
                        removed.Length,
                        after.Count
                    );
                }
                else
                {
                    // Serilog binds arguments by position, and this template's order (Failure,
                    // AfterCount, AddedCount, RemovedCount) differs from the success branch, so
                    // reordering either side mislabels the counts.
                    logger.Warning(
                        "Delinquency posting code save FAILED: {Failure}. Intended {AfterCount} selected ({AddedCount} added, {RemovedCount} removed)",
                        failure,
                        after.Count,
                        added.Length,
                        removed.Length
                    );
                }
            }
            catch
            {
                // Audit logging must never throw into business logic.
            }
        }
    }
}
