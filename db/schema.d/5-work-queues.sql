-- Tables of the group 'work-queues' (notes, documents, alerts, tasks, architectural, violations,
-- maintenance, templates), with the columns the code reads and writes.

-- An alert or message (Alert.SaveAlert -> SaveAlertNew; the alert toolbox reads it through its AlertLinks).
CREATE TABLE IF NOT EXISTS Alerts (
  AlertID serial PRIMARY KEY,
  AlertType integer,
  AlertText text,
  AlertDate timestamp,
  CreatedBy integer,
  TaskID integer,
  SourceID integer,
  SourceReportID integer,
  SourceType integer,
  ClientID integer,
  RefType integer,
  AlertHTML text
);

-- Alert kinds a user may subscribe to (frmConfigureAlerts, frmAlertSubscriptions): AlertTypeID is the event
-- type; the static ones (IsStatic) are switched on or off as a whole (UpdateStaticAlert).
CREATE TABLE IF NOT EXISTS AlertTypes (
  ID serial PRIMARY KEY,
  AlertTypeID integer,
  AlertTypeText text,
  DisplayName text,
  IsStatic boolean NOT NULL DEFAULT false,
  Enabled boolean NOT NULL DEFAULT true,
  CreatedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The settings of an alert kind (SaveAlertParameter; AlertTypeID is AlertTypes.ID).
CREATE TABLE IF NOT EXISTS AlertParameters (
  AlertParameterID serial PRIMARY KEY,
  AlertTypeID integer,
  AlertParameterType integer,
  AlertParameterName text,
  AlertParameterValue text,
  Display boolean NOT NULL DEFAULT false,
  CreatedBy integer
);

-- Master architectural processes (062_Architectural: ARC_SaveProcess, ARC_LoadProcesses; deleted by flag).
CREATE TABLE IF NOT EXISTS ARC_Processes (
  ProcessID serial PRIMARY KEY,
  Name varchar(50),
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Kinds of architectural submission (frmProcesses adds, renames and flags them).
CREATE TABLE IF NOT EXISTS ARC_SubmissionTypes (
  ID serial PRIMARY KEY,
  SubmissionType varchar(100),
  Description text,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The submission kinds a process serves, for every association (ClientID 0) or one.
CREATE TABLE IF NOT EXISTS ARC_LinkProcessToSubmissionType (
  ID serial PRIMARY KEY,
  ProcessID integer,
  ClientID integer NOT NULL DEFAULT 0,
  SubmissionTypeID integer
);

-- Kinds of architectural fee (frmStageFee lists them).
CREATE TABLE IF NOT EXISTS ARC_FeeTypes (
  FeeTypeID serial PRIMARY KEY,
  FeeType varchar(100)
);

-- The fees of a stage (ARC_SaveFee, ARC_LoadFees; deleted by flag).
CREATE TABLE IF NOT EXISTS ARC_Fees (
  FeeID serial PRIMARY KEY,
  StageID integer,
  ProcessID integer,
  ClientID integer NOT NULL DEFAULT 0,
  FeeType integer,
  Description text,
  Amount numeric(19,4),
  RefundableDeposit boolean NOT NULL DEFAULT false,
  PostingCodeID integer,
  TAcctID integer,
  SubmissionTypes text,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The documents, letter templates and checklist items of a stage, for every association (ClientID 0) or one.
CREATE TABLE IF NOT EXISTS ARC_StageDocuments (
  StageDocumentID serial PRIMARY KEY,
  StageID integer,
  ProcessID integer,
  ClientID integer NOT NULL DEFAULT 0,
  SubmissionTypeID integer,
  DocumentID integer,
  Name varchar,
  Type integer,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ARC_StageTemplates (
  StageTemplateID serial PRIMARY KEY,
  StageID integer,
  ProcessID integer,
  ClientID integer NOT NULL DEFAULT 0,
  SubmissionTypeID integer,
  TemplateID integer,
  Name varchar,
  Type integer,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ARC_ChecklistItems (
  ChecklistItemID serial PRIMARY KEY,
  StageID integer,
  ProcessID integer,
  ClientID integer NOT NULL DEFAULT 0,
  SubmissionTypeID integer,
  Name varchar,
  Description text,
  ResponsibleParty integer,
  RequirementType integer,
  CreatedBy integer,
  LastModified timestamp,
  ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);
