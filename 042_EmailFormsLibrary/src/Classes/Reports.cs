/*
 * Lets a user pick a start date and event types in a dialog, fetches the matching SendGridEvent
 * records for one customer from a web service whose base address comes from app settings, and
 * renders them as an HTML table handed to a report viewer. FailureReport drives the flow: dialog
 * first, then GetEvents, and RunReport only when the fetch succeeded. Each step reports success as
 * a bool and passes an error text back through the shared ref eMsg. Cancelling the dialog counts
 * as success with nothing shown.
 */
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using DevExpress.XtraGrid.Columns;
using EmailLibrary;
using static AlmeVo.Enums;
using Newtonsoft.Json;
using ReportGenUtility;
using SendGridLibraryStandard;

namespace EmailFormsLibrary.Classes
{
    public class Reports
    {
        /// <summary>
        /// Returns true when the dialog is cancelled. Returns false when fetching or rendering
        /// fails, with eMsg set by that step. If an exception reaches the catch here, it also
        /// returns false but leaves eMsg as it was.
        /// </summary>
        public bool FailureReport(int customerId, ref string eMsg)
        {
            DateTime selectedDate = DateTime.Parse("9/1/2018");
            Forms.frmSelectDate frm = new Forms.frmSelectDate();
            try
            {
                if (frm.ShowDialog() == DialogResult.OK)
                {
                    selectedDate = frm.SelectedDate;
                    List<SendGridEvent> events = new List<SendGridEvent>();
                    if (GetEvents(customerId, selectedDate, frm.SelectedEvents, ref events, ref eMsg))
                        return RunReport(events, selectedDate, ref eMsg);
                    else
                        return false;
                }
                else
                    return true;
            }
            catch
            {
                return false;
            }
            finally
            {
                // Runs on every exit path, including the early returns and the catch, so the
                // dialog is disposed exactly once.
                frm.Dispose();
            }
        }

        /// <summary>
        /// POSTs the selected event names as a JSON array to the EventReport endpoint, with
        /// customerID and startDate in the query string. Returns true only when the status is OK
        /// and the body is non-blank; in that case events is replaced with the deserialized list.
        /// </summary>
        private bool GetEvents(int customerId, DateTime sinceDate, List<string> selectedEvents, ref List<SendGridEvent> events,
            ref string eMsg)
        {
            string url = ConfigurationManager.AppSettings["sendGridEventsAPI"];

            // Fails before any request is built, so no network call is made without the setting.
            if (string.IsNullOrWhiteSpace(url))
            {
                eMsg = "sendGridEventsAPI is missing from the App Config.";
                return false;
            }

            // Parts are not zero-padded: 1 September 2018 becomes "2018-9-1", and 25 December 2018
            // becomes "2018-12-25".
            string stDate = sinceDate.Year.ToString() + "-" + sinceDate.Month.ToString() + "-" + sinceDate.Day.ToString();

            // Reset first so the caller sees an empty list on every failure path, including a
            // deserialization exception, since the assignment below never happens then.
            events = new List<SendGridEvent>();
            eMsg = "";

            try
            {
                // A slash is added only when the base lacks one, so bases ending in "api" and
                // "api/" both produce ".../api/EventReport?customerID=...".
                var request = System.Net.WebRequest.Create($"{url}{(url.EndsWith("/") ? "" : "/")}" +
                                                           $"EventReport?customerID={customerId}&" +
                                                           $"startDate={stDate}");
                request.ContentType = "application/json";
                request.Method = "POST";

                // An empty selection still sends "[]" rather than no body.
                byte[] bodyBytes = System.Text.Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(selectedEvents));

                // Uses the byte count, not the string length, because UTF-8 can encode one
                // character as several bytes.
                request.ContentLength = bodyBytes.Length;
                using (var reqStream = request.GetRequestStream())
                {
                    reqStream.Write(bodyBytes, 0, bodyBytes.Length);
                }

                System.Net.HttpWebResponse response;
                try
                {
                    // GetResponse throws WebException for error statuses such as 404 or 500, so
                    // those cases are handled in the catch rather than by the status check below.
                    response = request.GetResponse() as System.Net.HttpWebResponse;
                }
                catch (System.Net.WebException webEx)
                {
                    // Prefers the server's status description and falls back to the exception text
                    // when there was no HTTP response, such as a DNS or connection failure. The
                    // error response is closed here because it is never wrapped in a using block.
                    eMsg = (webEx.Response as System.Net.HttpWebResponse)?.StatusDescription ?? webEx.Message;
                    webEx.Response?.Close();
                    return false;
                }

                using (response)
                {
                    // Success statuses other than 200 do not throw but still land in the else
                    // branch and are treated as failures.
                    if (response.StatusCode == System.Net.HttpStatusCode.OK)
                    {
                        using (System.IO.StreamReader streamReader = new System.IO.StreamReader(response.GetResponseStream()))
                        {
                            string res = streamReader.ReadToEnd();

                            // A blank body only writes to the console, so the method returns false
                            // with eMsg still empty.
                            if (string.IsNullOrWhiteSpace(res))
                            {
                                Console.Out.WriteLine($"Response contained empty body...");
                            }
                            else
                            {
                                events = JsonConvert.DeserializeObject<List<SendGridEvent>>(res);
                                return true;
                            }
                        }
                    }
                    else
                        eMsg = response.StatusDescription;
                }
            }
            catch (Exception ex)
            {
                // Catches failures from building the request, writing the body, reading the stream
                // and parsing the JSON.
                eMsg = ex.Message;
            }

