-- Tables of other groups that the sample book (db/sample-data.sql) fills: the key and the columns
-- the book writes, so the book loads whatever order the owners' files land in.
CREATE TABLE IF NOT EXISTS LinkClientToTransactionAccount (ClientID integer NOT NULL);
ALTER TABLE LinkClientToTransactionAccount ADD COLUMN IF NOT EXISTS TAcctID integer;
ALTER TABLE LinkClientToTransactionAccount ADD COLUMN IF NOT EXISTS IsDefault boolean DEFAULT false;
ALTER TABLE LinkClientToTransactionAccount ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;

CREATE TABLE IF NOT EXISTS VendorAssignments (VendorID integer NOT NULL);
ALTER TABLE VendorAssignments ADD COLUMN IF NOT EXISTS RefID integer;
ALTER TABLE VendorAssignments ADD COLUMN IF NOT EXISTS RefType integer;
ALTER TABLE VendorAssignments ADD COLUMN IF NOT EXISTS DoNotAllow boolean DEFAULT false;

-- The account categories the chart of accounts names (LoadChartOfAccountsWithFY).
CREATE TABLE IF NOT EXISTS AccountCategories (AcctCategoryID integer NOT NULL);
ALTER TABLE AccountCategories ADD COLUMN IF NOT EXISTS CategoryName varchar(100);
