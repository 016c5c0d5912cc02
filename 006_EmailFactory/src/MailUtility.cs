/*
 * Writes a MailMessage to a file as the MIME text it would send, optionally preceded by an
 * X-Unsent: 1 header line. The writing goes through internal System.Net.Mail members, reached by
 * reflection.
 */
using System;
using System.IO;
using System.Net.Mail;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;

namespace EmailFactory
{
    public class MailUtility
    {
        public static void Save(MailMessage message, string filename, bool addUnsentHeader = true)
        {
            using (var fs = File.Open(filename, FileMode.Create))
            {
                // The raw bytes go ahead of the message headers, so this becomes the first header
                // line; mail clients that honor it open the file as an unsent draft.
                if (addUnsentHeader)
                {
                    BinaryWriter binaryWriter = new BinaryWriter(fs);
                    binaryWriter.Write(Encoding.UTF8.GetBytes("X-Unsent: 1" + Environment.NewLine));
                }

                // This needs an internal MailWriter constructor that takes a Stream, and a
                // MailMessage.Send that takes a writer and two flags, both passed as true. If a
                // lookup finds nothing, the chained call throws NullReferenceException.
                object mailWriter = typeof(SmtpClient).Assembly.GetType("System.Net.Mail.MailWriter")
                    .GetConstructor(
                        BindingFlags.Instance | BindingFlags.NonPublic,
                        null,
                        new Type[] { typeof(Stream) },
                        null)
                    .Invoke(new object[] { fs });
                typeof(MailMessage).GetMethod("Send", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(
                    message, 
                    BindingFlags.Instance | BindingFlags.NonPublic, 
                    null,
                    new object[] { mailWriter, true, true }, 
                    null);
                // The writer is closed before using disposes fs, so its output is finished first.
                mailWriter.GetType().GetMethod("Close", BindingFlags.Instance | BindingFlags.NonPublic)
                    .Invoke(mailWriter, BindingFlags.Instance | BindingFlags.NonPublic, null, new object[] { }, null);
            }
        }
    }
}
