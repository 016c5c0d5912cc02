-- The data host's stored procedures of the group 'associations' (../shared/procs.groups), as PostgreSQL
-- functions: the OleDb stand-in sends "EXEC Name a, b" and a stored-procedure command as
-- SELECT * FROM name(a, b), binding parameters by position; output parameters are read from the
-- columns of the same name. Each is written from what its callers send and read. Loaded by
-- db/setup.sh after db/schema.sql.

-- ===== Association setup: client info, custom fields, attribute data, fact sheets =====

-- frmChangeClientDetailsInfo / frmChangeCorpClientAccountingInfo: the association's official
-- city, state, zip and country copied onto every home of the association.
CREATE OR REPLACE FUNCTION UpdateCityStateZipForAllUnits(ClientID integer, City varchar, State varchar, Zip varchar, Country varchar, UserID integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE Units SET City = $2, State = $3, ZipCode = $4, Country = $5, LastModified = LOCALTIMESTAMP, ModifiedBy = $6
  WHERE Units.ClientID = $1 AND NOT Units.IsDeleted
$$;

-- Custom field values of one record (RefType: 1 client, 3 unit, 13 unit account, 24 contact):
-- every field linked to the association (or to all) for that kind of record, with its value.
CREATE OR REPLACE FUNCTION LoadRefCustomFieldData(ClientID integer, RefID integer, RefType integer)
RETURNS TABLE (CFDataID integer, CFID integer, CFDisplayName text, CFDataType integer, CFTemplateCode varchar, RefID integer, RefType integer, CFValue text)
LANGUAGE sql STABLE AS $$
  SELECT d.ID, t.ID, t.CFDisplayName, t.CFDataType, t.CFTemplateCode, $2, $3, d.CFValue
  FROM CFTypes t
  JOIN CFLinks l ON l.CFTypeID = t.ID AND NOT l.IsDeleted AND (l.RefID = 0 OR l.RefID = $1) AND l.TargetRefType = $3
  LEFT JOIN CFData d ON d.CFID = t.ID AND d.RefID = $2 AND d.RefType = $3 AND NOT d.IsDeleted
  WHERE NOT t.IsDeleted
  ORDER BY t.CFDisplayName, t.ID
$$;

-- frmChangeClientDetailsInfo.LoadCustomFields: the association's own custom field values.
CREATE OR REPLACE FUNCTION LoadClientCustomFieldData(ClientID integer)
RETURNS TABLE (CFDataID integer, CFID integer, CFDisplayName text, CFDataType integer, CFTemplateCode varchar, RefID integer, RefType integer, CFValue text)
LANGUAGE sql STABLE AS $$
  SELECT * FROM LoadRefCustomFieldData($1, $1, 1)
$$;

-- The custom field definitions as CFType reads them, for the links of one association.
CREATE OR REPLACE FUNCTION cf_types_for(ClientID integer, SystemWide boolean)
RETURNS TABLE (CFTypeID integer, CFLinkID integer, CFSearchTypeID integer, CFDisplayName text, CFTemplateCode varchar, CFDataType integer,
               TargetRefType integer, SearchTypeName varchar, ClientID integer, FSI boolean)
LANGUAGE sql STABLE AS $$
  SELECT t.ID, l.ID, t.CFSearchTypeID, t.CFDisplayName, t.CFTemplateCode, t.CFDataType, l.TargetRefType, s.SearchTypeName, l.RefID, t.FSI
  FROM CFTypes t JOIN CFLinks l ON l.CFTypeID = t.ID AND NOT l.IsDeleted
  LEFT JOIN CFSearchTypes s ON s.ID = t.CFSearchTypeID
  WHERE NOT t.IsDeleted AND CASE WHEN $2 THEN l.RefID = 0 ELSE l.RefID = $1 END
  ORDER BY t.CFDisplayName
$$;

-- frmClientCustomFields: the association's own custom fields / those every association has.
CREATE OR REPLACE FUNCTION LoadAllClientCustomFields(ClientID integer)
RETURNS TABLE (CFTypeID integer, CFLinkID integer, CFSearchTypeID integer, CFDisplayName text, CFTemplateCode varchar, CFDataType integer,
               TargetRefType integer, SearchTypeName varchar, ClientID integer, FSI boolean)
LANGUAGE sql STABLE AS $$ SELECT * FROM cf_types_for($1, false) $$;
CREATE OR REPLACE FUNCTION LoadAllSystemWideClientCustomFields(ClientID integer)
RETURNS TABLE (CFTypeID integer, CFLinkID integer, CFSearchTypeID integer, CFDisplayName text, CFTemplateCode varchar, CFDataType integer,
               TargetRefType integer, SearchTypeName varchar, ClientID integer, FSI boolean)
LANGUAGE sql STABLE AS $$ SELECT * FROM cf_types_for($1, true) $$;

-- frmClientCF / frmSearch: the search categories of custom fields.
CREATE OR REPLACE FUNCTION LoadCustomFieldSearchTypes()
RETURNS TABLE (ID integer, SearchTypeID integer, SearchTypeName varchar)
LANGUAGE sql STABLE AS $$
  SELECT s.ID, s.ID, s.SearchTypeName FROM CFSearchTypes s WHERE NOT s.IsDeleted ORDER BY s.SearchTypeName
$$;

-- frmClientCF: a new search category.
CREATE OR REPLACE FUNCTION SaveNewSearchType(SearchName varchar, UserID integer)
RETURNS TABLE (NewID integer) LANGUAGE sql AS $$
  INSERT INTO CFSearchTypes (SearchTypeName, CreatedBy) VALUES ($1, $2) RETURNING ID
$$;

-- frmClientCF: how many other custom fields use this template field code.
CREATE OR REPLACE FUNCTION ValidateUniqueCFCode(CFID integer, Code varchar)
RETURNS TABLE (Cnt integer) LANGUAGE sql STABLE AS $$
  SELECT count(*)::integer FROM CFTypes t WHERE NOT t.IsDeleted AND lower(t.CFTemplateCode) = lower($2) AND t.ID <> COALESCE($1, 0)
$$;

-- The record of a given kind that belongs to a homeowner account (13 the account itself, 3 its
-- home, 24 its primary contact, 1 its association).
CREATE OR REPLACE FUNCTION ua_ref_id(UnitAccountID integer, RefType integer)
RETURNS integer LANGUAGE sql STABLE AS $$
  SELECT CASE $2 WHEN 13 THEN ua.UnitAccountID WHEN 3 THEN ua.UnitID WHEN 1 THEN ua.ClientID
         WHEN 24 THEN (SELECT l.ContactID FROM LinkContactToUnitAccount l WHERE l.UnitAccountID = ua.UnitAccountID AND NOT l.IsDeleted
                       ORDER BY l.IsPrimary DESC, l.ContactID LIMIT 1) END
  FROM UnitAccounts ua WHERE ua.UnitAccountID = $1
$$;

-- frmCustomFieldCodeUserEntry: the value of a custom field for a homeowner account's record.
CREATE OR REPLACE FUNCTION GetCustomFieldValue(CFID integer, UnitAccountID integer)
RETURNS TABLE (CFValue text) LANGUAGE sql STABLE AS $$
  SELECT d.CFValue FROM CFData d
  JOIN CFLinks l ON l.CFTypeID = d.CFID AND l.TargetRefType = d.RefType AND NOT l.IsDeleted
  WHERE d.CFID = $1 AND NOT d.IsDeleted AND d.RefID = ua_ref_id($2, d.RefType)
  ORDER BY d.ID DESC LIMIT 1
$$;

-- frmCustomFieldCodeUserEntry: a fact sheet item's value for a homeowner account (its source
-- column read from its source table for the account, or its custom field's value).
CREATE OR REPLACE FUNCTION GetFactSheetItemValue(FactSheetItemID integer, UnitAccountID integer)
RETURNS TABLE (Value text) LANGUAGE plpgsql STABLE AS $$
DECLARE f FactSheetItems%ROWTYPE; v text;
BEGIN
  SELECT * INTO f FROM FactSheetItems WHERE ID = $1;
  IF NOT FOUND THEN RETURN; END IF;
  IF f.CFTypeID > 0 THEN
    RETURN QUERY SELECT g.CFValue FROM GetCustomFieldValue(f.CFTypeID, $2) g;
  ELSIF COALESCE(f.SourceTable, '') <> '' AND COALESCE(f.SourceColumn, '') <> '' THEN
    EXECUTE format('SELECT (%I)::text FROM %I WHERE %I = $1 LIMIT 1', f.SourceColumn, f.SourceTable, COALESCE(NULLIF(f.SourceIDColumn, ''), 'UnitAccountID'))
      INTO v USING ua_ref_id($2, CASE WHEN lower(f.SourceTable) = 'units' THEN 3 WHEN lower(f.SourceTable) = 'clients' THEN 1 ELSE 13 END);
    Value := v; RETURN NEXT;
  END IF;
END $$;

-- The columns a FactSheetItem is built from.
CREATE OR REPLACE FUNCTION fact_sheet_rows(DashboardLevel integer, ClientID integer, EmployeeID integer)
RETURNS TABLE (ID integer, Field varchar, Dashboard boolean, DisplayOrder integer, Mobile boolean, API boolean, Edit boolean, Editable boolean,
               SourceTable varchar, SourceColumn varchar, SourceIDColumn varchar, JoinTable varchar, JoinColumn varchar, JoinIDColumn varchar,
               StoredProc varchar, CFTypeID integer, DashboardLevel integer, IsLinkable boolean, DataFormatType integer, CFDataType integer,
               Show boolean, ShowOnFactSheet boolean, ShowOnDashboard boolean, PrintOnFactSheet boolean)
LANGUAGE sql STABLE AS $$
  SELECT f.ID, f.Field, f.Dashboard, f.DisplayOrder, f.Mobile, f.API, f.Edit, f.Editable, f.SourceTable, f.SourceColumn, f.SourceIDColumn,
         f.JoinTable, f.JoinColumn, f.JoinIDColumn, f.StoredProc, f.CFTypeID, f.DashboardLevel, f.IsLinkable, f.DataFormatType, t.CFDataType,
         COALESCE(u.Show, c.Show), COALESCE(u.FactSheet, c.ShowOnFactSheet, true), COALESCE(u.Dashboard, c.ShowOnDashboard, f.Dashboard),
         COALESCE(u.Print, c.PrintOnFactSheet, true)
  FROM FactSheetItems f
  LEFT JOIN CFTypes t ON t.ID = f.CFTypeID
  LEFT JOIN FactSheetItemClientPreferences c ON c.FactSheetItemID = f.ID AND c.ClientID = $2
  LEFT JOIN FactSheetItemUserPreferences u ON u.FactSheetItemID = f.ID AND u.EmployeeID = $3
  WHERE NOT f.IsDeleted AND f.DashboardLevel = $1
  ORDER BY f.DisplayOrder, f.ID
$$;

-- frmFactSheetMaster: the items of a dashboard level, custom fields among them.
CREATE OR REPLACE FUNCTION LoadFactSheetItemsCF(DashboardLevel integer, ClientID integer, EmployeeID integer)
RETURNS TABLE (ID integer, Field varchar, Dashboard boolean, DisplayOrder integer, Mobile boolean, API boolean, Edit boolean, Editable boolean,
               SourceTable varchar, SourceColumn varchar, SourceIDColumn varchar, JoinTable varchar, JoinColumn varchar, JoinIDColumn varchar,
               StoredProc varchar, CFTypeID integer, DashboardLevel integer, IsLinkable boolean, DataFormatType integer, CFDataType integer,
               Show boolean, ShowOnFactSheet boolean, ShowOnDashboard boolean, PrintOnFactSheet boolean)
LANGUAGE sql STABLE AS $$ SELECT * FROM fact_sheet_rows($1, $2, $3) $$;

-- frmFactSheet / frmFactSheetMaster: custom fields of the dashboard's kind of record (3 client
-- dashboard: client fields; 5 account dashboard: unit account fields) not yet fact sheet items,
-- as new (ID 0) items.
CREATE OR REPLACE FUNCTION GetCustomFieldsThatArentFactSheetItems(DashboardLevel integer)
RETURNS TABLE (ID integer, Field varchar, Dashboard boolean, DisplayOrder integer, Mobile boolean, API boolean, Edit boolean, Editable boolean,
               SourceTable varchar, SourceColumn varchar, SourceIDColumn varchar, JoinTable varchar, JoinColumn varchar, JoinIDColumn varchar,
               StoredProc varchar, CFTypeID integer, DashboardLevel integer, CFDataType integer)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT 0, t.CFDisplayName::varchar, false, 0, false, false, true, true, 'CFData'::varchar, 'CFValue'::varchar, 'RefID'::varchar,
         NULL::varchar, NULL::varchar, NULL::varchar, NULL::varchar, t.ID, $1, t.CFDataType
  FROM CFTypes t JOIN CFLinks l ON l.CFTypeID = t.ID AND NOT l.IsDeleted
  WHERE NOT t.IsDeleted AND NOT t.FSI AND l.TargetRefType = CASE $1 WHEN 5 THEN 13 WHEN 4 THEN 2 WHEN 3 THEN 1 ELSE 1 END
    AND NOT EXISTS (SELECT 1 FROM FactSheetItems f WHERE f.CFTypeID = t.ID AND NOT f.IsDeleted)
$$;

-- frmFactSheetMaster (account tab): the unit account custom fields.
CREATE OR REPLACE FUNCTION LoadAccountCFListForFS()
RETURNS TABLE (ID integer, CFDisplayName text, CFDataType integer)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT t.ID, t.CFDisplayName, t.CFDataType FROM CFTypes t JOIN CFLinks l ON l.CFTypeID = t.ID AND NOT l.IsDeleted AND l.TargetRefType = 13
  WHERE NOT t.IsDeleted ORDER BY t.CFDisplayName
$$;

-- frmFactSheet / frmFactSheetMaster: an item moved to a display order; the items of its level
-- from that position on shift by Increment (+1 making room, -1 closing the gap).
CREATE OR REPLACE FUNCTION UpdateFactSheetItemDisplayOrder(ID integer, DisplayOrder integer, DashboardLevel integer, Increment integer, UserID integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE FactSheetItems f SET DisplayOrder = f.DisplayOrder + $4
  WHERE f.DashboardLevel = $3 AND NOT f.IsDeleted AND f.ID <> $1 AND f.DisplayOrder >= $2 AND $4 <> 0;
  UPDATE FactSheetItems f SET DisplayOrder = $2, LastModified = LOCALTIMESTAMP, ModifiedBy = $5 WHERE f.ID = $1;
$$;

-- frmFactSheet: an association gets a preference row for every fact sheet item it has none for.
CREATE OR REPLACE FUNCTION LoadDefaultFactSheetItemsForClient(ClientID integer)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO FactSheetItemClientPreferences (FactSheetItemID, ClientID, Show, ShowOnFactSheet, ShowOnDashboard, PrintOnFactSheet)
  SELECT f.ID, $1, true, true, f.Dashboard, true FROM FactSheetItems f
  WHERE NOT f.IsDeleted AND NOT EXISTS (SELECT 1 FROM FactSheetItemClientPreferences p WHERE p.FactSheetItemID = f.ID AND p.ClientID = $1)
$$;

-- frmAttributeDataSetup / frmUnitDetailsNew: two tables, the attribute categories of a kind of
-- record (ObjectType, 3 homes; a tree by ParentID) and their attributes with the record's values
-- (RefID). Each is handed over as a cursor (the stand-in reads a procedure's several result sets
-- so). (Its first form returned one joined table: dropped, as a return type can't be replaced.)
DROP FUNCTION IF EXISTS LoadAttributes(integer, integer);
CREATE OR REPLACE FUNCTION LoadAttributes(ObjectType integer, RefID integer)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
BEGIN
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'loadattributes_categories') THEN EXECUTE 'CLOSE loadattributes_categories'; END IF;
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'loadattributes_attributes') THEN EXECUTE 'CLOSE loadattributes_attributes'; END IF;
  EXECUTE 'DECLARE loadattributes_categories CURSOR WITH HOLD FOR
    SELECT c.CategoryID, c.ObjectType, c.ParentID, c.CategoryName, c.DisplayOrder FROM AttributeCategories c
    WHERE NOT c.IsDeleted AND c.ObjectType = $1 ORDER BY c.ParentID, c.DisplayOrder, c.CategoryName' USING $1;
  EXECUTE 'DECLARE loadattributes_attributes CURSOR WITH HOLD FOR
    SELECT a.AttributeID, a.CategoryID, a.Attribute, a.DataType, a.DisplayOrder, d.ID AS AttributeDataID, d.AttributeData
    FROM Attributes a JOIN AttributeCategories c ON c.CategoryID = a.CategoryID AND NOT c.IsDeleted AND c.ObjectType = $1
    LEFT JOIN AttributeData d ON d.AttributeID = a.AttributeID AND d.ObjectType = $1 AND d.RefID = $2
    WHERE NOT a.IsDeleted ORDER BY a.CategoryID, a.DisplayOrder, a.Attribute' USING $1, $2;
  RETURN NEXT 'loadattributes_categories';
  RETURN NEXT 'loadattributes_attributes';
