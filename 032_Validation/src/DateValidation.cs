/*
 * Decides whether entries may be posted to a new date by measuring its distance from today and
 * from the original date against a day limit. Dates listed in AllowedDates pass at once. Otherwise
 * the dates are cut to midnight and their whole-day gaps are checked in order. The first gap over
 * the limit sets ErrorMessage to a confirmation question and returns false.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Validation
{
    public class DateValidation
    {
        /// <summary>
        /// Limit in days; zero or negative skips every range check in ValidateDate.
        /// </summary>
        private int mpostinglimitdays;
        private List<DateTime> malloweddates;
        /// <summary>
        /// Starts empty and is written only when ValidateDate returns false, so after a true result
        /// it still holds any earlier text.
        /// </summary>
        private string sMessage = "";



        public DateValidation(int postinglimitdays)
        {
            mpostinglimitdays = postinglimitdays;
        }

        public string ErrorMessage
        {
            get
            {
                return sMessage;
            }
        }

        /// <summary>
        /// Created empty on first read, so callers can add exception dates without setting it up.
        /// </summary>
        public List<DateTime> AllowedDates
        {
            get
            {
                if (malloweddates == null)
                {
                    this.malloweddates = new List<DateTime>();
                }

                return this.malloweddates;
            }
        }

        public bool ValidateDate(DateTime newdate, DateTime origdate)
        {
            // Compares the full DateTime, time of day included, because this runs before the date
            // is cut to midnight.
            if (this.AllowedDates.Contains(newdate))
            {
                return true;
            }
            else
            {
                if (this.mpostinglimitdays > 0)
                {
                    DateTime postingdate = new DateTime(newdate.Year, newdate.Month, newdate.Day, 0, 0, 0);
                    origdate = new DateTime(origdate.Year, origdate.Month, origdate.Day, 0, 0, 0);
                    DateTime currentdate = DateTime.Today;
                    currentdate = new DateTime(currentdate.Year, currentdate.Month, currentdate.Day, 0, 0, 0);

                    // DayDiffDays returns the unsigned gap, so a date 45 days before or after
                    // today both count as 45.
                    long frompostdate = DayDiffDays(currentdate, postingdate);
                    long fromcurrentdate = DayDiffDays(postingdate, currentdate);
                    long fromorigdate = DayDiffDays(origdate, postingdate);

                    // A posting date on the same calendar day as the original passes without any
                    // range check.
                    if (postingdate != origdate)
                    {
                        // With a limit of 30, a date 45 days from today fails here. A date 10 days
                        // from today but 40 days from the original fails at the next check.
                        if (frompostdate > this.mpostinglimitdays)
                        {
                            sMessage = "You are attempting to post to a date that is beyond the specified limit of " + this.mpostinglimitdays.ToString() + " days from today. Do you wish to continue posting these entries with a posting date of " + postingdate.ToShortDateString() + "?";
                            return false;
                        }
                        else if (fromorigdate > this.mpostinglimitdays)
                        {
                            sMessage = "You are attempting to post to a date that is beyond the specified limit of " + this.mpostinglimitdays.ToString() + " days from " + origdate.ToShortDateString() + ". Do you wish To Continue posting these entries With a posting Date Of " + postingdate.ToShortDateString() + "?";
                            return false;
                        }
                        else if (Math.Abs(fromcurrentdate) > this.mpostinglimitdays)
                        {
                            sMessage = "You are attempting to a date that is beyond the specified limit of " + this.mpostinglimitdays.ToString() + " days before today. Do you wish to continue posting these entries with a posting date of " + postingdate.ToShortDateString() + "?";
                            return false;
                        }

                        return true;
                    }
                    else
                    {
                        return true;
                    }
                }
                else
                {
                    return true;
                }
            }
        }

        /// <summary>
        /// Returns the absolute number of whole days between the dates; swapping the arguments
        /// gives the same result.
        /// </summary>
        private int DayDiffDays(DateTime date1, DateTime date2)
        {
            int diffDays = 0;

            if (date1 == date2)
            {
                diffDays = 0;
            }
            else if (date1 > date2)
            {
                diffDays = (int)date1.Subtract(date2).TotalDays;
            }
            else
            {
                diffDays = (int)date2.Subtract(date1).TotalDays;
            }

            return diffDays;
        }

    }
}
