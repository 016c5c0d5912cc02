// Stand-in for the task agent service, which runs the program's scheduled jobs on another machine and can't be had
// here: a small HTTP server on this machine, at the address the task agent partner's BaseUrl names (052 TaskAgentClient),
// answering what the Advanced Automation form (frmTaskAgentJobs, its job forms) and AR > Import Lockbox File's list ask:
//   GET  scheduledjob/{customerId}/list     the customer's scheduled jobs, as they were saved;
//   GET  scheduledjob/{id}                  one job (404 when there is none);
//   POST scheduledjob                       keeps the job (a ScheduledJobId of 0 gets the next id), answers the kept job;
//   POST scheduledjob/delete/{id}           marks the job deleted;
//   GET  jobhistory/{id}?pageNumber=N&PageSize=M   the page of the job's runs (the stand-in runs no job: none; 404 when
//                                                   there is no such job);
//   GET  bankservice/list                   the banks it serves and the job kinds each offers, which the bank job forms list;
//   GET  ImportFile/templates/list          the file templates (the file layouts the bank jobs write and read);
//   both its data, in taskagent-data.json beside this program (the sample book's banks);
//   POST thirdpartycredential               keeps a bank login a job uses (id 0 gets the next id), answers the kept one;
//   GET  thirdpartycredential/{id}          one kept login (404 when there is none).
//   mono TaskAgentStandIn.exe http://localhost:5093/taskagent/ [FILE]   (FILE keeps the jobs between runs, and
//   taskagent-credentials.json beside it the logins)
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace TaskAgentStandIn
{
    public class TaskAgentHost
    {
        private readonly HttpListener listener = new HttpListener();
        private readonly List<JObject> jobs = new List<JObject>(), credentials = new List<JObject>();
        private readonly JObject data = JObject.Parse(File.ReadAllText(Path.Combine(Path.GetDirectoryName(typeof(TaskAgentHost).Assembly.Location), "taskagent-data.json")));
        private readonly string file, basePath;

        public TaskAgentHost(string prefix, string file = null)
        {
            this.file = file;
            if (file != null && File.Exists(file))
                jobs.AddRange(JArray.Parse(File.ReadAllText(file)).Cast<JObject>());
            if (file != null && File.Exists(CredentialsFile))
                credentials.AddRange(JArray.Parse(File.ReadAllText(CredentialsFile)).Cast<JObject>());
            basePath = new Uri(prefix.Replace("+", "localhost").Replace("*", "localhost")).AbsolutePath.TrimEnd('/');
            listener.Prefixes.Add(prefix);
            listener.Start();
            listener.BeginGetContext(Serve, null);
        }

        public static void Main(string[] args)
        {
            new TaskAgentHost(args.Length > 0 ? args[0] : "http://localhost:5093/taskagent/", args.Length > 1 ? args[1] : null);
            System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite);
        }

        public void Stop() => listener.Close();

        private void Serve(IAsyncResult ar)
        {
            HttpListenerContext c;
            try { c = listener.EndGetContext(ar); listener.BeginGetContext(Serve, null); } catch { return; }
            int status = 404; string answer = "Not Found";
            try
            {
                string body; using (var r = new StreamReader(c.Request.InputStream)) body = r.ReadToEnd();
                string[] path = c.Request.Url.AbsolutePath.Substring(basePath.Length).Trim('/').ToLowerInvariant().Split('/');
                bool get = c.Request.HttpMethod == "GET", post = c.Request.HttpMethod == "POST";
                lock (jobs)
                {
                    if (get && path.Length == 3 && path[0] == "scheduledjob" && path[2] == "list")
                        (status, answer) = (200, new JArray(jobs.Where(j => (int)j["CustomerId"] == int.Parse(path[1]))).ToString(Formatting.None));
                    else if (get && path.Length == 2 && path[0] == "scheduledjob")
                        (status, answer) = Find(int.Parse(path[1])) is JObject job ? (200, job.ToString(Formatting.None)) : (404, "Not Found");
                    else if (post && path.Length == 1 && path[0] == "scheduledjob")
                        (status, answer) = (200, Save(JObject.Parse(body)).ToString(Formatting.None));
                    else if (post && path.Length == 3 && path[0] == "scheduledjob" && path[1] == "delete")
                        (status, answer) = Delete(int.Parse(path[2]));
                    else if (get && path.Length == 2 && path[0] == "jobhistory")
                        (status, answer) = Find(int.Parse(path[1])) is JObject ? (200, History(int.Parse(c.Request.QueryString["pageNumber"] ?? "1"), int.Parse(c.Request.QueryString["PageSize"] ?? "10"))) : (404, $"Scheduled job {path[1]} does not exist.");
                    else if (get && path.Length == 2 && path[0] == "bankservice" && path[1] == "list")
                        (status, answer) = (200, data["BankServices"].ToString(Formatting.None));
                    else if (get && path.Length == 3 && path[0] == "importfile" && path[1] == "templates" && path[2] == "list")
                        (status, answer) = (200, data["FileTemplates"].ToString(Formatting.None));
                    else if (post && path.Length == 1 && path[0] == "thirdpartycredential")
                        (status, answer) = (200, SaveCredential(JObject.Parse(body)).ToString(Formatting.None));
                    else if (get && path.Length == 2 && path[0] == "thirdpartycredential")
                        (status, answer) = credentials.FirstOrDefault(x => (int)x["ThirdPartyCredentialId"] == int.Parse(path[1])) is JObject login ? (200, login.ToString(Formatting.None)) : (404, "Not Found");
                }
            }
            catch (Exception ex) { status = 400; answer = ex.Message; }
            c.Response.StatusCode = status;
            c.Response.ContentType = status == 200 ? "application/json" : "text/plain";
            byte[] b = System.Text.Encoding.UTF8.GetBytes(answer);
            c.Response.OutputStream.Write(b, 0, b.Length);
            c.Response.Close();
        }

        private JObject Find(int id) => jobs.FirstOrDefault(j => (int)j["ScheduledJobId"] == id);

        // A new job (id 0) takes the next id, and its new configurations the next configuration ids; a kept job of the id
        // is replaced.
        private JObject Save(JObject job)
        {
            int id = (int?)job["ScheduledJobId"] ?? 0;
            if (id == 0) job["ScheduledJobId"] = id = jobs.Select(j => (int)j["ScheduledJobId"]).DefaultIfEmpty(0).Max() + 1;
            int configId = jobs.SelectMany(j => (j["JobConfigurations"] as JArray ?? new JArray()).Select(x => (int?)x["JobConfigId"] ?? 0)).DefaultIfEmpty(0).Max();
            foreach (var config in (job["JobConfigurations"] as JArray ?? new JArray()).OfType<JObject>())
                if (((int?)config["JobConfigId"] ?? 0) == 0) config["JobConfigId"] = ++configId;
            jobs.Remove(Find(id));
            jobs.Add(job);
            Keep();
            return job;
        }

        private (int, string) Delete(int id)
        {
            var job = Find(id);
            if (job == null) return (404, $"Scheduled job {id} does not exist.");
            job["IsDeleted"] = true;
            Keep();
            return (200, "");
        }

        private JObject SaveCredential(JObject login)
        {
            int id = (int?)login["ThirdPartyCredentialId"] ?? 0;
            if (id == 0) login["ThirdPartyCredentialId"] = id = credentials.Select(x => (int)x["ThirdPartyCredentialId"]).DefaultIfEmpty(0).Max() + 1;
            credentials.RemoveAll(x => (int)x["ThirdPartyCredentialId"] == id);
            credentials.Add(login);
            Keep();
            return login;
        }

        // A kept job's page of runs: none, as the stand-in runs no job.
        private static string History(int page, int size) =>
            JsonConvert.SerializeObject(new { CurrentPage = page, TotalPages = 0, PageSize = size, TotalCount = 0, Items = new object[0] });

        private void Keep()
        {
            if (file == null) return;
            File.WriteAllText(file, new JArray(jobs).ToString(Formatting.Indented));
            File.WriteAllText(CredentialsFile, new JArray(credentials).ToString(Formatting.Indented));
        }

        private string CredentialsFile => Path.Combine(Path.GetDirectoryName(Path.GetFullPath(file)), "taskagent-credentials.json");
    }
}
