using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;

namespace LoggingService
{
    /// <summary>
    /// Members the program's (005) files read straight off the LoggingService namespace (a module's
    /// members): whether method timing runs, and the entry and fault lines for the calling method.
    /// </summary>
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class LoggingFunctions
    {
        /// <summary>Whether the Enter/Fault/Log timing lines around a method are written.</summary>
        public static bool EnableTimeLogging => QosConfig.Enabled;

        /// <summary>Opens the calling method's frame, with no functional area.</summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void MethodEntryLog()
        {
            var caller = new StackFrame(1).GetMethod();
            if (caller != null) MethodTimeLogger.Enter(caller, "");
        }

        /// <summary>Marks the calling method's open frame as faulted.</summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void MethodFaultLog(Exception exception)
        {
            var caller = new StackFrame(1).GetMethod();
            if (caller != null) MethodTimeLogger.Fault(caller, exception);
        }
    }

    /// <summary>Times the calling method for a Using block, in the area "module title.module name".</summary>
    public sealed class PerfTimer : IDisposable
    {
        private readonly MethodTimeLogger _inner;

        [MethodImpl(MethodImplOptions.NoInlining)]
        public PerfTimer(Enum moduleTitle, Enum moduleName)
        {
            _inner = new MethodTimeLogger(new StackFrame(1).GetMethod(), moduleTitle + "." + moduleName);
        }

        public void Dispose() => _inner.Dispose();
    }

    public partial class MethodTimeLogger
    {
        /// <summary>Opens the calling method's frame in the named area (a caller's "Namespace",
        /// such as "Shared.Architectural Letters"). Throttle is accepted; every call is logged.</summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void Enter(string Namespace = null, bool? throttle = null)
        {
            var caller = new StackFrame(1).GetMethod();
            if (caller != null) Enter(caller, Namespace ?? "");
        }

        /// <summary>Opens the calling method's frame in the area for a Using block, recording the
        /// given values (an object of named values); disposing it logs the elapsed time.</summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static MethodTimeLogger BeginActivity(string functionalArea, object parameters)
        {
            return new MethodTimeLogger(new StackFrame(1).GetMethod(), functionalArea, false, parameters);
        }
    }
}

namespace LoggingService
{
    /// <summary>The functional areas the closing-period code (005 ClientClosingDetail) times its general-ledger work under.</summary>
    public enum GLCategories
    {
        GLClosingPeriods = 0,
    }

    /// <summary>The functional areas the same code times its user actions under.</summary>
    public enum UICategories
    {
        GLClosingPeriodsSave = 0,
    }
}
