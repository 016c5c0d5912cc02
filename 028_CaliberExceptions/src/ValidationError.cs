using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace Caliber.Exceptions
{
    /// <summary>
    /// Lower numbers are more severe, as ErrorLevel reports.
    /// </summary>
    public enum ValidationErrorSeverity
    {
        Critical = 1,  //MUST be fixed, can never be saved or posted.
        Warning = 2,   //SHOULD not be be saved, can still be saved or posted.
        Info = 3,      //WARNING to user, can proceed without fixing.
        // The name the invoice payment form (005) gives Critical.
        Severe = Critical,
        // The names the invoice entry form (077) gives the levels: what blocks processing, what an
        // administrator may override, and what only the error's roles (or a manual override) may.
        ProcessingErrors = Critical,
        AdminOverride = Warning,
        NonAdminOverride = Info
    }

    /// <summary>
    /// One validation result with a severity and the roles that may override it.
    /// </summary>
    public class ValidationError
    {
        public ValidationErrorSeverity Severity { get; set; }
        public string Message { get; set; }
        public bool AllowManualOverride { get; set; }
        public ReadOnlyCollection<string> RolePropertiesForOverride
        {
            get { return _roleProperties.AsReadOnly(); }
        }
        
        List<string> _roleProperties = new List<string>();

        /// <summary>
        /// Defaults to Info, the least severe level.
        /// </summary>
        public ValidationError()
        {
            Severity = ValidationErrorSeverity.Info;
        }

        public ValidationError(string sMessage)
        {
            Message = sMessage;
            Severity = ValidationErrorSeverity.Info;
        }

        public ValidationError(string sMessage, ValidationErrorSeverity eSeverity)
        {
            Message = sMessage;
            Severity = eSeverity;
        }

        public ValidationError(string sMessage, ValidationErrorSeverity eSeverity, params string[] sRoleProperties)
        {
            Message = sMessage;
            Severity = eSeverity;
            _roleProperties.AddRange(sRoleProperties);
        }

        /// <summary>
        /// Returns 1 for Critical up to 3 for Info, so the smaller value is more severe.
        /// </summary>
        public int ErrorLevel()
        {
            return (int)Severity;
        }

        /// <summary>
        /// Depends only on severity; Critical is the one level that blocks. AllowManualOverride and
        /// the role list are not consulted here.
        /// </summary>
        public bool AllowOverride()
        {
            return (Severity == ValidationErrorSeverity.Info || Severity == ValidationErrorSeverity.Warning);
        }

        /// <summary>
        /// Non-critical messages get an "(Overridable)" suffix, matching AllowOverride.
        /// </summary>
        public override string ToString()
        {
            if (Severity == ValidationErrorSeverity.Critical)
            {
                return Message;
            }
            return Message + " (Overridable)";
        }
    }
}
