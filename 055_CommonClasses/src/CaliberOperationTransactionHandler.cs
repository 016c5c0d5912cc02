using System;
using System.Collections.Generic;
using System.Threading;
using LoggingService;
using Serilog;

namespace CommonClasses
{
    /// <summary>
    /// Records the undo steps of multi-step backend operations so they can be compensated in
    /// reverse order if a later step fails.
    /// </summary>
    public class CaliberOperationTransactionHandler
    {
        private readonly string _contextName;
        private readonly int _contextId;
        private readonly ILogger _logger;
        private readonly List<TrackedOperation> _operations = new List<TrackedOperation>();

        // A rollback is itself an I/O attempt against the backend, and that same backend is frequently the
        // reason we are rolling back in the first place (a sporadic failure somewhere downstream). Retrying a
        // couple of times with a short pause gives a transient compensation failure a chance to clear, which is
        // the difference between "the record is still there" and "we left an orphan behind".
        private const int MaxAttempts = 3;
        private const int RetryDelayMs = 250;

        private class TrackedOperation
        {
            public string Kind;      // e.g. "Activity", "Transaction" -- for the log only
            public int Id;           // the record ID -- for the log only
            public Action Undo;      // how to back it out
        }

        public CaliberOperationTransactionHandler(string contextName, int contextId)
        {
            this._contextName = contextName;
            this._contextId = contextId;
            this._logger = LogService.GetLogger(typeof(CaliberOperationTransactionHandler));
        }

        public int Count
        {
            get { return this._operations.Count; }
        }

        /// <summary>
        /// Call this after each step succeeds. Only Undo is executed. kind and id appear only in
        /// logs.
        /// </summary>
        public void TrackOperation(string kind, int id, Action undo)
        {
            this._operations.Add(new TrackedOperation { Kind = kind, Id = id, Undo = undo });
        }
        
        //======================================================================
        //Rollback failures are never swallowed quietly. A failed compensation means a record is sitting in the
        //backend that nothing is tracking, so each undo is retried, and anything still not rolled back is
        //reported loudly enough that it can be found and cleaned up by hand.
        //======================================================================
        public void Rollback()
        {
            if (this._operations.Count == 0)
                return;

            List<TrackedOperation> failed = new List<TrackedOperation>();

            // Newest first, the reverse of the order things were tracked. Each undo is its own backend call,
            // so these are sequenced compensating operations, not one atomic undo.
            for (int i = this._operations.Count - 1; i >= 0; i--)
            {
                TrackedOperation op = this._operations[i];

                bool undone = false;
                // Up to three tries with a 250 ms pause between them. The pause is skipped after
                // the last try, so a failed step blocks the thread for about 500 ms plus the undo
                // calls.
                for (int attempt = 1; attempt <= MaxAttempts; attempt++)
                {
                    try
                    {
                        // An undo that throws is retried, so Undo delegates should tolerate being
                        // called more than once.
                        op.Undo();
                        undone = true;
                        break;
                    }
                    catch (Exception exception)
                    {
                        this._logger
                            .ForContext("MethodName", "Rollback")
                            .ForContext("EventName", this._contextName + "Rollback")
                            .Warning(exception,
                                "Rollback attempt {Attempt}/{MaxAttempts} failed for {OperationKind} #{OperationId} on {ContextName} {ContextId}",
                                attempt, MaxAttempts, op.Kind, op.Id, this._contextName, this._contextId);

                        if (attempt < MaxAttempts)
                            Thread.Sleep(RetryDelayMs);
                    }
                }

                // A failed undo does not stop the loop. The remaining, older operations are still
                // rolled back.
                if (!undone)
                    failed.Add(op);
            }

            // The tracked list is never cleared, so calling Rollback twice would run every undo
            // again.
            if (failed.Count == 0)
                return;

            // One line per dangling record, then a single aggregate line. The per-line form is what makes the
            // missing records findable in the log afterwards.
            foreach (TrackedOperation op in failed)
            {
                this._logger
                    .ForContext("MethodName", "Rollback")
                    .ForContext("EventName", this._contextName + "RollbackFailed")
                    .ForContext("OperationKind", op.Kind)
                    .ForContext("OperationId", op.Id)
                    .Error("Could not roll back {OperationKind} #{OperationId} after {MaxAttempts} attempts for {ContextName} {ContextId} -- needs MANUAL cleanup",
                        op.Kind, op.Id, MaxAttempts, this._contextName, this._contextId);
            }

            this._logger
                .ForContext("MethodName", "Rollback")
                .ForContext("EventName", this._contextName + "Rollback")
                .Error("{Count} record(s) could NOT be rolled back for {ContextName} {ContextId}",
                    failed.Count, this._contextName, this._contextId);
        }
    }
}
