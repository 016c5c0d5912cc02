/*
 * Keeps one process-wide, thread-safe pool of reusable SslTcpClient connections for a single
 * host:port. InitializePool sets that endpoint and prefills the pool, and it disposes idle
 * connections when the endpoint changes. Rent takes a pooled connection or builds a new one, and
 * Return puts one back. Every client is tagged with its endpoint, so Return can spot clients made
 * for an earlier endpoint. Rent and Return read the endpoint set by the last InitializePool call.
 */
using System.Collections.Concurrent;
using System.Runtime.CompilerServices;

namespace BinaryClient47
{
    public static class SslConnectionPool
    {
        /// <summary>
        /// TryTake may hand back any pooled client, not in return order.
        /// </summary>
        private static ConcurrentBag<SslTcpClient> _pool = new ConcurrentBag<SslTcpClient>();
        private static string _host;
        private static int _port;
        /// <summary>
        /// Weak keys mean this tag table does not keep a client alive.
        /// </summary>
        private static readonly ConditionalWeakTable<SslTcpClient, string> _endpoints = new ConditionalWeakTable<SslTcpClient, string>();

        private static SslTcpClient Create(string host, int port)
        {
            var client = new SslTcpClient(host, port);
            // A tag such as "host:443" is what Return compares against the current endpoint.
            _endpoints.Add(client, host + ":" + port);
            return client;
        }

        public static void InitializePool(string host, int port, int initialSize)
        {
            if (host == _host && port == _port) return; // Cùng host:port, không cần recreate

            // Only idle clients are disposed here; rented ones are caught later by Return.
            ReleaseCurrentPool();

            _host = host;
            _port = port;

            // An initialSize of zero or less adds nothing, so Rent creates clients on demand.
            for (int i = 0; i < initialSize; i++)
            {
                _pool.Add(Create(host, port));
            }
        }

        static void ReleaseCurrentPool()
        {
            // A failing Dispose is ignored so the rest of the pool is still drained.
            while (_pool.TryTake(out var client))
            {
                try
                {
                    client.Dispose();
                }
                catch { }
            }
        }
        public static SslTcpClient Rent()
        {
            // A dead client taken here is disposed, and a new one is built instead.
            if (_pool.TryTake(out var client) )
            {
                if (client != null && client.Connected && client.Stream != null && client.Stream.CanRead && client.Stream.CanWrite)
                {
                    return client;
                }
                else
                {
                    try
                    {
                        client?.Dispose();
                    }
                    catch { }
                    return Create(_host, _port);
                }
            }
            // Nếu chưa có trong pool, tạo mới
            return Create(_host, _port);
        }

        public static void CleanPool()
        {
            ReleaseCurrentPool();
        }

        public static void Return(SslTcpClient client)
        {
            // Clients created for a previous host:port are disposed instead of pooled.
            if (client != null && _endpoints.TryGetValue(client, out var endpoint) && endpoint != _host + ":" + _port)
            {
                try
                {
                    client.Dispose();
                }
                catch { }
                return;
            }
            // Clients with no tag are pooled as they are.
            _pool.Add(client);
        }
    }
}
