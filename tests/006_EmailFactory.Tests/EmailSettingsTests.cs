/*
 * Tests the global e-mail settings of Email. SaveGlobal writes the server fields and the Setting
 * templates to a stream, and LoadGlobal reads that stream into another instance, falling back to a
 * given server when the stream can't be read. The file also covers what Setting.Copy keeps and
 * resets. CustomFormatBinder is tested too: it maps serialized type names to the email types and
 * refuses every other name it is given here.
 */
using System;
using System.IO;
using System.Runtime.Serialization;
using EmailFactory;
using Xunit;

namespace EmailFactory.Tests
{
    public class EmailSettingsTests
    {
        [Fact]
        public void SavedGlobalSettingsLoadIntoAnotherInstance()
        {
            var e = new Email(true) { SMTPServer = "mail.local", PortNumber = "587", TLS = true, RequiresAuth = true, UserName = "u", Password = "p" };
            e.Settings.Add(new Email.Setting { Type = Email.Setting.EmailSettingTypes.Delinquency, Subject = "Past due", Body = "Pay", PortNumber = "465", SSL = true });
            MemoryStream ms = null;
            // SaveGlobal creates the stream through the ref parameter, which starts as null. The
            // stream must be rewound before it can be read.
            e.SaveGlobal(ref ms);
            ms.Position = 0;

            var back = new Email(true);
            // The saved server is not empty, so it wins over the "fallback" argument.
            back.LoadGlobal("fallback", ms);
            Assert.Equal("mail.local", back.SMTPServer);
            Assert.Equal("587", back.PortNumber);
            Assert.True(back.TLS);
            Assert.Equal("p", back.Password);
            var s = Assert.IsType<Email.Setting>(Assert.Single(back.Settings));
            Assert.Equal(Email.Setting.EmailSettingTypes.Delinquency, s.Type);
            Assert.Equal("Past due", s.Subject);
            Assert.Equal("465", s.PortNumber);
            Assert.True(s.SSL);
        }

        [Fact]
        public void EmptyServerFallsBackToGlobalAndBadStreamClearsTemplates()
        {
            var e = new Email(true);
            e.Settings.Add(new Email.Setting());
            // Three bytes are not a valid saved stream. LoadGlobal does not throw: it clears the
            // template list and takes the fallback server.
            e.LoadGlobal("smtp.global", new MemoryStream(new byte[] { 1, 2, 3 }));
            Assert.Empty(e.Settings);
            Assert.Equal("smtp.global", e.SMTPServer);
        }

        [Fact]
        public void CopyTakesTemplateFieldsOnly()
        {
            var s = new Email.Setting { Type = Email.Setting.EmailSettingTypes.Statement, FromAddress = "a@b.c", CCAddresses = "cc@b.c", Subject = "S", Body = "B", UseManagerEmailAddress = true, PortNumber = "465", UserName = "u" };
            // Copy keeps the type, addresses, subject and body. It resets the manager-address flag
            // to false, the port to "25" and the user name to empty.
            var c = s.Copy();
            Assert.Equal(Email.Setting.EmailSettingTypes.Statement, c.Type);
            Assert.Equal("a@b.c", c.FromAddress);
            Assert.Equal("cc@b.c", c.CCAddresses);
            Assert.Equal("B", c.Body);
            Assert.False(c.UseManagerEmailAddress);
            Assert.Equal("25", c.PortNumber);
            Assert.Equal("", c.UserName);
        }

        [Theory]
        [InlineData(" SharedObjects.Email", typeof(Email))]
        [InlineData("sharedobjects.EMAIL+Setting", typeof(Email.Setting))]
        [InlineData("SharedObjects.Email+Setting+EmailSettingTypes", typeof(Email.Setting.EmailSettingTypes))]
        [InlineData("System.Collections.ArrayList", typeof(System.Collections.ArrayList))]
        public void BinderMapsTheEmailTypes(string name, Type expected)
        {
            Assert.Equal(expected, new CustomFormatBinder().BindToType("any", name));
        }

        [Theory]
        [InlineData("System.IO.FileInfo")]
        [InlineData("No.Such.Type")]
        public void BinderRejectsOtherTypes(string name)
        {
            Assert.Throws<SerializationException>(() => new CustomFormatBinder().BindToType("mscorlib", name));
        }
    }
}
