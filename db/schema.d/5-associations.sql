-- Tables of the group 'associations' (../shared/procs.groups): custom field values, fact sheet
-- preferences, field codes, unit billing parameters, mailing matrix items, contact groups,
-- rental applicants, ACH definitions and plans, escrow document log. Written from the columns the
-- program's SQL and the objects that load and save them read and write. Loaded by db/setup.sh after
-- db/schema.sql.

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
  Show boolean, ShowOnFactSheet boolean, ShowOnDashboard boolean, PrintOnFactSheet boolean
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
  IsDeleted boolean NOT NULL DEFAULT false
);

-- An association's contact groups (board, committees) and their members.
CREATE TABLE IF NOT EXISTS ContactGroups (
  ContactGroupID serial PRIMARY KEY,
  ClientID integer NOT NULL,
  ContactGroupName varchar(200) NOT NULL,
  ArcCommittee boolean NOT NULL DEFAULT false,
  IncludeInBeneficialOwnerFilings boolean NOT NULL DEFAULT false,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS LinkContactToContactGroup (
  ID serial PRIMARY KEY,
  ContactGroupID integer NOT NULL,
  ContactID integer NOT NULL,
  ContactType integer NOT NULL DEFAULT 0,
  Title varchar(100),
  StartDate timestamp, EndDate timestamp,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Rental applicants, the statuses of an application, and the links of an applicant to a home.
CREATE TABLE IF NOT EXISTS ApplicantStatuses (
  StatusID serial PRIMARY KEY,
  Status varchar(100) NOT NULL,
  IsDeleted boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS Applicants (
  ApplicantID serial PRIMARY KEY,
  ClientID integer NOT NULL DEFAULT 0, GroupID integer NOT NULL DEFAULT 0, UnitID integer NOT NULL DEFAULT 0,
  StatusID integer NOT NULL DEFAULT 0,
  Title1 varchar(20), FirstName1 varchar(50), MiddleInitial1 varchar(5), LastName1 varchar(50), Suffix1 varchar(20),
  Title2 varchar(20), FirstName2 varchar(50), MiddleInitial2 varchar(5), LastName2 varchar(50), Suffix2 varchar(20),
  Entity varchar(100), DisplayName varchar(200),
  UnitNumber varchar(20), Address1 varchar(100), Address2 varchar(100), City varchar(50), State varchar(20), ZipCode varchar(20), Country varchar(50),
  HomePhone varchar(30), WorkPhone varchar(30), CellPhone1 varchar(30), CellPhone2 varchar(30), Email1 varchar(255), Email2 varchar(255),
  DOB1 timestamp, DOB2 timestamp, DOB1Set boolean NOT NULL DEFAULT false, DOB2Set boolean NOT NULL DEFAULT false,
  SSN1 varchar(100), SSN2 varchar(100), IDNumber1 varchar(50), IDSource1 varchar(50), IDNumber2 varchar(50), IDSource2 varchar(50),
  AddressOnLicense varchar(255), FormerLastNames1 varchar(100), FormerLastNames2 varchar(100),
  Height1 varchar(20), Height2 varchar(20), Weight1 varchar(20), Weight2 varchar(20), EyeColor1 varchar(20), EyeColor2 varchar(20),
  HairColor1 varchar(20), HairColor2 varchar(20), Gender1 varchar(10), Gender2 varchar(10),
  ApplicationDate timestamp, Notes text,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS ApplicantLinks (
  ApplicantLinkID serial PRIMARY KEY,
  ApplicantID integer NOT NULL,
  ClientID integer NOT NULL DEFAULT 0, GroupID integer NOT NULL DEFAULT 0, UnitID integer NOT NULL DEFAULT 0,
  StatusID integer NOT NULL DEFAULT 0,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- ACH drafts of a homeowner account, and its payment plans (Bank: the management company's bank
-- that drafts them).
CREATE TABLE IF NOT EXISTS ACHDefinitions (
  ACHDefID serial PRIMARY KEY,
  UnitAccountID integer NOT NULL,
  ClientID integer NOT NULL DEFAULT 0,
  BankID integer NOT NULL DEFAULT 0,
  RoutingNumber varchar(20), AccountNumber varchar(50), AccountType integer NOT NULL DEFAULT 0,
  NameOnAccount varchar(100), Amount numeric(19,4) NOT NULL DEFAULT 0,
  FromWeb boolean NOT NULL DEFAULT false, OneTime boolean NOT NULL DEFAULT false,
  StartDate timestamp, EndDate timestamp,
  IsActive boolean NOT NULL DEFAULT true,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS ACHPaymentPlans (
  PaymentPlanID serial PRIMARY KEY,
  UnitAccountID integer NOT NULL,
  ClientID integer NOT NULL DEFAULT 0,
  ACHDefID integer NOT NULL DEFAULT 0,
  BankID integer NOT NULL DEFAULT 0,
  Amount numeric(19,4) NOT NULL DEFAULT 0,
  OneTime boolean NOT NULL DEFAULT false,
  DraftDate timestamp, StartDate timestamp, EndDate timestamp,
  IsActive boolean NOT NULL DEFAULT true,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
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
