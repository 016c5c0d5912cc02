using System;
using System.Net;
using System.Net.Security;
using System.Net.Sockets;

namespace BinarySerializer
{
    /// <summary>
    /// A TLS connection to the binary server. The server certificate is checked by the process-wide
    /// ServicePointManager.ServerCertificateValidationCallback when one is set, else by the default rules.
    /// </summary>
    public class SslTcpClient : IDisposable
    {
        private readonly TcpClient _client;

        public SslTcpClient(string host, int port)
        {
            _client = new TcpClient(host, port);
            Stream = new SslStream(_client.GetStream(), false, ServicePointManager.ServerCertificateValidationCallback);
            Stream.AuthenticateAsClient(host);
        }

        public SslStream Stream { get; }
        public bool Connected => _client.Connected;

        public int ReceiveTimeout
        {
            get { return _client.ReceiveTimeout; }
            set { _client.ReceiveTimeout = value; }
        }

        public int SendTimeout
        {
            get { return _client.SendTimeout; }
            set { _client.SendTimeout = value; }
        }

        public void Dispose()
        {
            Stream.Dispose();
            _client.Close();
        }
    }
}
