/*
 * Describes one NSF item: account and type, optional check number, amount and fee, its source and
 * expiry date, ACH company, file and individual details, check image types and dates, a trace
 * number, and the state of an NSF request tied to it.
 */
using System;

namespace TALBERO.DataVault.Sdk {
    public class Nsf : ResourceType {
        /// <summary>
        /// NsfID is a long here while NewNsfRequest.NsfID is a string, so passing this ID into a
        /// request means converting it to text.
        /// </summary>
        public long NsfID { get; set; }
        public DateTime NsfDate { get; set; }
        public decimal AccountNumber { get; set; }
        public string AccountType { get; set; }
        public decimal? CheckNumber { get; set; }
        public decimal? CheckAmount { get; set; }
        public decimal? FeeAmount { get; set; }
        public string NsfSource { get; set; }
        /// <summary>
        /// NsfDate and NsfExpireDate are non-nullable, so an unset value reads as
        /// DateTime.MinValue.
        /// </summary>
        public DateTime NsfExpireDate { get; set; }
        public string AchCompanyID { get; set; }
        public string AchCompanyName { get; set; }
        public string AchFileID { get; set; }
        public string AchIndividualID { get; set; }
        public string AchIndividualName { get; set; }
        public string CheckFrontFileType { get; set; }
        public string CheckBackFileType { get; set; }
        public DateTime? CheckProcessedDate { get; set; }
        public DateTime? CheckEffectiveDate { get; set; }
        public string SourceTraceNumber { get; set; }
        /// <summary>
        /// NsfRequestID through NsfRequestErrorCode describe that request; NsfRequestReason,
        /// FundingDetails and ReferenceID share their names with the fields of NewNsfRequest.
        /// </summary>
        public string NsfRequestID { get; set; }
        public string NsfRequest { get; set; }
        public string NsfRequestReason { get; set; }
        public string FundingDetails { get; set; }
        public string NsfRequestStatus { get; set; }
        public string ReferenceID { get; set; }
        public DateTime? NsfRequestSubmitDate { get; set; }
        public string NsfRequestErrorMessage { get; set; }
        public bool? NsfRequestHasError { get; set; }
        public int? NsfRequestErrorCode { get; set; }
    }
}
