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

-- The statuses an account may carry beside its balance (AlternateStatus).
CREATE TABLE IF NOT EXISTS AlternateStatuses (
  AlternateStatusID serial PRIMARY KEY,
  AlternateStatus varchar(255),
  IsDeleted boolean NOT NULL DEFAULT false
);
