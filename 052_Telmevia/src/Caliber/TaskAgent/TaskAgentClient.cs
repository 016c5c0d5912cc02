/*
 * Wraps a set of HTTP endpoints under one base address: file templates, lockbox imports and
 * settings, scheduled jobs, job history, third-party credentials, bank services and a token. Every
 * request sends the stored token as a bearer Authorization header. Each async method appends its
 * path to Url and creates its own HttpClient for that single request. It then turns the status
 * code into a deserialized result, an exception, or in a few methods a fallback value. The lockbox
 * validation and upload calls send a multipart body holding the request serialized as JSON plus
 * the whole local file read into memory. Synchronous variants run their async counterpart on the
 * thread pool and block until it finishes.
 */
using Caliber.TaskAgent.Models;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Security.Authentication;
using System.Text;
using System.Threading.Tasks;

namespace Caliber.TaskAgent
{
    public class TaskAgentClient
    {
        /// <summary>
        /// Base address to which each endpoint path, always starting with a slash, is appended as
        /// plain text.
        /// </summary>
        public string Url { get; set; }

        /// <summary>
        /// Bearer token placed in the Authorization header of every request; the empty initial
        /// value is replaced by whatever the constructor receives.
        /// </summary>
        private string _token = string.Empty;

        /// <summary>
        /// Stores both values as given; no request is made until a method is called.
        /// </summary>
        public TaskAgentClient(string url, string token)
        {
            Url = url;
            _token = token;
        }

        /// <summary>
        /// Gets a file template configuration
        /// </summary>
        /// <param name="id">The of the template that was selected on the scheduled job configuration</param>
        /// <returns></returns>
        public async Task<FileTemplate> GetFileTemplateAsync(int id)
        {
            // With id 12 the path appended to Url is /ImportFile/templates/12.
            string endpointUrl = $"{Url}/ImportFile/templates/{id}";
            // Placeholder result that is replaced on success and never returned otherwise, because
            // every non-success status throws below.
            var entity = new FileTemplate();
            using (HttpClient client = new HttpClient())
            {
                // Each HttpClient here serves one request, so the header is set on its defaults
                // for that request alone.
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " + _token);
                HttpResponseMessage response = await client.GetAsync(endpointUrl);
                if (response.IsSuccessStatusCode)
                {
                    entity = HttpHelper.DeserializeJson<FileTemplate>(response.Content);
                }
                else
                {
                    // Any non-2xx status, 401 included, becomes an HttpRequestException whose
                    // message is the status name and reason phrase, for example NotFound - Not
                    // Found.
                    throw new HttpRequestException($"{response.StatusCode} - {response.ReasonPhrase}");
                }
            }
            return entity;
        }

        /// <summary>
        /// Gets the list of file templates in the database
        /// </summary>
        /// <returns></returns>
        public async Task<IEnumerable<FileTemplate>> GetFileTemplatesAsync()
        {
            string endpointUrl = Url + $"/ImportFile/templates/list";
            var entity = new List<FileTemplate>();
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " + _token);
                HttpResponseMessage response = await client.GetAsync(endpointUrl);
                if (response.IsSuccessStatusCode)
                {
                    // The success body is read as a JSON array of templates; failures throw just
                    // as for the single template.
                    entity = HttpHelper.DeserializeJson<List<FileTemplate>>(response.Content);
                }
                else
                {
                    throw new HttpRequestException($"{response.StatusCode} - {response.ReasonPhrase}");
                }
            }
            return entity;
        }

