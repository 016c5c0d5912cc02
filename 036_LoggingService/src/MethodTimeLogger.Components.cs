using System;
using System.Diagnostics;
using System.Reflection;

namespace LoggingService
{
    /// <summary>
    /// Functional areas named by an enum member; the frame is logged under the member's name.
    /// </summary>
    public enum Modules
    {
        Gl_Reconciliation
    }

    /// <summary>
    /// Functional areas of the billing-entry forms, passed where Enter and Log take an area enum.
    /// </summary>
    public enum LoggingModules
    {
        AR_BillingEntry
    }

    /// <summary>
    /// Logging calls the forms make through the namespace (LoggingService.X) rather than through
    /// MethodTimeLogger.
    /// </summary>
    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class ComponentLogging
    {
        /// <summary>
        /// Logs entry into a form's handler that the caller names: the handler is looked up by name
        /// on the calling method's type, and falls back to the calling method itself.
        /// </summary>
        public static void LogComponentMethod(string methodName, string functionalArea, params object[] parameterValues)
        {
            MethodBase caller = new StackFrame(1).GetMethod();
            MethodBase method = null;
            try
            {
                method = caller?.DeclaringType?.GetMethod(methodName, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance | BindingFlags.Static);
            }
            catch (AmbiguousMatchException)
            {
            }
            MethodTimeLogger.Enter(method ?? caller, functionalArea, parameterValues ?? new object[0]);
        }

        /// <summary>The method that calls this one.</summary>
        public static MethodBase GetMethodInfo() => new StackFrame(1).GetMethod();
    }

    public partial class MethodTimeLogger
    {
        /// <summary>Opens a timed frame for the method under the category; disposing it logs the time.</summary>
        public static MethodTimeLogger Init(MethodBase Method, string Category, object[] MethodParams = null) =>
            new MethodTimeLogger(Method, Category, false, MethodParams ?? new object[0]);

        /// <summary>Opens a timed frame for the calling method under the module's name.</summary>
        public static MethodTimeLogger Enter(Modules module_name) =>
            new MethodTimeLogger(new StackFrame(1).GetMethod(), module_name.ToString(), false);

        /// <summary>Opens a timed frame for the method under the functional area; disposing it logs the time.</summary>
        public static MethodTimeLogger TimeThisMethod(MethodBase method, string functionalArea, params object[] parameterValues) =>
            new MethodTimeLogger(method, functionalArea, false, parameterValues ?? new object[0]);
    }
}
