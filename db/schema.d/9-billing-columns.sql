-- Tables and columns the billing group's procedures need on tables it does not own.

-- A client's statement definitions (StatementDefinition) and the transaction accounts each covers.
CREATE TABLE IF NOT EXISTS StatementDefinitions (StatementDefID serial PRIMARY KEY);
ALTER TABLE StatementDefinitions ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE StatementDefinitions ADD COLUMN IF NOT EXISTS Name varchar(100);
ALTER TABLE StatementDefinitions ADD COLUMN IF NOT EXISTS BankID integer;
ALTER TABLE StatementDefinitions ADD COLUMN IF NOT EXISTS IncludeCoupons boolean DEFAULT false;
ALTER TABLE StatementDefinitions ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE StatementDefinitions ADD COLUMN IF NOT EXISTS LastModified timestamp;
ALTER TABLE StatementDefinitions ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;
CREATE TABLE IF NOT EXISTS StatementDefinitionTAs (StatementDefID integer NOT NULL);
ALTER TABLE StatementDefinitionTAs ADD COLUMN IF NOT EXISTS TAID integer;

-- A client's link to a transaction account carries its own ID (LoadClientTransactionAccountsLinking's LinkID).
CREATE TABLE IF NOT EXISTS LinkClientToTransactionAccount (ClientID integer);
ALTER TABLE LinkClientToTransactionAccount ADD COLUMN IF NOT EXISTS LinkID serial;
ALTER TABLE LinkClientToTransactionAccount ADD COLUMN IF NOT EXISTS TAcctID integer;
ALTER TABLE LinkClientToTransactionAccount ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE LinkClientToTransactionAccount ADD COLUMN IF NOT EXISTS LastModified timestamp;

-- The offsets saved for each printer and kind of document (coupons, statements).
CREATE TABLE IF NOT EXISTS PrinterSettings (PrinterSettingID serial PRIMARY KEY);
ALTER TABLE PrinterSettings ADD COLUMN IF NOT EXISTS DocType integer;
ALTER TABLE PrinterSettings ADD COLUMN IF NOT EXISTS Name varchar(255);
ALTER TABLE PrinterSettings ADD COLUMN IF NOT EXISTS AdjUpDown integer DEFAULT 0;
ALTER TABLE PrinterSettings ADD COLUMN IF NOT EXISTS AdjRightLeft integer DEFAULT 0;
ALTER TABLE PrinterSettings ADD COLUMN IF NOT EXISTS AdjFont integer DEFAULT 0;
ALTER TABLE PrinterSettings ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE PrinterSettings ADD COLUMN IF NOT EXISTS LastModified timestamp;

-- The statement's address block offsets (StatementAdjustments): one row.
CREATE TABLE IF NOT EXISTS StatementAdjustments (ID serial PRIMARY KEY);
ALTER TABLE StatementAdjustments ADD COLUMN IF NOT EXISTS RecUpDown integer DEFAULT 0;
ALTER TABLE StatementAdjustments ADD COLUMN IF NOT EXISTS RecLeftRight integer DEFAULT 0;
ALTER TABLE StatementAdjustments ADD COLUMN IF NOT EXISTS RecFont numeric(19,4) DEFAULT 0;
ALTER TABLE StatementAdjustments ADD COLUMN IF NOT EXISTS RetUpDown integer DEFAULT 0;
ALTER TABLE StatementAdjustments ADD COLUMN IF NOT EXISTS RetLeftRight integer DEFAULT 0;
ALTER TABLE StatementAdjustments ADD COLUMN IF NOT EXISTS RetFont numeric(19,4) DEFAULT 0;

-- A client's coupon output settings (ClientCouponSetting).
CREATE TABLE IF NOT EXISTS ClientCouponSettings (ID serial PRIMARY KEY);
ALTER TABLE ClientCouponSettings ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE ClientCouponSettings ADD COLUMN IF NOT EXISTS ClientCouponTypeID integer DEFAULT 0;
ALTER TABLE ClientCouponSettings ADD COLUMN IF NOT EXISTS ClientCouponCode varchar(10);
ALTER TABLE ClientCouponSettings ADD COLUMN IF NOT EXISTS ClientVendorCode varchar(10);
ALTER TABLE ClientCouponSettings ADD COLUMN IF NOT EXISTS ClientCouponMailCode integer DEFAULT 0;
ALTER TABLE ClientCouponSettings ADD COLUMN IF NOT EXISTS BACClientCode varchar(10);
ALTER TABLE ClientCouponSettings ADD COLUMN IF NOT EXISTS BACClientSuffix varchar(10);
ALTER TABLE ClientCouponSettings ADD COLUMN IF NOT EXISTS BACIncludeTransAccount boolean DEFAULT false;
ALTER TABLE ClientCouponSettings ADD COLUMN IF NOT EXISTS Message1 varchar(40);
ALTER TABLE ClientCouponSettings ADD COLUMN IF NOT EXISTS Message2 varchar(40);
ALTER TABLE ClientCouponSettings ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;
ALTER TABLE ClientCouponSettings ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE ClientCouponSettings ADD COLUMN IF NOT EXISTS LastModified timestamp;
CREATE TABLE IF NOT EXISTS Banks (BankID serial PRIMARY KEY);
ALTER TABLE Banks ADD COLUMN IF NOT EXISTS CouponSettingID integer;

