''' <summary>
''' The reports of the home-level reporting toolbox, under the names its list uses. Each member is
''' the report type its row runs: the row's ComboObj carries the value, and RunReportNow casts it
''' back to Enums.ReportTypes.
''' </summary>
Public Enum ReportOptions
    ACHSPayScheduledPayment = AlmeVo.Enums.ReportTypes.AchAndCynoViaScheduledPayment
    ACHPaymentPlan = AlmeVo.Enums.ReportTypes.ACHReport
    ACHBatchRunReport = AlmeVo.Enums.ReportTypes.ACHBatchRun
    BankListing = AlmeVo.Enums.ReportTypes.ApBankAccounts
    VendorListing = AlmeVo.Enums.ReportTypes.ApVendors
    BankAccountInfoReport = AlmeVo.Enums.ReportTypes.HomeBankInfo
    BillingRunVerification = AlmeVo.Enums.ReportTypes.BillingRunVerification
    CTAClientContact = AlmeVo.Enums.ReportTypes.CTAClientContact
    CTAClientInformation = AlmeVo.Enums.ReportTypes.CTAClientInformation
    CalPayReport = AlmeVo.Enums.ReportTypes.CalPayReport
    CaliberPortalUsage = AlmeVo.Enums.ReportTypes.CaliberWebUsageSummary
    ClientAccountActivityReport = AlmeVo.Enums.ReportTypes.HomeLevelAccountActivity
    ClientAccountBalanceReport = AlmeVo.Enums.ReportTypes.HomeLevelAccountBalance
    ClientApprovedBudgetReport = AlmeVo.Enums.ReportTypes.HomeApprovedBudgets
    ClientLockboxCodes = AlmeVo.Enums.ReportTypes.ClientLockbox
    ClientReportByCounty = AlmeVo.Enums.ReportTypes.ClientListByCounty
    ClientReportByManager = AlmeVo.Enums.ReportTypes.ClientListByManager
    CompleteVendorActivityReport = AlmeVo.Enums.ReportTypes.Vendor1099AllDetailsHome
    CorporateAcctReport = AlmeVo.Enums.ReportTypes.CA_LettersReport
    CorporateAcctInvReport = AlmeVo.Enums.ReportTypes.CA_InvoiceReport
    CorporateAcctDelqReport = AlmeVo.Enums.ReportTypes.CA_DelinquencyReport
    CorporateAcctMgmtFeeReport = AlmeVo.Enums.ReportTypes.CA_MgmtFeeReport
    CorporateAcctVendorReport = AlmeVo.Enums.ReportTypes.CA_VendorReport
    Fine = AlmeVo.Enums.ReportTypes.FineReport
    InsuranceReport = AlmeVo.Enums.ReportTypes.InsuranceReport
    KnowledgeBaseDetailed = AlmeVo.Enums.ReportTypes.KnowledgeBase
    LettersReport = AlmeVo.Enums.ReportTypes.LettersReport
    MaintenanceCompanyInvoices = AlmeVo.Enums.ReportTypes.MaintenanceCompanyInvoices
    UnitCountReport = AlmeVo.Enums.ReportTypes.ActiveClientUnitCount
    VacancyClaimsByClient = AlmeVo.Enums.ReportTypes.VacantClosings
    VendorReport = AlmeVo.Enums.ReportTypes.VendorReport
End Enum
