using System;
using System.Security;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Result of an ApiTask call. Exactly one path sets its fields: exception, invalid token, file,
    /// error, or parsed result.
    /// </summary>
    public class ApiTaskInfo<TResourceType> : HttpTaskInfo where TResourceType : ResourceType
    {
        /// <summary>
        /// Error, AuthResult and Result are never null by default, so callers can read them without
        /// null checks.
        /// </summary>
        public ApiTaskInfo()
        {
            Error = new Error();
            AuthResult = new AuthResult();
            Result = new Result<TResourceType>();
            File = null;
        }

        // True when results are valid
        public bool Succeeded { get; set; }

        // Authentication succeed
        // false = Authentication failed, check AuthResult.Status and AuthResult.Message
        // true = Authentication succeeded
        public bool AuthSucceeded { get; set; }

        /// <summary>
        /// Stays null when the request failed before a response was read; it is false only for 401
        /// or 403.
        /// </summary>
        public Nullable<bool> IsTokenValid { get; set; }

        // True when the API returned an error
        public bool HasError { get; set; }

        // API error details
        public Error Error { get; set; }

        // TALBERO DataVault Authentication Results
        public AuthResult AuthResult { get; set; }

        // Result of the query
        public Result<TResourceType> Result { get; set; }

        // TALBERO DataVault API File Download Results
        public byte[] File { get; set; }

        // Content type of the downloaded file
        public string FileType { get; set; }

    } // ApiTaskInfo
}
