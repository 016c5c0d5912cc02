using System;
using System.Reflection;

namespace LoggingService
{
    /// <summary>
    /// The names the program's (005) deposit entry, invoice viewer, violation viewer and interest files time a method
    /// by: each opens a frame as Enter does, and a Using block's Dispose logs the elapsed time.
    /// </summary>
    public partial class MethodTimeLogger
    {
        /// <summary>Opens the method's frame for a Using block, recording the parameter values (the architectural viewer's form).</summary>
        public MethodTimeLogger(MethodBase method, string appString, params object[] parameterValues)
            : this(method, appString, false, parameterValues) { }

        /// <summary>Opens the method's frame, with no functional area, for a Using block (the invoice viewer's form).</summary>
        public static MethodTimeLogger Enter(MethodBase method) => new MethodTimeLogger(method, "");

        /// <summary>Opens the method's frame for a Using block, recording the parameter values.</summary>
        public static MethodTimeLogger Scope(MethodBase method, string functionalArea, params object[] parameterValues) =>
            new MethodTimeLogger(method, functionalArea, false, parameterValues);

        /// <summary>The same, as a KPI frame when kpi is set.</summary>
        public static MethodTimeLogger RegisterMethod(MethodBase method, string functionalArea, bool kpi = false, params object[] parameterValues) =>
            new MethodTimeLogger(method, functionalArea, kpi, parameterValues);

        /// <summary>The same, for a method that runs several steps (posting).</summary>
        public static MethodTimeLogger RegisterComplexMethod(MethodBase method, string functionalArea, bool kpi = false, params object[] parameterValues) =>
            new MethodTimeLogger(method, functionalArea, kpi, parameterValues);

        /// <summary>
        /// Opens the method's frame, naming the severity the caller logs it at; the caller logs the
        /// elapsed time itself.
        /// </summary>
        public static void EnterAboveLoglevel(MethodBase method, string functionalArea, Enum severity, params object[] parameterValues)
        {
            Serilog.Log.Debug("{Method} logged at {Severity}", method?.Name, severity);
            Enter(method, functionalArea, parameterValues ?? new object[0]);
        }
    }
}
