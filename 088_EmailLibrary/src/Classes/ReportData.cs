/*
 * Groups the send results of one batch with its subject, campaign ID and the CampaignIdInHeader
 * flag. The result list is stored as passed, not copied.
 */
using System.Collections.Generic;

namespace EmailLibrary.Classes
{
    public class ReportData
    {
        public string Subject { get; set; }
        public string CampaignID { get; set; }
        public bool CampaignIdInHeader { get; set; }
        public List<EmailResult> ResultData { get; set; }

        public ReportData(string subject, string campaignId, bool campaignIdInHeader, List<EmailResult> resultData)
        {
            this.Subject = subject;
            this.CampaignID = campaignId;
            this.CampaignIdInHeader = campaignIdInHeader;
            this.ResultData = resultData;
        }
    }
}
