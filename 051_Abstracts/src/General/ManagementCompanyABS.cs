/*
 * Holds a posting window in days and checks whether a date lies outside that window around the
 * current moment.
 */
using System;

namespace Abstracts.General
{
    public class ManagementCompanyABS
    {
        public int PostingLimitDays { get; set; }
        public GLDescriptionSettingsABS GLDescriptionSettings { get; set; }
        
        public bool PostingDateExceedsLimit(DateTime dtDateTime)
        {
            // Example: with 30 days, a date 31 days ahead or 31 days behind exceeds the limit;
            // time of day counts.
            return dtDateTime > DateTime.Now.AddDays(this.PostingLimitDays) || dtDateTime < DateTime.Now.AddDays(this.PostingLimitDays * -1);
        }
    }
}
