// Stand-in for the maker's Integrations library: namespace Integrations.Banking (integrated banks, their
// check images and lockbox batches). Only the members the project's files call.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.IO;

namespace Integrations.Banking
{
    /// <summary>The integration partners the banking features support, by their IntegrationPartnerID (the ids of AlmeVo.Enums.IntegrationPartners).</summary>
    public enum SupportedBankIntegrationPartners
    {
        EWB = 3
    }

    /// <summary>The bank partner a connector is built for.</summary>
    public class BankIntegrationPartner
    {
        public int IntegrationPartnerID { get; set; }
        public string CompanyName { get; set; }
        public string Token { get; set; }
        /// <summary>The management company the bank serves (its MgmtCoID).</summary>
        public int CustomerId { get; set; }
        /// <summary>The AdvancedIntegrationBanks value of the bank's integration.</summary>
        public int BankIntegrator { get; set; }
        public string BaseUrl { get; set; }
        public string ClientId { get; set; }
        public string ClientSecret { get; set; }
    }

    /// <summary>Bank partners the statement lists tell apart by their IntegrationPartnerID.</summary>
    public static class BankPartner
    {
        public enum IntegrationPartnerIDs
        {
            /// <summary>Lists its statements as "date - type" (the type also names the statement to fetch).</summary>
            Gingham = 16
        }
    }

    /// <summary>What every bank connector offers.</summary>
    public interface IIntegratedBank
    {
        CheckImage GetApCheckImage(string customerId, string hoaId, string bankAccountNumber, DateTime postingDate, string checkNumber);
        CheckImage GetArCheckImage(string customerId, string hoaId, string bankAccountNumber, DateTime postingDate, object transactionId);
        bool HasApCheckImage(string customerId, string hoaId, string bankAccountNumber, DateTime postingDate, string checkNumber);
        BankBatch GetBankBatch(string customerId, DateTime batchDate, int bankId);
        BankBatch GetBankBatch(string customerId, DateTime batchDate, List<string> lockboxCodes, int bankId);
        byte[] GetBankStatement(string customerId, string associationId, DateTime statementDate, string bankAccountNumber);
        List<DateTime> GetBankStatementDates(string customerId, string associationId, string bankAccountNumber, DateTime startDate, DateTime endDate);
        void PostPositivePayFile(string customerId, string[] hoaIds, byte[] positivePayFile);
        void StopPayment(string customerId, string associationId, string accountType, double amount, string bankAccountNumber, DateTime checkDate, string checkNumber, string payeeName);
    }

    /// <summary>Both sides of a check.</summary>
    public class CheckImage
    {
        public Bitmap FrontOfCheck { get; set; }
        public Bitmap BackOfCheck { get; set; }

        /// <summary>Decodes a base64 image.</summary>
        public static Bitmap ConvertToBitmap(string base64EncodedString)
        {
            if (string.IsNullOrEmpty(base64EncodedString)) throw new ArgumentNullException(nameof(base64EncodedString));
            byte[] bytes = Convert.FromBase64String(base64EncodedString);
            using (var stream = new MemoryStream(bytes))
            {
                // Bitmap keeps reading its stream, so it is copied before the stream closes.
                using (var image = new Bitmap(stream)) return new Bitmap(image);
            }
        }

        /// <summary>Decodes an image from its bytes.</summary>
        public static Bitmap ConvertToBitmap(byte[] bytes)
        {
            if (bytes == null || bytes.Length == 0) throw new ArgumentNullException(nameof(bytes));
            using (var stream = new MemoryStream(bytes))
            using (var image = new Bitmap(stream)) return new Bitmap(image);
        }
    }

    /// <summary>One day's lockbox records from one bank.</summary>
    public class BankBatch
    {
        private readonly List<LockboxRecord> _lockboxRecords = new List<LockboxRecord>();

        public BankBatch(DateTime batchDate, int bankId)
        {
            BatchDate = batchDate;
            BankId = bankId;
        }

        public DateTime BatchDate { get; set; }
        public int BankId { get; set; }
        public ReadOnlyCollection<LockboxRecord> LockboxTransactions => _lockboxRecords.AsReadOnly();
        /// <summary>The stored batch row's ID, set from SaveBankBatch's @NewID.</summary>
        public int Id { get; set; }
        public int BankBatchId { get; set; }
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

        public void AddLockboxRecords(IEnumerable<LockboxRecord> lockboxRecords)
        {
            if (lockboxRecords != null) _lockboxRecords.AddRange(lockboxRecords);
        }
    }

    /// <summary>One payment line a bank reports.</summary>
    public class LockboxRecord
    {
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
    }
}
