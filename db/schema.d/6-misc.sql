-- Tables and columns the procedures of the groups payments, associations, payables and objects
-- (round 6) need beside the ones db/schema.sql and the other schema.d files create.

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

-- 070 SaveLockboxReport: the posting date and user of a lockbox report.
ALTER TABLE LockboxReports ADD COLUMN IF NOT EXISTS PostingDate timestamp;
ALTER TABLE LockboxReports ADD COLUMN IF NOT EXISTS CreatedBy integer;

-- The program's field codes (frmFieldCodeChooser, frmEditDemoData, frmTemplatesCE: LoadFieldCodes,
-- "... FROM FieldCodes WHERE ID = / Code = "): where each may be used, its demo data and image.
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS ID serial;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS Violation boolean NOT NULL DEFAULT false;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS WorkOrder boolean NOT NULL DEFAULT false;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS Statement boolean NOT NULL DEFAULT false;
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
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS ImageBLOB bytea;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS Source varchar;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS SourceCC varchar;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS SourceVendor varchar;
ALTER TABLE FieldCodes ADD COLUMN IF NOT EXISTS ColumnName varchar;

-- DelinquencyProcess(row) reads the client a process belongs to (LoadDelinquencyProcess and the
-- other process loads).
ALTER TABLE DelinquencyProcesses ADD COLUMN IF NOT EXISTS ClientID integer;
