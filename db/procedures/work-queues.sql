-- The data host's stored procedures of the group 'work-queues' (../shared/procs.groups), as PostgreSQL
-- functions: the OleDb stand-in sends "EXEC Name a, b" and a stored-procedure command as
-- SELECT * FROM name(a, b), binding parameters by position; output parameters are read from the
-- columns of the same name. Each is written from what its callers send and read. Loaded by
-- db/setup.sh after db/schema.sql.

-- CCR.Save: a new CCR (CCRID 0) is inserted and its id handed back in @NewID; an existing one
-- is updated.
CREATE OR REPLACE FUNCTION SaveCCR(CCRID integer, ClientID integer, Code varchar, Text text, Comment text, PageNumber varchar, UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF CCRID > 0 THEN
    UPDATE CCRs c SET ClientID = $2, Code = $3, Text = $4, Comment = $5, PageNumber = $6 WHERE c.CCRID = $1;
    NewID := CCRID;
  ELSE
    INSERT INTO CCRs (ClientID, Code, Text, Comment, PageNumber, CreatedBy) VALUES ($2, $3, $4, $5, $6, $7) RETURNING CCRs.CCRID INTO NewID;
  END IF;
END $$;

-- frmNote.LoadNote: "EXEC LoadNote <NoteID>" -> the note with its author's and category's names.
CREATE OR REPLACE FUNCTION LoadNote(p_NoteID integer)
RETURNS TABLE (NoteID integer, RefType integer, RefID integer, Type integer, Note text, NoteDate timestamp,
  InternalViewOnly boolean, BoardMembersOK boolean, AlertID integer, TaskID integer, CategoryID integer,
  AuthorID integer, Author text, ModifiedByName varchar, Category varchar, DateCreated timestamp,
  Recurring boolean, CreatedByName text)
LANGUAGE sql STABLE AS $$
  SELECT n.NoteID, n.RefType, n.RefID, n.Type, n.Note, n.NoteDate, n.InternalViewOnly, n.BoardMembersOK,
         n.AlertID, n.TaskID, n.CategoryID, n.AuthorID, trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, '')),
         n.ModifiedByName, c.CategoryName::varchar, n.NoteDate, coalesce(n.Recurring, false),
         trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, ''))
  FROM Notes n
  LEFT JOIN Employees e ON e.EmployeeID = n.AuthorID
  LEFT JOIN NoteCategories c ON c.CategoryID = n.CategoryID
  WHERE n.NoteID = $1 AND NOT n.IsDeleted
$$;

-- frmNote.LoadForm: "GetNoteInfo @NoteID" -> the client the note belongs to (through its client,
-- unit or unit account) and a title (ClientID, TextInfo).
CREATE OR REPLACE FUNCTION GetNoteInfo(p_NoteID integer)
RETURNS TABLE (ClientID integer, TextInfo text)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(cl.ClientID, u.ClientID, ua.ClientID),
         coalesce(cl.ClientName, '') ||
         CASE WHEN ua.UnitAccountID IS NOT NULL THEN ' ' || coalesce(ua.AccountNumber, '')
              WHEN u.UnitID IS NOT NULL THEN ' ' || coalesce(u.Address1, '') ELSE '' END
  FROM Notes n
  LEFT JOIN Units u ON n.RefType = 3 AND u.UnitID = n.RefID
  LEFT JOIN UnitAccounts ua ON n.RefType = 13 AND ua.UnitAccountID = n.RefID
  LEFT JOIN Clients cl ON cl.ClientID = CASE n.RefType WHEN 1 THEN n.RefID WHEN 3 THEN u.ClientID WHEN 13 THEN ua.ClientID END
  WHERE n.NoteID = $1
$$;

-- frmAccountDocuments: "EXEC LoadAccountDocuments <UnitAccountID>" -> the documents of the account,
-- of its unit and of their notes, each with its Source ("Unit", "Unit Account", "Unit Note", ...),
-- Addendum and Recipient.
CREATE OR REPLACE FUNCTION LoadAccountDocuments(p_UnitAccountID integer)
RETURNS TABLE (Source text, Addendum text, Recipient text, DocumentID integer, ItemID integer, ItemType integer,
  DocTitle varchar, UniqueName varchar, DocPath text, AddedBy varchar, Extension varchar, UploadDate timestamp,
  DocType integer, DisplayOrder integer, DisplayOnWeb boolean)
LANGUAGE sql STABLE AS $$
  WITH refs AS (
    SELECT 13 AS RefType, ua.UnitAccountID AS RefID, 'Unit Account'::text AS Src FROM UnitAccounts ua WHERE ua.UnitAccountID = $1
    UNION ALL
    SELECT 3, ua.UnitID, 'Unit' FROM UnitAccounts ua WHERE ua.UnitAccountID = $1 AND ua.UnitID IS NOT NULL
  )
  SELECT r.Src, ''::text, ''::text, d.DocumentID, d.ItemID, d.ItemType, d.DocTitle, d.UniqueName, d.DocPath, d.AddedBy,
         d.Extension, d.UploadDate, d.DocType, d.DisplayOrder, d.DisplayOnWeb
  FROM refs r JOIN Documents d ON d.ItemType = r.RefType AND d.ItemID = r.RefID AND NOT d.IsDeleted
  UNION ALL
  SELECT r.Src || ' Note', ''::text, ''::text, d.DocumentID, d.ItemID, d.ItemType, d.DocTitle, d.UniqueName, d.DocPath, d.AddedBy,
         d.Extension, d.UploadDate, d.DocType, d.DisplayOrder, d.DisplayOnWeb
  FROM refs r JOIN Notes n ON n.RefType = r.RefType AND n.RefID = r.RefID AND NOT n.IsDeleted
  JOIN Documents d ON d.ItemType = 22 AND d.ItemID = n.NoteID AND NOT d.IsDeleted
  ORDER BY 12 DESC, 4
$$;

-- frmDocuments.Save: "EXEC SaveWebDocRecord <DocID>, <ClientID>, <WebCategoryID>, 0" puts the document
-- on the client's web portal in the category (a row of WebDocs, revived if it was withdrawn).
CREATE OR REPLACE FUNCTION SaveWebDocRecord(p_DocID integer, p_ClientID integer, p_CategoryID integer, p_IsDeleted integer)
RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE WebDocs w SET CategoryID = p_CategoryID, IsDeleted = (p_IsDeleted <> 0) WHERE w.DocID = p_DocID AND w.ClientID = p_ClientID;
  IF NOT FOUND THEN
    INSERT INTO WebDocs (DocID, ClientID, CategoryID, IsDeleted) VALUES (p_DocID, p_ClientID, p_CategoryID, p_IsDeleted <> 0);
  END IF;
END $$;

-- The maintenance, violation and architectural viewers' logs: "EXEC [GetViewerLogNotes] <RefType>, <RefID>,
-- <ShowNonBoardOK>" -> the item's notes (Note, NoteDate), oldest first; without ShowNonBoardOK only
-- those the board may see. ShowNonBoardOK comes as 1/0 from the reports and two viewers, as True/False from the
-- architectural viewer.
CREATE OR REPLACE FUNCTION GetViewerLogNotes(p_RefType integer, p_RefID integer, p_ShowNonBoardOK anyelement)
RETURNS TABLE (NoteID integer, Note text, NoteDate timestamp, BoardMembersOK boolean)
LANGUAGE sql STABLE AS $$
  SELECT n.NoteID, n.Note, n.NoteDate, n.BoardMembersOK FROM Notes n
  WHERE n.RefType = $1 AND n.RefID = $2 AND NOT n.IsDeleted AND (lower($3::text) IN ('1', 'true') OR coalesce(n.BoardMembersOK, false))
  ORDER BY n.NoteDate, n.NoteID
$$;

-- frmEmailAlert: "EXEC CopyNoteForThisRecipient <NoteID>, <RefID>, <RefType>, <CategoryID>, <NoteType>"
-- copies the saved e-mail note, with its attached documents, onto another recipient.
CREATE OR REPLACE FUNCTION CopyNoteForThisRecipient(p_NoteID integer, p_RefID integer, p_RefType integer, p_CategoryID integer, p_NoteType integer)
RETURNS void
LANGUAGE plpgsql AS $$
DECLARE v_new integer := nextval(pg_get_serial_sequence('notes', 'noteid'));
BEGIN
  INSERT INTO Notes SELECT (jsonb_populate_record(NULL::Notes, to_jsonb(n) || jsonb_build_object('noteid', v_new, 'refid', p_RefID,
    'reftype', p_RefType, 'categoryid', p_CategoryID, 'type', p_NoteType))).* FROM Notes n WHERE n.NoteID = p_NoteID;
  IF NOT FOUND THEN RETURN; END IF;
  INSERT INTO Documents SELECT (jsonb_populate_record(NULL::Documents, to_jsonb(d) || jsonb_build_object(
    'documentid', nextval(pg_get_serial_sequence('documents', 'documentid')), 'itemid', v_new))).*
  FROM Documents d WHERE d.ItemType = 22 AND d.ItemID = p_NoteID AND NOT d.IsDeleted;
END $$;

-- frmDXDocumentArchive / frmDocumentArchiveX: "EXEC IsArchivePathValid '<folder>'" -> whether the folder
-- exists on the data server (read as a scalar).
CREATE OR REPLACE FUNCTION IsArchivePathValid(p_Folder varchar)
RETURNS TABLE (b boolean)
LANGUAGE sql AS $$
  SELECT coalesce((SELECT s.isdir FROM pg_stat_file($1, true) s), false)
$$;

-- frmDocumentManagementSettings: "EXEC DM_MoveFilesToNewRootFolder '<old root>', '<new root>'" points the
-- documents kept under the old root folder at the new one.
CREATE OR REPLACE FUNCTION DM_MoveFilesToNewRootFolder(p_OldRoot varchar, p_NewRoot varchar)
RETURNS void
LANGUAGE sql AS $$
  UPDATE Documents SET DocPath = $2 || substr(DocPath, length($1) + 1)
  WHERE $1 <> '' AND left(DocPath, length($1)) = $1
$$;

-- frmDocumentManagementSettings: "EXEC DM_SaveFilesToCaliberDB '<root>'" reads the documents kept as files
-- (DocPath, under the root where it is relative) into their DocBLOB.
CREATE OR REPLACE FUNCTION DM_SaveFilesToCaliberDB(p_Root varchar)
RETURNS void
LANGUAGE sql AS $$
  UPDATE Documents d SET DocBLOB = pg_read_binary_file(f.path, 0, f.size, true)
  FROM (SELECT p.DocumentID, p.path, (pg_stat_file(p.path, true)).size AS size
        FROM (SELECT x.DocumentID, CASE WHEN x.DocPath LIKE '/%' OR x.DocPath LIKE '_:%' THEN x.DocPath ELSE coalesce($1, '') || x.DocPath END AS path
              FROM Documents x WHERE coalesce(x.DocPath, '') <> '' AND x.DocBLOB IS NULL AND NOT x.IsDeleted) p) f
  WHERE d.DocumentID = f.DocumentID AND f.size IS NOT NULL
$$;

-- Daily tasks: the row GetTasks and GetSingleTask hand to Task(dr): the task, its category (with the
-- viewing user's colour overrides) and its status.
DROP TYPE IF EXISTS TaskRow CASCADE;
CREATE TYPE TaskRow AS (TaskID integer, TaskName varchar, TaskDesc text, IsRecurring boolean, StartDate timestamp, EndDate timestamp,
  AllDay boolean, ActiveDays varchar, GeneratePopup boolean, Source integer, RefType integer, RefID integer, ClientID integer,
  CreatedByID integer, CreatedByName text, TaskIsDeleted boolean, TemplateTaskID integer, LastGenerated timestamp,
  IsCompleted boolean, CompletedBy integer, DateCompleted timestamp, UntilCompleted boolean, TaskStatusID integer,
  NextDisplayDate timestamp, DaySelection integer, DisplayStart timestamp, DisplayEnd timestamp, Frequency integer,
  TypeID integer, TypeName varchar, TypeDesc varchar, SystemType boolean, TypeIsDeleted boolean, NameColor integer,
  TextColor integer, BackgroundColor integer, OverrideNameColor integer, OverrideTextColor integer,
  OverrideBackgroundColor integer, IsLocked boolean, IsDefault boolean, ShowInCaliber boolean,
  StatusName varchar, StatusDesc varchar, IsCompleting boolean, IsDeleted boolean, IsSystem boolean);

CREATE OR REPLACE FUNCTION TaskRows(p_ViewingAsID integer) RETURNS SETOF TaskRow
LANGUAGE sql STABLE AS $$
  SELECT t.TaskID, t.TaskName, t.TaskDesc, t.IsRecurring, t.StartDate, t.EndDate, t.AllDay, t.ActiveDays, t.GeneratePopup,
         t.Source, t.RefType, t.RefID, t.ClientID, t.CreatedByID,
         CASE WHEN coalesce(t.CreatedByID, 0) = 0 THEN 'Caliber' ELSE trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, '')) END,
         t.IsDeleted, t.TemplateTaskID, t.LastGenerated, t.IsCompleted, t.CompletedBy, t.DateCompleted, t.UntilCompleted,
         t.StatusID, t.NextDisplayDate, t.DaySelection, t.DisplayStart, t.DisplayEnd, t.Frequency,
         coalesce(ty.TypeID, 0), ty.TypeName, ty.TypeDesc, coalesce(ty.SystemType, false), coalesce(ty.IsDeleted, false),
         ty.NameColor, ty.TextColor, ty.BackgroundColor, o.TitleColor, o.BodyColor, o.BackgroundColor,
         coalesce(ty.IsLocked, false), coalesce(ty.IsDefault, false), coalesce(ty.ShowInCaliber, true),
         s.StatusName, s.StatusDesc, coalesce(s.IsCompleting, false), coalesce(s.IsDeleted, false), coalesce(s.IsSystem, false)
  FROM Tasks t
  LEFT JOIN Employees e ON e.EmployeeID = t.CreatedByID
  LEFT JOIN TaskTypes ty ON ty.TypeID = t.TypeID
  LEFT JOIN TaskTypeColorOverrides o ON o.TypeID = t.TypeID AND o.UserID = $1
  LEFT JOIN TaskStatuses s ON s.TaskStatusID = t.StatusID
$$;

-- frmTaskViewer: "[GetTasks] @EmployeeID, @ViewingAsID, @StartDate" -> the tasks linked to the employee,
-- not deleted (the viewer picks those of the date); templates before their copies.
CREATE OR REPLACE FUNCTION GetTasks(p_EmployeeID integer, p_ViewingAsID integer, p_StartDate timestamp) RETURNS SETOF TaskRow
LANGUAGE sql STABLE AS $$
  SELECT r.* FROM TaskRows($2) r
  WHERE NOT r.TaskIsDeleted AND EXISTS (SELECT 1 FROM TaskEmployeeLinks l WHERE l.TaskID = r.TaskID AND l.EmployeeID = $1)
  ORDER BY r.TemplateTaskID, r.StartDate, r.TaskID
$$;

-- frmAlterTask: "[GetSingleTask] @TaskID, @ViewingAsID" -> that task (a series' template).
CREATE OR REPLACE FUNCTION GetSingleTask(p_TaskID integer, p_ViewingAsID integer) RETURNS SETOF TaskRow
LANGUAGE sql STABLE AS $$
  SELECT r.* FROM TaskRows($2) r WHERE r.TaskID = $1
$$;

-- Task.Save: "[SaveTask]" (@NewID out) adds a task (TaskID 0) or changes it.
CREATE OR REPLACE FUNCTION SaveTask(p_TaskID integer, p_TaskName varchar, p_TaskDesc varchar, p_TypeID integer, p_IsRecurring boolean,
  p_StartDate timestamp, p_EndDate timestamp, p_AllDay boolean, p_ActiveDays varchar, p_GeneratePopup boolean, p_Source integer,
  p_RefType integer, p_RefID integer, p_ClientID integer, p_UserID integer, p_IsDeleted boolean, p_TemplateTaskID integer,
  p_LastGenerated timestamp, p_IsCompleted boolean, p_CompletedBy integer, p_DateCompleted timestamp, p_UntilCompleted boolean,
  p_StatusID integer, p_DaySelection integer, p_NextDisplayDate timestamp, p_DisplayStart timestamp, p_DisplayEnd timestamp,
  p_Frequency integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_TaskID, 0) > 0 THEN
    UPDATE Tasks SET TaskName = p_TaskName, TaskDesc = p_TaskDesc, TypeID = p_TypeID, IsRecurring = coalesce(p_IsRecurring, false),
      StartDate = p_StartDate, EndDate = p_EndDate, AllDay = coalesce(p_AllDay, false), ActiveDays = p_ActiveDays,
      GeneratePopup = coalesce(p_GeneratePopup, false), Source = p_Source, RefType = p_RefType, RefID = p_RefID, ClientID = p_ClientID,
      IsDeleted = coalesce(p_IsDeleted, false), TemplateTaskID = coalesce(p_TemplateTaskID, 0), LastGenerated = p_LastGenerated,
      IsCompleted = coalesce(p_IsCompleted, false), CompletedBy = p_CompletedBy, DateCompleted = p_DateCompleted,
      UntilCompleted = coalesce(p_UntilCompleted, false), StatusID = p_StatusID, DaySelection = p_DaySelection,
      NextDisplayDate = p_NextDisplayDate, DisplayStart = p_DisplayStart, DisplayEnd = p_DisplayEnd, Frequency = p_Frequency
    WHERE TaskID = p_TaskID;
    NewID := p_TaskID;
  ELSE
    INSERT INTO Tasks (TaskName, TaskDesc, TypeID, IsRecurring, StartDate, EndDate, AllDay, ActiveDays, GeneratePopup, Source, RefType,
      RefID, ClientID, CreatedByID, IsDeleted, TemplateTaskID, LastGenerated, IsCompleted, CompletedBy, DateCompleted, UntilCompleted,
      StatusID, DaySelection, NextDisplayDate, DisplayStart, DisplayEnd, Frequency)
    VALUES (p_TaskName, p_TaskDesc, p_TypeID, coalesce(p_IsRecurring, false), p_StartDate, p_EndDate, coalesce(p_AllDay, false),
      p_ActiveDays, coalesce(p_GeneratePopup, false), p_Source, p_RefType, p_RefID, p_ClientID, p_UserID, coalesce(p_IsDeleted, false),
      coalesce(p_TemplateTaskID, 0), p_LastGenerated, coalesce(p_IsCompleted, false), p_CompletedBy, p_DateCompleted,
      coalesce(p_UntilCompleted, false), p_StatusID, p_DaySelection, p_NextDisplayDate, p_DisplayStart, p_DisplayEnd, p_Frequency)
    RETURNING TaskID INTO NewID;
  END IF;
END $$;

-- Task.SaveLinks: "EXEC [DeleteTaskEmployeeLinks] <TaskID>" drops the task's employee links before they are written again.
CREATE OR REPLACE FUNCTION DeleteTaskEmployeeLinks(p_TaskID integer) RETURNS void
LANGUAGE sql AS $$ DELETE FROM TaskEmployeeLinks WHERE TaskID = $1 $$;

-- Task.SaveLinks: "EXEC [CreateTaskEmployeeLink] <TaskID>, <EmployeeID>" shows the task to the employee.
CREATE OR REPLACE FUNCTION CreateTaskEmployeeLink(p_TaskID integer, p_EmployeeID integer) RETURNS void
LANGUAGE sql AS $$ INSERT INTO TaskEmployeeLinks (TaskID, EmployeeID) VALUES ($1, $2) $$;

-- Task.LoadLinks: "EXEC [GetTaskLinkedEmployees] <TaskID>" -> EmployeeID of each link.
CREATE OR REPLACE FUNCTION GetTaskLinkedEmployees(p_TaskID integer) RETURNS TABLE (EmployeeID integer)
LANGUAGE sql STABLE AS $$ SELECT l.EmployeeID FROM TaskEmployeeLinks l WHERE l.TaskID = $1 ORDER BY l.LinkID $$;

-- Task.GetEmployeeName: "EXEC [GetEmployeeName] <EmployeeID>" -> Name.
CREATE OR REPLACE FUNCTION GetEmployeeName(p_EmployeeID integer) RETURNS TABLE (Name text)
LANGUAGE sql STABLE AS $$
  SELECT trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, '')) FROM Employees e WHERE e.EmployeeID = $1
$$;

