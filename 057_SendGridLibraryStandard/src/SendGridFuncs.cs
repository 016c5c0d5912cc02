/*
 * Turns a System.Net.Mail.MailMessage into a SendGrid message and sends it through a client cached
 * per API key. Send and SendAsync each log the request, fetch the cached client and build the
 * message with GetSendGridMessage. Send blocks and throws with the response body on a failure
 * status, while SendAsync hands back the response whatever its status. Each built message takes
 * mail settings read once from a JSON file in the roaming application-data folder, and carries the
 * customer number as a custom argument.
 */
using CommonClasses;
using LoggingService;
using Newtonsoft.Json;
using SendGrid;
using SendGrid.Helpers.Mail;
using EmailAddress = SendGrid.Helpers.Mail.EmailAddress;
using Serilog;
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;

namespace SendGridLibraryStandard
{
    public class SendGridFuncs
    {
        /// <summary>
        /// Shared by every instance and thread, with one client per distinct key string; entries
        /// are never removed.
        /// </summary>
        private static readonly ConcurrentDictionary<string, SendGridClient> _clientCache = new ConcurrentDictionary<string, SendGridClient>();
        private readonly static ILogger _logger = LogService.GetLogger(typeof(SendGridFuncs), null);
        /// <summary>
        /// Runs at most once, on first use, with one thread doing the work. A missing file, a read
        /// error or JSON that fails to parse gives null, so messages then go out with no mail
        /// settings.
        /// </summary>
        private readonly static Lazy<SendGrid.Helpers.Mail.MailSettings> _defaultMailSettings = new Lazy<SendGrid.Helpers.Mail.MailSettings>(() =>
        {
            var path = Path.Combine(
                Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData),
                "Caliber",
                "SendGridMessageSettings.json");

            if (!File.Exists(path))
                return null;

            try
            {
                var json = File.ReadAllText(path);
                return Newtonsoft.Json.JsonConvert.DeserializeObject<SendGrid.Helpers.Mail.MailSettings>(json);
            }
            catch { return null; }
        }, LazyThreadSafetyMode.ExecutionAndPublication);

        private string _apiKey = "";
        public SendGridFuncs(string apiKey)
        {
            this._apiKey = apiKey;
        }

        /// <summary>
        /// The key is fixed at construction, so every call on an instance reuses the same cached
        /// client.
        /// </summary>
        // The setting SENDGRID_HOST (an environment variable) points the client at another host,
        // such as a service on this machine; unset, the client's own default host is used.
        private SendGridClient GetClient() => _clientCache.GetOrAdd(_apiKey, k => new SendGridClient(k, Environment.GetEnvironmentVariable("SENDGRID_HOST")));

        /// <summary>
        /// Null when no settings file could be loaded.
        /// </summary>
        private static SendGrid.Helpers.Mail.MailSettings DefaultMailSettings => _defaultMailSettings.Value;

        /// <summary>
        /// Unlike Send, a failure status is returned rather than thrown, so callers must check
        /// IsSuccessStatusCode. ConfigureAwait(false) resumes without the caller's synchronization
        /// context.
        /// </summary>
        public async Task<SendGrid.Response> SendAsync(System.Net.Mail.MailMessage message, List<AttachmentHelper> attachments, List<string> embeddedImages, int customerId)
        {
            _logger.ForContext("MethodName", "SendAsync").Information(
                "SendGrid.SendAsync | CustomerID={CustomerId} | From={From} | To={To} | Subject={Subject} | Attachments={Attachments}",
                customerId,
                message.From?.Address,
                string.Join(";", message.To.Select(a => a.Address)),
                message.Subject,
                attachments?.Count ?? 0
            );

            var client = GetClient();
            var msg = GetSendGridMessage(message, attachments, embeddedImages, customerId);
            return await client.SendEmailAsync(msg).ConfigureAwait(false);
        }

        public SendGrid.Response Send(System.Net.Mail.MailMessage message, List<AttachmentHelper> attachments, List<string> embeddedImages, int customerId)
        {

            _logger.ForContext("MethodName", "Send").Information(
            "SendGrid.Send | CustomerID={CustomerId} | From={From} | To={To} | Subject={Subject} | Attachments={Attachments}",
            customerId,
            message.From?.Address,
            string.Join(";", message.To.Select(a => a.Address)),
            message.Subject,
            attachments?.Count ?? 0);

            var client = GetClient();
            var msg = GetSendGridMessage(message, attachments, embeddedImages, customerId);
            var t = client.SendEmailAsync(msg);        // returns Task<SendGrid.Response>
            // Blocks the calling thread until the send finishes; an exception thrown by the send
            // surfaces wrapped in an AggregateException.
            var response = t.Result;        // SendGrid.Response
            // On a failure status, the response body text becomes the exception message.
            if (!response.IsSuccessStatusCode)
            { throw new Exception(response.Body.ReadAsStringAsync().Result); }
            return response;
        }

