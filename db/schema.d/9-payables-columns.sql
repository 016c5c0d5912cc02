-- Columns the payables procedures (db/procedures/payables.sql) need on tables other groups own or
-- that only these procedures name; loaded after every owner's file, so it works whatever order the
-- work lands in.

ALTER TABLE Invoices ADD COLUMN IF NOT EXISTS VoidDate timestamp;
ALTER TABLE Invoices ADD COLUMN IF NOT EXISTS VoidGLTransactionID integer NOT NULL DEFAULT 0;
ALTER TABLE Invoices ADD COLUMN IF NOT EXISTS ChangeInvoiceID integer NOT NULL DEFAULT 0;
ALTER TABLE Invoices ADD COLUMN IF NOT EXISTS RejectedByName varchar(100);
ALTER TABLE InvoiceLineItems ADD COLUMN IF NOT EXISTS GLTransactionID integer NOT NULL DEFAULT 0;
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS APGLAccountID integer NOT NULL DEFAULT 0;
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS LastPaymentGLAccountID integer NOT NULL DEFAULT 0;
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS LastPaymentCCID integer NOT NULL DEFAULT 0;
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS CashAPGLPostSetting varchar(255);

-- The workflow log of an invoice (SaveWorkFlowAction writes it; LoadInvoiceLogEntries reads it).
CREATE TABLE IF NOT EXISTS WorkFlowActions (ActionID serial PRIMARY KEY);
ALTER TABLE WorkFlowActions ADD COLUMN IF NOT EXISTS ItemType integer NOT NULL DEFAULT 0;
ALTER TABLE WorkFlowActions ADD COLUMN IF NOT EXISTS ItemID integer NOT NULL DEFAULT 0;
ALTER TABLE WorkFlowActions ADD COLUMN IF NOT EXISTS ActionType integer NOT NULL DEFAULT 0;
ALTER TABLE WorkFlowActions ADD COLUMN IF NOT EXISTS ActionDate timestamp;
ALTER TABLE WorkFlowActions ADD COLUMN IF NOT EXISTS PersonType integer NOT NULL DEFAULT 0;
ALTER TABLE WorkFlowActions ADD COLUMN IF NOT EXISTS PersonID integer NOT NULL DEFAULT 0;
ALTER TABLE WorkFlowActions ADD COLUMN IF NOT EXISTS Notes text;
ALTER TABLE WorkFlowActions ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- Payees that are neither vendors nor homeowners (ObjectTypes.OtherPayee, SaveOtherPayee).
CREATE TABLE IF NOT EXISTS OtherPayees (PayeeID serial PRIMARY KEY);
ALTER TABLE OtherPayees ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE OtherPayees ADD COLUMN IF NOT EXISTS PayeeName varchar(100);
ALTER TABLE OtherPayees ADD COLUMN IF NOT EXISTS Address1 varchar(100);
ALTER TABLE OtherPayees ADD COLUMN IF NOT EXISTS Address2 varchar(100);
ALTER TABLE OtherPayees ADD COLUMN IF NOT EXISTS City varchar(50);
ALTER TABLE OtherPayees ADD COLUMN IF NOT EXISTS State varchar(20);
ALTER TABLE OtherPayees ADD COLUMN IF NOT EXISTS Zip varchar(20);
ALTER TABLE OtherPayees ADD COLUMN IF NOT EXISTS Country varchar(50);
ALTER TABLE OtherPayees ADD COLUMN IF NOT EXISTS Phone varchar(30);
ALTER TABLE OtherPayees ADD COLUMN IF NOT EXISTS Email varchar(255);
ALTER TABLE OtherPayees ADD COLUMN IF NOT EXISTS TaxID varchar(50);
ALTER TABLE OtherPayees ADD COLUMN IF NOT EXISTS Is1099 boolean NOT NULL DEFAULT false;
ALTER TABLE OtherPayees ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE OtherPayees ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- Approval overrides of an invoice (SaveApprovalOverride, LoadApprovalOverrides).
CREATE TABLE IF NOT EXISTS ApprovalOverrides (OverrideID serial PRIMARY KEY);
ALTER TABLE ApprovalOverrides ADD COLUMN IF NOT EXISTS InvoiceID integer NOT NULL DEFAULT 0;
ALTER TABLE ApprovalOverrides ADD COLUMN IF NOT EXISTS IsEnabled boolean NOT NULL DEFAULT true;
ALTER TABLE ApprovalOverrides ADD COLUMN IF NOT EXISTS BoardApprovedNum integer NOT NULL DEFAULT 0;
ALTER TABLE ApprovalOverrides ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE ApprovalOverrides ADD COLUMN IF NOT EXISTS LastModified timestamp;

