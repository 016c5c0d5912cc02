/*
 * Tests the task agent's schedule model and HTTP client. QuartzCron parses six-field Quartz
 * expressions (seconds, minutes, hours, day of month, month, day of week), and ScheduledJob
 * derives display text from them. TaskAgentClient calls go to a LocalHost that records each
 * request's path, headers and body and answers with a fixed status and body, so each test checks
 * both the request built and how the reply is mapped.
 */
using System;
using System.IO;
using System.Linq;
using System.Net.Http;
using System.Security.Authentication;
using System.Threading.Tasks;
using Caliber.TaskAgent;
using Caliber.TaskAgent.Models;
using Tests;
using Xunit;

public class ScheduleTests
{
    /// <summary>
    /// The interval follows which fields are fixed. A set hour on every day is Daily, only a set
    /// minute is Hourly, and a day of week is Weekly. A day of month is Monthly, a month as well is
    /// Annually, and a step such as 0/5 is Custom.
    /// </summary>
    [Theory]
    [InlineData("0 0 12 * * ?", TaskIntervals.Daily)]
    [InlineData("0 30 * * * ?", TaskIntervals.Hourly)]
    [InlineData("0 0 8 ? * 1", TaskIntervals.Weekly)]
    [InlineData("0 0 8 15 * ?", TaskIntervals.Monthly)]
    [InlineData("0 0 8 15 6 ?", TaskIntervals.Annually)]
    [InlineData("0 0/5 * * * ?", TaskIntervals.Custom)]
    public void Interval_follows_the_fixed_fields(string cron, TaskIntervals expected)
    {
        Assert.Equal(expected, new QuartzCron(cron).GetInterval());
    }

    [Theory]
    [InlineData("0 0 12 * *")]
    [InlineData("a b c d e f")]
    public void Expression_needs_six_fields_and_one_valid(string cron)
    {
        Assert.Throws<ArgumentException>(() => new QuartzCron(cron));
    }

    [Theory]
    [InlineData("0 30 14 ? * 1", "Weekly on Monday at ")]
    [InlineData("0 0 8 15 * ?", "Monthly on day 15 at ")]
    [InlineData("0 0 6 * * ?", "Daily at ")]
    public void Display_text_names_the_day(string cron, string start)
    {
        var text = new QuartzCron(cron).DisplayText();
        Assert.StartsWith(start, text);
        Assert.Matches(@"\([^)]+\)\.?$", text); // the time ends with its zone
    }

    [Fact]
    public void Empty_schedule_is_on_demand()
    {
        Assert.Equal("On Demand", new QuartzCron("", "", "", "", "", "").DisplayText());
    }

    [Theory]
    [InlineData(true, false, "0 0 12 * * ?", "[N/A]")]
    [InlineData(false, true, "", "ASAP")]
    [InlineData(false, false, "", "Error")]
    public void Next_run_text(bool inactive, bool runNow, string cron, string expected)
    {
        // An inactive job shows [N/A] whatever its expression, and an active one set to run now
        // shows ASAP. With neither and an empty expression, the text is Error.
        Assert.Equal(expected, new ScheduledJob { Inactive = inactive, RunImmediately = runNow, CronExpression = cron }.NextScheduledRunText);
    }

    [Fact]
    public void Local_time_set_on_a_schedule_is_read_back()
    {
        var cron = new QuartzCron("0 0 12 * * ?");
        var local = DateTime.Today.AddHours(8).AddMinutes(30);

        cron.ScheduledTimeLocal = local;

        // The Hour field holds the UTC hour, so in a zone five hours behind UTC, 8:30 local is
        // stored as 13, and ScheduledTimeLocal converts it back to 8:30.
        Assert.Equal(local.ToUniversalTime().Hour.ToString(), cron.Hour.Value);
        Assert.Equal(new[] { 8, 30 }, new[] { cron.ScheduledTimeLocal.Hour, cron.ScheduledTimeLocal.Minute });
    }

    [Fact]
    public void Job_text_for_a_scheduled_job()
    {
        var job = new ScheduledJob { JobType = "LockboxImport", CronExpression = "0 0 12 * * ?" };

        Assert.Equal("Lockbox Import", job.JobTypeDisplayText);
        Assert.Equal("[N/A]", job.LastSuccessfulRunText);
        Assert.StartsWith("Daily at ", job.Frequency);
        Assert.EndsWith(")", job.NextScheduledRunText);
        Assert.True(job.AllowRunImmediately);
    }
}

public class TaskAgentClientTests
{
    [Fact]
    public void Only_job_definitions_are_listed()
    {
        // Jobs whose DefinitionTypeId is null or 2 are listed and the one with 1 is dropped; the
        // token goes out as a Bearer Authorization header.
        var jobs = "[{\"ScheduledJobId\":1,\"DefinitionTypeId\":null},{\"ScheduledJobId\":2,\"DefinitionTypeId\":2},{\"ScheduledJobId\":3,\"DefinitionTypeId\":1}]";
        using (var host = new LocalHost(r => LocalHost.Reply(200, jobs)))
        {
            var listed = new TaskAgentClient(host.Url.TrimEnd('/'), "tok").GetScheduledJobs(5);

            Assert.Equal(new[] { 1, 2 }, listed.Select(j => j.ScheduledJobId));
            var r = host.Requests.Single();
            Assert.Equal("/scheduledjob/5/list", r.Path);
            Assert.Equal("Bearer tok", r.Headers["Authorization"]);
        }
    }