        private SendGrid.Helpers.Mail.SendGridMessage GetSendGridMessage(System.Net.Mail.MailMessage message, List<AttachmentHelper> attachments, List<string> embeddedImages, int customerId)
        {
            // PlainTextContent always receives the body, even for HTML mail; HtmlContent is added
            // later only when IsBodyHtml is set.
            var msg = new SendGrid.Helpers.Mail.SendGridMessage
            {
                From = new EmailAddress(message.From.Address, message.From.DisplayName),
                Subject = message.Subject,
                PlainTextContent = message.Body,
                MailSettings = SendGridFuncs.DefaultMailSettings,
            };

            // Only the first reply-to address is used; any others are ignored.
            if (message.ReplyToList != null
                && message.ReplyToList.Count > 0
                && message.ReplyToList[0] is System.Net.Mail.MailAddress a1)
            {
                msg.ReplyTo = new EmailAddress(a1.Address, a1.DisplayName);                
            }

            //Add the recipients
            if (message.To != null && message.To.Count > 0)
            {
                foreach (var rec in message.To.Distinct())
                {
                    msg.AddTo(rec.Address, rec.DisplayName);
                }
            }
            else
            {
                // A message with no To address is rejected, even when it has Bcc or Cc addresses.
                throw new Exception("No recipients loaded.");
            }

            // addresses holds the To list for the duplicate checks; it is built in the Bcc step
            // and reused by the Cc step, or built there if no Bcc exists.
            List<System.Net.Mail.MailAddress> addresses = null, bcc = null;
            if (message.Bcc.Count > 0)
            {
                addresses = message.To.ToList();
                foreach (var rec in message.Bcc.Distinct())
                {
                    // A Bcc is dropped when its address matches any To address.
                    if (addresses.Find(x => string.Equals(x.Address, rec.Address, StringComparison.OrdinalIgnoreCase)) == null)
                    {
                        msg.AddBcc(rec.Address, rec.DisplayName);
                    }
                }
            }

            if (message.CC.Count > 0)
            {
                if (addresses == null)
                {
                    addresses = message.To.ToList();
                }

                // The Cc check compares against the full Bcc list, including Bcc entries that were
                // dropped above as To duplicates.
                bcc = message.Bcc.ToList();

                foreach (var rec in message.CC.Distinct())
                {
                    // A Cc is dropped if its address matches any To or Bcc address, so each
                    // recipient lands in one field.
                    if (addresses.Find(x => string.Equals(x.Address, rec.Address, StringComparison.OrdinalIgnoreCase)) == null && bcc.Find(x => string.Equals(x.Address, rec.Address, StringComparison.OrdinalIgnoreCase)) == null)
                    {
                        msg.AddCc(rec.Address, rec.DisplayName);
                    }
                }
            }


            if (message.IsBodyHtml)
            {
                msg.HtmlContent = message.Body;
            }

            //Add attachment
            if (attachments != null)
            {
                foreach (var at in attachments)
                {
                    // The content is read as base64 before the inline check, so every attachment
                    // is encoded, whichever branch it takes.
                    var content = at.GetFileContentBase64();

                    // -- handle inline/embedded imgs        
                    if (string.IsNullOrWhiteSpace(at.CID))
                    {
                        //if no display name passed, grab the filename to serve up as the displayname
                        if (string.IsNullOrWhiteSpace(at.DisplayName))
                        {
                            // Path.GetFileName strips any folders, so a path ending in
                            // docs/report.pdf is attached as report.pdf.
                            msg.AddAttachment(System.IO.Path.GetFileName(at.Filename), content);
                        }
                        else
                        {
                            msg.AddAttachment(at.DisplayName, content);
                        }
                    }
                    else
                    {
                        // A non-blank CID makes the attachment inline under that content ID, so
                        // the HTML body can reference it. Its name always comes from the file
                        // name, ignoring DisplayName, and its MIME type is left null.
                        msg.AddAttachment(System.IO.Path.GetFileName(at.Filename), content, null, "inline", at.CID);
                    }
                }
            }


            if (message.Headers != null && message.Headers.Count > 0)
            {
                // Only the first value of each header is copied, and headers whose name or first
                // value is empty are skipped.
                msg.Headers = new Dictionary<string, string>();
                for (int x = 0; x < message.Headers.Count; x++)
                {
                    if (message.Headers.GetKey(x) != string.Empty && message.Headers.GetValues(x).Length > 0 && message.Headers.GetValues(x)[0].ToString() != string.Empty)
                    {
                        msg.Headers.Add(message.Headers.GetKey(x), message.Headers.GetValues(x)[0]);
                    }
                }
            }

            //tracking fields: CustomerID           
            msg.AddCustomArg("CustomerID", customerId.ToString());

            if (msg.Contents == null)
                msg.Contents = new List<Content>();
            // A null, empty or whitespace body is replaced by a fixed plain-text line, so
            // PlainTextContent is never blank when the message is returned.
            if (string.IsNullOrWhiteSpace(msg.PlainTextContent))
            {
                msg.PlainTextContent = "This is an automated message.";                
            }

            return msg;
        }
    }
}