-- Account terms of a vendor or an invoice (LoadAcctTerms).
CREATE TABLE IF NOT EXISTS AcctTerms (AcctTermID serial PRIMARY KEY);
ALTER TABLE AcctTerms ADD COLUMN IF NOT EXISTS AcctTerm varchar(50);
ALTER TABLE AcctTerms ADD COLUMN IF NOT EXISTS Days integer NOT NULL DEFAULT 0;
ALTER TABLE AcctTerms ADD COLUMN IF NOT EXISTS IsDefault boolean NOT NULL DEFAULT false;
ALTER TABLE AcctTerms ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- Vendors' insurance policies (SaveVendorInsurance, LoadVendorInsurance).
CREATE TABLE IF NOT EXISTS VendorInsurance (InsuranceID serial PRIMARY KEY);
ALTER TABLE VendorInsurance ADD COLUMN IF NOT EXISTS VendorID integer NOT NULL DEFAULT 0;
ALTER TABLE VendorInsurance ADD COLUMN IF NOT EXISTS InsuranceCompany varchar(100);
ALTER TABLE VendorInsurance ADD COLUMN IF NOT EXISTS PolicyNumber varchar(100);
ALTER TABLE VendorInsurance ADD COLUMN IF NOT EXISTS ExpirationDate timestamp;
ALTER TABLE VendorInsurance ADD COLUMN IF NOT EXISTS HoldPaymentsOnExpiration boolean NOT NULL DEFAULT false;
ALTER TABLE VendorInsurance ADD COLUMN IF NOT EXISTS Type integer NOT NULL DEFAULT 0;
ALTER TABLE VendorInsurance ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE VendorInsurance ADD COLUMN IF NOT EXISTS LastModified timestamp;
ALTER TABLE VendorInsurance ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- AP payments (checks, ACH ...) and what they pay (SavePayment, SaveInvoicePaymentLink,
-- SaveAppliedPaymentAP; the payment viewer and check printing read them).
CREATE TABLE IF NOT EXISTS Payments (PaymentID serial PRIMARY KEY);
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS PaymentGLAccountID integer NOT NULL DEFAULT 0;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS PaymentCCID integer NOT NULL DEFAULT 0;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS PayeeName varchar(400);
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS PayeeType integer NOT NULL DEFAULT 0;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS PayeeID integer NOT NULL DEFAULT 0;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS PaymentType integer NOT NULL DEFAULT 0;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS CheckNumber varchar(20);
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS CheckNumberSeries integer NOT NULL DEFAULT 0;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS Amount numeric(19,4) NOT NULL DEFAULT 0;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS PaymentDate timestamp;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS Memo varchar(400);
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS PayeeAddress varchar(400);
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS Printed boolean NOT NULL DEFAULT false;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS GLTransactionID integer NOT NULL DEFAULT 0;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS APBasis integer NOT NULL DEFAULT 0;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS Voided boolean NOT NULL DEFAULT false;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS VoidDate timestamp;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS VoidReason varchar(255);
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS VoidGLTransactionID integer NOT NULL DEFAULT 0;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS BatchID integer NOT NULL DEFAULT 0;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS Manual boolean NOT NULL DEFAULT false;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS FromAPI boolean NOT NULL DEFAULT false;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS AcceptedAPI boolean NOT NULL DEFAULT false;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS ManualCheckNumSeries integer NOT NULL DEFAULT 0;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS StopPayment boolean NOT NULL DEFAULT false;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS StopPaymentBy integer NOT NULL DEFAULT 0;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS StopPaymentDate timestamp;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS StopPaymentReason varchar(255);
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS Reconciled boolean NOT NULL DEFAULT false;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS CheckImage bytea;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS PositivePayBatchID integer NOT NULL DEFAULT 0;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS DateCreated timestamp DEFAULT LOCALTIMESTAMP;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS LastModified timestamp;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS LinkInvoiceToPayment (LinkID serial PRIMARY KEY);
ALTER TABLE LinkInvoiceToPayment ADD COLUMN IF NOT EXISTS InvoiceID integer NOT NULL DEFAULT 0;
ALTER TABLE LinkInvoiceToPayment ADD COLUMN IF NOT EXISTS PaymentID integer NOT NULL DEFAULT 0;
ALTER TABLE LinkInvoiceToPayment ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE LinkInvoiceToPayment ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- What a payment pays on each invoice line.
CREATE TABLE IF NOT EXISTS AppliedPaymentsAP (ID serial PRIMARY KEY);
ALTER TABLE AppliedPaymentsAP ADD COLUMN IF NOT EXISTS PaymentID integer NOT NULL DEFAULT 0;
ALTER TABLE AppliedPaymentsAP ADD COLUMN IF NOT EXISTS InvoiceID integer NOT NULL DEFAULT 0;
ALTER TABLE AppliedPaymentsAP ADD COLUMN IF NOT EXISTS LineItemID integer NOT NULL DEFAULT 0;
ALTER TABLE AppliedPaymentsAP ADD COLUMN IF NOT EXISTS PaymentGLAccount integer NOT NULL DEFAULT 0;
ALTER TABLE AppliedPaymentsAP ADD COLUMN IF NOT EXISTS CostCenterID integer NOT NULL DEFAULT 0;
ALTER TABLE AppliedPaymentsAP ADD COLUMN IF NOT EXISTS Amount numeric(19,4) NOT NULL DEFAULT 0;
ALTER TABLE AppliedPaymentsAP ADD COLUMN IF NOT EXISTS GLTransactionID integer NOT NULL DEFAULT 0;
ALTER TABLE AppliedPaymentsAP ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE AppliedPaymentsAP ADD COLUMN IF NOT EXISTS DateCreated timestamp DEFAULT LOCALTIMESTAMP;
ALTER TABLE AppliedPaymentsAP ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- Vendors' contacts, 1099 adjustments and activity types (SaveVendorContact, SaveVendor1099,
-- SaveVendorActivityType, InsertVendorToActivityType).
CREATE TABLE IF NOT EXISTS VendorContacts (VContactID serial PRIMARY KEY);
ALTER TABLE VendorContacts ADD COLUMN IF NOT EXISTS VendorID integer NOT NULL DEFAULT 0;
ALTER TABLE VendorContacts ADD COLUMN IF NOT EXISTS Name varchar(100);
ALTER TABLE VendorContacts ADD COLUMN IF NOT EXISTS Title varchar(100);
ALTER TABLE VendorContacts ADD COLUMN IF NOT EXISTS Phone varchar(30);
ALTER TABLE VendorContacts ADD COLUMN IF NOT EXISTS Mobile varchar(30);
ALTER TABLE VendorContacts ADD COLUMN IF NOT EXISTS Fax varchar(30);
ALTER TABLE VendorContacts ADD COLUMN IF NOT EXISTS Email varchar(255);
ALTER TABLE VendorContacts ADD COLUMN IF NOT EXISTS UserID varchar(100);
ALTER TABLE VendorContacts ADD COLUMN IF NOT EXISTS Password varchar(100);
ALTER TABLE VendorContacts ADD COLUMN IF NOT EXISTS IsPrimary boolean NOT NULL DEFAULT false;
ALTER TABLE VendorContacts ADD COLUMN IF NOT EXISTS MaintenanceCompany boolean NOT NULL DEFAULT false;
ALTER TABLE VendorContacts ADD COLUMN IF NOT EXISTS HourlyRate numeric(19,4) NOT NULL DEFAULT 0;
ALTER TABLE VendorContacts ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE VendorContacts ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS Vendor1099 (ID serial PRIMARY KEY);
ALTER TABLE Vendor1099 ADD COLUMN IF NOT EXISTS VendorID integer NOT NULL DEFAULT 0;
ALTER TABLE Vendor1099 ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE Vendor1099 ADD COLUMN IF NOT EXISTS Amount numeric(19,4) NOT NULL DEFAULT 0;
ALTER TABLE Vendor1099 ADD COLUMN IF NOT EXISTS PostingDate timestamp;
ALTER TABLE Vendor1099 ADD COLUMN IF NOT EXISTS Description text;
ALTER TABLE Vendor1099 ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE Vendor1099 ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS VendorActivityTypes (ActivityTypeID serial PRIMARY KEY);
ALTER TABLE VendorActivityTypes ADD COLUMN IF NOT EXISTS ActivityType varchar(100);
ALTER TABLE VendorActivityTypes ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE VendorActivityTypes ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS LinkVendorToActivityType (LinkID serial PRIMARY KEY);
ALTER TABLE LinkVendorToActivityType ADD COLUMN IF NOT EXISTS VendorID integer NOT NULL DEFAULT 0;
ALTER TABLE LinkVendorToActivityType ADD COLUMN IF NOT EXISTS ActivityTypeID integer NOT NULL DEFAULT 0;