-- Billing records: the columns BillingRecord and frmBillingRecords read beside the core ones.
CREATE TABLE IF NOT EXISTS BillingRecords (BillingRecordID serial PRIMARY KEY);
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS Name varchar(100);
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS PostingCodeID integer;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS Description varchar(255);
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS Amount numeric(19,4) DEFAULT 0;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS CalcType integer DEFAULT 0;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS PostingDay integer DEFAULT 1;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS Frequency integer DEFAULT 0;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS StartDate timestamp;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS EndDate timestamp;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS ACH boolean DEFAULT false;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS CostCenterID integer DEFAULT 0;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS BilledItemType integer DEFAULT 0;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS RecordNumber integer DEFAULT 0;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS AppendFrequency boolean DEFAULT false;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS AssetTypeID integer DEFAULT 0;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS TAcctID integer DEFAULT 0;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;

-- Each posting of a billing record (SaveBillingRun), counted by GetBillingRunCount.
CREATE TABLE IF NOT EXISTS BillingRuns (BillingRunID serial PRIMARY KEY);
ALTER TABLE BillingRuns ADD COLUMN IF NOT EXISTS BillingRecordID integer;
ALTER TABLE BillingRuns ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE BillingRuns ADD COLUMN IF NOT EXISTS BatchID integer;
ALTER TABLE BillingRuns ADD COLUMN IF NOT EXISTS RunDate timestamp;
ALTER TABLE BillingRuns ADD COLUMN IF NOT EXISTS PostingDate timestamp;
ALTER TABLE BillingRuns ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS UnitAccountID integer;

-- The options a billing record import definition posts with (BillingRecordImportOptions).
CREATE TABLE IF NOT EXISTS BillingRecordImportOptions (BRImportID serial PRIMARY KEY);
ALTER TABLE BillingRecordImportOptions ADD COLUMN IF NOT EXISTS ImportDefID integer;
ALTER TABLE BillingRecordImportOptions ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE BillingRecordImportOptions ADD COLUMN IF NOT EXISTS PostingCodeID integer;
ALTER TABLE BillingRecordImportOptions ADD COLUMN IF NOT EXISTS Description varchar(255);
ALTER TABLE BillingRecordImportOptions ADD COLUMN IF NOT EXISTS TransAcctID integer;
ALTER TABLE BillingRecordImportOptions ADD COLUMN IF NOT EXISTS CostCenterID integer;
ALTER TABLE BillingRecordImportOptions ADD COLUMN IF NOT EXISTS ACH boolean DEFAULT false;
ALTER TABLE BillingRecordImportOptions ADD COLUMN IF NOT EXISTS PaymentType integer;
ALTER TABLE BillingRecordImportOptions ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE BillingRecordImportOptions ADD COLUMN IF NOT EXISTS LastModified timestamp;

-- A queued coupon book (FrmPendingCouponQueue): the period and amount it covers.
CREATE TABLE IF NOT EXISTS CouponQueue (ID serial PRIMARY KEY);
ALTER TABLE CouponQueue ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE CouponQueue ADD COLUMN IF NOT EXISTS UnitAccountID integer;
ALTER TABLE CouponQueue ADD COLUMN IF NOT EXISTS StartDate timestamp;
ALTER TABLE CouponQueue ADD COLUMN IF NOT EXISTS EndDate timestamp;
ALTER TABLE CouponQueue ADD COLUMN IF NOT EXISTS Amount numeric(19,4) DEFAULT 0;
ALTER TABLE CouponQueue ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE CouponQueue ADD COLUMN IF NOT EXISTS LastModified timestamp;
ALTER TABLE CouponQueue ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;

-- A request made on a home's account for the accounting staff (AccountingRequest).
CREATE TABLE IF NOT EXISTS AccountingRequests (AccountingRequestID serial PRIMARY KEY);
ALTER TABLE AccountingRequests ADD COLUMN IF NOT EXISTS RequestText text;
ALTER TABLE AccountingRequests ADD COLUMN IF NOT EXISTS RequestType integer;
ALTER TABLE AccountingRequests ADD COLUMN IF NOT EXISTS RequestDate timestamp;
ALTER TABLE AccountingRequests ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE AccountingRequests ADD COLUMN IF NOT EXISTS UnitID integer;
ALTER TABLE AccountingRequests ADD COLUMN IF NOT EXISTS UnitAccountID integer;
ALTER TABLE AccountingRequests ADD COLUMN IF NOT EXISTS ARTransactionID integer;
ALTER TABLE AccountingRequests ADD COLUMN IF NOT EXISTS TAcctID integer;
ALTER TABLE AccountingRequests ADD COLUMN IF NOT EXISTS Status integer;
ALTER TABLE AccountingRequests ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;
ALTER TABLE AccountingRequests ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE AccountingRequests ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE AccountingRequests ADD COLUMN IF NOT EXISTS LastModified timestamp;
