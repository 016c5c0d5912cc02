-- Tables and columns of the work-queues procedures (db/procedures/work-queues.sql) that db/ lacked.

-- An alert kind delivered to a user through a gateway (RefType: e-mail 1, phone 2, both 3; GatewaySub).
CREATE TABLE IF NOT EXISTS AlertGatewaySubs (SubID serial PRIMARY KEY);
ALTER TABLE AlertGatewaySubs ADD COLUMN IF NOT EXISTS AlertTypeID integer;
ALTER TABLE AlertGatewaySubs ADD COLUMN IF NOT EXISTS RefType integer;
ALTER TABLE AlertGatewaySubs ADD COLUMN IF NOT EXISTS UserType integer;
ALTER TABLE AlertGatewaySubs ADD COLUMN IF NOT EXISTS UserID integer;
ALTER TABLE AlertGatewaySubs ADD COLUMN IF NOT EXISTS EmailAddress varchar;
ALTER TABLE AlertGatewaySubs ADD COLUMN IF NOT EXISTS PhoneNumber varchar;
ALTER TABLE AlertGatewaySubs ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE AlertGatewaySubs ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- Outgoing alert messages (AlertMessage).
CREATE TABLE IF NOT EXISTS AlertMessages (MessageID serial PRIMARY KEY);
ALTER TABLE AlertMessages ADD COLUMN IF NOT EXISTS RefType integer;
ALTER TABLE AlertMessages ADD COLUMN IF NOT EXISTS SendTo varchar;
ALTER TABLE AlertMessages ADD COLUMN IF NOT EXISTS SendFrom varchar;
ALTER TABLE AlertMessages ADD COLUMN IF NOT EXISTS Header varchar;
ALTER TABLE AlertMessages ADD COLUMN IF NOT EXISTS Body text;
ALTER TABLE AlertMessages ADD COLUMN IF NOT EXISTS Successful boolean NOT NULL DEFAULT false;
ALTER TABLE AlertMessages ADD COLUMN IF NOT EXISTS SendAfter timestamp;
ALTER TABLE AlertMessages ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE AlertMessages ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- The scheduler's last run of a task (ScheduleItem.LastRunDate reads LastRun; ResetTask clears it).
ALTER TABLE ScheduleItems ADD COLUMN IF NOT EXISTS LastRun timestamp;

-- Architectural processes are the notification processes of type 2 (LoadNotificationProcesses 2); ArchitecturalProcess
-- saves its T-account and reads its association.
ALTER TABLE NotificationProcesses ADD COLUMN IF NOT EXISTS TAcctID integer;
ALTER TABLE NotificationProcesses ADD COLUMN IF NOT EXISTS ClientID integer;

-- The request types an architectural process applies to (SaveArchitecturalAppliedTypesLinks).
CREATE TABLE IF NOT EXISTS ArcProcessTypeLinks (ProcessID integer NOT NULL, TypeID integer NOT NULL);

-- The stages of an architectural process (ArchitecturalStage), the request types a stage applies to (for all
-- associations: ClientID 0, or one association), and an association's own duration of a stage.
CREATE TABLE IF NOT EXISTS ArchitecturalStages (ID serial PRIMARY KEY);
ALTER TABLE ArchitecturalStages ADD COLUMN IF NOT EXISTS ProcessID integer;
ALTER TABLE ArchitecturalStages ADD COLUMN IF NOT EXISTS StageName varchar(255);
ALTER TABLE ArchitecturalStages ADD COLUMN IF NOT EXISTS StageCode varchar(50);
ALTER TABLE ArchitecturalStages ADD COLUMN IF NOT EXISTS Duration integer;
ALTER TABLE ArchitecturalStages ADD COLUMN IF NOT EXISTS AutoAdvance boolean NOT NULL DEFAULT false;
ALTER TABLE ArchitecturalStages ADD COLUMN IF NOT EXISTS AutoApprove boolean NOT NULL DEFAULT false;
ALTER TABLE ArchitecturalStages ADD COLUMN IF NOT EXISTS AutoReject boolean NOT NULL DEFAULT false;
ALTER TABLE ArchitecturalStages ADD COLUMN IF NOT EXISTS ApprovalStage boolean NOT NULL DEFAULT false;
ALTER TABLE ArchitecturalStages ADD COLUMN IF NOT EXISTS RejectionStage boolean NOT NULL DEFAULT false;
ALTER TABLE ArchitecturalStages ADD COLUMN IF NOT EXISTS StatusID integer;
ALTER TABLE ArchitecturalStages ADD COLUMN IF NOT EXISTS DisplayOrder integer;
ALTER TABLE ArchitecturalStages ADD COLUMN IF NOT EXISTS AppliesToAll boolean NOT NULL DEFAULT true;
ALTER TABLE ArchitecturalStages ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE ArchitecturalStages ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS ArcStageTypeLinks (StageID integer NOT NULL, ClientID integer NOT NULL DEFAULT 0, ArcTypeID integer NOT NULL);
CREATE TABLE IF NOT EXISTS ClientArcStageSettings (StageID integer NOT NULL, ClientID integer NOT NULL, Duration integer, ModifiedBy integer);

