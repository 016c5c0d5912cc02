// Stand-in for AutoUpdater.NET (namespace AutoUpdaterDotNET): only the members Caliber calls.
// Start reads the XML appcast (<item><version/><url/><changelog/><mandatory/><args/></item>) from the
// given URL, compares it with the running program's version and raises CheckForUpdateEvent;
// DownloadUpdate downloads the installer to the temp folder and starts it with InstallerArgs.
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using System.Xml;

namespace AutoUpdaterDotNET
{
    public delegate void CheckForUpdateEventHandler(UpdateInfoEventArgs args);

    public class Mandatory
    {
        public bool Value { get; set; }
        public string MinimumVersion { get; set; }
    }

    public class UpdateInfoEventArgs : EventArgs
    {
        public UpdateInfoEventArgs() { Mandatory = new Mandatory(); }

        public Exception Error { get; set; }
        public bool IsUpdateAvailable { get; set; }
        public string CurrentVersion { get; set; }
        public Version InstalledVersion { get; set; }
        public string DownloadURL { get; set; }
        public string ChangelogURL { get; set; }
        public string InstallerArgs { get; set; }
        public Mandatory Mandatory { get; set; }
    }

    public static class AutoUpdater
    {
        public static bool ReportErrors { get; set; }
        public static bool Synchronous { get; set; }
        public static bool RunUpdateAsAdmin { get; set; } = true;
        public static Version InstalledVersion { get; set; }

        public static event CheckForUpdateEventHandler CheckForUpdateEvent;

        /// <summary>
        /// When Synchronous is off, the check runs on a new background thread, so
        /// CheckForUpdateEvent is raised on that thread. AutoUpdater.NET checks with a
        /// BackgroundWorker and raises the event back on the thread that called Start, so a handler
        /// of this stub must switch to the UI thread itself.
        /// </summary>
        public static void Start(string appCast)
        {
            if (Synchronous) Check(appCast);
            else new Thread(() => Check(appCast)) { IsBackground = true }.Start();
        }

        private static void Check(string appCast)
        {
            var args = new UpdateInfoEventArgs();
            try
            {
                args.InstalledVersion = InstalledVersion
                    ?? (Assembly.GetEntryAssembly() ?? Assembly.GetExecutingAssembly()).GetName().Version;
                var doc = new XmlDocument();
                using (var wc = new WebClient())
                    doc.LoadXml(wc.DownloadString(appCast));
                XmlNode item = doc.SelectSingleNode("//item");
                if (item == null) throw new XmlException("The appcast holds no <item>.");
                args.CurrentVersion = item.SelectSingleNode("version")?.InnerText.Trim();
                args.DownloadURL = Resolve(appCast, item.SelectSingleNode("url")?.InnerText.Trim());
                args.ChangelogURL = Resolve(appCast, item.SelectSingleNode("changelog")?.InnerText.Trim());
                args.InstallerArgs = item.SelectSingleNode("args")?.InnerText.Trim();
                XmlNode mandatory = item.SelectSingleNode("mandatory");
                if (mandatory != null)
                {
                    bool.TryParse(mandatory.InnerText.Trim(), out bool value);
                    args.Mandatory.Value = value;
                    args.Mandatory.MinimumVersion = mandatory.Attributes?["minVersion"]?.Value;
                }
                args.IsUpdateAvailable = new Version(args.CurrentVersion) > args.InstalledVersion;
            }
            catch (Exception ex)
            {
                args.Error = ex;
            }

            // With no handler, this stub only reports errors; AutoUpdater.NET shows its own update
            // dialog when an update is found.
            CheckForUpdateEventHandler handler = CheckForUpdateEvent;
            if (handler != null) handler(args);
            else if (args.Error != null && ReportErrors)
                MessageBox.Show(args.Error.Message, args.Error.GetType().ToString(), MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        private static string Resolve(string appCast, string url)
        {
            if (string.IsNullOrEmpty(url)) return url;
            return Uri.TryCreate(new Uri(appCast), url, out Uri full) ? full.AbsoluteUri : url;
        }

        /// <summary>Downloads the installer and starts it; true once it has been started. A refused
        /// elevation surfaces as the Win32Exception that Process.Start throws.</summary>
        public static bool DownloadUpdate(UpdateInfoEventArgs args)
        {
            if (args == null || string.IsNullOrEmpty(args.DownloadURL)) return false;
            string name = Path.GetFileName(new Uri(args.DownloadURL).LocalPath);
            if (string.IsNullOrEmpty(name)) name = "update.exe";
            string target = Path.Combine(Path.GetTempPath(), name);
            try
            {
                using (var wc = new WebClient())
                    wc.DownloadFile(args.DownloadURL, target);
            }
            catch (WebException)
            {
                return false;
            }
            var psi = new ProcessStartInfo(target, args.InstallerArgs ?? string.Empty) { UseShellExecute = true };
            if (RunUpdateAsAdmin) psi.Verb = "runas";
            return Process.Start(psi) != null;
        }
    }
}
