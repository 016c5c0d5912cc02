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

-- The new AP process (060 APData): approval processes, their stages, the associations that use them,
-- stage setups, options, and the actions taken on invoices.
CREATE TABLE IF NOT EXISTS APProcesses (ProcessID serial PRIMARY KEY);
ALTER TABLE APProcesses ADD COLUMN IF NOT EXISTS ProcessName varchar(100);
ALTER TABLE APProcesses ADD COLUMN IF NOT EXISTS IsDefault boolean NOT NULL DEFAULT false;
ALTER TABLE APProcesses ADD COLUMN IF NOT EXISTS IsCurrent boolean NOT NULL DEFAULT true;
ALTER TABLE APProcesses ADD COLUMN IF NOT EXISTS ParentID integer NOT NULL DEFAULT 0;
ALTER TABLE APProcesses ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE APProcesses ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS APClientLinks (LinkID serial PRIMARY KEY);
ALTER TABLE APClientLinks ADD COLUMN IF NOT EXISTS ProcessID integer NOT NULL DEFAULT 0;
ALTER TABLE APClientLinks ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE APClientLinks ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS ProcessStages (StageID serial PRIMARY KEY);
ALTER TABLE ProcessStages ADD COLUMN IF NOT EXISTS ProcessID integer NOT NULL DEFAULT 0;
ALTER TABLE ProcessStages ADD COLUMN IF NOT EXISTS StageName varchar(100);
ALTER TABLE ProcessStages ADD COLUMN IF NOT EXISTS StageType smallint NOT NULL DEFAULT 0;
ALTER TABLE ProcessStages ADD COLUMN IF NOT EXISTS IsRestricted boolean NOT NULL DEFAULT false;
ALTER TABLE ProcessStages ADD COLUMN IF NOT EXISTS ApprovalCount smallint NOT NULL DEFAULT 0;
ALTER TABLE ProcessStages ADD COLUMN IF NOT EXISTS ApprovalOrder smallint NOT NULL DEFAULT 0;
ALTER TABLE ProcessStages ADD COLUMN IF NOT EXISTS RequirePrevious boolean NOT NULL DEFAULT false;
ALTER TABLE ProcessStages ADD COLUMN IF NOT EXISTS Active boolean NOT NULL DEFAULT true;
ALTER TABLE ProcessStages ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS AdvancedSetups (SetupID serial PRIMARY KEY);
ALTER TABLE AdvancedSetups ADD COLUMN IF NOT EXISTS StageID integer NOT NULL DEFAULT 0;
ALTER TABLE AdvancedSetups ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE AdvancedSetups ADD COLUMN IF NOT EXISTS Amount numeric(19,4) NOT NULL DEFAULT 0;
ALTER TABLE AdvancedSetups ADD COLUMN IF NOT EXISTS AccountID integer NOT NULL DEFAULT 0;
ALTER TABLE AdvancedSetups ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS APAdditionalOptions (AdditionalOptionsID serial PRIMARY KEY);
ALTER TABLE APAdditionalOptions ADD COLUMN IF NOT EXISTS ProcessID integer NOT NULL DEFAULT 0;
ALTER TABLE APAdditionalOptions ADD COLUMN IF NOT EXISTS AutoCheckPostToGL boolean NOT NULL DEFAULT false;
ALTER TABLE APAdditionalOptions ADD COLUMN IF NOT EXISTS AutoReadyToPayOnFinalApproval boolean NOT NULL DEFAULT false;
ALTER TABLE APAdditionalOptions ADD COLUMN IF NOT EXISTS AllowBoardApprovalManual boolean NOT NULL DEFAULT false;
ALTER TABLE APAdditionalOptions ADD COLUMN IF NOT EXISTS AutoHomeownerRefundReadyToPay boolean NOT NULL DEFAULT false;
ALTER TABLE APAdditionalOptions ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS InvoiceActions (ActionID serial PRIMARY KEY);
ALTER TABLE InvoiceActions ADD COLUMN IF NOT EXISTS InvoiceID integer NOT NULL DEFAULT 0;
ALTER TABLE InvoiceActions ADD COLUMN IF NOT EXISTS StageID integer NOT NULL DEFAULT 0;
ALTER TABLE InvoiceActions ADD COLUMN IF NOT EXISTS ActionType integer NOT NULL DEFAULT 0;
ALTER TABLE InvoiceActions ADD COLUMN IF NOT EXISTS ActionTakenDate timestamp;
ALTER TABLE InvoiceActions ADD COLUMN IF NOT EXISTS ActionText varchar(500);
ALTER TABLE InvoiceActions ADD COLUMN IF NOT EXISTS Reversed boolean NOT NULL DEFAULT false;
ALTER TABLE InvoiceActions ADD COLUMN IF NOT EXISTS ReversalID integer NOT NULL DEFAULT 0;
ALTER TABLE InvoiceActions ADD COLUMN IF NOT EXISTS GLTransactionID integer NOT NULL DEFAULT 0;
ALTER TABLE InvoiceActions ADD COLUMN IF NOT EXISTS TakenBy integer;
ALTER TABLE InvoiceActions ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
ALTER TABLE Invoices ADD COLUMN IF NOT EXISTS ProcessID integer NOT NULL DEFAULT 0;
ALTER TABLE Invoices ADD COLUMN IF NOT EXISTS RefNumber varchar(50);

