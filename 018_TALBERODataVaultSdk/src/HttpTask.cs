/*
 * Sends GET and POST requests with HttpWebRequest and packs the outcome into an HttpTaskInfo
 * instead of throwing. Each send method builds the URL and sets the same headers and limits. It
 * reads the body in a finally block, but only when no exception was recorded. An HTTP error status
 * counts as a response, not an exception, because a WebException that carries a response is
 * unwrapped. The async methods wrap each network step in WithTimeout, since HttpWebRequest.Timeout
 * does not apply to asynchronous calls.
 */
using System;
using System.IO;
using System.Net;
using System.Security;
using System.Text;
using System.Threading.Tasks;

namespace TALBERO.DataVault.Sdk
{
    public sealed class HttpTask
    {
        /// <summary>
        /// Keeps only the bits of the current SecurityProtocol that lie inside the 0xFF00 mask; if
        /// none remain, it sets TLS 1.1 and 1.2. This value is global to the process, so it also
        /// changes connections made by unrelated code that uses ServicePointManager.
        /// </summary>
        public HttpTask()
        {
            int secProtoMask = 0xFF00;
            ServicePointManager.SecurityProtocol = (SecurityProtocolType)((int)ServicePointManager.SecurityProtocol & secProtoMask);
            if ((int)ServicePointManager.SecurityProtocol == 0)
            {
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
            }
        }

        /// <summary>
        /// Sent as the DataVault-SDK-Version header. An empty result, returned when the version
        /// cannot be read, suppresses the header.
        /// </summary>
        public string AssemblyVersion
        {
            get
            {
                try
                {
                    return typeof(HttpTask).Assembly.GetName().Version.ToString();
                }
                catch (Exception)
                {
                    return "";
                }
            }
        }

        /// <summary>
        /// Synchronous GET. The query string is appended after a '?', unless it already begins
        /// with '?'.
        /// </summary>
        public HttpTaskInfo SendGetRequest(string uri, string queryString, SecureString accessToken, int timeoutMs)
        {
            var myHttpTaskInfo = new HttpTaskInfo();

            // Null skips the query entirely, while "" still adds a bare "?". For example, "a=1"
            // and "?a=1" both give uri?a=1.
            if (queryString != null)
            {
                uri = uri + (queryString.StartsWith("?") ? "" : "?") + queryString;
            }

            var request = (HttpWebRequest)WebRequest.Create(uri);

            request.Method = "GET";
            // Redirects are not followed, so a 3xx status is returned to the caller as the
            // response.
            request.AllowAutoRedirect = false;
            // HttpWebRequest measures this in kilobytes, so response headers larger than 4 KB make
            // the request fail.
            request.MaximumResponseHeadersLength = 4;
            // This is set on the shared ServicePoint, so it applies to every request to this host,
            // not just this one.
            request.ServicePoint.Expect100Continue = true;
            request.KeepAlive = true;
            // Adds gzip to Accept-Encoding and decompresses the body before the loop below reads
            // it.
            request.AutomaticDecompression = DecompressionMethods.GZip;
            // Covers GetResponse in this synchronous method. The async variant enforces the limit
            // with WithTimeout instead.
            request.Timeout = timeoutMs;
            request.ContentType = "text/xml";
            request.Accept = "application/xml";
            // A null or empty token sends no Authorization header at all.
            if (accessToken != null && accessToken.Length > 0)
            {
                request.Headers.Add("Authorization", "Bearer " + Utils.SecureStringToString(accessToken));
            }
            var version = this.AssemblyVersion;
            if (!string.IsNullOrEmpty(version))
            {
                request.Headers.Add("DataVault-SDK-Version", version);
            }
            // Reports the numeric SecurityProtocol value. When the constructor fell back to Tls11
            // | Tls12, this header is "3840".
            request.Headers.Add("DotNet-Security-Protocol", ((int)ServicePointManager.SecurityProtocol).ToString());
            myHttpTaskInfo.Request = request;

            HttpWebResponse response = null;
            byte[] responseString = null;
            // Buffer for the copy loop. The body accumulates in a MemoryStream, so its size is not
            // limited to 4096 bytes.
            var responseBuffer = new byte[4096];

            try
            {
                response = (HttpWebResponse)request.GetResponse();
            }
            catch (WebException wex)
            {
                // A WebException with a Response means the server answered with an error status.
                // That response is kept so callers can inspect 401, 403, 404 and so on. Only
                // failures without a response, such as name-resolution errors or timeouts, set
                // HasException.
                if (wex.Response == null)
                {
                    myHttpTaskInfo.HasException = true;
                    myHttpTaskInfo.ExceptionMessage = wex.Message;
                    Utils.LogText("EXCEPTION: SendPostRequest: " + wex.ToString());
                }
                else
                {
                    response = wex.Response as HttpWebResponse;
                }
            }
            catch (Exception ex)
            {
                myHttpTaskInfo.HasException = true;
                myHttpTaskInfo.ExceptionMessage = ex.ToString();
                Utils.LogText("EXCEPTION: SendGetRequest: " + ex.ToString());
            }
            finally
            {
                // The body is read in finally so the same code serves both a normal response and
                // one taken from a WebException.
                if (!myHttpTaskInfo.HasException)
                {
                    // If the WebException's response is not an HttpWebResponse, response is null.
                    // The first access then throws, and the catch below records that as an
                    // exception.
                    try
                    {
                        var status = response.StatusCode;
                        var lenght = response.ContentLength;
                        using (var stream = response.GetResponseStream())
                        using (var ms = new MemoryStream())
                        {
                            int count = 0;
                            // Reads until Read returns 0; the final zero-length Write adds nothing
                            // to the stream.
                            do
                            {
                                count = stream.Read(responseBuffer, 0, responseBuffer.Length);
                                ms.Write(responseBuffer, 0, count);
                            } while (count != 0);
                            responseString = ms.ToArray();
                        }
                        myHttpTaskInfo.Response = response;
                        myHttpTaskInfo.ResponseArray = responseString;
                        // Decodes as UTF-8, so non-ASCII XML decodes the same on every machine.
                        myHttpTaskInfo.ResponseString = Encoding.UTF8.GetString(responseString);
                    }
                    catch (Exception ex)
                    {
                        myHttpTaskInfo.HasException = true;
                        myHttpTaskInfo.ExceptionMessage = ex.ToString();
                        Utils.LogText("EXCEPTION: SendGetRequest: " + ex.ToString());
                    }
                }
            }

            myHttpTaskInfo.Done();

            return myHttpTaskInfo;
        }

