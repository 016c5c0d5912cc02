-- The data host's tables, in their plainest working form, for the local PostgreSQL that the
-- OleDb stand-in (stubs/OleDb) opens for the program's SQL Server connections. Written from the
-- columns that the program's start, connection form, login and main window's first load read and
-- write; grown as later jobs need tables. Names are unquoted (PostgreSQL folds them to lower
-- case; the stand-in turns [Name] into "name"). A bit column is boolean. Loaded by db/setup.sh.

-- What T-SQL has and PostgreSQL lacks, given to the database so the program's SQL runs as written:
-- '+' on text, a bit compared with or set to 1/0, and ISNULL (the stand-in sends it as tsql_isnull).
CREATE OR REPLACE FUNCTION tsql_bit_eq(boolean, integer) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1 = ($2 <> 0)';
CREATE OR REPLACE FUNCTION tsql_bit_eq(integer, boolean) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT ($1 <> 0) = $2';
CREATE OR REPLACE FUNCTION tsql_bit_ne(boolean, integer) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1 <> ($2 <> 0)';
CREATE OR REPLACE FUNCTION tsql_bit_ne(integer, boolean) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT ($1 <> 0) <> $2';
CREATE OR REPLACE FUNCTION tsql_isnull(anycompatible, anycompatible) RETURNS anycompatible LANGUAGE sql IMMUTABLE AS 'SELECT COALESCE($1, $2)';
CREATE OR REPLACE FUNCTION tsql_isnull(boolean, integer) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT COALESCE($1, $2 <> 0)';
DO $$
BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_operator WHERE oprname = '+' AND oprleft = 'text'::regtype AND oprright = 'text'::regtype) THEN
    CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat);
    CREATE OPERATOR = (LEFTARG = boolean, RIGHTARG = integer, FUNCTION = tsql_bit_eq, COMMUTATOR = =, NEGATOR = <>);
    CREATE OPERATOR = (LEFTARG = integer, RIGHTARG = boolean, FUNCTION = tsql_bit_eq, COMMUTATOR = =, NEGATOR = <>);
    CREATE OPERATOR <> (LEFTARG = boolean, RIGHTARG = integer, FUNCTION = tsql_bit_ne, COMMUTATOR = <>, NEGATOR = =);
    CREATE OPERATOR <> (LEFTARG = integer, RIGHTARG = boolean, FUNCTION = tsql_bit_ne, COMMUTATOR = <>, NEGATOR = =);
  END IF;
END $$;
-- A bit column takes 1/0 on INSERT and UPDATE (SET IsDeleted = 1).
UPDATE pg_cast SET castcontext = 'a' WHERE castsource = 'integer'::regtype AND casttarget = 'boolean'::regtype;

-- Settings: name/value pairs (GetSettingValue, LoadSettingValue, SetSettingValue, GetCaliberVersion).
CREATE TABLE IF NOT EXISTS Settings (
  SettingID serial PRIMARY KEY,
  SettingName varchar(255) NOT NULL,
  SettingValue text
);

