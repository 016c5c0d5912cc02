/*
 * Re-tags a logger's SourceContext under the "EssentialInfo" prefix, which LogService overrides to
 * log at Verbose level.
 */
using Serilog;
using System;

namespace LoggingService
{
    public static class LoggerExtensions
    {
        public static ILogger EssentialInfo(this ILogger logger, Type type)
        {
            string typeName = type?.FullName;
            // A type of System.String yields "EssentialInfo.System.String"; a null type yields
            // just "EssentialInfo", with no trailing dot.
            string context = "EssentialInfo" + (string.IsNullOrWhiteSpace(typeName) ? string.Empty : ".") + typeName;
            return logger.ForContext("SourceContext", context);
        }
    }
}
