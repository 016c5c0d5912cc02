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
  StartDate timestamp, EndDate timestamp,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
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
  ClientID integer NOT NULL DEFAULT 0, GroupID integer NOT NULL DEFAULT 0, UnitID integer NOT NULL DEFAULT 0, StatusID integer NOT NULL DEFAULT 0,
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

-- ACH drafts of a homeowner account (the owner's bank account) and the plans drafted on them
-- (PaymentPlanType 0 recurring, 1 one time; a manual amount or the account's charges).
CREATE TABLE IF NOT EXISTS ACHDefinitions (
  ACHDefinitionID serial PRIMARY KEY,
  UnitAccountID integer NOT NULL,
  Name varchar(100),
  ContactID integer NOT NULL DEFAULT 0,
  AccountType integer NOT NULL DEFAULT 0,
  RoutingNumber varchar(20), AccountNumber varchar(50), BankName varchar(100),
  IsApiUser boolean NOT NULL DEFAULT false, UserName varchar(100),
  IsActive boolean NOT NULL DEFAULT true,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);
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
  StartDate timestamp, EndDate timestamp,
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
