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
-- The T-SQL text a caller hands to a procedure to run inside it (a column list, a WHERE fragment) reaches no stand-in:
-- ISNULL stands as isnull; tsql_text turns, outside its quoted strings, x.[Name] into x."name", [Heading] and an unquoted
-- heading after AS into "Heading" (T-SQL keeps a heading's case), dbo.F into F, CONVERT(a text type, x) into (''||x) (x as text),
-- DATEPART(part, x) into EXTRACT(part FROM x), and ISNULL(x, 0) <> '' into
-- ISNULL(x, 0) <> 0 (T-SQL reads that '' as 0), and in a column list (list) x.Name into x.Name AS "Name", T-SQL's heading; after a space (the stand-in trims the text it is handed); tsql_open runs it as the named cursor that the stand-in reads as rows.
CREATE OR REPLACE FUNCTION isnull(anycompatible, anycompatible) RETURNS anycompatible LANGUAGE sql IMMUTABLE AS 'SELECT COALESCE($1, $2)';
CREATE OR REPLACE FUNCTION isnull(boolean, integer) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT COALESCE($1, $2 <> 0)';
CREATE OR REPLACE FUNCTION tsql_text(s text, list boolean DEFAULT false) RETURNS text LANGUAGE sql IMMUTABLE AS $$
  SELECT coalesce(' ' || string_agg(CASE WHEN t LIKE '''%' THEN t
      WHEN t LIKE '[%' THEN '"' || replace(CASE WHEN p LIKE '%.' THEN lower(substr(t, 2, length(t) - 2)) ELSE substr(t, 2, length(t) - 2) END, ']]', ']') || '"'
      ELSE regexp_replace(regexp_replace(regexp_replace(regexp_replace(t, '\mdbo\.', '', 'gi'), '\mAS\s+([A-Za-z_]\w*)\M', 'AS "\1"', 'gi'),
        '\mCONVERT\s*\(\s*n?(var)?char\s*(\(\s*\w+\s*\))?\s*,', '(''''||', 'gi'), '\mDATEPART\s*\(\s*(\w+)\s*,', 'EXTRACT(\1 FROM ', 'gi') END, '' ORDER BY n), '')
  FROM (SELECT m[1] AS t, lag(m[1]) OVER (ORDER BY n) AS p, n
        FROM regexp_matches(regexp_replace(CASE WHEN list THEN regexp_replace(coalesce(s, ''), '(^|,)\s*(\w+)\.(\[[^]]*\]|\w+)\s*(?=,|$)', '\1 \2.\3 AS \3', 'g') ELSE coalesce(s, '') END, '(isnull\([^()]*,\s*0\)\s*<>\s*)''''', '\10', 'gi'),
                            '(''(?:[^'']|'''')*''|\[(?:[^]]|\]\])*\]|[^''[]+)', 'g') WITH ORDINALITY AS x(m, n)) y
$$;
-- The values the query takes come after it (args): the query reads them as $1[1], $1[2] ... (text, cast to their types).
DROP FUNCTION IF EXISTS tsql_open(text, text);
CREATE OR REPLACE FUNCTION tsql_open(name text, query text, VARIADIC args text[] DEFAULT '{}') RETURNS refcursor LANGUAGE plpgsql AS $$
BEGIN
  IF EXISTS (SELECT 1 FROM pg_cursors c WHERE c.name = tsql_open.name) THEN EXECUTE format('CLOSE %I', name); END IF;
  EXECUTE format('DECLARE %I CURSOR WITH HOLD FOR %s', name, query) USING args;
  RETURN name;
END $$;
-- POWER of two integers is an integer (T-SQL gives the first argument's type), so it goes into '&'.
CREATE OR REPLACE FUNCTION power(integer, integer) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT pg_catalog.power($1, $2)::integer';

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
  IsDeleted boolean NOT NULL DEFAULT false,
  CreatedBy integer
);

CREATE TABLE IF NOT EXISTS RoleProperties (
  RolePropertyID serial PRIMARY KEY,
  RolePropertyName varchar(100) NOT NULL,
  Description text,
  AccountingFunction boolean NOT NULL DEFAULT false,
  ExpressOnly boolean NOT NULL DEFAULT false,
  CategoryID integer NOT NULL DEFAULT 0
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
  IsDeleted boolean NOT NULL DEFAULT false,
  Prefix varchar(20),
  Suffix varchar(20),
  Title varchar(100),
  Company varchar(100),
  Address1 varchar(100),
  Address2 varchar(100),
  City varchar(50),
  State varchar(20),
  Zip varchar(20),
  Country varchar(50),
  Phone varchar(30),
  Mobile varchar(30),
  Fax varchar(30),
  IsManager boolean DEFAULT false,
  Active boolean DEFAULT true,
  CoveringUserID integer,
  NotifyUserID integer,
  ExternalID integer,
  SupportSiteAdmin boolean DEFAULT false,
  SupportSiteUser boolean DEFAULT false,
  AuthCheckSigner boolean DEFAULT false,
  Signature bytea,
  UseDefaultEmailClient boolean DEFAULT false,
  LastLoggedIn timestamp,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  AllData boolean,
  AssignedDivisions boolean,
  HasInvoices boolean,
  HourlyRate numeric(19,4)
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
  Address1 varchar(100),
  Address2 varchar(100),
  City varchar(50),
  State varchar(20),
  ZipCode varchar(20),
  Country varchar(50),
  Phone varchar(30),
  Fax varchar(30),
  Website varchar(255),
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
  LogoBLOB bytea,
  APGLSettingID varchar(10),
  APAppendLongDesc boolean,
  AbbreviateStub boolean DEFAULT false,
  ACHStatementNote text,
  AccountNumberUseDelimiter boolean DEFAULT false,
  AccountNumberUseSuffix boolean DEFAULT false,
  AllowAvidPayAutomation boolean DEFAULT false,
  AllowCorporateAccountingCharges boolean DEFAULT false,
  AllowMutualPay boolean DEFAULT false,
  AllowVeltalixPayAutomation boolean DEFAULT false,
  AssignUsersBasedOnCostCenters boolean DEFAULT false,
  AutoFines boolean DEFAULT false,
  BankingBeneficialOwnerName varchar(100),
  DefaultSalesTaxOnLabor boolean DEFAULT false,
  DoubleNames boolean DEFAULT false,
  EnableCentralDisbursing boolean DEFAULT false,
  EnableDelinquencyInterest boolean DEFAULT false,
  EnableSendLetterOnClose boolean DEFAULT false,
  IncludeQRCodeStatements boolean DEFAULT false,
  LogoLastChangeDate timestamp,
  MaintenanceCompany boolean DEFAULT false,
  NSFFee numeric(19,4) DEFAULT 0,
  PayleaseMgmtCoID varchar(50),
  PromptForVendorRating boolean DEFAULT false,
  SalesTaxCode varchar(20),
  SendStatementsAllPrimary boolean DEFAULT false,
  StatementLateFeePercentage numeric(19,4) DEFAULT 0,
  StatementLateFeeType integer DEFAULT 0,
  StatementNote text,
  UseCaliberWeb2 boolean DEFAULT false,
  UseOfficialAddress boolean DEFAULT false,
  UsePaylease boolean DEFAULT false,
  UseWordPrintDialog boolean DEFAULT false,
  UseiColligoIntegration boolean DEFAULT false,
  iColligoAlwaysGenerateNewMatters boolean DEFAULT false,
  APAutomation_EnableAPApproval boolean DEFAULT false,
  APAutomation_APApprovalDate integer,
  APAutomation_EnableManagerApproval boolean DEFAULT false,
  APAutomation_ManagerApprovalDate integer,
  APAutomation_EnablePostToGL boolean DEFAULT false,
  APAutomation_PostToGLDate integer,
  UseResaleDocs boolean,
  BeneficialOwner varchar,
  DisableAlerts boolean DEFAULT false,
  CalPortalHeader text,
  PreviewPartner boolean DEFAULT false,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  LastModified timestamp,
  IsDeleted boolean NOT NULL DEFAULT false
);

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
  IsDeleted boolean NOT NULL DEFAULT false,
  DivisionID integer DEFAULT 0,
  ShowInTreeview boolean DEFAULT true,
  ClientType integer DEFAULT 0,
  ManagerID integer DEFAULT 0,
  ParentID integer DEFAULT 0,
  ParentType integer DEFAULT 0,
  EIN varchar(20),
  StateTaxID varchar(30),
  Website varchar(255),
  APBasis integer DEFAULT 0,
  APGLAccountID integer DEFAULT 0,
  RetainedEarningsGLAccountID integer DEFAULT 0,
  ReserveRetainedEarningsGLAccountID integer DEFAULT 0,
  ClientClosingDay integer DEFAULT 0,
  StatementLayoutID integer DEFAULT 0,
  UseDefaultStatementSettings boolean DEFAULT true,
  CombineTAccts boolean DEFAULT false,
  GroupSubTotal boolean DEFAULT false,
  ZeroBalanceStatements boolean DEFAULT false,
  ACHStatements boolean DEFAULT false,
  ACHDescription varchar(100),
  StatementNote text,
  StatementFrequency integer DEFAULT 0,
  StatementDay integer DEFAULT 1,
  StatementLateDays integer DEFAULT 15,
  StatementLateFee numeric(19,4) DEFAULT 0,
  StatementLateFeePercentage numeric(19,4) DEFAULT 0,
  StatementLateFeeType integer DEFAULT 0,
  CostCenters boolean DEFAULT false,
  ForceBudgetedGL integer DEFAULT 0,
  UsePriorAccountNumbers boolean DEFAULT false,
  CollectionPolicy text,
  AppliedPaymentSortType integer DEFAULT 0,
  UseCaliberWeb boolean DEFAULT false,
  AccountNumberMinLength integer DEFAULT 0,
  AccountNumberSetting integer DEFAULT 0,
  AccountNumberUseDelimiter boolean DEFAULT false,
  AccountNumberUseSuffix boolean DEFAULT false,
  AccountNumbersRun boolean DEFAULT false,
  AllowAdHoc boolean DEFAULT false,
  AppealDays integer DEFAULT 0,
  BillingAddress1 varchar(100),
  BillingAddress2 varchar(100),
  BillingAddress3 varchar(100),
  BillingCity varchar(50),
  BillingState varchar(20),
  BillingZip varchar(20),
  BillingCountry varchar(50),
  BillingPhone varchar(30),
  BillingFax varchar(30),
  OfficialAddress1 varchar(100),
  OfficialAddress2 varchar(100),
  OfficialAddress3 varchar(100),
  OfficialCity varchar(50),
  OfficialState varchar(20),
  OfficialZip varchar(20),
  OfficialCounty varchar(50),
  OfficialCountry varchar(50),
  OfficialPhone varchar(30),
  OfficialFax varchar(30),
  SameAs integer DEFAULT 0,
  UseSpecifiedRemitAddress boolean DEFAULT false,
  ExtendAddressToUnits boolean DEFAULT false,
  CheckNameOption integer DEFAULT 0,
  CheckNameOther varchar(100),
  CheckSettingID integer DEFAULT 0,
  ComplianceCostCenterID integer DEFAULT 0,
  CompliancePostingCodeID integer DEFAULT 0,
  ComplianceTransactionAccountID integer DEFAULT 0,
  EnableCentralDisbursing boolean DEFAULT false,
  EnableGPS boolean DEFAULT false,
  FirstSignerID integer DEFAULT 0,
  FirstSignerType integer DEFAULT 0,
  SecondSignerID integer DEFAULT 0,
  SecondSignerType integer DEFAULT 0,
  MaxUnits integer DEFAULT 0,
  NSFFee numeric(19,4) DEFAULT 0,
  NPComplianceID integer DEFAULT 0,
  NPDelinquencyID integer DEFAULT 0,
  OverrideDefaultWOTemplate boolean DEFAULT false,
  OverrideTemplateID integer DEFAULT 0,
  ReopenViolation boolean DEFAULT false,
  ReopenViolationDays integer DEFAULT 0,
  ReopenViolationFrom integer DEFAULT 0,
  ResidentLabel varchar(50),
  RunAutoApplicationThroughToday boolean DEFAULT false,
  SendToResident boolean DEFAULT false,
  TAcctID integer DEFAULT 0,
  TrackInspectorRoutes boolean DEFAULT false,
  TrackUnitMaintenance boolean DEFAULT false,
  VRComplianceOpen boolean DEFAULT false,
  VRComplianceOpenDays integer DEFAULT 0,
  VRComplianceOption integer DEFAULT 0,
  VRMinimum numeric(19,4) DEFAULT 0,
  VRPaymentDaysLate integer DEFAULT 0,
  VRPaymentIsLate boolean DEFAULT false,
  VRPostingCodes varchar(255),
  VRStageID integer DEFAULT 0,
  VRTransAccounts varchar(255),
  WOPastDueDays integer DEFAULT 0,
  WorkingCapital numeric(19,4) DEFAULT 0,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  LastModified timestamp,
  ModifiedBy integer,
  Active varchar(100),
  APGLSetting varchar,
  SendLetterOnViolationClose boolean,
  OnViolationCloseTemplateId integer,
  SendStatementsAllPrimary boolean,
  IncludeQRCodeStatements boolean,
  DefaultGLAccountID integer,
  NPComplianceName varchar,
  NPDelinquencyName varchar,
  ClientTypeText varchar,
  SigCount integer,
  LastPaymentGLAccountID integer NOT NULL DEFAULT 0,
  LastPaymentCCID integer NOT NULL DEFAULT 0,
  CashAPGLPostSetting varchar(255),
  MapType integer NOT NULL DEFAULT 0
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
  IsDeleted boolean NOT NULL DEFAULT false,
  Address2 varchar(100),
  City varchar(50),
  State varchar(20),
  ZipCode varchar(20),
  Country varchar(50),
  ParcelNumber varchar(50),
  Block varchar(20),
  FilingNumber varchar(50),
  AnnexDate timestamp,
  BillableSQFT integer DEFAULT 0,
  BillingValue numeric(19,4) DEFAULT 0,
  DriveOrder integer DEFAULT 0,
  ExternalKey varchar(50),
  IsHOARental boolean DEFAULT false,
  ParkingSpaces varchar(50),
  PercentOther numeric(19,4) DEFAULT 0,
  PercentOwnership numeric(19,4) DEFAULT 0,
  RentalAmount numeric(19,4) DEFAULT 0,
  RentalIdentifier varchar(50),
  RentalMinimum numeric(19,4) DEFAULT 0,
  RequiredWorkingCapital numeric(19,4) DEFAULT 0,
  WorkingCapitalBalance numeric(19,4) DEFAULT 0,
  Vacant boolean DEFAULT false,
  VacancyChangeDate timestamp,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  PolyID integer,
  PolyData text,
  ViolationBitmask integer,
  MaintenanceBitmask integer
);

CREATE TABLE IF NOT EXISTS UnitAccounts (
  UnitAccountID serial PRIMARY KEY,
  ClientID integer NOT NULL REFERENCES Clients,
  UnitID integer REFERENCES Units,
  GroupID integer,
  AccountNumber varchar(30) NOT NULL,
  PriorAccountNumber varchar(30),
  AccountNumber2 varchar(30),
  IsDeleted boolean NOT NULL DEFAULT false,
  AccountType integer DEFAULT 0,
  StartDate timestamp,
  EndDate timestamp,
  IsCurrent boolean DEFAULT true,
  ExternalKey varchar(50),
  OfficialDeedNames varchar(255),
  AccountingHold boolean DEFAULT false,
  Hold boolean DEFAULT false,
  AlternateStatusID integer DEFAULT 0,
  ManualSetLogin boolean DEFAULT false,
  ManualLoginValue boolean DEFAULT false,
  NoWebLogin boolean DEFAULT false,
  SecurityCode varchar(50),
  iColligoAccountID integer DEFAULT 0,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  NextDuesAmount numeric(19,4),
  ViolationLetterHold boolean NOT NULL DEFAULT false,
  OnHold boolean DEFAULT false,
  RentalIdentifier varchar(50),
  WebAccessDisabled boolean DEFAULT false
);

CREATE TABLE IF NOT EXISTS Contacts (
  ContactID serial PRIMARY KEY,
  FirstName varchar(50),
  LastName varchar(50),
  IsDeleted boolean NOT NULL DEFAULT false,
  Title1 varchar(20),
  FirstName1 varchar(50),
  MiddleInitial1 varchar(5),
  LastName1 varchar(50),
  Suffix1 varchar(20),
  Title2 varchar(20),
  FirstName2 varchar(50),
  MiddleInitial2 varchar(5),
  LastName2 varchar(50),
  Suffix2 varchar(20),
  Entity varchar(100),
  DisplayName varchar(200),
  SameAsUnit boolean DEFAULT false,
  UnitNumber varchar(20),
  Address1 varchar(100),
  Address2 varchar(100),
  City varchar(50),
  State varchar(20),
  ZipCode varchar(20),
  Country varchar(50),
  dtStart timestamp,
  dtEnd timestamp,
  DOB1 timestamp,
  DOB2 timestamp,
  InCareOf varchar(100),
  Email1 varchar(255),
  Email2 varchar(255),
  LoginID1 integer,
  LoginID2 integer,
  ExternalKey varchar(50),
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  AllowLogIn boolean NOT NULL DEFAULT false,
  AllowLogIn2 boolean NOT NULL DEFAULT false,
  OK2Email boolean NOT NULL DEFAULT false,
  SendLetter boolean NOT NULL DEFAULT true,
  OptOut boolean NOT NULL DEFAULT false,
  PreferredLanguageId integer,
  DOB1Set boolean NOT NULL DEFAULT false,
  DOB2Set boolean NOT NULL DEFAULT false,
  Username1 varchar,
  Password1 varchar,
  Username2 varchar,
  Password2 varchar,
  Renter boolean,
  RentalStartDate timestamp,
  RentalEndDate timestamp,
  CompanyName varchar,
  UnitAccountID integer,
  UnitID integer,
  GroupID integer,
  ClientID integer,
  Email varchar(255)
);
-- The contact's two photos (Contact.cs UploadObject/DownloadObject "Photo1", "Photo2").
ALTER TABLE Contacts ADD COLUMN IF NOT EXISTS Photo1 bytea, ADD COLUMN IF NOT EXISTS Photo2 bytea;

