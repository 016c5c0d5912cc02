-- Columns that the group 'payments' (db/procedures/payments.sql, the deposit, lockbox, ACH,
-- delinquency and interest jobs) reads and writes on tables it does not own. Loaded after every
-- owner's file, so each table is there first; a missing one is created with its key.

ALTER TABLE Clients ADD COLUMN IF NOT EXISTS DivisionID integer;

CREATE TABLE IF NOT EXISTS Accounts (AccountID serial PRIMARY KEY);
ALTER TABLE Accounts ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE Accounts ADD COLUMN IF NOT EXISTS AccountName varchar(100);
ALTER TABLE Accounts ADD COLUMN IF NOT EXISTS AccountNumber varchar(50);
ALTER TABLE Accounts ADD COLUMN IF NOT EXISTS BankAccountNumber varchar(50);
ALTER TABLE Accounts ADD COLUMN IF NOT EXISTS BankID integer;

CREATE TABLE IF NOT EXISTS Banks (BankID serial PRIMARY KEY);
ALTER TABLE Banks ADD COLUMN IF NOT EXISTS Name varchar(100);
ALTER TABLE Banks ADD COLUMN IF NOT EXISTS RoutingNumber varchar(20);
ALTER TABLE Banks ADD COLUMN IF NOT EXISTS DepositRoutingNumber varchar(20);

CREATE TABLE IF NOT EXISTS DepositSlipSettings (DepositSlipSettingID serial PRIMARY KEY);
ALTER TABLE DepositSlipSettings ADD COLUMN IF NOT EXISTS Name varchar(100);
ALTER TABLE DepositSlipSettings ADD COLUMN IF NOT EXISTS IsDefault boolean DEFAULT false;
ALTER TABLE DepositSlipSettings ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;

CREATE TABLE IF NOT EXISTS ARTransactions (ARTransactionID serial PRIMARY KEY);
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS UnitAccountID integer;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS TAcctID integer;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS PostingCodeID integer;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS CostCenterID integer;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS GLTransactionID integer;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS PostingDate timestamp;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS Amount numeric(19,4) DEFAULT 0;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS Description varchar(255);
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS RefNumber varchar(50);
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS PaymentType integer DEFAULT 0;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS DebitAccountID integer;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS CreditAccountID integer;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS CCID integer;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS Source integer;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS ARBasis integer;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS Reversed boolean DEFAULT false;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS ReversalID integer;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS IsInterest boolean DEFAULT false;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS DelinquencyID integer;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS LockboxRecordID integer;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS BatchID integer;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS SplitLinkID integer;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS DateCreated timestamp DEFAULT LOCALTIMESTAMP;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;

CREATE TABLE IF NOT EXISTS TransactionAccounts (TAcctID serial PRIMARY KEY);
ALTER TABLE TransactionAccounts ADD COLUMN IF NOT EXISTS TAcctName varchar(100);
ALTER TABLE TransactionAccounts ADD COLUMN IF NOT EXISTS SecDeposit boolean DEFAULT false;
CREATE TABLE IF NOT EXISTS LinkClientToTransactionAccount (ClientID integer NOT NULL);
ALTER TABLE LinkClientToTransactionAccount ADD COLUMN IF NOT EXISTS TAcctID integer;
ALTER TABLE LinkClientToTransactionAccount ADD COLUMN IF NOT EXISTS IsDefault boolean DEFAULT false;
ALTER TABLE LinkClientToTransactionAccount ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;

CREATE TABLE IF NOT EXISTS PostingCodes (PostingCodeID serial PRIMARY KEY);
ALTER TABLE PostingCodes ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE PostingCodes ADD COLUMN IF NOT EXISTS PostingCode varchar(100);
ALTER TABLE PostingCodes ADD COLUMN IF NOT EXISTS ACHFlag boolean DEFAULT false;

CREATE TABLE IF NOT EXISTS CostCenters (CostCenterID serial PRIMARY KEY);
ALTER TABLE CostCenters ADD COLUMN IF NOT EXISTS CostCenterName varchar(100);

