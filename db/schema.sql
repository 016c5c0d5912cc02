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
  ADD COLUMN IF NOT EXISTS Fax varchar(30), ADD COLUMN IF NOT EXISTS IsManager boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS Active boolean NOT NULL DEFAULT true, ADD COLUMN IF NOT EXISTS CoveringUserID integer,
  ADD COLUMN IF NOT EXISTS NotifyUserID integer, ADD COLUMN IF NOT EXISTS ExternalID integer,
  ADD COLUMN IF NOT EXISTS SupportSiteAdmin boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS SupportSiteUser boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS AuthCheckSigner boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS UseDefaultEmailClient boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS LastLoggedIn timestamp, ADD COLUMN IF NOT EXISTS CreatedBy integer, ADD COLUMN IF NOT EXISTS LastModified timestamp,
  ADD COLUMN IF NOT EXISTS ModifiedBy integer;

ALTER TABLE MgmtCoSettings
  ADD COLUMN IF NOT EXISTS AbbreviateStub boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS ACHStatementNote text,
  ADD COLUMN IF NOT EXISTS AccountNumberUseDelimiter boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS AccountNumberUseSuffix boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS AllowAvidPayAutomation boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS AllowCorporateAccountingCharges boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS AllowMutualPay boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS AllowVeltalixPayAutomation boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS AssignUsersBasedOnCostCenters boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS AutoFines boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS BankingBeneficialOwnerName varchar(100), ADD COLUMN IF NOT EXISTS DefaultSalesTaxOnLabor boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS DoubleNames boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS EnableCentralDisbursing boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS EnableDelinquencyInterest boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS EnableSendLetterOnClose boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS IncludeQRCodeStatements boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS LogoLastChangeDate timestamp,
  ADD COLUMN IF NOT EXISTS MaintenanceCompany boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS NSFFee numeric(19,4) NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS PayleaseMgmtCoID varchar(50), ADD COLUMN IF NOT EXISTS PromptForVendorRating boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS SalesTaxCode varchar(20), ADD COLUMN IF NOT EXISTS SendStatementsAllPrimary boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS StatementLateFeePercentage numeric(19,4) NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS StatementLateFeeType integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS StatementNote text, ADD COLUMN IF NOT EXISTS UseCaliberWeb2 boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS UseOfficialAddress boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS UsePaylease boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS UseWordPrintDialog boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS UseiColligoIntegration boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS iColligoAlwaysGenerateNewMatters boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS APAutomation_EnableAPApproval boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS APAutomation_APApprovalDate timestamp,
  ADD COLUMN IF NOT EXISTS APAutomation_EnableManagerApproval boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS APAutomation_ManagerApprovalDate timestamp,
  ADD COLUMN IF NOT EXISTS APAutomation_EnablePostToGL boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS APAutomation_PostToGLDate timestamp;

