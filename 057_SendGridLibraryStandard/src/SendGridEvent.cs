/*
 * Plain data holder for one mail event record, filled by a caller or a deserializer. Only
 * ProcessDate has logic: it derives a local time from the Unix-seconds timestamp when that is
 * positive.
 */
using System;

namespace SendGridLibraryStandard
{
	/*
    https://sendgrid.com/docs/API_Reference/Webhooks/event.html
    */

    public class SendGridEvent
    {
        public string email { get; set; }
        public long timestamp { get; set; }
        private DateTime mProcessDate;
        public DateTime ProcessDate
        {
            get
            {
                // A timestamp of zero or below falls back to the value last assigned to
                // ProcessDate. Once timestamp is positive, assigning ProcessDate has no visible
                // effect.
                if (timestamp > 0)
                {
                    DateTimeOffset dateTimeOffset = DateTimeOffset.FromUnixTimeSeconds(this.timestamp);
                    return dateTimeOffset.DateTime.ToLocalTime();
                }
                else
                {
                    return mProcessDate;
                }
            }

            set { mProcessDate = value; }
        }

        /// <summary>
        /// The @ prefix lets the keyword event serve as the property name.
        /// </summary>
        public string @event { get; set; }
        public string smtp_id { get; set; }
        public string useragent { get; set; }
        public string IP { get; set; }
        public string sg_event_id { get; set; }
        public string sg_message_id { get; set; }
        public string reason { get; set; }
        public string status { get; set; }
        public string response { get; set; }
        public string tls { get; set; }
        public string url { get; set; }
        public int attempt { get; set; }
        public string category { get; set; }
        public string type { get; set; }
        public string CustomerID { get; set; }
    }
}