CREATE TABLE IF NOT EXISTS GeneralLedger (GLID serial PRIMARY KEY);
ALTER TABLE GeneralLedger ADD COLUMN IF NOT EXISTS AccountID integer;
ALTER TABLE GeneralLedger ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE GeneralLedger ADD COLUMN IF NOT EXISTS PostingDate timestamp;
ALTER TABLE GeneralLedger ADD COLUMN IF NOT EXISTS Amount numeric(19,4) DEFAULT 0;
ALTER TABLE GeneralLedger ADD COLUMN IF NOT EXISTS TransactionID integer;
ALTER TABLE GeneralLedger ADD COLUMN IF NOT EXISTS Debit boolean DEFAULT true;
ALTER TABLE GeneralLedger ADD COLUMN IF NOT EXISTS Description varchar(255);
ALTER TABLE GeneralLedger ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;
ALTER TABLE PostingCodes ADD COLUMN IF NOT EXISTS Type integer DEFAULT 0;
ALTER TABLE PostingCodes ADD COLUMN IF NOT EXISTS LockBoxFlag boolean DEFAULT false;
ALTER TABLE PostingCodes ADD COLUMN IF NOT EXISTS LockboxCode varchar(50);
ALTER TABLE PostingCodes ADD COLUMN IF NOT EXISTS DebitGLAcctID integer;
ALTER TABLE PostingCodes ADD COLUMN IF NOT EXISTS CreditGLAcctID integer;
ALTER TABLE PostingCodes ADD COLUMN IF NOT EXISTS Precedence integer DEFAULT 0;
ALTER TABLE PostingCodes ADD COLUMN IF NOT EXISTS ApplicationPrecedence integer DEFAULT 0;
ALTER TABLE PostingCodes ADD COLUMN IF NOT EXISTS PaymentPostingCodeID integer;
ALTER TABLE PostingCodes ADD COLUMN IF NOT EXISTS AutoApplyFlag boolean DEFAULT false;
ALTER TABLE PostingCodes ADD COLUMN IF NOT EXISTS CostCenterID integer;
ALTER TABLE PostingCodes ADD COLUMN IF NOT EXISTS TAcctID integer;
ALTER TABLE PostingCodes ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;

ALTER TABLE TransactionAccounts ADD COLUMN IF NOT EXISTS InterestBearing boolean DEFAULT false;
ALTER TABLE TransactionAccounts ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;

ALTER TABLE Banks ADD COLUMN IF NOT EXISTS MgmtCoID varchar(50);
ALTER TABLE Banks ADD COLUMN IF NOT EXISTS LockboxType integer DEFAULT 0;
ALTER TABLE Banks ADD COLUMN IF NOT EXISTS IntegrationPartnerID integer DEFAULT 0;
ALTER TABLE Banks ADD COLUMN IF NOT EXISTS UseAdvancedIntegration integer DEFAULT 0;
ALTER TABLE Banks ADD COLUMN IF NOT EXISTS PPOutputType integer DEFAULT 0;
ALTER TABLE Banks ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;

CREATE TABLE IF NOT EXISTS AppliedPayments (ID serial PRIMARY KEY);
ALTER TABLE AppliedPayments ADD COLUMN IF NOT EXISTS ARTransChargeID integer;
ALTER TABLE AppliedPayments ADD COLUMN IF NOT EXISTS ARTransPaymentID integer;
ALTER TABLE AppliedPayments ADD COLUMN IF NOT EXISTS Amount numeric(19,4) DEFAULT 0;
ALTER TABLE AppliedPayments ADD COLUMN IF NOT EXISTS GLTransactionID integer;
ALTER TABLE AppliedPayments ADD COLUMN IF NOT EXISTS PostingDate timestamp;
ALTER TABLE AppliedPayments ADD COLUMN IF NOT EXISTS ApplicationType integer;
ALTER TABLE AppliedPayments ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE AppliedPayments ADD COLUMN IF NOT EXISTS DateCreated timestamp DEFAULT LOCALTIMESTAMP;
ALTER TABLE AppliedPayments ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;

ALTER TABLE UnitAccounts ADD COLUMN IF NOT EXISTS IsCurrent boolean DEFAULT true;
ALTER TABLE Units ADD COLUMN IF NOT EXISTS City varchar(50);
ALTER TABLE Units ADD COLUMN IF NOT EXISTS State varchar(20);
ALTER TABLE Units ADD COLUMN IF NOT EXISTS ZipCode varchar(20);
ALTER TABLE Units ADD COLUMN IF NOT EXISTS Address2 varchar(100);

CREATE TABLE IF NOT EXISTS Groups (GroupID serial PRIMARY KEY);
ALTER TABLE Groups ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE Groups ADD COLUMN IF NOT EXISTS GroupName varchar(100);

