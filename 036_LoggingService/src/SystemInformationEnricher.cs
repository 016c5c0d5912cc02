/*
 * Serilog enricher that stamps each log event with the environment values chosen through
 * AddFields. AddFields builds a new array of (name, reader) pairs under a lock and then swaps it
 * into the shared static `_fields`. Enrich walks whatever array it finds at that moment and calls
 * each reader again for every event. A reader that throws only drops its own field, and a property
 * the event already carries is kept.
 */
namespace LoggingService {

    using System;
    using System.Collections.Generic;
    using Serilog.Core;
    using Serilog.Events;

    /// <summary>
    /// Adds the system information fields named through <see cref="AddFields"/> to every event.
    /// No field is added until a list is given; names unknown here are ignored.
    /// </summary>
    public sealed class SystemInformationEnricher : ILogEventEnricher {

        /// <summary>
        /// The only names AddFields can match; each Func runs again at event time, so values such
        /// as WorkingSet are current for every event.
        /// </summary>
        private static readonly KeyValuePair<string, Func<object>>[] Sources = {
            new KeyValuePair<string, Func<object>>("MachineName", () => Environment.MachineName),
            new KeyValuePair<string, Func<object>>("OSVersion", () => Environment.OSVersion.VersionString),
            new KeyValuePair<string, Func<object>>("Is64BitOperatingSystem", () => Environment.Is64BitOperatingSystem),
            new KeyValuePair<string, Func<object>>("ProcessorCount", () => Environment.ProcessorCount),
            new KeyValuePair<string, Func<object>>("ClrVersion", () => Environment.Version.ToString()),
            new KeyValuePair<string, Func<object>>("UserDomainName", () => Environment.UserDomainName),
            new KeyValuePair<string, Func<object>>("WorkingSet", () => Environment.WorkingSet)
        };

        private static readonly object _sync = new object();
        /// <summary>
        /// Starts empty, so events get nothing until AddFields runs. The array is replaced and
        /// never changed in place, so Enrich can walk the one it read without taking the lock.
        /// </summary>
        private static KeyValuePair<string, Func<object>>[] _fields = new KeyValuePair<string, Func<object>>[0];

        /// <summary>
        /// Adds the comma or semicolon separated field names (case-insensitive) to the fields
        /// already chosen; a name given twice is added once.
        /// </summary>
        public static void AddFields(string fields) {
            if (string.IsNullOrWhiteSpace(fields)) {
                return;
            }
            lock (_sync) {
                // Copies the earlier choices so this call adds to them. For example, "MachineName"
                // and then "ProcessorCount;machinename" gives [MachineName, ProcessorCount], in
                // order of first mention.
                var chosen = new List<KeyValuePair<string, Func<object>>>(_fields);
                foreach (string part in fields.Split(new[] { ',', ';' }, StringSplitOptions.RemoveEmptyEntries)) {
                    string name = part.Trim();
                    foreach (var source in Sources) {
                        // Names match whatever their case, and the duplicate check uses the
                        // table's own key, so "machinename" after "MachineName" is not added
                        // twice.
                        if (string.Equals(source.Key, name, StringComparison.OrdinalIgnoreCase)
                            && !chosen.Exists(f => f.Key == source.Key)) {
                            chosen.Add(source);
                        }
                    }
                }
                // Publishes the new list in one assignment, so an event sees either the old set or
                // the new one, never a part.
                _fields = chosen.ToArray();
            }
        }

        public void Enrich(LogEvent logEvent, ILogEventPropertyFactory propertyFactory) {
            foreach (var field in _fields) {
                object value;
                try {
                    // A failing reader skips only this field; the rest of the event is still
                    // enriched.
                    value = field.Value();
                } catch {
                    continue;
                }
                // If the event already has a property with this name, that value wins and is not
                // overwritten.
                logEvent.AddPropertyIfAbsent(propertyFactory.CreateProperty(field.Key, value));
            }
        }
    }
}