        /// <summary>
        /// Gets the list of lockbox transactions that have fields that failed validation or do not pass business rules.
        /// </summary>
        /// <param name="lockboxImportRequest"></param>
        /// <param name="filename"></param>
        /// <returns></returns>
        /// <exception cref="HttpRequestException"></exception>
        /// <exception cref="AuthenticationException"></exception>
        public async Task<IDictionary<long,string>> GetMalformedLockboxTransactions(LockboxImportRequest lockboxImportRequest, string filename)
        {
            // For ScheduledJobId 7 and FileTemplateId 3 the query is
            // ?scheduledJobId=7&fileTemplateId=3, and the same ids also travel inside the JSON
            // part of the body.
            string endpointUrl = $"{Url}/lockbox/invalidtransactions?scheduledJobId={lockboxImportRequest.ScheduledJobId}&fileTemplateId={lockboxImportRequest.FileTemplateId}";
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " + _token);
                // Serialized with Newtonsoft defaults; this JSON becomes the first part of the
                // multipart body, added without a form field name.
                String json = JsonConvert.SerializeObject(lockboxImportRequest);
                using (var content = new MultipartFormDataContent())
                {
                    content.Add(new StringContent(json, Encoding.UTF8, "application/json"));
                    // File.OpenRead throws if the file is missing or cannot be opened, before any
                    // request is sent.
                    using (var streamContent = new StreamContent(File.OpenRead(filename)))
                    {
                        // The entire file is copied into a byte array, so memory use grows with
                        // the file size.
                        var fileContent = await streamContent.ReadAsByteArrayAsync();
                        using (var byteArrayContent = new ByteArrayContent(fileContent))
                        {
                            // The file part is labelled with the multipart/form-data media type
                            // rather than a type based on the file.
                            byteArrayContent.Headers.ContentType = MediaTypeHeaderValue.Parse("multipart/form-data");
                            // Sent as the form field formFile, with only the file name and not the
                            // local directory as its file name.
                            content.Add(byteArrayContent, "formFile", Path.GetFileName(filename));
                            HttpResponseMessage response = await client.PostAsync(endpointUrl, content);
                            // A successful body is read as a JSON object of long keys to strings,
                            // so {"42":"bad amount"} becomes one entry with key 42.
                            if (response.IsSuccessStatusCode && response.Content != null)
                            {
                                return JsonConvert.DeserializeObject<IDictionary<long, string>>(await response.Content.ReadAsStringAsync());
                            }
                            else if (!response.IsSuccessStatusCode)
                            {
                                // 401 becomes AuthenticationException, 400 an HttpRequestException
                                // with a fixed message, and every other status a plain Exception
                                // carrying status and reason.
                                switch (response.StatusCode)
                                {
                                    case System.Net.HttpStatusCode.Unauthorized:
                                        throw new AuthenticationException("The credentials for the task agent are invalid.");
                                    case System.Net.HttpStatusCode.BadRequest:
                                        throw new HttpRequestException("The request is invalid.");
                                    default:
                                        throw new Exception($"{response.StatusCode} - {response.ReasonPhrase}.");
                                }
                            }
                        }
                    }
                }
            }
            // Reached only when the status is a success but Content is null, giving an empty map
            // rather than null.
            return new Dictionary<long, string>();
        }

        public async Task<IEnumerable<LockboxTransaction>> GetLockboxTransactionsAsync(LockboxImportRequest lockboxImportRequest, string filename)
        {
            // Same query as the invalid-transactions call, but posted to the validate path.
            string endpointUrl = $"{Url}/lockbox/validate?scheduledJobId={lockboxImportRequest.ScheduledJobId}&fileTemplateId={lockboxImportRequest.FileTemplateId}";
            if(lockboxImportRequest.PostingDate != null)
            {
                // postingDate is added only when set, formatted as four-digit year, two-digit
                // month and day joined by dashes, so any time portion is dropped.
                endpointUrl += $"&postingDate={lockboxImportRequest.PostingDate:yyyy-MM-dd}";
            }
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " + _token);
                String json = JsonConvert.SerializeObject(lockboxImportRequest);
                using (var content = new MultipartFormDataContent())
                {
                    content.Add(new StringContent(json, Encoding.UTF8, "application/json"));
                    using (var streamContent = new StreamContent(File.OpenRead(filename)))
                    {
                        // As in the invalid-transactions call, the file is copied fully into
                        // memory before being attached.
                        var fileContent = await streamContent.ReadAsByteArrayAsync();
                        using (var byteArrayContent = new ByteArrayContent(fileContent))
                        {
                            byteArrayContent.Headers.ContentType = MediaTypeHeaderValue.Parse("multipart/form-data");
                            content.Add(byteArrayContent, "formFile", Path.GetFileName(filename));
                            HttpResponseMessage response = await client.PostAsync(endpointUrl, content);
                            if (response.IsSuccessStatusCode && response.Content != null)
                            {
                                // Success returns the deserialized transactions; a JSON null body
                                // would come back as null as well.
                                return JsonConvert.DeserializeObject<IEnumerable<LockboxTransaction>>(await response.Content.ReadAsStringAsync());
                            }
                            else if (!response.IsSuccessStatusCode)
                            {
                                // On failure the body is first read as a LockboxImportResponse so
                                // a malformed file can be told apart from other errors.
                                if (response.Content != null)
                                {
                                    var lockboxImportResponse = JsonConvert.DeserializeObject<LockboxImportResponse>(await response.Content.ReadAsStringAsync());
                                    // A FileStatus of exactly Malformed, compared
                                    // case-sensitively, turns the failure into a null result
                                    // instead of an exception; GetMalformedLockboxTransactions
                                    // posts the same request and file to fetch the failing
                                    // entries.
                                    if (lockboxImportResponse?.FileStatus == "Malformed") 
                                    {
                                        return null;
                                    }
                                }
                                
                                // Any other failure, including one whose body lacks that status,
                                // is mapped by status code like the other lockbox calls.
                                switch (response.StatusCode)
                                {
                                    case System.Net.HttpStatusCode.Unauthorized:
                                        throw new AuthenticationException("The credentials for the task agent are invalid.");
                                    case System.Net.HttpStatusCode.BadRequest:
                                        throw new HttpRequestException("The request is invalid.");
                                    default:
                                        throw new Exception($"{response.StatusCode} - {response.ReasonPhrase}.");
                                }
                            }
                        }
                    }
                }
            }
            // Reached when the status is a success but Content is null, so callers get null here
            // as well as for a malformed file.
            return null;
        }

        public async Task SaveLockboxConfig(LockboxConfig lockboxConfig)
        {
            string endpointUrl = Url + $"/lockbox";
            // The whole config is posted as JSON and nothing is read back, so success is signalled
            // only by the absence of an exception.
            string json = JsonConvert.SerializeObject(lockboxConfig);
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " + _token);
                using (var content = new StringContent(json, Encoding.UTF8, "application/json"))
                {
                    HttpResponseMessage response = await client.PostAsync(endpointUrl, content);
                    if (!response.IsSuccessStatusCode)
                    {
                        switch (response.StatusCode)
                        {
                            case System.Net.HttpStatusCode.Unauthorized:
                                // A 401 here reports the shorter message Access Denied rather than
                                // the task agent credentials message.
                                throw new AuthenticationException("Access Denied");
                            case System.Net.HttpStatusCode.BadRequest:
                                throw new HttpRequestException("The request is invalid.");
                            default:
                                throw new Exception($"{response.StatusCode} - {response.ReasonPhrase}.");
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Loads a local file into the temporary table in the server.
        /// </summary>
        /// <param name="lockboxImportRequest"></param>
        /// <param name="filename"></param>
        /// <returns></returns>
        /// <exception cref="HttpRequestException"></exception>
        /// <exception cref="AuthenticationException"></exception>
        public async Task<LockboxImportResponse> UploadLockboxFileAsync(LockboxImportRequest lockboxImportRequest, string filename)
        {
            // Ids and posting date are path segments here, not query parameters: for
            // ScheduledJobId 7 and FileTemplateId 3 the path is /lockbox/7/3/ followed by the
            // yyyy-MM-dd date, and a null PostingDate leaves that last segment empty.
            string endpointUrl = $"{Url}/lockbox/{lockboxImportRequest.ScheduledJobId}/{lockboxImportRequest.FileTemplateId}/{lockboxImportRequest.PostingDate:yyyy-MM-dd}";
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " + _token);
                String json = JsonConvert.SerializeObject(lockboxImportRequest);
                using (var content = new MultipartFormDataContent())
                {
                    content.Add(new StringContent(json, Encoding.UTF8, "application/json"));
                    // The FileStream has its own using block, so the file handle is released when
                    // this block exits.
                    using (FileStream fs = File.OpenRead(filename))
                    {
                        using (var streamContent = new StreamContent(fs))
                        {
                            var fileContent = await streamContent.ReadAsByteArrayAsync();
                            using (var byteArrayContent = new ByteArrayContent(fileContent))
                            {
                                byteArrayContent.Headers.ContentType = MediaTypeHeaderValue.Parse("multipart/form-data");
                                content.Add(byteArrayContent, "formFile", Path.GetFileName(filename));
                                HttpResponseMessage response = await client.PostAsync(endpointUrl, content);
                                // The body is parsed before the status is checked, because a
                                // failed upload can still describe itself in a
                                // LockboxImportResponse; an empty body deserializes to null.
                                LockboxImportResponse importResponse = null;
                                if (response.Content != null)
                                {
                                    importResponse = JsonConvert.DeserializeObject<LockboxImportResponse>(await response.Content.ReadAsStringAsync());
                                }
                                if (!response.IsSuccessStatusCode)
                                {
                                    if (importResponse != null)
                                    {
                                        // By default the exception message is the server's
                                        // TransactionStatus text.
                                        var returnMessage = importResponse.TransactionStatus;
                                        // An exact FileStatus of Duplicate replaces that text with
                                        // a fixed message saying the file's transactions were
                                        // already imported.
                                        if(importResponse.FileStatus == "Duplicate")
                                        {
                                            returnMessage = "Lockbox transactions in this file have already been imported.";
                                        }
                                        // Any parsed error body ends here as a plain Exception, so
                                        // the status-code mapping below applies only when the body
                                        // was absent or empty.
                                        throw new Exception(returnMessage);
                                    }
                                    
                                    switch (response.StatusCode)
                                    {
                                        case System.Net.HttpStatusCode.Unauthorized:
                                            throw new AuthenticationException("The credentials for the task agent are invalid.");
                                        case System.Net.HttpStatusCode.BadRequest:
                                            throw new HttpRequestException("The request is invalid.");
                                        // Only this method maps 404 on its own, reporting that the
                                        // API could not be reached.
                                        case System.Net.HttpStatusCode.NotFound:
                                            throw new HttpRequestException("The Task Agent API could not be reached.");
                                        default:
                                            throw new Exception($"{response.StatusCode} - {response.ReasonPhrase}.");
                                    }
                                }
                                // On success the parsed response is returned, or null when the
                                // success carried no body.
                                return importResponse;
                            }
                        }
                    }
                }
            }
        }

        public void SoftDeleteScheduledJob(int id)
        {
            // Blocking wrapper: the async call runs on the thread pool, and Wait rethrows any of
            // its exceptions wrapped in an AggregateException.
            Task.Run(() => SoftDeleteScheduledJobAsync(id)).Wait();
        }

        public async Task SoftDeleteScheduledJobAsync(int id)
        {
            // With id 15 the request is a POST to /scheduledjob/delete/15 with no body, so the
            // delete is sent as POST rather than DELETE.
            var endpointUrl = $"{Url}/scheduledjob/delete/{id}";
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " + _token);
                HttpResponseMessage response = await client.PostAsync(endpointUrl, null);
                if (!response.IsSuccessStatusCode)
                {
                    if(response.StatusCode == HttpStatusCode.Unauthorized)
                    {
                        throw new AuthenticationException("Access Denied");
                    }
                    else if(response.StatusCode == HttpStatusCode.BadRequest)
                    {
                        throw new HttpRequestException("The request is invalid.");
                    }
                    else
                    {
                        // For statuses other than 401 and 400, the response text itself becomes
                        // the exception message whenever a Content object exists, even when that
                        // text is empty.
                        if (response.Content != null)
                        {
                            throw new Exception(await response.Content.ReadAsStringAsync());
                        }
                        throw new Exception($"{response.StatusCode} - {response.ReasonPhrase}.");
                    }
                }
            }
        }

        public void SaveScheduledJob(ScheduledJob scheduledJob)
        {
            // Blocking wrapper that discards the saved job returned by SaveScheduledJobAsync.
            Task.Run(() => SaveScheduledJobAsync(scheduledJob)).Wait();
        }

        /// <summary>
        /// Creates or updates a scheduled job
        /// </summary>
        /// <param name="scheduledJob"></param>
        /// <returns></returns>
        public async Task<ScheduledJob> SaveScheduledJobAsync(ScheduledJob scheduledJob)
        {
            var endpointUrl = Url + $"/scheduledjob";

            // Make sure the form file can be saved before trying to save the job.
            if (scheduledJob.SaveFormFile && scheduledJob.JobConfigurations.First().FileTransfer.SshFilePath != string.Empty)
            {
                // First() is evaluated only when SaveFormFile is true and throws if
                // JobConfigurations is empty; the file's bytes go into FormFile, and a missing
                // file throws here before any request is made.
                scheduledJob.FormFile = File.ReadAllBytes(scheduledJob.JobConfigurations.First().FileTransfer.SshFilePath);
            }
            // Newtonsoft writes a byte array as a base64 string, so FormFile grows by about a
            // third inside the JSON body.
            var json = JsonConvert.SerializeObject(scheduledJob);
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " + _token);
                using (var content = new StringContent(json, Encoding.UTF8, "application/json"))
                {
                    HttpResponseMessage response = await client.PostAsync(endpointUrl, content);
                    if (!response.IsSuccessStatusCode)
                    {
                        // The error body is read once up front so both the 400 case and the
                        // default case can reuse it as their message.
                        string responseContent = string.Empty;
                        if (response.Content != null)
                        {
                            responseContent = await response.Content.ReadAsStringAsync();
                        }
                        switch (response.StatusCode)
                        {
                            case System.Net.HttpStatusCode.Unauthorized:
                                // 401 always yields Access Denied and ignores the body.
                                throw new AuthenticationException("Access Denied");
                            case System.Net.HttpStatusCode.BadRequest:
                                // A non-empty body is passed through verbatim, and an empty one
                                // falls back to the generic message.
                                if (responseContent != string.Empty)
                                {
                                    throw new HttpRequestException(responseContent);
                                }
                                throw new HttpRequestException("The request is invalid.");
                            default:
                                if (responseContent != string.Empty)
                                {
                                    throw new Exception(responseContent);
                                }
                                throw new Exception($"{response.StatusCode} - {response.ReasonPhrase}.");
                        }
                    }

                    if (response.Content != null)
                    {
                        // The server's copy of the job is returned; null comes back only when a
                        // success carried no Content.
                        return JsonConvert.DeserializeObject<ScheduledJob>(await response.Content.ReadAsStringAsync());
                    }
                }
            }
            return null;
        }

        public IEnumerable<ScheduledJob> GetScheduledJobs(int customerId)
        {
            // Wait throws an AggregateException if the call fails, so Result is read only after a
            // successful call.
            var task = Task.Run(() => GetScheduledJobsAsync(customerId));
            task.Wait();
            return task.Result;
        }

        /// <summary>
        /// Gets a list of scheduled jobs based on the customer id
        /// </summary>
        /// <param name="customerId"></param>
        /// <returns></returns>
        /// <exception cref="HttpRequestException"></exception>
        public async Task<IEnumerable<ScheduledJob>> GetScheduledJobsAsync(int customerId)
        {
            // With customerId 9 the path is /scheduledjob/9/list.
            var endpointUrl = $"{Url}/scheduledjob/{customerId}/list";
            List<ScheduledJob> jobs = new List<ScheduledJob>();
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " + _token);
                HttpResponseMessage response = await client.GetAsync(endpointUrl);
                if (response.IsSuccessStatusCode)
                {
                    // The deserialized sequence becomes the list that the final filter reads.
                    jobs = HttpHelper.DeserializeJson<IEnumerable<ScheduledJob>>(response.Content).ToList();
                }
                else
                {
                    // Every failure, 401 included, becomes a plain Exception with status and
                    // reason.
                    throw new Exception($"{response.StatusCode} - {response.ReasonPhrase}.");
                }
            }
            // Jobs with no DefinitionTypeId are kept, as are those equal to the JobDefinition
            // value; a job with any other definition type is dropped from the result.
            return jobs.Where(x => !x.DefinitionTypeId.HasValue || x.DefinitionTypeId == (int)Enums.DefinitionType.JobDefinition).ToList();
        }

        public ScheduledJobGetResponse GetScheduledJob(int scheduledJobId)
        {
            var task = Task.Run(() => GetScheduledJobAsync(scheduledJobId));
            task.Wait();
            return task.Result;
        }

        public async Task<ScheduledJobGetResponse> GetScheduledJobAsync(int scheduledJobId)
        {
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " + _token);
                var endpointUrl = $"{Url}/scheduledjob/{scheduledJobId}";
                HttpResponseMessage response = await client.GetAsync(endpointUrl);
                // Status and reason are recorded so callers inspect them instead of catching an
                // exception; a non-success status never throws here.
                var returnValue = new ScheduledJobGetResponse { StatusCode = response.StatusCode, ReasonPhrase = response.ReasonPhrase };
                if (!response.IsSuccessStatusCode)
                {
                    returnValue.StatusCode = response.StatusCode;
                    returnValue.ReasonPhrase = response.ReasonPhrase;
                    // On failure ScheduledJob stays unset and only the status fields carry
                    // information.
                    return returnValue;
                }
                returnValue.StatusCode = response.StatusCode;
                returnValue.ReasonPhrase = response.ReasonPhrase;
                // Only a successful response fills ScheduledJob from the body.
                returnValue.ScheduledJob = HttpHelper.DeserializeJson<ScheduledJob>(response.Content);
                return returnValue;
            }
        }
        
        public IEnumerable<JobHistoryItem> GetJobHistory(int id)
        {
            var task = Task.Run(() => GetJobHistoryAsync(id));
            task.Wait();
            return task.Result;
        }

        public PagedList<JobHistoryItem> GetPagedJobHistory(int id, PagingParameters parameters)
        {
            // Blocking wrapper around the paged history call, with the same AggregateException
            // behaviour as the other wrappers.
            var task = Task.Run(() => GetPagedJobHistoryAsync(id, parameters));
            task.Wait();
            return task.Result;
        }

        public async Task<PagedList<JobHistoryItem>> GetPagedJobHistoryAsync(int id, PagingParameters pagingParameters)
        {
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " + _token);
                // For id 5, page 2 and size 25 the path is /jobhistory/5?pageNumber=2&PageSize=25,
                // with the second parameter name capitalized as written.
                var endpointUrl = $"{Url}/jobhistory/{id}?pageNumber={pagingParameters.PageNumber}&PageSize={pagingParameters.PageSize}";
                HttpResponseMessage response = await client.GetAsync(endpointUrl);
                if (!response.IsSuccessStatusCode)
                {
                    // A failure throws with only the reason phrase, without the status code.
                    throw new Exception(response.ReasonPhrase);
                }
                var returnContent = await response.Content.ReadAsStringAsync();
                return JsonConvert.DeserializeObject<PagedList<JobHistoryItem>>(returnContent);
            }
        }

        public async Task<IEnumerable<JobHistoryItem>> GetJobHistoryAsync(int id)
        {
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " + _token);
                // Unpaged variant that uses the /list path with no paging parameters.
                var endpointUrl = $"{Url}/jobhistory/{id}/list";
                HttpResponseMessage response = await client.GetAsync(endpointUrl);
                if (!response.IsSuccessStatusCode)
                {
                    throw new Exception(response.ReasonPhrase);
                }
                var returnContent = await response.Content.ReadAsStringAsync();
                return JsonConvert.DeserializeObject<IEnumerable<JobHistoryItem>>(returnContent);
            }
        }

        public ThirdPartyCredential GetCredential(int id)
        {
            var task = Task.Run(() => GetCredentialAsync(id));
            task.Wait();
            return task.Result;
        }

        public async Task<ThirdPartyCredential> GetCredentialAsync(int id)
        {
            var endpointUrl = $"{Url}/thirdpartycredential/{id}";
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " + _token);
                HttpResponseMessage response = await client.GetAsync(endpointUrl);
                // Failure throws with status and reason joined by a colon rather than the dash
                // used by the other methods.
                if (!response.IsSuccessStatusCode)
                {
                    throw new Exception($"{response.StatusCode}: {response.ReasonPhrase}");
                }
                // A success without a Content object throws instead of returning null.
                if (response.Content == null)
                {
                    throw new Exception("The credentials that were returned are empty.");
                }
                return JsonConvert.DeserializeObject<ThirdPartyCredential>(await response.Content.ReadAsStringAsync());
            }
        }

        public ThirdPartyCredential GetCredentialByUsername(string username)
        {
            var task = Task.Run(() => GetCredentialByUsernameAsync(username));
            task.Wait();
            return task.Result;
        }

        public async Task<ThirdPartyCredential> GetCredentialByUsernameAsync(string username)
        {
            // The username is escaped and appended to the path.
            var endpointUrl = Url + $"/thirdpartycredential/username/" + Uri.EscapeDataString(username);
            // A username such as a b/c becomes a%20b%2Fc, so a slash in the name stays inside a
            // single path segment.
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " + _token);
                HttpResponseMessage response = await client.GetAsync(endpointUrl);
                if (!response.IsSuccessStatusCode)
                {
                    // Errors follow GetCredentialAsync: status and reason first, then a separate
                    // message for a missing body.
                    throw new Exception($"{response.StatusCode}: {response.ReasonPhrase}");
                }
                if(response.Content == null)
                {
                    throw new Exception("The credentials that were returned are empty.");
                }
                return JsonConvert.DeserializeObject<ThirdPartyCredential>(await response.Content.ReadAsStringAsync());
            }
        }

        public ThirdPartyCredential SaveCredential(ThirdPartyCredential credential)
        {
            var task = Task.Run(() => SaveCredentialAsync(credential));
            task.Wait();
            return task.Result;
        }

        public async Task<ThirdPartyCredential> SaveCredentialAsync(ThirdPartyCredential credential)
        {
            // Create and update share this one POST, and the server's saved copy is read back from
            // the response.
            var endpointUrl = Url + "/thirdpartycredential";
            string json = JsonConvert.SerializeObject(credential);
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " + _token);
                using (var content = new StringContent(json, Encoding.UTF8, "application/json"))
                {
                    HttpResponseMessage response = await client.PostAsync(endpointUrl, content);
                    if (!response.IsSuccessStatusCode)
                    {
                        switch (response.StatusCode)
                        {
                            case System.Net.HttpStatusCode.Unauthorized:
                                throw new AuthenticationException("Access Denied");
                            case System.Net.HttpStatusCode.BadRequest:
                                throw new HttpRequestException("The request is invalid.");
                            default:
                                throw new Exception($"{response.StatusCode} - {response.ReasonPhrase}.");
                        }
                    }
                    // A success without Content throws, since the method returns the updated
                    // credential.
                    if(response.Content == null)
                    {
                        throw new Exception("Credentials were not returned after they were updated.");
                    }
                    return JsonConvert.DeserializeObject<ThirdPartyCredential>(await response.Content.ReadAsStringAsync());
                }
            }
        }

        public IEnumerable<BankService> GetBankServicesLookup()
        {
            var task = Task.Run(() => GetBankServicesLookupAsync());
            task.Wait();
            return task.Result;
        }

        public async Task<IEnumerable<BankService>> GetBankServicesLookupAsync()
        {
            var endpointUrl = Url + "/bankservice/list";
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " + _token);
                HttpResponseMessage response = await client.GetAsync(endpointUrl);
                // Any failure, authorization included, yields an empty list rather than an
                // exception, so a failed lookup and an empty one look the same to callers.
                if (!response.IsSuccessStatusCode)
                {
                    return new List<BankService>();
                }
                // The body is first read as a string, and that string is passed to
                // HttpHelper.DeserializeJson.
                return HttpHelper.DeserializeJson<IEnumerable<BankService>>(await response.Content.ReadAsStringAsync());
            }
        }

        /// <summary>
        /// Uses the unblock API endpoint and our task agent token to retrieve a plaintext omni token block.
        /// </summary>
        /// <returns></returns>
        public string GetTokenOmni()
        {
            var task = Task.Run(() => GetTokenOmniAsync());
            task.Wait();
            return task.Result;
        }

        public async Task<string> GetTokenOmniAsync()
        {
            // The token endpoint is called with the same bearer token this client was built with.
            var endpointUrl = Url + "/Token/Omni";
            using (HttpClient client = new HttpClient())
            {
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " + _token);
                HttpResponseMessage response = await client.GetAsync(endpointUrl);
                if (!response.IsSuccessStatusCode)
                {
                    // Failure returns an empty string, not null and not an exception, so callers
                    // check for empty text.
                    return "";
                }
                // The body is returned as raw text without any JSON parsing.
                return await response.Content.ReadAsStringAsync();
            }
        }
    }
}
