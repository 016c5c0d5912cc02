-- Tables the financial reports read that no other part of db/ holds: the log of changes made through
-- the web API (APIChangeLog report), and the actions taken on the steps of an architectural request
-- (ArcStepAction.Save writes them, LoadArchitecturalStepActions reads them back).
CREATE TABLE IF NOT EXISTS APIChangeLog (
  ID serial PRIMARY KEY,
  ClientID integer NOT NULL DEFAULT 0,
  UnitAccountID integer NOT NULL DEFAULT 0,
  TableName varchar(100),
  FieldName varchar(100),
  OldValue text,
  NewValue text,
  Name varchar(200),
  ChangeDate timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ArcStepActions (
  ID serial PRIMARY KEY,
  ArcItemID integer NOT NULL DEFAULT 0,
  StageID integer NOT NULL DEFAULT 0,
  StepID integer NOT NULL DEFAULT 0,
  StepType integer NOT NULL DEFAULT 0,
  StepText text,
  TemplateID integer NOT NULL DEFAULT 0,
  RefID integer NOT NULL DEFAULT 0,
  ActionDate timestamp,
  BatchID integer NOT NULL DEFAULT 0,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);