-- The steps of a stage (ArcStep): shared (ClientID 0) or an association's own copy (CustomStep, for one request
-- when ArcItemID is set); the request types a step applies to; a shared step left out for an association or request.
CREATE TABLE IF NOT EXISTS ArcSteps (StepID serial PRIMARY KEY);
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS ClientID integer NOT NULL DEFAULT 0;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS StageID integer;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS StepType integer;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS StepText text;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS StepLongText text;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS NotifyOwner boolean NOT NULL DEFAULT false;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS NotifyBoard boolean NOT NULL DEFAULT false;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS NotifyMgmtCo boolean NOT NULL DEFAULT false;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS RequiresPrior boolean NOT NULL DEFAULT false;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS SendLetter boolean NOT NULL DEFAULT false;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS TemplateID integer;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS SendDocument boolean NOT NULL DEFAULT false;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS DocumentID integer;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS ApprovalCount integer;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS BoardApprovalOption integer;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS RequiresVerification boolean NOT NULL DEFAULT false;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS DisplayOrder numeric(19,4);
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS AppliesToAll boolean NOT NULL DEFAULT true;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS ResponsibleParty integer;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS FeeAmount numeric(19,4);
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS FeeType integer;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS ReqDesc text;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS ReqLongDesc text;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS CustomStep boolean NOT NULL DEFAULT false;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS OverrideClientID integer NOT NULL DEFAULT 0;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS ArcItemID integer NOT NULL DEFAULT 0;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS OwnerTemplate text;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS BoardTemplate text;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE ArcSteps ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS ArcStepTypeLinks (StepID integer NOT NULL, ClientID integer NOT NULL DEFAULT 0, ArcTypeID integer NOT NULL);
CREATE TABLE IF NOT EXISTS ArcStepOverrides (ID serial PRIMARY KEY, StepID integer, ClientID integer, ArcItemID integer NOT NULL DEFAULT 0,
  IsDeleted boolean NOT NULL DEFAULT false, ModifiedBy integer);

-- The statuses an architectural stage shows (ArcStatusType; StatusType 0 standard, 1 approved, 2 rejected).
CREATE TABLE IF NOT EXISTS ArcStatusTypes (StatusID serial PRIMARY KEY, StatusType integer, StatusText text, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false);

-- The documents of an architectural stage (ArchitecturalDocument; a step may send one).
CREATE TABLE IF NOT EXISTS ArchitecturalDocuments (ID serial PRIMARY KEY, ProcessID integer, StageID integer, Description varchar(255),
  DocumentType varchar(255), FileName varchar(255), UniqueFileName varchar(255), ModifiedBy integer, IsDeleted boolean NOT NULL DEFAULT false);

