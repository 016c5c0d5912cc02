/*
 * Holds one management company's settings as plain properties: contact details, statement rules,
 * account numbering, payment and vendor options, and the include flags as a parsed ApGlSetting
 * object. The constructor gives a handful of properties starting values. Every other property
 * keeps its type default (false, 0, null or DateTime.MinValue) until a caller assigns it.
 */
using System;

namespace Telmevia.Base.Models {
	/// <summary>
	///  The MgmtCoSetting class object contains the MgmtCoSetting table rows associated with the
	///  management company
	/// </summary>
	public class MgmtCoSetting {
		#region shared public members

		public int MgmtCoId { get; set; }
		public string Name { get; set; }
		public string Address1 { get; set; }
		public string Address2 { get; set; }
		public string City { get; set; }
		public string State { get; set; }
		public string ZipCode { get; set; }
		public string Country { get; set; }
		/// <summary>
		/// Null until assigned, because the constructor creates no logo data.
		/// </summary>
		public byte[] LogoBlob { get; set; }
		public bool StatementCombineTAccts { get; set;}
		public bool StatementGroupSubTotal { get; set; }
		public int StatementFrequency { get; set; }
		public int StatementDay { get; set; }
		public int StatementLateDay { get; set; }
		public decimal StatementLateFee { get; set; }
		public bool StatementZeroBalance { get; set; }
		public bool StatementAch { get; set; }
		public bool StatementDelinquent { get; set; }
		public string StatementNote { get; set; }
		public int AcceptedPaymentTypes { get; set; }
		public PeriodClosingTypes PeriodClosingType { get; set; }
		public AccountNumberSettings AccountNumberSetting { get; set; }
		public int AccountNumberMinLength { get; set; }
		public bool AccountNumberUseDelimiter { get; set; }
		public bool AccountNumberUseSuffix { get; set; }
		public bool MaintenanceCompany { get; set; }
		public bool DefaultSalesTaxOnLabor { get; set; }
		public string Phone { get; set; }
		public string Fax { get; set; }
		public string SalesTaxCode { get; set; }
		public string AchStatementNote { get; set; }
		public bool UsePayLease { get; set; }
		public bool EnableCentralDisbursing { get; set; }
		public bool UseTelmeviaWeb2 { get; set; }
		/// <summary>
		/// Not set by the constructor, so it holds DateTime.MinValue until assigned.
		/// </summary>
		public DateTime DateCreated { get; set; }
		public DateTime LastModified { get; set; }

		#endregion

		#region extended to ManagementCompany table
		public decimal StatementLateFeePercentage { get; set; }
		public LateFeeTypes StatementLateFeeType { get; set; }
		public string PayLeaseMgmtCoId { get; set; }
		public int PostingLimitDays { get; set; }
		/// <summary>
		/// Despite the Id suffix, this holds the parsed flag object, not a number. It is null until
		/// assigned, so reading a flag or calling ToString on it beforehand throws
		/// NullReferenceException.
		/// </summary>
		public ApGlSetting ApGlSettingId { get; set; }
		public bool UseResaleDocs { get; set; }
		public int CustomerId { get; set; }
		public bool EnableThirdPartyVendorPayments { get; set; }
		public bool TrackVendorInsurance { get; set; }
		public bool UseWordPrintDialog { get; set; }
		public bool NoInsuranceIsExpired { get; set; }
		public bool UseRental { get; set; }
		public bool ApAppendLongDesc { get; set; }
		public bool DoubleNames { get; set; }
		public bool AssignUsersBasedOnCostCenters { get; set; }
		public bool EnableDelinquencyInterest { get; set; }
		public bool UseOfficialAddress { get; set; }
		public bool AbbreviateStub { get; set; }
		public bool DisableAlerts { get; set; }
		public decimal NsfFee { get; set; }
		public bool AutoFines { get; set; }
		public DateTime LogoLastChangeDate { get; set; }
		public bool PromptForVendorRating { get; set; }
		public string Website { get; set; }
		public string CalPortalHeader { get; set; }
		public bool PreviewPartner { get; set; }
		public bool AllowCompanyMgmt { get; set; }
		public string BankingBeneficialOwnerName { get; set; }
		#endregion

		#region Constructor

		/// <summary>
		/// Default constructor
		/// </summary>
		public MgmtCoSetting() {
			// Object initializers run after the constructor, so they override these starting
			// values.
			StatementDay = 15;
			StatementLateDay = 15;
			// Fixed is the zero value of LateFeeTypes, and Tiered on the last line is the zero
			// value of PeriodClosingTypes, so both assignments restate what the fields would hold
			// anyway.
			StatementLateFeeType = LateFeeTypes.Fixed;
			StatementZeroBalance = true;
			AccountNumberUseDelimiter = true;
			// Manual replaces Global, which is the zero value an unset field would hold.
			AccountNumberSetting = AccountNumberSettings.Manual;
			TrackVendorInsurance = true;
			NoInsuranceIsExpired = true;
			PostingLimitDays = 180;
			PeriodClosingType = PeriodClosingTypes.Tiered;
		}
		#endregion
	}
}
