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