-- An architectural request's process, account, T-account, start, status and vendor (ArchitecturalItem.Save);
-- CreatedByType 0: entered by the homeowner, 1: by a user. (The table stands in 9-work-queues-columns.sql too, which loads later.)
CREATE TABLE IF NOT EXISTS ArchitecturalItems (ArchitecturalID serial PRIMARY KEY);
ALTER TABLE ArchitecturalItems ADD COLUMN IF NOT EXISTS ProcessID integer;
ALTER TABLE ArchitecturalItems ADD COLUMN IF NOT EXISTS TAcctID integer;
ALTER TABLE ArchitecturalItems ADD COLUMN IF NOT EXISTS ProcessStartDate timestamp;
ALTER TABLE ArchitecturalItems ADD COLUMN IF NOT EXISTS Status integer;
ALTER TABLE ArchitecturalItems ADD COLUMN IF NOT EXISTS RequestTypeID integer;
ALTER TABLE ArchitecturalItems ADD COLUMN IF NOT EXISTS PrimaryStatus integer NOT NULL DEFAULT -1;
ALTER TABLE ArchitecturalItems ADD COLUMN IF NOT EXISTS VendorID integer;
ALTER TABLE ArchitecturalItems ADD COLUMN IF NOT EXISTS CreatedByType integer NOT NULL DEFAULT 1;
ALTER TABLE ArchitecturalItems ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE ArchitecturalItems ADD COLUMN IF NOT EXISTS ModifiedBy integer;

-- The steps taken on an architectural request (ArcStepAction); the latest one's stage is the request's stage.
CREATE TABLE IF NOT EXISTS ArcStepActions (ID serial PRIMARY KEY, ArcItemID integer, StageID integer, StepID integer, StepType integer,
  StepText text, TemplateID integer, RefID integer, ActionDate timestamp, BatchID integer, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false);
CREATE SEQUENCE IF NOT EXISTS ArcBatchNumbers;

-- Board members' approvals and rejections of a request's step (ArcBoardApproval; read by ArchitecturalItem.LoadVotes).
CREATE TABLE IF NOT EXISTS Arc_BoardApprovals (ApprovalID serial PRIMARY KEY, ArcItemID integer, StageID integer, StepID integer,
  CContactID integer, ApprovalDate timestamp, ModifiedBy integer, IsDeleted boolean NOT NULL DEFAULT false);
CREATE TABLE IF NOT EXISTS Arc_BoardRejections (RejectionID serial PRIMARY KEY, ArcItemID integer, StageID integer, StepID integer,
  CContactID integer, RejectionDate timestamp, RejectionReason text, ModifiedBy integer, IsDeleted boolean NOT NULL DEFAULT false);

-- What a stage of an architectural process carries, for all associations and as an association's own version (an
-- override: changed or Excluded; an association's own item has a deleted placeholder as its master): fees, documents
-- (with the file: DocBlob), required items, letter templates (ClientID 0: all).
CREATE TABLE IF NOT EXISTS ArchitecturalStageFees (FeeID serial PRIMARY KEY, StageID integer, ProcessID integer, Amount numeric(19,4),
  Description varchar(255), FeeTypeID integer, ModifiedBy integer, IsDeleted boolean NOT NULL DEFAULT false);
CREATE TABLE IF NOT EXISTS ClientArchitecturalStageFees (OverrideID serial PRIMARY KEY, ClientID integer, FeeID integer, StageID integer,
  ProcessID integer, Amount numeric(19,4), Description varchar(255), FeeTypeID integer, Excluded boolean NOT NULL DEFAULT false,
  ModifiedBy integer, IsDeleted boolean NOT NULL DEFAULT false);
ALTER TABLE ArchitecturalDocuments ADD COLUMN IF NOT EXISTS DocBlob bytea;
CREATE TABLE IF NOT EXISTS ClientArchitecturalDocuments (OverrideID serial PRIMARY KEY, ClientID integer, DocID integer, StageID integer,
  ProcessID integer, Description varchar(255), DocumentType varchar(255), FileName varchar(255), UniqueFileName varchar(255),
  Excluded boolean NOT NULL DEFAULT false, ModifiedBy integer, IsDeleted boolean NOT NULL DEFAULT false);
CREATE TABLE IF NOT EXISTS ArchitecturalRequiredItems (RequiredItemID serial PRIMARY KEY, ProcessID integer, StageID integer,
  ClientID integer NOT NULL DEFAULT 0, ItemText text, ModifiedBy integer, IsDeleted boolean NOT NULL DEFAULT false);