-- Vendor credits and what invoice lines they were applied to (SaveVendorCreditMemo, SaveVendorCreditApplication).
CREATE TABLE IF NOT EXISTS VendorCreditMemos (VendorCreditID serial PRIMARY KEY);
ALTER TABLE VendorCreditMemos ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE VendorCreditMemos ADD COLUMN IF NOT EXISTS PayeeType integer NOT NULL DEFAULT 0;
ALTER TABLE VendorCreditMemos ADD COLUMN IF NOT EXISTS PayeeID integer NOT NULL DEFAULT 0;
ALTER TABLE VendorCreditMemos ADD COLUMN IF NOT EXISTS Description text;
ALTER TABLE VendorCreditMemos ADD COLUMN IF NOT EXISTS RefNumber varchar(50);
ALTER TABLE VendorCreditMemos ADD COLUMN IF NOT EXISTS Amount numeric(19,4) NOT NULL DEFAULT 0;
ALTER TABLE VendorCreditMemos ADD COLUMN IF NOT EXISTS PostToGLDate timestamp;
ALTER TABLE VendorCreditMemos ADD COLUMN IF NOT EXISTS PostToGL boolean NOT NULL DEFAULT false;
ALTER TABLE VendorCreditMemos ADD COLUMN IF NOT EXISTS EntryDate timestamp;
ALTER TABLE VendorCreditMemos ADD COLUMN IF NOT EXISTS CreditGLAccountID integer NOT NULL DEFAULT 0;
ALTER TABLE VendorCreditMemos ADD COLUMN IF NOT EXISTS DebitGLAccountID integer NOT NULL DEFAULT 0;
ALTER TABLE VendorCreditMemos ADD COLUMN IF NOT EXISTS GLTransactionID integer NOT NULL DEFAULT 0;
ALTER TABLE VendorCreditMemos ADD COLUMN IF NOT EXISTS CostCenterID integer NOT NULL DEFAULT 0;
ALTER TABLE VendorCreditMemos ADD COLUMN IF NOT EXISTS Is1099Item boolean NOT NULL DEFAULT false;
ALTER TABLE VendorCreditMemos ADD COLUMN IF NOT EXISTS VoidGLTransactionID integer NOT NULL DEFAULT 0;
ALTER TABLE VendorCreditMemos ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE VendorCreditMemos ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS VendorCreditApplications (VendorCreditItemID serial PRIMARY KEY);
ALTER TABLE VendorCreditApplications ADD COLUMN IF NOT EXISTS VendorCreditID integer NOT NULL DEFAULT 0;
ALTER TABLE VendorCreditApplications ADD COLUMN IF NOT EXISTS InvoiceID integer NOT NULL DEFAULT 0;
ALTER TABLE VendorCreditApplications ADD COLUMN IF NOT EXISTS InvoiceLineItemID integer NOT NULL DEFAULT 0;
ALTER TABLE VendorCreditApplications ADD COLUMN IF NOT EXISTS AppliedAmount numeric(19,4) NOT NULL DEFAULT 0;
ALTER TABLE VendorCreditApplications ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE VendorCreditApplications ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE VendorCreditApplications ADD COLUMN IF NOT EXISTS LastModified timestamp;
ALTER TABLE VendorCreditApplications ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- Central disbursing's settings (one row: the disbursing company on its checks) and the links of
-- central disbursing payments to the association invoices they pay (SaveCDSettings, SaveCDPaymentLink).
CREATE TABLE IF NOT EXISTS CDSettings (CDSettingID serial PRIMARY KEY);
ALTER TABLE CDSettings ADD COLUMN IF NOT EXISTS CheckName varchar(100);
ALTER TABLE CDSettings ADD COLUMN IF NOT EXISTS Address1 varchar(100);
ALTER TABLE CDSettings ADD COLUMN IF NOT EXISTS Address2 varchar(100);
ALTER TABLE CDSettings ADD COLUMN IF NOT EXISTS City varchar(50);
ALTER TABLE CDSettings ADD COLUMN IF NOT EXISTS State varchar(20);
ALTER TABLE CDSettings ADD COLUMN IF NOT EXISTS Zip varchar(20);
ALTER TABLE CDSettings ADD COLUMN IF NOT EXISTS Country varchar(50);
ALTER TABLE CDSettings ADD COLUMN IF NOT EXISTS UseDefaultCheckSettings boolean NOT NULL DEFAULT true;
ALTER TABLE CDSettings ADD COLUMN IF NOT EXISTS CheckSettingID integer NOT NULL DEFAULT 0;
ALTER TABLE CDSettings ADD COLUMN IF NOT EXISTS TaxIDNumber varchar(50);
ALTER TABLE CDSettings ADD COLUMN IF NOT EXISTS StateTaxID varchar(50);
ALTER TABLE CDSettings ADD COLUMN IF NOT EXISTS PhoneNumber varchar(30);
ALTER TABLE CDSettings ADD COLUMN IF NOT EXISTS FirstSignerID integer NOT NULL DEFAULT 0;
ALTER TABLE CDSettings ADD COLUMN IF NOT EXISTS SecondSignerID integer NOT NULL DEFAULT 0;
ALTER TABLE CDSettings ADD COLUMN IF NOT EXISTS ModifiedBy integer;

