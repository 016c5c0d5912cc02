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
