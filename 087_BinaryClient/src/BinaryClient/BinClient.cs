using System;
using System.Data.SqlClient;
using System.IO;
using System.Data;
using Newtonsoft.Json;
using System.Net.Security;
using System.Net.Sockets;
using Newtonsoft.Json.Linq;
using System.Text;
using System.Runtime.CompilerServices;
using LoggingService;
using System.Collections.Generic;
using BinarySerializer;
using BinaryClient47;

namespace BinaryClient
{
    /// <summary>
    /// No member takes a lock, and _binaryToken is overwritten by every successful decode, so on a
    /// shared instance it reflects whichever call finished last.
    /// </summary>
    public class BinClient : BinarySerializer.BasicData
    {
        /// <summary>
        /// Starts empty, so ConnectToServer throws on every call until HostName is assigned.
        /// </summary>
        private string _hostname = "";
        /// <summary>
        /// Copied into each request's compress field. It does not decide the frame's compression
        /// byte, which SendRequestToServer derives from the length of the serialized JSON.
        /// </summary>
        private bool _compress = true;
        /// <summary>
        /// When non-empty, SendRequestToServer writes each raw reply to this path and the decoded
        /// reply to the same path plus ".decompress.bin", overwriting both files on every call.
        /// </summary>
        private string _outputFile = "";
        /// <summary>
        /// Set from the token prefix of every successfully decoded reply. Error replies throw
        /// before any token is read, so they leave the previous value in place.
        /// </summary>
        private string _binaryToken = "";

        /// <summary>
        /// Each call copies this into a local counter, and the value is the total number of
        /// attempts allowed for IO failures. For example, 3 gives three tries, while 0, 1 or a
        /// negative value all give a single try, because the counter is decremented before it is
        /// tested.
        /// </summary>
        private int _retryCount = 3;
        public int RetryCount
        {
            get { return _retryCount; }
            set { _retryCount = value; }
        }

        public string HostName
        {
            get { return _hostname; }
            set { _hostname = value; }
        }
        /// <summary>
        /// Passed unchanged to SslConnectionPool.InitializePool together with the host name on
        /// every connect; it defaults to 0 until PortNumber is set.
        /// </summary>
        private int _portNumber = 0;
        public int PortNumber
        {
            get { return _portNumber; }
            set { _portNumber = value; }
        }
        public bool CompressionEnabled
        {
            get { return _compress; }
            set { _compress = value; }
        }
        public string OutputFile
        {
            get { return _outputFile; }
            set { _outputFile = value; }
        }
        /// <summary>
        /// Has no setter; callers can only read the token carried by the latest reply that decoded
        /// without error.
        /// </summary>
        public string BinaryToken
        {
            get { return _binaryToken; }
        }

        /// <summary>
        /// This is a public delegate field rather than an event, so callers may assign, replace or
        /// clear it directly. Every raise site checks it for null first and passes this instance as
        /// the sender.
        /// </summary>
        public System.EventHandler<BinarySerializer.ProgressEventArgs> OnProgressChanged;

        /// <summary>
        /// Unlike the request methods, the connect runs inside the try, so an empty host name or a
        /// failed rent yields false and a log entry instead of an exception. No request is sent;
        /// only the Connected flag of the rented client is read.
        /// </summary>
        public bool IsBinaryServerAvailable()
        {
            try
            {
                var tcpClient = ConnectToServer();
                var returnValue = tcpClient.Connected;
                // The client goes back to the pool whether or not it reports itself connected.
                SslConnectionPool.Return(tcpClient);
                return returnValue;
            }
            catch (Exception ex)
            {
                LogFailure(ex);
                return false;
            }
        }