ALTER TABLE Clients
  ADD COLUMN IF NOT EXISTS DivisionID integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS ShowInTreeview boolean NOT NULL DEFAULT true,
  ADD COLUMN IF NOT EXISTS ClientType integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS ManagerID integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS ParentID integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS ParentType integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS EIN varchar(20), ADD COLUMN IF NOT EXISTS StateTaxID varchar(30), ADD COLUMN IF NOT EXISTS Website varchar(255),
  ADD COLUMN IF NOT EXISTS APBasis integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS APGLAccountID integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS RetainedEarningsGLAccountID integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS ReserveRetainedEarningsGLAccountID integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS ClientClosingDay integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS StatementLayoutID integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS UseDefaultStatementSettings boolean NOT NULL DEFAULT true,
  ADD COLUMN IF NOT EXISTS CombineTAccts boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS GroupSubTotal boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS ZeroBalanceStatements boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS ACHStatements boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS ACHDescription varchar(100), ADD COLUMN IF NOT EXISTS StatementNote text,
  ADD COLUMN IF NOT EXISTS StatementFrequency integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS StatementDay integer NOT NULL DEFAULT 1,
  ADD COLUMN IF NOT EXISTS StatementLateDays integer NOT NULL DEFAULT 15, ADD COLUMN IF NOT EXISTS StatementLateFee numeric(19,4) NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS StatementLateFeePercentage numeric(19,4) NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS StatementLateFeeType integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS CostCenters boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS ForceBudgetedGL integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS UsePriorAccountNumbers boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS CollectionPolicy text,
  ADD COLUMN IF NOT EXISTS AppliedPaymentSortType integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS UseCaliberWeb boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS AccountNumberMinLength integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS AccountNumberSetting integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS AccountNumberUseDelimiter boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS AccountNumberUseSuffix boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS AccountNumbersRun varchar(50), ADD COLUMN IF NOT EXISTS AllowAdHoc boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS AppealDays integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS BillingAddress1 varchar(100), ADD COLUMN IF NOT EXISTS BillingAddress2 varchar(100), ADD COLUMN IF NOT EXISTS BillingAddress3 varchar(100),
  ADD COLUMN IF NOT EXISTS BillingCity varchar(50), ADD COLUMN IF NOT EXISTS BillingState varchar(20), ADD COLUMN IF NOT EXISTS BillingZip varchar(20),
  ADD COLUMN IF NOT EXISTS BillingCountry varchar(50), ADD COLUMN IF NOT EXISTS BillingPhone varchar(30), ADD COLUMN IF NOT EXISTS BillingFax varchar(30),
  ADD COLUMN IF NOT EXISTS OfficialAddress1 varchar(100), ADD COLUMN IF NOT EXISTS OfficialAddress2 varchar(100), ADD COLUMN IF NOT EXISTS OfficialAddress3 varchar(100),
  ADD COLUMN IF NOT EXISTS OfficialCity varchar(50), ADD COLUMN IF NOT EXISTS OfficialState varchar(20), ADD COLUMN IF NOT EXISTS OfficialZip varchar(20),
  ADD COLUMN IF NOT EXISTS OfficialCounty varchar(50), ADD COLUMN IF NOT EXISTS OfficialCountry varchar(50), ADD COLUMN IF NOT EXISTS OfficialPhone varchar(30),
  ADD COLUMN IF NOT EXISTS OfficialFax varchar(30), ADD COLUMN IF NOT EXISTS SameAs integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS UseSpecifiedRemitAddress boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS ExtendAddressToUnits boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS CheckNameOption integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS CheckNameOther varchar(100),
  ADD COLUMN IF NOT EXISTS CheckSettingID integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS ComplianceCostCenterID integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS CompliancePostingCodeID integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS ComplianceTransactionAccountID integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS EnableCentralDisbursing boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS EnableGPS boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS FirstSignerID integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS FirstSignerType integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS SecondSignerID integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS SecondSignerType integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS MaxUnits integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS NSFFee numeric(19,4) NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS NPComplianceID integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS NPDelinquencyID integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS OverrideDefaultWOTemplate boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS OverrideTemplateID integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS ReopenViolation boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS ReopenViolationDays integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS ReopenViolationFrom integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS ResidentLabel varchar(50),
  ADD COLUMN IF NOT EXISTS RunAutoApplicationThroughToday boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS SendToResident boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS TAcctID integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS TrackInspectorRoutes boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS TrackUnitMaintenance boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS VRComplianceOpen boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS VRComplianceOpenDays integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS VRComplianceOption integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS VRMinimum numeric(19,4) NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS VRPaymentDaysLate integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS VRPaymentIsLate boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS VRPostingCodes varchar(255), ADD COLUMN IF NOT EXISTS VRStageID integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS VRTransAccounts varchar(255), ADD COLUMN IF NOT EXISTS WOPastDueDays integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS WorkingCapital numeric(19,4) NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS CreatedBy integer, ADD COLUMN IF NOT EXISTS DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  ADD COLUMN IF NOT EXISTS LastModified timestamp, ADD COLUMN IF NOT EXISTS ModifiedBy integer;
-- The program's own mark of an active client, which it writes when it saves a new client (Client.Save).
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS Active varchar(100);

ALTER TABLE Units
  ADD COLUMN IF NOT EXISTS Address2 varchar(100), ADD COLUMN IF NOT EXISTS City varchar(50), ADD COLUMN IF NOT EXISTS State varchar(20),
  ADD COLUMN IF NOT EXISTS ZipCode varchar(20), ADD COLUMN IF NOT EXISTS Country varchar(50), ADD COLUMN IF NOT EXISTS ParcelNumber varchar(50),
  ADD COLUMN IF NOT EXISTS Block varchar(20), ADD COLUMN IF NOT EXISTS FilingNumber varchar(50), ADD COLUMN IF NOT EXISTS AnnexDate timestamp,
  ADD COLUMN IF NOT EXISTS BillableSQFT integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS BillingValue numeric(19,4) NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS DriveOrder integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS ExternalKey varchar(50),
  ADD COLUMN IF NOT EXISTS IsHOARental boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS ParkingSpaces varchar(50),
  ADD COLUMN IF NOT EXISTS PercentOther numeric(19,4) NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS PercentOwnership numeric(19,4) NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS RentalAmount numeric(19,4) NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS RentalIdentifier varchar(50),
  ADD COLUMN IF NOT EXISTS RentalMinimum numeric(19,4) NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS RequiredWorkingCapital numeric(19,4) NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS WorkingCapitalBalance numeric(19,4) NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS Vacant boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS VacancyChangeDate timestamp, ADD COLUMN IF NOT EXISTS CreatedBy integer,
  ADD COLUMN IF NOT EXISTS LastModified timestamp, ADD COLUMN IF NOT EXISTS ModifiedBy integer;

