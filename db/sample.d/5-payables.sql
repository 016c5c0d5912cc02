-- Sample rows of the payables jobs beyond the common sample book: account terms, recurring-invoice
-- categories, insurance types, each association's invoice workflow and a vendor's policy. The
-- tables the payables jobs fill are emptied first, so a reload starts clean.
TRUNCATE APApprovals, LinkGLTransactionToInvoice, RecurringInvoiceCategories, InsuranceTypes, CDReports, PaymentWorkflowDefinitions,
         OtherPayees, ApprovalOverrides, AcctTerms, VendorInsurance, Payments, LinkInvoiceToPayment, AppliedPaymentsAP, Recurrence,
         InvoiceRecurrence, VendorCreditMemos, VendorCreditApplications, VendorContacts, Vendor1099, VendorActivityTypes,
         LinkVendorToActivityType, APLog, CDSettings, CDPaymentLinks, PaymentImages, NoteCategories, BankAccountRequests, APProcesses,
         APClientLinks, ProcessStages, AdvancedSetups, APAdditionalOptions, InvoiceActions RESTART IDENTITY;

INSERT INTO AcctTerms (AcctTerm, Days, IsDefault) VALUES ('Due on receipt', 0, false), ('Net 15', 15, false), ('Net 30', 30, true);
INSERT INTO RecurringInvoiceCategories (Category) VALUES ('Utilities'), ('Landscaping'), ('Insurance');
INSERT INTO InsuranceTypes (InsuranceType) VALUES ('General Liability'), ('Workers Compensation'), ('Auto');
INSERT INTO PaymentWorkflowDefinitions (ClientID, Received, Validated, APApproved, MgrApproved, ReadyToPay, PostedToGL, APApprovedNum, MgrApprovedNum, BoardApprovedNum)
VALUES (1, true, true, true, true, true, true, 1, 1, 1), (2, true, false, true, false, true, true, 1, 1, 1);
INSERT INTO VendorInsurance (VendorID, InsuranceCompany, PolicyNumber, ExpirationDate, HoldPaymentsOnExpiration, Type)
VALUES (1, 'Cascade Mutual', 'GL-55012', '2027-06-30', true, 1);
