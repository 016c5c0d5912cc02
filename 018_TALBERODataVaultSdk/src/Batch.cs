/*
 * Carries one Batch record as a ResourceType with no behavior: a batch ID, a data date and, for
 * each of transactions, checks, lockbox checks, statements, payments and attribute data, an int
 * Count beside an int TotalCount, all zero until set.
 */
using System;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// An object that represents a Batch from the TALBEROBatch table in DataVault.
    /// </summary>
    public class Batch : ResourceType
    {
#pragma warning disable 1591
        public long BatchID { get; set; }
        public DateTime BatchDataDate { get; set; }
        public int TransactionCount { get; set; }
        public int CheckCount { get; set; }
        public int LockboxCheckCount { get; set; }
        public int StatementCount { get; set; }
        public int PaymentCount { get; set; }
        public int AttributeDataCount { get; set; }
        public int TransactionTotalCount { get; set; }
        public int CheckTotalCount { get; set; }
        public int LockboxCheckTotalCount { get; set; }
        public int StatementTotalCount { get; set; }
        public int PaymentTotalCount { get; set; }
        public int AttributeDataTotalCount { get; set; }
#pragma warning restore 1591
    }
}