-- frmTaskViewer: "[DeleteTaskSeries] @TemplateID, @UserID" deletes a recurring task's template and its copies.
CREATE OR REPLACE FUNCTION DeleteTaskSeries(p_TemplateID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$ UPDATE Tasks SET IsDeleted = true WHERE TaskID = $1 OR TemplateTaskID = $1 $$;

-- frmAlterTask / frmTaskViewer: "[GetTaskStatuses]" -> the statuses not deleted.
CREATE OR REPLACE FUNCTION GetTaskStatuses() RETURNS SETOF TaskStatuses
LANGUAGE sql STABLE AS $$ SELECT * FROM TaskStatuses s WHERE NOT s.IsDeleted ORDER BY s.TaskStatusID $$;

-- TaskStatus.Save: "[SaveTaskStatus]" (@NewID out) adds or changes a status.
CREATE OR REPLACE FUNCTION SaveTaskStatus(p_TaskStatusID integer, p_StatusName varchar, p_StatusDesc varchar, p_IsCompleting boolean,
  p_IsDeleted boolean, p_IsSystem boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_TaskStatusID, 0) > 0 THEN
    UPDATE TaskStatuses SET StatusName = p_StatusName, StatusDesc = p_StatusDesc, IsCompleting = coalesce(p_IsCompleting, false),
      IsDeleted = coalesce(p_IsDeleted, false), IsSystem = coalesce(p_IsSystem, false) WHERE TaskStatusID = p_TaskStatusID;
    NewID := p_TaskStatusID;
  ELSE
    INSERT INTO TaskStatuses (StatusName, StatusDesc, IsCompleting, IsDeleted, IsSystem, CreatedBy)
    VALUES (p_StatusName, p_StatusDesc, coalesce(p_IsCompleting, false), coalesce(p_IsDeleted, false), coalesce(p_IsSystem, false), p_UserID)
    RETURNING TaskStatusID INTO NewID;
  END IF;
END $$;

-- frmAlterTask / frmTaskTypeList: "[GetTaskTypes] @UserID" -> the categories not deleted, with the user's colour overrides.
CREATE OR REPLACE FUNCTION GetTaskTypes(p_UserID integer)
RETURNS TABLE (TypeID integer, TypeName varchar, TypeDesc varchar, SystemType boolean, IsDeleted boolean, NameColor integer,
  TextColor integer, BackgroundColor integer, OverrideNameColor integer, OverrideTextColor integer, OverrideBackgroundColor integer,
  IsLocked boolean, IsDefault boolean, ShowInCaliber boolean)
LANGUAGE sql STABLE AS $$
  SELECT t.TypeID, t.TypeName, t.TypeDesc, t.SystemType, t.IsDeleted, t.NameColor, t.TextColor, t.BackgroundColor,
         o.TitleColor, o.BodyColor, o.BackgroundColor, t.IsLocked, t.IsDefault, t.ShowInCaliber
  FROM TaskTypes t LEFT JOIN TaskTypeColorOverrides o ON o.TypeID = t.TypeID AND o.UserID = $1
  WHERE NOT t.IsDeleted ORDER BY t.TypeName, t.TypeID
$$;

-- TaskType.Save: "[SaveTaskType]" (@NewID out) adds or changes a category.
CREATE OR REPLACE FUNCTION SaveTaskType(p_TypeID integer, p_TypeName varchar, p_TypeDesc varchar, p_SystemType boolean, p_IsDeleted boolean,
  p_UserID integer, p_NameColor integer, p_TextColor integer, p_BackgroundColor integer, p_IsDefault boolean, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_TypeID, 0) > 0 THEN
    UPDATE TaskTypes SET TypeName = p_TypeName, TypeDesc = p_TypeDesc, SystemType = coalesce(p_SystemType, false),
      IsDeleted = coalesce(p_IsDeleted, false), NameColor = p_NameColor, TextColor = p_TextColor, BackgroundColor = p_BackgroundColor,
      IsDefault = coalesce(p_IsDefault, false) WHERE TypeID = p_TypeID;
    NewID := p_TypeID;
  ELSE
    INSERT INTO TaskTypes (TypeName, TypeDesc, SystemType, IsDeleted, NameColor, TextColor, BackgroundColor, IsDefault, CreatedBy)
    VALUES (p_TypeName, p_TypeDesc, coalesce(p_SystemType, false), coalesce(p_IsDeleted, false), p_NameColor, p_TextColor,
      p_BackgroundColor, coalesce(p_IsDefault, false), p_UserID)
    RETURNING TypeID INTO NewID;
  END IF;
END $$;

-- frmColorPicker: "[SaveTaskColorOverride] @UserID, @TypeID, @InsertOverride, @TitleColor, @BodyColor, @BackgroundColor"
-- changes the user's colours for the category; a missing row is added only with @InsertOverride.
CREATE OR REPLACE FUNCTION SaveTaskColorOverride(p_UserID integer, p_TypeID integer, p_InsertOverride boolean, p_TitleColor integer,
  p_BodyColor integer, p_BackgroundColor integer) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE TaskTypeColorOverrides SET TitleColor = p_TitleColor, BodyColor = p_BodyColor, BackgroundColor = p_BackgroundColor
  WHERE UserID = p_UserID AND TypeID = p_TypeID;
  IF NOT FOUND AND p_InsertOverride THEN
    INSERT INTO TaskTypeColorOverrides (UserID, TypeID, TitleColor, BodyColor, BackgroundColor)
    VALUES (p_UserID, p_TypeID, p_TitleColor, p_BodyColor, p_BackgroundColor);
  END IF;
END $$;

-- frmTaskViewer: "[LoadTaskSettings] @UserID" -> the user's task-panel settings.
CREATE OR REPLACE FUNCTION LoadTaskSettings(p_UserID integer) RETURNS SETOF TaskSettings
LANGUAGE sql STABLE AS $$ SELECT * FROM TaskSettings s WHERE s.UserID = $1 AND NOT s.IsDeleted ORDER BY s.SettingID $$;

-- TaskSettings.Save: "[SaveTaskSettings]" (@NewID out) adds or changes the user's settings.
CREATE OR REPLACE FUNCTION SaveTaskSettings(p_SettingID integer, p_UserID integer, p_DisplayMilitary boolean, p_AutoRefresh boolean,
  p_AutoScroll boolean, p_DayStartHour integer, p_DayStartMinute integer, p_DayEndHour integer, p_DayEndMinute integer,
  p_HideTimeMessage boolean, p_IsDeleted boolean, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_SettingID, 0) > 0 THEN
    UPDATE TaskSettings SET UserID = p_UserID, MilitaryTime = coalesce(p_DisplayMilitary, false), AutoRefresh = coalesce(p_AutoRefresh, false),
      AutoScroll = coalesce(p_AutoScroll, false), DayStartHour = p_DayStartHour, DayStartMinute = p_DayStartMinute,
      DayEndHour = p_DayEndHour, DayEndMinute = p_DayEndMinute, HideTimeMessage = coalesce(p_HideTimeMessage, false),
      IsDeleted = coalesce(p_IsDeleted, false) WHERE SettingID = p_SettingID;
    NewID := p_SettingID;
  ELSE
    INSERT INTO TaskSettings (UserID, MilitaryTime, AutoRefresh, AutoScroll, DayStartHour, DayStartMinute, DayEndHour, DayEndMinute,
      HideTimeMessage, IsDeleted)
    VALUES (p_UserID, coalesce(p_DisplayMilitary, false), coalesce(p_AutoRefresh, false), coalesce(p_AutoScroll, false), p_DayStartHour,
      p_DayStartMinute, p_DayEndHour, p_DayEndMinute, coalesce(p_HideTimeMessage, false), coalesce(p_IsDeleted, false))
    RETURNING SettingID INTO NewID;
  END IF;
END $$;

-- Alert.SaveAlert: "[SaveAlertNew]" (@NewAlertID out) stores a new alert.
CREATE OR REPLACE FUNCTION SaveAlertNew(p_AlertType integer, p_AlertText text, p_AlertDate timestamp, p_UserID integer, p_TaskID integer,
  p_SourceID integer, p_SourceReportID integer, p_SourceType integer, p_ClientID integer, p_NoteRefType integer, p_AlertHTML text,
  OUT NewAlertID integer)
LANGUAGE sql AS $$
  INSERT INTO Alerts (AlertType, AlertText, AlertDate, CreatedBy, TaskID, SourceID, SourceReportID, SourceType, ClientID, RefType, AlertHTML)
  VALUES ($1, $2, coalesce($3, now()::timestamp), $4, $5, $6, $7, $8, $9, $10, $11) RETURNING AlertID
$$;

-- frmSendMessage / AlertEngine: "[CreateAlertSubscription] <UserID>, <AlertID>, <DisplayOn or NULL>" hands the alert
-- to the user, shown from DisplayOn (now when NULL).
CREATE OR REPLACE FUNCTION CreateAlertSubscription(p_UserID integer, p_AlertID integer, p_DisplayOn timestamp) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO AlertLinks (AlertID, UserID, DisplayOn) VALUES ($2, $1, $3)
$$;

-- AlertEngine.CreateAlertMessageLinks: "[CreateAlertMessageLink] @UserType, @UserID, @AlertID" hands the alert to the user.
CREATE OR REPLACE FUNCTION CreateAlertMessageLink(p_UserType integer, p_UserID integer, p_AlertID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO AlertLinks (AlertID, UserID, UserType) VALUES ($3, $2, $1)
$$;

-- frmAlerts: "[GetNewUserAlerts] @UserID, @LastAlertDate" -> the user's alerts not handled whose display time has come.
CREATE OR REPLACE FUNCTION GetNewUserAlerts(p_UserID integer, p_LastAlertDate timestamp)
RETURNS TABLE (AlertID integer, AlertType integer, AlertText text, AlertDate timestamp, SourceId integer, TaskID integer,
  SourceReportID integer, SourceType integer, IsDisplayed boolean, ClientID integer, RefType integer, DisplayOn timestamp, AlertHTML text)
LANGUAGE sql STABLE AS $$
  SELECT a.AlertID, a.AlertType, a.AlertText, a.AlertDate, a.SourceID, a.TaskID, a.SourceReportID, a.SourceType, l.IsDisplayed,
         a.ClientID, a.RefType, l.DisplayOn, a.AlertHTML
  FROM AlertLinks l JOIN Alerts a ON a.AlertID = l.AlertID
  WHERE l.UserID = $1 AND NOT l.Handled AND coalesce(l.DisplayOn, a.AlertDate, now()::timestamp) <= now()::timestamp
  ORDER BY a.AlertDate, a.AlertID
$$;

-- frmAlerts: "[SetAlertLinkHandled] @AlertID, @UserID" marks the user's alert handled.
CREATE OR REPLACE FUNCTION SetAlertLinkHandled(p_AlertID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE AlertLinks SET Handled = true, HandledDate = now()::timestamp WHERE AlertID = $1 AND UserID = $2
$$;

-- frmAlerts / frmSendMessage: "EXEC [GetServerDateTime]" -> the server's time (read as a scalar, d).
CREATE OR REPLACE FUNCTION GetServerDateTime() RETURNS TABLE (d timestamp)
LANGUAGE sql STABLE AS $$ SELECT now()::timestamp $$;

-- The alert toolbox's "go to" captions (frmAlerts) and the architectural letters: the address of a home
-- (Address1, Number).
CREATE OR REPLACE FUNCTION GetUnitAddressForAlertNotification(p_UnitID integer) RETURNS TABLE (Address1 varchar, Number varchar)
LANGUAGE sql STABLE AS $$
  SELECT u.Address1::varchar, u.UnitNumber::varchar FROM Units u WHERE u.UnitID = $1
$$;

-- frmAlerts: "[GetViolationNumberFromViolationID] @ViolationID" -> the violation's number (scalar).
CREATE OR REPLACE FUNCTION GetViolationNumberFromViolationID(p_ViolationID integer) RETURNS TABLE (ViolationNumber varchar)
LANGUAGE sql STABLE AS $$ SELECT v.ViolationNumber::varchar FROM Violations v WHERE v.ViolationID = $1 $$;

-- frmAlerts: "[GetWorkOrderNumberFromProblemID] @ProblemID" -> the work order's number (scalar).
CREATE OR REPLACE FUNCTION GetWorkOrderNumberFromProblemID(p_ProblemID integer) RETURNS TABLE (WorkOrderNumber varchar)
LANGUAGE sql STABLE AS $$ SELECT p.WorkOrderNumber::varchar FROM MaintenanceProblems p WHERE p.ProblemID = $1 $$;

-- frmAlerts: "[GetAccountNumberFromUnitAccountID] @UnitAccountID" -> the account number (scalar).
CREATE OR REPLACE FUNCTION GetAccountNumberFromUnitAccountID(p_UnitAccountID integer) RETURNS TABLE (AccountNumber varchar)
LANGUAGE sql STABLE AS $$ SELECT ua.AccountNumber::varchar FROM UnitAccounts ua WHERE ua.UnitAccountID = $1 $$;

-- frmAlerts: "[GetCompanyNameFromVendorID] @VendorID" -> the vendor's company name (scalar).
CREATE OR REPLACE FUNCTION GetCompanyNameFromVendorID(p_VendorID integer) RETURNS TABLE (CompanyName varchar)
LANGUAGE sql STABLE AS $$ SELECT coalesce(v.CompanyName, v.VendorName)::varchar FROM Vendors v WHERE v.VendorID = $1 $$;

-- frmAlerts: "[GetInvoiceNumberFromInvoiceID] @InvoiceID" -> the invoice number (scalar).
CREATE OR REPLACE FUNCTION GetInvoiceNumberFromInvoiceID(p_InvoiceID integer) RETURNS TABLE (InvoiceNumber varchar)
LANGUAGE sql STABLE AS $$ SELECT i.InvoiceNumber::varchar FROM Invoices i WHERE i.InvoiceID = $1 $$;

-- frmAlerts: "[GetClientContactNameFromClientContactID] @ClientContactID" -> the contact's name (scalar).
CREATE OR REPLACE FUNCTION GetClientContactNameFromClientContactID(p_ClientContactID integer) RETURNS TABLE (Name varchar)
LANGUAGE sql STABLE AS $$ SELECT c.Name::varchar FROM ClientContacts c WHERE c.ClientContactID = $1 $$;

-- frmAlerts: "[GetAccountNumberFromDelinquencyID] @DelinquencyID" -> the delinquent account's number (scalar).
CREATE OR REPLACE FUNCTION GetAccountNumberFromDelinquencyID(p_DelinquencyID integer) RETURNS TABLE (AccountNumber varchar)
LANGUAGE sql STABLE AS $$
  SELECT ua.AccountNumber::varchar FROM Delinquencies d JOIN UnitAccounts ua ON ua.UnitAccountID = d.UnitAccountID WHERE d.DelinquencyID = $1
$$;

-- frmAlerts: "[GetArchitecturalInfoForAlertNotifications] @ArchitecturalID" -> the address of the request's home
-- (Address1, Number).
CREATE OR REPLACE FUNCTION GetArchitecturalInfoForAlertNotifications(p_ArchitecturalID integer) RETURNS TABLE (Address1 varchar, Number varchar)
LANGUAGE sql STABLE AS $$
  SELECT u.Address1::varchar, u.UnitNumber::varchar FROM ArchitecturalItems a JOIN Units u ON u.UnitID = a.UnitID WHERE a.ArchitecturalID = $1
$$;

-- frmAltHistory: "EXEC [GetAlertHistory] <UserID>, <filter>" -> two tables, handed over as cursors (the stand-in
-- reads them as the procedure's result sets): the user's alerts of the period (filter 0-3: the past 3, 6, 9,
-- 12 months; 4: all) and, by AlertID, the user's link to each (its alert's type, shown, handled, reminder).
CREATE OR REPLACE FUNCTION GetAlertHistory(p_UserID integer, p_Filter integer)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
DECLARE v_from timestamp := CASE WHEN p_Filter BETWEEN 0 AND 3 THEN now()::timestamp - make_interval(months => 3 * (p_Filter + 1)) ELSE '-infinity'::timestamp END;
BEGIN
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'getalerthistory_alerts') THEN EXECUTE 'CLOSE getalerthistory_alerts'; END IF;
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'getalerthistory_links') THEN EXECUTE 'CLOSE getalerthistory_links'; END IF;
  EXECUTE 'DECLARE getalerthistory_alerts CURSOR WITH HOLD FOR
    SELECT a.AlertID, a.AlertType, a.AlertDate, a.AlertText, a.SourceID, a.SourceType, a.ClientID FROM Alerts a
    WHERE a.AlertDate >= $2 AND EXISTS (SELECT 1 FROM AlertLinks l WHERE l.AlertID = a.AlertID AND l.UserID = $1)
    ORDER BY a.AlertDate DESC, a.AlertID DESC' USING p_UserID, v_from;
  EXECUTE 'DECLARE getalerthistory_links CURSOR WITH HOLD FOR
    SELECT l.AlertID, a.AlertType, l.IsDisplayed, l.Handled, l.HandledDate, l.DisplayOn FROM AlertLinks l JOIN Alerts a ON a.AlertID = l.AlertID
    WHERE l.UserID = $1 AND a.AlertDate >= $2 ORDER BY l.AlertID' USING p_UserID, v_from;
  RETURN NEXT 'getalerthistory_alerts';
  RETURN NEXT 'getalerthistory_links';
END $$;

-- frmAlertSubscriptions / frmConfigureAlerts: "EXEC [LoadStaticAlertTypes]" -> the static alert kinds.
CREATE OR REPLACE FUNCTION LoadStaticAlertTypes() RETURNS TABLE (ID integer, AlertTypeID integer, AlertTypeText text, Enabled boolean)
LANGUAGE sql STABLE AS $$
  SELECT t.ID, t.AlertTypeID, t.AlertTypeText, t.Enabled FROM AlertTypes t WHERE t.IsStatic AND NOT t.IsDeleted ORDER BY t.AlertTypeText, t.ID
$$;

-- frmAlertSubscriptions / frmConfigureAlerts: "EXEC [LoadAllAlertTypes]" -> the configured alert kinds.
CREATE OR REPLACE FUNCTION LoadAllAlertTypes() RETURNS TABLE (ID integer, AlertTypeID integer, AlertTypeText text, DisplayName text, Enabled boolean)
LANGUAGE sql STABLE AS $$
  SELECT t.ID, t.AlertTypeID, t.AlertTypeText, t.DisplayName, t.Enabled FROM AlertTypes t WHERE NOT t.IsStatic AND NOT t.IsDeleted
  ORDER BY t.AlertTypeID, t.ID
$$;

-- frmAlertSubscriptions: "EXEC [LoadUserSubscriptions] <UserID>" -> the alert kinds (AlertTypeID = AlertTypes.ID) the user takes.
CREATE OR REPLACE FUNCTION LoadUserSubscriptions(p_UserID integer) RETURNS TABLE (SubscriptionID integer, AlertTypeID integer, UserID integer, Enabled boolean)
LANGUAGE sql STABLE AS $$
  SELECT s.SubscriptionID, s.AlertTypeID, s.UserID, s.Enabled FROM AlertSubscriptions s WHERE s.UserID = $1 AND s.Enabled
$$;

-- frmAlertSubscriptions / frmConfigureAlerts: "EXEC [LoadAllAlertParams]" -> every alert kind's settings.
CREATE OR REPLACE FUNCTION LoadAllAlertParams() RETURNS SETOF AlertParameters
LANGUAGE sql STABLE AS $$ SELECT * FROM AlertParameters p ORDER BY p.AlertTypeID, p.AlertParameterID $$;

-- frmAlertSubscriptions.UpdateSubscription: "SaveAlertSubscription @AlertTypeID, @SubscriptionUserID, @Enabled, @UserID"
-- switches the user's subscription to the alert kind on or off.
CREATE OR REPLACE FUNCTION SaveAlertSubscription(p_AlertTypeID integer, p_SubscriptionUserID integer, p_Enabled boolean, p_UserID integer) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE AlertSubscriptions SET Enabled = coalesce(p_Enabled, false), ModifiedBy = p_UserID WHERE AlertTypeID = p_AlertTypeID AND UserID = p_SubscriptionUserID;
  IF NOT FOUND THEN
    INSERT INTO AlertSubscriptions (AlertTypeID, UserID, Enabled, ModifiedBy) VALUES (p_AlertTypeID, p_SubscriptionUserID, coalesce(p_Enabled, false), p_UserID);
  END IF;
END $$;

-- AlertEvent.Save: "SaveAlertType" (@NewID out) adds (AlertID 0) or changes an alert kind.
CREATE OR REPLACE FUNCTION SaveAlertType(p_AlertID integer, p_AlertTypeID integer, p_AlertTypeText text, p_UserID integer, p_DisplayName text, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_AlertID, 0) > 0 THEN
    UPDATE AlertTypes SET AlertTypeID = p_AlertTypeID, AlertTypeText = p_AlertTypeText, DisplayName = p_DisplayName WHERE ID = p_AlertID;
    NewID := p_AlertID;
  ELSE
    INSERT INTO AlertTypes (AlertTypeID, AlertTypeText, DisplayName, CreatedBy) VALUES (p_AlertTypeID, p_AlertTypeText, p_DisplayName, p_UserID)
    RETURNING ID INTO NewID;
  END IF;
END $$;

-- AlertEvent.SaveAlertParam: "SaveAlertParameter" stores one setting of the alert kind (its old settings are
-- deleted by frmConfigureAlerts first).
CREATE OR REPLACE FUNCTION SaveAlertParameter(p_AlertTypeID integer, p_AlertParameterType integer, p_AlertParameterName text,
  p_AlertParameterValue text, p_Display boolean, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO AlertParameters (AlertTypeID, AlertParameterType, AlertParameterName, AlertParameterValue, Display, CreatedBy)
  VALUES ($1, $2, $3, $4, coalesce($5, false), $6)
$$;

-- StaticAlertType.Save: "UpdateStaticAlert" (@NewID out) switches a static alert kind on or off, adding it when new.
CREATE OR REPLACE FUNCTION UpdateStaticAlert(p_AlertID integer, p_AlertTypeID integer, p_AlertTypeText text, p_Enabled boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_AlertID, 0) > 0 THEN
    UPDATE AlertTypes SET AlertTypeID = p_AlertTypeID, AlertTypeText = p_AlertTypeText, Enabled = coalesce(p_Enabled, false) WHERE ID = p_AlertID;
    NewID := p_AlertID;
  ELSE
    INSERT INTO AlertTypes (AlertTypeID, AlertTypeText, Enabled, IsStatic, CreatedBy) VALUES (p_AlertTypeID, p_AlertTypeText, coalesce(p_Enabled, false), true, p_UserID)
    RETURNING ID INTO NewID;
  END IF;
END $$;

-- AlertEngine: "EXEC [GetAlertIDByType] <event type>, <enabled: 1/0>" -> the alert kind of the event (scalar; the first).
CREATE OR REPLACE FUNCTION GetAlertIDByType(p_AlertTypeID integer, p_Enabled integer) RETURNS TABLE (ID integer)
LANGUAGE sql STABLE AS $$
  SELECT t.ID FROM AlertTypes t WHERE t.AlertTypeID = $1 AND NOT t.IsDeleted AND (coalesce($2, 0) = 0 OR t.Enabled) ORDER BY t.IsStatic DESC, t.ID LIMIT 1
$$;

-- AlertEngine: "[CreateSubscriptions] <AlertTypeID>, <AlertID>, <ClientID>, <DisplayOn or NULL>" hands the alert to every
-- user subscribed to its alert kind.
CREATE OR REPLACE FUNCTION CreateSubscriptions(p_AlertTypeID integer, p_AlertID integer, p_ClientID integer, p_DisplayOn timestamp) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO AlertLinks (AlertID, UserID, DisplayOn)
  SELECT $2, s.UserID, $4 FROM AlertSubscriptions s WHERE s.AlertTypeID = $1 AND s.Enabled
$$;

-- frmSelectARParameters: "EXEC [LoadAllUnitAccountsShortFromGroupID] <GroupID>" -> the group's accounts (UnitAccountID, AccountNumber).
CREATE OR REPLACE FUNCTION LoadAllUnitAccountsShortFromGroupID(p_GroupID integer) RETURNS TABLE (UnitAccountID integer, AccountNumber varchar)
LANGUAGE sql STABLE AS $$
  SELECT ua.UnitAccountID, ua.AccountNumber::varchar FROM UnitAccounts ua LEFT JOIN Units u ON u.UnitID = ua.UnitID
  WHERE coalesce(ua.GroupID, u.GroupID) = $1 AND NOT ua.IsDeleted ORDER BY ua.AccountNumber
$$;

-- frmSelectAPParameters: "EXEC [LoadVendorsForAlertParamsShort]" -> the vendors (VendorID, VendorName).
CREATE OR REPLACE FUNCTION LoadVendorsForAlertParamsShort() RETURNS TABLE (VendorID integer, VendorName varchar)
LANGUAGE sql STABLE AS $$
  SELECT v.VendorID, coalesce(v.VendorName, v.CompanyName)::varchar FROM Vendors v WHERE NOT v.IsDeleted ORDER BY 2
$$;

-- frmSelectAPParameters: "EXEC [LoadOtherPayeesForAlertParams]" -> the other payees (PayeeID, PayeeName).
CREATE OR REPLACE FUNCTION LoadOtherPayeesForAlertParams() RETURNS TABLE (PayeeID integer, PayeeName varchar)
LANGUAGE sql STABLE AS $$
  SELECT p.PayeeID, p.PayeeName::varchar FROM OtherPayees p WHERE NOT p.IsDeleted ORDER BY p.PayeeName
$$;

-- frmProcesses: "EXEC ARC_LoadProcesses" -> the master architectural processes (ProcessID, Name).
CREATE OR REPLACE FUNCTION ARC_LoadProcesses() RETURNS SETOF ARC_Processes
LANGUAGE sql STABLE AS $$ SELECT * FROM ARC_Processes p WHERE NOT p.IsDeleted ORDER BY p.Name, p.ProcessID $$;

-- ARCProcessX.Save: "ARC_SaveProcess @ProcessID, @Name, @UserID" (@NewID out) adds or renames a process.
CREATE OR REPLACE FUNCTION ARC_SaveProcess(p_ProcessID integer, p_Name varchar, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_ProcessID, 0) > 0 THEN
    UPDATE ARC_Processes SET Name = p_Name, LastModified = now()::timestamp, ModifiedBy = p_UserID WHERE ProcessID = p_ProcessID;
    NewID := p_ProcessID;
  ELSE
    INSERT INTO ARC_Processes (Name, CreatedBy) VALUES (p_Name, p_UserID) RETURNING ProcessID INTO NewID;
  END IF;
END $$;

-- frmProcesses / frmStageFee: "EXEC ARC_LoadSubmissionTypes" -> the submission kinds (ID, SubmissionType, Description).
CREATE OR REPLACE FUNCTION ARC_LoadSubmissionTypes() RETURNS SETOF ARC_SubmissionTypes
LANGUAGE sql STABLE AS $$ SELECT * FROM ARC_SubmissionTypes t WHERE NOT t.IsDeleted ORDER BY t.SubmissionType, t.ID $$;

-- ARCProcessX.LoadStages: "EXEC ARC_LoadStagesForProcess <ProcessID>" -> the process's stages.
CREATE OR REPLACE FUNCTION ARC_LoadStagesForProcess(p_ProcessID integer) RETURNS SETOF ARC_Stages
LANGUAGE sql STABLE AS $$ SELECT * FROM ARC_Stages s WHERE s.ProcessID = $1 AND NOT s.IsDeleted ORDER BY s.StageID $$;

-- Stage.Save: "ARC_SaveStage" (@NewID out) adds or changes a stage; the e-mail and letter "on completion"
-- flags are the stage's ...OnDeparture columns.
CREATE OR REPLACE FUNCTION ARC_SaveStage(p_StageID integer, p_ProcessID integer, p_Name varchar, p_Code varchar, p_StatusText varchar,
  p_StageType integer, p_ResponsibleParty integer, p_SendEmail boolean, p_EmailOnArrival boolean, p_EmailOnCompletion boolean,
  p_SendLetter boolean, p_LetterOnArrival boolean, p_LetterOnCompletion boolean, p_CriticalPath boolean, p_Instructions text,
  p_InternalNotes text, p_BoardOK boolean, p_MgmtCoApproval boolean, p_BoardApproval boolean, p_BoardVoting boolean,
  p_ARCApproval boolean, p_ARCVoting boolean, p_Duration integer, p_ExpiryAction integer, p_ApproveNextStageID integer,
  p_RejectNextStageID integer, p_OtherStages text, p_SendExpiryWarnings boolean, p_Warning1 boolean, p_Warning1Days integer,
  p_Warning2 boolean, p_Warning2Days integer, p_Warning3 boolean, p_Warning3Days integer, p_AllowHold boolean,
  p_DefaultStatusID integer, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_StageID, 0) <= 0 THEN
    INSERT INTO ARC_Stages (ProcessID, CreatedBy) VALUES (p_ProcessID, p_UserID) RETURNING StageID INTO NewID;
  ELSE
    NewID := p_StageID;
  END IF;
  UPDATE ARC_Stages SET ProcessID = p_ProcessID, Name = p_Name, Code = p_Code, StatusText = p_StatusText, StageType = p_StageType,
    ResponsibleParty = p_ResponsibleParty, SendEmail = coalesce(p_SendEmail, false), EmailOnArrival = coalesce(p_EmailOnArrival, false),
    EmailOnDeparture = coalesce(p_EmailOnCompletion, false), SendLetter = coalesce(p_SendLetter, false),
    LetterOnArrival = coalesce(p_LetterOnArrival, false), LetterOnDeparture = coalesce(p_LetterOnCompletion, false),
    CriticalPath = coalesce(p_CriticalPath, false), Instructions = p_Instructions, InternalNotes = p_InternalNotes,
    BoardOK = coalesce(p_BoardOK, false), MgmtCoApproval = coalesce(p_MgmtCoApproval, false), BoardApproval = coalesce(p_BoardApproval, false),
    BoardVoting = coalesce(p_BoardVoting, false), ARCApproval = coalesce(p_ARCApproval, false), ARCVoting = coalesce(p_ARCVoting, false),
    Duration = p_Duration, ExpiryAction = p_ExpiryAction, ApproveNextStageID = p_ApproveNextStageID, RejectNextStageID = p_RejectNextStageID,
    OtherStages = p_OtherStages, SendExpiryWarnings = coalesce(p_SendExpiryWarnings, false), Warning1 = coalesce(p_Warning1, false),
    Warning1Days = p_Warning1Days, Warning2 = coalesce(p_Warning2, false), Warning2Days = p_Warning2Days, Warning3 = coalesce(p_Warning3, false),
    Warning3Days = p_Warning3Days, AllowHold = coalesce(p_AllowHold, false), DefaultStatusID = p_DefaultStatusID
  WHERE StageID = NewID;
END $$;

-- Stage.LoadFees: "EXEC ARC_LoadFees <StageID>" -> the stage's fees with their kind's name (FeeTypeString).
CREATE OR REPLACE FUNCTION ARC_LoadFees(p_StageID integer)
RETURNS TABLE (FeeID integer, StageID integer, ProcessID integer, ClientID integer, FeeType integer, FeeTypeString varchar, Description text,
  Amount numeric(19,4), RefundableDeposit boolean, PostingCodeID integer, TAcctID integer, SubmissionTypes text)
LANGUAGE sql STABLE AS $$
  SELECT f.FeeID, f.StageID, f.ProcessID, f.ClientID, f.FeeType, t.FeeType, f.Description, f.Amount, f.RefundableDeposit, f.PostingCodeID,
         f.TAcctID, f.SubmissionTypes
  FROM ARC_Fees f LEFT JOIN ARC_FeeTypes t ON t.FeeTypeID = f.FeeType
  WHERE f.StageID = $1 AND NOT f.IsDeleted ORDER BY f.FeeID
$$;

-- Fee.Save: "ARC_SaveFee" (@NewID out) adds or changes a stage fee.
CREATE OR REPLACE FUNCTION ARC_SaveFee(p_FeeID integer, p_StageID integer, p_ProcessID integer, p_ClientID integer, p_FeeType integer,
  p_Description text, p_Amount numeric, p_RefundableDeposit boolean, p_PostingCodeID integer, p_TAcctID integer, p_SubmissionTypes text,
  p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_FeeID, 0) > 0 THEN
    UPDATE ARC_Fees SET StageID = p_StageID, ProcessID = p_ProcessID, ClientID = coalesce(p_ClientID, 0), FeeType = p_FeeType,
      Description = p_Description, Amount = p_Amount, RefundableDeposit = coalesce(p_RefundableDeposit, false), PostingCodeID = p_PostingCodeID,
      TAcctID = p_TAcctID, SubmissionTypes = p_SubmissionTypes, LastModified = now()::timestamp, ModifiedBy = p_UserID
    WHERE FeeID = p_FeeID;
    NewID := p_FeeID;
  ELSE
    INSERT INTO ARC_Fees (StageID, ProcessID, ClientID, FeeType, Description, Amount, RefundableDeposit, PostingCodeID, TAcctID, SubmissionTypes, CreatedBy)
    VALUES (p_StageID, p_ProcessID, coalesce(p_ClientID, 0), p_FeeType, p_Description, p_Amount, coalesce(p_RefundableDeposit, false),
      p_PostingCodeID, p_TAcctID, p_SubmissionTypes, p_UserID)
    RETURNING FeeID INTO NewID;
  END IF;
END $$;

-- Stage.LoadDocuments: "EXEC ARC_LoadStageDocuments <StageID>, <ClientID>" -> the stage's documents for every
-- association and for this one.
CREATE OR REPLACE FUNCTION ARC_LoadStageDocuments(p_StageID integer, p_ClientID integer) RETURNS SETOF ARC_StageDocuments
LANGUAGE sql STABLE AS $$
  SELECT * FROM ARC_StageDocuments d WHERE d.StageID = $1 AND d.ClientID IN (0, coalesce($2, 0)) AND NOT d.IsDeleted ORDER BY d.ClientID, d.StageDocumentID
$$;

-- ARC_StageDocument.Save: "ARC_SaveStageDocument" (@NewID out) adds or changes a stage document.
CREATE OR REPLACE FUNCTION ARC_SaveStageDocument(p_StageDocumentID integer, p_StageID integer, p_ProcessID integer, p_ClientID integer,
  p_SubmissionTypeID integer, p_DocumentID integer, p_Name varchar, p_Type integer, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_StageDocumentID, 0) > 0 THEN
    UPDATE ARC_StageDocuments SET StageID = p_StageID, ProcessID = p_ProcessID, ClientID = coalesce(p_ClientID, 0), SubmissionTypeID = p_SubmissionTypeID,
      DocumentID = p_DocumentID, Name = p_Name, Type = p_Type, LastModified = now()::timestamp, ModifiedBy = p_UserID
    WHERE StageDocumentID = p_StageDocumentID;
    NewID := p_StageDocumentID;
  ELSE
    INSERT INTO ARC_StageDocuments (StageID, ProcessID, ClientID, SubmissionTypeID, DocumentID, Name, Type, CreatedBy)
    VALUES (p_StageID, p_ProcessID, coalesce(p_ClientID, 0), p_SubmissionTypeID, p_DocumentID, p_Name, p_Type, p_UserID)
    RETURNING StageDocumentID INTO NewID;
  END IF;
END $$;

-- Stage.LoadTemplates: "EXEC ARC_LoadStageTemplates <StageID>, <ClientID>" -> the stage's letter templates for every
-- association and for this one.
CREATE OR REPLACE FUNCTION ARC_LoadStageTemplates(p_StageID integer, p_ClientID integer) RETURNS SETOF ARC_StageTemplates
LANGUAGE sql STABLE AS $$
  SELECT * FROM ARC_StageTemplates t WHERE t.StageID = $1 AND t.ClientID IN (0, coalesce($2, 0)) AND NOT t.IsDeleted ORDER BY t.ClientID, t.StageTemplateID
$$;

-- ARC_StageTemplate.Save: "ARC_SaveStageTemplate" (@NewID out) adds or changes a stage letter template.
CREATE OR REPLACE FUNCTION ARC_SaveStageTemplate(p_StageTemplateID integer, p_StageID integer, p_ProcessID integer, p_ClientID integer,
  p_SubmissionTypeID integer, p_TemplateID integer, p_Name varchar, p_Type integer, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_StageTemplateID, 0) > 0 THEN
    UPDATE ARC_StageTemplates SET StageID = p_StageID, ProcessID = p_ProcessID, ClientID = coalesce(p_ClientID, 0), SubmissionTypeID = p_SubmissionTypeID,
      TemplateID = p_TemplateID, Name = p_Name, Type = p_Type, LastModified = now()::timestamp, ModifiedBy = p_UserID
    WHERE StageTemplateID = p_StageTemplateID;
    NewID := p_StageTemplateID;
  ELSE
    INSERT INTO ARC_StageTemplates (StageID, ProcessID, ClientID, SubmissionTypeID, TemplateID, Name, Type, CreatedBy)
    VALUES (p_StageID, p_ProcessID, coalesce(p_ClientID, 0), p_SubmissionTypeID, p_TemplateID, p_Name, p_Type, p_UserID)
    RETURNING StageTemplateID INTO NewID;
  END IF;
END $$;

-- Stage.LoadChecklistItems: "EXEC ARC_LoadChecklistItems <StageID>, <ClientID>" -> the stage's checklist for every
-- association and for this one.
CREATE OR REPLACE FUNCTION ARC_LoadChecklistItems(p_StageID integer, p_ClientID integer) RETURNS SETOF ARC_ChecklistItems
LANGUAGE sql STABLE AS $$
  SELECT * FROM ARC_ChecklistItems c WHERE c.StageID = $1 AND c.ClientID IN (0, coalesce($2, 0)) AND NOT c.IsDeleted ORDER BY c.ClientID, c.ChecklistItemID
$$;

-- ARC_ChecklistItem.Save: "ARC_SaveStageChecklistItem" (@NewID out) adds or changes a checklist item.
CREATE OR REPLACE FUNCTION ARC_SaveStageChecklistItem(p_ChecklistItemID integer, p_StageID integer, p_ProcessID integer, p_ClientID integer,
  p_SubmissionTypeID integer, p_Name varchar, p_Description text, p_ResponsibleParty integer, p_RequirementType integer, p_UserID integer,
  OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_ChecklistItemID, 0) > 0 THEN
    UPDATE ARC_ChecklistItems SET StageID = p_StageID, ProcessID = p_ProcessID, ClientID = coalesce(p_ClientID, 0), SubmissionTypeID = p_SubmissionTypeID,
      Name = p_Name, Description = p_Description, ResponsibleParty = p_ResponsibleParty, RequirementType = p_RequirementType,
      LastModified = now()::timestamp, ModifiedBy = p_UserID
    WHERE ChecklistItemID = p_ChecklistItemID;
    NewID := p_ChecklistItemID;
  ELSE
    INSERT INTO ARC_ChecklistItems (StageID, ProcessID, ClientID, SubmissionTypeID, Name, Description, ResponsibleParty, RequirementType, CreatedBy)
    VALUES (p_StageID, p_ProcessID, coalesce(p_ClientID, 0), p_SubmissionTypeID, p_Name, p_Description, p_ResponsibleParty, p_RequirementType, p_UserID)
    RETURNING ChecklistItemID INTO NewID;
  END IF;
END $$;

-- frmViolation: "EXEC [GetNextViolationNumber] '<client code>', '<group code>', <ClientID>, <year>" -> the next violation
-- number of the association and year: client code, group code, year and a running number (scalar).
CREATE OR REPLACE FUNCTION GetNextViolationNumber(p_ClientCode varchar, p_GroupCode varchar, p_ClientID integer, p_Year integer)
RETURNS TABLE (ViolationNumber varchar)
LANGUAGE sql STABLE AS $$
  WITH pre AS (SELECT concat_ws('-', nullif(trim($1), ''), nullif(trim($2), ''), $4::text) || '-' AS p)
  SELECT (pre.p || lpad((coalesce(max(substr(v.ViolationNumber, length(pre.p) + 1)::integer), 0) + 1)::text, 4, '0'))::varchar
  FROM pre LEFT JOIN Violations v ON v.ClientID = $3 AND left(v.ViolationNumber, length(pre.p)) = pre.p
       AND substr(v.ViolationNumber, length(pre.p) + 1) ~ '^[0-9]+$'
  GROUP BY pre.p
$$;

-- frmProblem: "EXEC GetNextWorkOrderNumber '<client code>', '<group code>', <ClientID>, <year>" -> the next work order
-- number of the association and year, made as the violation numbers are (scalar).
CREATE OR REPLACE FUNCTION GetNextWorkOrderNumber(p_ClientCode varchar, p_GroupCode varchar, p_ClientID integer, p_Year integer)
RETURNS TABLE (WorkOrderNumber varchar)
LANGUAGE sql STABLE AS $$
  WITH pre AS (SELECT concat_ws('-', nullif(trim($1), ''), nullif(trim($2), ''), $4::text) || '-' AS p)
  SELECT (pre.p || lpad((coalesce(max(substr(m.WorkOrderNumber, length(pre.p) + 1)::integer), 0) + 1)::text, 4, '0'))::varchar
  FROM pre LEFT JOIN MaintenanceProblems m ON m.ClientID = $3 AND left(m.WorkOrderNumber, length(pre.p)) = pre.p
       AND substr(m.WorkOrderNumber, length(pre.p) + 1) ~ '^[0-9]+$'
  GROUP BY pre.p
$$;

-- frmDXViolationViewer.UpdateViolation: "[CheckUpdateViolationRows]" -> the server setting (SettingValue, 1 = on) that lets
-- the viewer refresh edited violations' rows in place; kept in Settings under the procedure's name.
CREATE OR REPLACE FUNCTION CheckUpdateViolationRows() RETURNS TABLE (SettingValue text)
LANGUAGE sql STABLE AS $$
  SELECT s.SettingValue FROM Settings s WHERE s.SettingName = 'CheckUpdateViolationRows' ORDER BY s.SettingID LIMIT 1
$$;

-- frmDXMaintenanceViewer.UpdateMaintenanceProblem: "[CheckUpdateProblemRows]" -> the same for work orders.
CREATE OR REPLACE FUNCTION CheckUpdateProblemRows() RETURNS TABLE (SettingValue text)
LANGUAGE sql STABLE AS $$
  SELECT s.SettingValue FROM Settings s WHERE s.SettingName = 'CheckUpdateProblemRows' ORDER BY s.SettingID LIMIT 1
$$;

-- frmDXViolationViewer: "EXEC [GetLastViolationTemplateName] <ViolationID>" -> the template name of the violation's last
-- printed letter (scalar).
CREATE OR REPLACE FUNCTION GetLastViolationTemplateName(p_ViolationID integer) RETURNS TABLE (Name varchar)
LANGUAGE sql STABLE AS $$
  SELECT t.Name::varchar FROM PrintedDocuments d JOIN Templates t ON t.TemplateID = d.TemplateID
  WHERE d.RefType = 5 AND d.RefID = $1 AND NOT d.IsDeleted ORDER BY d.PDocID DESC LIMIT 1
$$;

-- frmDXMaintenanceViewer: "EXEC [GetLastProblemTemplateName] <ProblemID>" -> the template name of the work order's last
-- printed document (scalar).
CREATE OR REPLACE FUNCTION GetLastProblemTemplateName(p_ProblemID integer) RETURNS TABLE (Name varchar)
LANGUAGE sql STABLE AS $$
  SELECT t.Name::varchar FROM PrintedDocuments d JOIN Templates t ON t.TemplateID = d.TemplateID
  WHERE d.RefType = 6 AND d.RefID = $1 AND NOT d.IsDeleted ORDER BY d.PDocID DESC LIMIT 1
$$;

-- The reprint of a work order's or request's letters: the documents printed for a reference (RefType, RefID)
-- from a template, newest first, with the printing date and the template's name (DisplayName).
DROP TYPE IF EXISTS PrintedDocRow CASCADE;
CREATE TYPE PrintedDocRow AS (PDocID integer, RefType integer, RefID integer, TemplateID integer, RecipientType integer,
  RecipientID integer, DateCreated timestamp, DisplayName varchar);

CREATE OR REPLACE FUNCTION PrintedDocRows(p_RefType integer, p_RefID integer, p_TemplateID integer) RETURNS SETOF PrintedDocRow
LANGUAGE sql STABLE AS $$
  SELECT d.PDocID, d.RefType, d.RefID, d.TemplateID, d.RecipientType, d.RecipientID, d.DateCreated, t.Name::varchar
  FROM PrintedDocuments d LEFT JOIN Templates t ON t.TemplateID = d.TemplateID
  WHERE d.RefType = $1 AND d.RefID = $2 AND d.TemplateID = $3 AND NOT d.IsDeleted
  ORDER BY d.DateCreated DESC, d.PDocID DESC
$$;

-- frmProblem / frmArchitectural: "EXEC [GetPreviouslyPrintedDocIDs] <RefType>, <RefID>, <TemplateID>".
CREATE OR REPLACE FUNCTION GetPreviouslyPrintedDocIDs(p_RefType integer, p_RefID integer, p_TemplateID integer) RETURNS SETOF PrintedDocRow
LANGUAGE sql STABLE AS $$ SELECT * FROM PrintedDocRows($1, $2, $3) $$;

-- frmProblem: "EXEC GetPreviouslyPrintedDocID <RefType>, <RefID>, <TemplateID>" (the same list).
CREATE OR REPLACE FUNCTION GetPreviouslyPrintedDocID(p_RefType integer, p_RefID integer, p_TemplateID integer) RETURNS SETOF PrintedDocRow
LANGUAGE sql STABLE AS $$ SELECT * FROM PrintedDocRows($1, $2, $3) $$;

-- frmProblem: "EXEC [GetPreviouslyPrintedDocFromID] <RefType>, <RefID>, <TemplateID>, <PDocID>" -> that printed document
-- when it belongs to the reference and template.
CREATE OR REPLACE FUNCTION GetPreviouslyPrintedDocFromID(p_RefType integer, p_RefID integer, p_TemplateID integer, p_PDocID integer) RETURNS SETOF PrintedDocRow
LANGUAGE sql STABLE AS $$ SELECT * FROM PrintedDocRows($1, $2, $3) r WHERE r.PDocID = $4 $$;

-- frmEmailAlert / Email: "EXEC GetEmailAlertCategoryID <recipient's object type>, <RefID>" -> the "Email Alert" note
-- category of the note type the recipient's notes take (contact 24: primary contact 33; vendor 14: vendor primary 34;
-- association contact 25: client 2), added when the type has none (scalar).
CREATE OR REPLACE FUNCTION GetEmailAlertCategoryID(p_Type integer, p_RefID integer) RETURNS TABLE (CategoryID integer)
LANGUAGE plpgsql AS $$
DECLARE v_nt integer := CASE p_Type WHEN 24 THEN 33 WHEN 14 THEN 34 WHEN 25 THEN 2 END;
        v_id integer;
BEGIN
  IF v_nt IS NULL THEN CategoryID := 0; RETURN NEXT; RETURN; END IF;
  SELECT c.CategoryID INTO v_id FROM NoteCategories c WHERE c.NoteType = v_nt AND c.CategoryName = 'Email Alert' AND NOT c.IsDeleted
  ORDER BY c.CategoryID LIMIT 1;
  IF v_id IS NULL THEN
    INSERT INTO NoteCategories (NoteType, CategoryName) VALUES (v_nt, 'Email Alert') RETURNING NoteCategories.CategoryID INTO v_id;
  END IF;
  CategoryID := v_id;
  RETURN NEXT;
END $$;

-- frmEmailAlert / Email: "GetUnitAccountIDFromContactID @ContactID" -> the contact's (first) owner account (scalar).
CREATE OR REPLACE FUNCTION GetUnitAccountIDFromContactID(p_ContactID integer) RETURNS TABLE (UnitAccountID integer)
LANGUAGE sql STABLE AS $$
  SELECT l.UnitAccountID FROM LinkContactToUnitAccount l WHERE l.ContactID = $1 ORDER BY l.UnitAccountID LIMIT 1
$$;

-- Mailing labels (frmArchitectural, frmDXArchitecturalViewer, frmDXViolationViewer): "GetAddressLabelInfoForContactID
-- @ContactID, @Option" -> the contact's name and mailing address, with the address of the contact's home beside it
-- (Unit... columns) for labels that go to the home.
CREATE OR REPLACE FUNCTION GetAddressLabelInfoForContactID(p_ContactID integer, p_Option integer)
RETURNS TABLE (ContactID integer, DisplayName varchar, FirstName1 varchar, LastName1 varchar, Entity varchar, InCareOf varchar,
  Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar, UnitNumber varchar, Country varchar,
  UnitAddress1 varchar, UnitAddress2 varchar, UnitCity varchar, UnitState varchar, UnitZipCode varchar, UnitUnitNumber varchar,
  UnitCountry varchar, AccountNumber varchar, LotNumber varchar, ClientCode varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ContactID, c.DisplayName::varchar, c.FirstName1::varchar, c.LastName1::varchar, c.Entity::varchar, c.InCareOf::varchar,
         c.Address1::varchar, c.Address2::varchar, c.City::varchar, c.State::varchar, c.ZipCode::varchar, c.UnitNumber::varchar, c.Country::varchar,
         u.Address1::varchar, u.Address2::varchar, u.City::varchar, u.State::varchar, u.ZipCode::varchar, u.UnitNumber::varchar, u.Country::varchar,
         ua.AccountNumber::varchar, u.LotNumber::varchar, cl.ClientCode::varchar
  FROM Contacts c
  LEFT JOIN LATERAL (SELECT l.UnitAccountID FROM LinkContactToUnitAccount l WHERE l.ContactID = c.ContactID ORDER BY l.UnitAccountID LIMIT 1) l ON true
  LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = coalesce(l.UnitAccountID, c.UnitAccountID)
  LEFT JOIN Units u ON u.UnitID = coalesce(ua.UnitID, c.UnitID)
  LEFT JOIN Clients cl ON cl.ClientID = u.ClientID
  WHERE c.ContactID = $1
$$;

-- frmDXMaintenanceViewer: "EXEC GetAddressLabelInfoForVendorID <VendorID>, 0" -> the vendor's name and address for a label.
CREATE OR REPLACE FUNCTION GetAddressLabelInfoForVendorID(p_VendorID integer, p_Option integer)
RETURNS TABLE (VendorID integer, DisplayName varchar, Name varchar, Address1 varchar, Address2 varchar, City varchar, State varchar,
  ZipCode varchar, Country varchar)
LANGUAGE sql STABLE AS $$
  SELECT v.VendorID, coalesce(v.CompanyName, v.VendorName)::varchar, v.VendorName::varchar, v.Address1::varchar, v.Address2::varchar,
         v.City::varchar, v.State::varchar, v.Zip::varchar, v.Country::varchar
  FROM Vendors v WHERE v.VendorID = $1
$$;

-- EmailSetting.Save: "SaveEmailSetting" (@NewID out) adds or changes an e-mail setting.
CREATE OR REPLACE FUNCTION SaveEmailSetting(p_EmailSettingID integer, p_IsGlobal boolean, p_ClientID integer, p_EmailType integer,
  p_FromEmail varchar, p_FromDomain varchar, p_FromDisplayName varchar, p_ReplyToEmail varchar, p_ReplyToDisplayName varchar,
  p_UseManager boolean, p_CcAddresses text, p_Subject text, p_Body text, p_ReturnReceipt boolean, p_EmployeeID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_EmailSettingID, 0) > 0 THEN
    UPDATE EmailSettings SET IsGlobal = coalesce(p_IsGlobal, false), ClientID = p_ClientID, EmailType = p_EmailType, FromEmail = p_FromEmail,
      FromDomain = p_FromDomain, FromDisplayName = p_FromDisplayName, ReplyToEmail = p_ReplyToEmail, ReplyToDisplayName = p_ReplyToDisplayName,
      UseManager = coalesce(p_UseManager, false), CcAddresses = p_CcAddresses, Subject = p_Subject, Body = p_Body,
      ReturnReceipt = coalesce(p_ReturnReceipt, false), EmployeeID = p_EmployeeID
    WHERE EmailSettingID = p_EmailSettingID;
    NewID := p_EmailSettingID;
  ELSE
    INSERT INTO EmailSettings (IsGlobal, ClientID, EmailType, FromEmail, FromDomain, FromDisplayName, ReplyToEmail, ReplyToDisplayName,
      UseManager, CcAddresses, Subject, Body, ReturnReceipt, EmployeeID)
    VALUES (coalesce(p_IsGlobal, false), p_ClientID, p_EmailType, p_FromEmail, p_FromDomain, p_FromDisplayName, p_ReplyToEmail,
      p_ReplyToDisplayName, coalesce(p_UseManager, false), p_CcAddresses, p_Subject, p_Body, coalesce(p_ReturnReceipt, false), p_EmployeeID)
    RETURNING EmailSettingID INTO NewID;
  END IF;
END $$;

-- Email.GetEmailSetting: "GetEmailSetting @EmailType, @IsGlobal, @EmployeeID" -> the global setting of the e-mail type,
-- or the employee's own.
CREATE OR REPLACE FUNCTION GetEmailSetting(p_EmailType integer, p_IsGlobal boolean, p_EmployeeID integer) RETURNS SETOF EmailSettings
LANGUAGE sql STABLE AS $$
  SELECT * FROM EmailSettings s WHERE s.EmailType = $1 AND s.IsGlobal = coalesce($2, false) AND ($2 OR s.EmployeeID = $3)
  ORDER BY s.EmailSettingID DESC
$$;

-- Email.GetManagerMailAddress: "EXEC GetEmployeeAssignment 0, <RefType>, <RefID>" -> the employee assigned to the
-- reference with the assignment type (0: the manager), with Email and DisplayName.
CREATE OR REPLACE FUNCTION GetEmployeeAssignment(p_AssignmentType integer, p_RefType integer, p_RefID integer)
RETURNS TABLE (EmployeeID integer, Email varchar, DisplayName text)
LANGUAGE sql STABLE AS $$
  SELECT e.EmployeeID, e.Email::varchar, trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, ''))
  FROM EmployeeAssignments a JOIN Employees e ON e.EmployeeID = a.EmployeeID
  WHERE a.AssignmentType = $1 AND a.RefType = $2 AND a.RefID = $3 AND NOT a.IsDeleted AND NOT e.IsDeleted
  ORDER BY a.AssignmentID