ALTER TABLE UnitAccounts
  ADD COLUMN IF NOT EXISTS AccountType integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS StartDate timestamp, ADD COLUMN IF NOT EXISTS EndDate timestamp,
  ADD COLUMN IF NOT EXISTS IsCurrent boolean NOT NULL DEFAULT true, ADD COLUMN IF NOT EXISTS ExternalKey varchar(50),
  ADD COLUMN IF NOT EXISTS OfficialDeedNames varchar(255), ADD COLUMN IF NOT EXISTS AccountingHold boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS Hold boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS AlternateStatusID integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS ManualSetLogin boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS ManualLoginValue boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS NoWebLogin boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS SecurityCode varchar(50),
  ADD COLUMN IF NOT EXISTS TAcctExt integer NOT NULL DEFAULT 0, ADD COLUMN IF NOT EXISTS iColligoAccountID integer NOT NULL DEFAULT 0,
  ADD COLUMN IF NOT EXISTS CreatedBy integer, ADD COLUMN IF NOT EXISTS LastModified timestamp, ADD COLUMN IF NOT EXISTS ModifiedBy integer;

ALTER TABLE Contacts
  ADD COLUMN IF NOT EXISTS Title1 varchar(20), ADD COLUMN IF NOT EXISTS FirstName1 varchar(50), ADD COLUMN IF NOT EXISTS MiddleInitial1 varchar(5),
  ADD COLUMN IF NOT EXISTS LastName1 varchar(50), ADD COLUMN IF NOT EXISTS Suffix1 varchar(20), ADD COLUMN IF NOT EXISTS Title2 varchar(20),
  ADD COLUMN IF NOT EXISTS FirstName2 varchar(50), ADD COLUMN IF NOT EXISTS MiddleInitial2 varchar(5), ADD COLUMN IF NOT EXISTS LastName2 varchar(50),
  ADD COLUMN IF NOT EXISTS Suffix2 varchar(20), ADD COLUMN IF NOT EXISTS Entity varchar(100), ADD COLUMN IF NOT EXISTS DisplayName varchar(200),
  ADD COLUMN IF NOT EXISTS SameAsUnit boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS UnitNumber varchar(20),
  ADD COLUMN IF NOT EXISTS Address1 varchar(100), ADD COLUMN IF NOT EXISTS Address2 varchar(100), ADD COLUMN IF NOT EXISTS City varchar(50),
  ADD COLUMN IF NOT EXISTS State varchar(20), ADD COLUMN IF NOT EXISTS ZipCode varchar(20), ADD COLUMN IF NOT EXISTS Country varchar(50),
  ADD COLUMN IF NOT EXISTS dtStart timestamp, ADD COLUMN IF NOT EXISTS dtEnd timestamp, ADD COLUMN IF NOT EXISTS DOB1 timestamp,
  ADD COLUMN IF NOT EXISTS DOB2 timestamp, ADD COLUMN IF NOT EXISTS InCareOf varchar(100), ADD COLUMN IF NOT EXISTS Email1 varchar(255),
  ADD COLUMN IF NOT EXISTS Email2 varchar(255), ADD COLUMN IF NOT EXISTS LoginID1 integer, ADD COLUMN IF NOT EXISTS LoginID2 integer,
  ADD COLUMN IF NOT EXISTS ExternalKey varchar(50), ADD COLUMN IF NOT EXISTS CreatedBy integer,
  ADD COLUMN IF NOT EXISTS LastModified timestamp, ADD COLUMN IF NOT EXISTS ModifiedBy integer;

ALTER TABLE LinkContactToUnitAccount
  ADD COLUMN IF NOT EXISTS UnitAccountContactID serial, ADD COLUMN IF NOT EXISTS IsPrimary boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS IsOwner boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS IsOccupant boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS IsRenter boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS IsPrimaryOccupant boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS Is3rdParty boolean NOT NULL DEFAULT false, ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false,
  ADD COLUMN IF NOT EXISTS CreatedBy integer, ADD COLUMN IF NOT EXISTS LastModified timestamp, ADD COLUMN IF NOT EXISTS ModifiedBy integer;

