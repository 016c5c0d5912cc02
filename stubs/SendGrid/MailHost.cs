// Stand-in for SendGrid's web service, which can't be had here: a small HTTP server on this machine
// that serves what the program's callers ask of the host that SENDGRID_HOST and sendGridEventsAPI name:
//   POST /v3/mail/send   (057 SendGridFuncs, through the SendGrid client) keeps the mail and answers 202;
//   POST /EventReport?customerID=N&startDate=yyyy-M-d, body ["bounce",...]   (042 Reports, the bounce
//        report) answers the delivery events of the kept mails of that customer since that day.
// Each recipient's mail is delivered, or bounces when the domain of its address is under the reserved
// name ".invalid" (decided from the address alone, no lookup), and is dropped when the address bounced
// before, as the service does.
//   mono SendGridStandIn.exe http://localhost:5090/ [FILE]   (FILE keeps the mails between runs)
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace SendGridStandIn
{
    public class MailHost
    {
        private readonly HttpListener listener = new HttpListener();
        private readonly List<JObject> events = new List<JObject>();  // one per recipient of each kept mail
        private readonly string file;

        public MailHost(string prefix, string file = null)
        {
            this.file = file;
            if (file != null && File.Exists(file))
                events.AddRange(File.ReadAllLines(file).Where(l => l.Trim() != "").Select(JObject.Parse));
            listener.Prefixes.Add(prefix);
            listener.Start();
            listener.BeginGetContext(Serve, null);
        }

        public static void Main(string[] args)
        {
            new MailHost(args.Length > 0 ? args[0] : "http://localhost:5090/", args.Length > 1 ? args[1] : null);
            System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite);
        }

        public void Stop() => listener.Close();

        private void Serve(IAsyncResult ar)
        {
            HttpListenerContext c;
            try { c = listener.EndGetContext(ar); listener.BeginGetContext(Serve, null); } catch { return; }
            int status = 404; string answer = "{\"errors\":[{\"message\":\"not found\"}]}";
            try
            {
                string body; using (var r = new StreamReader(c.Request.InputStream)) body = r.ReadToEnd();
                string path = c.Request.Url.AbsolutePath.TrimEnd('/');
                lock (events)
                {
                    if (c.Request.HttpMethod == "POST" && path == "/v3/mail/send")
                        (status, answer) = Send(c.Request.Headers["Authorization"], body, c.Response);
                    else if (c.Request.HttpMethod == "POST" && path == "/EventReport")
                        (status, answer) = (200, Report(c.Request.QueryString["customerID"], c.Request.QueryString["startDate"], body));
                }
            }
            catch (Exception ex) { status = 400; answer = JsonConvert.SerializeObject(new { errors = new[] { new { message = ex.Message } } }); }
            c.Response.StatusCode = status;
            c.Response.ContentType = "application/json";
            byte[] b = System.Text.Encoding.UTF8.GetBytes(answer);
            c.Response.OutputStream.Write(b, 0, b.Length);
            c.Response.Close();
        }

        private (int, string) Send(string authorization, string body, HttpListenerResponse response)
        {
            if (authorization == null || !authorization.StartsWith("Bearer ") || authorization.Length <= 7)
                return (401, "{\"errors\":[{\"message\":\"The provided authorization grant is invalid, expired, or revoked\"}]}");
            var mail = JObject.Parse(body);
            if ((string)mail["from"]?["email"] == null) throw new Exception("The from object must be provided for every email send.");
            var recipients = (mail["personalizations"] ?? new JArray()).SelectMany(p => new[] { "to", "cc", "bcc" }.SelectMany(k => p[k] ?? new JArray())
                .Select(a => (email: ((string)a["email"]).ToLowerInvariant(), customerId: (string)(p["custom_args"] ?? mail["custom_args"])?["CustomerID"] ?? ""))).ToList();
            if (recipients.Count == 0) throw new Exception("The to array is required for all personalization objects.");
            string messageId = Guid.NewGuid().ToString("N");
            long now = DateTimeOffset.UtcNow.ToUnixTimeSeconds();
            foreach (var (email, customerId) in recipients)
            {
                string domain = email.Substring(email.LastIndexOf('@') + 1);
                var e = new JObject { ["email"] = email, ["timestamp"] = now, ["sg_message_id"] = messageId, ["sg_event_id"] = Guid.NewGuid().ToString("N"),
                    ["CustomerID"] = customerId, ["subject"] = (string)mail["subject"] };
                if (events.Any(x => (string)x["email"] == email && (string)x["event"] == "bounce"))
                    { e["event"] = "dropped"; e["reason"] = "Bounced Address"; }
                else if (!(domain == "invalid" || domain.EndsWith(".invalid")))
                    { e["event"] = "delivered"; e["response"] = "250 OK"; }
                else
                    { e["event"] = "bounce"; e["type"] = "bounce"; e["status"] = "5.1.2"; e["reason"] = "550 5.1.2 Host or domain name not found: " + domain; }
                events.Add(e);
                if (file != null) File.AppendAllText(file, e.ToString(Formatting.None) + "\n");
            }
            response.Headers["X-Message-Id"] = messageId;
            return (202, "");
        }

        // The events of the customer's mails since the start of the given day, of the types asked for.
        private string Report(string customerId, string startDate, string body)
        {
            var types = JsonConvert.DeserializeObject<List<string>>(body);
            long since = new DateTimeOffset(DateTime.Parse(startDate, System.Globalization.CultureInfo.InvariantCulture)).ToUnixTimeSeconds();
            return new JArray(events.Where(e => (string)e["CustomerID"] == customerId && (long)e["timestamp"] >= since
                && types.Contains((string)e["event"]))).ToString(Formatting.None);
        }
    }
}
