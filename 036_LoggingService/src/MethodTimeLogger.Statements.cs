using System;
using System.Diagnostics;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LoggingService
{
    /// <summary>
    /// The names the program's (005) statement, general ledger and dashboard files time a method by:
    /// each opens a frame as Enter does, and a Using block's Dispose logs the elapsed time.
    /// </summary>
    public partial class MethodTimeLogger
    {
        /// <summary>Times the calling method, recording the given parameter values.</summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static MethodTimeLogger Create(params object[] parameterValues) =>
            new MethodTimeLogger(new StackFrame(1).GetMethod(), "", false, parameterValues);

        public static MethodTimeLogger EnterScope(MethodBase method, string functionalArea, params object[] parameterValues) =>
            new MethodTimeLogger(method, functionalArea, false, parameterValues);

        /// <summary>Times the calling method in the given area.</summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static MethodTimeLogger StartTimedMethod(string functionalArea) =>
            new MethodTimeLogger(new StackFrame(1).GetMethod(), functionalArea);

        public static MethodTimeLogger StartWithContext(MethodBase method, string functionalArea) =>
            new MethodTimeLogger(method, functionalArea);

        /// <summary>Marks the method's frame as faulted by the error Visual Basic's Err object holds.</summary>
        public static void Fault(MethodBase method, object vbErr)
        {
            var ex = vbErr as Exception ?? (vbErr as Microsoft.VisualBasic.ErrObject)?.GetException();
            if (ex != null) Fault(method, ex);
        }

        /// <summary>Opens the method's frame for a Using block, recording the parameter values given one by one.</summary>
        public static MethodTimeLogger Enter(MethodBase method, string functionalArea, object parameterValue, params object[] moreValues)
        {
            var values = new object[(moreValues?.Length ?? 0) + 1];
            values[0] = parameterValue;
            moreValues?.CopyTo(values, 1);
            return new MethodTimeLogger(method, functionalArea, false, values);
        }
    }

    /// <summary>Times a method for a Using block, recording the given parameter values.</summary>
    public sealed class MethodTraceTracer : IDisposable
    {
        private readonly MethodTimeLogger _inner;
        public MethodTraceTracer(MethodBase method, string functionalArea, params object[] parameterValues)
        {
            _inner = new MethodTimeLogger(method, functionalArea, false, parameterValues);
        }
        public void Dispose() => _inner.Dispose();
    }

    /// <summary>Opens a method's frame whose time the caller logs itself with MethodTimeLogger.Log.</summary>
    public static class ScopeLogger
    {
        public static void Enter(MethodBase method, string functionalArea) => MethodTimeLogger.Enter(method, functionalArea, null);
    }

    /// <summary>Read straight off the LoggingService namespace (a module's members).</summary>
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class LoggingTrace
    {
        /// <summary>Writes the fault to the trace and marks the calling method's open frame as faulted.</summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void WriteToDebugTrace(Exception exception)
        {
            Trace.WriteLine(exception.ToString());
            var caller = new StackFrame(1).GetMethod();
            if (caller != null) MethodTimeLogger.Fault(caller, exception);
        }

        /// <summary>Logs the method's elapsed time as the stopwatch shows it.</summary>
        public static void LogMethodTime(MethodBase method, Stopwatch stopwatch) => MethodTimeLogger.Log(method, stopwatch.ElapsedMilliseconds, "");
    }
}
