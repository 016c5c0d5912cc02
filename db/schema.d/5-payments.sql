-- Tables of the group 'payments' (deposits, lockbox, ACH, delinquency, interest), in their plainest
-- working form: the columns that the program's SQL strings, objects and the group's procedures
-- (db/procedures/payments.sql) read and write. Loaded by db/setup.sh after db/schema.sql.

-- Deposit registers (frmDepositsViewer, frmDepositItems, CreateNewDepositRegister, LoadDeposits).
-- BankAccountID is the bank's GL account (Accounts.AccountID).
CREATE TABLE IF NOT EXISTS Deposits (
  DepositID serial PRIMARY KEY,
  ClientID integer NOT NULL DEFAULT 0,
  BankAccountID integer NOT NULL DEFAULT 0,
  UserID integer,
  IsOpen boolean NOT NULL DEFAULT true,
  OpenDate timestamp DEFAULT LOCALTIMESTAMP,
  DepositDate timestamp,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The items of a register (Common_Objects.DepositItem; SaveDepositItem, LoadDepositItems).
CREATE TABLE IF NOT EXISTS DepositItems (
  DepositItemID serial PRIMARY KEY,
  DepositID integer NOT NULL DEFAULT 0,
  GLTransactionID integer,
  Amount numeric(19,4) NOT NULL DEFAULT 0,
  Payer varchar(100),
  CheckNumber varchar(20),
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Payers of other deposits (frmOtherDeposits).
CREATE TABLE IF NOT EXISTS OtherDepositPayers (
  PayerID serial PRIMARY KEY,
  Payer varchar(100),
  ClientID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- A bank's daily batch of lockbox, transaction and statement data (Common_Objects.BankBatch).
CREATE TABLE IF NOT EXISTS BankBatches (
  BankBatchID serial PRIMARY KEY,
  BankID integer,
  BatchDate timestamp,
  Source varchar(50),
  Success boolean NOT NULL DEFAULT false,
  LockboxSuccess boolean NOT NULL DEFAULT false,
  TransactionSuccess boolean NOT NULL DEFAULT false,
  StatementAlertSent boolean NOT NULL DEFAULT false,
  PaymentCount integer DEFAULT 0,
  CheckCount integer DEFAULT 0,
  LockboxCheckCount integer DEFAULT 0,
  TransactionCount integer DEFAULT 0,
  StatementCount integer DEFAULT 0,
  AttributeDataCount integer DEFAULT 0,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP
);

-- Lockbox report documents of a bank's files (AutomatedBankingIntegration).
CREATE TABLE IF NOT EXISTS LockboxReports (
  ReportID serial PRIMARY KEY,
  LockboxFileID integer,
  BankID integer,
  BankDataSource varchar(100),
  ClientID integer,
  TransCount integer DEFAULT 0,
  DocBLOB bytea,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS LinkBankBatchToLockboxFile (
  LBFileID integer,
  BBID integer
);

-- NACHA batches of homeowner payments (ACHFileGeneration, frmACHPendingBatches).
CREATE TABLE IF NOT EXISTS ACHBatch (
  ACHBatchID serial PRIMARY KEY,
  ACHBatchName varchar(255),
  ACHBatchDate timestamp,
  ACHReverseFileDate timestamp,
  ACHFileTime varchar(20),
  BankID integer,
  Committed boolean NOT NULL DEFAULT false,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ACHBatchPayments (
  ACHBatchPaymentID serial PRIMARY KEY,
  ACHBatchID integer,
  AccountingBasis integer,
  PostingCodeID integer,
  PostingDate timestamp,
  ARTransactionID integer,
  Amount numeric(19,4) DEFAULT 0,
  Description varchar(255),
  UnitAccountID integer,
  TAcctID integer,
  ClientID integer,
  PaymentPlanID integer,
  ACHPaymentPlanID integer,
  ACHDefinitionID integer,
  CostCenterID integer,
  Committed boolean NOT NULL DEFAULT false,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Outgoing (vendor) ACH batches.
CREATE TABLE IF NOT EXISTS PaymentACHBatch (
  ACHBatchID serial PRIMARY KEY,
  ACHBatchName varchar(255),
  ACHBatchDate timestamp,
  ACHReverseFileDate timestamp,
  ACHFileTime varchar(20),
  BankID integer,
  Committed boolean NOT NULL DEFAULT false,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS PaymentACHBatchItems (
  ACHBatchItemID serial PRIMARY KEY,
  ACHBatchID integer,
  PaymentID integer,
  PayeeID integer,
  PayeeType integer,
  ClientID integer,
  Amount numeric(19,4) DEFAULT 0,
  Committed boolean NOT NULL DEFAULT false,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Posting codes and transaction accounts an ACH payment plan pays (ACHFileGeneration).
CREATE TABLE IF NOT EXISTS LinkPostingCodeToPaymentPlan (
  ACHPaymentPlanID integer,
  PostingCodeID integer
);

CREATE TABLE IF NOT EXISTS LinkTAcctToPaymentPlan (
  ACHPaymentPlanID integer,
  TAcctID integer
);

-- Delinquency print posts (frmDelinquencyList: UploadObject into Blob).
CREATE TABLE IF NOT EXISTS DelinquencyPosts (
  PostID serial PRIMARY KEY,
  Blob bytea,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP
);

-- A client's fee overrides of a delinquency stage (frmConfigDelinquencyStageOverride).
CREATE TABLE IF NOT EXISTS DelinquencyStageFeeOverrides (
  OverrideID serial PRIMARY KEY,
  ClientID integer,
  FeeID integer,
  FeeTypeID integer,
  ProcessID integer,
  StageID integer,
  Description varchar(255),
  Amount numeric(19,4),
  Percentage numeric(19,4),
  Included boolean NOT NULL DEFAULT true,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Coupons queued for output (SaveQueuedCoupon, LoadClientQueueCouponData, ClientCouponOutput).
CREATE TABLE IF NOT EXISTS CouponQueue (
  ID serial PRIMARY KEY,
  ClientID integer,
  UnitAccountID integer,
  Output boolean NOT NULL DEFAULT false,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Posting codes an interest or late-fee process charges on (InterestProcess, LateFeeProcess).
CREATE TABLE IF NOT EXISTS InterestProcess_PostingCodes (
  InterestProcessID integer,
  PostingCodeID integer
);

CREATE TABLE IF NOT EXISTS LateFeeProcess_PostingCodes (
  LateFeeProcessID integer,
  PostingCodeID integer
);

CREATE TABLE IF NOT EXISTS LinkInterestProcessToInterestRunProcess (
  ProcessID integer,
  RunProcessID integer
);

-- A client's posting codes for a delinquency fee type or process.
CREATE TABLE IF NOT EXISTS LinkClientPCtoDelinquencyFeeType (
  FeeTypeID integer,
  ClientID integer,
  PostingCodeID integer
);

CREATE TABLE IF NOT EXISTS LinkClientPCtoDelinquencyProcess (
  DelinquencyProcessID integer,
  ClientID integer,
  PostingCodeID integer
);

-- Resale statuses a delinquency stage may set (frmDelinquencyStage).
CREATE TABLE IF NOT EXISTS ResaleStatuses (
  rsID serial PRIMARY KEY,
  ResaleStatus varchar(100),
  DisplayOrder integer DEFAULT 0
);

-- Phones and e-mail addresses of contacts (019 ImportOps; linked through LinkPhone, LinkEmailAddress).
CREATE TABLE IF NOT EXISTS Phones (
  PhoneID serial PRIMARY KEY,
  Number varchar(50),
  PhoneTypeID integer,
  Extension varchar(20),
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS EmailAddresses (
  EmailID serial PRIMARY KEY,
  Email varchar(255),
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Positive pay files sent to a bank and the payments on each (PositivePayFileGeneration).
CREATE TABLE IF NOT EXISTS PosPayFiles (
  PosPayFileID serial PRIMARY KEY,
  BankID integer,
  RunDate timestamp,
  StartDate timestamp,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS PosPayItems (
  PosPayItemID serial PRIMARY KEY,
  PosPayFileID integer,
  PaymentID integer
);

-- Layouts of positive pay files by output type, their columns and value replacements.
CREATE TABLE IF NOT EXISTS PositivePayFileConfigs (
  OutputType integer PRIMARY KEY,
  IncludeHeaders boolean NOT NULL DEFAULT false,
  DoubleQuoteAllValues boolean NOT NULL DEFAULT false,
  VoidText varchar(50),
  FileExtension varchar(10),
  OutputFormat integer NOT NULL DEFAULT 0,
  EndOfLineChars varchar(10)
);

CREATE TABLE IF NOT EXISTS PositivePayFileColumns (
  ColumnID serial PRIMARY KEY,
  OutputType integer,
  Position integer,
  ColumnName varchar(100),
  DisplayName varchar(100),
  ValueMaxLength integer NOT NULL DEFAULT 0,
  PadCharacter varchar(1),
  PadLeftRight integer,
  FormatString varchar(50)
);

CREATE TABLE IF NOT EXISTS PositivePayFileColumnValueReplacements (
  ReplacementID serial PRIMARY KEY,
  ColumnID integer,
  TextToFind varchar(100),
  TextToReplace varchar(100)
);

-- Reasons a delinquency is processed by hand only (frmManualProcessReason, GetManualReasonID).
CREATE TABLE IF NOT EXISTS ManualProcessReasons (
  ID serial PRIMARY KEY,
  ReasonText varchar(255),
  CreatedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Homeowner accounts kept out of late fees or interest for a time (ucLateFeeExceptions).
CREATE TABLE IF NOT EXISTS LateFeeExceptions (
  ExceptionID serial PRIMARY KEY,
  UnitAccountID integer,
  StartDate timestamp,
  EndDate timestamp,
  LateFee boolean NOT NULL DEFAULT true,
  Interest boolean NOT NULL DEFAULT false,
  Delinquency boolean NOT NULL DEFAULT false,
  Reason varchar(255),
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Delinquency letter batches and their letters (frmBatchReprint).
CREATE TABLE IF NOT EXISTS DelinquencyPrintBatches (
  BatchID serial PRIMARY KEY,
  BatchDate timestamp,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP
);

CREATE TABLE IF NOT EXISTS DelinquencyPrintBatchItems (
  ItemID serial PRIMARY KEY,
  BatchID integer,
  DelinquencyID integer,
  DelinquencyActionID integer,
  TemplateID integer,
  ClientID integer,
  GroupID integer,
  AsOfDate timestamp,
  TAcctID integer,
  SendToAllAddresses boolean NOT NULL DEFAULT false,
  OverrideMailMatrix boolean NOT NULL DEFAULT false,
  MailingType integer,
  CreatedBy integer
);

-- Late-fee processes (002 LateFeeProcess; SaveLateFeeProcess).
CREATE TABLE IF NOT EXISTS LateFeeProcesses (
  ProcessID serial PRIMARY KEY,
  ClientID integer,
  ProcessName varchar(100),
  ProcessDescription varchar(255),
  PostingCodeID integer,
  LateDayCount integer NOT NULL DEFAULT 0,
  LagDayCount integer NOT NULL DEFAULT 0,
  LateFee numeric(19,4) NOT NULL DEFAULT 0,
  Percentage numeric(19,4) NOT NULL DEFAULT 0,
  FeeType integer NOT NULL DEFAULT 0,
  MinimumBalance numeric(19,4) NOT NULL DEFAULT 0,
  OncePerMonth boolean NOT NULL DEFAULT false,
  CreatedBy integer,
  LastModified timestamp,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Interest processes of a client (002 InterestProcess) and the run processes that group them
-- (frmConfigureRunInterestProcesses).
CREATE TABLE IF NOT EXISTS InterestProcesses (
  ProcessID serial PRIMARY KEY,
  ClientID integer,
  ProcessName varchar(100),
  ProcessDescription varchar(255),
  PostingCodeID integer,
  LateDayCount integer NOT NULL DEFAULT 0,
  LagDayCount integer NOT NULL DEFAULT 0,
  Percentage numeric(19,4) NOT NULL DEFAULT 0,
  Interval integer NOT NULL DEFAULT 0,
  MinimumBalance numeric(19,4) NOT NULL DEFAULT 0,
  CostCenterOption integer NOT NULL DEFAULT 0,
  CostCenterID integer,
  TargetRunDay integer NOT NULL DEFAULT 0,
  CreatedBy integer,
  LastModified timestamp,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS InterestRunProcesses (
  RunProcessID serial PRIMARY KEY,
  ProcessName varchar(100),
  Description varchar(255),
  LastRun timestamp,
  CreatedBy integer,
  LastModified timestamp,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Interest charged on a charge up to a date (PostAppliedInterestEntry); the next run starts there.
CREATE TABLE IF NOT EXISTS AppliedInterest (
  ID serial PRIMARY KEY,
  ARTransactionID integer,
  InterestARTransactionID integer,
  ProcessingDate timestamp,
  UnitAccountID integer,
  ClientID integer,
  Amount numeric(19,4),
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP
);

-- A bank's nightly account transactions (Western Alliance; ELMENIA_SaveNightlyTransaction) and
-- the lockbox check images named for the records (WriteToLockboxDocumentsTable).
CREATE TABLE IF NOT EXISTS ELMENIANightlyTransactions (
  ID serial PRIMARY KEY,
  AccountNumber varchar(50),
  CheckNumber integer,
  Description text,
  ExternalTransactionCode varchar(50),
  InstitutionNumber varchar(50),
  IsCheckTransaction boolean NOT NULL DEFAULT false,
  PostedDate timestamp,
  TraceNumber varchar(50),
  TransactionAmount numeric(19,4),
  TransactionCodeDescription text,
  TransactionCodeType varchar(50),
  TransactionDate timestamp,
  TransactionID integer,
  Committed boolean NOT NULL DEFAULT false,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP
);

CREATE TABLE IF NOT EXISTS LockboxDocuments (
  ID serial PRIMARY KEY,
  CheckID integer,
  TicketCheckID integer,
  BatchID varchar(50),
  DateCreated timestamp DEFAULT LOCALTIMESTAMP
);

-- Payments made through the payment gateway, as the gateway reports them (CaliberGatewayPayLease).
CREATE TABLE IF NOT EXISTS GatewayTransactions (
  TransactionID varchar(50) PRIMARY KEY,
  TransactionDate timestamp,
  TransactionType varchar(50),
  UnitAmount numeric(19,4),
  TotalAmount numeric(19,4),
  LockboxCode varchar(50),
  CustomerID integer,
  ClientID integer,
  UnitID integer,
  UnitAccountID integer,
  ContactID integer,
  NameOption integer,
  Status varchar(50),
  HMAC varchar(255),
  Posted boolean NOT NULL DEFAULT false,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP
);
