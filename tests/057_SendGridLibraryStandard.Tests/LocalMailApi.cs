using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading.Tasks;

namespace SendGridLibraryStandard.Tests
{
    // A mail web service on this machine: it keeps the requests and answers with the given
    // status and body. SENDGRID_HOST points the client at it. One serves the whole run, as a
    // client, once made for a key, keeps the host it was made with.
    public sealed class LocalMailApi
    {
        public static readonly LocalMailApi Shared = new LocalMailApi();

        private readonly HttpListener listener = new HttpListener();
        public int Status = 202;
        public string Answer = "";
        public string Path, Authorization, Body;
        public readonly System.Collections.Generic.List<string> Bodies = new System.Collections.Generic.List<string>();

        private LocalMailApi()
        {
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            Url = "http://localhost:" + port;
            listener.Prefixes.Add(Url + "/");
            listener.Start();
            Task.Run(Serve);
            Environment.SetEnvironmentVariable("SENDGRID_HOST", Url);
        }

        public string Url { get; }

        private async Task Serve()
        {
            while (listener.IsListening)
            {
                HttpListenerContext c;
                try { c = await listener.GetContextAsync(); } catch { return; }
                Path = c.Request.Url.AbsolutePath;
                Authorization = c.Request.Headers["Authorization"];
                using (var r = new StreamReader(c.Request.InputStream)) Body = r.ReadToEnd();
                Bodies.Add(Body);
                c.Response.StatusCode = Status;
                byte[] b = System.Text.Encoding.UTF8.GetBytes(Answer);
                c.Response.OutputStream.Write(b, 0, b.Length);
                c.Response.Close();
            }
        }

        public LocalMailApi Reset()
        {
            Status = 202; Answer = ""; Path = Authorization = Body = null; Bodies.Clear();
            return this;
        }
    }
}