$$;

-- frmPropagate: "EXEC PropagateEmailSetting <SettingID>, <from>, <reply-to>, <cc>, <return receipt>, <subject>, <body>,
-- <global>, <EmailType>, <UserID>" copies the chosen parts (1 copies, 0 skips) of a setting onto the global setting of
-- the e-mail type, or the user's own, adding it when missing.
CREATE OR REPLACE FUNCTION PropagateEmailSetting(p_SettingID integer, p_From integer, p_ReplyTo integer, p_Cc integer, p_ReturnReceipt integer,
  p_Subject integer, p_Body integer, p_Global integer, p_EmailType integer, p_UserID integer) RETURNS void
LANGUAGE plpgsql AS $$
DECLARE s EmailSettings%ROWTYPE;
        v_target integer;
BEGIN
  SELECT * INTO s FROM EmailSettings WHERE EmailSettingID = p_SettingID;
  IF NOT FOUND THEN RETURN; END IF;
  SELECT t.EmailSettingID INTO v_target FROM EmailSettings t
  WHERE t.EmailType = p_EmailType AND t.IsGlobal = (p_Global <> 0) AND (p_Global <> 0 OR t.EmployeeID = p_UserID) AND t.EmailSettingID <> p_SettingID
  ORDER BY t.EmailSettingID DESC LIMIT 1;
  IF v_target IS NULL THEN
    INSERT INTO EmailSettings (IsGlobal, EmailType, EmployeeID, ClientID, FromDomain) VALUES (p_Global <> 0, p_EmailType, p_UserID, s.ClientID, s.FromDomain)
    RETURNING EmailSettingID INTO v_target;
  END IF;
  UPDATE EmailSettings t SET
    FromEmail = CASE WHEN p_From <> 0 THEN s.FromEmail ELSE t.FromEmail END,
    FromDomain = CASE WHEN p_From <> 0 THEN s.FromDomain ELSE t.FromDomain END,
    FromDisplayName = CASE WHEN p_From <> 0 THEN s.FromDisplayName ELSE t.FromDisplayName END,
    UseManager = CASE WHEN p_From <> 0 THEN s.UseManager ELSE t.UseManager END,
    ReplyToEmail = CASE WHEN p_ReplyTo <> 0 THEN s.ReplyToEmail ELSE t.ReplyToEmail END,
    ReplyToDisplayName = CASE WHEN p_ReplyTo <> 0 THEN s.ReplyToDisplayName ELSE t.ReplyToDisplayName END,
    CcAddresses = CASE WHEN p_Cc <> 0 THEN s.CcAddresses ELSE t.CcAddresses END,
    ReturnReceipt = CASE WHEN p_ReturnReceipt <> 0 THEN s.ReturnReceipt ELSE t.ReturnReceipt END,
    Subject = CASE WHEN p_Subject <> 0 THEN s.Subject ELSE t.Subject END,
    Body = CASE WHEN p_Body <> 0 THEN s.Body ELSE t.Body END
  WHERE t.EmailSettingID = v_target;
END $$;

-- frmSendLetter2: "EXEC GetEmailAddressesForRefTypeAndRefID <RecipientType>, <RecipientID>" -> the recipient's e-mail
-- addresses, the primary first.
CREATE OR REPLACE FUNCTION GetEmailAddressesForRefTypeAndRefID(p_RefType integer, p_RefID integer) RETURNS SETOF Emails
LANGUAGE sql STABLE AS $$
  SELECT * FROM Emails e WHERE e.RefType = $1 AND e.RefID = $2 AND NOT e.IsDeleted AND coalesce(e.Email, '') <> ''
  ORDER BY e.IsPrimary DESC NULLS LAST, e.EmailID
$$;

-- frmCCRs / frmCCRLink: "EXEC LoadCCRs <ClientID>" -> the association's CC&Rs, in code order.
CREATE OR REPLACE FUNCTION LoadCCRs(p_ClientID integer) RETURNS SETOF CCRs
LANGUAGE sql STABLE AS $$ SELECT * FROM CCRs c WHERE c.ClientID = $1 AND NOT c.IsDeleted ORDER BY c.Code, c.CCRID $$;

-- frmCCRLink: "EXEC GetCCRForKBItem <ClientID>, <KBItemID>" -> the CC&R the association ties to the knowledge-base item.
CREATE OR REPLACE FUNCTION GetCCRForKBItem(p_ClientID integer, p_KBItemID integer) RETURNS SETOF CCRs
LANGUAGE sql STABLE AS $$
  SELECT c.* FROM CCRAssignments a JOIN CCRs c ON c.CCRID = a.CCRID AND NOT c.IsDeleted WHERE a.ClientID = $1 AND a.KBItemID = $2
$$;

-- frmCCRLink: "EXEC SaveCCRAssignment <CCRID>, <ClientID>, <KBItemID>" ties the CC&R to the item for the association
-- (in place of any earlier one).
CREATE OR REPLACE FUNCTION SaveCCRAssignment(p_CCRID integer, p_ClientID integer, p_KBItemID integer) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM CCRAssignments WHERE ClientID = $2 AND KBItemID = $3;
  INSERT INTO CCRAssignments (CCRID, ClientID, KBItemID) VALUES ($1, $2, $3);
$$;

-- frmCCRLink: "EXEC DeleteCCRAssignment <ClientID>, <KBItemID>" unties the item's CC&R for the association.
CREATE OR REPLACE FUNCTION DeleteCCRAssignment(p_ClientID integer, p_KBItemID integer) RETURNS void
LANGUAGE sql AS $$ DELETE FROM CCRAssignments WHERE ClientID = $1 AND KBItemID = $2 $$;

-- frmRecurringWorkOrders / frmProblem: "EXEC LoadRecurringWOCategories" -> the recurring work order categories (CategoryID, Category).
CREATE OR REPLACE FUNCTION LoadRecurringWOCategories() RETURNS SETOF RecurringWOCategories
LANGUAGE sql STABLE AS $$ SELECT * FROM RecurringWOCategories c ORDER BY c.Category, c.CategoryID $$;

-- ProblemStatus.Save (maintenance statuses): "[SaveProblemStatus]" (@NewID out) adds or changes a work order status
-- (a deleted one is flagged).
CREATE OR REPLACE FUNCTION SaveProblemStatus(p_StatusID integer, p_StatusText varchar, p_BaseType integer, p_IsDeleted boolean, p_UserID integer,
  OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_StatusID, 0) > 0 THEN
    UPDATE ProblemStatuses SET Status = p_StatusText, BaseType = coalesce(p_BaseType, 0), IsDeleted = coalesce(p_IsDeleted, false) WHERE StatusID = p_StatusID;
    NewID := p_StatusID;
  ELSE
    INSERT INTO ProblemStatuses (Status, BaseType, IsDeleted) VALUES (p_StatusText, coalesce(p_BaseType, 0), coalesce(p_IsDeleted, false))
    RETURNING StatusID INTO NewID;
  END IF;
END $$;

-- Maintenance: whether each work order has been invoiced by its maintenance company (the program joins
-- SELECT ... FROM MaintenanceProblems p JOIN udfGetMaintCompanyInvoicedValue() mdi ON p.ProblemID = mdi.ProblemID).
CREATE OR REPLACE FUNCTION udfGetMaintCompanyInvoicedValue() RETURNS TABLE (ProblemID integer, Invoiced boolean)
LANGUAGE sql STABLE AS $$
  SELECT p.ProblemID, EXISTS (SELECT 1 FROM MaintenanceCompanyInvoices i WHERE i.ProblemID = p.ProblemID) FROM MaintenanceProblems p
$$;

-- TimeType.Save: "[SaveTimeType]" (@NewID out) adds or changes a kind of time.
CREATE OR REPLACE FUNCTION SaveTimeType(p_TimeTypeID integer, p_Name varchar, p_Rate numeric, p_Billable boolean, p_Description varchar,
  p_IsDeleted boolean, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_TimeTypeID, 0) > 0 THEN
    UPDATE TimeTypes SET Name = p_Name, Rate = p_Rate, Billable = coalesce(p_Billable, false), Description = p_Description,
      IsDeleted = coalesce(p_IsDeleted, false) WHERE TimeTypeID = p_TimeTypeID;
    NewID := p_TimeTypeID;
  ELSE
    INSERT INTO TimeTypes (Name, Rate, Billable, Description, IsDeleted)
    VALUES (p_Name, p_Rate, coalesce(p_Billable, false), p_Description, coalesce(p_IsDeleted, false)) RETURNING TimeTypeID INTO NewID;
  END IF;
END $$;

-- Signature.Save: "SaveEmployeeEmailSignature" (@NewID out) adds or changes an employee's e-mail signature.
CREATE OR REPLACE FUNCTION SaveEmployeeEmailSignature(p_SignatureID integer, p_EmployeeID integer, p_Name varchar, p_RTF text,
  p_IsDefault boolean, p_AutoAdd boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_SignatureID, 0) > 0 THEN
    UPDATE EmployeeEmailSignatures SET EmployeeID = p_EmployeeID, Name = p_Name, RTF = p_RTF, IsDefault = coalesce(p_IsDefault, false),
      AutoAdd = coalesce(p_AutoAdd, false) WHERE SignatureID = p_SignatureID;
    NewID := p_SignatureID;
  ELSE
    INSERT INTO EmployeeEmailSignatures (EmployeeID, Name, RTF, IsDefault, AutoAdd, CreatedBy)
    VALUES (p_EmployeeID, p_Name, p_RTF, coalesce(p_IsDefault, false), coalesce(p_AutoAdd, false), p_UserID) RETURNING SignatureID INTO NewID;
  END IF;
END $$;