    [Fact]
    public void Job_history_page_size_is_capped()
    {
        using (var host = new LocalHost(r => LocalHost.Reply(200, "{\"CurrentPage\":2,\"TotalPages\":3,\"Items\":[{\"ScheduledJobId\":4}]}")))
        {
            // A requested PageSize of 80 is sent as 50, and page 2 of 3 has both a next and a
            // previous page.
            var page = new TaskAgentClient(host.Url.TrimEnd('/'), "t").GetPagedJobHistory(4, new PagingParameters { PageNumber = 2, PageSize = 80 });

            Assert.Equal("/jobhistory/4?pageNumber=2&PageSize=50", host.Requests.Single().Path);
            Assert.True(page.HasNext && page.HasPrevious);
        }
    }

    [Theory]
    [InlineData(401, typeof(AuthenticationException), "Access Denied")]
    [InlineData(400, typeof(HttpRequestException), "The request is invalid.")]
    [InlineData(500, typeof(Exception), "InternalServerError - Internal Server Error.")]
    public async Task Failed_saves_map_the_status(int status, Type type, string message)
    {
        using (var host = new LocalHost(r => LocalHost.Reply(status, "")))
        {
            var ex = await Assert.ThrowsAnyAsync<Exception>(() => new TaskAgentClient(host.Url.TrimEnd('/'), "t").SaveLockboxConfig(new LockboxConfig()));
            // Exact types are compared, so a subclass would fail. A 401 gives
            // AuthenticationException, a 400 gives HttpRequestException, and a 500 gives a plain
            // Exception naming the status and its reason phrase.
            Assert.Equal(type, ex.GetType());
            Assert.Equal(message, ex.Message);
        }
    }

    [Theory]
    [InlineData("Duplicate", "Lockbox transactions in this file have already been imported.")]
    [InlineData("Invalid", "row 3 bad")]
    public async Task Failed_upload_reports_the_file_status(string fileStatus, string message)
    {
        var file = Path.GetTempFileName();
        File.WriteAllText(file, "A,1");
        // A 409 reply is read for its statuses: Duplicate gives a fixed message, and any other
        // file status gives the TransactionStatus text.
        using (var host = new LocalHost(r => LocalHost.Reply(409, "{\"FileStatus\":\"" + fileStatus + "\",\"TransactionStatus\":\"row 3 bad\"}")))
        {
            var request = new LockboxImportRequest { ScheduledJobId = 3, FileTemplateId = 8, PostingDate = new DateTime(2024, 3, 5) };
            var ex = await Assert.ThrowsAsync<Exception>(() => new TaskAgentClient(host.Url.TrimEnd('/'), "t").UploadLockboxFileAsync(request, file));

            Assert.Equal(message, ex.Message);
            var r = host.Requests.Single();
            // The job id, template id and posting date in yyyy-MM-dd form make up the path, and
            // the file goes up as a multipart part named formFile.
            Assert.Equal("/lockbox/3/8/2024-03-05", r.Path);
            Assert.Contains("name=formFile; filename=" + Path.GetFileName(file), r.Body);
        }
        File.Delete(file);
    }

    [Fact]
    public async Task Refused_lockbox_file_without_a_body_maps_the_status()
    {
        var file = Path.GetTempFileName();
        using (var host = new LocalHost(r => LocalHost.Reply(401, "")))
        {
            var request = new LockboxImportRequest { ScheduledJobId = 3, FileTemplateId = 8 };
            // Even with an empty body, a 401 on the validation call still maps to
            // AuthenticationException.
            await Assert.ThrowsAsync<AuthenticationException>(() => new TaskAgentClient(host.Url.TrimEnd('/'), "t").GetLockboxTransactionsAsync(request, file));
        }
        File.Delete(file);
    }

    [Fact]
    public void Credential_is_fetched_by_the_whole_username()
    {
        using (var host = new LocalHost(r => LocalHost.Reply(200, "{}")))
        {
            new TaskAgentClient(host.Url.TrimEnd('/'), "t").GetCredentialByUsername("office#2");

            // The username is escaped, so '#' goes out as %23; left unescaped, it would start a
            // URL fragment and the server would see only 'office'.
            Assert.Equal("/thirdpartycredential/username/office%232", host.Requests.Single().Path);
        }
    }

    [Fact]
    public async Task Malformed_lockbox_file_gives_no_transactions()
    {
        var file = Path.GetTempFileName();
        using (var host = new LocalHost(r => LocalHost.Reply(400, "{\"FileStatus\":\"Malformed\"}")))
        {
            var request = new LockboxImportRequest { ScheduledJobId = 3, FileTemplateId = 8, PostingDate = new DateTime(2024, 3, 5) };
            // A 400 whose FileStatus is Malformed returns null instead of throwing, and the
            // validation call passes its ids and date as query parameters.
            Assert.Null(await new TaskAgentClient(host.Url.TrimEnd('/'), "t").GetLockboxTransactionsAsync(request, file));
            Assert.Equal("/lockbox/validate?scheduledJobId=3&fileTemplateId=8&postingDate=2024-03-05", host.Requests.Single().Path);
        }
        File.Delete(file);
    }
}