        /// <summary>
        /// Async counterpart of SendGetRequest, with identical request setup and result handling.
        /// </summary>
        public async Task<HttpTaskInfo> SendGetRequestAsync(string uri, string queryString, SecureString accessToken, int timeoutMs)
        {
            var myHttpTaskInfo = new HttpTaskInfo();

            if (queryString != null)
            {
                uri = uri + (queryString.StartsWith("?") ? "" : "?") + queryString;
            }

            var request = (HttpWebRequest)WebRequest.Create(uri);

            request.Method = "GET";
            request.AllowAutoRedirect = false;
            request.MaximumResponseHeadersLength = 4;
            request.ServicePoint.Expect100Continue = true;
            request.KeepAlive = true;
            request.AutomaticDecompression = DecompressionMethods.GZip;
            request.Timeout = timeoutMs;
            request.ContentType = "text/xml";
            request.Accept = "application/xml";
            if (accessToken != null && accessToken.Length > 0)
            {
                request.Headers.Add("Authorization", "Bearer " + Utils.SecureStringToString(accessToken));
            }
            var version = this.AssemblyVersion;
            if (!string.IsNullOrEmpty(version))
            {
                request.Headers.Add("DataVault-SDK-Version", version);
            }
            request.Headers.Add("DotNet-Security-Protocol", ((int)ServicePointManager.SecurityProtocol).ToString());
            myHttpTaskInfo.Request = request;

            HttpWebResponse response = null;
            byte[] responseString = null;
            var responseBuffer = new byte[4096];

            try
            {
                // request.Timeout has no effect on this call, so WithTimeout aborts the request
                // after timeoutMs. The abort then surfaces as a WebException without a response
                // and is recorded as HasException.
                var mytask = await WithTimeout(request.GetResponseAsync(), request, timeoutMs);
                response = (HttpWebResponse)mytask;
            }
            catch (WebException wex)
            {
                if (wex.Response == null)
                {
                    myHttpTaskInfo.HasException = true;
                    myHttpTaskInfo.ExceptionMessage = wex.Message;
                    Utils.LogText("EXCEPTION: SendPostRequest: " + wex.ToString());
                }
                else
                {
                    response = wex.Response as HttpWebResponse;
                }
            }
            catch (Exception ex)
            {
                myHttpTaskInfo.HasException = true;
                myHttpTaskInfo.ExceptionMessage = ex.ToString();
                Utils.LogText("EXCEPTION: SendGetRequest: " + ex.ToString());
            }
            finally
            {
                if (!myHttpTaskInfo.HasException)
                {
                    try
                    {
                        var status = response.StatusCode;
                        var lenght = response.ContentLength;
                        using (var stream = response.GetResponseStream())
                        using (var ms = new MemoryStream())
                        {
                            int count = 0;
                            do
                            {
                                count = stream.Read(responseBuffer, 0, responseBuffer.Length);
                                ms.Write(responseBuffer, 0, count);
                            } while (count != 0);
                            responseString = ms.ToArray();
                        }
                        myHttpTaskInfo.Response = response;
                        myHttpTaskInfo.ResponseArray = responseString;
                        // ResponseString is the UTF-8 text used for XML parsing; ResponseArray
                        // keeps the raw bytes for file downloads.
                        myHttpTaskInfo.ResponseString = Encoding.UTF8.GetString(responseString);
                    }
                    catch (Exception ex)
                    {
                        myHttpTaskInfo.HasException = true;
                        myHttpTaskInfo.ExceptionMessage = ex.ToString();
                        Utils.LogText("EXCEPTION: SendGetRequest: " + ex.ToString());
                    }
                }
            }

            myHttpTaskInfo.Done();

            return myHttpTaskInfo;
        }