            return false;
        }

        /// <summary>
        /// Builds a complete XHTML page in one StringBuilder and shows it. colCount is the colspan
        /// for the title rows and must match the four header cells written below.
        /// </summary>
        private bool RunReport(List<SendGridEvent> events, DateTime sinceDate, ref string eMsg)
        {
            eMsg = "";

            try
            {
                int colCount = 4;

                StringBuilder sb = new StringBuilder("<!DOCTYPE html PUBLIC \"-//W3C//DTD XHTML 1.0 Transitional//EN\" " +
                                                "\"http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd\">");
                sb.Append("<html xmlns=\"http://www.w3.org/1999/xhtml\">");
                sb.Append("<head>");
                sb.Append("<title>Failure Report</title>");
                sb.Append("<style type=\"text/css\">");
                sb.Append("table.bodyStyle {");
                sb.Append(" page-break-after:auto; ");
                sb.Append(" background-color:white; ");
                sb.Append(" cellpadding:0;");
                sb.Append(" cellspacing:0;");
                sb.Append(" border-collapse:collapse;");
                sb.Append("}");
                sb.Append("table.bodyStyle td {");
                sb.Append(" font-family:Arial;");
                sb.Append(" font-size:8pt;");
                sb.Append("}");
                sb.Append("table.bodyStyle td.reportHead {");
                sb.Append(" font-family:Arial;");
                sb.Append(" font-size:12pt;");
                sb.Append(" font-weight:bold;");
                sb.Append(" cellpadding:0;");
                sb.Append(" cellspacing:0;");
                sb.Append(" border-style:groove;");
                sb.Append(" border-bottom-width:0px;");
                sb.Append(" border-top-width:0px;");
                sb.Append(" border-right-width:0px;");
                sb.Append(" border-left-width:0px;");
                sb.Append("}");
                sb.Append("table.bodyStyle td.header {");
                sb.Append(" font-family:Arial;");
                sb.Append(" font-size:8pt;");
                sb.Append(" font-weight:bold;");
                sb.Append(" cellpadding:0;");
                sb.Append(" cellspacing:0;");
                sb.Append(" border-style:groove;");
                sb.Append(" border-bottom-width:2px;");
                sb.Append(" border-top-width:0px;");
                sb.Append(" border-right-width:0px;");
                sb.Append(" border-left-width:0px;");
                sb.Append("}");
                sb.Append("table.bodyStyle td.subtitle {");
                sb.Append(" font-family:Arial;");
                sb.Append(" font-size:9pt;");
                sb.Append(" cellpadding:0;");
                sb.Append(" cellspacing:0;");
                sb.Append("}");
                sb.Append("@media print {");
                sb.Append("thead {display: table-header-group;}");
                sb.Append("}");
                sb.Append("</style>");
                sb.Append("</head>");
                sb.Append("<body>");
                sb.Append("<table width=\"100%\" class=\"bodyStyle\" border=\"0\">");
                sb.Append("<tr><td colspan=\"");
                sb.Append(colCount);
                sb.Append("\">&nbsp;</td></tr>");
                sb.Append("<tr><td class=\"reportHead\" align=\"center\" colspan=\"");
                sb.Append(colCount);
                sb.Append("\" >Email Failure Report</td></tr>");
                sb.Append("<tr><td class=\"subtitle\" align=\"center\" colspan=\"");
                sb.Append(colCount);
                sb.Append("\">Since: ");
                sb.Append(sinceDate.ToShortDateString());
                sb.Append(" </td></tr>");
                sb.Append("<tr><td class=\"subtitle\" align=\"center\" colspan=\"");
                sb.Append(colCount);
                sb.Append("\">Count: ");
                // Produces a summary per distinct event name, each counted over the whole list.
                // For example, bounce, bounce, dropped, dropped gives "2 bounces, 2 dropped": "s"
                // is added only when the count exceeds one and the name does not end in "d".
                var distinctEvents = events.Select(x => x.@event).Distinct().ToArray();
                int cnt = 0;
                if (distinctEvents.Length > 0)
                {
                    for (int i = 0; i < distinctEvents.Length; i++)
                    {
                        cnt = events.Count(x => x.@event == distinctEvents[i]);
                        if (i > 0)
                            sb.Append(", ");
                        sb.Append(cnt);
                        sb.Append($" {System.Net.WebUtility.HtmlEncode(distinctEvents[i])}" + (cnt > 1 && !distinctEvents[i].EndsWith("d") ? "s" : ""));
                    }
                }
                else
                {
                    // An empty list still yields the title, the header row and this "0 events"
                    // summary, so the viewer always gets a page.
                    sb.Append("0 events");
                }

                sb.Append(" </td></tr>");
                sb.Append("<tr><td colspan=\"");
                sb.Append(colCount);
                sb.Append("\" >&nbsp;</td></tr>");

                sb.Append("<tr>");
                sb.Append("<td class=\"header\" align=\"left\">Process Date</td>");
                sb.Append("<td class=\"header\" align=\"left\">Email</td>");
                sb.Append("<td class=\"header\" align=\"left\">Event</td>");
                sb.Append("<td class=\"header\" align=\"left\">Reason</td>");
                sb.Append("</tr>");

                foreach (SendGridEvent evt in events)
                {
                    sb.Append("<tr");
                    // IndexOf searches from the start for each row. Rows at even positions (0, 2,
                    // 4 and so on) get the tinted background and odd rows stay white.
                    sb.Append((events.IndexOf(evt) % 2 == 1 ? "" : " style=\"background-color:#f7fff9\"") + ">");
                    // Uses a short two-digit-year format. For example, 14:05 on 1 September 2018
                    // prints as "9/1/18 2:05 PM" under a culture with AM/PM designators.
                    sb.Append("<td>"); sb.Append(evt.ProcessDate.ToString("M/d/yy h:mm tt")); sb.Append("</td>");
                    // Email, event and reason are HTML-encoded so any markup in them displays as
                    // text instead of breaking the table.
                    sb.Append("<td>"); sb.Append(System.Net.WebUtility.HtmlEncode(evt.email)); sb.Append("</td>");
                    sb.Append("<td>"); sb.Append(System.Net.WebUtility.HtmlEncode(evt.@event)); sb.Append("</td>");
                    sb.Append("<td>"); sb.Append(System.Net.WebUtility.HtmlEncode(evt.reason)); sb.Append("</td>");
                    sb.Append("</tr>");
                }


                sb.Append("</table>");
                sb.Append("</body>");
                sb.Append("</html>");

                // Any exception thrown while displaying is caught below and reported through eMsg
                // like a build failure.
                Functions.ShowReportViewer(sb.ToString(), ReportTypes.EmailFailureReport, "Email Failure Report");

                return true;
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
            }

            return false;
        }
    }
}
