-- Tables and columns of the printing jobs of the group 'reports' (../shared/procs.groups): the
-- third-party printing providers' account fields, options and orders (072), print error log (074,
-- 081). Written from the columns the program's SQL and objects read and write.

-- A provider's sign-up page (Provider.SignUpLink).
ALTER TABLE ThirdPartyPrinters ADD COLUMN IF NOT EXISTS SignUpLink varchar(255);

-- Whether a job type's documents go out as one batch (Assignment.Batch).
ALTER TABLE ThirdPartyPrinterAssignments ADD COLUMN IF NOT EXISTS Batch boolean NOT NULL DEFAULT false;

-- What TPP_SavePrintOrder stores of an order (PrintOrder); JobTypeID holds its PrintJobType.
ALTER TABLE ThirdPartyPrintOrders ADD COLUMN IF NOT EXISTS PageCount integer NOT NULL DEFAULT 0;
ALTER TABLE ThirdPartyPrintOrders ADD COLUMN IF NOT EXISTS Mailings integer NOT NULL DEFAULT 0;
ALTER TABLE ThirdPartyPrintOrders ADD COLUMN IF NOT EXISTS OrderNumber varchar(100);
ALTER TABLE ThirdPartyPrintOrders ADD COLUMN IF NOT EXISTS OrderAccepted boolean NOT NULL DEFAULT false;
ALTER TABLE ThirdPartyPrintOrders ADD COLUMN IF NOT EXISTS OrderDate timestamp;
ALTER TABLE ThirdPartyPrintOrders ADD COLUMN IF NOT EXISTS Cost numeric(19,4) NOT NULL DEFAULT 0;
ALTER TABLE ThirdPartyPrintOrders ADD COLUMN IF NOT EXISTS EmployeeID integer NOT NULL DEFAULT 0;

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
  RefType integer, RefID integer, ErrorType integer,
  ErrorMessage text, StackTrace text,
  UserID integer, MachineName varchar(255), MachineUser varchar(255),
  DateCreated timestamp DEFAULT LOCALTIMESTAMP
);

-- When an e-mail report was saved (LoadEmailReports' DateCreated).
ALTER TABLE EmailReports ADD COLUMN IF NOT EXISTS DateCreated timestamp DEFAULT LOCALTIMESTAMP;

-- Whether a report package posted to a client's portal is a resale document (SaveWebDocRecordOverwrite).
CREATE TABLE IF NOT EXISTS WebDocs (WebDocID serial PRIMARY KEY);
ALTER TABLE WebDocs ADD COLUMN IF NOT EXISTS Resale boolean NOT NULL DEFAULT false;

-- A template's document and its record stamps (Template.GetRTFFromDatabase reads DocBLOB; Template(row)
-- reads the stamps LoadTemplate returns).
ALTER TABLE Templates ADD COLUMN IF NOT EXISTS DocBLOB bytea;
ALTER TABLE Templates ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE Templates ADD COLUMN IF NOT EXISTS DateCreated timestamp DEFAULT LOCALTIMESTAMP;
ALTER TABLE Templates ADD COLUMN IF NOT EXISTS LastModified timestamp;
ALTER TABLE Templates ADD COLUMN IF NOT EXISTS ModifiedBy integer;

-- The field code catalog as the print engine reads it (FieldCode(row) from LoadAllFieldCodes; the
-- template editor's DemoData and DemoImage): which letters a code serves, whether it is an image,
-- its sample value and where its value comes from.
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS Violation boolean NOT NULL DEFAULT false;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS WorkOrder boolean NOT NULL DEFAULT false;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS Delinquency boolean NOT NULL DEFAULT false;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS Miscellaneous boolean NOT NULL DEFAULT false;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS Architectural boolean NOT NULL DEFAULT false;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS MaintenanceCompany boolean NOT NULL DEFAULT false;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS EscrowDocs boolean NOT NULL DEFAULT false;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS ReportCoverSheet boolean NOT NULL DEFAULT false;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS Email boolean NOT NULL DEFAULT false;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS IsImage boolean NOT NULL DEFAULT false;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS DemoData text;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS DemoImage bytea;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS Source text;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS SourceCC text;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS SourceVendor text;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS ColumnName varchar(100);
-- The catalog's ID as the template code reads it ("SELECT ID, Code FROM FieldCodes").
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS ID integer GENERATED ALWAYS AS (FieldCodeID) STORED;
