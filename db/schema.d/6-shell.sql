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
