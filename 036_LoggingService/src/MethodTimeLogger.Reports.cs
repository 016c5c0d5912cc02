using System;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace LoggingService
{
    /// <summary>The forms the report builders (089) time a method in; each opens a frame as Enter does and logs on Dispose.</summary>
    public partial class MethodTimeLogger
    {
        /// <summary>The reports' functional area.</summary>
        public const string cSharedReportGroup = "Shared.Report Execution";

        public enum CategoryEnum { SharedReportExecution }

        /// <summary>A handle for a frame Enter has already opened: Dispose logs its elapsed time.</summary>
        private MethodTimeLogger(MethodBase method, string functionalArea, Stopwatch watch)
        {
            _method = method;
            _area = functionalArea ?? "";
            _watch = watch;
        }

        /// <summary>Times the calling method in the given area.</summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public MethodTimeLogger(string functionalArea) : this(new StackFrame(1).GetMethod(), functionalArea) { }

        public static MethodTimeLogger LogRunTime(MethodBase method, string functionalArea) => new MethodTimeLogger(method, functionalArea);

        public static MethodTimeLogger TimedMethodExecution(MethodBase method, string functionalArea) => new MethodTimeLogger(method, functionalArea);

        /// <summary>Times the calling method in the given area as a KPI frame.</summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static MethodTimeLogger EnterWithPerformanceMetric(string functionalArea) => new MethodTimeLogger(new StackFrame(1).GetMethod(), functionalArea, true);

        /// <summary>Times a user action (a form's entry point) as a KPI frame named by its feature.</summary>
        public static MethodTimeLogger BoundaryEnter(MethodBase method, FunctionFeature feature) => new MethodTimeLogger(method, feature.ToString(), true);

        public static MethodTimeLogger BoundaryEnter(MethodBase method, object[] parameterValues, FunctionFeature feature) => new MethodTimeLogger(method, feature.ToString(), true, parameterValues);
    }

    /// <summary>The user features a boundary frame is named by.</summary>
    public enum FunctionFeature { ReportsRunReportAdHocReportGroup }

    /// <summary>A frame for the method named on the type, closed by Fault/Log as the caller's Try/Finally does.</summary>
    public class MethodTimeEvent
    {
        private readonly MethodBase _method;
        private readonly string _area;
        private readonly Stopwatch _watch;

        public MethodTimeEvent(string functionalArea, Type type, string methodName, object[] parameterValues)
        {
            _method = type?.GetMethods(BindingFlags.Instance | BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic)
                .FirstOrDefault(m => m.Name == methodName);
            _area = functionalArea ?? "";
            if (_method != null) MethodTimeLogger.Enter(_method, _area, parameterValues ?? new object[0]);
            _watch = Stopwatch.StartNew();
        }

        public void Fault(Exception exception)
        {
            if (_method != null) MethodTimeLogger.Fault(_method, exception);
        }

        public void Log()
        {
            _watch.Stop();
            if (_method != null) MethodTimeLogger.Log(_method, _watch.ElapsedMilliseconds, _area);
        }
    }

    /// <summary>Measures a method's run without opening a QoS frame; Dispose writes the elapsed time as a debug line.</summary>
    public sealed class SimpleProfiler : IDisposable
    {
        private readonly string _name;
        private readonly string _area;
        private readonly Stopwatch _watch = Stopwatch.StartNew();

        public SimpleProfiler(Type type, string methodName, string functionalArea)
        {
            _name = type?.Name + "." + methodName;
            _area = functionalArea ?? "";
        }

        public void Dispose()
        {
            _watch.Stop();
            Serilog.Log.Debug("{Method} {Area} {Milliseconds}", _name, _area, _watch.ElapsedMilliseconds);
        }
    }
}