-- Email (the provider's API key): "GetEmailProviderCredentials" -> the stored, encrypted key ("key").
CREATE OR REPLACE FUNCTION GetEmailProviderCredentials() RETURNS TABLE ("key" text)
LANGUAGE sql STABLE AS $$ SELECT c."key" FROM EmailProviderCredentials c ORDER BY c.CredentialID DESC LIMIT 1 $$;

-- frmDocumentManagementSettings: "EXEC DM_SaveCaliberBLOBsAsFiles" (switching from storage in the database to the file
-- system) writes each stored document to a file <DocumentID>.<Extension> under the storage folder (the setting
-- Document_Storage_ExtraInfo), points DocPath at it and clears the stored copy.
CREATE OR REPLACE FUNCTION DM_SaveCaliberBLOBsAsFiles() RETURNS void
LANGUAGE plpgsql AS $$
DECLARE v_root text := (SELECT s.SettingValue FROM Settings s WHERE s.SettingName = 'Document_Storage_ExtraInfo' ORDER BY s.SettingID LIMIT 1);
        d record;
        v_oid oid;
        v_name text;
BEGIN
  IF coalesce(v_root, '') = '' THEN RETURN; END IF;
  IF right(v_root, 1) NOT IN ('/', '\') THEN v_root := v_root || '/'; END IF;
  FOR d IN SELECT x.DocumentID, x.Extension, x.DocBLOB FROM Documents x WHERE x.DocBLOB IS NOT NULL AND NOT x.IsDeleted LOOP
    v_name := d.DocumentID::text || CASE WHEN coalesce(d.Extension, '') = '' THEN '' ELSE '.' || ltrim(d.Extension, '.') END;
    v_oid := lo_from_bytea(0, d.DocBLOB);
    PERFORM lo_export(v_oid, v_root || v_name);
    PERFORM lo_unlink(v_oid);
    UPDATE Documents SET DocPath = v_name, DocBLOB = NULL WHERE DocumentID = d.DocumentID;
  END LOOP;
END $$;

-- frmTemplatesCE / frmDXMaintenanceViewer: "[SaveDefaultTemplate] @ClientID, @TemplateID, @IsDeleted, @UserID" marks the
-- template default for the association (0: all), or unmarks it.
CREATE OR REPLACE FUNCTION SaveDefaultTemplate(p_ClientID integer, p_TemplateID integer, p_IsDeleted boolean, p_UserID integer) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE DefaultTemplates SET IsDeleted = coalesce(p_IsDeleted, false), ModifiedBy = p_UserID
  WHERE ClientID = coalesce(p_ClientID, 0) AND TemplateID = p_TemplateID;
  IF NOT FOUND THEN
    INSERT INTO DefaultTemplates (ClientID, TemplateID, IsDeleted, ModifiedBy) VALUES (coalesce(p_ClientID, 0), p_TemplateID, coalesce(p_IsDeleted, false), p_UserID);
  END IF;
END $$;

-- frmTemplatesCE: "[GetTemplateDefaultStatus] @ClientID, @TemplateID" -> whether the template is a default (scalar).
CREATE OR REPLACE FUNCTION GetTemplateDefaultStatus(p_ClientID integer, p_TemplateID integer) RETURNS TABLE (IsDefault boolean)
LANGUAGE sql STABLE AS $$
  SELECT EXISTS (SELECT 1 FROM DefaultTemplates d WHERE d.ClientID = coalesce($1, 0) AND d.TemplateID = $2 AND NOT d.IsDeleted)
$$;

-- frmDXMaintenanceViewer: "EXEC [GetDefaultWorkOrderTemplate] <ClientID>" -> the default work order template (usage 1),
-- the association's own before the one for all (TemplateID, TemplateName).
CREATE OR REPLACE FUNCTION GetDefaultWorkOrderTemplate(p_ClientID integer) RETURNS TABLE (TemplateID integer, TemplateName varchar)
LANGUAGE sql STABLE AS $$
  SELECT t.TemplateID, t.Name::varchar FROM DefaultTemplates d JOIN Templates t ON t.TemplateID = d.TemplateID AND NOT t.IsDeleted
  WHERE d.ClientID IN (0, $1) AND NOT d.IsDeleted AND t.UsageType = 1
  ORDER BY (d.ClientID = $1) DESC, d.DefaultTemplateID DESC
$$;

-- frmKBSettings: "EXEC GetCountKBCategories '<name filter>', <KBCatType>" -> how many knowledge-base categories of the type
-- (0 violation, 1 maintenance) there are, those whose name starts with the filter (all for '') (scalar).
CREATE OR REPLACE FUNCTION GetCountKBCategories(p_Filter varchar, p_KBCatType integer) RETURNS TABLE (CategoryCount integer)
LANGUAGE sql STABLE AS $$
  SELECT count(*)::integer FROM KBCategories c
  WHERE c.KBCatType = $2 AND NOT coalesce(c.IsDeleted, false) AND c.CategoryName ILIKE coalesce($1, '') || '%'
$$;

-- AlertEngine: "EXEC [GetAlertData] <event type>" -> the configured alert kinds of the event (ID, the kind's key).
CREATE OR REPLACE FUNCTION GetAlertData(p_AlertEventType integer) RETURNS TABLE (ID integer, AlertTypeID integer, AlertTypeText text, DisplayName text, Enabled boolean)
LANGUAGE sql STABLE AS $$
  SELECT t.ID, t.AlertTypeID, t.AlertTypeText, t.DisplayName, t.Enabled FROM AlertTypes t
  WHERE t.AlertTypeID = $1 AND NOT t.IsStatic AND NOT t.IsDeleted AND t.Enabled ORDER BY t.ID
$$;

-- AlertEngine: "EXEC [GetParamData] <event type>" -> the settings (AlertTypeID, AlertParameterName, AlertParameterValue)
-- of the event's alert kinds.
CREATE OR REPLACE FUNCTION GetParamData(p_AlertEventType integer) RETURNS SETOF AlertParameters
LANGUAGE sql STABLE AS $$
  SELECT p.* FROM AlertParameters p JOIN AlertTypes t ON t.ID = p.AlertTypeID
  WHERE t.AlertTypeID = $1 AND NOT t.IsStatic AND NOT t.IsDeleted AND t.Enabled ORDER BY p.AlertTypeID, p.AlertParameterID
$$;

-- AlertEngine (balance threshold): "EXEC GetAlertTextData <AccountID>" -> the GL account's association (clientname) and
-- the account (number - name).
CREATE OR REPLACE FUNCTION GetAlertTextData(p_AccountID integer) RETURNS TABLE (clientname varchar, account text)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientName::varchar, a.AccountNumber || ' - ' || a.AccountName FROM Accounts a LEFT JOIN Clients c ON c.ClientID = a.ClientID
  WHERE a.AccountID = $1
$$;

-- AlertEngine.LoadGatewaySubs: "[GetAlertGatewaySubs] @RefType, @AlertTypeID" -> the deliveries of the event's alerts
-- through the gateway (e-mail 1, phone 2; a subscription to both, 3, serves each).
CREATE OR REPLACE FUNCTION GetAlertGatewaySubs(p_RefType integer, p_AlertTypeID integer)
RETURNS TABLE (SubID integer, AlertTypeID integer, RefType integer, UserType integer, UserID integer, EmailAddress varchar, PhoneNumber varchar, IsDeleted boolean)
LANGUAGE sql STABLE AS $$
  SELECT s.SubID, s.AlertTypeID, s.RefType, s.UserType, s.UserID, s.EmailAddress, s.PhoneNumber, s.IsDeleted FROM AlertGatewaySubs s
  WHERE s.AlertTypeID = $2 AND (s.RefType = $1 OR s.RefType = 3) AND NOT s.IsDeleted ORDER BY s.SubID
$$;

-- GatewaySub.Save: "[SaveAlertGatewaySub]" (@NewID out) adds (SubID 0) or changes a delivery subscription; IsDeleted flags it.
CREATE OR REPLACE FUNCTION SaveAlertGatewaySub(p_SubID integer, p_AlertTypeID integer, p_RefType integer, p_UserType integer, p_UserID integer,
  p_EmailAddress varchar, p_PhoneNumber varchar, p_ActiveUserID integer, p_IsDeleted boolean, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_SubID, 0) > 0 THEN
    UPDATE AlertGatewaySubs SET AlertTypeID = p_AlertTypeID, RefType = p_RefType, UserType = p_UserType, UserID = p_UserID,
      EmailAddress = p_EmailAddress, PhoneNumber = p_PhoneNumber, ModifiedBy = p_ActiveUserID, IsDeleted = coalesce(p_IsDeleted, false)
    WHERE SubID = p_SubID;
    NewID := p_SubID;
  ELSE
    INSERT INTO AlertGatewaySubs (AlertTypeID, RefType, UserType, UserID, EmailAddress, PhoneNumber, ModifiedBy, IsDeleted)
    VALUES (p_AlertTypeID, p_RefType, p_UserType, p_UserID, p_EmailAddress, p_PhoneNumber, p_ActiveUserID, coalesce(p_IsDeleted, false))
    RETURNING SubID INTO NewID;
  END IF;
END $$;

-- AlertMessage.Save: "[SaveAlertMessage]" (@NewID out) adds (MessageID 0) or changes an outgoing alert message.
CREATE OR REPLACE FUNCTION SaveAlertMessage(p_MessageID integer, p_RefType integer, p_SendTo varchar, p_SendFrom varchar, p_Header varchar,
  p_Body varchar, p_Successful boolean, p_UserID integer, p_IsDeleted boolean, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_MessageID, 0) > 0 THEN
    UPDATE AlertMessages SET RefType = p_RefType, SendTo = p_SendTo, SendFrom = p_SendFrom, Header = p_Header, Body = p_Body,
      Successful = coalesce(p_Successful, false), ModifiedBy = p_UserID, IsDeleted = coalesce(p_IsDeleted, false)
    WHERE MessageID = p_MessageID;
    NewID := p_MessageID;
  ELSE
    INSERT INTO AlertMessages (RefType, SendTo, SendFrom, Header, Body, Successful, ModifiedBy, IsDeleted)
    VALUES (p_RefType, p_SendTo, p_SendFrom, p_Header, p_Body, coalesce(p_Successful, false), p_UserID, coalesce(p_IsDeleted, false))
    RETURNING MessageID INTO NewID;
  END IF;
END $$;

-- frmScheduleItems: "EXEC ResetTask <ItemID>" clears the task's last run, so the scheduler takes it at its next run.
CREATE OR REPLACE FUNCTION ResetTask(p_ItemID integer) RETURNS void
LANGUAGE sql AS $$ UPDATE ScheduleItems SET LastRun = NULL WHERE ItemID = $1 $$;

-- AlertEngine: "[CheckForAlertOfTypeX] <AlertTypes.ID>" -> whether the configured alert kind is there and on (count, scalar).
CREATE OR REPLACE FUNCTION CheckForAlertOfTypeX(p_ID integer) RETURNS TABLE (AlertCount integer)
LANGUAGE sql STABLE AS $$
  SELECT count(*)::integer FROM AlertTypes t WHERE t.ID = $1 AND t.Enabled AND NOT t.IsDeleted
$$;

-- AlertEngine.HandleStaticAlerts: "[CheckForStaticAlertOfTypeX] <event type>" -> how many static alert kinds of the event
-- are on (0: the static step is skipped) (scalar).
CREATE OR REPLACE FUNCTION CheckForStaticAlertOfTypeX(p_AlertEventType integer) RETURNS TABLE (AlertCount integer)
LANGUAGE sql STABLE AS $$
  SELECT count(*)::integer FROM AlertTypes t WHERE t.AlertTypeID = $1 AND t.IsStatic AND t.Enabled AND NOT t.IsDeleted
$$;

-- ===== Architectural processes, stages and steps (033_ArcClasses, fMasterArcProcess) =====

-- ArchitecturalProcess.Save / Delete: "SaveArchitecturalProcess" (@NewID out) adds (ProcessID 0) or changes an
-- architectural process (a notification process of the given type); IsDeleted flags it.
CREATE OR REPLACE FUNCTION SaveArchitecturalProcess(p_ProcessID integer, p_ProcessName varchar, p_ProcessType integer, p_TAcctID integer,
  p_IsDeleted boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_ProcessID, 0) > 0 THEN
    UPDATE NotificationProcesses SET ProcessName = p_ProcessName, ProcessType = p_ProcessType, TAcctID = p_TAcctID,
      IsDeleted = coalesce(p_IsDeleted, false) WHERE ProcessID = p_ProcessID;
    NewID := p_ProcessID;
  ELSE
    INSERT INTO NotificationProcesses (ProcessName, ProcessType, TAcctID, IsDeleted)
    VALUES (p_ProcessName, p_ProcessType, p_TAcctID, coalesce(p_IsDeleted, false)) RETURNING ProcessID INTO NewID;
  END IF;
END $$;

-- ArchitecturalProcess.LoadAppliesToTypes: "EXEC [LoadArchitecturalAppliesToTypes] <ProcessID>" -> the request types (TypeID).
CREATE OR REPLACE FUNCTION LoadArchitecturalAppliesToTypes(p_ProcessID integer) RETURNS TABLE (TypeID integer)
LANGUAGE sql STABLE AS $$ SELECT l.TypeID FROM ArcProcessTypeLinks l WHERE l.ProcessID = $1 ORDER BY l.TypeID $$;

-- fMasterArcProcess: "[SaveArchitecturalAppliedTypesLinks] @ProcessID, @AppliedTypes" sets the process's request types
-- to the pipe-terminated list ("3|7|"; "" none).
CREATE OR REPLACE FUNCTION SaveArchitecturalAppliedTypesLinks(p_ProcessID integer, p_AppliedTypes varchar) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM ArcProcessTypeLinks WHERE ProcessID = $1;
  INSERT INTO ArcProcessTypeLinks (ProcessID, TypeID)
  SELECT DISTINCT $1, t::integer FROM unnest(string_to_array(coalesce($2, ''), '|')) t WHERE trim(t) <> '';
$$;

-- ArchitecturalProcess.LoadStages: "EXEC LoadArchitecturalStages <ProcessID>" -> three tables, handed over as cursors:
-- the process's stages in order; the request types each applies to (StageID, ClientID, ArcTypeID); the associations'
-- own durations (ClientID, StageID, Duration).
CREATE OR REPLACE FUNCTION LoadArchitecturalStages(p_ProcessID integer)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
BEGIN
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'loadarchitecturalstages_stages') THEN EXECUTE 'CLOSE loadarchitecturalstages_stages'; END IF;
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'loadarchitecturalstages_types') THEN EXECUTE 'CLOSE loadarchitecturalstages_types'; END IF;
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'loadarchitecturalstages_ovr') THEN EXECUTE 'CLOSE loadarchitecturalstages_ovr'; END IF;
  EXECUTE 'DECLARE loadarchitecturalstages_stages CURSOR WITH HOLD FOR
    SELECT s.ID, s.ProcessID, s.StageName, s.StageCode, s.Duration, s.AutoAdvance, s.AutoApprove, s.AutoReject, s.DisplayOrder,
      s.ApprovalStage, s.RejectionStage, s.StatusID, s.AppliesToAll
    FROM ArchitecturalStages s WHERE s.ProcessID = $1 AND NOT s.IsDeleted ORDER BY s.DisplayOrder, s.ID' USING p_ProcessID;
  EXECUTE 'DECLARE loadarchitecturalstages_types CURSOR WITH HOLD FOR
    SELECT l.StageID, l.ClientID, l.ArcTypeID FROM ArcStageTypeLinks l JOIN ArchitecturalStages s ON s.ID = l.StageID
    WHERE s.ProcessID = $1 ORDER BY l.StageID, l.ClientID, l.ArcTypeID' USING p_ProcessID;
  EXECUTE 'DECLARE loadarchitecturalstages_ovr CURSOR WITH HOLD FOR
    SELECT o.ClientID, o.StageID, o.Duration FROM ClientArcStageSettings o JOIN ArchitecturalStages s ON s.ID = o.StageID
    WHERE s.ProcessID = $1 ORDER BY o.ClientID, o.StageID' USING p_ProcessID;
  RETURN NEXT 'loadarchitecturalstages_stages';
  RETURN NEXT 'loadarchitecturalstages_types';
  RETURN NEXT 'loadarchitecturalstages_ovr';
END $$;

-- ArchitecturalStage.Save / Delete: "[SaveArchitecturalStage]" (@NewID out) adds (ID 0) or changes a stage; IsDeleted flags it.
CREATE OR REPLACE FUNCTION SaveArchitecturalStage(p_ID integer, p_ProcessID integer, p_StageName varchar, p_StageCode varchar, p_Duration integer,
  p_AutoAdvance boolean, p_AutoApprove boolean, p_AutoReject boolean, p_ApprovalStage boolean, p_RejectionStage boolean, p_StatusID integer,
  p_DisplayOrder integer, p_AppliesToAll boolean, p_IsDeleted boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_ID, 0) > 0 THEN
    UPDATE ArchitecturalStages SET ProcessID = p_ProcessID, StageName = p_StageName, StageCode = p_StageCode, Duration = p_Duration,
      AutoAdvance = coalesce(p_AutoAdvance, false), AutoApprove = coalesce(p_AutoApprove, false), AutoReject = coalesce(p_AutoReject, false),
      ApprovalStage = coalesce(p_ApprovalStage, false), RejectionStage = coalesce(p_RejectionStage, false), StatusID = p_StatusID,
      DisplayOrder = p_DisplayOrder, AppliesToAll = coalesce(p_AppliesToAll, true), IsDeleted = coalesce(p_IsDeleted, false), ModifiedBy = p_UserID
    WHERE ID = p_ID;
    NewID := p_ID;
  ELSE
    INSERT INTO ArchitecturalStages (ProcessID, StageName, StageCode, Duration, AutoAdvance, AutoApprove, AutoReject, ApprovalStage,
      RejectionStage, StatusID, DisplayOrder, AppliesToAll, IsDeleted, ModifiedBy)
    VALUES (p_ProcessID, p_StageName, p_StageCode, p_Duration, coalesce(p_AutoAdvance, false), coalesce(p_AutoApprove, false),
      coalesce(p_AutoReject, false), coalesce(p_ApprovalStage, false), coalesce(p_RejectionStage, false), p_StatusID, p_DisplayOrder,
      coalesce(p_AppliesToAll, true), coalesce(p_IsDeleted, false), p_UserID) RETURNING ID INTO NewID;
  END IF;
END $$;

-- ArchitecturalStage.Save: "EXEC [ClearArcStageAppliesToTypes] <StageID>,<ClientID>" / "EXEC [SaveArcStageAppliesToTypes]
-- <StageID>,<ClientID>,<TypeID>" clear and add the request types the stage applies to for the association (0: all).
CREATE OR REPLACE FUNCTION ClearArcStageAppliesToTypes(p_StageID integer, p_ClientID integer) RETURNS void
LANGUAGE sql AS $$ DELETE FROM ArcStageTypeLinks WHERE StageID = $1 AND ClientID = coalesce($2, 0) $$;
CREATE OR REPLACE FUNCTION SaveArcStageAppliesToTypes(p_StageID integer, p_ClientID integer, p_TypeID integer) RETURNS void
LANGUAGE sql AS $$ INSERT INTO ArcStageTypeLinks (StageID, ClientID, ArcTypeID) VALUES ($1, coalesce($2, 0), $3) $$;

-- ArchitecturalStage.SaveClientSettingsOverride: "[SaveClientArcSettingsOverride] @StageID, @ClientID, @NumberOfDays, @UserID"
-- keeps the association's own duration of the stage.
CREATE OR REPLACE FUNCTION SaveClientArcSettingsOverride(p_StageID integer, p_ClientID integer, p_NumberOfDays integer, p_UserID integer) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE ClientArcStageSettings SET Duration = p_NumberOfDays, ModifiedBy = p_UserID WHERE StageID = p_StageID AND ClientID = p_ClientID;
  IF NOT FOUND THEN
    INSERT INTO ClientArcStageSettings (StageID, ClientID, Duration, ModifiedBy) VALUES (p_StageID, p_ClientID, p_NumberOfDays, p_UserID);
  END IF;
END $$;

-- The steps with the names of their fee type, template and document (LoadArcSteps, LoadArcStep).
DROP VIEW IF EXISTS ArcStepDetail CASCADE;
CREATE VIEW ArcStepDetail AS
  SELECT s.StepID, s.StepType, s.StepText, s.StepLongText, s.NotifyMgmtCo, s.NotifyOwner, s.NotifyBoard, s.RequiresPrior, s.SendLetter,
    s.TemplateID, s.SendDocument, s.DocumentID, s.ApprovalCount, s.BoardApprovalOption, s.RequiresVerification, s.IsDeleted, s.StageID,
    s.DisplayOrder, s.FeeAmount, s.FeeType, s.ReqDesc, s.ReqLongDesc, f.FeeTypeName, t.Name AS TemplateName, d.Description AS DocumentName,
    d.FileName AS DocumentFileName, s.ResponsibleParty, s.CustomStep, s.ArcItemID, s.ClientID, s.AppliesToAll, s.OwnerTemplate, s.BoardTemplate
  FROM ArcSteps s LEFT JOIN ArchitecturalFeeTypes f ON f.FeeTypeID = s.FeeType LEFT JOIN Templates t ON t.TemplateID = s.TemplateID
    LEFT JOIN ArchitecturalDocuments d ON d.ID = s.DocumentID;

-- ArchitecturalStage.LoadSteps: "[LoadArcSteps] @StageID, @ClientID, @ArcItemID" -> two tables, handed over as cursors: the
-- stage's steps as the association (and request) sees them (the shared ones not left out for it, and its own copies),
-- with the names of their fee type, template and document; and the request types each applies to (StepID, ClientID,
-- ArcTypeID).
CREATE OR REPLACE FUNCTION LoadArcSteps(p_StageID integer, p_ClientID integer, p_ArcItemID integer)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
BEGIN
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'loadarcsteps_steps') THEN EXECUTE 'CLOSE loadarcsteps_steps'; END IF;
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'loadarcsteps_types') THEN EXECUTE 'CLOSE loadarcsteps_types'; END IF;
  EXECUTE 'DECLARE loadarcsteps_steps CURSOR WITH HOLD FOR
    SELECT s.* FROM ArcStepDetail s
    WHERE s.StageID = $1 AND NOT s.IsDeleted
      AND (s.ClientID = 0 OR s.ClientID = $2) AND (s.ArcItemID = 0 OR s.ArcItemID = $3)
      AND NOT EXISTS (SELECT 1 FROM ArcStepOverrides o WHERE o.StepID = s.StepID AND NOT o.IsDeleted
        AND ((o.ClientID = $2 AND $2 <> 0 AND o.ArcItemID = 0) OR (o.ArcItemID = $3 AND $3 <> 0)))
    ORDER BY s.DisplayOrder, s.StepID' USING p_StageID, coalesce(p_ClientID, 0), coalesce(p_ArcItemID, 0);
  EXECUTE 'DECLARE loadarcsteps_types CURSOR WITH HOLD FOR
    SELECT l.StepID, l.ClientID, l.ArcTypeID FROM ArcStepTypeLinks l JOIN ArcSteps s ON s.StepID = l.StepID
    WHERE s.StageID = $1 ORDER BY l.StepID, l.ClientID, l.ArcTypeID' USING p_StageID;
  RETURN NEXT 'loadarcsteps_steps';
  RETURN NEXT 'loadarcsteps_types';
END $$;

-- ArcStep.Save: "[SaveArcStep]" (@NewID out) adds (StepID 0) or changes a step; IsDeleted flags it.
CREATE OR REPLACE FUNCTION SaveArcStep(p_ClientID integer, p_StepID integer, p_StageID integer, p_StepType integer, p_StepText text,
  p_StepLongText text, p_NotifyOwner boolean, p_NotifyBoard boolean, p_NotifyMgmtCo boolean, p_RequiresPrior boolean, p_SendLetter boolean,
  p_TemplateID integer, p_SendDocument boolean, p_DocumentID integer, p_ApprovalCount integer, p_BoardApprovalOption integer,
  p_RequiresVerification boolean, p_DisplayOrder numeric, p_AppliesToAll boolean, p_ResponsibleParty integer, p_FeeAmount numeric,
  p_FeeType integer, p_ReqDesc text, p_ReqLongDesc text, p_CustomStep boolean, p_OverrideClientID integer, p_ArcItemID integer,
  p_IsDeleted boolean, p_UserID integer, p_OwnerTemplate text, p_BoardTemplate text, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_StepID, 0) > 0 THEN
    UPDATE ArcSteps SET ClientID = coalesce(p_ClientID, 0), StageID = p_StageID, StepType = p_StepType, StepText = p_StepText,
      StepLongText = p_StepLongText, NotifyOwner = coalesce(p_NotifyOwner, false), NotifyBoard = coalesce(p_NotifyBoard, false),
      NotifyMgmtCo = coalesce(p_NotifyMgmtCo, false), RequiresPrior = coalesce(p_RequiresPrior, false), SendLetter = coalesce(p_SendLetter, false),
      TemplateID = p_TemplateID, SendDocument = coalesce(p_SendDocument, false), DocumentID = p_DocumentID, ApprovalCount = p_ApprovalCount,
      BoardApprovalOption = p_BoardApprovalOption, RequiresVerification = coalesce(p_RequiresVerification, false), DisplayOrder = p_DisplayOrder,
      AppliesToAll = coalesce(p_AppliesToAll, true), ResponsibleParty = p_ResponsibleParty, FeeAmount = p_FeeAmount, FeeType = p_FeeType,
      ReqDesc = p_ReqDesc, ReqLongDesc = p_ReqLongDesc, CustomStep = coalesce(p_CustomStep, false), OverrideClientID = coalesce(p_OverrideClientID, 0),
      ArcItemID = coalesce(p_ArcItemID, 0), IsDeleted = coalesce(p_IsDeleted, false), ModifiedBy = p_UserID, OwnerTemplate = p_OwnerTemplate,
      BoardTemplate = p_BoardTemplate
    WHERE StepID = p_StepID;
    NewID := p_StepID;
  ELSE
    INSERT INTO ArcSteps (ClientID, StageID, StepType, StepText, StepLongText, NotifyOwner, NotifyBoard, NotifyMgmtCo, RequiresPrior, SendLetter,
      TemplateID, SendDocument, DocumentID, ApprovalCount, BoardApprovalOption, RequiresVerification, DisplayOrder, AppliesToAll, ResponsibleParty,
      FeeAmount, FeeType, ReqDesc, ReqLongDesc, CustomStep, OverrideClientID, ArcItemID, IsDeleted, ModifiedBy, OwnerTemplate, BoardTemplate)
    VALUES (coalesce(p_ClientID, 0), p_StageID, p_StepType, p_StepText, p_StepLongText, coalesce(p_NotifyOwner, false), coalesce(p_NotifyBoard, false),
      coalesce(p_NotifyMgmtCo, false), coalesce(p_RequiresPrior, false), coalesce(p_SendLetter, false), p_TemplateID, coalesce(p_SendDocument, false),
      p_DocumentID, p_ApprovalCount, p_BoardApprovalOption, coalesce(p_RequiresVerification, false), p_DisplayOrder, coalesce(p_AppliesToAll, true),
      p_ResponsibleParty, p_FeeAmount, p_FeeType, p_ReqDesc, p_ReqLongDesc, coalesce(p_CustomStep, false), coalesce(p_OverrideClientID, 0),
      coalesce(p_ArcItemID, 0), coalesce(p_IsDeleted, false), p_UserID, p_OwnerTemplate, p_BoardTemplate) RETURNING StepID INTO NewID;
  END IF;
END $$;

-- ArcStep.Save: "EXEC [ClearArcAppliesToTypes] <StepID>,<ClientID>" / "EXEC [SaveArcAppliesToTypes] <StepID>,<ClientID>,<TypeID>"
-- clear and add the request types the step applies to for the association (0: all).
CREATE OR REPLACE FUNCTION ClearArcAppliesToTypes(p_StepID integer, p_ClientID integer) RETURNS void
LANGUAGE sql AS $$ DELETE FROM ArcStepTypeLinks WHERE StepID = $1 AND ClientID = coalesce($2, 0) $$;
CREATE OR REPLACE FUNCTION SaveArcAppliesToTypes(p_StepID integer, p_ClientID integer, p_TypeID integer) RETURNS void
LANGUAGE sql AS $$ INSERT INTO ArcStepTypeLinks (StepID, ClientID, ArcTypeID) VALUES ($1, coalesce($2, 0), $3) $$;

-- ArcStep.SaveOverride: "[SaveArcStepOverride] @ID, @StepID, @ClientID, @ArcItemID, @IsDeleted, @UserID" leaves the step
-- out for the association, or for one request (ArcItemID) whatever association the step is of. IsDeleted is the step's
-- own flag: set where the step is removed from a request (frmArcActions) or a shared step deleted for the association,
-- clear where the association's copy replaces it; the step is left out either way.
CREATE OR REPLACE FUNCTION SaveArcStepOverride(p_ID integer, p_StepID integer, p_ClientID integer, p_ArcItemID integer, p_IsDeleted boolean,
  p_UserID integer) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE ArcStepOverrides SET IsDeleted = false, ModifiedBy = p_UserID
  WHERE StepID = p_StepID AND ClientID = p_ClientID AND ArcItemID = coalesce(p_ArcItemID, 0);
  IF NOT FOUND THEN
    INSERT INTO ArcStepOverrides (StepID, ClientID, ArcItemID, ModifiedBy) VALUES (p_StepID, p_ClientID, coalesce(p_ArcItemID, 0), p_UserID);
  END IF;
END $$;

-- ArcStatusType.Save: "[SaveArcStatusType]" (@NewID out) adds (StatusID 0) or changes a stage status; IsDeleted flags it.
CREATE OR REPLACE FUNCTION SaveArcStatusType(p_StatusID integer, p_StatusType integer, p_StatusText text, p_IsDeleted boolean, p_UserID integer,
  OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_StatusID, 0) > 0 THEN
    UPDATE ArcStatusTypes SET StatusType = p_StatusType, StatusText = p_StatusText, IsDeleted = coalesce(p_IsDeleted, false), ModifiedBy = p_UserID
    WHERE StatusID = p_StatusID;
    NewID := p_StatusID;
  ELSE
    INSERT INTO ArcStatusTypes (StatusType, StatusText, IsDeleted, ModifiedBy) VALUES (p_StatusType, p_StatusText, coalesce(p_IsDeleted, false), p_UserID)
    RETURNING StatusID INTO NewID;
  END IF;
END $$;

-- frmArcTypes: "EXEC [LoadArchitecturalStatusTypes]" -> the stage statuses (StatusID, StatusType, StatusText).
CREATE OR REPLACE FUNCTION LoadArchitecturalStatusTypes() RETURNS TABLE (StatusID integer, StatusType integer, StatusText text)
LANGUAGE sql STABLE AS $$ SELECT s.StatusID, s.StatusType, s.StatusText FROM ArcStatusTypes s WHERE NOT s.IsDeleted ORDER BY s.StatusText $$;

-- ArchitecturalType.Save: "[SaveArchitecturalType]" (@NewID out) adds (ID 0) or changes a request type; IsDeleted flags it.
CREATE OR REPLACE FUNCTION SaveArchitecturalType(p_ID integer, p_ArchitecturalType varchar, p_IsDeleted boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_ID, 0) > 0 THEN
    UPDATE ArchitecturalTypes SET ArchitecturalType = p_ArchitecturalType, IsDeleted = coalesce(p_IsDeleted, false) WHERE ID = p_ID;
    NewID := p_ID;
  ELSE
    INSERT INTO ArchitecturalTypes (ArchitecturalType, IsDeleted) VALUES (p_ArchitecturalType, coalesce(p_IsDeleted, false)) RETURNING ID INTO NewID;
  END IF;
END $$;

-- ArchitecturalFeeType.Save: "[SaveArchitecturalFeeType]" (@NewID out) adds (FeeTypeID 0) or changes a fee type; IsDeleted flags it.
CREATE OR REPLACE FUNCTION SaveArchitecturalFeeType(p_FeeTypeID integer, p_FeeTypeName varchar, p_IsDeleted boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_FeeTypeID, 0) > 0 THEN
    UPDATE ArchitecturalFeeTypes SET FeeTypeName = p_FeeTypeName, IsDeleted = coalesce(p_IsDeleted, false) WHERE FeeTypeID = p_FeeTypeID;
    NewID := p_FeeTypeID;
  ELSE
    INSERT INTO ArchitecturalFeeTypes (FeeTypeName, IsDeleted) VALUES (p_FeeTypeName, coalesce(p_IsDeleted, false)) RETURNING FeeTypeID INTO NewID;
  END IF;
END $$;

-- ===== Architectural requests (ArchitecturalItem, frmArchitectural, frmDXArchitecturalViewer) =====

-- ArchitecturalItem.Save: "[SaveUnitArchitectural]" (@NewID out) adds (ArchitecturalID 0) or changes a request; IsDeleted
-- (1/0) flags it.
CREATE OR REPLACE FUNCTION SaveUnitArchitectural(p_ArchitecturalID integer, p_ProcessID integer, p_ClientID integer, p_GroupID integer,
  p_UnitID integer, p_TAcctID integer, p_ProcessStartDate timestamp, p_Status integer, p_RequestTypeID integer, p_PrimaryStatus integer,
  p_VendorID integer, p_IsDeleted integer, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_ArchitecturalID, 0) > 0 THEN
    UPDATE ArchitecturalItems SET ProcessID = p_ProcessID, ClientID = p_ClientID, GroupID = p_GroupID, UnitID = p_UnitID, TAcctID = p_TAcctID,
      ProcessStartDate = p_ProcessStartDate, Status = p_Status, RequestTypeID = p_RequestTypeID, PrimaryStatus = coalesce(p_PrimaryStatus, -1),
      VendorID = p_VendorID, IsDeleted = coalesce(p_IsDeleted, 0) <> 0, ModifiedBy = p_UserID
    WHERE ArchitecturalID = p_ArchitecturalID;
    NewID := p_ArchitecturalID;
  ELSE
    INSERT INTO ArchitecturalItems (ProcessID, ClientID, GroupID, UnitID, TAcctID, ProcessStartDate, Status, RequestTypeID, PrimaryStatus,
      VendorID, IsDeleted, CreatedByType, CreatedBy, ModifiedBy)
    VALUES (p_ProcessID, p_ClientID, p_GroupID, p_UnitID, p_TAcctID, coalesce(p_ProcessStartDate, now()::timestamp), p_Status, p_RequestTypeID,
      coalesce(p_PrimaryStatus, -1), p_VendorID, coalesce(p_IsDeleted, 0) <> 0, 1, p_UserID, p_UserID) RETURNING ArchitecturalID INTO NewID;
  END IF;
END $$;

