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
         COALESCE(u.Show, c.Show), COALESCE(u.ShowOnFactSheet, c.ShowOnFactSheet, true), COALESCE(u.ShowOnDashboard, c.ShowOnDashboard, f.Dashboard),
         COALESCE(u.PrintOnFactSheet, c.PrintOnFactSheet, true)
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

-- frmAttributeDataSetup / frmUnitDetailsNew: the attribute categories of a kind of record
-- (ObjectType, 3 homes) and their attributes with the record's values. The callers read the
-- categories as Tables(0) and the attributes as Tables(1); the stand-in hands over one result
-- set, the categories with their attributes joined in (a category without attributes once).
CREATE OR REPLACE FUNCTION LoadAttributes(ObjectType integer, RefID integer)
RETURNS TABLE (CategoryID integer, ParentID integer, CategoryName varchar, CategoryDisplayOrder integer, AttributeID integer, Attribute varchar,
               DataType varchar, DisplayOrder integer, AttributeDataID integer, AttributeData text)
LANGUAGE sql STABLE AS $$
  SELECT c.CategoryID, c.ParentID, c.CategoryName, c.DisplayOrder, a.AttributeID, a.Attribute, a.DataType, a.DisplayOrder, d.ID, d.AttributeData
  FROM AttributeCategories c
  LEFT JOIN Attributes a ON a.CategoryID = c.CategoryID AND NOT a.IsDeleted
  LEFT JOIN AttributeData d ON d.AttributeID = a.AttributeID AND d.ObjectType = $1 AND d.RefID = $2
  WHERE NOT c.IsDeleted AND c.ObjectType = $1
  ORDER BY c.ParentID, c.DisplayOrder, c.CategoryName, a.DisplayOrder
$$;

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
RETURNS TABLE (MailingMatrixID integer, Correspondence varchar, Mail boolean, Email boolean, EnabledBitMask integer, DefaultBitMask integer,
               UserType integer, RefID integer, IsSet boolean)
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
  SELECT m.MailingMatrixID, m.IsSet, m.Mail, m.Email FROM MailingMatrixItems i
  JOIN LoadMailingMatrixItems($3, $2) m ON m.MailingMatrixID = i.MailingMatrixID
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
