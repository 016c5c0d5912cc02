-- Columns the group 'ledger' reads on tables other groups own (loaded after every owner's file).
CREATE TABLE IF NOT EXISTS Budgets (BudgetID serial PRIMARY KEY);
ALTER TABLE Budgets ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE Budgets ADD COLUMN IF NOT EXISTS Year integer NOT NULL DEFAULT 0;
ALTER TABLE Budgets ADD COLUMN IF NOT EXISTS Name varchar(100);
ALTER TABLE Budgets ADD COLUMN IF NOT EXISTS Note text;
ALTER TABLE Budgets ADD COLUMN IF NOT EXISTS Locked boolean NOT NULL DEFAULT false;
ALTER TABLE Budgets ADD COLUMN IF NOT EXISTS Approved boolean NOT NULL DEFAULT false;
ALTER TABLE Budgets ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
