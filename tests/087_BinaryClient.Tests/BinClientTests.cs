/*
 * Tests BinClient against a TLS server on a loopback port that runs inside the test process and
 * starts once, on the first Client() call. Each connection is served on its own task. The server
 * reads one JSON request after another. An ExecuteSQL request gets an error frame. Any other
 * request gets one compressed payload: a length-prefixed token, then for ExecuteSPFill a
 * length-prefixed JSON DataSet of output parameters, then the same four-column table written twice
 * as the result sets "Units" and "Owners". The client trusts the server only through a
 * process-wide validation callback pinned to the generated certificate's thumbprint.
 */
using System;
using System.Data;
using System.IO;
using System.Net;
using System.Net.Security;
using System.Net.Sockets;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Threading.Tasks;
using BinarySerializer;
using Newtonsoft.Json;
using Xunit;

namespace BinaryClient.Tests
{
    // A loopback TLS server that answers with 021's own encoder and framing.
    public class BinClientTests
    {
        /// <summary>
        /// Lazy starts the server on the first Port.Value and then shares that one listener and
        /// port across all tests. In the default thread-safety mode, tests that race on the first
        /// call still start only one server.
        /// </summary>
        private static readonly Lazy<int> Port = new Lazy<int>(StartServer);

        // A server-side reader like SqlDataReader's: a schema table of plain values, then the rows.
        private class TableReader : IDataReader
        {
            /// <summary>
            /// Wraps a DataTableReader. Only the schema, Read, FieldCount, names, field types, null
            /// checks and GetValue are forwarded; every other typed getter and both indexers throw
            /// NotSupportedException, so a call to any of them fails the test.
            /// </summary>
            private readonly DataTableReader r;
            public TableReader(DataTable t) { r = t.CreateDataReader(); }
            /// <summary>
            /// Returns the DataTableReader schema without its ColumnMapping and DefaultValue
            /// columns. Columns.Remove throws if either name is absent, so a change in that schema
            /// shows up here.
            /// </summary>
            public DataTable GetSchemaTable()
            {
                var s = r.GetSchemaTable();
                s.Columns.Remove("ColumnMapping");
                s.Columns.Remove("DefaultValue");
                return s;
            }
            public bool Read() => r.Read();
            public int FieldCount => r.FieldCount;
            public string GetName(int i) => r.GetName(i);
            public Type GetFieldType(int i) => r.GetFieldType(i);
            public bool IsDBNull(int i) => r.IsDBNull(i);
            public object GetValue(int i) => r.GetValue(i);
            public object this[int i] => throw new NotSupportedException();
            public object this[string name] => throw new NotSupportedException();
            /// <summary>
            /// Fixed answers: depth 0, never closed, no affected-record count. Close and Dispose do
            /// nothing, so the wrapped reader is left to the garbage collector.
            /// </summary>
            public int Depth => 0;
            public bool IsClosed => false;
            public int RecordsAffected => -1;
            public void Close() { }
            public void Dispose() { }
            /// <summary>
            /// There is only ever one result set per reader.
            /// </summary>
            public bool NextResult() => false;
            public bool GetBoolean(int i) => throw new NotSupportedException();
            public byte GetByte(int i) => throw new NotSupportedException();
            public long GetBytes(int i, long o, byte[] b, int bo, int l) => throw new NotSupportedException();
            public char GetChar(int i) => throw new NotSupportedException();
            public long GetChars(int i, long o, char[] b, int bo, int l) => throw new NotSupportedException();
            public IDataReader GetData(int i) => throw new NotSupportedException();
            public string GetDataTypeName(int i) => throw new NotSupportedException();
            public DateTime GetDateTime(int i) => throw new NotSupportedException();
            public decimal GetDecimal(int i) => throw new NotSupportedException();
            public double GetDouble(int i) => throw new NotSupportedException();
            public float GetFloat(int i) => throw new NotSupportedException();
            public Guid GetGuid(int i) => throw new NotSupportedException();
            public short GetInt16(int i) => throw new NotSupportedException();
            public int GetInt32(int i) => throw new NotSupportedException();
            public long GetInt64(int i) => throw new NotSupportedException();
            public int GetOrdinal(string name) => throw new NotSupportedException();
            public string GetString(int i) => throw new NotSupportedException();
            public int GetValues(object[] values) => throw new NotSupportedException();
        }