CREATE TABLE IF NOT EXISTS ClientArchitecturalRequiredItems (OverrideID serial PRIMARY KEY, ClientID integer, RequiredItemID integer,
  StageID integer, ItemText text, Excluded boolean NOT NULL DEFAULT false, ModifiedBy integer, IsDeleted boolean NOT NULL DEFAULT false);
CREATE TABLE IF NOT EXISTS ArchitecturalStageTemplates (ID serial PRIMARY KEY, ClientID integer NOT NULL DEFAULT 0, ProcessID integer,
  StageID integer, TemplateID integer, Excluded boolean NOT NULL DEFAULT false);

-- The older list of what was done on a request (ArchitecturalAction).
CREATE TABLE IF NOT EXISTS ArchitecturalActions (ArchitecturalActionID serial PRIMARY KEY, ArchitecturalID integer, Action text,
  ActionDate timestamp, ActionType integer, StageID integer, TemplateID integer, DocID integer, FeeID integer, RequiredItemID integer,
  CreatedBy integer, IsDeleted boolean NOT NULL DEFAULT false);

-- An association's own version of an architectural process: a stage's settings or its exclusion, and whether a request type
-- takes the process (frmConfigClientArchitectural).
CREATE TABLE IF NOT EXISTS ClientArchitecturalStageOverrides (OverrideID serial PRIMARY KEY, ClientID integer, ProcessID integer, StageID integer,
  Duration integer, AutoAdvance boolean NOT NULL DEFAULT false, AutoApprove boolean NOT NULL DEFAULT false, AutoReject boolean NOT NULL DEFAULT false,
  DisplayOrder integer, Excluded boolean NOT NULL DEFAULT false, ModifiedBy integer, IsDeleted boolean NOT NULL DEFAULT false);
CREATE TABLE IF NOT EXISTS ClientArchitecturalTypeOverrides (OverrideID serial PRIMARY KEY, ProcessID integer, ClientID integer, TypeID integer,
  Excluded boolean NOT NULL DEFAULT false, IsDeleted boolean NOT NULL DEFAULT false);

-- Whether an association uses a knowledge-base category (AssignType 0) or item (1) (frmKBSettings); no row: it does.
CREATE TABLE IF NOT EXISTS ClientKBAssignments (ClientID integer NOT NULL, AssignType integer NOT NULL, AssignID integer NOT NULL,
  Assigned boolean NOT NULL DEFAULT true);

-- frmMaintenanceCompany stamps the vendor contacts it marks as the maintenance company's staff.
-- (VendorContacts stands in 9-payables-columns.sql, which loads later.)
CREATE TABLE IF NOT EXISTS VendorContacts (VContactID serial PRIMARY KEY);
ALTER TABLE VendorContacts ADD COLUMN IF NOT EXISTS LastModified timestamp;
ALTER TABLE VendorContacts ADD COLUMN IF NOT EXISTS ModifiedBy integer;

-- When an e-mail report was made (frmEmailReports lists them by date).
ALTER TABLE EmailReports ADD COLUMN IF NOT EXISTS DateCreated timestamp DEFAULT LOCALTIMESTAMP;

-- The expense account (and cost center) an association books a maintenance company's line item code to (frmProblem's invoice).
CREATE TABLE IF NOT EXISTS VendorCodeDetails (VendorCodeID serial PRIMARY KEY, VendorID integer, ClientID integer, Code varchar(50),
  Description varchar(200), ExpenseGLAccountID integer, CostCenterID integer, ModifiedBy integer);

-- An association's amount for, or leaving out of, a stage fee (ArchitecturalFeeOverride).
CREATE TABLE IF NOT EXISTS ArchitecturalStageFeeOverrides (OverrideID serial PRIMARY KEY, ClientID integer, FeeID integer, Amount numeric(19,4),
  Included boolean NOT NULL DEFAULT true, ModifiedBy integer, IsDeleted boolean NOT NULL DEFAULT false);