CREATE TABLE IF NOT EXISTS DefaultImportDefinitions (ImportDefinitionID serial PRIMARY KEY);
ALTER TABLE DefaultImportDefinitions ADD COLUMN IF NOT EXISTS ImportTypeID integer;
ALTER TABLE DefaultImportDefinitions ADD COLUMN IF NOT EXISTS DefinitionName varchar(255);
ALTER TABLE DefaultImportDefinitions ADD COLUMN IF NOT EXISTS DefinitionBlob bytea;
ALTER TABLE DefaultImportDefinitions ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS AccountNumberSetting integer DEFAULT 0;
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS ExtendAddressToUnits boolean DEFAULT false;
ALTER TABLE Units ADD COLUMN IF NOT EXISTS UnitNumber varchar(20);

CREATE TABLE IF NOT EXISTS BillingRecords (BillingRecordID serial PRIMARY KEY);
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS UnitAccountID integer;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS PostingCodeID integer;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS TAcctID integer;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS Amount numeric(19,4) DEFAULT 0;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS Frequency integer DEFAULT 0;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS StartDate timestamp;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS EndDate timestamp;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS CalcType integer DEFAULT 0;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;
ALTER TABLE PostingCodes ADD COLUMN IF NOT EXISTS LineItemDescription varchar(255);
ALTER TABLE PostingCodes ADD COLUMN IF NOT EXISTS DescriptionOfUse varchar(255);
ALTER TABLE PostingCodes ADD COLUMN IF NOT EXISTS SystemHidden boolean DEFAULT false;
ALTER TABLE PostingCodes ADD COLUMN IF NOT EXISTS RentsReceivedType boolean DEFAULT false;
ALTER TABLE PostingCodes ADD COLUMN IF NOT EXISTS IsPrimaryPayment boolean DEFAULT false;
ALTER TABLE UnitAccounts ADD COLUMN IF NOT EXISTS OnHold boolean DEFAULT false;
ALTER TABLE UnitAccounts ADD COLUMN IF NOT EXISTS RentalIdentifier varchar(50);
ALTER TABLE AppliedPayments ADD COLUMN IF NOT EXISTS RentalARTransactionID integer;
CREATE TABLE IF NOT EXISTS ACHDefinitions (ACHDefinitionID serial PRIMARY KEY);
ALTER TABLE ACHDefinitions ADD COLUMN IF NOT EXISTS UnitAccountID integer;
ALTER TABLE ACHDefinitions ADD COLUMN IF NOT EXISTS Name varchar(100);
ALTER TABLE ACHDefinitions ADD COLUMN IF NOT EXISTS ContactID integer;
ALTER TABLE ACHDefinitions ADD COLUMN IF NOT EXISTS AccountType integer;
ALTER TABLE ACHDefinitions ADD COLUMN IF NOT EXISTS RoutingNumber varchar(100);
ALTER TABLE ACHDefinitions ADD COLUMN IF NOT EXISTS AccountNumber varchar(100);
ALTER TABLE ACHDefinitions ADD COLUMN IF NOT EXISTS BankName varchar(100);
ALTER TABLE ACHDefinitions ADD COLUMN IF NOT EXISTS IsActive boolean DEFAULT true;
ALTER TABLE ACHDefinitions ADD COLUMN IF NOT EXISTS IsApiUser boolean DEFAULT false;
ALTER TABLE ACHDefinitions ADD COLUMN IF NOT EXISTS UserName varchar(100);
ALTER TABLE ACHDefinitions ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE ACHDefinitions ADD COLUMN IF NOT EXISTS LastModified timestamp;
ALTER TABLE ACHDefinitions ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE ACHDefinitions ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;

CREATE TABLE IF NOT EXISTS ACHPaymentPlans (ACHPaymentPlanID serial PRIMARY KEY);
ALTER TABLE ACHPaymentPlans ADD COLUMN IF NOT EXISTS ACHDefinitionID integer;
ALTER TABLE ACHPaymentPlans ADD COLUMN IF NOT EXISTS UnitAccountID integer;
ALTER TABLE ACHPaymentPlans ADD COLUMN IF NOT EXISTS Name varchar(100);
ALTER TABLE ACHPaymentPlans ADD COLUMN IF NOT EXISTS PaymentPlanType integer;
ALTER TABLE ACHPaymentPlans ADD COLUMN IF NOT EXISTS Distribution integer;
ALTER TABLE ACHPaymentPlans ADD COLUMN IF NOT EXISTS PostingCodeID integer;
ALTER TABLE ACHPaymentPlans ADD COLUMN IF NOT EXISTS TAcctID integer;
ALTER TABLE ACHPaymentPlans ADD COLUMN IF NOT EXISTS IsManual boolean DEFAULT false;
ALTER TABLE ACHPaymentPlans ADD COLUMN IF NOT EXISTS ManualAmount numeric(19,4);
ALTER TABLE ACHPaymentPlans ADD COLUMN IF NOT EXISTS StartDate timestamp;
ALTER TABLE ACHPaymentPlans ADD COLUMN IF NOT EXISTS EndDate timestamp;
ALTER TABLE ACHPaymentPlans ADD COLUMN IF NOT EXISTS IsActive boolean DEFAULT true;
ALTER TABLE ACHPaymentPlans ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;

