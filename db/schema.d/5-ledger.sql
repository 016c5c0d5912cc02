-- Tables of the group 'ledger' (../shared/procs.groups): account categories of a chart of accounts.
CREATE TABLE IF NOT EXISTS AccountCategories (
  AcctCategoryID serial PRIMARY KEY,
  ClientID integer NOT NULL DEFAULT 0,
  CategoryName varchar(100) NOT NULL,
  DisplayOrder integer NOT NULL DEFAULT 0,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);
