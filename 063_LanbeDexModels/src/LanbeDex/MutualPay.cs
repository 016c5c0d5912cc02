/*
 * Wraps a bank's web API behind IIntegratedBank. It covers balances, daily reconciliation, account
 * transfers, AR postings, positive pay uploads, check images, documents and stop payments. Each
 * call builds a request model from plain arguments, joins an endpoint path onto Url with
 * ConcatUrl, and posts it with the client_id and client_secret headers. Lower-level methods such
 * as GetArPostings, GetCheckImageAr and GetDocumentListResponse fold transport and parsing
 * failures into a StatusCode and ReasonPhrase. The public wrappers above them block on those tasks
 * with .Result and then either throw or return a Success flag. The only shared state is Url,
 * ClientId and ClientSecret, all set by the constructor.
 */
using LanbeDex.Helpers;
using LanbeDex.Models;
using Newtonsoft.Json;
using Integrations.Banking;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using System.Drawing;
using System.Security.Authentication;
using System.Threading.Tasks;

namespace LanbeDex
{
    /// <summary>
    /// Holds no connection state between calls. Every request method creates its own HttpHelper or
    /// HttpClient, so the three properties are all that calls have in common.
    /// </summary>
    public class MutualPay : IIntegratedBank
    {
        #region Constants

        /// <summary>
        /// Base address kept when the constructor receives a url made only of whitespace. Null and
        /// empty urls are rejected before that check.
        /// </summary>
        private const string SANDBOX_URL = "https://api-t.firstcitizens.com/cab-solutions/v1/";
        /// <summary>
        /// Layout for every date sent in a request: a four-digit year, two-digit month and
        /// two-digit day joined by hyphens. Any time of day on the DateTime is dropped.
        /// </summary>
        private const string DATE_FORMAT = "yyyy-MM-dd";

        #endregion

        #region Constructors

        /// <summary>
        /// Checks all three arguments before storing anything, so a failed check leaves no partly
        /// built instance. The exception messages are passed as the ArgumentNullException argument.
        /// </summary>
        public MutualPay(string url, string clientId, string clientSecret)
        {
            // Validate the parameters
            if (string.IsNullOrEmpty(url))
            {
                throw new ArgumentNullException("Base URL is required.");
            }

            if (string.IsNullOrEmpty(clientId))
            {
                throw new ArgumentNullException("Client ID is required.");
            }

            if (string.IsNullOrEmpty(clientSecret))
            {
                throw new ArgumentNullException("Client secret is required.");
            }

            // Trace: url "   " passes the IsNullOrEmpty check above but fails this one. Url then
            // keeps SANDBOX_URL instead of the whitespace.
            if (!string.IsNullOrWhiteSpace(url))
            {
                Url = url;
            }

            ClientId = clientId;
            ClientSecret = clientSecret;
        }

        #endregion

        #region Properties

        /// <summary>
        /// URL of the MutualPay environment.
        /// </summary>
        public string Url { get; private set; } = SANDBOX_URL;

        /// <summary>
        /// The 'client_id' header.
        /// </summary>
        public string ClientId { private get; set; }
        
        /// <summary>
        /// The 'client_secret' header.
        /// </summary>
        public string ClientSecret { private get; set; }

        #endregion

        // Account balances
        #region Account balance methods
        public BankAccount GetBalance(GetBalanceAllRequest getbalanceallquery)
        {
            // Create a new bank account instance
            BankAccount account = new BankAccount();

            // Try to hit the endpoint
            try
            {
                // Call the other method for GetBalanceAll() and get the results
                BalanceAllGetResponse response = GetBalanceAll(getbalanceallquery);

                // Maps a transport-level failure into the account. For example, a 404 with reason
                // "Not Found" gives Message "Code (404) - Not Found" and Success false.
                if (response.StatusCode != HttpStatusCode.OK)
                {
                    account.Success = false;
                    account.Message = $"Code ({(int)response.StatusCode}) - {response.ReasonPhrase}";
                    return account;
                }

                // An OK status with no accounts is still a failure. The message then uses the code
                // and message fields from the body, not the HTTP status. If BalanceAll itself was
                // not filled in, reading Content throws and the catch below handles it.
                if (response.BalanceAll.Content == null || response.BalanceAll.Content.Count == 0)
                {
                    account.Success = false;
                    account.Message = $"Code ({response.BalanceAll.Code}) - {response.BalanceAll.Message}";
                    return account;
                }

                // Only the first account in the list is returned, even when the query matches
                // several. The returned object replaces the empty one, so Success must be set
                // after the assignment.
                account = response.BalanceAll.Content[0];
                account.Success = true;
            }
            catch (Exception e)
            {
                // Log the error and exit gracefully
                account.Success = false;
                // Stores the whole exception text, stack trace included. A null result from
                // GetBalanceAll also arrives here, as the exception thrown when its StatusCode is
                // read.
                account.Message = e.ToString();
            }

            return account;
        }

        #endregion
       
        #region Daily recon methods

        /// <summary>
        /// Returns null for a null query or for no response. Otherwise it returns a response whose
        /// StatusCode and ReasonPhrase come straight from the HTTP reply, and DailyRecon is filled
        /// only on 200.
        /// </summary>
        public DailyreconGetResponse GetDailyRecon(GetDailyReconRequest getdailyreconquery)
        {
            // Validate parameters
            if (getdailyreconquery == null)
            {
                return null;
            }

            // Build the URL
            string URL = ConcatUrl(Url, "dailyrecon");

            // Make the request
            HttpHelper httpHelper = new HttpHelper();
            HttpResponseMessage response = httpHelper.Post(URL, ClientId, ClientSecret, getdailyreconquery);

            // Both a missing response and a response without content are treated the same, and the
            // caller gets null rather than an error status.
            if (response == null || response.Content == null)
            {
                return null;
            }

            // Build the response
            DailyreconGetResponse dailyreconResponse = new DailyreconGetResponse
            {
                StatusCode = response.StatusCode,
                ReasonPhrase = response.ReasonPhrase
            };

            if (HttpStatusCode.OK == response.StatusCode)
            {
                // Deserialize the object
                try
                {
                    // A parse failure does not change StatusCode. The result can read OK with
                    // DailyRecon unset, so callers must check DailyRecon as well as the status.
                    dailyreconResponse.DailyRecon = httpHelper.DeserializeJson<DailyRecon>(response.Content);
                }
                catch (Exception e)
                {
                    // The exception text is appended straight after the HTTP reason phrase with no
                    // separator.
                    dailyreconResponse.ReasonPhrase += e.ToString();
                }
            }

            return dailyreconResponse;
        }

