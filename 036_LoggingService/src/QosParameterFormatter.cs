namespace LoggingService {

    using System;
    using System.Collections.Generic;
    using System.Reflection;

    /// <summary>
    /// Turns a method's ordered arguments into a short, bounded, redaction-safe parameter map for
    /// a QoS sample. Parameter names are taken from the method's metadata once per call.
    /// </summary>
    public static class QosParameterFormatter {

        public const string RedactedPlaceholder = "[REDACTED]";

        /// <summary>
        /// Substituted for an <c>out</c> parameter (see <see cref="Build"/>). The value at the
        /// moment a method begins is meaningless for an argument that is only assigned inside the
        /// method. Dropping it would shift the remaining values against parameter names, so it is
        /// recorded as a fixed placeholder instead.
        /// </summary>
        public const string OutPlaceholder = "[out]";

        /// <summary>
        /// Builds <c>Parameters</c> for one scope. Returns null when there is nothing to record
        /// (no method, no values) so an ordinary scope carries no empty Parameters object.
        /// Values beyond the method's declared parameters get positional <c>argN</c> names.
        /// </summary>
        public static Dictionary<string, object> Build(MethodBase method, object[] values) {
            if (method == null || values == null || values.Length == 0) {
                return null;
            }
            try {
                ParameterInfo[] parameters = method.GetParameters();
                // Keys are case-sensitive, matching parameter names exactly as declared.
                var arguments = new Dictionary<string, object>(values.Length, StringComparer.Ordinal);
                for (int index = 0; index < values.Length; index++) {
                    // Extra values beyond the declared parameters, or unnamed parameters, get
                    // "argN"; the index keeps them distinct.
                    string name = index < parameters.Length && !string.IsNullOrEmpty(parameters[index].Name)
                        ? parameters[index].Name
                        : "arg" + index;

                    bool isOut = index < parameters.Length && parameters[index].IsOut;

                    // Redaction is checked before the out test, so a redacted name always shows
                    // the redacted placeholder.
                    if (QosConfig.IsRedactedParameterName(name)) {
                        arguments[name] = RedactedPlaceholder;
                    } else if (isOut) {
                        // Captured before the method body assigns it, so the observed value is
                        // meaningless. Dropping the entry instead would lose positional alignment
                        // with the parameter names the other values carry.
                        arguments[name] = OutPlaceholder;
                    } else {
                        arguments[name] = FormatValue(values[index], QosConfig.ParameterValueMaxLength);
                    }
                }
                return arguments;
            } catch {
                // Parameter capture must never disturb the operation being measured.
                return null;
            }
        }

        /// <summary>
        /// One value as a small structured/primitive value. Strings are truncated; any other object
        /// is not serialized — its ToString() (or its type name when that returns null) is used,
        /// truncated, and a failing ToString() never throws.
        /// </summary>
        public static object FormatValue(object value, int maxLength) {
            if (value == null) {
                return "null";
            }
            Type type = value.GetType();
            string text = value as string;
            if (text != null) {
                return Truncate(text, maxLength);
            }
            // These types are returned unchanged for structured output; they are neither truncated
            // nor rendered through ToString.
            if (type.IsPrimitive || type.IsEnum || value is decimal
                || value is DateTime || value is DateTimeOffset || value is TimeSpan || value is Guid) {
                return value;
            }
            try {
                string rendered = value.ToString();
                // e.g. a limit of 256 on a 300-character rendering keeps the first 256 characters
                // plus an ellipsis.
                return Truncate(rendered ?? type.FullName, maxLength);
            } catch (Exception exception) {
                return "[ToString failed: " + exception.GetType().Name + "]";
            }
        }

        private static string Truncate(string text, int maxLength) {
            // A non-positive limit means no truncation at all rather than an empty string.
            if (text == null || maxLength <= 0 || text.Length <= maxLength) {
                return text;
            }
            return text.Substring(0, maxLength) + "…";
        }
    }
}
