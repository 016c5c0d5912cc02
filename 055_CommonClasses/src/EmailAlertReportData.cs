/*
 * Carries one alert's report: ID, subject, campaign ID, a header flag for that ID, and untyped
 * result data that callers must cast.
 */
namespace CommonClasses
{
    public class EmailAlertReportData
    {
        public int AlertID { set; get; }
        public string Subject { set; get; } = "";
        public string CampaignID { set; get; } = "";
        public bool CampaignIdInHeader { set; get; }
        public object ResultData { set; get; }

        public EmailAlertReportData(int alertID, string subject, string campaignID, bool campaignIdInHeader, object resultData)
        {
            AlertID = alertID;
            // Every argument is assigned as given, so passing null replaces the empty-string
            // defaults.
            Subject = subject;
            CampaignID = campaignID;
            CampaignIdInHeader = campaignIdInHeader;
            ResultData = resultData;
        }
    }
}