END $$;

-- frmChangeClientDetailsInfo (and the delinquency and letter forms): the templates of a usage
-- type that the association may use (its own and those for every association).
CREATE OR REPLACE FUNCTION LoadTemplatesForClientShort(Type integer, ClientID integer)
RETURNS TABLE (TemplateID integer, Name varchar)
LANGUAGE sql STABLE AS $$
  SELECT t.TemplateID, t.Name FROM Templates t
  WHERE NOT t.IsDeleted AND (t.UsageType = $1 OR $1 IS NULL OR $1 = 0) AND (t.ClientID = 0 OR t.ClientID = $2)
  ORDER BY t.Name
$$;

-- frmChangeClientDetailsInfo, frmViewNP, frmConfigClientArchitectural, frmConfigDelinquency: the
-- association's own follow-up days and fines for notification stages.
CREATE OR REPLACE FUNCTION LoadClientStageOverrides(ClientID integer)
RETURNS TABLE (ClientID integer, StageID integer, FollowUpDays integer, FineAmount varchar, AssessFine boolean)
LANGUAGE sql STABLE AS $$
  SELECT o.ClientID, o.StageID, o.FollowUpDays, o.FineAmount, o.AssessFine FROM ClientStageOverrides o WHERE o.ClientID = $1 ORDER BY o.StageID
$$;

-- ===== Groups: group info and settings, unit list, plat map =====

-- ucGroup: the sub-groups of a group.
CREATE OR REPLACE FUNCTION GetGroupSubGroups(GroupID integer)
RETURNS TABLE (GroupID integer, GroupName varchar, GroupCode varchar, ClientID integer)
LANGUAGE sql STABLE AS $$
  SELECT g.GroupID, g.GroupName, g.GroupCode, g.ClientID FROM Groups g
  WHERE g.ParentID = $1 AND g.ParentType = 2 AND NOT g.IsDeleted ORDER BY g.GroupName
$$;

-- frmChangeGroupInfo: the kinds of groups; a new kind (its ID out); how many groups are of a
-- kind; the groups of a kind moved to another.
CREATE OR REPLACE FUNCTION LoadGroupTypes()
RETURNS TABLE (GroupTypeID integer, GroupType varchar)
LANGUAGE sql STABLE AS $$ SELECT t.GroupTypeID, t.GroupType FROM GroupTypes t WHERE NOT t.IsDeleted ORDER BY t.GroupType $$;
CREATE OR REPLACE FUNCTION InsertGroupType(UserID integer, GroupType varchar)
RETURNS TABLE (NewID integer) LANGUAGE sql AS $$
  INSERT INTO GroupTypes (GroupType, CreatedBy) VALUES ($2, $1) RETURNING GroupTypeID
$$;
CREATE OR REPLACE FUNCTION CountGroupsWithGroupType(GroupTypeID integer)
RETURNS TABLE (Cnt integer) LANGUAGE sql STABLE AS $$
  SELECT count(*)::integer FROM Groups g WHERE g.GroupType = $1 AND NOT g.IsDeleted
