using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LoggingService
{
    /// <summary>
    /// Members the VB callers read straight off the LoggingService namespace (a module's members):
    /// whether the ID-based method logging code (Enter/Fault/Log around a method) runs at all.
    /// </summary>
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class LoggingModule
    {
        public static bool CreateIDBasedMethodLoggingCode => QosConfig.Enabled;
    }

    public partial class MethodTimeLogger
    {
        /// <summary>Opens the method's frame; the parameter values are recorded unless the verbosity is None (value 0).</summary>
        public static void Enter(MethodBase method, string functionalArea, Enum verbosity, List<object> parameterValues)
        {
            if (verbosity == null || Convert.ToInt32(verbosity) == 0 || parameterValues == null)
                Enter(method, functionalArea);
            else
                Enter(method, functionalArea, parameterValues.ToArray());
        }

        /// <summary>Opens the calling method's frame, with no functional area.</summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void Enter()
        {
            var caller = new StackFrame(1).GetMethod();
            if (caller != null) Enter(caller, "");
        }

        /// <summary>Opens the calling method's frame, with no functional area, recording the values given.</summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void Enter(params object[] parameterValues)
        {
            var caller = new StackFrame(1).GetMethod();
            if (caller != null) Enter(caller, "", parameterValues ?? new object[0]);
        }

        /// <summary>The calling method's frame in the given area (a named area such as AP.New_Invoice_Entry), as a KPI frame or not.</summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void Enter(string functionalArea, bool kpi)
        {
            var caller = new StackFrame(1).GetMethod();
            if (caller != null) Enter(caller, functionalArea, kpi);
        }

        /// <summary>Marks the calling method's frame, opened by Enter(area, kpi), as faulted.</summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void Fault(string functionalArea, Exception exception)
        {
            var caller = new StackFrame(1).GetMethod();
            if (caller != null) Fault(caller, exception);
        }

        /// <summary>Closes the calling method's frame, opened by Enter(area, kpi), with its elapsed time.</summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void Log(string functionalArea, long milliseconds)
        {
            var caller = new StackFrame(1).GetMethod();
            if (caller != null) Log(caller, milliseconds, functionalArea);
        }

        /// <summary>The method's frame in an area given as an enum member (its name), with the parameter values.</summary>
        public static void Enter(MethodBase method, Enum functionalArea, params object[] parameterValues)
        {
            Enter(method, functionalArea?.ToString() ?? "", parameterValues ?? new object[0]);
        }

        /// <summary>Closes the frame opened by Enter(method, area enum, ...).</summary>
        public static void Log(MethodBase method, long milliseconds, Enum functionalArea)
        {
            Log(method, milliseconds, functionalArea?.ToString() ?? "");
        }

        /// <summary>Marks this Using block's frame as faulted; the name is the method the caller means.</summary>
        public void LogException(string methodName, Exception exception)
        {
            if (_method != null) Fault(_method, exception);
        }
    }
}
