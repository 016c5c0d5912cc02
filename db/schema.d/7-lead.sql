-- Columns that a table's second CREATE TABLE IF NOT EXISTS (a no-op where another file made the table first) gives it.
ALTER TABLE paymentworkflowdefinitions ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE paymentworkflowdefinitions ADD COLUMN IF NOT EXISTS DateCreated timestamp DEFAULT LOCALTIMESTAMP;
ALTER TABLE paymentworkflowdefinitions ADD COLUMN IF NOT EXISTS LastModified timestamp;
ALTER TABLE paymentworkflowdefinitions ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE paymentworkflowdefinitions ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
ALTER TABLE printerrorlog ADD COLUMN IF NOT EXISTS LogDate timestamp NOT NULL DEFAULT LOCALTIMESTAMP;
ALTER TABLE apichangelog ADD COLUMN IF NOT EXISTS ChangeID serial;
ALTER TABLE apichangelog ADD COLUMN IF NOT EXISTS RefID integer;
ALTER TABLE apichangelog ADD COLUMN IF NOT EXISTS APIUserID integer;
ALTER TABLE apichangelog ADD COLUMN IF NOT EXISTS Username varchar(100);
ALTER TABLE arcstepactions ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE autorecitems ADD COLUMN IF NOT EXISTS ID serial;
ALTER TABLE depositslipsettings ADD COLUMN IF NOT EXISTS DepositSlipSettingID serial;
ALTER TABLE autorecitems ADD COLUMN IF NOT EXISTS ID serial;