-- The requests with what the viewer and the request form read: the process, request type, home, current account,
-- current stage (that of the latest step taken, else the process's first), its status and the date of the next action
-- (the latest step's date, else the start, plus the stage's duration).
DROP VIEW IF EXISTS ArchitecturalItemDetail CASCADE;
CREATE VIEW ArchitecturalItemDetail AS
  SELECT x.*, st.StageName, st.StageCode, ss.StatusText AS CurrentStatus, ss.StatusText,
    (coalesce(x.LastActionDate, x.ProcessStartDate) + make_interval(days => coalesce(st.Duration, 0)))::timestamp AS NextActionDate
  FROM (
    SELECT a.ArchitecturalID, a.ProcessID, p.ProcessName::varchar AS ProcessName, a.RequestTypeID, t.ArchitecturalType::varchar AS RequestType,
      a.ClientID, c.ClientName::varchar AS ClientName, a.GroupID, g.GroupName::varchar AS GroupName, a.UnitID, ua.UnitAccountID,
      ua.AccountNumber::varchar AS AccountNumber, a.TAcctID, a.ProcessStartDate, a.Status, a.PrimaryStatus, a.VendorID,
      coalesce(v.CompanyName, v.VendorName)::varchar AS Vendor, u.LotNumber, u.UnitNumber::varchar AS UnitNumber, u.Address1::varchar AS Address,
      lpad(a.ArchitecturalID::text, 6, '0') AS ApplicationNumber, a.CreatedByType, a.IsDeleted,
      coalesce((SELECT sa.StageID FROM ArcStepActions sa WHERE sa.ArcItemID = a.ArchitecturalID AND NOT sa.IsDeleted AND coalesce(sa.StageID, 0) > 0
                ORDER BY sa.ActionDate DESC, sa.ID DESC LIMIT 1),
               (SELECT s.ID FROM ArchitecturalStages s WHERE s.ProcessID = a.ProcessID AND NOT s.IsDeleted ORDER BY s.DisplayOrder, s.ID LIMIT 1)) AS StageID,
      (SELECT max(sa.ActionDate) FROM ArcStepActions sa WHERE sa.ArcItemID = a.ArchitecturalID AND NOT sa.IsDeleted) AS LastActionDate
    FROM ArchitecturalItems a
      LEFT JOIN NotificationProcesses p ON p.ProcessID = a.ProcessID LEFT JOIN ArchitecturalTypes t ON t.ID = a.RequestTypeID
      LEFT JOIN Clients c ON c.ClientID = a.ClientID LEFT JOIN Groups g ON g.GroupID = a.GroupID LEFT JOIN Units u ON u.UnitID = a.UnitID
      LEFT JOIN Vendors v ON v.VendorID = a.VendorID
      LEFT JOIN LATERAL (SELECT x.UnitAccountID, x.AccountNumber FROM UnitAccounts x WHERE x.UnitID = a.UnitID AND NOT x.IsDeleted
                         ORDER BY x.IsCurrent DESC, x.UnitAccountID DESC LIMIT 1) ua ON true
  ) x LEFT JOIN ArchitecturalStages st ON st.ID = x.StageID LEFT JOIN ArcStatusTypes ss ON ss.StatusID = st.StatusID;

-- frmArchitectural / ArchitecturalProcessing: "[LoadArchitecturalItem] @ArchitecturalID" -> the request.
CREATE OR REPLACE FUNCTION LoadArchitecturalItem(p_ArchitecturalID integer) RETURNS SETOF ArchitecturalItemDetail
LANGUAGE sql STABLE AS $$ SELECT * FROM ArchitecturalItemDetail d WHERE d.ArchitecturalID = $1 $$;

-- frmDXArchitecturalViewer: "EXEC LoadArchitecturalItems <UnitID>, <UnitAccountID>, <GroupID>, <ClientID>, <DivisionID>, <UserID>
-- [, <days>]" -> the requests of the home / account / group / association / division (0: any; the user's dashboard has
-- chosen them, so UserID restricts nothing), started in
-- the last <days> when given, with the home's owner, the latest note, whether a letter is ready (ReadyToPrint) and the
-- attention flag (1 when the next action is due); LotNumberSort and UnitNumberSort are the lot and unit numbers as
-- text that sorts in their order (the viewer's lot and unit columns sort by them).
CREATE OR REPLACE FUNCTION LoadArchitecturalItems(p_UnitID integer, p_UnitAccountID integer, p_GroupID integer, p_ClientID integer,
  p_DivisionID integer, p_UserID integer, p_Days integer DEFAULT NULL)
RETURNS TABLE (ReadyToPrint boolean, AttentionRequired integer, ArchitecturalID integer, ProcessID integer, ProcessName varchar, RequestTypeID integer,
  RequestType varchar, StatusText text, ProcessStartDate timestamp, AccountNumber varchar, LotNumber integer, Homeowner text, StageID integer,
  StageCode varchar, StageName varchar, Address varchar, GroupName varchar, ClientName varchar, NextActionDate timestamp, UnitNumber varchar,
  ApplicationNumber text, MostRecentNote text, AllNotes text, CanPrint boolean, StepTemplateIDs text, Vendor varchar, PrimaryStatus integer,
  CreatedByType integer, ClientID integer, GroupID integer, UnitID integer, UnitAccountID integer, TAcctID integer, Status integer, VendorID integer,
  LotNumberSort varchar, UnitNumberSort varchar)
LANGUAGE sql STABLE AS $$
  SELECT false, CASE WHEN d.PrimaryStatus = -1 AND d.NextActionDate <= now()::timestamp THEN 1 ELSE 0 END, d.ArchitecturalID, d.ProcessID,
    d.ProcessName, d.RequestTypeID, d.RequestType, d.StatusText, d.ProcessStartDate, d.AccountNumber, d.LotNumber,
    (SELECT ct.DisplayName::text FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID
     WHERE l.UnitAccountID = d.UnitAccountID AND l.IsPrimary LIMIT 1),
    d.StageID, d.StageCode, d.StageName, d.Address, d.GroupName, d.ClientName, d.NextActionDate, d.UnitNumber, d.ApplicationNumber,
    (SELECT n.Note::text FROM Notes n WHERE n.RefType = 417 AND n.RefID = d.ArchitecturalID AND NOT n.IsDeleted ORDER BY n.NoteDate DESC, n.NoteID DESC LIMIT 1),
    (SELECT string_agg(n.Note::text, E'\n' ORDER BY n.NoteDate, n.NoteID) FROM Notes n WHERE n.RefType = 417 AND n.RefID = d.ArchitecturalID AND NOT n.IsDeleted),
    EXISTS (SELECT 1 FROM ArcSteps s WHERE s.StageID = d.StageID AND s.SendLetter AND NOT s.IsDeleted),
    (SELECT string_agg(s.TemplateID::text, ',' ORDER BY s.DisplayOrder) FROM ArcSteps s WHERE s.StageID = d.StageID AND s.SendLetter AND NOT s.IsDeleted),
    d.Vendor, d.PrimaryStatus, d.CreatedByType, d.ClientID, d.GroupID, d.UnitID, d.UnitAccountID, d.TAcctID, d.Status, d.VendorID,
    lpad(coalesce(d.LotNumber::text, ''), 10, '0'), lpad(coalesce(d.UnitNumber, ''), 20, '0')
  FROM ArchitecturalItemDetail d
  WHERE NOT d.IsDeleted
    AND (coalesce($1, 0) = 0 OR d.UnitID = $1) AND (coalesce($2, 0) = 0 OR d.UnitAccountID = $2)
    AND (coalesce($3, 0) = 0 OR d.GroupID = $3) AND (coalesce($4, 0) = 0 OR d.ClientID = $4)
    AND (coalesce($5, 0) = 0 OR d.ClientID IN (SELECT c.ClientID FROM Clients c WHERE c.DivisionID = $5))
    AND ($7 IS NULL OR d.ProcessStartDate >= now()::timestamp - make_interval(days => $7))
  ORDER BY d.ProcessStartDate DESC
$$;

-- ArcStepAction.Save: "[SaveArcStepAction]" adds (ID 0) or changes a step taken on a request; IsDeleted flags it.
CREATE OR REPLACE FUNCTION SaveArcStepAction(p_ID integer, p_ArcItemID integer, p_StageID integer, p_StepID integer, p_StepType integer,
  p_StepText text, p_TemplateID integer, p_RefID integer, p_ActionDate timestamp, p_BatchID integer, p_IsDeleted boolean, p_UserID integer) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_ID, 0) > 0 THEN
    UPDATE ArcStepActions SET ArcItemID = p_ArcItemID, StageID = p_StageID, StepID = p_StepID, StepType = p_StepType, StepText = p_StepText,
      TemplateID = p_TemplateID, RefID = p_RefID, ActionDate = p_ActionDate, BatchID = p_BatchID, IsDeleted = coalesce(p_IsDeleted, false),
      ModifiedBy = p_UserID WHERE ID = p_ID;
  ELSE
    INSERT INTO ArcStepActions (ArcItemID, StageID, StepID, StepType, StepText, TemplateID, RefID, ActionDate, BatchID, IsDeleted, ModifiedBy)
    VALUES (p_ArcItemID, p_StageID, p_StepID, p_StepType, p_StepText, p_TemplateID, p_RefID, p_ActionDate, p_BatchID, coalesce(p_IsDeleted, false), p_UserID);
  END IF;
END $$;

