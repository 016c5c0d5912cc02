-- Tables and columns the billing group's procedures need on tables it does not own.

-- A client's statement definitions (StatementDefinition) and the transaction accounts each covers.
CREATE TABLE IF NOT EXISTS StatementDefinitions (StatementDefID serial PRIMARY KEY);
ALTER TABLE StatementDefinitions ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE StatementDefinitions ADD COLUMN IF NOT EXISTS Name varchar(100);
ALTER TABLE StatementDefinitions ADD COLUMN IF NOT EXISTS BankID integer;
ALTER TABLE StatementDefinitions ADD COLUMN IF NOT EXISTS IncludeCoupons boolean DEFAULT false;
ALTER TABLE StatementDefinitions ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE StatementDefinitions ADD COLUMN IF NOT EXISTS LastModified timestamp;
ALTER TABLE StatementDefinitions ADD COLUMN IF NOT EXISTS IsDeleted boolean DEFAULT false;
CREATE TABLE IF NOT EXISTS StatementDefinitionTAs (StatementDefID integer NOT NULL);
ALTER TABLE StatementDefinitionTAs ADD COLUMN IF NOT EXISTS TAID integer;

-- A client's link to a transaction account carries its own ID (LoadClientTransactionAccountsLinking's LinkID).
CREATE TABLE IF NOT EXISTS LinkClientToTransactionAccount (ClientID integer);
ALTER TABLE LinkClientToTransactionAccount ADD COLUMN IF NOT EXISTS LinkID serial;
ALTER TABLE LinkClientToTransactionAccount ADD COLUMN IF NOT EXISTS TAcctID integer;
ALTER TABLE LinkClientToTransactionAccount ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE LinkClientToTransactionAccount ADD COLUMN IF NOT EXISTS LastModified timestamp;
