using Serilog;
using System;
using System.Diagnostics;
using System.Linq;
using System.Reflection;

namespace LoggingService
{
    /// <summary>
    /// The other forms the callers time a method in: a MethodTimeLogger or TimeLogger held in a Using
    /// block (Enter when made, Log with the elapsed time when disposed), and Enter(text)/Fault(exception),
    /// which name the calling method themselves.
    /// </summary>
    public partial class MethodTimeLogger : IDisposable
    {
        private readonly MethodBase _method;
        private readonly string _area;
        private readonly Stopwatch _watch;
        private bool _disposed;

        /// <summary>Opens the method's frame (Enter); Dispose logs its elapsed time.</summary>
        public MethodTimeLogger(MethodBase method, string appString = "")
        {
            _method = method;
            _area = appString ?? "";
            Enter(method, _area);
            _watch = Stopwatch.StartNew();
        }

        public void Dispose()
        {
            if (_disposed) return;
            _disposed = true;
            _watch.Stop();
            if (_method != null) Log(_method, _watch.ElapsedMilliseconds, _area);
        }

        /// <summary>The same for the calling method, named by the caller, with the parameter values to record.</summary>
        public MethodTimeLogger(string methodName, string appString, params object[] parameterValues)
        {
            _method = new StackFrame(1).GetMethod();
            _area = appString ?? "";
            if (_method != null) Enter(_method, _area, parameterValues ?? new object[0]);
            _watch = Stopwatch.StartNew();
        }

        /// <summary>The same for a method found by reflection, as a KPI frame or not, with its parameter values.</summary>
        public MethodTimeLogger(MethodBase method, string appString, bool kpi, params object[] parameterValues)
        {
            _method = method;
            _area = appString ?? "";
            if (_method != null) Enter(_method, _area, parameterValues ?? new object[0], kpi);
            _watch = Stopwatch.StartNew();
        }

        /// <summary>Opens the method's frame for a Using block: Log(method, area) ... End Using.</summary>
        public static MethodTimeLogger Log(MethodBase method, string functionalArea)
        {
            return new MethodTimeLogger(method, functionalArea);
        }

        /// <summary>Writes the calling method's parameters as a debug line; opens no frame.</summary>
        public static void Enter(string parameters)
        {
            var caller = new StackFrame(1).GetMethod();
            Serilog.Log.Debug("{Method} {Parameters}", caller == null ? "" : caller.DeclaringType?.Name + "." + caller.Name, parameters);
        }

        /// <summary>Marks the calling method's open frame as faulted.</summary>
        public static void Fault(Exception exception)
        {
            Fault(new StackFrame(1).GetMethod(), exception);
        }
    }

    /// <summary>Times the method named on the given type, as MethodTimeLogger does, for a Using block.</summary>
    public sealed class TimeLogger : IDisposable
    {
        private readonly MethodBase _method;
        private readonly string _area;
        private readonly Stopwatch _watch;
        private bool _disposed;

        public TimeLogger(Type type, string methodName, string functionalArea, params object[] parameterValues)
        {
            _method = type?.GetMethods(BindingFlags.Instance | BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic)
                .FirstOrDefault(m => m.Name == methodName);
            _area = functionalArea ?? "";
            if (_method != null) MethodTimeLogger.Enter(_method, _area, parameterValues);
            _watch = Stopwatch.StartNew();
        }

        /// <summary>The same for a method in hand, timed under the session (area) name.</summary>
        public TimeLogger(MethodBase method, string sessionID)
        {
            _method = method;
            _area = sessionID ?? "";
            if (_method != null) MethodTimeLogger.Enter(_method, _area);
            _watch = Stopwatch.StartNew();
        }

        public void Dispose()
        {
            if (_disposed) return;
            _disposed = true;
            _watch.Stop();
            if (_method != null) MethodTimeLogger.Log(_method, _watch.ElapsedMilliseconds, _area);
        }
    }
}