        /// <summary>
        /// Same rules and result shape as GetDailyRecon. The only difference is that the post is
        /// awaited through HttpHelper.PostAsync instead of blocking.
        /// </summary>
        public async Task<DailyreconGetResponse> GetDailyReconAsync(GetDailyReconRequest getdailyreconquery)
        {
            // Validate parameters
            if (getdailyreconquery == null)
            {
                return null;
            }

            // Build the URL
            string URL = ConcatUrl(Url, "dailyrecon");

            // Make the request
            HttpHelper httpHelper = new HttpHelper();
            HttpResponseMessage response = await httpHelper.PostAsync(URL, ClientId, ClientSecret, getdailyreconquery);

            if (response == null || response.Content == null)
            {
                return null;
            }

            // Build the response
            DailyreconGetResponse dailyreconResponse = new DailyreconGetResponse
            {
                StatusCode = response.StatusCode,
                ReasonPhrase = response.ReasonPhrase
            };

            if (HttpStatusCode.OK == response.StatusCode)
            {
                // Deserialize the object
                try
                {
                    dailyreconResponse.DailyRecon = httpHelper.DeserializeJson<DailyRecon>(response.Content);
                }
                catch (Exception e)
                {
                    dailyreconResponse.ReasonPhrase += e.ToString();
                }
            }

            return dailyreconResponse;
        }

        #endregion

        #region Account transfer methods

        /// <summary>
        /// Sends the transfer as query-string parameters with an empty POST body. It returns null
        /// for a null request and otherwise a ResponseResult whose Success is true only for 200.
        /// </summary>
        public ResponseResult PostAccountTransfer(PostAccountTransferRequest postaccounttransferquery)
        {
            // Validate parameters
            if (postaccounttransferquery == null)
            {
                return null;
            }

            // Build the URL
            string URL = ConcatUrl(Url, "bankAccounts/accountTransfer");

            // Build a query string from the object's properties
            HttpHelper httpHelper = new HttpHelper();
            StringBuilder query = new StringBuilder(URL);
            // BuildQueryString appends the request object's properties to the builder that already
            // holds the endpoint URL, so the URL must be in the builder before this call.
            httpHelper.BuildQueryString(query, postaccounttransferquery);
            URL = query.ToString();

            // Create an instance of HttpClient and add the required headers
            using (HttpClient client = new HttpClient())
            {
                // The credentials go in as default headers on a fresh client. That client is
                // disposed when the using block ends, so nothing carries over to the next call.
                client.DefaultRequestHeaders.Add("client_id", ClientId);
                client.DefaultRequestHeaders.Add("client_secret", ClientSecret);

                // Blocks on the async post with .Result. Any transport exception therefore escapes
                // this method, wrapped in an AggregateException.
                HttpResponseMessage response = client.PostAsync(URL, null).Result;

                if (response.StatusCode != HttpStatusCode.OK)
                {
                    // Failures carry the body's message or errordescription value when
                    // ParseReasonPhrase finds one, and otherwise the raw body or the HTTP reason
                    // phrase.
                    return new ResponseResult { Success = false, Message = ParseReasonPhrase(response) };
                }

                return new ResponseResult { Success = true, Message = response.ReasonPhrase };
            }
        }

        /// <summary>
        /// Awaiting variant of PostAccountTransfer with the same URL, headers, empty body and
        /// 200-only success rule. A transport exception surfaces unwrapped rather than inside an
        /// AggregateException.
        /// </summary>
        public async Task<ResponseResult> PostAccountTransferAsync(PostAccountTransferRequest postaccounttransferquery)
        {
            // Validate parameters
            if (postaccounttransferquery == null)
            {
                return null;
            }

            // Build the URL
            string URL = ConcatUrl(Url, "bankAccounts/accountTransfer");

            // Build a query string from the object's properties
            HttpHelper httpHelper = new HttpHelper();
            StringBuilder query = new StringBuilder(URL);
            httpHelper.BuildQueryString(query, postaccounttransferquery);
            URL = query.ToString();

            // Create an instance of HttpClient and add the required headers
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("client_id", ClientId);
                client.DefaultRequestHeaders.Add("client_secret", ClientSecret);

                HttpResponseMessage response = await client.PostAsync(URL, null);

                if (response.StatusCode != HttpStatusCode.OK)
                {
                    return new ResponseResult { Success = false, Message = ParseReasonPhrase(response) };
                }

                return new ResponseResult { Success = true, Message = response.ReasonPhrase };
            }
        }

        #endregion

        #region AR methods

        /// <summary>
        /// Builds a one-day AR postings query by using batchDate as both FromDate and ToDate. It
        /// returns a batch that is empty when no postings come back. Any status other than OK or
        /// BadRequest throws from GetLockboxRecords.
        /// </summary>
        public BankBatch GetBankBatch(string customerId, DateTime batchDate, int bankId)
        {
            // Build the request
            ArPostingsRequest request = new ArPostingsRequest()
            {
                PmcCouponId = customerId,
                FromDate = batchDate.ToString(DATE_FORMAT),
                ToDate = batchDate.ToString(DATE_FORMAT)
            };

            BankBatch batch = new BankBatch(batchDate, bankId);

            // A BadRequest from the API yields an empty list here rather than an exception, so an
            // empty batch does not prove the day had no postings.
            List<LockboxRecord> ar_postings = GetLockboxRecords(request);

            // If there are records, add them to the object
            if (ar_postings != null && ar_postings.Count > 0)
            {
                batch.AddLockboxRecords(ar_postings);
            }

            return batch;
        }

