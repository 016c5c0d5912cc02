-- Columns and tables of the shell group's later jobs (db/procedures/shell.sql).

-- Field codes as the template editors and the demo data form read them: ID (the code's id under the
-- name the program's own SQL uses), the demo value and image, and the uses a code has.
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS ID integer GENERATED ALWAYS AS (FieldCodeID) STORED;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS DemoData text;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS DemoImage bytea;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS ImageBLOB bytea;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS IsImage boolean NOT NULL DEFAULT false;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS Violation boolean NOT NULL DEFAULT false;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS WorkOrder boolean NOT NULL DEFAULT false;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS Statement boolean NOT NULL DEFAULT false;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS Delinquency boolean NOT NULL DEFAULT false;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS Architectural boolean NOT NULL DEFAULT false;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS Miscellaneous boolean NOT NULL DEFAULT false;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS EscrowDocs boolean NOT NULL DEFAULT false;

-- The web site's folders as the program's own SQL writes them: a client's own folders (ClientID,
-- 0 for the master set), documents (HierarchyType 0) or links (1), and who changed them.
ALTER TABLE CaliberWebHierarchy ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE CaliberWebHierarchy ADD COLUMN IF NOT EXISTS HierarchyType integer NOT NULL DEFAULT 0;
ALTER TABLE CaliberWebHierarchy ADD COLUMN IF NOT EXISTS LastModified timestamp;
ALTER TABLE CaliberWebHierarchy ADD COLUMN IF NOT EXISTS ModifiedBy integer;

-- A document filed in a web folder: its security, whether it shows on the web site and in resale
-- documents, and its place in the folder (WebDocs stands in 9-work-queues-columns.sql, loaded after
-- this file; the same CREATE here only lets these columns come first).
CREATE TABLE IF NOT EXISTS WebDocs (WebDocID serial PRIMARY KEY);
ALTER TABLE WebDocs ADD COLUMN IF NOT EXISTS AuthType integer NOT NULL DEFAULT 0;
ALTER TABLE WebDocs ADD COLUMN IF NOT EXISTS Web boolean NOT NULL DEFAULT true;
ALTER TABLE WebDocs ADD COLUMN IF NOT EXISTS Resale boolean NOT NULL DEFAULT false;
ALTER TABLE WebDocs ADD COLUMN IF NOT EXISTS DisplayOrder integer NOT NULL DEFAULT 0;
ALTER TABLE WebDocs ADD COLUMN IF NOT EXISTS CreatedBy integer;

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
ALTER TABLE LockboxReports ADD COLUMN IF NOT EXISTS PostingDate timestamp;
ALTER TABLE LockboxReports ADD COLUMN IF NOT EXISTS CreatedBy integer;

-- Errors of the print jobs (ErrorReporting.PrintErrors, CreatePrintErrorLog).
CREATE TABLE IF NOT EXISTS PrintErrorLog (
  PrintErrorLogID serial PRIMARY KEY,
  RefType integer, RefID integer, ErrorType integer, ErrorMessage text, StackTrace text, UserID integer,
  MachineName varchar(100), MachineUser varchar(100),
  LogDate timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

-- A document's bytes may be those kept with another document (Document.DocBlobID: the document row
-- that holds them); Documents stands in 9-work-queues-columns.sql, loaded after this file.
CREATE TABLE IF NOT EXISTS Documents (DocumentID serial PRIMARY KEY);
ALTER TABLE Documents ADD COLUMN IF NOT EXISTS DocBlobID integer;

-- The order an association's reports list the account categories in (frmCategoryOrder).
CREATE TABLE IF NOT EXISTS ClientAccountCategoryReportOrder (
  ClientID integer NOT NULL,
  AcctCategoryID integer NOT NULL,
  ReportDisplayOrder integer NOT NULL DEFAULT 0,
  PRIMARY KEY (ClientID, AcctCategoryID)
);

-- The changes the API made to a record, field by field (ucDXAPIChangeLog, GetAPIChangeLog).
CREATE TABLE IF NOT EXISTS APIChangeLog (
  ChangeID serial PRIMARY KEY,
  TableName varchar(100) NOT NULL,
  RefID integer NOT NULL,
  FieldName varchar(100), OldValue text, NewValue text,
  APIUserID integer, Username varchar(100),
  ChangeDate timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);

-- A custom file format whole (UtilityClasses.CustomFile: SaveCustomFileOutput, LoadCustomOutputWithID);
-- its columns' catalog and each format's column settings.
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS CustomFileName text;
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS AccountNumberType integer NOT NULL DEFAULT 0;
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS Delimiter text;
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS UseDefaultHeaders boolean NOT NULL DEFAULT false;
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS HeadersEnabled boolean NOT NULL DEFAULT false;
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS HeaderString text;
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS FootersEnabled boolean NOT NULL DEFAULT false;
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS FooterString text;
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS LineReturnsEnabled boolean NOT NULL DEFAULT false;
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS CustomExtension text;
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS CustomFileType integer NOT NULL DEFAULT 0;
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS ExtensionType integer NOT NULL DEFAULT 0;
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS IncludeBothOwners boolean NOT NULL DEFAULT false;
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS IncludePriorOwners boolean NOT NULL DEFAULT false;
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS ChildFileID integer NOT NULL DEFAULT 0;
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS LastModified timestamp;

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
