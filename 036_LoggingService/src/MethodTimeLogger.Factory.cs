using System;
using System.Reflection;

namespace LoggingService
{
    /// <summary>
    /// The forms the main window (005 frmMain) times its menu actions in: a logger from
    /// MethodTimeLoggerFactory or LogDuration held in a Using block, whose faults go to LogFault.
    /// </summary>
    public partial class MethodTimeLogger
    {
        /// <summary>Makes the loggers for a Using block, recording the given parameter values.</summary>
        public static class MethodTimeLoggerFactory
        {
            public static MethodTimeLogger GetMethodTimeLogger(MethodBase method, string functionalArea, params object[] parameterValues) =>
                new MethodTimeLogger(method, functionalArea, false, parameterValues);
        }

        /// <summary>Opens the method's frame under the functional area with its parameter values, for a Using block.</summary>
        public static MethodTimeLogger LogDuration(string functionalArea, MethodBase method, params object[] parameterValues) =>
            new MethodTimeLogger(method, functionalArea, false, parameterValues);

        /// <summary>Marks this logger's method frame as faulted.</summary>
        public void LogFault(MethodBase method, Exception exception) => Fault(method ?? _method, exception);

        /// <summary>Opens the method's frame recording one value (such as the list of entries being posted).
        /// trackReentry is accepted; every call is logged.</summary>
        public static void Enter(MethodBase method, string functionalArea, object parameterValue, bool trackReentry) =>
            Enter(method, functionalArea, new[] { parameterValue });

        /// <summary>Opens an event handler's frame with its sender and event arguments, for a Using block.</summary>
        public static MethodTimeLogger Enter(MethodBase method, string functionalArea, object sender, EventArgs e) =>
            new MethodTimeLogger(method, functionalArea, false, sender, e);

        /// <summary>Times the calling method (no functional area), recording the given values, for a Using block.</summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public static MethodTimeLogger TimeMethod(params object[] parameterValues) =>
            new MethodTimeLogger(new System.Diagnostics.StackFrame(1).GetMethod(), "", false, parameterValues);
    }

    /// <summary>
    /// Times the calling method under a functional area for a Using block, as MethodTimeLogger does;
    /// the given logger is the caller's own (005 frmProblem).
    /// </summary>
    public class MethodLogger : MethodTimeLogger
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public MethodLogger(Serilog.ILogger logger, string functionalArea)
            : base(new System.Diagnostics.StackFrame(1).GetMethod(), functionalArea, false) { }
    }

    /// <summary>
    /// The timing calls a Visual Basic caller makes on the namespace itself (LoggingService.LogMethod ...,
    /// 005 frmMemorizedInvoices): Enter, Fault and Log of MethodTimeLogger.
    /// </summary>
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class LoggingServiceModule
    {
        public static void LogMethod(MethodBase method, string functionalArea, params object[] parameterValues) =>
            MethodTimeLogger.Enter(method, functionalArea, parameterValues);

        public static void LogFault(MethodBase method, Exception exception) => MethodTimeLogger.Fault(method, exception);

        public static void LogMethodComplete(MethodBase method, long milliseconds, string functionalArea) =>
            MethodTimeLogger.Log(method, milliseconds, functionalArea);
    }
}