-- Sign-in names of every kind of user; UserType 0 and RefID name an employee (UserLogin2).
-- Password holds the program's ENCRYPT64 form (written so by the program, e.g. UpdatePassword).
CREATE TABLE IF NOT EXISTS Logins (
  LoginID serial PRIMARY KEY,
  Username varchar(100) NOT NULL,
  Password varchar(100),
  UserType integer NOT NULL DEFAULT 0,
  RefID integer NOT NULL DEFAULT 0,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS Roles (
  RoleID serial PRIMARY KEY,
  RoleName varchar(100) NOT NULL,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS RoleProperties (
  RolePropertyID serial PRIMARY KEY,
  RolePropertyName varchar(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS RoleToRolePropertiesLookup (
  RoleID integer NOT NULL REFERENCES Roles,
  RolePropertyID integer NOT NULL REFERENCES RoleProperties,
  PRIMARY KEY (RoleID, RolePropertyID)
);

CREATE TABLE IF NOT EXISTS Employees (
  EmployeeID serial PRIMARY KEY,
  FirstName varchar(50),
  LastName varchar(50),
  Email varchar(255),
  DivisionID integer NOT NULL DEFAULT 0,
  RoleID integer REFERENCES Roles,
  AssignByCostCenters boolean NOT NULL DEFAULT false,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Divisions an employee works for (LoadDivisionEmployeeAssignments).
CREATE TABLE IF NOT EXISTS DivisionEmployeeAssignments (
  DivisionID integer NOT NULL,
  EmployeeID integer NOT NULL REFERENCES Employees,
  PRIMARY KEY (DivisionID, EmployeeID)
);

CREATE TABLE IF NOT EXISTS LinkUserToCostCenter (
  EmployeeID integer NOT NULL REFERENCES Employees,
  CostCenterID integer NOT NULL,
  PRIMARY KEY (EmployeeID, CostCenterID)
);

-- When each employee last used the program (EmployeeUsage).
CREATE TABLE IF NOT EXISTS EmployeeUsageLog (
  EmployeeID integer NOT NULL,
  UsageType integer NOT NULL DEFAULT 0,
  UsageDate timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

-- The management company: one row (LoadMgmtCoSettings).
CREATE TABLE IF NOT EXISTS MgmtCoSettings (
  MgmtCoID serial PRIMARY KEY,
  CustomerID integer NOT NULL DEFAULT 0,
  Name varchar(100),
  Address1 varchar(100), Address2 varchar(100), City varchar(50), State varchar(20), ZipCode varchar(20), Country varchar(50),
  Phone varchar(30), Fax varchar(30), Website varchar(255),
  StatementCombineTAccts boolean NOT NULL DEFAULT false,
  StatementGroupSubTotal boolean NOT NULL DEFAULT false,
  StatementFrequency integer NOT NULL DEFAULT 0,
  StatementDay integer NOT NULL DEFAULT 1,
  StatementLateDay integer NOT NULL DEFAULT 15,
  StatementLateFee numeric(19,4) NOT NULL DEFAULT 0,
  StatementZeroBalance boolean NOT NULL DEFAULT false,
  StatementACH boolean NOT NULL DEFAULT false,
  StatementDelinquent boolean NOT NULL DEFAULT false,
  AcceptedPaymentTypes integer NOT NULL DEFAULT 0,
  PeriodClosingType integer NOT NULL DEFAULT 0,
  AccountNumberMinLength integer NOT NULL DEFAULT 0,
  AccountNumberSetting integer NOT NULL DEFAULT 0,
  PostingLimitDays integer,
  AllowCompanyMgmt boolean NOT NULL DEFAULT false,
  UseRental boolean NOT NULL DEFAULT false,
  TrackVendorInsurance boolean NOT NULL DEFAULT false,
  NoInsuranceIsExpired boolean NOT NULL DEFAULT false,
  EnableThirdPartyVendorPayments boolean NOT NULL DEFAULT false,
  OnlyShowLast4Digits boolean NOT NULL DEFAULT false,
  LogoBLOB bytea
);
-- The AP settings the invoice entry reads with the company's (added later, so an existing database gets them too).
ALTER TABLE MgmtCoSettings ADD COLUMN IF NOT EXISTS APGLSettingID varchar(10), ADD COLUMN IF NOT EXISTS APAppendLongDesc boolean;

-- Associations (clients of the management company).
CREATE TABLE IF NOT EXISTS Clients (
  ClientID serial PRIMARY KEY,
  ClientName varchar(100) NOT NULL,
  LegalName varchar(100),
  ClientCode varchar(20),
  ARBasis integer NOT NULL DEFAULT 0,
  FYStartMonth integer NOT NULL DEFAULT 1,
  MainModule integer NOT NULL DEFAULT 0,
  InActive boolean NOT NULL DEFAULT false,
  IsTrainingClient boolean NOT NULL DEFAULT false,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Homes of an association, and the homeowner accounts on them.
CREATE TABLE IF NOT EXISTS Units (
  UnitID serial PRIMARY KEY,
  ClientID integer NOT NULL REFERENCES Clients,
  GroupID integer,
  LotNumber integer,
  UnitNumber varchar(20),
  Address1 varchar(100),
  DistrictNumber varchar(20),
  InActive boolean NOT NULL DEFAULT false,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS UnitAccounts (
  UnitAccountID serial PRIMARY KEY,
  ClientID integer NOT NULL REFERENCES Clients,
  UnitID integer REFERENCES Units,
  GroupID integer,
  AccountNumber varchar(30) NOT NULL,
  PriorAccountNumber varchar(30),
  AccountNumber2 varchar(30),
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS Contacts (
  ContactID serial PRIMARY KEY,
  FirstName varchar(50),
  LastName varchar(50),
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS LinkContactToUnitAccount (
  ContactID integer NOT NULL REFERENCES Contacts,
  UnitAccountID integer NOT NULL REFERENCES UnitAccounts,
  PRIMARY KEY (ContactID, UnitAccountID)
);

-- An association's CC&Rs and the violation knowledge base (categories and items) they are
-- linked to (frmCCRs and its Excel import, CCR.Save through SaveCCR).
CREATE TABLE IF NOT EXISTS CCRs (
  CCRID serial PRIMARY KEY,
  ClientID integer NOT NULL,
  Code varchar(50) NOT NULL,
  Text text,
  Comment text,
  PageNumber varchar(20),
  CreatedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS KBCategories (
  KBCatID serial PRIMARY KEY,
  CategoryName varchar(100) NOT NULL,
  KBCatType integer NOT NULL DEFAULT 0,
  CreatedBy integer,
  IsDeleted boolean
);

CREATE TABLE IF NOT EXISTS KBItems (
  KBItemID serial PRIMARY KEY,
  KBCatID integer NOT NULL REFERENCES KBCategories,
  ItemName varchar(100) NOT NULL,
  KBItemType integer NOT NULL DEFAULT 0,
  RequiredAction text,
  IsDeleted boolean
);

CREATE TABLE IF NOT EXISTS CCRAssignments (
  CCRID integer NOT NULL,
  ClientID integer NOT NULL,
  KBItemID integer NOT NULL REFERENCES KBItems
);

-- Columns the program reads and writes on the tables above (the objects of 084_CommonObjects that
-- load and save them, and the program's SQL); added apart so that an existing database gets them too.
ALTER TABLE Employees
  ADD COLUMN IF NOT EXISTS Prefix varchar(20), ADD COLUMN IF NOT EXISTS Suffix varchar(20), ADD COLUMN IF NOT EXISTS Title varchar(100),
  ADD COLUMN IF NOT EXISTS Company varchar(100), ADD COLUMN IF NOT EXISTS Address1 varchar(100), ADD COLUMN IF NOT EXISTS Address2 varchar(100),
  ADD COLUMN IF NOT EXISTS City varchar(50), ADD COLUMN IF NOT EXISTS State varchar(20), ADD COLUMN IF NOT EXISTS Zip varchar(20),
  ADD COLUMN IF NOT EXISTS Country varchar(50), ADD COLUMN IF NOT EXISTS Phone varchar(30), ADD COLUMN IF NOT EXISTS Mobile varchar(30),
  ADD COLUMN IF NOT EXISTS Fax varchar(30), ADD COLUMN IF NOT EXISTS IsManager boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS Active boolean DEFAULT true, ADD COLUMN IF NOT EXISTS CoveringUserID integer,
  ADD COLUMN IF NOT EXISTS NotifyUserID integer, ADD COLUMN IF NOT EXISTS ExternalID integer,
  ADD COLUMN IF NOT EXISTS SupportSiteAdmin boolean DEFAULT false, ADD COLUMN IF NOT EXISTS SupportSiteUser boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS AuthCheckSigner boolean DEFAULT false, ADD COLUMN IF NOT EXISTS UseDefaultEmailClient boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS LastLoggedIn timestamp, ADD COLUMN IF NOT EXISTS CreatedBy integer, ADD COLUMN IF NOT EXISTS LastModified timestamp,
  ADD COLUMN IF NOT EXISTS ModifiedBy integer;

ALTER TABLE MgmtCoSettings
  ADD COLUMN IF NOT EXISTS AbbreviateStub boolean DEFAULT false, ADD COLUMN IF NOT EXISTS ACHStatementNote text,
  ADD COLUMN IF NOT EXISTS AccountNumberUseDelimiter boolean DEFAULT false, ADD COLUMN IF NOT EXISTS AccountNumberUseSuffix boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS AllowAvidPayAutomation boolean DEFAULT false, ADD COLUMN IF NOT EXISTS AllowCorporateAccountingCharges boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS AllowMutualPay boolean DEFAULT false, ADD COLUMN IF NOT EXISTS AllowVeltalixPayAutomation boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS AssignUsersBasedOnCostCenters boolean DEFAULT false, ADD COLUMN IF NOT EXISTS AutoFines boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS BankingBeneficialOwnerName varchar(100), ADD COLUMN IF NOT EXISTS DefaultSalesTaxOnLabor boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS DoubleNames boolean DEFAULT false, ADD COLUMN IF NOT EXISTS EnableCentralDisbursing boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS EnableDelinquencyInterest boolean DEFAULT false, ADD COLUMN IF NOT EXISTS EnableSendLetterOnClose boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS IncludeQRCodeStatements boolean DEFAULT false, ADD COLUMN IF NOT EXISTS LogoLastChangeDate timestamp,
  ADD COLUMN IF NOT EXISTS MaintenanceCompany boolean DEFAULT false, ADD COLUMN IF NOT EXISTS NSFFee numeric(19,4) DEFAULT 0,
  ADD COLUMN IF NOT EXISTS PayleaseMgmtCoID varchar(50), ADD COLUMN IF NOT EXISTS PromptForVendorRating boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS SalesTaxCode varchar(20), ADD COLUMN IF NOT EXISTS SendStatementsAllPrimary boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS StatementLateFeePercentage numeric(19,4) DEFAULT 0, ADD COLUMN IF NOT EXISTS StatementLateFeeType integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS StatementNote text, ADD COLUMN IF NOT EXISTS UseCaliberWeb2 boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS UseOfficialAddress boolean DEFAULT false, ADD COLUMN IF NOT EXISTS UsePaylease boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS UseWordPrintDialog boolean DEFAULT false, ADD COLUMN IF NOT EXISTS UseiColligoIntegration boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS iColligoAlwaysGenerateNewMatters boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS APAutomation_EnableAPApproval boolean DEFAULT false, ADD COLUMN IF NOT EXISTS APAutomation_APApprovalDate timestamp,
  ADD COLUMN IF NOT EXISTS APAutomation_EnableManagerApproval boolean DEFAULT false, ADD COLUMN IF NOT EXISTS APAutomation_ManagerApprovalDate timestamp,
  ADD COLUMN IF NOT EXISTS APAutomation_EnablePostToGL boolean DEFAULT false, ADD COLUMN IF NOT EXISTS APAutomation_PostToGLDate timestamp;

ALTER TABLE Clients
  ADD COLUMN IF NOT EXISTS DivisionID integer DEFAULT 0, ADD COLUMN IF NOT EXISTS ShowInTreeview boolean DEFAULT true,
  ADD COLUMN IF NOT EXISTS ClientType integer DEFAULT 0, ADD COLUMN IF NOT EXISTS ManagerID integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS ParentID integer DEFAULT 0, ADD COLUMN IF NOT EXISTS ParentType integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS EIN varchar(20), ADD COLUMN IF NOT EXISTS StateTaxID varchar(30), ADD COLUMN IF NOT EXISTS Website varchar(255),
  ADD COLUMN IF NOT EXISTS APBasis integer DEFAULT 0, ADD COLUMN IF NOT EXISTS APGLAccountID integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS RetainedEarningsGLAccountID integer DEFAULT 0, ADD COLUMN IF NOT EXISTS ReserveRetainedEarningsGLAccountID integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS ClientClosingDay integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS StatementLayoutID integer DEFAULT 0, ADD COLUMN IF NOT EXISTS UseDefaultStatementSettings boolean DEFAULT true,
  ADD COLUMN IF NOT EXISTS CombineTAccts boolean DEFAULT false, ADD COLUMN IF NOT EXISTS GroupSubTotal boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS ZeroBalanceStatements boolean DEFAULT false, ADD COLUMN IF NOT EXISTS ACHStatements boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS ACHDescription varchar(100), ADD COLUMN IF NOT EXISTS StatementNote text,
  ADD COLUMN IF NOT EXISTS StatementFrequency integer DEFAULT 0, ADD COLUMN IF NOT EXISTS StatementDay integer DEFAULT 1,
  ADD COLUMN IF NOT EXISTS StatementLateDays integer DEFAULT 15, ADD COLUMN IF NOT EXISTS StatementLateFee numeric(19,4) DEFAULT 0,
  ADD COLUMN IF NOT EXISTS StatementLateFeePercentage numeric(19,4) DEFAULT 0, ADD COLUMN IF NOT EXISTS StatementLateFeeType integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS CostCenters boolean DEFAULT false, ADD COLUMN IF NOT EXISTS ForceBudgetedGL integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS UsePriorAccountNumbers boolean DEFAULT false, ADD COLUMN IF NOT EXISTS CollectionPolicy text,
  ADD COLUMN IF NOT EXISTS AppliedPaymentSortType integer DEFAULT 0, ADD COLUMN IF NOT EXISTS UseCaliberWeb boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS AccountNumberMinLength integer DEFAULT 0, ADD COLUMN IF NOT EXISTS AccountNumberSetting integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS AccountNumberUseDelimiter boolean DEFAULT false, ADD COLUMN IF NOT EXISTS AccountNumberUseSuffix boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS AccountNumbersRun boolean DEFAULT false, ADD COLUMN IF NOT EXISTS AllowAdHoc boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS AppealDays integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS BillingAddress1 varchar(100), ADD COLUMN IF NOT EXISTS BillingAddress2 varchar(100), ADD COLUMN IF NOT EXISTS BillingAddress3 varchar(100),
  ADD COLUMN IF NOT EXISTS BillingCity varchar(50), ADD COLUMN IF NOT EXISTS BillingState varchar(20), ADD COLUMN IF NOT EXISTS BillingZip varchar(20),
  ADD COLUMN IF NOT EXISTS BillingCountry varchar(50), ADD COLUMN IF NOT EXISTS BillingPhone varchar(30), ADD COLUMN IF NOT EXISTS BillingFax varchar(30),
  ADD COLUMN IF NOT EXISTS OfficialAddress1 varchar(100), ADD COLUMN IF NOT EXISTS OfficialAddress2 varchar(100), ADD COLUMN IF NOT EXISTS OfficialAddress3 varchar(100),
  ADD COLUMN IF NOT EXISTS OfficialCity varchar(50), ADD COLUMN IF NOT EXISTS OfficialState varchar(20), ADD COLUMN IF NOT EXISTS OfficialZip varchar(20),
  ADD COLUMN IF NOT EXISTS OfficialCounty varchar(50), ADD COLUMN IF NOT EXISTS OfficialCountry varchar(50), ADD COLUMN IF NOT EXISTS OfficialPhone varchar(30),
  ADD COLUMN IF NOT EXISTS OfficialFax varchar(30), ADD COLUMN IF NOT EXISTS SameAs integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS UseSpecifiedRemitAddress boolean DEFAULT false, ADD COLUMN IF NOT EXISTS ExtendAddressToUnits boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS CheckNameOption integer DEFAULT 0, ADD COLUMN IF NOT EXISTS CheckNameOther varchar(100),
  ADD COLUMN IF NOT EXISTS CheckSettingID integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS ComplianceCostCenterID integer DEFAULT 0, ADD COLUMN IF NOT EXISTS CompliancePostingCodeID integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS ComplianceTransactionAccountID integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS EnableCentralDisbursing boolean DEFAULT false, ADD COLUMN IF NOT EXISTS EnableGPS boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS FirstSignerID integer DEFAULT 0, ADD COLUMN IF NOT EXISTS FirstSignerType integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS SecondSignerID integer DEFAULT 0, ADD COLUMN IF NOT EXISTS SecondSignerType integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS MaxUnits integer DEFAULT 0, ADD COLUMN IF NOT EXISTS NSFFee numeric(19,4) DEFAULT 0,
  ADD COLUMN IF NOT EXISTS NPComplianceID integer DEFAULT 0, ADD COLUMN IF NOT EXISTS NPDelinquencyID integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS OverrideDefaultWOTemplate boolean DEFAULT false, ADD COLUMN IF NOT EXISTS OverrideTemplateID integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS ReopenViolation boolean DEFAULT false, ADD COLUMN IF NOT EXISTS ReopenViolationDays integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS ReopenViolationFrom integer DEFAULT 0, ADD COLUMN IF NOT EXISTS ResidentLabel varchar(50),
  ADD COLUMN IF NOT EXISTS RunAutoApplicationThroughToday boolean DEFAULT false, ADD COLUMN IF NOT EXISTS SendToResident boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS TAcctID integer DEFAULT 0, ADD COLUMN IF NOT EXISTS TrackInspectorRoutes boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS TrackUnitMaintenance boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS VRComplianceOpen boolean DEFAULT false, ADD COLUMN IF NOT EXISTS VRComplianceOpenDays integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS VRComplianceOption integer DEFAULT 0, ADD COLUMN IF NOT EXISTS VRMinimum numeric(19,4) DEFAULT 0,
  ADD COLUMN IF NOT EXISTS VRPaymentDaysLate integer DEFAULT 0, ADD COLUMN IF NOT EXISTS VRPaymentIsLate boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS VRPostingCodes varchar(255), ADD COLUMN IF NOT EXISTS VRStageID integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS VRTransAccounts varchar(255), ADD COLUMN IF NOT EXISTS WOPastDueDays integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS WorkingCapital numeric(19,4) DEFAULT 0,
  ADD COLUMN IF NOT EXISTS CreatedBy integer, ADD COLUMN IF NOT EXISTS DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  ADD COLUMN IF NOT EXISTS LastModified timestamp, ADD COLUMN IF NOT EXISTS ModifiedBy integer;
-- The program's own mark of an active client, which it writes when it saves a new client (Client.Save).
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS Active varchar(100);
-- AccountNumbersRun is a bit that always holds a value (Client reads it as text into a Boolean); a
-- database that took it as text gets the bit (the client view of db/procedures/objects.sql, which
-- names it, is made again there).
DO $$
BEGIN
  IF (SELECT data_type FROM information_schema.columns WHERE table_schema = current_schema() AND table_name = 'clients'
      AND column_name = 'accountnumbersrun') <> 'boolean' THEN
    DROP VIEW IF EXISTS ClientDetail CASCADE;
    ALTER TABLE Clients ALTER COLUMN AccountNumbersRun TYPE boolean USING CAST(NULLIF(AccountNumbersRun, '') AS boolean);
  END IF;
END $$;
ALTER TABLE Clients ALTER COLUMN AccountNumbersRun SET DEFAULT false;
UPDATE Clients SET AccountNumbersRun = false WHERE AccountNumbersRun IS NULL;

ALTER TABLE Units
  ADD COLUMN IF NOT EXISTS Address2 varchar(100), ADD COLUMN IF NOT EXISTS City varchar(50), ADD COLUMN IF NOT EXISTS State varchar(20),
  ADD COLUMN IF NOT EXISTS ZipCode varchar(20), ADD COLUMN IF NOT EXISTS Country varchar(50), ADD COLUMN IF NOT EXISTS ParcelNumber varchar(50),
  ADD COLUMN IF NOT EXISTS Block varchar(20), ADD COLUMN IF NOT EXISTS FilingNumber varchar(50), ADD COLUMN IF NOT EXISTS AnnexDate timestamp,
  ADD COLUMN IF NOT EXISTS BillableSQFT integer DEFAULT 0, ADD COLUMN IF NOT EXISTS BillingValue numeric(19,4) DEFAULT 0,
  ADD COLUMN IF NOT EXISTS DriveOrder integer DEFAULT 0, ADD COLUMN IF NOT EXISTS ExternalKey varchar(50),
  ADD COLUMN IF NOT EXISTS IsHOARental boolean DEFAULT false, ADD COLUMN IF NOT EXISTS ParkingSpaces varchar(50),
  ADD COLUMN IF NOT EXISTS PercentOther numeric(19,4) DEFAULT 0, ADD COLUMN IF NOT EXISTS PercentOwnership numeric(19,4) DEFAULT 0,
  ADD COLUMN IF NOT EXISTS RentalAmount numeric(19,4) DEFAULT 0, ADD COLUMN IF NOT EXISTS RentalIdentifier varchar(50),
  ADD COLUMN IF NOT EXISTS RentalMinimum numeric(19,4) DEFAULT 0, ADD COLUMN IF NOT EXISTS RequiredWorkingCapital numeric(19,4) DEFAULT 0,
  ADD COLUMN IF NOT EXISTS WorkingCapitalBalance numeric(19,4) DEFAULT 0, ADD COLUMN IF NOT EXISTS Vacant boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS VacancyChangeDate timestamp, ADD COLUMN IF NOT EXISTS CreatedBy integer,
  ADD COLUMN IF NOT EXISTS LastModified timestamp, ADD COLUMN IF NOT EXISTS ModifiedBy integer;

ALTER TABLE UnitAccounts
  ADD COLUMN IF NOT EXISTS AccountType integer DEFAULT 0, ADD COLUMN IF NOT EXISTS StartDate timestamp, ADD COLUMN IF NOT EXISTS EndDate timestamp,
  ADD COLUMN IF NOT EXISTS IsCurrent boolean DEFAULT true, ADD COLUMN IF NOT EXISTS ExternalKey varchar(50),
  ADD COLUMN IF NOT EXISTS OfficialDeedNames varchar(255), ADD COLUMN IF NOT EXISTS AccountingHold boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS Hold boolean DEFAULT false, ADD COLUMN IF NOT EXISTS AlternateStatusID integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS ManualSetLogin boolean DEFAULT false, ADD COLUMN IF NOT EXISTS ManualLoginValue boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS NoWebLogin boolean DEFAULT false, ADD COLUMN IF NOT EXISTS SecurityCode varchar(50),
  ADD COLUMN IF NOT EXISTS TAcctExt integer DEFAULT 0, ADD COLUMN IF NOT EXISTS iColligoAccountID integer DEFAULT 0,
  ADD COLUMN IF NOT EXISTS CreatedBy integer, ADD COLUMN IF NOT EXISTS LastModified timestamp, ADD COLUMN IF NOT EXISTS ModifiedBy integer;

ALTER TABLE Contacts
  ADD COLUMN IF NOT EXISTS Title1 varchar(20), ADD COLUMN IF NOT EXISTS FirstName1 varchar(50), ADD COLUMN IF NOT EXISTS MiddleInitial1 varchar(5),
  ADD COLUMN IF NOT EXISTS LastName1 varchar(50), ADD COLUMN IF NOT EXISTS Suffix1 varchar(20), ADD COLUMN IF NOT EXISTS Title2 varchar(20),
  ADD COLUMN IF NOT EXISTS FirstName2 varchar(50), ADD COLUMN IF NOT EXISTS MiddleInitial2 varchar(5), ADD COLUMN IF NOT EXISTS LastName2 varchar(50),
  ADD COLUMN IF NOT EXISTS Suffix2 varchar(20), ADD COLUMN IF NOT EXISTS Entity varchar(100), ADD COLUMN IF NOT EXISTS DisplayName varchar(200),
  ADD COLUMN IF NOT EXISTS SameAsUnit boolean DEFAULT false, ADD COLUMN IF NOT EXISTS UnitNumber varchar(20),
  ADD COLUMN IF NOT EXISTS Address1 varchar(100), ADD COLUMN IF NOT EXISTS Address2 varchar(100), ADD COLUMN IF NOT EXISTS City varchar(50),
  ADD COLUMN IF NOT EXISTS State varchar(20), ADD COLUMN IF NOT EXISTS ZipCode varchar(20), ADD COLUMN IF NOT EXISTS Country varchar(50),
  ADD COLUMN IF NOT EXISTS dtStart timestamp, ADD COLUMN IF NOT EXISTS dtEnd timestamp, ADD COLUMN IF NOT EXISTS DOB1 timestamp,
  ADD COLUMN IF NOT EXISTS DOB2 timestamp, ADD COLUMN IF NOT EXISTS InCareOf varchar(100), ADD COLUMN IF NOT EXISTS Email1 varchar(255),
  ADD COLUMN IF NOT EXISTS Email2 varchar(255), ADD COLUMN IF NOT EXISTS LoginID1 integer, ADD COLUMN IF NOT EXISTS LoginID2 integer,
  ADD COLUMN IF NOT EXISTS ExternalKey varchar(50), ADD COLUMN IF NOT EXISTS CreatedBy integer,
  ADD COLUMN IF NOT EXISTS LastModified timestamp, ADD COLUMN IF NOT EXISTS ModifiedBy integer;

ALTER TABLE LinkContactToUnitAccount
  ADD COLUMN IF NOT EXISTS UnitAccountContactID serial, ADD COLUMN IF NOT EXISTS IsPrimary boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS IsOwner boolean DEFAULT false, ADD COLUMN IF NOT EXISTS IsOccupant boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS IsRenter boolean DEFAULT false, ADD COLUMN IF NOT EXISTS IsPrimaryOccupant boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS Is3rdParty boolean DEFAULT false, ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false,
  ADD COLUMN IF NOT EXISTS CreatedBy integer, ADD COLUMN IF NOT EXISTS LastModified timestamp, ADD COLUMN IF NOT EXISTS ModifiedBy integer;

-- The core accounting tables of the book: divisions of the management company, each association's
-- chart of accounts (Accounts, typed by AccountTypes; a bank account is an Account with BankID),
-- banks, cost centers, posting codes, transaction accounts, groups of homes, homeowner charges and
-- payments (ARTransactions), the general ledger (one row per side of a posting, Debit true or false,
-- Amount positive, the rows of one posting sharing TransactionID), vendors and their invoices.
CREATE TABLE IF NOT EXISTS Divisions (
  DivisionID serial PRIMARY KEY,
  Name varchar(200),
  ParentID integer DEFAULT 0,
  DivisionType integer DEFAULT 0,
  MainModule integer DEFAULT 0,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean DEFAULT false
);

CREATE TABLE IF NOT EXISTS AccountTypes (
  AccountTypeID serial PRIMARY KEY,
  AccountType varchar(50),
  DebitPositive boolean DEFAULT true,
  DisplayOrder integer DEFAULT 0
);

CREATE TABLE IF NOT EXISTS Banks (
  BankID serial PRIMARY KEY,
  Name varchar(100),
  ShortName varchar(50),
  Branch varchar(100), BranchIdentifier varchar(50), Office varchar(100), Contact varchar(100),
  Address1 varchar(100), Address2 varchar(100), City varchar(50), State varchar(20), Zip varchar(20), Country varchar(50),
  Phone varchar(30), Fax varchar(30), Mobile varchar(30),
  RoutingNumber varchar(20), DepositRoutingNumber varchar(20), AltDestinationRoutingNumber varchar(20), Fractional varchar(30),
  RemitAddress1 varchar(100), RemitAddress2 varchar(100), RemitCity varchar(50), RemitState varchar(20), RemitZip varchar(20), RemitCountry varchar(50),
  BankFormatID integer DEFAULT 0, ACHCompanyIDType integer DEFAULT 0, BulkSettingID integer DEFAULT 0,
  CouponSettingID integer DEFAULT 0, CustomFileID integer DEFAULT 0, IntegrationPartnerID integer DEFAULT 0,
  LockboxType integer DEFAULT 0, ManualLockboxTaskAgentJobID integer DEFAULT 0, TaskAgentCredentialId integer DEFAULT 0,
  ScanLineType integer DEFAULT 0, PPOutputType integer DEFAULT 0,
  MgmtCoID varchar(50), ELMENIAMgmtCoID varchar(50), ELMENIAMgmtCoAuthKey varchar(255), CABMOHUname varchar(100), CABMOHPword varchar(255),
  PPBIAPICode varchar(100), PPBIBEBCompanyID varchar(100), PPBIPWD varchar(255),
  NoPositivePay boolean DEFAULT false, RemoveTAcctExtension boolean DEFAULT false, UnbalancedACH boolean DEFAULT false,
  UseAdvancedIntegration integer DEFAULT 0, UseCheckaltIntegration boolean DEFAULT false, UseNachaWebHeader boolean DEFAULT false,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean DEFAULT false
);

CREATE TABLE IF NOT EXISTS Accounts (
  AccountID serial PRIMARY KEY,
  ClientID integer,
  AccountNumber varchar(30),
  AccountName varchar(100),
  AccountTypeID integer,
  AcctCategoryID integer DEFAULT 0,
  DisplayOrder integer DEFAULT 0,
  ParentID integer DEFAULT 0,
  Description text,
  IsBankLink boolean DEFAULT false,
  BankID integer DEFAULT 0,
  BankAccountNumber varchar(50),
  CheckNumberSeries integer DEFAULT 0,
  StartingCheckNumber integer DEFAULT 1,
  ACHAccount boolean DEFAULT false,
  ACHCompanyIDString varchar(50),
  ShowBankAddress boolean DEFAULT false, ShowLocation boolean DEFAULT false,
  ShowFractional boolean DEFAULT false, ShowAccountName boolean DEFAULT false,
  UseName boolean DEFAULT false, UseOther boolean DEFAULT false, OtherName varchar(100),
  Reserve boolean DEFAULT false,
  TransferToReserve boolean DEFAULT false,
  OverrideDigitalSignature boolean DEFAULT false,
  ThresholdAmount numeric(19,4) DEFAULT 0,
  BankAccountRequestID integer DEFAULT 0,
  Inactive boolean DEFAULT false,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean DEFAULT false
);

CREATE TABLE IF NOT EXISTS CostCenters (
  CostCenterID serial PRIMARY KEY,
  ClientID integer,
  CostCenterName varchar(100),
  CostCenterNumber integer DEFAULT 0,
  Description text,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean DEFAULT false
);

-- Transaction accounts (the ledgers of a homeowner account: assessments, fees ...), linked to the
-- associations that use them.
CREATE TABLE IF NOT EXISTS TransactionAccounts (
  TAcctID serial PRIMARY KEY,
  TAcctName varchar(100),
  Description text,
  SystemTAcctID varchar(50),
  Interest numeric(19,4) DEFAULT 0,
  InterestBearing boolean DEFAULT false,
  SecDeposit boolean DEFAULT false,
  ACHOutputAccount boolean DEFAULT false,
  IsCorpAcctTA boolean DEFAULT false,
  DefaultLinkToClient boolean DEFAULT false,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean DEFAULT false
);

-- Type: 0 a charge, 1 a payment (the program looks up payment codes with Type = 1).
CREATE TABLE IF NOT EXISTS PostingCodes (
  PostingCodeID serial PRIMARY KEY,
  ClientID integer,
  PostingCode varchar(30),
  LineItemDescription varchar(100),
  DescriptionOfUse text,
  Type integer DEFAULT 0,
  DebitGLAcctID integer DEFAULT 0,
  CreditGLAcctID integer DEFAULT 0,
  CostCenterID integer DEFAULT 0,
  AutoApplyFlag boolean DEFAULT false,
  ACHFlag boolean DEFAULT false,
  Precedence integer DEFAULT 0,
  ApplicationPrecedence integer DEFAULT 0,
  LockBoxFlag boolean DEFAULT false,
  LockboxCode varchar(50),
  SystemHidden boolean DEFAULT false,
  ChargePostingCodeID integer DEFAULT 0,
  PaymentPostingCodeID integer DEFAULT 0,
  PaymentGateway boolean DEFAULT false,
  RentalMgmtFeeCalculation boolean DEFAULT false,
  RentsReceivedType boolean DEFAULT false,
  AvoidApTransactions boolean DEFAULT false,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean DEFAULT false
);

-- Groups of homes in an association (ParentType 1: the client is the parent).
CREATE TABLE IF NOT EXISTS Groups (
  GroupID serial PRIMARY KEY,
  ClientID integer,
  ParentID integer DEFAULT 0,
  ParentType integer DEFAULT 1,
  GroupName varchar(100),
  GroupCode varchar(20),
  GroupType integer DEFAULT 0,
  UnitNameSingular varchar(50), UnitNamePlural varchar(50), UnitUniqueField varchar(50), UnitUniqueName varchar(50),
  CostCenterID integer DEFAULT 0,
  ACHAccountID integer DEFAULT 0,
  PlatRaw text, caPlatRaw text,
  InActive boolean DEFAULT false,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean DEFAULT false
);

CREATE TABLE IF NOT EXISTS ARTransactions (
  ARTransactionID serial PRIMARY KEY,
  ClientID integer,
  UnitAccountID integer,
  TAcctID integer DEFAULT 0,
  PostingCodeID integer DEFAULT 0,
  PostingDate timestamp,
  Amount numeric(19,4) DEFAULT 0,
  Description varchar(255),
  SupportingText text,
  ARBasis integer DEFAULT 0,
  GLTransactionID integer DEFAULT 0,
  PaymentType integer DEFAULT 0,
  RefNumber varchar(50),
  Source integer DEFAULT 0,
  BatchID integer DEFAULT 0,
  SplitLinkID integer DEFAULT 0,
  Reversed boolean DEFAULT false,
  ReversalID integer DEFAULT 0,
  ShowReversal boolean DEFAULT false,
  PartiallyReversed boolean DEFAULT false,
  PartialReversalID integer DEFAULT 0,
  ChangedID integer DEFAULT 0,
  LateFeeApplied boolean DEFAULT false,
  ACH boolean DEFAULT false,
  ACHApplied boolean DEFAULT false,
  ACHDefID integer DEFAULT 0,
  Refund boolean DEFAULT false,
  RefundInvoiceID integer DEFAULT 0,
  CCID integer DEFAULT 0,
  FullyApplied boolean DEFAULT false,
  FullyAppliedDate timestamp,
  DebitAccountID integer DEFAULT 0,
  CreditAccountID integer DEFAULT 0,
  DelinquencyID integer DEFAULT 0,
  LockboxRecordID integer DEFAULT 0,
  InDispute boolean DEFAULT false,
  IsInterest boolean DEFAULT false,
  InterestApplied boolean DEFAULT false,
  Transferred boolean DEFAULT false,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean DEFAULT false
);

CREATE TABLE IF NOT EXISTS GeneralLedger (
  GLID serial PRIMARY KEY,
  ClientID integer,
  TransactionID integer DEFAULT 0,
  AccountID integer,
  PostingDate timestamp,
  Source integer DEFAULT 0,
  Debit boolean,
  Amount numeric(19,4) DEFAULT 0,
  CostCenterID integer DEFAULT 0,
  Description varchar(255),
  LongDescription text,
  Reconciled boolean DEFAULT false,
  ReconciledID integer DEFAULT 0,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean DEFAULT false
);

CREATE TABLE IF NOT EXISTS Vendors (
  VendorID serial PRIMARY KEY,
  CompanyName varchar(100),
  Location varchar(100),
  DBA varchar(100),
  VendorCode varchar(30),
  VendorType integer DEFAULT 0,
  VendorTypeID integer DEFAULT 0,
  CheckDisplayName varchar(100),
  PrimaryContactName varchar(100), PrimaryActivityType varchar(100),
  Address1 varchar(100), Address2 varchar(100), City varchar(50), State varchar(20), Zip varchar(20), Country varchar(50), County varchar(50),
  SameAsLocation boolean DEFAULT true,
  RemitAddress1 varchar(100), RemitAddress2 varchar(100), RemitCity varchar(50), RemitState varchar(20), RemitZip varchar(20), RemitCountry varchar(50),
  Phone varchar(30), Fax varchar(30), Mobile varchar(30), Email varchar(255), Website varchar(255),
  Facebook varchar(255), LinkedIn varchar(255), Twitter varchar(255),
  EIN varchar(20), FedTaxID varchar(100), SSN varchar(20), SSNum varchar(100), StateTaxID varchar(30), StateTaxIDNum varchar(100),
  Requires1099 boolean DEFAULT false, Type1099 integer DEFAULT 0,
  IsSoleProprietor boolean DEFAULT false, SoleProprietorName varchar(100),
  BusinessLicense varchar(50), ContractorLicense varchar(50),
  AcctTermsID integer DEFAULT 0, CreditLimit numeric(19,4) DEFAULT 0,
  PaymentTypesAccepted integer DEFAULT 0, PaymentTypesTerms varchar(100),
  CombinePayments boolean DEFAULT false,
  ACHActive boolean DEFAULT false, ACHBankName varchar(100), ACHRoutingNumber varchar(20), ACHAccountNumber varchar(100),
  VAcctNumber varchar(50), VAcctTypeID integer DEFAULT 0,
  InsuranceExempt boolean DEFAULT false, EDDRequired boolean DEFAULT false, EDDReported boolean DEFAULT false,
  DoNotAllow boolean DEFAULT false,
  MaintenanceCompany boolean DEFAULT false,
  CorporateAccountingPayee boolean DEFAULT false,
  RefType integer DEFAULT 0, RefID integer DEFAULT 0, LoginID integer DEFAULT 0,
  IsActive boolean DEFAULT true,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean DEFAULT false
);

-- A payable of an association: PayeeType and PayeeID name the payee (a vendor: the vendor object type).
CREATE TABLE IF NOT EXISTS Invoices (
  InvoiceID serial PRIMARY KEY,
  ClientID integer,
  PayeeType integer DEFAULT 0,
  PayeeID integer DEFAULT 0,
  InvoiceNumber varchar(50),
  InvoiceDate timestamp, DueDate timestamp, PostingDate timestamp,
  Amount numeric(19,4) DEFAULT 0,
  APBasis integer DEFAULT 0,
  APGLAccountID integer DEFAULT 0,
  AcctTermID integer DEFAULT 0,
  PONumber varchar(50),
  VendorNotes text,
  CombinePayments boolean DEFAULT false,
  Received boolean DEFAULT false, ReceivedDate timestamp,
  Validated boolean DEFAULT false, ValidatedDate timestamp,
  MgrApproved boolean DEFAULT false, MgrApprovedDate timestamp,
  BoardApproved boolean DEFAULT false, BoardApprovedDate timestamp,
  APApproved boolean DEFAULT false, APApprovedDate timestamp,
  APPosted boolean DEFAULT false,
  ReadyToPay boolean DEFAULT false, ReadyToPayDate timestamp,
  OnHold boolean DEFAULT false, OnHoldDate timestamp,
  Rejected boolean DEFAULT false, RejectedBy integer DEFAULT 0, RejectedDate timestamp, RejectedReason text,
  PaymentGLAccountID integer DEFAULT 0, PaymentCCID integer DEFAULT 0, PaymentTypeID integer DEFAULT 0,
  PaymentAmount numeric(19,4) DEFAULT 0, PaymentCheckNumber varchar(30), PaymentDate timestamp,
  ManualCheckNumber varchar(30), ManualPaymentDate timestamp,
  Refund boolean DEFAULT false,
  Recurring boolean DEFAULT false, RecurringDescription varchar(255), RecInvCategoryID integer DEFAULT 0,
  UsePrevAmounts boolean DEFAULT false,
  SchFrequency integer DEFAULT 0, SchStartDate timestamp, SchEndType integer DEFAULT 0, SchEndDate timestamp,
  RentalRemit boolean DEFAULT false,
  GLTransactionID integer DEFAULT 0,
  Voided boolean DEFAULT false,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean DEFAULT false
);

CREATE TABLE IF NOT EXISTS InvoiceLineItems (
  LineItemID serial PRIMARY KEY,
  InvoiceID integer,
  PostingDate timestamp,
  Description varchar(255),
  LongDescription text,
  Quantity numeric(19,4) DEFAULT 1,
  UnitPrice numeric(19,4) DEFAULT 0,
  UnitOfMeasure varchar(20),
  Amount numeric(19,4) DEFAULT 0,
  ExpenseGLAccountID integer DEFAULT 0,
  CostCenterID integer DEFAULT 0,
  PostingCodeID integer DEFAULT 0,
  UnitID integer DEFAULT 0,
  ROUnitAccountID integer DEFAULT 0,
  VendorCode varchar(30), VendorCodeID integer DEFAULT 0,
  VendorCredit boolean DEFAULT false, ManualVendorCredit boolean DEFAULT false,
  Adjustment numeric(19,4) DEFAULT 0, AmountApplied numeric(19,4) DEFAULT 0,
  Is1099Item boolean DEFAULT false,
  WorkOrderNumber varchar(50),
  RecNextAmount numeric(19,4) DEFAULT 0,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean DEFAULT false
);

-- What an association's directory lists for each kind of listing (DirectoryListingOption); each
-- flag shows one field.
CREATE TABLE IF NOT EXISTS DirectoryListingOptions (
  OptionID serial PRIMARY KEY,
  ClientID integer DEFAULT 0,
  ClientContactGroupID integer DEFAULT 0,
  ListingObjectType integer DEFAULT 0,
  ColumnOrder varchar(255),
  OrderBy varchar(255),
  AllOtherOccupants boolean DEFAULT false,
  AllOtherOwners boolean DEFAULT false,
  DateRange boolean DEFAULT false,
  Email boolean DEFAULT false,
  EndDate boolean DEFAULT false,
  FamilyMembers boolean DEFAULT false,
  MailingAddress boolean DEFAULT false,
  MailingAddress1 boolean DEFAULT false,
  MailingAddress2 boolean DEFAULT false,
  MailingAddressOneLine boolean DEFAULT false,
  MailingCity boolean DEFAULT false,
  MailingCountry boolean DEFAULT false,
  MailingLotNumber boolean DEFAULT false,
  MailingState boolean DEFAULT false,
  MailingUnitNumber boolean DEFAULT false,
  MailingZipCode boolean DEFAULT false,
  Name boolean DEFAULT false,
  NameFirstLast boolean DEFAULT false,
  OwnersCanView boolean DEFAULT false,
  Phone boolean DEFAULT false,
  Photo boolean DEFAULT false,
  PrimaryOccupant boolean DEFAULT false,
  PrimaryOwner boolean DEFAULT false,
  Show boolean DEFAULT false,
  SplitSpouse boolean DEFAULT false,
  StartDate boolean DEFAULT false,
  ThirdParties boolean DEFAULT false,
  Title boolean DEFAULT false,
  UnitAddress boolean DEFAULT false,
  UnitAddress1 boolean DEFAULT false,
  UnitAddress2 boolean DEFAULT false,
  UnitAddressOneLine boolean DEFAULT false,
  UnitCity boolean DEFAULT false,
  UnitCountry boolean DEFAULT false,
  UnitLotNumber boolean DEFAULT false,
  UnitState boolean DEFAULT false,
  UnitUnitNumber boolean DEFAULT false,
  UnitZipCode boolean DEFAULT false,
  CWLayout boolean DEFAULT false
);

-- Delinquency: the stages of a delinquency process, and the actions taken on a delinquency
-- (linked to it by LinkActionToDelinquency).
CREATE TABLE IF NOT EXISTS DelinquencyStages (
  StageID serial PRIMARY KEY,
  ProcessID integer DEFAULT 0,
  StageName varchar(100),
  StageCode varchar(20),
  DisplayOrder integer DEFAULT 0, MasterDisplayOrder integer DEFAULT 0,
  TemplateID integer DEFAULT 0, MailingType integer DEFAULT 0, CalculationType integer DEFAULT 0,
  FollowUpDays integer DEFAULT 0, ResaleStatusID integer DEFAULT 0,
  AdvanceIf boolean DEFAULT false, AdvanceMinimumAmount numeric(19,4) DEFAULT 0,
  NoActionIf boolean DEFAULT false, NoActionMinimumAmount numeric(19,4) DEFAULT 0,
  RepeatIf boolean DEFAULT false, RepeatMinimumAmount numeric(19,4) DEFAULT 0,
  AssessFine boolean DEFAULT false, AutoClose boolean DEFAULT false,
  CollateStatementsAndLetters boolean DEFAULT false, DoNotAcceptPayment boolean DEFAULT false,
  DoNotAllowWebLogin boolean DEFAULT false, DoNotSendViolation boolean DEFAULT false,
  IncludeCoupon boolean DEFAULT false, ManualStage boolean DEFAULT false,
  OverrideMailMatrix boolean DEFAULT false, SendLetter boolean DEFAULT false,
  SendLetterOptional boolean DEFAULT false, SendStatement boolean DEFAULT false,
  SendStatementOptional boolean DEFAULT false, SendToAllAddressess boolean DEFAULT false,
  SendToiColligo boolean DEFAULT false, ShowOnReports boolean DEFAULT true,
  StatementHold boolean DEFAULT false, StatementNote text,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean DEFAULT false
);

CREATE TABLE IF NOT EXISTS DelinquencyActions (
  DelinquencyActionID serial PRIMARY KEY,
  DelinquencyID integer DEFAULT 0,
  StageID integer DEFAULT 0,
  ActionType integer DEFAULT 0,
  Action varchar(255),
  ActionDate timestamp,
  FeeAmount numeric(19,4) DEFAULT 0,
  TemplateID integer DEFAULT 0,
  MailingType integer DEFAULT 0,
  BatchID integer DEFAULT 0,
  SendLetter boolean DEFAULT false, SendStatement boolean DEFAULT false,
  IncludeCoupon boolean DEFAULT false, CollateStatementsAndLetters boolean DEFAULT false,
  OverrideMailMatrix boolean DEFAULT false, SendToAllAddressess boolean DEFAULT false,
  StatementNote text, StatementBeginDate timestamp, StatementDueDate timestamp, StatementRunDate timestamp,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean DEFAULT false
);

CREATE TABLE IF NOT EXISTS LinkActionToDelinquency (
  DelinquencyActionID integer,
  DelinquencyID integer,
  PRIMARY KEY (DelinquencyActionID, DelinquencyID)
);

-- A contact's pets (PetXXX, frmPet).
CREATE TABLE IF NOT EXISTS Pets (
  PetID serial PRIMARY KEY,
  ContactID integer,
  Name varchar(100),
  Type varchar(50), Breed varchar(50), Size varchar(20), LicenseNumber varchar(50),
  Notes text,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean DEFAULT false
);

-- A database made before these tables dropped their NOT NULL marks (none that the code relies on)
-- loses them here too.
DO $$
DECLARE r record;
BEGIN
  FOR r IN SELECT c.table_name, c.column_name FROM information_schema.columns c
           WHERE c.table_schema = current_schema() AND c.is_nullable = 'NO'
             AND c.table_name IN ('divisions', 'accounttypes', 'banks', 'accounts', 'costcenters', 'transactionaccounts', 'postingcodes',
                                  'groups', 'artransactions', 'generalledger', 'vendors', 'invoices', 'invoicelineitems',
                                  'directorylistingoptions', 'delinquencystages', 'delinquencyactions', 'pets')
             AND NOT EXISTS (SELECT 1 FROM information_schema.key_column_usage k
                             WHERE k.table_schema = c.table_schema AND k.table_name = c.table_name AND k.column_name = c.column_name)
  LOOP
    EXECUTE format('ALTER TABLE %I ALTER COLUMN %I DROP NOT NULL', r.table_name, r.column_name);
  END LOOP;
END $$;

-- Tables that the program's SQL strings name and no group's procedures own: the import definitions'
-- parameters, the upgrade and temporary file pieces, positive pay files, pictures and recordings of a
-- work order or job, the third-party print vendors, their job assignments and orders, and the link
-- tables the forms write directly.
CREATE TABLE IF NOT EXISTS ImportTypes (
  ImportTypeID serial PRIMARY KEY,
  ImportTypeName varchar(100), TableName varchar(100), IdentityField varchar(100),
  ImportTypeEnum integer NOT NULL DEFAULT 0,
  IsDeleted boolean DEFAULT false
);

CREATE TABLE IF NOT EXISTS ImportParameters (
  ImportParameterID serial PRIMARY KEY,
  ImportTypeID integer NOT NULL,
  ImportTable varchar(100), ImportColumnName varchar(100), ImportColDisplayName varchar(100),
  DataType integer NOT NULL DEFAULT 0, DisplayOrder integer NOT NULL DEFAULT 0, DefaultNullValue varchar(100),
  IsRequired boolean DEFAULT false, IsUnique boolean DEFAULT false, IsIdentity boolean DEFAULT false,
  IsSecondaryKey boolean DEFAULT false, IsHidden boolean DEFAULT false, IsCombo boolean DEFAULT false,
  AllowComboAdd boolean DEFAULT false, ComboTableIDField varchar(100), ComboTableDataField varchar(100), ComboTable varchar(100),
  IsLinkField boolean DEFAULT false, LinkTableName varchar(100), LinkTableKeyName varchar(100), LinkTableFKName varchar(100)
);

CREATE TABLE IF NOT EXISTS UpgradeFiles (
  ID serial PRIMARY KEY,
  FileName varchar(255), RelativePath varchar(255), FileDate timestamp, FileVersion varchar(50), PackageVersion varchar(50),
  FileBlob bytea
);

CREATE TABLE IF NOT EXISTS TempFiles (
  ID serial PRIMARY KEY,
  FileIdentifier varchar(255), Length integer NOT NULL DEFAULT 0, FilePieceIndex integer NOT NULL DEFAULT 0,
  StartPosition integer NOT NULL DEFAULT 0, FileBlob bytea, DateCreated timestamp DEFAULT LOCALTIMESTAMP
);

CREATE TABLE IF NOT EXISTS PositivePayFiles (
  ID serial PRIMARY KEY,
  BankID integer NOT NULL DEFAULT 0, RunDate timestamp, FileName varchar(255), FileBlob bytea,
  RolledBack boolean NOT NULL DEFAULT false, CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS PicsAndRecs (
  PicRecID serial PRIMARY KEY,
  PicRecType integer NOT NULL DEFAULT 0, RefType integer NOT NULL DEFAULT 0, RefID integer NOT NULL DEFAULT 0,
  Caption varchar(255), FileName varchar(255), Author varchar(100), Version integer NOT NULL DEFAULT 1, FileBlob bytea,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ThirdPartyPrinters (
  PrinterID serial PRIMARY KEY,
  Name varchar(100) NOT NULL, URL varchar(255), StatusURL varchar(255), OrderLink varchar(255), PossibleStatuses text,
  Active boolean NOT NULL DEFAULT true
);

CREATE TABLE IF NOT EXISTS ThirdPartyPrinterJobTypes (
  JobTypeID serial PRIMARY KEY,
  JobType varchar(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS ThirdPartyPrinterAssignments (
  AssignmentID serial PRIMARY KEY,
  PrinterID integer NOT NULL, PrintJobType integer NOT NULL DEFAULT 0, AllowUserEdit boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ThirdPartyPrintOrders (
  OrderID serial PRIMARY KEY,
  PrinterID integer NOT NULL DEFAULT 0, ClientID integer NOT NULL DEFAULT 0, JobTypeID integer NOT NULL DEFAULT 0,
  Status varchar(255), OrderBLOB bytea, CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP
);

CREATE TABLE IF NOT EXISTS Client_Reports (
  ClientID integer NOT NULL, UserID integer NOT NULL, ReportID integer NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS LinkAccountToAccountCategory (
  AccountID integer NOT NULL, AcctCategoryID integer NOT NULL
);

CREATE TABLE IF NOT EXISTS LinkClientContactGroupToWebItem (
  ClientID integer NOT NULL, ItemType integer NOT NULL DEFAULT 0, ContactGroupID integer NOT NULL, ItemID integer NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS LinkClientPCtoArchitecturalFeeType (
  FeeTypeID integer NOT NULL, ClientID integer NOT NULL, PostingCodeID integer NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS RecurringWOCategories (
  CategoryID serial PRIMARY KEY,
  Category varchar(100) NOT NULL
);
