-- Columns that the shell group's procedures (db/procedures/shell.sql: the portfolio tree, search,
-- dashboards, users, settings) read and write on tables other groups own. Loaded after every
-- owner's file, so each table and column is added only where it is still missing.

CREATE TABLE IF NOT EXISTS Divisions (DivisionID serial PRIMARY KEY);
ALTER TABLE Divisions ADD COLUMN IF NOT EXISTS Name varchar(100);
ALTER TABLE Divisions ADD COLUMN IF NOT EXISTS ParentID integer NOT NULL DEFAULT 0;
ALTER TABLE Divisions ADD COLUMN IF NOT EXISTS DivisionType integer NOT NULL DEFAULT 0;
ALTER TABLE Divisions ADD COLUMN IF NOT EXISTS MainModule integer NOT NULL DEFAULT 0;
ALTER TABLE Divisions ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS DivisionTypes (DivisionTypeID serial PRIMARY KEY);
ALTER TABLE DivisionTypes ADD COLUMN IF NOT EXISTS DivisionType varchar(100);

ALTER TABLE Clients ADD COLUMN IF NOT EXISTS ClientType integer NOT NULL DEFAULT 0;
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS ParentType integer NOT NULL DEFAULT 0;
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS ParentID integer NOT NULL DEFAULT 0;
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS DivisionID integer NOT NULL DEFAULT 0;
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS ManagerID integer NOT NULL DEFAULT 0;
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS EIN varchar(20);
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS StateTaxID varchar(20);
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS OfficialAddress1 varchar(100);
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS OfficialAddress2 varchar(100);
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS OfficialCity varchar(50);
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS OfficialState varchar(20);
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS OfficialZip varchar(20);
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS OfficialCountry varchar(50);
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS BillingAddress1 varchar(100);
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS BillingAddress2 varchar(100);
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS BillingCity varchar(50);
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS BillingState varchar(20);
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS BillingZip varchar(20);
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS BillingCountry varchar(50);
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS APBasis integer NOT NULL DEFAULT 0;
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS Active varchar(100);
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS Website varchar(255);

CREATE TABLE IF NOT EXISTS Groups (GroupID serial PRIMARY KEY);
ALTER TABLE Groups ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE Groups ADD COLUMN IF NOT EXISTS ParentType integer NOT NULL DEFAULT 1;
ALTER TABLE Groups ADD COLUMN IF NOT EXISTS ParentID integer NOT NULL DEFAULT 0;
ALTER TABLE Groups ADD COLUMN IF NOT EXISTS GroupName varchar(100);
ALTER TABLE Groups ADD COLUMN IF NOT EXISTS GroupCode varchar(20);
ALTER TABLE Groups ADD COLUMN IF NOT EXISTS GroupType integer NOT NULL DEFAULT 0;
ALTER TABLE Groups ADD COLUMN IF NOT EXISTS UnitNamePlural varchar(50);
ALTER TABLE Groups ADD COLUMN IF NOT EXISTS UnitNameSingular varchar(50);
ALTER TABLE Groups ADD COLUMN IF NOT EXISTS UnitUniqueField varchar(50);
ALTER TABLE Groups ADD COLUMN IF NOT EXISTS UnitUniqueName varchar(50);
ALTER TABLE Groups ADD COLUMN IF NOT EXISTS CostCenterID integer;
ALTER TABLE Groups ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

ALTER TABLE Units ADD COLUMN IF NOT EXISTS Block varchar(20);
ALTER TABLE Units ADD COLUMN IF NOT EXISTS Address2 varchar(100);
ALTER TABLE Units ADD COLUMN IF NOT EXISTS City varchar(50);
ALTER TABLE Units ADD COLUMN IF NOT EXISTS State varchar(20);
ALTER TABLE Units ADD COLUMN IF NOT EXISTS ZipCode varchar(20);
ALTER TABLE Units ADD COLUMN IF NOT EXISTS Country varchar(50);
ALTER TABLE Units ADD COLUMN IF NOT EXISTS DriveOrder integer NOT NULL DEFAULT 0;

ALTER TABLE UnitAccounts ADD COLUMN IF NOT EXISTS AccountType integer NOT NULL DEFAULT 0;
ALTER TABLE UnitAccounts ADD COLUMN IF NOT EXISTS StartDate timestamp;
ALTER TABLE UnitAccounts ADD COLUMN IF NOT EXISTS EndDate timestamp;
ALTER TABLE UnitAccounts ADD COLUMN IF NOT EXISTS IsCurrent boolean NOT NULL DEFAULT true;
ALTER TABLE UnitAccounts ADD COLUMN IF NOT EXISTS SecurityCode varchar(30);

