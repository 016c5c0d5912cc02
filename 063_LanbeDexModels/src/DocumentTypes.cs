/*
 * Document type codes; SetDocumentTypes sends the integer value of each member, so reordering the
 * members changes what is sent.
 */
namespace LanbeDex.Models
{
    public enum DocumentTypes
    {
        All = 0,
        AccountAnalysisDocument,
        TimeCdDocuments,
        DepositStatements,
        LoanBillingDocuments,
        ChargebackNoticeReturnedItemDeposit,
        AchChargebackNotice
    }
}