        /// <summary>
        /// Fetches the whole day once through the other overload, then copies across only
        /// transactions whose LockboxCode is in lockboxCodes. lockboxCodes must not be null because
        /// the foreach reads it directly.
        /// </summary>
        public BankBatch GetBankBatch(string customerId, DateTime batchDate, List<string> lockboxCodes, int bankId)
        {
            // Build the request
            BankBatch batch = new BankBatch(batchDate, bankId);
            BankBatch hoa_transactions = GetBankBatch(customerId, batchDate, bankId);
            // For each lockbox code, get transactions
            foreach (string lockboxCode in lockboxCodes)
            {
                // The Any check skips codes with no matches. A code listed twice passes again and
                // hands its matching records to AddLockboxRecords a second time.
                if (hoa_transactions.LockboxTransactions.Any(l => l.LockboxCode == lockboxCode))
                {
                    batch.AddLockboxRecords(hoa_transactions.LockboxTransactions.Where(lb => lb.LockboxCode == lockboxCode));
                }
            }

            return batch;
        }

        /// <summary>
        /// Blocks on GetArPostings and maps each posting to a LockboxRecord. BadRequest, which
        /// GetArPostings also reports for a null request or an empty reply, becomes an empty list.
        /// Any other non-OK status throws with the reason phrase.
        /// </summary>
        public List<LockboxRecord> GetLockboxRecords(ArPostingsRequest request)
        {
            // Get AR transactions
            ArPostingsResponse arpostingresponse = GetArPostings(request).Result;

            // Parse response
            if (arpostingresponse.StatusCode != HttpStatusCode.OK)
            {
                // For example, a 401 from missing credentials or a 500 from a failed parse is
                // thrown, while a 400 is swallowed into an empty list.
                if (arpostingresponse.StatusCode == HttpStatusCode.BadRequest)
                {
                    return new List<LockboxRecord>();
                }

                throw new Exception(arpostingresponse.ReasonPhrase);
            }

            // Add postings to list
            List<LockboxRecord> lockboxrecords = new List<LockboxRecord>();
            // Only Amount, DateReceived, Serial, CustomerAccountNumber and HoaCouponId come from
            // the posting. Every other field starts at a fixed blank value, and Source is set to 1
            // for every record.
            foreach (ArPosting posting in arpostingresponse.ArPostings)
            {
                // Map the posting to a new LockboxRecord instance
                LockboxRecord record = new LockboxRecord
                {
                    ARTransactionId = 0,
                    BankAccountNumber = 0,
                    BankBatchId = 0,
                    BankDataSource = "",
                    BankDataType = 0,
                    BatchId = 0,
                    Description = "",
                    DoNotProcess = false,
                    ErrorMessage = "",
                    ExtraData = "",
                    ItemAmount = posting.Amount,
                    Matched = false,
                    MatchType = "",
                    Posted = false,
                    PostingCodeId = 0,
                    PostingDate = posting.DateReceived,
                    RecordId = 0,
                    RefNumber = posting.Serial,
                    UnitAccountId = 0,
                    UnitAccountNumber = posting.CustomerAccountNumber,
                    LockboxCode = posting.HoaCouponId,
                    Source = 1
                };

                // Use the sequence as the key when it is numeric
                long sequence;
                // Trace: Sequence "1042" sets BankPrimaryKey, ExternalId and ParentId all to 1042.
                // Sequence "A17" or an empty string leaves those three as the LockboxRecord
                // initializer set them.
                if (long.TryParse(posting.Sequence, out sequence))
                {
                    record.BankPrimaryKey = sequence;
                    record.ExternalId = sequence;
                    record.ParentId = sequence;
                }

                lockboxrecords.Add(record);
            }

            return lockboxrecords;
        }

        /// <summary>
        /// Never throws for an HTTP or parse failure. Null request and empty reply become 400,
        /// missing credentials 401, and exceptions from posting or parsing 500. The body contains
        /// no await, so the returned task is already finished, which is why callers can use
        /// .Result.
        /// </summary>
        public async Task<ArPostingsResponse> GetArPostings(ArPostingsRequest request)
        {
            ArPostingsResponse arresponse = new ArPostingsResponse();

            // Perform some basic validation
            if (request == null)
            {
                arresponse.StatusCode = HttpStatusCode.BadRequest;
                arresponse.ReasonPhrase = "Request cannot be null.";
                return arresponse;
            }

            if (string.IsNullOrEmpty(ClientId) || string.IsNullOrEmpty(ClientSecret))
            {
                arresponse.StatusCode = HttpStatusCode.Unauthorized;
                arresponse.ReasonPhrase = "ClientId or Client Secret is missing.";
                return arresponse;
            }

            // Build the URL
            string URL = ConcatUrl(Url, "ar-postings");

            // Make the request
            HttpHelper httpHelper = new HttpHelper();
            // Placeholder so the variable is assigned before the try. It is replaced by the real
            // reply whenever Post returns.
            HttpResponseMessage response = new HttpResponseMessage();
            try
            {
                response = httpHelper.Post(URL, ClientId, ClientSecret, request);
            }
            catch (Exception e)
            {
                arresponse.StatusCode = HttpStatusCode.InternalServerError;
                arresponse.ReasonPhrase = e.Message;
                return arresponse;
            }
            
            if (response == null || response.Content == null)
            {
                arresponse.StatusCode = HttpStatusCode.BadRequest;
                arresponse.ReasonPhrase = "No response.";
                return arresponse;
            }

            // Build the response
            if (HttpStatusCode.OK == response.StatusCode)
            {
                // Deserialize the object
                try
                {
                    // On success the whole response object is replaced by the deserialized body.
                    // If deserialization throws, the assignment never happens and the original
                    // object receives the 500 below.
                    arresponse = httpHelper.DeserializeJson<ArPostingsResponse>(response.Content);
                }
                catch (Exception e)
                {
                    arresponse.StatusCode = HttpStatusCode.InternalServerError;
                    arresponse.ReasonPhrase = e.Message;
                    return arresponse;
                }
            }

            // Runs for every status that reaches it, so the HTTP status and reason always
            // overwrite any status fields the body may have contained.
            arresponse.StatusCode = response.StatusCode;
            arresponse.ReasonPhrase = response.ReasonPhrase;

            return arresponse;
        }
        #endregion

        #region Positive Pay methods
        