        /// <summary>
        /// Sends a Ping operation with temporary send and receive timeouts and returns the server's
        /// boolean. Failures inside the exchange come back as false rather than exceptions.
        /// ConnectToServer runs before the try, though, so a failure to connect still propagates to
        /// the caller.
        /// </summary>
        public bool Ping(int timeoutMs = 10000)
        {
            // Retry budget for this call. With the default of 3, IOExceptions on the first and
            // second attempts take it to 2 and 1 and loop back to reconnect; the third takes it to
            // 0, which logs and gives up.
            int localRetry = _retryCount;
            while (true)
            {
                var tcpClient = ConnectToServer();

                // The client's own timeouts are saved so they can be put back before it is
                // returned to the pool, so a returned client carries its earlier values rather
                // than timeoutMs.
                var oldReceiveTimeout = tcpClient.ReceiveTimeout;
                var oldSendTimeout = tcpClient.SendTimeout;

                // timeoutMs is in milliseconds, so the default of 10000 allows ten seconds for
                // each send and for each receive.
                tcpClient.ReceiveTimeout = timeoutMs;
                tcpClient.SendTimeout = timeoutMs;

                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.Operation = BinarySerializer.ServerOperation.Ping;

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    // The unboxing cast needs a boxed bool in the first item; any other value
                    // throws InvalidCastException, which the general catch below turns into a
                    // false return.
                    var returnData = (bool)tempResult.Item1;

                    tcpClient.ReceiveTimeout = oldReceiveTimeout;
                    tcpClient.SendTimeout = oldSendTimeout;
                    SslConnectionPool.Return(tcpClient);
                    return returnData;
                }
                catch (IOException ex)
                {
                    // On an IO failure the timeouts are not restored and the client is not handed
                    // back. CleanPool is called, and the next loop pass calls ConnectToServer
                    // again.
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    // Once the budget is spent, the failure is logged under the method name Ping,
                    // which CallerMemberName supplies, and reported as false rather than thrown.
                    LogFailure(ex);
                    return false;
                }
                catch (Exception ex)
                {
                    // Any other failure, including the exception raised for a server error reply,
                    // restores the timeouts and returns the client before reporting false.
                    tcpClient.ReceiveTimeout = oldReceiveTimeout;
                    tcpClient.SendTimeout = oldSendTimeout;
                    SslConnectionPool.Return(tcpClient);
                    LogFailure(ex);
                    return false;
                }
            }
        }
        /// <summary>
        /// Exchanges a token for an SSOLoginResult. The reply's first item must be a string holding
        /// JSON that Json.NET turns into the result object. Only IOException is caught, so server
        /// errors, cast failures and JSON parse errors reach the caller without being logged.
        /// </summary>
        public BinarySerializer.SSOLoginResult SSOLoginDesktop(string token)
        {
            int localRetry = _retryCount;
            while (true)
            {
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    // No user context is sent with this operation; the token travels as the only
                    // parameter.
                    request.UserJSON = string.Empty;
                    request.Operation = BinarySerializer.ServerOperation.SSOLoginDesktop;
                    request.Parameters.Add("token", token);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    SslConnectionPool.Return(tcpClient);
                    // The client has already been returned when this runs. The string cast throws
                    // InvalidCastException if the reply decoded to something else, and the JSON
                    // literal null yields a null result rather than an exception.
                    return Newtonsoft.Json.JsonConvert.DeserializeObject<BinarySerializer.SSOLoginResult>((string)tempResult.Item1);
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex);
                    // Reached only after the last attempt, so the caller sees the final
                    // IOException; earlier ones are swallowed by the retry loop.
                    throw ex;
                }
            }
        }

        /// <summary>
        /// Follows the same pattern as SSOLoginDesktop, but sends the caller's user JSON plus a
        /// bSuppressLog flag and decodes the reply string into a Usr.
        /// </summary>
        public BinarySerializer.Usr LoginDesktop(string usrJson, bool bSuppressLog)
        {
            int localRetry = _retryCount;
            while (true)
            {
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.LoginDesktop;
                    request.Parameters.Add("bSuppressLog", bSuppressLog);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    SslConnectionPool.Return(tcpClient);
                    return Newtonsoft.Json.JsonConvert.DeserializeObject<BinarySerializer.Usr>((string)tempResult.Item1);
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    // Passing usrJson lets LogFailure attach the Username property from it to the
                    // log entry.
                    LogFailure(ex, usrJson);
                    throw ex;
                }
            }
        }

        /// <summary>
        /// Returns the server's boolean for the supplied user JSON. Only IO failures are retried,
        /// and a reply that is not a boxed bool surfaces to the caller as InvalidCastException.
        /// </summary>
        public bool Login(string usrJson)
        {
            int localRetry = _retryCount;
            while (true)
            {
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.Login;

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    SslConnectionPool.Return(tcpClient);
                    return (bool)tempResult.Item1;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
            }
        }

        /// <summary>
        /// Works like LoginDesktop without the suppress flag: the first item must be a JSON string,
        /// which is deserialized into a Usr.
        /// </summary>
        public BinarySerializer.Usr LoginReturn(string usrJson)
        {
            int localRetry = _retryCount;
            while (true)
            {
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.LoginReturn;

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    SslConnectionPool.Return(tcpClient);
                    return Newtonsoft.Json.JsonConvert.DeserializeObject<BinarySerializer.Usr>((string)tempResult.Item1);
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
            }
        }

        /// <summary>
        /// Sends one SQL text under the user's context and returns the server's boolean.
        /// </summary>
        public bool ExecuteSQL(string usrJson, string tSQL, ref string erMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                // Cleared at the top of each attempt, so a successful call always leaves erMsg
                // empty whatever value the caller passed in.
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.ExecuteSQL;
                    request.Parameters.Add("tSQL", tSQL);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    SslConnectionPool.Return(tcpClient);
                    return (bool)tempResult.Item1;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    // Only IOExceptions are retried. Server errors and cast failures are reported
                    // through erMsg and a false return, with no retry; a server error frame has
                    // already emptied the pool.
                    erMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Runs a named procedure using a password instead of user JSON, sending the parameter
        /// DataSet dsP and a table name. The reply must carry both a DataSet of returned parameters
        /// and a result reader, which is the shape produced by the JsonAndDatasetWithData branch of
        /// DeserializeServerResponse.
        /// </summary>
        public bool Navi_ExecuteSPFillPRMS(string pwd, string spName, ref DataSet dsP, string tName, ref DataSet ds, ref string erMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.Operation = BinarySerializer.ServerOperation.Navi_ExecuteSPFillPRMS;
                    request.Parameters.Add("pwd", pwd);
                    request.Parameters.Add("spName", spName);
                    request.Parameters.Add("dsP", dsP);
                    request.Parameters.Add("tName", tName);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    // dsP is replaced with the server's DataSet, while ds keeps the caller's
                    // instance and is handed to the reader's ToDataSet. Item2 is null for every
                    // content type except JsonAndDatasetWithData, so any other reply ends in a
                    // NullReferenceException that is reported through erMsg.
                    dsP = (DataSet)tempResult.Item1;
                    ((BinarySerializer.MultiResultBinaryDataReader)tempResult.Item2).ToDataSet(ds);
                    SslConnectionPool.Return(tcpClient);
                    // True here only means the exchange, the cast and the fill completed; no
                    // status value from the server is consulted.
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    // This method and the other password-based operations call LogFailure without
                    // usrJson, so their log entries carry no user name.
                    LogFailure(ex);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex);
                    return false;
                }
            }
        }

        /// <summary>
        /// Password-based stored procedure call that fills ds from a result reader; unlike the PRMS
        /// variant, no parameter DataSet is sent or returned.
        /// </summary>
        public bool Navi_ExecuteSPFill(string pwd, string spName, string tName, ref DataSet ds, ref string erMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.Operation = BinarySerializer.ServerOperation.Navi_ExecuteSPFill;
                    request.Parameters.Add("pwd", pwd);
                    request.Parameters.Add("spName", spName);
                    request.Parameters.Add("tName", tName);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    // The first item must be a MultiResultBinaryDataReader. The
                    // JsonAndDatasetWithData branch puts a DataSet there, so a reply of that type
                    // makes the cast throw and the method returns false with the cast message.
                    var tempResult = DeserializeServerResponse(response);
                    ((BinarySerializer.MultiResultBinaryDataReader)tempResult.Item1).ToDataSet(ds);
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex);
                    return false;
                }
            }
        }
        /// <summary>
        /// Password-based counterpart of ExecuteSQL; the error text goes to eMsg, which is cleared
        /// at the start of each attempt.
        /// </summary>
        public bool Navi_ExecuteSQL(string pwd, string tSQL, ref string eMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.Operation = BinarySerializer.ServerOperation.Navi_ExecuteSQL;
                    request.Parameters.Add("pwd", pwd);
                    request.Parameters.Add("tSQL", tSQL);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    SslConnectionPool.Return(tcpClient);
                    return (bool)tempResult.Item1;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex);
                    return false;
                }
            }
        }

        /// <summary>
        /// Sends a query and a target table name with the password and fills the caller's ds from
        /// the reply reader. ds is passed by ref but never reassigned, so the caller's own object
        /// is the one filled.
        /// </summary>
        public bool Navi_FillDataset(string pwd, string tSQL, string tableName, ref DataSet ds, ref string erMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.Operation = BinarySerializer.ServerOperation.Navi_FillDataset;
                    request.Parameters.Add("pwd", pwd);
                    request.Parameters.Add("tSQL", tSQL);
                    request.Parameters.Add("tableName", tableName);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    ((BinarySerializer.MultiResultBinaryDataReader)tempResult.Item1).ToDataSet(ds);
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex);
                    return false;
                }
            }
        }

        /// <summary>
        /// Asks the server to act on the given recipient, subject and body, and returns the
        /// server's boolean.
        /// </summary>
        public bool Navi_TestEmail(string pwd, string sToMail, string sSubject, string sBody, ref string erMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.Operation = BinarySerializer.ServerOperation.Navi_TestEmail;
                    request.Parameters.Add("pwd", pwd);
                    request.Parameters.Add("sToMail", sToMail);
                    request.Parameters.Add("sSubject", sSubject);
                    request.Parameters.Add("sBody", sBody);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    SslConnectionPool.Return(tcpClient);
                    return (bool)tempResult.Item1;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex);
                    return false;
                }
            }
        }

        /// <summary>
        /// The whole string array travels in a single request, written by Json.NET as a JSON array.
        /// The server answers with one boolean for the batch, which the cast requires to be a boxed
        /// bool.
        /// </summary>
        public bool ExecuteMultipleSQLs(string usrJson, string[] arSQLS, ref string eMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.ExecuteMultipleSQLs;
                    request.Parameters.Add("arSQLS", arSQLS);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    SslConnectionPool.Return(tcpClient);
                    return (bool)tempResult.Item1;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Returns true when the exchange succeeds and passes the server's integer back through
        /// newID.
        /// </summary>
        public bool Insert(string usrJson, string tSQL, ref string eMsg, ref int newID)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.Insert;
                    request.Parameters.Add("tSQL", tSQL);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    // Unboxing needs exactly a boxed int. A boxed long or decimal from the server
                    // throws InvalidCastException, which leaves newID unchanged and makes the
                    // method return false.
                    newID = (int)tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Returns the server's boolean for the update text; a non-bool reply becomes false with
        /// the cast message in eMsg.
        /// </summary>
        public bool Update(string usrJson, string tSQL, ref string eMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.Update;
                    request.Parameters.Add("tSQL", tSQL);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    SslConnectionPool.Return(tcpClient);
                    return (bool)tempResult.Item1;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Works like Update, but the server's integer comes back through RA, and the return value
        /// only signals that the exchange and the int cast both succeeded.
        /// </summary>
        public bool UpdateRA(string usrJson, string tSQL, ref string eMsg, ref int RA)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.UpdateRA;
                    request.Parameters.Add("tSQL", tSQL);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    RA = (int)tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Sends the SQL text together with a byte array, which Json.NET writes into the request
        /// JSON as a base64 string.
        /// </summary>
        public bool UpdateWithParameters(string usrJson, string tSQL, ref string eMsg, byte[] bin)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.UpdateWithParameters;
                    request.Parameters.Add("tSQL", tSQL);
                    request.Parameters.Add("bin", bin);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    SslConnectionPool.Return(tcpClient);
                    return (bool)tempResult.Item1;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Returns the server's boolean for the delete text; the retry and error reporting match
        /// the other user-context calls.
        /// </summary>
        public bool Delete(string usrJson, string tSQL, ref string eMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.Delete;
                    request.Parameters.Add("tSQL", tSQL);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    SslConnectionPool.Return(tcpClient);
                    return (bool)tempResult.Item1;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Returns the decoded first item without conversion, so its runtime type depends on the
        /// reply's content type and it may be null.
        /// </summary>
        public object ExecuteScalar(string usrJson, string tSQL, ref string eMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.ExecuteScalar;
                    request.Parameters.Add("tSQL", tSQL);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    SslConnectionPool.Return(tcpClient);
                    return tempResult.Item1;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Sends a procedure name and a parameter DataSet, and passes the server's boxed int back
        /// through scal.
        /// </summary>
        public bool ExecuteScalarSPInteger(string usrJson, string spName, DataSet dsp, ref int scal, ref string eMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.ExecuteScalarSPInteger;
                    request.Parameters.Add("spName", spName);
                    // DataSet and DataTable parameters are serialized with the settings built in
                    // SendRequestToServer, which register DataSetOrTableConverter.
                    request.Parameters.Add("dsp", dsp);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    scal = (int)tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Returns a new DataSet built from the reply reader. Unlike its siblings, it rethrows
        /// non-IO failures after setting erMsg, so callers see an exception rather than a false or
        /// empty result.
        /// </summary>
        public DataSet SelectFill(string usrJson, string tSQL, string tblName, ref string erMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.SelectFill;
                    request.Parameters.Add("tSQL", tSQL);
                    request.Parameters.Add("tblName", tblName);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    // A fresh DataSet is created on each attempt, so a retried call never returns
                    // tables left over from an earlier one.
                    var returnData = new DataSet();
                    ((BinarySerializer.MultiResultBinaryDataReader)tempResult.Item1).ToDataSet(returnData);
                    SslConnectionPool.Return(tcpClient);
                    return returnData;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    throw ex;
                }
            }
        }

        /// <summary>
        /// Passes the decoded first item back through scal without conversion, and returns true
        /// whenever the exchange succeeds.
        /// </summary>
        public bool SelectScalar(string usrJson, string tSQL, ref object scal, ref string eMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.SelectScalar;
                    request.Parameters.Add("tSQL", tSQL);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    scal = tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Works like SelectScalar but unboxes the value as int. A null reply or a non-int value
        /// becomes a false return, with the exception message in eMsg and scal unchanged.
        /// </summary>
        public bool SelectScalarInteger(string usrJson, string tSQL, ref int scal, ref string eMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.SelectScalarInteger;
                    request.Parameters.Add("tSQL", tSQL);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    scal = (int)tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }
        /// <summary>
        /// Sends several query texts in one request and expects an integer array back; the array
        /// replaces the caller's reference in scal.
        /// </summary>
        public bool SelectScalarIntegerMultiple(string usrJson, string[] tSQL, ref int[] scal, ref string eMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.SelectScalarIntegerMultiple;
                    request.Parameters.Add("tSQL", tSQL);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    // The cast expects an int[], as FromBinaryToIntArray produces in the
                    // ArrayOfInt branch; any other object makes it throw, and the call returns
                    // false.
                    scal = (int[])tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }


        /// <summary>
        /// Fills the caller's ds in place from the reply reader, with tblName sent alongside the
        /// query text.
        /// </summary>
        public bool SelectFillTable(string usrJson, string tSQL, ref DataSet ds, string tblName, ref string eMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.SelectFillTable;
                    request.Parameters.Add("tSQL", tSQL);
                    request.Parameters.Add("tblName", tblName);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    ((BinarySerializer.MultiResultBinaryDataReader)tempResult.Item1).ToDataSet(ds);
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Sends ds as the parameter set, then replaces its tables with those of the DataSet the
        /// server returns.
        /// </summary>
        public bool ExecuteSP(string usrJson, string spName, ref DataSet ds, ref string eMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.ExecuteSP;
                    request.Parameters.Add("spName", spName);
                    request.Parameters.Add("ds", ds);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    // The cast happens before ds is cleared, so a reply that is not a DataSet
                    // leaves the caller's tables untouched.
                    var newResult = (DataSet)tempResult.Item1;
                    ds.Tables.Clear();
                    // Each table is copied because a DataTable can belong to only one DataSet;
                    // adding newResult's own tables to ds would throw ArgumentException.
                    foreach (DataTable table in newResult.Tables)
                        ds.Tables.Add(table.Copy());
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// User-context counterpart of Navi_ExecuteSPFillPRMS: dsP is replaced by the returned
        /// parameter DataSet, and ds is filled from the reader in Item2, which is non-null only for
        /// JsonAndDatasetWithData replies.
        /// </summary>
        public bool ExecuteSPFill(string usrJson, string spName, ref DataSet dsP, string tName, ref DataSet ds, ref string erMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.ExecuteSPFill;
                    request.Parameters.Add("spName", spName);
                    request.Parameters.Add("dsP", dsP);
                    request.Parameters.Add("tName", tName);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    dsP = (DataSet)tempResult.Item1;
                    ((BinarySerializer.MultiResultBinaryDataReader)tempResult.Item2).ToDataSet(ds);
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Expects the first item to be a byte array and converts it with FromXmlBinaryContent
        /// before handing it back through xdoc. A non-array item makes the cast throw and the call
        /// return false.
        /// </summary>
        public bool ExecuteSPXMLScalarObject(string usrJson, string spName, ref DataSet dsP, ref object xdoc, ref string erMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.ExecuteSPXMLScalarObject;
                    request.Parameters.Add("spName", spName);
                    request.Parameters.Add("dsP", dsP);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    xdoc = ((byte[])tempResult.Item1).FromXmlBinaryContent();
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Unlike ExecuteSPXMLScalarObject, no conversion is applied here; xdoc receives the
        /// decoded first item as it is.
        /// </summary>
        public bool ExecuteXMLScalarObject(string usrJson, string spName, ref object xdoc, ref string erMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.ExecuteXMLScalarObject;
                    request.Parameters.Add("spName", spName);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    xdoc = tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Sends one DataTable together with a parameter name, a procedure name, a table name and a
        /// user id, then fills ds from the reader in the first item.
        /// </summary>
        public bool ExecuteQueryWithTableInput(string usrJson, System.Data.DataTable dt, string paramname, string spName, string tablename, int userid, ref System.Data.DataSet ds, ref string erMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.ExecuteQueryWithTableInput;
                    request.Parameters.Add("dt", dt);
                    request.Parameters.Add("paramname", paramname);
                    request.Parameters.Add("spName", spName);
                    request.Parameters.Add("tablename", tablename);
                    request.Parameters.Add("userid", userid);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    ((BinarySerializer.MultiResultBinaryDataReader)tempResult.Item1).ToDataSet(ds);
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Sends named input tables, the caller's oDataSet and a procedure name, then merges both
        /// parts of a JsonAndDatasetWithData reply into oDataSet.
        /// </summary>
        public bool ExecuteSPWithTableInputs(string usrJson, Dictionary<string, DataTable> oDataTables, ref DataSet oDataSet, string sSPName, ref string sErrMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                sErrMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.ExecuteSPWithTableInputs;
                    request.Parameters.Add("oDataTables", oDataTables);
                    request.Parameters.Add("oDataSet", oDataSet);
                    request.Parameters.Add("sSPName", sSPName);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    // The reader in Item2 is applied first. A null Item2, which every other reply
                    // type produces, throws here before oDataSet is touched.
                    var tempResult = DeserializeServerResponse(response);
                    ((BinarySerializer.MultiResultBinaryDataReader)tempResult.Item2).ToDataSet(oDataSet);

                    // Only the first table of the returned DataSet is used. An empty DataSet
                    // throws IndexOutOfRangeException after the reader has already filled
                    // oDataSet, and the method then returns false.
                    var tableName = ((DataSet)tempResult.Item1).Tables[0].TableName;
                    // A table with the same name is removed first because DataTableCollection.Add
                    // rejects duplicate names with DuplicateNameException. For example, if the
                    // reader produced a table named Result and the returned DataSet's first table
                    // is also Result, the reader's table is replaced by this one.
                    if (oDataSet.Tables.Contains(tableName))
                        oDataSet.Tables.Remove(tableName);
                    // Copied so the added table has no owning DataSet, which a DataTable needs
                    // before it can join oDataSet.
                    oDataSet.Tables.Add(((DataSet)tempResult.Item1).Tables[0].Copy());

                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    sErrMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Sends the input tables, a parameter table and a procedure name, then fills oDataSet from
        /// the reader in the first item.
        /// </summary>
        public bool ExecuteSPFillWithTableInput(string usrJson, Dictionary<string, DataTable> oDataTables, DataTable oParams, string sSPName, ref DataSet oDataSet, ref string sErrMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                sErrMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.ExecuteSPFillWithTableInput;
                    request.Parameters.Add("oDataTables", oDataTables);
                    request.Parameters.Add("oParams", oParams);
                    request.Parameters.Add("sSPName", sSPName);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    ((BinarySerializer.MultiResultBinaryDataReader)tempResult.Item1).ToDataSet(oDataSet);
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    sErrMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Builds the same request as ExecuteSPFillWithTableInput. Afterwards it makes sure a table
        /// named sOutputTableName exists by renaming the first table when no table already has that
        /// name.
        /// </summary>
        public bool ExecuteSPFillWithTableInputs(string usrJson, Dictionary<string, DataTable> oDataTables, DataTable oParams, string sSPName, string sOutputTableName, ref DataSet oDataSet, ref string sErrMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                sErrMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.ExecuteSPFillWithTableInput;
                    request.Parameters.Add("oDataTables", oDataTables);
                    request.Parameters.Add("oParams", oParams);
                    request.Parameters.Add("sSPName", sSPName);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    ((BinarySerializer.MultiResultBinaryDataReader)tempResult.Item1).ToDataSet(oDataSet);
                    // For example, if the reader produced Table and Table1 and sOutputTableName is
                    // Orders, Table is renamed Orders; if Orders already exists, nothing is
                    // renamed. An empty oDataSet makes Tables[0] throw, and the call returns
                    // false.
                    if (!oDataSet.Tables.Contains(sOutputTableName))
                        oDataSet.Tables[0].TableName = sOutputTableName;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    sErrMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Sends a DataSet under the user's context and returns the server's boolean.
        /// </summary>
        public bool MigrateLogin(string usrJson, DataSet ds, ref string eMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.MigrateLogin;
                    request.Parameters.Add("ds", ds);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    SslConnectionPool.Return(tcpClient);
                    return (bool)tempResult.Item1;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }
        /// <summary>
        /// Uploads a byte array and passes the server's integer id back through MLOID; a non-int
        /// reply leaves MLOID unchanged and returns false.
        /// </summary>
        public bool UploadPlatImageSubMap(string usrJson, ref string eMsg, byte[] bin, ref int MLOID)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.UploadPlatImageSubMap;
                    request.Parameters.Add("bin", bin);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    MLOID = (int)tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Fetches the bytes for MLOID. bin is replaced with the decoded array, which is null when
        /// the reply decodes to null, since casting null to byte[] does not throw.
        /// </summary>
        public bool GetPlatImageSubMap(string usrJson, ref string erMsg, ref byte[] bin, int MLOID)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.GetPlatImageSubMap;
                    request.Parameters.Add("MLOID", MLOID);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    bin = (byte[])tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Sends the bytes with a table name, an id column, a blob column and the current ID; ID is
        /// then overwritten with the server's integer.
        /// </summary>
        public bool UploadObject(string usrJson, byte[] bin, string TableName, string IDCol, string BlobColumn, ref int ID, ref string erMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.UploadObject;
                    request.Parameters.Add("bin", bin);
                    request.Parameters.Add("TableName", TableName);
                    request.Parameters.Add("IDCol", IDCol);
                    request.Parameters.Add("BlobColumn", BlobColumn);
                    request.Parameters.Add("ID", ID);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    ID = (int)tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Uploads image bytes and receives a group id through GroupID.
        /// </summary>
        public bool UploadPlatImage(string usrJson, ref string erMsg, byte[] bin, ref int GroupID)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.UploadPlatImage;
                    request.Parameters.Add("bin", bin);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    GroupID = (int)tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Fetches bytes by GroupID into bin, which becomes null if the reply decodes to null.
        /// </summary>
        public bool GetPlatImage(string usrJson, ref string erMsg, ref byte[] bin, int GroupID)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.GetPlatImage;
                    request.Parameters.Add("GroupID", GroupID);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    bin = (byte[])tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Fetches signature bytes for UserID into bin.
        /// </summary>
        public bool GetSignature(string usrJson, ref string erMsg, int UserID, ref byte[] bin)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.GetSignature;
                    request.Parameters.Add("UserID", UserID);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    bin = (byte[])tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Fetches a template's bytes by TemplateID into binfile.
        /// </summary>
        public bool DownloadTemplateFile(string usrJson, ref byte[] binfile, int TemplateID, ref string erMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.DownloadTemplateFile;
                    request.Parameters.Add("TemplateID", TemplateID);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    binfile = (byte[])tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Requests a file by PicRecID. The return value depends only on the exchange completing
        /// and on the first item casting to a byte array.
        /// </summary>
        public bool DownloadPicRecFile(string usrJson, byte[] binfile, int PicRecID, ref string erMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.DownloadPicRecFile;
                    request.Parameters.Add("PicRecID", PicRecID);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    binfile = (byte[])tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Uploads file bytes and receives the new template id through TemplateID.
        /// </summary>
        public bool UploadTemplateFile(string usrJson, byte[] binfile, ref int TemplateID, ref string erMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.UploadTemplateFile;
                    request.Parameters.Add("binfile", binfile);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    TemplateID = (int)tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Uploads file bytes and receives the new id through PicRecID, which must arrive as a
        /// boxed int.
        /// </summary>
        public bool UploadPicRecFile(string usrJson, byte[] binfile, ref int PicRecID, ref string erMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.UploadPicRecFile;
                    request.Parameters.Add("binfile", binfile);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    PicRecID = (int)tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Uploads document bytes and receives a group id through GroupID.
        /// </summary>
        public bool UploadCCRDocument(string usrJson, byte[] binfile, ref int GroupID, ref string erMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.UploadCCRDocument;
                    request.Parameters.Add("binfile", binfile);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    GroupID = (int)tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Sends the file together with six integer attributes in a single request and returns the
        /// server's boolean.
        /// </summary>
        public bool UploadPrintedDocument(string usrJson, byte[] binfile, int DocType, int VorMID, int CorVID, int tmpID, int RecipientType, int UserID, ref string eMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.UploadPrintedDocument;
                    request.Parameters.Add("binfile", binfile);
                    request.Parameters.Add("DocType", DocType);
                    request.Parameters.Add("VorMID", VorMID);
                    request.Parameters.Add("CorVID", CorVID);
                    request.Parameters.Add("tmpID", tmpID);
                    request.Parameters.Add("RecipientType", RecipientType);
                    request.Parameters.Add("UserID", UserID);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    SslConnectionPool.Return(tcpClient);
                    return (bool)tempResult.Item1;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Fetches a printed document's bytes by pDocID into binfile.
        /// </summary>
        public bool DownloadPrintedDocument(string usrJson, ref byte[] binfile, int pDocID, ref string eMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.DownloadPrintedDocument;
                    request.Parameters.Add("pDocID", pDocID);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    binfile = (byte[])tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Uploads signature bytes for UserID and returns the server's boolean.
        /// </summary>
        public bool UploadSignature(string usrJson, byte[] binfile, int UserID, ref string eMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.UploadSignature;
                    request.Parameters.Add("binfile", binfile);
                    request.Parameters.Add("UserID", UserID);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    SslConnectionPool.Return(tcpClient);
                    return (bool)tempResult.Item1;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Counterpart of UploadObject: asks for the blob column of row ID from the named table and
        /// id column, and returns the bytes with their length.
        /// </summary>
        public bool DownloadObject(string usrJson, ref byte[] bin, ref int len, string TableName, string IDCol, string BlobColumn, int ID, ref string erMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.DownloadObject;
                    request.Parameters.Add("TableName", TableName);
                    request.Parameters.Add("IDCol", IDCol);
                    request.Parameters.Add("BlobColumn", BlobColumn);
                    request.Parameters.Add("ID", ID);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    bin = (byte[])tempResult.Item1;
                    // len mirrors the array length and falls back to 0 for a null reply; for
                    // example, 2048 bytes give a len of 2048, and null gives 0.
                    len = bin?.Length ?? 0;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Fetches a document's bytes by GroupID into binfile.
        /// </summary>
        public bool DownloadCCRDocument(string usrJson, ref byte[] binfile, int GroupID, ref string erMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.DownloadCCRDocument;
                    request.Parameters.Add("GroupID", GroupID);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    binfile = (byte[])tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Sends dsEntries and rebuilds it from the server's reply, which is a JSON list of
        /// PostGLEntryResult items, each holding a table name and a table.
        /// </summary>
        public bool PostGLEntries(string usrJson, ref DataSet dsEntries, ref string erMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.PostGLEntries;
                    request.Parameters.Add("dsEntries", dsEntries);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    // Deserialization happens before dsEntries is cleared, so a malformed reply
                    // leaves the caller's tables in place. The JSON literal null, however, passes
                    // this line and makes the foreach throw after the clear, which leaves
                    // dsEntries empty.
                    var returnData = Newtonsoft.Json.JsonConvert.DeserializeObject<List<BinarySerializer.PostGLEntryResult>>((string)tempResult.Item1);
                    dsEntries.Tables.Clear();
                    foreach (var tableResult in returnData)
                    {
                        // The copy means renaming changes only the new table, and because the copy
                        // has no owning DataSet, Add accepts it.
                        var table = tableResult.Params.Copy();
                        table.TableName = tableResult.TableName;
                        dsEntries.Tables.Add(table);
                    }
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Fetches an upgrade file by UpgradeFileID without sending any user context or password.
        /// </summary>
        public bool DownloadFile(int UpgradeFileID, ref byte[] binFile, string erMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                erMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.Operation = BinarySerializer.ServerOperation.DownloadFile;
                    request.Parameters.Add("UpgradeFileID", UpgradeFileID);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    binFile = (byte[])tempResult.Item1;
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex);
                    throw ex;
                }
                catch (Exception ex)
                {
                    erMsg = ex.Message;
                    LogFailure(ex);
                    return false;
                }
            }
        }

        /// <summary>
        /// Password-based call that fills ds from the reply reader in the first item.
        /// </summary>
        public bool GetStats(string pwd, ref DataSet ds, ref string eMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.Operation = BinarySerializer.ServerOperation.GetStats;
                    request.Parameters.Add("pwd", pwd);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    ((BinarySerializer.MultiResultBinaryDataReader)tempResult.Item1).ToDataSet(ds);
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex);
                    return false;
                }
            }
        }

        /// <summary>
        /// Sends the cutoff as a DateTime parameter, which SendRequestToServer's settings write to
        /// whole seconds with no zone, and then fills ds from the reply reader.
        /// </summary>
        public bool GetAPIARTransactions(string pwd, DateTime dtUntilDate, ref DataSet ds, ref string eMsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                eMsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.Operation = BinarySerializer.ServerOperation.GetAPIARTransactions;
                    request.Parameters.Add("pwd", pwd);
                    request.Parameters.Add("dtUntilDate", dtUntilDate);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    ((BinarySerializer.MultiResultBinaryDataReader)tempResult.Item1).ToDataSet(ds);
                    SslConnectionPool.Return(tcpClient);
                    return true;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex);
                    throw ex;
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    LogFailure(ex);
                    return false;
                }
            }
        }

        /// <summary>
        /// Password-based request carrying a reference id, file data as a string, two further
        /// strings and a test flag; it returns the server's boolean.
        /// </summary>
        public bool RequestNewTALBEROAccount(string pwd, string referenceid, string filedata, string ppbcid, string ppbcs, bool btest, ref string ermsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                ermsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.Operation = BinarySerializer.ServerOperation.RequestNewTALBEROAccount;
                    request.Parameters.Add("pwd", pwd);
                    request.Parameters.Add("referenceid", referenceid);
                    request.Parameters.Add("filedata", filedata);
                    request.Parameters.Add("ppbcid", ppbcid);
                    request.Parameters.Add("ppbcs", ppbcs);
                    request.Parameters.Add("btest", btest);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    SslConnectionPool.Return(tcpClient);
                    return (bool)tempResult.Item1;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex);
                    throw ex;
                }
                catch (Exception ex)
                {
                    ermsg = ex.Message;
                    LogFailure(ex);
                    return false;
                }
            }
        }

        /// <summary>
        /// User-context request with a reference id, file data, a file name, two further strings
        /// and a test flag; it returns the server's boolean.
        /// </summary>
        public bool UploadSigCard(string usrJson, string referenceid, string filedata, string filename, string ppbcid, string ppbcs, bool btest, ref string ermsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                ermsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.UploadSigCard;
                    request.Parameters.Add("referenceid", referenceid);
                    request.Parameters.Add("filedata", filedata);
                    request.Parameters.Add("filename", filename);
                    request.Parameters.Add("ppbcid", ppbcid);
                    request.Parameters.Add("ppbcs", ppbcs);
                    request.Parameters.Add("btest", btest);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    SslConnectionPool.Return(tcpClient);
                    return (bool)tempResult.Item1;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    ermsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }

        /// <summary>
        /// Sends a reference id, two further strings and a test flag, and returns the server's
        /// boolean as the call result.
        /// </summary>
        public bool CheckTALBEROAccountRequestStatus(string usrJson, string referenceid, string ppbcid, string ppbcs, bool btest, ref string accountnum, ref bool completed, ref string ermsg)
        {
            int localRetry = _retryCount;
            while (true)
            {
                ermsg = string.Empty;
                var tcpClient = ConnectToServer();
                try
                {
                    var request = new BinarySerializer.JsonRequest();
                    request.compress = _compress;
                    request.UserJSON = usrJson;
                    request.Operation = BinarySerializer.ServerOperation.CheckTALBEROAccountRequestStatus;
                    request.Parameters.Add("referenceid", referenceid);
                    request.Parameters.Add("ppbcid", ppbcid);
                    request.Parameters.Add("ppbcs", ppbcs);
                    request.Parameters.Add("btest", btest);

                    var response = SendRequestToServer(request, tcpClient.Stream);

                    var tempResult = DeserializeServerResponse(response);
                    SslConnectionPool.Return(tcpClient);
                    return (bool)tempResult.Item1;
                }
                catch (IOException ex)
                {
                    SslConnectionPool.CleanPool();
                    localRetry--;
                    if (localRetry > 0)
                        continue; // Reconnect and retry
                    LogFailure(ex, usrJson);
                    throw ex;
                }
                catch (Exception ex)
                {
                    ermsg = ex.Message;
                    LogFailure(ex, usrJson);
                    return false;
                }
            }
        }
        /// <summary>
        /// Makes a single attempt with no catch, so any exception reaches the caller, including the
        /// one built from a server error reply. The finally block still hands the client back to
        /// the pool, even after that error path has called CleanPool.
        /// </summary>
        public void TestException()
        {
            var tcpClient = ConnectToServer();
            try
            {
                var request = new BinarySerializer.JsonRequest();
                request.compress = _compress;
                request.Operation = BinarySerializer.ServerOperation.TestException;

                var response = SendRequestToServer(request, tcpClient.Stream);
                // The decoded value is ignored; all that matters to the caller is whether decoding
                // throws.
                DeserializeServerResponse(response);
            }
            finally
            {
                SslConnectionPool.Return(tcpClient);
            }
        }

        /// <summary>
        /// Writes one error entry tagged with the calling method's name, which CallerMemberName
        /// supplies from the call site, plus the user name from usrJson when one can be read. The
        /// whole body is wrapped so that a logging failure is swallowed and never replaces the
        /// exception the caller is handling.
        /// </summary>
        private static void LogFailure(Exception ex, string usrJson = null, [CallerMemberName] string methodName = "")
        {
            try
            {
                var logger = LogService.GetLogger(typeof(BinClient))
                    .ForContext("Data Access Exception", methodName);
                var username = ExtractUserName(usrJson);
                if (!string.IsNullOrEmpty(username))
                    logger = logger.ForContext("UserName", username);

                logger.Error(ex, "Binary service call failed");
            }
            catch { }
        }
        /// <summary>
        /// Reads the Username property of usrJson. Null or empty input, text that is not a JSON
        /// object, or a value that cannot be cast to string all give null, and a missing property
        /// gives null as well.
        /// </summary>
        private static string ExtractUserName(string usrJson)
        {
            if (string.IsNullOrEmpty(usrJson))
                return null;
            try
            {
                var obj = JObject.Parse(usrJson);
                return (string)obj["Username"];
            }
            catch
            {
                return null;
            }
        }
        /// <summary>
        /// Turns a reply into a pair. The first item holds the decoded value; the second is
        /// non-null only for JsonAndDatasetWithData, where it is the result reader. Every non-error
        /// branch strips the token first, because GetTokenOutFromContent replaces response.Content
        /// and the decoding after it expects the content to start past the token.
        /// </summary>
        private (object, object) DeserializeServerResponse(BinarySerializer.BinaryServerResponse response)
        {
            switch (response.ContentType)
            {
                // Error replies are a serialized string array. Its first entry becomes the
                // exception message, and its second is kept under ExternalStackTrace in
                // Exception.Data; CleanPool is called before the exception is thrown.
                case BinarySerializer.BinaryContentType.Error:
                    var message = (string[])response.Content.FromBinaryContent();
                    var exception = new Exception(message[0]);
                    exception.Data["ExternalStackTrace"] = message[1];
                    SslConnectionPool.CleanPool();
                    throw exception;
                case BinarySerializer.BinaryContentType.MultipleResult:
                    _binaryToken = GetTokenOutFromContent(response);
                    // DeserializeMultipleResults gets offset 0 because the token has already been
                    // cut from the content.
                    return (BinarySerializer.Serializer.DeserializeMultipleResults(response, 0), null);
                case BinarySerializer.BinaryContentType.Object:
                    _binaryToken = GetTokenOutFromContent(response);
                    return (response.Content.FromBinaryContent(), null);
                case BinarySerializer.BinaryContentType.ArrayOfInt:
                    _binaryToken = GetTokenOutFromContent(response);
                    return (response.Content.FromBinaryToIntArray(), null);
                case BinarySerializer.BinaryContentType.DataSet:
                    _binaryToken = GetTokenOutFromContent(response);
                    // This reply is UTF-8 JSON for a DataSet, parsed with default Json.NET
                    // settings rather than the ones used for the request.
                    return (JsonConvert.DeserializeObject<DataSet>(Encoding.UTF8.GetString(response.Content)), null);
                case BinarySerializer.BinaryContentType.JsonAndDatasetWithData:
                    _binaryToken = GetTokenOutFromContent(response);
                    // After the token is stripped, the content starts with a second 4-byte length.
                    // For example, a length of 10 means bytes 4 to 13 hold the JSON.
                    var jsonDataLength = BitConverter.ToInt32(response.Content, 0);
                    var jsonData = Encoding.UTF8.GetString(response.Content, 4, jsonDataLength);
                    // The offset is counted in bytes, so multi-byte characters in the JSON do not
                    // shift the reader's start.
                    var dataReader = BinarySerializer.Serializer.DeserializeMultipleResults(response, jsonDataLength + 4);
                    return (JsonConvert.DeserializeObject<DataSet>(jsonData), dataReader);
            }
            // Reached for any content type without a case, so a new enum member needs its own
            // branch here or every reply of that type fails.
            throw new Exception("Not implemented in switch statement - " + Enum.GetName(typeof(BinarySerializer.BinaryContentType), response.ContentType));
        }

        /// <summary>
        /// Splits a length-prefixed token off the front of the content: a 4-byte length read with
        /// BitConverter in the machine's byte order, then that many UTF-8 bytes. It replaces
        /// response.Content with the remaining bytes, so a second call on the same response would
        /// read a token from the payload. For example, 50 content bytes with a length of 6 give a
        /// token from bytes 4 to 9 and new content of the 40 bytes starting at offset 10.
        /// </summary>
        private string GetTokenOutFromContent(BinarySerializer.BinaryServerResponse response)
        {
            var tokenOutLength = BitConverter.ToInt32(response.Content, 0);
            var tokenOut = Encoding.UTF8.GetString(response.Content, 4, tokenOutLength);
            var startDataOfSubContent = tokenOutLength + 4;
            // A length of 0 yields an empty token and strips only the four length bytes.
            var newContent = new byte[response.Content.Length - startDataOfSubContent];
            Buffer.BlockCopy(response.Content, startDataOfSubContent, newContent, 0, newContent.Length);
            response.Content = newContent;
            return tokenOut;
        }

        /// <summary>
        /// Raises a progress notice, checks the host, initializes the pool with this instance's
        /// host and port on every call, and rents a client. The retry methods call it outside their
        /// try blocks, so its exceptions reach their callers without retry or logging.
        /// </summary>
        private SslTcpClient ConnectToServer()
        {
            if (OnProgressChanged != null)
                OnProgressChanged(this, new BinarySerializer.ProgressEventArgs(true, "Connecting to server"));
            // An empty host is rejected before the pool is touched.
            if (string.IsNullOrEmpty(_hostname))
                throw new Exception("Binary host name can't be null or empry");
            SslConnectionPool.InitializePool(_hostname, _portNumber, 1);
            var sslClient = SslConnectionPool.Rent();
            // After the rent succeeds, the second notice repeats the same message with an added
            // value of 100.
            if (OnProgressChanged != null)
                OnProgressChanged(this, new BinarySerializer.ProgressEventArgs(true, "Connecting to server", 100));
            return sslClient;
        }

        /// <summary>
        /// Serializes the request and sends it framed with a compression flag, then waits for the
        /// framed reply and optionally dumps it to _outputFile. Depending on the reply's flag, it
        /// decompresses the bytes, raises the server's error, or passes them through. It returns
        /// the bytes together with the content type the frame declared.
        /// </summary>
        private BinarySerializer.BinaryServerResponse SendRequestToServer(BinarySerializer.JsonRequest request, SslStream stream)
        {
            var startTime = DateTime.Now;
            // TypeNameHandling.None keeps .NET type names out of the JSON, and the fixed format
            // writes DateTime values to whole seconds with no zone.
            var serializerSettings = new JsonSerializerSettings()
            {
                TypeNameHandling = TypeNameHandling.None,
                Converters = { new BinarySerializer.DataSetOrTableConverter() },
                DateTimeZoneHandling = DateTimeZoneHandling.Unspecified,
                DateFormatString = "yyyy-MM-ddTHH:mm:ss"
            };
            var jsonRequest = JsonConvert.SerializeObject(request, serializerSettings);
            if (OnProgressChanged != null)
                OnProgressChanged(this, new BinarySerializer.ProgressEventArgs(true, "Sending request to server"));
            // The flag depends on the JSON string's UTF-16 length, not its byte count: 127
            // characters send 0, and 128 send 1.
            var comp = jsonRequest.Length >= 128 ? (byte)1 : (byte)0;
            stream.SendAllBytesToServer(Encoding.UTF8.GetBytes(jsonRequest), comp, OnProgressChanged);
            if (OnProgressChanged != null)
                OnProgressChanged(this, new BinarySerializer.ProgressEventArgs(true, "Waiting for server response"));
            byte compression = 0;
            // These initial values are overwritten by the out parameters of
            // ReadAllBytesFromServerResponse.
            BinarySerializer.BinaryContentType contentType = BinarySerializer.BinaryContentType.MultipleResult;
            var contentReceived = stream.ReadAllBytesFromServerResponse(out compression, out contentType, OnProgressChanged);

            // Integer division happens before the conversion to double, so 1500 bytes report as 1.
            // The size measured is that of the bytes as received, before decompression.
            double contentLengthMb = contentReceived.Length / 1024;
            if (!string.IsNullOrEmpty(_outputFile)) File.WriteAllBytes(_outputFile, contentReceived);

            // Flag 1 marks a compressed payload and 2 a server error; any other value leaves the
            // bytes as received.
            if (compression == (byte)1)
            {
                contentReceived = BinarySerializer.Serializer.Decompress(contentReceived);
            }
            else if (compression == (byte)2)
            {
                // The error payload is a serialized string array, and its first entry is also sent
                // to the progress callback before the exception is thrown.
                var message = (string[])contentReceived.FromBinaryContent();
                if (OnProgressChanged != null)
                    OnProgressChanged(this, new BinarySerializer.ProgressEventArgs(true, message[0]));
                var exception = new Exception(message[0]);
                exception.Data["ExternalStackTrace"] = message[1];
                SslConnectionPool.CleanPool();
                throw exception;
            }
            // Written after decompression, so the two dump files hold the wire bytes and the
            // decoded bytes of the same reply.
            if (!string.IsNullOrEmpty(_outputFile)) File.WriteAllBytes(_outputFile + ".decompress.bin", contentReceived);
            if (OnProgressChanged != null)
                OnProgressChanged(this, new BinarySerializer.ProgressEventArgs(false,
                    string.Format("Data received {0}KB, Time elapsed: {1} seconds", contentLengthMb, DateTime.Now.Subtract(startTime).TotalSeconds), 100));
            // The content type read from the frame travels with the bytes, and
            // DeserializeServerResponse picks its decoding branch from it.
            return new BinarySerializer.BinaryServerResponse(contentReceived, contentType);
        }
    }
}
