/*
 * Holds one association client record as plain auto-properties with no behavior; nothing in the
 * class loads, validates or saves it. Most value-type fields are nullable so a caller can tell an
 * unset column from false or zero, while ClientId, DivisionId and StatementLateFeeType are plain
 * value types that default to 0.
 */
using System;
using AlmeVo;
using static AlmeVo.Enums;

namespace CommonClasses
{
    public class HomeownersAssociation
    {
        /// <summary>
        /// Non-nullable, so an instance that was never filled reports 0 rather than null.
        /// </summary>
        public int ClientId { set; get; }
        public int DivisionId { set; get; }
        public Nullable<bool> ShowInTreeview { set; get; }
        public string ClientName { set; get; }
        public string LegalName { set; get; }
        public string ClientCode { set; get; }
        public Nullable<int> ClientType { set; get; }
        public Nullable<int> ManagerId { set; get; }
        public Nullable<int> ParentId { set; get; }
        public Nullable<int> ParentType { set; get; }
        public string Ein { set; get; }
        public Nullable<int> ArBasis { set; get; }
        public Nullable<int> ApBasis { set; get; }
        public Nullable<int> ApGlAccountId { set; get; }
        public Nullable<int> FyStartMonth { set; get; }
        public Nullable<int> LastPaymentGlAccountId { set; get; }
        public Nullable<int> StatementLayoutId { set; get; }
        public Nullable<bool> UseDefaultStatementSettings { set; get; }
        public Nullable<bool> CombineTAccts { set; get; }
        public Nullable<bool> GroupSubTotal { set; get; }
        public Nullable<bool> ZeroBalanceStatements { set; get; }
        public Nullable<bool> AchStatements { set; get; }
        public string StatementNote { set; get; }
        public Nullable<int> StatementFrequency { set; get; }
        public Nullable<int> StatementDay { set; get; }
        public Nullable<int> StatementLateDays { set; get; }
        /// <summary>
        /// A fixed late-fee amount and a late-fee percentage are held side by side; nothing in this
        /// class chooses between them.
        /// </summary>
        public Nullable<decimal> StatementLateFee { set; get; }
        public Nullable<bool> CostCenters { set; get; }
        public Nullable<int> ForceBudgetedGl { set; get; }
        public Nullable<int> NpComplianceId { set; get; }
        public Nullable<int> NpDelinquencyId { set; get; }
        public Nullable<int> Xid { set; get; }
        public Nullable<int> RetainedEarningsGlAccountId { set; get; }
        public Nullable<bool> UsePriorAccountNumbers { set; get; }
        public string CollectionPolicy { set; get; }
        public Nullable<int> AppliedPaymentSortType { set; get; }
        /// <summary>
        /// Active is a string while Inactive below is a nullable bool; the two are separate
        /// properties and nothing here keeps them consistent.
        /// </summary>
        public string Active { set; get; }
        public Nullable<bool> AccountNumbersRun { set; get; }
        public Nullable<bool> IsTrainingClient { set; get; }
        public Nullable<decimal> WorkingCapital { set; get; }
        public Nullable<bool> UseCaliberWeb { set; get; }
        public Nullable<bool> EnableCentralDisbursing { set; get; }
        public Nullable<int> LastPaymentCcid { set; get; }
        public Nullable<decimal> StatementLateFeePercentage { set; get; }
        /// <summary>
        /// A non-nullable byte, unlike the nullable late-fee amount and percentage, so it cannot
        /// represent a missing value.
        /// </summary>
        public byte StatementLateFeeType { set; get; }
        public Nullable<bool> UseSpecifiedRemitAddress { set; get; }
        public Nullable<int> ReserveRetainedEarningsGlAccountId { set; get; }
        public Nullable<bool> Inactive { set; get; }
        public string AchDescription { set; get; }
        public Nullable<int> MaxUnits { set; get; }
        public string ApGlSetting { set; get; }
        public Nullable<int> MainModule { set; get; }
        public Nullable<int> IcolligoAssociationId { set; get; }
        public string IcolligoAuthCode { set; get; }
        public Nullable<bool> OverrideDefaultWoTemplate { set; get; }
        public Nullable<int> OverrideTemplateId { set; get; }
    }
}