        private static int StartServer()
        {
            X509Certificate2 cert;
            // Now and then Mono's TLS reads no private key back from the PKCS#12 written here (the server's
            // handshake then fails); a new key is made until it does.
            do
            {
                // A new 2048-bit RSA key is made on every pass. The certificate is self-signed,
                // because the issuer and the subject are both the localhost name.
                var rsa = new RSACryptoServiceProvider(2048);
                var b = new Mono.Security.X509.X509CertificateBuilder(3)
                {
                    SerialNumber = new byte[] { 1, 2, 3 }, IssuerName = "CN=localhost", SubjectName = "CN=localhost",
                    NotBefore = DateTime.Now.AddDays(-1), NotAfter = DateTime.Now.AddDays(1), SubjectPublicKey = rsa, Hash = "SHA256"
                };
                // This password must be the same one passed to the X509Certificate2 constructor
                // below, or the PKCS#12 bytes cannot be opened.
                var p12 = new Mono.Security.X509.PKCS12 { Password = "t" };
                p12.AddCertificate(new Mono.Security.X509.X509Certificate(b.Sign(rsa)));
                p12.AddPkcs8ShroudedKeyBag(rsa);
                cert = new X509Certificate2(p12.GetBytes(), "t");
            }
            while (!cert.HasPrivateKey);
            string thumb = cert.Thumbprint;
            // The callback is process-wide and replaces any earlier one. It rejects a null
            // certificate, and any certificate whose thumbprint differs from the one generated
            // here.
            ServicePointManager.ServerCertificateValidationCallback = (s, c, ch, e) => c != null && new X509Certificate2(c).Thumbprint == thumb;
            // Port 0 lets the OS choose a free port. The chosen port is read back from
            // LocalEndpoint at the end of this method.
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            // The accept loop never ends. It hands each connection to its own task, so one slow
            // connection does not block later ones, and an exception inside Serve stays inside
            // that task.
            Task.Run(() =>
            {
                while (true)
                {
                    var tcp = listener.AcceptTcpClient();
                    Task.Run(() => Serve(tcp, cert));
                }
            });
            return ((IPEndPoint)listener.LocalEndpoint).Port;
        }

        private static void Serve(TcpClient tcp, X509Certificate2 cert)
        {
            using (var ssl = new SslStream(tcp.GetStream()))
            {
                ssl.AuthenticateAsServer(cert);
                // One connection can carry many requests. The loop ends only when a read or write
                // throws, for example when the client closes the stream.
                while (true)
                {
                    var json = Encoding.UTF8.GetString(ssl.ReadAllBytesFromClientRequest());
                    var request = JsonConvert.DeserializeObject<JsonRequest>(json);
                    if (request.Operation == ServerOperation.ExecuteSQL)
                    {
                        // The error frame carries two strings, the message and then where it
                        // arose. The continue skips the result-set payload completely.
                        ssl.SendAllBytesToClient(2, BinaryContentType.Error, new[] { "Invalid object name 'x'", "at server" }.ToBinaryContent());
                        continue;
                    }
                    // The payload starts with a 4-byte length from BitConverter, in machine byte
                    // order, followed by the UTF-8 token. For example, "tok-SelectFill" is 14
                    // bytes, so the prefix holds 14.
                    var stream = new MemoryStream();
                    var token = Encoding.UTF8.GetBytes("tok-" + request.Operation);
                    stream.Write(BitConverter.GetBytes(token.Length), 0, 4);
                    stream.Write(token, 0, token.Length);
                    var type = BinaryContentType.MultiResultDataReader;
                    if (request.Operation == ServerOperation.ExecuteSPFill)
                    {
                        var ds = new DataSet();
                        var p = ds.Tables.Add("Params");
                        p.Columns.Add("Name");
                        p.Columns.Add("Value");
                        // spOwner answers with a name written in more bytes than characters.
                        p.Rows.Add("@Out", (string)request.Parameters["spName"] == "spOwner" ? "Zoë Brontë" : "42");
                        // The prefix counts bytes, not characters. The spOwner value has two
                        // characters that take two UTF-8 bytes each, so its JSON is two bytes
                        // longer than its character count, and a character count would cut the
                        // frame short.
                        var js = Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(ds));
                        stream.Write(BitConverter.GetBytes(js.Length), 0, 4);
                        stream.Write(js, 0, js.Length);
                        type = BinaryContentType.ParametersMultiResultDataReader;
                    }
                    // Offset is the number of bytes already written (token, and parameters if
                    // any). Both result sets are passed this same value.
                    int offset = (int)stream.Length;
                    // The same table goes out twice under different names. Wait() blocks this
                    // server task until each write completes.
                    stream.AddDataReaderAsync(new TableReader(Units()), "Units", offset).Wait();
                    stream.AddDataReaderAsync(new TableReader(Units()), "Owners", offset).Wait();
                    // The whole payload is compressed as one block. Its content type tells the
                    // client whether a parameter section comes before the result sets.
                    ssl.SendAllBytesToClient(1, type, Serializer.Compress(stream.ToArray()));
                }
            }
        }

