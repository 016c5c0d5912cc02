namespace Caliber.TaskAgent.Models
{
    /// <summary>
    /// Result class for Import Lockbox Transactions method.
    /// </summary>
    public class LockboxImportResponse
    {
        /// <summary>
        /// Status text for the file as a whole, kept apart from the per-transaction status.
        /// </summary>
        public string FileStatus { get; set; }
        public string TransactionStatus { get; set; }

        public LockboxImportResponse(string fileStatus, string transactionStatus)
        {
            FileStatus = fileStatus;
            TransactionStatus = transactionStatus;
        }
    }
}
