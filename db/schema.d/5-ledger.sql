-- Tables of the group 'ledger' (../shared/procs.groups): account categories of a chart of accounts.
CREATE TABLE IF NOT EXISTS AccountCategories (
  AcctCategoryID serial PRIMARY KEY,
  ClientID integer NOT NULL DEFAULT 0,
  CategoryName varchar(100) NOT NULL,
  DisplayOrder integer NOT NULL DEFAULT 0,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Memorized (recurring) journal entries: a setting (schedule) per entry, its lines, and categories.
CREATE TABLE IF NOT EXISTS RecurringGLCategories (
  CategoryID serial PRIMARY KEY,
  Category varchar(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS RecurringGLSettings (
  SettingID serial PRIMARY KEY,
  ClientID integer NOT NULL,
  DisplayName varchar(255),
  StartDate timestamp, EndDate timestamp,
  Frequency integer NOT NULL DEFAULT 0,
  PostingDay integer NOT NULL DEFAULT 1,
  RecGLCategoryID integer,
  EndType integer NOT NULL DEFAULT 0,
  LastUsed timestamp,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS RecurringGLEntries (
  EntryID serial PRIMARY KEY,
  SettingID integer NOT NULL,
  Debit boolean NOT NULL DEFAULT true,
  Amount numeric(19,4) NOT NULL DEFAULT 0,
  ClientID integer NOT NULL,
  Description varchar(255),
  AccountID integer NOT NULL DEFAULT 0,
  CostCenterID integer NOT NULL DEFAULT 0,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Bank reconciliations of a bank account (its GL lines carry ReconciledID), and the bank's cleared
-- items that auto reconciliation matches to GL lines.
CREATE TABLE IF NOT EXISTS Reconciliations (
  ReconciliationID serial PRIMARY KEY,
  BankID integer NOT NULL DEFAULT 0,
  AccountID integer NOT NULL,
  ClientID integer NOT NULL,
  ReconciliationDate timestamp NOT NULL,
  InterestGLAccountID integer NOT NULL DEFAULT 0,
  BankFeeGLAccountID integer NOT NULL DEFAULT 0,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS AutoRecItems (
  AutoRecItemID serial PRIMARY KEY,
  AccountID integer NOT NULL,
  ItemType integer NOT NULL DEFAULT 0,
  RefID integer NOT NULL DEFAULT 0,
  RefType integer NOT NULL DEFAULT 0,
  RefNumber varchar(100),
  CheckNumber varchar(50),
  CheckAmount numeric(19,4) NOT NULL DEFAULT 0,
  Description varchar(255),
  TranCode varchar(20),
  IsInterest boolean NOT NULL DEFAULT false,
  IsFee boolean NOT NULL DEFAULT false,
  ClearedDate timestamp,
  Reconciled boolean NOT NULL DEFAULT false,
  GLID integer NOT NULL DEFAULT 0,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The kinds of posting batches (billing, lockbox, late fees ...), as the batch viewer lists them.
CREATE TABLE IF NOT EXISTS BatchTypes (
  BatchTypeID serial PRIMARY KEY,
  BatchType varchar(100) NOT NULL
);

-- Closed periods of a client: one row for each closing (ClosingType 0 AR, 1 AP, 2 GL); the latest
-- of a type is the client's closing date for it, and reopening flags that one deleted.
CREATE TABLE IF NOT EXISTS ClientClosings (
  ClientClosingID serial PRIMARY KEY,
  ClientID integer NOT NULL,
  ClosingType integer NOT NULL,
  ClosingDate timestamp NOT NULL,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Transfers between bank accounts: the transfer's GL transaction, and whether it goes to the bank.
CREATE TABLE IF NOT EXISTS BankTransfers (
  BankTransferID serial PRIMARY KEY,
  GLTransactionID integer NOT NULL,
  PostToBank boolean NOT NULL DEFAULT false,
  PostedToBank boolean NOT NULL DEFAULT false,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer
);

-- A client's assets (banking, billable, material, reserve), their types and the fields each type shows.
CREATE TABLE IF NOT EXISTS AssetTypes (
  ID serial PRIMARY KEY,
  AssetTypeName varchar(255) NOT NULL,
  AssetPrimaryType integer NOT NULL DEFAULT 0,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS AssetTypeFields (
  ID serial PRIMARY KEY,
  AssetFieldType integer NOT NULL DEFAULT 0,
  AssetPrimaryType integer NOT NULL DEFAULT 0,
  DisplayName varchar(255),
  Display boolean NOT NULL DEFAULT true,
  ParentAssetTypeID integer NOT NULL DEFAULT 0,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer
);

CREATE TABLE IF NOT EXISTS Assets (
  ID serial PRIMARY KEY,
  ClientID integer NOT NULL,
  AssetType integer NOT NULL DEFAULT 0,
  PrimaryAssetType integer NOT NULL DEFAULT 0,
  AssetFieldType integer NOT NULL DEFAULT 0,
  AssetName varchar(255),
  BankingBeginDate timestamp, BankingMatureDate timestamp,
  BankingGLAccountLinkID integer NOT NULL DEFAULT 0,
  BankingInterestRate numeric(19,4) NOT NULL DEFAULT 0,
  Notes text, Description text,
  ReserveReplacementCost numeric(19,4) NOT NULL DEFAULT 0,
  ReserveLifespan varchar(50), ReserveRemainingTime varchar(50), ReserveExpiration timestamp,
  ReserveAllocation numeric(19,4) NOT NULL DEFAULT 0,
  ReserveAllocationType integer NOT NULL DEFAULT 0,
  BillableAmountToBill numeric(19,4) NOT NULL DEFAULT 0,
  BillableLinkToUnit integer NOT NULL DEFAULT 0,
  MaterialQuantity integer NOT NULL DEFAULT 0,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Corporate accounting (management-company billing): master billing types, the billing items of each
-- client (billing matrix), recurring billing records, and charges with their history.
CREATE TABLE IF NOT EXISTS MCBBillingTypes (
  BillingTypeID serial PRIMARY KEY,
  BillingTypeName text NOT NULL,
  BillingTypeType integer NOT NULL DEFAULT 0,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS MCBBillingItems (
  BillingItemID serial PRIMARY KEY,
  Name text,
  Description text,
  BillingTypeID integer NOT NULL DEFAULT 0,
  ClientID integer NOT NULL DEFAULT 0,
  CalcType integer NOT NULL DEFAULT 0,
  FixedAmount numeric(19,4) NOT NULL DEFAULT 0,
  AmountPer numeric(19,4) NOT NULL DEFAULT 0,
  ItemCount numeric(19,4) NOT NULL DEFAULT 0,
  Floor numeric(19,4) NOT NULL DEFAULT 0,
  GLAccountID integer NOT NULL DEFAULT 0,
  CostCenterID integer NOT NULL DEFAULT 0,
  StartDate timestamp, EndDate timestamp,
  ApPostingCodeId integer NOT NULL DEFAULT 0,
  TemplateBillingItemID integer NOT NULL DEFAULT 0,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS MCBBillingRecords (
  BillingRecordID serial PRIMARY KEY,
  Name text,
  PostingCodeID integer NOT NULL DEFAULT 0,
  TAcctID integer NOT NULL DEFAULT 0,
  Description text,
  BillingTypeID integer NOT NULL DEFAULT 0,
  PostingDay integer NOT NULL DEFAULT 1,
  Frequency integer NOT NULL DEFAULT 0,
  CostCenterID integer NOT NULL DEFAULT 0,
  Amount numeric(19,4) NOT NULL DEFAULT 0,
  Rounding integer NOT NULL DEFAULT 0,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS MCBCharges (
  ChargeId serial PRIMARY KEY,
  ClientId integer NOT NULL DEFAULT 0,
  BillingItemID integer NOT NULL DEFAULT 0,
  Status integer NOT NULL DEFAULT 0,
  Details text,
  Amount numeric(19,4) NOT NULL DEFAULT 0,
  AmountPer numeric(19,4) NOT NULL DEFAULT 0,
  Quantity integer NOT NULL DEFAULT 0,
  Floor integer NOT NULL DEFAULT 0,
  CancellationReason text,
  ChargedBy integer NOT NULL DEFAULT 0,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer
);

-- One row per save of a charge (MCB_GetChargeHistory).
CREATE TABLE IF NOT EXISTS MCBChargeHistory (
  HistoryID serial PRIMARY KEY,
  ChargeId integer NOT NULL,
  ClientId integer, BillingItemID integer, Status integer, Details text,
  Amount numeric(19,4), AmountPer numeric(19,4), Quantity integer, Floor integer,
  CancellationReason text, ChargedBy integer,
  UserID integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP
);

-- Billing import defaults (McbMasterClientDefaults): per import definition, the billing type, corporate
-- posting code, transaction account, cost center and floor; and per client the billing item to use.
CREATE TABLE IF NOT EXISTS MCBImportClientDefaults (
  ImportClientDefaultId serial PRIMARY KEY,
  ImportDefinitionID integer NOT NULL DEFAULT 0,
  BillingTypeID integer NOT NULL DEFAULT 0,
  PostingCodeID integer NOT NULL DEFAULT 0,
  CostCenterID integer NOT NULL DEFAULT 0,
  Floor numeric(19,4) NOT NULL DEFAULT 0,
  TAcctID integer NOT NULL DEFAULT 0,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer
);

CREATE TABLE IF NOT EXISTS MCBImportClientDefaultDetails (
  ImportClientDefaultId integer NOT NULL,
  ClientID integer NOT NULL,
  BillingItemID integer NOT NULL DEFAULT 0,
  PRIMARY KEY (ImportClientDefaultId, ClientID)
);

-- Links of a billing run's AR transactions to the invoice line items they bill (MCB_SaveARTLineItemLink).
CREATE TABLE IF NOT EXISTS MCBARTLineItemLinks (
  LinkID serial PRIMARY KEY,
  ARTransactionID integer NOT NULL,
  LineItemID integer NOT NULL,
  InvoiceID integer NOT NULL,
  BillingRecordID integer NOT NULL DEFAULT 0,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- One row per client and billing record billed by a run (MCB_SaveBillRun): its posting date and run time.
CREATE TABLE IF NOT EXISTS MCBBillRuns (
  BillRunID serial PRIMARY KEY,
  BillingRecordID integer NOT NULL DEFAULT 0,
  ClientID integer NOT NULL DEFAULT 0,
  PostDate timestamp,
  RunDate timestamp
);
