-- The data host's stored procedures of the group 'reports' (../shared/procs.groups), as PostgreSQL
-- functions: the OleDb stand-in sends "EXEC Name a, b" and a stored-procedure command as
-- SELECT * FROM name(a, b), binding parameters by position; output parameters are read from the
-- columns of the same name. Each is written from what its callers send and read. Loaded by
-- db/setup.sh after db/schema.sql.

-- ===== The report runner (089_Reports): user report definitions =====

-- Globals.LoadReportListShallow: "EXEC [LoadUserReportDefinitionsShort]" -> the definitions not deleted
-- (ID, BaseType, ReportName, Description) that join the report list as reports -ID.
CREATE OR REPLACE FUNCTION LoadUserReportDefinitionsShort()
RETURNS TABLE (ID integer, BaseType integer, ReportName varchar, Description text)
LANGUAGE sql STABLE AS $$
  SELECT d.ID, d.BaseType, d.ReportName, d.Description FROM UserReportDefinitions d WHERE NOT d.IsDeleted ORDER BY d.ReportName
$$;

-- frmDefineReports, frmManageReportGroups, frmMassReportRun, MassReportGenerator:
-- "EXEC [LoadUserReportDefinitions]" -> every definition not deleted with all its settings.
CREATE OR REPLACE FUNCTION LoadUserReportDefinitions() RETURNS SETOF UserReportDefinitions
LANGUAGE sql STABLE AS $$
  SELECT * FROM UserReportDefinitions d WHERE NOT d.IsDeleted ORDER BY d.ReportName
$$;

-- UserReportDefinition.LoadReportDefinition: "EXEC [LoadUserReportDefinition] <ID>".
CREATE OR REPLACE FUNCTION LoadUserReportDefinition(p_ID integer) RETURNS SETOF UserReportDefinitions
LANGUAGE sql STABLE AS $$
  SELECT * FROM UserReportDefinitions d WHERE d.ID = $1
$$;

-- frmDefineReports, MassReportGenerator: "EXEC [LoadUserReportDefinitionColumns]" -> the columns of every definition.
CREATE OR REPLACE FUNCTION LoadUserReportDefinitionColumns() RETURNS SETOF UserReportDefinitionColumns
LANGUAGE sql STABLE AS $$
  SELECT c.* FROM UserReportDefinitionColumns c JOIN UserReportDefinitions d ON d.ID = c.URDID
  WHERE NOT d.IsDeleted ORDER BY c.URDID, c.DisplayIndex
$$;

-- UserReportDefinition.LoadReportDefinition: "EXEC [LoadUserReportDefinitionColumnsByID] <URDID>".
CREATE OR REPLACE FUNCTION LoadUserReportDefinitionColumnsByID(p_URDID integer) RETURNS SETOF UserReportDefinitionColumns
LANGUAGE sql STABLE AS $$
  SELECT * FROM UserReportDefinitionColumns c WHERE c.URDID = $1 ORDER BY c.DisplayIndex
$$;

-- frmDefineReports, MassReportGenerator: "EXEC [LoadUserReportDefinitionColumnSettings]" -> every column setting
-- (those of a definition itself have URDColumnID 0).
CREATE OR REPLACE FUNCTION LoadUserReportDefinitionColumnSettings() RETURNS SETOF URDColumnSettings
LANGUAGE sql STABLE AS $$
  SELECT * FROM URDColumnSettings s ORDER BY s.ParentURDID, s.URDColumnID, s.SettingColumnType
$$;

-- UserReportDefinition.LoadReportDefinition: "EXEC [LoadUserReportDefinitionColumnSettingsByID] <URDID>".
CREATE OR REPLACE FUNCTION LoadUserReportDefinitionColumnSettingsByID(p_URDID integer) RETURNS SETOF URDColumnSettings
LANGUAGE sql STABLE AS $$
  SELECT * FROM URDColumnSettings s WHERE s.ParentURDID = $1 ORDER BY s.URDColumnID, s.SettingColumnType
$$;

-- UserReportDefinition.LoadProperties: "EXEC [GetURDProperties] <URDID>" -> its properties not deleted.
CREATE OR REPLACE FUNCTION GetURDProperties(p_URDID integer) RETURNS SETOF URDProperties
LANGUAGE sql STABLE AS $$
  SELECT * FROM URDProperties p WHERE p.URDID = $1 AND NOT p.IsDeleted ORDER BY p.PropertyID
$$;

-- UserReportDefinition.Save: "SaveUserReportDefinition" (@NewID out, last) adds or changes (or with
-- @IsDeleted flags) a definition.
CREATE OR REPLACE FUNCTION SaveUserReportDefinition(p_ID integer, p_BaseType integer, p_ReportName varchar, p_Description text,
  p_SortColumn integer, p_SortOrder integer, p_PriorOwners boolean, p_CurrentOwners boolean, p_HideZeroBalances boolean,
  p_ShowPostingCodeSummary boolean, p_UseCondensedCurrency boolean, p_SplitOutREAccount boolean, p_TransactionAccounts boolean,
  p_IncludeTAccts boolean, p_Renters boolean, p_OtherContacts boolean, p_BalSheetColumns integer, p_SplitByEquityReserve integer,
  p_RELabel varchar, p_NetIncomeLabel varchar, p_PriorOwnerField integer, p_CFSortName varchar, p_CFSortFieldType integer,
  p_IsDeleted boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_ID, 0) > 0 THEN
    UPDATE UserReportDefinitions SET BaseType = p_BaseType, ReportName = p_ReportName, Description = p_Description,
      SortColumn = p_SortColumn, SortOrder = p_SortOrder, PriorOwners = p_PriorOwners, CurrentOwners = p_CurrentOwners,
      HideZeroBalances = p_HideZeroBalances, ShowPostingCodeSummary = p_ShowPostingCodeSummary,
      UseCondensedCurrencyFormat = p_UseCondensedCurrency, SplitOutREAccount = p_SplitOutREAccount,
      TransactionAccounts = p_TransactionAccounts, IncludeTAccts = p_IncludeTAccts, Renters = p_Renters,
      OtherContacts = p_OtherContacts, BalSheetColumns = p_BalSheetColumns, SplitByEquityReserve = p_SplitByEquityReserve,
      RELabel = p_RELabel, NetIncomeLabel = p_NetIncomeLabel, PriorOwnerField = p_PriorOwnerField, CFSortName = p_CFSortName,
      CFSortFieldType = p_CFSortFieldType, IsDeleted = coalesce(p_IsDeleted, false), UserID = p_UserID, DateModified = LOCALTIMESTAMP
    WHERE ID = p_ID;
    NewID := p_ID;
  ELSE
    INSERT INTO UserReportDefinitions (BaseType, ReportName, Description, SortColumn, SortOrder, PriorOwners, CurrentOwners,
      HideZeroBalances, ShowPostingCodeSummary, UseCondensedCurrencyFormat, SplitOutREAccount, TransactionAccounts, IncludeTAccts,
      Renters, OtherContacts, BalSheetColumns, SplitByEquityReserve, RELabel, NetIncomeLabel, PriorOwnerField, CFSortName,
      CFSortFieldType, IsDeleted, UserID)
    VALUES (p_BaseType, p_ReportName, p_Description, p_SortColumn, p_SortOrder, p_PriorOwners, p_CurrentOwners,
      p_HideZeroBalances, p_ShowPostingCodeSummary, p_UseCondensedCurrency, p_SplitOutREAccount, p_TransactionAccounts, p_IncludeTAccts,
      p_Renters, p_OtherContacts, p_BalSheetColumns, p_SplitByEquityReserve, p_RELabel, p_NetIncomeLabel, p_PriorOwnerField, p_CFSortName,
      p_CFSortFieldType, coalesce(p_IsDeleted, false), p_UserID) RETURNING ID INTO NewID;
  END IF;
END $$;

-- URDCol.Save: "SaveUserReportDefinitionColumn" (@NewID out) -> the definition's column of that type and
-- parameter is changed, or added when it has none.
CREATE OR REPLACE FUNCTION SaveUserReportDefinitionColumn(p_URDID integer, p_URDType integer, p_DisplayName varchar,
  p_DisplayIndex integer, p_Include boolean, p_ParamID integer, p_ParamName varchar, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  SELECT c.ID INTO NewID FROM UserReportDefinitionColumns c
  WHERE c.URDID = p_URDID AND c.URDType = p_URDType AND c.ParamID = coalesce(p_ParamID, 0)
    AND coalesce(c.ParamName, '') = coalesce(p_ParamName, '') ORDER BY c.ID LIMIT 1;
  IF NewID IS NOT NULL THEN
    UPDATE UserReportDefinitionColumns SET DisplayName = p_DisplayName, DisplayIndex = p_DisplayIndex, Include = coalesce(p_Include, false),
      UserID = p_UserID WHERE ID = NewID;
  ELSE
    INSERT INTO UserReportDefinitionColumns (URDID, URDType, DisplayName, DisplayIndex, Include, ParamID, ParamName, UserID)
    VALUES (p_URDID, p_URDType, p_DisplayName, p_DisplayIndex, coalesce(p_Include, false), coalesce(p_ParamID, 0), p_ParamName, p_UserID)
    RETURNING ID INTO NewID;
  END IF;
END $$;

-- ReportColumnSetting.Save: "SaveURDColumnSetting" -> the setting of one section (SettingColumnType) of a
-- column (or, with URDColumnID 0, of the definition) is changed or added.
CREATE OR REPLACE FUNCTION SaveURDColumnSetting(p_URDColumnID integer, p_ParentURDID integer, p_SettingColumnType integer,
  p_FontSize integer, p_FontName varchar, p_FontColor varchar, p_TextAlign varchar, p_Bold boolean, p_Italic boolean,
  p_Underline boolean, p_Overline boolean) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE URDColumnSettings SET FontSize = p_FontSize, FontName = p_FontName, FontColor = p_FontColor, TextAlign = p_TextAlign,
    Bold = p_Bold, Italic = p_Italic, Underline = p_Underline, Overline = p_Overline
  WHERE URDColumnID = coalesce(p_URDColumnID, 0) AND ParentURDID = coalesce(p_ParentURDID, 0) AND SettingColumnType = coalesce(p_SettingColumnType, 0);
  IF NOT FOUND THEN
    INSERT INTO URDColumnSettings (URDColumnID, ParentURDID, SettingColumnType, FontSize, FontName, FontColor, TextAlign, Bold, Italic, Underline, Overline)
    VALUES (coalesce(p_URDColumnID, 0), coalesce(p_ParentURDID, 0), coalesce(p_SettingColumnType, 0), p_FontSize, p_FontName, p_FontColor,
      p_TextAlign, p_Bold, p_Italic, p_Underline, p_Overline);
  END IF;
END $$;

-- UserReportProperty.Save: "SaveURDProperty" (@NewID out) adds or changes (or flags deleted) a property.
CREATE OR REPLACE FUNCTION SaveURDProperty(p_PropertyID integer, p_URDID integer, p_PropertyName varchar, p_PropertyValue varchar,
  p_PropertyType integer, p_UserID integer, p_IsDeleted boolean, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_PropertyID, 0) > 0 THEN
    UPDATE URDProperties SET URDID = p_URDID, PropertyName = p_PropertyName, PropertyValue = p_PropertyValue, PropertyType = p_PropertyType,
      UserID = p_UserID, IsDeleted = coalesce(p_IsDeleted, false) WHERE PropertyID = p_PropertyID;
    NewID := p_PropertyID;
  ELSE
    INSERT INTO URDProperties (URDID, PropertyName, PropertyValue, PropertyType, UserID, IsDeleted)
    VALUES (p_URDID, p_PropertyName, p_PropertyValue, p_PropertyType, p_UserID, coalesce(p_IsDeleted, false)) RETURNING PropertyID INTO NewID;
  END IF;
END $$;

-- ===== The report list settings (Client_Reports): the master list (ClientID 0) and each user's =====

-- Globals.LoadReportsDataGrid, frmClientReportsConfigurator: "EXEC LoadUserReports <UserID>" -> the user's own
-- settings (ReportID: a built-in report -ID, a definition +ID).
CREATE OR REPLACE FUNCTION LoadUserReports(p_UserID integer)
RETURNS TABLE (ID integer, ClientID integer, UserID integer, ReportID integer, Disabled boolean, DisplayOrder integer)
LANGUAGE sql STABLE AS $$
  SELECT r.ID, r.ClientID, r.UserID, r.ReportID, r.Disabled, r.DisplayOrder FROM Client_Reports r
  WHERE r.UserID = $1 AND r.ClientID <> 0 AND NOT r.IsDeleted ORDER BY r.DisplayOrder
$$;

-- Globals.LoadReportsDataGrid, frmClientReportsConfigurator: "EXEC LoadClientReports 0" -> the settings of
-- that client (0: the master list).
CREATE OR REPLACE FUNCTION LoadClientReports(p_ClientID integer)
RETURNS TABLE (ID integer, ClientID integer, UserID integer, ReportID integer, Disabled boolean, DisplayOrder integer)
LANGUAGE sql STABLE AS $$
  SELECT r.ID, r.ClientID, r.UserID, r.ReportID, r.Disabled, r.DisplayOrder FROM Client_Reports r
  WHERE r.ClientID = $1 AND NOT r.IsDeleted ORDER BY r.DisplayOrder
$$;

-- ReportObj.Save: "SaveClient_Report" (@NewID out) adds or changes one report's setting for the user.
CREATE OR REPLACE FUNCTION SaveClient_Report(p_ID integer, p_ClientID integer, p_ReportID integer, p_Disabled boolean,
  p_DisplayOrder integer, p_IsDeleted boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_ID, 0) > 0 THEN
    UPDATE Client_Reports SET ClientID = p_ClientID, ReportID = p_ReportID, Disabled = coalesce(p_Disabled, false),
      DisplayOrder = coalesce(p_DisplayOrder, 0), IsDeleted = coalesce(p_IsDeleted, false), UserID = p_UserID WHERE ID = p_ID;
    NewID := p_ID;
  ELSE
    INSERT INTO Client_Reports (ClientID, UserID, ReportID, Disabled, DisplayOrder, IsDeleted)
    VALUES (coalesce(p_ClientID, 0), p_UserID, p_ReportID, coalesce(p_Disabled, false), coalesce(p_DisplayOrder, 0), coalesce(p_IsDeleted, false))
    RETURNING ID INTO NewID;
  END IF;
END $$;

-- ===== Report groups =====

-- frmManageReportGroups (master), frmRunReportGroup: "EXEC [LoadReportGroups]" -> the groups not deleted.
CREATE OR REPLACE FUNCTION LoadReportGroups()
RETURNS TABLE (ReportGroupID integer, ReportGroupName varchar, CoverSheetID integer)
LANGUAGE sql STABLE AS $$
  SELECT g.ReportGroupID, g.ReportGroupName, g.CoverSheetID FROM ReportGroups g WHERE NOT g.IsDeleted ORDER BY g.ReportGroupName
$$;

-- frmManageReportGroups (a client): "EXEC [LoadClientReportGroups] <ClientID>" -> the groups with the client's
-- overrides (cover sheet, e-mail, web posting) where it has them.
CREATE OR REPLACE FUNCTION LoadClientReportGroups(p_ClientID integer)
RETURNS TABLE (ReportGroupID integer, ReportGroupName varchar, CoverSheetID integer, SendEmail boolean, EmailAddresses text,
  PostToWeb boolean, WebCategoryID integer, UseDynamicFolder boolean, DynamicFolderFormat varchar, Resale boolean, OverwriteReport boolean)
LANGUAGE sql STABLE AS $$
  SELECT g.ReportGroupID, g.ReportGroupName, coalesce(o.CoverSheetID, g.CoverSheetID), coalesce(o.SendEmail, false), o.EmailAddresses,
         coalesce(o.PostToWeb, false), coalesce(o.WebCategoryID, 0), coalesce(o.UseDynamicFolder, false), o.DynamicFolderFormat,
         coalesce(o.Resale, false), coalesce(o.OverwriteReport, false)
  FROM ReportGroups g LEFT JOIN ReportGroupOverrides o ON o.ReportGroupID = g.ReportGroupID AND o.ClientID = $1
  WHERE NOT g.IsDeleted ORDER BY g.ReportGroupName
$$;

-- frmManageReportGroups: "EXEC [LoadReportGroupReports] <ClientID>" -> the reports placed in groups for that
-- client (0: the master groups): its own rows, and the master group's reports it has no row for (a row marked
-- Removed takes a master report out for the client), with the report type (a built-in report -ID, a definition
-- its BaseType).
CREATE OR REPLACE FUNCTION LoadReportGroupReports(p_ClientID integer)
RETURNS TABLE (ReportGroupReportsID integer, ReportGroupID integer, ReportID integer, ClientID integer, DisplayIndex integer,
  ReportTypeID integer, Alias varchar, Removed boolean)
LANGUAGE sql STABLE AS $$
  SELECT r.ReportGroupReportsID, r.ReportGroupID, r.ReportID, r.ClientID, r.DisplayIndex,
         CASE WHEN r.ReportID < 0 THEN -r.ReportID ELSE (SELECT d.BaseType FROM UserReportDefinitions d WHERE d.ID = r.ReportID) END,
         r.Alias, r.Removed
  FROM ReportGroup_Reports r JOIN ReportGroups g ON g.ReportGroupID = r.ReportGroupID AND NOT g.IsDeleted
  WHERE NOT r.IsDeleted AND NOT r.Removed
    AND (r.ClientID = $1
      OR (r.ClientID = 0 AND NOT EXISTS (SELECT 1 FROM ReportGroup_Reports c WHERE c.ClientID = $1 AND $1 <> 0
                                          AND c.ReportGroupID = r.ReportGroupID AND c.ReportID = r.ReportID AND NOT c.IsDeleted)))
    AND ($1 <> 0 OR r.ClientID = 0)
  ORDER BY r.ReportGroupID, r.DisplayIndex
$$;

-- frmManageReportGroups: "EXEC [LoadReportParams] <ClientID>" -> the client's report options.
CREATE OR REPLACE FUNCTION LoadReportParams(p_ClientID integer)
RETURNS TABLE (ReportParamID integer, ClientID integer, ReportID integer, ReportGroupID integer, ParamType integer, ParamValue text,
  ReportGroupReportsID integer)
LANGUAGE sql STABLE AS $$
  SELECT p.ReportParamID, p.ClientID, p.ReportID, p.ReportGroupID, p.ParamType, p.ParamValue, p.ReportGroupReportsID
  FROM ReportParams p WHERE p.ClientID = $1 ORDER BY p.ReportParamID
$$;

-- ReportGroup.Save: "SaveReportGroup" (@NewID out) adds or changes (or flags deleted) a group.
CREATE OR REPLACE FUNCTION SaveReportGroup(p_ReportGroupID integer, p_ReportGroupName varchar, p_CoverSheetID integer,
  p_IsDeleted boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_ReportGroupID, 0) > 0 THEN
    UPDATE ReportGroups SET ReportGroupName = p_ReportGroupName, CoverSheetID = p_CoverSheetID, IsDeleted = coalesce(p_IsDeleted, false),
      UserID = p_UserID, DateModified = LOCALTIMESTAMP WHERE ReportGroupID = p_ReportGroupID;
    NewID := p_ReportGroupID;
  ELSE
    INSERT INTO ReportGroups (ReportGroupName, CoverSheetID, IsDeleted, UserID)
    VALUES (p_ReportGroupName, p_CoverSheetID, coalesce(p_IsDeleted, false), p_UserID) RETURNING ReportGroupID INTO NewID;
  END IF;
END $$;

-- ReportGroup.SaveOverride: "SaveReportGroupOverride" -> the client's cover sheet and delivery settings of a group.
CREATE OR REPLACE FUNCTION SaveReportGroupOverride(p_ReportGroupID integer, p_ClientID integer, p_CoverSheetID integer,
  p_SendEmail boolean, p_EmailAddresses text, p_PostToWeb boolean, p_WebCategoryID integer, p_UseDynamicFolder boolean,
  p_DynamicFolderFormat varchar, p_Resale boolean, p_OverwriteReport boolean) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO ReportGroupOverrides (ReportGroupID, ClientID, CoverSheetID, SendEmail, EmailAddresses, PostToWeb, WebCategoryID,
    UseDynamicFolder, DynamicFolderFormat, Resale, OverwriteReport)
  VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11)
  ON CONFLICT (ReportGroupID, ClientID) DO UPDATE SET CoverSheetID = EXCLUDED.CoverSheetID, SendEmail = EXCLUDED.SendEmail,
    EmailAddresses = EXCLUDED.EmailAddresses, PostToWeb = EXCLUDED.PostToWeb, WebCategoryID = EXCLUDED.WebCategoryID,
    UseDynamicFolder = EXCLUDED.UseDynamicFolder, DynamicFolderFormat = EXCLUDED.DynamicFolderFormat, Resale = EXCLUDED.Resale,
    OverwriteReport = EXCLUDED.OverwriteReport
$$;

