using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace BankIntegration.Models
{
    /// <summary>
    /// Represents Bank Batch object sent by the banking api through
    /// the GetBankBatch method
    /// </summary>
    public class BankBatch
    {
        public int Id { get; set; }
        public int BankBatchId { get; set; }
        public DateTime BatchDate { get; set; }
        public int BankId { get; set; }
        public bool Success { get; set; }
        public int AttributeDataCount { get; set; }
        public int TransactionCount { get; set; }
        public int LockboxCheckCount { get; set; }
        public int CheckCount { get; set; }
        public int PaymentCount { get; set; }
        public int StatementCount { get; set; }
        public bool LockboxSuccess { get; set; }
        public bool TransactionSuccess { get; set; }
        public bool StatementAlertSent { get; set; }
        public int Source { get; set; }

        private List<LockboxRecord> _lockboxRecords = new List<LockboxRecord>();

        /// <summary>
        /// Initializes a new <see cref="BankBatch"/>
        /// </summary>
        /// <param name="postingDate">
        /// The posting date for the batch
        /// </param>
        public BankBatch(DateTime postingDate)
        {
            // BatchDate must be set before GetBankBatchId runs, because the id is derived from it.
            BatchDate = postingDate;
            // BankBatchId is still 0 here, so the id always comes from the date. For example, 5
            // March 2024 gives 20240305.
            BankBatchId = GetBankBatchId();
            // This replaces the list made by the field initializer, so every new batch starts with
            // no records.
            _lockboxRecords = new List<LockboxRecord>();
        }

        /// <summary>
        /// List of lockbox transactions for this batch
        /// </summary>
        public ReadOnlyCollection<LockboxRecord> LockboxTransactions => _lockboxRecords.AsReadOnly();

        /// <summary>
        /// Adds the collection of <see cref="LockboxRecord"/>s to this batch 
        /// </summary>
        /// <param name="lockboxRecords">The collection of <see cref="LockboxRecord"/>s to be added</param>
        public void AddLockboxRecords(IEnumerable<LockboxRecord> lockboxRecords)
        {
            // A null collection is ignored rather than rejected. Duplicates are not filtered.
            if (lockboxRecords == null)
            {
                return;
            }

            _lockboxRecords.AddRange(lockboxRecords);
        }

        /// <summary>
        /// Returns the appropriate value for the BankBatchId.
        /// </summary>
        /// <returns>
        /// Either the actual number of the BankBatchId's current value or an
        /// integer version of the BatchDate
        /// </returns>
        private int GetBankBatchId()
        {
            // Keeps any id that is already positive, so a second call never overwrites a real id
            // with the date form.
            if (BankBatchId > 0)
            {
                return BankBatchId;
            }

            // An eight-digit yyyyMMdd value always fits in an int. If the parse fails, intValue
            // stays 0.
            int.TryParse(BatchDate.ToString("yyyyMMdd"), out int intValue);

            return intValue;
        }
    }
}
