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
-- client (0: the master groups), with the report type (a built-in report -ID, a definition its BaseType).
CREATE OR REPLACE FUNCTION LoadReportGroupReports(p_ClientID integer)
RETURNS TABLE (ReportGroupReportsID integer, ReportGroupID integer, ReportID integer, ClientID integer, DisplayIndex integer,
  ReportTypeID integer, Alias varchar, Removed boolean)
LANGUAGE sql STABLE AS $$
  SELECT r.ReportGroupReportsID, r.ReportGroupID, r.ReportID, r.ClientID, r.DisplayIndex,
         CASE WHEN r.ReportID < 0 THEN -r.ReportID ELSE (SELECT d.BaseType FROM UserReportDefinitions d WHERE d.ID = r.ReportID) END,
         r.Alias, r.Removed
  FROM ReportGroup_Reports r JOIN ReportGroups g ON g.ReportGroupID = r.ReportGroupID AND NOT g.IsDeleted
  WHERE r.ClientID = $1 AND NOT r.IsDeleted AND NOT r.Removed ORDER BY r.ReportGroupID, r.DisplayIndex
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