        /// <summary>
        /// Row 2 holds DBNull in both the string column and the DateTime column, and a negative
        /// decimal, so the round trip has to keep nulls and signs.
        /// </summary>
        private static DataTable Units()
        {
            var t = new DataTable();
            t.Columns.Add("ID", typeof(int));
            t.Columns.Add("Name", typeof(string));
            t.Columns.Add("Balance", typeof(decimal));
            t.Columns.Add("Due", typeof(DateTime));
            t.Rows.Add(1, "Unit 1", 12.5m, new DateTime(2024, 3, 1));
            t.Rows.Add(2, DBNull.Value, -3m, DBNull.Value);
            return t;
        }

        /// <summary>
        /// The host name is localhost, which matches the certificate's CN. Each call makes a new
        /// client on the shared port.
        /// </summary>
        private static BinClient Client() => new BinClient { HostName = "localhost", PortNumber = Port.Value };

        [Fact]
        public void SelectFill_ReadsBackEveryResultSetTheServerWrote()
        {
            var bc = Client();
            string er = "";
            var ds = bc.SelectFill("{}", "SELECT 1", "Units", ref er);

            // The token echoes the operation name, which shows that the client read the
            // length-prefixed token before the result sets.
            Assert.Equal("tok-SelectFill", bc.BinaryToken);
            // The tables must come back in the order they were written, with their written names.
            Assert.Equal(new[] { "Units", "Owners" }, new[] { ds.Tables[0].TableName, ds.Tables[1].TableName });
            var t = ds.Tables["Units"];
            // The decimal column type survives the trip rather than turning into a double or a
            // string.
            Assert.Equal(typeof(decimal), t.Columns["Balance"].DataType);
            Assert.Equal(new object[] { 1, "Unit 1", 12.5m, new DateTime(2024, 3, 1) }, t.Rows[0].ItemArray);
            Assert.Equal(new object[] { 2, DBNull.Value, -3m, DBNull.Value }, t.Rows[1].ItemArray);
        }

        [Theory]
        [InlineData("spGet", "42")]
        [InlineData("spOwner", "Zoë Brontë")]
        public void ExecuteSPFill_SplitsTheParameterJsonFromTheResultSets(string spName, string value)
        {
            var dsP = new DataSet();
            var ds = new DataSet();
            string er = "";
            // The error string is the assertion message, so a failure shows the client's reason.
            Assert.True(Client().ExecuteSPFill("{}", spName, ref dsP, "Units", ref ds, ref er), er);
            Assert.Equal(value, dsP.Tables["Params"].Rows[0]["Value"]);
            // Owners is the second result set, which comes after the parameter JSON. Its two rows
            // show that the split landed on the right byte.
            Assert.Equal(2, ds.Tables["Owners"].Rows.Count);
        }

        [Fact]
        public void ServerErrorFrame_ComesBackAsTheMessage()
        {
            string er = "";
            // ExecuteSQL gets the server's error frame, returns false, and keeps only the first
            // string of the frame as the error text.
            Assert.False(Client().ExecuteSQL("{}", "DELETE x", ref er));
            Assert.Equal("Invalid object name 'x'", er);
        }
    }
}
