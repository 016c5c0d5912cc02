/*
 * Concrete recurrence whose constructor sets Frequency to -1 after the base constructor runs.
 */
using Abstracts.AP.Recurrence;
using Abstracts.General;

namespace APBusiness.Models.Recurrence
{
    public class Recurrence : RecurrenceABS
    {
        #region --constructors--
        public Recurrence()
            : base()
        {
            Frequency = -1;
        }
        #endregion
    }
}