CREATE TABLE IF NOT EXISTS LinkContactToUnitAccount (
  ContactID integer NOT NULL REFERENCES Contacts,
  UnitAccountID integer NOT NULL REFERENCES UnitAccounts,
  PRIMARY KEY (ContactID, UnitAccountID),
  UnitAccountContactID serial,
  IsPrimary boolean DEFAULT false,
  IsOwner boolean DEFAULT false,
  IsOccupant boolean DEFAULT false,
  IsRenter boolean DEFAULT false,
  IsPrimaryOccupant boolean DEFAULT false,
  Is3rdParty boolean DEFAULT false,
  IsDeleted boolean DEFAULT false,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  RentalStartDate timestamp,
  RentalEndDate timestamp,
  ACH boolean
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
  IsDeleted boolean,
  Inactive boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS KBItems (
  KBItemID serial PRIMARY KEY,
  KBCatID integer NOT NULL REFERENCES KBCategories,
  ItemName varchar(100) NOT NULL,
  KBItemType integer NOT NULL DEFAULT 0,
  RequiredAction text,
  IsDeleted boolean,
  Score integer,
  QuickPicker boolean,
  ViolationType integer,
  Inactive boolean,
  FineAmount numeric(19,4) DEFAULT 0,
  AutoAssessFreq integer DEFAULT 0,
  AutoAssessNum integer DEFAULT 0
);

CREATE TABLE IF NOT EXISTS CCRAssignments (
  CCRID integer NOT NULL,
  ClientID integer NOT NULL,
  KBItemID integer NOT NULL REFERENCES KBItems
);
-- The program's own mark of an active client, which it writes when it saves a new client (Client.Save).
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
-- IsBankLink: an account of the type stands for a bank account (AccountingRequest, the chart of accounts' new account).
ALTER TABLE AccountTypes ADD COLUMN IF NOT EXISTS IsBankLink boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS Banks (
  BankID serial PRIMARY KEY,
  Name varchar(100),
  ShortName varchar(50),
  Branch varchar(100),
  BranchIdentifier varchar(50),
  Office varchar(100),
  Contact varchar(100),
  Address1 varchar(100),
  Address2 varchar(100),
  City varchar(50),
  State varchar(20),
  Zip varchar(20),
  Country varchar(50),
  Phone varchar(30),
  Fax varchar(30),
  Mobile varchar(30),
  RoutingNumber varchar(20),
  DepositRoutingNumber varchar(20),
  AltDestinationRoutingNumber varchar(20),
  Fractional varchar(30),
  RemitAddress1 varchar(100),
  RemitAddress2 varchar(100),
  RemitCity varchar(50),
  RemitState varchar(20),
  RemitZip varchar(20),
  RemitCountry varchar(50),
  BankFormatID integer DEFAULT 0,
  ACHCompanyIDType integer DEFAULT 0,
  BulkSettingID integer DEFAULT 0,
  CouponSettingID integer DEFAULT 0,
  CustomFileID integer DEFAULT 0,
  IntegrationPartnerID integer DEFAULT 0,
  LockboxType integer DEFAULT 0,
  ManualLockboxTaskAgentJobID integer DEFAULT 0,
  TaskAgentCredentialId integer DEFAULT 0,
  ScanLineType integer DEFAULT 0,
  PPOutputType integer DEFAULT 0,
  MgmtCoID varchar(50),
  ELMENIAMgmtCoID varchar(50),
  ELMENIAMgmtCoAuthKey varchar(255),
  CABMOHUname varchar(100),
  CABMOHPword varchar(255),
  PPBIAPICode varchar(100),
  PPBIBEBCompanyID varchar(100),
  PPBIPWD varchar(255),
  NoPositivePay boolean DEFAULT false,
  RemoveTAcctExtension boolean DEFAULT false,
  UnbalancedACH boolean DEFAULT false,
  UseAdvancedIntegration integer DEFAULT 0,
  UseCheckaltIntegration boolean DEFAULT false,
  UseNachaWebHeader boolean DEFAULT false,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean DEFAULT false,
  in_IntegrationPartnerID integer,
  in_ManualLockboxTaskAgentJobID integer,
  in_TaskAgentCredentialID integer,
  ACHClientsActive text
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
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean DEFAULT false,
  IsDefault boolean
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
  InterestFlag boolean DEFAULT false,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean DEFAULT false,
  TAcctID integer,
  IsPrimaryPayment boolean DEFAULT false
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
  UnitNameSingular varchar(50),
  UnitNamePlural varchar(50),
  UnitUniqueField varchar(50),
  UnitUniqueName varchar(50),
  CostCenterID integer DEFAULT 0,
  ACHAccountID integer DEFAULT 0,
  PlatRaw text,
  caPlatRaw text,
  InActive boolean DEFAULT false,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean DEFAULT false,
  PlatImage bytea,
  PlatImageHeight integer NOT NULL DEFAULT 0,
  PlatImageWidth integer NOT NULL DEFAULT 0,
  CCRTitle varchar,
  CCRDocName varchar,
  ProcessID integer,
  ShowViolations boolean,
  ShowMaintenance boolean,
  ShareCFGroupID integer,
  EmailCustomSMTP boolean,
  EmailSMTPHost varchar,
  AllowAdHoc boolean,
  AdHocPlatOnly boolean,
  ManagerID integer,
  SendToResident boolean,
  EnableGPS boolean,
  TrackGPS boolean,
  GlobalAccess boolean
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
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean DEFAULT false,
  PartialCreditReversal boolean,
  QUAVENOLockboxType integer,
  CostCenterID integer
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
  PrimaryContactName varchar(100),
  PrimaryActivityType varchar(100),
  Address1 varchar(100),
  Address2 varchar(100),
  City varchar(50),
  State varchar(20),
  Zip varchar(20),
  Country varchar(50),
  County varchar(50),
  SameAsLocation boolean DEFAULT true,
  RemitAddress1 varchar(100),
  RemitAddress2 varchar(100),
  RemitCity varchar(50),
  RemitState varchar(20),
  RemitZip varchar(20),
  RemitCountry varchar(50),
  Phone varchar(30),
  Fax varchar(30),
  Mobile varchar(30),
  Email varchar(255),
  Website varchar(255),
  Facebook varchar(255),
  LinkedIn varchar(255),
  Twitter varchar(255),
  EIN varchar(20),
  FedTaxID varchar(100),
  SSN varchar(20),
  SSNum varchar(100),
  StateTaxID varchar(30),
  StateTaxIDNum varchar(100),
  Requires1099 boolean DEFAULT false,
  Type1099 integer DEFAULT 0,
  IsSoleProprietor boolean DEFAULT false,
  SoleProprietorName varchar(100),
  BusinessLicense varchar(50),
  ContractorLicense varchar(50),
  AcctTermsID integer DEFAULT 0,
  CreditLimit numeric(19,4) DEFAULT 0,
  PaymentTypesAccepted integer DEFAULT 0,
  PaymentTypesTerms varchar(100),
  CombinePayments boolean DEFAULT false,
  ACHActive boolean DEFAULT false,
  ACHBankName varchar(100),
  ACHRoutingNumber varchar(100),
  ACHAccountNumber varchar(100),
  VAcctNumber varchar(50),
  VAcctTypeID integer DEFAULT 0,
  InsuranceExempt boolean DEFAULT false,
  EDDRequired boolean DEFAULT false,
  EDDReported boolean DEFAULT false,
  DoNotAllow boolean DEFAULT false,
  MaintenanceCompany boolean DEFAULT false,
  CorporateAccountingPayee boolean DEFAULT false,
  RefType integer DEFAULT 0,
  RefID integer DEFAULT 0,
  LoginID integer DEFAULT 0,
  IsActive boolean DEFAULT true,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean DEFAULT false,
  VendorName varchar(100),
  TaxID varchar(20)
);

-- A payable of an association: PayeeType and PayeeID name the payee (a vendor: the vendor object type).
CREATE TABLE IF NOT EXISTS Invoices (
  InvoiceID serial PRIMARY KEY,
  ClientID integer,
  PayeeType integer DEFAULT 0,
  PayeeID integer DEFAULT 0,
  InvoiceNumber varchar(50),
  InvoiceDate timestamp,
  DueDate timestamp,
  PostingDate timestamp,
  Amount numeric(19,4) DEFAULT 0,
  APBasis integer DEFAULT 0,
  APGLAccountID integer DEFAULT 0,
  AcctTermID integer DEFAULT 0,
  PONumber varchar(50),
  VendorNotes text,
  CombinePayments boolean DEFAULT false,
  Received boolean DEFAULT false,
  ReceivedDate timestamp,
  Validated boolean DEFAULT false,
  ValidatedDate timestamp,
  MgrApproved boolean DEFAULT false,
  MgrApprovedDate timestamp,
  BoardApproved boolean DEFAULT false,
  BoardApprovedDate timestamp,
  APApproved boolean DEFAULT false,
  APApprovedDate timestamp,
  APPosted boolean DEFAULT false,
  ReadyToPay boolean DEFAULT false,
  ReadyToPayDate timestamp,
  OnHold boolean DEFAULT false,
  OnHoldDate timestamp,
  Rejected boolean DEFAULT false,
  RejectedBy integer DEFAULT 0,
  RejectedDate timestamp,
  RejectedReason text,
  PaymentGLAccountID integer DEFAULT 0,
  PaymentCCID integer DEFAULT 0,
  PaymentTypeID integer DEFAULT 0,
  PaymentAmount numeric(19,4) DEFAULT 0,
  PaymentCheckNumber varchar(30),
  PaymentDate timestamp,
  ManualCheckNumber varchar(30),
  ManualPaymentDate timestamp,
  Refund boolean DEFAULT false,
  Recurring boolean DEFAULT false,
  RecurringDescription varchar(255),
  RecInvCategoryID integer DEFAULT 0,
  UsePrevAmounts boolean DEFAULT false,
  SchFrequency integer DEFAULT 0,
  SchStartDate timestamp,
  SchEndType integer DEFAULT 0,
  SchEndDate timestamp,
  RentalRemit boolean DEFAULT false,
  GLTransactionID integer DEFAULT 0,
  Voided boolean DEFAULT false,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean DEFAULT false,
  VoidDate timestamp,
  VoidGLTransactionID integer NOT NULL DEFAULT 0,
  ChangeInvoiceID integer NOT NULL DEFAULT 0,
  RejectedByName varchar(100),
  ProcessID integer NOT NULL DEFAULT 0,
  RefNumber varchar(50)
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
  VendorCode varchar(30),
  VendorCodeID integer DEFAULT 0,
  VendorCredit boolean DEFAULT false,
  ManualVendorCredit boolean DEFAULT false,
  Adjustment numeric(19,4) DEFAULT 0,
  AmountApplied numeric(19,4) DEFAULT 0,
  Is1099Item boolean DEFAULT false,
  WorkOrderNumber varchar(50),
  RecNextAmount numeric(19,4) DEFAULT 0,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean DEFAULT false,
  GLTransactionID integer NOT NULL DEFAULT 0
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
  CWLayout boolean DEFAULT false,
  IsDeleted boolean NOT NULL DEFAULT false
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
  SendLetter boolean DEFAULT false,
  SendStatement boolean DEFAULT false,
  IncludeCoupon boolean DEFAULT false,
  CollateStatementsAndLetters boolean DEFAULT false,
  OverrideMailMatrix boolean DEFAULT false,
  SendToAllAddressess boolean DEFAULT false,
  StatementNote text,
  StatementBeginDate timestamp,
  StatementDueDate timestamp,
  StatementRunDate timestamp,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean DEFAULT false,
  UseLastZeroBalanceDate boolean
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
  FileType integer NOT NULL DEFAULT 0, FileBlob bytea
);

CREATE TABLE IF NOT EXISTS TempFiles (
  ID serial PRIMARY KEY,
  FileIdentifier varchar(255), Length integer NOT NULL DEFAULT 0, FilePieceIndex integer NOT NULL DEFAULT 0,
  StartPosition integer NOT NULL DEFAULT 0, FileBlob bytea, DateCreated timestamp DEFAULT LOCALTIMESTAMP
);

CREATE TABLE IF NOT EXISTS PositivePayFiles (
  ID serial PRIMARY KEY,
  BankID integer NOT NULL DEFAULT 0, RunDate timestamp, StartDate timestamp, FileName varchar(255), FileBlob bytea,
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
  Name varchar(100) NOT NULL,
  URL varchar(255),
  StatusURL varchar(255),
  OrderLink varchar(255),
  PossibleStatuses text,
  Active boolean NOT NULL DEFAULT true,
  SignUpLink varchar(255)
);

CREATE TABLE IF NOT EXISTS ThirdPartyPrinterJobTypes (
  JobTypeID serial PRIMARY KEY,
  JobType varchar(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS ThirdPartyPrinterAssignments (
  AssignmentID serial PRIMARY KEY,
  PrinterID integer NOT NULL,
  PrintJobType integer NOT NULL DEFAULT 0,
  AllowUserEdit boolean NOT NULL DEFAULT false,
  Batch boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ThirdPartyPrintOrders (
  OrderID serial PRIMARY KEY,
  PrinterID integer NOT NULL DEFAULT 0,
  ClientID integer NOT NULL DEFAULT 0,
  JobTypeID integer NOT NULL DEFAULT 0,
  Status varchar(255),
  OrderBLOB bytea,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  PageCount integer NOT NULL DEFAULT 0,
  Mailings integer NOT NULL DEFAULT 0,
  OrderNumber varchar(100),
  OrderAccepted boolean NOT NULL DEFAULT false,
  OrderDate timestamp,
  Cost numeric(19,4) NOT NULL DEFAULT 0,
  EmployeeID integer NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS Client_Reports (
  ClientID integer NOT NULL,
  UserID integer NOT NULL,
  ReportID integer NOT NULL DEFAULT 0,
  ID serial,
  Disabled boolean NOT NULL DEFAULT false,
  DisplayOrder integer NOT NULL DEFAULT 0,
  IsDeleted boolean NOT NULL DEFAULT false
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

-- Tables of the group 'associations' (../shared/procs.groups): custom field values, fact sheet
-- preferences, field codes, unit billing parameters, mailing matrix items, contact groups,
-- rental applicants, ACH definitions and plans, escrow document log. Written from the columns the
-- program's SQL and the objects that load and save them read and write. Loaded by db/setup.sh after
-- db/schema.sql.

-- Six tables first stood here in another form (other keys and columns); a database that holds
-- that form gets them anew.
DO $$
BEGIN
  IF EXISTS (SELECT 1 FROM information_schema.columns WHERE table_schema = current_schema() AND table_name = 'applicantstatuses' AND column_name = 'status') THEN
    DROP TABLE ApplicantStatuses CASCADE;
  END IF;
  IF EXISTS (SELECT 1 FROM information_schema.tables WHERE table_schema = current_schema() AND table_name = 'applicants')
     AND NOT EXISTS (SELECT 1 FROM information_schema.columns WHERE table_schema = current_schema() AND table_name = 'applicants' AND column_name = 'yardfront') THEN
    DROP TABLE Applicants CASCADE;
  END IF;
  IF EXISTS (SELECT 1 FROM information_schema.columns WHERE table_schema = current_schema() AND table_name = 'contactgroups' AND column_name = 'contactgroupid') THEN
    DROP TABLE ContactGroups CASCADE;
  END IF;
  IF EXISTS (SELECT 1 FROM information_schema.columns WHERE table_schema = current_schema() AND table_name = 'linkcontacttocontactgroup' AND column_name = 'contacttype') THEN
    DROP TABLE LinkContactToContactGroup CASCADE;
  END IF;
  IF EXISTS (SELECT 1 FROM information_schema.columns WHERE table_schema = current_schema() AND table_name = 'achdefinitions' AND column_name = 'achdefid') THEN
    DROP TABLE ACHDefinitions CASCADE;
  END IF;
  IF EXISTS (SELECT 1 FROM information_schema.columns WHERE table_schema = current_schema() AND table_name = 'achpaymentplans' AND column_name = 'paymentplanid') THEN
    DROP TABLE ACHPaymentPlans CASCADE;
  END IF;
  IF EXISTS (SELECT 1 FROM information_schema.columns WHERE table_schema = current_schema() AND table_name = 'linktaccttopaymentplan' AND column_name = 'achpaymentplanid') THEN
    DROP TABLE LinkTAcctToPaymentPlan, LinkPostingCodeToPaymentPlan CASCADE;
  END IF;
END $$;

-- A custom field's value on a record (RefType an ObjectTypes value: 1 client, 3 unit, 13 unit
-- account, 24 contact; CFID the CFTypes row).
CREATE TABLE IF NOT EXISTS CFData (
  ID serial PRIMARY KEY,
  RefID integer NOT NULL DEFAULT 0,
  RefType integer NOT NULL DEFAULT 0,
  CFID integer NOT NULL DEFAULT 0,
  CFValue text,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Which fact sheet items an association / an employee shows (frmFactSheet).
CREATE TABLE IF NOT EXISTS FactSheetItemClientPreferences (
  ID serial PRIMARY KEY,
  FactSheetItemID integer NOT NULL,
  ClientID integer NOT NULL,
  Show boolean, ShowOnFactSheet boolean, ShowOnDashboard boolean, PrintOnFactSheet boolean
);
CREATE TABLE IF NOT EXISTS FactSheetItemUserPreferences (
  ID serial PRIMARY KEY,
  FactSheetItemID integer NOT NULL,
  EmployeeID integer NOT NULL,
  Show boolean, FactSheet boolean, Dashboard boolean, Print boolean
);

-- Template field codes (frmCustomFieldCodes, frmCustomFieldCodeEntry, CustomFieldCode).
CREATE TABLE IF NOT EXISTS CustomFieldCodes (
  FieldCodeID serial PRIMARY KEY,
  Code varchar(50) NOT NULL,
  Label varchar(100),
  Description text,
  DefaultValue text,
  FieldCodeType integer NOT NULL DEFAULT 0,
  LinkType integer NOT NULL DEFAULT 0,
  LinkID integer NOT NULL DEFAULT 0,
  Editable boolean NOT NULL DEFAULT true,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Billing parameters (e.g. 'Ownership' percent) and their values per home.
CREATE TABLE IF NOT EXISTS UnitBillingParameters (
  ParameterID serial PRIMARY KEY,
  Parameter varchar(100) NOT NULL,
  IsPercent boolean NOT NULL DEFAULT false,
  IsDeleted boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS UnitBillingParameterDetails (
  ID serial PRIMARY KEY,
  ParameterID integer NOT NULL,
  UnitID integer NOT NULL,
  ParameterValue numeric(28,12) NOT NULL DEFAULT 0
);

-- The kinds of correspondence (statements, compliance and delinquency letters ...) a contact,
-- board member or vendor (UserType 0, 1, 2) gets by mail or email; the bit masks hold which of
-- mail (1) and email (2) may be chosen and which are on by default.
CREATE TABLE IF NOT EXISTS MailingMatrixItems (
  MailingMatrixID serial PRIMARY KEY,
  Correspondence varchar(100) NOT NULL,
  UserType integer NOT NULL DEFAULT 0,
  Fixed boolean NOT NULL DEFAULT false,
  ClientID integer NOT NULL DEFAULT 0,
  EnabledBitMask integer NOT NULL DEFAULT 3,
  DefaultBitMask integer NOT NULL DEFAULT 1,
  DisplayOrder integer NOT NULL DEFAULT 0,
  MakeMailMandatory integer NOT NULL DEFAULT 0,
  TemplateID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- An association's contact groups (board, committees) and their members.
CREATE TABLE IF NOT EXISTS ContactGroups (
  GroupID serial PRIMARY KEY,
  ClientID integer NOT NULL,
  GroupName varchar(200) NOT NULL,
  ArcCommittee boolean NOT NULL DEFAULT false,
  IncludeInBeneficialOwnerFilings boolean NOT NULL DEFAULT false,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);
-- ContactID: the board member (ClientContacts).
CREATE TABLE IF NOT EXISTS LinkContactToContactGroup (
  ID serial PRIMARY KEY,
  ContactGroupID integer NOT NULL,
  ContactID integer NOT NULL,
  Title varchar(100),
  StartDate timestamp,
  EndDate timestamp,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false,
  ContactType integer
);
-- The portal features, documents and communications a contact group's members may see.
CREATE TABLE IF NOT EXISTS ClientContactGroupFeatureLinks (ID serial PRIMARY KEY, ContactGroupID integer NOT NULL, FeatureID integer NOT NULL);
CREATE TABLE IF NOT EXISTS ClientContactGroupDocLinks (ID serial PRIMARY KEY, ContactGroupID integer NOT NULL, DocID integer NOT NULL);
CREATE TABLE IF NOT EXISTS ClientContactGroupCommLinks (ID serial PRIMARY KEY, ContactGroupID integer NOT NULL, CommID integer NOT NULL);

-- Rental applicants, the statuses of an application, and the links of an applicant to a home.
CREATE TABLE IF NOT EXISTS ApplicantStatuses (
  ID serial PRIMARY KEY,
  StatusText varchar(100) NOT NULL,
  IsDefault boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS Applicants (
  ApplicantID serial PRIMARY KEY,
  ClientID integer NOT NULL DEFAULT 0,
  GroupID integer NOT NULL DEFAULT 0,
  UnitID integer NOT NULL DEFAULT 0,
  StatusID integer NOT NULL DEFAULT 0,
  Address1 varchar(255),
  Address2 varchar(255),
  AddressOnLicense varchar(255),
  Animals boolean NOT NULL DEFAULT false,
  BankCity varchar(255),
  BankName varchar(255),
  BankState varchar(255),
  BankZipCode varchar(255),
  Bankruptcy boolean NOT NULL DEFAULT false,
  CellPhone1 varchar(255),
  CellPhone2 varchar(255),
  City varchar(255),
  Country varchar(255),
  CurrentAddressMoveInDate timestamp,
  CurrentApartmentName varchar(255),
  CurrentEmployer1 varchar(255),
  CurrentEmployer1Address1 varchar(255),
  CurrentEmployer1Address2 varchar(255),
  CurrentEmployer1City varchar(255),
  CurrentEmployer1Country varchar(255),
  CurrentEmployer1MonthlyIncome numeric(19,4),
  CurrentEmployer1Phone varchar(255),
  CurrentEmployer1Position varchar(255),
  CurrentEmployer1StartDate timestamp,
  CurrentEmployer1State varchar(255),
  CurrentEmployer1SupervisorName varchar(255),
  CurrentEmployer1SupervisorPhone varchar(255),
  CurrentEmployer1ZipCode varchar(255),
  CurrentEmployer2 varchar(255),
  CurrentEmployer2Address1 varchar(255),
  CurrentEmployer2Address2 varchar(255),
  CurrentEmployer2City varchar(255),
  CurrentEmployer2Country varchar(255),
  CurrentEmployer2MonthlyIncome numeric(19,4),
  CurrentEmployer2Phone varchar(255),
  CurrentEmployer2Position varchar(255),
  CurrentEmployer2StartDate timestamp,
  CurrentEmployer2State varchar(255),
  CurrentEmployer2SupervisorName varchar(255),
  CurrentEmployer2SupervisorPhone varchar(255),
  CurrentEmployer2ZipCode varchar(255),
  CurrentOwnerManagerName varchar(255),
  CurrentOwnerManagerPhone varchar(255),
  CurrentReasonForLeaving varchar(255),
  CurrentRent numeric(19,4),
  DOB1 timestamp,
  DOB1Set boolean NOT NULL DEFAULT false,
  DOB2 timestamp,
  DOB2Set boolean NOT NULL DEFAULT false,
  DisplayName varchar(255),
  EarlyTermination boolean NOT NULL DEFAULT false,
  Email1 varchar(255),
  Email2 varchar(255),
  Entity varchar(255),
  Evicted boolean NOT NULL DEFAULT false,
  EyeColor1 varchar(255),
  EyeColor2 varchar(255),
  FelonyConviction boolean NOT NULL DEFAULT false,
  FelonyInfo varchar(255),
  FelonyPending boolean NOT NULL DEFAULT false,
  FirstName1 varchar(255),
  FirstName2 varchar(255),
  FormerLastNames1 varchar(255),
  FormerLastNames2 varchar(255),
  Hair1 varchar(255),
  Hair2 varchar(255),
  Height1 varchar(255),
  Height2 varchar(255),
  HomePhone varchar(255),
  IDNumber1 varchar(255),
  IDNumber2 varchar(255),
  IDSource1 varchar(255),
  IDSource2 varchar(255),
  LastName1 varchar(255),
  LastName2 varchar(255),
  LocatorAgentCompanyName varchar(255),
  LocatorAgentName varchar(255),
  MajorCreditCards varchar(255),
  MaritalStatus integer,
  MiddleInitial1 varchar(255),
  MiddleInitial2 varchar(255),
  OtherIncome varchar(255),
  OtherReferredBy varchar(255),
  PastCreditProblems varchar(255),
  PriorAddress1 varchar(255),
  PriorAddress2 varchar(255),
  PriorAddressMoveInDate timestamp,
  PriorAddressMoveOutDate timestamp,
  PriorApartmentName varchar(255),
  PriorCity varchar(255),
  PriorCountry varchar(255),
  PriorEmployer varchar(255),
  PriorEmployerAddress1 varchar(255),
  PriorEmployerAddress2 varchar(255),
  PriorEmployerCity varchar(255),
  PriorEmployerCountry varchar(255),
  PriorEmployerEndDate timestamp,
  PriorEmployerMonthlyIncome numeric(19,4),
  PriorEmployerPhone varchar(255),
  PriorEmployerPosition varchar(255),
  PriorEmployerStartDate timestamp,
  PriorEmployerState varchar(255),
  PriorEmployerSupervisorName varchar(255),
  PriorEmployerSupervisorPhone varchar(255),
  PriorEmployerZipCode varchar(255),
  PriorOwnerManagerName varchar(255),
  PriorOwnerManagerPhone varchar(255),
  PriorReasonForLeaving varchar(255),
  PriorRent numeric(19,4),
  PriorState varchar(255),
  PriorUnitNumber varchar(255),
  PriorZipCode varchar(255),
  Referred boolean NOT NULL DEFAULT false,
  SSN1 varchar(255),
  SSN2 varchar(255),
  SelfReferred boolean NOT NULL DEFAULT false,
  Sex1 integer,
  Sex2 integer,
  Smoker boolean NOT NULL DEFAULT false,
  State varchar(255),
  SuedForDamage boolean NOT NULL DEFAULT false,
  SuedForRent boolean NOT NULL DEFAULT false,
  Suffix1 varchar(255),
  Suffix2 varchar(255),
  Title1 varchar(255),
  Title2 varchar(255),
  USCitizen1 boolean NOT NULL DEFAULT false,
  USCitizen2 boolean NOT NULL DEFAULT false,
  UnitNumber varchar(255),
  Weight1 integer,
  Weight2 integer,
  WorkPhone varchar(255),
  ZipCode varchar(255),
  Apartment boolean NOT NULL DEFAULT false,
  Bathrooms1 boolean NOT NULL DEFAULT false,
  Bathrooms1andHalf boolean NOT NULL DEFAULT false,
  Bathrooms2 boolean NOT NULL DEFAULT false,
  Bathrooms3 boolean NOT NULL DEFAULT false,
  Bedrooms1 boolean NOT NULL DEFAULT false,
  Bedrooms2 boolean NOT NULL DEFAULT false,
  Bedrooms3 boolean NOT NULL DEFAULT false,
  Bedrooms4 boolean NOT NULL DEFAULT false,
  Condo boolean NOT NULL DEFAULT false,
  Duplex boolean NOT NULL DEFAULT false,
  EmergencyContactAddress varchar(255),
  EmergencyContactCellPhone varchar(255),
  EmergencyContactCity varchar(255),
  EmergencyContactHomePhone varchar(255),
  EmergencyContactName varchar(255),
  EmergencyContactRelationship varchar(255),
  EmergencyContactState varchar(255),
  EmergencyContactWorkPhone varchar(255),
  EmergencyContactZipCode varchar(255),
  EntryAffidavitChild boolean NOT NULL DEFAULT false,
  EntryAffidavitParent boolean NOT NULL DEFAULT false,
  EntryAffidavitPerson boolean NOT NULL DEFAULT false,
  EntryAffidavitSpouse boolean NOT NULL DEFAULT false,
  Gym boolean NOT NULL DEFAULT false,
  Parking1 boolean NOT NULL DEFAULT false,
  Parking2 boolean NOT NULL DEFAULT false,
  Parking3 boolean NOT NULL DEFAULT false,
  ParkingTypeCarport boolean NOT NULL DEFAULT false,
  ParkingTypeGarage boolean NOT NULL DEFAULT false,
  PoolCommunity boolean NOT NULL DEFAULT false,
  PoolPrivate boolean NOT NULL DEFAULT false,
  SelfReferredSourceInfo varchar(255),
  SelfReferredSourceType integer,
  SingleFamily boolean NOT NULL DEFAULT false,
  SpaCommunity boolean NOT NULL DEFAULT false,
  SpaPrivate boolean NOT NULL DEFAULT false,
  Studio boolean NOT NULL DEFAULT false,
  Townhome boolean NOT NULL DEFAULT false,
  Transient boolean NOT NULL DEFAULT false,
  YardBack boolean NOT NULL DEFAULT false,
  YardFenced boolean NOT NULL DEFAULT false,
  YardFront boolean NOT NULL DEFAULT false,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false,
  AnimalInfo text
);
CREATE TABLE IF NOT EXISTS ApplicantLinks (
  ApplicantLinkID serial PRIMARY KEY,
  ApplicantID integer NOT NULL,
  ClientID integer NOT NULL DEFAULT 0, GroupID integer NOT NULL DEFAULT 0, UnitID integer NOT NULL DEFAULT 0,
  StatusID integer NOT NULL DEFAULT 0,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- ACH drafts of a homeowner account (the owner's bank account) and the plans drafted on them
-- (PaymentPlanType 0 recurring, 1 one time; a manual amount or the account's charges).
CREATE TABLE IF NOT EXISTS ACHDefinitions (
  ACHDefinitionID serial PRIMARY KEY,
  UnitAccountID integer NOT NULL,
  Name varchar(100),
  ContactID integer NOT NULL DEFAULT 0,
  AccountType integer NOT NULL DEFAULT 0,
  RoutingNumber varchar(50), AccountNumber varchar(50), BankName varchar(100),
  IsApiUser boolean NOT NULL DEFAULT false, UserName varchar(100),
  IsActive boolean NOT NULL DEFAULT true,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);
-- ACHDefinition.Save stores the routing number encrypted (@RoutingNumber, 50 long).
ALTER TABLE ACHDefinitions ALTER COLUMN RoutingNumber TYPE varchar(50);
CREATE TABLE IF NOT EXISTS ACHPaymentPlans (
  ACHPaymentPlanID serial PRIMARY KEY,
  UnitAccountID integer NOT NULL,
  ACHDefinitionID integer NOT NULL DEFAULT 0,
  Name varchar(100),
  IsManual boolean NOT NULL DEFAULT false,
  ManualAmount numeric(19,4) NOT NULL DEFAULT 0,
  Distribution integer NOT NULL DEFAULT 0,
  PaymentPlanType integer NOT NULL DEFAULT 0,
  PostingCodeID integer NOT NULL DEFAULT 0,
  TAcctID integer NOT NULL DEFAULT 0,
  StartDate timestamp,
  EndDate timestamp,
  IsActive boolean NOT NULL DEFAULT true,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false,
  OneTimeStatus integer NOT NULL DEFAULT 0
);

-- The escrow / resale documents produced for an owner account (frmOwnerAccounts).
CREATE TABLE IF NOT EXISTS EscrowDocsTransactions (
  ID serial PRIMARY KEY,
  PDocID integer NOT NULL DEFAULT 0,
  UnitAccountID integer NOT NULL,
  AccountNumber varchar(30), UnitAddress varchar(255), Preparer varchar(100),
  TemplateID integer NOT NULL DEFAULT 0, DeliveryMethod varchar(50), Email varchar(255),
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP
);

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
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false,
  ID serial,
  ClientID integer,
  EndDate timestamp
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

-- Tables of the group 'objects' (db/procedures/objects.sql): what the objects of 084_CommonObjects
-- and the models save and load.

-- Board members and other contacts of an association (ClientContactXXX).
CREATE TABLE IF NOT EXISTS ClientContacts (
  ClientContactID serial PRIMARY KEY,
  ClientID integer,
  RefType integer,
  RefID integer,
  Name varchar,
  NameOption integer,
  Company varchar,
  UnitNumber varchar,
  Address1 varchar,
  Address2 varchar,
  City varchar,
  State varchar,
  ZipCode varchar,
  Country varchar,
  AllowAccessWeb boolean,
  AllowAccessDesktop boolean,
  AllowAccessMobile boolean,
  CredentialsType integer,
  UserName varchar,
  Password varchar,
  SendLetters boolean,
  AuthorizedSigner boolean,
  InvoiceApprover boolean,
  LoginID integer,
  Sync boolean,
  DefaultSigner boolean,
  Signature bytea,
  Photo bytea,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Employees assigned to an object (RefType an ObjectTypes value, RefID its key) as manager,
-- assistant, AR contact... (AssignmentType 0-6).
CREATE TABLE IF NOT EXISTS EmployeeAssignments (
  AssignmentID serial PRIMARY KEY,
  AssignmentType integer NOT NULL DEFAULT 0,
  RefType integer NOT NULL,
  RefID integer NOT NULL,
  EmployeeID integer NOT NULL,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The rows the other objects of 084_CommonObjects save (each table has the columns its Save sends, keyed as its Load reads it).
CREATE TABLE IF NOT EXISTS Addresses (
  AddressID serial PRIMARY KEY,
  RefType integer,
  RefID integer,
  UnitNumber varchar,
  Address1 varchar,
  Address2 varchar,
  City varchar,
  State varchar,
  ZipCode varchar,
  Country varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS AlternateStatuses (
  AlternateStatusID serial PRIMARY KEY,
  AlternateStatus varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS AttributeCategories (
  CategoryID serial PRIMARY KEY,
  ObjectType integer,
  ParentID integer,
  CategoryName varchar,
  DisplayOrder integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS AttributeData (
  ID serial PRIMARY KEY,
  AttributeID integer,
  ObjectType integer,
  RefID integer,
  AttributeData text,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS Attributes (
  AttributeID serial PRIMARY KEY,
  CategoryID integer,
  Attribute varchar,
  DataType varchar,
  DisplayOrder integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS BankStatements (
  ID serial PRIMARY KEY,
  BankAccountNumber varchar,
  AccountID integer,
  ClientID integer,
  StatementDate timestamp,
  StatementBLOB bytea,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS BudgetLines (
  BudgetLineID serial PRIMARY KEY,
  BudgetID integer,
  AccountID integer,
  CostCenterID integer,
  Note text,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS Budgets (
  BudgetID serial PRIMARY KEY,
  Year integer,
  ClientID integer,
  Name varchar,
  Note text,
  Approved boolean,
  Locked boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS BulkSettings (
  BulkSettingID serial PRIMARY KEY,
  GroupName varchar,
  SettingName varchar,
  SettingValue varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS CDInvoiceItems (
  ID serial PRIMARY KEY,
  CDInvoiceID integer,
  ClientID integer,
  Amount numeric(19,4),
  RefNumber varchar,
  InvoiceNumber varchar,
  PaymentID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS CDInvoices (
  ID serial PRIMARY KEY,
  PayeeID integer,
  PayeeType integer,
  GLTransactionID integer,
  PaymentGLAccountID integer,
  Amount numeric(19,4),
  TransferDate timestamp,
  Paid boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ClientCustomFieldData (
  ID serial PRIMARY KEY,
  RefID integer,
  RefType integer,
  CFID integer,
  CFValue text,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ClientHeaderLogos (
  LogoID serial PRIMARY KEY,
  ClientID integer,
  RefType integer,
  Filename varchar,
  ShowOnReports boolean,
  ShowOnStatements boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ClientWebSettings (
  CWSettingID serial PRIMARY KEY,
  ClientID integer,
  UserType integer,
  AllowUpdateAcctInfo boolean,
  DoNotAllowMailingAddr boolean,
  Alerts boolean,
  Accounting boolean,
  ACH boolean,
  Compliance boolean,
  Maintenance boolean,
  Architectural boolean,
  Invoices boolean,
  Documents boolean,
  Communications boolean,
  AllowMMEdit boolean,
  NoFixedMMItems boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS CommonAreas (
  CommonAreaID serial PRIMARY KEY,
  ClientID integer,
  GroupID integer,
  Name varchar,
  Description text,
  HideFromOwners boolean,
  HideFromClientContacts boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ContactAlternateAddresses (
  AddressID serial PRIMARY KEY,
  ContactID integer,
  UnitNumber varchar,
  Address1 varchar,
  Address2 varchar,
  City varchar,
  State varchar,
  ZipCode varchar,
  Country varchar,
  IsDefault boolean,
  SameAsUnit boolean,
  MonthDayStart varchar,
  MonthDayEnd varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS CouponSettings (
  CouponSettingID serial PRIMARY KEY,
  Name varchar,
  IsDefault boolean,
  Dimensions integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS DelinquencyFeeTypes (FeeTypeID serial PRIMARY KEY, FeeTypeName varchar, IsDeleted boolean NOT NULL DEFAULT false);

CREATE TABLE IF NOT EXISTS DelinquencyOverrides (
  OverrideID serial PRIMARY KEY,
  StageID integer,
  ClientID integer,
  ProcessID integer,
  Excluded boolean,
  SendLetter boolean,
  SendLetterOptional boolean,
  SendStatement boolean,
  SendStatementOptional boolean,
  StatementHold boolean,
  StatementNote text,
  IncludeCoupon boolean,
  OverrideMailMatrix boolean,
  TemplateID integer,
  AssessFine boolean,
  FollowUpDays integer,
  DisplayOrder integer,
  DoNotAcceptPayment boolean,
  DoNotAllowWebLogin boolean,
  ShowOnReports boolean,
  ManualStage boolean,
  ResaleStatusID integer,
  AutoClose integer,
  SendToAllAddressess boolean,
  CollateStatementsAndLetters boolean,
  CalculationType integer,
  AdvanceIf boolean,
  AdvanceMinimumAmount numeric(19,4),
  RepeatIf boolean,
  RepeatMinimumAmount numeric(19,4),
  NoActionIf boolean,
  NoActionMinimumAmount numeric(19,4),
  SendToiColligo boolean,
  iColligoFirmID integer,
  DoNotSendViolation boolean,
  MailingType integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS DelinquencyProcessOverrides (
  ID serial PRIMARY KEY,
  ClientID integer,
  DelinquencyProcessID integer,
  DaysToStartProcess integer,
  MinimumBalance numeric(19,4),
  MaximumBalance numeric(19,4),
  FeeCostCenterOption integer,
  FeeCostCenterID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS DelinquencyProcesses (
  ProcessID serial PRIMARY KEY,
  ProcessName varchar,
  ProcessType integer,
  DaysToStartProcess integer,
  MinimumBalance numeric(19,4),
  MaximumBalance numeric(19,4),
  GroupTransactions boolean,
  SingleStepProcess boolean,
  CombineFees boolean,
  IsDeleted boolean NOT NULL DEFAULT false,
  ClientID integer,
  ProcessOrder integer NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS DepositSlipSettings (
  ID serial PRIMARY KEY,
  Name varchar,
  IsDefault boolean,
  MICRAmount boolean,
  IsDeleted boolean NOT NULL DEFAULT false,
  DepositSlipSettingID serial
);

CREATE TABLE IF NOT EXISTS DirectoryOptOuts (
  ID serial PRIMARY KEY,
  RefType integer,
  RefID integer,
  ContactGroupID integer,
  ColumnName varchar,
  OptOutType integer,
  OptOutEntirely boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS EmailReports (
  ReportID serial PRIMARY KEY,
  ReportType integer,
  HasSuccess boolean,
  HasFailure boolean,
  HTML text,
  JsonSuccessful text,
  JsonFailure text,
  AlertID integer,
  Subject text,
  CampaignID text,
  CampaignIdInHeader boolean,
  IsDeleted boolean NOT NULL DEFAULT false,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP
);

CREATE TABLE IF NOT EXISTS EmergencyContacts (
  ECID serial PRIMARY KEY,
  UnitAccountID integer,
  Name varchar,
  PrimaryPhone varchar,
  SecondaryPhone varchar,
  Email varchar,
  Relationship varchar,
  DisplayOrder integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS FamilyMembers (
  FamilyMemberID serial PRIMARY KEY,
  ContactID integer,
  Name varchar,
  DOB timestamp,
  DOBSet boolean,
  Notes text,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS FieldCodes (
  FieldCodeID serial PRIMARY KEY,
  FieldCodeType integer,
  Code varchar,
  Label varchar,
  Description text,
  DefaultValue text,
  LinkType integer,
  LinkID integer,
  Editable boolean,
  IsDeleted boolean NOT NULL DEFAULT false,
  ID serial,
  Violation boolean NOT NULL DEFAULT false,
  WorkOrder boolean NOT NULL DEFAULT false,
  Statement boolean NOT NULL DEFAULT false,
  Delinquency boolean NOT NULL DEFAULT false,
  Miscellaneous boolean NOT NULL DEFAULT false,
  Architectural boolean NOT NULL DEFAULT false,
  MaintenanceCompany boolean NOT NULL DEFAULT false,
  EscrowDocs boolean NOT NULL DEFAULT false,
  ReportCoverSheet boolean NOT NULL DEFAULT false,
  Email boolean NOT NULL DEFAULT false,
  IsImage boolean NOT NULL DEFAULT false,
  DemoData text,
  DemoImage bytea,
  ImageBLOB bytea,
  Source varchar,
  SourceCC varchar,
  SourceVendor varchar,
  ColumnName varchar
);

CREATE TABLE IF NOT EXISTS Fines (
  FineID serial PRIMARY KEY,
  ViolationID integer,
  Amount numeric(19,4),
  FineDate timestamp,
  Author varchar,
  ARTransID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS GLDeposits (
  GLDepositID serial PRIMARY KEY,
  ClientID integer,
  BatchID integer,
  GLTransactionID integer,
  DebitGLAccountID integer,
  CreditGLAccountID integer,
  Description text,
  RefNumber varchar,
  PostingDate timestamp,
  CostCenterID integer,
  Amount numeric(19,4),
  AddToDepositSlip boolean,
  Reversed boolean,
  ReversalID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS Hearings (
  HearingID serial PRIMARY KEY,
  ClientID integer,
  ViolationID integer,
  HearingDate timestamp,
  Location text,
  Notes text,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS Inspections (
  InspectionID serial PRIMARY KEY,
  InspectionDate timestamp,
  GroupID integer,
  InspectedBy integer,
  Notes text,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS KBItemProcessOverrides (
  ID serial PRIMARY KEY,
  ClientID integer,
  KBItemID integer,
  StageID integer,
  ActionType integer,
  Action varchar,
  InsertWhere integer,
  TemplateID integer,
  FollowUpDays integer,
  FineAmount varchar,
  AssessFine boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS MaintenanceCategories (
  CategoryID serial PRIMARY KEY,
  Category varchar,
  LineItemCode varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS MaintenanceProblems (
  ProblemID serial PRIMARY KEY,
  WorkOrderNumber varchar,
  ClientID integer,
  GroupID integer,
  RefType integer,
  RefID integer,
  KBCatID integer,
  KBItemID integer,
  InspectorID integer,
  ProblemDate timestamp,
  Print boolean,
  LocX integer,
  LocY integer,
  Latitude varchar,
  Longitude varchar,
  Description text,
  Source integer,
  Status integer,
  VendorID integer,
  DeadlineDate timestamp,
  PrintTemplateID integer,
  PrintTemplateName varchar,
  Estimate numeric(19,4),
  FixedCost boolean,
  HomeownerBillable boolean,
  PrintInvoiceOnly boolean,
  JobLocation varchar,
  AssignedTo integer,
  Recurring boolean,
  RecInvCategoryID integer,
  SchFrequency integer,
  SchStartDate timestamp,
  SchEndType integer,
  SchEndDate timestamp,
  RequestedBy integer,
  ProblemStatusID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS Materials (
  MaterialID serial PRIMARY KEY,
  PartNumber varchar,
  Description text,
  Type integer,
  UnitPrice numeric(19,4),
  Note text,
  Taxable boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS MultiUnitOwners (
  MUOID serial PRIMARY KEY,
  ClientID integer,
  Name varchar,
  Description text,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS Notes (
  NoteID serial PRIMARY KEY,
  RefType integer,
  RefID integer,
  Type integer,
  Note text,
  NoteDate timestamp,
  InternalViewOnly boolean,
  BoardMembersOK boolean,
  AlertID integer,
  TaskID integer,
  CategoryID integer,
  AuthorID integer,
  ModifiedByName varchar,
  Recurring boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS NotificationProcesses (
  ProcessID serial PRIMARY KEY,
  ProcessName varchar,
  ProcessType integer,
  IsDefaultProcess boolean,
  IsDeleted boolean NOT NULL DEFAULT false,
  TAcctID integer,
  ClientID integer
);

CREATE TABLE IF NOT EXISTS NotificationStages (
  StageID serial PRIMARY KEY,
  ProcessID integer,
  SendLetter boolean,
  TemplateID integer,
  AssessFine boolean,
  FineAmount varchar,
  FollowUpDays integer,
  SendOnClose boolean,
  DisplayOrder integer,
  AllowUserOverride boolean,
  AutoAssessFine boolean,
  AutoAssessNum integer,
  AutoAssessFreq integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS PassBadgeKeys (
  PBKID serial PRIMARY KEY,
  UnitAccountID integer,
  Type integer,
  IssuedDate timestamp,
  Expires timestamp,
  IssuedTo varchar,
  SerialNumber varchar,
  Note text,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS PicRecs (
  PicRecID serial PRIMARY KEY,
  PicRecType integer,
  RefID integer,
  RefType integer,
  Filename varchar,
  Caption text,
  DisplayOrder integer,
  Version timestamp,
  Author varchar,
  IsDeleted boolean NOT NULL DEFAULT false,
  Description text,
  PicRecBLOB bytea
);

CREATE TABLE IF NOT EXISTS RentalMgmtFees (
  RentalFeeID serial PRIMARY KEY,
  FeeType integer,
  Amount numeric(19,4),
  MinimumAmount numeric(19,4),
  UnitID integer,
  SystemRentalFeeTypeID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ScheduleItemParams (
  ID serial PRIMARY KEY,
  TaskTypeID integer,
  ParamType integer,
  ParamValue text,
  ParamValue2 text,
  ParentID integer,
  IsDeleted boolean NOT NULL DEFAULT false,
  ItemID integer GENERATED ALWAYS AS (ID) STORED  -- the parameter row's own key, as the bank integration form reads it
);

CREATE TABLE IF NOT EXISTS ScheduleItems (
  ItemID serial PRIMARY KEY,
  ItemName varchar,
  TaskType integer,
  IntervalType integer,
  Interval integer,
  TaskID integer,
  ProcessThisTask boolean,
  SchedTime timestamp,
  IsDeleted boolean NOT NULL DEFAULT false,
  LastRun timestamp,
  Inactive boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS SystemRentalFeeTypes (
  RentalFeeTypeID serial PRIMARY KEY,
  RentalFeeType varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS TemplateFieldCodes (
  ID serial PRIMARY KEY,
  TemplateID integer,
  FieldCodeID integer,
  FieldCodeType integer,
  CRBeforePrefix boolean,
  Prefix text,
  CRAfterPrefix boolean,
  CRBeforeSuffix boolean,
  Suffix text,
  CRAfterSuffix boolean,
  MaxHeight integer,
  MaxWidth integer,
  ItemCount integer,
  ItemOrder integer,
  BlankText text,
  IsDeleted boolean NOT NULL DEFAULT false,
  LastModified timestamp,
  ModifiedBy integer
);

CREATE TABLE IF NOT EXISTS Templates (
  TemplateID serial PRIMARY KEY,
  Name varchar,
  Type integer,
  FileName text,
  Version timestamp,
  UseAsStage boolean,
  DefaultFollowUpDays integer,
  DefaultAssessFine boolean,
  DefaultFineAmount numeric(19,4),
  AssignType integer,
  IsRTF boolean,
  Usage integer,
  InMailMatrix boolean,
  IsDeleted boolean NOT NULL DEFAULT false,
  DocBLOB bytea,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  LastModified timestamp,
  ModifiedBy integer,
  UsageType integer NOT NULL DEFAULT 0,
  ClientID integer NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS TimeMaterialEntries (
  TMID serial PRIMARY KEY,
  ProblemID integer,
  Type integer,
  RefID integer,
  PartNumber varchar,
  Name varchar,
  Description text,
  Date timestamp,
  Quantity numeric(19,4),
  UnitCost numeric(19,4),
  TotalCost numeric(19,4),
  Invoiced boolean,
  Location varchar,
  CategoryID integer,
  SalesTax boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS VersionChanges (
  ChangeID serial PRIMARY KEY,
  VersionID integer,
  ChangeText text,
  ChangeDate timestamp,
  VCategoryID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);
-- The categories that a version's changes are grouped under (VCategoryID).
CREATE TABLE IF NOT EXISTS VersionChangeCategories (
  VCategoryID serial PRIMARY KEY,
  VCategory varchar(100),
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ViolationMonitoredReasons (
  ViolationMonitoredReasonID serial PRIMARY KEY,
  Reason varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS WorkFlowActions (
  ActionID serial PRIMARY KEY,
  ItemType integer,
  ItemID integer,
  ActionType integer,
  ActionDate timestamp,
  PersonType integer,
  PersonID integer,
  Notes text,
  GLTransactionID integer,
  LineItemID integer,
  NewID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS iColligoMatters (
  ID serial PRIMARY KEY,
  MatterID integer,
  UnitAccountID integer,
  ClientID integer,
  FirmID integer,
  Status integer,
  LastAction text,
  LastActionDate timestamp,
  NextAction text,
  NextActionDate timestamp,
  MatterTypeID integer,
  Title varchar,
  LongDescription text,
  StartDate timestamp,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS iColligoTransactions (
  ID serial PRIMARY KEY,
  AccountTransID integer,
  FirmID integer,
  AssociationID integer,
  MatterID integer,
  AccountID integer,
  MgmtCoFileNo integer,
  ImportTransID integer,
  TransDate timestamp,
  TransAmount numeric(19,4),
  OpenAmount numeric(19,4),
  LongDesc text,
  AccountTransType integer,
  ICTransCode text,
  PMTransCode text,
  Posted boolean,
  ARTransactionID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The kinds of architectural request (LoadArchitecturalTypes).
CREATE TABLE IF NOT EXISTS ArchitecturalTypes (
  ID serial PRIMARY KEY,
  ArchitecturalType varchar(100),
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The board's approval threshold for invoices (BoardAdvancedOptions).
CREATE TABLE IF NOT EXISTS BoardAdvancedOptions (
  ID serial PRIMARY KEY,
  ClientID integer NOT NULL,
  Threshold numeric(19,4) NOT NULL DEFAULT 0,
  AllAccounts boolean NOT NULL DEFAULT true,
  SelectedAccounts text
);

-- The monthly amounts of a budget line (BudgetItem).
CREATE TABLE IF NOT EXISTS BudgetItems (
  BudgetItemID serial PRIMARY KEY,
  BudgetID integer NOT NULL,
  BudgetLineID integer NOT NULL,
  Month integer NOT NULL,
  Amount numeric(19,4) NOT NULL DEFAULT 0,
  IsDeleted boolean NOT NULL DEFAULT false,
  AccountID integer NOT NULL DEFAULT 0,
  CreatedBy integer
);

-- E-mail addresses of contacts and other objects (EmailAddress: SaveEmail, LoadEmails).
CREATE TABLE IF NOT EXISTS Emails (
  EmailID serial PRIMARY KEY,
  RefType integer,
  RefID integer,
  NameOption integer,
  Email varchar,
  EmailType integer,
  IsPrimary boolean,
  IsSecondary boolean,
  UseInMailMatrix boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The fees of delinquency stages (DelinquencyFee).
CREATE TABLE IF NOT EXISTS DelinquencyStageFees (
  FeeID serial PRIMARY KEY,
  StageID integer,
  ProcessID integer,
  Description varchar,
  Amount numeric(19,4),
  Percentage boolean,
  PercentageAmount numeric(19,4),
  FeeTypeID integer,
  OptionalItem boolean,
  PostingCodeID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The custom file formats (LoadCustomFileOutputs).
CREATE TABLE IF NOT EXISTS CustomFileOutputs (
  CustomFileID serial PRIMARY KEY,
  OutputName varchar(100),
  OutputType integer,
  VisibleToCustomer boolean NOT NULL DEFAULT false,
  IsDeleted boolean NOT NULL DEFAULT false,
  CustomFileName text,
  AccountNumberType integer NOT NULL DEFAULT 0,
  Delimiter text,
  UseDefaultHeaders boolean NOT NULL DEFAULT false,
  HeadersEnabled boolean NOT NULL DEFAULT false,
  HeaderString text,
  FootersEnabled boolean NOT NULL DEFAULT false,
  FooterString text,
  LineReturnsEnabled boolean NOT NULL DEFAULT false,
  CustomExtension text,
  CustomFileType integer NOT NULL DEFAULT 0,
  ExtensionType integer NOT NULL DEFAULT 0,
  IncludeBothOwners boolean NOT NULL DEFAULT false,
  IncludePriorOwners boolean NOT NULL DEFAULT false,
  ChildFileID integer NOT NULL DEFAULT 0,
  ModifiedBy integer,
  LastModified timestamp
);

CREATE TABLE IF NOT EXISTS CWContactGroupSettings (
  SettingID serial PRIMARY KEY,
  ClientID integer,
  GroupID integer,
  CCCompliance boolean,
  CCDelinquency boolean,
  CCArchitectural boolean,
  CCDocuments boolean,
  CCInvoices boolean,
  CCMaintenance boolean,
  CCNotifications boolean,
  CCServiceRequest boolean,
  CCProfile boolean,
  CCWebLinks boolean,
  ViewAllInvoices boolean,
  ViewInvoiceStatus integer,
  CurrentPastDays integer,
  PaidPastDays integer,
  RejectedPastDays integer,
  ProvideCheckImage boolean,
  ProvideStubImage boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS CaliberWebSettings (
  SettingID serial PRIMARY KEY,
  ClientID integer,
  ClientContacts boolean,
  Contacts boolean,
  CCCompliance boolean,
  CCDelinquency boolean,
  CCArchitectural boolean,
  CCDocuments boolean,
  CCInvoices boolean,
  CCMaintenance boolean,
  CCNotifications boolean,
  CCServiceRequest boolean,
  CCProfile boolean,
  CCWebLinks boolean,
  CACHSetup boolean,
  CACHNotice text,
  ACHAllowDistribution boolean,
  ACHAllowManualAmount boolean,
  CAccounting boolean,
  CCompliance boolean,
  CArchitectural boolean,
  CArchitecturalNotify boolean,
  CDocuments boolean,
  CMaintenance boolean,
  CNotifications boolean,
  CServiceRequest boolean,
  CProfile boolean,
  CProfileMailingAddress boolean,
  CProfileDisplayName boolean,
  CWebLinks boolean,
  ShowFullScreen boolean,
  AllowAddressCreateAccount boolean,
  LaunchInNewWindow boolean,
  ViewAllInvoices boolean,
  ViewInvoiceStatus boolean,
  CurrentPastDays integer,
  PaidPastDays integer,
  RejectedPastDays integer,
  ProvideCheckImage boolean,
  ProvideStubImage boolean,
  SendEmail boolean,
  EmailManager boolean,
  EmailOther boolean,
  Email text,
  PaymentProviderID integer,
  PaymentProviderOptions text,
  UseUnitAddress boolean,
  AlphaOrder boolean,
  HideMailMatrix boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS MobileSettings (
  SettingID serial PRIMARY KEY,
  ClientID integer,
  AllowPics boolean,
  NoPicDownload boolean,
  PicDownload boolean,
  PicDeviceType integer,
  PicType integer,
  PicDateLimit boolean,
  nudPic integer,
  PicDateRange integer,
  DeletePic boolean,
  AllowRecs boolean,
  NoRecDownload boolean,
  RecDownload boolean,
  RecDeviceType integer,
  RecType integer,
  RecDateLimit boolean,
  nudRec integer,
  RecDateRange integer,
  DeleteRec boolean,
  NoVDownload boolean,
  VDownload boolean,
  VDeviceType integer,
  VDateLimit boolean,
  nudV integer,
  VDateRange integer,
  NoMDownload boolean,
  MDownload boolean,
  MDeviceType integer,
  MDateLimit boolean,
  nudM integer,
  MDateRange integer,
  ForceLogin boolean,
  AllowOther boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS NonStandardACHSettings (
  ID serial PRIMARY KEY,
  BankID integer,
  RecordType integer,
  SettingTypeID integer,
  OverrideValue varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS Reports (
  ReportID serial PRIMARY KEY,
  ReportDate timestamp,
  ReportType integer,
  RefID integer,
  HTML varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- A client's invoice workflow (PaymentWorkflowDefinition).
CREATE TABLE IF NOT EXISTS PaymentWorkflowDefinitions (
  WorkflowID serial PRIMARY KEY,
  ClientID integer,
  Received boolean,
  Validated boolean,
  OnHold boolean,
  PostedToGL boolean,
  AutoPostToGL boolean,
  APApproved boolean,
  MgrApproved boolean,
  BoardApproved boolean,
  AllowBoardApprovedOverride boolean,
  ReadyToPay boolean,
  Rejected boolean,
  ValidatedComp boolean,
  PostedToGLComp boolean,
  APApprovedComp boolean,
  MgrApprovedComp boolean,
  BoardApprovedComp boolean,
  ReadyToPayComp boolean,
  APApprovedNum integer,
  MgrApprovedNum integer,
  BoardApprovedNum integer,
  AutoCheck boolean,
  RefundsToReadyToPay boolean,
  APAutomationEnableOverrideMS boolean,
  APAutomationEnablePostToGL boolean,
  APAutomationPostToGLDate integer,
  APAutomationEnableAPApproval boolean,
  APAutomationAPApprovalDate integer,
  APAutomationEnableManagerApproval boolean,
  APAutomationManagerApprovalDate integer,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The posting codes and transaction accounts an ACH payment plan covers (ACHPaymentPlan).
CREATE TABLE IF NOT EXISTS PaymentPlanPostingCodes (ACHPaymentPlanID integer NOT NULL, PostingCodeID integer NOT NULL);
CREATE TABLE IF NOT EXISTS PaymentPlanTAccts (ACHPaymentPlanID integer NOT NULL, TAcctID integer NOT NULL);

-- The objects a template is assigned to (Template: ItemType, ItemID, AssignState).
CREATE TABLE IF NOT EXISTS TemplateAssignments (TemplateID integer NOT NULL, ItemType integer NOT NULL, ItemID integer NOT NULL, AssignState integer NOT NULL DEFAULT 0);

-- The custom field types linked to a client (CFType).
CREATE TABLE IF NOT EXISTS ClientCFLinks (ClientID integer NOT NULL, CFTypeID integer NOT NULL);

-- The payment providers a client's web site offers (SavePaymentProviderLink, ClearPaymentProviderLink).
CREATE TABLE IF NOT EXISTS LinkClientToPaymentProvider (ClientID integer NOT NULL, ProviderID integer NOT NULL);

-- The archive options (ArchiveOptions: SaveArchiveOptions, GetArchiveSettings): one row.
CREATE TABLE IF NOT EXISTS ArchiveOptions (
  ID serial PRIMARY KEY,
  SaveLettersOption integer NOT NULL DEFAULT 0,
  Archive boolean NOT NULL DEFAULT false,
  PrintedDocuments boolean NOT NULL DEFAULT false,
  CheckStubImages boolean NOT NULL DEFAULT false,
  Documents boolean NOT NULL DEFAULT false,
  Statements boolean NOT NULL DEFAULT false,
  Pictures boolean NOT NULL DEFAULT false,
  Months integer NOT NULL DEFAULT 0,
  FilePath varchar(255)
);

-- Errors the program records (InsertErrorLog).
CREATE TABLE IF NOT EXISTS ErrorLog (
  ErrorLogID serial PRIMARY KEY,
  RefType integer,
  RefID integer,
  Text text,
  LogDate timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

-- Requests for a bank account's number (SaveBankAccountRequest2, GetBankAccountRequest).
CREATE TABLE IF NOT EXISTS BankAccountRequests (
  RequestID serial PRIMARY KEY,
  AccountID integer,
  SubmittedDate timestamp,
  AccountNumber varchar(50),
  Status integer NOT NULL DEFAULT 0,
  UserID integer,
  SubmitDate timestamp,
  CreatedBy integer
);

-- Tokens that confirm a transaction was written whole (GetTransactionConfirmationToken, FinalizeTransactionConfirmation).
CREATE TABLE IF NOT EXISTS GLTransactionConfirmations (TCID serial PRIMARY KEY, Success boolean NOT NULL DEFAULT false, ConfirmedDate timestamp);

-- Printed letters tied to violation and problem actions (SaveActionPDocLink).
CREATE TABLE IF NOT EXISTS ActionPDocLinks (RefType integer NOT NULL, RefID integer NOT NULL, ActionDate timestamp, PDocID integer NOT NULL);

-- The AP partners' tokens (SaveApPartnerProviderToken, GetApPartnerProviderToken).
CREATE TABLE IF NOT EXISTS ApPartnerProviderTokens (PartnerProvider varchar(50) NOT NULL, Token text, ExpirationDate timestamp);

-- The kinds of pass, badge and key (SavePassBadgeKeyType).
CREATE TABLE IF NOT EXISTS PassBadgeKeyTypes (
  TypeID serial PRIMARY KEY,
  TypeName varchar(100),
  PBKType varchar(100),
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The program's versions (SaveVersion).
CREATE TABLE IF NOT EXISTS Versions (
  VersionID serial PRIMARY KEY,
  VersionNumber varchar(20),
  VersionDate timestamp,
  URL varchar(255),
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The legal firm's matter types and the clients' stage settings (SaveiColligoMatterType, SaveiColligoFirmStageSetting).
CREATE TABLE IF NOT EXISTS iColligoMatterTypes (MatterTypeID serial PRIMARY KEY, iColligoMatterID integer, MatterType varchar(255), FirmID integer);
CREATE TABLE IF NOT EXISTS iColligoFirmStageSettings (ClientID integer, FirmID integer, StageID integer, MatterTypeID integer, Title text, LongDescription text);

-- The rows of the other objects saved above (lockbox records, e-mail alerts, check settings, custom fields, web links...).
CREATE TABLE IF NOT EXISTS EmailAlerts (
  AlertID serial PRIMARY KEY,
  Sender varchar,
  DisplayName varchar,
  ReplyTo varchar,
  Priority integer,
  ReturnReceipt boolean,
  Subject varchar,
  Body text,
  ToSuccess text,
  ToFailed text,
  SMTPServer varchar,
  AuthorName varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS CheckSettings (
  CheckSettingID serial PRIMARY KEY,
  Name varchar,
  IsDefault boolean,
  Position integer,
  Dimensions integer,
  Logo boolean,
  ClientName boolean,
  Phone boolean,
  UpperSigLine boolean,
  LowerSigLine boolean,
  UpperSig boolean,
  LowerSig boolean,
  Center boolean,
  MICRAmount boolean,
  Memo boolean,
  Address boolean,
  ClientNameFontName varchar,
  ClientNameFontStyle integer,
  ClientPhoneFontName varchar,
  ClientPhoneFontStyle integer,
  ClientAddressFontName varchar,
  ClientAddressFontStyle integer,
  CheckNumberFontName varchar,
  CheckNumberFontStyle integer,
  DateFontName varchar,
  DateFontStyle integer,
  AddresseeFontName varchar,
  AddresseeFontStyle integer,
  AmountFontName varchar,
  AmountFontStyle integer,
  AmountTextFontName varchar,
  AmountTextFontStyle integer,
  MailingAddressFontName varchar,
  MailingAddressFontStyle integer,
  MemoFontName varchar,
  MemoFontStyle integer,
  PayeeUpperCase boolean,
  HeaderFontName varchar,
  HeaderFontStyle integer,
  RowsFontName varchar,
  RowsFontStyle integer,
  Headers text,
  Rows text,
  dy integer,
  UsePrePrintedCheckStock boolean,
  ReturnAddressLeft integer,
  ReturnAddressTop integer,
  AddresseeUpDown integer,
  AddresseeLeftRight integer,
  WrittenAmountUpDown integer,
  WrittenAmountLeftRight integer,
  VoidCheckAFter boolean,
  VoidCheckAfterText varchar,
  IsDeleted boolean NOT NULL DEFAULT false,
  ClientID integer NOT NULL DEFAULT 0,
  AddresseeFontSize numeric(9,2) NOT NULL DEFAULT 10,
  AmountFontSize numeric(9,2) NOT NULL DEFAULT 10,
  AmountTextFontSize numeric(9,2) NOT NULL DEFAULT 10,
  CheckNumberFontSize numeric(9,2) NOT NULL DEFAULT 10,
  ClientAddressFontSize numeric(9,2) NOT NULL DEFAULT 10,
  ClientNameFontSize numeric(9,2) NOT NULL DEFAULT 10,
  ClientPhoneFontSize numeric(9,2) NOT NULL DEFAULT 10,
  DateFontSize numeric(9,2) NOT NULL DEFAULT 10,
  DoubleStrikeMICR boolean NOT NULL DEFAULT false,
  HeaderFontSize numeric(9,2) NOT NULL DEFAULT 10,
  MailingAddressFontSize numeric(9,2) NOT NULL DEFAULT 10,
  MemoFontSize numeric(9,2) NOT NULL DEFAULT 10,
  RowsFontSize numeric(9,2) NOT NULL DEFAULT 10
);
CREATE TABLE IF NOT EXISTS CFTypes (
  ID serial PRIMARY KEY,
  CFDisplayName text,
  CFTemplateCode varchar,
  CFDataType integer,
  CFSearchCategoryID integer,
  CFLinkID integer,
  ClientID integer,
  CFTargetRefTypeID integer,
  IsDeleted boolean NOT NULL DEFAULT false,
  FSI boolean,
  CFSearchTypeID integer NOT NULL DEFAULT 0
);
CREATE TABLE IF NOT EXISTS MaintenanceCompanyInvoiceLineItems (
  MCLineItemID serial PRIMARY KEY,
  MCInvoiceID integer,
  CaliberLineItemID integer,
  CategoryID integer,
  Code varchar,
  Amount numeric(19,4),
  AmountPer numeric(19,4),
  Quanity numeric(19,4),
  Description text,
  TaxAmount numeric(19,4),
  Type integer,
  EmployeeID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS MaintenanceLocations (
  MLocID serial PRIMARY KEY,
  Location varchar,
  SalesTax numeric(19,4),
  IsDeleted boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS WebComms (
  WebCommID serial PRIMARY KEY,
  ClientID integer,
  ItemType integer,
  LinkText text,
  SubjectLine text,
  Emails text,
  DisplayOrder integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The employees who made up a deposit (DepositContributor).
CREATE TABLE IF NOT EXISTS DepositContributors (DCID serial PRIMARY KEY, DepositID integer NOT NULL, EmployeeID integer NOT NULL);

-- Integration partners (SaveIntegrationPartner, LoadIntegrationPartner) and the banks' partner settings.
CREATE TABLE IF NOT EXISTS IntegrationPartners (IntegrationPartnerID serial PRIMARY KEY, CompanyName varchar(50), BaseUrl varchar(255), ClientID varchar(100),
  ClientSecret varchar(100), Token varchar(100), Visibility varchar(50), AllowEditCredentials boolean NOT NULL DEFAULT false);
CREATE TABLE IF NOT EXISTS IntegrationPartnerSettings (IntegrationPartnerID integer NOT NULL, ProviderID integer, BankName varchar(100));

-- ===== Tables the objects' own SQL names =====

-- A client's own order and showing of the web document folders (frmSelectClientWebDocumentFolder).
CREATE TABLE IF NOT EXISTS CaliberWebHierarchy_ClientExceptions (
  ID serial PRIMARY KEY,
  CategoryID integer NOT NULL,
  ClientID integer NOT NULL,
  DisplayOrder integer NOT NULL DEFAULT 0,
  Show boolean NOT NULL DEFAULT true,
  AuthType integer NOT NULL DEFAULT 0
);

-- The web payment providers and their fields (CaliberWebPaymentProvider, CaliberWebProviderFields).
CREATE TABLE IF NOT EXISTS CaliberWebPaymentProviders (
  ProviderID serial PRIMARY KEY,
  ProviderName varchar(100),
  QueryStringFormat text,
  URL varchar(255),
  TenDigitAccountNumbers boolean NOT NULL DEFAULT false,
  OptionLabel varchar(100),
  IsDefault boolean NOT NULL DEFAULT false,
  Active boolean NOT NULL DEFAULT true,
  DisplayOrder integer NOT NULL DEFAULT 0,
  NewCustomerLink varchar(255)
);
CREATE TABLE IF NOT EXISTS CaliberWebProviderFields (
  FieldID serial PRIMARY KEY,
  ProviderID integer NOT NULL,
  Label varchar(100),
  Value text,
  IsPassword boolean NOT NULL DEFAULT false
);

-- A client's logo (Client.ClientLogo reads ClientDetails.ClientLogo through DownloadObject).
CREATE TABLE IF NOT EXISTS ClientDetails (
  ClientID integer PRIMARY KEY,
  ClientLogo bytea,
  Portal_HideUnprintedViolations boolean NOT NULL DEFAULT false,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The company's e-mail settings, stored whole (GlobalEmailSettings: ID, SettingBlob).
CREATE TABLE IF NOT EXISTS GlobalEmailSettings (
  ID serial PRIMARY KEY,
  SettingBlob bytea
);

-- Import definitions and the banks they are linked to (the import and lockbox setups).
CREATE TABLE IF NOT EXISTS ImportDefinitions (
  ImportDefinitionID serial PRIMARY KEY,
  DefinitionName varchar(100),
  DefinitionBlob bytea,
  ImportTypeEnum integer NOT NULL DEFAULT 0,
  LockboxTAccountID integer NOT NULL DEFAULT 0,
  LockboxPostingCodeID integer NOT NULL DEFAULT 0,
  IsDeleted boolean NOT NULL DEFAULT false,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer
);
CREATE TABLE IF NOT EXISTS ImportLinkToBank (
  LinkID serial PRIMARY KEY,
  ImportDefID integer NOT NULL,
  BankID integer NOT NULL,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  TaskAgentFileTemplateId integer
);

-- The templates a custom field code is used in (CustomFieldCode).
CREATE TABLE IF NOT EXISTS LinkCustomFieldCodeToTemplate (
  CFCID integer NOT NULL,
  TemplateID integer NOT NULL
);

-- The time and material entries a maintenance company's invoice line covers.
CREATE TABLE IF NOT EXISTS MaintenanceCompanyLineItemDetails (
  MCLineItemID integer NOT NULL,
  TMID integer NOT NULL
);

-- Third-party contacts of an object (ThirdPartyContact).
CREATE TABLE IF NOT EXISTS ThirdPartyContacts (
  ThirdPartyContactID serial PRIMARY KEY,
  RefType integer NOT NULL, RefID integer NOT NULL,
  Show boolean NOT NULL DEFAULT true,
  Name varchar(200), NameOption integer NOT NULL DEFAULT 0, Position varchar(100), Company varchar(200),
  Phone varchar(50), Email varchar(255),
  Address1 varchar(200), Address2 varchar(200), City varchar(100), State varchar(50), ZipCode varchar(20), Country varchar(100),
  AllowAccess boolean NOT NULL DEFAULT false, UserID varchar(100), Password varchar(100), SendLetters boolean NOT NULL DEFAULT false,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The links and e-mail forms a client's web site shows (WebLink).
CREATE TABLE IF NOT EXISTS WebLinks (
  WebLinkID serial PRIMARY KEY,
  ClientID integer NOT NULL,
  CategoryID integer NOT NULL DEFAULT 0,
  LinkType integer NOT NULL DEFAULT 0,
  LinkText text, SubjectLine text, Emails text, URL text,
  DisplayOrder integer NOT NULL DEFAULT 0,
  AuthType integer NOT NULL DEFAULT 0,
  ParentWebLinkID integer NOT NULL DEFAULT 0,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The mailing matrix: each kind of correspondence with its default and enabled ways, and the defaults by kind of contact.
CREATE TABLE IF NOT EXISTS ContactMailMatrixDefaults (
  ID serial PRIMARY KEY,
  CorrespondenceTypeID integer,
  ContactType integer,
  DefaultBitMask integer NOT NULL DEFAULT 0
);

-- The web site's document folders (CaliberWeb_LoadDocNodes, GetWebDocFolderHierarchy).
CREATE TABLE IF NOT EXISTS CaliberWebHierarchy (
  CategoryID serial PRIMARY KEY,
  ParentID integer NOT NULL DEFAULT 0,
  CategoryName varchar(100),
  CategoryType integer NOT NULL DEFAULT 0,
  DisplayOrder integer NOT NULL DEFAULT 0,
  Show boolean NOT NULL DEFAULT true,
  AuthType integer NOT NULL DEFAULT 0,
  ClientID integer NOT NULL DEFAULT 0,
  HierarchyType integer NOT NULL DEFAULT 0,
  LastModified timestamp,
  ModifiedBy integer
);

-- Tables of the group 'payables' (../shared/procs.groups): approvals of an invoice, the GL
-- transactions an invoice posted, recurring-invoice categories, vendors' assignments to
-- associations, insurance types, the central disbursing daily reports and each association's
-- payment workflow. Written from the columns the program's SQL and objects read and write.

-- An approval of an invoice (Approval.vb, frmMultiApproval): ApproverType 0 AP, 1 manager, 2 board.
CREATE TABLE IF NOT EXISTS APApprovals (
  ApprovalID serial PRIMARY KEY,
  InvoiceID integer NOT NULL,
  ClientID integer NOT NULL DEFAULT 0,
  ApproverType integer NOT NULL DEFAULT 0,
  ApproverID integer NOT NULL DEFAULT 0,
  ApproverRefType integer NOT NULL DEFAULT 0,
  ApproverName varchar(100),
  ApprovalDate timestamp,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The GL transactions (tokens) written for an invoice: ActionType an InvoiceActionTypes value.
CREATE TABLE IF NOT EXISTS LinkGLTransactionToInvoice (
  LinkID serial PRIMARY KEY,
  InvoiceID integer NOT NULL,
  GLTransactionID integer NOT NULL DEFAULT 0,
  ActionType integer NOT NULL DEFAULT 0,
  ActionDate timestamp,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS RecurringInvoiceCategories (
  CategoryID serial PRIMARY KEY,
  Category varchar(100) NOT NULL,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- A vendor's assignment to an association (RefType 1: a client) or cost center; DoNotAllow bars it.
CREATE TABLE IF NOT EXISTS VendorAssignments (
  VendorAssignmentID serial PRIMARY KEY,
  VendorID integer NOT NULL,
  RefID integer NOT NULL DEFAULT 0,
  RefType integer NOT NULL DEFAULT 1,
  DoNotAllow boolean NOT NULL DEFAULT false,
  AccountNumber varchar(50),
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  OtherPayeeID integer NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS InsuranceTypes (
  InsuranceTypeID serial PRIMARY KEY,
  InsuranceType varchar(100) NOT NULL,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Central disbursing's daily log (SaveCDReport, LoadCDReports, frmCDReports).
CREATE TABLE IF NOT EXISTS CDReports (
  CDReportID serial PRIMARY KEY,
  CDReportDate timestamp NOT NULL DEFAULT LOCALTIMESTAMP,
  CDReportHTML text
);

-- A memorized invoice's schedule in the new AP process (SaveRecurrence, frmMemorizedInvoices), and the
-- invoices made from it (SaveInvoiceRecurrence).
CREATE TABLE IF NOT EXISTS Recurrence (
  RecurrenceID serial PRIMARY KEY,
  RecurrenceName varchar(255),
  CategoryID integer NOT NULL DEFAULT 0,
  InvoiceID integer NOT NULL DEFAULT 0,
  Frequency integer NOT NULL DEFAULT 0,
  StartDate timestamp, EndDate timestamp,
  UseAmounts boolean NOT NULL DEFAULT false,
  AutoPay boolean NOT NULL DEFAULT false,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS InvoiceRecurrence (
  InvoiceRecurrenceID serial PRIMARY KEY,
  RecurrenceID integer NOT NULL DEFAULT 0,
  InvoiceID integer NOT NULL DEFAULT 0,
  AutoPaid boolean NOT NULL DEFAULT false,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);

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
  IsDeleted boolean NOT NULL DEFAULT false,
  AccountID integer NOT NULL DEFAULT 0,
  IsClosed boolean NOT NULL DEFAULT false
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
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false,
  BankBatchNumber integer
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
  IsDeleted boolean NOT NULL DEFAULT false,
  PostingDate timestamp,
  CreatedBy integer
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
  PaymentPlanID integer,
  PostingCodeID integer
);

CREATE TABLE IF NOT EXISTS LinkTAcctToPaymentPlan (
  PaymentPlanID integer,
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
  IsDeleted boolean NOT NULL DEFAULT false,
  PercentageAmount numeric(19,4)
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
  IsDeleted boolean NOT NULL DEFAULT false,
  StartDate timestamp,
  EndDate timestamp,
  Amount numeric(19,4) DEFAULT 0,
  Frequency integer,
  CouponDate timestamp,
  TAcctID integer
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
  IsDeleted boolean NOT NULL DEFAULT false,
  IsPrimary boolean NOT NULL DEFAULT false,
  RefType integer,
  RefID integer,
  PhoneType integer,
  AreaCode varchar,
  IsSecondary boolean,
  NameOption integer
);

CREATE TABLE IF NOT EXISTS EmailAddresses (
  EmailID serial PRIMARY KEY,
  Email varchar(255),
  IsDeleted boolean NOT NULL DEFAULT false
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
  IsDeleted boolean NOT NULL DEFAULT false,
  ExceptionType integer NOT NULL DEFAULT 0
);

-- The delinquency runs in progress, one row per association a run holds (SM_TryAcquireDelinquencyRunLock /
-- SM_ReleaseDelinquencyRunLock); HolderPID is the database session that took it.
CREATE TABLE IF NOT EXISTS DelinquencyRunLocks (
  LockID serial PRIMARY KEY,
  ClientID integer NOT NULL,
  UserID integer,
  HolderPID integer,
  LockedAt timestamp DEFAULT LOCALTIMESTAMP,
  ReleasedAt timestamp,
  BatchID integer,
  RunCompleted boolean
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
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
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

-- Tables of the shell group (db/procedures/shell.sql): the API users of the management company's
-- API configuration (frmAPIConfig, frmAPIAdvanced, frmAPIAdvanced2) and their links to areas,
-- clients and denied methods.

-- An API user's credentials are a login (Logins row, UserType 4, RefID the APIUserID) when its
-- security state is Global or Both.
CREATE TABLE IF NOT EXISTS APIUsers (
  APIUserID serial PRIMARY KEY,
  APIUserName varchar(100),
  APICode varchar(100),
  Active boolean NOT NULL DEFAULT true,
  APIUserState integer NOT NULL DEFAULT 0,
  LoginID integer,
  ContactName varchar(100), ContactEmail varchar(255), ContactPhone varchar(50),
  AllAreas boolean NOT NULL DEFAULT false,
  AllClients boolean NOT NULL DEFAULT false,
  ReadOnly boolean NOT NULL DEFAULT false,
  LastUseDate timestamp,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS APIAreas (
  APIAreaID serial PRIMARY KEY,
  ParentID integer NOT NULL DEFAULT 0,
  AreaName varchar(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS APIMethods (
  APIMethodID serial PRIMARY KEY,
  APIMethod varchar(100) NOT NULL,
  Description text,
  Type integer NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS LinkAPIUserToAPIArea (APIUserID integer NOT NULL, APIAreaID integer NOT NULL, PRIMARY KEY (APIUserID, APIAreaID));
CREATE TABLE IF NOT EXISTS LinkAPIUserToClient (APIUserID integer NOT NULL, ClientID integer NOT NULL, PRIMARY KEY (APIUserID, ClientID));
-- The methods an API user is denied (frmAPIAdvanced).
CREATE TABLE IF NOT EXISTS LinkAPIUserToAPIMethod (APIUserID integer NOT NULL, APIMethodID integer NOT NULL, PRIMARY KEY (APIUserID, APIMethodID));

-- The kinds of phone number a contact has (LoadPhoneTypes).
CREATE TABLE IF NOT EXISTS PhoneTypes (
  PhoneTypeID serial PRIMARY KEY,
  PhoneType varchar(50) NOT NULL,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The web portal's sections a client contact group may see (CaliberWebCCSettings).
CREATE TABLE IF NOT EXISTS CaliberWebContactGroupSettings (
  SettingID serial PRIMARY KEY,
  ClientID integer NOT NULL DEFAULT 0,
  GroupID integer NOT NULL,
  CCCompliance boolean NOT NULL DEFAULT false, CCDelinquency boolean NOT NULL DEFAULT false, CCDocuments boolean NOT NULL DEFAULT false,
  CCInvoices boolean NOT NULL DEFAULT false, CCMaintenance boolean NOT NULL DEFAULT false, CCNotifications boolean NOT NULL DEFAULT false,
  CCArchitectural boolean NOT NULL DEFAULT false, CCServiceRequest boolean NOT NULL DEFAULT false, CCProfile boolean NOT NULL DEFAULT false,
  CCWebLinks boolean NOT NULL DEFAULT false
);

-- Tables of the group 'work-queues' (notes, documents, alerts, tasks, architectural, violations,
-- maintenance, templates), with the columns the code reads and writes.

-- An alert or message (Alert.SaveAlert -> SaveAlertNew; the alert toolbox reads it through its AlertLinks).
CREATE TABLE IF NOT EXISTS Alerts (
  AlertID serial PRIMARY KEY,
  AlertType integer,
  AlertText text,
  AlertDate timestamp,
  CreatedBy integer,
  TaskID integer,
  SourceID integer,
  SourceReportID integer,
  SourceType integer,
  ClientID integer,
  RefType integer,
  AlertHTML text
);

-- Alert kinds a user may subscribe to (frmConfigureAlerts, frmAlertSubscriptions): AlertTypeID is the event
-- type; the static ones (IsStatic) are switched on or off as a whole (UpdateStaticAlert).
CREATE TABLE IF NOT EXISTS AlertTypes (
  ID serial PRIMARY KEY,
  AlertTypeID integer,
  AlertTypeText text,
  DisplayName text,
  IsStatic boolean NOT NULL DEFAULT false,
  Enabled boolean NOT NULL DEFAULT true,
  CreatedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The settings of an alert kind (SaveAlertParameter; AlertTypeID is AlertTypes.ID).
CREATE TABLE IF NOT EXISTS AlertParameters (
  AlertParameterID serial PRIMARY KEY,
  AlertTypeID integer,
  AlertParameterType integer,
  AlertParameterName text,
  AlertParameterValue text,
  Display boolean NOT NULL DEFAULT false,
  CreatedBy integer
);

-- Master architectural processes (062_Architectural: ARC_SaveProcess, ARC_LoadProcesses; deleted by flag).
CREATE TABLE IF NOT EXISTS ARC_Processes (
  ProcessID serial PRIMARY KEY,
  Name varchar(50),
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Kinds of architectural submission (frmProcesses adds, renames and flags them).
CREATE TABLE IF NOT EXISTS ARC_SubmissionTypes (
  ID serial PRIMARY KEY,
  SubmissionType varchar(100),
  Description text,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The submission kinds a process serves, for every association (ClientID 0) or one.
CREATE TABLE IF NOT EXISTS ARC_LinkProcessToSubmissionType (
  ID serial PRIMARY KEY,
  ProcessID integer,
  ClientID integer NOT NULL DEFAULT 0,
  SubmissionTypeID integer
);

-- Kinds of architectural fee (frmStageFee lists them).
CREATE TABLE IF NOT EXISTS ARC_FeeTypes (
  FeeTypeID serial PRIMARY KEY,
  FeeType varchar(100)
);

-- The fees of a stage (ARC_SaveFee, ARC_LoadFees; deleted by flag).
CREATE TABLE IF NOT EXISTS ARC_Fees (
  FeeID serial PRIMARY KEY,
  StageID integer,
  ProcessID integer,
  ClientID integer NOT NULL DEFAULT 0,
  FeeType integer,
  Description text,
  Amount numeric(19,4),
  RefundableDeposit boolean NOT NULL DEFAULT false,
  PostingCodeID integer,
  TAcctID integer,
  SubmissionTypes text,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The documents, letter templates and checklist items of a stage, for every association (ClientID 0) or one.
CREATE TABLE IF NOT EXISTS ARC_StageDocuments (
  StageDocumentID serial PRIMARY KEY,
  StageID integer,
  ProcessID integer,
  ClientID integer NOT NULL DEFAULT 0,
  SubmissionTypeID integer,
  DocumentID integer,
  Name varchar,
  Type integer,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ARC_StageTemplates (
  StageTemplateID serial PRIMARY KEY,
  StageID integer,
  ProcessID integer,
  ClientID integer NOT NULL DEFAULT 0,
  SubmissionTypeID integer,
  TemplateID integer,
  Name varchar,
  Type integer,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ARC_ChecklistItems (
  ChecklistItemID serial PRIMARY KEY,
  StageID integer,
  ProcessID integer,
  ClientID integer NOT NULL DEFAULT 0,
  SubmissionTypeID integer,
  Name varchar,
  Description text,
  ResponsibleParty integer,
  RequirementType integer,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Tables the procedures of the groups billing and ledger (db/procedures/billing.sql, ledger.sql) need
-- that no other file holds.

-- frmJournalEntryDX (recurring journal entries): the dates a recurring entry is still to post on.
CREATE TABLE IF NOT EXISTS PendingGLActions (
  ActionID serial PRIMARY KEY,
  ActionType integer NOT NULL DEFAULT 0,
  SettingID integer NOT NULL,
  ActionDate timestamp NOT NULL,
  Processed boolean NOT NULL DEFAULT false
);

-- frmUnitAccountingRequest (a refund or reversal request answered): the employee to be told of the entry's
-- refund or reversal, by request type.
CREATE TABLE IF NOT EXISTS RefundReversalNotificationLinks (
  LinkID serial PRIMARY KEY,
  ARTransactionID integer NOT NULL,
  EmployeeID integer NOT NULL,
  Type integer NOT NULL DEFAULT 0,
  DateCreated timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

-- Tables and columns the procedures of the groups payments, associations, payables and objects
-- need beside the ones above.

-- The lockbox files imported (070 WriteUsedLockboxFile / CheckForUsedLockboxFile; the file itself
-- is uploaded to FileBLOB).
CREATE TABLE IF NOT EXISTS LockboxFiles (
  ID serial PRIMARY KEY,
  FileName varchar(1024),
  FileBLOB bytea,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- DelinquencyProcess(row) reads the client a process belongs to (LoadDelinquencyProcess and the
-- other process loads).
-- Tables the financial reports read that no other part of db/ holds: the log of changes made through
-- the web API (APIChangeLog report), and the actions taken on the steps of an architectural request
-- (ArcStepAction.Save writes them, LoadArchitecturalStepActions reads them back).
CREATE TABLE IF NOT EXISTS APIChangeLog (
  ID serial PRIMARY KEY,
  ClientID integer NOT NULL DEFAULT 0,
  UnitAccountID integer NOT NULL DEFAULT 0,
  TableName varchar(100),
  FieldName varchar(100),
  OldValue text,
  NewValue text,
  Name varchar(200),
  ChangeDate timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false,
  ChangeID serial,
  RefID integer,
  APIUserID integer,
  Username varchar(100)
);

CREATE TABLE IF NOT EXISTS ArcStepActions (
  ID serial PRIMARY KEY,
  ArcItemID integer NOT NULL DEFAULT 0,
  StageID integer NOT NULL DEFAULT 0,
  StepID integer NOT NULL DEFAULT 0,
  StepType integer NOT NULL DEFAULT 0,
  StepText text,
  TemplateID integer NOT NULL DEFAULT 0,
  RefID integer NOT NULL DEFAULT 0,
  ActionDate timestamp,
  BatchID integer NOT NULL DEFAULT 0,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false,
  ModifiedBy integer
);

-- Tables of the report runner (089_Reports): user report definitions with their columns, column
-- settings and properties; report groups with their reports, client overrides and report options;
-- the per-user and master report list settings (Client_Reports).

CREATE TABLE IF NOT EXISTS UserReportDefinitions (
  ID serial PRIMARY KEY, BaseType integer NOT NULL DEFAULT 0, ReportName varchar(200), Description text,
  SortColumn integer, SortOrder integer, PriorOwners boolean, CurrentOwners boolean, HideZeroBalances boolean,
  ShowPostingCodeSummary boolean, UseCondensedCurrencyFormat boolean, SplitOutREAccount boolean,
  TransactionAccounts boolean, IncludeTAccts boolean, Renters boolean, OtherContacts boolean,
  BalSheetColumns integer, SplitByEquityReserve integer, RELabel varchar(50), NetIncomeLabel varchar(50),
  PriorOwnerField integer, CFSortName varchar(255), CFSortFieldType integer,
  IsDeleted boolean NOT NULL DEFAULT false, UserID integer, DateModified timestamp DEFAULT LOCALTIMESTAMP
);

CREATE TABLE IF NOT EXISTS UserReportDefinitionColumns (
  ID serial PRIMARY KEY, URDID integer NOT NULL, URDType integer NOT NULL DEFAULT 0, DisplayName varchar(255),
  DisplayIndex integer, Include boolean NOT NULL DEFAULT false, ParamID integer NOT NULL DEFAULT 0,
  ParamName varchar(200), UserID integer
);

CREATE TABLE IF NOT EXISTS URDColumnSettings (
  ID serial PRIMARY KEY, URDColumnID integer NOT NULL DEFAULT 0, ParentURDID integer NOT NULL DEFAULT 0,
  SettingColumnType integer NOT NULL DEFAULT 0, FontSize integer, FontName varchar(50), FontColor varchar(7),
  TextAlign varchar(50), Bold boolean, Italic boolean, Underline boolean, Overline boolean
);

CREATE TABLE IF NOT EXISTS URDProperties (
  PropertyID serial PRIMARY KEY, URDID integer NOT NULL, PropertyName varchar(255), PropertyValue text,
  PropertyType integer, UserID integer, IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ReportGroups (
  ReportGroupID serial PRIMARY KEY, ReportGroupName varchar(255), CoverSheetID integer,
  IsDeleted boolean NOT NULL DEFAULT false, UserID integer, DateModified timestamp DEFAULT LOCALTIMESTAMP
);

CREATE TABLE IF NOT EXISTS ReportGroupOverrides (
  ReportGroupID integer NOT NULL, ClientID integer NOT NULL, CoverSheetID integer, SendEmail boolean,
  EmailAddresses text, PostToWeb boolean, WebCategoryID integer, UseDynamicFolder boolean,
  DynamicFolderFormat varchar(200), Resale boolean, OverwriteReport boolean,
  PRIMARY KEY (ReportGroupID, ClientID)
);

CREATE TABLE IF NOT EXISTS ReportGroup_Reports (
  ReportGroupReportsID serial PRIMARY KEY, ReportGroupID integer NOT NULL, ReportID integer NOT NULL,
  ClientID integer NOT NULL DEFAULT 0, DisplayIndex integer, Removed boolean NOT NULL DEFAULT false,
  IsDeleted boolean NOT NULL DEFAULT false, Alias varchar(255), UserID integer
);

CREATE TABLE IF NOT EXISTS ReportParams (
  ReportParamID serial PRIMARY KEY, ClientID integer NOT NULL DEFAULT 0, ReportID integer NOT NULL,
  ReportGroupID integer NOT NULL DEFAULT 0, ParamType integer NOT NULL, ParamValue text, UserID integer,
  ReportGroupReportsID integer NOT NULL DEFAULT 0
);

-- The board packet's architectural counts read an application's status and start (ArchitecturalItem's row).
CREATE TABLE IF NOT EXISTS ArchitecturalItems (
  ArchitecturalID serial PRIMARY KEY,
  ProcessID integer,
  RequestTypeID integer,
  ProcessStartDate timestamp,
  Status integer,
  PrimaryStatus integer,
  StageID integer,
  TAcctID integer,
  VendorID integer,
  CreatedByType integer NOT NULL DEFAULT 1,
  CreatedBy integer,
  ModifiedBy integer,
  ClientID integer,
  GroupID integer,
  UnitID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- A provider's account fields as the settings form saves them, one row a field (TPP_UpdateAccountInfo):
-- Name is the control's name without its prefix letters (LSAPI_ID, SDPassword, HMOtherAddress, ...).
CREATE TABLE IF NOT EXISTS ThirdPartyPrinterAccountInfo (
  PrinterID integer NOT NULL,
  Name varchar(100) NOT NULL,
  Value text,
  PRIMARY KEY (PrinterID, Name)
);

-- The options a provider offers (ProviderOption): PossibleValues a comma list; PrintJobType 0 for every
-- job type.
CREATE TABLE IF NOT EXISTS ThirdPartyPrinterOptions (
  OptionID serial PRIMARY KEY,
  PrinterID integer NOT NULL,
  PrintJobType integer NOT NULL DEFAULT 0,
  Name varchar(100) NOT NULL,
  PossibleValues text,
  DefaultValue varchar(255),
  DisplayOrder integer NOT NULL DEFAULT 0
);

-- The value an assignment holds for one of its provider's options (TPP_SaveAssignedOption).
CREATE TABLE IF NOT EXISTS ThirdPartyPrinterAssignedOptions (
  AssignID integer NOT NULL,
  OptionID integer NOT NULL,
  Value text,
  PRIMARY KEY (AssignID, OptionID)
);

-- Errors met while printing (CreatePrintErrorLog; 074 Functions.LogItem, 081 PrintErrors).
CREATE TABLE IF NOT EXISTS PrintErrorLog (
  PrintErrorLogID serial PRIMARY KEY,
  RefType integer,
  RefID integer,
  ErrorType integer,
  ErrorMessage text,
  StackTrace text,
  UserID integer,
  MachineName varchar(255),
  MachineUser varchar(255),
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  LogDate timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

-- Whether a report package posted to a client's portal is a resale document (SaveWebDocRecordOverwrite).
CREATE TABLE IF NOT EXISTS WebDocs (
  WebDocID serial PRIMARY KEY,
  Resale boolean NOT NULL DEFAULT false,
  AuthType integer NOT NULL DEFAULT 0,
  Web boolean NOT NULL DEFAULT true,
  DisplayOrder integer NOT NULL DEFAULT 0,
  CreatedBy integer,
  DocID integer,
  ClientID integer,
  CategoryID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);
ALTER TABLE WebDocs ADD COLUMN IF NOT EXISTS LastModified timestamp, ADD COLUMN IF NOT EXISTS ModifiedBy integer;

-- The payment provider a client's web site uses (frmCaliberWebClientWizard, frmCaliberWebMaster).
CREATE TABLE IF NOT EXISTS ClientCaliberWebProviders (
  ID serial PRIMARY KEY,
  ClientID integer NOT NULL,
  ProviderID integer NOT NULL
);

-- The notes the web site shows (frmCaliberWebInvoiceSettings type 0, the failed registration
-- message of frmCaliberWebMaster type 1).
CREATE TABLE IF NOT EXISTS CustomNotes (
  Type integer PRIMARY KEY,
  CustomNote text
);

-- The directory's settings (UtilityClasses.Directory.DirectorySetting): which fields a client's
-- contact and client contact directories show.
CREATE TABLE IF NOT EXISTS DirectorySettings (
  SettingsID serial PRIMARY KEY,
  SettingsLevel integer NOT NULL DEFAULT 0,
  Type integer NOT NULL DEFAULT 0,
  RefID integer NOT NULL DEFAULT 0,
  ClientID integer NOT NULL DEFAULT 0,
  NameEnabled boolean NOT NULL DEFAULT false,
  MailingAddressEnabled boolean NOT NULL DEFAULT false,
  UnitAddressEnabled boolean NOT NULL DEFAULT false,
  EmailEnabled boolean NOT NULL DEFAULT false,
  PhoneNumberEnabled boolean NOT NULL DEFAULT false,
  PhotoEnabled boolean NOT NULL DEFAULT false,
  ModifiedBy integer, LastModified timestamp,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The lockbox files already imported (WriteUsedLockboxFile, CheckForUsedLockboxFile); the report of
-- a posted file points at its row.
CREATE TABLE IF NOT EXISTS UsedLockboxFiles (
  LockboxFileID serial PRIMARY KEY,
  FileName varchar(1024),
  CreatedBy integer,
  DateCreated timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

-- The lockbox rows the user left out of a manual import, with the reason (SaveLockboxDidNotProcess).
CREATE TABLE IF NOT EXISTS LockboxDidNotProcess (
  ID serial PRIMARY KEY,
  AccountNumber varchar(50), CreditAmount numeric(19,4), PostingDate timestamp, Description text, RefNumber varchar(50),
  GroupID integer, ClientID integer, Client varchar(200), PostingCodeID varchar(50), TAcctID integer, UnitAccountNumber varchar(50),
  DisplayName varchar(200), ExtraData text, UniqueID integer, Reason text,
  CreatedBy integer, DateCreated timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

-- A document's bytes may be those kept with another document (Document.DocBlobID: the document row
-- that holds them).
CREATE TABLE IF NOT EXISTS Documents (
  DocumentID serial PRIMARY KEY,
  DocBlobID integer,
  ItemID integer,
  ItemType integer,
  DocTitle varchar,
  UniqueName varchar,
  DocPath text,
  AddedBy varchar,
  Extension varchar,
  UploadDate timestamp,
  DocType integer,
  DisplayOrder integer,
  DisplayOnWeb boolean,
  IsDeleted boolean NOT NULL DEFAULT false,
  TemplateID integer,
  WebCategoryID integer,
  DocBLOB bytea
);
ALTER TABLE Documents ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE Documents ADD COLUMN IF NOT EXISTS LastModified timestamp, ADD COLUMN IF NOT EXISTS ModifiedBy integer;

-- The order an association's reports list the account categories in (frmCategoryOrder).
CREATE TABLE IF NOT EXISTS ClientAccountCategoryReportOrder (
  ClientID integer NOT NULL,
  AcctCategoryID integer NOT NULL,
  ReportDisplayOrder integer NOT NULL DEFAULT 0,
  PRIMARY KEY (ClientID, AcctCategoryID)
);

CREATE TABLE IF NOT EXISTS CustomFileColumns (
  CustomColumnID serial PRIMARY KEY,
  ColumnName text, Description text, DataColumnName text,
  IsDefault boolean NOT NULL DEFAULT false,
  ModifiedBy integer, LastModified timestamp,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS CustomFileColumnSettings (
  CustomFileColumnID serial PRIMARY KEY,
  CustomColumnID integer NOT NULL, FileID integer NOT NULL,
  FieldLengthType integer NOT NULL DEFAULT 0, FieldLength integer NOT NULL DEFAULT 0, FillChar text, FillType integer NOT NULL DEFAULT 0,
  DblQuote boolean NOT NULL DEFAULT false, ColumnPositionID integer NOT NULL DEFAULT 0, TransformType integer NOT NULL DEFAULT 0,
  ParsingExpression text, FormattedOutput text, AllowSpecialChars boolean NOT NULL DEFAULT false, InsertDecimal boolean NOT NULL DEFAULT false,
  ModifiedBy integer, LastModified timestamp,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Tables and columns of the work-queues procedures (db/procedures/work-queues.sql) that db/ lacked.

-- An alert kind delivered to a user through a gateway (RefType: e-mail 1, phone 2, both 3; GatewaySub).
CREATE TABLE IF NOT EXISTS AlertGatewaySubs (
  SubID serial PRIMARY KEY,
  AlertTypeID integer,
  RefType integer,
  UserType integer,
  UserID integer,
  EmailAddress varchar,
  PhoneNumber varchar,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Outgoing alert messages (AlertMessage).
CREATE TABLE IF NOT EXISTS AlertMessages (
  MessageID serial PRIMARY KEY,
  RefType integer,
  SendTo varchar,
  SendFrom varchar,
  Header varchar,
  Body text,
  Successful boolean NOT NULL DEFAULT false,
  SendAfter timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The request types an architectural process applies to (SaveArchitecturalAppliedTypesLinks).
CREATE TABLE IF NOT EXISTS ArcProcessTypeLinks (ProcessID integer NOT NULL, TypeID integer NOT NULL);

-- The stages of an architectural process (ArchitecturalStage), the request types a stage applies to (for all
-- associations: ClientID 0, or one association), and an association's own duration of a stage.
CREATE TABLE IF NOT EXISTS ArchitecturalStages (
  ID serial PRIMARY KEY,
  ProcessID integer,
  StageName varchar(255),
  StageCode varchar(50),
  Duration integer,
  AutoAdvance boolean NOT NULL DEFAULT false,
  AutoApprove boolean NOT NULL DEFAULT false,
  AutoReject boolean NOT NULL DEFAULT false,
  ApprovalStage boolean NOT NULL DEFAULT false,
  RejectionStage boolean NOT NULL DEFAULT false,
  StatusID integer,
  DisplayOrder integer,
  AppliesToAll boolean NOT NULL DEFAULT true,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS ArcStageTypeLinks (StageID integer NOT NULL, ClientID integer NOT NULL DEFAULT 0, ArcTypeID integer NOT NULL);
CREATE TABLE IF NOT EXISTS ClientArcStageSettings (StageID integer NOT NULL, ClientID integer NOT NULL, Duration integer, ModifiedBy integer);

-- The steps of a stage (ArcStep): shared (ClientID 0) or an association's own copy (CustomStep, for one request
-- when ArcItemID is set); the request types a step applies to; a shared step left out for an association or request.
CREATE TABLE IF NOT EXISTS ArcSteps (
  StepID serial PRIMARY KEY,
  ClientID integer NOT NULL DEFAULT 0,
  StageID integer,
  StepType integer,
  StepText text,
  StepLongText text,
  NotifyOwner boolean NOT NULL DEFAULT false,
  NotifyBoard boolean NOT NULL DEFAULT false,
  NotifyMgmtCo boolean NOT NULL DEFAULT false,
  RequiresPrior boolean NOT NULL DEFAULT false,
  SendLetter boolean NOT NULL DEFAULT false,
  TemplateID integer,
  SendDocument boolean NOT NULL DEFAULT false,
  DocumentID integer,
  ApprovalCount integer,
  BoardApprovalOption integer,
  RequiresVerification boolean NOT NULL DEFAULT false,
  DisplayOrder numeric(19,4),
  AppliesToAll boolean NOT NULL DEFAULT true,
  ResponsibleParty integer,
  FeeAmount numeric(19,4),
  FeeType integer,
  ReqDesc text,
  ReqLongDesc text,
  CustomStep boolean NOT NULL DEFAULT false,
  OverrideClientID integer NOT NULL DEFAULT 0,
  ArcItemID integer NOT NULL DEFAULT 0,
  OwnerTemplate text,
  BoardTemplate text,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS ArcStepTypeLinks (StepID integer NOT NULL, ClientID integer NOT NULL DEFAULT 0, ArcTypeID integer NOT NULL);
CREATE TABLE IF NOT EXISTS ArcStepOverrides (ID serial PRIMARY KEY, StepID integer, ClientID integer, ArcItemID integer NOT NULL DEFAULT 0,
  IsDeleted boolean NOT NULL DEFAULT false, ModifiedBy integer);

-- The statuses an architectural stage shows (ArcStatusType; StatusType 0 standard, 1 approved, 2 rejected).
CREATE TABLE IF NOT EXISTS ArcStatusTypes (StatusID serial PRIMARY KEY, StatusType integer, StatusText text, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false);

-- The documents of an architectural stage (ArchitecturalDocument; a step may send one).
CREATE TABLE IF NOT EXISTS ArchitecturalDocuments (
  ID serial PRIMARY KEY,
  ProcessID integer,
  StageID integer,
  Description varchar(255),
  DocumentType varchar(255),
  FileName varchar(255),
  UniqueFileName varchar(255),
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false,
  DocBlob bytea
);

-- The steps taken on an architectural request (ArcStepAction); the latest one's stage is the request's stage.
CREATE SEQUENCE IF NOT EXISTS ArcBatchNumbers;

-- Board members' approvals and rejections of a request's step (ArcBoardApproval; read by ArchitecturalItem.LoadVotes).
CREATE TABLE IF NOT EXISTS Arc_BoardApprovals (ApprovalID serial PRIMARY KEY, ArcItemID integer, StageID integer, StepID integer,
  CContactID integer, ApprovalDate timestamp, ModifiedBy integer, IsDeleted boolean NOT NULL DEFAULT false);
CREATE TABLE IF NOT EXISTS Arc_BoardRejections (RejectionID serial PRIMARY KEY, ArcItemID integer, StageID integer, StepID integer,
  CContactID integer, RejectionDate timestamp, RejectionReason text, ModifiedBy integer, IsDeleted boolean NOT NULL DEFAULT false);

-- What a stage of an architectural process carries, for all associations and as an association's own version (an
-- override: changed or Excluded; an association's own item has a deleted placeholder as its master): fees, documents
-- (with the file: DocBlob), required items, letter templates (ClientID 0: all).
CREATE TABLE IF NOT EXISTS ArchitecturalStageFees (FeeID serial PRIMARY KEY, StageID integer, ProcessID integer, Amount numeric(19,4),
  Description varchar(255), FeeTypeID integer, ModifiedBy integer, IsDeleted boolean NOT NULL DEFAULT false);
CREATE TABLE IF NOT EXISTS ClientArchitecturalStageFees (OverrideID serial PRIMARY KEY, ClientID integer, FeeID integer, StageID integer,
  ProcessID integer, Amount numeric(19,4), Description varchar(255), FeeTypeID integer, Excluded boolean NOT NULL DEFAULT false,
  ModifiedBy integer, IsDeleted boolean NOT NULL DEFAULT false);
CREATE TABLE IF NOT EXISTS ClientArchitecturalDocuments (OverrideID serial PRIMARY KEY, ClientID integer, DocID integer, StageID integer,
  ProcessID integer, Description varchar(255), DocumentType varchar(255), FileName varchar(255), UniqueFileName varchar(255),
  Excluded boolean NOT NULL DEFAULT false, ModifiedBy integer, IsDeleted boolean NOT NULL DEFAULT false);
CREATE TABLE IF NOT EXISTS ArchitecturalRequiredItems (RequiredItemID serial PRIMARY KEY, ProcessID integer, StageID integer,
  ClientID integer NOT NULL DEFAULT 0, ItemText text, ModifiedBy integer, IsDeleted boolean NOT NULL DEFAULT false);
CREATE TABLE IF NOT EXISTS ClientArchitecturalRequiredItems (OverrideID serial PRIMARY KEY, ClientID integer, RequiredItemID integer,
  StageID integer, ItemText text, Excluded boolean NOT NULL DEFAULT false, ModifiedBy integer, IsDeleted boolean NOT NULL DEFAULT false);
CREATE TABLE IF NOT EXISTS ArchitecturalStageTemplates (ID serial PRIMARY KEY, ClientID integer NOT NULL DEFAULT 0, ProcessID integer,
  StageID integer, TemplateID integer, Excluded boolean NOT NULL DEFAULT false);

-- The older list of what was done on a request (ArchitecturalAction).
CREATE TABLE IF NOT EXISTS ArchitecturalActions (ArchitecturalActionID serial PRIMARY KEY, ArchitecturalID integer, Action text,
  ActionDate timestamp, ActionType integer, StageID integer, TemplateID integer, DocID integer, FeeID integer, RequiredItemID integer,
  CreatedBy integer, IsDeleted boolean NOT NULL DEFAULT false);

-- An association's own version of an architectural process: a stage's settings or its exclusion, and whether a request type
-- takes the process (frmConfigClientArchitectural).
CREATE TABLE IF NOT EXISTS ClientArchitecturalStageOverrides (OverrideID serial PRIMARY KEY, ClientID integer, ProcessID integer, StageID integer,
  Duration integer, AutoAdvance boolean NOT NULL DEFAULT false, AutoApprove boolean NOT NULL DEFAULT false, AutoReject boolean NOT NULL DEFAULT false,
  DisplayOrder integer, Excluded boolean NOT NULL DEFAULT false, ModifiedBy integer, IsDeleted boolean NOT NULL DEFAULT false);
CREATE TABLE IF NOT EXISTS ClientArchitecturalTypeOverrides (OverrideID serial PRIMARY KEY, ProcessID integer, ClientID integer, TypeID integer,
  Excluded boolean NOT NULL DEFAULT false, IsDeleted boolean NOT NULL DEFAULT false);

-- Whether an association uses a knowledge-base category (AssignType 0) or item (1) (frmKBSettings); no row: it does.
CREATE TABLE IF NOT EXISTS ClientKBAssignments (ClientID integer NOT NULL, AssignType integer NOT NULL, AssignID integer NOT NULL,
  Assigned boolean NOT NULL DEFAULT true);

-- frmMaintenanceCompany stamps the vendor contacts it marks as the maintenance company's staff.
CREATE TABLE IF NOT EXISTS VendorContacts (
  VContactID serial PRIMARY KEY,
  LastModified timestamp,
  ModifiedBy integer,
  VendorID integer NOT NULL DEFAULT 0,
  Name varchar(100),
  Title varchar(100),
  Phone varchar(30),
  Mobile varchar(30),
  Fax varchar(30),
  Email varchar(255),
  UserID varchar(100),
  Password varchar(100),
  IsPrimary boolean NOT NULL DEFAULT false,
  MaintenanceCompany boolean NOT NULL DEFAULT false,
  HourlyRate numeric(19,4) NOT NULL DEFAULT 0,
  CreatedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The expense account (and cost center) an association books a maintenance company's line item code to (frmProblem's invoice).
CREATE TABLE IF NOT EXISTS VendorCodeDetails (VendorCodeID serial PRIMARY KEY, VendorID integer, ClientID integer, Code varchar(50),
  Description varchar(200), ExpenseGLAccountID integer, CostCenterID integer, ModifiedBy integer);

-- An association's amount for, or leaving out of, a stage fee (ArchitecturalFeeOverride).
CREATE TABLE IF NOT EXISTS ArchitecturalStageFeeOverrides (OverrideID serial PRIMARY KEY, ClientID integer, FeeID integer, Amount numeric(19,4),
  Included boolean NOT NULL DEFAULT true, ModifiedBy integer, IsDeleted boolean NOT NULL DEFAULT false);

CREATE TABLE IF NOT EXISTS CFLinks (
  ID serial PRIMARY KEY,
  CFTypeID integer NOT NULL DEFAULT 0,
  RefID integer NOT NULL DEFAULT 0,
  TargetRefType integer NOT NULL DEFAULT 0,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS CFSearchTypes (
  ID serial PRIMARY KEY,
  SearchTypeName varchar(50),
  CreatedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Fact sheet items (FactSheetItem): a value read from SourceTable.SourceColumn where
-- SourceIDColumn is the record's ID, or a custom field (CFTypeID).
CREATE TABLE IF NOT EXISTS FactSheetItems (
  ID serial PRIMARY KEY,
  Field varchar(100),
  Dashboard boolean NOT NULL DEFAULT false,
  DashboardLevel integer NOT NULL DEFAULT 0,
  DisplayOrder integer NOT NULL DEFAULT 0,
  Mobile boolean NOT NULL DEFAULT false,
  API boolean NOT NULL DEFAULT false,
  Edit boolean NOT NULL DEFAULT false,
  Editable boolean NOT NULL DEFAULT false,
  SourceTable varchar(100),
  SourceColumn varchar(100),
  SourceIDColumn varchar(100),
  JoinTable varchar(100),
  JoinColumn varchar(100),
  JoinIDColumn varchar(100),
  StoredProc varchar(100),
  CFTypeID integer NOT NULL DEFAULT 0,
  IsLinkable boolean NOT NULL DEFAULT false,
  DataFormatType integer NOT NULL DEFAULT 0,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- An association's own follow-up days and fine for a notification stage.
CREATE TABLE IF NOT EXISTS ClientStageOverrides (
  ClientID integer NOT NULL,
  StageID integer NOT NULL DEFAULT 0,
  FollowUpDays integer NOT NULL DEFAULT 0,
  FineAmount varchar(50),
  AssessFine boolean NOT NULL DEFAULT false
);

-- Kinds of groups, and the names a group gives its homes (plural, with its singulars).
CREATE TABLE IF NOT EXISTS GroupTypes (
  GroupTypeID serial PRIMARY KEY,
  GroupType varchar(100),
  CreatedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS UnitNames (
  ID serial PRIMARY KEY,
  UnitNamePlural varchar(50),
  UnitNameSingular varchar(50),
  CreatedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- A group's plat map: the image's size and the areas drawn on it (ItemType a MappingTypes value,
-- RefID the home, common area, asset or sub-group; 0 for an area not yet bound).
CREATE TABLE IF NOT EXISTS PlatMappings (
  PolyID serial PRIMARY KEY,
  GroupID integer NOT NULL DEFAULT 0,
  ItemType integer NOT NULL DEFAULT 0,
  RefID integer NOT NULL DEFAULT 0,
  PolyData text,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- A contact's, board member's or vendor's choice of mail and email for a kind of correspondence.
CREATE TABLE IF NOT EXISTS MailingMatrixSettings (
  ID serial PRIMARY KEY,
  MailingMatrixID integer NOT NULL DEFAULT 0,
  UserType integer NOT NULL DEFAULT 0,
  RefID integer NOT NULL DEFAULT 0,
  Mail boolean NOT NULL DEFAULT false,
  Email boolean NOT NULL DEFAULT false,
  LastModified timestamp,
  ModifiedBy integer
);

-- Violations and notes, counted where a home or account may not be deleted.
CREATE TABLE IF NOT EXISTS Violations (
  ViolationID serial PRIMARY KEY,
  ClientID integer NOT NULL DEFAULT 0,
  UnitID integer NOT NULL DEFAULT 0,
  UnitAccountID integer NOT NULL DEFAULT 0,
  ViolationDate timestamp,
  IsDeleted boolean NOT NULL DEFAULT false,
  ViolationNumber varchar(50),
  KBItemID integer NOT NULL DEFAULT 0,
  ViolationType integer NOT NULL DEFAULT 0,
  Status integer NOT NULL DEFAULT 0,
  GroupID integer,
  KBCatID integer,
  InspectorID integer,
  ClosedDate timestamp,
  Print boolean,
  LocX integer,
  LocY integer,
  Latitude varchar,
  Longitude varchar,
  Description text,
  Source integer,
  AppealDate timestamp,
  RequiredAction text,
  AutoFines boolean,
  AutoFineStartDate timestamp,
  MonitoredReasonID integer
);

-- Rental management fees of a rental home and the kinds of them; sign-ins on the owner portal.
CREATE TABLE IF NOT EXISTS CaliberWebLoginLog (
  ID serial PRIMARY KEY,
  LoginID integer NOT NULL DEFAULT 0,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP
);

-- Payments applied to charges (the change of owner wizard, timelines, escrow documents).
CREATE TABLE IF NOT EXISTS AppliedPayments (
  ID serial PRIMARY KEY,
  ARTransChargeID integer,
  ARTransPaymentID integer,
  Amount numeric(19,4) DEFAULT 0,
  PostingDate timestamp,
  Reversed boolean NOT NULL DEFAULT false,
  ReversalDate timestamp,
  ModifiedBy integer,
  LastModified timestamp,
  IsDeleted boolean DEFAULT false,
  GLTransactionID integer,
  ApplicationType integer,
  PartialCreditReversal boolean NOT NULL DEFAULT false,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  RentalARTransactionID integer
);

-- What a contact row carries beside its names and address (CommonClasses.Contact).
-- Phone numbers linked to records (RefType 24 a contact) and the preferred languages.
CREATE TABLE IF NOT EXISTS LinkPhone (
  PhoneID integer NOT NULL,
  RefID integer NOT NULL DEFAULT 0,
  RefType integer NOT NULL DEFAULT 0
);
CREATE TABLE IF NOT EXISTS Languages (
  LanguageId serial PRIMARY KEY,
  Name varchar(100),
  ShowOrder integer NOT NULL DEFAULT 0,
  Available boolean NOT NULL DEFAULT false
);

-- Vehicles of a homeowner account (the primary user: a contact's first or second name, or a
-- family member), its passes, badges and keys and their kinds.
CREATE TABLE IF NOT EXISTS Vehicles (
  VehicleID serial PRIMARY KEY,
  UnitAccountID integer NOT NULL DEFAULT 0,
  ContactID integer NOT NULL DEFAULT 0,
  NameOption integer NOT NULL DEFAULT 0,
  FamilyMemberID integer NOT NULL DEFAULT 0,
  PrimaryUserName varchar(200),
  Make varchar(100),
  Model varchar(100),
  Year integer NOT NULL DEFAULT 0,
  Color varchar(50),
  License varchar(50),
  State varchar(50),
  ParkingSpace varchar(50),
  Sticker varchar(50),
  IsDeleted boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS PassesBadgesKeys (
  PBKID serial PRIMARY KEY,
  UnitAccountID integer NOT NULL DEFAULT 0,
  Type integer NOT NULL DEFAULT 0,
  IssuedDate timestamp,
  Expires timestamp,
  IssuedTo varchar(255),
  SerialNumber varchar(200),
  Note text,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Insurance policies of an association, a vendor or a home (RefType, RefID) and their kinds.
CREATE TABLE IF NOT EXISTS Insurance (
  InsuranceID serial PRIMARY KEY,
  Name varchar(200),
  RefType integer NOT NULL DEFAULT 0,
  RefID integer NOT NULL DEFAULT 0,
  InsuranceCompany varchar(200),
  PolicyNumber varchar(100),
  BeginDate timestamp,
  ExpirationDate timestamp,
  Amount numeric(19,4) NOT NULL DEFAULT 0,
  Deductible numeric(19,4) NOT NULL DEFAULT 0,
  HoldPaymentsOnExpiration boolean NOT NULL DEFAULT false,
  InsuranceTypeID integer NOT NULL DEFAULT 0,
  Notes text,
  AgentName varchar(100),
  AgentCompanyName varchar(100),
  Address1 varchar(200),
  Address2 varchar(200),
  City varchar(50),
  State varchar(50),
  ZipCode varchar(50),
  Country varchar(50),
  Phone varchar(50),
  Fax varchar(50),
  Cell varchar(50),
  Email varchar(100),
  MgmtCoAdditionalInsured boolean NOT NULL DEFAULT false,
  Resale boolean NOT NULL DEFAULT false,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Owners of several homes in an association and the accounts they hold.
CREATE TABLE IF NOT EXISTS LinkMultiUnitOwnerToUnitAccount (MUOID integer NOT NULL, UnitAccountID integer NOT NULL DEFAULT 0);

-- Chart of accounts categories; checks written on a bank account; budget lines on accounts.
CREATE TABLE IF NOT EXISTS Payments (
  PaymentID serial PRIMARY KEY,
  AccountID integer NOT NULL DEFAULT 0,
  CheckNumber varchar(20),
  CheckNumberSeries integer NOT NULL DEFAULT 0,
  IsDeleted boolean NOT NULL DEFAULT false,
  ClientID integer NOT NULL DEFAULT 0,
  PaymentGLAccountID integer NOT NULL DEFAULT 0,
  PaymentCCID integer NOT NULL DEFAULT 0,
  PayeeName varchar(400),
  PayeeType integer NOT NULL DEFAULT 0,
  PayeeID integer NOT NULL DEFAULT 0,
  PaymentType integer NOT NULL DEFAULT 0,
  Amount numeric(19,4) NOT NULL DEFAULT 0,
  PaymentDate timestamp,
  Memo varchar(400),
  PayeeAddress varchar(400),
  Printed boolean NOT NULL DEFAULT false,
  GLTransactionID integer NOT NULL DEFAULT 0,
  APBasis integer NOT NULL DEFAULT 0,
  Voided boolean NOT NULL DEFAULT false,
  VoidDate timestamp,
  VoidReason varchar(255),
  VoidGLTransactionID integer NOT NULL DEFAULT 0,
  BatchID integer NOT NULL DEFAULT 0,
  Manual boolean NOT NULL DEFAULT false,
  FromAPI boolean NOT NULL DEFAULT false,
  AcceptedAPI boolean NOT NULL DEFAULT false,
  ManualCheckNumSeries integer NOT NULL DEFAULT 0,
  StopPayment boolean NOT NULL DEFAULT false,
  StopPaymentBy integer NOT NULL DEFAULT 0,
  StopPaymentDate timestamp,
  StopPaymentReason varchar(255),
  Reconciled boolean NOT NULL DEFAULT false,
  CheckImage bytea,
  PositivePayBatchID integer NOT NULL DEFAULT 0,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  LastModified timestamp,
  ModifiedBy integer,
  PosPaySent boolean DEFAULT false,
  PosPayVoidSent boolean DEFAULT false,
  SubmittedToMutualPay boolean DEFAULT false
);

-- Maintenance problems (work orders) of a home; their statuses.
CREATE TABLE IF NOT EXISTS ProblemStatuses (
  StatusID serial PRIMARY KEY,
  Status varchar(100),
  BaseType integer NOT NULL DEFAULT 0,
  SystemType integer NOT NULL DEFAULT 0,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Open deposits of an association's bank account; alerts of a home sale (REDS) waiting on an account.
CREATE TABLE IF NOT EXISTS REDSAlertData (
  ID serial PRIMARY KEY,
  SourceID integer NOT NULL DEFAULT 0,
  UnitAccountID integer NOT NULL DEFAULT 0,
  Processed boolean NOT NULL DEFAULT false
);

-- Statements produced for an account.
CREATE TABLE IF NOT EXISTS Statements (
  StatementID serial PRIMARY KEY,
  ClientID integer NOT NULL DEFAULT 0,
  UnitAccountID integer NOT NULL DEFAULT 0,
  RefID integer NOT NULL DEFAULT 0,
  RefType integer NOT NULL DEFAULT 0,
  PreviousDate timestamp,
  StatementDate timestamp,
  StatementBLOB bytea,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer
);

-- Lockbox documents (check images, coupons) linked to AR transactions.
CREATE TABLE IF NOT EXISTS LinkARTransactionToLockboxDocument (
  ID serial PRIMARY KEY,
  ARTransactionID integer NOT NULL DEFAULT 0,
  DocumentID integer NOT NULL DEFAULT 0,
  DocType integer NOT NULL DEFAULT 0,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Architectural fee types, an association's posting code for each, the architectural processes
-- it uses, and the stages of notification processes.
CREATE TABLE IF NOT EXISTS ArchitecturalFeeTypes (
  FeeTypeID serial PRIMARY KEY,
  FeeTypeName varchar(100),
  IsDeleted boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS ClientArchitecturalFeeTypeSettings (
  ID serial PRIMARY KEY,
  ClientID integer NOT NULL DEFAULT 0,
  FeeTypeID integer NOT NULL DEFAULT 0,
  PostingCodeID integer NOT NULL DEFAULT 0
);
CREATE TABLE IF NOT EXISTS ClientArchitecturalAssignments (
  ID serial PRIMARY KEY,
  ClientID integer NOT NULL DEFAULT 0,
  ProcessID integer NOT NULL DEFAULT 0
);

-- Billing records of an association (which homes they bill, until when); budgets.
CREATE TABLE IF NOT EXISTS BillingRecords (
  BillingRecordID serial PRIMARY KEY,
  ClientID integer NOT NULL DEFAULT 0,
  StartDate timestamp,
  EndDate timestamp,
  IsDeleted boolean NOT NULL DEFAULT false,
  Name varchar(100),
  PostingCodeID integer,
  Description varchar(255),
  Amount numeric(19,4) DEFAULT 0,
  CalcType integer DEFAULT 0,
  PostingDay integer DEFAULT 1,
  Frequency integer DEFAULT 0,
  ACH boolean DEFAULT false,
  CostCenterID integer DEFAULT 0,
  BilledItemType integer DEFAULT 0,
  RecordNumber integer DEFAULT 0,
  AppendFrequency boolean DEFAULT false,
  AssetTypeID integer DEFAULT 0,
  TAcctID integer DEFAULT 0,
  UnitAccountID integer,
  RegularAssessment boolean,
  SpecialAssessment boolean,
  Rounding integer,
  RentalBRType integer
);

-- Tables and columns the billing group's procedures need on tables it does not own.

-- A client's statement definitions (StatementDefinition) and the transaction accounts each covers.
CREATE TABLE IF NOT EXISTS StatementDefinitions (
  StatementDefID serial PRIMARY KEY,
  ClientID integer,
  Name varchar(100),
  BankID integer,
  IncludeCoupons boolean DEFAULT false,
  ModifiedBy integer,
  LastModified timestamp,
  IsDeleted boolean DEFAULT false
);
CREATE TABLE IF NOT EXISTS StatementDefinitionTAs (StatementDefID integer NOT NULL, TAID integer);

-- A client's link to a transaction account carries its own ID (LoadClientTransactionAccountsLinking's LinkID).
CREATE TABLE IF NOT EXISTS LinkClientToTransactionAccount (
  ClientID integer,
  LinkID serial,
  TAcctID integer,
  ModifiedBy integer,
  LastModified timestamp,
  IsDefault boolean DEFAULT false,
  IsDeleted boolean DEFAULT false
);

-- The offsets saved for each printer and kind of document (coupons, statements).
CREATE TABLE IF NOT EXISTS PrinterSettings (
  PrinterSettingID serial PRIMARY KEY,
  DocType integer,
  Name varchar(255),
  AdjUpDown integer DEFAULT 0,
  AdjRightLeft integer DEFAULT 0,
  AdjFont integer DEFAULT 0,
  ModifiedBy integer,
  LastModified timestamp
);

-- The statement's address block offsets (StatementAdjustments): one row.
CREATE TABLE IF NOT EXISTS StatementAdjustments (
  ID serial PRIMARY KEY,
  RecUpDown integer DEFAULT 0,
  RecLeftRight integer DEFAULT 0,
  RecFont numeric(19,4) DEFAULT 0,
  RetUpDown integer DEFAULT 0,
  RetLeftRight integer DEFAULT 0,
  RetFont numeric(19,4) DEFAULT 0
);

-- A client's coupon output settings (ClientCouponSetting).
CREATE TABLE IF NOT EXISTS ClientCouponSettings (
  ID serial PRIMARY KEY,
  ClientID integer,
  ClientCouponTypeID integer DEFAULT 0,
  ClientCouponCode varchar(10),
  ClientVendorCode varchar(10),
  ClientCouponMailCode integer DEFAULT 0,
  BACClientCode varchar(10),
  BACClientSuffix varchar(10),
  BACIncludeTransAccount boolean DEFAULT false,
  Message1 varchar(40),
  Message2 varchar(40),
  IsDeleted boolean DEFAULT false,
  ModifiedBy integer,
  LastModified timestamp
);

-- Each posting of a billing record (SaveBillingRun), counted by GetBillingRunCount.
CREATE TABLE IF NOT EXISTS BillingRuns (
  BillingRunID serial PRIMARY KEY,
  BillingRecordID integer,
  ClientID integer,
  BatchID integer,
  RunDate timestamp,
  PostingDate timestamp,
  CreatedBy integer
);

-- The options a billing record import definition posts with (BillingRecordImportOptions).
CREATE TABLE IF NOT EXISTS BillingRecordImportOptions (
  BRImportID serial PRIMARY KEY,
  ImportDefID integer,
  ClientID integer,
  PostingCodeID integer,
  Description varchar(255),
  TransAcctID integer,
  CostCenterID integer,
  ACH boolean DEFAULT false,
  PaymentType integer,
  ModifiedBy integer,
  LastModified timestamp
);

-- A request made on a home's account for the accounting staff (AccountingRequest).
CREATE TABLE IF NOT EXISTS AccountingRequests (
  AccountingRequestID serial PRIMARY KEY,
  RequestText text,
  RequestType integer,
  RequestDate timestamp,
  ClientID integer,
  UnitID integer,
  UnitAccountID integer,
  ARTransactionID integer,
  TAcctID integer,
  Status integer,
  IsDeleted boolean DEFAULT false,
  CreatedBy integer,
  ModifiedBy integer,
  LastModified timestamp
);

CREATE TABLE IF NOT EXISTS Batch (
  BatchID serial PRIMARY KEY,
  BatchTypeID integer NOT NULL DEFAULT 0,
  ClientID integer NOT NULL DEFAULT 0,
  BatchDate timestamp DEFAULT LOCALTIMESTAMP,
  BatchDescription varchar(255),
  SupportingText text,
  ReportHTML text,
  CreatedBy integer
);

-- Time tracking entries (TT_SaveTimeEntry / TT_DeleteTimeEntry write them; TT_GetTimeEntries reads them).
CREATE TABLE IF NOT EXISTS TimeEntries (
  TimeID serial PRIMARY KEY,
  ClientID integer,
  TimeSpan integer,
  EntryDate timestamp,
  WorkUserID integer,
  Description text,
  IsBillable boolean DEFAULT false,
  Status varchar(50),
  TimeTypeID integer,
  Rate integer,
  IsDeleted boolean DEFAULT false,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  LastModified timestamp,
  ModifiedBy integer
);

-- The homeowner contact's columns that Contact (055) reads from the contact loads.
CREATE TABLE IF NOT EXISTS VendorNotes (
  VendorNoteID serial PRIMARY KEY,
  VendorID integer,
  Note text,
  NoteDate timestamp,
  InternalViewOnly boolean,
  BoardMembersOK boolean,
  AlertID integer,
  TaskID integer,
  CategoryID integer,
  AuthorID integer,
  IsJobRated boolean,
  IsAdminRated boolean,
  JobRating integer,
  AdminRating integer,
  GroupID integer,
  CreatedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS CouponLayoutItems (
  CouponLayoutID serial PRIMARY KEY,
  CouponSettingID integer,
  ItemType integer,
  LocX integer,
  LocY integer,
  Show boolean,
  LabelText text,
  DataText text,
  LabelFontFamily varchar,
  LabelFontSize real,
  LabelFontStyle integer,
  DataFontFamily varchar,
  DataFontSize real,
  DataFontStyle integer,
  Justified integer,
  LineSpacing integer,
  FromBottom real,
  FromBottomUnits integer,
  ItemTag varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS KBItemOverrides (
  ID serial PRIMARY KEY,
  ClientID integer,
  KBItemID integer,
  QuickPicker boolean,
  Score integer,
  RequiredAction text,
  Type integer,
  ReopenViolation boolean,
  ReopenViolationDays integer,
  ReopenViolationFrom integer,
  ProcessID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS PrintedDocuments (
  PDocID serial PRIMARY KEY,
  RefType integer,
  RefID integer,
  RecipientType integer,
  RecipientID integer,
  TemplateID integer,
  IsReprint boolean,
  IsPDF boolean,
  DocBLOB bytea,
  IsDeleted boolean NOT NULL DEFAULT false,
  DatePrinted timestamp DEFAULT LOCALTIMESTAMP,
  DateCreated timestamp DEFAULT now()
);

CREATE TABLE IF NOT EXISTS ProblemActions (
  PActionID serial PRIMARY KEY,
  ProblemID integer,
  Action varchar,
  ActionType integer,
  TemplateID integer,
  TemplateName varchar,
  ActionDate timestamp,
  DeadlineDate timestamp,
  Author varchar,
  Printed boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ViolationActions (
  VActionID serial PRIMARY KEY,
  ViolationID integer,
  ActionType integer,
  Action varchar,
  TemplateID integer,
  TemplateName varchar,
  RefType integer,
  RefID integer,
  StageID integer,
  ActionDate timestamp,
  ManualNextActionDate timestamp,
  Author varchar,
  Printed boolean,
  Source integer,
  RefDate timestamp,
  ExtendedProperties text,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Clients.AccountNumbersRun is a bit the program reads as a Boolean (Client, the lockbox files) and
-- GenerateAccountNumbers sets: held as boolean, false until the numbers are generated.
DO $$
BEGIN
  IF (SELECT data_type FROM information_schema.columns WHERE table_schema = current_schema() AND table_name = 'clients' AND column_name = 'accountnumbersrun') <> 'boolean' THEN
    DROP VIEW IF EXISTS ClientDetail CASCADE; -- db/procedures/objects.sql makes it again
    ALTER TABLE Clients ALTER COLUMN AccountNumbersRun TYPE boolean USING lower(coalesce(AccountNumbersRun::text, '')) IN ('1', 'true', 'yes');
  END IF;
END $$;
ALTER TABLE Clients ALTER COLUMN AccountNumbersRun SET DEFAULT false;
UPDATE Clients SET AccountNumbersRun = false WHERE AccountNumbersRun IS NULL;
ALTER TABLE Clients ALTER COLUMN AccountNumbersRun SET NOT NULL;

-- The phones objects keep (Phone: SavePhone, LoadPhones).
CREATE TABLE IF NOT EXISTS ExceptionBRLinks (ExceptionID integer NOT NULL, BillingRecordID integer);

-- The AP automation dates of the company are APAutomationDate values (an Integer enum), as MgmtCo
-- sends them to SaveMgmtCoSettings.
DO $$
DECLARE c text;
BEGIN
  FOREACH c IN ARRAY ARRAY['apautomation_posttogldate', 'apautomation_apapprovaldate', 'apautomation_managerapprovaldate'] LOOP
    IF (SELECT data_type FROM information_schema.columns WHERE table_schema = current_schema() AND table_name = 'mgmtcosettings' AND column_name = c) <> 'integer' THEN
      EXECUTE format('ALTER TABLE MgmtCoSettings ALTER COLUMN %I TYPE integer USING 0', c);
    END IF;
  END LOOP;
END $$;
CREATE TABLE IF NOT EXISTS Delinquencies (
  DelinquencyID serial PRIMARY KEY,
  ProcessID integer,
  StageID integer,
  IsDeleted boolean NOT NULL DEFAULT false,
  ClientID integer,
  GroupID integer,
  UnitID integer,
  UnitAccountID integer,
  TAcctID integer,
  DelinquencyDate timestamp,
  Description text,
  FeeAmount numeric(19,4),
  ManualProcessOnly boolean DEFAULT false,
  ManualReasonID integer,
  VendorID integer,
  Closed integer DEFAULT 0,
  DateClosed timestamp,
  AsOfDate timestamp,
  NextActionDate timestamp,
  BatchID integer,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  LastModified timestamp,
  ModifiedBy integer
);

CREATE TABLE IF NOT EXISTS LockboxRecords (
  RecordID serial PRIMARY KEY,
  BatchID integer,
  BankBatchID integer,
  ParentID bigint,
  UnitAccountID integer,
  ItemAmount numeric(19,4),
  PostingDate timestamp,
  Description text,
  RefNumber varchar,
  PostingCodeID integer,
  ARTransactionID integer,
  Matched boolean,
  Posted boolean,
  DoNotProcess boolean,
  Source integer,
  ExtraData text,
  ExternalID bigint,
  BankPrimaryKey bigint,
  BankDataType integer,
  BankDataSource varchar,
  MatchType varchar,
  BankAccountNumber bigint,
  ErrorMessage text,
  IsDeleted boolean NOT NULL DEFAULT false,
  ClientID integer
);
CREATE TABLE IF NOT EXISTS MaintenanceCompanyInvoices (
  MCInvoiceID serial PRIMARY KEY,
  ClientID integer,
  CaliberInvoiceID integer,
  ProblemID integer,
  InvoiceNumber varchar,
  InvoiceDate timestamp,
  Amount numeric(19,4),
  DueDate timestamp,
  Description text,
  EmployeeID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS BillingRecordItems (BillingRecordID integer NOT NULL, UnitID integer, Processed boolean NOT NULL DEFAULT false);

-- Payees that are neither vendors nor homeowners (ObjectTypes.OtherPayee, SaveOtherPayee).
CREATE TABLE IF NOT EXISTS OtherPayees (
  PayeeID serial PRIMARY KEY,
  ClientID integer NOT NULL DEFAULT 0,
  PayeeName varchar(100),
  Address1 varchar(100),
  Address2 varchar(100),
  City varchar(50),
  State varchar(20),
  Zip varchar(20),
  Country varchar(50),
  Phone varchar(30),
  Email varchar(255),
  TaxID varchar(50),
  Is1099 boolean NOT NULL DEFAULT false,
  CreatedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Approval overrides of an invoice (SaveApprovalOverride, LoadApprovalOverrides).
CREATE TABLE IF NOT EXISTS ApprovalOverrides (
  OverrideID serial PRIMARY KEY,
  InvoiceID integer NOT NULL DEFAULT 0,
  IsEnabled boolean NOT NULL DEFAULT true,
  BoardApprovedNum integer NOT NULL DEFAULT 0,
  CreatedBy integer,
  LastModified timestamp
);

-- Account terms of a vendor or an invoice (LoadAcctTerms).
CREATE TABLE IF NOT EXISTS AcctTerms (
  AcctTermID serial PRIMARY KEY,
  AcctTerm varchar(50),
  Days integer NOT NULL DEFAULT 0,
  IsDefault boolean NOT NULL DEFAULT false,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Vendors' insurance policies (SaveVendorInsurance, LoadVendorInsurance).
CREATE TABLE IF NOT EXISTS VendorInsurance (
  InsuranceID serial PRIMARY KEY,
  VendorID integer NOT NULL DEFAULT 0,
  InsuranceCompany varchar(100),
  PolicyNumber varchar(100),
  ExpirationDate timestamp,
  HoldPaymentsOnExpiration boolean NOT NULL DEFAULT false,
  Type integer NOT NULL DEFAULT 0,
  CreatedBy integer,
  LastModified timestamp,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS LinkInvoiceToPayment (
  LinkID serial PRIMARY KEY,
  InvoiceID integer NOT NULL DEFAULT 0,
  PaymentID integer NOT NULL DEFAULT 0,
  CreatedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- What a payment pays on each invoice line.
CREATE TABLE IF NOT EXISTS AppliedPaymentsAP (
  ID serial PRIMARY KEY,
  PaymentID integer NOT NULL DEFAULT 0,
  InvoiceID integer NOT NULL DEFAULT 0,
  LineItemID integer NOT NULL DEFAULT 0,
  PaymentGLAccount integer NOT NULL DEFAULT 0,
  CostCenterID integer NOT NULL DEFAULT 0,
  Amount numeric(19,4) NOT NULL DEFAULT 0,
  GLTransactionID integer NOT NULL DEFAULT 0,
  CreatedBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS Vendor1099 (
  ID serial PRIMARY KEY,
  VendorID integer NOT NULL DEFAULT 0,
  ClientID integer NOT NULL DEFAULT 0,
  Amount numeric(19,4) NOT NULL DEFAULT 0,
  PostingDate timestamp,
  Description text,
  CreatedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS VendorActivityTypes (
  ActivityTypeID serial PRIMARY KEY,
  ActivityType varchar(100),
  CreatedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS LinkVendorToActivityType (
  LinkID serial PRIMARY KEY,
  VendorID integer NOT NULL DEFAULT 0,
  ActivityTypeID integer NOT NULL DEFAULT 0
);

-- Vendor credits and what invoice lines they were applied to (SaveVendorCreditMemo, SaveVendorCreditApplication).
CREATE TABLE IF NOT EXISTS VendorCreditMemos (
  VendorCreditID serial PRIMARY KEY,
  ClientID integer NOT NULL DEFAULT 0,
  PayeeType integer NOT NULL DEFAULT 0,
  PayeeID integer NOT NULL DEFAULT 0,
  Description text,
  RefNumber varchar(50),
  Amount numeric(19,4) NOT NULL DEFAULT 0,
  PostToGLDate timestamp,
  PostToGL boolean NOT NULL DEFAULT false,
  EntryDate timestamp,
  CreditGLAccountID integer NOT NULL DEFAULT 0,
  DebitGLAccountID integer NOT NULL DEFAULT 0,
  GLTransactionID integer NOT NULL DEFAULT 0,
  CostCenterID integer NOT NULL DEFAULT 0,
  Is1099Item boolean NOT NULL DEFAULT false,
  VoidGLTransactionID integer NOT NULL DEFAULT 0,
  CreatedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS VendorCreditApplications (
  VendorCreditItemID serial PRIMARY KEY,
  VendorCreditID integer NOT NULL DEFAULT 0,
  InvoiceID integer NOT NULL DEFAULT 0,
  InvoiceLineItemID integer NOT NULL DEFAULT 0,
  AppliedAmount numeric(19,4) NOT NULL DEFAULT 0,
  CreatedBy integer,
  ModifiedBy integer,
  LastModified timestamp,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Central disbursing's settings (one row: the disbursing company on its checks) and the links of
-- central disbursing payments to the association invoices they pay (SaveCDSettings, SaveCDPaymentLink).
CREATE TABLE IF NOT EXISTS CDSettings (
  CDSettingID serial PRIMARY KEY,
  CheckName varchar(100),
  Address1 varchar(100),
  Address2 varchar(100),
  City varchar(50),
  State varchar(20),
  Zip varchar(20),
  Country varchar(50),
  UseDefaultCheckSettings boolean NOT NULL DEFAULT true,
  CheckSettingID integer NOT NULL DEFAULT 0,
  TaxIDNumber varchar(50),
  StateTaxID varchar(50),
  PhoneNumber varchar(30),
  FirstSignerID integer NOT NULL DEFAULT 0,
  SecondSignerID integer NOT NULL DEFAULT 0,
  ModifiedBy integer
);

CREATE TABLE IF NOT EXISTS CDPaymentLinks (
  ID serial PRIMARY KEY,
  CDPaymentID integer NOT NULL DEFAULT 0,
  OriginalPaymentID integer NOT NULL DEFAULT 0,
  CDInvoiceID integer NOT NULL DEFAULT 0,
  CreatedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- A vendor's (or other payee's) account number at an association (SaveCDVendorLinks).
-- The payment log (WriteLog) and the association's default AP account (SaveDefaultAPAccount).
CREATE TABLE IF NOT EXISTS APLog (
  LogID serial PRIMARY KEY,
  RefType integer NOT NULL DEFAULT 0,
  RefID integer NOT NULL DEFAULT 0,
  Action varchar(100),
  UserID integer,
  Description text,
  LogDate timestamp DEFAULT LOCALTIMESTAMP
);
-- Check images of a payment's pages (CreatePaymentImage, GetCheckImages): ImageType 0 the check, 1 the stub.
CREATE TABLE IF NOT EXISTS PaymentImages (
  PaymentImageID serial PRIMARY KEY,
  PaymentID integer NOT NULL DEFAULT 0,
  PageNumber integer NOT NULL DEFAULT 0,
  ImageType integer NOT NULL DEFAULT 0,
  ImageBLOB bytea,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP
);
-- Note categories of a note type (LoadNoteCategories, SaveNoteCategory).
CREATE TABLE IF NOT EXISTS NoteCategories (
  CategoryID serial PRIMARY KEY,
  NoteType integer NOT NULL DEFAULT 0,
  CategoryName varchar(100),
  IsDeleted boolean NOT NULL DEFAULT false,
  CreatedBy integer
);

-- The new AP process (060 APData): approval processes, their stages, the associations that use them,
-- stage setups, options, and the actions taken on invoices.
CREATE TABLE IF NOT EXISTS APProcesses (
  ProcessID serial PRIMARY KEY,
  ProcessName varchar(100),
  IsDefault boolean NOT NULL DEFAULT false,
  IsCurrent boolean NOT NULL DEFAULT true,
  ParentID integer NOT NULL DEFAULT 0,
  CreatedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS APClientLinks (
  LinkID serial PRIMARY KEY,
  ProcessID integer NOT NULL DEFAULT 0,
  ClientID integer NOT NULL DEFAULT 0,
  IsDeleted boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS ProcessStages (
  StageID serial PRIMARY KEY,
  ProcessID integer NOT NULL DEFAULT 0,
  StageName varchar(100),
  StageType smallint NOT NULL DEFAULT 0,
  IsRestricted boolean NOT NULL DEFAULT false,
  ApprovalCount smallint NOT NULL DEFAULT 0,
  ApprovalOrder smallint NOT NULL DEFAULT 0,
  RequirePrevious boolean NOT NULL DEFAULT false,
  Active boolean NOT NULL DEFAULT true,
  IsDeleted boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS AdvancedSetups (
  SetupID serial PRIMARY KEY,
  StageID integer NOT NULL DEFAULT 0,
  ClientID integer NOT NULL DEFAULT 0,
  Amount numeric(19,4) NOT NULL DEFAULT 0,
  AccountID integer NOT NULL DEFAULT 0,
  IsDeleted boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS APAdditionalOptions (
  AdditionalOptionsID serial PRIMARY KEY,
  ProcessID integer NOT NULL DEFAULT 0,
  AutoCheckPostToGL boolean NOT NULL DEFAULT false,
  AutoReadyToPayOnFinalApproval boolean NOT NULL DEFAULT false,
  AllowBoardApprovalManual boolean NOT NULL DEFAULT false,
  AutoHomeownerRefundReadyToPay boolean NOT NULL DEFAULT false,
  IsDeleted boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS InvoiceActions (
  ActionID serial PRIMARY KEY,
  InvoiceID integer NOT NULL DEFAULT 0,
  StageID integer NOT NULL DEFAULT 0,
  ActionType integer NOT NULL DEFAULT 0,
  ActionTakenDate timestamp,
  ActionText varchar(500),
  Reversed boolean NOT NULL DEFAULT false,
  ReversalID integer NOT NULL DEFAULT 0,
  GLTransactionID integer NOT NULL DEFAULT 0,
  TakenBy integer,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS DefaultImportDefinitions (
  ImportDefinitionID serial PRIMARY KEY,
  ImportTypeID integer,
  DefinitionName varchar(255),
  DefinitionBlob bytea,
  CreatedBy integer
);

-- Lockbox records of the bank batches (Common_Objects.LockboxRecord), and the copy taken before a
-- batch is posted again (LockboxRecordsBak, this group's: INSERT ... SELECT * FROM LockboxRecords).
CREATE TABLE IF NOT EXISTS LockboxRecordsBak (LIKE LockboxRecords);
ALTER TABLE LockboxRecordsBak ALTER COLUMN RecordID DROP NOT NULL;
CREATE TABLE IF NOT EXISTS PDocuments (
  PDocID serial PRIMARY KEY,
  RefID integer,
  RefType integer,
  Name varchar(255),
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean DEFAULT false
);

CREATE TABLE IF NOT EXISTS DivisionTypes (DivisionTypeID serial PRIMARY KEY, DivisionType varchar(100));

-- The clients and groups an employee who does not see all data is assigned to (frmUsers).
CREATE TABLE IF NOT EXISTS UserAssignments (EmployeeID integer NOT NULL, AssignType integer NOT NULL, AssignID integer NOT NULL);

-- Per-user values by number (Data.SaveUserSetting / GetUserSetting).
CREATE TABLE IF NOT EXISTS UserSettings (UserID integer NOT NULL, SettingID integer NOT NULL, SettingValue text);

-- Errors the program reports through InsertGeneralErrorLog (081 ErrorReporting).
CREATE TABLE IF NOT EXISTS GeneralErrorLog (
  GeneralErrorLogID serial PRIMARY KEY,
  RefType integer,
  RefID integer,
  ErrorMessage text,
  StackTrace text,
  AdditionalInfo text,
  UserID integer,
  MachineName varchar(100),
  MachineUser varchar(100),
  LogDate timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

-- Daily tasks (086_Tasks: SaveTask, GetTasks, GetSingleTask, DeleteTaskSeries).
CREATE TABLE IF NOT EXISTS Tasks (
  TaskID serial PRIMARY KEY,
  TaskName varchar,
  TaskDesc text,
  TypeID integer,
  IsRecurring boolean NOT NULL DEFAULT false,
  StartDate timestamp,
  EndDate timestamp,
  AllDay boolean NOT NULL DEFAULT false,
  ActiveDays varchar,
  GeneratePopup boolean NOT NULL DEFAULT false,
  Source integer,
  RefType integer,
  RefID integer,
  ClientID integer,
  CreatedByID integer,
  IsDeleted boolean NOT NULL DEFAULT false,
  TemplateTaskID integer NOT NULL DEFAULT 0,
  LastGenerated timestamp,
  IsCompleted boolean NOT NULL DEFAULT false,
  CompletedBy integer,
  DateCompleted timestamp,
  UntilCompleted boolean NOT NULL DEFAULT false,
  StatusID integer,
  DaySelection integer,
  NextDisplayDate timestamp,
  DisplayStart timestamp,
  DisplayEnd timestamp,
  Frequency integer
);

-- The employees a task is shown to (CreateTaskEmployeeLink, DeleteTaskEmployeeLinks, GetTaskLinkedEmployees).
CREATE TABLE IF NOT EXISTS TaskEmployeeLinks (LinkID serial PRIMARY KEY, TaskID integer, EmployeeID integer);

-- Task categories and their colours (SaveTaskType, GetTaskTypes).
CREATE TABLE IF NOT EXISTS TaskTypes (
  TypeID serial PRIMARY KEY,
  TypeName varchar,
  TypeDesc varchar,
  SystemType boolean NOT NULL DEFAULT false,
  IsDeleted boolean NOT NULL DEFAULT false,
  NameColor integer,
  TextColor integer,
  BackgroundColor integer,
  IsLocked boolean NOT NULL DEFAULT false,
  IsDefault boolean NOT NULL DEFAULT false,
  ShowInCaliber boolean NOT NULL DEFAULT true,
  CreatedBy integer
);

-- A user's own colours for a task category (SaveTaskColorOverride).
CREATE TABLE IF NOT EXISTS TaskTypeColorOverrides (
  OverrideID serial PRIMARY KEY,
  UserID integer,
  TypeID integer,
  TitleColor integer,
  BodyColor integer,
  BackgroundColor integer
);

-- Task statuses (SaveTaskStatus, GetTaskStatuses).
CREATE TABLE IF NOT EXISTS TaskStatuses (
  TaskStatusID serial PRIMARY KEY,
  StatusName varchar,
  StatusDesc varchar,
  IsCompleting boolean NOT NULL DEFAULT false,
  IsDeleted boolean NOT NULL DEFAULT false,
  IsSystem boolean NOT NULL DEFAULT false,
  CreatedBy integer
);

-- A user's task-panel settings (SaveTaskSettings, LoadTaskSettings).
CREATE TABLE IF NOT EXISTS TaskSettings (
  SettingID serial PRIMARY KEY,
  UserID integer,
  MilitaryTime boolean NOT NULL DEFAULT false,
  AutoRefresh boolean NOT NULL DEFAULT false,
  AutoScroll boolean NOT NULL DEFAULT false,
  DayStartHour integer,
  DayStartMinute integer,
  DayEndHour integer,
  DayEndMinute integer,
  HideTimeMessage boolean NOT NULL DEFAULT false,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- An alert handed to one user (CreateAlertSubscription, CreateAlertMessageLink, GetNewUserAlerts,
-- SetAlertLinkHandled; Alert.SetReminderDate and frmMain update Handled, IsDisplayed, DisplayOn).
CREATE TABLE IF NOT EXISTS AlertLinks (
  AlertLinkID serial PRIMARY KEY,
  AlertID integer,
  UserID integer,
  UserType integer,
  Handled boolean NOT NULL DEFAULT false,
  IsDisplayed boolean NOT NULL DEFAULT false,
  DisplayOn timestamp,
  HandledDate timestamp
);

-- A user's subscription to an alert kind (SaveAlertSubscription, LoadUserSubscriptions, CreateSubscriptions).
CREATE TABLE IF NOT EXISTS AlertSubscriptions (
  SubscriptionID serial PRIMARY KEY,
  AlertTypeID integer,
  UserID integer,
  Enabled boolean NOT NULL DEFAULT true,
  ModifiedBy integer
);

-- The stages of a master architectural process (ARC_SaveStage, ARC_LoadStagesForProcess).
CREATE TABLE IF NOT EXISTS ARC_Stages (
  StageID serial PRIMARY KEY,
  ProcessID integer,
  Name varchar(200),
  Code varchar(50),
  StatusText varchar(100),
  StageType integer,
  ResponsibleParty integer,
  SendEmail boolean NOT NULL DEFAULT false,
  EmailOnArrival boolean NOT NULL DEFAULT false,
  EmailOnDeparture boolean NOT NULL DEFAULT false,
  SendLetter boolean NOT NULL DEFAULT false,
  LetterOnArrival boolean NOT NULL DEFAULT false,
  LetterOnDeparture boolean NOT NULL DEFAULT false,
  CriticalPath boolean NOT NULL DEFAULT false,
  Instructions text,
  InternalNotes text,
  BoardOK boolean NOT NULL DEFAULT false,
  MgmtCoApproval boolean NOT NULL DEFAULT false,
  BoardApproval boolean NOT NULL DEFAULT false,
  BoardVoting boolean NOT NULL DEFAULT false,
  ARCApproval boolean NOT NULL DEFAULT false,
  ARCVoting boolean NOT NULL DEFAULT false,
  Duration integer,
  ExpiryAction integer,
  ApproveNextStageID integer,
  RejectNextStageID integer,
  OtherStages text,
  SendExpiryWarnings boolean NOT NULL DEFAULT false,
  Warning1 boolean NOT NULL DEFAULT false,
  Warning1Days integer,
  Warning2 boolean NOT NULL DEFAULT false,
  Warning2Days integer,
  Warning3 boolean NOT NULL DEFAULT false,
  Warning3Days integer,
  AllowHold boolean NOT NULL DEFAULT false,
  DefaultStatusID integer,
  CreatedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- E-mail settings, global or an employee's, by e-mail type (SaveEmailSetting, GetEmailSetting).
CREATE TABLE IF NOT EXISTS EmailSettings (
  EmailSettingID serial PRIMARY KEY,
  IsGlobal boolean NOT NULL DEFAULT false,
  ClientID integer,
  CustomerID integer,
  EmailType integer,
  FromEmail varchar,
  FromDomain varchar,
  FromDisplayName varchar,
  ReplyToEmail varchar,
  ReplyToDisplayName varchar,
  UseManager boolean NOT NULL DEFAULT false,
  CcAddresses text,
  Subject text,
  Body text,
  ReturnReceipt boolean NOT NULL DEFAULT false,
  EmployeeID integer
);

-- Kinds of time of the time tracking (SaveTimeType; listed by LoadTimeTypes).
CREATE TABLE IF NOT EXISTS TimeTypes (
  TimeTypeID serial PRIMARY KEY,
  Name varchar,
  Rate numeric(19,4),
  Billable boolean NOT NULL DEFAULT false,
  Description varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- An employee's e-mail signatures (SaveEmployeeEmailSignature; deleted through DeleteObject 94).
CREATE TABLE IF NOT EXISTS EmployeeEmailSignatures (
  SignatureID serial PRIMARY KEY,
  EmployeeID integer,
  Name varchar,
  RTF text,
  IsDefault boolean NOT NULL DEFAULT false,
  AutoAdd boolean NOT NULL DEFAULT false,
  CreatedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The e-mail provider's key, kept encrypted (GetEmailProviderCredentials reads "key").
CREATE TABLE IF NOT EXISTS EmailProviderCredentials (CredentialID serial PRIMARY KEY, "key" text);

-- The templates marked default, for every association (ClientID 0) or one (SaveDefaultTemplate, GetTemplateDefaultStatus,
-- GetDefaultWorkOrderTemplate).
CREATE TABLE IF NOT EXISTS DefaultTemplates (
  DefaultTemplateID serial PRIMARY KEY,
  ClientID integer NOT NULL DEFAULT 0,
  TemplateID integer,
  IsDeleted boolean NOT NULL DEFAULT false,
  ModifiedBy integer
);

-- AP automation: what the outside payment providers' integration writes on the data server (not here) about the payments
-- the program sends them (Payments rows of PaymentType -9 Veltalix, -10 Avid): the providers' batches and their status
-- history, the payments each batch holds (the provider's ID, status and method for the Payments row) and their status
-- history, the child payments Avid splits a payment into, and each provider's statuses with their chart colours.
CREATE TABLE IF NOT EXISTS APAutomationBatches (
  BatchID serial PRIMARY KEY,
  PaymentType integer NOT NULL DEFAULT 0,
  ClientID integer NOT NULL DEFAULT 0,
  ProviderBatchID varchar(100),
  BatchStatus varchar(50),
  RelatedBatchID integer NOT NULL DEFAULT 0,
  Notes text,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  LastModified timestamp
);
CREATE TABLE IF NOT EXISTS APAutomationBatchHistory (
  BatchHistoryID serial PRIMARY KEY,
  BatchID integer NOT NULL DEFAULT 0,
  BatchStatus varchar(50),
  Notes text,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP
);
CREATE TABLE IF NOT EXISTS APAutomationBatchPayments (
  BatchPaymentID serial PRIMARY KEY,
  BatchID integer NOT NULL DEFAULT 0,
  PaymentID integer NOT NULL DEFAULT 0,
  ProviderPaymentID integer NOT NULL DEFAULT 0,
  PaymentStatus varchar(50),
  PaymentMethod varchar(50),
  SubmissionDate timestamp,
  Notes text,
  LastModified timestamp
);
CREATE TABLE IF NOT EXISTS APAutomationPaymentHistory (
  PaymentHistoryID serial PRIMARY KEY,
  BatchPaymentID integer NOT NULL DEFAULT 0,
  PaymentStatus varchar(50),
  Notes text,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP
);
CREATE TABLE IF NOT EXISTS APAutomationChildPayments (
  ChildPaymentID serial PRIMARY KEY,
  BatchPaymentID integer NOT NULL DEFAULT 0,
  AvidChildPaymentID integer NOT NULL DEFAULT 0,
  AvidChildPaymentStatus varchar(50),
  AvidChildPaymentMethod varchar(50),
  AvidChildPaymentAmount numeric(19,4) NOT NULL DEFAULT 0,
  Notes text,
  PaymentEventBody text,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP
);
CREATE TABLE IF NOT EXISTS APAutomationStatuses (
  StatusID serial PRIMARY KEY,
  PaymentType integer NOT NULL DEFAULT 0,
  StatusName varchar(50),
  StatusColor varchar(20)
);

-- frmGroupLockboxSettings: a group's lockbox posting codes and the transaction account (-1: all) their payments go to.
CREATE TABLE IF NOT EXISTS GroupLockboxSettings (
  LinkID serial PRIMARY KEY,
  GroupID integer NOT NULL DEFAULT 0,
  PostingCodeID integer NOT NULL DEFAULT 0,
  TAcctID integer NOT NULL DEFAULT 0,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- 074 PrintEngine's letters to homeowner contacts join "NextDuesAmount n ON ua.UnitAccountID = n.UnitAccountID": each
-- homeowner account's next dues amount.
CREATE OR REPLACE VIEW NextDuesAmount AS SELECT ua.UnitAccountID, coalesce(ua.NextDuesAmount, 0) AS NextDuesAmount FROM UnitAccounts ua;

-- T-SQL's LEN of a number counts its characters (the print engine's letters to homeowner contacts take the LEN of the
-- association's default TAcctID; the stand-in sends LEN as length).
CREATE OR REPLACE FUNCTION length(integer) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT length($1::text)';
