/*
 * A stored positive pay check: the fields of NewPositivePay without company ID or service, plus
 * PositivePayID, SubmitDate, download state and ImportFileName.
 */
using System;

namespace TALBERO.DataVault.Sdk {
    public class PositivePay : ResourceType {
        public long PositivePayID { get; set; }
        /// <summary>
        /// ABANumber and IsVoid are non-nullable here although NewPositivePay allows null for both.
        /// </summary>
        public decimal ABANumber { get; set; }
        public decimal AccountNumber { get; set; }
        public decimal CheckNumber { get; set; }
        public decimal CheckAmount { get; set; }
        public DateTime IssueDate { get; set; }
        public string PayeeDescription { get; set; }
        public bool IsVoid { get; set; }
        public DateTime SubmitDate { get; set; }
        public bool IsDownloaded { get; set; }
        /// <summary>
        /// DownloadDate is nullable while IsDownloaded is a plain flag.
        /// </summary>
        public DateTime? DownloadDate { get; set; }
        public string ImportFileName { get; set; }
    }
}