        /// <summary>
        /// Sends postData, UTF-8 encoded, as an application/x-www-form-urlencoded body. The caller
        /// must already have encoded the fields.
        /// </summary>
        public HttpTaskInfo SendPostRequest(string uri, string queryString, string postData, SecureString accessToken, int timeoutMs)
        {
            var myHttpTaskInfo = new HttpTaskInfo();

            if (queryString != null)
            {
                uri = uri + (queryString.StartsWith("?") ? "" : "?") + queryString;
            }

            // Null postData becomes an empty body with ContentLength 0 rather than an error.
            var dataRequest = (postData != null) ? Encoding.UTF8.GetBytes(postData) : new byte[0];

            var request = (HttpWebRequest)WebRequest.Create(uri);

            request.Method = "POST";
            request.AllowAutoRedirect = false;
            request.MaximumResponseHeadersLength = 4;
            request.ServicePoint.Expect100Continue = true;
            request.KeepAlive = true;
            request.Timeout = timeoutMs;
            request.AutomaticDecompression = DecompressionMethods.GZip;
            request.ContentType = "application/x-www-form-urlencoded";
            // This is a byte count, not a character count; "é", for example, is 2 bytes in UTF-8.
            // It must be set before the request stream is opened.
            request.ContentLength = dataRequest.Length;
            request.Accept = "application/xml";
            if (accessToken != null && accessToken.Length > 0)
            {
                request.Headers.Add("Authorization", "Bearer " + Utils.SecureStringToString(accessToken));
            }
            var version = this.AssemblyVersion;
            if (!string.IsNullOrEmpty(version))
            {
                request.Headers.Add("DataVault-SDK-Version", version);
            }
            myHttpTaskInfo.Request = request;

            HttpWebResponse response = null;
            byte[] responseString = null;
            var responseBuffer = new byte[4096];

            try
            {
                // The body must be written and the stream closed before GetResponse, which sends
                // the request and waits for the reply.
                var postStream = request.GetRequestStream();
                postStream.Write(dataRequest, 0, dataRequest.Length);
                postStream.Close();

                response = (HttpWebResponse)request.GetResponse();
            }
            catch (WebException wex)
            {
                if (wex.Response == null)
                {
                    myHttpTaskInfo.HasException = true;
                    myHttpTaskInfo.ExceptionMessage = wex.Message;
                    Utils.LogText("EXCEPTION: SendPostRequest: " + wex.ToString());
                }
                else
                {
                    response = wex.Response as HttpWebResponse;
                }
            }
            catch (Exception ex)
            {
                myHttpTaskInfo.HasException = true;
                myHttpTaskInfo.ExceptionMessage = ex.ToString();
                Utils.LogText("EXCEPTION: SendPostRequest: " + ex.ToString());
            }
            finally
            {
                if (!myHttpTaskInfo.HasException)
                {
                    try
                    {
                        var status = response.StatusCode;
                        var lenght = response.ContentLength;
                        using (var stream = response.GetResponseStream())
                        using (var ms = new MemoryStream())
                        {
                            int count = 0;
                            do
                            {
                                count = stream.Read(responseBuffer, 0, responseBuffer.Length);
                                ms.Write(responseBuffer, 0, count);
                            } while (count != 0);
                            responseString = ms.ToArray();
                        }
                        myHttpTaskInfo.Response = response;
                        myHttpTaskInfo.ResponseArray = responseString;
                        myHttpTaskInfo.ResponseString = Encoding.UTF8.GetString(responseString);
                    }
                    catch (Exception ex)
                    {
                        myHttpTaskInfo.HasException = true;
                        myHttpTaskInfo.ExceptionMessage = ex.ToString();
                        Utils.LogText("EXCEPTION: SendPostRequest: " + ex.ToString());
                    }
                }
            }

            myHttpTaskInfo.Done();

            return myHttpTaskInfo;
        }

