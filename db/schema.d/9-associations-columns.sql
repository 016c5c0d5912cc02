-- Tables of other groups (or of no group's list) that the procedures of the group 'associations'
-- read and write: the key column and each column used, added if missing, so this file works
-- whatever order the owners' files land in.

-- Custom field definitions (CFType), their links to associations (RefID: the client, 0 for every
-- client) and the search categories they are found under.
CREATE TABLE IF NOT EXISTS CFTypes (ID serial PRIMARY KEY);
ALTER TABLE CFTypes ADD COLUMN IF NOT EXISTS CFDisplayName text;
ALTER TABLE CFTypes ADD COLUMN IF NOT EXISTS CFTemplateCode varchar(50);
ALTER TABLE CFTypes ADD COLUMN IF NOT EXISTS CFDataType integer NOT NULL DEFAULT 0;
ALTER TABLE CFTypes ADD COLUMN IF NOT EXISTS CFSearchTypeID integer NOT NULL DEFAULT 0;
ALTER TABLE CFTypes ADD COLUMN IF NOT EXISTS FSI boolean NOT NULL DEFAULT false;
ALTER TABLE CFTypes ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS CFLinks (ID serial PRIMARY KEY);
ALTER TABLE CFLinks ADD COLUMN IF NOT EXISTS CFTypeID integer NOT NULL DEFAULT 0;
ALTER TABLE CFLinks ADD COLUMN IF NOT EXISTS RefID integer NOT NULL DEFAULT 0;
ALTER TABLE CFLinks ADD COLUMN IF NOT EXISTS TargetRefType integer NOT NULL DEFAULT 0;
ALTER TABLE CFLinks ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS CFSearchTypes (ID serial PRIMARY KEY);
ALTER TABLE CFSearchTypes ADD COLUMN IF NOT EXISTS SearchTypeName varchar(50);
ALTER TABLE CFSearchTypes ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE CFSearchTypes ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- Fact sheet items (FactSheetItem): a value read from SourceTable.SourceColumn where
-- SourceIDColumn is the record's ID, or a custom field (CFTypeID).
CREATE TABLE IF NOT EXISTS FactSheetItems (ID serial PRIMARY KEY);
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS Field varchar(100);
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS Dashboard boolean NOT NULL DEFAULT false;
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
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS CFTypeID integer NOT NULL DEFAULT 0;
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS IsLinkable boolean NOT NULL DEFAULT false;
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS DataFormatType integer NOT NULL DEFAULT 0;
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS LastModified timestamp;
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE FactSheetItems ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- Attribute data setup: categories of attributes (a tree by ParentID, per ObjectType), the
-- attributes and their values on a record.
CREATE TABLE IF NOT EXISTS AttributeCategories (CategoryID serial PRIMARY KEY);
ALTER TABLE AttributeCategories ADD COLUMN IF NOT EXISTS ObjectType integer NOT NULL DEFAULT 0;
ALTER TABLE AttributeCategories ADD COLUMN IF NOT EXISTS ParentID integer NOT NULL DEFAULT 0;
ALTER TABLE AttributeCategories ADD COLUMN IF NOT EXISTS CategoryName varchar(200);
ALTER TABLE AttributeCategories ADD COLUMN IF NOT EXISTS DisplayOrder integer NOT NULL DEFAULT 0;
ALTER TABLE AttributeCategories ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS Attributes (AttributeID serial PRIMARY KEY);
ALTER TABLE Attributes ADD COLUMN IF NOT EXISTS CategoryID integer NOT NULL DEFAULT 0;
ALTER TABLE Attributes ADD COLUMN IF NOT EXISTS Attribute varchar(200);
ALTER TABLE Attributes ADD COLUMN IF NOT EXISTS DataType varchar(50);
ALTER TABLE Attributes ADD COLUMN IF NOT EXISTS DisplayOrder integer NOT NULL DEFAULT 0;
ALTER TABLE Attributes ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS AttributeData (ID serial PRIMARY KEY);
ALTER TABLE AttributeData ADD COLUMN IF NOT EXISTS AttributeID integer NOT NULL DEFAULT 0;
ALTER TABLE AttributeData ADD COLUMN IF NOT EXISTS ObjectType integer NOT NULL DEFAULT 0;
ALTER TABLE AttributeData ADD COLUMN IF NOT EXISTS RefID integer NOT NULL DEFAULT 0;
ALTER TABLE AttributeData ADD COLUMN IF NOT EXISTS AttributeData text;

-- Document templates (UsageType a TemplateUsageTypes value; ClientID 0 for every client).
CREATE TABLE IF NOT EXISTS Templates (TemplateID serial PRIMARY KEY);
ALTER TABLE Templates ADD COLUMN IF NOT EXISTS Name varchar(200);
ALTER TABLE Templates ADD COLUMN IF NOT EXISTS UsageType integer NOT NULL DEFAULT 0;
ALTER TABLE Templates ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE Templates ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- An association's own follow-up days and fine for a notification stage.
CREATE TABLE IF NOT EXISTS ClientStageOverrides (ClientID integer NOT NULL);
ALTER TABLE ClientStageOverrides ADD COLUMN IF NOT EXISTS StageID integer NOT NULL DEFAULT 0;
ALTER TABLE ClientStageOverrides ADD COLUMN IF NOT EXISTS FollowUpDays integer NOT NULL DEFAULT 0;
ALTER TABLE ClientStageOverrides ADD COLUMN IF NOT EXISTS FineAmount varchar(50);
ALTER TABLE ClientStageOverrides ADD COLUMN IF NOT EXISTS AssessFine boolean NOT NULL DEFAULT false;

-- Kinds of groups, and the names a group gives its homes (plural, with its singulars).
CREATE TABLE IF NOT EXISTS GroupTypes (GroupTypeID serial PRIMARY KEY);
ALTER TABLE GroupTypes ADD COLUMN IF NOT EXISTS GroupType varchar(100);
ALTER TABLE GroupTypes ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE GroupTypes ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS UnitNames (ID serial PRIMARY KEY);
ALTER TABLE UnitNames ADD COLUMN IF NOT EXISTS UnitNamePlural varchar(50);
ALTER TABLE UnitNames ADD COLUMN IF NOT EXISTS UnitNameSingular varchar(50);
ALTER TABLE UnitNames ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE UnitNames ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- A group's plat map: the image's size and the areas drawn on it (ItemType a MappingTypes value,
-- RefID the home, common area, asset or sub-group; 0 for an area not yet bound).
ALTER TABLE Groups ADD COLUMN IF NOT EXISTS PlatImage bytea;
ALTER TABLE Groups ADD COLUMN IF NOT EXISTS PlatImageHeight integer NOT NULL DEFAULT 0;
ALTER TABLE Groups ADD COLUMN IF NOT EXISTS PlatImageWidth integer NOT NULL DEFAULT 0;
CREATE TABLE IF NOT EXISTS PlatMappings (PolyID serial PRIMARY KEY);
ALTER TABLE PlatMappings ADD COLUMN IF NOT EXISTS GroupID integer NOT NULL DEFAULT 0;
ALTER TABLE PlatMappings ADD COLUMN IF NOT EXISTS ItemType integer NOT NULL DEFAULT 0;
ALTER TABLE PlatMappings ADD COLUMN IF NOT EXISTS RefID integer NOT NULL DEFAULT 0;
ALTER TABLE PlatMappings ADD COLUMN IF NOT EXISTS PolyData text;
ALTER TABLE PlatMappings ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- A contact's, board member's or vendor's choice of mail and email for a kind of correspondence.
CREATE TABLE IF NOT EXISTS MailingMatrixSettings (ID serial PRIMARY KEY);
ALTER TABLE MailingMatrixSettings ADD COLUMN IF NOT EXISTS MailingMatrixID integer NOT NULL DEFAULT 0;
ALTER TABLE MailingMatrixSettings ADD COLUMN IF NOT EXISTS UserType integer NOT NULL DEFAULT 0;
ALTER TABLE MailingMatrixSettings ADD COLUMN IF NOT EXISTS RefID integer NOT NULL DEFAULT 0;
ALTER TABLE MailingMatrixSettings ADD COLUMN IF NOT EXISTS Mail boolean NOT NULL DEFAULT false;
ALTER TABLE MailingMatrixSettings ADD COLUMN IF NOT EXISTS Email boolean NOT NULL DEFAULT false;
ALTER TABLE MailingMatrixSettings ADD COLUMN IF NOT EXISTS LastModified timestamp;
ALTER TABLE MailingMatrixSettings ADD COLUMN IF NOT EXISTS ModifiedBy integer;

-- Violations and notes, counted where a home or account may not be deleted.
CREATE TABLE IF NOT EXISTS Violations (ViolationID serial PRIMARY KEY);
ALTER TABLE Violations ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE Violations ADD COLUMN IF NOT EXISTS UnitID integer NOT NULL DEFAULT 0;
ALTER TABLE Violations ADD COLUMN IF NOT EXISTS UnitAccountID integer NOT NULL DEFAULT 0;
ALTER TABLE Violations ADD COLUMN IF NOT EXISTS ViolationDate timestamp;
ALTER TABLE Violations ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS Notes (NoteID serial PRIMARY KEY);
ALTER TABLE Notes ADD COLUMN IF NOT EXISTS RefID integer NOT NULL DEFAULT 0;
ALTER TABLE Notes ADD COLUMN IF NOT EXISTS RefType integer NOT NULL DEFAULT 0;
ALTER TABLE Notes ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- Rental management fees of a rental home and the kinds of them; sign-ins on the owner portal.
CREATE TABLE IF NOT EXISTS RentalMgmtFees (RentalFeeID serial PRIMARY KEY);
ALTER TABLE RentalMgmtFees ADD COLUMN IF NOT EXISTS UnitID integer NOT NULL DEFAULT 0;
ALTER TABLE RentalMgmtFees ADD COLUMN IF NOT EXISTS FeeType integer NOT NULL DEFAULT 0;
ALTER TABLE RentalMgmtFees ADD COLUMN IF NOT EXISTS Amount numeric(19,4) NOT NULL DEFAULT 0;
ALTER TABLE RentalMgmtFees ADD COLUMN IF NOT EXISTS MinimumAmount numeric(19,4) NOT NULL DEFAULT 0;
ALTER TABLE RentalMgmtFees ADD COLUMN IF NOT EXISTS SystemRentalFeeTypeID integer NOT NULL DEFAULT 0;
ALTER TABLE RentalMgmtFees ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS SystemRentalFeeTypes (RentalFeeTypeID serial PRIMARY KEY);
ALTER TABLE SystemRentalFeeTypes ADD COLUMN IF NOT EXISTS RentalFeeType varchar(100);
ALTER TABLE SystemRentalFeeTypes ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS CaliberWebLoginLog (ID serial PRIMARY KEY);
ALTER TABLE CaliberWebLoginLog ADD COLUMN IF NOT EXISTS LoginID integer NOT NULL DEFAULT 0;
ALTER TABLE CaliberWebLoginLog ADD COLUMN IF NOT EXISTS DateCreated timestamp DEFAULT LOCALTIMESTAMP;
CREATE TABLE IF NOT EXISTS ClientContacts (ClientContactID serial PRIMARY KEY);
ALTER TABLE ClientContacts ADD COLUMN IF NOT EXISTS LoginID integer;

-- Payments applied to charges (the change of owner wizard, timelines, escrow documents).
CREATE TABLE IF NOT EXISTS AppliedPayments (ID serial PRIMARY KEY);
ALTER TABLE AppliedPayments ADD COLUMN IF NOT EXISTS ARTransChargeID integer;
ALTER TABLE AppliedPayments ADD COLUMN IF NOT EXISTS ARTransPaymentID integer;
ALTER TABLE AppliedPayments ADD COLUMN IF NOT EXISTS Amount numeric(19,4) DEFAULT 0;
ALTER TABLE AppliedPayments ADD COLUMN IF NOT EXISTS PostingDate timestamp;
ALTER TABLE AppliedPayments ADD COLUMN IF NOT EXISTS Reversed boolean NOT NULL DEFAULT false;
ALTER TABLE AppliedPayments ADD COLUMN IF NOT EXISTS ReversalDate timestamp;
ALTER TABLE AppliedPayments ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE AppliedPayments ADD COLUMN IF NOT EXISTS LastModified timestamp;
ALTER TABLE AppliedPayments ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;

-- What a contact row carries beside its names and address (CommonClasses.Contact).
ALTER TABLE Contacts ADD COLUMN IF NOT EXISTS AllowLogIn boolean NOT NULL DEFAULT false;
ALTER TABLE Contacts ADD COLUMN IF NOT EXISTS AllowLogIn2 boolean NOT NULL DEFAULT false;
ALTER TABLE Contacts ADD COLUMN IF NOT EXISTS OK2Email boolean NOT NULL DEFAULT false;
ALTER TABLE Contacts ADD COLUMN IF NOT EXISTS SendLetter boolean NOT NULL DEFAULT true;
ALTER TABLE Contacts ADD COLUMN IF NOT EXISTS OptOut boolean NOT NULL DEFAULT false;
ALTER TABLE Contacts ADD COLUMN IF NOT EXISTS PreferredLanguageId integer;
ALTER TABLE Contacts ADD COLUMN IF NOT EXISTS DOB1Set boolean NOT NULL DEFAULT false;
ALTER TABLE Contacts ADD COLUMN IF NOT EXISTS DOB2Set boolean NOT NULL DEFAULT false;
ALTER TABLE LinkContactToUnitAccount ADD COLUMN IF NOT EXISTS RentalStartDate timestamp;
ALTER TABLE LinkContactToUnitAccount ADD COLUMN IF NOT EXISTS RentalEndDate timestamp;
-- Phone numbers linked to records (RefType 24 a contact) and the preferred languages.
CREATE TABLE IF NOT EXISTS Phones (PhoneID serial PRIMARY KEY);
ALTER TABLE Phones ADD COLUMN IF NOT EXISTS Number varchar(30);
ALTER TABLE Phones ADD COLUMN IF NOT EXISTS IsPrimary boolean NOT NULL DEFAULT false;
ALTER TABLE Phones ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS LinkPhone (PhoneID integer NOT NULL);
ALTER TABLE LinkPhone ADD COLUMN IF NOT EXISTS RefID integer NOT NULL DEFAULT 0;
ALTER TABLE LinkPhone ADD COLUMN IF NOT EXISTS RefType integer NOT NULL DEFAULT 0;
CREATE TABLE IF NOT EXISTS Languages (LanguageId serial PRIMARY KEY);
ALTER TABLE Languages ADD COLUMN IF NOT EXISTS Name varchar(100);
-- Board members and other association contacts.
ALTER TABLE ClientContacts ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE ClientContacts ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- Vehicles of a homeowner account (the primary user: a contact's first or second name, or a
-- family member), its passes, badges and keys and their kinds.
CREATE TABLE IF NOT EXISTS Vehicles (VehicleID serial PRIMARY KEY);
ALTER TABLE Vehicles ADD COLUMN IF NOT EXISTS UnitAccountID integer NOT NULL DEFAULT 0;
ALTER TABLE Vehicles ADD COLUMN IF NOT EXISTS ContactID integer NOT NULL DEFAULT 0;
ALTER TABLE Vehicles ADD COLUMN IF NOT EXISTS NameOption integer NOT NULL DEFAULT 0;
ALTER TABLE Vehicles ADD COLUMN IF NOT EXISTS FamilyMemberID integer NOT NULL DEFAULT 0;
ALTER TABLE Vehicles ADD COLUMN IF NOT EXISTS PrimaryUserName varchar(200);
ALTER TABLE Vehicles ADD COLUMN IF NOT EXISTS Make varchar(100);
ALTER TABLE Vehicles ADD COLUMN IF NOT EXISTS Model varchar(100);
ALTER TABLE Vehicles ADD COLUMN IF NOT EXISTS Year integer NOT NULL DEFAULT 0;
ALTER TABLE Vehicles ADD COLUMN IF NOT EXISTS Color varchar(50);
ALTER TABLE Vehicles ADD COLUMN IF NOT EXISTS License varchar(50);
ALTER TABLE Vehicles ADD COLUMN IF NOT EXISTS State varchar(50);
ALTER TABLE Vehicles ADD COLUMN IF NOT EXISTS ParkingSpace varchar(50);
ALTER TABLE Vehicles ADD COLUMN IF NOT EXISTS Sticker varchar(50);
ALTER TABLE Vehicles ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS FamilyMembers (FamilyMemberID serial PRIMARY KEY);
ALTER TABLE FamilyMembers ADD COLUMN IF NOT EXISTS ContactID integer NOT NULL DEFAULT 0;
ALTER TABLE FamilyMembers ADD COLUMN IF NOT EXISTS Name varchar(100);
ALTER TABLE FamilyMembers ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS PassesBadgesKeys (PBKID serial PRIMARY KEY);
ALTER TABLE PassesBadgesKeys ADD COLUMN IF NOT EXISTS UnitAccountID integer NOT NULL DEFAULT 0;
ALTER TABLE PassesBadgesKeys ADD COLUMN IF NOT EXISTS Type integer NOT NULL DEFAULT 0;
ALTER TABLE PassesBadgesKeys ADD COLUMN IF NOT EXISTS IssuedDate timestamp;
ALTER TABLE PassesBadgesKeys ADD COLUMN IF NOT EXISTS Expires timestamp;
ALTER TABLE PassesBadgesKeys ADD COLUMN IF NOT EXISTS IssuedTo varchar(255);
ALTER TABLE PassesBadgesKeys ADD COLUMN IF NOT EXISTS SerialNumber varchar(200);
ALTER TABLE PassesBadgesKeys ADD COLUMN IF NOT EXISTS Note text;
ALTER TABLE PassesBadgesKeys ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS PassBadgeKeyTypes (TypeID serial PRIMARY KEY);
ALTER TABLE PassBadgeKeyTypes ADD COLUMN IF NOT EXISTS PBKType varchar(100);
ALTER TABLE PassBadgeKeyTypes ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- Insurance policies of an association, a vendor or a home (RefType, RefID) and their kinds.
CREATE TABLE IF NOT EXISTS Insurance (InsuranceID serial PRIMARY KEY);
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS Name varchar(200);
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS RefType integer NOT NULL DEFAULT 0;
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS RefID integer NOT NULL DEFAULT 0;
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS InsuranceCompany varchar(200);
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS PolicyNumber varchar(100);
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS BeginDate timestamp;
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS ExpirationDate timestamp;
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS Amount numeric(19,4) NOT NULL DEFAULT 0;
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS Deductible numeric(19,4) NOT NULL DEFAULT 0;
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS HoldPaymentsOnExpiration boolean NOT NULL DEFAULT false;
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS InsuranceTypeID integer NOT NULL DEFAULT 0;
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS Notes text;
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS AgentName varchar(100);
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS AgentCompanyName varchar(100);
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS Address1 varchar(200);
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS Address2 varchar(200);
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS City varchar(50);
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS State varchar(50);
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS ZipCode varchar(50);
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS Country varchar(50);
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS Phone varchar(50);
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS Fax varchar(50);
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS Cell varchar(50);
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS Email varchar(100);
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS MgmtCoAdditionalInsured boolean NOT NULL DEFAULT false;
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS Resale boolean NOT NULL DEFAULT false;
ALTER TABLE Insurance ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS InsuranceTypes (InsuranceTypeID serial PRIMARY KEY);
ALTER TABLE InsuranceTypes ADD COLUMN IF NOT EXISTS InsuranceType varchar(100);
ALTER TABLE InsuranceTypes ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- Owners of several homes in an association and the accounts they hold.
CREATE TABLE IF NOT EXISTS MultiUnitOwners (MUOID serial PRIMARY KEY);
ALTER TABLE MultiUnitOwners ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE MultiUnitOwners ADD COLUMN IF NOT EXISTS Name varchar(200);
ALTER TABLE MultiUnitOwners ADD COLUMN IF NOT EXISTS Description text;
ALTER TABLE MultiUnitOwners ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS LinkMultiUnitOwnerToUnitAccount (MUOID integer NOT NULL);
ALTER TABLE LinkMultiUnitOwnerToUnitAccount ADD COLUMN IF NOT EXISTS UnitAccountID integer NOT NULL DEFAULT 0;

-- Chart of accounts categories; checks written on a bank account; budget lines on accounts.
CREATE TABLE IF NOT EXISTS AccountCategories (AcctCategoryID serial PRIMARY KEY);
ALTER TABLE AccountCategories ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE AccountCategories ADD COLUMN IF NOT EXISTS CategoryName varchar(100);
ALTER TABLE AccountCategories ADD COLUMN IF NOT EXISTS DisplayOrder integer NOT NULL DEFAULT 0;
ALTER TABLE AccountCategories ADD COLUMN IF NOT EXISTS LastModified timestamp;
ALTER TABLE AccountCategories ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE AccountCategories ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS Payments (PaymentID serial PRIMARY KEY);
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS AccountID integer NOT NULL DEFAULT 0;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS CheckNumber varchar(20);
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS CheckNumberSeries integer NOT NULL DEFAULT 0;
ALTER TABLE Payments ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS BudgetItems (BudgetItemID serial PRIMARY KEY);
ALTER TABLE BudgetItems ADD COLUMN IF NOT EXISTS AccountID integer NOT NULL DEFAULT 0;

-- Maintenance problems (work orders) of a home; their statuses.
CREATE TABLE IF NOT EXISTS MaintenanceProblems (ProblemID serial PRIMARY KEY);
ALTER TABLE MaintenanceProblems ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE MaintenanceProblems ADD COLUMN IF NOT EXISTS GroupID integer NOT NULL DEFAULT 0;
ALTER TABLE MaintenanceProblems ADD COLUMN IF NOT EXISTS RefType integer NOT NULL DEFAULT 0;
ALTER TABLE MaintenanceProblems ADD COLUMN IF NOT EXISTS RefID integer NOT NULL DEFAULT 0;
ALTER TABLE MaintenanceProblems ADD COLUMN IF NOT EXISTS KBCatID integer NOT NULL DEFAULT 0;
ALTER TABLE MaintenanceProblems ADD COLUMN IF NOT EXISTS KBItemID integer NOT NULL DEFAULT 0;
ALTER TABLE MaintenanceProblems ADD COLUMN IF NOT EXISTS ProblemDate timestamp;
ALTER TABLE MaintenanceProblems ADD COLUMN IF NOT EXISTS Status integer NOT NULL DEFAULT 0;
ALTER TABLE MaintenanceProblems ADD COLUMN IF NOT EXISTS ProblemStatusID integer NOT NULL DEFAULT 0;
ALTER TABLE MaintenanceProblems ADD COLUMN IF NOT EXISTS WorkOrderNumber varchar(50);
ALTER TABLE MaintenanceProblems ADD COLUMN IF NOT EXISTS Description text;
ALTER TABLE MaintenanceProblems ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS ProblemStatuses (StatusID serial PRIMARY KEY);
ALTER TABLE ProblemStatuses ADD COLUMN IF NOT EXISTS Status varchar(100);
ALTER TABLE ProblemStatuses ADD COLUMN IF NOT EXISTS BaseType integer NOT NULL DEFAULT 0;
ALTER TABLE ProblemStatuses ADD COLUMN IF NOT EXISTS SystemType integer NOT NULL DEFAULT 0;
ALTER TABLE ProblemStatuses ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
ALTER TABLE Violations ADD COLUMN IF NOT EXISTS ViolationNumber varchar(50);
ALTER TABLE Violations ADD COLUMN IF NOT EXISTS KBItemID integer NOT NULL DEFAULT 0;
ALTER TABLE Violations ADD COLUMN IF NOT EXISTS ViolationType integer NOT NULL DEFAULT 0;
ALTER TABLE Violations ADD COLUMN IF NOT EXISTS Status integer NOT NULL DEFAULT 0;
ALTER TABLE Notes ADD COLUMN IF NOT EXISTS Note text;
ALTER TABLE Notes ADD COLUMN IF NOT EXISTS NoteDate timestamp;
-- Pictures and records kept with a violation.
CREATE TABLE IF NOT EXISTS PicRecs (PicRecID serial PRIMARY KEY);
ALTER TABLE PicRecs ADD COLUMN IF NOT EXISTS RefID integer NOT NULL DEFAULT 0;
ALTER TABLE PicRecs ADD COLUMN IF NOT EXISTS RefType integer NOT NULL DEFAULT 0;
ALTER TABLE PicRecs ADD COLUMN IF NOT EXISTS Description text;
ALTER TABLE PicRecs ADD COLUMN IF NOT EXISTS PicRecBLOB bytea;
ALTER TABLE PicRecs ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- Interest charged on an AR transaction (the interest transaction, the charge it was on).
CREATE TABLE IF NOT EXISTS AppliedInterest (ID serial PRIMARY KEY);
ALTER TABLE AppliedInterest ADD COLUMN IF NOT EXISTS UnitAccountID integer NOT NULL DEFAULT 0;
ALTER TABLE AppliedInterest ADD COLUMN IF NOT EXISTS ARTransactionID integer NOT NULL DEFAULT 0;
ALTER TABLE AppliedInterest ADD COLUMN IF NOT EXISTS InterestARTransactionID integer NOT NULL DEFAULT 0;
ALTER TABLE AppliedInterest ADD COLUMN IF NOT EXISTS Amount numeric(19,4) NOT NULL DEFAULT 0;
ALTER TABLE AppliedInterest ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- Open deposits of an association's bank account; alerts of a home sale (REDS) waiting on an account.
CREATE TABLE IF NOT EXISTS Deposits (DepositID serial PRIMARY KEY);
ALTER TABLE Deposits ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE Deposits ADD COLUMN IF NOT EXISTS AccountID integer NOT NULL DEFAULT 0;
ALTER TABLE Deposits ADD COLUMN IF NOT EXISTS DepositDate timestamp;
ALTER TABLE Deposits ADD COLUMN IF NOT EXISTS IsClosed boolean NOT NULL DEFAULT false;
ALTER TABLE Deposits ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE Deposits ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS REDSAlertData (ID serial PRIMARY KEY);
ALTER TABLE REDSAlertData ADD COLUMN IF NOT EXISTS SourceID integer NOT NULL DEFAULT 0;
ALTER TABLE REDSAlertData ADD COLUMN IF NOT EXISTS UnitAccountID integer NOT NULL DEFAULT 0;
ALTER TABLE REDSAlertData ADD COLUMN IF NOT EXISTS Processed boolean NOT NULL DEFAULT false;

-- Statements produced for an account.
CREATE TABLE IF NOT EXISTS Statements (StatementID serial PRIMARY KEY);
ALTER TABLE Statements ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE Statements ADD COLUMN IF NOT EXISTS UnitAccountID integer NOT NULL DEFAULT 0;
ALTER TABLE Statements ADD COLUMN IF NOT EXISTS RefID integer NOT NULL DEFAULT 0;
ALTER TABLE Statements ADD COLUMN IF NOT EXISTS RefType integer NOT NULL DEFAULT 0;
ALTER TABLE Statements ADD COLUMN IF NOT EXISTS PreviousDate timestamp;
ALTER TABLE Statements ADD COLUMN IF NOT EXISTS StatementDate timestamp;
ALTER TABLE Statements ADD COLUMN IF NOT EXISTS StatementBLOB bytea;
ALTER TABLE Statements ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE Statements ADD COLUMN IF NOT EXISTS LastModified timestamp;
ALTER TABLE Statements ADD COLUMN IF NOT EXISTS ModifiedBy integer;

-- Lockbox documents (check images, coupons) linked to AR transactions.
CREATE TABLE IF NOT EXISTS LinkARTransactionToLockboxDocument (ID serial PRIMARY KEY);
ALTER TABLE LinkARTransactionToLockboxDocument ADD COLUMN IF NOT EXISTS ARTransactionID integer NOT NULL DEFAULT 0;
ALTER TABLE LinkARTransactionToLockboxDocument ADD COLUMN IF NOT EXISTS DocumentID integer NOT NULL DEFAULT 0;
ALTER TABLE LinkARTransactionToLockboxDocument ADD COLUMN IF NOT EXISTS DocType integer NOT NULL DEFAULT 0;
ALTER TABLE LinkARTransactionToLockboxDocument ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- Architectural fee types, an association's posting code for each, the architectural processes
-- it uses, and the stages of notification processes.
CREATE TABLE IF NOT EXISTS ArchitecturalFeeTypes (FeeTypeID serial PRIMARY KEY);
ALTER TABLE ArchitecturalFeeTypes ADD COLUMN IF NOT EXISTS FeeTypeName varchar(100);
ALTER TABLE ArchitecturalFeeTypes ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS ClientArchitecturalFeeTypeSettings (ID serial PRIMARY KEY);
ALTER TABLE ClientArchitecturalFeeTypeSettings ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE ClientArchitecturalFeeTypeSettings ADD COLUMN IF NOT EXISTS FeeTypeID integer NOT NULL DEFAULT 0;
ALTER TABLE ClientArchitecturalFeeTypeSettings ADD COLUMN IF NOT EXISTS PostingCodeID integer NOT NULL DEFAULT 0;
CREATE TABLE IF NOT EXISTS ClientArchitecturalAssignments (ID serial PRIMARY KEY);
ALTER TABLE ClientArchitecturalAssignments ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE ClientArchitecturalAssignments ADD COLUMN IF NOT EXISTS ProcessID integer NOT NULL DEFAULT 0;
CREATE TABLE IF NOT EXISTS NotificationStages (StageID serial PRIMARY KEY);
ALTER TABLE NotificationStages ADD COLUMN IF NOT EXISTS ProcessID integer NOT NULL DEFAULT 0;

-- An account's exceptions and alternate statuses, shown with its transaction accounts.
CREATE TABLE IF NOT EXISTS AlternateStatuses (AlternateStatusID serial PRIMARY KEY);
ALTER TABLE AlternateStatuses ADD COLUMN IF NOT EXISTS AlternateStatus varchar(100);
ALTER TABLE ARTransactions ADD COLUMN IF NOT EXISTS DelinquencyID integer NOT NULL DEFAULT 0;

-- Billing records of an association (which homes they bill, until when); budgets.
CREATE TABLE IF NOT EXISTS BillingRecords (BillingRecordID serial PRIMARY KEY);
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS StartDate timestamp;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS EndDate timestamp;
ALTER TABLE BillingRecords ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS Budgets (BudgetID serial PRIMARY KEY);
ALTER TABLE Budgets ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE Budgets ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS NotificationProcesses (ProcessID serial PRIMARY KEY);
ALTER TABLE NotificationProcesses ADD COLUMN IF NOT EXISTS ProcessType integer NOT NULL DEFAULT 0;
ALTER TABLE NotificationProcesses ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