-- ChildReportGroup.SaveChildReport: "SaveReportGroupReport" (@NewID out) places a report in a group for a client
-- (0: master), changes its place or alias, marks it removed for the client (@Removed) or deletes it (@IsDeleted).
-- A client's row for a report of the master group is its own row (the master's stays as it is).
CREATE OR REPLACE FUNCTION SaveReportGroupReport(p_ReportGroupReportID integer, p_ReportGroupID integer, p_ReportID integer,
  p_ClientID integer, p_DisplayIndex integer, p_Removed boolean, p_IsDeleted boolean, p_UserID integer, p_Alias varchar, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  SELECT r.ReportGroupReportsID INTO NewID FROM ReportGroup_Reports r
  WHERE r.ClientID = coalesce(p_ClientID, 0) AND (r.ReportGroupReportsID = p_ReportGroupReportID
        OR (r.ReportGroupID = p_ReportGroupID AND r.ReportID = p_ReportID AND NOT r.IsDeleted))
  ORDER BY (r.ReportGroupReportsID = p_ReportGroupReportID) DESC LIMIT 1;
  IF NewID IS NOT NULL THEN
    UPDATE ReportGroup_Reports SET ReportGroupID = p_ReportGroupID, ReportID = p_ReportID, DisplayIndex = p_DisplayIndex,
      Removed = coalesce(p_Removed, false), IsDeleted = coalesce(p_IsDeleted, false), UserID = p_UserID, Alias = p_Alias
    WHERE ReportGroupReportsID = NewID;
  ELSIF NOT coalesce(p_IsDeleted, false) THEN
    INSERT INTO ReportGroup_Reports (ReportGroupID, ReportID, ClientID, DisplayIndex, Removed, IsDeleted, UserID, Alias)
    VALUES (p_ReportGroupID, p_ReportID, coalesce(p_ClientID, 0), p_DisplayIndex, coalesce(p_Removed, false), false, p_UserID, p_Alias)
    RETURNING ReportGroupReportsID INTO NewID;
  ELSE
    NewID := coalesce(p_ReportGroupReportID, 0);
  END IF;
END $$;

-- ChildReportGroup.CheckMyClientID: "CheckReportGroupReportClientID" (ClientID, ReportGroupReportsID, UserID) -> the
-- client's own row of the same group and report (scalar; 0 when it has none).
CREATE OR REPLACE FUNCTION CheckReportGroupReportClientID(p_ClientID integer, p_ReportGroupReportsID integer, p_UserID integer)
RETURNS TABLE (ReportGroupReportsID integer)
LANGUAGE sql STABLE AS $$
  SELECT coalesce((SELECT c.ReportGroupReportsID FROM ReportGroup_Reports g JOIN ReportGroup_Reports c
                     ON c.ReportGroupID = g.ReportGroupID AND c.ReportID = g.ReportID AND c.ClientID = $1 AND NOT c.IsDeleted
                   WHERE g.ReportGroupReportsID = $2 ORDER BY c.ReportGroupReportsID LIMIT 1), 0)
$$;

-- ChildReportGroup.SaveReportParams: "DeleteClientReportParams" (ClientID, ReportID, ReportGroupID, ReportGroupReportID)
-- clears the options of that report of the group for the client before they are written again.
CREATE OR REPLACE FUNCTION DeleteClientReportParams(p_ClientID integer, p_ReportID integer, p_ReportGroupID integer,
  p_ReportGroupReportID integer) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM ReportParams p WHERE p.ClientID = $1 AND p.ReportID = $2 AND p.ReportGroupID = $3 AND p.ReportGroupReportsID = coalesce($4, 0)
$$;

-- ReportParam.Save: "SaveReportParam" -> one option of a report of a group for a client.
CREATE OR REPLACE FUNCTION SaveReportParam(p_ClientID integer, p_ReportID integer, p_ReportGroupID integer, p_ParamType integer,
  p_ParamValue text, p_UserID integer, p_ReportGroupReportsID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO ReportParams (ClientID, ReportID, ReportGroupID, ParamType, ParamValue, UserID, ReportGroupReportsID)
  VALUES (coalesce($1, 0), $2, coalesce($3, 0), $4, $5, $6, coalesce($7, 0))
$$;

-- frmManageReportGroups, frmReports_WinForms (the last opt-out report, the homeowner report): "EXEC [GetOptOutCount]
-- <ClientID>" -> how many of the client's contacts are marked Opt Out (scalar).
CREATE OR REPLACE FUNCTION GetOptOutCount(p_ClientID integer) RETURNS TABLE (OptOutCount integer)
LANGUAGE sql STABLE AS $$
  SELECT count(DISTINCT ct.ContactID)::integer FROM Contacts ct
    JOIN LinkContactToUnitAccount l ON l.ContactID = ct.ContactID
    JOIN UnitAccounts ua ON ua.UnitAccountID = l.UnitAccountID
    JOIN Units u ON u.UnitID = ua.UnitID
  WHERE u.ClientID = $1 AND coalesce(ct.OptOut, false) AND NOT coalesce(ct.IsDeleted, false)
$$;

-- ===== The board packet (BoardPacketReport): one result a section, for a client and a period =====

-- The client's header: legal name, place, type, manager, when assessments are due and late.
CREATE OR REPLACE FUNCTION BoardPacket_GetClientInfo(p_ClientID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, LegalName varchar, City varchar, State varchar, CommunityType varchar,
  ManagerName varchar, ManagerCredential varchar, AssistantName varchar, AssessmentDueDay integer, LateAfterDays integer)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, coalesce(nullif(c.LegalName, ''), c.ClientName)::varchar, c.OfficialCity::varchar, c.OfficialState::varchar,
         coalesce(nullif(c.ClientTypeText, ''), CASE c.MainModule WHEN 2 THEN 'Rental' WHEN 5 THEN 'Corporate' ELSE 'Homeowners Association' END)::varchar,
         trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, ''))::varchar, e.Suffix::varchar,
         (SELECT trim(coalesce(a.FirstName, '') || ' ' || coalesce(a.LastName, '')) FROM Employees a WHERE a.EmployeeID = e.CoveringUserID)::varchar,
         c.StatementDay, c.StatementLateDays
  FROM Clients c LEFT JOIN Employees e ON e.EmployeeID = c.ManagerID WHERE c.ClientID = $1
$$;

-- The members of the client's board (ContactGroupID 0: its groups that are not the architectural committee),
-- current ones only when asked.
CREATE OR REPLACE FUNCTION BoardPacket_GetBoardMembers(p_ClientID integer, p_ContactGroupID integer, p_CurrentOnly boolean)
RETURNS TABLE (Name varchar, Role varchar, Title varchar, StartDate timestamp, EndDate timestamp, Email varchar, GroupName varchar)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(cc.Name, ct.DisplayName)::varchar, l.Title::varchar, l.Title::varchar, l.StartDate, l.EndDate, ct.Email::varchar, g.GroupName::varchar
  FROM LinkContactToContactGroup l JOIN ContactGroups g ON g.GroupID = l.ContactGroupID AND NOT g.IsDeleted
    LEFT JOIN ClientContacts cc ON coalesce(l.ContactType, 0) = 0 AND cc.ClientContactID = l.ContactID
    LEFT JOIN Contacts ct ON coalesce(l.ContactType, 0) <> 0 AND ct.ContactID = l.ContactID
  WHERE g.ClientID = $1 AND NOT coalesce(l.IsDeleted, false)
    AND (g.GroupID = $2 OR (coalesce($2, 0) = 0 AND NOT coalesce(g.ArcCommittee, false)))
    AND (NOT coalesce($3, false) OR ((l.StartDate IS NULL OR l.StartDate <= LOCALTIMESTAMP) AND (l.EndDate IS NULL OR l.EndDate >= LOCALTIMESTAMP)))
  ORDER BY g.GroupName, l.StartDate, 1
$$;

-- Income and expense by account category: the period's posted amount against the approved budget of its months.
CREATE OR REPLACE FUNCTION BoardPacket_GetFinancialSummary(p_ClientID integer, p_UserID integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (CategoryName varchar, AccountType varchar, ActualAmount numeric, BudgetAmount numeric, VarianceAmount numeric)
LANGUAGE sql STABLE AS $$
  WITH acct AS (
    SELECT a.AccountID, coalesce(ac.CategoryName, a.AccountName)::varchar AS CategoryName, t.AccountType::varchar AS AccountType,
           coalesce(t.DebitPositive, t.AccountTypeID IN (1, 5)) AS DebitPositive
    FROM Accounts a JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
      LEFT JOIN AccountCategories ac ON ac.AcctCategoryID = a.AcctCategoryID AND a.AcctCategoryID > 0
    WHERE a.ClientID = $1 AND a.AccountTypeID IN (4, 5) AND NOT coalesce(a.IsDeleted, false)),
  actual AS (
    SELECT g.AccountID, sum(CASE WHEN g.Debit = x.DebitPositive THEN g.Amount ELSE -g.Amount END) AS Amt
    FROM GeneralLedger g JOIN acct x ON x.AccountID = g.AccountID
    WHERE g.ClientID = $1 AND NOT coalesce(g.IsDeleted, false) AND g.PostingDate BETWEEN $3 AND $4 GROUP BY g.AccountID),
  budget AS (
    SELECT bl.AccountID, sum(bi.Amount) AS Amt
    FROM Budgets b JOIN BudgetLines bl ON bl.BudgetID = b.BudgetID AND NOT coalesce(bl.IsDeleted, false)
      JOIN BudgetItems bi ON bi.BudgetLineID = bl.BudgetLineID AND NOT bi.IsDeleted
    WHERE b.ClientID = $1 AND b.Approved AND NOT b.IsDeleted
      AND make_date(b.Year, bi.Month, 1) BETWEEN date_trunc('month', $3)::date AND $4::date
    GROUP BY bl.AccountID)
  SELECT x.CategoryName, x.AccountType, coalesce(sum(ac.Amt), 0)::numeric(19,4), coalesce(sum(bu.Amt), 0)::numeric(19,4),
         (coalesce(sum(ac.Amt), 0) - coalesce(sum(bu.Amt), 0))::numeric(19,4)
  FROM acct x LEFT JOIN actual ac ON ac.AccountID = x.AccountID LEFT JOIN budget bu ON bu.AccountID = x.AccountID
  GROUP BY x.CategoryName, x.AccountType
  HAVING coalesce(sum(ac.Amt), 0) <> 0 OR coalesce(sum(bu.Amt), 0) <> 0
  ORDER BY x.AccountType, x.CategoryName
$$;

-- The client's open delinquencies (opened by the period's end) by stage: accounts and their balances.
CREATE OR REPLACE FUNCTION BoardPacket_GetDelinquencyStageSummary(p_ClientID integer, p_UserID integer, p_StartDate timestamp,
  p_EndDate timestamp, p_IncludeNotes boolean)
RETURNS TABLE (Stage varchar, TotalAccounts integer, Balance numeric)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(s.StageName, 'No Stage')::varchar, count(DISTINCT d.UnitAccountID)::integer,
         coalesce(sum(ua_balance(d.UnitAccountID, $4)), 0)::numeric(19,4)
  FROM Delinquencies d LEFT JOIN DelinquencyStages s ON s.StageID = d.StageID
  WHERE d.ClientID = $1 AND NOT d.IsDeleted AND coalesce(d.Closed, 0) = 0 AND (d.DelinquencyDate IS NULL OR d.DelinquencyDate <= $4)
  GROUP BY s.StageName, s.DisplayOrder ORDER BY s.DisplayOrder, 1
$$;

