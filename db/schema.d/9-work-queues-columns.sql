-- Columns the work-queues procedures need on tables owned by others (loaded after every owner's file).

-- Documents put on a client's web portal (SaveWebDocRecord; frmDocuments flags IsDeleted).
CREATE TABLE IF NOT EXISTS WebDocs (WebDocID serial PRIMARY KEY);
ALTER TABLE WebDocs ADD COLUMN IF NOT EXISTS DocID integer;
ALTER TABLE WebDocs ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE WebDocs ADD COLUMN IF NOT EXISTS CategoryID integer;
ALTER TABLE WebDocs ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- Documents kept in the database (DM_SaveFilesToCaliberDB; the program's UploadObject/DownloadObject).
CREATE TABLE IF NOT EXISTS Documents (DocumentID serial PRIMARY KEY);
ALTER TABLE Documents ADD COLUMN IF NOT EXISTS DocBLOB bytea;

-- Daily tasks (086_Tasks: SaveTask, GetTasks, GetSingleTask, DeleteTaskSeries).
CREATE TABLE IF NOT EXISTS Tasks (TaskID serial PRIMARY KEY);
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS TaskName varchar;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS TaskDesc text;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS TypeID integer;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS IsRecurring boolean NOT NULL DEFAULT false;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS StartDate timestamp;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS EndDate timestamp;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS AllDay boolean NOT NULL DEFAULT false;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS ActiveDays varchar;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS GeneratePopup boolean NOT NULL DEFAULT false;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS Source integer;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS RefType integer;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS RefID integer;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS CreatedByID integer;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS TemplateTaskID integer NOT NULL DEFAULT 0;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS LastGenerated timestamp;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS IsCompleted boolean NOT NULL DEFAULT false;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS CompletedBy integer;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS DateCompleted timestamp;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS UntilCompleted boolean NOT NULL DEFAULT false;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS StatusID integer;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS DaySelection integer;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS NextDisplayDate timestamp;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS DisplayStart timestamp;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS DisplayEnd timestamp;
ALTER TABLE Tasks ADD COLUMN IF NOT EXISTS Frequency integer;

-- The employees a task is shown to (CreateTaskEmployeeLink, DeleteTaskEmployeeLinks, GetTaskLinkedEmployees).
CREATE TABLE IF NOT EXISTS TaskEmployeeLinks (LinkID serial PRIMARY KEY);
ALTER TABLE TaskEmployeeLinks ADD COLUMN IF NOT EXISTS TaskID integer;
ALTER TABLE TaskEmployeeLinks ADD COLUMN IF NOT EXISTS EmployeeID integer;

-- Task categories and their colours (SaveTaskType, GetTaskTypes).
CREATE TABLE IF NOT EXISTS TaskTypes (TypeID serial PRIMARY KEY);
ALTER TABLE TaskTypes ADD COLUMN IF NOT EXISTS TypeName varchar;
ALTER TABLE TaskTypes ADD COLUMN IF NOT EXISTS TypeDesc varchar;
ALTER TABLE TaskTypes ADD COLUMN IF NOT EXISTS SystemType boolean NOT NULL DEFAULT false;
ALTER TABLE TaskTypes ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
ALTER TABLE TaskTypes ADD COLUMN IF NOT EXISTS NameColor integer;
ALTER TABLE TaskTypes ADD COLUMN IF NOT EXISTS TextColor integer;
ALTER TABLE TaskTypes ADD COLUMN IF NOT EXISTS BackgroundColor integer;
ALTER TABLE TaskTypes ADD COLUMN IF NOT EXISTS IsLocked boolean NOT NULL DEFAULT false;
ALTER TABLE TaskTypes ADD COLUMN IF NOT EXISTS IsDefault boolean NOT NULL DEFAULT false;
ALTER TABLE TaskTypes ADD COLUMN IF NOT EXISTS ShowInCaliber boolean NOT NULL DEFAULT true;
ALTER TABLE TaskTypes ADD COLUMN IF NOT EXISTS CreatedBy integer;

-- A user's own colours for a task category (SaveTaskColorOverride).
CREATE TABLE IF NOT EXISTS TaskTypeColorOverrides (OverrideID serial PRIMARY KEY);
ALTER TABLE TaskTypeColorOverrides ADD COLUMN IF NOT EXISTS UserID integer;
ALTER TABLE TaskTypeColorOverrides ADD COLUMN IF NOT EXISTS TypeID integer;
ALTER TABLE TaskTypeColorOverrides ADD COLUMN IF NOT EXISTS TitleColor integer;
ALTER TABLE TaskTypeColorOverrides ADD COLUMN IF NOT EXISTS BodyColor integer;
ALTER TABLE TaskTypeColorOverrides ADD COLUMN IF NOT EXISTS BackgroundColor integer;

-- Task statuses (SaveTaskStatus, GetTaskStatuses).
CREATE TABLE IF NOT EXISTS TaskStatuses (TaskStatusID serial PRIMARY KEY);
ALTER TABLE TaskStatuses ADD COLUMN IF NOT EXISTS StatusName varchar;
ALTER TABLE TaskStatuses ADD COLUMN IF NOT EXISTS StatusDesc varchar;
ALTER TABLE TaskStatuses ADD COLUMN IF NOT EXISTS IsCompleting boolean NOT NULL DEFAULT false;
ALTER TABLE TaskStatuses ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
ALTER TABLE TaskStatuses ADD COLUMN IF NOT EXISTS IsSystem boolean NOT NULL DEFAULT false;
ALTER TABLE TaskStatuses ADD COLUMN IF NOT EXISTS CreatedBy integer;

-- A user's task-panel settings (SaveTaskSettings, LoadTaskSettings).
CREATE TABLE IF NOT EXISTS TaskSettings (SettingID serial PRIMARY KEY);
ALTER TABLE TaskSettings ADD COLUMN IF NOT EXISTS UserID integer;
ALTER TABLE TaskSettings ADD COLUMN IF NOT EXISTS MilitaryTime boolean NOT NULL DEFAULT false;
ALTER TABLE TaskSettings ADD COLUMN IF NOT EXISTS AutoRefresh boolean NOT NULL DEFAULT false;
ALTER TABLE TaskSettings ADD COLUMN IF NOT EXISTS AutoScroll boolean NOT NULL DEFAULT false;
ALTER TABLE TaskSettings ADD COLUMN IF NOT EXISTS DayStartHour integer;
ALTER TABLE TaskSettings ADD COLUMN IF NOT EXISTS DayStartMinute integer;
ALTER TABLE TaskSettings ADD COLUMN IF NOT EXISTS DayEndHour integer;
ALTER TABLE TaskSettings ADD COLUMN IF NOT EXISTS DayEndMinute integer;
ALTER TABLE TaskSettings ADD COLUMN IF NOT EXISTS HideTimeMessage boolean NOT NULL DEFAULT false;
ALTER TABLE TaskSettings ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- An alert handed to one user (CreateAlertSubscription, CreateAlertMessageLink, GetNewUserAlerts,
-- SetAlertLinkHandled; Alert.SetReminderDate and frmMain update Handled, IsDisplayed, DisplayOn).
CREATE TABLE IF NOT EXISTS AlertLinks (AlertLinkID serial PRIMARY KEY);
ALTER TABLE AlertLinks ADD COLUMN IF NOT EXISTS AlertID integer;
ALTER TABLE AlertLinks ADD COLUMN IF NOT EXISTS UserID integer;
ALTER TABLE AlertLinks ADD COLUMN IF NOT EXISTS UserType integer;
ALTER TABLE AlertLinks ADD COLUMN IF NOT EXISTS Handled boolean NOT NULL DEFAULT false;
ALTER TABLE AlertLinks ADD COLUMN IF NOT EXISTS IsDisplayed boolean NOT NULL DEFAULT false;
ALTER TABLE AlertLinks ADD COLUMN IF NOT EXISTS DisplayOn timestamp;
ALTER TABLE AlertLinks ADD COLUMN IF NOT EXISTS HandledDate timestamp;

-- Architectural requests (frmArchitectural reads ClientID, GroupID, UnitID by ArchitecturalID).
CREATE TABLE IF NOT EXISTS ArchitecturalItems (ArchitecturalID serial PRIMARY KEY);
ALTER TABLE ArchitecturalItems ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE ArchitecturalItems ADD COLUMN IF NOT EXISTS GroupID integer;
ALTER TABLE ArchitecturalItems ADD COLUMN IF NOT EXISTS UnitID integer;
ALTER TABLE ArchitecturalItems ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- A user's subscription to an alert kind (SaveAlertSubscription, LoadUserSubscriptions, CreateSubscriptions).
CREATE TABLE IF NOT EXISTS AlertSubscriptions (SubscriptionID serial PRIMARY KEY);
ALTER TABLE AlertSubscriptions ADD COLUMN IF NOT EXISTS AlertTypeID integer;
ALTER TABLE AlertSubscriptions ADD COLUMN IF NOT EXISTS UserID integer;
ALTER TABLE AlertSubscriptions ADD COLUMN IF NOT EXISTS Enabled boolean NOT NULL DEFAULT true;
ALTER TABLE AlertSubscriptions ADD COLUMN IF NOT EXISTS ModifiedBy integer;

-- The stages of a master architectural process (ARC_SaveStage, ARC_LoadStagesForProcess).
CREATE TABLE IF NOT EXISTS ARC_Stages (StageID serial PRIMARY KEY);
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS ProcessID integer;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS Name varchar(200);
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS Code varchar(50);
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS StatusText varchar(100);
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS StageType integer;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS ResponsibleParty integer;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS SendEmail boolean NOT NULL DEFAULT false;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS EmailOnArrival boolean NOT NULL DEFAULT false;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS EmailOnDeparture boolean NOT NULL DEFAULT false;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS SendLetter boolean NOT NULL DEFAULT false;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS LetterOnArrival boolean NOT NULL DEFAULT false;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS LetterOnDeparture boolean NOT NULL DEFAULT false;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS CriticalPath boolean NOT NULL DEFAULT false;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS Instructions text;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS InternalNotes text;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS BoardOK boolean NOT NULL DEFAULT false;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS MgmtCoApproval boolean NOT NULL DEFAULT false;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS BoardApproval boolean NOT NULL DEFAULT false;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS BoardVoting boolean NOT NULL DEFAULT false;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS ARCApproval boolean NOT NULL DEFAULT false;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS ARCVoting boolean NOT NULL DEFAULT false;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS Duration integer;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS ExpiryAction integer;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS ApproveNextStageID integer;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS RejectNextStageID integer;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS OtherStages text;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS SendExpiryWarnings boolean NOT NULL DEFAULT false;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS Warning1 boolean NOT NULL DEFAULT false;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS Warning1Days integer;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS Warning2 boolean NOT NULL DEFAULT false;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS Warning2Days integer;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS Warning3 boolean NOT NULL DEFAULT false;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS Warning3Days integer;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS AllowHold boolean NOT NULL DEFAULT false;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS DefaultStatusID integer;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS CreatedBy integer;
ALTER TABLE ARC_Stages ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- When a document was printed (the reprint pickers show DateCreated).
CREATE TABLE IF NOT EXISTS PrintedDocuments (PDocID serial PRIMARY KEY);
ALTER TABLE PrintedDocuments ADD COLUMN IF NOT EXISTS DateCreated timestamp DEFAULT now();