-- The core accounting tables of the book: divisions of the management company, each association's
-- chart of accounts (Accounts, typed by AccountTypes; a bank account is an Account with BankID),
-- banks, cost centers, posting codes, transaction accounts, groups of homes, homeowner charges and
-- payments (ARTransactions), the general ledger (one row per side of a posting, Debit true or false,
-- Amount positive, the rows of one posting sharing TransactionID), vendors and their invoices.
CREATE TABLE IF NOT EXISTS Divisions (
  DivisionID serial PRIMARY KEY,
  Name varchar(200) NOT NULL,
  ParentID integer NOT NULL DEFAULT 0,
  DivisionType integer NOT NULL DEFAULT 0,
  MainModule integer NOT NULL DEFAULT 0,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS AccountTypes (
  AccountTypeID serial PRIMARY KEY,
  AccountType varchar(50) NOT NULL,
  DebitPositive boolean NOT NULL DEFAULT true,
  DisplayOrder integer NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS Banks (
  BankID serial PRIMARY KEY,
  Name varchar(100) NOT NULL,
  ShortName varchar(50),
  Branch varchar(100), BranchIdentifier varchar(50), Office varchar(100), Contact varchar(100),
  Address1 varchar(100), Address2 varchar(100), City varchar(50), State varchar(20), Zip varchar(20), Country varchar(50),
  Phone varchar(30), Fax varchar(30), Mobile varchar(30),
  RoutingNumber varchar(20), DepositRoutingNumber varchar(20), AltDestinationRoutingNumber varchar(20), Fractional varchar(30),
  RemitAddress1 varchar(100), RemitAddress2 varchar(100), RemitCity varchar(50), RemitState varchar(20), RemitZip varchar(20), RemitCountry varchar(50),
  BankFormatID integer NOT NULL DEFAULT 0, ACHCompanyIDType integer NOT NULL DEFAULT 0, BulkSettingID integer NOT NULL DEFAULT 0,
  CouponSettingID integer NOT NULL DEFAULT 0, CustomFileID integer NOT NULL DEFAULT 0, IntegrationPartnerID integer NOT NULL DEFAULT 0,
  LockboxType integer NOT NULL DEFAULT 0, ManualLockboxTaskAgentJobID integer NOT NULL DEFAULT 0, TaskAgentCredentialId integer NOT NULL DEFAULT 0,
  ScanLineType integer NOT NULL DEFAULT 0, PPOutputType integer NOT NULL DEFAULT 0,
  MgmtCoID varchar(50), ELMENIAMgmtCoID varchar(50), ELMENIAMgmtCoAuthKey varchar(255), CABMOHUname varchar(100), CABMOHPword varchar(255),
  PPBIAPICode varchar(100), PPBIBEBCompanyID varchar(100), PPBIPWD varchar(255),
  NoPositivePay boolean NOT NULL DEFAULT false, RemoveTAcctExtension boolean NOT NULL DEFAULT false, UnbalancedACH boolean NOT NULL DEFAULT false,
  UseAdvancedIntegration integer NOT NULL DEFAULT 0, UseCheckaltIntegration boolean NOT NULL DEFAULT false, UseNachaWebHeader boolean NOT NULL DEFAULT false,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS Accounts (
  AccountID serial PRIMARY KEY,
  ClientID integer NOT NULL,
  AccountNumber varchar(30) NOT NULL,
  AccountName varchar(100),
  AccountTypeID integer,
  AcctCategoryID integer NOT NULL DEFAULT 0,
  DisplayOrder integer NOT NULL DEFAULT 0,
  ParentID integer NOT NULL DEFAULT 0,
  Description text,
  IsBankLink boolean NOT NULL DEFAULT false,
  BankID integer NOT NULL DEFAULT 0,
  BankAccountNumber varchar(50),
  CheckNumberSeries integer NOT NULL DEFAULT 0,
  StartingCheckNumber integer NOT NULL DEFAULT 1,
  ACHAccount boolean NOT NULL DEFAULT false,
  ACHCompanyIDString varchar(50),
  ShowBankAddress boolean NOT NULL DEFAULT false, ShowLocation boolean NOT NULL DEFAULT false,
  ShowFractional boolean NOT NULL DEFAULT false, ShowAccountName boolean NOT NULL DEFAULT false,
  UseName boolean NOT NULL DEFAULT false, UseOther boolean NOT NULL DEFAULT false, OtherName varchar(100),
  Reserve boolean NOT NULL DEFAULT false,
  TransferToReserve boolean NOT NULL DEFAULT false,
  OverrideDigitalSignature boolean NOT NULL DEFAULT false,
  ThresholdAmount numeric(19,4) NOT NULL DEFAULT 0,
  BankAccountRequestID integer NOT NULL DEFAULT 0,
  Inactive boolean NOT NULL DEFAULT false,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS CostCenters (
  CostCenterID serial PRIMARY KEY,
  ClientID integer NOT NULL,
  CostCenterName varchar(100) NOT NULL,
  CostCenterNumber integer NOT NULL DEFAULT 0,
  Description text,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Transaction accounts (the ledgers of a homeowner account: assessments, fees ...), linked to the
-- associations that use them.
CREATE TABLE IF NOT EXISTS TransactionAccounts (
  TAcctID serial PRIMARY KEY,
  TAcctName varchar(100) NOT NULL,
  Description text,
  SystemTAcctID varchar(50),
  Interest numeric(19,4) NOT NULL DEFAULT 0,
  InterestBearing boolean NOT NULL DEFAULT false,
  SecDeposit boolean NOT NULL DEFAULT false,
  ACHOutputAccount boolean NOT NULL DEFAULT false,
  IsCorpAcctTA boolean NOT NULL DEFAULT false,
  DefaultLinkToClient boolean NOT NULL DEFAULT false,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Type: 0 a charge, 1 a payment (the program looks up payment codes with Type = 1).
CREATE TABLE IF NOT EXISTS PostingCodes (
  PostingCodeID serial PRIMARY KEY,
  ClientID integer NOT NULL,
  PostingCode varchar(30) NOT NULL,
  LineItemDescription varchar(100),
  DescriptionOfUse text,
  Type integer NOT NULL DEFAULT 0,
  DebitGLAcctID integer NOT NULL DEFAULT 0,
  CreditGLAcctID integer NOT NULL DEFAULT 0,
  CostCenterID integer NOT NULL DEFAULT 0,
  AutoApplyFlag boolean NOT NULL DEFAULT false,
  ACHFlag boolean NOT NULL DEFAULT false,
  Precedence integer NOT NULL DEFAULT 0,
  ApplicationPrecedence integer NOT NULL DEFAULT 0,
  LockBoxFlag boolean NOT NULL DEFAULT false,
  LockboxCode varchar(50),
  SystemHidden boolean NOT NULL DEFAULT false,
  ChargePostingCodeID integer NOT NULL DEFAULT 0,
  PaymentPostingCodeID integer NOT NULL DEFAULT 0,
  PaymentGateway boolean NOT NULL DEFAULT false,
  RentalMgmtFeeCalculation boolean NOT NULL DEFAULT false,
  RentsReceivedType boolean NOT NULL DEFAULT false,
  AvoidApTransactions boolean NOT NULL DEFAULT false,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Groups of homes in an association (ParentType 1: the client is the parent).
CREATE TABLE IF NOT EXISTS Groups (
  GroupID serial PRIMARY KEY,
  ClientID integer NOT NULL,
  ParentID integer NOT NULL DEFAULT 0,
  ParentType integer NOT NULL DEFAULT 1,
  GroupName varchar(100) NOT NULL,
  GroupCode varchar(20),
  GroupType integer NOT NULL DEFAULT 0,
  UnitNameSingular varchar(50), UnitNamePlural varchar(50), UnitUniqueField varchar(50), UnitUniqueName varchar(50),
  CostCenterID integer NOT NULL DEFAULT 0,
  ACHAccountID integer NOT NULL DEFAULT 0,
  PlatRaw text, caPlatRaw text,
  InActive boolean NOT NULL DEFAULT false,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ARTransactions (
  ARTransactionID serial PRIMARY KEY,
  ClientID integer NOT NULL,
  UnitAccountID integer NOT NULL,
  TAcctID integer NOT NULL DEFAULT 0,
  PostingCodeID integer NOT NULL DEFAULT 0,
  PostingDate timestamp NOT NULL,
  Amount numeric(19,4) NOT NULL DEFAULT 0,
  Description varchar(255),
  SupportingText text,
  ARBasis integer NOT NULL DEFAULT 0,
  GLTransactionID integer NOT NULL DEFAULT 0,
  PaymentType integer NOT NULL DEFAULT 0,
  RefNumber varchar(50),
  Source integer NOT NULL DEFAULT 0,
  BatchID integer NOT NULL DEFAULT 0,
  SplitLinkID integer NOT NULL DEFAULT 0,
  Reversed boolean NOT NULL DEFAULT false,
  ReversalID integer NOT NULL DEFAULT 0,
  ShowReversal boolean NOT NULL DEFAULT false,
  PartiallyReversed boolean NOT NULL DEFAULT false,
  PartialReversalID integer NOT NULL DEFAULT 0,
  ChangedID integer NOT NULL DEFAULT 0,
  LateFeeApplied boolean NOT NULL DEFAULT false,
  ACH boolean NOT NULL DEFAULT false,
  ACHApplied boolean NOT NULL DEFAULT false,
  ACHDefID integer NOT NULL DEFAULT 0,
  Refund boolean NOT NULL DEFAULT false,
  RefundInvoiceID integer NOT NULL DEFAULT 0,
  CCID integer NOT NULL DEFAULT 0,
  FullyApplied boolean NOT NULL DEFAULT false,
  FullyAppliedDate timestamp,
  DebitAccountID integer NOT NULL DEFAULT 0,
  CreditAccountID integer NOT NULL DEFAULT 0,
  DelinquencyID integer NOT NULL DEFAULT 0,
  LockboxRecordID integer NOT NULL DEFAULT 0,
  InDispute boolean NOT NULL DEFAULT false,
  IsInterest boolean NOT NULL DEFAULT false,
  InterestApplied boolean NOT NULL DEFAULT false,
  Transferred boolean NOT NULL DEFAULT false,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS GeneralLedger (
  GLID serial PRIMARY KEY,
  ClientID integer NOT NULL,
  TransactionID integer NOT NULL DEFAULT 0,
  AccountID integer NOT NULL,
  PostingDate timestamp NOT NULL,
  Source integer NOT NULL DEFAULT 0,
  Debit boolean NOT NULL,
  Amount numeric(19,4) NOT NULL DEFAULT 0,
  CostCenterID integer NOT NULL DEFAULT 0,
  Description varchar(255),
  LongDescription text,
  Reconciled boolean NOT NULL DEFAULT false,
  ReconciledID integer NOT NULL DEFAULT 0,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS Vendors (
  VendorID serial PRIMARY KEY,
  CompanyName varchar(100) NOT NULL,
  Location varchar(100),
  DBA varchar(100),
  VendorCode varchar(30),
  VendorType integer NOT NULL DEFAULT 0,
  VendorTypeID integer NOT NULL DEFAULT 0,
  CheckDisplayName varchar(100),
  PrimaryContactName varchar(100), PrimaryActivityType varchar(100),
  Address1 varchar(100), Address2 varchar(100), City varchar(50), State varchar(20), Zip varchar(20), Country varchar(50), County varchar(50),
  SameAsLocation boolean NOT NULL DEFAULT true,
  RemitAddress1 varchar(100), RemitAddress2 varchar(100), RemitCity varchar(50), RemitState varchar(20), RemitZip varchar(20), RemitCountry varchar(50),
  Phone varchar(30), Fax varchar(30), Mobile varchar(30), Email varchar(255), Website varchar(255),
  Facebook varchar(255), LinkedIn varchar(255), Twitter varchar(255),
  EIN varchar(20), FedTaxID varchar(100), SSN varchar(20), SSNum varchar(100), StateTaxID varchar(30), StateTaxIDNum varchar(100),
  Requires1099 boolean NOT NULL DEFAULT false, Type1099 integer NOT NULL DEFAULT 0,
  IsSoleProprietor boolean NOT NULL DEFAULT false, SoleProprietorName varchar(100),
  BusinessLicense varchar(50), ContractorLicense varchar(50),
  AcctTermsID integer NOT NULL DEFAULT 0, CreditLimit numeric(19,4) NOT NULL DEFAULT 0,
  PaymentTypesAccepted integer NOT NULL DEFAULT 0, PaymentTypesTerms varchar(100),
  CombinePayments boolean NOT NULL DEFAULT false,
  ACHActive boolean NOT NULL DEFAULT false, ACHBankName varchar(100), ACHRoutingNumber varchar(20), ACHAccountNumber varchar(100),
  VAcctNumber varchar(50), VAcctTypeID integer NOT NULL DEFAULT 0,
  InsuranceExempt boolean NOT NULL DEFAULT false, EDDRequired boolean NOT NULL DEFAULT false, EDDReported boolean NOT NULL DEFAULT false,
  DoNotAllow boolean NOT NULL DEFAULT false,
  MaintenanceCompany boolean NOT NULL DEFAULT false,
  CorporateAccountingPayee boolean NOT NULL DEFAULT false,
  RefType integer NOT NULL DEFAULT 0, RefID integer NOT NULL DEFAULT 0, LoginID integer NOT NULL DEFAULT 0,
  IsActive boolean NOT NULL DEFAULT true,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- A payable of an association: PayeeType and PayeeID name the payee (a vendor: the vendor object type).
CREATE TABLE IF NOT EXISTS Invoices (
  InvoiceID serial PRIMARY KEY,
  ClientID integer NOT NULL,
  PayeeType integer NOT NULL DEFAULT 0,
  PayeeID integer NOT NULL DEFAULT 0,
  InvoiceNumber varchar(50),
  InvoiceDate timestamp, DueDate timestamp, PostingDate timestamp,
  Amount numeric(19,4) NOT NULL DEFAULT 0,
  APBasis integer NOT NULL DEFAULT 0,
  APGLAccountID integer NOT NULL DEFAULT 0,
  AcctTermID integer NOT NULL DEFAULT 0,
  PONumber varchar(50),
  VendorNotes text,
  CombinePayments boolean NOT NULL DEFAULT false,
  Received boolean NOT NULL DEFAULT false, ReceivedDate timestamp,
  Validated boolean NOT NULL DEFAULT false, ValidatedDate timestamp,
  MgrApproved boolean NOT NULL DEFAULT false, MgrApprovedDate timestamp,
  BoardApproved boolean NOT NULL DEFAULT false, BoardApprovedDate timestamp,
  APApproved boolean NOT NULL DEFAULT false, APApprovedDate timestamp,
  APPosted boolean NOT NULL DEFAULT false,
  ReadyToPay boolean NOT NULL DEFAULT false, ReadyToPayDate timestamp,
  OnHold boolean NOT NULL DEFAULT false, OnHoldDate timestamp,
  Rejected boolean NOT NULL DEFAULT false, RejectedBy integer NOT NULL DEFAULT 0, RejectedDate timestamp, RejectedReason text,
  PaymentGLAccountID integer NOT NULL DEFAULT 0, PaymentCCID integer NOT NULL DEFAULT 0, PaymentTypeID integer NOT NULL DEFAULT 0,
  PaymentAmount numeric(19,4) NOT NULL DEFAULT 0, PaymentCheckNumber varchar(30), PaymentDate timestamp,
  ManualCheckNumber varchar(30), ManualPaymentDate timestamp,
  Refund boolean NOT NULL DEFAULT false,
  Recurring boolean NOT NULL DEFAULT false, RecurringDescription varchar(255), RecInvCategoryID integer NOT NULL DEFAULT 0,
  UsePrevAmounts boolean NOT NULL DEFAULT false,
  SchFrequency integer NOT NULL DEFAULT 0, SchStartDate timestamp, SchEndType integer NOT NULL DEFAULT 0, SchEndDate timestamp,
  RentalRemit boolean NOT NULL DEFAULT false,
  GLTransactionID integer NOT NULL DEFAULT 0,
  Voided boolean NOT NULL DEFAULT false,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS InvoiceLineItems (
  LineItemID serial PRIMARY KEY,
  InvoiceID integer NOT NULL,
  PostingDate timestamp,
  Description varchar(255),
  LongDescription text,
  Quantity numeric(19,4) NOT NULL DEFAULT 1,
  UnitPrice numeric(19,4) NOT NULL DEFAULT 0,
  UnitOfMeasure varchar(20),
  Amount numeric(19,4) NOT NULL DEFAULT 0,
  ExpenseGLAccountID integer NOT NULL DEFAULT 0,
  CostCenterID integer NOT NULL DEFAULT 0,
  PostingCodeID integer NOT NULL DEFAULT 0,
  UnitID integer NOT NULL DEFAULT 0,
  ROUnitAccountID integer NOT NULL DEFAULT 0,
  VendorCode varchar(30), VendorCodeID integer NOT NULL DEFAULT 0,
  VendorCredit boolean NOT NULL DEFAULT false, ManualVendorCredit boolean NOT NULL DEFAULT false,
  Adjustment numeric(19,4) NOT NULL DEFAULT 0, AmountApplied numeric(19,4) NOT NULL DEFAULT 0,
  Is1099Item boolean NOT NULL DEFAULT false,
  WorkOrderNumber varchar(50),
  RecNextAmount numeric(19,4) NOT NULL DEFAULT 0,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- What an association's directory lists for each kind of listing (DirectoryListingOption); each
-- flag shows one field.
CREATE TABLE IF NOT EXISTS DirectoryListingOptions (
  OptionID serial PRIMARY KEY,
  ClientID integer NOT NULL DEFAULT 0,
  ClientContactGroupID integer NOT NULL DEFAULT 0,
  ListingObjectType integer NOT NULL DEFAULT 0,
  ColumnOrder varchar(255),
  OrderBy varchar(255),
  AllOtherOccupants boolean NOT NULL DEFAULT false,
  AllOtherOwners boolean NOT NULL DEFAULT false,
  DateRange boolean NOT NULL DEFAULT false,
  Email boolean NOT NULL DEFAULT false,
  EndDate boolean NOT NULL DEFAULT false,
  FamilyMembers boolean NOT NULL DEFAULT false,
  MailingAddress boolean NOT NULL DEFAULT false,
  MailingAddress1 boolean NOT NULL DEFAULT false,
  MailingAddress2 boolean NOT NULL DEFAULT false,
  MailingAddressOneLine boolean NOT NULL DEFAULT false,
  MailingCity boolean NOT NULL DEFAULT false,
  MailingCountry boolean NOT NULL DEFAULT false,
  MailingLotNumber boolean NOT NULL DEFAULT false,
  MailingState boolean NOT NULL DEFAULT false,
  MailingUnitNumber boolean NOT NULL DEFAULT false,
  MailingZipCode boolean NOT NULL DEFAULT false,
  Name boolean NOT NULL DEFAULT false,
  NameFirstLast boolean NOT NULL DEFAULT false,
  OwnersCanView boolean NOT NULL DEFAULT false,
  Phone boolean NOT NULL DEFAULT false,
  Photo boolean NOT NULL DEFAULT false,
  PrimaryOccupant boolean NOT NULL DEFAULT false,
  PrimaryOwner boolean NOT NULL DEFAULT false,
  Show boolean NOT NULL DEFAULT false,
  SplitSpouse boolean NOT NULL DEFAULT false,
  StartDate boolean NOT NULL DEFAULT false,
  ThirdParties boolean NOT NULL DEFAULT false,
  Title boolean NOT NULL DEFAULT false,
  UnitAddress boolean NOT NULL DEFAULT false,
  UnitAddress1 boolean NOT NULL DEFAULT false,
  UnitAddress2 boolean NOT NULL DEFAULT false,
  UnitAddressOneLine boolean NOT NULL DEFAULT false,
  UnitCity boolean NOT NULL DEFAULT false,
  UnitCountry boolean NOT NULL DEFAULT false,
  UnitLotNumber boolean NOT NULL DEFAULT false,
  UnitState boolean NOT NULL DEFAULT false,
  UnitUnitNumber boolean NOT NULL DEFAULT false,
  UnitZipCode boolean NOT NULL DEFAULT false,
  CWLayout boolean NOT NULL DEFAULT false
);

-- Delinquency: the stages of a delinquency process, and the actions taken on a delinquency
-- (linked to it by LinkActionToDelinquency).
CREATE TABLE IF NOT EXISTS DelinquencyStages (
  StageID serial PRIMARY KEY,
  ProcessID integer NOT NULL DEFAULT 0,
  StageName varchar(100) NOT NULL,
  StageCode varchar(20),
  DisplayOrder integer NOT NULL DEFAULT 0, MasterDisplayOrder integer NOT NULL DEFAULT 0,
  TemplateID integer NOT NULL DEFAULT 0, MailingType integer NOT NULL DEFAULT 0, CalculationType integer NOT NULL DEFAULT 0,
  FollowUpDays integer NOT NULL DEFAULT 0, ResaleStatusID integer NOT NULL DEFAULT 0,
  AdvanceIf boolean NOT NULL DEFAULT false, AdvanceMinimumAmount numeric(19,4) NOT NULL DEFAULT 0,
  NoActionIf boolean NOT NULL DEFAULT false, NoActionMinimumAmount numeric(19,4) NOT NULL DEFAULT 0,
  RepeatIf boolean NOT NULL DEFAULT false, RepeatMinimumAmount numeric(19,4) NOT NULL DEFAULT 0,
  AssessFine boolean NOT NULL DEFAULT false, AutoClose boolean NOT NULL DEFAULT false,
  CollateStatementsAndLetters boolean NOT NULL DEFAULT false, DoNotAcceptPayment boolean NOT NULL DEFAULT false,
  DoNotAllowWebLogin boolean NOT NULL DEFAULT false, DoNotSendViolation boolean NOT NULL DEFAULT false,
  IncludeCoupon boolean NOT NULL DEFAULT false, ManualStage boolean NOT NULL DEFAULT false,
  OverrideMailMatrix boolean NOT NULL DEFAULT false, SendLetter boolean NOT NULL DEFAULT false,
  SendLetterOptional boolean NOT NULL DEFAULT false, SendStatement boolean NOT NULL DEFAULT false,
  SendStatementOptional boolean NOT NULL DEFAULT false, SendToAllAddressess boolean NOT NULL DEFAULT false,
  SendToiColligo boolean NOT NULL DEFAULT false, ShowOnReports boolean NOT NULL DEFAULT true,
  StatementHold boolean NOT NULL DEFAULT false, StatementNote text,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS DelinquencyActions (
  DelinquencyActionID serial PRIMARY KEY,
  DelinquencyID integer NOT NULL DEFAULT 0,
  StageID integer NOT NULL DEFAULT 0,
  ActionType integer NOT NULL DEFAULT 0,
  Action varchar(255),
  ActionDate timestamp,
  FeeAmount numeric(19,4) NOT NULL DEFAULT 0,
  TemplateID integer NOT NULL DEFAULT 0,
  MailingType integer NOT NULL DEFAULT 0,
  BatchID integer NOT NULL DEFAULT 0,
  SendLetter boolean NOT NULL DEFAULT false, SendStatement boolean NOT NULL DEFAULT false,
  IncludeCoupon boolean NOT NULL DEFAULT false, CollateStatementsAndLetters boolean NOT NULL DEFAULT false,
  OverrideMailMatrix boolean NOT NULL DEFAULT false, SendToAllAddressess boolean NOT NULL DEFAULT false,
  StatementNote text, StatementBeginDate timestamp, StatementDueDate timestamp, StatementRunDate timestamp,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS LinkActionToDelinquency (
  DelinquencyActionID integer NOT NULL,
  DelinquencyID integer NOT NULL,
  PRIMARY KEY (DelinquencyActionID, DelinquencyID)
);

-- A contact's pets (PetXXX, frmPet).
CREATE TABLE IF NOT EXISTS Pets (
  PetID serial PRIMARY KEY,
  ContactID integer NOT NULL,
  Name varchar(100),
  Type varchar(50), Breed varchar(50), Size varchar(20), LicenseNumber varchar(50),
  Notes text,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);