-- The same delinquencies one by one (notes: the delinquency's description, when asked).
CREATE OR REPLACE FUNCTION BoardPacket_GetDelinquencyDetail(p_ClientID integer, p_UserID integer, p_StartDate timestamp,
  p_EndDate timestamp, p_IncludeNotes boolean)
RETURNS TABLE (DelinquencyID integer, AccountNumber varchar, Location varchar, Stage varchar, StageDate timestamp, Balance numeric, Notes text)
LANGUAGE sql STABLE AS $$
  SELECT d.DelinquencyID, ua.AccountNumber::varchar, trim(coalesce(u.UnitNumber, '') || ' ' || coalesce(u.Address1, ''))::varchar,
         s.StageName::varchar, coalesce(d.LastModified, d.DelinquencyDate), ua_balance(d.UnitAccountID, $4),
         CASE WHEN $5 THEN d.Description END
  FROM Delinquencies d LEFT JOIN DelinquencyStages s ON s.StageID = d.StageID
    LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = d.UnitAccountID LEFT JOIN Units u ON u.UnitID = d.UnitID
  WHERE d.ClientID = $1 AND NOT d.IsDeleted AND coalesce(d.Closed, 0) = 0 AND (d.DelinquencyDate IS NULL OR d.DelinquencyDate <= $4)
  ORDER BY s.DisplayOrder, u.UnitNumber
$$;

-- The violations of the period (by their date, or with DateFromOption 3 by their closing) by category, counted by
-- status (ViolationStatuses: 0 open, 1 closed, 2 monitored, 3 cancelled, 4 past due).
CREATE OR REPLACE FUNCTION BoardPacket_GetViolationCategoryBreakdown(p_ClientID integer, p_UserID integer, p_StartDate timestamp,
  p_EndDate timestamp, p_DateFromOption integer)
RETURNS TABLE (CategoryName varchar, CategoryCount integer, OpenCount integer, ClosedCount integer, PastDueCount integer,
  MonitoredCount integer, RequestCount integer, OtherStatusCount integer)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(k.CategoryName, 'Uncategorized')::varchar, count(*)::integer, count(*) FILTER (WHERE v.Status = 0)::integer,
         count(*) FILTER (WHERE v.Status = 1)::integer, count(*) FILTER (WHERE v.Status = 4)::integer,
         count(*) FILTER (WHERE v.Status = 2)::integer, 0, count(*) FILTER (WHERE v.Status NOT IN (0, 1, 2, 4))::integer
  FROM Violations v LEFT JOIN KBCategories k ON k.KBCatID = v.KBCatID
  WHERE v.ClientID = $1 AND NOT v.IsDeleted
    AND CASE WHEN $5 = 3 THEN v.ClosedDate ELSE v.ViolationDate END BETWEEN $3 AND $4
  GROUP BY 1 ORDER BY 2 DESC, 1
$$;

CREATE OR REPLACE FUNCTION BoardPacket_GetViolationDetail(p_ClientID integer, p_UserID integer, p_StartDate timestamp,
  p_EndDate timestamp, p_DateFromOption integer)
RETURNS TABLE (ViolationID integer, ViolationNumber varchar, Date timestamp, Category varchar, Location varchar, Status varchar, Notes text)
LANGUAGE sql STABLE AS $$
  SELECT v.ViolationID, coalesce(v.ViolationNumber, v.ViolationID::text)::varchar, v.ViolationDate,
         coalesce(i.ItemName, k.CategoryName)::varchar, trim(coalesce(u.UnitNumber, '') || ' ' || coalesce(u.Address1, ''))::varchar,
         (CASE v.Status WHEN 0 THEN 'Open' WHEN 1 THEN 'Closed' WHEN 2 THEN 'Monitored' WHEN 3 THEN 'Cancelled' WHEN 4 THEN 'Past Due' ELSE 'Other' END)::varchar,
         v.Description
  FROM Violations v LEFT JOIN KBCategories k ON k.KBCatID = v.KBCatID LEFT JOIN KBItems i ON i.KBItemID = v.KBItemID
    LEFT JOIN Units u ON u.UnitID = v.UnitID
  WHERE v.ClientID = $1 AND NOT v.IsDeleted
    AND CASE WHEN $5 = 3 THEN v.ClosedDate ELSE v.ViolationDate END BETWEEN $3 AND $4
  ORDER BY v.ViolationDate, v.ViolationID
$$;

-- The work orders of the period by category, counted by status (MaintenanceStatuses: 0 open, 1 closed, 2 monitored,
-- 3 service request; an open one past its deadline is past due).
CREATE OR REPLACE FUNCTION BoardPacket_GetMaintenanceCategoryBreakdown(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp,
  p_UserID integer, p_DateFromOption integer)
RETURNS TABLE (CategoryName varchar, CategoryCount integer, OpenCount integer, ClosedCount integer, PastDueCount integer,
  MonitoredCount integer, ServiceRequestCount integer, OtherStatusCount integer)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(k.CategoryName, 'Uncategorized')::varchar, count(*)::integer,
         count(*) FILTER (WHERE m.Status = 0 AND NOT coalesce(m.DeadlineDate < LOCALTIMESTAMP, false))::integer,
         count(*) FILTER (WHERE m.Status = 1)::integer,
         count(*) FILTER (WHERE m.Status = 0 AND coalesce(m.DeadlineDate < LOCALTIMESTAMP, false))::integer,
         count(*) FILTER (WHERE m.Status = 2)::integer, count(*) FILTER (WHERE m.Status = 3)::integer,
         count(*) FILTER (WHERE m.Status > 3)::integer
  FROM MaintenanceProblems m LEFT JOIN KBCategories k ON k.KBCatID = m.KBCatID
  WHERE m.ClientID = $1 AND NOT m.IsDeleted AND m.ProblemDate BETWEEN $2 AND $3
  GROUP BY 1 ORDER BY 2 DESC, 1
$$;

CREATE OR REPLACE FUNCTION BoardPacket_GetMaintenanceDetail(p_ClientID integer, p_UserID integer, p_StartDate timestamp,
  p_EndDate timestamp, p_DateFromOption integer)
RETURNS TABLE (ProblemID integer, WorkOrderNumber varchar, Opened timestamp, Category varchar, Location varchar, Status varchar, ProblemStatusText varchar)
LANGUAGE sql STABLE AS $$
  SELECT m.ProblemID, coalesce(m.WorkOrderNumber, m.ProblemID::text)::varchar, m.ProblemDate, k.CategoryName::varchar,
         coalesce(nullif(m.JobLocation, ''), trim(coalesce(u.UnitNumber, '') || ' ' || coalesce(u.Address1, '')))::varchar,
         (CASE m.Status WHEN 0 THEN 'Open' WHEN 1 THEN 'Closed' WHEN 2 THEN 'Monitored' WHEN 3 THEN 'Service Request' ELSE 'Other' END)::varchar,
         ps.Status::varchar
  FROM MaintenanceProblems m LEFT JOIN KBCategories k ON k.KBCatID = m.KBCatID
    LEFT JOIN ProblemStatuses ps ON ps.StatusID = m.ProblemStatusID
    LEFT JOIN Units u ON u.UnitID = m.RefID AND m.RefType = 3
  WHERE m.ClientID = $1 AND NOT m.IsDeleted AND m.ProblemDate BETWEEN $3 AND $4
  ORDER BY m.ProblemDate, m.ProblemID
$$;

-- The architectural applications started in the period by process, counted by primary status
-- (PrimaryArchitecturalStatuses: -2 approved, -3 rejected, any other in process).
CREATE OR REPLACE FUNCTION BoardPacket_GetArchitecturalCategoryBreakdown(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp,
  p_UserID integer, p_DateFromOption integer)
RETURNS TABLE (CategoryName varchar, CategoryCount integer, ApprovedCount integer, InProcessCount integer, RejectedCount integer)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(p.Name, 'Architectural Request')::varchar, count(*)::integer, count(*) FILTER (WHERE a.PrimaryStatus = -2)::integer,
         count(*) FILTER (WHERE coalesce(a.PrimaryStatus, 0) NOT IN (-2, -3))::integer, count(*) FILTER (WHERE a.PrimaryStatus = -3)::integer
  FROM ArchitecturalItems a LEFT JOIN Arc_Processes p ON p.ProcessID = a.ProcessID
  WHERE a.ClientID = $1 AND NOT a.IsDeleted AND a.ProcessStartDate BETWEEN $2 AND $3
  GROUP BY 1 ORDER BY 2 DESC, 1
$$;

CREATE OR REPLACE FUNCTION BoardPacket_GetArchitecturalDetail(p_ClientID integer, p_UserID integer, p_StartDate timestamp,
  p_EndDate timestamp, p_DateFromOption integer)
RETURNS TABLE (ArchitecturalID integer, ApplicationNumber varchar, Submitted timestamp, Type varchar, Location varchar, Status varchar, Notes text)
LANGUAGE sql STABLE AS $$
  SELECT a.ArchitecturalID, a.ArchitecturalID::varchar, a.ProcessStartDate, p.Name::varchar,
         trim(coalesce(u.UnitNumber, '') || ' ' || coalesce(u.Address1, ''))::varchar,
         coalesce(s.StatusText, CASE a.PrimaryStatus WHEN -2 THEN 'Approved' WHEN -3 THEN 'Rejected' ELSE 'In Process' END)::varchar, NULL::text
  FROM ArchitecturalItems a LEFT JOIN Arc_Processes p ON p.ProcessID = a.ProcessID LEFT JOIN Arc_Stages s ON s.StageID = a.StageID
    LEFT JOIN Units u ON u.UnitID = a.UnitID
  WHERE a.ClientID = $1 AND NOT a.IsDeleted AND a.ProcessStartDate BETWEEN $3 AND $4
  ORDER BY a.ProcessStartDate, a.ArchitecturalID
$$;

-- The client's invoices of the period counted by where they stand in the approval workflow.
CREATE OR REPLACE FUNCTION BoardPacket_GetInvoiceStatusSummary(p_ClientID integer, p_UserID integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (StatusText varchar, StatusCount integer)
LANGUAGE sql STABLE AS $$
  SELECT st::varchar, count(*)::integer FROM (
    SELECT CASE WHEN coalesce(i.Voided, false) THEN 'Voided'
                WHEN coalesce(i.Rejected, false) THEN 'Rejected'
                WHEN coalesce(i.OnHold, false) THEN 'On Hold'
                WHEN i.PaymentDate IS NOT NULL THEN 'Paid'
                WHEN coalesce(i.ReadyToPay, false) THEN 'Ready to Pay'
                WHEN coalesce(i.APApproved, false) THEN 'Awaiting Payment'
                WHEN coalesce(i.BoardApproved, false) THEN 'Awaiting AP Approval'
                WHEN coalesce(i.MgrApproved, false) THEN 'Awaiting Board Approval'
                WHEN coalesce(i.Validated, false) THEN 'Awaiting Manager Approval'
                ELSE 'Awaiting Validation' END AS st
    FROM Invoices i WHERE i.ClientID = $1 AND NOT coalesce(i.IsDeleted, false) AND i.InvoiceDate BETWEEN $3 AND $4) x
  GROUP BY st ORDER BY 2 DESC, 1
$$;

-- ===== The homeowner reports (089): one row an account and its primary contact =====
-- Bits sent in an EXEC text arrive as 1/0: such parameters are integers here.

-- A homeowner account with its home, its primary contact (with mailing address, e-mail, phone), its
-- balance and last payment: the columns the homeowner reports and the user report definitions read.
CREATE OR REPLACE VIEW rpt_homeowner_rows AS
  SELECT ua.ClientID, c.ClientCode, c.ClientName, c.AccountNumbersRun, u.GroupID, g.GroupName, g.GroupCode,
         ua.UnitID, ua.UnitAccountID, ua.AccountNumber, ua.PriorAccountNumber, ua.OfficialDeedNames, ua.IsCurrent, ua.StartDate, ua.EndDate,
         0 AS TAcctID, NULL::varchar AS TAcctName,
         ct.ContactID, ct.DisplayName, coalesce(ct.FirstName1, ct.FirstName) AS FirstName, coalesce(ct.LastName1, ct.LastName) AS LastName,
         coalesce(ct.FirstName1, ct.FirstName) AS FirstName1, coalesce(ct.LastName1, ct.LastName) AS LastName1, ct.FirstName2, ct.LastName2,
         ct.Entity, ct.InCareOf, coalesce(ct.Email1, ct.Email) AS Email, coalesce(ct.OptOut, false) AS OptOut, ct.DOB1 AS BirthDate, ct.DOB2 AS BirthDate2,
         (SELECT p.Number FROM LinkPhone lp JOIN Phones p ON p.PhoneID = lp.PhoneID AND NOT p.IsDeleted
           WHERE lp.RefType = 24 AND lp.RefID = ct.ContactID ORDER BY p.IsPrimary DESC, p.PhoneID LIMIT 1) AS Phone,
         coalesce(l.IsOwner, true) AS IsOwner, coalesce(l.IsOccupant, false) AS IsOccupant, coalesce(l.IsRenter, false) AS IsRenter,
         coalesce(l.IsPrimary, true) AS IsPrimary, ct.DisplayName AS PrimaryOwner,
         CASE WHEN coalesce(ct.SameAsUnit, true) THEN u.Address1 ELSE ct.Address1 END AS MailingAddress1,
         CASE WHEN coalesce(ct.SameAsUnit, true) THEN u.Address2 ELSE ct.Address2 END AS MailingAddress2,
         CASE WHEN coalesce(ct.SameAsUnit, true) THEN u.UnitNumber ELSE ct.UnitNumber END AS MailingAddressUnitNumber,
         CASE WHEN coalesce(ct.SameAsUnit, true) THEN u.City ELSE ct.City END AS MailingCity,
         CASE WHEN coalesce(ct.SameAsUnit, true) THEN u.State ELSE ct.State END AS MailingState,
         CASE WHEN coalesce(ct.SameAsUnit, true) THEN u.ZipCode ELSE ct.ZipCode END AS MailingZipCode,
         CASE WHEN coalesce(ct.SameAsUnit, true) THEN u.Country ELSE ct.Country END AS MailingCountry,
         u.UnitNumber, u.LotNumber, u.Block, u.Address1, u.Address2, u.City, u.State, u.ZipCode, u.Country, u.ParcelNumber, u.FilingNumber,
         u.AnnexDate, u.DistrictNumber, u.DriveOrder, ua.NextDuesAmount, u.ParkingSpaces, u.BillableSQFT, u.PercentOwnership, coalesce(u.Vacant, false) AS Vacant,
         u.VacancyChangeDate, u.RequiredWorkingCapital, u.WorkingCapitalBalance, coalesce(u.IsHOARental, false) AS IsHOARental,
         EXISTS (SELECT 1 FROM LinkContactToUnitAccount r WHERE r.UnitAccountID = ua.UnitAccountID AND r.IsRenter AND NOT r.IsDeleted) AS HasRenter,
         ua_balance(ua.UnitAccountID) AS Balance, ua_balance(ua.UnitAccountID) AS CurrentAccountBalance,
         (SELECT t.PostingDate FROM ARTransactions t WHERE t.UnitAccountID = ua.UnitAccountID AND NOT t.IsDeleted AND t.Amount < 0 ORDER BY t.PostingDate DESC LIMIT 1) AS LastPaymentDate,
         (SELECT -t.Amount FROM ARTransactions t WHERE t.UnitAccountID = ua.UnitAccountID AND NOT t.IsDeleted AND t.Amount < 0 ORDER BY t.PostingDate DESC LIMIT 1) AS LastPaymentAmount,
         CASE WHEN ua.IsCurrent THEN 'Current' ELSE 'Prior' END AS Status, ast.AlternateStatus,
         lg.UserName, lg.Password
  FROM UnitAccounts ua JOIN Units u ON u.UnitID = ua.UnitID AND NOT u.IsDeleted
    JOIN Clients c ON c.ClientID = ua.ClientID
    LEFT JOIN Groups g ON g.GroupID = u.GroupID
    LEFT JOIN LATERAL (SELECT * FROM LinkContactToUnitAccount x WHERE x.UnitAccountID = ua.UnitAccountID AND NOT x.IsDeleted
                       ORDER BY x.IsPrimary DESC, x.IsOwner DESC, x.UnitAccountContactID LIMIT 1) l ON true
    LEFT JOIN Contacts ct ON ct.ContactID = l.ContactID
    LEFT JOIN AlternateStatuses ast ON ast.AlternateStatusID = ua.AlternateStatusID
    LEFT JOIN Logins lg ON lg.LoginID = ct.LoginID1 AND NOT lg.IsDeleted
  WHERE NOT ua.IsDeleted;

-- HomeownerReport: "EXEC [LoadHomeownerReportData] <ClientID>, <OverridePhoneEmail 1/0>" -> the client's accounts.
CREATE OR REPLACE FUNCTION LoadHomeownerReportData(p_ClientID integer, p_OverridePhoneEmail integer) RETURNS SETOF rpt_homeowner_rows
LANGUAGE sql STABLE AS $$
  SELECT * FROM rpt_homeowner_rows r WHERE r.ClientID = $1 ORDER BY r.LotNumber, r.UnitNumber, r.IsCurrent DESC, r.StartDate
$$;

-- HomeOwnerResaleReport: "RPT_LoadHomeownerResaleReportData" (ClientID, StartDate, EndDate, UseProcessDateInstead) -> the
-- accounts of the client that began (changed hands) in the period.
CREATE OR REPLACE FUNCTION RPT_LoadHomeownerResaleReportData(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp,
  p_UseProcessDateInstead boolean) RETURNS SETOF rpt_homeowner_rows
LANGUAGE sql STABLE AS $$
  SELECT r.* FROM rpt_homeowner_rows r JOIN UnitAccounts ua ON ua.UnitAccountID = r.UnitAccountID
  WHERE r.ClientID = $1 AND CASE WHEN coalesce($4, false) THEN coalesce(ua.LastModified, r.StartDate) ELSE r.StartDate END BETWEEN $2 AND $3
  ORDER BY r.StartDate, r.LotNumber, r.UnitNumber
$$;

-- ContactBasedReport: "EXEC [LoadContactHomeownerReportData] <ClientID>" -> every contact of the client's accounts.
CREATE OR REPLACE FUNCTION LoadContactHomeownerReportData(p_ClientID integer)
RETURNS TABLE (ContactID integer, UnitAccountID integer, UnitID integer, AccountNumber varchar, DisplayName varchar, Email varchar,
  PrimaryPhone varchar, IsCurrent boolean, IsOwner boolean, IsRenter boolean, IsOccupant boolean, IsPrimary boolean,
  UnitNumber varchar, LotNumber integer, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar)
LANGUAGE sql STABLE AS $$
  SELECT cr.ContactID, cr.UnitAccountID, cr.UnitID, ua.AccountNumber::varchar, cr.DisplayName::varchar, cr.Email1::varchar, cr.PrimaryPhone::varchar,
         cr.IsCurrent, coalesce(cr.IsOwner, false), coalesce(cr.Renter, false), coalesce(cr.IsOccupant, false), coalesce(cr.IsPrimary, false),
         u.UnitNumber::varchar, u.LotNumber, u.Address1::varchar, u.Address2::varchar, u.City::varchar, u.State::varchar, u.ZipCode::varchar
  FROM contact_rows cr JOIN UnitAccounts ua ON ua.UnitAccountID = cr.UnitAccountID JOIN Units u ON u.UnitID = cr.UnitID
  WHERE cr.ClientID = $1 ORDER BY u.LotNumber, u.UnitNumber, cr.IsPrimary DESC, cr.DisplayName
$$;

-- ===== Owner ledgers (OwnerLedgerOutput) =====

-- "EXEC [LoadAllClientARTransactionsForLedgers] <ClientID>" -> every AR transaction of the client's accounts.
CREATE OR REPLACE FUNCTION LoadAllClientARTransactionsForLedgers(p_ClientID integer)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, TAcctID integer, PostingDate timestamp, PostingCode varchar,
  Description varchar, RefNumber varchar, Amount numeric)
LANGUAGE sql STABLE AS $$
  SELECT t.ARTransactionID, t.UnitAccountID, t.TAcctID, t.PostingDate, pc.PostingCode::varchar,
         coalesce(nullif(t.Description, ''), pc.LineItemDescription)::varchar, t.RefNumber::varchar, t.Amount
  FROM ARTransactions t JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID
    LEFT JOIN PostingCodes pc ON pc.PostingCodeID = t.PostingCodeID
  WHERE ua.ClientID = $1 AND NOT t.IsDeleted ORDER BY t.UnitAccountID, t.PostingDate, t.ARTransactionID
$$;

-- "EXEC [LoadUnitAccountBalancesForLedgersByClient] <ClientID>, <EndDate>, <TAcctID>, <CombineTAccts 1/0>" -> each
-- account of the client with each of its transaction accounts (TAcctID 0: all the client's), its home, its primary
-- contact's mailing address and its balance at the end date (all transaction accounts together when combined).
CREATE OR REPLACE FUNCTION LoadUnitAccountBalancesForLedgersByClient(p_ClientID integer, p_EndDate timestamp, p_TAcctID integer, p_CombineTAccts integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, TAcctID integer, TAcctName varchar, IsCurrent boolean, DisplayName varchar,
  FirstName1 varchar, LastName1 varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar, UnitNumber varchar,
  UnitAddress1 varchar, UnitAddress2 varchar, UnitCity varchar, UnitState varchar, UnitZipCode varchar, UnitUnitNumber varchar,
  UnitLotNumber integer, Balance numeric)
LANGUAGE sql STABLE AS $$
  SELECT r.UnitAccountID, r.AccountNumber::varchar, l.TAcctID, ta.TAcctName::varchar, r.IsCurrent, r.DisplayName::varchar,
         r.FirstName1::varchar, r.LastName1::varchar, r.MailingAddress1::varchar, r.MailingAddress2::varchar, r.MailingCity::varchar,
         r.MailingState::varchar, r.MailingZipCode::varchar, r.MailingAddressUnitNumber::varchar,
         r.Address1::varchar, r.Address2::varchar, r.City::varchar, r.State::varchar, r.ZipCode::varchar, r.UnitNumber::varchar, r.LotNumber,
         ua_balance(r.UnitAccountID, $2 + interval '1 day', CASE WHEN coalesce($4, 0) <> 0 THEN NULL ELSE l.TAcctID END)
  FROM rpt_homeowner_rows r JOIN LinkClientToTransactionAccount l ON l.ClientID = r.ClientID AND NOT coalesce(l.IsDeleted, false)
    JOIN TransactionAccounts ta ON ta.TAcctID = l.TAcctID
  WHERE r.ClientID = $1 AND (coalesce($3, 0) = 0 OR l.TAcctID = $3)
  ORDER BY r.AccountNumber, l.TAcctID
$$;

-- ===== Commitments (clsCommitments) and other lists of all associations =====

-- ClientLockboxReport: "EXEC [GetLockboxCodeReportData]" -> each client's lockbox codes (of its lockbox posting codes).
CREATE OR REPLACE FUNCTION GetLockboxCodeReportData()
RETURNS TABLE (ClientID integer, ClientName varchar, ClientCode varchar, LockboxCode varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, c.ClientCode::varchar, pc.LockboxCode::varchar
  FROM Clients c JOIN PostingCodes pc ON pc.ClientID = c.ClientID AND NOT coalesce(pc.IsDeleted, false)
    AND coalesce(pc.LockboxCode, '') <> ''
  WHERE NOT c.IsDeleted ORDER BY c.ClientName, pc.LockboxCode
$$;

-- ClientClosingReport: "EXEC [RPT_ClosingPeriods]" -> each client with each of its closings (ClosingType 0 AR,
-- 1 AP, 2 GL; a client with none has one row with no type).
CREATE OR REPLACE FUNCTION RPT_ClosingPeriods()
RETURNS TABLE (ClientID integer, ClientName varchar, ClientCode varchar, ClosingType integer, ClosingDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, c.ClientCode::varchar, cc.ClosingType, cc.ClosingDate
  FROM Clients c LEFT JOIN ClientClosings cc ON cc.ClientID = c.ClientID AND NOT coalesce(cc.IsDeleted, false)
  WHERE NOT c.IsDeleted ORDER BY c.ClientName, c.ClientID, cc.ClosingType, cc.ClosingDate
$$;

-- ActiveClientUnitCountReport: "RPT_ActiveClientUnitCountData" (UserID) -> each client with its count of homes.
CREATE OR REPLACE FUNCTION RPT_ActiveClientUnitCountData(p_UserID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, Active varchar, IsTrainingClient boolean, UnitCount integer)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, coalesce(c.Active, CASE WHEN coalesce(c.InActive, false) THEN 'No' ELSE 'Yes' END)::varchar,
         coalesce(c.IsTrainingClient, false),
         (SELECT count(*)::integer FROM Units u WHERE u.ClientID = c.ClientID AND NOT u.IsDeleted AND NOT coalesce(u.InActive, false))
  FROM Clients c WHERE NOT c.IsDeleted ORDER BY c.ClientName
$$;

-- HomeApprovedBudgetsReport: "EXEC [RPT_GetApprovedBudgetsByYear] <Year>" -> each client with its approved budget of the year.
CREATE OR REPLACE FUNCTION RPT_GetApprovedBudgetsByYear(p_Year integer)
RETURNS TABLE (ClientID integer, ClientName varchar, BudgetName varchar, HasBudget boolean)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, b.Name::varchar, b.BudgetID IS NOT NULL
  FROM Clients c LEFT JOIN LATERAL (SELECT * FROM Budgets x WHERE x.ClientID = c.ClientID AND x.Year = $1 AND x.Approved AND NOT x.IsDeleted
                                    ORDER BY x.BudgetID DESC LIMIT 1) b ON true
  WHERE NOT c.IsDeleted ORDER BY c.ClientName
$$;

-- ===== Reports of homes and their people (pets, vehicles, contacts, keys, photos) =====

-- UnitReport: "EXEC [LoadUnitReportData] <ClientID>" -> the client's homes with their current account.
CREATE OR REPLACE FUNCTION LoadUnitReportData(p_ClientID integer) RETURNS SETOF rpt_homeowner_rows
LANGUAGE sql STABLE AS $$
  SELECT * FROM rpt_homeowner_rows r WHERE r.ClientID = $1 AND r.IsCurrent ORDER BY r.LotNumber, r.UnitNumber
$$;

-- PetReport: "EXEC GetPetData <ClientID>" -> the pets of the client's homes' contacts.
CREATE OR REPLACE FUNCTION GetPetData(p_ClientID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, Owner varchar, UnitNumber varchar, Address1 varchar, AccountNumber varchar,
  Type varchar, Name varchar, Breed varchar, Size varchar, LicenseNumber varchar, Notes text)
LANGUAGE sql STABLE AS $$
  SELECT r.ClientID, r.ClientName::varchar, r.DisplayName::varchar, coalesce(nullif(r.UnitNumber, ''), r.Address1)::varchar, r.Address1::varchar,
         r.AccountNumber::varchar, p.Type::varchar, p.Name::varchar, p.Breed::varchar, p.Size::varchar, p.LicenseNumber::varchar, p.Notes::text
  FROM Pets p JOIN contact_rows cr ON cr.ContactID = p.ContactID JOIN rpt_homeowner_rows r ON r.UnitAccountID = cr.UnitAccountID
  WHERE r.ClientID = $1 AND NOT p.IsDeleted AND r.IsCurrent ORDER BY r.LotNumber, r.UnitNumber, p.Name
$$;

-- OwnerRosterReport, VehicleReport: "EXEC GetVehicleReportData <ClientID>" -> the vehicles of the client's current accounts.
CREATE OR REPLACE FUNCTION GetVehicleReportData(p_ClientID integer)
RETURNS TABLE (VehicleID integer, UnitID integer, UnitNumber varchar, Address1 varchar, DisplayName varchar, IsOwner boolean,
  PrimaryUserName varchar, ParkingSpace varchar, Vehicle varchar, Make varchar, Model varchar, Year varchar, Color varchar,
  License varchar, Sticker varchar)
LANGUAGE sql STABLE AS $$
  SELECT v.VehicleID, r.UnitID, coalesce(nullif(r.UnitNumber, ''), r.Address1)::varchar, r.Address1::varchar, r.DisplayName::varchar, r.IsOwner,
         v.PrimaryUserName::varchar, v.ParkingSpace::varchar, trim(concat_ws(' ', v.Year, v.Color, v.Make, v.Model))::varchar,
         v.Make::varchar, v.Model::varchar, v.Year::varchar, v.Color::varchar, v.License::varchar, v.Sticker::varchar
  FROM Vehicles v JOIN rpt_homeowner_rows r ON r.UnitAccountID = v.UnitAccountID
  WHERE r.ClientID = $1 AND NOT v.IsDeleted AND r.IsCurrent ORDER BY r.LotNumber, r.UnitNumber, v.VehicleID
$$;

-- OwnerRosterReport: "EXEC [RPT_GetOwnerRosterReportData] <ClientID>, <EndDate>" -> each home with its owner and its renter
-- as of the date (addresses, e-mail, first phone).
CREATE OR REPLACE FUNCTION RPT_GetOwnerRosterReportData(p_ClientID integer, p_EndDate timestamp)
RETURNS TABLE (UnitID integer, UnitUnitNumber varchar, IsRenter boolean,
  OwnerDisplayName varchar, OwnerAddress1 varchar, OwnerAddress2 varchar, OwnerCity varchar, OwnerState varchar, OwnerZipCode varchar,
  OwnerEmail varchar, OwnerAreaCode varchar, OwnerPhone varchar, OwnerExt varchar, OwnerPhoneType varchar,
  RenterDisplayName varchar, RenterAddress1 varchar, RenterAddress2 varchar, RenterCity varchar, RenterState varchar, RenterZipCode varchar,
  RenterAreaCode varchar, RenterPhone varchar, RenterExt varchar, RenterPhoneType varchar)
LANGUAGE sql STABLE AS $$
  SELECT r.UnitID, coalesce(nullif(r.UnitNumber, ''), r.Address1)::varchar, rt.ContactID IS NOT NULL,
         r.DisplayName::varchar, r.MailingAddress1::varchar, r.MailingAddress2::varchar, r.MailingCity::varchar, r.MailingState::varchar,
         r.MailingZipCode::varchar, r.Email::varchar, op.AreaCode::varchar, op.Number::varchar, op.Extension::varchar, op.PhoneType::varchar,
         rt.DisplayName::varchar, rt.Address1::varchar, rt.Address2::varchar, rt.City::varchar, rt.State::varchar, rt.ZipCode::varchar,
         rp.AreaCode::varchar, rp.Number::varchar, rp.Extension::varchar, rp.PhoneType::varchar
  FROM rpt_homeowner_rows r
    LEFT JOIN LATERAL (SELECT p.AreaCode, p.Number, p.Extension, pt.PhoneType FROM LinkPhone lp JOIN Phones p ON p.PhoneID = lp.PhoneID AND NOT p.IsDeleted
                       LEFT JOIN PhoneTypes pt ON pt.PhoneTypeID = p.PhoneTypeID
                       WHERE lp.RefType = 24 AND lp.RefID = r.ContactID ORDER BY p.IsPrimary DESC, p.PhoneID LIMIT 1) op ON true
    LEFT JOIN LATERAL (SELECT c.* FROM LinkContactToUnitAccount l JOIN Contacts c ON c.ContactID = l.ContactID AND NOT c.IsDeleted
                       WHERE l.UnitAccountID = r.UnitAccountID AND l.IsRenter AND NOT l.IsDeleted
                         AND (l.RentalEndDate IS NULL OR l.RentalEndDate >= $2) ORDER BY l.UnitAccountContactID LIMIT 1) rt ON true
    LEFT JOIN LATERAL (SELECT p.AreaCode, p.Number, p.Extension, pt.PhoneType FROM LinkPhone lp JOIN Phones p ON p.PhoneID = lp.PhoneID AND NOT p.IsDeleted
                       LEFT JOIN PhoneTypes pt ON pt.PhoneTypeID = p.PhoneTypeID
                       WHERE lp.RefType = 24 AND lp.RefID = rt.ContactID ORDER BY p.IsPrimary DESC, p.PhoneID LIMIT 1) rp ON true
  WHERE r.ClientID = $1 AND r.StartDate <= $2 AND (r.EndDate IS NULL OR r.EndDate >= $2 OR r.IsCurrent)
  ORDER BY r.LotNumber, r.UnitNumber
$$;

-- EmergencyContactReport: "EXEC [LoadEmergencyContactReportData] <ClientID>" -> the emergency contacts of the current accounts.
CREATE OR REPLACE FUNCTION LoadEmergencyContactReportData(p_ClientID integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitNumber varchar, Address1 varchar, Name varchar, Relationship varchar,
  PrimaryPhone varchar, SecondaryPhone varchar, Email varchar)
LANGUAGE sql STABLE AS $$
  SELECT r.UnitAccountID, r.AccountNumber::varchar, coalesce(nullif(r.UnitNumber, ''), r.Address1)::varchar, r.Address1::varchar, e.Name::varchar,
         e.Relationship::varchar, e.PrimaryPhone::varchar, e.SecondaryPhone::varchar, e.Email::varchar
  FROM EmergencyContacts e JOIN rpt_homeowner_rows r ON r.UnitAccountID = e.UnitAccountID
  WHERE r.ClientID = $1 AND NOT e.IsDeleted AND r.IsCurrent ORDER BY r.LotNumber, r.UnitNumber, e.DisplayOrder
$$;

-- ParkingReport: "EXEC [LoadParkingReportData] <ClientID>" -> each current home's parking spaces, owner and renter with phones.
CREATE OR REPLACE FUNCTION LoadParkingReportData(p_ClientID integer)
RETURNS TABLE (UnitID integer, UnitNumber varchar, ParkingSpaces varchar, DisplayName varchar, HomePhone varchar, CellPhone varchar,
  RenterDisplayName varchar, RenterHomePhone varchar, RenterCellPhone varchar)
LANGUAGE sql STABLE AS $$
  SELECT o.UnitID, o.UnitUnitNumber, u.ParkingSpaces::varchar, o.OwnerDisplayName, o.OwnerPhone,
         (SELECT p.Number FROM LinkPhone lp JOIN Phones p ON p.PhoneID = lp.PhoneID AND NOT p.IsDeleted JOIN PhoneTypes pt ON pt.PhoneTypeID = p.PhoneTypeID
          WHERE lp.RefType = 24 AND lp.RefID = r.ContactID AND pt.PhoneType ILIKE '%cell%' LIMIT 1)::varchar,
         o.RenterDisplayName, o.RenterPhone, NULL::varchar
  FROM RPT_GetOwnerRosterReportData($1, LOCALTIMESTAMP) o JOIN Units u ON u.UnitID = o.UnitID
    JOIN rpt_homeowner_rows r ON r.UnitID = o.UnitID AND r.IsCurrent
$$;

-- PassBadgeKeyReport: "EXEC [GetPassBadgeKeyReportDataByType] <ClientID>, <TypeID>" -> the passes, badges and keys of that
-- type (0: all) issued for the client's accounts.
CREATE OR REPLACE FUNCTION GetPassBadgeKeyReportDataByType(p_ClientID integer, p_TypeID integer)
RETURNS TABLE (PBKID integer, UnitID integer, Address varchar, LotNumber integer, IsCurrent boolean, PrimaryOwner varchar, PBKType varchar,
  SerialNumber varchar, IssuedTo varchar, IsOwner boolean, IssuedDate timestamp, Expires timestamp)
LANGUAGE sql STABLE AS $$
  SELECT k.PBKID, r.UnitID, trim(concat_ws(' ', r.UnitNumber, r.Address1))::varchar, r.LotNumber, r.IsCurrent, r.DisplayName::varchar,
         t.TypeName::varchar, k.SerialNumber::varchar, k.IssuedTo::varchar, coalesce(k.IssuedTo = r.DisplayName, false), k.IssuedDate, k.Expires
  FROM PassBadgeKeys k JOIN rpt_homeowner_rows r ON r.UnitAccountID = k.UnitAccountID
    LEFT JOIN PassBadgeKeyTypes t ON t.TypeID = k.Type
  WHERE r.ClientID = $1 AND NOT k.IsDeleted AND (coalesce($2, 0) = 0 OR k.Type = $2)
  ORDER BY r.LotNumber, r.UnitNumber, r.UnitID, k.PBKID
$$;

-- DriveOrderList: "EXEC LoadDriveOrderData <GroupID>" -> the group's homes in drive order with their owner and whether
-- they have open violations (Compliance) or open work orders (Maintenance).
CREATE OR REPLACE FUNCTION LoadDriveOrderData(p_GroupID integer)
RETURNS TABLE (UnitID integer, DriveOrder integer, LotNumber integer, Address varchar, DisplayName varchar, Compliance integer, Maintenance integer)
LANGUAGE sql STABLE AS $$
  SELECT u.UnitID, u.DriveOrder, u.LotNumber, trim(concat_ws(' ', u.UnitNumber, u.Address1))::varchar, r.DisplayName::varchar,
         (SELECT count(*)::integer FROM Violations v WHERE v.UnitID = u.UnitID AND NOT v.IsDeleted AND v.Status NOT IN (1, 3)),
         (SELECT count(*)::integer FROM MaintenanceProblems m WHERE m.RefType = 3 AND m.RefID = u.UnitID AND NOT m.IsDeleted AND m.Status <> 1)
  FROM Units u LEFT JOIN rpt_homeowner_rows r ON r.UnitID = u.UnitID AND r.IsCurrent
  WHERE u.GroupID = $1 AND NOT u.IsDeleted ORDER BY u.DriveOrder, u.LotNumber, u.UnitNumber
$$;

-- UnitPhotoReport: "EXEC [RPT_UnitPhotoReport] <ClientID>, <ShowAllUnits 1/0>" -> the client's homes with their count of photos
-- (only those with photos unless all are asked for).
CREATE OR REPLACE FUNCTION RPT_UnitPhotoReport(p_ClientID integer, p_ShowAllUnits integer)
RETURNS TABLE (UnitID integer, UnitNumber varchar, LotNumber integer, Address1 varchar, Address2 varchar, Count integer)
LANGUAGE sql STABLE AS $$
  SELECT * FROM (
    SELECT u.UnitID, u.UnitNumber::varchar, u.LotNumber, u.Address1::varchar, u.Address2::varchar,
           (SELECT count(*)::integer FROM PicRecs p WHERE p.RefType = 3 AND p.RefID = u.UnitID AND NOT p.IsDeleted) AS Count
    FROM Units u WHERE u.ClientID = $1 AND NOT u.IsDeleted) x
  WHERE coalesce($2, 0) <> 0 OR x.Count > 0 ORDER BY x.LotNumber, x.UnitNumber
$$;

-- ===== ACH reports =====

-- ACHReport: "EXEC [GetACHReportData] <ClientID>, <Recurring>, <Manual>, <OneTime>, <Active>, <Inactive> (1/0), <UserID>" -> the
-- client's ACH payment plans of the kinds asked for, with the bank account of their definition.
CREATE OR REPLACE FUNCTION GetACHReportData(p_ClientID integer, p_Recurring integer, p_Manual integer, p_OneTime integer,
  p_Active integer, p_Inactive integer, p_UserID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, UnitAccountID integer, AccountNumber varchar, IsCurrent boolean, Name varchar,
  PlanName varchar, Address1 varchar, RoutingNumber varchar, BankAccountNumber varchar, StartDate timestamp, EndDate timestamp,
  Recurring boolean, Manual boolean, OneTime boolean, Active boolean)
LANGUAGE sql STABLE AS $$
  SELECT r.ClientID, r.ClientName::varchar, r.UnitAccountID, r.AccountNumber::varchar, r.IsCurrent, coalesce(d.Name, r.DisplayName)::varchar,
         p.Name::varchar, trim(concat_ws(' ', r.UnitNumber, r.Address1))::varchar, d.RoutingNumber::varchar, d.AccountNumber::varchar,
         p.StartDate, p.EndDate, coalesce(p.PaymentPlanType, 0) = 0 AND NOT coalesce(p.IsManual, false), coalesce(p.IsManual, false),
         coalesce(p.PaymentPlanType, 0) = 1, coalesce(p.IsActive, false)
  FROM ACHPaymentPlans p JOIN ACHDefinitions d ON d.ACHDefinitionID = p.ACHDefinitionID
    JOIN rpt_homeowner_rows r ON r.UnitAccountID = p.UnitAccountID
  WHERE r.ClientID = $1 AND NOT p.IsDeleted
    AND ((coalesce($2, 0) <> 0 AND coalesce(p.PaymentPlanType, 0) = 0 AND NOT coalesce(p.IsManual, false))
      OR (coalesce($3, 0) <> 0 AND coalesce(p.IsManual, false)) OR (coalesce($4, 0) <> 0 AND coalesce(p.PaymentPlanType, 0) = 1))
    AND ((coalesce($5, 0) <> 0 AND coalesce(p.IsActive, false)) OR (coalesce($6, 0) <> 0 AND NOT coalesce(p.IsActive, false)))
  ORDER BY r.AccountNumber, p.StartDate
$$;

-- AchAndCynoViaScheduledPaymentReport: "EXEC [GetHomeOwnersRecurringACHByClient] <ClientID>, <IncludeInactiveOwners>" -> the
-- client's accounts with an active recurring ACH plan (prior owners' too when asked).
CREATE OR REPLACE FUNCTION GetHomeOwnersRecurringACHByClient(p_ClientID integer, p_IncludeInactiveOwners integer)
RETURNS TABLE (ClientID integer, ClientName varchar, UnitAccountID integer, AccountNumber varchar, HomeownerName varchar, IsCurrent boolean, EndDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT r.ClientID, r.ClientName::varchar, r.UnitAccountID, r.AccountNumber::varchar, r.DisplayName::varchar, r.IsCurrent, r.EndDate
  FROM ACHPaymentPlans p JOIN rpt_homeowner_rows r ON r.UnitAccountID = p.UnitAccountID
  WHERE r.ClientID = $1 AND NOT p.IsDeleted AND coalesce(p.IsActive, false) AND (r.IsCurrent OR coalesce($2, 0) <> 0)
  ORDER BY 4
$$;

-- ACHPendingPaymentReport: "EXEC [GetPendingACHBatchReport] <ACHBatchID>" -> the homeowner payments of the batch.
CREATE OR REPLACE FUNCTION GetPendingACHBatchReport(p_ACHBatchID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, AccountNumber varchar, PriorAccountNumber varchar, LotNumber integer, UnitNumber varchar,
  DisplayName varchar, Address1 varchar, RoutingNumber varchar, BankAccountNumber varchar, PostingDate timestamp, Amount numeric)
LANGUAGE sql STABLE AS $$
  SELECT r.ClientID, r.ClientName::varchar, r.AccountNumber::varchar, r.PriorAccountNumber::varchar, r.LotNumber, r.UnitNumber::varchar,
         r.DisplayName::varchar, r.Address1::varchar, d.RoutingNumber::varchar, d.AccountNumber::varchar, b.PostingDate, b.Amount
  FROM ACHBatchPayments b JOIN rpt_homeowner_rows r ON r.UnitAccountID = b.UnitAccountID
    LEFT JOIN ACHDefinitions d ON d.ACHDefinitionID = b.ACHDefinitionID
  WHERE b.ACHBatchID = $1 AND NOT b.IsDeleted ORDER BY r.ClientName, r.ClientID, r.AccountNumber
$$;

-- OutgoingACHPendingPaymentReport: "EXEC [GetPendingOutgoingACHBatchReport] <ACHBatchID>" -> the payments to payees of the batch.
CREATE OR REPLACE FUNCTION GetPendingOutgoingACHBatchReport(p_ACHBatchID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, PayeeName varchar, PostingDate timestamp, Amount numeric)
LANGUAGE sql STABLE AS $$
  SELECT i.ClientID, c.ClientName::varchar, coalesce(p.PayeeName, ap_payeename(i.PayeeType, i.PayeeID))::varchar,
         coalesce(p.PaymentDate, b.ACHBatchDate), i.Amount
  FROM PaymentACHBatchItems i JOIN PaymentACHBatch b ON b.ACHBatchID = i.ACHBatchID JOIN Clients c ON c.ClientID = i.ClientID
    LEFT JOIN Payments p ON p.PaymentID = i.PaymentID
  WHERE i.ACHBatchID = $1 AND NOT i.IsDeleted ORDER BY c.ClientName, i.ClientID
$$;

-- ACHBatchRun: "REPORTS_ACHBatchRun" (StartDate, EndDate) -> each client's homeowner ACH batches of the period: count and total.
CREATE OR REPLACE FUNCTION REPORTS_ACHBatchRun(p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (ClientName varchar, ACHBatchDate timestamp, Committed boolean, Transactions integer, Total numeric)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientName::varchar, b.ACHBatchDate, coalesce(b.Committed, false), count(*)::integer, sum(p.Amount)
  FROM ACHBatch b JOIN ACHBatchPayments p ON p.ACHBatchID = b.ACHBatchID AND NOT p.IsDeleted JOIN Clients c ON c.ClientID = p.ClientID
  WHERE NOT b.IsDeleted AND b.ACHBatchDate BETWEEN $1 AND $2
  GROUP BY c.ClientName, b.ACHBatchID, b.ACHBatchDate, b.Committed ORDER BY b.ACHBatchDate, c.ClientName
$$;

-- ===== Violation and work order reports, fines, the knowledge base's use =====

-- ViolationReport: "EXEC ViolationsReport <UnitID>, <GroupID>, <ClientID>, <DivisionID>, <AllExceptClosed>, <AwaitingPrinting>, <Open>,
-- <PastDue>, <Monitored>, <Closed>, <ByPassed>, <AllDates> (1/0), <DateStart>, <DateEnd>, <InspectorID>, <KBCatID>, <KBItemID>,
-- <DateFromOption>, <RefID>, <ShowInactiveClients>, <ShowNonBoardOK> (1/0), <SortOrder 0 asc / 1 desc>" -> the violations that pass
-- the filters (0 in an ID: any), with their home, owner, category and item, last action and notes. Status: 0 open, 1 closed,
-- 2 monitored, 3 cancelled, 4 past due; the dates are the violation's (DateFromOption 3: its closing).
CREATE OR REPLACE FUNCTION ViolationsReport(p_UnitID integer, p_GroupID integer, p_ClientID integer, p_DivisionID integer,
  p_AllExceptClosed integer, p_AwaitingPrinting integer, p_Open integer, p_PastDue integer, p_Monitored integer, p_Closed integer,
  p_ByPassed integer, p_AllDates integer, p_DateStart timestamp, p_DateEnd timestamp, p_InspectorID integer, p_KBCatID integer,
  p_KBItemID integer, p_DateFromOption integer, p_RefID integer, p_ShowInactiveClients integer, p_ShowNonBoardOK integer, p_SortOrder integer)
RETURNS TABLE (ViolationID integer, ViolationNumber varchar, ViolationDate timestamp, DueDate timestamp, Status integer, ClientID integer,
  ClientName varchar, GroupName varchar, UnitID integer, UnitNumber varchar, Address varchar, DisplayName varchar, PreferredLanguage varchar,
  CategoryName varchar, ItemName varchar, RequiredAction text, AllNotes text)
LANGUAGE sql STABLE AS $$
  SELECT v.ViolationID, coalesce(v.ViolationNumber, v.ViolationID::text)::varchar, v.ViolationDate, NULL::timestamp, v.Status, v.ClientID,
         c.ClientName::varchar, g.GroupName::varchar, v.UnitID, u.UnitNumber::varchar, u.Address1::varchar, r.DisplayName::varchar,
         (SELECT lg.Name FROM Contacts ct JOIN Languages lg ON lg.LanguageID = ct.PreferredLanguageID WHERE ct.ContactID = r.ContactID)::varchar,
         k.CategoryName::varchar, i.ItemName::varchar, coalesce(v.RequiredAction, i.RequiredAction)::text,
         (SELECT string_agg(n.Note, E'\n' ORDER BY n.NoteDate) FROM Notes n WHERE n.RefType = 5 AND n.RefID = v.ViolationID AND NOT n.IsDeleted)
  FROM Violations v JOIN Clients c ON c.ClientID = v.ClientID
    LEFT JOIN Units u ON u.UnitID = v.UnitID LEFT JOIN Groups g ON g.GroupID = coalesce(v.GroupID, u.GroupID)
    LEFT JOIN rpt_homeowner_rows r ON r.UnitAccountID = v.UnitAccountID
    LEFT JOIN KBCategories k ON k.KBCatID = v.KBCatID LEFT JOIN KBItems i ON i.KBItemID = v.KBItemID
  WHERE NOT v.IsDeleted
    AND (coalesce($1, 0) = 0 OR v.UnitID = $1) AND (coalesce($2, 0) = 0 OR coalesce(v.GroupID, u.GroupID) = $2)
    AND (coalesce($3, 0) = 0 OR v.ClientID = $3) AND (coalesce($4, 0) = 0 OR c.DivisionID = $4)
    AND (coalesce($20, 0) <> 0 OR NOT coalesce(c.InActive, false))
    AND ((coalesce($5, 0) <> 0 AND v.Status <> 1) OR (coalesce($6, 0) <> 0 AND coalesce(v.Print, false))
      OR (coalesce($7, 0) <> 0 AND v.Status = 0) OR (coalesce($8, 0) <> 0 AND v.Status = 4)
      OR (coalesce($9, 0) <> 0 AND v.Status = 2) OR (coalesce($10, 0) <> 0 AND v.Status = 1))
    AND (coalesce($12, 0) <> 0 OR CASE WHEN $18 = 3 THEN v.ClosedDate ELSE v.ViolationDate END BETWEEN $13 AND $14)
    AND (coalesce($15, 0) = 0 OR v.InspectorID = $15) AND (coalesce($16, 0) = 0 OR v.KBCatID = $16)
    AND (coalesce($17, 0) = 0 OR v.KBItemID = $17) AND (coalesce($19, 0) = 0 OR v.UnitAccountID = $19)
  ORDER BY CASE WHEN coalesce($22, 1) = 0 THEN v.ViolationDate END, v.ViolationDate DESC, v.ViolationID
$$;

-- MaintenanceReport: "EXEC MaintenanceReport <RefType>, <RefID>, <GroupID>, <ClientID>, <DivisionID>, <All>, <AwaitingPrinting>, <Open>,
-- <PastDue>, <Monitored>, <ServiceRequests>, <Closed>, <AllDates> (1/0), <DateStart>, <DateEnd>, <InspectorID>, <KBCatID>, <KBItemID>,
-- <VendorID>, <Invoiced>, <AssignedTo>, <DateFromCreated 1/0>, <UserID>, <ShowInactiveClients 1/0>, <SortOrder>" -> the work orders
-- that pass the filters (0 in an ID: any), with their home or common area, owner, category, item and vendor.
CREATE OR REPLACE FUNCTION MaintenanceReport(p_RefType integer, p_RefID integer, p_GroupID integer, p_ClientID integer, p_DivisionID integer,
  p_All integer, p_AwaitingPrinting integer, p_Open integer, p_PastDue integer, p_Monitored integer, p_ServiceRequests integer, p_Closed integer,
  p_AllDates integer, p_DateStart timestamp, p_DateEnd timestamp, p_InspectorID integer, p_KBCatID integer, p_KBItemID integer,
  p_VendorID integer, p_Invoiced integer, p_AssignedTo integer, p_DateFromCreated integer, p_UserID integer, p_ShowInactiveClients integer,
  p_SortOrder integer)
RETURNS TABLE (ProblemID integer, WorkOrderNumber varchar, ProblemDate timestamp, Status integer, ClientID integer, ClientName varchar,
  GroupID integer, GroupName varchar, RefType integer, RefID integer, UnitNumber varchar, LotNumber integer, UnitAddress varchar,
  DisplayName varchar, IsCurrent boolean, CommonArea varchar, CommonAreaDescription text, CategoryName varchar, ItemName varchar, Vendor varchar)
LANGUAGE sql STABLE AS $$
  SELECT m.ProblemID, coalesce(m.WorkOrderNumber, m.ProblemID::text)::varchar, m.ProblemDate, m.Status, m.ClientID, c.ClientName::varchar,
         m.GroupID, g.GroupName::varchar, m.RefType, m.RefID, u.UnitNumber::varchar, u.LotNumber, u.Address1::varchar, r.DisplayName::varchar,
         coalesce(r.IsCurrent, true), ca.Name::varchar, ca.Description::text, k.CategoryName::varchar, i.ItemName::varchar,
         (SELECT coalesce(v.CompanyName, v.VendorName) FROM Vendors v WHERE v.VendorID = m.VendorID)::varchar
  FROM MaintenanceProblems m JOIN Clients c ON c.ClientID = m.ClientID LEFT JOIN Groups g ON g.GroupID = m.GroupID
    LEFT JOIN Units u ON m.RefType = 3 AND u.UnitID = m.RefID
    LEFT JOIN rpt_homeowner_rows r ON r.UnitID = u.UnitID AND r.IsCurrent
    LEFT JOIN CommonAreas ca ON m.RefType = 4 AND ca.CommonAreaID = m.RefID
    LEFT JOIN KBCategories k ON k.KBCatID = m.KBCatID LEFT JOIN KBItems i ON i.KBItemID = m.KBItemID
  WHERE NOT m.IsDeleted
    AND (coalesce($2, 0) = 0 OR (m.RefType = $1 AND m.RefID = $2)) AND (coalesce($3, 0) = 0 OR m.GroupID = $3)
    AND (coalesce($4, 0) = 0 OR m.ClientID = $4) AND (coalesce($5, 0) = 0 OR c.DivisionID = $5)
    AND (coalesce($24, 0) <> 0 OR NOT coalesce(c.InActive, false))
    AND (coalesce($6, 0) <> 0 OR (coalesce($7, 0) <> 0 AND coalesce(m.Print, false))
      OR (coalesce($8, 0) <> 0 AND m.Status = 0) OR (coalesce($9, 0) <> 0 AND m.Status = 0 AND m.DeadlineDate < LOCALTIMESTAMP)
      OR (coalesce($10, 0) <> 0 AND m.Status = 2) OR (coalesce($11, 0) <> 0 AND m.Status = 3) OR (coalesce($12, 0) <> 0 AND m.Status = 1))
    AND (coalesce($13, 0) <> 0 OR m.ProblemDate BETWEEN $14 AND $15)
    AND (coalesce($16, 0) = 0 OR m.InspectorID = $16) AND (coalesce($17, 0) = 0 OR m.KBCatID = $17)
    AND (coalesce($18, 0) = 0 OR m.KBItemID = $18) AND (coalesce($19, 0) = 0 OR m.VendorID = $19)
    AND (coalesce($21, 0) = 0 OR m.AssignedTo = $21)
  ORDER BY CASE WHEN coalesce($25, 1) = 0 THEN m.ProblemDate END, m.ProblemDate DESC, m.ProblemID
$$;

-- FineReport (Reports.vb): "EXEC GetFineReportData <ClientID>, <StartDate>, <EndDate>, <UserID>" -> the fines of the period on the
-- client's violations.
CREATE OR REPLACE FUNCTION GetFineReportData(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_UserID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, GroupName varchar, ViolationNumber varchar, FineDate timestamp, Amount numeric,
  DisplayName varchar, LotNumber integer, UnitNumber varchar, Address1 varchar, CategoryName varchar, ItemName varchar)
LANGUAGE sql STABLE AS $$
  SELECT v.ClientID, c.ClientName::varchar, g.GroupName::varchar, coalesce(v.ViolationNumber, v.ViolationID::text)::varchar, f.FineDate, f.Amount,
         r.DisplayName::varchar, u.LotNumber, u.UnitNumber::varchar, u.Address1::varchar, k.CategoryName::varchar, i.ItemName::varchar
  FROM Fines f JOIN Violations v ON v.ViolationID = f.ViolationID AND NOT v.IsDeleted JOIN Clients c ON c.ClientID = v.ClientID
    LEFT JOIN Units u ON u.UnitID = v.UnitID LEFT JOIN Groups g ON g.GroupID = coalesce(v.GroupID, u.GroupID)
    LEFT JOIN rpt_homeowner_rows r ON r.UnitAccountID = v.UnitAccountID
    LEFT JOIN KBCategories k ON k.KBCatID = v.KBCatID LEFT JOIN KBItems i ON i.KBItemID = v.KBItemID
  WHERE (coalesce($1, 0) = 0 OR v.ClientID = $1) AND NOT f.IsDeleted AND f.FineDate BETWEEN $2 AND $3
  ORDER BY c.ClientName, u.LotNumber, u.UnitNumber, f.FineDate
$$;

-- KnowledgeBaseDetailedReport: "EXEC [RPT_GetKBCatStats] <ClientID>, <ShowViolation>, <ShowMaint>, <ShowInactive>, <AllTime> (1/0),
-- <StartDate>, <EndDate>" -> each knowledge base category with how often the client's violations and/or work orders used it.
CREATE OR REPLACE FUNCTION RPT_GetKBCatStats(p_ClientID integer, p_ShowViolation integer, p_ShowMaint integer, p_ShowInactive integer,
  p_AllTime integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (KBCatID integer, CategoryName varchar, Inactive boolean, Count integer, LastUsedDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT k.KBCatID, k.CategoryName::varchar, coalesce(k.Inactive, false), count(x.d)::integer, max(x.d)
  FROM KBCategories k LEFT JOIN (
      SELECT v.KBCatID, v.ViolationDate AS d FROM Violations v
      WHERE coalesce($2, 0) <> 0 AND NOT v.IsDeleted AND (coalesce($1, 0) = 0 OR v.ClientID = $1)
        AND (coalesce($5, 0) <> 0 OR v.ViolationDate BETWEEN $6 AND $7)
      UNION ALL
      SELECT m.KBCatID, m.ProblemDate FROM MaintenanceProblems m
      WHERE coalesce($3, 0) <> 0 AND NOT m.IsDeleted AND (coalesce($1, 0) = 0 OR m.ClientID = $1)
        AND (coalesce($5, 0) <> 0 OR m.ProblemDate BETWEEN $6 AND $7)) x ON x.KBCatID = k.KBCatID
  WHERE NOT k.IsDeleted AND (coalesce($4, 0) <> 0 OR NOT coalesce(k.Inactive, false))
  GROUP BY k.KBCatID, k.CategoryName, k.Inactive ORDER BY k.CategoryName
$$;

-- KnowledgeBaseDetailedReport: "EXEC [RPT_GetKBItemStats] ..." (the same parameters) -> each item, by category, with its use.
CREATE OR REPLACE FUNCTION RPT_GetKBItemStats(p_ClientID integer, p_ShowViolation integer, p_ShowMaint integer, p_ShowInactive integer,
  p_AllTime integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (KBItemID integer, KBCatID integer, ItemName varchar, Inactive boolean, Count integer, LastUsedDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT i.KBItemID, i.KBCatID, i.ItemName::varchar, coalesce(i.Inactive, false), count(x.d)::integer, max(x.d)
  FROM KBItems i LEFT JOIN (
      SELECT v.KBItemID, v.ViolationDate AS d FROM Violations v
      WHERE coalesce($2, 0) <> 0 AND NOT v.IsDeleted AND (coalesce($1, 0) = 0 OR v.ClientID = $1)
        AND (coalesce($5, 0) <> 0 OR v.ViolationDate BETWEEN $6 AND $7)
      UNION ALL
      SELECT m.KBItemID, m.ProblemDate FROM MaintenanceProblems m
      WHERE coalesce($3, 0) <> 0 AND NOT m.IsDeleted AND (coalesce($1, 0) = 0 OR m.ClientID = $1)
        AND (coalesce($5, 0) <> 0 OR m.ProblemDate BETWEEN $6 AND $7)) x ON x.KBItemID = i.KBItemID
  WHERE NOT i.IsDeleted AND (coalesce($4, 0) <> 0 OR NOT coalesce(i.Inactive, false))
  GROUP BY i.KBItemID, i.KBCatID, i.ItemName, i.Inactive ORDER BY i.ItemName
$$;

-- ===== Homeowner activity (HomeOwnerActivityReport, HomeownerActivityReportDetail and their cost center forms) =====

-- An AR transaction's kind in the activity reports: 0 charge, 1 payment, 2 charge adjustment (a reversal of a charge),
-- 3 payment adjustment (a reversal of a payment).
CREATE OR REPLACE FUNCTION rpt_activity_type(p_Amount numeric, p_ReversalID integer) RETURNS integer
LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE WHEN coalesce(p_ReversalID, 0) > 0 THEN CASE WHEN p_Amount < 0 THEN 2 ELSE 3 END
              WHEN p_Amount < 0 THEN 1 ELSE 0 END
$$;

-- The transactions of a client's accounts on one transaction account (0: all) and cost center (0: all) in a period, each with its kind.
CREATE OR REPLACE FUNCTION rpt_activity_detail(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_TAcctID integer, p_CostCenterID integer)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, TAcctID integer, PostingDate timestamp, Description varchar, Type integer, Amount numeric)
LANGUAGE sql STABLE AS $$
  SELECT t.ARTransactionID, t.UnitAccountID, t.TAcctID, t.PostingDate, coalesce(nullif(t.Description, ''), pc.LineItemDescription)::varchar,
         rpt_activity_type(t.Amount, t.ReversalID), t.Amount
  FROM ARTransactions t JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID LEFT JOIN PostingCodes pc ON pc.PostingCodeID = t.PostingCodeID
  WHERE ua.ClientID = $1 AND NOT t.IsDeleted AND t.PostingDate BETWEEN $2 AND $3
    AND (coalesce($4, 0) = 0 OR t.TAcctID = $4) AND (coalesce($5, 0) = 0 OR t.CostCenterID = $5)
$$;

-- Each account of the client: its balance before the period, the period's charges, payments and adjustments (payments and
-- adjustments as positive amounts) and its balance at the end.
CREATE OR REPLACE FUNCTION rpt_activity_summary(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_TAcctID integer, p_CostCenterID integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, IsCurrent boolean, TAcctID integer, SystemTAcctID varchar,
  PriorBalance numeric, Charges numeric, Payments numeric, ChargeAdjustments numeric, PaymentAdjustments numeric, Adj numeric, Balance numeric)
LANGUAGE sql STABLE AS $$
  WITH prior AS (
    SELECT t.UnitAccountID, sum(t.Amount) AS Amt FROM ARTransactions t JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID
    WHERE ua.ClientID = $1 AND NOT t.IsDeleted AND t.PostingDate < $2
      AND (coalesce($4, 0) = 0 OR t.TAcctID = $4) AND (coalesce($5, 0) = 0 OR t.CostCenterID = $5) GROUP BY t.UnitAccountID),
  act AS (
    SELECT d.UnitAccountID, sum(d.Amount) FILTER (WHERE d.Type = 0) AS Ch, -sum(d.Amount) FILTER (WHERE d.Type = 1) AS Pm,
           -sum(d.Amount) FILTER (WHERE d.Type = 2) AS ChA, sum(d.Amount) FILTER (WHERE d.Type = 3) AS PmA
    FROM rpt_activity_detail($1, $2, $3, $4, $5) d GROUP BY d.UnitAccountID)
  SELECT r.UnitAccountID, r.AccountNumber::varchar, r.DisplayName::varchar, r.IsCurrent, coalesce($4, 0),
         (SELECT ta.SystemTAcctID FROM TransactionAccounts ta WHERE ta.TAcctID = $4)::varchar,
         coalesce(p.Amt, 0)::numeric(19,4), coalesce(a.Ch, 0)::numeric(19,4), coalesce(a.Pm, 0)::numeric(19,4),
         coalesce(a.ChA, 0)::numeric(19,4), coalesce(a.PmA, 0)::numeric(19,4), (coalesce(a.PmA, 0) - coalesce(a.ChA, 0))::numeric(19,4),
         (coalesce(p.Amt, 0) + coalesce(a.Ch, 0) - coalesce(a.Pm, 0) - coalesce(a.ChA, 0) + coalesce(a.PmA, 0))::numeric(19,4)
  FROM rpt_homeowner_rows r LEFT JOIN prior p ON p.UnitAccountID = r.UnitAccountID LEFT JOIN act a ON a.UnitAccountID = r.UnitAccountID
  WHERE r.ClientID = $1 ORDER BY r.AccountNumber
$$;

-- HomeOwnerActivityReport: "GetHomeownerActivityReportData" (ClientID, StartDate, EndDate, TAcctID).
CREATE OR REPLACE FUNCTION GetHomeownerActivityReportData(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_TAcctID integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, IsCurrent boolean, TAcctID integer, SystemTAcctID varchar,
  PriorBalance numeric, Charges numeric, Payments numeric, ChargeAdjustments numeric, PaymentAdjustments numeric, Adj numeric, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_activity_summary($1, $2, $3, $4, 0) $$;

-- HomeownerActivityReportDetail: "GetHomeownerActivityReportDataDetailSumm" (the same) -> the accounts' summary.
CREATE OR REPLACE FUNCTION GetHomeownerActivityReportDataDetailSumm(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_TAcctID integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, IsCurrent boolean, TAcctID integer, SystemTAcctID varchar,
  PriorBalance numeric, Charges numeric, Payments numeric, ChargeAdjustments numeric, PaymentAdjustments numeric, Adj numeric, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_activity_summary($1, $2, $3, $4, 0) $$;

-- HomeownerActivityReportDetail: "GetHomeownerActivityReportDataDetail" (the same) -> the period's transactions with their kind.
CREATE OR REPLACE FUNCTION GetHomeownerActivityReportDataDetail(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_TAcctID integer)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, TAcctID integer, PostingDate timestamp, Description varchar, Type integer, Amount numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_activity_detail($1, $2, $3, $4, 0) ORDER BY 2, 4 $$;

-- The cost center forms: the same with a cost center (ClientID, StartDate, EndDate, TAcctID, CostCenterID).
CREATE OR REPLACE FUNCTION RPT_GetHomeownerActivityReportDataCC(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_TAcctID integer, p_CostCenterID integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, IsCurrent boolean, TAcctID integer, SystemTAcctID varchar,
  PriorBalance numeric, Charges numeric, Payments numeric, ChargeAdjustments numeric, PaymentAdjustments numeric, Adj numeric, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_activity_summary($1, $2, $3, $4, $5) $$;

CREATE OR REPLACE FUNCTION RPT_GetHomeownerActivityReportDataDetailSummCC(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_TAcctID integer, p_CostCenterID integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, IsCurrent boolean, TAcctID integer, SystemTAcctID varchar,
  PriorBalance numeric, Charges numeric, Payments numeric, ChargeAdjustments numeric, PaymentAdjustments numeric, Adj numeric, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_activity_summary($1, $2, $3, $4, $5) $$;

CREATE OR REPLACE FUNCTION RPT_GetHomeownerActivityReportDataDetailCC(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_TAcctID integer, p_CostCenterID integer)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, TAcctID integer, PostingDate timestamp, Description varchar, Type integer, Amount numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_activity_detail($1, $2, $3, $4, $5) ORDER BY 2, 4 $$;

-- ===== Prepaid accounts (PrePaidReport, PrePaidReportbyCC, PrepaidByTAcct, PrepaidAndAR) =====
-- An account is prepaid when its balance at the date is a credit (below zero); Balance is that (negative) balance.
-- Current and/or prior owners' accounts as asked (1/0).

-- The credit balances of a client's accounts at a date, per transaction account (0: all) and, when split, per cost center.
CREATE OR REPLACE FUNCTION rpt_prepaid(p_ClientID integer, p_IncludeCurrent integer, p_IncludePrior integer, p_AsOf timestamp,
  p_TAcctID integer, p_ByCostCenter boolean, p_Refunds boolean)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, LotNumber integer, UnitNumber varchar, Address1 varchar,
  PriorOwner boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber varchar, Balance numeric)
LANGUAGE sql STABLE AS $$
  SELECT r.UnitAccountID, r.AccountNumber::varchar, r.DisplayName::varchar, r.LotNumber, r.UnitNumber::varchar, r.Address1::varchar,
         NOT r.IsCurrent, CASE WHEN $6 THEN coalesce(t.CostCenterID, 0) ELSE 0 END,
         max(cc.CostCenterName)::varchar, max(cc.CostCenterNumber)::varchar, sum(t.Amount)::numeric(19,4)
  FROM rpt_homeowner_rows r JOIN ARTransactions t ON t.UnitAccountID = r.UnitAccountID AND NOT t.IsDeleted AND t.PostingDate <= $4
    LEFT JOIN CostCenters cc ON $6 AND cc.CostCenterID = t.CostCenterID
  WHERE r.ClientID = $1 AND ((r.IsCurrent AND coalesce($2, 0) <> 0) OR (NOT r.IsCurrent AND coalesce($3, 0) <> 0))
    AND (coalesce($5, 0) = 0 OR t.TAcctID = $5) AND (NOT $7 OR coalesce(t.Refund, false))
  GROUP BY r.UnitAccountID, r.AccountNumber, r.DisplayName, r.LotNumber, r.UnitNumber, r.Address1, r.IsCurrent,
           CASE WHEN $6 THEN coalesce(t.CostCenterID, 0) ELSE 0 END
  HAVING $7 OR sum(t.Amount) < 0
  ORDER BY r.AccountNumber
$$;

-- "EXEC [GetPrepaidAccountBalances] <ClientID>, <IncludeCurrent>, <IncludePrior>, <AsOf>".
CREATE OR REPLACE FUNCTION GetPrepaidAccountBalances(p_ClientID integer, p_IncludeCurrent integer, p_IncludePrior integer, p_AsOf timestamp)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, LotNumber integer, UnitNumber varchar, Address1 varchar,
  PriorOwner boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber varchar, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_prepaid($1, $2, $3, $4, 0, false, false) $$;

-- "EXEC [GetPrepaidAccountBalancesByTAcct] <ClientID>, <IncludeCurrent>, <IncludePrior>, <AsOf>, <TAcctID>".
CREATE OR REPLACE FUNCTION GetPrepaidAccountBalancesByTAcct(p_ClientID integer, p_IncludeCurrent integer, p_IncludePrior integer, p_AsOf timestamp, p_TAcctID integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, LotNumber integer, UnitNumber varchar, Address1 varchar,
  PriorOwner boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber varchar, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_prepaid($1, $2, $3, $4, $5, false, false) $$;

-- "EXEC [GetPrepaidAccountBalancesCC] <ClientID>, <IncludeCurrent>, <IncludePrior>, <AsOf>" -> per cost center.
CREATE OR REPLACE FUNCTION GetPrepaidAccountBalancesCC(p_ClientID integer, p_IncludeCurrent integer, p_IncludePrior integer, p_AsOf timestamp)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, LotNumber integer, UnitNumber varchar, Address1 varchar,
  PriorOwner boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber varchar, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_prepaid($1, $2, $3, $4, 0, true, false) $$;

-- "EXEC [GetPrepaidRefundBalance] <ClientID>, <IncludeCurrent>, <IncludePrior>, <AsOf>" -> the refunds posted to the accounts,
-- per cost center.
CREATE OR REPLACE FUNCTION GetPrepaidRefundBalance(p_ClientID integer, p_IncludeCurrent integer, p_IncludePrior integer, p_AsOf timestamp)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, LotNumber integer, UnitNumber varchar, Address1 varchar,
  PriorOwner boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber varchar, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_prepaid($1, $2, $3, $4, 0, true, true) $$;

-- ===== Rent rolls (RentRollReportCC, RentRollDetailed, RentRollDetailedCC, PyramidCustomReportDataGenerator) and lease expirations =====

-- Each home of the client (of one cost center's groups, 0: all) with its current account and tenant, its balance, security deposit
-- balance and the month's charges, payments and adjustments (DateFrom .. AsOf), with the client's totals and vacant shares.
CREATE OR REPLACE FUNCTION rpt_rentroll(p_ClientID integer, p_AsOfDate timestamp, p_DateFrom timestamp, p_CostCenterID integer)
RETURNS TABLE (UnitID integer, UnitNumber varchar, Address1 varchar, UnitAccountID integer, AccountNumber varchar, DisplayName varchar,
  IsCurrent boolean, StartDate timestamp, EndDate timestamp, BillableSQFT integer, BillingValue numeric, Ownership float8,
  CurrentBalance numeric, SecDepBalance numeric, MTDCharge numeric, MTDPayment numeric, MTDAdjustment numeric, RecAmount numeric,
  Amount numeric, BillingRecordID integer, CalcType integer, TotalSQFT integer, TotalUnitCount integer, TotalOwnership float8,
  VacantSQFT integer, VacantUnitCount integer, VacantOwnership float8)
LANGUAGE sql STABLE AS $$
  WITH h AS (
    SELECT u.UnitID, u.UnitNumber, u.Address1, u.BillableSQFT, u.BillingValue, u.PercentOwnership, coalesce(u.Vacant, false) AS Vacant,
           r.UnitAccountID, r.AccountNumber, r.DisplayName, r.IsCurrent, r.StartDate, r.EndDate
    FROM Units u LEFT JOIN Groups g ON g.GroupID = u.GroupID
      LEFT JOIN rpt_homeowner_rows r ON r.UnitID = u.UnitID AND r.IsCurrent
    WHERE u.ClientID = $1 AND NOT u.IsDeleted AND (coalesce($4, 0) = 0 OR g.CostCenterID = $4))
  SELECT h.UnitID, h.UnitNumber::varchar, h.Address1::varchar, h.UnitAccountID, h.AccountNumber::varchar, h.DisplayName::varchar,
         h.IsCurrent, h.StartDate, h.EndDate, h.BillableSQFT, h.BillingValue, h.PercentOwnership,
         coalesce(ua_balance(h.UnitAccountID, $2 + interval '1 day'), 0),
         coalesce((SELECT sum(t.Amount) FROM ARTransactions t JOIN TransactionAccounts ta ON ta.TAcctID = t.TAcctID AND coalesce(ta.SecDeposit, false)
                   WHERE t.UnitAccountID = h.UnitAccountID AND NOT t.IsDeleted AND t.PostingDate < $2 + interval '1 day'), 0)::numeric(19,4),
         coalesce((SELECT sum(d.Amount) FROM ARTransactions d WHERE d.UnitAccountID = h.UnitAccountID AND NOT d.IsDeleted
                   AND d.PostingDate >= $3 AND d.PostingDate < $2 + interval '1 day' AND rpt_activity_type(d.Amount, d.ReversalID) = 0), 0)::numeric(19,4),
         coalesce((SELECT -sum(d.Amount) FROM ARTransactions d WHERE d.UnitAccountID = h.UnitAccountID AND NOT d.IsDeleted
                   AND d.PostingDate >= $3 AND d.PostingDate < $2 + interval '1 day' AND rpt_activity_type(d.Amount, d.ReversalID) = 1), 0)::numeric(19,4),
         coalesce((SELECT sum(d.Amount) FROM ARTransactions d WHERE d.UnitAccountID = h.UnitAccountID AND NOT d.IsDeleted
                   AND d.PostingDate >= $3 AND d.PostingDate < $2 + interval '1 day' AND rpt_activity_type(d.Amount, d.ReversalID) > 1), 0)::numeric(19,4),
         0::numeric(19,4), br.Amount, br.BillingRecordID, br.CalcType,
         (SELECT sum(x.BillableSQFT)::integer FROM h x), (SELECT count(*)::integer FROM h x),
         (SELECT sum(x.PercentOwnership) FROM h x),
         (SELECT coalesce(sum(x.BillableSQFT), 0)::integer FROM h x WHERE x.Vacant),
         (SELECT count(*)::integer FROM h x WHERE x.Vacant), (SELECT coalesce(sum(x.PercentOwnership), 0) FROM h x WHERE x.Vacant)
  FROM h LEFT JOIN LATERAL (SELECT b.* FROM BillingRecordItems i JOIN BillingRecords b ON b.BillingRecordID = i.BillingRecordID AND NOT b.IsDeleted
                            WHERE i.UnitID = h.UnitID ORDER BY b.BillingRecordID LIMIT 1) br ON true
  ORDER BY h.UnitNumber, h.Address1
$$;

-- The client's billing records with the homes they bill (ItemID: the home).
CREATE OR REPLACE FUNCTION rpt_rentroll_details(p_ClientID integer)
RETURNS TABLE (BillingRecordID integer, ItemID integer, BRName varchar, CalcType integer, Amount numeric, StartDate timestamp, EndDate timestamp,
  Frequency integer)
LANGUAGE sql STABLE AS $$
  SELECT b.BillingRecordID, i.UnitID, b.Name::varchar, b.CalcType, b.Amount, b.StartDate, b.EndDate, b.Frequency
  FROM BillingRecords b JOIN BillingRecordItems i ON i.BillingRecordID = b.BillingRecordID
  WHERE b.ClientID = $1 AND NOT b.IsDeleted ORDER BY b.BillingRecordID, i.UnitID
$$;

-- RentRollReportCC (whole client): "LoadRentRollReportData" (ClientID, AsOfDate, DateFrom).

-- RentRollReportCC (whole client): "LoadRentRollReportData" (ClientID, AsOfDate, DateFrom).
CREATE OR REPLACE FUNCTION LoadRentRollReportData(p_ClientID integer, p_AsOfDate timestamp, p_DateFrom timestamp)
RETURNS TABLE (UnitID integer, UnitNumber varchar, Address1 varchar, UnitAccountID integer, AccountNumber varchar, DisplayName varchar,
  IsCurrent boolean, StartDate timestamp, EndDate timestamp, BillableSQFT integer, BillingValue numeric, Ownership float8,
  CurrentBalance numeric, SecDepBalance numeric, MTDCharge numeric, MTDPayment numeric, MTDAdjustment numeric, RecAmount numeric,
  Amount numeric, BillingRecordID integer, CalcType integer, TotalSQFT integer, TotalUnitCount integer, TotalOwnership float8,
  VacantSQFT integer, VacantUnitCount integer, VacantOwnership float8)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_rentroll($1, $2, $3, 0) $$;

-- RentRollReportCC: "EXEC [LoadRentRollReportDataForCC] <ClientID>, <AsOfDate>, <DateFrom>, <CostCenterID>".
CREATE OR REPLACE FUNCTION LoadRentRollReportDataForCC(p_ClientID integer, p_AsOfDate timestamp, p_DateFrom timestamp, p_CostCenterID integer)
RETURNS TABLE (UnitID integer, UnitNumber varchar, Address1 varchar, UnitAccountID integer, AccountNumber varchar, DisplayName varchar,
  IsCurrent boolean, StartDate timestamp, EndDate timestamp, BillableSQFT integer, BillingValue numeric, Ownership float8,
  CurrentBalance numeric, SecDepBalance numeric, MTDCharge numeric, MTDPayment numeric, MTDAdjustment numeric, RecAmount numeric,
  Amount numeric, BillingRecordID integer, CalcType integer, TotalSQFT integer, TotalUnitCount integer, TotalOwnership float8,
  VacantSQFT integer, VacantUnitCount integer, VacantOwnership float8)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_rentroll($1, $2, $3, $4) $$;

-- RentRollDetailed: "EXEC [LoadRentRollDetailReportData] <ClientID>, <AsOfDate>, <DateFrom>".
CREATE OR REPLACE FUNCTION LoadRentRollDetailReportData(p_ClientID integer, p_AsOfDate timestamp, p_DateFrom timestamp)
RETURNS TABLE (UnitID integer, UnitNumber varchar, Address1 varchar, UnitAccountID integer, AccountNumber varchar, DisplayName varchar,
  IsCurrent boolean, StartDate timestamp, EndDate timestamp, BillableSQFT integer, BillingValue numeric, Ownership float8,
  CurrentBalance numeric, SecDepBalance numeric, MTDCharge numeric, MTDPayment numeric, MTDAdjustment numeric, RecAmount numeric,
  Amount numeric, BillingRecordID integer, CalcType integer, TotalSQFT integer, TotalUnitCount integer, TotalOwnership float8,
  VacantSQFT integer, VacantUnitCount integer, VacantOwnership float8)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_rentroll($1, $2, $3, 0) $$;

-- RentRollDetailedCC: "EXEC [LoadRentRollDetailReportDataForCC] <ClientID>, <AsOfDate>, <DateFrom>, <CostCenterID>".
CREATE OR REPLACE FUNCTION LoadRentRollDetailReportDataForCC(p_ClientID integer, p_AsOfDate timestamp, p_DateFrom timestamp, p_CostCenterID integer)
RETURNS TABLE (UnitID integer, UnitNumber varchar, Address1 varchar, UnitAccountID integer, AccountNumber varchar, DisplayName varchar,
  IsCurrent boolean, StartDate timestamp, EndDate timestamp, BillableSQFT integer, BillingValue numeric, Ownership float8,
  CurrentBalance numeric, SecDepBalance numeric, MTDCharge numeric, MTDPayment numeric, MTDAdjustment numeric, RecAmount numeric,
  Amount numeric, BillingRecordID integer, CalcType integer, TotalSQFT integer, TotalUnitCount integer, TotalOwnership float8,
  VacantSQFT integer, VacantUnitCount integer, VacantOwnership float8)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_rentroll($1, $2, $3, $4) $$;

-- PyramidCustomReportDataGenerator: "EXEC [PyramidLoadRentRollReportData] <ClientID>, <AsOfDate>, <AsOfMonth>".
CREATE OR REPLACE FUNCTION PyramidLoadRentRollReportData(p_ClientID integer, p_AsOfDate timestamp, p_AsOfMonth timestamp)
RETURNS TABLE (UnitID integer, UnitNumber varchar, Address1 varchar, UnitAccountID integer, AccountNumber varchar, DisplayName varchar,
  IsCurrent boolean, StartDate timestamp, EndDate timestamp, BillableSQFT integer, BillingValue numeric, Ownership float8,
  CurrentBalance numeric, SecDepBalance numeric, MTDCharge numeric, MTDPayment numeric, MTDAdjustment numeric, RecAmount numeric,
  Amount numeric, BillingRecordID integer, CalcType integer, TotalSQFT integer, TotalUnitCount integer, TotalOwnership float8,
  VacantSQFT integer, VacantUnitCount integer, VacantOwnership float8)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_rentroll($1, $2, $3, 0) $$;

-- PyramidCustomReportDataGenerator: "EXEC [PyramidLoadRentRollDetailReportData] <ClientID>, <AsOfDate>, <AsOfMonth>".
CREATE OR REPLACE FUNCTION PyramidLoadRentRollDetailReportData(p_ClientID integer, p_AsOfDate timestamp, p_AsOfMonth timestamp)
RETURNS TABLE (UnitID integer, UnitNumber varchar, Address1 varchar, UnitAccountID integer, AccountNumber varchar, DisplayName varchar,
  IsCurrent boolean, StartDate timestamp, EndDate timestamp, BillableSQFT integer, BillingValue numeric, Ownership float8,
  CurrentBalance numeric, SecDepBalance numeric, MTDCharge numeric, MTDPayment numeric, MTDAdjustment numeric, RecAmount numeric,
  Amount numeric, BillingRecordID integer, CalcType integer, TotalSQFT integer, TotalUnitCount integer, TotalOwnership float8,
  VacantSQFT integer, VacantUnitCount integer, VacantOwnership float8)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_rentroll($1, $2, $3, 0) $$;

-- RentRollDetailed, RentRollDetailedCC: "EXEC [GetRentRollReportDetails] <ClientID>" -> the billing records and their homes.
CREATE OR REPLACE FUNCTION GetRentRollReportDetails(p_ClientID integer)
RETURNS TABLE (BillingRecordID integer, ItemID integer, BRName varchar, CalcType integer, Amount numeric, StartDate timestamp, EndDate timestamp,
  Frequency integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_rentroll_details($1) $$;

-- PyramidCustomReportDataGenerator: "EXEC [PyramidGetRentRollReportDetails] <ClientID>".
CREATE OR REPLACE FUNCTION PyramidGetRentRollReportDetails(p_ClientID integer)
RETURNS TABLE (BillingRecordID integer, ItemID integer, BRName varchar, CalcType integer, Amount numeric, StartDate timestamp, EndDate timestamp,
  Frequency integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_rentroll_details($1) $$;

-- LeaseExpirationReport: "EXEC [LoadLeaseExpirationReportData] <ClientID>, <AsOf>, <NumDays>" -> the renters whose lease ends within
-- the days after the date, with their home and its billing.
CREATE OR REPLACE FUNCTION LoadLeaseExpirationReportData(p_ClientID integer, p_AsOf timestamp, p_NumDays integer)
RETURNS TABLE (UnitID integer, UnitNumber varchar, Address1 varchar, AccountNumber varchar, DisplayName varchar, RentalStartDate timestamp,
  RentalEndDate timestamp, BillableSQFT integer, BillingValue numeric, Ownership float8, BillingRecordID integer, CalcType integer,
  Amount numeric, Frequency integer, CostCenter varchar, GroupCCID integer)
LANGUAGE sql STABLE AS $$
  SELECT u.UnitID, u.UnitNumber::varchar, u.Address1::varchar, ua.AccountNumber::varchar, c.DisplayName::varchar, l.RentalStartDate, l.RentalEndDate,
         u.BillableSQFT, u.BillingValue, u.PercentOwnership, br.BillingRecordID, br.CalcType, br.Amount, br.Frequency,
         (SELECT cc.CostCenterName FROM CostCenters cc WHERE cc.CostCenterID = g.CostCenterID)::varchar, g.CostCenterID
  FROM LinkContactToUnitAccount l JOIN Contacts c ON c.ContactID = l.ContactID AND NOT c.IsDeleted
    JOIN UnitAccounts ua ON ua.UnitAccountID = l.UnitAccountID AND NOT ua.IsDeleted AND ua.IsCurrent
    JOIN Units u ON u.UnitID = ua.UnitID LEFT JOIN Groups g ON g.GroupID = u.GroupID
    LEFT JOIN LATERAL (SELECT b.* FROM BillingRecordItems i JOIN BillingRecords b ON b.BillingRecordID = i.BillingRecordID AND NOT b.IsDeleted
                       WHERE i.UnitID = u.UnitID ORDER BY b.BillingRecordID LIMIT 1) br ON true
  WHERE ua.ClientID = $1 AND l.IsRenter AND NOT l.IsDeleted AND l.RentalEndDate BETWEEN $2 AND $2 + make_interval(days => coalesce($3, 0))
  ORDER BY l.RentalEndDate, u.UnitNumber
$$;

-- LeaseExpirationReport (a rental client): "EXEC [LoadLeaseExpirationRentalReportData] <ClientID>, <AsOf>, <NumDays>" -> the tenant
-- accounts whose term ends within the days after the date.
CREATE OR REPLACE FUNCTION LoadLeaseExpirationRentalReportData(p_ClientID integer, p_AsOf timestamp, p_NumDays integer)
RETURNS TABLE (UnitID integer, UnitNumber varchar, Address1 varchar, AccountNumber varchar, DisplayName varchar, RentalStartDate timestamp,
  RentalEndDate timestamp, BillableSQFT integer, BillingValue numeric, Ownership float8, BillingRecordID integer, CalcType integer,
  Amount numeric, Frequency integer, CostCenter varchar, GroupCCID integer)
LANGUAGE sql STABLE AS $$
  SELECT u.UnitID, u.UnitNumber::varchar, u.Address1::varchar, r.AccountNumber::varchar, r.DisplayName::varchar, r.StartDate, r.EndDate,
         u.BillableSQFT, u.BillingValue, u.PercentOwnership, br.BillingRecordID, br.CalcType, br.Amount, br.Frequency,
         (SELECT cc.CostCenterName FROM CostCenters cc WHERE cc.CostCenterID = g.CostCenterID)::varchar, g.CostCenterID
  FROM rpt_homeowner_rows r JOIN Units u ON u.UnitID = r.UnitID LEFT JOIN Groups g ON g.GroupID = u.GroupID
    LEFT JOIN LATERAL (SELECT b.* FROM BillingRecordItems i JOIN BillingRecords b ON b.BillingRecordID = i.BillingRecordID AND NOT b.IsDeleted
                       WHERE i.UnitID = u.UnitID ORDER BY b.BillingRecordID LIMIT 1) br ON true
  WHERE r.ClientID = $1 AND r.IsCurrent AND r.EndDate BETWEEN $2 AND $2 + make_interval(days => coalesce($3, 0))
  ORDER BY r.EndDate, u.UnitNumber
$$;

-- LeaseProfile: "EXEC [LeaseProfileReportData] <UnitAccountID>, <ContactID>" -> one row per billing record of the account's home, with
-- the home, the tenant (the contact) with mailing address and lease dates, and the management company's name.
CREATE OR REPLACE FUNCTION LeaseProfileReportData(p_UnitAccountID integer, p_ContactID integer)
RETURNS TABLE (UnitID integer, ManagementCompanyName varchar, Address1 varchar, Address2 varchar, UnitNumber varchar, AccountNumber varchar,
  DisplayName varchar, MailingAddress1 varchar, MailingAddress2 varchar, MailingCity varchar, MailingState varchar, MailingZipCode varchar,
  RentalStartDate timestamp, RentalEndDate timestamp, BillableSQFT integer, BillingValue numeric, PercentOwnership float8,
  BillingRecordID integer, Name varchar, Description varchar, CalcType integer, Amount numeric, Frequency integer, StartDate timestamp, EndDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT u.UnitID, (SELECT m.Name FROM MgmtCoSettings m ORDER BY 1 LIMIT 1)::varchar, u.Address1::varchar, u.Address2::varchar, u.UnitNumber::varchar,
         ua.AccountNumber::varchar, c.DisplayName::varchar,
         CASE WHEN coalesce(c.SameAsUnit, true) THEN u.Address1 ELSE c.Address1 END::varchar,
         CASE WHEN coalesce(c.SameAsUnit, true) THEN u.Address2 ELSE c.Address2 END::varchar,
         CASE WHEN coalesce(c.SameAsUnit, true) THEN u.City ELSE c.City END::varchar,
         CASE WHEN coalesce(c.SameAsUnit, true) THEN u.State ELSE c.State END::varchar,
         CASE WHEN coalesce(c.SameAsUnit, true) THEN u.ZipCode ELSE c.ZipCode END::varchar,
         coalesce(l.RentalStartDate, ua.StartDate), coalesce(l.RentalEndDate, ua.EndDate), u.BillableSQFT, u.BillingValue, u.PercentOwnership,
         b.BillingRecordID, b.Name::varchar, b.Description::varchar, b.CalcType, b.Amount, b.Frequency, b.StartDate, b.EndDate
  FROM UnitAccounts ua JOIN Units u ON u.UnitID = ua.UnitID
    JOIN BillingRecordItems i ON i.UnitID = u.UnitID JOIN BillingRecords b ON b.BillingRecordID = i.BillingRecordID AND NOT b.IsDeleted
    LEFT JOIN Contacts c ON c.ContactID = $2
    LEFT JOIN LinkContactToUnitAccount l ON l.UnitAccountID = ua.UnitAccountID AND l.ContactID = $2 AND NOT l.IsDeleted
  WHERE ua.UnitAccountID = $1 ORDER BY b.StartDate, b.BillingRecordID
$$;

-- ===== Letters, escrow documents, exceptions and billing checks =====

-- LettersReport: "EXEC GetLettersForClientAndDateRange <ClientID>, <StartDate>, <EndDate>" -> the documents printed in the period for
-- the client's accounts (RefType 13) and homes (RefType 3), with their template, recipient and home.
CREATE OR REPLACE FUNCTION GetLettersForClientAndDateRange(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (ClientID integer, ClientName varchar, LetterDate timestamp, Letter varchar, LetterType varchar, Recipient varchar, Owner varchar,
  AccountNumber varchar, LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, AdditionalInfo varchar)
LANGUAGE sql STABLE AS $$
  SELECT r.ClientID, r.ClientName::varchar, coalesce(d.DatePrinted, d.DateCreated), t.Name::varchar,
         (CASE WHEN coalesce(d.IsReprint, false) THEN 'Reprint' ELSE 'Letter' END)::varchar,
         coalesce((SELECT c.DisplayName FROM Contacts c WHERE c.ContactID = d.RecipientID), r.DisplayName)::varchar, r.DisplayName::varchar,
         r.AccountNumber::varchar, r.LotNumber, r.UnitNumber::varchar, r.Address1::varchar, r.Address2::varchar,
         (CASE WHEN coalesce(d.IsPDF, false) THEN 'PDF' END)::varchar
  FROM PrintedDocuments d JOIN rpt_homeowner_rows r ON (d.RefType = 13 AND r.UnitAccountID = d.RefID) OR (d.RefType = 3 AND r.UnitID = d.RefID AND r.IsCurrent)
    LEFT JOIN Templates t ON t.TemplateID = d.TemplateID
  WHERE r.ClientID = $1 AND NOT coalesce(d.IsDeleted, false) AND coalesce(d.DatePrinted, d.DateCreated) BETWEEN $2 AND $3
  ORDER BY 3, r.LotNumber, r.UnitNumber
$$;

-- EscrowDocsReport: "EXEC GetEDReportData <StartDate>, <EndDate>, '<ClientIDs, comma separated>'" -> the escrow documents sent in the
-- period for those clients' accounts.
CREATE OR REPLACE FUNCTION GetEDReportData(p_StartDate timestamp, p_EndDate timestamp, p_ClientIDs varchar)
RETURNS TABLE (ClientName varchar, TransactionDate timestamp, UnitAddress varchar, Owner varchar, Template varchar, DeliveryMethod varchar,
  Email varchar, Preparer varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientName::varchar, e.DateCreated, coalesce(e.UnitAddress, trim(concat_ws(' ', r.UnitNumber, r.Address1)))::varchar, r.DisplayName::varchar,
         t.Name::varchar, e.DeliveryMethod::varchar, e.Email::varchar, e.Preparer::varchar
  FROM EscrowDocsTransactions e JOIN UnitAccounts ua ON ua.UnitAccountID = e.UnitAccountID JOIN Clients c ON c.ClientID = ua.ClientID
    LEFT JOIN rpt_homeowner_rows r ON r.UnitAccountID = e.UnitAccountID LEFT JOIN Templates t ON t.TemplateID = e.TemplateID
  WHERE e.DateCreated BETWEEN $1 AND $2
    AND (coalesce($3, '') = '' OR ua.ClientID::text = ANY (string_to_array(replace($3, ' ', ''), ',')))
  ORDER BY c.ClientName, e.DateCreated
$$;

-- ExceptionReport: "EXEC [RPT_ExceptionReport] <ClientID>, <AsOf>" -> the client's accounts held out of the processes at the date:
-- ExceptionType 0 (delinquency) for a delinquency hold or a delinquency handled only by hand, 1 (billing) for an accounting hold.
CREATE OR REPLACE FUNCTION RPT_ExceptionReport(p_ClientID integer, p_AsOf timestamp)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, LotNumber integer, UnitNumber varchar, Address1 varchar,
  EndDate timestamp, LastPaymentDate timestamp, ExceptionType integer, Reason varchar)
LANGUAGE sql STABLE AS $$
  SELECT r.UnitAccountID, r.AccountNumber::varchar, r.DisplayName::varchar, r.LotNumber, r.UnitNumber::varchar, r.Address1::varchar, r.EndDate,
         r.LastPaymentDate, x.T, x.Reason::varchar
  FROM rpt_homeowner_rows r JOIN UnitAccounts ua ON ua.UnitAccountID = r.UnitAccountID
    JOIN LATERAL (SELECT 0 AS T, 'Delinquency hold' AS Reason WHERE coalesce(ua.Hold, false) OR coalesce(ua.OnHold, false)
                  UNION ALL SELECT 0, coalesce(d.Description, 'Manual processing only') FROM Delinquencies d
                    WHERE d.UnitAccountID = ua.UnitAccountID AND NOT d.IsDeleted AND coalesce(d.ManualProcessOnly, false)
                      AND coalesce(d.Closed, 0) = 0 AND (d.DelinquencyDate IS NULL OR d.DelinquencyDate <= $2)
                  UNION ALL SELECT 1, 'Accounting hold' WHERE coalesce(ua.AccountingHold, false)) x ON true
  WHERE r.ClientID = $1 ORDER BY x.T, r.LotNumber, r.UnitNumber
$$;

-- BRExceptions: "EXEC [BillingRecordEligibilityReport] <ClientID>" -> each contact link of the client's accounts (the report checks
-- which homes can't be billed: no current account, no primary contact, ...).
CREATE OR REPLACE FUNCTION BillingRecordEligibilityReport(p_ClientID integer)
RETURNS TABLE (UnitID integer, LotNumber integer, UnitNumber varchar, Address1 varchar, UnitAccountID integer, StartDate timestamp, EndDate timestamp,
  IsCurrent boolean, ContactID integer, IsPrimary boolean)
LANGUAGE sql STABLE AS $$
  SELECT u.UnitID, u.LotNumber, u.UnitNumber::varchar, u.Address1::varchar, ua.UnitAccountID, ua.StartDate, ua.EndDate, ua.IsCurrent,
         l.ContactID, l.IsPrimary
  FROM Units u LEFT JOIN UnitAccounts ua ON ua.UnitID = u.UnitID AND NOT ua.IsDeleted
    LEFT JOIN LinkContactToUnitAccount l ON l.UnitAccountID = ua.UnitAccountID AND NOT l.IsDeleted
  WHERE u.ClientID = $1 AND NOT u.IsDeleted ORDER BY u.LotNumber, u.UnitNumber, ua.StartDate, l.IsPrimary DESC
$$;

-- BRItemsReport: "EXEC [LoadBillingRecordItemsVerbose] <BillingRecordID>, 0" -> the homes the billing record bills.
CREATE OR REPLACE FUNCTION LoadBillingRecordItemsVerbose(p_BillingRecordID integer, p_Option integer)
RETURNS TABLE (BillingRecordID integer, UnitID integer, Processed boolean, LotNumber integer, UnitNumber varchar, Address1 varchar)
LANGUAGE sql STABLE AS $$
  SELECT i.BillingRecordID, i.UnitID, i.Processed, u.LotNumber, u.UnitNumber::varchar, u.Address1::varchar
  FROM BillingRecordItems i JOIN Units u ON u.UnitID = i.UnitID WHERE i.BillingRecordID = $1 ORDER BY u.LotNumber, u.UnitNumber
$$;

-- BillingRunVerification: "EXEC [REPORT_BillingRunReport] <ClientID>" -> two results, handed over as cursors: the client's billing
-- records (0: all clients') with their last run and the run their frequency (0 month, 1 quarter, 2 half year, 3 year) called for, and
-- the current accounts not charged since that run.
CREATE OR REPLACE FUNCTION REPORT_BillingRunReport(p_ClientID integer)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
BEGIN
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'report_billingrunreport_records') THEN EXECUTE 'CLOSE report_billingrunreport_records'; END IF;
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'report_billingrunreport_units') THEN EXECUTE 'CLOSE report_billingrunreport_units'; END IF;
  EXECUTE 'DECLARE report_billingrunreport_records CURSOR WITH HOLD FOR
    SELECT b.BillingRecordID, b.ClientID, c.ClientName, b.Name, b.StartDate, b.EndDate, b.Frequency, x.LastRun, x.ShouldHaveRunLast,
           CASE WHEN x.LastRun IS NULL THEN ''Never Run'' WHEN x.LastRun < x.ShouldHaveRunLast THEN ''Behind'' ELSE ''OK'' END AS Status
    FROM BillingRecords b JOIN Clients c ON c.ClientID = b.ClientID
      CROSS JOIN LATERAL (SELECT (SELECT max(r.PostingDate) FROM BillingRuns r WHERE r.BillingRecordID = b.BillingRecordID) AS LastRun,
        (date_trunc(''month'', LOCALTIMESTAMP) - make_interval(months => (date_part(''month'', LOCALTIMESTAMP)::integer - 1)
           % CASE coalesce(b.Frequency, 0) WHEN 1 THEN 3 WHEN 2 THEN 6 WHEN 3 THEN 12 ELSE 1 END))::timestamp AS ShouldHaveRunLast) x
    WHERE NOT b.IsDeleted AND (coalesce($1, 0) = 0 OR b.ClientID = $1) AND (b.EndDate IS NULL OR b.EndDate >= LOCALTIMESTAMP)
    ORDER BY c.ClientName, b.Name' USING $1;
  EXECUTE 'DECLARE report_billingrunreport_units CURSOR WITH HOLD FOR
    SELECT r.ClientName, r.UnitAccountID, r.DisplayName, r.LotNumber, r.UnitNumber, r.Address1,
           (SELECT max(t.PostingDate) FROM ARTransactions t WHERE t.UnitAccountID = r.UnitAccountID AND NOT t.IsDeleted AND t.Amount > 0) AS LastUnitBilling,
           (SELECT max(t.PostingDate) FROM ARTransactions t JOIN UnitAccounts x ON x.UnitAccountID = t.UnitAccountID
             WHERE x.ClientID = r.ClientID AND NOT t.IsDeleted AND t.Amount > 0) AS LastPostedCharge
    FROM rpt_homeowner_rows r
    WHERE r.IsCurrent AND (coalesce($1, 0) = 0 OR r.ClientID = $1)
      AND coalesce((SELECT max(t.PostingDate) FROM ARTransactions t WHERE t.UnitAccountID = r.UnitAccountID AND NOT t.IsDeleted AND t.Amount > 0), ''1900-01-01'')
        < coalesce((SELECT max(t.PostingDate) FROM ARTransactions t JOIN UnitAccounts x ON x.UnitAccountID = t.UnitAccountID
             WHERE x.ClientID = r.ClientID AND NOT t.IsDeleted AND t.Amount > 0), ''1900-01-01'')
    ORDER BY r.ClientName, r.LotNumber, r.UnitNumber' USING $1;
  RETURN NEXT 'report_billingrunreport_records';
  RETURN NEXT 'report_billingrunreport_units';
END $$;

-- ===== The customer's custom report generators (089 AccountingReports, PELRAVEL, Pyramid) =====

-- Resident and staff requests of a client in a period (Keys): A staff work orders, B staff violations, C resident work orders,
-- D resident violations, E resident service requests (Source 0: entered by staff); each with its date, whether it was
-- assigned, whether it is done and the hours it took.
CREATE OR REPLACE FUNCTION rpt_keys_requests(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (RowType varchar, ItemDate timestamp, Assigned boolean, Completed boolean, Hours numeric)
LANGUAGE sql STABLE AS $$
  SELECT (CASE WHEN coalesce(m.Source, 0) = 0 THEN 'A' WHEN m.Status = 3 THEN 'E' ELSE 'C' END)::varchar, m.ProblemDate,
         coalesce(m.VendorID, 0) > 0 OR coalesce(m.AssignedTo, 0) > 0, m.Status = 1, NULL::numeric
  FROM MaintenanceProblems m WHERE m.ClientID = $1 AND NOT m.IsDeleted AND m.ProblemDate BETWEEN $2 AND $3
  UNION ALL
  SELECT (CASE WHEN coalesce(v.Source, 0) = 0 THEN 'B' ELSE 'D' END)::varchar, v.ViolationDate, coalesce(v.InspectorID, 0) > 0, v.Status = 1,
         (extract(epoch FROM v.ClosedDate - v.ViolationDate) / 3600)::numeric
  FROM Violations v WHERE v.ClientID = $1 AND NOT v.IsDeleted AND v.ViolationDate BETWEEN $2 AND $3
$$;

-- KeysCustomReportGenerator: "Custom_KeysReportData" (ClientID, InputStartDate, InputEndDate) -> one row a month of the period and
-- request type: submitted, assigned, completed and the average hours to complete.
CREATE OR REPLACE FUNCTION Custom_KeysReportData(p_ClientID integer, p_InputStartDate timestamp, p_InputEndDate timestamp)
RETURNS TABLE (RowType varchar, StartDate timestamp, EndDate timestamp, Submitted integer, Assigned integer, Completed integer, AverageHours numeric)
LANGUAGE sql STABLE AS $$
  SELECT r.RowType, date_trunc('month', r.ItemDate)::timestamp, (date_trunc('month', r.ItemDate) + interval '1 month' - interval '1 second')::timestamp,
         count(*)::integer, count(*) FILTER (WHERE r.Assigned)::integer, count(*) FILTER (WHERE r.Completed)::integer,
         coalesce(round(avg(r.Hours) FILTER (WHERE r.Completed), 2), 0)
  FROM rpt_keys_requests($1, $2, $3) r GROUP BY 1, 2, 3 ORDER BY 2, 1
$$;

-- KeysCustomReportGenerator: "Custom_KeysReportDataYTD" (the same) -> one row a request type for the year before the period.
CREATE OR REPLACE FUNCTION Custom_KeysReportDataYTD(p_ClientID integer, p_InputStartDate timestamp, p_InputEndDate timestamp)
RETURNS TABLE (RowType varchar, Submitted integer, Assigned integer, Completed integer, AverageHours numeric)
LANGUAGE sql STABLE AS $$
  SELECT r.RowType, count(*)::integer, count(*) FILTER (WHERE r.Assigned)::integer, count(*) FILTER (WHERE r.Completed)::integer,
         coalesce(round(avg(r.Hours) FILTER (WHERE r.Completed), 2), 0)
  FROM rpt_keys_requests($1, $2 - interval '1 year', $3 - interval '1 year') r GROUP BY 1 ORDER BY 1
$$;

-- The client's accounts as the custom report generators read them (the chart of accounts).
CREATE OR REPLACE FUNCTION rpt_coa(p_ClientID integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar, ParentID integer)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber::varchar, a.AccountName::varchar, a.AccountTypeID, t.AccountType::varchar, coalesce(a.ParentID, 0)
  FROM Accounts a LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  WHERE a.ClientID = $1 AND NOT coalesce(a.IsDeleted, false)
$$;

-- PELRAVELCustomReportDataGenerator: "EXEC GetReportCOA <ClientID>".
CREATE OR REPLACE FUNCTION GetReportCOA(p_ClientID integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar, ParentID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_coa($1) ORDER BY 2 $$;

-- The budget of a client's accounts for months StartMonth..EndMonth of a budget (BudgetID 0: the client's approved budget of the
-- year), per cost center when split: BudgetedAmount, and Balance the same amount.
CREATE OR REPLACE FUNCTION rpt_budget(p_ClientID integer, p_Year integer, p_StartMonth integer, p_EndMonth integer, p_BudgetID integer, p_ByCostCenter boolean)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, CostCenterID integer,
  Year integer, BudgetedAmount numeric, Balance numeric, Used boolean)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber, a.AccountName, a.AccountType, a.ParentID, CASE WHEN $6 THEN coalesce(bl.CostCenterID, 0) ELSE 0 END,
         max(b.Year), coalesce(sum(bi.Amount), 0)::numeric(19,4), coalesce(sum(bi.Amount), 0)::numeric(19,4), false
  FROM Budgets b JOIN BudgetLines bl ON bl.BudgetID = b.BudgetID AND NOT coalesce(bl.IsDeleted, false)
    JOIN rpt_coa($1) a ON a.AccountID = bl.AccountID
    LEFT JOIN BudgetItems bi ON bi.BudgetLineID = bl.BudgetLineID AND NOT bi.IsDeleted AND bi.Month BETWEEN $3 AND $4
  WHERE b.ClientID = $1 AND NOT b.IsDeleted
    AND CASE WHEN coalesce($5, 0) > 0 THEN b.BudgetID = $5
             ELSE b.BudgetID = (SELECT x.BudgetID FROM Budgets x WHERE x.ClientID = $1 AND x.Year = $2 AND NOT x.IsDeleted
                                ORDER BY x.Approved DESC, x.BudgetID DESC LIMIT 1) END
  GROUP BY a.AccountID, a.AccountNumber, a.AccountName, a.AccountType, a.ParentID, CASE WHEN $6 THEN coalesce(bl.CostCenterID, 0) ELSE 0 END
  ORDER BY a.AccountNumber
$$;

-- The posted amounts (debits less credits) of a client's accounts in a period, per cost center when split.
CREATE OR REPLACE FUNCTION rpt_balances(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_ByCostCenter boolean)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, CostCenterID integer,
  CostCenterName varchar, Balance numeric, TransactionCount integer)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber, a.AccountName, a.AccountType, a.ParentID, CASE WHEN $4 THEN coalesce(g.CostCenterID, 0) ELSE 0 END,
         max(cc.CostCenterName)::varchar,
         coalesce(sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END), 0)::numeric(19,4), count(g.GLID)::integer
  FROM rpt_coa($1) a JOIN GeneralLedger g ON g.AccountID = a.AccountID AND NOT coalesce(g.IsDeleted, false) AND g.PostingDate BETWEEN $2 AND $3
    LEFT JOIN CostCenters cc ON $4 AND cc.CostCenterID = g.CostCenterID
  GROUP BY a.AccountID, a.AccountNumber, a.AccountName, a.AccountType, a.ParentID, CASE WHEN $4 THEN coalesce(g.CostCenterID, 0) ELSE 0 END
  ORDER BY a.AccountNumber
$$;

-- "EXEC [PELRAVELLoadReportingAccountBalancesByRangeCC] <ClientID>, <Start>, <End>" -> the period's amounts per account and cost center.
CREATE OR REPLACE FUNCTION PELRAVELLoadReportingAccountBalancesByRangeCC(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, CostCenterID integer,
  CostCenterName varchar, Balance numeric, TransactionCount integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_balances($1, $2, $3, true) $$;

-- "EXEC [LoadReportingAccountBudgetByRangeByID] <ClientID>, <Year>, <StartMonth>, <EndMonth>, <BudgetID>".
CREATE OR REPLACE FUNCTION LoadReportingAccountBudgetByRangeByID(p_ClientID integer, p_Year integer, p_StartMonth integer, p_EndMonth integer, p_BudgetID integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, CostCenterID integer,
  Year integer, BudgetedAmount numeric, Balance numeric, Used boolean)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_budget($1, $2, $3, $4, $5, false) $$;

-- "EXEC [LoadReportingAccountBudgetedByRangeByBudgetID] <ClientID>, <Year>, <StartMonth>, <EndMonth>, <BudgetID>".
CREATE OR REPLACE FUNCTION LoadReportingAccountBudgetedByRangeByBudgetID(p_ClientID integer, p_Year integer, p_StartMonth integer, p_EndMonth integer, p_BudgetID integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, CostCenterID integer,
  Year integer, BudgetedAmount numeric, Balance numeric, Used boolean)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_budget($1, $2, $3, $4, $5, false) $$;

-- "EXEC [PELRAVELLoadReportingAccountBudgetedByRange] <ClientID>, <StartMonth>, <EndMonth>, <BudgetID>".
CREATE OR REPLACE FUNCTION PELRAVELLoadReportingAccountBudgetedByRange(p_ClientID integer, p_StartMonth integer, p_EndMonth integer, p_BudgetID integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, CostCenterID integer,
  Year integer, BudgetedAmount numeric, Balance numeric, Used boolean)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_budget($1, NULL, $2, $3, $4, false) $$;

-- "EXEC [PELRAVELLoadReportingAccountBudgetedByRangeCC] <ClientID>, <Year>, <StartMonth>, <EndMonth>" (the year's budget).
CREATE OR REPLACE FUNCTION PELRAVELLoadReportingAccountBudgetedByRangeCC(p_ClientID integer, p_Year integer, p_StartMonth integer, p_EndMonth integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, CostCenterID integer,
  Year integer, BudgetedAmount numeric, Balance numeric, Used boolean)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_budget($1, $2, $3, $4, 0, true) $$;

-- "EXEC [PELRAVELLoadReportingAccountBudgetedByRangeByBudgetIDCC] <ClientID>, <Year>, <StartMonth>, <EndMonth>, <BudgetID>".
CREATE OR REPLACE FUNCTION PELRAVELLoadReportingAccountBudgetedByRangeByBudgetIDCC(p_ClientID integer, p_Year integer, p_StartMonth integer, p_EndMonth integer, p_BudgetID integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, CostCenterID integer,
  Year integer, BudgetedAmount numeric, Balance numeric, Used boolean)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_budget($1, $2, $3, $4, $5, true) $$;

-- "EXEC [PELRAVELLoadReportingAccountBudgetByRangeByIDCC] <ClientID>, <Year>, <StartMonth>, <EndMonth>, <BudgetID>".
CREATE OR REPLACE FUNCTION PELRAVELLoadReportingAccountBudgetByRangeByIDCC(p_ClientID integer, p_Year integer, p_StartMonth integer, p_EndMonth integer, p_BudgetID integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, CostCenterID integer,
  Year integer, BudgetedAmount numeric, Balance numeric, Used boolean)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_budget($1, $2, $3, $4, $5, true) $$;

-- "RPT_LoadAnnualBudget" (BudgetID) -> the budget's accounts with their year's amount.
CREATE OR REPLACE FUNCTION RPT_LoadAnnualBudget(p_BudgetID integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, CostCenterID integer,
  Year integer, BudgetedAmount numeric, AnnualAmount numeric, Used boolean)
LANGUAGE sql STABLE AS $$
  SELECT r.AccountID, r.AccountNumber, r.AccountName, r.AccountType, r.ParentID, r.CostCenterID, r.Year, r.BudgetedAmount, r.Balance, r.Used
  FROM Budgets b CROSS JOIN LATERAL rpt_budget(b.ClientID, b.Year, 1, 12, b.BudgetID, false) r WHERE b.BudgetID = $1
$$;

-- "EXEC [GetAccountBalanceByDateCC] <ClientID>, <AccountID>, <Date>" -> the account's balance before the date, per cost center.
CREATE OR REPLACE FUNCTION GetAccountBalanceByDateCC(p_ClientID integer, p_AccountID integer, p_Date timestamp)
RETURNS TABLE (AccountID integer, CostCenterID integer, Amount numeric)
LANGUAGE sql STABLE AS $$
  SELECT g.AccountID, coalesce(g.CostCenterID, 0), sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END)::numeric(19,4)
  FROM GeneralLedger g WHERE g.ClientID = $1 AND g.AccountID = $2 AND NOT coalesce(g.IsDeleted, false) AND g.PostingDate < $3
  GROUP BY g.AccountID, coalesce(g.CostCenterID, 0) ORDER BY 2
$$;

-- The estimated balance of an account at the end of a year: what is posted through the year's end (per cost center).
CREATE OR REPLACE FUNCTION rpt_prioryear(p_ClientID integer, p_AccountID integer, p_Year integer)
RETURNS TABLE (AccountID integer, CostCenterID integer, Amount numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM GetAccountBalanceByDateCC($1, $2, make_timestamp($3 + 1, 1, 1, 0, 0, 0)) $$;

-- "EXEC [PriorYearEstBalanceCC] <ClientID>, <AccountID>, <Year>" -> per cost center.
CREATE OR REPLACE FUNCTION PriorYearEstBalanceCC(p_ClientID integer, p_AccountID integer, p_Year integer)
RETURNS TABLE (AccountID integer, CostCenterID integer, Amount numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_prioryear($1, $2, $3) $$;

-- "EXEC [PriorYearEstBalancePartialByCC] <ClientID>, <AccountID>, <Year>, <CostCenterID 0: all>" -> per cost center.
CREATE OR REPLACE FUNCTION PriorYearEstBalancePartialByCC(p_ClientID integer, p_AccountID integer, p_Year integer, p_CostCenterID integer)
RETURNS TABLE (AccountID integer, CostCenterID integer, Amount numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_prioryear($1, $2, $3) r WHERE coalesce($4, 0) = 0 OR r.CostCenterID = $4 $$;

-- "EXEC [PriorYearEstBalancePartial] <ClientID>, <AccountID>, <Year>, <CostCenterID 0: all>" -> the amount (scalar).
CREATE OR REPLACE FUNCTION PriorYearEstBalancePartial(p_ClientID integer, p_AccountID integer, p_Year integer, p_CostCenterID integer)
RETURNS TABLE (Amount numeric)
LANGUAGE sql STABLE AS $$ SELECT coalesce(sum(r.Amount), 0)::numeric(19,4) FROM rpt_prioryear($1, $2, $3) r WHERE coalesce($4, 0) = 0 OR r.CostCenterID = $4 $$;

-- "EXEC [PriorYearEstBalancePartialCC] <ClientID>, <AccountID>, <Year>, <CostCenterID>" -> the amount (scalar).
CREATE OR REPLACE FUNCTION PriorYearEstBalancePartialCC(p_ClientID integer, p_AccountID integer, p_Year integer, p_CostCenterID integer)
RETURNS TABLE (Amount numeric)
LANGUAGE sql STABLE AS $$ SELECT coalesce(sum(r.Amount), 0)::numeric(19,4) FROM rpt_prioryear($1, $2, $3) r WHERE coalesce($4, 0) = 0 OR r.CostCenterID = $4 $$;

-- ===== Payments, journal entries, web use, mailing, time and the lists across associations =====

-- CalPayReport: "EXEC CPG_CalPayReport <ClientID>, <ExceptionsOnly 1/0>, <StartDate>, <EndDate>" -> the client's gateway payments of the
-- period (only those not posted or reversed when exceptions only), with the payer, the account and its delinquency stage.
CREATE OR REPLACE FUNCTION CPG_CalPayReport(p_ClientID integer, p_ExceptionsOnly integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (TransactionID varchar, TransactionDate timestamp, TransactionType varchar, ClientName varchar, Name varchar, AccountNumber varchar,
  AccountNumberOnly varchar, UnitAddress varchar, LockboxCode varchar, Amount numeric, Fee numeric, TotalAmount numeric, ProviderStatus varchar,
  Posted boolean, Reversed boolean, Exception varchar, DelinquencyStatus varchar)
LANGUAGE sql STABLE AS $$
  SELECT g.TransactionID::varchar, g.TransactionDate, g.TransactionType::varchar, c.ClientName::varchar,
         coalesce((SELECT ct.DisplayName FROM Contacts ct WHERE ct.ContactID = g.ContactID), r.DisplayName)::varchar,
         concat_ws(' - ', r.AccountNumber, r.DisplayName)::varchar, r.AccountNumber::varchar, trim(concat_ws(' ', r.UnitNumber, r.Address1))::varchar,
         g.LockboxCode::varchar, g.UnitAmount, coalesce(g.TotalAmount, 0) - coalesce(g.UnitAmount, 0), g.TotalAmount, g.Status::varchar,
         coalesce(g.Posted, false), lower(coalesce(g.Status, '')) LIKE '%revers%',
         (CASE WHEN g.UnitAccountID IS NULL OR r.UnitAccountID IS NULL THEN 'Account not found'
               WHEN NOT coalesce(g.Posted, false) THEN 'Not posted' END)::varchar,
         (SELECT s.StageName FROM Delinquencies d JOIN DelinquencyStages s ON s.StageID = d.StageID
           WHERE d.UnitAccountID = g.UnitAccountID AND NOT d.IsDeleted AND coalesce(d.Closed, 0) = 0 ORDER BY d.DelinquencyID DESC LIMIT 1)::varchar
  FROM GatewayTransactions g JOIN Clients c ON c.ClientID = g.ClientID LEFT JOIN rpt_homeowner_rows r ON r.UnitAccountID = g.UnitAccountID
  WHERE (coalesce($1, 0) = 0 OR g.ClientID = $1) AND g.TransactionDate BETWEEN $3 AND $4
    AND (coalesce($2, 0) = 0 OR NOT coalesce(g.Posted, false) OR r.UnitAccountID IS NULL OR lower(coalesce(g.Status, '')) LIKE '%revers%')
  ORDER BY g.TransactionDate
$$;

-- AllJEReport: "GetAllJEReportData" (ClientID, StartDate, EndDate) -> every general ledger line of the client in the period.
CREATE OR REPLACE FUNCTION GetAllJEReportData(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (GLID integer, TransactionID integer, PostingDate timestamp, Account varchar, CostCenter varchar, Description varchar, Debit boolean, Amount numeric)
LANGUAGE sql STABLE AS $$
  SELECT g.GLID, g.TransactionID, g.PostingDate, concat_ws(' - ', a.AccountNumber, a.AccountName)::varchar,
         (SELECT concat_ws(' - ', cc.CostCenterNumber, cc.CostCenterName) FROM CostCenters cc WHERE cc.CostCenterID = g.CostCenterID)::varchar,
         g.Description::varchar, g.Debit, g.Amount
  FROM GeneralLedger g LEFT JOIN Accounts a ON a.AccountID = g.AccountID
  WHERE g.ClientID = $1 AND NOT coalesce(g.IsDeleted, false) AND g.PostingDate BETWEEN $2 AND $3
  ORDER BY g.PostingDate, g.TransactionID, g.GLID
$$;

-- CTAClientInformationReport: "GetCTAClientInformationReport" -> every association with its details.
CREATE OR REPLACE FUNCTION GetCTAClientInformationReport()
RETURNS TABLE (ClientID integer, ClientName varchar, LegalName varchar, ClientCode varchar, EIN varchar, Address varchar, City varchar,
  State varchar, Zip varchar, Phone varchar, Manager varchar, Units integer, Active varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, c.LegalName::varchar, c.ClientCode::varchar, c.EIN::varchar, c.OfficialAddress1::varchar,
         c.OfficialCity::varchar, c.OfficialState::varchar, c.OfficialZip::varchar, c.OfficialPhone::varchar,
         (SELECT trim(concat_ws(' ', e.FirstName, e.LastName)) FROM Employees e WHERE e.EmployeeID = c.ManagerID)::varchar,
         (SELECT count(*)::integer FROM Units u WHERE u.ClientID = c.ClientID AND NOT u.IsDeleted),
         (CASE WHEN coalesce(c.InActive, false) THEN 'No' ELSE 'Yes' END)::varchar
  FROM Clients c WHERE NOT c.IsDeleted ORDER BY c.ClientName
$$;

-- The homeowners' web logins (a contact's first login) with their home: the web use reports read them.
CREATE OR REPLACE VIEW rpt_web_logins AS
  SELECT r.ClientID, r.ClientName, c.LegalName AS ClientLegalName, r.UnitAccountID, r.AccountNumber, r.DisplayName, r.UnitNumber, r.Address1, r.Address2,
         r.City, r.State, r.ZipCode, r.MailingAddress1, r.MailingAddress2, r.MailingAddressUnitNumber, r.MailingCity, r.MailingState, r.MailingZipCode,
         l.LoginID, l.UserName, l.Password
  FROM rpt_homeowner_rows r JOIN Clients c ON c.ClientID = r.ClientID
    JOIN Contacts ct ON ct.ContactID = r.ContactID JOIN Logins l ON l.LoginID = ct.LoginID1 AND NOT l.IsDeleted
  WHERE r.IsCurrent;

-- CaliberWebUsageReport: "EXEC [LoadCaliberWebUsageReportData] <ClientID>" -> the client's web users with their last login.
CREATE OR REPLACE FUNCTION LoadCaliberWebUsageReportData(p_ClientID integer)
RETURNS TABLE (LoginName varchar, Username varchar, LastLoggedIn timestamp, UnitNumber varchar, Address1 varchar, City varchar, State varchar, ZipCode varchar)
LANGUAGE sql STABLE AS $$
  SELECT w.DisplayName::varchar, w.UserName::varchar, (SELECT max(g.DateCreated) FROM CaliberWebLoginLog g WHERE g.LoginID = w.LoginID),
         w.UnitNumber::varchar, w.Address1::varchar, w.City::varchar, w.State::varchar, w.ZipCode::varchar
  FROM rpt_web_logins w WHERE w.ClientID = $1 ORDER BY 3 DESC NULLS LAST, 1
$$;

-- CaliberWebUsageDetails: "EXEC [REPORT_GetCaliberWebUsageDetails] <Year>, <Month>, <ClientID 0: all>" -> each login of the month.
CREATE OR REPLACE FUNCTION REPORT_GetCaliberWebUsageDetails(p_Year integer, p_Month integer, p_ClientID integer)
RETURNS TABLE (Client varchar, Name varchar, Username varchar, LoginDate timestamp, LastLoggedInDate timestamp, UnitNumber varchar, Address1 varchar,
  City varchar, State varchar, ZipCode varchar)
LANGUAGE sql STABLE AS $$
  SELECT w.ClientName::varchar, w.DisplayName::varchar, w.UserName::varchar, g.DateCreated,
         (SELECT max(x.DateCreated) FROM CaliberWebLoginLog x WHERE x.LoginID = w.LoginID), w.UnitNumber::varchar, w.Address1::varchar,
         w.City::varchar, w.State::varchar, w.ZipCode::varchar
  FROM CaliberWebLoginLog g JOIN rpt_web_logins w ON w.LoginID = g.LoginID
  WHERE extract(year FROM g.DateCreated) = $1 AND extract(month FROM g.DateCreated) = $2 AND (coalesce($3, 0) = 0 OR w.ClientID = $3)
  ORDER BY w.ClientName, g.DateCreated
$$;

-- CaliberWebUsageSummary: "EXEC [REPORT_GetCaliberWebUsageSummary] <Start>, <End>" -> each client's logins a month.
CREATE OR REPLACE FUNCTION REPORT_GetCaliberWebUsageSummary(p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (Client varchar, Year integer, Month integer, Logins integer, UniqueLogins integer)
LANGUAGE sql STABLE AS $$
  SELECT w.ClientName::varchar, extract(year FROM g.DateCreated)::integer, extract(month FROM g.DateCreated)::integer, count(*)::integer,
         count(DISTINCT g.LoginID)::integer
  FROM CaliberWebLoginLog g JOIN rpt_web_logins w ON w.LoginID = g.LoginID WHERE g.DateCreated BETWEEN $1 AND $2
  GROUP BY 1, 2, 3 ORDER BY 1, 2, 3
$$;

-- CaliberWebUserNameReport: "EXEC [RPT_GetWebUIDPWDs]" -> every current account's web user name and password.
CREATE OR REPLACE FUNCTION RPT_GetWebUIDPWDs()
RETURNS TABLE (ClientName varchar, AccountNumber varchar, UserName varchar, Password varchar)
LANGUAGE sql STABLE AS $$
  SELECT w.ClientName::varchar, w.AccountNumber::varchar, w.UserName::varchar, w.Password::varchar FROM rpt_web_logins w ORDER BY 1, 2
$$;

-- CaliberWebMailingReport: "EXEC [RPT_MailingReport]" -> every web user with its mailing and home address.
CREATE OR REPLACE FUNCTION RPT_MailingReport()
RETURNS TABLE (ClientLegalName varchar, CouponAccountNumber varchar, Recipient varchar, MailingUnitNumber varchar, MailingAddress1 varchar,
  MailingAddress2 varchar, MailingCity varchar, MailingState varchar, MailingZip varchar, UnitNumber varchar, UnitAddress1 varchar,
  UnitAddress2 varchar, UserName varchar, Password varchar)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(w.ClientLegalName, w.ClientName)::varchar, w.AccountNumber::varchar, w.DisplayName::varchar, w.MailingAddressUnitNumber::varchar,
         w.MailingAddress1::varchar, w.MailingAddress2::varchar, w.MailingCity::varchar, w.MailingState::varchar, w.MailingZipCode::varchar,
         w.UnitNumber::varchar, w.Address1::varchar, w.Address2::varchar, w.UserName::varchar, w.Password::varchar
  FROM rpt_web_logins w ORDER BY 1, 2
$$;

-- MailingMatrixReport: "EXEC [RPT_GetMailingMatrixReportDataForClientID] <ClientID>" -> each contact of the client's current accounts
-- with how each kind of mail reaches it (Mail, Email, Both or None: its own setting, else the item's default).
CREATE OR REPLACE FUNCTION RPT_GetMailingMatrixReportDataForClientID(p_ClientID integer)
RETURNS TABLE (ContactID integer, AccountNumber varchar, DisplayName varchar, FirstName1 varchar, LastName1 varchar, IsOwner boolean,
  IsRenter boolean, IsOccupant boolean, LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar,
  Statements varchar, Coupons varchar, Delinquency varchar, Compliance varchar, Architectural varchar, Miscellaneous varchar)
LANGUAGE sql STABLE AS $$
  WITH m AS (
    SELECT cr.ContactID, i.Correspondence,
           CASE coalesce(CASE WHEN s.ID IS NOT NULL THEN (CASE WHEN s.Mail THEN 1 ELSE 0 END) + (CASE WHEN s.Email THEN 2 ELSE 0 END) END, i.DefaultBitmask)
             WHEN 1 THEN 'Mail' WHEN 2 THEN 'Email' WHEN 3 THEN 'Both' ELSE 'None' END AS Way
    FROM contact_rows cr JOIN MailingMatrixItems i ON NOT i.IsDeleted AND i.UserType = 0 AND i.ClientID IN (0, cr.ClientID)
      LEFT JOIN MailingMatrixSettings s ON s.MailingMatrixID = i.MailingMatrixID AND s.RefID = cr.ContactID
    WHERE cr.ClientID = $1)
  SELECT cr.ContactID, ua.AccountNumber::varchar, cr.DisplayName::varchar, cr.FirstName1::varchar, cr.LastName1::varchar, coalesce(cr.IsOwner, false),
         coalesce(cr.Renter, false), coalesce(cr.IsOccupant, false), u.LotNumber, u.UnitNumber::varchar, u.Address1::varchar, u.Address2::varchar,
         (SELECT max(m.Way) FROM m WHERE m.ContactID = cr.ContactID AND m.Correspondence ILIKE '%statement%')::varchar,
         (SELECT max(m.Way) FROM m WHERE m.ContactID = cr.ContactID AND m.Correspondence ILIKE '%coupon%')::varchar,
         (SELECT max(m.Way) FROM m WHERE m.ContactID = cr.ContactID AND m.Correspondence ILIKE '%delinquen%')::varchar,
         (SELECT max(m.Way) FROM m WHERE m.ContactID = cr.ContactID AND (m.Correspondence ILIKE '%complian%' OR m.Correspondence ILIKE '%violation%'))::varchar,
         (SELECT max(m.Way) FROM m WHERE m.ContactID = cr.ContactID AND m.Correspondence ILIKE '%architect%')::varchar,
         (SELECT max(m.Way) FROM m WHERE m.ContactID = cr.ContactID AND m.Correspondence !~* '(statement|coupon|delinquen|complian|violation|architect)')::varchar
  FROM contact_rows cr JOIN UnitAccounts ua ON ua.UnitAccountID = cr.UnitAccountID JOIN Units u ON u.UnitID = cr.UnitID
  WHERE cr.ClientID = $1 AND cr.IsCurrent ORDER BY u.LotNumber, u.UnitNumber, cr.IsPrimary DESC
$$;

-- MutualPayVendorsReport, ApVendorReport: "RPT_MutualPayVendors" -> the vendors paid electronically, with their bank details.
CREATE OR REPLACE FUNCTION RPT_MutualPayVendors()
RETURNS TABLE (ClientID integer, VendorID integer, VendorName varchar, CompanyName varchar, VendorCode varchar, ACHBankName varchar,
  ACHRoutingNumber varchar, ACHAccountNumber varchar, Active boolean)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(v.RefID, 0), v.VendorID, v.VendorName::varchar, v.CompanyName::varchar, v.VendorCode::varchar, v.ACHBankName::varchar,
         v.ACHRoutingNumber::varchar, v.ACHAccountNumber::varchar, coalesce(v.IsActive, true)
  FROM Vendors v WHERE NOT v.IsDeleted AND coalesce(v.ACHActive, false) ORDER BY v.VendorName
$$;

-- TimeTrackingReport: "TT_GetTimeTrackingReport" (StartDate, EndDate) -> the time entries of the period by client and worker.
CREATE OR REPLACE FUNCTION TT_GetTimeTrackingReport(p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (TimeID integer, ClientID integer, ClientName varchar, EntryDate timestamp, WorkUserName varchar, Description varchar, TimeSpent numeric)
LANGUAGE sql STABLE AS $$
  SELECT t.TimeID, t.ClientID, c.ClientName::varchar, t.EntryDate,
         (SELECT trim(concat_ws(' ', e.FirstName, e.LastName)) FROM Employees e WHERE e.EmployeeID = t.WorkUserID)::varchar,
         t.Description::varchar, t.TimeSpan::numeric
  FROM TimeEntries t LEFT JOIN Clients c ON c.ClientID = t.ClientID
  WHERE NOT coalesce(t.IsDeleted, false) AND t.EntryDate BETWEEN $1 AND $2 ORDER BY c.ClientName, t.EntryDate
$$;

-- VacantClosings: "EXEC [GetVacantClosingsReportData] <Start>, <End>" -> the homes whose vacancy changed in the period.
CREATE OR REPLACE FUNCTION GetVacantClosingsReportData(p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (ClientID integer, ClientName varchar, UnitID integer, LotNumber integer, UnitNumber varchar, Address1 varchar, Vacant boolean, VacancyChangeDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT u.ClientID, c.ClientName::varchar, u.UnitID, u.LotNumber, u.UnitNumber::varchar, u.Address1::varchar, coalesce(u.Vacant, false), u.VacancyChangeDate
  FROM Units u JOIN Clients c ON c.ClientID = u.ClientID
  WHERE NOT u.IsDeleted AND u.VacancyChangeDate BETWEEN $1 AND $2 ORDER BY c.ClientName, u.VacancyChangeDate
$$;

-- VacantClosings: "EXEC [GetVacancyCounts] <Start>, <End>" -> each client's homes: all, vacant now, vacant before the period, changed in it.
CREATE OR REPLACE FUNCTION GetVacancyCounts(p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (ClientID integer, TotalCount integer, VacantCount integer, PreviousVacantCount integer, VacantChangeCount integer)
LANGUAGE sql STABLE AS $$
  SELECT u.ClientID, count(*)::integer, count(*) FILTER (WHERE coalesce(u.Vacant, false))::integer,
         count(*) FILTER (WHERE coalesce(u.Vacant, false) <> coalesce(u.VacancyChangeDate BETWEEN $1 AND $2, false))::integer,
         count(*) FILTER (WHERE u.VacancyChangeDate BETWEEN $1 AND $2)::integer
  FROM Units u WHERE NOT u.IsDeleted GROUP BY u.ClientID ORDER BY 1
$$;

-- HomeLevelClientActivityReport: "LoadHomeLevelReportingClientAccountActivity" (AccountNumber, StartDate, EndDate, UserID) -> the account of
-- that number in each client: balance before the period, debits, credits, net change and balance at its end.
CREATE OR REPLACE FUNCTION LoadHomeLevelReportingClientAccountActivity(p_AccountNumber varchar, p_StartDate timestamp, p_EndDate timestamp, p_UserID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, AccountID integer, BeginBalance numeric, TotalDebit numeric, TotalCredit numeric, NetChange numeric, Balance numeric)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, a.AccountID, x.B, x.D, x.C, x.D - x.C, x.B + x.D - x.C
  FROM Accounts a JOIN Clients c ON c.ClientID = a.ClientID AND NOT c.IsDeleted
    CROSS JOIN LATERAL (SELECT coalesce(sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END) FILTER (WHERE g.PostingDate < $2), 0)::numeric(19,4) AS B,
                               coalesce(sum(g.Amount) FILTER (WHERE g.Debit AND g.PostingDate BETWEEN $2 AND $3), 0)::numeric(19,4) AS D,
                               coalesce(sum(g.Amount) FILTER (WHERE NOT g.Debit AND g.PostingDate BETWEEN $2 AND $3), 0)::numeric(19,4) AS C
                        FROM GeneralLedger g WHERE g.AccountID = a.AccountID AND NOT coalesce(g.IsDeleted, false)) x
  WHERE a.AccountNumber = $1 AND NOT coalesce(a.IsDeleted, false) ORDER BY c.ClientName
$$;

-- HomeLevelClientGLBalanceReport: "LoadHomeLevelReportingClientGLAccountBalances" (AccountNumber, EndDate, UserID) -> that account's
-- balance at the date in each client.
CREATE OR REPLACE FUNCTION LoadHomeLevelReportingClientGLAccountBalances(p_AccountNumber varchar, p_EndDate timestamp, p_UserID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, AccountID integer, Balance numeric)
LANGUAGE sql STABLE AS $$
  SELECT r.ClientID, r.ClientName, r.AccountID, r.Balance FROM LoadHomeLevelReportingClientAccountActivity($1, $2, $2, $3) r
$$;

-- HomeBankInfoReport: "EXEC [REPORT_HomeBankInfo] <BankID>, <Date>" -> the bank's accounts in each client with their balance at the date.
CREATE OR REPLACE FUNCTION REPORT_HomeBankInfo(p_BankID integer, p_Date timestamp)
RETURNS TABLE (ClientID integer, ClientName varchar, Account varchar, BankAccountNumber varchar, RoutingNumber varchar, Balance numeric)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, concat_ws(' - ', a.AccountNumber, a.AccountName)::varchar, a.BankAccountNumber::varchar,
         b.RoutingNumber::varchar,
         coalesce((SELECT sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END) FROM GeneralLedger g
                   WHERE g.AccountID = a.AccountID AND NOT coalesce(g.IsDeleted, false) AND g.PostingDate <= $2), 0)::numeric(19,4)
  FROM Accounts a JOIN Clients c ON c.ClientID = a.ClientID AND NOT c.IsDeleted JOIN Banks b ON b.BankID = a.BankID
  WHERE a.BankID = $1 AND NOT coalesce(a.IsDeleted, false) ORDER BY c.ClientName, a.AccountNumber
$$;

-- MaintenanceCompanyInvoiceReport: "LoadMaintenanceCoInvoiceReportData" (StartDate, EndDate) -> the invoices of the period from vendors that
-- are maintenance companies.
CREATE OR REPLACE FUNCTION LoadMaintenanceCoInvoiceReportData(p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (InvoiceID integer, ClientID integer, ClientName varchar, PayeeName varchar, InvoiceNumber varchar, InvoiceDate timestamp,
  Amount numeric, HomeownerBillable boolean)
LANGUAGE sql STABLE AS $$
  SELECT i.InvoiceID, i.ClientID, c.ClientName::varchar, coalesce(v.CompanyName, v.VendorName)::varchar, i.InvoiceNumber::varchar, i.InvoiceDate, i.Amount,
         EXISTS (SELECT 1 FROM MaintenanceProblems m WHERE m.VendorID = v.VendorID AND m.ClientID = i.ClientID AND coalesce(m.HomeownerBillable, false))
  FROM Invoices i JOIN Vendors v ON v.VendorID = i.PayeeID AND coalesce(v.MaintenanceCompany, false) JOIN Clients c ON c.ClientID = i.ClientID
  WHERE i.PayeeType = 14 AND NOT coalesce(i.IsDeleted, false) AND NOT coalesce(i.Voided, false) AND i.InvoiceDate BETWEEN $1 AND $2
  ORDER BY c.ClientName, i.InvoiceDate
$$;

-- ===== Sign-in sheets, custom field lists, the corporate AR aging =====

-- SignInSheet: "EXEC [LoadSignInSheetData] <ClientID>, <Prefix 1/0>, <ActualDelinqPrefix True/False>" -> each contact of the client's current
-- accounts with its home, balance, and whether the home has open violations or the account an open delinquency (the report marks them).
CREATE OR REPLACE FUNCTION LoadSignInSheetData(p_ClientID integer, p_Prefix integer, p_ActualDelinqPrefix boolean)
RETURNS TABLE (UnitAccountID integer, GroupID integer, LotNumber integer, Block varchar, UnitNumber varchar, DistrictNumber varchar, Address varchar,
  MailingAddress varchar, MailingUnitNumber varchar, DisplayName varchar, FirstName varchar, MiddleInitial varchar, LastName varchar, Entity varchar,
  UseDisplayName boolean, Email varchar, Phone varchar, IsPrimary boolean, StartDate timestamp, PercentOwnership float8, Balance numeric,
  IsNonCompliant boolean, IsActuallyDelinquent boolean)
LANGUAGE sql STABLE AS $$
  SELECT cr.UnitAccountID, cr.GroupID, u.LotNumber, u.Block::varchar, u.UnitNumber::varchar, u.DistrictNumber::varchar, u.Address1::varchar,
         CASE WHEN coalesce(cr.SameAsUnit, true) THEN u.Address1 ELSE cr.Address1 END::varchar,
         CASE WHEN coalesce(cr.SameAsUnit, true) THEN u.UnitNumber ELSE cr.UnitNumber END::varchar,
         cr.DisplayName::varchar, cr.FirstName1::varchar, cr.MiddleInitial1::varchar, cr.LastName1::varchar, cr.Entity::varchar,
         coalesce(cr.Entity, '') <> '' OR coalesce(cr.LastName1, '') = '', cr.Email1::varchar, cr.PrimaryPhone::varchar,
         coalesce(cr.IsPrimary, false), cr.StartDate, u.PercentOwnership, ua_balance(cr.UnitAccountID),
         EXISTS (SELECT 1 FROM Violations v WHERE v.UnitID = u.UnitID AND NOT v.IsDeleted AND v.Status NOT IN (1, 3)),
         EXISTS (SELECT 1 FROM Delinquencies d WHERE d.UnitAccountID = cr.UnitAccountID AND NOT d.IsDeleted AND coalesce(d.Closed, 0) = 0)
  FROM contact_rows cr JOIN Units u ON u.UnitID = cr.UnitID
  WHERE cr.ClientID = $1 AND cr.IsCurrent AND coalesce(cr.IsOwner, true)
  ORDER BY cr.GroupID, u.LotNumber, u.UnitNumber, cr.IsPrimary DESC
$$;

-- SignInSheet: "EXEC GetGroupNameString <GroupID>" -> the group's name (scalar).
CREATE OR REPLACE FUNCTION GetGroupNameString(p_GroupID integer) RETURNS TABLE (GroupName varchar)
LANGUAGE sql STABLE AS $$ SELECT g.GroupName::varchar FROM Groups g WHERE g.GroupID = $1 $$;

-- frmReportDefinition: "EXEC [LoadAllClientCustomFieldsForReports]" -> every custom field type with the kind of record it is for
-- (TargetRefType: 3 home, 13 account, 24 contact, ...).
CREATE OR REPLACE FUNCTION LoadAllClientCustomFieldsForReports()
RETURNS TABLE (CFTypeID integer, CFDisplayName varchar, TargetRefType integer, ClientID integer, CFDataType integer)
LANGUAGE sql STABLE AS $$
  SELECT t.ID, t.CFDisplayName::varchar, t.CFTargetRefTypeID, t.ClientID, t.CFDataType::integer
  FROM CFTypes t WHERE NOT coalesce(t.IsDeleted, false) ORDER BY t.CFDisplayName
$$;

-- frmReportDefinition: "EXEC [LoadUnitUnitAccountContactCustomFields]" -> the custom field types of homes, accounts and contacts.
CREATE OR REPLACE FUNCTION LoadUnitUnitAccountContactCustomFields()
RETURNS TABLE (CFTypeID integer, CFDisplayName varchar, TargetRefType integer, ClientID integer, CFDataType integer)
LANGUAGE sql STABLE AS $$
  SELECT * FROM LoadAllClientCustomFieldsForReports() f WHERE f.TargetRefType IN (3, 13, 24)
$$;

-- CorporateAccountARAgingReport: "EXEC [dbo].[CorporateAccountARAgingReport] <ClientID>, <UserID>, '<AsOf>'" -> three results, as cursors:
-- each account owing (TotalDue; its amounts by age: CurrentBalance, 30Days, 60Days, 90Days), the totals with counts, and the amounts by
-- posting code. An amount's age is the days from its posting to the date (current under 30).
CREATE OR REPLACE FUNCTION CorporateAccountARAgingReport(p_ClientID integer, p_UserID integer, p_AsOf timestamp)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
DECLARE
  q text := 'SELECT r.UnitAccountID, r.AccountNumber, r.DisplayName, pc.PostingCode, t.Amount,
               CASE WHEN t.PostingDate > $2 - interval ''30 days'' THEN 0 WHEN t.PostingDate > $2 - interval ''60 days'' THEN 1
                    WHEN t.PostingDate > $2 - interval ''90 days'' THEN 2 ELSE 3 END AS Age
             FROM ARTransactions t JOIN rpt_homeowner_rows r ON r.UnitAccountID = t.UnitAccountID
               LEFT JOIN PostingCodes pc ON pc.PostingCodeID = t.PostingCodeID
             WHERE r.ClientID = $1 AND NOT t.IsDeleted AND t.PostingDate <= $2';
BEGIN
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'corporatearaging_accounts') THEN EXECUTE 'CLOSE corporatearaging_accounts'; END IF;
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'corporatearaging_totals') THEN EXECUTE 'CLOSE corporatearaging_totals'; END IF;
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'corporatearaging_postingcodes') THEN EXECUTE 'CLOSE corporatearaging_postingcodes'; END IF;
  EXECUTE 'DECLARE corporatearaging_accounts CURSOR WITH HOLD FOR
    SELECT a.UnitAccountID, a.DisplayName AS ClientName, a.AccountNumber AS Account, sum(a.Amount) AS TotalDue,
           coalesce(sum(a.Amount) FILTER (WHERE a.Age = 0), 0) AS CurrentBalance, coalesce(sum(a.Amount) FILTER (WHERE a.Age = 1), 0) AS "30Days",
           coalesce(sum(a.Amount) FILTER (WHERE a.Age = 2), 0) AS "60Days", coalesce(sum(a.Amount) FILTER (WHERE a.Age = 3), 0) AS "90Days"
    FROM (' || q || ') a GROUP BY a.UnitAccountID, a.DisplayName, a.AccountNumber HAVING sum(a.Amount) <> 0 ORDER BY a.AccountNumber' USING p_ClientID, p_AsOf;
  EXECUTE 'DECLARE corporatearaging_totals CURSOR WITH HOLD FOR
    SELECT sum(x.TotalDue) AS Totals, sum(x.C) AS TotalCurrent, sum(x.D30) AS Total30Days, sum(x.D60) AS Total60Days, sum(x.D90) AS Total90Days,
           count(*) AS TotalCount, count(*) FILTER (WHERE x.C <> 0) AS CurrentBalanceCount, count(*) FILTER (WHERE x.D30 <> 0) AS "30DaysbalanceCount",
           count(*) FILTER (WHERE x.D60 <> 0) AS "60DaysbalanceCount", count(*) FILTER (WHERE x.D90 <> 0) AS "90DaysbalanceCount"
    FROM (SELECT a.UnitAccountID, sum(a.Amount) AS TotalDue, coalesce(sum(a.Amount) FILTER (WHERE a.Age = 0), 0) AS C,
                 coalesce(sum(a.Amount) FILTER (WHERE a.Age = 1), 0) AS D30, coalesce(sum(a.Amount) FILTER (WHERE a.Age = 2), 0) AS D60,
                 coalesce(sum(a.Amount) FILTER (WHERE a.Age = 3), 0) AS D90
          FROM (' || q || ') a GROUP BY a.UnitAccountID HAVING sum(a.Amount) <> 0) x' USING p_ClientID, p_AsOf;
  EXECUTE 'DECLARE corporatearaging_postingcodes CURSOR WITH HOLD FOR
    SELECT coalesce(a.PostingCode, '''') AS PostingCode, coalesce(sum(a.Amount) FILTER (WHERE a.Age = 0), 0) AS CurrentBalance,
           coalesce(sum(a.Amount) FILTER (WHERE a.Age = 1), 0) AS "30DaysPC", coalesce(sum(a.Amount) FILTER (WHERE a.Age = 2), 0) AS "60DaysPC",
           coalesce(sum(a.Amount) FILTER (WHERE a.Age = 3), 0) AS "90DaysPC"
    FROM (' || q || ') a GROUP BY 1 ORDER BY 1' USING p_ClientID, p_AsOf;
  RETURN NEXT 'corporatearaging_accounts';
  RETURN NEXT 'corporatearaging_totals';
  RETURN NEXT 'corporatearaging_postingcodes';
END $$;
