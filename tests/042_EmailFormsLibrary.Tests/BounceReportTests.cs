using System;
using System.Configuration;
using System.Linq;
using System.Net.Mail;
using System.Reflection;
using System.Windows.Forms;
using EmailFormsLibrary.Forms;
using SendGridLibraryStandard;
using Xunit;

namespace EmailFormsLibrary.Tests
{
    public class BounceReportTests
    {
        // A mail sent through the SendGrid client to the stand-in that sendGridEventsAPI names; the bounce
        // report (OK on its date dialog) then shows that mail's bounce, not its delivered copy.
        [Fact]
        public void BounceReportShowsTheBounceOfAMailSent()
        {
            if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", k => null);
            // Under Mono, the web service client in CaliberData.Data (made by other tests here) leaves the
            // settings read from the machine's configuration alone, where no program is the entry assembly:
            // read this assembly's .config again, as the program reads its own.
            typeof(ConfigurationManager).GetMethod("ChangeConfigurationSystem", BindingFlags.NonPublic | BindingFlags.Static)?.Invoke(null,
                new[] { Activator.CreateInstance(typeof(ConfigurationManager).Assembly.GetType("System.Configuration.ClientConfigurationSystem"), true) });
            string url = ConfigurationManager.AppSettings["sendGridEventsAPI"];
            var host = new SendGridStandIn.MailHost(url);
            try
            {
                Environment.SetEnvironmentVariable("SENDGRID_HOST", url.TrimEnd('/'));
                var m = new MailMessage { From = new MailAddress("office@localhost"), Subject = "Dues", Body = "Dues are due." };
                m.To.Add("owner@localhost");
                m.To.Add("former.owner@nowhere.invalid");
                new SendGridFuncs("bounce-report-key").Send(m, null, null, 41);

                SharedObjects.Globals.gUsr = new SharedObjects.Usr();
                var ok = new Timer { Interval = 100 };
                ok.Tick += (s, e) => { foreach (var f in Application.OpenForms.OfType<frmSelectDate>().ToList()) ((Button)f.AcceptButton).PerformClick(); };
                ok.Start();
                string eMsg = "";
                bool shown = new Classes.Reports().FailureReport(41, ref eMsg);
                ok.Stop();

                Assert.True(shown, eMsg);
                var viewer = ReportGenUtility.Functions.SRV;
                string html = (string)viewer.GetType().GetField("mHTML", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(viewer);
                Assert.Contains("Count: 1 bounce ", html);
                Assert.Contains("former.owner@nowhere.invalid", html);
                Assert.DoesNotContain("<td>owner@localhost", html);
            }
            finally { host.Stop(); ReportGenUtility.Functions.SRV?.Close(); }
        }
    }
}