        /// <summary>
        /// Async counterpart of SendPostRequest, with the same body encoding and result handling.
        /// </summary>
        public async Task<HttpTaskInfo> SendPostRequestAsync(string uri, string queryString, string postData, SecureString accessToken, int timeoutMs)
        {
            var myHttpTaskInfo = new HttpTaskInfo();

            if (queryString != null)
            {
                uri = uri + (queryString.StartsWith("?") ? "" : "?") + queryString;
            }

            var dataRequest = (postData != null) ? Encoding.UTF8.GetBytes(postData) : new byte[0];

            var request = (HttpWebRequest)WebRequest.Create(uri);

            request.Method = "POST";
            request.AllowAutoRedirect = false;
            request.MaximumResponseHeadersLength = 4;
            request.ServicePoint.Expect100Continue = true;
            request.KeepAlive = true;
            request.Timeout = timeoutMs;
            request.AutomaticDecompression = DecompressionMethods.GZip;
            request.ContentType = "application/x-www-form-urlencoded";
            request.ContentLength = dataRequest.Length;
            request.Accept = "application/xml";
            if (accessToken != null && accessToken.Length > 0)
            {
                request.Headers.Add("Authorization", "Bearer " + Utils.SecureStringToString(accessToken));
            }
            var version = this.AssemblyVersion;
            if (!string.IsNullOrEmpty(version))
            {
                request.Headers.Add("DataVault-SDK-Version", version);
            }
            myHttpTaskInfo.Request = request;

            HttpWebResponse response = null;
            byte[] responseString = null;
            var responseBuffer = new byte[4096];

            try
            {
                // Opening the stream and waiting for the response each get the full timeoutMs. The
                // total wait can therefore reach twice the limit, for example 2 × 600000 ms with
                // the 10-minute config default.
                var postStream = await WithTimeout(request.GetRequestStreamAsync(), request, timeoutMs);
                postStream.Write(dataRequest, 0, dataRequest.Length);
                postStream.Close();

                var taskResponse = await WithTimeout(request.GetResponseAsync(), request, timeoutMs);
                response = (HttpWebResponse)taskResponse;
            }
            catch (WebException wex)
            {
                if (wex.Response == null)
                {
                    myHttpTaskInfo.HasException = true;
                    myHttpTaskInfo.ExceptionMessage = wex.Message;
                    Utils.LogText("EXCEPTION: SendPostRequest: " + wex.ToString());
                }
                else
                {
                    response = wex.Response as HttpWebResponse;
                }
            }
            catch (Exception ex)
            {
                myHttpTaskInfo.HasException = true;
                myHttpTaskInfo.ExceptionMessage = ex.ToString();
                Utils.LogText("EXCEPTION: SendPostRequest: " + ex.ToString());
            }
            finally
            {
                if (!myHttpTaskInfo.HasException)
                {
                    try
                    {
                        var status = response.StatusCode;
                        var lenght = response.ContentLength;
                        using (var stream = response.GetResponseStream())
                        using (var ms = new MemoryStream())
                        {
                            int count = 0;
                            do
                            {
                                count = stream.Read(responseBuffer, 0, responseBuffer.Length);
                                ms.Write(responseBuffer, 0, count);
                            } while (count != 0);
                            responseString = ms.ToArray();
                        }

                        myHttpTaskInfo.Response = response;
                        myHttpTaskInfo.ResponseArray = responseString;
                        myHttpTaskInfo.ResponseString = Encoding.UTF8.GetString(responseString);
                    }
                    catch (Exception ex)
                    {
                        myHttpTaskInfo.HasException = true;
                        myHttpTaskInfo.ExceptionMessage = ex.ToString();
                        Utils.LogText("EXCEPTION: SendPostRequest: " + ex.ToString());
                    }
                }
            }

            myHttpTaskInfo.Done();

            return myHttpTaskInfo;
        }

        /// <summary>
        /// Aborts the request when the task has not finished within timeoutMs.
        /// </summary>
        private static async Task<T> WithTimeout<T>(Task<T> task, HttpWebRequest request, int timeoutMs)
        {
            // Task.WhenAny returns whichever task finishes first. If the delay wins, Abort makes
            // the pending task complete with a WebException. The delay itself is not cancelled and
            // keeps running until timeoutMs elapses.
            if (await Task.WhenAny(task, Task.Delay(timeoutMs)) != task)
            {
                request.Abort();
            }
            // Awaiting the original task either returns its result or rethrows its exception,
            // including the one caused by Abort, for the caller's catch blocks to record.
            return await task;
        }

    } // HttpTask
}