-- ArchitecturalItem.LoadStepActions / the viewer's details: "[LoadArchitecturalStepActions] @ArchitecturalID" -> the steps
-- taken on the request, in order.
CREATE OR REPLACE FUNCTION LoadArchitecturalStepActions(p_ArchitecturalID integer)
RETURNS TABLE (ID integer, ArcItemID integer, StageID integer, StepID integer, StepType integer, RefID integer, ActionDate timestamp, StepText text,
  TemplateID integer, BatchID integer, StageName varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.ID, a.ArcItemID, a.StageID, a.StepID, a.StepType, a.RefID, a.ActionDate, a.StepText, a.TemplateID, a.BatchID, s.StageName
  FROM ArcStepActions a LEFT JOIN ArchitecturalStages s ON s.ID = a.StageID
  WHERE a.ArcItemID = $1 AND NOT a.IsDeleted ORDER BY a.ActionDate, a.ID
$$;

-- The architectural bulk print and processing: "[GetNextArcBatch]" -> a new batch number for the step actions of one run (scalar).
CREATE OR REPLACE FUNCTION GetNextArcBatch() RETURNS TABLE (BatchID integer)
LANGUAGE sql AS $$ SELECT nextval('ArcBatchNumbers')::integer $$;


-- frmArchitectural: "[Arc_RemoveStepAction] @ActionID, @RemoveItems, @UserID" takes a step taken on a request back; with
-- RemoveItems also what it made (as frmArchitectural clears a stage's actions): the board member's approval or rejection,
-- the letter's or attached document, the printed letter.
CREATE OR REPLACE FUNCTION Arc_RemoveStepAction(p_ActionID integer, p_RemoveItems boolean, p_UserID integer) RETURNS TABLE (ID integer)
LANGUAGE plpgsql AS $$
DECLARE a ArcStepActions;
BEGIN
  UPDATE ArcStepActions x SET IsDeleted = true, ModifiedBy = p_UserID WHERE x.ID = p_ActionID RETURNING * INTO a;
  IF coalesce(p_RemoveItems, false) AND coalesce(a.RefID, 0) <> 0 THEN
    IF a.StepType IN (19, 56) THEN UPDATE Arc_BoardApprovals SET IsDeleted = true, ModifiedBy = p_UserID WHERE ApprovalID = a.RefID;
    ELSIF a.StepType = 21 THEN UPDATE Arc_BoardRejections SET IsDeleted = true, ModifiedBy = p_UserID WHERE RejectionID = a.RefID;
    ELSIF a.StepType IN (37, 38, 55) THEN UPDATE Documents SET IsDeleted = true WHERE DocumentID = a.RefID;
    ELSIF a.StepType IN (32, 51) THEN UPDATE PrintedDocuments SET IsDeleted = true WHERE PDocID = a.RefID;
    END IF;
  END IF;
  RETURN QUERY SELECT a.ID WHERE a.ID IS NOT NULL;
END $$;

-- frmArchitectural (clearing a stage's actions): "[ARC_ClearBoardApproval] @RefID, @UserID" drops the board member's
-- approval; "[ARC_ClearDocument] @RefID, @UserID" the letter or document made; "[ARC_ClearPrintedLetter] @RefID, @UserID"
-- the printed letter.
CREATE OR REPLACE FUNCTION ARC_ClearBoardApproval(p_RefID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$ UPDATE Arc_BoardApprovals SET IsDeleted = true, ModifiedBy = $2 WHERE ApprovalID = $1 $$;
CREATE OR REPLACE FUNCTION ARC_ClearDocument(p_RefID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$ UPDATE Documents SET IsDeleted = true WHERE DocumentID = $1 $$;
CREATE OR REPLACE FUNCTION ARC_ClearPrintedLetter(p_RefID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$ UPDATE PrintedDocuments SET IsDeleted = true WHERE PDocID = $1 $$;

-- ArcBoardApproval.Save: "[SaveArcBoardApproval]" / "[SaveArcBoardRejection]" (@NewID out) add (ID 0) or change a board
-- member's approval or rejection of a request's step; IsDeleted flags it.
CREATE OR REPLACE FUNCTION SaveArcBoardApproval(p_ApprovalID integer, p_ArcItemID integer, p_StageID integer, p_StepID integer, p_CContactID integer,
  p_ApprovalDate timestamp, p_IsDeleted boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_ApprovalID, 0) > 0 THEN
    UPDATE Arc_BoardApprovals SET ArcItemID = p_ArcItemID, StageID = p_StageID, StepID = p_StepID, CContactID = p_CContactID,
      ApprovalDate = p_ApprovalDate, IsDeleted = coalesce(p_IsDeleted, false), ModifiedBy = p_UserID WHERE ApprovalID = p_ApprovalID;
    NewID := p_ApprovalID;
  ELSE
    INSERT INTO Arc_BoardApprovals (ArcItemID, StageID, StepID, CContactID, ApprovalDate, IsDeleted, ModifiedBy)
    VALUES (p_ArcItemID, p_StageID, p_StepID, p_CContactID, p_ApprovalDate, coalesce(p_IsDeleted, false), p_UserID) RETURNING ApprovalID INTO NewID;
  END IF;
END $$;
CREATE OR REPLACE FUNCTION SaveArcBoardRejection(p_RejectionID integer, p_ArcItemID integer, p_StageID integer, p_StepID integer, p_CContactID integer,
  p_RejectionDate timestamp, p_RejectionReason text, p_IsDeleted boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_RejectionID, 0) > 0 THEN
    UPDATE Arc_BoardRejections SET ArcItemID = p_ArcItemID, StageID = p_StageID, StepID = p_StepID, CContactID = p_CContactID,
      RejectionDate = p_RejectionDate, RejectionReason = p_RejectionReason, IsDeleted = coalesce(p_IsDeleted, false), ModifiedBy = p_UserID
    WHERE RejectionID = p_RejectionID;
    NewID := p_RejectionID;
  ELSE
    INSERT INTO Arc_BoardRejections (ArcItemID, StageID, StepID, CContactID, RejectionDate, RejectionReason, IsDeleted, ModifiedBy)
    VALUES (p_ArcItemID, p_StageID, p_StepID, p_CContactID, p_RejectionDate, p_RejectionReason, coalesce(p_IsDeleted, false), p_UserID)
    RETURNING RejectionID INTO NewID;
  END IF;
END $$;

-- ===== An architectural stage's fees, documents, required items and templates (ArchitecturalStage, CaliberStandards) =====

-- ArchitecturalStage.LoadFees: "EXEC [LoadArchitecturalStageFees] <StageID>" -> the stage's fees.
CREATE OR REPLACE FUNCTION LoadArchitecturalStageFees(p_StageID integer)
RETURNS TABLE (FeeID integer, StageID integer, ProcessID integer, Amount numeric, Description varchar, FeeTypeID integer, FeeTypeName varchar)
LANGUAGE sql STABLE AS $$
  SELECT f.FeeID, f.StageID, f.ProcessID, f.Amount, f.Description, f.FeeTypeID, t.FeeTypeName::varchar
  FROM ArchitecturalStageFees f LEFT JOIN ArchitecturalFeeTypes t ON t.FeeTypeID = f.FeeTypeID
  WHERE f.StageID = $1 AND NOT f.IsDeleted ORDER BY f.FeeID
$$;

-- ArchitecturalFee.Save: "[SaveArchitecturalStageFee]" (@NewID out) adds (FeeID 0) or changes a stage's fee.
CREATE OR REPLACE FUNCTION SaveArchitecturalStageFee(p_FeeID integer, p_StageID integer, p_ProcessID integer, p_Amount numeric, p_Description varchar,
  p_FeeTypeID integer, p_IsDeleted boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_FeeID, 0) > 0 THEN
    UPDATE ArchitecturalStageFees SET StageID = p_StageID, ProcessID = p_ProcessID, Amount = p_Amount, Description = p_Description,
      FeeTypeID = p_FeeTypeID, IsDeleted = coalesce(p_IsDeleted, false), ModifiedBy = p_UserID WHERE FeeID = p_FeeID;
    NewID := p_FeeID;
  ELSE
    INSERT INTO ArchitecturalStageFees (StageID, ProcessID, Amount, Description, FeeTypeID, IsDeleted, ModifiedBy)
    VALUES (p_StageID, p_ProcessID, p_Amount, p_Description, p_FeeTypeID, coalesce(p_IsDeleted, false), p_UserID) RETURNING FeeID INTO NewID;
  END IF;
END $$;

-- ArchitecturalFee.Save (an association's own fee): "[SaveArchitecturalStageFeePlaceHolder] @IsDeleted" (@FeeID out) makes
-- the (deleted) master fee its override points at.
CREATE OR REPLACE FUNCTION SaveArchitecturalStageFeePlaceHolder(p_IsDeleted boolean, OUT FeeID integer)
LANGUAGE sql AS $$ INSERT INTO ArchitecturalStageFees (IsDeleted) VALUES (coalesce($1, true)) RETURNING FeeID $$;

-- ArchitecturalFee.Save: "[SaveClientArchitecturalStageFee]" (@NewID out) adds (OverrideID 0) or changes an association's
-- version of a stage's fee.
CREATE OR REPLACE FUNCTION SaveClientArchitecturalStageFee(p_OverrideID integer, p_ClientID integer, p_FeeID integer, p_StageID integer,
  p_ProcessID integer, p_Amount numeric, p_Description varchar, p_FeeTypeID integer, p_IsDeleted boolean, p_Excluded boolean, p_UserID integer,
  OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_OverrideID, 0) > 0 THEN
    UPDATE ClientArchitecturalStageFees SET ClientID = p_ClientID, FeeID = p_FeeID, StageID = p_StageID, ProcessID = p_ProcessID, Amount = p_Amount,
      Description = p_Description, FeeTypeID = p_FeeTypeID, IsDeleted = coalesce(p_IsDeleted, false), Excluded = coalesce(p_Excluded, false),
      ModifiedBy = p_UserID WHERE OverrideID = p_OverrideID;
    NewID := p_OverrideID;
  ELSE
    INSERT INTO ClientArchitecturalStageFees (ClientID, FeeID, StageID, ProcessID, Amount, Description, FeeTypeID, IsDeleted, Excluded, ModifiedBy)
    VALUES (p_ClientID, p_FeeID, p_StageID, p_ProcessID, p_Amount, p_Description, p_FeeTypeID, coalesce(p_IsDeleted, false),
      coalesce(p_Excluded, false), p_UserID) RETURNING OverrideID INTO NewID;
  END IF;
END $$;

-- CaliberStandards.LoadFees: "EXEC [LoadClientArchitecturalStageFees] <StageID>,<ClientID>" -> the stage's fees as the
-- association has them: each master fee with its override (OverrideID 0: none), and the association's own fees.
CREATE OR REPLACE FUNCTION LoadClientArchitecturalStageFees(p_StageID integer, p_ClientID integer)
RETURNS TABLE (OverrideID integer, Excluded boolean, FeeID integer, StageID integer, ProcessID integer, Amount numeric, Description varchar,
  FeeTypeID integer, FeeTypeName varchar)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(o.OverrideID, 0), coalesce(o.Excluded, false), f.FeeID, coalesce(o.StageID, f.StageID), coalesce(o.ProcessID, f.ProcessID),
    coalesce(o.Amount, f.Amount), coalesce(o.Description, f.Description), coalesce(o.FeeTypeID, f.FeeTypeID), t.FeeTypeName::varchar
  FROM ArchitecturalStageFees f
    LEFT JOIN ClientArchitecturalStageFees o ON o.FeeID = f.FeeID AND o.ClientID = $2 AND NOT o.IsDeleted
    LEFT JOIN ArchitecturalFeeTypes t ON t.FeeTypeID = coalesce(o.FeeTypeID, f.FeeTypeID)
  WHERE (f.StageID = $1 OR o.StageID = $1) AND (NOT f.IsDeleted OR o.OverrideID IS NOT NULL)
  ORDER BY f.FeeID
$$;

-- ArchitecturalStage.LoadArcDocs: "EXEC [LoadArchitecturalStageDocuments] <StageID>" -> the stage's documents.
CREATE OR REPLACE FUNCTION LoadArchitecturalStageDocuments(p_StageID integer)
RETURNS TABLE (ID integer, ProcessID integer, StageID integer, Description varchar, DocumentType varchar, FileName varchar, UniqueFileName varchar)
LANGUAGE sql STABLE AS $$
  SELECT d.ID, d.ProcessID, d.StageID, d.Description, d.DocumentType, d.FileName, d.UniqueFileName FROM ArchitecturalDocuments d
  WHERE d.StageID = $1 AND NOT d.IsDeleted ORDER BY d.ID
$$;

-- ArchitecturalDocument.Save: "[SaveArchitecturalDocument]" (@NewID out) adds (ID 0) or changes a stage's document.
CREATE OR REPLACE FUNCTION SaveArchitecturalDocument(p_ID integer, p_ProcessID integer, p_StageID integer, p_Description varchar, p_DocumentType varchar,
  p_FileName varchar, p_UniqueFileName varchar, p_IsDeleted boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_ID, 0) > 0 THEN
    UPDATE ArchitecturalDocuments SET ProcessID = p_ProcessID, StageID = p_StageID, Description = p_Description, DocumentType = p_DocumentType,
      FileName = p_FileName, UniqueFileName = p_UniqueFileName, IsDeleted = coalesce(p_IsDeleted, false), ModifiedBy = p_UserID WHERE ID = p_ID;
    NewID := p_ID;
  ELSE
    INSERT INTO ArchitecturalDocuments (ProcessID, StageID, Description, DocumentType, FileName, UniqueFileName, IsDeleted, ModifiedBy)
    VALUES (p_ProcessID, p_StageID, p_Description, p_DocumentType, p_FileName, p_UniqueFileName, coalesce(p_IsDeleted, false), p_UserID)
    RETURNING ID INTO NewID;
  END IF;
END $$;

-- ArchitecturalDocument.Save: "[SaveClientArchitecturalDocument]" (@NewID out) adds (OverrideID 0) or changes an association's
-- version of a stage's document.
CREATE OR REPLACE FUNCTION SaveClientArchitecturalDocument(p_OverrideID integer, p_ClientID integer, p_DocID integer, p_StageID integer,
  p_ProcessID integer, p_Description varchar, p_DocumentType varchar, p_FileName varchar, p_UniqueFileName varchar, p_IsDeleted boolean,
  p_Excluded boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_OverrideID, 0) > 0 THEN
    UPDATE ClientArchitecturalDocuments SET ClientID = p_ClientID, DocID = p_DocID, StageID = p_StageID, ProcessID = p_ProcessID,
      Description = p_Description, DocumentType = p_DocumentType, FileName = p_FileName, UniqueFileName = p_UniqueFileName,
      IsDeleted = coalesce(p_IsDeleted, false), Excluded = coalesce(p_Excluded, false), ModifiedBy = p_UserID WHERE OverrideID = p_OverrideID;
    NewID := p_OverrideID;
  ELSE
    INSERT INTO ClientArchitecturalDocuments (ClientID, DocID, StageID, ProcessID, Description, DocumentType, FileName, UniqueFileName,
      IsDeleted, Excluded, ModifiedBy)
    VALUES (p_ClientID, p_DocID, p_StageID, p_ProcessID, p_Description, p_DocumentType, p_FileName, p_UniqueFileName,
      coalesce(p_IsDeleted, false), coalesce(p_Excluded, false), p_UserID) RETURNING OverrideID INTO NewID;
  END IF;
END $$;

-- CaliberStandards.LoadArcDocs: "EXEC [LoadClientArchitecturalStageDocuments] <StageID>,<ClientID>" -> the stage's documents
-- as the association has them (each with its override; ClientBased: the association's own).
CREATE OR REPLACE FUNCTION LoadClientArchitecturalStageDocuments(p_StageID integer, p_ClientID integer)
RETURNS TABLE (OverrideID integer, Excluded boolean, ClientBased boolean, ID integer, ProcessID integer, StageID integer, Description varchar,
  DocumentType varchar, FileName varchar, UniqueFileName varchar)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(o.OverrideID, 0), coalesce(o.Excluded, false), coalesce(d.IsDeleted AND o.OverrideID IS NOT NULL, false), d.ID,
    coalesce(o.ProcessID, d.ProcessID), coalesce(o.StageID, d.StageID), coalesce(o.Description, d.Description), coalesce(o.DocumentType, d.DocumentType),
    coalesce(o.FileName, d.FileName), coalesce(o.UniqueFileName, d.UniqueFileName)
  FROM ArchitecturalDocuments d LEFT JOIN ClientArchitecturalDocuments o ON o.DocID = d.ID AND o.ClientID = $2 AND NOT o.IsDeleted
  WHERE (d.StageID = $1 OR o.StageID = $1) AND (NOT d.IsDeleted OR o.OverrideID IS NOT NULL)
  ORDER BY d.ID
$$;

-- ArchitecturalStage.LoadRequiredItems: "EXEC [LoadArchitecturalRequiredItems] <StageID>" -> what the homeowner must hand in at
-- the stage.
CREATE OR REPLACE FUNCTION LoadArchitecturalRequiredItems(p_StageID integer)
RETURNS TABLE (RequiredItemID integer, StageID integer, ProcessID integer, ClientID integer, ItemText text)
LANGUAGE sql STABLE AS $$
  SELECT r.RequiredItemID, r.StageID, r.ProcessID, r.ClientID, r.ItemText FROM ArchitecturalRequiredItems r
  WHERE r.StageID = $1 AND NOT r.IsDeleted AND r.ClientID = 0 ORDER BY r.RequiredItemID
$$;

-- ArchitecturalRequiredItem.Save: "SaveArchitecturalRequiredItem" (@NewID out) adds (RequiredItemID 0) or changes one.
CREATE OR REPLACE FUNCTION SaveArchitecturalRequiredItem(p_RequiredItemID integer, p_ProcessID integer, p_StageID integer, p_ClientID integer,
  p_ItemText text, p_IsDeleted boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_RequiredItemID, 0) > 0 THEN
    UPDATE ArchitecturalRequiredItems SET ProcessID = p_ProcessID, StageID = p_StageID, ClientID = coalesce(p_ClientID, 0), ItemText = p_ItemText,
      IsDeleted = coalesce(p_IsDeleted, false), ModifiedBy = p_UserID WHERE RequiredItemID = p_RequiredItemID;
    NewID := p_RequiredItemID;
  ELSE
    INSERT INTO ArchitecturalRequiredItems (ProcessID, StageID, ClientID, ItemText, IsDeleted, ModifiedBy)
    VALUES (p_ProcessID, p_StageID, coalesce(p_ClientID, 0), p_ItemText, coalesce(p_IsDeleted, false), p_UserID) RETURNING RequiredItemID INTO NewID;
  END IF;
END $$;

-- ArchitecturalRequiredItem.Save: "[SaveClientArchitecturalRequiredItem]" (@NewID out) adds (OverrideID 0) or changes an
-- association's version of a required item.
CREATE OR REPLACE FUNCTION SaveClientArchitecturalRequiredItem(p_OverrideID integer, p_ClientID integer, p_RequiredItemID integer, p_StageID integer,
  p_ItemText text, p_Excluded boolean, p_IsDeleted boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_OverrideID, 0) > 0 THEN
    UPDATE ClientArchitecturalRequiredItems SET ClientID = p_ClientID, RequiredItemID = p_RequiredItemID, StageID = p_StageID, ItemText = p_ItemText,
      Excluded = coalesce(p_Excluded, false), IsDeleted = coalesce(p_IsDeleted, false), ModifiedBy = p_UserID WHERE OverrideID = p_OverrideID;
    NewID := p_OverrideID;
  ELSE
    INSERT INTO ClientArchitecturalRequiredItems (ClientID, RequiredItemID, StageID, ItemText, Excluded, IsDeleted, ModifiedBy)
    VALUES (p_ClientID, p_RequiredItemID, p_StageID, p_ItemText, coalesce(p_Excluded, false), coalesce(p_IsDeleted, false), p_UserID)
    RETURNING OverrideID INTO NewID;
  END IF;
END $$;

-- CaliberStandards.LoadRequiredItems: "EXEC [LoadClientArchitecturalRequiredItems] <StageID>,<ClientID>" -> the stage's required
-- items as the association has them (each with its override; ClientBased: the association's own).
CREATE OR REPLACE FUNCTION LoadClientArchitecturalRequiredItems(p_StageID integer, p_ClientID integer)
RETURNS TABLE (OverrideID integer, Excluded boolean, ClientBased boolean, RequiredItemID integer, StageID integer, ProcessID integer,
  ClientID integer, ItemText text)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(o.OverrideID, 0), coalesce(o.Excluded, false), r.ClientID <> 0, r.RequiredItemID, r.StageID, r.ProcessID, $2,
    coalesce(o.ItemText, r.ItemText)
  FROM ArchitecturalRequiredItems r LEFT JOIN ClientArchitecturalRequiredItems o ON o.RequiredItemID = r.RequiredItemID AND o.ClientID = $2 AND NOT o.IsDeleted
  WHERE r.StageID = $1 AND NOT r.IsDeleted AND r.ClientID IN (0, $2)
  ORDER BY r.RequiredItemID
$$;

-- ArchitecturalStage / CaliberStandards templates: "EXEC [LoadArchitecturalStageTemplates] <StageID>" and "EXEC
-- [LoadFullArchitecturalStageTemplates] <StageID>" -> the stage's letter templates (the full form with the template's row);
-- "EXEC [LoadClientArchitecturalStageTemplates] <StageID>,<ClientID>" and the full form -> the association's own list when it
-- has one, else the stage's (with Excluded); "EXEC ClearClientStageArcTemplates <ClientID>,<StageID>" drops the association's
-- list; "[SaveClientArchitecturalStageTemplate] @ClientID, @ProcessID, @StageID, @TemplateID, @Excluded" adds a template to it
-- (ClientID 0: the stage's own list).
CREATE OR REPLACE FUNCTION LoadArchitecturalStageTemplates(p_StageID integer) RETURNS TABLE (TemplateID integer, StageID integer, ProcessID integer)
LANGUAGE sql STABLE AS $$
  SELECT s.TemplateID, s.StageID, s.ProcessID FROM ArchitecturalStageTemplates s WHERE s.StageID = $1 AND s.ClientID = 0 AND NOT s.Excluded ORDER BY s.ID
$$;
CREATE OR REPLACE FUNCTION LoadFullArchitecturalStageTemplates(p_StageID integer)
RETURNS TABLE (TemplateID integer, StageID integer, ProcessID integer, Name varchar, FileName varchar, UsageType integer, ClientID integer)
LANGUAGE sql STABLE AS $$
  SELECT s.TemplateID, s.StageID, s.ProcessID, t.Name::varchar, t.FileName::varchar, t.UsageType, t.ClientID
  FROM ArchitecturalStageTemplates s JOIN Templates t ON t.TemplateID = s.TemplateID
  WHERE s.StageID = $1 AND s.ClientID = 0 AND NOT s.Excluded ORDER BY s.ID
$$;
CREATE OR REPLACE FUNCTION LoadClientArchitecturalStageTemplates(p_StageID integer, p_ClientID integer)
RETURNS TABLE (OverrideID integer, Excluded boolean, TemplateID integer, StageID integer, ProcessID integer)
LANGUAGE sql STABLE AS $$
  SELECT CASE WHEN s.ClientID = 0 THEN 0 ELSE s.ID END, s.Excluded, s.TemplateID, s.StageID, s.ProcessID FROM ArchitecturalStageTemplates s
  WHERE s.StageID = $1 AND s.ClientID = CASE WHEN EXISTS (SELECT 1 FROM ArchitecturalStageTemplates c WHERE c.StageID = $1 AND c.ClientID = $2)
                                             THEN $2 ELSE 0 END
  ORDER BY s.ID
$$;
CREATE OR REPLACE FUNCTION LoadFullClientArchitecturalStageTemplates(p_StageID integer, p_ClientID integer)
RETURNS TABLE (OverrideID integer, Excluded boolean, TemplateID integer, StageID integer, ProcessID integer, Name varchar, FileName varchar,
  UsageType integer, ClientID integer)
LANGUAGE sql STABLE AS $$
  SELECT c.OverrideID, c.Excluded, c.TemplateID, c.StageID, c.ProcessID, t.Name::varchar, t.FileName::varchar, t.UsageType, t.ClientID
  FROM LoadClientArchitecturalStageTemplates($1, $2) c JOIN Templates t ON t.TemplateID = c.TemplateID
$$;
CREATE OR REPLACE FUNCTION ClearClientStageArcTemplates(p_ClientID integer, p_StageID integer) RETURNS void
LANGUAGE sql AS $$ DELETE FROM ArchitecturalStageTemplates WHERE ClientID = coalesce($1, 0) AND StageID = $2 $$;
CREATE OR REPLACE FUNCTION SaveClientArchitecturalStageTemplate(p_ClientID integer, p_ProcessID integer, p_StageID integer, p_TemplateID integer,
  p_Excluded boolean) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO ArchitecturalStageTemplates (ClientID, ProcessID, StageID, TemplateID, Excluded) VALUES (coalesce($1, 0), $2, $3, $4, coalesce($5, false))
$$;

-- ===== A request's fees and actions =====

-- ArchitecturalItem.LoadFees: "EXEC [LoadArchitecturalFees] <ArchitecturalID>" -> the fees charged on the request (the
-- FeeCharged step actions and their AR transactions).
CREATE OR REPLACE FUNCTION LoadArchitecturalFees(p_ArchitecturalID integer)
RETURNS TABLE (FeeID integer, ArcItemID integer, PostingDate timestamp, Amount numeric, Description text, ARTransactionID integer)
LANGUAGE sql STABLE AS $$
  SELECT a.ID, a.ArcItemID, t.PostingDate::timestamp, t.Amount, coalesce(t.Description::text, a.StepText), t.ARTransactionID
  FROM ArcStepActions a JOIN ARTransactions t ON t.ARTransactionID = a.RefID
  WHERE a.ArcItemID = $1 AND a.StepType = 7 AND NOT a.IsDeleted ORDER BY t.PostingDate, a.ID
$$;

-- ArcFee.Delete: "[DeleteArchitecturalFee] @FeeID, @UserID" takes the fee off the request (its transaction is reversed by
-- the caller).
CREATE OR REPLACE FUNCTION DeleteArchitecturalFee(p_FeeID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$ UPDATE ArcStepActions SET IsDeleted = true, ModifiedBy = $2 WHERE ID = $1 AND StepType = 7 $$;

-- ArchitecturalAction.Save: "[SaveArchitecturalAction]" (@NewID out) adds (ArchitecturalActionID 0) or changes what was done on
-- a request.
CREATE OR REPLACE FUNCTION SaveArchitecturalAction(p_ArchitecturalActionID integer, p_ArchitecturalID integer, p_Action text, p_ActionDate timestamp,
  p_ActionType integer, p_StageID integer, p_TemplateID integer, p_DocID integer, p_FeeID integer, p_RequiredItemID integer, p_IsDeleted boolean,
  p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_ArchitecturalActionID, 0) > 0 THEN
    UPDATE ArchitecturalActions SET ArchitecturalID = p_ArchitecturalID, Action = p_Action, ActionDate = p_ActionDate, ActionType = p_ActionType,
      StageID = p_StageID, TemplateID = p_TemplateID, DocID = p_DocID, FeeID = p_FeeID, RequiredItemID = p_RequiredItemID,
      IsDeleted = coalesce(p_IsDeleted, false) WHERE ArchitecturalActionID = p_ArchitecturalActionID;
    NewID := p_ArchitecturalActionID;
  ELSE
    INSERT INTO ArchitecturalActions (ArchitecturalID, Action, ActionDate, ActionType, StageID, TemplateID, DocID, FeeID, RequiredItemID, IsDeleted, CreatedBy)
    VALUES (p_ArchitecturalID, p_Action, p_ActionDate, p_ActionType, p_StageID, p_TemplateID, p_DocID, p_FeeID, p_RequiredItemID,
      coalesce(p_IsDeleted, false), p_UserID) RETURNING ArchitecturalActionID INTO NewID;
  END IF;
  -- An "Advanced to" action (StageAdvanced, 8) moves the request to the stage it names.
  IF p_ActionType = 8 AND coalesce(p_StageID, 0) > 0 THEN
    UPDATE ArchitecturalItems SET StageID = p_StageID WHERE ArchitecturalID = p_ArchitecturalID;
  END IF;
END $$;

-- ArchitecturalItem.LoadActions: "EXEC LoadArchitecturalActions <ArchitecturalID>" -> what was done on the request, with the
-- names of its template, document, fee (the step that charged it) and required item, and its author.
CREATE OR REPLACE FUNCTION LoadArchitecturalActions(p_ArchitecturalID integer)
RETURNS TABLE (ArchitecturalActionID integer, ArchitecturalID integer, Action text, ActionDate timestamp, ActionType integer, StageID integer,
  TemplateID integer, TemplateName varchar, DocID integer, DocName varchar, FeeID integer, FeeName text, FeeAmount numeric, RequiredItemID integer,
  RequiredItemName text, AuthorName text)
LANGUAGE sql STABLE AS $$
  SELECT a.ArchitecturalActionID, a.ArchitecturalID, a.Action, a.ActionDate, a.ActionType, a.StageID, a.TemplateID, t.Name::varchar, a.DocID,
    d.Description, a.FeeID, s.StepText, s.FeeAmount, a.RequiredItemID, r.ItemText, trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, ''))
  FROM ArchitecturalActions a LEFT JOIN Templates t ON t.TemplateID = a.TemplateID LEFT JOIN ArchitecturalDocuments d ON d.ID = a.DocID
    LEFT JOIN ArcSteps s ON s.StepID = a.FeeID LEFT JOIN ArchitecturalRequiredItems r ON r.RequiredItemID = a.RequiredItemID
    LEFT JOIN Employees e ON e.EmployeeID = a.CreatedBy
  WHERE a.ArchitecturalID = $1 AND NOT a.IsDeleted ORDER BY a.ActionDate, a.ArchitecturalActionID
$$;

-- ===== An association's architectural settings (frmConfigClientArchitectural, ArchitecturalProcessing) =====

-- "EXEC [LoadClientArchitecturalSettingsByClient] <ClientID>" -> the association's posting code for each fee type.
CREATE OR REPLACE FUNCTION LoadClientArchitecturalSettingsByClient(p_ClientID integer)
RETURNS TABLE (ClientID integer, FeeTypeID integer, PostingCodeID integer, FeeTypeName varchar)
LANGUAGE sql STABLE AS $$
  SELECT s.ClientID, s.FeeTypeID, s.PostingCodeID, f.FeeTypeName::varchar FROM ClientArchitecturalFeeTypeSettings s
  LEFT JOIN ArchitecturalFeeTypes f ON f.FeeTypeID = s.FeeTypeID WHERE s.ClientID = $1 ORDER BY s.FeeTypeID
$$;

-- "EXEC [LoadArchitecturalClientSettings] <ClientID>" -> the architectural processes the association uses.
CREATE OR REPLACE FUNCTION LoadArchitecturalClientSettings(p_ClientID integer) RETURNS TABLE (ClientID integer, ProcessID integer, ProcessName varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.ClientID, a.ProcessID, p.ProcessName::varchar FROM ClientArchitecturalAssignments a LEFT JOIN NotificationProcesses p ON p.ProcessID = a.ProcessID
  WHERE a.ClientID = $1 ORDER BY a.ProcessID
$$;

-- "EXEC [LoadClientArchitecturalOverrides] <ClientID>" -> the association's own stage settings.
CREATE OR REPLACE FUNCTION LoadClientArchitecturalOverrides(p_ClientID integer)
RETURNS TABLE (OverrideID integer, ClientID integer, ProcessID integer, StageID integer, Duration integer, DisplayOrder integer, AutoAdvance boolean,
  AutoApprove boolean, AutoReject boolean, Excluded boolean)
LANGUAGE sql STABLE AS $$
  SELECT o.OverrideID, o.ClientID, o.ProcessID, o.StageID, o.Duration, o.DisplayOrder, o.AutoAdvance, o.AutoApprove, o.AutoReject, o.Excluded
  FROM ClientArchitecturalStageOverrides o WHERE o.ClientID = $1 AND NOT o.IsDeleted ORDER BY o.StageID, o.OverrideID
$$;

-- ArchitecturalStageOverride.Save: "SaveArchitecturalOverride" (@NewID out) adds (OverrideID 0) or changes an association's stage settings.
CREATE OR REPLACE FUNCTION SaveArchitecturalOverride(p_OverrideID integer, p_ClientID integer, p_ProcessID integer, p_StageID integer, p_Duration integer,
  p_AutoAdvance boolean, p_AutoApprove boolean, p_AutoReject boolean, p_DisplayOrder integer, p_Excluded boolean, p_IsDeleted boolean, p_UserID integer,
  OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_OverrideID, 0) > 0 THEN
    UPDATE ClientArchitecturalStageOverrides SET ClientID = p_ClientID, ProcessID = p_ProcessID, StageID = p_StageID, Duration = p_Duration,
      AutoAdvance = coalesce(p_AutoAdvance, false), AutoApprove = coalesce(p_AutoApprove, false), AutoReject = coalesce(p_AutoReject, false),
      DisplayOrder = p_DisplayOrder, Excluded = coalesce(p_Excluded, false), IsDeleted = coalesce(p_IsDeleted, false), ModifiedBy = p_UserID
    WHERE OverrideID = p_OverrideID;
    NewID := p_OverrideID;
  ELSE
    INSERT INTO ClientArchitecturalStageOverrides (ClientID, ProcessID, StageID, Duration, AutoAdvance, AutoApprove, AutoReject, DisplayOrder, Excluded,
      IsDeleted, ModifiedBy)
    VALUES (p_ClientID, p_ProcessID, p_StageID, p_Duration, coalesce(p_AutoAdvance, false), coalesce(p_AutoApprove, false), coalesce(p_AutoReject, false),
      p_DisplayOrder, coalesce(p_Excluded, false), coalesce(p_IsDeleted, false), p_UserID) RETURNING OverrideID INTO NewID;
  END IF;
END $$;

-- "EXEC [LoadClientArchitecturalAppliesToTypes] <ClientID>,<ProcessID>" -> the association's choice of request types for the
-- process (TypeID, Excluded); "EXEC [LoadAllClientArchitecturalAppliesToTypes] <ClientID>" -> for all its processes.
CREATE OR REPLACE FUNCTION LoadClientArchitecturalAppliesToTypes(p_ClientID integer, p_ProcessID integer)
RETURNS TABLE (OverrideID integer, ProcessID integer, ClientID integer, TypeID integer, Excluded boolean)
LANGUAGE sql STABLE AS $$
  SELECT o.OverrideID, o.ProcessID, o.ClientID, o.TypeID, o.Excluded FROM ClientArchitecturalTypeOverrides o
  WHERE o.ClientID = $1 AND o.ProcessID = $2 AND NOT o.IsDeleted ORDER BY o.TypeID
$$;
CREATE OR REPLACE FUNCTION LoadAllClientArchitecturalAppliesToTypes(p_ClientID integer)
RETURNS TABLE (OverrideID integer, ProcessID integer, ClientID integer, TypeID integer, Excluded boolean)
LANGUAGE sql STABLE AS $$
  SELECT o.OverrideID, o.ProcessID, o.ClientID, o.TypeID, o.Excluded FROM ClientArchitecturalTypeOverrides o
  WHERE o.ClientID = $1 AND NOT o.IsDeleted ORDER BY o.ProcessID, o.TypeID
$$;

-- frmArchitecturalProcessSelector: "EXEC [LoadAllArchitecturalProcess_Types]" -> the request types of every process (ProcessID, TypeID).
CREATE OR REPLACE FUNCTION LoadAllArchitecturalProcess_Types() RETURNS TABLE (ProcessID integer, TypeID integer)
LANGUAGE sql STABLE AS $$
  SELECT l.ProcessID, l.TypeID FROM ArcProcessTypeLinks l JOIN NotificationProcesses p ON p.ProcessID = l.ProcessID AND NOT p.IsDeleted
  ORDER BY l.ProcessID, l.TypeID
$$;

-- ArcTypeOverride.Save: "[SaveClientArchitecturalType] @OverrideID, @ProcessID, @ClientID, @TypeID, @Excluded, @IsDeleted" (flags
-- as 1/0) keeps whether the association's request type takes the process.
CREATE OR REPLACE FUNCTION SaveClientArchitecturalType(p_OverrideID integer, p_ProcessID integer, p_ClientID integer, p_TypeID integer,
  p_Excluded integer, p_IsDeleted integer) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE ClientArchitecturalTypeOverrides SET Excluded = coalesce(p_Excluded, 0) <> 0, IsDeleted = coalesce(p_IsDeleted, 0) <> 0
  WHERE (coalesce(p_OverrideID, 0) > 0 AND OverrideID = p_OverrideID)
     OR (coalesce(p_OverrideID, 0) <= 0 AND ProcessID = p_ProcessID AND ClientID = p_ClientID AND TypeID = p_TypeID);
  IF NOT FOUND THEN
    INSERT INTO ClientArchitecturalTypeOverrides (ProcessID, ClientID, TypeID, Excluded, IsDeleted)
    VALUES (p_ProcessID, p_ClientID, p_TypeID, coalesce(p_Excluded, 0) <> 0, coalesce(p_IsDeleted, 0) <> 0);
  END IF;
END $$;

-- ===== Who an architectural request's notices go to =====

-- ArchitecturalProcessing / frmArchitectural: "[GetArcNotificationContacts] @UnitAccountID" and "[SM_GetArcNotificationContacts]
-- @UnitAccountID" -> the account's owners with their e-mail addresses (Emails, ';'-joined) and names.
CREATE OR REPLACE FUNCTION GetArcNotificationContacts(p_UnitAccountID integer) RETURNS TABLE (ContactID integer, DisplayName varchar, Emails text)
LANGUAGE sql STABLE AS $$
  SELECT c.ContactID, c.DisplayName::varchar, concat_ws(';', nullif(trim(c.Email1), ''), nullif(trim(c.Email2), ''))
  FROM LinkContactToUnitAccount l JOIN Contacts c ON c.ContactID = l.ContactID
  WHERE l.UnitAccountID = $1 ORDER BY l.IsPrimary DESC, c.ContactID
$$;
CREATE OR REPLACE FUNCTION SM_GetArcNotificationContacts(p_UnitAccountID integer) RETURNS TABLE (ContactID integer, DisplayName varchar, Emails text)
LANGUAGE sql STABLE AS $$ SELECT * FROM GetArcNotificationContacts($1) $$;

-- "[GetClientContactNotificationRecipients] @RefType, @RefID" -> the architectural committee members (the association's contact
-- groups marked ArcCommittee) of the request RefID's association, with their first two e-mail addresses.
CREATE OR REPLACE FUNCTION GetClientContactNotificationRecipients(p_RefType integer, p_RefID integer)
RETURNS TABLE (ClientContactID integer, Name varchar, Email1 varchar, Email2 varchar)
LANGUAGE sql STABLE AS $$
  SELECT cc.ClientContactID, cc.Name::varchar,
    (SELECT e.Email::varchar FROM Emails e WHERE e.RefType = 25 AND e.RefID = cc.ClientContactID AND NOT e.IsDeleted ORDER BY e.IsPrimary DESC, e.EmailID LIMIT 1),
    (SELECT e.Email::varchar FROM Emails e WHERE e.RefType = 25 AND e.RefID = cc.ClientContactID AND NOT e.IsDeleted ORDER BY e.IsPrimary DESC, e.EmailID OFFSET 1 LIMIT 1)
  FROM ClientContacts cc
  WHERE cc.ClientContactID IN (SELECT l.ContactID FROM LinkContactToContactGroup l JOIN ContactGroups g ON g.GroupID = l.ContactGroupID
                               WHERE g.ArcCommittee AND NOT g.IsDeleted AND NOT l.IsDeleted
                                 AND g.ClientID = (SELECT a.ClientID FROM ArchitecturalItems a WHERE a.ArchitecturalID = $2))
  ORDER BY cc.Name
$$;

-- frmBoardApprovalOptions: "[LoadArcClientContacts] @ClientID, @ArcOnly" -> the association's contacts (ArcOnly: only the
-- architectural committee members) (ClientContactID, ContactName).
CREATE OR REPLACE FUNCTION LoadArcClientContacts(p_ClientID integer, p_ArcOnly boolean) RETURNS TABLE (ClientContactID integer, ContactName varchar)
LANGUAGE sql STABLE AS $$
  SELECT cc.ClientContactID, cc.Name::varchar FROM ClientContacts cc
  WHERE cc.ClientID = $1 AND NOT coalesce(cc.IsDeleted, false)
    AND (NOT coalesce($2, false) OR cc.ClientContactID IN (SELECT l.ContactID FROM LinkContactToContactGroup l JOIN ContactGroups g ON g.GroupID = l.ContactGroupID
                                                          WHERE g.ClientID = $1 AND g.ArcCommittee AND NOT g.IsDeleted AND NOT l.IsDeleted))
  ORDER BY cc.Name
$$;

-- frmArchitectural (a printed letter's step): "[LoadArcStep] @StepID" -> the step.
CREATE OR REPLACE FUNCTION LoadArcStep(p_StepID integer) RETURNS SETOF ArcStepDetail
LANGUAGE sql STABLE AS $$ SELECT * FROM ArcStepDetail s WHERE s.StepID = $1 $$;

-- frmArchitectural: "EXEC [GetARTransactionFromID] <ARTransactionID>" -> the AR transaction (a fee charged on the request).
CREATE OR REPLACE FUNCTION GetARTransactionFromID(p_ARTransactionID integer) RETURNS SETOF ARTransactionDetail
LANGUAGE sql STABLE AS $$ SELECT * FROM ARTransactionDetail a WHERE a.ARTransactionID = $1 $$;

-- ArchitecturalItem.LoadPrintedDocuments: "EXEC [LoadArchitecturalPrintedDocument] <ArchitecturalID>" -> the letters printed for the
-- request (the step actions whose RefID is a printed document: PDOCID, the template's Name, the action's text as DisplayName).
CREATE OR REPLACE FUNCTION LoadArchitecturalPrintedDocument(p_ArchitecturalID integer)
RETURNS TABLE (PDOCID integer, Name varchar, DisplayName text, ActionDate timestamp, TemplateID integer, StepID integer)
LANGUAGE sql STABLE AS $$
  SELECT p.PDocID, t.Name::varchar, a.StepText, a.ActionDate, p.TemplateID, a.StepID
  FROM ArcStepActions a JOIN PrintedDocuments p ON p.PDocID = a.RefID AND NOT coalesce(p.IsDeleted, false)
    LEFT JOIN Templates t ON t.TemplateID = p.TemplateID
  WHERE a.ArcItemID = $1 AND NOT a.IsDeleted AND a.StepType IN (3, 9, 15, 32, 38, 51) ORDER BY a.ActionDate, a.ID
$$;

-- 062 frmSelectTemplate: "EXEC ARC_LoadArchitecturalTemplates" -> the architectural letter templates (usage 4) (TemplateID, Name).
CREATE OR REPLACE FUNCTION ARC_LoadArchitecturalTemplates() RETURNS TABLE (TemplateID integer, Name varchar)
LANGUAGE sql STABLE AS $$
  SELECT t.TemplateID, t.Name::varchar FROM Templates t WHERE t.UsageType = 4 AND NOT t.IsDeleted ORDER BY t.Name
$$;

-- 062 frmCheckedlistItem: "EXEC [Load_ArchitecturalDocs]" -> every stage document (a step may send one).
CREATE OR REPLACE FUNCTION Load_ArchitecturalDocs()
RETURNS TABLE (ID integer, ProcessID integer, StageID integer, Description varchar, DocumentType varchar, FileName varchar, UniqueFileName varchar)
LANGUAGE sql STABLE AS $$
  SELECT d.ID, d.ProcessID, d.StageID, d.Description, d.DocumentType, d.FileName, d.UniqueFileName FROM ArchitecturalDocuments d
  WHERE NOT d.IsDeleted ORDER BY d.Description, d.ID
$$;

-- A template as Template's constructor reads it (FileExists: its document is stored).
DROP VIEW IF EXISTS TemplateRow CASCADE;
CREATE VIEW TemplateRow AS
  SELECT t.*, t.DocBLOB IS NOT NULL AS FileExists
  FROM Templates t;

-- frmTemplatesCE, 062 frmStage: "EXEC LoadTemplate <TemplateID>" -> the template.
CREATE OR REPLACE FUNCTION LoadTemplate(p_TemplateID integer) RETURNS SETOF TemplateRow
LANGUAGE sql STABLE AS $$ SELECT * FROM TemplateRow t WHERE t.TemplateID = $1 $$;

-- ===== Violations (frmDXViolationViewer) =====

-- The violations as the viewer lists them: the home and its current owner, the knowledge-base category and item, the
-- inspector, the latest action (its ID, date, author and the letter template waiting to print when not printed), the next
-- action date (the latest action's manual date unless empty, else its date plus its stage's follow-up days), the next hearing, the
-- item's fine, the notes, and the status text (Past Due: open and the next action date gone by); DueDate is the next action
-- date, as the violation log prints it; LotNumberSort and UnitNumberSort sort the lot and unit columns.
DROP VIEW IF EXISTS ViolationViewerRow CASCADE;
CREATE VIEW ViolationViewerRow AS
  SELECT y.*, CASE WHEN y.Status = 0 AND y.NextActionDate < now()::date THEN 'Past Due'
                   WHEN y.Status = 0 THEN 'Open' WHEN y.Status = 1 THEN 'Closed' WHEN y.Status = 2 THEN 'Monitored'
                   WHEN y.Status = 3 THEN 'Bypassed' ELSE 'Past Due' END::varchar AS StatusText,
    to_char(y.NextActionDate, 'MM/DD/YYYY') AS NextActionDateString, y.NextActionDate AS DueDate,
    lpad(coalesce(y.LotNumber::text, ''), 10, '0') AS LotNumberSort, lpad(coalesce(y.UnitNumber, ''), 20, '0') AS UnitNumberSort
  FROM (
    SELECT false AS colPrint, v.ViolationID, v.ViolationNumber::varchar AS ViolationNumber, v.ClientID, c.ClientName::varchar AS ClientName,
      v.GroupID, g.GroupName::varchar AS GroupName, v.UnitID, v.UnitAccountID, ua.AccountNumber::varchar AS UnitAccountNumber,
      (SELECT ct.DisplayName::varchar FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID
       WHERE l.UnitAccountID = v.UnitAccountID ORDER BY l.IsPrimary DESC LIMIT 1) AS DisplayName,
      (SELECT lg.Name::varchar FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID
         JOIN Languages lg ON lg.LanguageId = ct.PreferredLanguageID
       WHERE l.UnitAccountID = v.UnitAccountID ORDER BY l.IsPrimary DESC LIMIT 1) AS PreferredLanguage,
      u.Address1::varchar AS Address, u.LotNumber, u.UnitNumber::varchar AS UnitNumber, u.DriveOrder, v.KBCatID, k.CategoryName::varchar AS CategoryName,
      v.KBItemID, i.ItemName::varchar AS ItemName, v.InspectorID, trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, ''))::varchar AS Inspector,
      v.RequiredAction, v.Description, v.ViolationDate, v.ClosedDate, v.Status, v.Print, v.MonitoredReasonID, mr.Reason::varchar AS MonitoredReason,
      la.ActionDate AS LastVActionDate, la.Author::varchar AS LastVActionPerson, la.StageID,
      CASE WHEN la.Printed THEN NULL ELSE la.TemplateName END::varchar AS TemplateName,
      coalesce(CASE WHEN la.ManualNextActionDate > '1901-01-01' THEN la.ManualNextActionDate END,
               la.ActionDate + make_interval(days => coalesce(st.FollowUpDays, 0)), v.ViolationDate) AS NextActionDate,
      (SELECT min(h.HearingDate) FROM Hearings h WHERE h.ViolationID = v.ViolationID AND NOT h.IsDeleted AND h.HearingDate >= now()::date) AS HearingDate,
      i.FineAmount AS NextFineAmount,
      (SELECT n.Note::text FROM Notes n WHERE n.RefType = 5 AND n.RefID = v.ViolationID AND NOT n.IsDeleted ORDER BY n.NoteDate DESC, n.NoteID DESC LIMIT 1) AS MostRecentNote,
      (SELECT string_agg(n.Note::text, E'\n' ORDER BY n.NoteDate, n.NoteID) FROM Notes n WHERE n.RefType = 5 AND n.RefID = v.ViolationID AND NOT n.IsDeleted) AS AllNotes,
      c.InActive AS ClientInactive, c.DivisionID, v.IsDeleted,
      la.VActionID AS ViolationActionID, CASE WHEN la.Printed THEN NULL ELSE la.TemplateID END AS TemplateID, ua.ViolationLetterHold
    FROM Violations v
      LEFT JOIN Clients c ON c.ClientID = v.ClientID LEFT JOIN Groups g ON g.GroupID = v.GroupID LEFT JOIN Units u ON u.UnitID = v.UnitID
      LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = v.UnitAccountID LEFT JOIN KBCategories k ON k.KBCatID = v.KBCatID
      LEFT JOIN KBItems i ON i.KBItemID = v.KBItemID LEFT JOIN Employees e ON e.EmployeeID = v.InspectorID
      LEFT JOIN ViolationMonitoredReasons mr ON mr.ViolationMonitoredReasonID = v.MonitoredReasonID
      LEFT JOIN LATERAL (SELECT a.* FROM ViolationActions a WHERE a.ViolationID = v.ViolationID AND NOT a.IsDeleted
                         ORDER BY a.ActionDate DESC, a.VActionID DESC LIMIT 1) la ON true
      LEFT JOIN NotificationStages st ON st.StageID = la.StageID
  ) y;

-- frmDXViolationViewer: "EXEC LoadViolations <UnitID>, <GroupID>, <ClientID>, <DivisionID>, <all>, <awaiting printing>, <open>,
-- <past due>, <monitored>, <closed>, <bypassed> (flags 1/0), <custom dates>, <from>, <to>, <InspectorID>, <KBCatID>, <KBItemID>,
-- <date from: 0 created, 1 last status, 2 last action>, <UserID>, <show inactive associations>" -> the violations of the scope
-- (0: any) in the chosen statuses (awaiting printing: a letter waits), dates, category and item; the inspector filters
-- only when it is not the viewing user (the viewer sends the user, or -1, for "any inspector"); -1 is any inspector, category, item.
CREATE OR REPLACE FUNCTION LoadViolations(p_UnitID integer, p_GroupID integer, p_ClientID integer, p_DivisionID integer, p_All integer,
  p_AwaitingPrinting integer, p_Open integer, p_PastDue integer, p_Monitored integer, p_Closed integer, p_Bypassed integer, p_CustomDates integer,
  p_DateStart timestamp, p_DateEnd timestamp, p_InspectorID integer, p_KBCatID integer, p_KBItemID integer, p_DateFromOption integer, p_UserID integer,
  p_ShowInactiveClients integer)
RETURNS SETOF ViolationViewerRow
LANGUAGE sql STABLE AS $$
  SELECT r.* FROM ViolationViewerRow r
  WHERE NOT r.IsDeleted
    AND (coalesce($1, 0) = 0 OR r.UnitID = $1) AND (coalesce($2, 0) = 0 OR r.GroupID = $2) AND (coalesce($3, 0) = 0 OR r.ClientID = $3)
    AND (coalesce($4, 0) = 0 OR r.DivisionID = $4) AND (coalesce($20, 0) <> 0 OR NOT coalesce(r.ClientInactive, false))
    AND (coalesce($5, 0) <> 0
         OR (coalesce($6, 0) <> 0 AND r.TemplateName IS NOT NULL AND r.Print)
         OR (coalesce($7, 0) <> 0 AND r.StatusText = 'Open') OR (coalesce($8, 0) <> 0 AND r.StatusText = 'Past Due')
         OR (coalesce($9, 0) <> 0 AND r.Status = 2) OR (coalesce($10, 0) <> 0 AND r.Status = 1) OR (coalesce($11, 0) <> 0 AND r.Status = 3))
    AND (coalesce($12, 0) = 0 OR CASE coalesce($18, 0) WHEN 2 THEN coalesce(r.LastVActionDate, r.ViolationDate)
                                                      WHEN 1 THEN coalesce(r.ClosedDate, r.LastVActionDate, r.ViolationDate)
                                                      ELSE r.ViolationDate END BETWEEN coalesce($13, '-infinity') AND coalesce($14, 'infinity'))
    AND (coalesce($15, 0) <= 0 OR $15 = $19 OR r.InspectorID = $15)
    AND (coalesce($16, 0) <= 0 OR r.KBCatID = $16) AND (coalesce($17, 0) <= 0 OR r.KBItemID = $17)
  ORDER BY r.ViolationDate DESC
$$;

-- frmDXViolationViewer: "[ReloadViolation] @ViolationID" -> the violation's viewer row again.
CREATE OR REPLACE FUNCTION ReloadViolation(p_ViolationID integer) RETURNS SETOF ViolationViewerRow
LANGUAGE sql STABLE AS $$ SELECT * FROM ViolationViewerRow r WHERE r.ViolationID = $1 $$;

-- ===== The knowledge base an association uses, inspectors, letters (frmViolation, frmProblem, frmKBSettings) =====

-- frmKBSettings: "EXEC KBClientAssignCategory <checked 1/0>, <KBCatID>, <ClientID>" / "EXEC KBClientAssignItem <checked>, <KBItemID>,
-- <ClientID>" set whether the association uses the category or item.
CREATE OR REPLACE FUNCTION KBClientAssignCategory(p_Assigned integer, p_KBCatID integer, p_ClientID integer) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM ClientKBAssignments WHERE ClientID = $3 AND AssignType = 0 AND AssignID = $2;
  INSERT INTO ClientKBAssignments (ClientID, AssignType, AssignID, Assigned) VALUES ($3, 0, $2, coalesce($1, 0) <> 0);
$$;
CREATE OR REPLACE FUNCTION KBClientAssignItem(p_Assigned integer, p_KBItemID integer, p_ClientID integer) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM ClientKBAssignments WHERE ClientID = $3 AND AssignType = 1 AND AssignID = $2;
  INSERT INTO ClientKBAssignments (ClientID, AssignType, AssignID, Assigned) VALUES ($3, 1, $2, coalesce($1, 0) <> 0);
$$;

-- frmViolation (0), frmProblem (1), frmKBSettings: "EXEC LoadClientKBCategories <KBCatType>, <ClientID>" -> the categories of the
-- kind, with whether the association uses each (Assigned).
CREATE OR REPLACE FUNCTION LoadClientKBCategories(p_KBCatType integer, p_ClientID integer)
RETURNS TABLE (KBCatID integer, CategoryName varchar, KBCatType integer, Inactive boolean, Assigned boolean)
LANGUAGE sql STABLE AS $$
  SELECT k.KBCatID, k.CategoryName::varchar, k.KBCatType, coalesce(k.Inactive, false),
    coalesce((SELECT a.Assigned FROM ClientKBAssignments a WHERE a.ClientID = $2 AND a.AssignType = 0 AND a.AssignID = k.KBCatID), true)
  FROM KBCategories k WHERE k.KBCatType = $1 AND NOT coalesce(k.IsDeleted, false) ORDER BY k.CategoryName
$$;

-- frmViolation, frmProblem, frmKBSettings: "EXEC LoadClientKBItems <KBCatID>, <ClientID>" -> the category's items, with whether the
-- association uses each and its own required action (OVRRequiredAction).
CREATE OR REPLACE FUNCTION LoadClientKBItems(p_KBCatID integer, p_ClientID integer)
RETURNS TABLE (KBItemID integer, KBItemType integer, KBCatID integer, ItemName varchar, RequiredAction text, Score integer, QuickPicker boolean,
  ViolationType integer, Inactive boolean, OVRRequiredAction text, Assigned boolean)
LANGUAGE sql STABLE AS $$
  SELECT i.KBItemID, i.KBItemType, i.KBCatID, i.ItemName::varchar, i.RequiredAction::text, i.Score, coalesce(i.QuickPicker, false), i.ViolationType,
    coalesce(i.Inactive, false),
    (SELECT o.RequiredAction::text FROM KBItemOverrides o WHERE o.KBItemID = i.KBItemID AND o.ClientID = $2 ORDER BY o.ID DESC LIMIT 1),
    coalesce((SELECT a.Assigned FROM ClientKBAssignments a WHERE a.ClientID = $2 AND a.AssignType = 1 AND a.AssignID = i.KBItemID), true)
  FROM KBItems i WHERE i.KBCatID = $1 AND NOT coalesce(i.IsDeleted, false) ORDER BY i.ItemName
$$;

-- frmViolation, frmProblem: "EXEC LoadProblemInspectors" -> the employees who may inspect (InspectorID, Inspector, Active).
CREATE OR REPLACE FUNCTION LoadProblemInspectors() RETURNS TABLE (InspectorID integer, Inspector text, Active boolean)
LANGUAGE sql STABLE AS $$
  SELECT e.EmployeeID, trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, '')), coalesce(e.Active, true)
  FROM Employees e WHERE NOT coalesce(e.IsDeleted, false) ORDER BY 2
$$;

-- frmViolation, frmProblem: "[LoadLettersForViolationsAndWorkOrders] @RefType, @RefID" -> the letters printed for the violation or
-- work order (the printed documents of the object, with their template).
CREATE OR REPLACE FUNCTION LoadLettersForViolationsAndWorkOrders(p_RefType integer, p_RefID integer)
RETURNS TABLE (RefType integer, RefID integer, PDocID integer, ActionDate timestamp, TemplateName varchar, Username text)
LANGUAGE sql STABLE AS $$
  SELECT p.RefType, p.RefID, p.PDocID, coalesce(p.DatePrinted, p.DateCreated)::timestamp, t.Name::varchar, ''::text
  FROM PrintedDocuments p LEFT JOIN Templates t ON t.TemplateID = p.TemplateID
  WHERE p.RefType = $1 AND p.RefID = $2 AND NOT coalesce(p.IsDeleted, false) ORDER BY 4, p.PDocID
$$;

-- ===== Maintenance (frmDXMaintenanceViewer, frmProblem, the maintenance company's lists) =====

-- frmDXMaintenanceViewer: "... INNER JOIN udfGetMaintCompanyInvoicedValue() mdi ON p.ProblemID = mdi.ProblemID" -> for each work order,
-- whether the maintenance company has invoiced it (an invoice, or a time/material entry marked invoiced).
CREATE OR REPLACE FUNCTION udfGetMaintCompanyInvoicedValue() RETURNS TABLE (ProblemID integer, Invoiced boolean)
LANGUAGE sql STABLE AS $$
  SELECT p.ProblemID, EXISTS (SELECT 1 FROM MaintenanceCompanyInvoices i WHERE i.ProblemID = p.ProblemID AND NOT coalesce(i.IsDeleted, false))
    OR EXISTS (SELECT 1 FROM TimeMaterialEntries t WHERE t.ProblemID = p.ProblemID AND coalesce(t.Invoiced, false) AND NOT coalesce(t.IsDeleted, false))
  FROM MaintenanceProblems p
$$;

-- The work orders as the maintenance viewer lists them (RefType 3: a home, 4: a common area): the place, the home's owner, the
-- knowledge-base category and item, inspector, vendor and assignee, the latest action (its ID, date and the letter template
-- waiting to print when not printed), the fields the work order is built from (MaintenanceProblem(dr), bulk print), the next action date (the latest action's deadline, else the work order's; the
-- program's empty date, before 1901, is none), notes,
-- whether it is invoiced, and the status text (Past Due: open and the deadline gone by); LotNumberSort and UnitNumberSort sort the
-- lot and unit columns.
DROP VIEW IF EXISTS ProblemViewerRow CASCADE;
CREATE VIEW ProblemViewerRow AS
  SELECT y.*, CASE WHEN y.Status = 0 AND y.NextActionDate < now()::date THEN 'Past Due' WHEN y.Status = 0 THEN 'Open' WHEN y.Status = 1 THEN 'Closed'
                   WHEN y.Status = 2 THEN 'Monitored' WHEN y.Status = 3 THEN 'Service Request' ELSE 'Completed' END::varchar AS StatusText,
    to_char(y.NextActionDate, 'MM/DD/YYYY') AS NextActionDateString, to_char(y.DeadlineDate, 'MM/DD/YYYY') AS DeadlineDateString,
    lpad(coalesce(y.LotNumber::text, ''), 10, '0') AS LotNumberSort, lpad(coalesce(y.UnitNumber, ''), 20, '0') AS UnitNumberSort
  FROM (
    SELECT false AS colPrint, p.ProblemID, p.WorkOrderNumber::varchar AS WorkOrderNumber, p.ClientID, c.ClientName::varchar AS ClientName, p.GroupID,
      g.GroupName::varchar AS GroupName, p.RefType, p.RefID, CASE WHEN p.RefType = 3 THEN p.RefID END AS UnitID,
      CASE WHEN p.RefType = 4 THEN ca.Name END::varchar AS CommonArea, u.Address1::varchar AS Address, u.Address1::varchar AS UnitAddress, u.LotNumber,
      u.UnitNumber::varchar AS UnitNumber, u.DriveOrder,
      (SELECT ct.DisplayName::varchar FROM UnitAccounts ua JOIN LinkContactToUnitAccount l ON l.UnitAccountID = ua.UnitAccountID JOIN Contacts ct ON ct.ContactID = l.ContactID
       WHERE p.RefType = 3 AND ua.UnitID = p.RefID AND NOT ua.IsDeleted ORDER BY ua.IsCurrent DESC, l.IsPrimary DESC LIMIT 1) AS DisplayName,
      p.KBCatID, k.CategoryName::varchar AS CategoryName, p.KBItemID, i.ItemName::varchar AS ItemName, k.CategoryName::varchar AS MaintenanceType,
      p.InspectorID, trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, ''))::varchar AS Inspector, p.VendorID,
      coalesce(v.CompanyName, v.VendorName)::varchar AS Vendor, p.AssignedTo, a.Name::varchar AS AssignedToName,
      p.RequestedBy, p.Description, p.ProblemDate, p.ProblemDate AS ViolationDate,
      CASE WHEN p.DeadlineDate > '1901-01-01' THEN p.DeadlineDate END AS DeadlineDate,
      p.Status, p.Print, la.ActionDate AS LastVActionDate, CASE WHEN la.Printed THEN NULL ELSE coalesce(nullif(p.PrintTemplateName, ''), la.TemplateName) END::varchar AS TemplateName,
      coalesce(CASE WHEN la.DeadlineDate > '1901-01-01' THEN la.DeadlineDate END, CASE WHEN p.DeadlineDate > '1901-01-01' THEN p.DeadlineDate END,
               p.ProblemDate) AS NextActionDate,
      (SELECT n.Note::text FROM Notes n WHERE n.RefType = 6 AND n.RefID = p.ProblemID AND NOT n.IsDeleted ORDER BY n.NoteDate DESC, n.NoteID DESC LIMIT 1) AS MostRecentNote,
      (SELECT string_agg(n.Note::text, E'\n' ORDER BY n.NoteDate, n.NoteID) FROM Notes n WHERE n.RefType = 6 AND n.RefID = p.ProblemID AND NOT n.IsDeleted) AS AllNotes,
      iv.Invoiced, c.InActive AS ClientInactive, c.DivisionID, p.IsDeleted,
      (SELECT max(x.ActionDate) FROM ProblemActions x WHERE x.ProblemID = p.ProblemID AND NOT x.IsDeleted AND x.ActionType = 1) AS ClosedDate,
      la.PActionID AS ProblemActionID, CASE WHEN la.Printed THEN NULL ELSE coalesce(nullif(p.PrintTemplateID, 0), la.TemplateID) END AS TemplateID,
      p.PrintTemplateID, p.Source, p.LocX, p.LocY, p.Latitude, p.Longitude
    FROM MaintenanceProblems p
      LEFT JOIN Clients c ON c.ClientID = p.ClientID LEFT JOIN Groups g ON g.GroupID = p.GroupID
      LEFT JOIN Units u ON p.RefType = 3 AND u.UnitID = p.RefID LEFT JOIN CommonAreas ca ON p.RefType = 4 AND ca.CommonAreaID = p.RefID
      LEFT JOIN KBCategories k ON k.KBCatID = p.KBCatID LEFT JOIN KBItems i ON i.KBItemID = p.KBItemID
      LEFT JOIN Employees e ON e.EmployeeID = p.InspectorID LEFT JOIN VendorContacts a ON a.VContactID = p.AssignedTo LEFT JOIN Vendors v ON v.VendorID = p.VendorID
      LEFT JOIN udfGetMaintCompanyInvoicedValue() iv ON iv.ProblemID = p.ProblemID
      LEFT JOIN LATERAL (SELECT x.* FROM ProblemActions x WHERE x.ProblemID = p.ProblemID AND NOT x.IsDeleted ORDER BY x.ActionDate DESC, x.PActionID DESC LIMIT 1) la ON true
  ) y;

-- frmDXMaintenanceViewer: "EXEC LoadProblems <level: 3 home, 4 common area, 0 any>, <its ID>, <GroupID>, <ClientID>, <DivisionID>, <all>,
-- <awaiting printing>, <open>, <past due>, <monitored>, <service requests>, <closed> (1/0), <all dates>, <from>, <to>, <InspectorID>,
-- <KBCatID>, <KBItemID>, <VendorID>, <invoiced: 0 any, 1 yes, 2 no>, <AssignedTo>, <dates are the closing date>, <UserID>,
-- <show inactive associations>" -> the work orders of the scope (0: any) in the chosen statuses and dates; the inspector
-- filters only when it is not the viewing user (the viewer sends the user, or -1, for "any inspector"); -1 is any inspector, category,
-- item, vendor, invoicing or assignee.
CREATE OR REPLACE FUNCTION LoadProblems(p_Level integer, p_RefID integer, p_GroupID integer, p_ClientID integer, p_DivisionID integer, p_All integer,
  p_AwaitingPrinting integer, p_Open integer, p_PastDue integer, p_Monitored integer, p_ServiceRequests integer, p_Closed integer, p_AllDates integer,
  p_DateStart timestamp, p_DateEnd timestamp, p_InspectorID integer, p_KBCatID integer, p_KBItemID integer, p_VendorID integer, p_Invoiced integer,
  p_AssignedTo integer, p_ByClosedDate integer, p_UserID integer, p_ShowInactiveClients integer)
RETURNS SETOF ProblemViewerRow
LANGUAGE sql STABLE AS $$
  SELECT r.* FROM ProblemViewerRow r
  WHERE NOT r.IsDeleted
    AND (coalesce($1, 0) = 0 OR (r.RefType = $1 AND (coalesce($2, 0) = 0 OR r.RefID = $2)))
    AND (coalesce($3, 0) = 0 OR r.GroupID = $3) AND (coalesce($4, 0) = 0 OR r.ClientID = $4) AND (coalesce($5, 0) = 0 OR r.DivisionID = $5)
    AND (coalesce($24, 0) <> 0 OR NOT coalesce(r.ClientInactive, false))
    AND (coalesce($6, 0) <> 0
         OR (coalesce($7, 0) <> 0 AND r.TemplateName IS NOT NULL AND r.Print)
         OR (coalesce($8, 0) <> 0 AND r.StatusText = 'Open') OR (coalesce($9, 0) <> 0 AND r.StatusText = 'Past Due')
         OR (coalesce($10, 0) <> 0 AND r.Status = 2) OR (coalesce($11, 0) <> 0 AND r.Status = 3) OR (coalesce($12, 0) <> 0 AND r.Status = 1))
    AND (coalesce($13, 1) <> 0 OR CASE WHEN coalesce($22, 0) <> 0 THEN r.ClosedDate ELSE r.ProblemDate END
                                  BETWEEN coalesce($14, '-infinity') AND coalesce($15, 'infinity'))
    AND (coalesce($16, 0) <= 0 OR $16 = $23 OR r.InspectorID = $16)
    AND (coalesce($17, 0) <= 0 OR r.KBCatID = $17) AND (coalesce($18, 0) <= 0 OR r.KBItemID = $18) AND (coalesce($19, 0) <= 0 OR r.VendorID = $19)
    AND (coalesce($20, 0) NOT IN (1, 2) OR ($20 = 1 AND coalesce(r.Invoiced, false)) OR ($20 = 2 AND NOT coalesce(r.Invoiced, false)))
    AND (coalesce($21, 0) <= 0 OR r.AssignedTo = $21)
  ORDER BY r.ProblemDate DESC
$$;

-- frmProblem: "EXEC [LoadCommonArea] <CommonAreaID>" -> the common area.
CREATE OR REPLACE FUNCTION LoadCommonArea(p_CommonAreaID integer) RETURNS SETOF CommonAreas
LANGUAGE sql STABLE AS $$ SELECT * FROM CommonAreas c WHERE c.CommonAreaID = $1 $$;

-- frmProblem (a rental group's home): "EXEC [GetUnitAccountForRentalGroup] <GroupID>" -> the group's account (the current one first).
CREATE OR REPLACE FUNCTION GetUnitAccountForRentalGroup(p_GroupID integer) RETURNS SETOF UnitAccountDetail
LANGUAGE sql STABLE AS $$
  SELECT d.* FROM UnitAccountDetail d JOIN Units u ON u.UnitID = d.UnitID
  WHERE u.GroupID = $1 AND NOT d.IsDeleted ORDER BY d.IsCurrent DESC, d.UnitAccountID
$$;

-- frmProblem: "EXEC LoadTimeMaterialsEntries <ProblemID>" -> the work order's time and material entries with their category.
CREATE OR REPLACE FUNCTION LoadTimeMaterialsEntries(p_ProblemID integer)
RETURNS TABLE (TMID integer, ProblemID integer, Type integer, RefID integer, PartNumber varchar, Name varchar, Description text, Quantity numeric,
  UnitCost numeric, SalesTax boolean, TotalCost numeric, Date timestamp, Location varchar, CategoryID integer, Category varchar, Invoiced boolean)
LANGUAGE sql STABLE AS $$
  SELECT t.TMID, t.ProblemID, t.Type, t.RefID, t.PartNumber::varchar, t.Name::varchar, t.Description::text, t.Quantity::numeric, t.UnitCost::numeric,
    coalesce(t.SalesTax, false), t.TotalCost::numeric, t.Date::timestamp, t.Location::varchar, t.CategoryID, c.Category::varchar, coalesce(t.Invoiced, false)
  FROM TimeMaterialEntries t LEFT JOIN MaintenanceCategories c ON c.CategoryID = t.CategoryID
  WHERE t.ProblemID = $1 AND NOT coalesce(t.IsDeleted, false) ORDER BY t.Date, t.TMID
$$;

CREATE OR REPLACE FUNCTION LoadVendorContactsForAllMaintenanceCompanies() RETURNS SETOF VendorContacts
LANGUAGE sql STABLE AS $$
  SELECT c.* FROM VendorContacts c JOIN Vendors v ON v.VendorID = c.VendorID AND coalesce(v.MaintenanceCompany, false) AND NOT v.IsDeleted
  WHERE coalesce(c.MaintenanceCompany, false) AND NOT coalesce(c.IsDeleted, false) ORDER BY c.Name
$$;

-- ===== Templates (frmTemplatesCE, frmSelectTemplate, frmSendLetter2, frmProblem) =====

-- "EXEC LoadTemplatesForClient <usage (TemplateTypes; -1 all)>, <ClientID>" -> the templates of the usage (a bit of their Usage) the
-- association may use (its own and those for all), each with the association's default template of the usage (DefaultTemplate: its
-- own before the one for all).
CREATE OR REPLACE FUNCTION LoadTemplatesForClient(p_Usage integer, p_ClientID integer)
RETURNS TABLE (TemplateID integer, Name varchar, Type integer, Filename varchar, Version timestamp, UseAsStage boolean, DefaultFollowUpDays integer,
  DefaultAssessFine boolean, DefaultFineAmount numeric, AssignType integer, DateCreated timestamp, CreatedBy integer, LastModified timestamp,
  ModifiedBy integer, FileExists boolean, InMailMatrix boolean, Usage integer, IsRTF boolean, ClientID integer, DefaultTemplate integer)
LANGUAGE sql STABLE AS $$
  SELECT t.TemplateID, t.Name::varchar, t.Type, t.FileName::varchar, t.Version::timestamp, t.UseAsStage, t.DefaultFollowUpDays, t.DefaultAssessFine,
    t.DefaultFineAmount::numeric, t.AssignType, t.DateCreated, t.CreatedBy, t.LastModified, t.ModifiedBy, t.FileExists, t.InMailMatrix,
    coalesce(t.Usage, t.UsageType), t.IsRTF, t.ClientID,
    (SELECT d.TemplateID FROM DefaultTemplates d JOIN Templates x ON x.TemplateID = d.TemplateID AND NOT x.IsDeleted
     WHERE d.ClientID IN (0, coalesce($2, 0)) AND NOT d.IsDeleted AND coalesce(x.Usage, x.UsageType) = coalesce(t.Usage, t.UsageType)
     ORDER BY (d.ClientID = coalesce($2, 0)) DESC, d.DefaultTemplateID DESC LIMIT 1)
  FROM TemplateRow t
  WHERE NOT t.IsDeleted AND (coalesce($1, -1) = -1 OR CASE WHEN t.Usage IS NULL THEN t.UsageType = $1 ELSE t.Usage & (1 << $1) <> 0 END)
    AND coalesce(t.ClientID, 0) IN (0, coalesce($2, 0))
  ORDER BY t.Name
$$;

-- ===== E-mail recipients (frmSelectEmailRecipientType, the report viewer's e-mail) =====

-- frmSelectEmailRecipientType: "[LoadClientContactGroupIDs] @DivisionID, @ClientID, @GroupName" -> the contact groups of that name
-- (of the association, or of the division's associations when ClientID is 0).
CREATE OR REPLACE FUNCTION LoadClientContactGroupIDs(p_DivisionID integer, p_ClientID integer, p_GroupName varchar) RETURNS TABLE (GroupID integer)
LANGUAGE sql STABLE AS $$ SELECT g.GroupID FROM LoadClientContactGroups($2, $1) g WHERE g.GroupName = $3 $$;

-- The report viewer: "EXEC LoadEmailContacts <GroupID>, <owners>, <all owners>, <occupants>" -> the contacts of the group's homes'
-- current accounts: the primary owner (all owners) and the occupants.
CREATE OR REPLACE FUNCTION LoadEmailContacts(p_GroupID integer, p_Owners boolean, p_AllOwners boolean, p_Occupants boolean)
RETURNS SETOF UnitAccountContactDetail
LANGUAGE sql STABLE AS $$
  SELECT c.* FROM UnitAccountContactDetail c JOIN UnitAccounts ua ON ua.UnitAccountID = c.LinkUnitAccountID AND ua.IsCurrent AND NOT ua.IsDeleted
    JOIN Units u ON u.UnitID = ua.UnitID
  WHERE u.GroupID = $1 AND NOT c.IsDeleted
    AND ((coalesce($2, false) AND (c.IsPrimary OR (coalesce($3, false) AND c.IsOwner))) OR (coalesce($4, false) AND c.IsOccupant))
  ORDER BY u.UnitID, c.ContactID
$$;

-- The report viewer: "EXEC LoadEmailClientContacts <GroupID>, <all>, <contact type (RefType)>, <contact group name or NULL>" -> the
-- contacts of the group's association: all, or those of the type, or those in the named contact group.
CREATE OR REPLACE FUNCTION LoadEmailClientContacts(p_GroupID integer, p_All boolean, p_RefType integer, p_GroupName varchar)
RETURNS SETOF ClientContacts
LANGUAGE sql STABLE AS $$
  SELECT cc.* FROM ClientContacts cc
  WHERE cc.ClientID = (SELECT g.ClientID FROM Groups g WHERE g.GroupID = $1) AND NOT coalesce(cc.IsDeleted, false)
    AND (coalesce($2, false)
         OR (coalesce($4, '') <> '' AND cc.ClientContactID IN (SELECT l.ContactID FROM LinkContactToContactGroup l JOIN ContactGroups cg ON cg.GroupID = l.ContactGroupID
                                                             WHERE cg.GroupName = $4 AND cg.ClientID = cc.ClientID AND NOT cg.IsDeleted AND NOT l.IsDeleted))
         OR (coalesce($4, '') = '' AND cc.RefType = $3))
  ORDER BY cc.Name
$$;

-- ucDXEmail: "[GetContactFieldCodeHelperInfoByContactID] @ContactID" -> the merge fields of an e-mail to the homeowner: the
-- association's name, its manager and the contact's name.
CREATE OR REPLACE FUNCTION GetContactFieldCodeHelperInfoByContactID(p_ContactID integer) RETURNS TABLE (ClientName text, Manager text, Name text)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(c.ClientName, '')::text, coalesce(trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, '')), '')::text,
    coalesce(ct.DisplayName, trim(coalesce(ct.FirstName, '') || ' ' || coalesce(ct.LastName, '')))::text
  FROM Contacts ct
    LEFT JOIN Clients c ON c.ClientID = coalesce(nullif(ct.ClientID, 0), (SELECT ua.ClientID FROM LinkContactToUnitAccount l JOIN UnitAccounts ua ON ua.UnitAccountID = l.UnitAccountID
                                                                      WHERE l.ContactID = ct.ContactID ORDER BY ua.IsCurrent DESC LIMIT 1))
    LEFT JOIN Employees e ON e.EmployeeID = c.ManagerID
  WHERE ct.ContactID = $1
$$;

CREATE OR REPLACE FUNCTION LoadEmailReportDataByID(p_ReportID integer) RETURNS TABLE (ReportID integer, HTML text, JsonSuccessful text, JsonFailure text)
LANGUAGE sql STABLE AS $$ SELECT r.ReportID, r.HTML, r.JsonSuccessful, r.JsonFailure FROM EmailReports r WHERE r.ReportID = $1 $$;

-- ===== A violation action's fine (frmViolation; the action's RefType 1 names the fine, RefID its FineID) =====

-- "[CheckFineForViolationActionID] @ViolationActionID" -> how many fines the action assessed (scalar).
CREATE OR REPLACE FUNCTION CheckFineForViolationActionID(p_ViolationActionID integer) RETURNS TABLE (FineCount integer)
LANGUAGE sql STABLE AS $$
  SELECT count(*)::integer FROM ViolationActions a JOIN Fines f ON f.FineID = a.RefID AND NOT f.IsDeleted
  WHERE a.VActionID = $1 AND a.RefType = 1
$$;

-- "EXEC GetARTransactionFromViolationActionIDWithFine <VActionID>" -> the AR transaction that charged the action's fine.
CREATE OR REPLACE FUNCTION GetARTransactionFromViolationActionIDWithFine(p_VActionID integer) RETURNS SETOF ARTransactionDetail
LANGUAGE sql STABLE AS $$
  SELECT t.* FROM ViolationActions a JOIN Fines f ON f.FineID = a.RefID AND NOT f.IsDeleted JOIN ARTransactionDetail t ON t.ARTransactionID = f.ARTransID
  WHERE a.VActionID = $1 AND a.RefType = 1
$$;

-- "EXEC DeleteFineFromViolationActionID <VActionID>, <UserID>" drops the action's fine (its transaction has been reversed).
CREATE OR REPLACE FUNCTION DeleteFineFromViolationActionID(p_VActionID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Fines SET IsDeleted = true WHERE FineID IN (SELECT a.RefID FROM ViolationActions a WHERE a.VActionID = $1 AND a.RefType = 1)
$$;

-- frmInspections: "EXEC LoadInspections <GroupID>" -> the group's inspections with the inspector's name (a proxy is not kept).
CREATE OR REPLACE FUNCTION LoadInspections(p_GroupID integer)
RETURNS TABLE (InspectionID integer, InspectionDate timestamp, GroupID integer, InspectedBy integer, Inspector text, Notes text, Proxy varchar)
LANGUAGE sql STABLE AS $$
  SELECT i.InspectionID, i.InspectionDate, i.GroupID, i.InspectedBy, trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, '')), i.Notes, NULL::varchar
  FROM Inspections i LEFT JOIN Employees e ON e.EmployeeID = i.InspectedBy
  WHERE i.GroupID = $1 AND NOT i.IsDeleted ORDER BY i.InspectionDate DESC, i.InspectionID DESC
$$;

-- frmTimeEntries: "[TT_GetTimeEntries]" -> the time entries not deleted, newest first, under the grid's column names, kept in
-- their case (the form matches them case-sensitively; the time as hh:mm:ss of its seconds).
CREATE OR REPLACE FUNCTION TT_GetTimeEntries()
RETURNS TABLE ("TimeID" integer, "ClientID" integer, "Client" varchar, "TimeSpan" integer, "Entry Date" timestamp, "Time (hh:mm:ss)" text,
  "Description" text, "IsBillable" boolean, "Rate" integer, "Status" varchar, "TimeTypeID" integer, "Employee" text, "EmployeeID" integer)
LANGUAGE sql STABLE AS $$
  SELECT t.TimeID, t.ClientID, c.ClientName::varchar, t.TimeSpan, t.EntryDate,
    to_char(make_interval(secs => coalesce(t.TimeSpan, 0)), 'HH24:MI:SS'), t.Description, coalesce(t.IsBillable, false), t.Rate, t.Status::varchar,
    t.TimeTypeID, trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, '')), t.WorkUserID
  FROM TimeEntries t LEFT JOIN Clients c ON c.ClientID = t.ClientID LEFT JOIN Employees e ON e.EmployeeID = t.WorkUserID
  WHERE NOT coalesce(t.IsDeleted, false) ORDER BY t.EntryDate DESC, t.TimeID DESC
$$;

-- ===== A work order's invoice lines (frmProblem) =====

-- "EXEC GetVendorCodeDetails '<code>', <VendorID>, <ClientID>" -> the expense account and cost center the association books the
-- vendor's line item code to; "[SaveVendorCodeDetails] @VendorID, @ClientID, @Code, @Description, @ExpenseGLAccountID, @CostCenterID,
-- @UserID" keeps them.
CREATE OR REPLACE FUNCTION GetVendorCodeDetails(p_Code varchar, p_VendorID integer, p_ClientID integer)
RETURNS TABLE (VendorCodeID integer, Description varchar, CostCenterID integer, ExpenseGLAccountID integer)
LANGUAGE sql STABLE AS $$
  SELECT d.VendorCodeID, d.Description, d.CostCenterID, d.ExpenseGLAccountID FROM VendorCodeDetails d
  WHERE d.Code = $1 AND d.VendorID = $2 AND d.ClientID = $3 ORDER BY d.VendorCodeID DESC LIMIT 1
$$;
CREATE OR REPLACE FUNCTION SaveVendorCodeDetails(p_VendorID integer, p_ClientID integer, p_Code varchar, p_Description varchar,
  p_ExpenseGLAccountID integer, p_CostCenterID integer, p_UserID integer) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE VendorCodeDetails SET Description = p_Description, ExpenseGLAccountID = p_ExpenseGLAccountID, CostCenterID = p_CostCenterID,
    ModifiedBy = p_UserID WHERE VendorID = p_VendorID AND ClientID = p_ClientID AND Code = p_Code;
  IF NOT FOUND THEN
    INSERT INTO VendorCodeDetails (VendorID, ClientID, Code, Description, ExpenseGLAccountID, CostCenterID, ModifiedBy)
    VALUES (p_VendorID, p_ClientID, p_Code, p_Description, p_ExpenseGLAccountID, p_CostCenterID, p_UserID);
  END IF;
END $$;

-- "LoadInvoiceExpenseGLAccounts" @ClientID -> the association's expense accounts to pick from (AccountID, AccountDisplayName).
CREATE OR REPLACE FUNCTION LoadInvoiceExpenseGLAccounts(p_ClientID integer) RETURNS TABLE (AccountID integer, AccountDisplayName text, BankID integer)
LANGUAGE sql STABLE AS $$ SELECT a.AccountID, a.DisplayName, a.BankID FROM ap_glaccounts($1, 1) a $$;

-- ===== A knowledge-base item's and an association's own notification settings (frmKBOverride, frmViewNP) =====

-- frmKBOverride: "EXEC LoadKBItemOverride <ClientID>, <KBItemID>" -> the association's own settings of the item.
CREATE OR REPLACE FUNCTION LoadKBItemOverride(p_ClientID integer, p_KBItemID integer) RETURNS SETOF KBItemOverrides
LANGUAGE sql STABLE AS $$
  SELECT * FROM KBItemOverrides o WHERE o.ClientID = $1 AND o.KBItemID = $2 AND NOT o.IsDeleted ORDER BY o.ID DESC
$$;

-- frmKBOverride: "EXEC LoadKBItemProcessOverrides <ClientID>, <KBItemID>" -> the item's own steps in the association's process, with
-- the letter template's Name.
CREATE OR REPLACE FUNCTION LoadKBItemProcessOverrides(p_ClientID integer, p_KBItemID integer)
RETURNS TABLE (ID integer, ClientID integer, KBItemID integer, StageID integer, ActionType integer, Action varchar, InsertWhere integer, TemplateID integer,
  FollowUpDays integer, FineAmount varchar, AssessFine boolean, Name varchar)
LANGUAGE sql STABLE AS $$
  SELECT o.ID, o.ClientID, o.KBItemID, o.StageID, o.ActionType, o.Action::varchar, o.InsertWhere, o.TemplateID, o.FollowUpDays, o.FineAmount::varchar,
    coalesce(o.AssessFine, false), t.Name::varchar
  FROM KBItemProcessOverrides o LEFT JOIN Templates t ON t.TemplateID = o.TemplateID
  WHERE o.ClientID = $1 AND o.KBItemID = $2 AND NOT o.IsDeleted ORDER BY o.ID
$$;

-- frmKBOverride: "EXEC LoadClientStagesWithOverrides <ClientID>, <ProcessID>" -> the process's stages with the association's own
-- follow-up days, fine and assess-fine choice where it has them.
CREATE OR REPLACE FUNCTION LoadClientStagesWithOverrides(p_ClientID integer, p_ProcessID integer)
RETURNS TABLE (StageID integer, ProcessID integer, ProcessName varchar, ProcessType integer, IsDefaultProcess boolean, SendLetter boolean, TemplateID integer,
  TemplateName varchar, AssessFine boolean, FineAmount varchar, FollowUpDays integer, SendOnClose boolean, DisplayOrder integer, AllowUserOverride boolean,
  AutoAssessFine boolean, AutoAssessNum integer, AutoAssessFreq integer)
LANGUAGE sql STABLE AS $$
  SELECT s.StageID, s.ProcessID, p.ProcessName::varchar, p.ProcessType, coalesce(p.IsDefaultProcess, false), s.SendLetter, s.TemplateID, t.Name::varchar,
    coalesce(o.AssessFine, s.AssessFine), coalesce(o.FineAmount, s.FineAmount)::varchar, coalesce(o.FollowUpDays, s.FollowUpDays), s.SendOnClose,
    s.DisplayOrder, s.AllowUserOverride, s.AutoAssessFine, s.AutoAssessNum, s.AutoAssessFreq
  FROM NotificationStages s JOIN NotificationProcesses p ON p.ProcessID = s.ProcessID LEFT JOIN Templates t ON t.TemplateID = s.TemplateID
    LEFT JOIN ClientStageOverrides o ON o.StageID = s.StageID AND o.ClientID = $1
  WHERE s.ProcessID = $2 AND NOT s.IsDeleted ORDER BY s.DisplayOrder, s.StageID
$$;

-- frmViewNP: "EXEC SaveClientStageOverrides <ClientID>, <StageID>, <follow-up days>, '<fine amount>', <assess fine 1/0>" keeps the
-- association's own settings of the stage.
CREATE OR REPLACE FUNCTION SaveClientStageOverrides(p_ClientID integer, p_StageID integer, p_FollowUpDays integer, p_FineAmount varchar,
  p_AssessFine integer) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM ClientStageOverrides WHERE ClientID = $1 AND StageID = $2;
  INSERT INTO ClientStageOverrides (ClientID, StageID, FollowUpDays, FineAmount, AssessFine) VALUES ($1, $2, coalesce($3, 0), $4, coalesce($5, 0) <> 0);
$$;

-- NPSettings (mass advance of violations): "[GetNPSettingsForViolationMassAdvance] @ClientID, @GroupID, @KBItemID" -> the association's
-- and group's names, whether the item's process (its override, else the association's compliance process) assesses fines, and
-- the association's compliance cost center, posting code and transaction account with the group's cost center.
CREATE OR REPLACE FUNCTION GetNPSettingsForViolationMassAdvance(p_ClientID integer, p_GroupID integer, p_KBItemID integer)
RETURNS TABLE (XXClientName varchar, XXGroupName varchar, XXHasFines boolean, XXRequiresCostCenters boolean, XXClientComplianceCostCenterID integer,
  XXClientCompliancePostingCodeID integer, XXClientTransactionAccountID integer, XXGroupComplianceCostCenterID integer)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientName::varchar, (SELECT g.GroupName::varchar FROM Groups g WHERE g.GroupID = $2),
    EXISTS (SELECT 1 FROM LoadStagesForViolationItem($1, $3) s WHERE s.AssessFine),
    coalesce(c.CostCenters, false), c.ComplianceCostCenterID, c.CompliancePostingCodeID, c.ComplianceTransactionAccountID,
    (SELECT g.CostCenterID FROM Groups g WHERE g.GroupID = $2)
  FROM Clients c WHERE c.ClientID = $1
$$;

-- ===== Overrides ArchitecturalProcess.LoadOverrides reads =====

-- ArchitecturalFeeOverride.Save: "[SaveArchitecturalStageFeeOverride]" (@NewID out) adds (OverrideID 0) or changes an association's
-- amount for a stage fee, or leaves it out (Include false).
CREATE OR REPLACE FUNCTION SaveArchitecturalStageFeeOverride(p_OverrideID integer, p_ClientID integer, p_FeeID integer, p_Amount numeric,
  p_Include boolean, p_IsDeleted boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_OverrideID, 0) > 0 THEN
    UPDATE ArchitecturalStageFeeOverrides SET ClientID = p_ClientID, FeeID = p_FeeID, Amount = p_Amount, Included = coalesce(p_Include, true),
      IsDeleted = coalesce(p_IsDeleted, false), ModifiedBy = p_UserID WHERE OverrideID = p_OverrideID;
    NewID := p_OverrideID;
  ELSE
    INSERT INTO ArchitecturalStageFeeOverrides (ClientID, FeeID, Amount, Included, IsDeleted, ModifiedBy)
    VALUES (p_ClientID, p_FeeID, p_Amount, coalesce(p_Include, true), coalesce(p_IsDeleted, false), p_UserID) RETURNING OverrideID INTO NewID;
  END IF;
END $$;

-- ArchitecturalProcessing: "EXEC GetArchitecturalLetterRecipients <UnitAccountID>" -> the account's owners who get its letters, each
-- with how (DeliveryMethod 1 mail, 2 e-mail, 3 both: the contact's mailing matrix setting for the architectural correspondence, mail
-- where none is set), the address an e-mail goes to and the name and mailing address a letter is printed for.
CREATE OR REPLACE FUNCTION GetArchitecturalLetterRecipients(p_UnitAccountID integer)
RETURNS TABLE (ContactID integer, DisplayName varchar, DeliveryMethod integer, RecipientEmail varchar, Recipient varchar, InCareOf varchar,
  MailingUnitNumber varchar, MailingAddress1 varchar, MailingAddress2 varchar, MailingCity varchar, MailingState varchar, MailingZip varchar,
  MailingCountry varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ContactID, c.DisplayName::varchar,
    coalesce((SELECT CASE WHEN s.Mail AND s.Email THEN 3 WHEN s.Email THEN 2 WHEN s.Mail THEN 1 ELSE 0 END
              FROM MailingMatrixItems i JOIN MailingMatrixSettings s ON s.MailingMatrixID = i.MailingMatrixID AND s.UserType = 0 AND s.RefID = c.ContactID
              WHERE NOT i.IsDeleted AND i.UserType = 0 AND i.Correspondence ILIKE 'architectural%' ORDER BY i.MailingMatrixID LIMIT 1), 1),
    coalesce(nullif(trim(c.Email1), ''), nullif(trim(c.Email), ''))::varchar, r.Recipient, r.InCareOf, r.MailingUnitNumber, r.MailingAddress1,
    r.MailingAddress2, r.MailingCity, r.MailingState, r.MailingZip, r.MailingCountry
  FROM UnitAccountContactDetail c
  LEFT JOIN LATERAL (SELECT * FROM rprt_letter_recipients($1) x WHERE x.ContactID = c.ContactID LIMIT 1) r ON true
  WHERE c.LinkUnitAccountID = $1 AND NOT c.IsDeleted AND (c.IsOwner OR c.IsPrimary)
  ORDER BY c.IsPrimary DESC, c.ContactID
$$;

-- frmRecurringWorkOrders (Memorized Maintenance Items): "EXEC LoadAllRecurringWOs '<T-SQL filter on alias p>'" -> the recurring
-- work orders that pass the caller's filter (its clients, categories, last use, schedule), each with the association, the
-- place, the knowledge-base category and item, the vendor and its recurring category.
CREATE OR REPLACE FUNCTION LoadAllRecurringWOs(p_Filter text) RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
BEGIN
  RETURN NEXT tsql_open('loadallrecurringwos', 'SELECT p.*, c.ClientName, coalesce(u.Address1, ca.Name, g.GroupName) AS Location,
      k.CategoryName AS KBCatName, i.ItemName AS KBItemName, coalesce(v.CompanyName, v.VendorName) AS Vendor, rc.Category,
      trim(coalesce(e.FirstName, '''') || '' '' || coalesce(e.LastName, '''')) AS Inspector
    FROM MaintenanceProblems p LEFT JOIN Clients c ON c.ClientID = p.ClientID LEFT JOIN Groups g ON g.GroupID = p.GroupID
      LEFT JOIN Units u ON p.RefType = 3 AND u.UnitID = p.RefID LEFT JOIN CommonAreas ca ON p.RefType = 4 AND ca.CommonAreaID = p.RefID
      LEFT JOIN KBCategories k ON k.KBCatID = p.KBCatID LEFT JOIN KBItems i ON i.KBItemID = p.KBItemID LEFT JOIN Vendors v ON v.VendorID = p.VendorID
      LEFT JOIN RecurringWOCategories rc ON rc.CategoryID = p.RecInvCategoryID LEFT JOIN Employees e ON e.EmployeeID = p.InspectorID
    WHERE coalesce(p.Recurring, false) AND NOT p.IsDeleted' || tsql_text(p_Filter) || ' ORDER BY c.ClientName, p.ProblemDate DESC, p.ProblemID');
END $$;

-- frmWorkLogOptions (Work Log): "LoadMaintCoWorkLogReport" (@ClientIDs: T-SQL filter on clients c and employees vc, @GroupBy:
-- the grouping expression, @Columns: the T-SQL column list) -> the maintenance company's work orders (p) with their
-- association, group, category, item, assigned employee (vc) and vendor, in the caller's columns, by its grouping.
CREATE OR REPLACE FUNCTION LoadMaintCoWorkLogReport(p_ClientIDs text, p_GroupBy text, p_Columns text) RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
BEGIN
  RETURN NEXT tsql_open('loadmaintcoworklogreport', 'SELECT ' || tsql_text(coalesce(nullif(p_Columns, ''), 'p.WorkOrderNumber'), true) || '
    FROM MaintenanceProblems p JOIN Clients c ON c.ClientID = p.ClientID LEFT JOIN Groups g ON g.GroupID = p.GroupID
      LEFT JOIN KBCategories kbc ON kbc.KBCatID = p.KBCatID LEFT JOIN KBItems kbi ON kbi.KBItemID = p.KBItemID
      LEFT JOIN VendorContacts vc ON vc.VContactID = p.AssignedTo
      LEFT JOIN Vendors v ON v.VendorID = p.VendorID
    WHERE NOT p.IsDeleted' || tsql_text(p_ClientIDs) || ' ORDER BY ' || CASE WHEN p_GroupBy <> '' THEN tsql_text(p_GroupBy) || ', ' ELSE '' END || 'p.ProblemDate, p.ProblemID');
END $$;

-- frmWorkLogOptions (Notes column): dbo.GetProblemNotes(<ProblemID>) -> the work order's notes, oldest first, one a line.
CREATE OR REPLACE FUNCTION GetProblemNotes(p_ProblemID integer) RETURNS text LANGUAGE sql STABLE AS $$
  SELECT string_agg(to_char(n.NoteDate, 'MM/DD/YYYY') || ': ' || n.Note, E'\n' ORDER BY n.NoteDate, n.NoteID)
  FROM Notes n WHERE n.RefType = 6 AND n.RefID = $1 AND NOT n.IsDeleted
$$;

-- Dashboard charts (ucCharts): whether an item of an association (and group, home) lies in the dashboard's level (@RefType 3 a
-- home, 2 a group, 1 an association, 0 a division, -1 the whole company) and its association is shown (active, or inactive
-- ones shown).
CREATE OR REPLACE FUNCTION summarized_inscope(p_ClientID integer, p_GroupID integer, p_UnitID integer, p_RefID integer, p_RefType integer,
  p_ShowInactiveClients boolean) RETURNS boolean LANGUAGE sql STABLE AS $$
  SELECT EXISTS (SELECT 1 FROM Clients c WHERE c.ClientID = $1 AND NOT c.IsDeleted AND (coalesce($6, false) OR NOT c.InActive)
    AND CASE $5 WHEN 3 THEN $3 = $4 WHEN 2 THEN $2 = $4 WHEN 1 THEN $1 = $4 WHEN 0 THEN c.DivisionID = $4 ELSE true END)
$$;

-- ucCharts: "[LoadSummarizedViolations]" @RefID, @RefType, @UserID, @ShowInactiveClients -> the level's violations that are not
-- closed, counted by the viewer's status (StatusText: Open, Past Due, Monitored, Request), with the slice's colour (ARGB).
CREATE OR REPLACE FUNCTION LoadSummarizedViolations(p_RefID integer, p_RefType integer, p_UserID integer, p_ShowInactiveClients boolean)
RETURNS TABLE (StatusText varchar, StatusCount integer, StatusColor integer) LANGUAGE sql STABLE AS $$
  SELECT s.t, count(*)::integer, CASE s.t WHEN 'Open' THEN -16744448 WHEN 'Past Due' THEN -65536 WHEN 'Monitored' THEN -23296 ELSE -16776961 END
  FROM ViolationViewerRow r CROSS JOIN LATERAL (SELECT CASE WHEN r.Status = 3 THEN 'Request' ELSE r.StatusText END::varchar AS t) s
  WHERE NOT coalesce(r.IsDeleted, false) AND r.Status <> 1 AND summarized_inscope(r.ClientID, r.GroupID, r.UnitID, $1, $2, $4)
  GROUP BY s.t ORDER BY s.t
$$;

-- ucCharts: "[LoadSummarizedProblems]" @RefID, @RefType, @UserID, @ShowInactiveClients -> the level's work orders that are not
-- closed, counted by the maintenance viewer's status (Open, Past Due, Monitored, Service Request), with the slice's colour.
CREATE OR REPLACE FUNCTION LoadSummarizedProblems(p_RefID integer, p_RefType integer, p_UserID integer, p_ShowInactiveClients boolean)
RETURNS TABLE (StatusText varchar, StatusCount integer, StatusColor integer) LANGUAGE sql STABLE AS $$
  SELECT r.StatusText, count(*)::integer, CASE r.StatusText WHEN 'Open' THEN -16744448 WHEN 'Past Due' THEN -65536 WHEN 'Monitored' THEN -23296 ELSE -16776961 END
  FROM ProblemViewerRow r
  WHERE NOT r.IsDeleted AND r.Status IN (0, 2, 3) AND summarized_inscope(r.ClientID, r.GroupID, r.UnitID, $1, $2, $4)
  GROUP BY r.StatusText ORDER BY r.StatusText
$$;

-- ucCharts: "[LoadSummarizedArchitecturalItems]" @RefID, @RefType, @UserID, @Days, @ShowInactiveClients -> the level's requests
-- started in the last @Days, counted as In Process, Approved or Rejected (PrimaryStatus -1, -2, -3), with the slice's colour.
CREATE OR REPLACE FUNCTION LoadSummarizedArchitecturalItems(p_RefID integer, p_RefType integer, p_UserID integer, p_Days integer,
  p_ShowInactiveClients boolean)
RETURNS TABLE (StatusText varchar, StatusCount integer, StatusColor integer) LANGUAGE sql STABLE AS $$
  SELECT s.t, count(*)::integer, CASE s.t WHEN 'Approved' THEN -16744448 WHEN 'Rejected' THEN -65536 ELSE -16776961 END
  FROM ArchitecturalItems a CROSS JOIN LATERAL (SELECT CASE a.PrimaryStatus WHEN -2 THEN 'Approved' WHEN -3 THEN 'Rejected' ELSE 'In Process' END::varchar AS t) s
  WHERE NOT a.IsDeleted AND a.ProcessStartDate >= LOCALTIMESTAMP - make_interval(days => coalesce($4, 180))
    AND summarized_inscope(a.ClientID, a.GroupID, a.UnitID, $1, $2, $5)
  GROUP BY s.t ORDER BY s.t
$$;

-- ucCharts: "[LoadSummarizedDelinquencies]" @RefID, @RefType, @UserID, @ShowInactiveClients -> the level's open delinquencies,
-- counted by their stage's name (the chart looks the stage up by it).
CREATE OR REPLACE FUNCTION LoadSummarizedDelinquencies(p_RefID integer, p_RefType integer, p_UserID integer, p_ShowInactiveClients boolean)
RETURNS TABLE (StatusText varchar, StatusCount integer, StatusColor integer) LANGUAGE sql STABLE AS $$
  SELECT s.StageName::varchar, count(*)::integer, NULL::integer
  FROM Delinquencies d JOIN DelinquencyStages s ON s.StageID = d.StageID
  WHERE NOT d.IsDeleted AND coalesce(d.Closed, 0) = 0 AND summarized_inscope(d.ClientID, d.GroupID, d.UnitID, $1, $2, $4)
  GROUP BY s.StageName, s.DisplayOrder ORDER BY s.DisplayOrder, s.StageName
$$;

-- ucCharts: "[LoadSummarizedInvoices]" @VisibleStatuses (the invoice viewer's statuses to show), @RefID, @RefType, @UserID,
-- @ShowInactiveClients, @Days -> for each status to show, the level's invoices of the last @Days (by invoice date) in it: the
-- workflow step an invoice stands at (Created ... Board Approved, Ready to Pay), on hold, rejected, voided, its payment, or the
-- approval its association's workflow still awaits.
CREATE OR REPLACE FUNCTION LoadSummarizedInvoices(p_VisibleStatuses integer[], p_RefID integer, p_RefType integer, p_UserID integer,
  p_ShowInactiveClients boolean, p_Days integer)
RETURNS TABLE (StatusText varchar, StatusCount integer, StatusColor integer) LANGUAGE sql STABLE AS $$
  SELECT (ARRAY['Created', 'Received', 'Validated', 'On Hold', 'Posted to GL', 'AP Approved', 'Manager Approved', 'Board Approved', 'Ready to Pay',
                'Rejected', 'Voided', 'Partially Paid', 'Fully Paid', 'Overpaid', 'Awaiting AP Approval', 'Awaiting Manager Approval',
                'Awaiting Board Approval'])[st]::varchar, count(*)::integer, NULL::integer
  FROM unnest($1) st CROSS JOIN Invoices i
    CROSS JOIN LATERAL (SELECT (SELECT x.PaymentStatus FROM GetInvoicePaymentStatus(i.InvoiceID) x) AS paid,
      (SELECT w FROM PaymentWorkflowDefinitions w WHERE w.ClientID = i.ClientID ORDER BY w.WorkflowID LIMIT 1) AS w) p
    CROSS JOIN LATERAL (SELECT i.Voided OR coalesce(i.Rejected, false) OR p.paid >= 2 AS done) d
  WHERE NOT i.IsDeleted AND i.InvoiceDate >= LOCALTIMESTAMP - make_interval(days => coalesce($6, 90))
    AND summarized_inscope(i.ClientID, NULL, NULL, $2, $3, $5)
    AND CASE st WHEN 10 THEN coalesce(i.Rejected, false) WHEN 11 THEN i.Voided WHEN 12 THEN p.paid = 1 AND NOT i.Voided
      WHEN 13 THEN p.paid = 2 AND NOT i.Voided WHEN 14 THEN p.paid = 3 AND NOT i.Voided
      ELSE NOT d.done AND CASE st WHEN 1 THEN NOT i.Received WHEN 2 THEN i.Received AND NOT i.Validated WHEN 3 THEN i.Validated AND NOT i.APApproved
        WHEN 4 THEN i.OnHold WHEN 6 THEN i.APApproved AND NOT i.MgrApproved WHEN 7 THEN i.MgrApproved AND NOT coalesce(i.BoardApproved, false)
        WHEN 8 THEN coalesce(i.BoardApproved, false) AND NOT i.ReadyToPay WHEN 9 THEN i.ReadyToPay
        WHEN 15 THEN coalesce((p.w).APApproved, true) AND NOT i.APApproved
        WHEN 16 THEN coalesce((p.w).MgrApproved, false) AND i.APApproved AND NOT i.MgrApproved
        WHEN 17 THEN coalesce((p.w).BoardApproved, false) AND i.MgrApproved AND NOT coalesce(i.BoardApproved, false) ELSE false END END
  GROUP BY st ORDER BY st
$$;

-- frmViolation: dbo.GetRequiredAction(<KBItemID>, <ClientID>) -> the action the item requires: the association's override of
-- the item where it sets one, else the item's own.
CREATE OR REPLACE FUNCTION GetRequiredAction(p_KBItemID integer, p_ClientID integer) RETURNS text LANGUAGE sql STABLE AS $$
  SELECT coalesce((SELECT nullif(o.RequiredAction, '') FROM KBItemOverrides o WHERE o.KBItemID = $1 AND o.ClientID = $2 AND NOT o.IsDeleted
                   ORDER BY o.ID DESC LIMIT 1), (SELECT i.RequiredAction FROM KBItems i WHERE i.KBItemID = $1), '')
$$;

-- Unit / CommonArea.UpdateColorBitmask: dbo.GetColorBitmask(<RefType 3 a home, 4 a common area>, <its ID>, <0 violations, else
-- work orders>) -> the bits the unit list and plat map colour by: 1 open, 2 past due, 8 monitored, 16 a service request.
CREATE OR REPLACE FUNCTION GetColorBitmask(p_RefType integer, p_RefID integer, p_Mode integer) RETURNS integer LANGUAGE sql STABLE AS $$
  SELECT coalesce(bit_or(CASE WHEN r.StatusText = 'Open' THEN 1 WHEN r.StatusText = 'Past Due' THEN 2 WHEN r.Status = 2 THEN 8
                              WHEN r.Status = 3 AND $3 <> 0 THEN 16 ELSE 0 END), 0)
  FROM (SELECT v.Status, v.StatusText FROM ViolationViewerRow v WHERE $3 = 0 AND $1 = 3 AND v.UnitID = $2 AND NOT v.IsDeleted
        UNION ALL SELECT p.Status, p.StatusText FROM ProblemViewerRow p WHERE $3 <> 0 AND p.RefType = $1 AND p.RefID = $2 AND NOT p.IsDeleted) r
$$;

-- frmOwnerAccounts / frmRentalOwnerAccounts (Send Letter): dbo.GetMailMatrixSettingsForID(<ID>, <ObjectType: 24 a contact, 25 a
-- board member, 14 a vendor>) -> "TemplateID,Mail,Email|..." for each letter template in the mailing matrix, with the
-- recipient's choice for that correspondence (its default where none is set); '' where no template is in the matrix.
CREATE OR REPLACE FUNCTION GetMailMatrixSettingsForID(p_RefID integer, p_ObjectType integer) RETURNS text LANGUAGE sql STABLE AS $$
  SELECT coalesce(string_agg(i.TemplateID || ',' || m."Mail" || ',' || m."Email", '|' ORDER BY i.TemplateID), '')
  FROM MailingMatrixItems i JOIN LoadMailingMatrixItems($1, CASE $2 WHEN 25 THEN 1 WHEN 14 THEN 2 ELSE 0 END) m ON m."MailingMatrixID" = i.MailingMatrixID
  WHERE coalesce(i.TemplateID, 0) > 0
$$;

-- frmDXViolationViewer / frmDXMaintenanceViewer (Run Bulk Print): "[GetViolationBatchPrintOverrides]" -> two cursors, as
-- frmSendLetter2 reads its own pair of settings: the setting OverrideViolationBulkPrint (1 hides the batch option; the
-- maintenance viewer reads it as SettingsValues, the violation viewer as SettingsValue), then ViolationBulkPrintBatchMax
-- (the most letters in one batch document). A setting not made gives no row, and the viewers keep their defaults.
CREATE OR REPLACE FUNCTION GetViolationBatchPrintOverrides()
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
BEGIN
  RETURN NEXT tsql_open('getviolationbatchprintoverrides_override',
    'SELECT s.SettingValue AS SettingsValue, s.SettingValue AS SettingsValues FROM Settings s WHERE s.SettingName = ''OverrideViolationBulkPrint''');
  RETURN NEXT tsql_open('getviolationbatchprintoverrides_max',
    'SELECT s.SettingValue AS SettingsValue FROM Settings s WHERE s.SettingName = ''ViolationBulkPrintBatchMax'' AND coalesce(s.SettingValue, '''') <> ''''');
END $$;
