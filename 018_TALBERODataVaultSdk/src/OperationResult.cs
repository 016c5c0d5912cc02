using System.Collections.Generic;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Gets the result data from the API operation.
    /// </summary>
    public class OperationResult : ResourceType
    {
        /// <summary>
        /// The method name that was called.
        /// </summary>
        public string OperationName { get; set; }

        /// <summary>
        /// True if the call was successful.
        /// False if the call failed.
        /// </summary>
        public bool Succeeded { get; set; }

        /// <summary>
        /// The OperationResult.Message will contain the response information on success or the error message from an error.
        /// </summary>
        public string Message { get; set; }
    }

    /// <summary>
    /// Gets the result data from the API operation.
    /// </summary>
    public class OperationResult<T> : OperationResult
    {
        /// <summary>
        /// The result data or values on success or the error data on failure.
        /// </summary>
        public List<T> Data { get; set; }
    }
}