CREATE TABLE IF NOT EXISTS Payments (PaymentID serial PRIMARY KEY);
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS PaymentGLAccountID integer;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS PaymentType integer;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS CheckNumber varchar(20);
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS Amount numeric(19,4);
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS PaymentDate timestamp;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS PayeeName varchar(100);
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS Voided boolean DEFAULT false;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS PosPaySent boolean DEFAULT false;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS PosPayVoidSent boolean DEFAULT false;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS DateCreated timestamp DEFAULT LOCALTIMESTAMP;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;

ALTER TABLE Banks ADD COLUMN IF NOT EXISTS BranchIdentifier varchar(50);
ALTER TABLE Banks ADD COLUMN IF NOT EXISTS ACHClientsActive text;
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS CollectionPolicy text;
ALTER TABLE UnitAccounts ADD COLUMN IF NOT EXISTS WebAccessDisabled boolean DEFAULT false;

CREATE TABLE IF NOT EXISTS Delinquencies (DelinquencyID serial PRIMARY KEY);
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS GroupID integer;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS UnitID integer;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS UnitAccountID integer;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS ProcessID integer;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS StageID integer;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS TAcctID integer;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS DelinquencyDate timestamp;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS Description text;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS FeeAmount numeric(19,4);
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS ManualProcessOnly boolean DEFAULT false;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS ManualReasonID integer;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS VendorID integer;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS Closed integer DEFAULT 0;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS DateClosed timestamp;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS AsOfDate timestamp;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS NextActionDate timestamp;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS BatchID integer;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS DateCreated timestamp DEFAULT LOCALTIMESTAMP;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS LastModified timestamp;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE Delinquencies ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;

CREATE TABLE IF NOT EXISTS DelinquencyStages (StageID serial PRIMARY KEY);
ALTER TABLE DelinquencyStages ADD COLUMN IF NOT EXISTS ProcessID integer;
ALTER TABLE DelinquencyStages ADD COLUMN IF NOT EXISTS StageName varchar(100);
ALTER TABLE DelinquencyStages ADD COLUMN IF NOT EXISTS StageCode varchar(20);
ALTER TABLE DelinquencyStages ADD COLUMN IF NOT EXISTS DisplayOrder integer DEFAULT 0;
ALTER TABLE DelinquencyStages ADD COLUMN IF NOT EXISTS ManualStage boolean DEFAULT false;
ALTER TABLE DelinquencyStages ADD COLUMN IF NOT EXISTS FollowUpDays integer DEFAULT 0;
ALTER TABLE DelinquencyStages ADD COLUMN IF NOT EXISTS AutoClose boolean DEFAULT false;
ALTER TABLE DelinquencyStages ADD COLUMN IF NOT EXISTS StatementHold boolean DEFAULT false;
ALTER TABLE DelinquencyStages ADD COLUMN IF NOT EXISTS DoNotAllowWebLogin boolean DEFAULT false;
ALTER TABLE DelinquencyStages ADD COLUMN IF NOT EXISTS LastModified timestamp;
ALTER TABLE DelinquencyStages ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE DelinquencyStages ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;

CREATE TABLE IF NOT EXISTS DelinquencyActions (DelinquencyActionID serial PRIMARY KEY);
ALTER TABLE DelinquencyActions ADD COLUMN IF NOT EXISTS DelinquencyID integer;
ALTER TABLE DelinquencyActions ADD COLUMN IF NOT EXISTS StageID integer;
ALTER TABLE DelinquencyActions ADD COLUMN IF NOT EXISTS Action text;
ALTER TABLE DelinquencyActions ADD COLUMN IF NOT EXISTS ActionDate timestamp;
ALTER TABLE DelinquencyActions ADD COLUMN IF NOT EXISTS ActionType integer;
ALTER TABLE DelinquencyActions ADD COLUMN IF NOT EXISTS FeeAmount numeric(19,4);
ALTER TABLE DelinquencyActions ADD COLUMN IF NOT EXISTS TemplateID integer;
ALTER TABLE DelinquencyActions ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;

