/*
 * Serves HTTP on a loopback port chosen at construction and passes each incoming request to a
 * function the caller supplies, which picks the status, content type and body. A background thread
 * takes requests one at a time. For each one it copies the method, raw path, headers and body into
 * a Request, appends that to Requests under a lock, then writes the answer. Tests point clients at
 * Url and read Requests afterwards. Dispose closes the listener, which ends the serving thread.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace Tests
{
    /// <summary>The outside web API, played on this machine: records each request and answers it.</summary>
    public sealed class LocalHost : IDisposable
    {
        public sealed class Request { public string Method, Path, Body; public WebHeaderCollection Headers = new WebHeaderCollection(); }

        private readonly HttpListener _listener = new HttpListener();
        private readonly Func<Request, Tuple<int, string, string>> _answer;
        public readonly List<Request> Requests = new List<Request>();
        public readonly string Url;

        /// <param name="answer">status, content type and body for a request.</param>
        public LocalHost(Func<Request, Tuple<int, string, string>> answer)
        {
            // Binding to port 0 lets the operating system pick an unused port, and the probe is
            // stopped at once so the HttpListener can take that port.
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            Url = "http://127.0.0.1:" + port + "/";
            _answer = answer;
            _listener.Prefixes.Add(Url);
            _listener.Start();
            new Thread(Serve) { IsBackground = true }.Start();
        }

        /// <summary>
        /// The tuple order is status, type, body, matching how Serve reads Item1, Item2 and Item3;
        /// the content type defaults to JSON.
        /// </summary>
        public static Tuple<int, string, string> Reply(int status, string body, string type = "application/json") => Tuple.Create(status, type, body);

        private void Serve()
        {
            while (_listener.IsListening)
            {
                HttpListenerContext c;
                // After Dispose closes the listener, GetContext throws; catching it returns from
                // the loop so the exception does not escape the background thread.
                try { c = _listener.GetContext(); } catch { return; }
                var r = new Request { Method = c.Request.HttpMethod, Path = c.Request.RawUrl };
                foreach (string k in c.Request.Headers) r.Headers.Add(k, c.Request.Headers[k]);
                using (var reader = new StreamReader(c.Request.InputStream, Encoding.UTF8)) r.Body = reader.ReadToEnd();
                lock (Requests) Requests.Add(r);
                var a = _answer(r);
                // A null body is sent as zero bytes, and ContentLength64 is the UTF-8 byte count
                // rather than the character count, so non-ASCII text is sized correctly.
                var bytes = Encoding.UTF8.GetBytes(a.Item3 ?? "");
                c.Response.StatusCode = a.Item1;
                c.Response.ContentType = a.Item2;
                c.Response.ContentLength64 = bytes.Length;
                c.Response.OutputStream.Write(bytes, 0, bytes.Length);
                c.Response.Close();
            }
        }

        public void Dispose() { _listener.Close(); }
    }
}
