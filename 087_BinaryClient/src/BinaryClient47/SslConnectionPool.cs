using System.Collections.Concurrent;

namespace BinaryClient47
{
    /// <summary>
    /// Process-wide pool of SslTcpClient for a single host:port. Nothing caps its size; Return adds
    /// without checking the target.
    /// </summary>
    public static class SslConnectionPool
    {
        private static ConcurrentBag<SslTcpClient> _pool = new ConcurrentBag<SslTcpClient>();
        private static string _host;
        private static int _port;

        public static void InitializePool(string host, int port, int initialSize)
        {
            // Repeat calls for the same host:port keep the existing pool, so initialSize is
            // ignored then.
            if (host == _host && port == _port) return; // Cùng host:port, không cần recreate

            ReleaseCurrentPool();

            _host = host;
            _port = port;

            for (int i = 0; i < initialSize; i++)
            {
                _pool.Add(new SslTcpClient(host, port));
            }
        }

        static void ReleaseCurrentPool()
        {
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
            // A dead client taken here is dropped without Dispose, and a new one is built instead.
            if (_pool.TryTake(out var client) )
            {
                if (client != null && client.Connected && client.Stream != null && client.Stream.CanRead && client.Stream.CanWrite)
                {
                    return client;
                }
                else
                {
                    return new SslTcpClient(_host, _port);
                }
            }
            // Nếu chưa có trong pool, tạo mới
            return new SslTcpClient(_host, _port);
        }

        public static void CleanPool()
        {
            ReleaseCurrentPool();
        }

        public static void Return(SslTcpClient client)
        {
            // Clients returned after a host change still go into the new pool.
            _pool.Add(client);
        }
    }
}