ALTER TABLE Contacts ADD COLUMN IF NOT EXISTS Email varchar(255);
ALTER TABLE Contacts ADD COLUMN IF NOT EXISTS Address1 varchar(100);
ALTER TABLE Contacts ADD COLUMN IF NOT EXISTS City varchar(50);
ALTER TABLE Contacts ADD COLUMN IF NOT EXISTS State varchar(20);
ALTER TABLE Contacts ADD COLUMN IF NOT EXISTS ZipCode varchar(20);
ALTER TABLE LinkContactToUnitAccount ADD COLUMN IF NOT EXISTS IsOwner boolean NOT NULL DEFAULT false;
ALTER TABLE LinkContactToUnitAccount ADD COLUMN IF NOT EXISTS IsOccupant boolean NOT NULL DEFAULT false;
ALTER TABLE LinkContactToUnitAccount ADD COLUMN IF NOT EXISTS IsPrimary boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS CommonAreas (CommonAreaID serial PRIMARY KEY);
ALTER TABLE CommonAreas ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE CommonAreas ADD COLUMN IF NOT EXISTS GroupID integer;
ALTER TABLE CommonAreas ADD COLUMN IF NOT EXISTS Name varchar(100);
ALTER TABLE CommonAreas ADD COLUMN IF NOT EXISTS Description text;
ALTER TABLE CommonAreas ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS Vendors (VendorID serial PRIMARY KEY);
ALTER TABLE Vendors ADD COLUMN IF NOT EXISTS CompanyName varchar(100);
ALTER TABLE Vendors ADD COLUMN IF NOT EXISTS Location varchar(100);
ALTER TABLE Vendors ADD COLUMN IF NOT EXISTS DBA varchar(100);
ALTER TABLE Vendors ADD COLUMN IF NOT EXISTS PrimaryContactName varchar(100);
ALTER TABLE Vendors ADD COLUMN IF NOT EXISTS VendorCode varchar(30);
ALTER TABLE Vendors ADD COLUMN IF NOT EXISTS TaxID varchar(20);
ALTER TABLE Vendors ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS Accounts (AccountID serial PRIMARY KEY);
ALTER TABLE Accounts ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE Accounts ADD COLUMN IF NOT EXISTS AccountNumber varchar(30);
ALTER TABLE Accounts ADD COLUMN IF NOT EXISTS AccountName varchar(100);
ALTER TABLE Accounts ADD COLUMN IF NOT EXISTS AccountTypeID integer;
ALTER TABLE Accounts ADD COLUMN IF NOT EXISTS Description text;
ALTER TABLE Accounts ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

ALTER TABLE Employees ADD COLUMN IF NOT EXISTS Prefix varchar(50);
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS Suffix varchar(50);
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS Address1 varchar(100);
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS Address2 varchar(100);
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS City varchar(100);
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS State varchar(50);
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS Zip varchar(50);
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS Country varchar(50);
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS Phone varchar(50);
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS Mobile varchar(50);
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS Fax varchar(50);
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS Company varchar(100);
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS Title varchar(200);
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS IsManager boolean NOT NULL DEFAULT false;
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS AllData boolean NOT NULL DEFAULT false;
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS NotifyUserID integer;
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS CoveringUserID integer;
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS ExternalID varchar(50);
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS AuthCheckSigner boolean NOT NULL DEFAULT false;
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS Active boolean NOT NULL DEFAULT true;
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS AssignedDivisions boolean NOT NULL DEFAULT false;
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS SupportSiteUser boolean NOT NULL DEFAULT false;
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS SupportSiteAdmin boolean NOT NULL DEFAULT false;
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS UseDefaultEmailClient boolean NOT NULL DEFAULT false;
ALTER TABLE Employees ADD COLUMN IF NOT EXISTS HourlyRate numeric(19,4);

ALTER TABLE RoleProperties ADD COLUMN IF NOT EXISTS Description text;
ALTER TABLE RoleProperties ADD COLUMN IF NOT EXISTS AccountingFunction boolean NOT NULL DEFAULT false;
ALTER TABLE RoleProperties ADD COLUMN IF NOT EXISTS ExpressOnly boolean NOT NULL DEFAULT false;
ALTER TABLE Roles ADD COLUMN IF NOT EXISTS CreatedBy integer;

-- The clients and groups an employee who does not see all data is assigned to (frmUsers).
CREATE TABLE IF NOT EXISTS UserAssignments (EmployeeID integer NOT NULL, AssignType integer NOT NULL, AssignID integer NOT NULL);

-- Per-user values by number (Data.SaveUserSetting / GetUserSetting).
CREATE TABLE IF NOT EXISTS UserSettings (UserID integer NOT NULL, SettingID integer NOT NULL);
ALTER TABLE UserSettings ADD COLUMN IF NOT EXISTS SettingValue text;

