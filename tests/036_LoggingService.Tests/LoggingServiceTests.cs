/*
 * Tests three parts of the logging library. QosParameterFormatter turns a method's arguments into
 * a name-to-value map and shortens values. LokiSinkSettings.TryResolve builds sink settings from a
 * key lookup function and rejects unusable URLs. MethodTimeLogger rolls database time from nested
 * scopes up into the root, and that test reads the output through a TraceListener that it adds to
 * the global Trace.Listeners and then removes.
 */
using System;
using System.Collections.Generic;
using LoggingService;
using Xunit;

namespace LoggingService.Tests
{
    public class QosParameterFormatterTests
    {
        /// <summary>
        /// Gives Build real parameter metadata: a password-like name, a plain value and an out
        /// parameter.
        /// </summary>
        private static void Sample(string userPassword, int count, out int result) { result = count; }

        [Fact]
        public void Build_RedactsMarksOutAndNamesExtras()
        {
            var method = typeof(QosParameterFormatterTests).GetMethod("Sample", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Static);
            // Four arguments meet three parameters, so the fourth has no parameter name and is
            // keyed by its index as arg3; an empty argument array yields null, not an empty map.
            Dictionary<string, object> map = QosParameterFormatter.Build(method, new object[] { "hunter2", 5, 0, "extra" });

            Assert.Equal(QosParameterFormatter.RedactedPlaceholder, map["userPassword"]);
            Assert.Equal(5, map["count"]);
            Assert.Equal(QosParameterFormatter.OutPlaceholder, map["result"]);
            Assert.Equal("extra", map["arg3"]);
            Assert.Null(QosParameterFormatter.Build(method, new object[0]));
        }

        private sealed class Throws { public override string ToString() { throw new InvalidOperationException(); } }

        /// <summary>
        /// Each row is value, maximum length, expected result. Text past the maximum is cut and
        /// ends in an ellipsis, and 0 means no cut. A Uri is shortened through its text, an int
        /// comes back as the same int, and a ToString that throws is named by its exception type.
        /// </summary>
        public static IEnumerable<object[]> Values()
        {
            yield return new object[] { null, 5, "null" };
            yield return new object[] { "abcdefgh", 3, "abc…" };
            yield return new object[] { "abcdefgh", 0, "abcdefgh" };
            yield return new object[] { new Uri("http://a/bcdefgh"), 4, "http…" };
            yield return new object[] { 12345678, 2, 12345678 };
            yield return new object[] { new Throws(), 5, "[ToString failed: InvalidOperationException]" };
        }

        [Theory]
        [MemberData(nameof(Values))]
        public void FormatValue_TruncatesTextAndKeepsPrimitives(object value, int max, object expected)
        {
            Assert.Equal(expected, QosParameterFormatter.FormatValue(value, max));
        }
    }

    public class LokiSinkSettingsTests
    {
        [Theory]
        [InlineData(null, false, null)]
        [InlineData("  ", false, null)]
        [InlineData("loki/api", false, null)]
        [InlineData("ftp://loki/", false, null)]
        [InlineData(" https://loki:3100/ ", true, " https://loki:3100")]
        public void TryResolve_AcceptsOnlyAbsoluteHttpUrls(string uri, bool ok, string expectedUri)
        {
            // The lookup answers only the URI key. A valid URI is trimmed and loses its trailing
            // slash. Blank, relative and ftp URIs fail with a reason and null settings.
            bool resolved = LokiSinkSettings.TryResolve(k => k == LokiSinkSettings.UriKey ? uri : null, out LokiSinkSettings settings, out string reason);
            Assert.Equal(ok, resolved);
            Assert.Equal(ok, reason == null);
            Assert.Equal(expectedUri?.Trim(), settings?.Uri);
            if (ok) Assert.Equal(LokiSinkSettings.DefaultEnvironment, settings.Environment);
        }

        [Theory]
        [InlineData("user", "pw", true)]
        [InlineData("user", "", true)]
        [InlineData("user", null, false)]
        [InlineData("", "pw", false)]
        public void TryResolve_NeedsUserNameAndPasswordForCredentials(string user, string password, bool expected)
        {
            var values = new Dictionary<string, string>
            {
                { LokiSinkSettings.UriKey, "http://loki" },
                { LokiSinkSettings.UserNameKey, user },
                { LokiSinkSettings.PasswordKey, password }
            };
            // An empty password still counts, but a null password or an empty user name leaves
            // HasCredentials false and Password null.
            Assert.True(LokiSinkSettings.TryResolve(k => values.TryGetValue(k, out string v) ? v : null, out LokiSinkSettings settings, out _));
            Assert.Equal(expected, settings.HasCredentials);
            Assert.Equal(expected ? password : null, settings.Password);
        }
    }

    public class QosRollupTests
    {
        private sealed class Capture : System.Diagnostics.TraceListener
        {
            public readonly System.Text.StringBuilder Text = new System.Text.StringBuilder();
            public override void Write(string message) { Text.Append(message); }
            public override void WriteLine(string message) { Text.AppendLine(message); }
        }

        private static void Query() { }
        private static void Execute() { }

        [Fact]
        public void NestedDataScopes_CountTheirDatabaseTimeOnceInTheRoot()
        {
            Environment.SetEnvironmentVariable("CALIBER_QOS", "1");
            var capture = new Capture();
            System.Diagnostics.Trace.Listeners.Add(capture);
            LogService.InitSerilog("tests", k => null);
            var root = System.Reflection.MethodBase.GetCurrentMethod();
            var query = typeof(QosRollupTests).GetMethod(nameof(Query), System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Static);
            var execute = typeof(QosRollupTests).GetMethod(nameof(Execute), System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Static);
            // Scopes open outermost first and close innermost first: execute (80 ms) sits inside
            // query (100 ms), both Data, inside a Ui root of 150 ms. The root reports 150 ms in
            // all and 100 ms of database time, not 180, because the inner Data scope is already
            // counted in its Data parent.
            MethodTimeLogger.Enter(root, "Ui", false);
            MethodTimeLogger.Enter(query, "Data", false);
            MethodTimeLogger.Enter(execute, "Data", false);
            MethodTimeLogger.Log(execute, 80, "Data");
            MethodTimeLogger.Log(query, 100, "Data");
            MethodTimeLogger.Log(root, 150, "Ui");
            System.Diagnostics.Trace.Listeners.Remove(capture);
            Assert.Contains("\"DurationMs\":150,", capture.Text.ToString());
            Assert.Contains("\"QosDbMs\":100,", capture.Text.ToString());
        }
    }
}
