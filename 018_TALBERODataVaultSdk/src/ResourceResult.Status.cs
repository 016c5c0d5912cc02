/*
 * Base result for resource calls, with flags and details for overall success, authentication,
 * service errors and caught exceptions. EditorBrowsable hides it from editor completion lists.
 */
using System.ComponentModel;
using System.Security;

namespace TALBERO.DataVault.Sdk
{
    //ResourceResult<TResourceType>
    [EditorBrowsable(EditorBrowsableState.Never)]
    public class ResourceResult<TResourceType>
        where TResourceType : ResourceType
    {

        #region AuthResult
        //Succeeded <bool>
        public bool Succeeded { get; set; }
        public bool AuthSucceeded { get; set; }
        public bool HasError { get; set; }
        public AuthResult AuthResult { get; set; }
        public Error Error { get; set; }

        /// <summary>
        /// Same exception fields as TaskInfo, keeping the message text and numeric code.
        /// </summary>
        public bool HasException { get; set; }
        public string ExceptionMessage { get; set; }
        public int ExceptionCode { get; set; }

        #endregion

    }
}
