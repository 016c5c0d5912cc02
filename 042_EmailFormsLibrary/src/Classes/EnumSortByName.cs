using System;
using System.Collections.Generic;

namespace EmailFormsLibrary
{
    /// <summary>
    /// Orders enum values by their names as shown, with underscores read as spaces, so that a list
    /// of setting types comes out in the order EmailTypeSorter gives the settings.
    /// </summary>
    public class EnumSortByName : IComparer<Enum>, IComparer<EmailLibrary.Email.EmailSettingTypes>
    {
        public int Compare(Enum x, Enum y)
        {
            return String.Compare(x.ToString().Replace("_", " "), y.ToString().Replace("_", " "));
        }

        public int Compare(EmailLibrary.Email.EmailSettingTypes x, EmailLibrary.Email.EmailSettingTypes y)
        {
            return Compare((Enum)x, (Enum)y);
        }
    }
}
