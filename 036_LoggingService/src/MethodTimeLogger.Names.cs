using System.Reflection;

namespace LoggingService
{
    public partial class MethodTimeLogger
    {
        /// <summary>Opens the method's frame for a Using block, as Log(method, area) does.</summary>
        public static MethodTimeLogger Track(MethodBase method, string functionalArea) => new MethodTimeLogger(method, functionalArea);

        /// <summary>Opens the calling method's frame under the functional area, for a Using block.</summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public static MethodTimeLogger StartTimer(string functionalArea) => new MethodTimeLogger(new System.Diagnostics.StackFrame(1).GetMethod(), functionalArea);
    }

    /// <summary>The report generator's (061) name for a MethodTimeLogger held in a Using block.</summary>
    public class TimedLogger : MethodTimeLogger
    {
        public TimedLogger(MethodBase method, string functionalArea) : base(method, functionalArea) { }
    }

    /// <summary>A MethodTimeLogger made with the area first, as a KPI frame or not.</summary>
    public class CodeTimerProfiler : MethodTimeLogger
    {
        public CodeTimerProfiler(string functionalArea, MethodBase method, bool kpi) : base(method, functionalArea, kpi) { }
    }
}
