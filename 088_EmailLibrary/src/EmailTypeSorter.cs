/*
 * Orders EmailSetting objects by their ToString display text, using the culture-sensitive
 * String.Compare.
 */
using EmailLibrary.Classes;
using System;
using System.Collections.Generic;

namespace EmailLibrary
{
    public class EmailTypeSorter : IComparer<EmailSetting>
    {
        public int Compare(EmailSetting x, EmailSetting y)
        {
            return String.Compare(x.ToString(), y.ToString());
        }
    }
}
