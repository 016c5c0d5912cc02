using System;
using System.IO;
using Xunit;

namespace EmailFactory.Tests
{
    public class LocalEmailSettingsTests
    {
        // E-mail settings (Tools, Email Settings, Save): on a profile that has no settings folder yet, the local
        // settings are saved into the program's folder, where the settings form looks for them, and read back.
        [Fact]
        public void LocalSettingsSavedOnANewProfileAreReadBack()
        {
            string home = Path.Combine(Path.GetTempPath(), "local-mail-" + Guid.NewGuid().ToString("N"));
            string oldHome = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME");
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home);
            try
            {
                new Email(false) { SMTPServer = "mail.local", UserName = "maria" }.Save();
                Assert.True(File.Exists(Path.Combine(home, "Caliber", "emailsettings.bin")));
                var back = new Email(false);
                back.Load("smtp.global");
                Assert.Equal("mail.local|maria", back.SMTPServer + "|" + back.UserName);
            }
            finally
            {
                Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome);
                if (Directory.Exists(home)) Directory.Delete(home, true);
            }
        }
    }
}