CREATE TABLE IF NOT EXISTS DelinquencyOverrides (OverrideID serial PRIMARY KEY);
ALTER TABLE DelinquencyOverrides ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE DelinquencyOverrides ADD COLUMN IF NOT EXISTS ProcessID integer;
ALTER TABLE DelinquencyOverrides ADD COLUMN IF NOT EXISTS StageID integer;
ALTER TABLE DelinquencyOverrides ADD COLUMN IF NOT EXISTS Excluded boolean DEFAULT false;
ALTER TABLE DelinquencyOverrides ADD COLUMN IF NOT EXISTS ManualStage boolean;
ALTER TABLE DelinquencyOverrides ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;

CREATE TABLE IF NOT EXISTS Vendors (VendorID serial PRIMARY KEY);
ALTER TABLE Vendors ADD COLUMN IF NOT EXISTS VendorName varchar(100);
CREATE TABLE IF NOT EXISTS NotificationProcesses (ProcessID serial PRIMARY KEY);
ALTER TABLE NotificationProcesses ADD COLUMN IF NOT EXISTS ProcessName varchar(100);
ALTER TABLE NotificationProcesses ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS InterestApplied boolean DEFAULT false;

CREATE TABLE IF NOT EXISTS Batches (BatchID serial PRIMARY KEY);
ALTER TABLE Batches ADD COLUMN IF NOT EXISTS BatchTypeID integer;
ALTER TABLE Batches ADD COLUMN IF NOT EXISTS Description text;
ALTER TABLE Batches ADD COLUMN IF NOT EXISTS BatchDate timestamp;
ALTER TABLE Batches ADD COLUMN IF NOT EXISTS SupportingText text;
ALTER TABLE Batches ADD COLUMN IF NOT EXISTS CreatedBy integer;

-- Delinquency processes and fee types, and a bank's NACHA header overrides (also made by the objects group).
CREATE TABLE IF NOT EXISTS DelinquencyProcesses (ProcessID serial PRIMARY KEY);
ALTER TABLE DelinquencyProcesses ADD COLUMN IF NOT EXISTS ProcessName varchar(100);
ALTER TABLE DelinquencyProcesses ADD COLUMN IF NOT EXISTS ProcessType integer NOT NULL DEFAULT 0;
ALTER TABLE DelinquencyProcesses ADD COLUMN IF NOT EXISTS ProcessOrder integer NOT NULL DEFAULT 0;
ALTER TABLE DelinquencyProcesses ADD COLUMN IF NOT EXISTS SingleStepProcess boolean NOT NULL DEFAULT false;
ALTER TABLE DelinquencyProcesses ADD COLUMN IF NOT EXISTS CombineFees boolean NOT NULL DEFAULT false;
ALTER TABLE DelinquencyProcesses ADD COLUMN IF NOT EXISTS GroupTransactions boolean NOT NULL DEFAULT false;
ALTER TABLE DelinquencyProcesses ADD COLUMN IF NOT EXISTS DaysToStartProcess integer NOT NULL DEFAULT 0;
ALTER TABLE DelinquencyProcesses ADD COLUMN IF NOT EXISTS MinimumBalance numeric(19,4) NOT NULL DEFAULT 0;
ALTER TABLE DelinquencyProcesses ADD COLUMN IF NOT EXISTS MaximumBalance numeric(19,4) NOT NULL DEFAULT 0;
ALTER TABLE DelinquencyProcesses ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS DelinquencyFeeTypes (FeeTypeID serial PRIMARY KEY);
ALTER TABLE DelinquencyFeeTypes ADD COLUMN IF NOT EXISTS FeeTypeName varchar(100);
ALTER TABLE DelinquencyFeeTypes ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS NonStandardACHSettings (ID serial PRIMARY KEY);
ALTER TABLE NonStandardACHSettings ADD COLUMN IF NOT EXISTS BankID integer;
ALTER TABLE NonStandardACHSettings ADD COLUMN IF NOT EXISTS RecordType integer;
ALTER TABLE NonStandardACHSettings ADD COLUMN IF NOT EXISTS SettingTypeID integer;
ALTER TABLE NonStandardACHSettings ADD COLUMN IF NOT EXISTS OverrideValue varchar(100);