CREATE TABLE IF NOT EXISTS CDPaymentLinks (ID serial PRIMARY KEY);
ALTER TABLE CDPaymentLinks ADD COLUMN IF NOT EXISTS CDPaymentID integer NOT NULL DEFAULT 0;
ALTER TABLE CDPaymentLinks ADD COLUMN IF NOT EXISTS OriginalPaymentID integer NOT NULL DEFAULT 0;
ALTER TABLE CDPaymentLinks ADD COLUMN IF NOT EXISTS CDInvoiceID integer NOT NULL DEFAULT 0;
ALTER TABLE CDPaymentLinks ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE CDPaymentLinks ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- A vendor's (or other payee's) account number at an association (SaveCDVendorLinks).
ALTER TABLE VendorAssignments ADD COLUMN IF NOT EXISTS OtherPayeeID integer NOT NULL DEFAULT 0;
-- The payment log (WriteLog) and the association's default AP account (SaveDefaultAPAccount).
CREATE TABLE IF NOT EXISTS APLog (LogID serial PRIMARY KEY);
ALTER TABLE APLog ADD COLUMN IF NOT EXISTS RefType integer NOT NULL DEFAULT 0;
ALTER TABLE APLog ADD COLUMN IF NOT EXISTS RefID integer NOT NULL DEFAULT 0;
ALTER TABLE APLog ADD COLUMN IF NOT EXISTS Action varchar(100);
ALTER TABLE APLog ADD COLUMN IF NOT EXISTS UserID integer;
ALTER TABLE APLog ADD COLUMN IF NOT EXISTS Description text;
ALTER TABLE APLog ADD COLUMN IF NOT EXISTS LogDate timestamp DEFAULT LOCALTIMESTAMP;
-- Check images of a payment's pages (CreatePaymentImage, GetCheckImages).
CREATE TABLE IF NOT EXISTS PaymentImages (PaymentImageID serial PRIMARY KEY);
ALTER TABLE PaymentImages ADD COLUMN IF NOT EXISTS PaymentID integer NOT NULL DEFAULT 0;
ALTER TABLE PaymentImages ADD COLUMN IF NOT EXISTS PageNumber integer NOT NULL DEFAULT 0;
ALTER TABLE PaymentImages ADD COLUMN IF NOT EXISTS IsVoid boolean NOT NULL DEFAULT false;
ALTER TABLE PaymentImages ADD COLUMN IF NOT EXISTS Image bytea;
ALTER TABLE PaymentImages ADD COLUMN IF NOT EXISTS DateCreated timestamp DEFAULT LOCALTIMESTAMP;
-- Note categories of a note type (LoadNoteCategories, SaveNoteCategory).
CREATE TABLE IF NOT EXISTS NoteCategories (CategoryID serial PRIMARY KEY);
ALTER TABLE NoteCategories ADD COLUMN IF NOT EXISTS NoteType integer NOT NULL DEFAULT 0;
ALTER TABLE NoteCategories ADD COLUMN IF NOT EXISTS CategoryName varchar(100);
ALTER TABLE NoteCategories ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
