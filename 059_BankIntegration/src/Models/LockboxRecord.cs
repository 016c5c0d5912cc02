/*
 * Carries one lockbox item as plain settable properties, with no checks on their values.
 * GetExternalId is the only logic: it renders ExternalId as a zero-padded string of fixed width.
 */
using System;

namespace BankIntegration.Models
{
    public class LockboxRecord
    {
        /// <summary>
        /// Minimum width of the string returned by GetExternalId.
        /// </summary>
        private const int ExternalIdLength = 10;

        public int RecordId { get; set; }
        public int UnitAccountId { get; set; }
        public DateTime PostingDate { get; set; }
        public string Description { get; set; }
        public string RefNumber { get; set; }
        public int PostingCodeId { get; set; }
        public int ARTransactionId { get; set; }
        public bool Matched { get; set; }
        public bool Posted { get; set; }
        public int Source { get; set; }
        public string ExtraData { get; set; }
        public int BatchId { get; set; }
        public int BankBatchId { get; set; }
        public long BankPrimaryKey { get; set; }
        public int BankDataType { get; set; }
        public string BankDataSource { get; set; }
        public long ParentId { get; set; }
        public decimal ItemAmount { get; set; }
        public long BankAccountNumber { get; set; }
        public string MatchType { get; set; }
        public bool DoNotProcess { get; set; }
        public long ExternalId { get; set; }
        public string ErrorMessage { get; set; }
        public string UnitAccountNumber { get; set; }
        public string LockboxCode { get; set; }

        public string GetExternalId()
        {
            string result = ExternalId.ToString();

            // Longer values are returned as they are, not cut; a value of exactly ten digits also
            // comes back unchanged, since it gets zero padding.
            if (result.Length > ExternalIdLength)
            {
                return result;
            }

            // Pads on the left, e.g. 12345 gets five zeros and becomes "0000012345".
            result = (new String('0', ExternalIdLength - result.Length)) + result;

            return result;
        }
    }
}