-- Check layouts (CheckSetting reads every column; SaveCheckSetting writes them); a layout belongs to an
-- association (ClientID) or is the default.
CREATE TABLE IF NOT EXISTS CheckSettings (CheckSettingID serial PRIMARY KEY);
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS Address boolean NOT NULL DEFAULT false;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS AddresseeFontName text DEFAULT 'Arial';
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS AddresseeFontSize numeric(9,2) NOT NULL DEFAULT 10;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS AddresseeFontStyle integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS AddresseeLeftRight integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS AddresseeUpDown integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS AmountFontName text DEFAULT 'Arial';
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS AmountFontSize numeric(9,2) NOT NULL DEFAULT 10;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS AmountFontStyle integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS AmountTextFontName text DEFAULT 'Arial';
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS AmountTextFontSize numeric(9,2) NOT NULL DEFAULT 10;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS AmountTextFontStyle integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS Center boolean NOT NULL DEFAULT false;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS CheckNumberFontName text DEFAULT 'Arial';
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS CheckNumberFontSize numeric(9,2) NOT NULL DEFAULT 10;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS CheckNumberFontStyle integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ClientAddressFontName text DEFAULT 'Arial';
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ClientAddressFontSize numeric(9,2) NOT NULL DEFAULT 10;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ClientAddressFontStyle integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ClientName boolean NOT NULL DEFAULT false;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ClientNameFontName text DEFAULT 'Arial';
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ClientNameFontSize numeric(9,2) NOT NULL DEFAULT 10;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ClientNameFontStyle integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ClientPhoneFontName text DEFAULT 'Arial';
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ClientPhoneFontSize numeric(9,2) NOT NULL DEFAULT 10;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ClientPhoneFontStyle integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS DY integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS DateFontName text DEFAULT 'Arial';
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS DateFontSize numeric(9,2) NOT NULL DEFAULT 10;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS DateFontStyle integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS Dimensions integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS DoubleStrikeMICR boolean NOT NULL DEFAULT false;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS HeaderFontName text DEFAULT 'Arial';
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS HeaderFontSize numeric(9,2) NOT NULL DEFAULT 10;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS HeaderFontStyle integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS Headers text;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS IsDefault boolean NOT NULL DEFAULT false;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS Logo boolean NOT NULL DEFAULT false;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS LowerSig boolean NOT NULL DEFAULT false;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS LowerSigLine boolean NOT NULL DEFAULT false;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS MICRAmount boolean NOT NULL DEFAULT false;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS MailingAddressFontName text DEFAULT 'Arial';
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS MailingAddressFontSize numeric(9,2) NOT NULL DEFAULT 10;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS MailingAddressFontStyle integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS Memo boolean NOT NULL DEFAULT false;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS MemoFontName text DEFAULT 'Arial';
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS MemoFontSize numeric(9,2) NOT NULL DEFAULT 10;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS MemoFontStyle integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS Name text;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS PayeeUpperCase boolean NOT NULL DEFAULT false;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS Phone boolean NOT NULL DEFAULT false;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS Position integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ReturnAddressLeft integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ReturnAddressTop integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS Rows text;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS RowsFontName text DEFAULT 'Arial';
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS RowsFontSize numeric(9,2) NOT NULL DEFAULT 10;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS RowsFontStyle integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS UpperSig boolean NOT NULL DEFAULT false;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS UpperSigLine boolean NOT NULL DEFAULT false;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS UsePrePrintedCheckStock boolean NOT NULL DEFAULT false;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS VoidCheckAfter boolean NOT NULL DEFAULT false;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS VoidCheckAfterText text;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS WrittenAmountLeftRight integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS WrittenAmountUpDown integer NOT NULL DEFAULT 0;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- Requests for a new bank account (SaveBankAccountRequest).
CREATE TABLE IF NOT EXISTS BankAccountRequests (RequestID serial PRIMARY KEY);
ALTER TABLE BankAccountRequests ADD COLUMN IF NOT EXISTS AccountID integer NOT NULL DEFAULT 0;
ALTER TABLE BankAccountRequests ADD COLUMN IF NOT EXISTS AccountNumber varchar(50);
ALTER TABLE BankAccountRequests ADD COLUMN IF NOT EXISTS Status integer NOT NULL DEFAULT 0;
ALTER TABLE BankAccountRequests ADD COLUMN IF NOT EXISTS SubmitDate timestamp;
ALTER TABLE BankAccountRequests ADD COLUMN IF NOT EXISTS CreatedBy integer;