        /// <summary>
        /// Only the first entry of hoaIds is sent; later entries are not read. The method returns
        /// nothing on success and throws with the API's message when the upload is not accepted.
        /// </summary>
        public void PostPositivePayFile(string customerId, string[] hoaIds, byte[] positivePayFile)
        {
            // Validate hoaIds
            if (hoaIds == null || hoaIds.Count() == 0)
            {
                throw new ArgumentException("At least one lockbox code must be provided.");
            }

            // Build the request object
            PostPositivePayRequest request = new PostPositivePayRequest()
            {
                PmcCouponId = customerId,
                HoaCouponId = hoaIds[0]
            };

            // Post
            ResponseResult result = PostPositivePay(request, positivePayFile);
            // Success comes from PostPositivePay, which accepts only 201 Created, so a 200 reply
            // also lands in this throw.
            if (!result.Success)
            {
                throw new Exception(result.Message);
            }
        }

        public ResponseResult PostPositivePay(string customerId, string hoaId, byte[] positivePayFile)
        {
            // Build the request object
            PostPositivePayRequest request = new PostPositivePayRequest()
            {
                PmcCouponId = customerId,
                HoaCouponId = hoaId
            };

            // Post
            return PostPositivePay(request, positivePayFile);
        }

        /// <summary>
        /// Uploads the file as multipart form data with the request properties in the query string.
        /// It returns null for a null request. Success is true only when the API answers 201
        /// Created.
        /// </summary>
        public ResponseResult PostPositivePay(ApiRequest request, byte[] positivePayFile)
        {
            // Validate parameters
            if (request == null)
            {
                return null;
            }

            // Build the URL
            string URL = ConcatUrl(Url, "positivepay");

            // Build a query string from the object's properties
            HttpHelper httpHelper = new HttpHelper();
            StringBuilder query = new StringBuilder(URL);
            httpHelper.BuildQueryString(query, request);
            URL = query.ToString();
              
            // Create an instance of HttpClient and add the required headers
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("client_id", ClientId);
                client.DefaultRequestHeaders.Add("client_secret", ClientSecret);

                // Put the positive pay file into a multipart/form-data message
                using (MultipartFormDataContent formData = new MultipartFormDataContent("Upload----" + DateTime.Now.ToString()))
                {
                    // Wraps the byte array in a stream without copying it. The second argument is
                    // the form field name the file is sent under.
                    formData.Add(new StreamContent(new System.IO.MemoryStream(positivePayFile)), "positive_pay_file.csv");

                    // Send the file
                    HttpResponseMessage response = client.PostAsync(URL, formData).Result;                   

                    // Create a response message for return
                    ResponseResult resultResponse = new ResponseResult
                    {
                        Success = response.StatusCode == HttpStatusCode.Created,
                        Message = ParseReasonPhrase(response)
                    };

                    // The message is taken from the body through ParseReasonPhrase whether or not
                    // the upload succeeded.
                    return resultResponse;
                }
            }
        }
        
        #endregion

        #region Image methods

        /// <summary>
        /// transactionId may be any object; its ToString value is sent. The method blocks on
        /// GetCheckImageAr, throws with the reason phrase on any non-OK status, and converts both
        /// sides of the first returned image to bitmaps.
        /// </summary>
        public CheckImage GetArCheckImage(string customerId, string hoaId, string bankAccountNumber, DateTime postingDate, object transactionId)
        {
            // Validate parameters
            if (transactionId == null)
            {
                throw new ArgumentNullException();
            }

            // Build the request object
            ArCheckImageRequest request = new ArCheckImageRequest
            {
                PmcCouponId = customerId,
                HoaCouponId = hoaId,
                BankAccountNumber = bankAccountNumber,
                PostingDate = postingDate.ToString(DATE_FORMAT),
                TransactionId = transactionId.ToString()
            };

            // Fetch the response
            CheckImageResponse arCheckImageResponse = GetCheckImageAr(request).Result;

            // Parse the response
            if (arCheckImageResponse.StatusCode != HttpStatusCode.OK)
            {
                throw new Exception(arCheckImageResponse.ReasonPhrase);
            }

            // Only CheckImage[0] is used when several images come back. If none came back,
            // indexing it throws.
            CheckImage image = new CheckImage
            {
                FrontOfCheck = CheckImage.ConvertToBitmap(arCheckImageResponse.CheckImage[0].FrontImage),
                BackOfCheck = CheckImage.ConvertToBitmap(arCheckImageResponse.CheckImage[0].BackImage)
            };

            return image;
        }

        /// <summary>
        /// Any exception from GetApCheckImage gives false: a missing image, but also bad arguments,
        /// missing credentials or a failed conversion. False therefore means the image could not be
        /// fetched, not strictly that none exists.
        /// </summary>
        public bool HasApCheckImage(string customerId, string hoaId, string bankAccountNumber, DateTime postingDate, string checkNumber)
        {
            // Try to get the check image
            try
            {
                GetApCheckImage(customerId, hoaId, bankAccountNumber, postingDate, checkNumber);
            }
            catch
            {
                return false;
            }

            // Image found
            return true;
        }

        /// <summary>
        /// All four strings must be non-empty and postingDate must not be DateTime.MinValue;
        /// otherwise it throws ArgumentException before any request is made. A non-OK reply throws
        /// with the API's message.
        /// </summary>
        public CheckImage GetApCheckImage(string customerId, string hoaId, string bankAccountNumber, DateTime postingDate, string checkNumber)
        {
            // Validate parameters
            if (string.IsNullOrEmpty(customerId) || string.IsNullOrEmpty(hoaId) || string.IsNullOrEmpty(bankAccountNumber) || string.IsNullOrEmpty(checkNumber) || postingDate == DateTime.MinValue)
            {
                throw new ArgumentException();
            }

            // Build the request object
            ApCheckImageRequest request = new ApCheckImageRequest
            {
                PmcCouponId = customerId,
                HoaCouponId = hoaId,
                BankAccountNumber = bankAccountNumber,
                PostingDate = postingDate.ToString(DATE_FORMAT),
                CheckNumber = checkNumber
            };

            // Fetch the response
            ApCheckImageResponse apCheckImageResponse = GetCheckImageAp(request).Result;

            // Parse the response
            if (apCheckImageResponse.StatusCode != HttpStatusCode.OK)
            {
                throw new Exception(apCheckImageResponse.ReasonPhrase);
            }

            CheckImage image = new CheckImage
            {
                FrontOfCheck = CheckImage.ConvertToBitmap(apCheckImageResponse.CheckImage.FrontImage),
                BackOfCheck = CheckImage.ConvertToBitmap(apCheckImageResponse.CheckImage.BackImage)
            };

            return image;
        }

        /// <summary>
        /// Same failure mapping as GetArPostings, so null request gives 400, missing credentials
        /// 401, and a post or parse exception 500. Unlike the AR image call, only the check payload
        /// is deserialized into CheckImage, and the reason phrase is taken from the body through
        /// ParseReasonPhrase.
        /// </summary>
        public async Task<ApCheckImageResponse> GetCheckImageAp(ApCheckImageRequest request)
        {
            ApCheckImageResponse checkImageResponse = new ApCheckImageResponse();
            // Perform some basic validation
            if (request == null)
            {
                checkImageResponse.StatusCode = HttpStatusCode.BadRequest;
                checkImageResponse.ReasonPhrase = "Request cannot be null.";
                return checkImageResponse;
            }
            if (string.IsNullOrEmpty(ClientId) || string.IsNullOrEmpty(ClientSecret))
            {
                checkImageResponse.StatusCode = HttpStatusCode.Unauthorized;
                checkImageResponse.ReasonPhrase = "ClientId or Client Secret is missing.";
                return checkImageResponse;
            }

            // Build the URL
            string URL = ConcatUrl(Url, "image/check/ap");

            // Make the request
            HttpHelper httpHelper = new HttpHelper();
            HttpResponseMessage response = new HttpResponseMessage();
            try
            {
                response = httpHelper.Post(URL, ClientId, ClientSecret, request);
            }
            catch (Exception e)
            {
                checkImageResponse.StatusCode = HttpStatusCode.InternalServerError;
                checkImageResponse.ReasonPhrase = e.Message;
                return checkImageResponse;
            }
            
            if (response == null || response.Content == null)
            {
                checkImageResponse.StatusCode = HttpStatusCode.BadRequest;
                checkImageResponse.ReasonPhrase = "No response.";
                return checkImageResponse;
            }
            // Build the response
            if (HttpStatusCode.OK == response.StatusCode)
            {
                // Deserialize the object
                try
                {
                    string json = await response.Content.ReadAsStringAsync();
                    // Deserializes from the content object directly, not from the string read just
                    // above.
                    checkImageResponse.CheckImage = httpHelper.DeserializeJson<Check>(response.Content);
                }
                catch (Exception e)
                {
                    checkImageResponse.StatusCode = HttpStatusCode.InternalServerError;
                    checkImageResponse.ReasonPhrase = e.Message;
                    return checkImageResponse;
                }
            }
            // These two lines also run after a successful parse. ParseReasonPhrase reads the body
            // again and returns the reply's reason phrase when no message key is found.
            checkImageResponse.StatusCode = response.StatusCode;
            checkImageResponse.ReasonPhrase = ParseReasonPhrase(response);

            return checkImageResponse;
        }

        /// <summary>
        /// Returns the deserialized body as the response object itself, with the HTTP status and
        /// reason copied on afterward. Failure mapping matches GetArPostings: 400, 401 or 500 as
        /// appropriate.
        /// </summary>
        public async Task<CheckImageResponse> GetCheckImageAr(ArCheckImageRequest request)
        {
            CheckImageResponse checkImageResponse = new CheckImageResponse();

            // Perform some basic validation
            if (request == null)
            {
                checkImageResponse.StatusCode = HttpStatusCode.BadRequest;
                checkImageResponse.ReasonPhrase = "Request cannot be null.";
                return checkImageResponse;
            }

            if (string.IsNullOrEmpty(ClientId) || string.IsNullOrEmpty(ClientSecret))
            {
                checkImageResponse.StatusCode = HttpStatusCode.Unauthorized;
                checkImageResponse.ReasonPhrase = "ClientId or Client Secret is missing.";
                return checkImageResponse;
            }

            // Build the URL
            string URL = ConcatUrl(Url, "image/check/ar");

            // Make the request
            HttpHelper httpHelper = new HttpHelper();
            HttpResponseMessage response = new HttpResponseMessage();
            try
            {
                response = httpHelper.Post(URL, ClientId, ClientSecret, request);
            }
            catch (Exception e)
            {
                checkImageResponse.StatusCode = HttpStatusCode.InternalServerError;
                checkImageResponse.ReasonPhrase = e.Message;
                return checkImageResponse;
            }

            if (response == null || response.Content == null)
            {
                checkImageResponse.StatusCode = HttpStatusCode.BadRequest;
                checkImageResponse.ReasonPhrase = "No response.";
                return checkImageResponse;
            }

            // Build the response
            if (HttpStatusCode.OK == response.StatusCode)
            {
                // Deserialize the object
                try
                {
                    // Replaces the empty response with the parsed one. A parse exception leaves
                    // the original object in place to receive the 500.
                    checkImageResponse = httpHelper.DeserializeJson<CheckImageResponse>(response.Content);
                }
                catch (Exception e)
                {
                    checkImageResponse.StatusCode = HttpStatusCode.InternalServerError;
                    checkImageResponse.ReasonPhrase = e.Message;
                    return checkImageResponse;
                }
            }

            checkImageResponse.StatusCode = response.StatusCode;
            checkImageResponse.ReasonPhrase = response.ReasonPhrase;

            return checkImageResponse;
        }

        #endregion

        #region Document methods

        /// <summary>
        /// Looks up deposit and time/CD statements dated exactly statementDate and downloads the
        /// first one. It returns null when the lookup finds nothing, including when the lookup was
        /// answered with BadRequest.
        /// </summary>
        public byte[] GetBankStatement(string customerId, string associationId, DateTime statementDate, string bankAccountNumber)
        {
            // Retrieve statements
            List<DocumentMetadata> statements = GetDocuments(customerId, associationId, bankAccountNumber, statementDate, statementDate, DocumentTypes.DepositStatements, DocumentTypes.TimeCdDocuments);

            // Get the first (only) statement
            if (statements.Count > 0)
            {
                // When several statements match the date, the first in the API's order is the one
                // downloaded.
                string documentId = statements.Select(d => d.DocumentId).FirstOrDefault();

                // Get the document
                return GetDocument(customerId, associationId, bankAccountNumber, documentId);
            }

            return null;
        }

        /// <summary>
        /// Returns each distinct date among deposit and time/CD statements between startDate and
        /// endDate, in the order they first appear. The list is empty when nothing matches or the
        /// lookup returned BadRequest.
        /// </summary>
        public List<DateTime> GetBankStatementDates(string customerId, string associationId, string bankAccountNumber, DateTime startDate, DateTime endDate)
        {
            // Retrieve statements
            List<DateTime> statementDates = new List<DateTime>();
            var statements = GetDocuments(customerId, associationId, bankAccountNumber, startDate, endDate, DocumentTypes.DepositStatements, DocumentTypes.TimeCdDocuments);

            // Collect the distinct statement dates
            if (statements.Count > 0)
            {
                // Distinct compares full DateTime values, so two statements on the same day with
                // different time parts give two entries.
                statementDates.AddRange(statements.Select(d => d.Date).Distinct());
            }

            return statementDates;
        }

        #endregion

        #region Single document methods

        /// <summary>
        /// documentId may be any object whose text parses as a long. For example, "5531" becomes
        /// 5531 and "55x" throws ArgumentException. The method returns the raw document bytes or
        /// throws with the reason phrase on a non-OK reply.
        /// </summary>
        public byte[] GetDocument(string customerId, string associationId, string bankAccountNumber, object documentId)
        {
            // Validate parameters
            if (documentId == null || string.IsNullOrEmpty(customerId) || string.IsNullOrEmpty(associationId) || string.IsNullOrEmpty(bankAccountNumber))
            {
                throw new ArgumentNullException();
            }

            long docId = 0;
            // This runs after the null check above, so ToString is only called on a non-null
            // value.
            if (!long.TryParse(documentId.ToString(), out docId))
            {
                throw new ArgumentException("Document ID must be numberic (long).");
            }

            // Build the request object
            DocumentApiRequest request = new DocumentApiRequest
            {
                PmcCouponId = customerId,
                HoaCouponId = associationId,
                DocumentId = docId,
                BankAccountNumber = bankAccountNumber
            };

            // Get the response
            DocumentApiResponse apiResponse = GetDocumentResponse(request).Result;

            // Parse the response
            if (apiResponse.StatusCode != HttpStatusCode.OK)
            {
                throw new Exception(apiResponse.ReasonPhrase);
            }

            // Return the response
            return apiResponse.Document;
        }

        /// <summary>
        /// Fetches one document's bytes. Failure mapping matches the other request methods: null
        /// request 400, missing credentials 401, post or read exception 500, empty reply 400.
        /// </summary>
        private async Task<DocumentApiResponse> GetDocumentResponse(DocumentApiRequest docRequest)
        {
            DocumentApiResponse docResponse = new DocumentApiResponse();
            // Perform some basic validation
            if (docRequest == null)
            {
                docResponse.StatusCode = HttpStatusCode.BadRequest;
                docResponse.ReasonPhrase = "Request cannot be null";
                return docResponse;
            }

            if (string.IsNullOrEmpty(ClientId) || string.IsNullOrEmpty(ClientSecret))
            {
                docResponse.StatusCode = HttpStatusCode.Unauthorized;
                docResponse.ReasonPhrase = "ClientId or Client Secret is missing.";
                return docResponse;
            }

            // Build the URL
            string URL = ConcatUrl(Url, "documents");
            // The id becomes a path segment. For example, DocumentId 5531 posts to the documents
            // path followed by "/5531", with the request object still sent as the body.
            URL = ConcatUrl(URL, docRequest.DocumentId.ToString());

            // Make the request
            HttpHelper httpHelper = new HttpHelper();
            HttpResponseMessage response = new HttpResponseMessage();
            try 
            {
                response = httpHelper.Post(URL, ClientId, ClientSecret, docRequest);
            }
            catch (Exception e)
            {
                docResponse.StatusCode = HttpStatusCode.InternalServerError;
                docResponse.ReasonPhrase = e.Message;
                return docResponse;
            }
             
            if (response == null || response.Content == null)
            {
                docResponse.StatusCode = HttpStatusCode.BadRequest;
                docResponse.ReasonPhrase = "No response.";
                return docResponse;
            }

            // Build the response
            if (HttpStatusCode.OK == response.StatusCode)
            {
                // Read the document bytes
                try
                {
                    // Keeps the body as raw bytes with no JSON parsing, so whatever format the API
                    // returns is handed back unchanged.
                    docResponse.Document = await response.Content.ReadAsByteArrayAsync();
                }
                catch(Exception e)
                {
                    docResponse.StatusCode = HttpStatusCode.InternalServerError;
                    docResponse.ReasonPhrase = e.Message;
                    return docResponse;
                }
            }

            docResponse.StatusCode = response.StatusCode;
            docResponse.ReasonPhrase = response.ReasonPhrase;

            return docResponse;
        }

        #endregion

        #region Document list methods

        /// <summary>
        /// Lists document metadata for the date range and the document types given. A BadRequest
        /// reply becomes an empty list; any other non-OK status throws with the reason phrase.
        /// </summary>
        public List<DocumentMetadata> GetDocuments(string customerId, string associationId, string bankAccountNumber, DateTime startDate, DateTime endDate, params DocumentTypes[] documentType)
        {
            // Validate parameters
            if (string.IsNullOrEmpty(customerId) || string.IsNullOrEmpty(associationId) || string.IsNullOrEmpty(bankAccountNumber))
            {
                throw new ArgumentNullException();
            }

            // Build the request object
            DocumentMetadataApiRequest request = new DocumentMetadataApiRequest
            {
                PmcCouponId = customerId,
                HoaCouponId = associationId,
                FromDate = startDate.ToString(DATE_FORMAT),
                ToDate = endDate.ToString(DATE_FORMAT),
                BankAccountNumber = bankAccountNumber,
            };

            // Set the document types
            request.SetDocumentTypes(documentType);

            // Get the response
            DocumentMetadataApiResponse apiResponse = GetDocumentListResponse(request).Result;

            // Parse the response
            if (apiResponse.StatusCode != HttpStatusCode.OK)
            {
                // The API's 400 covers cases such as no documents in range, and this method also
                // receives 400 when the reply was empty. Both become an empty list.
                if (apiResponse.StatusCode == HttpStatusCode.BadRequest)
                {
                    return new List<DocumentMetadata>();
                }
                
                throw new Exception(apiResponse.ReasonPhrase);
            }

            // Return the response
            return apiResponse.Documents;
        }

        /// <summary>
        /// Posts the list query and returns the parsed metadata. On 200 the HTTP status is copied
        /// onto the parsed object; on any other status the reason comes from the body. Failure
        /// mapping is otherwise the same as GetDocumentResponse.
        /// </summary>
        private async Task<DocumentMetadataApiResponse> GetDocumentListResponse(DocumentMetadataApiRequest docRequest)
        {
            DocumentMetadataApiResponse docResponse = new DocumentMetadataApiResponse();
            // Perform some basic validation
            if (docRequest == null)
            {
                docResponse.StatusCode = HttpStatusCode.BadRequest;
                docResponse.ReasonPhrase = "Request cannot be null";
                return docResponse;
            }

            if (string.IsNullOrEmpty(ClientId) || string.IsNullOrEmpty(ClientSecret))
            {
                docResponse.StatusCode = HttpStatusCode.Unauthorized;
                docResponse.ReasonPhrase = "ClientId or Client Secret is missing.";
                return docResponse;
            }

            // Build the URL
            string URL = ConcatUrl(Url, "documents/list");

            // Make the request
            HttpHelper httpHelper = new HttpHelper();
            HttpResponseMessage response = new HttpResponseMessage();
            try
            {
                response = httpHelper.Post(URL, ClientId, ClientSecret, docRequest);
            }
            catch (Exception e)
            {
                docResponse.StatusCode = HttpStatusCode.InternalServerError;
                docResponse.ReasonPhrase = e.Message;
                return docResponse;
            }
            
            if (response == null || response.Content == null)
            {
                docResponse.StatusCode = HttpStatusCode.BadRequest;
                docResponse.ReasonPhrase = "No response.";
                return docResponse;
            }

            // Build the response
            if (HttpStatusCode.OK == response.StatusCode)
            {
                // Deserialize the object
                try
                {
                    // The parsed body replaces the response object, so StatusCode and ReasonPhrase
                    // must be set again afterward or they would hold whatever the body carried.
                    docResponse = httpHelper.DeserializeJson<DocumentMetadataApiResponse>(response.Content);
                    docResponse.StatusCode = response.StatusCode;
                    docResponse.ReasonPhrase = response.ReasonPhrase;
                }
                catch(Exception e)
                {
                    docResponse.StatusCode = HttpStatusCode.InternalServerError;
                    docResponse.ReasonPhrase = e.Message;
                    return docResponse;
                }
            }
            else
            {
                // 400s will contain an error reason, 200s will not
                docResponse.StatusCode = response.StatusCode;
                docResponse.ReasonPhrase = ParseReasonPhrase(response);
            }

            return docResponse;
        }

        #endregion

        #region Stop payment methods

        /// <summary>
        /// Validates and places a stop on one check. It returns nothing on success. Every failure,
        /// including argument checks and a non-success reply, is rethrown as one general exception
        /// with the original as InnerException.
        /// </summary>
        public void StopPayment(string customerId, string associationId, string accountType, double amount, string bankAccountNumber, DateTime checkDate, string checkNumber, string payeeName)
        {
            // Build the request object
            StopCheckRequest request = new StopCheckRequest
            {
                Check = new StopCheck
                {
                    AccountType = accountType,
                    Amount = amount,
                    BankAccountNumber = bankAccountNumber,
                    CheckDate = checkDate,
                    CheckNumber = checkNumber,
                    PayeeName = payeeName,
                    PmcCouponId = customerId,
                    HoaCouponId = associationId
                }
            };

            // A null result from PostStopPayment also ends up here, as the exception raised when
            // its Success is read, and is wrapped like any other failure.
            try
            {
                ResponseResult response = PostStopPayment(request);

                if (!response.Success)
                {
                    throw new Exception(response.Message);
                }
            }
            catch (Exception e)
            {
                throw new Exception("An error occurred while posting the stop payment. A stop has not been placed on this check.", e);
            }
        }

        /// <summary>
        /// Checks run in a fixed order before anything is sent: credentials, then a present Check,
        /// then the required fields, then the account type, then the amount. The first failing
        /// check throws. It returns null for a null request or an empty reply, and otherwise
        /// Success is true only for 200.
        /// </summary>
        private ResponseResult PostStopPayment(StopCheckRequest request)
        {
            // Validate parameters
            if (request == null)
            {
                return null;
            }
            if (string.IsNullOrEmpty(ClientId) || string.IsNullOrEmpty(ClientSecret))
            {
                throw new InvalidCredentialException("Client ID or Client Secret is missing.");
            }

            if (request.Check == null)
            {
                throw new ArgumentNullException("Check is a required property for a stop check request.");
            }

            if (string.IsNullOrEmpty(request.Check.BankAccountNumber) || string.IsNullOrEmpty(request.Check.CheckNumber) || string.IsNullOrEmpty(request.Check.PayeeName) || string.IsNullOrEmpty(request.Check.PmcCouponId) || string.IsNullOrEmpty(request.Check.HoaCouponId) || request.Check.CheckDate == DateTime.MinValue)
            {
                throw new ArgumentException($"One of the check parameters is missing.");
            }

            // The comparison is exact and case-sensitive, so "dd" or " DD" is rejected.
            if (request.Check.AccountType != "DD" && request.Check.AccountType != "SV")
            {
                throw new ArgumentException($"Account type ({request.Check.AccountType}) is invalid. 'DD' and 'SV' are the only valid account types.");
            }

            // Zero and negative amounts are rejected. The amount is a double, so it is sent as
            // given with no rounding here.
            if (request.Check.Amount <= 0.0)
            {
                throw new ArgumentException("Check must be greater than zero.");
            }

            if (request.Check.PayeeName.Length < 1)
            {
                throw new ArgumentException($"Payee name must contain at least one character.");
            }

            // Build the URL
            string URL = ConcatUrl(Url, "bankAccounts/addStopByCheckNumber");

            // Make the request
            HttpHelper httpHelper = new HttpHelper();

            // Only the inner Check object is posted, not the wrapping StopCheckRequest.
            HttpResponseMessage response = httpHelper.Post(URL, ClientId, ClientSecret, request.Check);
           
            if (response == null || response.Content == null)
            {
                return null;
            }

            // Build the response
            if (response.StatusCode != HttpStatusCode.OK)
            {
                return new ResponseResult { Success = false, Message = ParseReasonPhrase(response) };
            }

            return new ResponseResult { Success = true, Message = response.ReasonPhrase };
        }
        #endregion


        #region helper methods
        /// <summary>
        /// Synchronous balance lookup used by GetBalance. It returns null for a null query or an
        /// empty reply. On a parse failure the status stays OK and BalanceAll stays unset, with the
        /// exception text appended to ReasonPhrase.
        /// </summary>
        private BalanceAllGetResponse GetBalanceAll(GetBalanceAllRequest getbalanceallquery)
        {
            // Validate parameters
            if (getbalanceallquery == null)
            {
                return null;
            }

            // Build the URL
            string URL = ConcatUrl(Url, "balance/all");

            // Make the request
            HttpHelper httpHelper = new HttpHelper();
            HttpResponseMessage response = httpHelper.Post(URL, ClientId, ClientSecret, getbalanceallquery);

            if (response == null || response.Content == null)
            {
                return null;
            }

            // Build the response
            BalanceAllGetResponse balanceallResponse = new BalanceAllGetResponse
            {
                StatusCode = response.StatusCode,
                ReasonPhrase = response.ReasonPhrase
            };

            if (HttpStatusCode.OK == response.StatusCode)
            {
                // Deserialize the object
                try
                {
                    balanceallResponse.BalanceAll = httpHelper.DeserializeJson<BalanceAll>(response.Content);
                }
                catch (Exception e)
                {
                    // The exception text follows the reason phrase with no separator, and the OK
                    // status is left unchanged.
                    balanceallResponse.ReasonPhrase += e.ToString();
                }
            }

            return balanceallResponse;
        }
        /// <summary>
        /// Awaiting form of GetBalanceAll with the same null returns and the same parse-failure
        /// handling.
        /// </summary>
        private async Task<BalanceAllGetResponse> GetBalanceAllAsync(GetBalanceAllRequest getbalanceallquery)
        {
            // Validate parameters
            if (getbalanceallquery == null)
            {
                return null;
            }

            // Build the URL
            string URL = ConcatUrl(Url, "balance/all");

            // Make the request
            HttpHelper httpHelper = new HttpHelper();
            HttpResponseMessage response = await httpHelper.PostAsync(URL, ClientId, ClientSecret, getbalanceallquery);

            if (response == null || response.Content == null)
            {
                return null;
            }

            // Build the response
            BalanceAllGetResponse balanceallResponse = new BalanceAllGetResponse
            {
                StatusCode = response.StatusCode,
                ReasonPhrase = response.ReasonPhrase
            };

            if (HttpStatusCode.OK == response.StatusCode)
            {
                // Deserialize the object
                try
                {
                    balanceallResponse.BalanceAll = httpHelper.DeserializeJson<BalanceAll>(response.Content);
                }
                catch (Exception e)
                {
                    balanceallResponse.ReasonPhrase += e.ToString();
                }
            }

            return balanceallResponse;
        }

        /// <summary>
        /// Pulls a readable error out of a reply body. It blocks while reading the content, looks
        /// for a key containing "message", then one containing "errordescription", and falls back
        /// to the HTTP reason phrase.
        /// </summary>
        private string ParseReasonPhrase(HttpResponseMessage response)
        {
            if (response == null)
            {
                return $"Error message could not be parsed from the response.";
            }

            if (response.Content == null)
            {
                return response.ReasonPhrase;
            }

            // Parse the response content as a dictionary and looks for a key that contains the value 'message'
            var responseString = response.Content.ReadAsStringAsync().Result;
            // If the body is not a flat JSON object of string-convertible values, deserialization
            // throws and the raw body text is returned. An empty body deserializes to null, so the
            // Any call below throws and the empty text is returned.
            try
            {
                // Trace: {"errorCode":"E1","errorMessage":"Bad date"} lowercases "errorMessage" to
                // "errormessage", which contains "message", so "Bad date" is returned.
                Dictionary<string, string> responseContent = JsonConvert.DeserializeObject<Dictionary<string, string>>(responseString);

                // Key matching is case-insensitive. When several keys match, the first one in
                // dictionary enumeration order wins. "message" keys always take priority over
                // "errordescription" keys.
                if (responseContent.Any(k => k.Key.ToLower().Contains("message")))
                {
                    KeyValuePair<string, string> element = responseContent.FirstOrDefault(k => k.Key.ToLower().Contains("message"));
                    return element.Value;
                }
                else if (responseContent.Any(k => k.Key.ToLower().Contains("errordescription")))
                {
                    KeyValuePair<string, string> element = responseContent.FirstOrDefault(k => k.Key.ToLower().Contains("errordescription"));
                    return element.Value;
                }
            }
            catch
            {
                // Returns the body exactly as received, which may be HTML, plain text or an empty
                // string.
                return responseString;
            }

            // Reached when the body parsed but had neither kind of key, for example {"code":"42"}.
            return response.ReasonPhrase;
        }

        /// <summary>
        /// Joins two URL parts with exactly one slash. A blank url comes back unchanged, and a
        /// blank param returns the url without trimming.
        /// </summary>
        private string ConcatUrl(string url, string param)
        {
            if (string.IsNullOrWhiteSpace(url))
            {
                return url;
            }

            if (string.IsNullOrWhiteSpace(param) || param.Length == 0)
            {
                return url;
            }

            // Trace: "base/v1/" and "/documents" trim to "base/v1" and "documents", giving
            // "base/v1/documents". Repeated slashes at either joint are all removed.
            url = url.TrimEnd('/');
            param = param.TrimStart('/');

            return $"{url}/{param}";
        }
        #endregion
    }
}