$$;
CREATE OR REPLACE FUNCTION UpdateGroupsWithGroupType(NewGroupTypeID integer, OldGroupTypeID integer, UserID integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE Groups SET GroupType = $1, LastModified = LOCALTIMESTAMP, ModifiedBy = $3 WHERE GroupType = $2 AND NOT IsDeleted
$$;

-- frmChangeGroupInfo: the association's bank accounts a group's ACH drafts can go to.
CREATE OR REPLACE FUNCTION LoadGroupACHBankAccounts(ClientID integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, BankAccountNumber varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber, a.AccountName, a.BankAccountNumber FROM Accounts a
  WHERE a.ClientID = $1 AND NOT a.IsDeleted AND NOT a.Inactive AND (a.BankID > 0 OR a.IsBankLink)
  ORDER BY a.AccountNumber
$$;

-- frmChangeGroupInfo / frmCostCenters: a cost center added (ID 0) or changed.
CREATE OR REPLACE FUNCTION SaveCostCenter(CostCenterID integer, ClientID integer, CostCenterName varchar, CostCenterNumber integer, Description text, UserID integer)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE($1, 0) = 0 THEN
    RETURN QUERY INSERT INTO CostCenters (ClientID, CostCenterName, CostCenterNumber, Description, CreatedBy, LastModified, ModifiedBy)
      VALUES ($2, $3, COALESCE($4, 0), $5, $6, LOCALTIMESTAMP, $6) RETURNING CostCenters.CostCenterID;
  ELSE
    UPDATE CostCenters c SET ClientID = $2, CostCenterName = $3, CostCenterNumber = COALESCE($4, 0), Description = $5, LastModified = LOCALTIMESTAMP, ModifiedBy = $6
    WHERE c.CostCenterID = $1;
    RETURN QUERY SELECT $1;
  END IF;
END $$;

-- frmChangeGroupSettings: the names for homes (plural, and the singulars stored with a plural).
CREATE OR REPLACE FUNCTION LoadUnitNamePlural()
RETURNS TABLE (UnitNamePlural varchar)
LANGUAGE sql STABLE AS $$ SELECT DISTINCT n.UnitNamePlural FROM UnitNames n WHERE NOT n.IsDeleted ORDER BY 1 $$;
CREATE OR REPLACE FUNCTION GetSingularName(Plural varchar)
RETURNS TABLE (UnitNameSingular varchar)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT n.UnitNameSingular FROM UnitNames n WHERE NOT n.IsDeleted AND n.UnitNamePlural = $1 AND COALESCE(n.UnitNameSingular, '') <> '' ORDER BY 1
$$;
-- A plural/singular pair added unless it is there; @Inserted out tells whether it was.
CREATE OR REPLACE FUNCTION InsertUnitNames(UserID integer, unPlural varchar, unSingular varchar)
RETURNS TABLE (Inserted boolean) LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(trim($2), '') = '' OR EXISTS (SELECT 1 FROM UnitNames n WHERE NOT n.IsDeleted AND n.UnitNamePlural = $2 AND n.UnitNameSingular IS NOT DISTINCT FROM $3) THEN
    RETURN QUERY SELECT false;
  ELSE
    INSERT INTO UnitNames (UnitNamePlural, UnitNameSingular, CreatedBy) VALUES ($2, $3, $1);
    RETURN QUERY SELECT true;
  END IF;
END $$;
CREATE OR REPLACE FUNCTION DeletePluralName(Plural varchar, UserID integer)
RETURNS void LANGUAGE sql AS $$ UPDATE UnitNames SET IsDeleted = true WHERE UnitNamePlural = $1 $$;
CREATE OR REPLACE FUNCTION DeleteSingularName(Plural varchar, Singular varchar, UserID integer)
RETURNS void LANGUAGE sql AS $$ UPDATE UnitNames SET IsDeleted = true WHERE UnitNamePlural = $1 AND UnitNameSingular = $2 $$;

-- frmDXPlatMapper: the areas drawn on the group's plat not bound to a record; the plat image's
-- size recorded (read from the stored image's PNG/GIF/JPEG header where there is one).
CREATE OR REPLACE FUNCTION LoadUnboundMappings(GroupID integer)
RETURNS TABLE (PolyID integer, ItemType integer, PolyData text)
LANGUAGE sql STABLE AS $$
  SELECT m.PolyID, m.ItemType, m.PolyData FROM PlatMappings m WHERE m.GroupID = $1 AND m.RefID = 0 AND NOT m.IsDeleted ORDER BY m.PolyID
$$;
CREATE OR REPLACE FUNCTION PLAT_UpdateGroupPlatImageHeightWidth(GroupID integer, UserID integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE Groups g SET
    PlatImageWidth = CASE WHEN substring(g.PlatImage FROM 2 FOR 3) = 'PNG'::bytea
                          THEN (get_byte(g.PlatImage, 16) << 24) + (get_byte(g.PlatImage, 17) << 16) + (get_byte(g.PlatImage, 18) << 8) + get_byte(g.PlatImage, 19)
                          ELSE g.PlatImageWidth END,
    PlatImageHeight = CASE WHEN substring(g.PlatImage FROM 2 FOR 3) = 'PNG'::bytea
                          THEN (get_byte(g.PlatImage, 20) << 24) + (get_byte(g.PlatImage, 21) << 16) + (get_byte(g.PlatImage, 22) << 8) + get_byte(g.PlatImage, 23)
                          ELSE g.PlatImageHeight END,
    LastModified = LOCALTIMESTAMP, ModifiedBy = $2
  WHERE g.GroupID = $1
$$;

-- frmUnitList / frmDXPlatMap: a home's violations, newest first.
CREATE OR REPLACE FUNCTION GetViolationHistoryForUnitID(UnitID integer)
RETURNS TABLE (ViolationID integer, UnitAccountID integer, ViolationDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT v.ViolationID, v.UnitAccountID, v.ViolationDate FROM Violations v
  WHERE NOT v.IsDeleted AND (v.UnitID = $1 OR v.UnitAccountID IN (SELECT ua.UnitAccountID FROM UnitAccounts ua WHERE ua.UnitID = $1))
  ORDER BY v.ViolationDate DESC, v.ViolationID DESC
$$;

-- frmContactList / frmGroupContactList / frmDXPlatMap / frmUnitList: a home's current
-- homeowner account (the latest one if none is current).
CREATE OR REPLACE FUNCTION GetUnitAccountFromUnitID(UnitID integer)
RETURNS SETOF UnitAccounts LANGUAGE sql STABLE AS $$
  SELECT ua.* FROM UnitAccounts ua WHERE ua.UnitID = $1 AND NOT ua.IsDeleted
  ORDER BY ua.IsCurrent DESC, ua.StartDate DESC NULLS LAST, ua.UnitAccountID DESC LIMIT 1
$$;

-- frmUnitList: a home may not be deleted while its accounts hold transactions, violations or notes.
CREATE OR REPLACE FUNCTION CheckForUnitAccountingActivity(UnitID integer)
RETURNS TABLE (ARTS integer, Violations integer, Notes integer)
LANGUAGE sql STABLE AS $$
  SELECT (SELECT count(*)::integer FROM ARTransactions t JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID WHERE ua.UnitID = $1 AND NOT t.IsDeleted),
         (SELECT count(*)::integer FROM Violations v WHERE NOT v.IsDeleted AND (v.UnitID = $1 OR v.UnitAccountID IN (SELECT ua.UnitAccountID FROM UnitAccounts ua WHERE ua.UnitID = $1))),
         (SELECT count(*)::integer FROM Notes n WHERE NOT n.IsDeleted AND ((n.RefType = 3 AND n.RefID = $1)
             OR (n.RefType = 13 AND n.RefID IN (SELECT ua.UnitAccountID FROM UnitAccounts ua WHERE ua.UnitID = $1))))
$$;

-- frmOwnerAccounts / frmRentalOwnerAccounts: the same for one homeowner account.
CREATE OR REPLACE FUNCTION CheckForUnitAccountActivity(UnitAccountID integer)
RETURNS TABLE (ARTS integer, Violations integer, Notes integer)
LANGUAGE sql STABLE AS $$
  SELECT (SELECT count(*)::integer FROM ARTransactions t WHERE t.UnitAccountID = $1 AND NOT t.IsDeleted),
         (SELECT count(*)::integer FROM Violations v WHERE v.UnitAccountID = $1 AND NOT v.IsDeleted),
         (SELECT count(*)::integer FROM Notes n WHERE n.RefType = 13 AND n.RefID = $1 AND NOT n.IsDeleted)
$$;

-- frmUnitList: each contact's display name built from its names (entity, or first/last of
-- one or two people), for the contacts of the association's accounts.
CREATE OR REPLACE FUNCTION CreateDisplayNamesForClient(ClientID integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE Contacts c SET DisplayName =
    CASE WHEN COALESCE(c.Entity, '') <> '' THEN c.Entity
         WHEN COALESCE(c.FirstName2, '') <> '' AND COALESCE(c.LastName2, '') IN ('', COALESCE(c.LastName1, ''))
           THEN trim(COALESCE(c.FirstName1, '') || ' & ' || c.FirstName2 || ' ' || COALESCE(c.LastName1, ''))
         WHEN COALESCE(c.FirstName2, '') <> '' OR COALESCE(c.LastName2, '') <> ''
           THEN trim(trim(COALESCE(c.FirstName1, '') || ' ' || COALESCE(c.LastName1, '')) || ' & ' || trim(COALESCE(c.FirstName2, '') || ' ' || COALESCE(c.LastName2, '')))
         ELSE trim(COALESCE(c.FirstName1, c.FirstName, '') || ' ' || COALESCE(c.LastName1, c.LastName, '')) END
  WHERE COALESCE(c.DisplayName, '') = '' AND c.ContactID IN (SELECT l.ContactID FROM LinkContactToUnitAccount l JOIN UnitAccounts ua ON ua.UnitAccountID = l.UnitAccountID WHERE ua.ClientID = $1)
$$;

-- ===== Mailing matrix =====

-- ucDXContact / ucVendorInfo: each kind of correspondence with the contact's (vendor's) choice
-- of mail and email, or the defaults where none is set (IsSet false).
CREATE OR REPLACE FUNCTION LoadMailingMatrixItems(RefID integer, UserType integer)
RETURNS TABLE ("MailingMatrixID" integer, "Correspondence" varchar, "Mail" boolean, "Email" boolean, "EnabledBitMask" integer,
               "DefaultBitMask" integer, "UserType" integer, "RefID" integer, "IsSet" boolean)
LANGUAGE sql STABLE AS $$
  SELECT i.MailingMatrixID, i.Correspondence, COALESCE(s.Mail, (i.DefaultBitMask & 1) <> 0), COALESCE(s.Email, (i.DefaultBitMask & 2) <> 0),
         i.EnabledBitMask, i.DefaultBitMask, $2, $1, s.ID IS NOT NULL
  FROM MailingMatrixItems i
  LEFT JOIN MailingMatrixSettings s ON s.MailingMatrixID = i.MailingMatrixID AND s.UserType = $2 AND s.RefID = $1
  WHERE NOT i.IsDeleted AND i.UserType = $2
  ORDER BY i.DisplayOrder, i.Correspondence
$$;

-- frmNFSWizard: one kind of correspondence (by name) for a contact.
CREATE OR REPLACE FUNCTION GetMailingMatrixItemForUser(Correspondence varchar, UserType integer, RefID integer)
RETURNS TABLE (MailingMatrixID integer, IsSet boolean, Mail boolean, Email boolean)
LANGUAGE sql STABLE AS $$
  SELECT m."MailingMatrixID", m."IsSet", m."Mail", m."Email" FROM MailingMatrixItems i
  JOIN LoadMailingMatrixItems($3, $2) m ON m."MailingMatrixID" = i.MailingMatrixID
  WHERE lower(i.Correspondence) = lower($1)
$$;

-- frmUnitList and the imports: a new homeowner contact gets a setting for every kind of
-- contact correspondence from its defaults.
CREATE OR REPLACE FUNCTION SetInitialMailingMatricesForUnitContact(ContactID integer)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO MailingMatrixSettings (MailingMatrixID, UserType, RefID, Mail, Email)
  SELECT i.MailingMatrixID, 0, $1, (i.DefaultBitMask & 1) <> 0, (i.DefaultBitMask & 2) <> 0 FROM MailingMatrixItems i
  WHERE NOT i.IsDeleted AND i.UserType = 0
    AND NOT EXISTS (SELECT 1 FROM MailingMatrixSettings s WHERE s.MailingMatrixID = i.MailingMatrixID AND s.UserType = 0 AND s.RefID = $1)
$$;

-- ===== Homes and homeowner accounts =====

-- The balance of a homeowner account: its transactions' signed amounts (charges +, payments -).
CREATE OR REPLACE FUNCTION ua_balance(UnitAccountID integer, AsOf timestamp DEFAULT NULL, TAcctID integer DEFAULT NULL)
RETURNS numeric LANGUAGE sql STABLE AS $$
  SELECT COALESCE(sum(t.Amount), 0)::numeric(19,4) FROM ARTransactions t
  WHERE t.UnitAccountID = $1 AND NOT t.IsDeleted AND ($2 IS NULL OR t.PostingDate < $2) AND ($3 IS NULL OR t.TAcctID = $3)
$$;

-- frmOwnerAccounts: the account's balance.
CREATE OR REPLACE FUNCTION GetUnitAccountBalance(UnitAccountID integer)
RETURNS TABLE (Balance numeric) LANGUAGE sql STABLE AS $$ SELECT ua_balance($1) $$;

-- frmChangeOwnerWizard: the old account's balance (scalar).
CREATE OR REPLACE FUNCTION GetCurrentUnitAccountBalance(UnitAccountID integer)
RETURNS TABLE (Balance numeric) LANGUAGE sql STABLE AS $$ SELECT ua_balance($1) $$;

-- frmChangeUnitInformation: the accounts of a home with their balances (a home with a balance
-- may not be made inactive).
CREATE OR REPLACE FUNCTION CanUnitBeDeactivated(UnitID integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, Balance numeric)
LANGUAGE sql STABLE AS $$
  SELECT ua.UnitAccountID, ua.AccountNumber, ua_balance(ua.UnitAccountID) FROM UnitAccounts ua WHERE ua.UnitID = $1 AND NOT ua.IsDeleted ORDER BY ua.UnitAccountID
$$;

-- The display name of a homeowner account's primary owner.
CREATE OR REPLACE FUNCTION ua_primary_owner_name(UnitAccountID integer)
RETURNS varchar LANGUAGE sql STABLE AS $$
  SELECT c.DisplayName FROM LinkContactToUnitAccount l JOIN Contacts c ON c.ContactID = l.ContactID
  WHERE l.UnitAccountID = $1 AND NOT l.IsDeleted AND NOT c.IsDeleted ORDER BY l.IsPrimary DESC, l.IsOwner DESC, l.ContactID LIMIT 1
$$;

-- frmChangeUnitInformation: the association's other homes whose current owner has this name.
CREATE OR REPLACE FUNCTION GetUnitsWithMatchingPrimaryOwnerDisplayName(OwnerName varchar, UnitID integer, ClientID integer)
RETURNS TABLE (UnitID integer) LANGUAGE sql STABLE AS $$
  SELECT DISTINCT ua.UnitID FROM UnitAccounts ua JOIN Units u ON u.UnitID = ua.UnitID AND NOT u.IsDeleted
  WHERE ua.ClientID = $3 AND ua.UnitID <> $2 AND ua.IsCurrent AND NOT ua.IsDeleted AND ua_primary_owner_name(ua.UnitAccountID) = $1
$$;

-- frmChangeUnitInformation: the association's official city, state, zip and country; put on
-- every home of a group, or on one home.
CREATE OR REPLACE FUNCTION GetUnitClientAddresses(ClientID integer)
RETURNS TABLE (ClientID integer, OfficialAddress1 varchar, OfficialCity varchar, OfficialState varchar, OfficialZip varchar, OfficialCountry varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.OfficialAddress1, c.OfficialCity, c.OfficialState, c.OfficialZip, c.OfficialCountry FROM Clients c WHERE c.ClientID = $1
$$;
CREATE OR REPLACE FUNCTION UpdateAllUnitsWithClientAddress(GroupID integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE Units u SET City = c.OfficialCity, State = c.OfficialState, ZipCode = c.OfficialZip, Country = c.OfficialCountry, LastModified = LOCALTIMESTAMP
  FROM Clients c WHERE c.ClientID = u.ClientID AND u.GroupID = $1 AND NOT u.IsDeleted
$$;
CREATE OR REPLACE FUNCTION UpdateThisUnitWithClientAddress(UnitID integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE Units u SET City = c.OfficialCity, State = c.OfficialState, ZipCode = c.OfficialZip, Country = c.OfficialCountry, LastModified = LOCALTIMESTAMP
  FROM Clients c WHERE c.ClientID = u.ClientID AND u.UnitID = $1
$$;

-- frmUnitDetailsNew: for each billing parameter, the total of the association's homes' values
-- (percent parameters are to add up to 100).
CREATE OR REPLACE FUNCTION GetClientTotalBillingParameterPercents(ClientID integer)
RETURNS TABLE (ParameterID integer, Parameter varchar, Total numeric)
LANGUAGE sql STABLE AS $$
  SELECT p.ParameterID, p.Parameter, COALESCE(sum(d.ParameterValue), 0)
  FROM UnitBillingParameters p
  JOIN UnitBillingParameterDetails d ON d.ParameterID = p.ParameterID
  JOIN Units u ON u.UnitID = d.UnitID AND u.ClientID = $1 AND NOT u.IsDeleted
  WHERE NOT p.IsDeleted GROUP BY p.ParameterID, p.Parameter ORDER BY p.ParameterID
$$;

-- frmUnitDetailsNew and the imports: a home's value of a billing parameter (added or changed).
CREATE OR REPLACE FUNCTION SaveUnitBillingParameterValue(ParameterID integer, UnitID integer, ParameterValue numeric)
RETURNS void LANGUAGE plpgsql AS $$
BEGIN
  UPDATE UnitBillingParameterDetails d SET ParameterValue = COALESCE($3, 0) WHERE d.ParameterID = $1 AND d.UnitID = $2;
  IF NOT FOUND THEN
    INSERT INTO UnitBillingParameterDetails (ParameterID, UnitID, ParameterValue) VALUES ($1, $2, COALESCE($3, 0));
  END IF;
END $$;

-- frmUnitDetailsNew (rental tab): a rental home's fees, the kinds of fees, and its rental
-- identifier, rent and owner minimum.
CREATE OR REPLACE FUNCTION LoadRentalMgmtFees(UnitID integer)
RETURNS TABLE (RentalFeeID integer, UnitID integer, FeeType integer, Amount numeric, MinimumAmount numeric, SystemRentalFeeTypeID integer, RentalFeeType varchar)
LANGUAGE sql STABLE AS $$
  SELECT f.RentalFeeID, f.UnitID, f.FeeType, f.Amount, f.MinimumAmount, f.SystemRentalFeeTypeID, t.RentalFeeType
  FROM RentalMgmtFees f LEFT JOIN SystemRentalFeeTypes t ON t.RentalFeeTypeID = f.SystemRentalFeeTypeID
  WHERE f.UnitID = $1 AND NOT f.IsDeleted ORDER BY f.RentalFeeID
$$;
CREATE OR REPLACE FUNCTION LoadSystemRentalFeeTypes()
RETURNS TABLE (RentalFeeTypeID integer, RentalFeeType varchar)
LANGUAGE sql STABLE AS $$ SELECT t.RentalFeeTypeID, t.RentalFeeType FROM SystemRentalFeeTypes t WHERE NOT t.IsDeleted ORDER BY t.RentalFeeType $$;
CREATE OR REPLACE FUNCTION SaveRentalUnitProperties(UnitID integer, RentalUnitIdentifier varchar, RentalAmount numeric, RentalMinimum numeric, UserID integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE Units SET RentalIdentifier = $2, RentalAmount = COALESCE($3, 0), RentalMinimum = COALESCE($4, 0), LastModified = LOCALTIMESTAMP, ModifiedBy = $5
  WHERE Units.UnitID = $1
$$;

-- frmDXUnitAccountEntry: how many other accounts use this account number.
CREATE OR REPLACE FUNCTION CheckAccountNumberUsage(AccountNumber varchar, UnitAccountID integer)
RETURNS TABLE (Cnt integer) LANGUAGE sql STABLE AS $$
  SELECT count(*)::integer FROM UnitAccounts ua WHERE lower(ua.AccountNumber) = lower(trim($1)) AND ua.UnitAccountID <> COALESCE($2, 0) AND NOT ua.IsDeleted
$$;

-- frmDXUnitAccountEntry: the next free account number of the association: its code, '-', and
-- one above the highest number after its code (at least the association's minimum length, 4).
CREATE OR REPLACE FUNCTION GetNextAvailableAccountNumber(ClientID integer, GroupID integer, UnitID integer)
RETURNS TABLE (AccountNumber varchar) LANGUAGE sql STABLE AS $$
  SELECT (COALESCE(NULLIF(c.ClientCode, ''), c.ClientID::text) || '-' ||
          lpad((COALESCE((SELECT max(substring(ua.AccountNumber FROM '([0-9]+)$')::integer) FROM UnitAccounts ua WHERE ua.ClientID = c.ClientID), 0) + 1)::text,
               GREATEST(4, c.AccountNumberMinLength), '0'))::varchar
  FROM Clients c WHERE c.ClientID = $1
$$;

-- frmDXUnitAccountEntry: the home's other accounts stop being current on the new account's start.
CREATE OR REPLACE FUNCTION SetAllOtherUnitAccountsNotCurrent(CurUnitAccountID integer, CurUnitID integer, NewDate timestamp)
RETURNS void LANGUAGE sql AS $$
  UPDATE UnitAccounts ua SET IsCurrent = false, EndDate = COALESCE(ua.EndDate, $3), LastModified = LOCALTIMESTAMP
  WHERE ua.UnitID = $2 AND ua.UnitAccountID <> $1 AND ua.IsCurrent AND NOT ua.IsDeleted
$$;

-- frmDXUnitAccountEntry: a warning (@Msg out) when saving would leave the home with two current
-- accounts or with none.
CREATE OR REPLACE FUNCTION ValidateUnitAccountCurrent(CurUnitAccountID integer, CurIsCurrent boolean, CurUnitID integer)
RETURNS TABLE (Msg varchar) LANGUAGE sql STABLE AS $$
  SELECT (CASE
    WHEN COALESCE($3, 0) = 0 THEN ''
    WHEN $2 AND EXISTS (SELECT 1 FROM UnitAccounts ua WHERE ua.UnitID = $3 AND ua.UnitAccountID <> COALESCE($1, 0) AND ua.IsCurrent AND NOT ua.IsDeleted)
      THEN 'Account #' || (SELECT string_agg(ua.AccountNumber, ', #') FROM UnitAccounts ua WHERE ua.UnitID = $3 AND ua.UnitAccountID <> COALESCE($1, 0) AND ua.IsCurrent AND NOT ua.IsDeleted)
           || ' is also marked as the current account of this unit.  Saving will mark it as not current.'
    WHEN NOT $2 AND NOT EXISTS (SELECT 1 FROM UnitAccounts ua WHERE ua.UnitID = $3 AND ua.UnitAccountID <> COALESCE($1, 0) AND ua.IsCurrent AND NOT ua.IsDeleted)
      THEN 'This unit will have no current account.'
    ELSE '' END)::varchar
$$;

-- frmOwnerAccounts: the accounts of a home (AccountType 0 owners, 1 tenants, 2 all), current first.
CREATE OR REPLACE FUNCTION LoadUnitAccounts(UnitID integer, AccountType integer)
RETURNS SETOF UnitAccounts LANGUAGE sql STABLE AS $$
  SELECT ua.* FROM UnitAccounts ua WHERE ua.UnitID = $1 AND NOT ua.IsDeleted AND ($2 IS NULL OR $2 = 2 OR ua.AccountType = $2)
  ORDER BY ua.IsCurrent DESC, ua.StartDate DESC NULLS LAST, ua.UnitAccountID DESC
$$;

-- frmDXUnitAccountEntry: "SELECT dbo.udfGetUnitAccountDelinquencyDoNotAllowWebLoginUnitAccountID(<UnitAccountID>)" -> whether an
-- open delinquency of the account stands at a stage that bars the owner's web login.
CREATE OR REPLACE FUNCTION udfGetUnitAccountDelinquencyDoNotAllowWebLoginUnitAccountID(UnitAccountID integer)
RETURNS boolean LANGUAGE sql STABLE AS $$
  SELECT EXISTS (SELECT 1 FROM LoadDelinquencyOpenProcesses(0, $1) d JOIN DelinquencyStages s ON s.StageID = d.StageID
    WHERE COALESCE(s.DoNotAllowWebLogin, false))
$$;

-- frmOwnerAccounts: the account's contacts and whether each is owner, occupant or third party.
CREATE OR REPLACE FUNCTION GetLinkContactToUnitAccountForOwnerOccupantStatus(UnitAccountID integer)
RETURNS TABLE (ContactID integer, IsOwner boolean, IsOccupant boolean, Is3rdParty boolean, IsPrimary boolean)
LANGUAGE sql STABLE AS $$
  SELECT l.ContactID, l.IsOwner, l.IsOccupant, l.Is3rdParty, l.IsPrimary FROM LinkContactToUnitAccount l
  WHERE l.UnitAccountID = $1 AND NOT l.IsDeleted ORDER BY l.IsPrimary DESC, l.ContactID
$$;

-- The association's default transaction account.
CREATE OR REPLACE FUNCTION client_default_tacct(ClientID integer)
RETURNS integer LANGUAGE sql STABLE AS $$
  SELECT l.TAcctID FROM LinkClientToTransactionAccount l WHERE l.ClientID = $1 AND NOT COALESCE(l.IsDeleted, false)
  ORDER BY COALESCE(l.IsDefault, false) DESC, l.TAcctID LIMIT 1
$$;

-- frmOwnerAccounts / frmRentalOwnerAccounts (escrow documents): the account's balance in the
-- default transaction account before a date, and its transactions in it from that date on.
CREATE OR REPLACE FUNCTION GetBalanceForDefaultTAcctAsOfDate(UnitAccountID integer, AsOfDate timestamp)
RETURNS TABLE (Balance numeric) LANGUAGE sql STABLE AS $$
  SELECT ua_balance(ua.UnitAccountID, $2, client_default_tacct(ua.ClientID)) FROM UnitAccounts ua WHERE ua.UnitAccountID = $1
$$;
CREATE OR REPLACE FUNCTION LoadOwnerLedgerDataForEscrowDocs(UnitAccountID integer, AsOfDate timestamp)
RETURNS TABLE ("Posting Date" timestamp, "Posting Code" varchar, "Description" varchar, "Ref #" varchar, "Amount" numeric, "Open Amount" numeric)
LANGUAGE sql STABLE AS $$
  SELECT t.PostingDate, pc.PostingCode, t.Description, t.RefNumber, t.Amount,
         t.Amount - sign(t.Amount) * COALESCE((SELECT sum(ap.Amount) FROM AppliedPayments ap
                                                WHERE (ap.ARTransChargeID = t.ARTransactionID OR ap.ARTransPaymentID = t.ARTransactionID)
                                                  AND NOT COALESCE(ap.IsDeleted, false) AND NOT ap.Reversed), 0)
  FROM ARTransactions t JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID
  LEFT JOIN PostingCodes pc ON pc.PostingCodeID = t.PostingCodeID
  WHERE t.UnitAccountID = $1 AND NOT t.IsDeleted AND t.PostingDate >= $2 AND t.TAcctID = client_default_tacct(ua.ClientID)
  ORDER BY t.PostingDate, t.ARTransactionID
$$;

-- ===== Web logins of contacts =====

-- ucDXContact: a contact's first / second owner portal login taken away.
CREATE OR REPLACE FUNCTION ClearContactLogin(ContactID integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE Logins SET IsDeleted = true WHERE LoginID = (SELECT c.LoginID1 FROM Contacts c WHERE c.ContactID = $1);
  UPDATE Contacts SET LoginID1 = NULL, LastModified = LOCALTIMESTAMP WHERE Contacts.ContactID = $1;
$$;
CREATE OR REPLACE FUNCTION ClearContactLogin2(ContactID integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE Logins SET IsDeleted = true WHERE LoginID = (SELECT c.LoginID2 FROM Contacts c WHERE c.ContactID = $1);
  UPDATE Contacts SET LoginID2 = NULL, LastModified = LOCALTIMESTAMP WHERE Contacts.ContactID = $1;
$$;

-- ucDXContact: a second login for the contact (user type 24, the contact) whose ID comes back.
CREATE OR REPLACE FUNCTION SetContactLogin2(ContactID integer, Username varchar, Password varchar)
RETURNS TABLE (LoginID integer) LANGUAGE plpgsql AS $$
DECLARE id integer;
BEGIN
  INSERT INTO Logins (Username, Password, UserType, RefID) VALUES ($2, $3, 24, $1) RETURNING Logins.LoginID INTO id;
  UPDATE Contacts SET LoginID2 = id, LastModified = LOCALTIMESTAMP WHERE Contacts.ContactID = $1;
  RETURN QUERY SELECT id;
END $$;

-- frmDXUnitAccountEntry / frmDXClientContact / ucDXContact: a portal login reset (RefType 24 a
-- contact, AccountType 1 its second login, else its first; 25 a board member): the login is
-- removed, so the user registers again.
CREATE OR REPLACE FUNCTION ResetCaliberWebLoginAccount(RefType integer, RefID integer, AccountType integer, UserID integer)
RETURNS void LANGUAGE plpgsql AS $$
BEGIN
  IF $1 = 25 THEN
    UPDATE Logins SET IsDeleted = true WHERE LoginID = (SELECT cc.LoginID FROM ClientContacts cc WHERE cc.ClientContactID = $2);
    UPDATE ClientContacts SET LoginID = NULL WHERE ClientContactID = $2;
  ELSIF $3 = 1 THEN
    UPDATE Logins SET IsDeleted = true WHERE LoginID = (SELECT c.LoginID2 FROM Contacts c WHERE c.ContactID = $2);
    UPDATE Contacts SET LoginID2 = NULL, LastModified = LOCALTIMESTAMP, ModifiedBy = $4 WHERE ContactID = $2;
  ELSE
    UPDATE Logins SET IsDeleted = true WHERE LoginID = (SELECT c.LoginID1 FROM Contacts c WHERE c.ContactID = $2);
    UPDATE Contacts SET LoginID1 = NULL, LastModified = LOCALTIMESTAMP, ModifiedBy = $4 WHERE ContactID = $2;
  END IF;
END $$;
CREATE OR REPLACE FUNCTION ResetTelmeviaWebLoginAccount(RefType integer, RefID integer, AccountType integer, UserID integer)
RETURNS void LANGUAGE sql AS $$ SELECT ResetCaliberWebLoginAccount($1, $2, $3, $4) $$;

-- ucDXContact: when a login signed in.
CREATE OR REPLACE FUNCTION GetCaliberWebLoginLog(LoginID integer)
RETURNS TABLE (DateCreated timestamp) LANGUAGE sql STABLE AS $$
  SELECT g.DateCreated FROM CaliberWebLoginLog g WHERE g.LoginID = $1 ORDER BY g.DateCreated DESC
$$;

-- ===== Rental groups: owner accounts, unit list, applicants =====

-- frmRentalOwnerAccounts: the accounts of a group's homes (AccountType 2: all kinds).
CREATE OR REPLACE FUNCTION LoadGroupUnitAccounts(GroupID integer, AccountType integer)
RETURNS SETOF UnitAccounts LANGUAGE sql STABLE AS $$
  SELECT ua.* FROM UnitAccounts ua LEFT JOIN Units u ON u.UnitID = ua.UnitID
  WHERE (ua.GroupID = $1 OR u.GroupID = $1) AND NOT ua.IsDeleted AND ($2 IS NULL OR $2 = 2 OR ua.AccountType = $2)
  ORDER BY ua.IsCurrent DESC, ua.AccountNumber
$$;

-- frmRentalOwnerAccounts: the rental homes of a group with their current account and balance.
CREATE OR REPLACE FUNCTION LoadRentalUnitAccounts(GroupID integer)
RETURNS TABLE (UnitID integer, RentalIdentifier varchar, UnitAccountID integer, AccountNumber varchar, Balance numeric)
LANGUAGE sql STABLE AS $$
  SELECT u.UnitID, u.RentalIdentifier, ua.UnitAccountID, ua.AccountNumber, COALESCE(ua_balance(ua.UnitAccountID), 0)
  FROM Units u LEFT JOIN UnitAccounts ua ON ua.UnitID = u.UnitID AND ua.IsCurrent AND NOT ua.IsDeleted
  WHERE u.GroupID = $1 AND NOT u.IsDeleted AND (u.IsHOARental OR COALESCE(u.RentalIdentifier, '') <> '')
  ORDER BY u.RentalIdentifier, u.UnitID
$$;

-- frmRentalApplication: an applicant.
CREATE OR REPLACE FUNCTION LoadApplicant(ApplicantID integer)
RETURNS SETOF Applicants LANGUAGE sql STABLE AS $$ SELECT a.* FROM Applicants a WHERE a.ApplicantID = $1 $$;

-- frmRentalApplication: the applicant linked to the association / group / home it applied for.
CREATE OR REPLACE FUNCTION AddApplicantLink(ApplicantID integer, ClientID integer, GroupID integer, UnitID integer, StatusID integer, UserID integer)
RETURNS void LANGUAGE plpgsql AS $$
BEGIN
  UPDATE ApplicantLinks l SET StatusID = COALESCE($5, 0), IsDeleted = false
  WHERE l.ApplicantID = $1 AND l.ClientID = COALESCE($2, 0) AND l.GroupID = COALESCE($3, 0) AND l.UnitID = COALESCE($4, 0);
  IF NOT FOUND THEN
    INSERT INTO ApplicantLinks (ApplicantID, ClientID, GroupID, UnitID, StatusID, CreatedBy)
    VALUES ($1, COALESCE($2, 0), COALESCE($3, 0), COALESCE($4, 0), COALESCE($5, 0), $6);
  END IF;
END $$;

-- frmApplicants: the applicants linked to the selected association, group and home (0: any).
CREATE OR REPLACE FUNCTION LoadApplicants_Toolbox(ClientID integer, GroupID integer, UnitID integer)
RETURNS TABLE (ApplicantID integer, StatusID integer, "Client" varchar, "Group" varchar, "Unit" varchar, "Applicant" varchar, "Status" varchar,
               "Phone" varchar, "Email" varchar, "Date Applied" timestamp)
LANGUAGE sql STABLE AS $$
  SELECT a.ApplicantID, l.StatusID, c.ClientName, g.GroupName, COALESCE(NULLIF(u.UnitNumber, ''), u.Address1)::varchar, a.DisplayName, s.StatusText,
         COALESCE(NULLIF(a.CellPhone1, ''), a.HomePhone)::varchar, a.Email1, l.DateCreated
  FROM ApplicantLinks l JOIN Applicants a ON a.ApplicantID = l.ApplicantID AND NOT a.IsDeleted
  LEFT JOIN Clients c ON c.ClientID = l.ClientID LEFT JOIN Groups g ON g.GroupID = l.GroupID LEFT JOIN Units u ON u.UnitID = l.UnitID
  LEFT JOIN ApplicantStatuses s ON s.ID = l.StatusID
  WHERE NOT l.IsDeleted AND (COALESCE($1, 0) = 0 OR l.ClientID = $1) AND (COALESCE($2, 0) = 0 OR l.GroupID = $2) AND (COALESCE($3, 0) = 0 OR l.UnitID = $3)
  ORDER BY l.DateCreated DESC, a.DisplayName
$$;

-- ===== Contacts and contact groups =====

-- A contact as CommonClasses.Contact reads it, with the account, home, group and association it
-- is linked to and its owner / occupant flags.
CREATE OR REPLACE VIEW contact_rows AS
  SELECT c.ContactID, c.DisplayName, ua.UnitAccountID, ua.UnitID, COALESCE(u.GroupID, ua.GroupID) AS GroupID, ua.ClientID,
         c.Title1, COALESCE(c.FirstName1, c.FirstName) AS FirstName1, c.MiddleInitial1, COALESCE(c.LastName1, c.LastName) AS LastName1, c.Suffix1,
         c.Title2, c.FirstName2, c.MiddleInitial2, c.LastName2, c.Suffix2, c.Entity,
         c.SameAsUnit, c.InCareOf, c.UnitNumber, c.Address1, c.Address2, c.City, c.State, c.ZipCode, c.Country,
         c.AllowLogIn, c.AllowLogIn2, c.LoginID1, c.LoginID2, c.OK2Email, c.SendLetter, c.dtStart, c.dtEnd, c.DOB1, c.DOB2, c.OptOut,
         c.PreferredLanguageId, c.DOB1Set, c.DOB2Set, l.IsRenter AS Renter, l.RentalStartDate, l.RentalEndDate, c.ExternalKey,
         l.IsOwner, l.IsOccupant, l.IsPrimary, ua.IsCurrent, ua.StartDate, ua.EndDate, c.Email1,
         (SELECT p.Number FROM LinkPhone lp JOIN Phones p ON p.PhoneID = lp.PhoneID AND NOT p.IsDeleted
          WHERE lp.RefType = 24 AND lp.RefID = c.ContactID ORDER BY p.IsPrimary DESC, p.PhoneID LIMIT 1) AS PrimaryPhone
  FROM LinkContactToUnitAccount l
  JOIN Contacts c ON c.ContactID = l.ContactID AND NOT c.IsDeleted
  JOIN UnitAccounts ua ON ua.UnitAccountID = l.UnitAccountID AND NOT ua.IsDeleted
  LEFT JOIN Units u ON u.UnitID = ua.UnitID
  WHERE NOT l.IsDeleted;

-- frmDXClientContact: the association's owners (with their accounts' current flag and dates),
-- and its occupants.
CREATE OR REPLACE FUNCTION LoadOwnersForClientID(ClientID integer)
RETURNS SETOF contact_rows LANGUAGE sql STABLE AS $$
  SELECT * FROM contact_rows r WHERE r.ClientID = $1 AND (r.IsOwner OR NOT r.IsOccupant) ORDER BY r.DisplayName
$$;
CREATE OR REPLACE FUNCTION LoadOccupantsForClientID(ClientID integer)
RETURNS SETOF contact_rows LANGUAGE sql STABLE AS $$
  SELECT * FROM contact_rows r WHERE r.ClientID = $1 AND r.IsOccupant AND r.IsCurrent ORDER BY r.DisplayName
$$;

-- frmContactList / frmGroupContactList: the contacts of a group's current accounts (owners and
-- occupants; with ShowFamilyMembers the family members too, where the program keeps them).
CREATE OR REPLACE FUNCTION LoadContactListForGroup(GroupID integer, ShowFamilyMembers integer)
RETURNS TABLE (ContactID integer, UnitID integer, UnitAccountID integer, FirstName varchar, LastName varchar, DisplayName varchar, Address1 varchar,
               UnitNumber varchar, PrimaryPhone varchar, FirstEmail varchar, Type varchar)
LANGUAGE sql STABLE AS $$
  SELECT r.ContactID, r.UnitID, r.UnitAccountID, r.FirstName1, r.LastName1, r.DisplayName, u.Address1, u.UnitNumber, r.PrimaryPhone, r.Email1,
         (CASE WHEN r.IsOwner AND r.IsOccupant THEN 'Owner/Occupant' WHEN r.Renter THEN 'Renter' WHEN r.IsOccupant THEN 'Occupant' ELSE 'Owner' END)::varchar
  FROM contact_rows r JOIN Units u ON u.UnitID = r.UnitID AND NOT u.IsDeleted
  WHERE r.GroupID = $1 AND r.IsCurrent
  ORDER BY r.LastName1, r.FirstName1
$$;

-- ucDXContact: the languages a contact may prefer.
CREATE OR REPLACE FUNCTION LoadPreferredLanguages()
RETURNS TABLE (LanguageId integer, Name varchar)
LANGUAGE sql STABLE AS $$ SELECT l.LanguageId, l.Name FROM Languages l ORDER BY l.Name $$;

-- FrmUnitAccountSelector: the association's accounts with their home and primary contact.
CREATE OR REPLACE FUNCTION LoadAllUnitAccountsWithContactsShort(ClientID integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, LotNumber integer, UnitNumber varchar, Address1 varchar,
               ContactID integer, DisplayName varchar, IsCurrent boolean)
LANGUAGE sql STABLE AS $$
  SELECT ua.UnitAccountID, ua.AccountNumber, u.UnitID, u.LotNumber, u.UnitNumber, u.Address1,
         (SELECT l.ContactID FROM LinkContactToUnitAccount l WHERE l.UnitAccountID = ua.UnitAccountID AND NOT l.IsDeleted ORDER BY l.IsPrimary DESC, l.ContactID LIMIT 1),
         ua_primary_owner_name(ua.UnitAccountID), ua.IsCurrent
  FROM UnitAccounts ua LEFT JOIN Units u ON u.UnitID = ua.UnitID
  WHERE ua.ClientID = $1 AND NOT ua.IsDeleted ORDER BY ua.AccountNumber
$$;

-- frmDXClientContacts: the contact groups each of the association's board members belongs to.
CREATE OR REPLACE FUNCTION LoadClientContactMembership(ClientID integer)
RETURNS TABLE (ContactID integer, ContactGroupID integer, ContactGroupName varchar, Title varchar, StartDate timestamp, EndDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT l.ContactID, g.GroupID, g.GroupName, l.Title, l.StartDate, l.EndDate
  FROM LinkContactToContactGroup l JOIN ContactGroups g ON g.GroupID = l.ContactGroupID AND NOT g.IsDeleted
  WHERE g.ClientID = $1 AND NOT l.IsDeleted ORDER BY g.GroupName, l.ContactID
$$;

-- frmManageClientContactGroups: a contact group's portal features, documents and
-- communications (cleared, then each checked one saved), and a group deleted.
CREATE OR REPLACE FUNCTION LoadClientContactGroupFeatures(ContactGroupID integer)
RETURNS TABLE (FeatureID integer) LANGUAGE sql STABLE AS $$ SELECT f.FeatureID FROM ClientContactGroupFeatureLinks f WHERE f.ContactGroupID = $1 ORDER BY 1 $$;
CREATE OR REPLACE FUNCTION LoadClientContactGroupDocs(ContactGroupID integer)
RETURNS TABLE (DocID integer) LANGUAGE sql STABLE AS $$ SELECT d.DocID FROM ClientContactGroupDocLinks d WHERE d.ContactGroupID = $1 ORDER BY 1 $$;
CREATE OR REPLACE FUNCTION LoadClientContactGroupComms(ContactGroupID integer)
RETURNS TABLE (CommID integer) LANGUAGE sql STABLE AS $$ SELECT c.CommID FROM ClientContactGroupCommLinks c WHERE c.ContactGroupID = $1 ORDER BY 1 $$;
CREATE OR REPLACE FUNCTION DeleteClientContactGroupFeatureLinks(ContactGroupID integer)
RETURNS void LANGUAGE sql AS $$ DELETE FROM ClientContactGroupFeatureLinks WHERE ContactGroupID = $1 $$;
CREATE OR REPLACE FUNCTION DeleteClientContactGroupDocLinks(ContactGroupID integer)
RETURNS void LANGUAGE sql AS $$ DELETE FROM ClientContactGroupDocLinks WHERE ContactGroupID = $1 $$;
CREATE OR REPLACE FUNCTION DeleteClientContactGroupCommLinks(ContactGroupID integer)
RETURNS void LANGUAGE sql AS $$ DELETE FROM ClientContactGroupCommLinks WHERE ContactGroupID = $1 $$;
CREATE OR REPLACE FUNCTION SaveClientContactGroupFeatureLink(ContactGroupID integer, FeatureID integer)
RETURNS void LANGUAGE sql AS $$ INSERT INTO ClientContactGroupFeatureLinks (ContactGroupID, FeatureID) VALUES ($1, $2) $$;
CREATE OR REPLACE FUNCTION SaveClientContactGroupDocLink(ContactGroupID integer, DocID integer)
RETURNS void LANGUAGE sql AS $$ INSERT INTO ClientContactGroupDocLinks (ContactGroupID, DocID) VALUES ($1, $2) $$;
CREATE OR REPLACE FUNCTION SaveClientContactGroupCommLink(ContactGroupID integer, CommID integer)
RETURNS void LANGUAGE sql AS $$ INSERT INTO ClientContactGroupCommLinks (ContactGroupID, CommID) VALUES ($1, $2) $$;
CREATE OR REPLACE FUNCTION DeleteContactGroup(ContactGroupID integer, UserID integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE ContactGroups SET IsDeleted = true, LastModified = LOCALTIMESTAMP, ModifiedBy = $2 WHERE GroupID = $1;
  UPDATE LinkContactToContactGroup SET IsDeleted = true, LastModified = LOCALTIMESTAMP, ModifiedBy = $2 WHERE ContactGroupID = $1;
$$;

-- frmManageClientContactGroup: a contact group copied to another association (added there
-- unless it has one of that name, whose flags then follow).
CREATE OR REPLACE FUNCTION PropagateClientContactGroup(ClientID integer, GroupName varchar, ArcCommittee boolean, IncludeInBeneficialOwnerFilings boolean, UserID integer)
RETURNS void LANGUAGE plpgsql AS $$
BEGIN
  UPDATE ContactGroups g SET ArcCommittee = COALESCE($3, false), IncludeInBeneficialOwnerFilings = COALESCE($4, false), LastModified = LOCALTIMESTAMP, ModifiedBy = $5
  WHERE g.ClientID = $1 AND lower(g.GroupName) = lower($2) AND NOT g.IsDeleted;
  IF NOT FOUND THEN
    INSERT INTO ContactGroups (ClientID, GroupName, ArcCommittee, IncludeInBeneficialOwnerFilings, CreatedBy) VALUES ($1, $2, COALESCE($3, false), COALESCE($4, false), $5);
  END IF;
END $$;

-- frmDXClientContact / frmProblem / frmDelinquency / frmArchitectural: the vendors assigned to
-- the association (VendorAssignments RefType 1), active or not.
-- KBItemIDs: the knowledge-base items the vendor serves, as a comma list (frmProblem lists those vendors first); no
-- table links a vendor to items, so it is empty.
DROP FUNCTION IF EXISTS LoadVendorsForClient(integer);
DROP VIEW IF EXISTS ClientVendorRow;
CREATE VIEW ClientVendorRow AS SELECT v.*, ''::text AS KBItemIDs FROM Vendors v;
CREATE OR REPLACE FUNCTION LoadVendorsForClient(ClientID integer)
RETURNS SETOF ClientVendorRow LANGUAGE sql STABLE AS $$
  SELECT v.* FROM ClientVendorRow v
  WHERE NOT v.IsDeleted AND EXISTS (SELECT 1 FROM VendorAssignments a WHERE a.VendorID = v.VendorID AND a.RefType = 1 AND a.RefID = $1 AND NOT COALESCE(a.DoNotAllow, false))
  ORDER BY v.CompanyName
$$;

-- ===== Vehicles, passes / badges / keys, insurance =====

-- frmVehicles: a homeowner account's vehicles.
CREATE OR REPLACE FUNCTION LoadVehiclesForUnitAccountID(UnitAccountID integer)
RETURNS TABLE (VehicleID integer, UnitAccountID integer, Make varchar, Model varchar, Year integer, Color varchar, License varchar, State varchar,
               ParkingSpace varchar, Sticker varchar, ContactID integer, NameOption integer, PrimaryUserName varchar, FamilyMemberID integer)
LANGUAGE sql STABLE AS $$
  SELECT v.VehicleID, v.UnitAccountID, v.Make, v.Model, v.Year, v.Color, v.License, v.State, v.ParkingSpace, v.Sticker,
         v.ContactID, v.NameOption, v.PrimaryUserName, v.FamilyMemberID
  FROM Vehicles v WHERE v.UnitAccountID = $1 AND NOT v.IsDeleted ORDER BY v.VehicleID
$$;

-- frmVehicleDetail: who may be a vehicle's primary user: each contact's first person (NameOption
-- 1) and second person (2), and their family members (3).
CREATE OR REPLACE FUNCTION LoadAllPossibleNamesFromUnitAccountID(UnitAccountID integer)
RETURNS TABLE (ContactID integer, NameOption integer, FamilyMemberID integer, Name varchar)
LANGUAGE sql STABLE AS $$
  SELECT * FROM (
    SELECT c.ContactID, 1, 0, trim(COALESCE(c.FirstName1, c.FirstName, '') || ' ' || COALESCE(c.LastName1, c.LastName, ''))::varchar
    FROM LinkContactToUnitAccount l JOIN Contacts c ON c.ContactID = l.ContactID AND NOT c.IsDeleted
    WHERE l.UnitAccountID = $1 AND NOT l.IsDeleted AND COALESCE(c.FirstName1, c.FirstName, c.LastName1, c.LastName, '') <> ''
    UNION ALL
    SELECT c.ContactID, 2, 0, trim(COALESCE(c.FirstName2, '') || ' ' || COALESCE(NULLIF(c.LastName2, ''), c.LastName1, ''))::varchar
    FROM LinkContactToUnitAccount l JOIN Contacts c ON c.ContactID = l.ContactID AND NOT c.IsDeleted
    WHERE l.UnitAccountID = $1 AND NOT l.IsDeleted AND COALESCE(c.FirstName2, c.LastName2, '') <> ''
    UNION ALL
    SELECT f.ContactID, 3, f.FamilyMemberID, f.Name::varchar
    FROM LinkContactToUnitAccount l JOIN FamilyMembers f ON f.ContactID = l.ContactID AND NOT f.IsDeleted
    WHERE l.UnitAccountID = $1 AND NOT l.IsDeleted) n
  ORDER BY 1, 2, 3
$$;

-- frmPassesBadgesKeys: a homeowner account's passes, badges and keys; frmPassBadgeKeyDetail and
-- the reports: their kinds.
CREATE OR REPLACE FUNCTION LoadPassesBadgesKeys(UnitAccountID integer)
RETURNS TABLE (PBKID integer, UnitAccountID integer, Type integer, TypeName varchar, IssuedDate timestamp, Expires timestamp, IssuedTo varchar,
               SerialNumber varchar, Note text)
LANGUAGE sql STABLE AS $$
  SELECT p.PBKID, p.UnitAccountID, p.Type, t.PBKType, p.IssuedDate, p.Expires, p.IssuedTo, p.SerialNumber, p.Note
  FROM PassesBadgesKeys p LEFT JOIN PassBadgeKeyTypes t ON t.TypeID = p.Type
  WHERE p.UnitAccountID = $1 AND NOT p.IsDeleted ORDER BY p.IssuedDate DESC, p.PBKID
$$;
CREATE OR REPLACE FUNCTION LoadPassBadgeKeyTypes()
RETURNS TABLE (TypeID integer, PBKType varchar)
LANGUAGE sql STABLE AS $$ SELECT t.TypeID, t.PBKType FROM PassBadgeKeyTypes t WHERE NOT t.IsDeleted ORDER BY t.PBKType $$;

-- frmInsurance / ucVendorInfo: the policies of a record (RefType 1 an association, 14 a vendor).
CREATE OR REPLACE FUNCTION LoadInsurance(RefType integer, RefID integer)
RETURNS TABLE (InsuranceID integer, Name varchar, RefType integer, RefID integer, InsuranceCompany varchar, PolicyNumber varchar,
               BeginDate timestamp, ExpirationDate timestamp, Amount numeric, Deductible numeric, HoldPaymentsOnExpiration boolean,
               InsuranceTypeID integer, InsuranceType varchar, Notes text, AgentName varchar, AgentCompanyName varchar, Address1 varchar,
               Address2 varchar, City varchar, State varchar, ZipCode varchar, Country varchar, Phone varchar, Fax varchar, Cell varchar,
               Email varchar, MgmtCoAdditionalInsured boolean, Resale boolean)
LANGUAGE sql STABLE AS $$
  SELECT i.InsuranceID, i.Name, i.RefType, i.RefID, i.InsuranceCompany, i.PolicyNumber, i.BeginDate, i.ExpirationDate, i.Amount, i.Deductible,
         i.HoldPaymentsOnExpiration, i.InsuranceTypeID, t.InsuranceType, i.Notes, i.AgentName, i.AgentCompanyName, i.Address1, i.Address2,
         i.City, i.State, i.ZipCode, i.Country, i.Phone, i.Fax, i.Cell, i.Email, i.MgmtCoAdditionalInsured, i.Resale
  FROM Insurance i LEFT JOIN InsuranceTypes t ON t.InsuranceTypeID = i.InsuranceTypeID
  WHERE i.RefType = $1 AND i.RefID = $2 AND NOT i.IsDeleted ORDER BY i.ExpirationDate DESC NULLS LAST, i.InsuranceID
$$;

-- ===== Multiple-unit owners =====

-- frmMultipleUnitOwners: the association's owners of several homes.
CREATE OR REPLACE FUNCTION LoadMultiUnitOwners(ClientID integer)
RETURNS TABLE (MUOID integer, ClientID integer, Name varchar, Description text)
LANGUAGE sql STABLE AS $$
  SELECT m.MUOID, m.ClientID, m.Name, m.Description FROM MultiUnitOwners m WHERE m.ClientID = $1 AND NOT m.IsDeleted ORDER BY m.Name
$$;
-- frmMUO: the home of an account; the current account of a home.
CREATE OR REPLACE FUNCTION GetUnitIDFromUnitAccountID(UnitAccountID integer)
RETURNS TABLE (UnitID integer) LANGUAGE sql STABLE AS $$ SELECT ua.UnitID FROM UnitAccounts ua WHERE ua.UnitAccountID = $1 $$;
CREATE OR REPLACE FUNCTION GetCurrentUnitAccountIDFromUnitID(UnitID integer)
RETURNS TABLE (UnitAccountID integer) LANGUAGE sql STABLE AS $$ SELECT g.UnitAccountID FROM GetUnitAccountFromUnitID($1) g $$;

-- ===== Chart of accounts entry (frmAccount, frmCDAccount, frmChartofAccounts) =====

-- How many other accounts of the association carry this account number.
CREATE OR REPLACE FUNCTION CheckForGLDuplications(AccountNumber varchar, ClientID integer, AccountID integer)
RETURNS TABLE (Cnt integer) LANGUAGE sql STABLE AS $$
  SELECT count(*)::integer FROM Accounts a WHERE a.ClientID = $2 AND trim(a.AccountNumber) = trim($1) AND a.AccountID <> COALESCE($3, 0) AND NOT a.IsDeleted
$$;
-- The accounts that may be this account's parent (not itself, not its own sub-accounts).
CREATE OR REPLACE FUNCTION LoadParentAccounts(ClientID integer, AccountID integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AcctCategoryID integer, AccountTypeID integer)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber, a.AccountName, a.AcctCategoryID, a.AccountTypeID FROM Accounts a
  WHERE a.ClientID = $1 AND NOT a.IsDeleted AND a.AccountID <> COALESCE($2, 0) AND (COALESCE($2, 0) = 0 OR a.ParentID <> $2)
  ORDER BY a.AccountNumber
$$;
-- How many accounts other than this one use a category; a category deleted (its accounts lose it).
CREATE OR REPLACE FUNCTION GetAccountCategoryUseCount(AcctCategoryID integer, AccountID integer)
RETURNS TABLE (Cnt integer) LANGUAGE sql STABLE AS $$
  SELECT count(*)::integer FROM Accounts a WHERE a.AcctCategoryID = $1 AND a.AccountID <> COALESCE($2, 0) AND NOT a.IsDeleted
$$;
CREATE OR REPLACE FUNCTION DeleteAccountCategory(AcctCategoryID integer, UserID integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE Accounts SET AcctCategoryID = 0, LastModified = LOCALTIMESTAMP, ModifiedBy = $2 WHERE AcctCategoryID = $1;
  UPDATE AccountCategories SET IsDeleted = true, LastModified = LOCALTIMESTAMP, ModifiedBy = $2 WHERE AcctCategoryID = $1;
$$;
-- The kinds of accounts (IsBankLink: one that stands for a bank account).
DROP FUNCTION IF EXISTS LoadAccountTypes();
CREATE OR REPLACE FUNCTION LoadAccountTypes()
RETURNS TABLE (AccountTypeID integer, AccountType varchar, DebitPositive boolean, DisplayOrder integer, IsBankLink boolean)
LANGUAGE sql STABLE AS $$ SELECT t.AccountTypeID, t.AccountType, t.DebitPositive, t.DisplayOrder, t.IsBankLink FROM AccountTypes t ORDER BY t.DisplayOrder, t.AccountTypeID $$;
-- What still uses an account: posting codes, other associations' charts (same number), budget
-- lines and sub-accounts.
CREATE OR REPLACE FUNCTION GetUsedAccountValues(ClientID integer, AccountID integer)
RETURNS TABLE (COACount integer, PCCount integer, BudgCount integer, SubAccountCount integer)
LANGUAGE sql STABLE AS $$
  SELECT (SELECT count(*)::integer FROM Accounts o JOIN Accounts a ON a.AccountID = $2 WHERE o.AccountNumber = a.AccountNumber AND o.ClientID <> a.ClientID AND NOT o.IsDeleted),
         (SELECT count(*)::integer FROM PostingCodes p WHERE (p.DebitGLAcctID = $2 OR p.CreditGLAcctID = $2) AND NOT p.IsDeleted),
         (SELECT count(*)::integer FROM BudgetItems b WHERE b.AccountID = $2),
         (SELECT count(*)::integer FROM Accounts s WHERE s.ParentID = $2 AND NOT s.IsDeleted)
$$;
-- The next check number of a bank account in a series: one above the highest written in the
-- series, and not below the starting number.
CREATE OR REPLACE FUNCTION GetNextCheckNumBySeries(ClientID integer, AccountID integer, CheckNumberSeries integer, StartingCheckNumber integer)
RETURNS TABLE (NextCheckNumber varchar) LANGUAGE sql STABLE AS $$
  SELECT GREATEST(COALESCE($4, 1), COALESCE((SELECT max(substring(p.CheckNumber FROM '^[0-9]+')::bigint) + 1 FROM Payments p
                                              WHERE p.AccountID = $2 AND p.CheckNumberSeries = COALESCE($3, 0) AND NOT p.IsDeleted), 0))::varchar
$$;
-- Rental.Unit.TransactionAccount / frmAccount / frmRemitFundsForRentalOwners: the association's
-- AP basis and AP GL account.
CREATE OR REPLACE FUNCTION GetClientAccountingSettings(ClientID integer)
RETURNS TABLE (ClientID integer, ARBasis integer, APBasis integer, APGLAccountID integer, RetainedEarningsGLAccountID integer, FYStartMonth integer)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ARBasis, c.APBasis, c.APGLAccountID, c.RetainedEarningsGLAccountID, c.FYStartMonth FROM Clients c WHERE c.ClientID = $1
$$;

-- ===== Change of owner wizard (frmChangeOwnerWizard) and its ledger steps =====

-- An account's transactions in one transaction account as ARTransaction reads them, with their
-- posting code and how much of each has been applied.
CREATE OR REPLACE VIEW ua_transaction_rows AS
  SELECT t.ARTransactionID, t.PostingDate, t.PostingCodeID, t.Amount, t.Description, t.UnitAccountID, t.TAcctID, t.ClientID, t.GLTransactionID,
         t.PaymentType, t.RefNumber, t.Source, t.BatchID, t.SplitLinkID, t.Reversed, t.ReversalID, t.ChangedID, t.ShowReversal, t.Refund,
         t.RefundInvoiceID, t.ARBasis, t.ACH, t.ACHDefID, t.InterestApplied, t.IsInterest, t.SupportingText, t.CCID AS CostCenterID, t.CCID,
         t.InDispute, t.DelinquencyID, t.PartiallyReversed, t.PartialReversalID, t.LockboxRecordID, t.DateCreated, t.IsDeleted,
         pc.PostingCode, pc.Type AS PostingCodeType,
         COALESCE((SELECT sum(ap.Amount) FROM AppliedPayments ap WHERE (ap.ARTransChargeID = t.ARTransactionID OR ap.ARTransPaymentID = t.ARTransactionID)
                   AND NOT COALESCE(ap.IsDeleted, false) AND NOT ap.Reversed), 0)::numeric(19,4) AS AppliedAmount
  FROM ARTransactions t LEFT JOIN PostingCodes pc ON pc.PostingCodeID = t.PostingCodeID;

-- All of them (history), or those still open (not reversed, not fully applied).
CREATE OR REPLACE FUNCTION LoadUnitTransactionAccountDetailsCOO(UnitAccountID integer, TAcctID integer)
RETURNS SETOF ua_transaction_rows LANGUAGE sql STABLE AS $$
  SELECT * FROM ua_transaction_rows r WHERE r.UnitAccountID = $1 AND r.TAcctID = $2 AND NOT r.IsDeleted ORDER BY r.PostingDate, r.ARTransactionID
$$;
CREATE OR REPLACE FUNCTION LoadUnitTransactionAccountDetailsCOOOpen(UnitAccountID integer, TAcctID integer)
RETURNS SETOF ua_transaction_rows LANGUAGE sql STABLE AS $$
  SELECT * FROM ua_transaction_rows r WHERE r.UnitAccountID = $1 AND r.TAcctID = $2 AND NOT r.IsDeleted AND NOT r.Reversed AND r.ReversalID = 0
    AND abs(r.Amount) > abs(r.AppliedAmount) ORDER BY r.PostingDate, r.ARTransactionID
$$;

-- The refunds of an account (a refund charge applied to the payment it gives back).
CREATE OR REPLACE FUNCTION GetRefundTransactionIDS(UnitAccountID integer)
RETURNS TABLE (RefundTransactionID integer, RefundedTransactionID integer)
LANGUAGE sql STABLE AS $$
  SELECT r.ARTransactionID, ap.ARTransPaymentID FROM ARTransactions r
  JOIN AppliedPayments ap ON ap.ARTransChargeID = r.ARTransactionID AND NOT COALESCE(ap.IsDeleted, false) AND NOT ap.Reversed
  WHERE r.UnitAccountID = $1 AND r.Refund AND NOT r.IsDeleted
$$;
-- The payments of an account that are applied to a refund (they may not be reversed or moved).
CREATE OR REPLACE FUNCTION GetARTransactionPaymentIDSOnRefund(UnitAccountID integer)
RETURNS TABLE (ARTransactionID integer, RefundTransactionID integer)
LANGUAGE sql STABLE AS $$
  SELECT g.RefundedTransactionID, g.RefundTransactionID FROM GetRefundTransactionIDS($1) g
$$;

-- The applications of a payment to charges.
CREATE OR REPLACE FUNCTION LoadAppliedPaymentsByPaymentTransaction(ARTransactionID integer)
RETURNS TABLE (ID integer, ARTransChargeID integer, ARTransPaymentID integer, Amount numeric, GLTransactionID integer, PostingDate timestamp,
               LastReversalDate timestamp, OrigPostingDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT ap.ID, ap.ARTransChargeID, ap.ARTransPaymentID, ap.Amount, ap.GLTransactionID, ap.PostingDate, ap.ReversalDate, p.PostingDate
  FROM AppliedPayments ap LEFT JOIN ARTransactions p ON p.ARTransactionID = ap.ARTransPaymentID
  WHERE ap.ARTransPaymentID = $1 AND NOT COALESCE(ap.IsDeleted, false) AND NOT ap.Reversed ORDER BY ap.PostingDate, ap.ID
$$;

-- FrmApplicationTimeline: every application to or of a transaction, reversed ones with their date.
CREATE OR REPLACE FUNCTION GetAppliedPaymentsTimeline(ARTransactionID integer)
RETURNS TABLE (ID integer, ARTransChargeID integer, ARTransPaymentID integer, ApplicationDate timestamp, Amount numeric, Reversed boolean, ReversalDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT ap.ID, ap.ARTransChargeID, ap.ARTransPaymentID, ap.PostingDate, ap.Amount, ap.Reversed, ap.ReversalDate FROM AppliedPayments ap
  WHERE (ap.ARTransChargeID = $1 OR ap.ARTransPaymentID = $1) AND NOT COALESCE(ap.IsDeleted, false) ORDER BY ap.PostingDate, ap.ID
$$;

-- A transaction's applications reversed as of a date (it moves to the new owner).
CREATE OR REPLACE FUNCTION ClearAppliedPaymentsByARTransactionID(ARTransactionID integer, ReversalDate timestamp, UserID integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE AppliedPayments SET Reversed = true, ReversalDate = COALESCE($2, LOCALTIMESTAMP), LastModified = LOCALTIMESTAMP, ModifiedBy = $3
  WHERE (ARTransChargeID = $1 OR ARTransPaymentID = $1) AND NOT Reversed AND NOT COALESCE(IsDeleted, false)
$$;

-- The interest charged on an account's transactions.
CREATE OR REPLACE FUNCTION GetAppliedInterestsByUnitAccountID(UnitAccountID integer)
RETURNS TABLE (ID integer, ARTransactionID integer, InterestARTransactionID integer, Amount numeric)
LANGUAGE sql STABLE AS $$
  SELECT a.ID, a.ARTransactionID, a.InterestARTransactionID, a.Amount FROM AppliedInterest a WHERE a.UnitAccountID = $1 AND NOT a.IsDeleted ORDER BY a.ID
$$;
-- An interest record moved with its transactions to the new owner's account.
CREATE OR REPLACE FUNCTION TransferAppliedInterest(OrigTransactionID integer, NewTransactionID integer, OrigInterestTransactionID integer, NewInterestTransactionID integer, NewUnitAccountID integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE AppliedInterest SET ARTransactionID = $2, InterestARTransactionID = $4, UnitAccountID = $5
  WHERE ARTransactionID = $1 AND InterestARTransactionID = $3 AND NOT IsDeleted
$$;

-- The open deposit of an association's bank account (the user's own where several may be
-- open), a new one when there is none; its ID comes back.
CREATE OR REPLACE FUNCTION GetOpenDepositID(ClientID integer, AccountID integer, UserID integer, AllowMultiple integer)
RETURNS TABLE (DepositID integer) LANGUAGE plpgsql AS $$
DECLARE id integer;
BEGIN
  SELECT d.DepositID INTO id FROM Deposits d
  WHERE d.ClientID = $1 AND d.AccountID = $2 AND NOT d.IsClosed AND NOT d.IsDeleted AND (COALESCE($4, 0) = 0 OR d.CreatedBy = $3)
  ORDER BY d.DepositID DESC LIMIT 1;
  IF id IS NULL THEN
    INSERT INTO Deposits (ClientID, AccountID, DepositDate, CreatedBy) VALUES ($1, $2, LOCALTIMESTAMP::date, $3) RETURNING Deposits.DepositID INTO id;
  END IF;
  RETURN QUERY SELECT id;
END $$;

-- A closed violation's notes and pictures copied to the violation that replaces it.
CREATE OR REPLACE FUNCTION CopyNotesPicsAndRecs(Mode integer, OldViolationID integer, NewViolationID integer)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO Notes (RefID, RefType, Note, NoteDate) SELECT $3, n.RefType, n.Note, n.NoteDate FROM Notes n WHERE n.RefType = 5 AND n.RefID = $2 AND NOT n.IsDeleted;
  INSERT INTO PicRecs (RefID, RefType, Description, PicRecBLOB) SELECT $3, p.RefType, p.Description, p.PicRecBLOB FROM PicRecs p WHERE p.RefType = 5 AND p.RefID = $2 AND NOT p.IsDeleted;
$$;

-- A home sale alert done with: tied to the new owner's account.
CREATE OR REPLACE FUNCTION CleanUpREDSAlertData(SourceID integer, UnitAccountID integer)
RETURNS void LANGUAGE sql AS $$ UPDATE REDSAlertData SET UnitAccountID = $2, Processed = true WHERE SourceID = $1 $$;

-- A transaction's description changed.
CREATE OR REPLACE FUNCTION UpdateARTransactionText(ARTransactionID integer, Description text, UserID integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE ARTransactions SET Description = $2, LastModified = LOCALTIMESTAMP, ModifiedBy = $3 WHERE ARTransactions.ARTransactionID = $1
$$;

-- The home's violations with their item.
CREATE OR REPLACE FUNCTION LoadViolationsCOW(UnitID integer)
RETURNS TABLE (ViolationID integer, ViolationNumber varchar, ClientID integer, UnitID integer, UnitAccountID integer, KBItemID integer, ItemName varchar,
               ViolationDate timestamp, ViolationType integer, Status integer)
LANGUAGE sql STABLE AS $$
  SELECT v.ViolationID, v.ViolationNumber, v.ClientID, v.UnitID, v.UnitAccountID, v.KBItemID, i.ItemName::varchar, v.ViolationDate, v.ViolationType, v.Status
  FROM Violations v LEFT JOIN KBItems i ON i.KBItemID = v.KBItemID
  WHERE NOT v.IsDeleted AND (v.UnitID = $1 OR v.UnitAccountID IN (SELECT ua.UnitAccountID FROM UnitAccounts ua WHERE ua.UnitID = $1))
  ORDER BY v.ViolationDate, v.ViolationID
$$;

-- frmChangeOwnerWizard: the home's work orders (RefType 3 a home) as the maintenance viewer's load (LoadProblems) selects them
-- with the filter values the wizard sends (the open, past due, monitored and service request ones), with their item,
-- status as the wizard shows it (ActualStatus 0 open, 1 past due, 2 closed, 3 monitored, 4 a service request) and notes.
CREATE OR REPLACE FUNCTION LoadProblemsCOW(RefType integer, RefID integer, p3 integer, p4 integer, p5 integer, p6 integer, p7 integer, p8 integer,
  p9 integer, p10 integer, p11 integer, p12 integer, p13 integer, p14 timestamp, p15 timestamp, p16 integer, p17 integer, p18 integer, p19 integer,
  p20 integer, p21 integer, p22 integer, UserID integer)
RETURNS TABLE (ProblemID integer, GroupID integer, ClientID integer, RefType integer, RefID integer, LocX integer, LocY integer, Latitude numeric,
               Longitude numeric, KBCatID integer, KBItemID integer, ItemName varchar, ProblemDate timestamp, Status integer, ActualStatus integer,
               ProblemStatusID integer, Source integer, Print boolean, VendorID integer, WorkOrderNumber varchar, Description text,
               DeadlineDate timestamp, InspectorID integer, PrintTemplateID integer, AllNotes text)
LANGUAGE sql STABLE AS $$
  SELECT m.ProblemID, m.GroupID, m.ClientID, m.RefType, m.RefID, m.LocX, m.LocY,
         CASE WHEN m.Latitude ~ '^-?[0-9]+(\.[0-9]+)?$' THEN m.Latitude::numeric END, CASE WHEN m.Longitude ~ '^-?[0-9]+(\.[0-9]+)?$' THEN m.Longitude::numeric END,
         m.KBCatID, m.KBItemID, i.ItemName::varchar, m.ProblemDate, m.Status,
         array_position(ARRAY['Open', 'Past Due', 'Closed', 'Monitored', 'Service Request'], r.StatusText::text) - 1, m.ProblemStatusID, m.Source, m.Print, m.VendorID,
         m.WorkOrderNumber, m.Description, m.DeadlineDate, m.InspectorID, m.PrintTemplateID, r.AllNotes
  FROM LoadProblems($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18, $19, $20, $21, $22, $23, 1) r
    JOIN MaintenanceProblems m ON m.ProblemID = r.ProblemID LEFT JOIN KBItems i ON i.KBItemID = m.KBItemID
  ORDER BY m.ProblemDate, m.ProblemID
$$;

-- frmProblem / FrmManageMaintStatuses / the wizard: the maintenance statuses.
CREATE OR REPLACE FUNCTION LoadProblemStatuses()
RETURNS TABLE (StatusID integer, Status varchar, BaseType integer, SystemType integer)
LANGUAGE sql STABLE AS $$ SELECT s.StatusID, s.Status, s.BaseType, s.SystemType FROM ProblemStatuses s WHERE NOT s.IsDeleted ORDER BY s.BaseType, s.Status $$;

-- ===== NSF wizard and statements =====

-- frmNFSWizard: the returned-check fee of the association (the company's where it has none).
CREATE OR REPLACE FUNCTION GetNSFFeeForClient(ClientID integer)
RETURNS TABLE (NSFFee numeric) LANGUAGE sql STABLE AS $$
  SELECT COALESCE(NULLIF(c.NSFFee, 0), (SELECT m.NSFFee FROM MgmtCoSettings m LIMIT 1), 0) FROM Clients c WHERE c.ClientID = $1
$$;

-- "EXEC LoadTemplates <usage>" -> the templates whose Usage mask holds that usage's bit (2^usage); -1: every template.
-- Whole template rows: frmSelectTemplate makes a Template of each (the escrow run's choice of template).
DROP FUNCTION IF EXISTS LoadTemplates(integer);
CREATE OR REPLACE FUNCTION LoadTemplates(UsageType integer)
RETURNS TABLE (TemplateID integer, Name varchar, UsageType integer, ClientID integer, Type integer, FileName text, Version timestamp,
  UseAsStage boolean, DefaultFollowUpDays integer, DefaultAssessFine boolean, DefaultFineAmount numeric, AssignType integer, IsRTF boolean,
  Usage integer, InMailMatrix boolean, CreatedBy integer, DateCreated timestamp, LastModified timestamp, ModifiedBy integer, FileExists boolean)
LANGUAGE sql STABLE AS $$
  SELECT t.TemplateID, t.Name, t.UsageType, t.ClientID, t.Type, t.FileName, t.Version, t.UseAsStage, t.DefaultFollowUpDays, t.DefaultAssessFine,
    t.DefaultFineAmount, t.AssignType, t.IsRTF, t.Usage, t.InMailMatrix, t.CreatedBy, t.DateCreated, t.LastModified, t.ModifiedBy, t.DocBLOB IS NOT NULL
  FROM Templates t
  WHERE NOT t.IsDeleted AND CASE WHEN $1 IS NULL OR $1 < 0 THEN true WHEN t.Usage IS NULL THEN t.UsageType = $1 ELSE t.Usage & (1 << $1) <> 0 END
  ORDER BY t.Name
$$;

-- The bank of the association's statement (its first active bank account's bank).
CREATE OR REPLACE FUNCTION LoadBankForClientStatement(ClientID integer)
RETURNS SETOF Banks LANGUAGE sql STABLE AS $$
  SELECT b.* FROM Banks b WHERE b.BankID = (SELECT a.BankID FROM Accounts a WHERE a.ClientID = $1 AND a.BankID > 0 AND NOT a.IsDeleted AND NOT a.Inactive
                                            ORDER BY a.Reserve, a.AccountNumber LIMIT 1) AND NOT b.IsDeleted
$$;

-- The association's coupon and late-fee settings (its lockbox code: that of its lockbox
-- payment posting code), its statement settings and its coupon output codes (ClientCouponSettings).
DROP FUNCTION IF EXISTS LoadClientCouponSettings(integer);
CREATE OR REPLACE FUNCTION LoadClientCouponSettings(ClientID integer)
RETURNS TABLE (ClientID integer, ClientCode varchar, LockboxCode varchar, StatementLateDays integer, StatementLateFee numeric,
               StatementLateFeePercentage numeric, StatementLateFeeType integer, VPC varchar, UseDefaultStatementSettings boolean,
               ZeroBalanceStatements boolean, ACHStatements boolean, StatementFrequency integer, StatementDay integer,
               ClientCouponCode varchar, ClientVendorCode varchar, ClientCouponMailCode integer, BACClientCode varchar, BACClientSuffix varchar,
               BACIncludeTransAccount boolean)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientCode,
         (SELECT p.LockboxCode FROM PostingCodes p WHERE p.ClientID = c.ClientID AND p.LockBoxFlag AND NOT p.IsDeleted ORDER BY p.PostingCodeID LIMIT 1),
         c.StatementLateDays, c.StatementLateFee, c.StatementLateFeePercentage, c.StatementLateFeeType, c.ClientCode,
         COALESCE(c.UseDefaultStatementSettings, true), COALESCE(c.ZeroBalanceStatements, false), COALESCE(c.ACHStatements, false),
         COALESCE(c.StatementFrequency, 0), COALESCE(c.StatementDay, 1), s.ClientCouponCode, s.ClientVendorCode, COALESCE(s.ClientCouponMailCode, 0),
         s.BACClientCode, s.BACClientSuffix, COALESCE(s.BACIncludeTransAccount, false)
  FROM Clients c LEFT JOIN LATERAL (SELECT * FROM ClientCouponSettings x WHERE x.ClientID = c.ClientID AND NOT COALESCE(x.IsDeleted, false)
                                    ORDER BY x.ID DESC LIMIT 1) s ON true
  WHERE c.ClientID = $1
$$;

-- The contacts of an account a statement goes to, with their mail / email choices for
-- statements and delinquency letters, and the address mail goes to (the home's where the
-- contact's is the same as the unit).
CREATE OR REPLACE FUNCTION GetStatementDetails(UnitAccountID integer)
RETURNS TABLE (ContactID integer, DisplayName varchar, IsPrimary boolean, MailStatement boolean, Email boolean, DelMailStatement boolean, DelEmail boolean,
               EmailAddress varchar, r_InCareOf varchar, r_UnitNumber varchar, r_Address1 varchar, r_Address2 varchar, r_City varchar, r_State varchar,
               r_ZipCode varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ContactID, c.DisplayName, l.IsPrimary,
         COALESCE(s.Mail, true), COALESCE(s.Email, false), COALESCE(d.Mail, true), COALESCE(d.Email, false), c.Email1, c.InCareOf,
         CASE WHEN c.SameAsUnit THEN u.UnitNumber ELSE c.UnitNumber END, CASE WHEN c.SameAsUnit THEN u.Address1 ELSE c.Address1 END,
         CASE WHEN c.SameAsUnit THEN u.Address2 ELSE c.Address2 END, CASE WHEN c.SameAsUnit THEN u.City ELSE c.City END,
         CASE WHEN c.SameAsUnit THEN u.State ELSE c.State END, CASE WHEN c.SameAsUnit THEN u.ZipCode ELSE c.ZipCode END
  FROM LinkContactToUnitAccount l JOIN Contacts c ON c.ContactID = l.ContactID AND NOT c.IsDeleted
  JOIN UnitAccounts ua ON ua.UnitAccountID = l.UnitAccountID LEFT JOIN Units u ON u.UnitID = ua.UnitID
  LEFT JOIN LATERAL (SELECT m.Mail, m.Email FROM GetMailingMatrixItemForUser('Statements', 0, c.ContactID) m LIMIT 1) s ON true
  LEFT JOIN LATERAL (SELECT m.Mail, m.Email FROM GetMailingMatrixItemForUser('Delinquency Letters', 0, c.ContactID) m LIMIT 1) d ON true
  WHERE l.UnitAccountID = $1 AND NOT l.IsDeleted AND (l.IsOwner OR l.IsPrimary OR NOT l.IsOccupant)
  ORDER BY l.IsPrimary DESC, c.ContactID
$$;

-- Statements / frmRunStatements / frmNFSWizard: a statement's record (its document already
-- stored under its ID) tied to the association, account and period.
CREATE OR REPLACE FUNCTION SaveStatement(StatementID integer, ClientID integer, UnitAccountID integer, RefID integer, RefType integer,
  PreviousDate timestamp, StatementDate timestamp, UserID integer)
RETURNS void LANGUAGE plpgsql AS $$
BEGIN
  UPDATE Statements s SET ClientID = $2, UnitAccountID = $3, RefID = $4, RefType = $5, PreviousDate = $6, StatementDate = $7, LastModified = LOCALTIMESTAMP, ModifiedBy = $8
  WHERE s.StatementID = $1;
  IF NOT FOUND THEN
    INSERT INTO Statements (StatementID, ClientID, UnitAccountID, RefID, RefType, PreviousDate, StatementDate, CreatedBy) VALUES ($1, $2, $3, $4, $5, $6, $7, $8);
  END IF;
END $$;

-- ===== ACH payment plans by bank (frmClientAndUnitAccountSelect, ACH file generation) =====

-- The active plans drafted through a bank: those of the accounts whose group's (else the
-- association's) ACH bank account is at that bank. PaymentPlanType 0 recurring, 1 one time. Name: the draft's (its
-- bank account's) name, PPName: the plan's (frmClientAndUnitAccountSelect shows both); the draft's bank account (AccountNumber,
-- RoutingNumber, AccountType), the plan's Distribution and its transaction account as LinkedTAcctID (ACHFileGeneration).
DROP FUNCTION IF EXISTS GetACHUnitPaymentPlansByBank(integer), GetACHUnitPaymentAndPlansByBankByClient(integer, integer),
  GetOneTimeACHUnitPaymentPlansByBank(integer), GetOneTimeACHUnitPaymentPlansByBankByClient(integer, integer), ach_plans(integer, integer, integer);
CREATE OR REPLACE FUNCTION ach_plans(BankID integer, ClientID integer, PaymentPlanType integer)
RETURNS TABLE (ACHPaymentPlanID integer, ACHDefinitionID integer, UnitAccountID integer, UnitAccountNumber varchar, ClientID integer, ClientName varchar,
               EIN varchar, ACHDescription varchar, GroupID integer, TAcctID integer, DefaultTransAccountID integer, PostingCodeID integer,
               IsManual boolean, ManualAmount numeric, StartDate timestamp, EndDate timestamp, FromWeb boolean, Hold boolean, ACHCompanyID varchar,
               LotNumber integer, UnitNumber varchar, UnitAddress1 varchar, Active boolean, Name varchar, PPName varchar,
               AccountNumber varchar, RoutingNumber varchar, AccountType integer, Distribution integer, LinkedTAcctID integer)
LANGUAGE sql STABLE AS $$
  SELECT p.ACHPaymentPlanID, p.ACHDefinitionID, ua.UnitAccountID, ua.AccountNumber, c.ClientID, c.ClientName, c.EIN, c.ACHDescription,
         COALESCE(u.GroupID, ua.GroupID), p.TAcctID, client_default_tacct(c.ClientID), p.PostingCodeID, p.IsManual, p.ManualAmount, p.StartDate, p.EndDate,
         d.IsApiUser, ua.Hold OR ua.AccountingHold, a.ACHCompanyIDString, u.LotNumber, u.UnitNumber, u.Address1, NOT c.InActive,
         d.Name, p.Name, d.AccountNumber, d.RoutingNumber, d.AccountType, p.Distribution, p.TAcctID
  FROM ACHPaymentPlans p
  JOIN ACHDefinitions d ON d.ACHDefinitionID = p.ACHDefinitionID AND d.IsActive AND NOT d.IsDeleted
  JOIN UnitAccounts ua ON ua.UnitAccountID = p.UnitAccountID AND NOT ua.IsDeleted
  JOIN Clients c ON c.ClientID = ua.ClientID AND NOT c.IsDeleted
  LEFT JOIN Units u ON u.UnitID = ua.UnitID
  LEFT JOIN Groups g ON g.GroupID = COALESCE(u.GroupID, ua.GroupID)
  JOIN Accounts a ON a.AccountID = COALESCE(NULLIF(g.ACHAccountID, 0),
                      (SELECT x.AccountID FROM Accounts x WHERE x.ClientID = c.ClientID AND x.ACHAccount AND NOT x.IsDeleted ORDER BY x.AccountID LIMIT 1))
  WHERE p.IsActive AND NOT p.IsDeleted AND p.PaymentPlanType = $3 AND a.BankID = $1 AND ($2 IS NULL OR c.ClientID = $2)
  ORDER BY c.ClientID, d.IsApiUser, ua.AccountNumber
$$;
CREATE OR REPLACE FUNCTION GetACHUnitPaymentPlansByBank(BankID integer)
RETURNS TABLE (ACHPaymentPlanID integer, ACHDefinitionID integer, UnitAccountID integer, UnitAccountNumber varchar, ClientID integer, ClientName varchar,
               EIN varchar, ACHDescription varchar, GroupID integer, TAcctID integer, DefaultTransAccountID integer, PostingCodeID integer,
               IsManual boolean, ManualAmount numeric, StartDate timestamp, EndDate timestamp, FromWeb boolean, Hold boolean, ACHCompanyID varchar,
               LotNumber integer, UnitNumber varchar, UnitAddress1 varchar, Active boolean, Name varchar, PPName varchar,
               AccountNumber varchar, RoutingNumber varchar, AccountType integer, Distribution integer, LinkedTAcctID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM ach_plans($1, NULL, 0) $$;
CREATE OR REPLACE FUNCTION GetACHUnitPaymentAndPlansByBankByClient(BankID integer, ClientID integer)
RETURNS TABLE (ACHPaymentPlanID integer, ACHDefinitionID integer, UnitAccountID integer, UnitAccountNumber varchar, ClientID integer, ClientName varchar,
               EIN varchar, ACHDescription varchar, GroupID integer, TAcctID integer, DefaultTransAccountID integer, PostingCodeID integer,
               IsManual boolean, ManualAmount numeric, StartDate timestamp, EndDate timestamp, FromWeb boolean, Hold boolean, ACHCompanyID varchar,
               LotNumber integer, UnitNumber varchar, UnitAddress1 varchar, Active boolean, Name varchar, PPName varchar,
               AccountNumber varchar, RoutingNumber varchar, AccountType integer, Distribution integer, LinkedTAcctID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM ach_plans($1, $2, 0) $$;
CREATE OR REPLACE FUNCTION GetOneTimeACHUnitPaymentPlansByBank(BankID integer)
RETURNS TABLE (ACHPaymentPlanID integer, ACHDefinitionID integer, UnitAccountID integer, UnitAccountNumber varchar, ClientID integer, ClientName varchar,
               EIN varchar, ACHDescription varchar, GroupID integer, TAcctID integer, DefaultTransAccountID integer, PostingCodeID integer,
               IsManual boolean, ManualAmount numeric, StartDate timestamp, EndDate timestamp, FromWeb boolean, Hold boolean, ACHCompanyID varchar,
               LotNumber integer, UnitNumber varchar, UnitAddress1 varchar, Active boolean, Name varchar, PPName varchar,
               AccountNumber varchar, RoutingNumber varchar, AccountType integer, Distribution integer, LinkedTAcctID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM ach_plans($1, NULL, 1) $$;
CREATE OR REPLACE FUNCTION GetOneTimeACHUnitPaymentPlansByBankByClient(BankID integer, ClientID integer)
RETURNS TABLE (ACHPaymentPlanID integer, ACHDefinitionID integer, UnitAccountID integer, UnitAccountNumber varchar, ClientID integer, ClientName varchar,
               EIN varchar, ACHDescription varchar, GroupID integer, TAcctID integer, DefaultTransAccountID integer, PostingCodeID integer,
               IsManual boolean, ManualAmount numeric, StartDate timestamp, EndDate timestamp, FromWeb boolean, Hold boolean, ACHCompanyID varchar,
               LotNumber integer, UnitNumber varchar, UnitAddress1 varchar, Active boolean, Name varchar, PPName varchar,
               AccountNumber varchar, RoutingNumber varchar, AccountType integer, Distribution integer, LinkedTAcctID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM ach_plans($1, $2, 1) $$;

-- ===== Transaction account helpers =====

-- The transaction ledgers: a payment code's charge code and a charge code's payment code (the
-- code that undoes it).
CREATE OR REPLACE FUNCTION GetPostingCodeFromPaymentID(PostingCodeID integer)
RETURNS SETOF PostingCodes LANGUAGE sql STABLE AS $$
  SELECT p.* FROM PostingCodes p WHERE NOT p.IsDeleted
    AND (p.PostingCodeID = (SELECT o.ChargePostingCodeID FROM PostingCodes o WHERE o.PostingCodeID = $1) OR p.PaymentPostingCodeID = $1)
  ORDER BY p.PostingCodeID LIMIT 1
$$;
CREATE OR REPLACE FUNCTION GetPostingCodeFromChargeID(PostingCodeID integer)
RETURNS SETOF PostingCodes LANGUAGE sql STABLE AS $$
  SELECT p.* FROM PostingCodes p WHERE NOT p.IsDeleted
    AND (p.PostingCodeID = (SELECT o.PaymentPostingCodeID FROM PostingCodes o WHERE o.PostingCodeID = $1) OR p.ChargePostingCodeID = $1)
  ORDER BY p.PostingCodeID LIMIT 1
$$;

-- Whether a transaction has a lockbox document of a kind (0 check image, 1 e-payment, 2 coupon).
CREATE OR REPLACE FUNCTION HasBankDocument(ARTransactionID integer, DocType integer)
RETURNS TABLE (HasDocument boolean) LANGUAGE sql STABLE AS $$
  SELECT EXISTS (SELECT 1 FROM LinkARTransactionToLockboxDocument l WHERE l.ARTransactionID = $1 AND l.DocType = $2 AND NOT l.IsDeleted AND l.DocumentID > 0)
$$;

-- frmUnitAccountTransactionAccounts / frmTransferTransactions / the AP presenter: an account's
-- transaction accounts with their balances.
CREATE OR REPLACE FUNCTION LoadUnitTransactionAccountSummary(UnitAccountID integer)
RETURNS TABLE (TAcctID integer, TAcctName varchar, IsDefault boolean, AccountNumber varchar, Balance numeric, DelinquencyStatus varchar,
               AlternateStatus varchar, HasException boolean, MainModule integer)
LANGUAGE sql STABLE AS $$
  SELECT t.TAcctID, t.TAcctName, COALESCE(l.IsDefault, false), ua.AccountNumber, ua_balance(ua.UnitAccountID, NULL, t.TAcctID),
         (CASE WHEN EXISTS (SELECT 1 FROM ARTransactions x WHERE x.UnitAccountID = ua.UnitAccountID AND x.TAcctID = t.TAcctID AND x.DelinquencyID > 0 AND NOT x.IsDeleted)
               THEN 'In Delinquency' ELSE '' END)::varchar,
         s.AlternateStatus, ua.AccountingHold, c.MainModule
  FROM UnitAccounts ua JOIN Clients c ON c.ClientID = ua.ClientID
  JOIN LinkClientToTransactionAccount l ON l.ClientID = ua.ClientID AND NOT COALESCE(l.IsDeleted, false)
  JOIN TransactionAccounts t ON t.TAcctID = l.TAcctID AND NOT t.IsDeleted
  LEFT JOIN AlternateStatuses s ON s.AlternateStatusID = ua.AlternateStatusID
  WHERE ua.UnitAccountID = $1
  ORDER BY COALESCE(l.IsDefault, false) DESC, t.TAcctName
$$;

-- frmSelectCOAClients: the associations a chart of accounts change may be copied to, each
-- with whether it already has one of the accounts. The form hands over its filter on the
-- accounts (a.AccountNumber = ...) as text.
CREATE OR REPLACE FUNCTION LoadCOAPropagationClients(AccountFilter text)
RETURNS TABLE (ClientID integer, ClientName varchar, "Exists" boolean) LANGUAGE plpgsql STABLE AS $$
BEGIN
  RETURN QUERY EXECUTE 'SELECT c.ClientID, c.ClientName::varchar, EXISTS (SELECT 1 FROM Accounts a WHERE a.ClientID = c.ClientID AND NOT a.IsDeleted '
    || COALESCE($1, '') || ') FROM Clients c WHERE NOT c.IsDeleted ORDER BY c.ClientName';
END $$;

-- ===== Architectural setup of an association (frmChangeClientDetailsInfo) =====

-- The architectural fee types; the association's posting code for each; the processes it uses.
CREATE OR REPLACE FUNCTION LoadArchitecturalFeeTypes()
RETURNS TABLE (FeeTypeID integer, FeeTypeName varchar)
LANGUAGE sql STABLE AS $$ SELECT f.FeeTypeID, f.FeeTypeName FROM ArchitecturalFeeTypes f WHERE NOT f.IsDeleted ORDER BY f.FeeTypeName $$;
CREATE OR REPLACE FUNCTION LoadArchitecturalClientFeeTypeSettings(ClientID integer)
RETURNS TABLE (ClientID integer, FeeTypeID integer, PostingCodeID integer, PostingCode varchar)
LANGUAGE sql STABLE AS $$
  SELECT s.ClientID, s.FeeTypeID, s.PostingCodeID, p.PostingCode FROM ClientArchitecturalFeeTypeSettings s
  LEFT JOIN PostingCodes p ON p.PostingCodeID = s.PostingCodeID WHERE s.ClientID = $1 ORDER BY s.FeeTypeID
$$;
CREATE OR REPLACE FUNCTION LoadArchitecturalClientAssignments(ClientID integer)
RETURNS TABLE (ClientID integer, ProcessID integer)
LANGUAGE sql STABLE AS $$ SELECT a.ClientID, a.ProcessID FROM ClientArchitecturalAssignments a WHERE a.ClientID = $1 ORDER BY a.ProcessID $$;

-- The association's own settings for an architectural process's stages dropped, so the
-- process's master settings apply again.
CREATE OR REPLACE FUNCTION ARC_ResetClientProcessToMasterSettings(ClientID integer, ProcessID integer, UserID integer)
RETURNS void LANGUAGE sql AS $$
  DELETE FROM ClientStageOverrides o WHERE o.ClientID = $1 AND o.StageID IN (SELECT s.StageID FROM NotificationStages s WHERE s.ProcessID = $2)
$$;

-- ===== Setup report (frmClientInfo) =====

-- One row of checks on what an association's setup has and lacks: chart of accounts, banks,
-- posting codes, vendors, billing, groups, homes, accounts and contacts, compliance.
CREATE OR REPLACE FUNCTION SetupReportForClient(ClientID integer)
RETURNS TABLE (MasterChartOfAccounts boolean, ClientChartOfAccounts boolean, HasBankAccount boolean, APBasis boolean, HasAPIfAccrual boolean,
  ARBasis boolean, HasARIfAccrual boolean, HasIncomeAccount boolean, HasExpenseAccount boolean, HasEquityAccount boolean,
  HasAtLeastOneAssignedBank boolean, PrimaryBankLinkAssigned boolean, BankHasRoutingNumber boolean, PrimaryBankLinkHasActiveAccountNumber boolean,
  CheckStartingNumberSet boolean, HasACHAccount boolean, HasAcctCategories boolean, UsesAcctCategories boolean, BankHasName boolean,
  BankHasMgmtCoID boolean, BankHasRemitAddr boolean, HasLockboxSetup boolean, HasTransactionAccount boolean, HasChargePostingCode boolean,
  HasPaymentPostingCode boolean, PaymentPostingCodeHasLockboxCode boolean, ChargePostingCodeHasACHFlag boolean, HasFinePostingCode boolean,
  HasDelinquencyProcessAssigned boolean, HasDelinquencyStage boolean, HasInterestProcess boolean, HasClientVendors boolean,
  VendorAddressesAreGood boolean, HasVendorTaxIDs boolean, HasVendorActivityTypes boolean, AllVendorsAssignedToActivityType boolean,
  HasBillingRecord boolean, HasCurrentBillingRecord boolean, CurrentBillingRecordsCoverAllUnits boolean, ForcedBudgetsHaveBudgets boolean,
  ClientHasGroup boolean, GroupsHaveUnits boolean, UnitsHaveCurrentUnitAccounts boolean, UnitAccountsHavePrimaryOwners boolean,
  UnitAccountsHaveAcctNumbers boolean, ContactsHaveMailingAddresses boolean, UnitsHaveAddresses boolean, HasLegalName boolean,
  ClientHasOfficialAddress boolean, ClientHasBillingAddress boolean, IsAccrualAndHasAPGLAccount boolean, HasRetainedEarningsGLAccount boolean,
  HasCostCentersIfForced boolean, HasNPComplianceID boolean, HasCompliancePostingCode boolean, HasComplianceTransactionAccount boolean,
  HasViolationTemplates boolean, HasViolationTemplatesForClient boolean, HasNotificationProcess boolean, AllHaveNotificationStages boolean)
LANGUAGE sql STABLE AS $$
  WITH a AS (SELECT x.* FROM Accounts x WHERE x.ClientID = $1 AND NOT x.IsDeleted),
       bk AS (SELECT b.* FROM Banks b WHERE NOT b.IsDeleted AND b.BankID IN (SELECT a.BankID FROM a WHERE a.BankID > 0)),
       pc AS (SELECT p.* FROM PostingCodes p WHERE p.ClientID = $1 AND NOT p.IsDeleted),
       v AS (SELECT w.* FROM Vendors w WHERE w.VendorID IN (SELECT va.VendorID FROM VendorAssignments va WHERE va.RefType = 1 AND va.RefID = $1)),
       g AS (SELECT y.* FROM Groups y WHERE y.ClientID = $1 AND NOT y.IsDeleted),
       u AS (SELECT z.* FROM Units z WHERE z.ClientID = $1 AND NOT z.IsDeleted AND NOT z.InActive),
       ua AS (SELECT q.* FROM UnitAccounts q WHERE q.ClientID = $1 AND NOT q.IsDeleted AND q.IsCurrent),
       br AS (SELECT r.* FROM BillingRecords r WHERE r.ClientID = $1 AND NOT r.IsDeleted),
       t AS (SELECT k.AccountTypeID, lower(k.AccountType) AS kind FROM AccountTypes k)
  SELECT EXISTS (SELECT 1 FROM Accounts m WHERE m.ClientID = 0 AND NOT m.IsDeleted),
         EXISTS (SELECT 1 FROM a),
         EXISTS (SELECT 1 FROM a WHERE a.BankID > 0),
         c.APBasis <> 0,
         c.APBasis = 0 OR c.APGLAccountID > 0,
         c.ARBasis <> 0,
         c.ARBasis = 0 OR EXISTS (SELECT 1 FROM a JOIN t ON t.AccountTypeID = a.AccountTypeID WHERE t.kind LIKE '%receivable%'),
         EXISTS (SELECT 1 FROM a JOIN t ON t.AccountTypeID = a.AccountTypeID WHERE t.kind LIKE '%income%' OR t.kind LIKE '%revenue%'),
         EXISTS (SELECT 1 FROM a JOIN t ON t.AccountTypeID = a.AccountTypeID WHERE t.kind LIKE '%expense%'),
         EXISTS (SELECT 1 FROM a JOIN t ON t.AccountTypeID = a.AccountTypeID WHERE t.kind LIKE '%equity%'),
         EXISTS (SELECT 1 FROM bk),
         EXISTS (SELECT 1 FROM a WHERE a.BankID > 0 AND NOT a.Reserve),
         EXISTS (SELECT 1 FROM bk) AND NOT EXISTS (SELECT 1 FROM bk WHERE COALESCE(bk.RoutingNumber, '') = ''),
         EXISTS (SELECT 1 FROM a WHERE a.BankID > 0 AND NOT a.Reserve AND NOT a.Inactive AND COALESCE(a.BankAccountNumber, '') <> ''),
         EXISTS (SELECT 1 FROM a WHERE a.BankID > 0 AND a.StartingCheckNumber > 0),
         EXISTS (SELECT 1 FROM a WHERE a.ACHAccount),
         EXISTS (SELECT 1 FROM AccountCategories ac WHERE ac.ClientID = $1 AND NOT ac.IsDeleted),
         EXISTS (SELECT 1 FROM a WHERE a.AcctCategoryID > 0),
         EXISTS (SELECT 1 FROM bk) AND NOT EXISTS (SELECT 1 FROM bk WHERE COALESCE(bk.Name, '') = ''),
         EXISTS (SELECT 1 FROM bk) AND NOT EXISTS (SELECT 1 FROM bk WHERE COALESCE(bk.MgmtCoID, '') = ''),
         EXISTS (SELECT 1 FROM bk) AND NOT EXISTS (SELECT 1 FROM bk WHERE COALESCE(bk.RemitAddress1, '') = ''),
         EXISTS (SELECT 1 FROM pc WHERE pc.LockBoxFlag),
         EXISTS (SELECT 1 FROM LinkClientToTransactionAccount l WHERE l.ClientID = $1 AND NOT COALESCE(l.IsDeleted, false)),
         EXISTS (SELECT 1 FROM pc WHERE pc.Type = 0),
         EXISTS (SELECT 1 FROM pc WHERE pc.Type = 1),
         EXISTS (SELECT 1 FROM pc WHERE pc.Type = 1 AND COALESCE(pc.LockboxCode, '') <> ''),
         EXISTS (SELECT 1 FROM pc WHERE pc.Type = 0 AND pc.ACHFlag),
         c.CompliancePostingCodeID > 0 OR EXISTS (SELECT 1 FROM pc WHERE pc.Type = 0 AND (pc.PostingCode ILIKE '%fine%' OR pc.LineItemDescription ILIKE '%fine%')),
         c.NPDelinquencyID > 0,
         EXISTS (SELECT 1 FROM DelinquencyStages s WHERE s.ProcessID = c.NPDelinquencyID AND c.NPDelinquencyID > 0),
         EXISTS (SELECT 1 FROM LinkClientToTransactionAccount l JOIN TransactionAccounts ta ON ta.TAcctID = l.TAcctID
                 WHERE l.ClientID = $1 AND ta.InterestBearing AND NOT COALESCE(l.IsDeleted, false)),
         EXISTS (SELECT 1 FROM v),
         NOT EXISTS (SELECT 1 FROM v WHERE COALESCE(v.Address1, '') = '' OR COALESCE(v.City, '') = ''),
         NOT EXISTS (SELECT 1 FROM v WHERE v.Requires1099 AND COALESCE(v.FedTaxID, v.EIN, '') = ''),
         EXISTS (SELECT 1 FROM v WHERE COALESCE(v.PrimaryActivityType, '') <> ''),
         NOT EXISTS (SELECT 1 FROM v WHERE COALESCE(v.PrimaryActivityType, '') = ''),
         EXISTS (SELECT 1 FROM br),
         EXISTS (SELECT 1 FROM br WHERE (br.StartDate IS NULL OR br.StartDate <= LOCALTIMESTAMP) AND (br.EndDate IS NULL OR br.EndDate >= LOCALTIMESTAMP)),
         EXISTS (SELECT 1 FROM br WHERE (br.StartDate IS NULL OR br.StartDate <= LOCALTIMESTAMP) AND (br.EndDate IS NULL OR br.EndDate >= LOCALTIMESTAMP)) OR NOT EXISTS (SELECT 1 FROM u),
         c.ForceBudgetedGL = 0 OR EXISTS (SELECT 1 FROM Budgets bu WHERE bu.ClientID = $1 AND NOT bu.IsDeleted),
         EXISTS (SELECT 1 FROM g),
         NOT EXISTS (SELECT 1 FROM g WHERE NOT EXISTS (SELECT 1 FROM u WHERE u.GroupID = g.GroupID)),
         NOT EXISTS (SELECT 1 FROM u WHERE NOT EXISTS (SELECT 1 FROM ua WHERE ua.UnitID = u.UnitID)),
         NOT EXISTS (SELECT 1 FROM ua WHERE NOT EXISTS (SELECT 1 FROM LinkContactToUnitAccount l WHERE l.UnitAccountID = ua.UnitAccountID AND l.IsPrimary AND NOT l.IsDeleted)),
         NOT EXISTS (SELECT 1 FROM ua WHERE COALESCE(trim(ua.AccountNumber), '') = ''),
         NOT EXISTS (SELECT 1 FROM ua JOIN LinkContactToUnitAccount l ON l.UnitAccountID = ua.UnitAccountID AND NOT l.IsDeleted
                     JOIN Contacts k ON k.ContactID = l.ContactID WHERE NOT k.SameAsUnit AND COALESCE(k.Address1, '') = ''),
         NOT EXISTS (SELECT 1 FROM u WHERE COALESCE(u.Address1, '') = ''),
         COALESCE(c.LegalName, '') <> '',
         COALESCE(c.OfficialAddress1, '') <> '',
         COALESCE(c.BillingAddress1, '') <> '',
         c.APBasis <> 0 AND c.APGLAccountID > 0,
         c.RetainedEarningsGLAccountID > 0,
         NOT c.CostCenters OR EXISTS (SELECT 1 FROM CostCenters cc WHERE cc.ClientID = $1 AND NOT cc.IsDeleted),
         c.NPComplianceID > 0,
         c.CompliancePostingCodeID > 0,
         c.ComplianceTransactionAccountID > 0,
         EXISTS (SELECT 1 FROM Templates tp WHERE NOT tp.IsDeleted AND tp.UsageType = 1),
         EXISTS (SELECT 1 FROM Templates tp WHERE NOT tp.IsDeleted AND tp.UsageType = 1 AND tp.ClientID IN (0, $1)),
         EXISTS (SELECT 1 FROM NotificationProcesses np WHERE NOT np.IsDeleted),
         NOT EXISTS (SELECT 1 FROM NotificationProcesses np WHERE NOT np.IsDeleted AND NOT EXISTS (SELECT 1 FROM NotificationStages s WHERE s.ProcessID = np.ProcessID))
  FROM Clients c WHERE c.ClientID = $1
$$;

-- ===== Round 6: account numbers, contact groups, field codes, pictures, violations, logins =====

-- frmManageClientContactGroup / frmDXClientContacts / frmDXClientContact: an association's
-- contact groups (ContactGroup(row)); the division is sent too.
CREATE OR REPLACE FUNCTION LoadClientContactGroups(ClientID integer, DivisionID integer)
RETURNS TABLE (GroupID integer, ClientID integer, GroupName varchar, ArcCommittee boolean, IncludeInBeneficialOwnerFilings boolean)
LANGUAGE sql STABLE AS $$
  SELECT g.GroupID, g.ClientID, g.GroupName, COALESCE(g.ArcCommittee, false), COALESCE(g.IncludeInBeneficialOwnerFilings, false)
  FROM ContactGroups g WHERE g.ClientID = $1 AND NOT g.IsDeleted ORDER BY g.GroupName, g.GroupID
$$;

-- frmFieldCodeChooser / frmEditDemoData / frmTemplatesCE: the field codes of a use (-1 all,
-- 0 violation, 1 work order, 2 delinquency, 3 miscellaneous, 4 architectural, 5 maintenance
-- company, 6 escrow documents, 7 report cover sheet), FieldCode(row).
CREATE OR REPLACE FUNCTION LoadFieldCodes(UseType integer)
RETURNS TABLE (ID integer, Code varchar, Violation boolean, WorkOrder boolean, Statement boolean, Delinquency boolean, Miscellaneous boolean, Architectural boolean,
               MaintenanceCompany boolean, EscrowDocs boolean, ReportCoverSheet boolean, Email boolean, Description text, IsImage boolean, DemoData text,
               Source varchar, SourceCC varchar, SourceVendor varchar, ColumnName varchar)
LANGUAGE sql STABLE AS $$
  SELECT f.ID, f.Code, f.Violation, f.WorkOrder, f.Statement, f.Delinquency, f.Miscellaneous, f.Architectural, f.MaintenanceCompany, f.EscrowDocs,
         f.ReportCoverSheet, f.Email, f.Description, f.IsImage, f.DemoData, f.Source, f.SourceCC, f.SourceVendor, f.ColumnName
  FROM FieldCodes f
  WHERE NOT f.IsDeleted AND CASE $1 WHEN -1 THEN true WHEN 0 THEN f.Violation WHEN 1 THEN f.WorkOrder WHEN 2 THEN f.Delinquency WHEN 3 THEN f.Miscellaneous
                                   WHEN 4 THEN f.Architectural WHEN 5 THEN f.MaintenanceCompany WHEN 6 THEN f.EscrowDocs WHEN 7 THEN f.ReportCoverSheet ELSE false END
  ORDER BY f.Code, f.ID
$$;

-- frmUnitDetailsNew (pictures) / Functions (a letter's pictures): the pictures or recordings
-- (PicRecType) of a record (RefType, RefID), PicRec(row), in their order; a picture order other
-- than 0 turns it round (the latest first).
CREATE OR REPLACE FUNCTION LoadPicsAndRecs(PicRecType integer, RefType integer, RefID integer, PicOrder integer)
RETURNS SETOF PicRecs LANGUAGE sql STABLE AS $$
  SELECT p.* FROM PicRecs p
  WHERE COALESCE(p.PicRecType, 0) = $1 AND p.RefType = $2 AND p.RefID = $3 AND NOT p.IsDeleted
  ORDER BY CASE WHEN COALESCE($4, 0) = 0 THEN COALESCE(p.DisplayOrder, 0) ELSE -COALESCE(p.DisplayOrder, 0) END,
           CASE WHEN COALESCE($4, 0) = 0 THEN p.PicRecID ELSE -p.PicRecID END
$$;

-- frmChangeOwnerWizard / frmUnitList / frmDXPlatMap: a violation (Violation(row)) with its
-- inspector's and author's names.
CREATE OR REPLACE FUNCTION LoadViolation(ViolationID integer)
RETURNS TABLE (ViolationID integer, ViolationNumber varchar, ClientID integer, GroupID integer, UnitID integer, UnitAccountID integer, KBCatID integer, KBItemID integer,
               InspectorID integer, Inspector varchar, ViolationDate timestamp, ClosedDate timestamp, Print boolean, LocX integer, LocY integer, Latitude varchar,
               Longitude varchar, Description text, Source integer, Status integer, ViolationType integer, AppealDate timestamp, RequiredAction text,
               AutoFines boolean, AutoFineStartDate timestamp, MonitoredReasonID integer)
LANGUAGE sql STABLE AS $$
  SELECT v.ViolationID, v.ViolationNumber::varchar, v.ClientID, v.GroupID, v.UnitID, v.UnitAccountID, v.KBCatID, v.KBItemID, v.InspectorID,
         NULLIF(trim(COALESCE(e.FirstName, '') || ' ' || COALESCE(e.LastName, '')), '')::varchar, v.ViolationDate, v.ClosedDate, v.Print, v.LocX, v.LocY,
         v.Latitude::varchar, v.Longitude::varchar, v.Description::text, v.Source, v.Status, v.ViolationType, v.AppealDate, v.RequiredAction::text, v.AutoFines,
         v.AutoFineStartDate, v.MonitoredReasonID
  FROM Violations v LEFT JOIN Employees e ON e.EmployeeID = v.InspectorID
  WHERE v.ViolationID = $1 AND NOT v.IsDeleted
$$;

-- ucDXContact / frmCaliberWebSettings / frmCaliberWebClient: a contact's first owner portal login
-- (user type 24, the contact), whose ID comes back.
CREATE OR REPLACE FUNCTION SetContactLogin(ContactID integer, Username varchar, Password varchar)
RETURNS TABLE (LoginID integer) LANGUAGE plpgsql AS $$
DECLARE id integer;
BEGIN
  INSERT INTO Logins (Username, Password, UserType, RefID) VALUES ($2, $3, 24, $1) RETURNING Logins.LoginID INTO id;
  UPDATE Contacts SET LoginID1 = id, LastModified = LOCALTIMESTAMP WHERE Contacts.ContactID = $1;
  RETURN QUERY SELECT id;
END $$;

-- frmDXClientContacts (Print): "LoadClientContactReportData" (@ClientID, @ColumnString (T-SQL on cc contact, l its group membership,
-- g the group, v the vendor it stands for, m the management company, tp its phones, te its e-mails; g.GroupName first),
-- @WhereClause (T-SQL filter)) -> the association's contacts by group, in the caller's columns.
CREATE OR REPLACE FUNCTION LoadClientContactReportData(p_ClientID integer, p_ColumnString text, p_WhereClause text)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
BEGIN
  RETURN NEXT tsql_open('loadclientcontactreportdata', format('SELECT %s FROM ClientContacts cc
      LEFT JOIN LinkContactToContactGroup l ON l.ContactID = cc.ClientContactID AND NOT l.IsDeleted
      LEFT JOIN ContactGroups g ON g.GroupID = l.ContactGroupID AND NOT g.IsDeleted
      LEFT JOIN Vendors v ON cc.RefType = 14 AND v.VendorID = cc.RefID
      LEFT JOIN LATERAL (SELECT x.* FROM MgmtCoSettings x ORDER BY x.MgmtCoID LIMIT 1) m ON true
      LEFT JOIN LATERAL (SELECT max(CASE WHEN t.PhoneType = ''Work'' THEN coalesce(ph.AreaCode || ''-'', '''') || ph.Number END) AS WorkPhone,
          max(CASE WHEN t.PhoneType = ''Home'' THEN coalesce(ph.AreaCode || ''-'', '''') || ph.Number END) AS HomePhone,
          max(CASE WHEN t.PhoneType = ''Mobile'' THEN coalesce(ph.AreaCode || ''-'', '''') || ph.Number END) AS CellPhone
        FROM Phones ph LEFT JOIN PhoneTypes t ON t.PhoneTypeID = ph.PhoneTypeID WHERE ph.RefType = 25 AND ph.RefID = cc.ClientContactID AND NOT ph.IsDeleted) tp ON true
      LEFT JOIN LATERAL (SELECT (array_agg(e.Email ORDER BY e.IsPrimary DESC NULLS LAST, e.EmailID))[1] AS Email1,
          (array_agg(e.Email ORDER BY e.IsPrimary DESC NULLS LAST, e.EmailID))[2] AS Email2
        FROM Emails e WHERE e.RefType = 25 AND e.RefID = cc.ClientContactID AND NOT e.IsDeleted) te ON true
    WHERE cc.ClientID = %s AND NOT cc.IsDeleted%s ORDER BY g.GroupName NULLS FIRST, cc.Name, cc.ClientContactID',
    tsql_text(coalesce(nullif(p_ColumnString, ''), 'g.GroupName'), true), coalesce(p_ClientID, 0), tsql_text(p_WhereClause)));
END $$;