-- Lockbox records of the bank batches (Common_Objects.LockboxRecord), and the copy taken before a
-- batch is posted again (LockboxRecordsBak, this group's: INSERT ... SELECT * FROM LockboxRecords).
CREATE TABLE IF NOT EXISTS LockboxRecords (RecordID serial PRIMARY KEY);
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS BankBatchID integer;
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS ParentID integer;
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS ExternalID bigint;
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS BankPrimaryKey varchar(100);
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS BankAccountNumber varchar(50);
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS BankDataSource varchar(100);
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS BankDataType varchar(50);
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS BatchID varchar(50);
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS UnitAccountID integer;
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS PostingCodeID integer;
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS ARTransactionID integer;
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS PostingDate timestamp;
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS ItemAmount numeric(19,4);
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS RefNumber varchar(50);
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS Description text;
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS ExtraData text;
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS MatchType integer;
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS Matched boolean DEFAULT false;
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS Posted boolean DEFAULT false;
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS DoNotProcess boolean DEFAULT false;
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS ErrorMessage text;
ALTER TABLE LockboxRecords ADD COLUMN IF NOT EXISTS Source integer;
CREATE TABLE IF NOT EXISTS LockboxRecordsBak (LIKE LockboxRecords);
ALTER TABLE LockboxRecordsBak ALTER COLUMN RecordID DROP NOT NULL;

ALTER TABLE Banks ADD COLUMN IF NOT EXISTS ELMENIAMgmtCoID varchar(50);
ALTER TABLE Banks ADD COLUMN IF NOT EXISTS ELMENIAMgmtCoAuthKey varchar(100);

CREATE TABLE IF NOT EXISTS AutoRecItems (ID serial PRIMARY KEY);
ALTER TABLE AutoRecItems ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE AutoRecItems ADD COLUMN IF NOT EXISTS AccountID integer;
ALTER TABLE AutoRecItems ADD COLUMN IF NOT EXISTS RefNumber varchar(50);
ALTER TABLE AutoRecItems ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;
ALTER TABLE CouponQueue ADD COLUMN IF NOT EXISTS Frequency integer;
ALTER TABLE CouponQueue ADD COLUMN IF NOT EXISTS Amount numeric(19,4);
ALTER TABLE CouponQueue ADD COLUMN IF NOT EXISTS CouponDate timestamp;
ALTER TABLE CouponQueue ADD COLUMN IF NOT EXISTS StartDate timestamp;
ALTER TABLE CouponQueue ADD COLUMN IF NOT EXISTS EndDate timestamp;
ALTER TABLE CouponQueue ADD COLUMN IF NOT EXISTS TAcctID integer;
ALTER TABLE UnitAccounts ADD COLUMN IF NOT EXISTS OnHold boolean DEFAULT false;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS SubmittedToMutualPay boolean DEFAULT false;
CREATE TABLE IF NOT EXISTS CFData (ID serial PRIMARY KEY);
ALTER TABLE CFData ADD COLUMN IF NOT EXISTS RefID integer;
ALTER TABLE CFData ADD COLUMN IF NOT EXISTS RefType integer;
ALTER TABLE CFData ADD COLUMN IF NOT EXISTS CFID integer;
ALTER TABLE CFData ADD COLUMN IF NOT EXISTS CFValue text;
ALTER TABLE CFData ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE CFData ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;
CREATE TABLE IF NOT EXISTS Statements (StatementID serial PRIMARY KEY);
ALTER TABLE Statements ADD COLUMN IF NOT EXISTS RefID integer;
ALTER TABLE Statements ADD COLUMN IF NOT EXISTS RefType integer;
ALTER TABLE Statements ADD COLUMN IF NOT EXISTS StatementDate timestamp;
CREATE TABLE IF NOT EXISTS PDocuments (PDocID serial PRIMARY KEY);
ALTER TABLE PDocuments ADD COLUMN IF NOT EXISTS RefID integer;
ALTER TABLE PDocuments ADD COLUMN IF NOT EXISTS RefType integer;
ALTER TABLE PDocuments ADD COLUMN IF NOT EXISTS Name varchar(255);
ALTER TABLE PDocuments ADD COLUMN IF NOT EXISTS DateCreated timestamp DEFAULT LOCALTIMESTAMP;
ALTER TABLE PDocuments ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;
ALTER TABLE LinkContactToUnitAccount ADD COLUMN IF NOT EXISTS IsPrimary boolean DEFAULT false;