-- Program versions shown by frmVersions and frmWhatsNew.
CREATE TABLE IF NOT EXISTS Versions (VersionID serial PRIMARY KEY);
ALTER TABLE Versions ADD COLUMN IF NOT EXISTS VersionNumber varchar(30);
ALTER TABLE Versions ADD COLUMN IF NOT EXISTS VersionDate timestamp;
ALTER TABLE Versions ADD COLUMN IF NOT EXISTS URL varchar(255);
ALTER TABLE Versions ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- Fact sheet items of the dashboards and each employee's choice of them.
CREATE TABLE IF NOT EXISTS FactSheetItems (ID serial PRIMARY KEY);
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS Field varchar(100);
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS Dashboard boolean NOT NULL DEFAULT true;
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS DashboardLevel integer NOT NULL DEFAULT 0;
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS DisplayOrder integer NOT NULL DEFAULT 0;
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS Mobile boolean NOT NULL DEFAULT false;
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS API boolean NOT NULL DEFAULT false;
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS Edit boolean NOT NULL DEFAULT false;
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS Editable boolean NOT NULL DEFAULT false;
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS SourceTable varchar(100);
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS SourceColumn varchar(100);
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS SourceIDColumn varchar(100);
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS JoinTable varchar(100);
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS JoinColumn varchar(100);
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS JoinIDColumn varchar(100);
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS StoredProc varchar(100);
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS CFTypeID integer;
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS LastModified timestamp;
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS ModifiedBy integer;
CREATE TABLE IF NOT EXISTS FactSheetItemUserPreferences (FactSheetItemID integer NOT NULL, EmployeeID integer NOT NULL);
ALTER TABLE FactSheetItemUserPreferences ADD COLUMN IF NOT EXISTS Show boolean;
ALTER TABLE FactSheetItemUserPreferences ADD COLUMN IF NOT EXISTS ShowOnDashboard boolean;
ALTER TABLE FactSheetItemUserPreferences ADD COLUMN IF NOT EXISTS ShowOnFactSheet boolean;

CREATE TABLE IF NOT EXISTS AccountTypes (AccountTypeID serial PRIMARY KEY);
ALTER TABLE AccountTypes ADD COLUMN IF NOT EXISTS AccountType varchar(50);

-- Each client's map type (frmMappingTypes).
ALTER TABLE Clients ADD COLUMN IF NOT EXISTS MapType integer NOT NULL DEFAULT 0;

ALTER TABLE Languages ADD COLUMN IF NOT EXISTS Name varchar(100);
ALTER TABLE Languages ADD COLUMN IF NOT EXISTS ShowOrder integer NOT NULL DEFAULT 0;
ALTER TABLE Languages ADD COLUMN IF NOT EXISTS Available boolean NOT NULL DEFAULT false;

-- Errors the program reports through InsertGeneralErrorLog (081 ErrorReporting).
CREATE TABLE IF NOT EXISTS GeneralErrorLog (GeneralErrorLogID serial PRIMARY KEY);
ALTER TABLE GeneralErrorLog ADD COLUMN IF NOT EXISTS RefType integer;
ALTER TABLE GeneralErrorLog ADD COLUMN IF NOT EXISTS RefID integer;
ALTER TABLE GeneralErrorLog ADD COLUMN IF NOT EXISTS ErrorMessage text;
ALTER TABLE GeneralErrorLog ADD COLUMN IF NOT EXISTS StackTrace text;
ALTER TABLE GeneralErrorLog ADD COLUMN IF NOT EXISTS AdditionalInfo text;
ALTER TABLE GeneralErrorLog ADD COLUMN IF NOT EXISTS UserID integer;
ALTER TABLE GeneralErrorLog ADD COLUMN IF NOT EXISTS MachineName varchar(100);
ALTER TABLE GeneralErrorLog ADD COLUMN IF NOT EXISTS MachineUser varchar(100);
ALTER TABLE GeneralErrorLog ADD COLUMN IF NOT EXISTS LogDate timestamp NOT NULL DEFAULT LOCALTIMESTAMP;

-- The search names custom fields are grouped under in frmSearch (LoadCFSearchTypes).
CREATE TABLE IF NOT EXISTS CFSearchTypes (ID serial PRIMARY KEY);
ALTER TABLE CFSearchTypes ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
ALTER TABLE CFSearchTypes ADD COLUMN IF NOT EXISTS SearchTypeName varchar(100);
CREATE TABLE IF NOT EXISTS CFTypes (ID serial PRIMARY KEY);
ALTER TABLE CFTypes ADD COLUMN IF NOT EXISTS CFDisplayName text;
ALTER TABLE CFTypes ADD COLUMN IF NOT EXISTS CFDataType integer NOT NULL DEFAULT 0;
ALTER TABLE CFTypes ADD COLUMN IF NOT EXISTS CFSearchTypeID integer NOT NULL DEFAULT 0;
ALTER TABLE CFTypes ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
