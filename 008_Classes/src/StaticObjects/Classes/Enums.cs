namespace StaticObjects.Classes
{
    public class Enums
    {
        /// <summary>
        /// Error-log categories; adding members at the end keeps the numeric values of the existing
        /// ones unchanged.
        /// </summary>
        public enum ErrorLogTypes
        {
            UserSettingsBlank,
            AlertOffCount,
            ARBasisMismatchOnApplication,
            /// <summary>A diagnostic line (Common_Objects writes the resolved settings path).</summary>
            Debug,
            /// <summary>An error the main window (005 frmMain) writes for the event log.</summary>
            EventLog
        }
    }
}
