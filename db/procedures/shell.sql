-- The data host's stored procedures of the group 'shell' (../shared/procs.groups), as PostgreSQL
-- functions: the OleDb stand-in sends "EXEC Name a, b" and a stored-procedure command as
-- SELECT * FROM name(a, b), binding parameters by position; output parameters are read from the
-- columns of the same name. Each is written from what its callers send and read. Loaded by
-- db/setup.sh after db/schema.sql.

-- Data.Login: @Username in; @UserType, @RefID, @Password (the stored ENCRYPT64 form, which the
-- program decrypts and compares) and @RoleID out. An unknown name gives NULLs, which the program
-- reads as 0 / '' and refuses.
CREATE OR REPLACE FUNCTION UserLogin2(Username varchar, OUT UserType integer, OUT RefID integer, OUT Password varchar, OUT RoleID integer)
LANGUAGE sql STABLE AS $$
  SELECT l.UserType, l.RefID, l.Password, e.RoleID
  FROM Logins l LEFT JOIN Employees e ON l.UserType = 0 AND e.EmployeeID = l.RefID AND NOT e.IsDeleted
  WHERE lower(l.Username) = lower($1) AND NOT l.IsDeleted
  ORDER BY l.LoginID LIMIT 1
$$;

-- Data.Login: "EXEC LoadUserRoleProperties <RoleID>" -> the role's property names.
CREATE OR REPLACE FUNCTION LoadUserRoleProperties(RoleID integer) RETURNS TABLE (RolePropertyName varchar)
LANGUAGE sql STABLE AS $$
  SELECT rp.RolePropertyName FROM RoleToRolePropertiesLookup l JOIN RoleProperties rp ON rp.RolePropertyID = l.RolePropertyID
  WHERE l.RoleID = $1 ORDER BY rp.RolePropertyName
$$;

-- frmMain.LoadUsr: "EXEC LoadRoleToRolePropertiesLookup <RoleID>" -> RolePropertyName rows.
CREATE OR REPLACE FUNCTION LoadRoleToRolePropertiesLookup(RoleID integer) RETURNS TABLE (RolePropertyID integer, RolePropertyName varchar)
LANGUAGE sql STABLE AS $$
  SELECT rp.RolePropertyID, rp.RolePropertyName FROM RoleToRolePropertiesLookup l JOIN RoleProperties rp ON rp.RolePropertyID = l.RolePropertyID
  WHERE l.RoleID = $1 ORDER BY rp.RolePropertyName
$$;

-- frmMain.LoadUsr: "EXEC LoadEmployee <EmployeeID>" -> FirstName, LastName, DivisionID, RoleID, AssignByCostCenters.
CREATE OR REPLACE FUNCTION LoadEmployee(EmployeeID integer) RETURNS SETOF Employees
LANGUAGE sql STABLE AS $$
  SELECT * FROM Employees e WHERE e.EmployeeID = $1
$$;

-- frmLogin: "EXEC LoadDivisionEmployeeAssignments <EmployeeID>" -> DivisionID rows.
CREATE OR REPLACE FUNCTION LoadDivisionEmployeeAssignments(EmployeeID integer) RETURNS TABLE (DivisionID integer)
LANGUAGE sql STABLE AS $$
  SELECT d.DivisionID FROM DivisionEmployeeAssignments d WHERE d.EmployeeID = $1 ORDER BY d.DivisionID
$$;

-- frmMain.AfterSuccessfulLogin: "EXEC EmployeeUsage <EmployeeID>, 0" records the use.
CREATE OR REPLACE FUNCTION EmployeeUsage(EmployeeID integer, UsageType integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO EmployeeUsageLog (EmployeeID, UsageType) VALUES ($1, $2)
$$;

-- Data.GetSettingValue / IsKilled: "[EXEC] GetSettingValue '<name>'" -> the value ('' when none).
CREATE OR REPLACE FUNCTION GetSettingValue(SettingName varchar) RETURNS TABLE (SettingValue text)
LANGUAGE sql STABLE AS $$
  SELECT s.SettingValue FROM Settings s WHERE s.SettingName = $1 ORDER BY s.SettingID LIMIT 1
$$;

-- Data.CompanyName: @SettingName in, @SettingValue out.
CREATE OR REPLACE FUNCTION LoadSettingValue(SettingName varchar, OUT SettingValue varchar)
LANGUAGE sql STABLE AS $$
  SELECT s.SettingValue FROM Settings s WHERE s.SettingName = $1 ORDER BY s.SettingID LIMIT 1
$$;

-- Data.SetSetting / SetKillSetting: @SettingName, @SettingValue in; adds or replaces the value.
CREATE OR REPLACE FUNCTION SetSettingValue(SettingName varchar, SettingValue varchar) RETURNS void
LANGUAGE sql AS $$
  UPDATE Settings s SET SettingValue = $2 WHERE s.SettingName = $1;
  INSERT INTO Settings (SettingName, SettingValue) SELECT $1, $2 WHERE NOT EXISTS (SELECT 1 FROM Settings s WHERE s.SettingName = $1);
$$;

-- Data.IsCaliberExpress: "EXEC GetCaliberVersion" -> the stored 'Software Version' value, as
-- stored ('' when none: the program then writes its own value).
CREATE OR REPLACE FUNCTION GetCaliberVersion() RETURNS TABLE (SettingValue text)
LANGUAGE sql STABLE AS $$
  SELECT s.SettingValue FROM Settings s WHERE s.SettingName = 'Software Version' ORDER BY s.SettingID LIMIT 1
$$;

-- MgmtCo.LoadSettings: "EXEC LoadMgmtCoSettings" -> the management company's row.
CREATE OR REPLACE FUNCTION LoadMgmtCoSettings() RETURNS SETOF MgmtCoSettings
LANGUAGE sql STABLE AS $$
  SELECT * FROM MgmtCoSettings ORDER BY MgmtCoID LIMIT 1
$$;

-- ===== The portfolio tree (frmDXMainTreeView through DataCore.Core.LoadStubs) =====

-- DataCore.Divisions.LoadStubs: "EXEC LoadStub_Divisions <UserID>" -> one Division row each.
CREATE OR REPLACE FUNCTION LoadStub_Divisions(UserID integer)
RETURNS TABLE (DivisionID integer, Name varchar, ParentID integer, DivisionType integer, DivisionTypeText varchar, MainModule integer)
LANGUAGE sql STABLE AS $$
  SELECT d.DivisionID, d.Name, d.ParentID, d.DivisionType, t.DivisionType, d.MainModule
  FROM Divisions d LEFT JOIN DivisionTypes t ON t.DivisionTypeID = d.DivisionType
  WHERE NOT d.IsDeleted ORDER BY d.Name
$$;

-- DataCore.Clients.LoadStubs: LoadStub_Clients @UserID -> the client stub rows (Client(dr, .., True)).
-- Active is handed over as stored: the program decides from it whether the client is active.
CREATE OR REPLACE FUNCTION LoadStub_Clients(UserID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, ClientCode varchar, ClientType integer, ManagerID integer, ManagerName text,
  EIN varchar, StateTaxID varchar, ParentType integer, ParentID integer, DivisionID integer, LegalName varchar,
  OfficialAddress1 varchar, OfficialAddress2 varchar, OfficialCity varchar, OfficialState varchar, OfficialZip varchar, OfficialCountry varchar,
  BillingAddress1 varchar, BillingAddress2 varchar, BillingCity varchar, BillingState varchar, BillingZip varchar, BillingCountry varchar,
  APBasis integer, ARBasis integer, UnitCount bigint, CommonAreaCount bigint, Active varchar, IsTrainingClient boolean, MainModule integer)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName, c.ClientCode, c.ClientType, c.ManagerID, trim(COALESCE(e.FirstName, '') || ' ' || COALESCE(e.LastName, '')),
    c.EIN, c.StateTaxID, c.ParentType, c.ParentID, c.DivisionID, c.LegalName,
    c.OfficialAddress1, c.OfficialAddress2, c.OfficialCity, c.OfficialState, c.OfficialZip, c.OfficialCountry,
    c.BillingAddress1, c.BillingAddress2, c.BillingCity, c.BillingState, c.BillingZip, c.BillingCountry,
    c.APBasis, c.ARBasis,
    (SELECT count(*) FROM Units u WHERE u.ClientID = c.ClientID AND NOT u.IsDeleted),
    (SELECT count(*) FROM CommonAreas a WHERE a.ClientID = c.ClientID AND NOT a.IsDeleted),
    c.Active, c.IsTrainingClient, c.MainModule
  FROM Clients c LEFT JOIN Employees e ON e.EmployeeID = c.ManagerID
  WHERE NOT c.IsDeleted ORDER BY c.ClientName
$$;

-- DataCore.Groups.LoadStubs: "EXEC LoadStub_Groups <UserID>" -> the group stub rows (Group(dr, True)).
CREATE OR REPLACE FUNCTION LoadStub_Groups(UserID integer)
RETURNS TABLE (GroupID integer, ClientID integer, ParentID integer, ParentType integer, GroupName varchar, GroupCode varchar, GroupType integer,
  UnitNamePlural varchar, UnitNameSingular varchar, UnitUniqueField varchar, UnitUniqueName varchar, CostCenterID integer)
LANGUAGE sql STABLE AS $$
  SELECT g.GroupID, g.ClientID, g.ParentID, g.ParentType, g.GroupName, g.GroupCode, g.GroupType,
    g.UnitNamePlural, g.UnitNameSingular, g.UnitUniqueField, g.UnitUniqueName, g.CostCenterID
  FROM Groups g WHERE NOT g.IsDeleted ORDER BY g.GroupName
$$;

-- DataCore.Units.LoadStubs: "EXEC LoadStub_Units <GroupID>" -> the group's homes (Unit(row, True)), each with the area drawn
-- for it on the group's plat map (the shape the plat mapper saves on the home, SavePolyData), and its violation and
-- maintenance color bits (GetColorBitmask), which the unit list and plat map colour by.
DROP FUNCTION IF EXISTS LoadStub_Units(integer);
CREATE OR REPLACE FUNCTION LoadStub_Units(GroupID integer)
RETURNS TABLE (UnitID integer, GroupID integer, ClientID integer, LotNumber integer, UnitNumber varchar, Address1 varchar, Block varchar,
  CurrentPrimaryOwnerDisplayName text, Address2 varchar, City varchar, State varchar, ZipCode varchar, Country varchar, InActive boolean,
  PolyID integer, PolyData text, ViolationBitmask integer, MaintenanceBitmask integer)
LANGUAGE sql STABLE AS $$
  SELECT u.UnitID, u.GroupID, u.ClientID, u.LotNumber, u.UnitNumber, u.Address1, u.Block,
    (SELECT trim(COALESCE(c.FirstName, '') || ' ' || COALESCE(c.LastName, '')) FROM UnitAccounts a JOIN LinkContactToUnitAccount l ON l.UnitAccountID = a.UnitAccountID
       JOIN Contacts c ON c.ContactID = l.ContactID
     WHERE a.UnitID = u.UnitID AND a.IsCurrent AND NOT a.IsDeleted AND NOT c.IsDeleted ORDER BY l.IsPrimary DESC, c.ContactID LIMIT 1),
    u.Address2, u.City, u.State, u.ZipCode, u.Country, u.InActive, u.PolyID, u.PolyData, GetColorBitmask(3, u.UnitID, 0), GetColorBitmask(3, u.UnitID, 1)
  FROM Units u
  WHERE u.GroupID = $1 AND NOT u.IsDeleted ORDER BY u.LotNumber, u.UnitID
$$;

-- DataCore.UnitAccounts.LoadStubs: "EXEC LoadStub_UnitAccounts <UnitID>" -> the home's accounts.
CREATE OR REPLACE FUNCTION LoadStub_UnitAccounts(UnitID integer)
RETURNS TABLE (UnitAccountID integer, AccountType integer, AccountNumber varchar, UnitID integer, GroupID integer, ClientID integer,
  StartDate timestamp, EndDate timestamp, IsCurrent boolean)
LANGUAGE sql STABLE AS $$
  SELECT a.UnitAccountID, a.AccountType, a.AccountNumber, a.UnitID, COALESCE(a.GroupID, u.GroupID), a.ClientID, a.StartDate, a.EndDate, a.IsCurrent
  FROM UnitAccounts a LEFT JOIN Units u ON u.UnitID = a.UnitID
  WHERE a.UnitID = $1 AND NOT a.IsDeleted ORDER BY a.IsCurrent DESC, a.StartDate DESC NULLS LAST, a.UnitAccountID
$$;

-- DataCore.CommonAreas.LoadStubs: LoadStub_CommonAreas @GroupID -> the group's common areas.
CREATE OR REPLACE FUNCTION LoadStub_CommonAreas(GroupID integer)
RETURNS TABLE (CommonAreaID integer, GroupID integer, ClientID integer, Name varchar, Description text)
LANGUAGE sql STABLE AS $$
  SELECT a.CommonAreaID, a.GroupID, a.ClientID, a.Name, a.Description FROM CommonAreas a
  WHERE a.GroupID = $1 AND NOT a.IsDeleted ORDER BY a.Name
$$;

-- DataCore.Contacts.LoadStubs: "EXEC LoadStub_Contacts <GroupID>" -> the contacts of the group's homes.
CREATE OR REPLACE FUNCTION LoadStub_Contacts(GroupID integer)
RETURNS TABLE (ContactID integer, DisplayName text, UnitAccountID integer, UnitID integer, GroupID integer, ClientID integer)
LANGUAGE sql STABLE AS $$
  SELECT c.ContactID, trim(COALESCE(c.FirstName, '') || ' ' || COALESCE(c.LastName, '')), a.UnitAccountID, u.UnitID, u.GroupID, u.ClientID
  FROM Units u JOIN UnitAccounts a ON a.UnitID = u.UnitID AND NOT a.IsDeleted
    JOIN LinkContactToUnitAccount l ON l.UnitAccountID = a.UnitAccountID JOIN Contacts c ON c.ContactID = l.ContactID
  WHERE u.GroupID = $1 AND NOT u.IsDeleted AND NOT c.IsDeleted ORDER BY c.LastName, c.FirstName
$$;

-- frmDXMainTreeView.LoadAllDataUsers: "EXEC LoadAllDataUsers" -> FullUserName, EmployeeID of each employee.
CREATE OR REPLACE FUNCTION LoadAllDataUsers() RETURNS TABLE (EmployeeID integer, FullUserName text)
LANGUAGE sql STABLE AS $$
  SELECT e.EmployeeID, trim(COALESCE(e.FirstName, '') || ' ' || COALESCE(e.LastName, '')) FROM Employees e
  WHERE NOT e.IsDeleted ORDER BY e.LastName, e.FirstName
$$;

-- frmDXMainTreeView: GetClientIDsAndGroupIDsFromDivisionID @UserID, @DivisionID, @ShowInactive -> ID, IsGroup
-- rows: the clients under the division (and its sub-divisions) and their groups.
CREATE OR REPLACE FUNCTION GetClientIDsAndGroupIDsFromDivisionID(UserID integer, DivisionID integer, ShowInactive integer)
RETURNS TABLE (ID integer, IsGroup boolean)
LANGUAGE sql STABLE AS $$
  WITH RECURSIVE divs AS (SELECT $2 AS DivisionID UNION SELECT d.DivisionID FROM Divisions d JOIN divs ON d.ParentID = divs.DivisionID AND NOT d.IsDeleted),
  cl AS (SELECT c.ClientID FROM Clients c WHERE NOT c.IsDeleted AND ($3 <> 0 OR NOT c.InActive)
         AND ((c.ParentType = 0 AND c.ParentID IN (SELECT DivisionID FROM divs)) OR c.DivisionID IN (SELECT DivisionID FROM divs)))
  SELECT cl.ClientID, false FROM cl
  UNION ALL SELECT g.GroupID, true FROM Groups g WHERE g.ClientID IN (SELECT ClientID FROM cl) AND NOT g.IsDeleted
$$;

-- frmDXMainTreeView: GetAssignedGroupIDsFromClientID @UserID, @ClientID, @ShowInactive -> the client's GroupID rows.
CREATE OR REPLACE FUNCTION GetAssignedGroupIDsFromClientID(UserID integer, ClientID integer, ShowInactive integer)
RETURNS TABLE (GroupID integer)
LANGUAGE sql STABLE AS $$
  SELECT g.GroupID FROM Groups g JOIN Clients c ON c.ClientID = g.ClientID
  WHERE g.ClientID = $2 AND NOT g.IsDeleted AND ($3 <> 0 OR NOT c.InActive) ORDER BY g.GroupID
$$;

-- frmDXMainTreeView drag and drop: "EXEC TreeNodeMoved 'D'|'C'|'G', id, newParentID, parentType, clientID, userID"
-- puts the division, client or group under its new parent.
CREATE OR REPLACE FUNCTION TreeNodeMoved(NodeType varchar, ID integer, ParentID integer, ParentType integer, ClientID integer, UserID integer) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  IF upper($1) = 'D' THEN
    UPDATE Divisions d SET ParentID = $3 WHERE d.DivisionID = $2;
  ELSIF upper($1) = 'C' THEN
    UPDATE Clients c SET ParentID = $3, ParentType = $4, DivisionID = CASE WHEN $4 = 0 THEN $3 ELSE c.DivisionID END WHERE c.ClientID = $2;
  ELSIF upper($1) = 'G' THEN
    UPDATE Groups g SET ParentID = $3, ParentType = $4, ClientID = CASE WHEN $5 > 0 THEN $5 ELSE g.ClientID END WHERE g.GroupID = $2;
  END IF;
END $$;

-- frmDXMainTreeView: "EXEC MoveUnitToGroup unitID, groupID, userID" moves the home (and its accounts) to the group.
CREATE OR REPLACE FUNCTION MoveUnitToGroup(UnitID integer, GroupID integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Units u SET GroupID = $2 WHERE u.UnitID = $1;
  UPDATE UnitAccounts a SET GroupID = $2 WHERE a.UnitID = $1;
$$;

-- frmDXMainTreeView: "EXEC MoveCommonAreaToGroup commonAreaID, groupID, userID".
CREATE OR REPLACE FUNCTION MoveCommonAreaToGroup(CommonAreaID integer, GroupID integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE CommonAreas a SET GroupID = $2 WHERE a.CommonAreaID = $1
$$;

-- frmDXMainTreeView.CheckGroupForAccountingData: "EXEC [CheckForGroupAccountingActivity] <GroupID>" -> HasRelatedData:
-- true when the group still holds homes, accounts or sub-groups.
CREATE OR REPLACE FUNCTION CheckForGroupAccountingActivity(GroupID integer) RETURNS TABLE (HasRelatedData boolean)
LANGUAGE sql STABLE AS $$
  SELECT EXISTS (SELECT 1 FROM Units u WHERE u.GroupID = $1 AND NOT u.IsDeleted)
      OR EXISTS (SELECT 1 FROM UnitAccounts a WHERE a.GroupID = $1 AND NOT a.IsDeleted)
      OR EXISTS (SELECT 1 FROM Groups g WHERE g.ParentType = 2 AND g.ParentID = $1 AND NOT g.IsDeleted)
$$;

-- frmDXMainTreeView delete: GetDivisionClientCount @DivisionID -> the clients and sub-divisions still under it.
CREATE OR REPLACE FUNCTION GetDivisionClientCount(DivisionID integer) RETURNS integer
LANGUAGE sql STABLE AS $$
  SELECT ((SELECT count(*) FROM Clients c WHERE NOT c.IsDeleted AND c.ParentType = 0 AND c.ParentID = $1)
        + (SELECT count(*) FROM Divisions d WHERE NOT d.IsDeleted AND d.ParentID = $1))::integer
$$;

-- DataCore.Groups.GetGroupFromChildID: FindParentGroupIDByChildID @UnitID -> the home's GroupID.
CREATE OR REPLACE FUNCTION FindParentGroupIDByChildID(UnitID integer) RETURNS integer
LANGUAGE sql STABLE AS $$
  SELECT u.GroupID FROM Units u WHERE u.UnitID = $1
$$;

-- DataCore.Groups.GetGroupFromChildCAID: FindParentGroupIDByChildCAID @CAID -> the common area's GroupID.
CREATE OR REPLACE FUNCTION FindParentGroupIDByChildCAID(CAID integer) RETURNS integer
LANGUAGE sql STABLE AS $$
  SELECT a.GroupID FROM CommonAreas a WHERE a.CommonAreaID = $1
$$;

-- ===== Search (frmSearch, ucSearchOwner, ucSearchGL, frmSearchAdvanced) =====

-- The homeowner rows the searches filter: each account of a home with its contacts, client,
-- group and division (shared by Search and LoadSearchData_Contacts).
DROP VIEW IF EXISTS shell_SearchRows CASCADE;
CREATE VIEW shell_SearchRows AS
  SELECT d.DivisionID, d.Name AS DivisionName, cl.ClientID, cl.ClientName, cl.ClientCode, cl.LegalName, g.GroupID, g.GroupName, g.GroupCode,
    u.UnitID, a.UnitAccountID, c.ContactID,
    trim(COALESCE(c.FirstName, '') || ' ' || COALESCE(c.LastName, '')) AS Owner, c.FirstName, c.LastName,
    u.Address1 AS Address, u.Address2, u.City, u.State, u.ZipCode, u.Country, u.LotNumber, u.UnitNumber, u.Block,
    c.Address1 AS MailingAddress1, c.City AS MailingCity, c.State AS MailingState, c.ZipCode AS MailingZipCode, c.Email,
    a.AccountNumber, a.PriorAccountNumber, a.AccountNumber2, a.SecurityCode, a.IsCurrent,
    COALESCE(l.IsOwner, false) AS IsOwner, COALESCE(l.IsOccupant, false) AS IsOccupant,
    c.Country AS MailingCountry, COALESCE(c.SameAsUnit, false) AS SameAsUnit, c.Entity, c.PreferredLanguageId, u.ParkingSpaces
  FROM UnitAccounts a JOIN Units u ON u.UnitID = a.UnitID AND NOT u.IsDeleted
    JOIN Clients cl ON cl.ClientID = a.ClientID AND NOT cl.IsDeleted
    LEFT JOIN Groups g ON g.GroupID = COALESCE(u.GroupID, a.GroupID)
    LEFT JOIN Divisions d ON d.DivisionID = CASE WHEN cl.ParentType = 0 AND cl.ParentID > 0 THEN cl.ParentID ELSE cl.DivisionID END
    LEFT JOIN LinkContactToUnitAccount l ON l.UnitAccountID = a.UnitAccountID AND NOT l.IsDeleted
    LEFT JOIN Contacts c ON c.ContactID = l.ContactID AND NOT c.IsDeleted
  WHERE NOT a.IsDeleted;

-- frmSearch: "EXEC Search <type>, <everywhere>, <level>, <objectID>, '<text>', <userID>" -> the rows whose searched value
-- holds the text, with the columns frmSearchResults shows for that type (one cursor: the types' columns differ). The type is
-- the position of the search field in frmSearch's list: invoices (12), AP checks (13), work orders (16) and vendors (17 name,
-- 30 tax ID) come from their tables; every other type finds homeowner accounts by their owner's names, addresses, lot, unit,
-- account numbers, division, client, group, codes, AR payment reference (14), violation (15), pass, badge or key (20), vehicle
-- license (21), parking spaces (22), entity (23), e-mail (28, the contact's Emails), phone (29, its Phones), block or
-- preferred language (32). A vendor's tax ID is searched where it stands as text (EIN, TaxID): the encrypted FedTaxID that
-- Vendor.Save writes is the program's to read. The mailing address searches (3, 27), e-mail and phone show the contact's
-- mailing address (the unit's where the contact has it the same). The level and ID (0 division, 1 client, 2 group) narrow
-- it unless everywhere is set (vendors serve every client; invoices and AP checks, a client's, stand at a group by its client).
DROP FUNCTION IF EXISTS Search(integer, boolean, integer, integer, varchar, integer);
CREATE OR REPLACE FUNCTION Search(SearchType integer, Everywhere boolean, SearchLevel integer, ObjectID integer, SearchText varchar, UserID integer)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
DECLARE
  -- In each query $1[1] is the type, $1[2] the text; c is the client, whose division is its parent or its own.
  division text := 'CASE WHEN c.ParentType = 0 AND c.ParentID > 0 THEN c.ParentID ELSE c.DivisionID END';
  q text := CASE
    WHEN SearchType = 12 THEN 'SELECT i.InvoiceID, ' || division || ' AS DivisionID, c.ClientID, c.ClientName, NULL::integer AS GroupID, i.InvoiceNumber,
        ap_payeename(i.PayeeType, i.PayeeID) AS Payee, i.Amount, i.InvoiceDate
      FROM Invoices i JOIN Clients c ON c.ClientID = i.ClientID WHERE NOT COALESCE(i.IsDeleted, false) AND i.InvoiceNumber ILIKE ''%'' || $1[2] || ''%''
      ORDER BY c.ClientName, i.InvoiceNumber'
    WHEN SearchType = 13 THEN 'SELECT p.PaymentID, ' || division || ' AS DivisionID, c.ClientID, c.ClientName, NULL::integer AS GroupID, p.CheckNumber,
        p.PayeeName, p.Amount, p.PaymentDate
      FROM Payments p JOIN Clients c ON c.ClientID = p.ClientID WHERE NOT p.IsDeleted AND p.CheckNumber ILIKE ''%'' || $1[2] || ''%''
      ORDER BY c.ClientName, p.CheckNumber'
    WHEN SearchType = 16 THEN 'SELECT m.ProblemID, ' || division || ' AS DivisionID, c.ClientID, c.ClientName, m.GroupID, m.WorkOrderNumber,
        v.CompanyName AS Vendor, m.ProblemDate, COALESCE(NULLIF(m.JobLocation, ''''), u.Address1) AS Location,
        CASE WHEN m.RefType = 3 THEN m.RefID ELSE 0 END AS UnitID
      FROM MaintenanceProblems m JOIN Clients c ON c.ClientID = m.ClientID LEFT JOIN Vendors v ON v.VendorID = m.VendorID
        LEFT JOIN Units u ON m.RefType = 3 AND u.UnitID = m.RefID
      WHERE NOT m.IsDeleted AND m.WorkOrderNumber ILIKE ''%'' || $1[2] || ''%'' ORDER BY c.ClientName, m.WorkOrderNumber'
    WHEN SearchType IN (17, 30) THEN 'SELECT v.VendorID, v.CompanyName, v.DBA, v.Location, v.PrimaryContactName,
        COALESCE(NULLIF(v.EIN, ''''), v.TaxID) AS TaxID
      FROM Vendors v WHERE NOT COALESCE(v.IsDeleted, false) AND (CASE WHEN $1[1]::integer = 17 THEN v.CompanyName || '' '' || COALESCE(v.DBA, '''')
        ELSE COALESCE(NULLIF(v.EIN, ''''), v.TaxID) END) ILIKE ''%'' || $1[2] || ''%'' ORDER BY v.CompanyName'
    ELSE 'SELECT s.DivisionID, s.DivisionName, s.ClientID, s.ClientName, s.ClientCode, s.GroupID, s.GroupName, s.GroupCode, s.UnitID, s.UnitAccountID,
        s.Owner, s.Owner AS DisplayName, CASE WHEN k.Mailing THEN s.MailingAddress1 ELSE s.Address END AS Address,
        CASE WHEN k.Mailing THEN s.MailingCity ELSE s.City END AS City, CASE WHEN k.Mailing THEN s.MailingState ELSE s.State END AS State,
        CASE WHEN k.Mailing THEN s.MailingZipCode ELSE s.ZipCode END AS ZipCode, CASE WHEN k.Mailing THEN s.MailingCountry ELSE s.Country END AS Country,
        s.LotNumber, s.UnitNumber, s.Block, s.AccountNumber, s.PriorAccountNumber, s.AccountNumber2, s.SecurityCode, e.Email, s.IsCurrent,
        NULL::text AS CFValue, a.ARTransactionID, a.TAcctID, a.RefNumber AS ReferenceNumber, a.PostingDate AS PaymentDate, a.Amount,
        v.ViolationNumber, v.ViolationDate, p.SerialNumber, vh.License AS Plate, s.ParkingSpaces, ph.PhoneNumber
      FROM shell_SearchRows s
        CROSS JOIN LATERAL (SELECT $1[1]::integer IN (3, 27, 28, 29) AND NOT s.SameAsUnit AS Mailing) k
        LEFT JOIN ARTransactions a ON $1[1]::integer = 14 AND a.UnitAccountID = s.UnitAccountID AND NOT COALESCE(a.IsDeleted, false)
        LEFT JOIN Violations v ON $1[1]::integer = 15 AND v.UnitAccountID = s.UnitAccountID AND NOT v.IsDeleted
        LEFT JOIN PassesBadgesKeys p ON $1[1]::integer = 20 AND p.UnitAccountID = s.UnitAccountID AND NOT p.IsDeleted
        LEFT JOIN Vehicles vh ON $1[1]::integer = 21 AND vh.UnitAccountID = s.UnitAccountID AND NOT vh.IsDeleted
        LEFT JOIN Emails e ON $1[1]::integer = 28 AND e.RefType = 24 AND e.RefID = s.ContactID AND NOT e.IsDeleted
        LEFT JOIN (SELECT x.RefID, CASE WHEN x.AreaCode <> '''' THEN ''('' || x.AreaCode || '') '' ELSE '''' END || COALESCE(x.Number, '''')
            || CASE WHEN x.Extension <> '''' THEN '' x'' || x.Extension ELSE '''' END AS PhoneNumber FROM Phones x WHERE x.RefType = 24 AND NOT x.IsDeleted) ph
          ON $1[1]::integer = 29 AND ph.RefID = s.ContactID
        LEFT JOIN Languages lg ON $1[1]::integer = 32 AND lg.LanguageId = s.PreferredLanguageId
      WHERE (CASE $1[1]::integer WHEN 0 THEN s.LastName WHEN 1 THEN s.FirstName WHEN 2 THEN s.Address WHEN 4 THEN s.LotNumber::text
          WHEN 5 THEN s.UnitNumber WHEN 6 THEN s.AccountNumber WHEN 7 THEN s.DivisionName WHEN 8 THEN s.ClientName WHEN 9 THEN s.GroupName
          WHEN 10 THEN s.ClientCode WHEN 11 THEN s.GroupCode WHEN 14 THEN a.RefNumber WHEN 15 THEN v.ViolationNumber WHEN 18 THEN s.SecurityCode
          WHEN 19 THEN s.PriorAccountNumber WHEN 20 THEN p.SerialNumber WHEN 21 THEN vh.License WHEN 22 THEN s.ParkingSpaces WHEN 23 THEN s.Entity
          WHEN 24 THEN s.AccountNumber2 WHEN 25 THEN s.LastName WHEN 26 THEN s.FirstName WHEN 28 THEN e.Email WHEN 29 THEN ph.PhoneNumber
          WHEN 31 THEN s.Block WHEN 32 THEN lg.Name
          WHEN 3 THEN CASE WHEN k.Mailing THEN s.MailingAddress1 ELSE s.Address END
          WHEN 27 THEN CASE WHEN k.Mailing THEN s.MailingAddress1 ELSE s.Address END END) ILIKE ''%'' || $1[2] || ''%''
      ORDER BY s.ClientName, s.LastName, s.AccountNumber'
  END;
BEGIN
  IF SearchType NOT IN (17, 30) AND NOT Everywhere AND ObjectID <> 0 THEN
    q := 'SELECT x.* FROM (' || q || ') x WHERE ($1[3]::integer = 0 AND x.DivisionID = $1[4]::integer)
      OR ($1[3]::integer = 1 AND x.ClientID = $1[4]::integer) OR ($1[3]::integer = 2 AND (x.GroupID = $1[4]::integer
        OR ($1[1]::integer IN (12, 13) AND x.ClientID = (SELECT g.ClientID FROM Groups g WHERE g.GroupID = $1[4]::integer))))';
  END IF;
  RETURN NEXT tsql_open('search', q, SearchType::text, SearchText, SearchLevel::text, ObjectID::text);
END $$;

-- ucSearchOwner.LoadData: "EXEC LoadSearchData_Contacts <ClientID>, <ShowPriorOwners>, <UserID>" -> the homeowner
-- rows its grid shows and its search boxes filter (ClientID 0: every client; prior owners only when asked).
-- The columns keep the case of the names its settings list (ColumnList), which it compares as written.
CREATE OR REPLACE FUNCTION LoadSearchData_Contacts(ClientID integer, ShowPriorOwners boolean, UserID integer)
RETURNS TABLE ("ContactID" integer, "UnitAccountID" integer, "UnitID" integer, "GroupID" integer, "ClientID" integer, "ClientName" varchar, "ClientCode" varchar,
  "DisplayName" text, "FirstName1" varchar, "MiddleInitial1" text, "LastName1" varchar, "FirstName2" text, "MiddleInitial2" text, "LastName2" text,
  "UnitAddress1" varchar, "UnitAddress2" varchar, "UnitCity" varchar, "UnitState" varchar, "UnitZipCode" varchar, "UnitNumber" varchar, "LotNumber" integer,
  "MailingAddress1" varchar, "MailingAddress2" text, "MailingCity" varchar, "MailingState" varchar, "MailingZipCode" varchar,
  "AccountNumber" varchar, "IsCurrent" boolean, "IsOwner" boolean, "IsOccupant" boolean, "IsRenter" boolean)
LANGUAGE sql STABLE AS $$
  SELECT s.ContactID, s.UnitAccountID, s.UnitID, s.GroupID, s.ClientID, s.ClientName, s.ClientCode, s.Owner, s.FirstName, ''::text, s.LastName, ''::text, ''::text, ''::text,
    s.Address, s.Address2, s.City, s.State, s.ZipCode, s.UnitNumber, s.LotNumber, s.MailingAddress1, ''::text, s.MailingCity, s.MailingState, s.MailingZipCode,
    s.AccountNumber, s.IsCurrent, s.IsOwner, s.IsOccupant, false
  FROM shell_SearchRows s
  WHERE ($1 = 0 OR s.ClientID = $1) AND ($2 OR s.IsCurrent) ORDER BY s.ClientName, s.LastName, s.FirstName
$$;

-- frmSearchAdvanced, Client tab: "EXEC LoadAdvSearchData_Clients <UserID>" -> ClientName, ClientCode, LegalName rows: the
-- associations (module 0) the tree holds and opens on a client dashboard, those saved active (Client.Save writes InActive
-- beside its Active mark; one never saved holds none) and training clients, as the program's lists of active clients take them.
CREATE OR REPLACE FUNCTION LoadAdvSearchData_Clients(UserID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, ClientCode varchar, LegalName varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName, c.ClientCode, c.LegalName FROM Clients c
  WHERE NOT c.IsDeleted AND c.MainModule = 0 AND (c.IsTrainingClient OR (c.Active <> '' AND NOT c.InActive)) ORDER BY c.ClientName
$$;

-- frmSearchAdvanced, Group tab: "EXEC LoadAdvSearchData_Groups <UserID>" -> GroupName, GroupCode, ClientName, LegalName rows:
-- the groups of the associations the Client tab lists (the tree opens them on a group dashboard).
CREATE OR REPLACE FUNCTION LoadAdvSearchData_Groups(UserID integer)
RETURNS TABLE (GroupID integer, ClientID integer, GroupName varchar, GroupCode varchar, ClientName varchar, LegalName varchar)
LANGUAGE sql STABLE AS $$
  SELECT g.GroupID, g.ClientID, g.GroupName, g.GroupCode, c.ClientName, c.LegalName
  FROM Groups g JOIN LoadAdvSearchData_Clients($1) c ON c.ClientID = g.ClientID
  WHERE NOT g.IsDeleted ORDER BY c.ClientName, g.GroupName
$$;

-- frmSearchAdvanced, Division tab: "EXEC LoadAdvSearchData_Divisions <UserID>" -> Name rows.
CREATE OR REPLACE FUNCTION LoadAdvSearchData_Divisions(UserID integer) RETURNS TABLE (DivisionID integer, Name varchar)
LANGUAGE sql STABLE AS $$
  SELECT d.DivisionID, d.Name FROM Divisions d WHERE NOT d.IsDeleted ORDER BY d.Name
$$;

-- frmSearchAdvanced, Vendor tab: "EXEC LoadAdvSearchData_Vendors" -> CompanyName, Location, DBA, PrimaryContactName, VendorCode.
CREATE OR REPLACE FUNCTION LoadAdvSearchData_Vendors()
RETURNS TABLE (VendorID integer, CompanyName varchar, Location varchar, DBA varchar, PrimaryContactName varchar, VendorCode varchar)
LANGUAGE sql STABLE AS $$
  SELECT v.VendorID, v.CompanyName, v.Location, v.DBA, v.PrimaryContactName, v.VendorCode FROM Vendors v WHERE NOT v.IsDeleted ORDER BY v.CompanyName
$$;

-- ucSearchGL.LoadData: "EXEC LoadSearchData_GLAccounts <ClientID>" -> the client's GL accounts (AccountID,
-- AccountNumber, AccountName, AccountType, Description).
CREATE OR REPLACE FUNCTION LoadSearchData_GLAccounts(ClientID integer)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, Description text)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.ClientID, a.AccountNumber, a.AccountName, t.AccountType, a.Description FROM Accounts a
    LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  WHERE a.ClientID = $1 AND NOT a.IsDeleted ORDER BY a.AccountNumber
$$;

-- ===== Dashboards (ucAdmin, ucCompany and the other dashboards' fact sheets) =====

-- ucCompany / ucClient / ucAcct / frmFactSheet: "EXEC LoadFactSheetItems <DashboardLevel>, <ItemID>, <UserID>" -> the
-- level's fact sheet items, each with its Value read from SourceTable.SourceColumn of the item (row SourceIDColumn =
-- ItemID), and the employee's choices (Show, ShowOnDashboard, UserPreferenceIsNull when none is stored).
CREATE OR REPLACE FUNCTION LoadFactSheetItems(p_DashboardLevel integer, p_ItemID integer, p_UserID integer)
RETURNS TABLE (ID integer, Field varchar, Value text, Dashboard boolean, DisplayOrder integer, Mobile boolean, API boolean, Edit boolean,
  Editable boolean, SourceTable varchar, SourceColumn varchar, SourceIDColumn varchar, SourceID integer, JoinTable varchar, JoinColumn varchar,
  JoinIDColumn varchar, StoredProc varchar, CFTypeID integer, DashboardLevel integer, Show boolean, ShowOnDashboard boolean, ShowOnFactSheet boolean,
  UserPreferenceIsNull boolean)
LANGUAGE plpgsql STABLE AS $$
DECLARE r record; v text;
BEGIN
  FOR r IN SELECT f.*, p.Show AS PShow, p.Dashboard AS PShowOnDashboard, p.FactSheet AS PShowOnFactSheet, p.FactSheetItemID AS PID
           FROM FactSheetItems f LEFT JOIN FactSheetItemUserPreferences p ON p.FactSheetItemID = f.ID AND p.EmployeeID = $3
           WHERE f.DashboardLevel = $1 AND NOT f.IsDeleted ORDER BY f.DisplayOrder, f.ID LOOP
    v := NULL;
    IF COALESCE(r.SourceTable, '') <> '' AND COALESCE(r.SourceColumn, '') <> '' AND COALESCE(r.SourceIDColumn, '') <> '' THEN
      BEGIN
        EXECUTE format('SELECT (%I)::text FROM %I WHERE %I = $1 LIMIT 1', lower(r.SourceColumn), lower(r.SourceTable), lower(r.SourceIDColumn)) INTO v USING $2;
      EXCEPTION WHEN others THEN v := NULL;
      END;
    END IF;
    ID := r.ID; Field := r.Field; Value := v; Dashboard := r.Dashboard; DisplayOrder := r.DisplayOrder; Mobile := r.Mobile; API := r.API;
    Edit := r.Edit; Editable := r.Editable; SourceTable := r.SourceTable; SourceColumn := r.SourceColumn; SourceIDColumn := r.SourceIDColumn;
    SourceID := $2; JoinTable := r.JoinTable; JoinColumn := r.JoinColumn; JoinIDColumn := r.JoinIDColumn; StoredProc := r.StoredProc;
    CFTypeID := r.CFTypeID; DashboardLevel := r.DashboardLevel; Show := r.PShow; ShowOnDashboard := COALESCE(r.PShowOnDashboard, r.Dashboard);
    ShowOnFactSheet := r.PShowOnFactSheet; UserPreferenceIsNull := r.PID IS NULL;
    RETURN NEXT;
  END LOOP;
END $$;

-- ucAdmin.CheckTasksActivated: "EXEC [CheckTasksActivated]" -> above 0 when the daily tasks are switched on (the
-- 'TasksActivated' setting).
CREATE OR REPLACE FUNCTION CheckTasksActivated() RETURNS integer
LANGUAGE sql STABLE AS $$
  SELECT count(*)::integer FROM Settings s WHERE s.SettingName = 'TasksActivated' AND lower(COALESCE(s.SettingValue, '')) IN ('1', 'true', 'yes')
$$;

-- ===== Settings, layouts and versions =====

-- "EXEC LoadSetting '<name>'" -> the setting's value (no row when none is stored).
CREATE OR REPLACE FUNCTION LoadSetting(SettingName varchar) RETURNS TABLE (SettingValue text)
LANGUAGE sql STABLE AS $$
  SELECT s.SettingValue FROM Settings s WHERE s.SettingName = $1 ORDER BY s.SettingID LIMIT 1
$$;

-- Data.GetUserSetting: GetUserSetting @UserID, @SettingID -> the user's value.
CREATE OR REPLACE FUNCTION GetUserSetting(UserID integer, SettingID integer) RETURNS TABLE (SettingValue text)
LANGUAGE sql STABLE AS $$
  SELECT u.SettingValue FROM UserSettings u WHERE u.UserID = $1 AND u.SettingID = $2 LIMIT 1
$$;

-- Data.SaveUserSetting: SaveUserSetting @UserID, @SettingID, @SettingValue adds or replaces the user's value.
CREATE OR REPLACE FUNCTION SaveUserSetting(UserID integer, SettingID integer, SettingValue text) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM UserSettings u WHERE u.UserID = $1 AND u.SettingID = $2;
  INSERT INTO UserSettings (UserID, SettingID, SettingValue) VALUES ($1, $2, $3);
$$;

-- frmVersions / frmWhatsNew: "EXEC LoadVersions" -> VersionID, VersionNumber, VersionDate, URL, newest first.
CREATE OR REPLACE FUNCTION LoadVersions() RETURNS TABLE (VersionID integer, VersionNumber varchar, VersionDate timestamp, URL varchar)
LANGUAGE sql STABLE AS $$
  SELECT v.VersionID, v.VersionNumber, v.VersionDate, v.URL FROM Versions v WHERE NOT v.IsDeleted ORDER BY v.VersionDate DESC, v.VersionID DESC
$$;

-- ===== Users, roles and employees (frmUsers, frmRoles, employee lists) =====

-- The employee rows the program's Employee(dr, ds) reads, with the login's user name and password.
DROP VIEW IF EXISTS shell_EmployeeRows CASCADE;
CREATE VIEW shell_EmployeeRows AS
  SELECT e.*, l.Username, l.Password, trim(COALESCE(e.FirstName, '') || ' ' || COALESCE(e.LastName, '')) AS FullName
  FROM Employees e LEFT JOIN Logins l ON l.UserType = 0 AND l.RefID = e.EmployeeID AND NOT l.IsDeleted
  WHERE NOT e.IsDeleted;

-- frmUsers and the employee lists: "EXEC LoadAllEmployees" -> every employee (active or not).
CREATE OR REPLACE FUNCTION LoadAllEmployees() RETURNS SETOF shell_EmployeeRows
LANGUAGE sql STABLE AS $$
  SELECT * FROM shell_EmployeeRows ORDER BY LastName, FirstName
$$;

-- The payee and manager lists: "EXEC LoadEmployees" -> the employees, with their Active flag.
CREATE OR REPLACE FUNCTION LoadEmployees() RETURNS SETOF shell_EmployeeRows
LANGUAGE sql STABLE AS $$
  SELECT * FROM shell_EmployeeRows ORDER BY LastName, FirstName
$$;

-- frmUsers: "EXEC LoadAllDivisionEmployeeAssignments" -> EmployeeID, DivisionID rows.
CREATE OR REPLACE FUNCTION LoadAllDivisionEmployeeAssignments() RETURNS TABLE (EmployeeID integer, DivisionID integer)
LANGUAGE sql STABLE AS $$
  SELECT d.EmployeeID, d.DivisionID FROM DivisionEmployeeAssignments d ORDER BY d.EmployeeID, d.DivisionID
$$;

-- frmUsers: "EXEC LoadAllRoles" -> RoleID, RoleName.
CREATE OR REPLACE FUNCTION LoadAllRoles() RETURNS TABLE (RoleID integer, RoleName varchar)
LANGUAGE sql STABLE AS $$
  SELECT r.RoleID, r.RoleName FROM Roles r WHERE NOT r.IsDeleted ORDER BY r.RoleName
$$;

-- frmRoles: "EXEC LoadRoleProperties <CaliberExpress>" -> the role properties with the category its tree puts them under;
-- those marked ExpressOnly only under Express.
DROP FUNCTION IF EXISTS LoadRoleProperties;
CREATE OR REPLACE FUNCTION LoadRoleProperties(CaliberExpress boolean)
RETURNS TABLE (RolePropertyID integer, RolePropertyName varchar, Description text, AccountingFunction boolean, CategoryID integer)
LANGUAGE sql STABLE AS $$
  SELECT p.RolePropertyID, p.RolePropertyName, p.Description, p.AccountingFunction, p.CategoryID FROM RoleProperties p
  WHERE $1 OR NOT p.ExpressOnly ORDER BY p.RolePropertyName
$$;

-- frmUsers: "SELECT dbo.IsUserNameUnique('<UserName>', <RefID>, <UserType>)" -> 1 when no login but this user's own
-- (same RefID and UserType) takes that user name (in any case), else 0.
CREATE OR REPLACE FUNCTION IsUserNameUnique(p_UserName varchar, p_RefID integer, p_UserType integer) RETURNS integer
LANGUAGE sql STABLE AS $$
  SELECT CASE WHEN EXISTS (SELECT 1 FROM Logins l WHERE lower(l.Username) = lower($1) AND NOT l.IsDeleted
                                  AND NOT (l.RefID = $2 AND l.UserType = $3)) THEN 0 ELSE 1 END
$$;

-- frmRoles.Save: SaveRole @RoleID (0: new), @RoleName, @UserID; @NewRoleID out.
CREATE OR REPLACE FUNCTION SaveRole(RoleID integer, RoleName varchar, UserID integer, OUT NewRoleID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE($1, 0) = 0 THEN
    INSERT INTO Roles (RoleName, CreatedBy) VALUES ($2, $3) RETURNING Roles.RoleID INTO NewRoleID;
  ELSE
    UPDATE Roles r SET RoleName = $2 WHERE r.RoleID = $1;
    NewRoleID := $1;
  END IF;
END $$;

-- frmRoles: "EXEC SetRoleToRolePropertiesLookup roleID, rolePropertyID, checked" links or unlinks the property.
CREATE OR REPLACE FUNCTION SetRoleToRolePropertiesLookup(RoleID integer, RolePropertyID integer, IsSet boolean) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM RoleToRolePropertiesLookup l WHERE l.RoleID = $1 AND l.RolePropertyID = $2;
  INSERT INTO RoleToRolePropertiesLookup (RoleID, RolePropertyID) SELECT $1, $2 WHERE $3;
$$;

-- frmUsers: "EXEC LoadAssignments <EmployeeID>" -> AssignType (0 client, 1 group), AssignID, ClientName, GroupName.
CREATE OR REPLACE FUNCTION LoadAssignments(EmployeeID integer)
RETURNS TABLE (AssignType integer, AssignID integer, ClientName varchar, GroupName varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.AssignType, a.AssignID, c.ClientName, g.GroupName FROM UserAssignments a
    LEFT JOIN Clients c ON a.AssignType = 0 AND c.ClientID = a.AssignID LEFT JOIN Groups g ON a.AssignType = 1 AND g.GroupID = a.AssignID
  WHERE a.EmployeeID = $1 ORDER BY a.AssignType, COALESCE(c.ClientName, g.GroupName)
$$;

-- frmUsers: "EXEC InsertUserAssignment employeeID, assignType, assignID".
CREATE OR REPLACE FUNCTION InsertUserAssignment(EmployeeID integer, AssignType integer, AssignID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO UserAssignments (EmployeeID, AssignType, AssignID) SELECT $1, $2, $3
  WHERE NOT EXISTS (SELECT 1 FROM UserAssignments a WHERE a.EmployeeID = $1 AND a.AssignType = $2 AND a.AssignID = $3)
$$;

-- frmUsers: "EXEC DeleteUserAssignment employeeID, assignType, assignID"; -1, -1 removes all of the employee's.
CREATE OR REPLACE FUNCTION DeleteUserAssignment(EmployeeID integer, AssignType integer, AssignID integer) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM UserAssignments a WHERE a.EmployeeID = $1 AND (($2 = -1 AND $3 = -1) OR (a.AssignType = $2 AND a.AssignID = $3))
$$;

-- The clients an employee may see: all for one who sees all data, else the assigned clients and the clients of
-- the assigned groups (ucAdmin, frmSelectClients, the alert engine: SELECT * FROM udfGetAssignedClients(user)).
CREATE OR REPLACE FUNCTION udfGetAssignedClients(UserID integer) RETURNS TABLE (ClientID integer)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID FROM Clients c WHERE NOT c.IsDeleted AND (
    EXISTS (SELECT 1 FROM Employees e WHERE e.EmployeeID = $1 AND e.AllData)
    OR c.ClientID IN (SELECT a.AssignID FROM UserAssignments a WHERE a.EmployeeID = $1 AND a.AssignType = 0)
    OR c.ClientID IN (SELECT g.ClientID FROM UserAssignments a JOIN Groups g ON g.GroupID = a.AssignID WHERE a.EmployeeID = $1 AND a.AssignType = 1))
$$;

-- frmUsers and the usage report: "EXEC LoadEmployeeUsageLog employeeID, roleID, 'from', 'to'" -> Employee, Action,
-- ActionDate, Duration (0 for employee or role: all).
CREATE OR REPLACE FUNCTION LoadEmployeeUsageLog(EmployeeID integer, RoleID integer, StartDate timestamp, EndDate timestamp)
RETURNS TABLE (EmployeeID integer, Employee text, Action text, ActionDate timestamp, Duration text)
LANGUAGE sql STABLE AS $$
  SELECT g.EmployeeID, trim(COALESCE(e.FirstName, '') || ' ' || COALESCE(e.LastName, '')),
    CASE g.UsageType WHEN 0 THEN 'Logged In' ELSE 'Logged Out' END, g.UsageDate, ''::text
  FROM EmployeeUsageLog g JOIN Employees e ON e.EmployeeID = g.EmployeeID
  WHERE ($1 = 0 OR g.EmployeeID = $1) AND ($2 = 0 OR e.RoleID = $2) AND g.UsageDate >= $3 AND g.UsageDate < $4 + interval '1 day'
  ORDER BY g.UsageDate DESC
$$;

-- Functions.ValidateUsernameUniqueness: @RefType (ucDXContact: 0 the contact's first user ID, 1 its second), @RefID (the
-- ContactID), @Username; @IsGood, @Suggestion out. The name is good when no login and no contact's saved user ID holds it,
-- but the one of this contact's field; else a free name with a number is suggested.
CREATE OR REPLACE FUNCTION ValidateUsernameUniqueness(RefType integer, RefID integer, Username varchar, OUT IsGood boolean, OUT Suggestion varchar)
LANGUAGE plpgsql STABLE AS $$
DECLARE n integer := 1; own integer;
BEGIN
  SELECT CASE WHEN $1 = 1 THEN c.LoginID2 ELSE c.LoginID1 END INTO own FROM Contacts c WHERE c.ContactID = $2;
  Suggestion := $3;
  WHILE EXISTS (SELECT 1 FROM Logins l WHERE lower(l.Username) = lower(Suggestion) AND NOT l.IsDeleted AND l.LoginID IS DISTINCT FROM own)
     OR EXISTS (SELECT 1 FROM Contacts c WHERE NOT c.IsDeleted AND ((lower(c.Username1) = lower(Suggestion) AND NOT (c.ContactID = $2 AND $1 = 0))
                                                                OR (lower(c.Username2) = lower(Suggestion) AND NOT (c.ContactID = $2 AND $1 = 1)))) LOOP
    Suggestion := $3 || n;
    n := n + 1;
  END LOOP;
  IsGood := Suggestion = $3;
  IF IsGood THEN Suggestion := ''; END IF;
END $$;

-- Data.ChangePassword: UpdatePassword @RefID, @UserType, @NewPassword (the ENCRYPT64 form) on the user's login.
CREATE OR REPLACE FUNCTION UpdatePassword(RefID integer, UserType integer, NewPassword varchar) RETURNS void
LANGUAGE sql AS $$
  UPDATE Logins l SET Password = $3 WHERE l.RefID = $1 AND l.UserType = $2 AND NOT l.IsDeleted
$$;

-- ===== API configuration (frmAPIConfig, frmAPIAdvanced, frmAPIAdvanced2) =====

-- frmAPIConfig: "EXEC LoadAPIUsers" -> the API users with their login's Username and Password.
CREATE OR REPLACE FUNCTION LoadAPIUsers()
RETURNS TABLE (APIUserID integer, APIUserName varchar, APICode varchar, Active boolean, APIUserState integer, LoginID integer, Username varchar,
  Password varchar, ContactName varchar, ContactEmail varchar, ContactPhone varchar, AllAreas boolean, AllClients boolean, ReadOnly boolean, LastUseDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT a.APIUserID, a.APIUserName, a.APICode, a.Active, a.APIUserState, l.LoginID, l.Username, l.Password, a.ContactName, a.ContactEmail,
    a.ContactPhone, a.AllAreas, a.AllClients, a.ReadOnly, a.LastUseDate
  FROM APIUsers a LEFT JOIN Logins l ON l.LoginID = a.LoginID AND NOT l.IsDeleted
  WHERE NOT a.IsDeleted ORDER BY a.APIUserName
$$;

-- frmAPIConfig.Save: "EXEC SaveAPIUser id (0: new), name, code, active, state, username, password, userID, contact name,
-- e-mail, phone" saves the user and its login (none for the pass-through state, username '').
CREATE OR REPLACE FUNCTION SaveAPIUser(p_APIUserID integer, p_APIUserName varchar, p_APICode varchar, p_Active boolean, p_APIUserState integer,
  p_Username varchar, p_Password varchar, p_UserID integer, p_ContactName varchar, p_ContactEmail varchar, p_ContactPhone varchar)
RETURNS TABLE (APIUserID integer)
LANGUAGE plpgsql AS $$
DECLARE id integer := p_APIUserID; lid integer;
BEGIN
  IF COALESCE(id, 0) = 0 THEN
    INSERT INTO APIUsers (APIUserName, APICode, Active, APIUserState, ContactName, ContactEmail, ContactPhone, CreatedBy)
    VALUES (p_APIUserName, p_APICode, p_Active, p_APIUserState, p_ContactName, p_ContactEmail, p_ContactPhone, p_UserID) RETURNING APIUsers.APIUserID INTO id;
  ELSE
    UPDATE APIUsers a SET APIUserName = p_APIUserName, APICode = p_APICode, Active = p_Active, APIUserState = p_APIUserState,
      ContactName = p_ContactName, ContactEmail = p_ContactEmail, ContactPhone = p_ContactPhone, LastModified = LOCALTIMESTAMP, ModifiedBy = p_UserID
    WHERE a.APIUserID = id;
  END IF;
  SELECT a.LoginID INTO lid FROM APIUsers a WHERE a.APIUserID = id;
  IF COALESCE(p_Username, '') = '' THEN
    UPDATE Logins l SET IsDeleted = true WHERE l.LoginID = lid;
    UPDATE APIUsers a SET LoginID = NULL WHERE a.APIUserID = id;
  ELSIF lid IS NULL THEN
    INSERT INTO Logins (Username, Password, UserType, RefID) VALUES (p_Username, p_Password, 4, id) RETURNING Logins.LoginID INTO lid;
    UPDATE APIUsers a SET LoginID = lid WHERE a.APIUserID = id;
  ELSE
    UPDATE Logins l SET Username = p_Username, Password = p_Password, IsDeleted = false WHERE l.LoginID = lid;
  END IF;
  APIUserID := id;
  RETURN NEXT;
END $$;

-- frmAPIConfig: "EXEC DeleteAPIUser apiUserID, userID" flags the user and its login deleted.
CREATE OR REPLACE FUNCTION DeleteAPIUser(APIUserID integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Logins l SET IsDeleted = true WHERE l.LoginID = (SELECT a.LoginID FROM APIUsers a WHERE a.APIUserID = $1);
  UPDATE APIUsers a SET IsDeleted = true, LastModified = LOCALTIMESTAMP, ModifiedBy = $2 WHERE a.APIUserID = $1;
$$;

-- frmAPIConfig: "EXEC SetAllAPIUserActiveFlag active, userID" switches every API user on or off.
CREATE OR REPLACE FUNCTION SetAllAPIUserActiveFlag(Active boolean, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE APIUsers a SET Active = $1, LastModified = LOCALTIMESTAMP, ModifiedBy = $2 WHERE NOT a.IsDeleted
$$;

-- frmAPIAdvanced: "EXEC LoadAPIMethods" -> APIMethodID, APIMethod, Description, Type.
CREATE OR REPLACE FUNCTION LoadAPIMethods() RETURNS TABLE (APIMethodID integer, APIMethod varchar, Description text, Type integer)
LANGUAGE sql STABLE AS $$
  SELECT m.APIMethodID, m.APIMethod, m.Description, m.Type FROM APIMethods m ORDER BY m.APIMethod
$$;

-- frmAPIAdvanced: "EXEC LoadAPIUserToAPIMethods <APIUserID>" -> the APIMethodID rows the user is denied.
CREATE OR REPLACE FUNCTION LoadAPIUserToAPIMethods(APIUserID integer) RETURNS TABLE (APIUserID integer, APIMethodID integer)
LANGUAGE sql STABLE AS $$
  SELECT l.APIUserID, l.APIMethodID FROM LinkAPIUserToAPIMethod l WHERE l.APIUserID = $1 ORDER BY l.APIMethodID
$$;

-- frmAPIAdvanced: "EXEC DeleteLinksToAPIUser <APIUserID>" clears the denied methods before they are set again.
CREATE OR REPLACE FUNCTION DeleteLinksToAPIUser(APIUserID integer) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM LinkAPIUserToAPIMethod l WHERE l.APIUserID = $1
$$;

-- frmAPIAdvanced: "EXEC SetLinkToAPIUser apiUserID, apiMethodID" denies the method.
CREATE OR REPLACE FUNCTION SetLinkToAPIUser(APIUserID integer, APIMethodID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO LinkAPIUserToAPIMethod (APIUserID, APIMethodID) SELECT $1, $2
  WHERE NOT EXISTS (SELECT 1 FROM LinkAPIUserToAPIMethod l WHERE l.APIUserID = $1 AND l.APIMethodID = $2)
$$;

-- frmAPIAdvanced2: "EXEC LoadAPIAreas" -> APIAreaID, ParentID, AreaName (the area tree).
CREATE OR REPLACE FUNCTION LoadAPIAreas() RETURNS TABLE (APIAreaID integer, ParentID integer, AreaName varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.APIAreaID, a.ParentID, a.AreaName FROM APIAreas a ORDER BY a.AreaName
$$;

-- frmAPIAdvanced2: "EXEC LoadAPIUserAreas <APIUserID>" -> the APIAreaID rows the user may reach.
CREATE OR REPLACE FUNCTION LoadAPIUserAreas(APIUserID integer) RETURNS TABLE (APIAreaID integer)
LANGUAGE sql STABLE AS $$
  SELECT l.APIAreaID FROM LinkAPIUserToAPIArea l WHERE l.APIUserID = $1 ORDER BY l.APIAreaID
$$;

-- frmAPIAdvanced2: "EXEC LoadAPIUserClients <APIUserID>" -> the ClientID rows the user may reach.
CREATE OR REPLACE FUNCTION LoadAPIUserClients(APIUserID integer) RETURNS TABLE (ClientID integer)
LANGUAGE sql STABLE AS $$
  SELECT l.ClientID FROM LinkAPIUserToClient l WHERE l.APIUserID = $1 ORDER BY l.ClientID
$$;

-- frmAPIAdvanced2: "EXEC SetAPIUserToAreaLinks apiUserID, areaID, checked" links or unlinks the area.
CREATE OR REPLACE FUNCTION SetAPIUserToAreaLinks(APIUserID integer, APIAreaID integer, IsSet boolean) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM LinkAPIUserToAPIArea l WHERE l.APIUserID = $1 AND l.APIAreaID = $2;
  INSERT INTO LinkAPIUserToAPIArea (APIUserID, APIAreaID) SELECT $1, $2 WHERE $3;
$$;

-- frmAPIAdvanced2: "EXEC SetAPIUserToClientLinks apiUserID, clientID, checked" links or unlinks the client.
CREATE OR REPLACE FUNCTION SetAPIUserToClientLinks(APIUserID integer, ClientID integer, IsSet boolean) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM LinkAPIUserToClient l WHERE l.APIUserID = $1 AND l.ClientID = $2;
  INSERT INTO LinkAPIUserToClient (APIUserID, ClientID) SELECT $1, $2 WHERE $3;
$$;

-- ===== Client lists, divisions and company tools =====

-- frmAPIAdvanced2 and the client pickers: "EXEC LoadActiveClientList" -> ClientID, ClientName of the clients in use.
CREATE OR REPLACE FUNCTION LoadActiveClientList() RETURNS TABLE (ClientID integer, ClientName varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName FROM Clients c WHERE NOT c.IsDeleted AND NOT c.InActive ORDER BY c.ClientName
$$;

-- frmClientList: "EXEC LoadClientList <UserID>, <DivisionID>" -> the clients (of the division, or all for 0) with their
-- division's Name and their Manager.
CREATE OR REPLACE FUNCTION LoadClientList(UserID integer, DivisionID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, ClientCode varchar, DivisionID integer, Name varchar, ManagerID integer, Manager text)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName, c.ClientCode, c.DivisionID, d.Name, c.ManagerID, trim(COALESCE(e.FirstName, '') || ' ' || COALESCE(e.LastName, ''))
  FROM Clients c LEFT JOIN Divisions d ON d.DivisionID = c.DivisionID LEFT JOIN Employees e ON e.EmployeeID = c.ManagerID
  WHERE NOT c.IsDeleted AND ($2 = 0 OR c.DivisionID = $2) ORDER BY d.Name, c.ClientName
$$;

-- Division pickers and client listings: "EXEC LoadDivisions <UserID>, <ParentID>" -> DivisionID, Name, ParentID, ChildCount
-- (clients), DivChildCount (sub-divisions); every division for parent 0, else the parent's sub-divisions.
CREATE OR REPLACE FUNCTION LoadDivisions(UserID integer, ParentID integer)
RETURNS TABLE (DivisionID integer, Name varchar, ParentID integer, DivisionType integer, MainModule integer, ChildCount bigint, DivChildCount bigint)
LANGUAGE sql STABLE AS $$
  SELECT d.DivisionID, d.Name, d.ParentID, d.DivisionType, d.MainModule,
    (SELECT count(*) FROM Clients c WHERE NOT c.IsDeleted AND c.DivisionID = d.DivisionID),
    (SELECT count(*) FROM Divisions s WHERE NOT s.IsDeleted AND s.ParentID = d.DivisionID)
  FROM Divisions d WHERE NOT d.IsDeleted AND ($2 = 0 OR d.ParentID = $2) ORDER BY d.Name
$$;

-- frmSetDriveOrder: "EXEC [SetDriveOrder] unitID, order, userID" stores the home's place on the drive route.
CREATE OR REPLACE FUNCTION SetDriveOrder(UnitID integer, DriveOrder integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Units u SET DriveOrder = $2 WHERE u.UnitID = $1
$$;

-- frmMappingTypes: LoadMVCMappingTypes -> ClientID, ClientName, MapType of each client.
CREATE OR REPLACE FUNCTION LoadMVCMappingTypes() RETURNS TABLE (ClientID integer, ClientName varchar, MapType integer)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName, c.MapType FROM Clients c WHERE NOT c.IsDeleted ORDER BY c.ClientName
$$;

-- frmMappingTypes: "EXEC [SaveMVCMappingType] clientID, mapType, userID".
CREATE OR REPLACE FUNCTION SaveMVCMappingType(ClientID integer, MapType integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Clients c SET MapType = $2 WHERE c.ClientID = $1
$$;

-- frmPhoneEmailTool and the data import: "EXEC LoadPhoneTypes" -> PhoneTypeID, PhoneType.
CREATE OR REPLACE FUNCTION LoadPhoneTypes() RETURNS TABLE (PhoneTypeID integer, PhoneType varchar)
LANGUAGE sql STABLE AS $$
  SELECT p.PhoneTypeID, p.PhoneType FROM PhoneTypes p WHERE NOT p.IsDeleted ORDER BY p.PhoneTypeID
$$;

-- frmChangeDivisionInfo: "EXEC LoadDivisionTypes" -> DivisionTypeID, DivisionType.
CREATE OR REPLACE FUNCTION LoadDivisionTypes() RETURNS TABLE (DivisionTypeID integer, DivisionType varchar)
LANGUAGE sql STABLE AS $$
  SELECT t.DivisionTypeID, t.DivisionType FROM DivisionTypes t ORDER BY t.DivisionType
$$;

-- frmChangeDivisionInfo: InsertDivisionType @UserID, @DivisionType; @NewID out.
CREATE OR REPLACE FUNCTION InsertDivisionType(UserID integer, DivisionType varchar, OUT NewID integer)
LANGUAGE sql AS $$
  INSERT INTO DivisionTypes (DivisionType) VALUES ($2) RETURNING DivisionTypeID
$$;

-- frmChangeDivisionInfo: "EXEC CountDivisionsWithDivisionType <DivisionTypeID>" -> the divisions of that type.
CREATE OR REPLACE FUNCTION CountDivisionsWithDivisionType(DivisionTypeID integer) RETURNS integer
LANGUAGE sql STABLE AS $$
  SELECT count(*)::integer FROM Divisions d WHERE d.DivisionType = $1 AND NOT d.IsDeleted
$$;

-- frmChangeDivisionInfo: "EXEC UpdateDivisionsWithDivisionType newTypeID, oldTypeID, userID" moves the divisions of the
-- old type to the new one.
CREATE OR REPLACE FUNCTION UpdateDivisionsWithDivisionType(NewDivisionType integer, OldDivisionType integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Divisions d SET DivisionType = $1, LastModified = LOCALTIMESTAMP, ModifiedBy = $3 WHERE d.DivisionType = $2
$$;

-- MiniGlobals.CustomerID: "EXEC LoadCustomerID" -> the stored (ENCRYPT64) customer ID ('' when none).
CREATE OR REPLACE FUNCTION LoadCustomerID() RETURNS TABLE (CustomerID text)
LANGUAGE sql STABLE AS $$
  SELECT s.SettingValue FROM Settings s WHERE s.SettingName = 'CustomerID' ORDER BY s.SettingID LIMIT 1
$$;

-- MiniGlobals.CustomerID: "EXEC SaveCustomerID '<ENCRYPT64 value>'" stores it.
CREATE OR REPLACE FUNCTION SaveCustomerID(CustomerID varchar) RETURNS void
LANGUAGE sql AS $$
  SELECT SetSettingValue('CustomerID', $1)
$$;

-- The e-mail senders: "EXEC [GetEmployeeEmailAddress] <EmployeeID>" -> the employee's e-mail address.
CREATE OR REPLACE FUNCTION GetEmployeeEmailAddress(EmployeeID integer) RETURNS TABLE (Email varchar)
LANGUAGE sql STABLE AS $$
  SELECT e.Email::varchar FROM Employees e WHERE e.EmployeeID = $1
$$;

-- ===== Labels of a group (frmDXMainTreeView, AddLabelInfo) =====

-- The contacts of a group's current accounts with both addresses (the contact's mailing address, the home's
-- Unit* address), for the label lists.
DROP VIEW IF EXISTS shell_LabelRows CASCADE;
CREATE VIEW shell_LabelRows AS
  SELECT u.GroupID, g.GroupName, cl.ClientCode, a.AccountNumber, u.LotNumber, u.ParcelNumber,
    COALESCE(c.DisplayName, trim(COALESCE(c.FirstName, '') || ' ' || COALESCE(c.LastName, ''))) AS DisplayName, c.FirstName1, c.LastName,
    c.InCareOf, CASE WHEN c.SameAsUnit THEN u.Address1 ELSE c.Address1 END AS Address1, CASE WHEN c.SameAsUnit THEN u.Address2 ELSE c.Address2 END AS Address2,
    CASE WHEN c.SameAsUnit THEN u.City ELSE c.City END AS City, CASE WHEN c.SameAsUnit THEN u.State ELSE c.State END AS State,
    CASE WHEN c.SameAsUnit THEN u.ZipCode ELSE c.ZipCode END AS ZipCode, CASE WHEN c.SameAsUnit THEN u.Country ELSE c.Country END AS Country,
    u.UnitNumber, u.Address1 AS UnitAddress1, u.Address2 AS UnitAddress2, u.City AS UnitCity, u.State AS UnitState, u.ZipCode AS UnitZipCode,
    u.UnitNumber AS UnitUnitNumber, u.Country AS UnitCountry, false AS IsACH,
    COALESCE(l.IsOwner, false) AS IsOwner, COALESCE(l.IsOccupant, false) AS IsOccupant, l.IsRenter AS Renter, l.Is3rdParty,
    (COALESCE(c.OK2Email, false) AND COALESCE(c.Email1, '') <> '') AS GetsEmail
  FROM Units u JOIN UnitAccounts a ON a.UnitID = u.UnitID AND a.IsCurrent AND NOT a.IsDeleted
    JOIN LinkContactToUnitAccount l ON l.UnitAccountID = a.UnitAccountID AND NOT l.IsDeleted JOIN Contacts c ON c.ContactID = l.ContactID AND NOT c.IsDeleted
    JOIN Clients cl ON cl.ClientID = u.ClientID LEFT JOIN Groups g ON g.GroupID = u.GroupID
  WHERE NOT u.IsDeleted;

-- "EXEC LoadAddressesForLabels_Owners <GroupID>" -> the owners of the group's homes.
CREATE OR REPLACE FUNCTION LoadAddressesForLabels_Owners(GroupID integer) RETURNS SETOF shell_LabelRows
LANGUAGE sql STABLE AS $$ SELECT * FROM shell_LabelRows r WHERE r.GroupID = $1 AND r.IsOwner ORDER BY r.LotNumber, r.DisplayName $$;

-- "EXEC [LoadAddressesForLabels_OwnersOmitEmail] <GroupID>" -> the owners who get no e-mail.
CREATE OR REPLACE FUNCTION LoadAddressesForLabels_OwnersOmitEmail(GroupID integer) RETURNS SETOF shell_LabelRows
LANGUAGE sql STABLE AS $$ SELECT * FROM shell_LabelRows r WHERE r.GroupID = $1 AND r.IsOwner AND NOT r.GetsEmail ORDER BY r.LotNumber, r.DisplayName $$;

-- "EXEC LoadAddressesForLabels_Occupants <GroupID>, <ShowResident>" -> the occupants (renters only unless residents are
-- shown too).
CREATE OR REPLACE FUNCTION LoadAddressesForLabels_Occupants(GroupID integer, ShowResident boolean) RETURNS SETOF shell_LabelRows
LANGUAGE sql STABLE AS $$ SELECT * FROM shell_LabelRows r WHERE r.GroupID = $1 AND r.IsOccupant AND ($2 OR r.Renter OR NOT r.IsOwner) ORDER BY r.LotNumber, r.DisplayName $$;

-- "EXEC [LoadAddressesForLabels_OccupantsOmitEmail] <GroupID>, <ShowResident>" -> those of them who get no e-mail.
CREATE OR REPLACE FUNCTION LoadAddressesForLabels_OccupantsOmitEmail(GroupID integer, ShowResident boolean) RETURNS SETOF shell_LabelRows
LANGUAGE sql STABLE AS $$ SELECT * FROM shell_LabelRows r WHERE r.GroupID = $1 AND r.IsOccupant AND ($2 OR r.Renter OR NOT r.IsOwner) AND NOT r.GetsEmail ORDER BY r.LotNumber, r.DisplayName $$;

-- "EXEC [LoadAddressesForLabels_ThirdParty] <GroupID>" -> the accounts' third-party contacts.
CREATE OR REPLACE FUNCTION LoadAddressesForLabels_ThirdParty(GroupID integer) RETURNS SETOF shell_LabelRows
LANGUAGE sql STABLE AS $$ SELECT * FROM shell_LabelRows r WHERE r.GroupID = $1 AND r.Is3rdParty ORDER BY r.LotNumber, r.DisplayName $$;

-- "EXEC [LoadAddressesForLabels_ThirdPartyOmitEmail] <GroupID>" -> those of them who get no e-mail.
CREATE OR REPLACE FUNCTION LoadAddressesForLabels_ThirdPartyOmitEmail(GroupID integer) RETURNS SETOF shell_LabelRows
LANGUAGE sql STABLE AS $$ SELECT * FROM shell_LabelRows r WHERE r.GroupID = $1 AND r.Is3rdParty AND NOT r.GetsEmail ORDER BY r.LotNumber, r.DisplayName $$;

-- Whether a client contact is listed for a contact group (0: any): a member of it (any group for 0, or none at all), and
-- while a membership holds (no end date, or one not passed) unless expired ones are included.
CREATE OR REPLACE FUNCTION shell_ClientContactListed(ClientContactID integer, ContactGroupID integer, IncludeExpired boolean) RETURNS boolean
LANGUAGE sql STABLE AS $$
  SELECT (COALESCE($2, 0) = 0 OR EXISTS (SELECT 1 FROM LinkContactToContactGroup l WHERE l.ContactID = $1 AND l.ContactGroupID = $2 AND NOT l.IsDeleted))
    AND (COALESCE($3, false) OR NOT EXISTS (SELECT 1 FROM LinkContactToContactGroup l WHERE l.ContactID = $1 AND NOT l.IsDeleted AND (COALESCE($2, 0) = 0 OR l.ContactGroupID = $2))
         OR EXISTS (SELECT 1 FROM LinkContactToContactGroup l WHERE l.ContactID = $1 AND NOT l.IsDeleted AND (COALESCE($2, 0) = 0 OR l.ContactGroupID = $2)
                      AND (l.EndDate IS NULL OR l.EndDate >= CURRENT_DATE)))
$$;

-- "EXEC LoadAddressesForLabels_ClientContacts <ClientID>, <ContactGroupID or 0>, <IncludeExpired>" -> the client's contacts
-- (those of the contact group when one is given; those whose membership ended only with IncludeExpired), with their title there.
CREATE OR REPLACE FUNCTION LoadAddressesForLabels_ClientContacts(ClientID integer, ClientContactGroupID integer, IncludeExpired boolean)
RETURNS TABLE (Name varchar, Title text, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar, UnitNumber varchar, Country varchar, ClientCode varchar)
LANGUAGE sql STABLE AS $$
  SELECT cc.Name, COALESCE((SELECT l.Title FROM LinkContactToContactGroup l WHERE l.ContactID = cc.ClientContactID AND l.ContactGroupID = $2 AND NOT l.IsDeleted
                             ORDER BY l.StartDate DESC LIMIT 1), '')::text, cc.Address1, cc.Address2, cc.City, cc.State, cc.ZipCode, cc.UnitNumber, cc.Country, c.ClientCode
  FROM ClientContacts cc JOIN Clients c ON c.ClientID = cc.ClientID
  WHERE cc.ClientID = $1 AND NOT COALESCE(cc.IsDeleted, false) AND shell_ClientContactListed(cc.ClientContactID, $2, $3) ORDER BY cc.Name
$$;

-- "EXEC [LoadAddressesForLabels_ClientContactsOmitEmail] ..." -> the same (a client contact's e-mail is not kept here).
CREATE OR REPLACE FUNCTION LoadAddressesForLabels_ClientContactsOmitEmail(ClientID integer, ClientContactGroupID integer, IncludeExpired boolean)
RETURNS TABLE (Name varchar, Title text, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar, UnitNumber varchar, Country varchar, ClientCode varchar)
LANGUAGE sql STABLE AS $$ SELECT * FROM LoadAddressesForLabels_ClientContacts($1, $2, $3) $$;

-- ===== E-mail alerts and letters to a part of the tree (frmDXMainTreeView) =====

-- The homeowner contacts the recipient lists choose from: both addresses, the e-mail addresses, the role flags
-- and where the account sits in the tree. RefType 0 / RefID: the contact.
DROP VIEW IF EXISTS shell_RecipientRows CASCADE;
CREATE VIEW shell_RecipientRows AS
  SELECT 0 AS RefType, c.ContactID AS RefID, COALESCE(c.DisplayName, trim(COALESCE(c.FirstName, '') || ' ' || COALESCE(c.LastName, ''))) AS DisplayName,
    c.FirstName, c.LastName, c.InCareOf, cl.ClientName, trim(COALESCE(e.FirstName, '') || ' ' || COALESCE(e.LastName, '')) AS Manager,
    u.LotNumber, u.UnitNumber, u.Address1, u.Address2, u.City, u.State, u.ZipCode, u.Country,
    u.Address1 AS UnitAddress1, u.Address2 AS UnitAddress2, u.City AS UnitCity, u.State AS UnitState, u.ZipCode AS UnitZipCode,
    u.Country AS UnitCountry, u.UnitNumber AS UnitUnitNumber,
    CASE WHEN c.SameAsUnit THEN u.Address1 ELSE c.Address1 END AS MailingAddress1, CASE WHEN c.SameAsUnit THEN u.Address2 ELSE c.Address2 END AS MailingAddress2,
    CASE WHEN c.SameAsUnit THEN u.City ELSE c.City END AS MailingCity, CASE WHEN c.SameAsUnit THEN u.State ELSE c.State END AS MailingState,
    concat_ws(';', NULLIF(c.Email1, ''), NULLIF(c.Email2, '')) AS Emails,
    l.IsOwner, l.IsOccupant, l.IsRenter, l.Is3rdParty, a.IsCurrent, u.DistrictNumber, u.GroupID, u.ClientID, cl.DivisionID, a.UnitAccountID
  FROM Units u JOIN UnitAccounts a ON a.UnitID = u.UnitID AND NOT a.IsDeleted
    JOIN LinkContactToUnitAccount l ON l.UnitAccountID = a.UnitAccountID AND NOT l.IsDeleted JOIN Contacts c ON c.ContactID = l.ContactID AND NOT c.IsDeleted
    JOIN Clients cl ON cl.ClientID = u.ClientID LEFT JOIN Employees e ON e.EmployeeID = cl.ManagerID
  WHERE NOT u.IsDeleted;

-- "EXEC LoadEmailAlertRecipients group, client, division, owners, allOwners, occupants, clientContacts, allClientContacts,
-- contactGroupID, contactGroupName, vendors, expiredInsurance, expiringInsurance, expiringDays, achFilter, district, userID,
-- thirdParty" -> the homeowner contacts of the narrowest part given (group, else client, else division, else all): owners
-- (of current accounts, or of all with allOwners), occupants and third parties as asked, in the district when one is given,
-- of accounts on ACH (achFilter 1) or not (2); the client contacts of its associations (RefType 25: all, or those of the contact
-- group); its associations' vendors (RefType 14: those whose insurance has expired, or expires within expiringDays, when asked).
CREATE OR REPLACE FUNCTION shell_RecipientScope(ClientID integer, DivisionID integer, p_GroupID integer, p_ClientID integer, p_DivisionID integer) RETURNS boolean
LANGUAGE sql STABLE AS $$
  SELECT CASE WHEN COALESCE($3, 0) > 0 THEN $1 = (SELECT g.ClientID FROM Groups g WHERE g.GroupID = $3) WHEN COALESCE($4, 0) > 0 THEN $1 = $4
              WHEN COALESCE($5, 0) > 0 THEN $2 = $5 ELSE true END
$$;
CREATE OR REPLACE FUNCTION LoadEmailAlertRecipients(GroupID integer, ClientID integer, DivisionID integer, Owners boolean, AllOwners boolean,
  Occupants boolean, ClientContacts boolean, AllClientContacts boolean, ClientContactGroupID integer, ClientContactGroupName varchar, Vendors boolean,
  ExpiredInsurance boolean, ExpiringInsurance boolean, ExpiringDays integer, ACHFilter integer, DistrictNumber varchar, UserID integer, ThirdParty boolean)
RETURNS SETOF shell_RecipientRows
LANGUAGE sql STABLE AS $$
  SELECT r.* FROM shell_RecipientRows r
  WHERE (CASE WHEN COALESCE($1, 0) > 0 THEN r.GroupID = $1 WHEN COALESCE($2, 0) > 0 THEN r.ClientID = $2 WHEN COALESCE($3, 0) > 0 THEN r.DivisionID = $3 ELSE true END)
    AND (($4 AND r.IsOwner AND (r.IsCurrent OR $5)) OR ($6 AND r.IsOccupant AND r.IsCurrent) OR (COALESCE($18, false) AND r.Is3rdParty AND r.IsCurrent))
    AND (COALESCE($16, '') = '' OR r.DistrictNumber = $16)
    AND (COALESCE($15, 0) = 0 OR EXISTS (SELECT 1 FROM ACHDefinitions d WHERE d.UnitAccountID = r.UnitAccountID AND d.IsActive AND NOT d.IsDeleted) = ($15 = 1))
  UNION ALL
  SELECT 25, cc.ClientContactID, cc.Name::text, NULL, NULL, NULL, cl.ClientName, trim(COALESCE(e.FirstName, '') || ' ' || COALESCE(e.LastName, '')), NULL, cc.UnitNumber,
    cc.Address1, cc.Address2, cc.City, cc.State, cc.ZipCode, cc.Country, NULL, NULL, NULL, NULL, NULL, NULL, NULL, cc.Address1, cc.Address2, cc.City, cc.State,
    (SELECT string_agg(m.Email, ';' ORDER BY m.IsPrimary DESC, m.EmailID) FROM Emails m WHERE m.RefType = 25 AND m.RefID = cc.ClientContactID AND NOT m.IsDeleted),
    false, false, false, false, true, NULL, 0, cl.ClientID, cl.DivisionID, 0
  FROM ClientContacts cc JOIN Clients cl ON cl.ClientID = cc.ClientID LEFT JOIN Employees e ON e.EmployeeID = cl.ManagerID
  WHERE COALESCE($7, false) AND NOT COALESCE(cc.IsDeleted, false) AND shell_RecipientScope(cl.ClientID, cl.DivisionID, $1, $2, $3)
    AND shell_ClientContactListed(cc.ClientContactID, CASE WHEN COALESCE($8, false) THEN 0 ELSE $9 END, false)
  UNION ALL
  SELECT 14, v.VendorID, v.CompanyName::text, NULL, NULL, NULL, NULL, NULL, NULL, NULL, v.Address1, v.Address2, v.City, v.State, v.Zip, v.Country,
    NULL, NULL, NULL, NULL, NULL, NULL, NULL, v.Address1, v.Address2, v.City, v.State, v.Email, false, false, false, false, true, NULL, 0, 0, 0, 0
  FROM Vendors v
  WHERE COALESCE($11, false) AND NOT v.IsDeleted
    AND (COALESCE($1, 0) = 0 AND COALESCE($2, 0) = 0 AND COALESCE($3, 0) = 0
         OR EXISTS (SELECT 1 FROM VendorAssignments a JOIN Clients cl ON cl.ClientID = a.RefID WHERE a.VendorID = v.VendorID AND a.RefType = 1
                      AND NOT COALESCE(a.DoNotAllow, false) AND shell_RecipientScope(cl.ClientID, cl.DivisionID, $1, $2, $3)))
    AND (NOT (COALESCE($12, false) OR COALESCE($13, false))
         OR EXISTS (SELECT 1 FROM VendorInsurance i WHERE i.VendorID = v.VendorID AND NOT i.IsDeleted
                      AND ($12 AND i.ExpirationDate < CURRENT_DATE OR $13 AND i.ExpirationDate >= CURRENT_DATE AND i.ExpirationDate <= CURRENT_DATE + COALESCE($14, 0))))
  ORDER BY 1, 7, 9, 3
$$;

-- "EXEC LoadEmailAlertRecipients2 ..." (the same arguments) -> the same recipients.
CREATE OR REPLACE FUNCTION LoadEmailAlertRecipients2(GroupID integer, ClientID integer, DivisionID integer, Owners boolean, AllOwners boolean,
  Occupants boolean, ClientContacts boolean, AllClientContacts boolean, ClientContactGroupID integer, ClientContactGroupName varchar, Vendors boolean,
  ExpiredInsurance boolean, ExpiringInsurance boolean, ExpiringDays integer, ACHFilter integer, DistrictNumber varchar, UserID integer, ThirdParty boolean)
RETURNS SETOF shell_RecipientRows
LANGUAGE sql STABLE AS $$ SELECT * FROM LoadEmailAlertRecipients($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18) $$;

-- "EXEC LoadSendLetterRecipients ..." (the same arguments) -> the recipients of a letter, in the same order, as SendLetterRecipient
-- reads them: homeowners as contacts (RefType 24), each with its whole mailing address, its mailing matrix choices
-- (GetMailMatrixSettingsForID) and, for a homeowner, its account's number and balance.
DROP FUNCTION IF EXISTS LoadSendLetterRecipients(integer, integer, integer, boolean, boolean, boolean, boolean, boolean, integer, varchar, boolean,
  boolean, boolean, integer, integer, varchar, integer, boolean);
CREATE OR REPLACE FUNCTION LoadSendLetterRecipients(p_GroupID integer, p_ClientID integer, p_DivisionID integer, Owners boolean, AllOwners boolean,
  Occupants boolean, ClientContacts boolean, AllClientContacts boolean, ClientContactGroupID integer, ClientContactGroupName varchar, Vendors boolean,
  ExpiredInsurance boolean, ExpiringInsurance boolean, ExpiringDays integer, ACHFilter integer, DistrictNumber varchar, UserID integer, ThirdParty boolean)
RETURNS TABLE (RefType integer, RefID integer, DisplayName text, FirstName varchar, LastName varchar, InCareOf varchar, ClientID integer,
  ClientName varchar, LotNumber varchar, UnitAddress1 varchar, UnitAddress2 varchar, UnitCity varchar, UnitState varchar, UnitZipCode varchar,
  UnitUnitNumber varchar, UnitCountry varchar, MailingAddress1 varchar, MailingAddress2 varchar, MailingCity varchar, MailingState varchar,
  MailingZipCode varchar, MailingUnitNumber varchar, MailingCountry varchar, Emails text, IsOwner boolean, IsOccupant boolean, IsRenter boolean,
  Is3rdParty boolean, MailingMatrix text, CurrentBalance numeric, AccountNumber varchar)
LANGUAGE sql STABLE AS $$
  SELECT CASE r.RefType WHEN 0 THEN 24 ELSE r.RefType END, r.RefID, r.DisplayName, r.FirstName, r.LastName, r.InCareOf, r.ClientID, r.ClientName,
    r.LotNumber, r.UnitAddress1, r.UnitAddress2, r.UnitCity, r.UnitState, r.UnitZipCode, r.UnitUnitNumber, r.UnitCountry,
    r.MailingAddress1, r.MailingAddress2, r.MailingCity, r.MailingState, CASE WHEN c.ContactID IS NULL OR c.SameAsUnit THEN r.ZipCode ELSE c.ZipCode END,
    CASE WHEN c.ContactID IS NULL OR c.SameAsUnit THEN r.UnitNumber ELSE c.UnitNumber END, CASE WHEN c.ContactID IS NULL OR c.SameAsUnit THEN r.Country ELSE c.Country END,
    r.Emails, r.IsOwner, r.IsOccupant, r.IsRenter, r.Is3rdParty, GetMailMatrixSettingsForID(r.RefID, CASE r.RefType WHEN 0 THEN 24 ELSE r.RefType END),
    CASE WHEN a.UnitAccountID IS NOT NULL THEN ua_balance(a.UnitAccountID) END, a.AccountNumber
  FROM LoadEmailAlertRecipients($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18) WITH ORDINALITY r
    LEFT JOIN Contacts c ON r.RefType = 0 AND c.ContactID = r.RefID LEFT JOIN UnitAccounts a ON r.RefType = 0 AND a.UnitAccountID = r.UnitAccountID
  ORDER BY r.ordinality
$$;

-- ===== Web portal settings (frmCaliberWebClientWizard, CaliberWebSettingsWizardHelper) =====

-- frmCaliberWebClientWizard: "EXEC [SaveCaliberWebSetting] clientID, use, userID" switches the client's web portal on or off.
CREATE OR REPLACE FUNCTION SaveCaliberWebSetting(ClientID integer, UseCaliberWeb boolean, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Clients c SET UseCaliberWeb = $2 WHERE c.ClientID = $1
$$;

-- CaliberWebSettingsWizardHelper: LoadCaliberWebSettingsForContactGroup @ContactGroupID -> the group's portal sections.
CREATE OR REPLACE FUNCTION LoadCaliberWebSettingsForContactGroup(ContactGroupID integer) RETURNS SETOF CaliberWebContactGroupSettings
LANGUAGE sql STABLE AS $$
  SELECT * FROM CaliberWebContactGroupSettings s WHERE s.GroupID = $1 ORDER BY s.SettingID
$$;

-- ===== Company settings lists and logs =====

-- frmManagementCompanySettings: [LoadLanguages] -> LanguageId, Name, ShowOrder, Available.
CREATE OR REPLACE FUNCTION LoadLanguages() RETURNS TABLE (LanguageId integer, Name varchar, ShowOrder integer, Available boolean)
LANGUAGE sql STABLE AS $$
  SELECT l.LanguageId, l.Name, l.ShowOrder, l.Available FROM Languages l ORDER BY l.ShowOrder, l.Name
$$;

-- frmManagementCompanySettings.SaveLanguages: "UpdateLaguanges" (@AvailableLanguagesIDs, @UnavailableLanguagesIDs: tables
-- of language IDs) marks the checked languages available and the others not.
CREATE OR REPLACE FUNCTION UpdateLaguanges(p_AvailableLanguagesIDs integer[], p_UnavailableLanguagesIDs integer[]) RETURNS void
LANGUAGE sql AS $$
  UPDATE Languages l SET Available = l.LanguageId = ANY ($1) WHERE l.LanguageId = ANY ($1) OR l.LanguageId = ANY ($2)
$$;

-- Data.GroupCostCenters: "EXEC [LoadGroupCostCenters]" -> GroupID, CostCenterID of each group, with its cost center's
-- number and name (GetGroupCostCenterName).
DROP FUNCTION IF EXISTS LoadGroupCostCenters();
CREATE OR REPLACE FUNCTION LoadGroupCostCenters() RETURNS TABLE (GroupID integer, CostCenterID integer, CostCenterNumber integer, CostCenterName varchar)
LANGUAGE sql STABLE AS $$
  SELECT g.GroupID, g.CostCenterID, cc.CostCenterNumber, cc.CostCenterName
  FROM Groups g LEFT JOIN CostCenters cc ON cc.CostCenterID = g.CostCenterID WHERE NOT g.IsDeleted ORDER BY g.GroupID
$$;

-- frmMain (lockbox import): "EXEC [LoadUnitAccountDisplayNames] <ClientID>" -> UnitAccountID, DisplayName of the client's
-- accounts (the primary contact's name).
CREATE OR REPLACE FUNCTION LoadUnitAccountDisplayNames(ClientID integer) RETURNS TABLE (UnitAccountID integer, DisplayName text)
LANGUAGE sql STABLE AS $$
  SELECT a.UnitAccountID, (SELECT COALESCE(c.DisplayName, trim(COALESCE(c.FirstName, '') || ' ' || COALESCE(c.LastName, '')))
                           FROM LinkContactToUnitAccount l JOIN Contacts c ON c.ContactID = l.ContactID
                           WHERE l.UnitAccountID = a.UnitAccountID AND NOT l.IsDeleted ORDER BY l.IsPrimary DESC, c.ContactID LIMIT 1)::text
  FROM UnitAccounts a WHERE a.ClientID = $1 AND NOT a.IsDeleted ORDER BY a.UnitAccountID
$$;

-- ErrorReporting.Functions: [InsertGeneralErrorLog] @RefType, @RefID, @ErrorMessage, @StackTrace, @AdditionalInfo, @UserID,
-- @MachineName, @MachineUser records the error.
CREATE OR REPLACE FUNCTION InsertGeneralErrorLog(RefType integer, RefID integer, ErrorMessage text, StackTrace text, AdditionalInfo text,
  UserID integer, MachineName varchar, MachineUser varchar) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO GeneralErrorLog (RefType, RefID, ErrorMessage, StackTrace, AdditionalInfo, UserID, MachineName, MachineUser)
  VALUES ($1, $2, $3, $4, $5, $6, $7, $8)
$$;


-- frmMgmtClientListing / frmBillingPreviewDX: "EXEC LoadClientsNew <DivisionID>, <ClientID>, <UserID>" -> the clients' rows
-- (ClientID, ClientName, ParentType, ParentID, Inactive ...), all of them for 0, 0.
CREATE OR REPLACE FUNCTION LoadClientsNew(DivisionID integer, ClientID integer, UserID integer) RETURNS SETOF Clients
LANGUAGE sql STABLE AS $$
  SELECT * FROM Clients c WHERE NOT c.IsDeleted AND ($1 = 0 OR c.DivisionID = $1) AND ($2 = 0 OR c.ClientID = $2) ORDER BY c.ClientName
$$;

-- frmSearch.LoadCustomFieldSearchTypes: "EXEC [LoadCFSearchTypes]" -> each search type with the custom fields under it
-- (SearchTypeID, SearchTypeName, CFID, CFDisplayName, CFDataType; no data row: CFDataID, CFValue, RefID, RefType empty).
CREATE OR REPLACE FUNCTION LoadCFSearchTypes()
RETURNS TABLE (SearchTypeID integer, SearchTypeName varchar, CFID integer, CFDisplayName text, CFDataType integer, CFDataID integer, CFValue text,
  RefID integer, RefType integer)
LANGUAGE sql STABLE AS $$
  SELECT s.ID, s.SearchTypeName, t.ID, t.CFDisplayName, t.CFDataType, NULL::integer, NULL::text, NULL::integer, NULL::integer
  FROM CFSearchTypes s JOIN CFTypes t ON t.CFSearchTypeID = s.ID AND NOT t.IsDeleted WHERE NOT s.IsDeleted ORDER BY s.SearchTypeName, t.CFDisplayName
$$;

-- ===== Homes, posting codes =====

-- DataCore.Units.LoadFull (drive order, unit selection): "EXEC LoadFull_Units <GroupID>" -> the group's homes, whole rows (Unit(row)).
CREATE OR REPLACE FUNCTION LoadFull_Units(GroupID integer) RETURNS SETOF UnitDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM UnitDetail u WHERE u.GroupID = $1 AND NOT u.IsDeleted ORDER BY u.DriveOrder, u.LotNumber, u.UnitID
$$;

-- Functions.GetPostingCodeFromID and the posting screens: "EXEC LoadPostingCode <PostingCodeID>" -> the code's row.
CREATE OR REPLACE FUNCTION LoadPostingCode(PostingCodeID integer) RETURNS SETOF PostingCodeDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM PostingCodeDetail pc WHERE pc.PostingCodeID = $1
$$;

-- CaliberData.PostingCode.Save: SavePostingCode @PostingCodeID .. @UserID, @NewID out (last) adds or changes a posting code.
CREATE OR REPLACE FUNCTION SavePostingCode(PostingCodeID integer, PostingCode varchar, LineItemDescription varchar, DescriptionOfUse text,
  ACHFlag boolean, DebitGLAcctID integer, CreditGLAcctID integer, Type integer, CostCenterID integer, ClientID integer, Precedence integer,
  LockboxFlag boolean, RentsReceivedType boolean, RentalMgmtFeeCalculation boolean, LockboxCode varchar, AutoApplyFlag boolean,
  SystemHidden boolean, PaymentPostingCodeID integer, ApplicationPrecedence integer, AvoidApTransactions integer, UserID integer,
  OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE($1, 0) > 0 THEN
    UPDATE PostingCodes p SET PostingCode = $2, LineItemDescription = $3, DescriptionOfUse = $4, ACHFlag = $5, DebitGLAcctID = $6,
      CreditGLAcctID = $7, Type = $8, CostCenterID = $9, ClientID = $10, Precedence = $11, LockboxFlag = $12, RentsReceivedType = $13,
      RentalMgmtFeeCalculation = $14, LockboxCode = $15, AutoApplyFlag = $16, SystemHidden = $17, PaymentPostingCodeID = $18,
      ApplicationPrecedence = $19, AvoidApTransactions = COALESCE($20, 0) <> 0, ModifiedBy = $21, LastModified = now()
    WHERE p.PostingCodeID = $1;
    NewID := $1;
  ELSE
    INSERT INTO PostingCodes (PostingCode, LineItemDescription, DescriptionOfUse, ACHFlag, DebitGLAcctID, CreditGLAcctID, Type, CostCenterID,
      ClientID, Precedence, LockboxFlag, RentsReceivedType, RentalMgmtFeeCalculation, LockboxCode, AutoApplyFlag, SystemHidden,
      PaymentPostingCodeID, ApplicationPrecedence, AvoidApTransactions, CreatedBy, LastModified)
    VALUES ($2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18, $19, COALESCE($20, 0) <> 0, $21, now())
    RETURNING PostingCodes.PostingCodeID INTO NewID;
  END IF;
END $$;

-- CaliberData.PostingCode.Save: "EXEC CPG_SetPostingCode <PostingCodeID>, <PaymentGateway 1|0>" marks the code for the payment gateway.
CREATE OR REPLACE FUNCTION CPG_SetPostingCode(PostingCodeID integer, PaymentGateway integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE PostingCodes p SET PaymentGateway = COALESCE($2, 0) <> 0 WHERE p.PostingCodeID = $1
$$;

-- ===== Demo data, field codes =====

-- frmEditDemoData: "EXEC UpdateFieldCode <DemoData>, <ID>" keeps the code's new demo value.
CREATE OR REPLACE FUNCTION UpdateFieldCode(DemoData text, ID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE FieldCodes f SET DemoData = $1 WHERE f.FieldCodeID = $2
$$;

-- ===== Mail matrix =====

-- MailingMatrixSetting.Save / MailingMatrixItem.Save: SaveMailingMatrixSetting @MailingMatrixID, @Mail, @Email, @UserType, @RefID,
-- @UserID keeps one user's choice for one kind of correspondence (RefID -1: the item's own default).
CREATE OR REPLACE FUNCTION SaveMailingMatrixSetting(MailingMatrixID integer, Mail boolean, Email boolean, UserType integer, RefID integer,
  UserID integer) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE MailingMatrixSettings s SET Mail = $2, Email = $3, ModifiedBy = $6, LastModified = now()
  WHERE s.MailingMatrixID = $1 AND s.UserType = $4 AND s.RefID = $5;
  IF NOT FOUND THEN
    INSERT INTO MailingMatrixSettings (MailingMatrixID, Mail, Email, UserType, RefID, ModifiedBy, LastModified) VALUES ($1, $2, $3, $4, $5, $6, now());
  END IF;
END $$;

-- frmMMResetTool: [ResetMailMatrixToDefaults] @ClientID, @MailingMatrixID, @Ownership (0 all, 1 owners, 2 non owners), @UserRefID
-- sets the client's homeowner contacts' choice for that correspondence to the defaults of their kind (ContactMailMatrixDefaults:
-- 1 primary owner, 2 owner, 3 non owner), or to the item's own default where none is kept.
CREATE OR REPLACE FUNCTION ResetMailMatrixToDefaults(ClientID integer, MailingMatrixID integer, Ownership integer, UserRefID integer) RETURNS void
LANGUAGE plpgsql AS $$
DECLARE r record; v_mask integer;
BEGIN
  FOR r IN SELECT l.ContactID, bool_or(l.IsPrimary AND l.IsOwner) AS prim, bool_or(l.IsOwner) AS own
           FROM LinkContactToUnitAccount l JOIN UnitAccounts a ON a.UnitAccountID = l.UnitAccountID
           WHERE a.ClientID = $1 AND NOT a.IsDeleted AND NOT l.IsDeleted GROUP BY l.ContactID LOOP
    CONTINUE WHEN ($3 = 1 AND NOT r.own) OR ($3 = 2 AND r.own);
    SELECT COALESCE((SELECT d.DefaultBitMask FROM ContactMailMatrixDefaults d WHERE d.CorrespondenceTypeID = $2
                       AND d.ContactType = CASE WHEN r.prim THEN 1 WHEN r.own THEN 2 ELSE 3 END ORDER BY d.ID LIMIT 1),
                    (SELECT i.DefaultBitMask FROM MailingMatrixItems i WHERE i.MailingMatrixID = $2), 0) INTO v_mask;
    PERFORM SaveMailingMatrixSetting($2, (v_mask & 1) <> 0, (v_mask & 2) <> 0, 0, r.ContactID, $4);
  END LOOP;
END $$;

-- frmPhoneEmailTool: "EXEC [SetPhoneEmailOptions] <ClientID>, <0 phone | 1 email>, <Action>, <PhoneTypeID>, <Ownership>, <UserRefID>" on the
-- client's homeowner contacts (Ownership 0 all, 1 owners, 2 non owners). Phones: 0 makes the contact's phone of that type its primary
-- one, 1 clears primary on phones of that type. E-mails: 2 makes the first address primary, 3 clears primary, 4 / 5 set / clear the
-- addresses' use in the mail matrix.
CREATE OR REPLACE FUNCTION SetPhoneEmailOptions(ClientID integer, Kind integer, Action integer, TypeID integer, Ownership integer, UserRefID integer)
RETURNS void
LANGUAGE plpgsql AS $$
DECLARE v_ids integer[];
BEGIN
  SELECT array_agg(x.ContactID) INTO v_ids FROM (
    SELECT l.ContactID, bool_or(l.IsOwner) AS own FROM LinkContactToUnitAccount l JOIN UnitAccounts a ON a.UnitAccountID = l.UnitAccountID
    WHERE a.ClientID = $1 AND NOT a.IsDeleted AND NOT l.IsDeleted GROUP BY l.ContactID) x
  WHERE $5 = 0 OR ($5 = 1 AND x.own) OR ($5 = 2 AND NOT x.own);
  IF v_ids IS NULL THEN RETURN; END IF;
  IF $2 = 0 THEN
    IF $3 = 0 THEN
      UPDATE Phones p SET IsPrimary = (p.PhoneTypeID = $4)
      WHERE p.RefType = 24 AND p.RefID = ANY (v_ids) AND NOT p.IsDeleted
        AND EXISTS (SELECT 1 FROM Phones q WHERE q.RefType = 24 AND q.RefID = p.RefID AND q.PhoneTypeID = $4 AND NOT q.IsDeleted);
    ELSE
      UPDATE Phones p SET IsPrimary = false WHERE p.RefType = 24 AND p.RefID = ANY (v_ids) AND p.PhoneTypeID = $4 AND NOT p.IsDeleted;
    END IF;
  ELSIF $3 = 2 THEN
    UPDATE Emails e SET IsPrimary = (e.EmailID = (SELECT min(f.EmailID) FROM Emails f WHERE f.RefType = 24 AND f.RefID = e.RefID AND NOT f.IsDeleted))
    WHERE e.RefType = 24 AND e.RefID = ANY (v_ids) AND NOT e.IsDeleted AND NOT EXISTS (SELECT 1 FROM Emails f WHERE f.RefType = 24 AND f.RefID = e.RefID AND f.IsPrimary AND NOT f.IsDeleted);
  ELSIF $3 IN (3, 4, 5) THEN
    UPDATE Emails e SET IsPrimary = CASE WHEN $3 = 3 THEN false ELSE e.IsPrimary END,
      UseInMailMatrix = CASE $3 WHEN 4 THEN true WHEN 5 THEN false ELSE e.UseInMailMatrix END
    WHERE e.RefType = 24 AND e.RefID = ANY (v_ids) AND NOT e.IsDeleted;
  END IF;
END $$;

-- ===== Web site settings: folders, documents, links =====

-- frmCaliberWebClient / frmCaliberWebMaster: "EXEC CaliberWeb_LoadLinkNodes <ClientID>" -> the link folders (HierarchyType 1) as
-- the client shows them (its own order, showing and security; IsGlobal for the master folders); with 0, the master folders.
CREATE OR REPLACE FUNCTION CaliberWeb_LoadLinkNodes(ClientID integer)
RETURNS TABLE (IsGlobal boolean, CategoryID integer, ClientID integer, HierarchyType integer, ParentID integer, CategoryType integer, CategoryName varchar,
  DisplayOrder integer, Show boolean, AuthType integer)
LANGUAGE sql STABLE AS $$
  SELECT h.ClientID = 0, h.CategoryID, h.ClientID, h.HierarchyType, h.ParentID, h.CategoryType, h.CategoryName::varchar, e.DisplayOrder, e.Show, e.AuthType
  FROM CaliberWebHierarchy_ClientExceptions e JOIN CaliberWebHierarchy h ON h.CategoryID = e.CategoryID
  WHERE $1 <> 0 AND e.ClientID = $1 AND h.HierarchyType = 1
  UNION ALL
  SELECT true, h.CategoryID, h.ClientID, h.HierarchyType, h.ParentID, h.CategoryType, h.CategoryName::varchar, h.DisplayOrder, h.Show, h.AuthType
  FROM CaliberWebHierarchy h WHERE $1 = 0 AND h.ClientID = 0 AND h.HierarchyType = 1
  ORDER BY 8, 2
$$;

-- frmCaliberWebClient: "EXEC CaliberWeb_LoadWebLinks <ClientID>, <CategoryID>" -> the folder's links (the client's own and the
-- master ones), in order.
CREATE OR REPLACE FUNCTION CaliberWeb_LoadWebLinks(ClientID integer, CategoryID integer) RETURNS SETOF WebLinks
LANGUAGE sql STABLE AS $$
  SELECT * FROM WebLinks l WHERE l.CategoryID = $2 AND (l.ClientID = $1 OR COALESCE(l.ClientID, 0) = 0) AND NOT COALESCE(l.IsDeleted, false)
  ORDER BY l.DisplayOrder, l.WebLinkID
$$;

-- frmCaliberWebClient / Wizard / Master: "EXEC CaliberWeb_LoadDocs <ClientID>, <CategoryID>" -> the documents filed in the folder
-- for the client (0: the master documents): the Document's columns (Document(DataRow) reads them) and the filing, in the
-- order the forms' Add fills a new row of the grid's table (ItemArray).
DROP FUNCTION IF EXISTS CaliberWeb_LoadDocs(integer, integer);
CREATE OR REPLACE FUNCTION CaliberWeb_LoadDocs(ClientID integer, CategoryID integer)
RETURNS TABLE (DocumentID integer, ItemType integer, ItemID integer, DocTitle varchar, Extension varchar, DocPath text, AddedBy varchar,
  UploadDate timestamp, DocType integer, DisplayOrder integer, DisplayOnWeb boolean, UniqueName varchar, CreatedBy integer, DocSize integer,
  WebDocID integer, Web boolean, Resale boolean)
LANGUAGE sql STABLE AS $$
  SELECT d.DocumentID, d.ItemType, d.ItemID, d.DocTitle::varchar, d.Extension::varchar, d.DocPath, d.AddedBy::varchar, d.UploadDate, d.DocType,
    w.DisplayOrder, d.DisplayOnWeb, d.UniqueName::varchar, d.CreatedBy, COALESCE(length(d.DocBLOB), 0), w.WebDocID, w.Web, w.Resale
  FROM WebDocs w JOIN Documents d ON d.DocumentID = w.DocID AND NOT d.IsDeleted
  WHERE COALESCE(w.ClientID, 0) = $1 AND w.CategoryID = $2 AND NOT w.IsDeleted
  ORDER BY w.DisplayOrder, d.DocTitle
$$;

-- frmCaliberWebClient / Master (a folder cut and dropped): "EXEC CaliberWebHierarchy_AdjustDisplayOrder <ParentID>, <CategoryID>,
-- <NewOrder>, <UserID>" files the folder under its new parent at that place and numbers the parent's folders again.
CREATE OR REPLACE FUNCTION CaliberWebHierarchy_AdjustDisplayOrder(ParentID integer, CategoryID integer, NewOrder integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE CaliberWebHierarchy h SET ParentID = $1, DisplayOrder = $3, LastModified = now(), ModifiedBy = $4 WHERE h.CategoryID = $2;
  UPDATE CaliberWebHierarchy h SET DisplayOrder = o.n
  FROM (SELECT x.CategoryID, row_number() OVER (ORDER BY x.DisplayOrder, x.CategoryID <> $2, x.CategoryID) - 1 AS n
        FROM CaliberWebHierarchy x WHERE x.ParentID = $1) o
  WHERE h.CategoryID = o.CategoryID;
$$;

-- frmCaliberWebClient / Wizard: "EXEC ReCalcDisplayOrdersForCaliberWebHierarchyAndFiles <CategoryID>, <ClientID>" numbers the folder's
-- sub folders (the client's order of them) and its documents for the client again, from 0.
CREATE OR REPLACE FUNCTION ReCalcDisplayOrdersForCaliberWebHierarchyAndFiles(CategoryID integer, ClientID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE CaliberWebHierarchy_ClientExceptions e SET DisplayOrder = o.n
  FROM (SELECT x.ID, row_number() OVER (ORDER BY x.DisplayOrder, x.ID) - 1 AS n FROM CaliberWebHierarchy_ClientExceptions x
        JOIN CaliberWebHierarchy h ON h.CategoryID = x.CategoryID WHERE h.ParentID = $1 AND x.ClientID = $2) o
  WHERE e.ID = o.ID;
  UPDATE CaliberWebHierarchy h SET DisplayOrder = o.n
  FROM (SELECT x.CategoryID, row_number() OVER (ORDER BY x.DisplayOrder, x.CategoryID) - 1 AS n FROM CaliberWebHierarchy x
        WHERE x.ParentID = $1 AND x.ClientID = $2) o
  WHERE h.CategoryID = o.CategoryID;
  UPDATE WebDocs w SET DisplayOrder = o.n
  FROM (SELECT x.WebDocID, row_number() OVER (ORDER BY x.DisplayOrder, x.WebDocID) - 1 AS n FROM WebDocs x
        WHERE x.CategoryID = $1 AND COALESCE(x.ClientID, 0) = $2 AND NOT x.IsDeleted) o
  WHERE w.WebDocID = o.WebDocID;
$$;

-- frmCaliberWebClient / Wizard / Master: "EXEC DeleteCaliberWebDocumentFolder <CategoryID>, <HierarchyType>, <UserID>" removes the folder
-- and every folder under it, their client settings, and takes the documents (links) filed in them off the web site.
CREATE OR REPLACE FUNCTION DeleteCaliberWebDocumentFolder(CategoryID integer, HierarchyType integer, UserID integer) RETURNS void
LANGUAGE plpgsql AS $$
DECLARE v_ids integer[];
BEGIN
  WITH RECURSIVE t(CategoryID, Depth) AS (SELECT $1, 0 UNION ALL
    SELECT h.CategoryID, t.Depth + 1 FROM CaliberWebHierarchy h JOIN t ON h.ParentID = t.CategoryID WHERE t.Depth < 50)
  SELECT array_agg(DISTINCT t.CategoryID) INTO v_ids FROM t;
  IF $2 = 1 THEN
    UPDATE WebLinks l SET IsDeleted = true, ModifiedBy = $3, LastModified = now() WHERE l.CategoryID = ANY (v_ids);
  ELSE
    UPDATE WebDocs w SET IsDeleted = true WHERE w.CategoryID = ANY (v_ids);
  END IF;
  DELETE FROM CaliberWebHierarchy_ClientExceptions e WHERE e.CategoryID = ANY (v_ids);
  DELETE FROM CaliberWebHierarchy h WHERE h.CategoryID = ANY (v_ids);
END $$;

-- frmCaliberWebClient / Master (a document dropped into a folder): "EXEC [UpdateWebDocCategoryID] <WebDocID>, <CategoryID>" files it there.
CREATE OR REPLACE FUNCTION UpdateWebDocCategoryID(WebDocID integer, CategoryID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE WebDocs w SET CategoryID = $2 WHERE w.WebDocID = $1
$$;

-- frmCaliberWebClient / Master: "EXEC [GetSingleWebDocByID] <WebDocID>" -> the filing: ClientID, DocID, AuthType, Web, Resale.
CREATE OR REPLACE FUNCTION GetSingleWebDocByID(WebDocID integer) RETURNS SETOF WebDocs
LANGUAGE sql STABLE AS $$
  SELECT * FROM WebDocs w WHERE w.WebDocID = $1
$$;

-- frmCaliberWebClient / Master (a document copied into a folder): "EXEC [CreateWebDocCopy] <ClientID>, <DocID>, <CategoryID>, <AuthType>,
-- <Web>, <Resale>, <DisplayOrder>, <UserID>" files the document in the folder too.
CREATE OR REPLACE FUNCTION CreateWebDocCopy(ClientID integer, DocID integer, CategoryID integer, AuthType integer, Web boolean, Resale boolean,
  DisplayOrder integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO WebDocs (ClientID, DocID, CategoryID, AuthType, Web, Resale, DisplayOrder, CreatedBy) VALUES ($1, $2, $3, $4, $5, $6, $7, $8)
$$;

-- frmCaliberWebClient.2 / CaliberWebSettingsWizardHelper: "EXEC SyncCaliberWebGlobalNodesWithClient <ClientID>" gives the client its own
-- settings (order, showing, security) for each master folder it doesn't have yet.
CREATE OR REPLACE FUNCTION SyncCaliberWebGlobalNodesWithClient(ClientID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO CaliberWebHierarchy_ClientExceptions (CategoryID, ClientID, DisplayOrder, Show, AuthType)
  SELECT h.CategoryID, $1, h.DisplayOrder, h.Show, h.AuthType FROM CaliberWebHierarchy h
  WHERE h.ClientID = 0 AND NOT EXISTS (SELECT 1 FROM CaliberWebHierarchy_ClientExceptions e WHERE e.CategoryID = h.CategoryID AND e.ClientID = $1)
$$;

-- frmCaliberWebMaster: "EXEC SyncCaliberWebGlobalNodesWithAllActiveClients" does the same for every active client on the web site.
CREATE OR REPLACE FUNCTION SyncCaliberWebGlobalNodesWithAllActiveClients() RETURNS void
LANGUAGE sql AS $$
  SELECT SyncCaliberWebGlobalNodesWithClient(c.ClientID) FROM Clients c WHERE NOT c.IsDeleted AND NOT COALESCE(c.Inactive, false) AND COALESCE(c.UseCaliberWeb, false);
$$;

-- frmCaliberWebClientWizard / Master: "EXEC SetClientCaliberWebProvider <ProviderID>, <ClientID>": 0 removes the client's provider,
-- another id sets it.
CREATE OR REPLACE FUNCTION SetClientCaliberWebProvider(ProviderID integer, ClientID integer) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM ClientCaliberWebProviders p WHERE p.ClientID = $2 AND ($1 = 0 OR p.ProviderID = $1);
  INSERT INTO ClientCaliberWebProviders (ClientID, ProviderID) SELECT $2, $1 WHERE $1 <> 0;
$$;

-- CaliberWebSettingsWizardHelper: [LoadCaliberPortalSettingsPaymentProviders] @ListOfIDs (ids joined by commas) -> ProviderID, ProviderName.
CREATE OR REPLACE FUNCTION LoadCaliberPortalSettingsPaymentProviders(ListOfIDs varchar) RETURNS SETOF CaliberWebPaymentProviders
LANGUAGE sql STABLE AS $$
  SELECT * FROM CaliberWebPaymentProviders p
  WHERE p.ProviderID::text = ANY (SELECT trim(x) FROM unnest(string_to_array(COALESCE($1, ''), ',')) x) ORDER BY p.ProviderName
$$;

-- frmCaliberWebInvoiceSettings (type 0) / frmCaliberWebMaster (type 1): LoadCustomNote @Type -> the note (a scalar).
CREATE OR REPLACE FUNCTION LoadCustomNote(Type integer) RETURNS TABLE (CustomNote text)
LANGUAGE sql STABLE AS $$
  SELECT n.CustomNote FROM CustomNotes n WHERE n.Type = $1
$$;

-- SaveCustomNote @Type, @CustomNote keeps the note.
CREATE OR REPLACE FUNCTION SaveCustomNote(Type integer, CustomNote text) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO CustomNotes (Type, CustomNote) VALUES ($1, $2) ON CONFLICT (Type) DO UPDATE SET CustomNote = EXCLUDED.CustomNote
$$;

-- ===== Web site logins of homeowner contacts =====

-- The user name a contact's person (1 or 2) gets: first initial and last name, lower case, made unique among the logins with a number.
CREATE OR REPLACE FUNCTION shell_contact_username(ContactID integer, Person integer) RETURNS varchar
LANGUAGE plpgsql STABLE AS $$
DECLARE base varchar; n integer := 1; v varchar;
BEGIN
  SELECT lower(regexp_replace(left(COALESCE(CASE WHEN $2 = 2 THEN c.FirstName2 ELSE COALESCE(c.FirstName1, c.FirstName) END, ''), 1)
           || COALESCE(CASE WHEN $2 = 2 THEN c.LastName2 ELSE COALESCE(c.LastName1, c.LastName) END, ''), '[^A-Za-z0-9]', '', 'g'))
  INTO base FROM Contacts c WHERE c.ContactID = $1;
  IF COALESCE(base, '') = '' THEN base := 'contact' || $1; END IF;
  v := base;
  WHILE EXISTS (SELECT 1 FROM Logins l WHERE lower(l.Username) = v AND NOT l.IsDeleted AND NOT (l.UserType = 24 AND l.RefID = $1)) LOOP
    v := base || n; n := n + 1;
  END LOOP;
  RETURN v;
END $$;

-- Functions.GenerateUIDPasswordForContact: "EXEC GenerateUIDPWDForContact <ContactID>, <Person1or2>" -> Username, Password (plain; the program
-- encrypts it) for the contact's first or second person.
CREATE OR REPLACE FUNCTION GenerateUIDPWDForContact(ContactID integer, Person1or2 integer) RETURNS TABLE (Username varchar, Password varchar)
LANGUAGE sql VOLATILE AS $$
  SELECT shell_contact_username(c.ContactID, $2), substr(md5(random()::text || clock_timestamp()::text), 1, 8)::varchar
  FROM Contacts c WHERE c.ContactID = $1
$$;

-- frmCaliberWebClient / frmCaliberWebSettings: "EXEC GetContactsWithoutUIDPWDs <ClientID>" -> the client's homeowner contacts that have no web
-- site login yet, each with a user name and a password (plain) to give it: ContactID, Username, Password, LoginID.
CREATE OR REPLACE FUNCTION GetContactsWithoutUIDPWDs(ClientID integer) RETURNS TABLE (ContactID integer, Username varchar, Password varchar, LoginID integer)
LANGUAGE sql VOLATILE AS $$
  SELECT c.ContactID, shell_contact_username(c.ContactID, 1), substr(md5(random()::text || c.ContactID || clock_timestamp()::text), 1, 8)::varchar, 0
  FROM Contacts c
  WHERE NOT c.IsDeleted AND COALESCE(c.LoginID1, 0) = 0
    AND EXISTS (SELECT 1 FROM LinkContactToUnitAccount l JOIN UnitAccounts a ON a.UnitAccountID = l.UnitAccountID
                WHERE l.ContactID = c.ContactID AND a.ClientID = $1 AND NOT l.IsDeleted AND NOT a.IsDeleted)
  ORDER BY c.ContactID
$$;

-- frmCaliberWebClient / frmCaliberWebSettings (overwrite passwords): "EXEC DIAG_GetAllLoginsForClientID <ClientID>" -> the web site logins
-- of the client's homeowner contacts, each with a new password (plain): LoginID, Username, Password.
CREATE OR REPLACE FUNCTION DIAG_GetAllLoginsForClientID(ClientID integer) RETURNS TABLE (LoginID integer, Username varchar, Password varchar, OldPassword varchar)
LANGUAGE sql VOLATILE AS $$
  SELECT DISTINCT ON (g.LoginID) g.LoginID, g.Username, substr(md5(random()::text || g.LoginID || clock_timestamp()::text), 1, 8)::varchar, g.Password
  FROM Logins g JOIN Contacts c ON c.ContactID = g.RefID AND g.UserType = 24 AND g.LoginID IN (c.LoginID1, c.LoginID2)
  JOIN LinkContactToUnitAccount l ON l.ContactID = c.ContactID AND NOT l.IsDeleted
  JOIN UnitAccounts a ON a.UnitAccountID = l.UnitAccountID AND a.ClientID = $1 AND NOT a.IsDeleted
  WHERE NOT g.IsDeleted ORDER BY g.LoginID
$$;

-- "EXEC DIAG_GetLoginsWithBlankPasswords <ClientID>" -> the same for the logins that have a user name but no password.
CREATE OR REPLACE FUNCTION DIAG_GetLoginsWithBlankPasswords(ClientID integer) RETURNS TABLE (LoginID integer, Username varchar, Password varchar, OldPassword varchar)
LANGUAGE sql VOLATILE AS $$
  SELECT * FROM DIAG_GetAllLoginsForClientID($1) x WHERE COALESCE(x.Username, '') <> '' AND COALESCE(x.OldPassword, '') = ''
$$;

-- ===== Directory =====

-- frmCaliberWebClient / Master: "EXEC LoadDirectoryListingOptions <ClientID>, <ListingObjectType 24|25>, <ClientContactGroupID>" -> the
-- client's directory options for contacts (24) or a client contact group (25); the master ones (ClientID 0) where it has none.
CREATE OR REPLACE FUNCTION LoadDirectoryListingOptions(ClientID integer, ListingObjectType integer, ClientContactGroupID integer)
RETURNS SETOF DirectoryListingOptions
LANGUAGE sql STABLE AS $$
  SELECT * FROM DirectoryListingOptions o
  WHERE NOT COALESCE(o.IsDeleted, false) AND o.ListingObjectType = $2 AND COALESCE(o.ClientContactGroupID, 0) = $3
    AND o.ClientID = COALESCE((SELECT x.ClientID FROM DirectoryListingOptions x WHERE x.ClientID = $1 AND x.ListingObjectType = $2
                                 AND COALESCE(x.ClientContactGroupID, 0) = $3 AND NOT COALESCE(x.IsDeleted, false) LIMIT 1), 0)
  ORDER BY o.OptionID
$$;

-- frmCaliberWebClient (reset to master): "EXEC DeleteDirectoryListingsForClient <ClientID>, <UserID>" drops the client's own options.
CREATE OR REPLACE FUNCTION DeleteDirectoryListingsForClient(ClientID integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE DirectoryListingOptions o SET IsDeleted = true WHERE o.ClientID = $1 AND $1 <> 0
$$;

-- frmCaliberWebClient: "EXEC API2_GetDirectoryListing <ClientID>, <24 contacts | 25 client contacts>, <GroupID>, <Options>" -> the directory
-- as the options show it: the client's homeowner contacts (24) or the members of a client contact group (25) with name, address,
-- e-mail and phone.
CREATE OR REPLACE FUNCTION API2_GetDirectoryListing(ClientID integer, ListingObjectType integer, GroupID integer, Options integer)
RETURNS TABLE ("Name" text, "Address" text, "Email" text, "Phone" text)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT COALESCE(c.DisplayName, trim(COALESCE(c.FirstName, '') || ' ' || COALESCE(c.LastName, '')))::text,
    trim(COALESCE(u.Address1, '') || ' ' || COALESCE(u.City, '') || ' ' || COALESCE(u.State, '') || ' ' || COALESCE(u.ZipCode, ''))::text,
    c.Email1::text,
    (SELECT COALESCE(p.AreaCode || '-', '') || p.Number FROM Phones p WHERE p.RefType = 24 AND p.RefID = c.ContactID AND NOT p.IsDeleted
     ORDER BY p.IsPrimary DESC, p.PhoneID LIMIT 1)::text
  FROM Contacts c JOIN LinkContactToUnitAccount l ON l.ContactID = c.ContactID AND NOT l.IsDeleted
  JOIN UnitAccounts a ON a.UnitAccountID = l.UnitAccountID AND a.IsCurrent AND NOT a.IsDeleted JOIN Units u ON u.UnitID = a.UnitID
  WHERE $2 = 24 AND a.ClientID = $1 AND NOT c.IsDeleted
    AND NOT EXISTS (SELECT 1 FROM DirectoryOptOuts o WHERE o.RefType = 24 AND o.RefID = c.ContactID AND o.OptOutEntirely AND NOT o.IsDeleted)
  UNION ALL
  SELECT cc.Name::text, trim(COALESCE(cc.Address1, '') || ' ' || COALESCE(cc.City, '') || ' ' || COALESCE(cc.State, '') || ' ' || COALESCE(cc.ZipCode, ''))::text,
    NULL::text, NULL::text
  FROM ClientContacts cc
  WHERE $2 = 25 AND cc.ClientID = $1 AND NOT cc.IsDeleted
  ORDER BY 1
$$;

-- frmCaliberWebClient (directory settings): [LoadDirectoryClientSettings] @ClientID -> the client's settings rows (DirectorySetting(row)).
CREATE OR REPLACE FUNCTION LoadDirectoryClientSettings(ClientID integer) RETURNS SETOF DirectorySettings
LANGUAGE sql STABLE AS $$
  SELECT * FROM DirectorySettings s WHERE s.ClientID = $1 AND NOT s.IsDeleted ORDER BY s.Type, s.SettingsID
$$;

-- UtilityClasses.Directory.DirectorySetting.Save: [SaveDirectorySettings] @SettingsID .. @UserID, @NewID (in/out) -> the row's id.
CREATE OR REPLACE FUNCTION SaveDirectorySettings(SettingsID integer, SettingsLevel integer, SettingsType integer, RefID integer, ClientID integer,
  NameEnabled boolean, MailingAddressEnabled boolean, UnitAddressEnabled boolean, EmailEnabled boolean, PhoneNumberEnabled boolean,
  PhotoEnabled boolean, IsDeleted boolean, UserID integer, INOUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE($1, 0) > 0 THEN
    UPDATE DirectorySettings s SET SettingsLevel = $2, Type = $3, RefID = $4, ClientID = $5, NameEnabled = $6, MailingAddressEnabled = $7,
      UnitAddressEnabled = $8, EmailEnabled = $9, PhoneNumberEnabled = $10, PhotoEnabled = $11, IsDeleted = $12, ModifiedBy = $13, LastModified = now()
    WHERE s.SettingsID = $1;
    NewID := $1;
  ELSE
    INSERT INTO DirectorySettings (SettingsLevel, Type, RefID, ClientID, NameEnabled, MailingAddressEnabled, UnitAddressEnabled, EmailEnabled,
      PhoneNumberEnabled, PhotoEnabled, IsDeleted, ModifiedBy, LastModified)
    VALUES ($2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, now()) RETURNING DirectorySettings.SettingsID INTO NewID;
  END IF;
END $$;

-- ===== Homeowner contacts (CommonClasses.Contact) =====

-- Contact.LoadFamilyMembers: "EXEC LoadFamilyMembers <ContactID>" -> FamilyMemberID, ContactID, Name, DOB, DOBSet, Notes.
CREATE OR REPLACE FUNCTION LoadFamilyMembers(ContactID integer) RETURNS SETOF FamilyMembers
LANGUAGE sql STABLE AS $$
  SELECT * FROM FamilyMembers f WHERE f.ContactID = $1 AND NOT f.IsDeleted ORDER BY f.Name, f.FamilyMemberID
$$;

-- Contact.LoadPets: "EXEC LoadPets <ContactID>" -> PetID, ContactID, Name, Type, Breed, Size, LicenseNumber, Notes.
CREATE OR REPLACE FUNCTION LoadPets(ContactID integer) RETURNS SETOF Pets
LANGUAGE sql STABLE AS $$
  SELECT * FROM Pets p WHERE p.ContactID = $1 AND NOT COALESCE(p.IsDeleted, false) ORDER BY p.Name, p.PetID
$$;

-- Contact.LoadDirectoryOptOuts: "EXEC LoadDirectoryOptOuts <RefType>, <RefID>, <ContactGroupID>" -> OptOutID, RefType, RefID, ContactGroupID,
-- ColumnName, OptOutEntirely, OptOutType.
CREATE OR REPLACE FUNCTION LoadDirectoryOptOuts(RefType integer, RefID integer, ContactGroupID integer)
RETURNS TABLE (OptOutID integer, RefType integer, RefID integer, ContactGroupID integer, ColumnName varchar, OptOutEntirely boolean, OptOutType integer)
LANGUAGE sql STABLE AS $$
  SELECT o.ID, o.RefType, o.RefID, o.ContactGroupID, o.ColumnName, o.OptOutEntirely, o.OptOutType FROM DirectoryOptOuts o
  WHERE o.RefType = $1 AND o.RefID = $2 AND COALESCE(o.ContactGroupID, 0) = $3 AND NOT COALESCE(o.IsDeleted, false) ORDER BY o.ID
$$;

-- Contact.Save: ClearDirectoryOptOut @RefType, @RefID, @ContactGroupID clears the contact's opt-outs before they are written again.
CREATE OR REPLACE FUNCTION ClearDirectoryOptOut(RefType integer, RefID integer, ContactGroupID integer) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM DirectoryOptOuts o WHERE o.RefType = $1 AND o.RefID = $2 AND COALESCE(o.ContactGroupID, 0) = $3
$$;

-- Contact.LoadAlternateAddresses: LoadContactAlternateAddresses @ContactID -> the contact's other mailing addresses.
CREATE OR REPLACE FUNCTION LoadContactAlternateAddresses(ContactID integer) RETURNS SETOF ContactAlternateAddresses
LANGUAGE sql STABLE AS $$
  SELECT * FROM ContactAlternateAddresses a WHERE a.ContactID = $1 AND NOT COALESCE(a.IsDeleted, false) ORDER BY a.IsDefault DESC, a.AddressID
$$;

-- Contact.Save: SaveContact @ContactID .. @PreferredLanguageId, @NewID out (last) adds or changes a homeowner contact (the first person's
-- name also as FirstName / LastName, which the lists read).
CREATE OR REPLACE FUNCTION SaveContact(ContactID integer, Title1 varchar, FirstName1 varchar, MiddleInitial1 varchar, LastName1 varchar, Suffix1 varchar,
  Title2 varchar, FirstName2 varchar, MiddleInitial2 varchar, LastName2 varchar, Suffix2 varchar, Entity varchar, DisplayName varchar,
  SameAsUnit boolean, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar, Country varchar,
  AllowLogIn boolean, Username1 varchar, Password1 varchar, Username2 varchar, Password2 varchar, OK2Email boolean, SendLetter boolean,
  dtStart timestamp, dtEnd timestamp, DOB1 timestamp, DOB2 timestamp, DOB1Set boolean, DOB2Set boolean, AllowLogin2 boolean, LoginID1 integer,
  LoginID2 integer, Renter boolean, RentalStartDate timestamp, RentalEndDate timestamp, CompanyName varchar, ExternalKey varchar, OptOut boolean,
  InCareOf varchar, UserID integer, PreferredLanguageId integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE($1, 0) > 0 THEN
    UPDATE Contacts c SET Title1 = $2, FirstName1 = $3, MiddleInitial1 = $4, LastName1 = $5, Suffix1 = $6, Title2 = $7, FirstName2 = $8,
      MiddleInitial2 = $9, LastName2 = $10, Suffix2 = $11, Entity = $12, DisplayName = $13, SameAsUnit = $14, UnitNumber = $15, Address1 = $16,
      Address2 = $17, City = $18, State = $19, ZipCode = $20, Country = $21, AllowLogIn = $22, Username1 = $23, Password1 = $24, Username2 = $25,
      Password2 = $26, OK2Email = $27, SendLetter = $28, dtStart = $29, dtEnd = $30, DOB1 = $31, DOB2 = $32, DOB1Set = $33, DOB2Set = $34,
      AllowLogin2 = $35, LoginID1 = $36, LoginID2 = $37, Renter = $38, RentalStartDate = $39, RentalEndDate = $40, CompanyName = $41,
      ExternalKey = $42, OptOut = $43, InCareOf = $44, ModifiedBy = $45, LastModified = LOCALTIMESTAMP, PreferredLanguageId = $46,
      FirstName = $3, LastName = $5
    WHERE c.ContactID = $1;
    NewID := $1;
  ELSE
    INSERT INTO Contacts (Title1, FirstName1, MiddleInitial1, LastName1, Suffix1, Title2, FirstName2, MiddleInitial2, LastName2, Suffix2, Entity,
      DisplayName, SameAsUnit, UnitNumber, Address1, Address2, City, State, ZipCode, Country, AllowLogIn, Username1, Password1, Username2, Password2,
      OK2Email, SendLetter, dtStart, dtEnd, DOB1, DOB2, DOB1Set, DOB2Set, AllowLogin2, LoginID1, LoginID2, Renter, RentalStartDate, RentalEndDate,
      CompanyName, ExternalKey, OptOut, InCareOf, CreatedBy, LastModified, PreferredLanguageId, FirstName, LastName)
    VALUES ($2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18, $19, $20, $21, $22, $23, $24, $25, $26, $27, $28, $29, $30,
      $31, $32, $33, $34, $35, $36, $37, $38, $39, $40, $41, $42, $43, $44, $45, LOCALTIMESTAMP, $46, $3, $5)
    RETURNING Contacts.ContactID INTO NewID;
  END IF;
END $$;

-- ===== Maintenance company, vendors =====

-- frmMaintenanceCompanyCategories / frmMCMaterials / frmMCTime: "EXEC LoadMaintenanceCompanyCategories" -> CategoryID, Category, LineItemCode.
CREATE OR REPLACE FUNCTION LoadMaintenanceCompanyCategories() RETURNS SETOF MaintenanceCategories
LANGUAGE sql STABLE AS $$
  SELECT * FROM MaintenanceCategories c WHERE NOT COALESCE(c.IsDeleted, false) ORDER BY c.Category
$$;

-- frmMaintenanceLocations / frmProblem / frmMCMaterials: "EXEC LoadMaintenanceCompanyLocations" -> MLocID, Location, SalesTax.
CREATE OR REPLACE FUNCTION LoadMaintenanceCompanyLocations() RETURNS SETOF MaintenanceLocations
LANGUAGE sql STABLE AS $$
  SELECT * FROM MaintenanceLocations l WHERE NOT COALESCE(l.IsDeleted, false) ORDER BY l.Location
$$;

-- frmMaintenanceCompany / frmMCMaterials: "EXEC LoadMaterials" -> the materials (Material(row)).
CREATE OR REPLACE FUNCTION LoadMaterials() RETURNS SETOF Materials
LANGUAGE sql STABLE AS $$
  SELECT * FROM Materials m WHERE NOT COALESCE(m.IsDeleted, false) ORDER BY m.PartNumber, m.MaterialID
$$;

-- frmMaintenanceCompany: "EXEC LoadVendorContactsForMaintenanceCompany <VendorID>" -> the vendor's contacts that work for the maintenance
-- company (MaintenanceCompany set), with their hourly rates.
CREATE OR REPLACE FUNCTION LoadVendorContactsForMaintenanceCompany(VendorID integer) RETURNS SETOF VendorContacts
LANGUAGE sql STABLE AS $$
  SELECT * FROM VendorContacts c WHERE c.VendorID = $1 AND COALESCE(c.MaintenanceCompany, false) AND NOT COALESCE(c.IsDeleted, false)
  ORDER BY c.Name, c.VContactID
$$;

-- frmMaintenanceCompany: "EXEC LoadVendorsForMaintenanceCompany" -> the vendors in the maintenance company: VendorID, CompanyName, Location.
CREATE OR REPLACE FUNCTION LoadVendorsForMaintenanceCompany() RETURNS SETOF Vendors
LANGUAGE sql STABLE AS $$
  SELECT * FROM Vendors v WHERE COALESCE(v.MaintenanceCompany, false) AND NOT v.IsDeleted ORDER BY v.CompanyName, v.Location
$$;

-- ===== Alerts on the main window (ucAdmin) =====

-- ucAdmin (an accounting request alert): "EXEC GetAccountingRequestDetail <RequestID>" -> the request with its home, owner, association
-- and the linked charge (AccountingRequest(row)).
CREATE OR REPLACE FUNCTION GetAccountingRequestDetail(RequestID integer)
RETURNS TABLE (AccountingRequestID integer, RequestText text, RequestType integer, RequestDate timestamp, ClientID integer, GroupID integer, UnitID integer,
  UnitAccountID integer, ARTransactionID integer, TAcctID integer, Status integer, DivisionID integer, IsDeleted boolean, CreatedBy integer,
  UnitAddress varchar, PrimaryOwner varchar, PrimaryOwnerID integer, ClientName varchar, UnitAccountNumber varchar, PostingDate timestamp,
  PostingCode varchar, Description text, RefNumber varchar, Amount numeric)
LANGUAGE sql STABLE AS $$
  SELECT r.AccountingRequestID, r.RequestText::text, r.RequestType, r.RequestDate, r.ClientID, u.GroupID, r.UnitID, r.UnitAccountID, r.ARTransactionID,
    r.TAcctID, r.Status, c.DivisionID, r.IsDeleted, r.CreatedBy, u.Address1::varchar, o.DisplayName::varchar, o.ContactID, c.ClientName::varchar,
    a.AccountNumber::varchar, t.PostingDate, pc.PostingCode::varchar, t.Description::text, t.RefNumber::varchar, t.Amount::numeric
  FROM AccountingRequests r
  LEFT JOIN Clients c ON c.ClientID = r.ClientID
  LEFT JOIN Units u ON u.UnitID = r.UnitID
  LEFT JOIN UnitAccounts a ON a.UnitAccountID = r.UnitAccountID
  LEFT JOIN LATERAL (SELECT ct.ContactID, COALESCE(ct.DisplayName, trim(COALESCE(ct.FirstName, '') || ' ' || COALESCE(ct.LastName, ''))) AS DisplayName
                     FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID
                     WHERE l.UnitAccountID = r.UnitAccountID AND NOT l.IsDeleted ORDER BY l.IsPrimary DESC, ct.ContactID LIMIT 1) o ON true
  LEFT JOIN ARTransactions t ON t.ARTransactionID = r.ARTransactionID AND r.ARTransactionID > 0
  LEFT JOIN PostingCodes pc ON pc.PostingCodeID = t.PostingCodeID
  WHERE r.AccountingRequestID = $1
$$;

-- ucAdmin (an invoice alert): [GetClientIDForInvoice] @InvoiceID, @UserID -> the invoice's association, 0 where there is none.
CREATE OR REPLACE FUNCTION GetClientIDForInvoice(InvoiceID integer, UserID integer) RETURNS TABLE (ClientID integer)
LANGUAGE sql STABLE AS $$
  SELECT COALESCE((SELECT i.ClientID FROM Invoices i JOIN Clients c ON c.ClientID = i.ClientID AND NOT c.IsDeleted
                   WHERE i.InvoiceID = $1 AND NOT i.IsDeleted), 0)
$$;

-- ===== Lockbox imports (frmMain, ucAdmin's auto lockbox alerts) =====

-- frmMain: "EXEC ThisBankIsUsingTheAutoLockboxScheduledTaskFeature <BankID>" -> whether the bank's lockbox comes in by the automated
-- banking integration.
CREATE OR REPLACE FUNCTION ThisBankIsUsingTheAutoLockboxScheduledTaskFeature(BankID integer) RETURNS TABLE (InUse boolean)
LANGUAGE sql STABLE AS $$
  SELECT COALESCE((SELECT COALESCE(b.UseAdvancedIntegration, 0) > 0 FROM Banks b WHERE b.BankID = $1), false)
$$;

-- frmMain (rows left out of a manual lockbox import): SaveLockboxDidNotProcess @AccountNumber .. @Reason, @UserID keeps the row and why.
CREATE OR REPLACE FUNCTION SaveLockboxDidNotProcess(AccountNumber varchar, CreditAmount numeric, PostingDate timestamp, Description text,
  RefNumber varchar, GroupID integer, ClientID integer, Client varchar, PostingCodeID varchar, TAcctID integer, UnitAccountNumber varchar,
  DisplayName varchar, ExtraData text, UniqueID integer, Reason text, UserID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO LockboxDidNotProcess (AccountNumber, CreditAmount, PostingDate, Description, RefNumber, GroupID, ClientID, Client, PostingCodeID, TAcctID,
    UnitAccountNumber, DisplayName, ExtraData, UniqueID, Reason, CreatedBy)
  VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16)
$$;

-- ucAdmin (auto lockbox alert, "do not process"): "EXEC AutoLockboxDoNotProcessRecord <RecordID>, <BankBatchID>, <UserID>".
CREATE OR REPLACE FUNCTION AutoLockboxDoNotProcessRecord(RecordID integer, BankBatchID integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE LockboxRecords r SET DoNotProcess = true, BankBatchID = COALESCE(NULLIF($2, 0), r.BankBatchID) WHERE r.RecordID = $1
$$;

-- ucAdmin (auto lockbox alert, posted again): "EXEC AutoLockboxRecordProcessed <RecordID>, <BankBatchID>, <UserID>".
CREATE OR REPLACE FUNCTION AutoLockboxRecordProcessed(RecordID integer, BankBatchID integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE LockboxRecords r SET Posted = true, Matched = true, ErrorMessage = NULL, BankBatchID = COALESCE(NULLIF($2, 0), r.BankBatchID) WHERE r.RecordID = $1
$$;

-- ===== The data layer's own calls (CaliberData.Data) =====

-- Data.UploadObject: UploadObject @BlobColumn, @TableName, @IDCol, @ID, @BLOB stores the bytes in that column of the row -> the row's id
-- (a scalar). With no such row and an ID of 0 or less, a new row holding the bytes is added and its id handed back.
CREATE OR REPLACE FUNCTION UploadObject(BlobColumn varchar, TableName varchar, IDCol varchar, ID integer, BLOB bytea) RETURNS TABLE (ObjectID integer)
LANGUAGE plpgsql AS $$
DECLARE n integer; v integer;
BEGIN
  EXECUTE format('UPDATE %I SET %I = $1 WHERE %I = $2', lower($2), lower($1), lower($3)) USING $5, $4;
  GET DIAGNOSTICS n = ROW_COUNT;
  IF n = 0 AND COALESCE($4, 0) <= 0 THEN
    EXECUTE format('INSERT INTO %I (%I) VALUES ($1) RETURNING %I', lower($2), lower($1), lower($3)) USING $5 INTO v;
    RETURN QUERY SELECT v;
  ELSE
    RETURN QUERY SELECT $4;
  END IF;
END $$;

-- Data.DownloadObject: "EXEC DownloadObject ?, ?, ?, ?" (@BlobColumn, @TableName, @IDCol, @ID) -> the bytes kept in that column of the row.
CREATE OR REPLACE FUNCTION DownloadObject(BlobColumn varchar, TableName varchar, IDCol varchar, ID integer) RETURNS TABLE (BLOB bytea)
LANGUAGE plpgsql STABLE AS $$
BEGIN
  RETURN QUERY EXECUTE format('SELECT %I::bytea FROM %I WHERE %I = $1', lower($1), lower($2), lower($3)) USING $4;
END $$;

-- Data.ValidateAndConfirmToken: FinalizeAndValidateTransactionConfirmation @TCID, @Ret out marks the token's transaction written;
-- Ret is false for a token that was never handed out.
CREATE OR REPLACE FUNCTION FinalizeAndValidateTransactionConfirmation(TCID integer, OUT Ret boolean)
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE GLTransactionConfirmations t SET Success = true, ConfirmedDate = LOCALTIMESTAMP WHERE t.TCID = $1;
  Ret := FOUND;
END $$;

-- ===== Templates, documents, general ledger, errors =====

-- CommonClasses.Document.Save: SaveDocumentWithDocBlobID @DocumentID .. @UserID, @DocBlobID, @NewID out adds or changes a document. A new
-- document keeps its bytes in its own row (DocBlobID its own id) unless it names the row that holds them, whose bytes it then shares.
CREATE OR REPLACE FUNCTION SaveDocumentWithDocBlobID(DocumentID integer, ItemID integer, ItemType integer, DocTitle varchar, UniqueName varchar,
  DocPath text, AddedBy varchar, Extension varchar, UploadDate timestamp, DocType integer, DisplayOrder integer, DisplayOnWeb boolean,
  UserID integer, DocBlobID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE($1, 0) > 0 THEN
    UPDATE Documents d SET ItemID = $2, ItemType = $3, DocTitle = $4, UniqueName = $5, DocPath = $6, AddedBy = $7, Extension = $8, UploadDate = $9,
      DocType = $10, DisplayOrder = $11, DisplayOnWeb = $12, DocBlobID = COALESCE($14, d.DocBlobID)
    WHERE d.DocumentID = $1;
    NewID := $1;
  ELSE
    INSERT INTO Documents (ItemID, ItemType, DocTitle, UniqueName, DocPath, AddedBy, Extension, UploadDate, DocType, DisplayOrder, DisplayOnWeb, DocBlobID, DocBLOB)
    VALUES ($2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $14, (SELECT b.DocBLOB FROM Documents b WHERE b.DocumentID = $14))
    RETURNING Documents.DocumentID INTO NewID;
    UPDATE Documents d SET DocBlobID = NewID WHERE d.DocumentID = NewID AND d.DocBlobID IS NULL;
  END IF;
END $$;

-- CaliberData.GeneralLedgerEntry.Save / GLData: [WriteGeneralLedgerEntry] @ClientID, @TransactionID, @AccountID, @Debit, @Amount, @CostCenterID,
-- @Description, @LongDescription, @Reconciled, @ReconciledID, @PostingDate, @Source, @UserID, @NewID out writes one line of a GL transaction.
CREATE OR REPLACE FUNCTION WriteGeneralLedgerEntry(ClientID integer, TransactionID integer, AccountID integer, Debit boolean, Amount numeric,
  CostCenterID integer, Description text, LongDescription text, Reconciled boolean, ReconciledID integer, PostingDate timestamp, Source integer,
  UserID integer, OUT NewID integer)
LANGUAGE sql AS $$
  INSERT INTO GeneralLedger (ClientID, TransactionID, AccountID, Debit, Amount, CostCenterID, Description, LongDescription, Reconciled, ReconciledID,
    PostingDate, Source, CreatedBy, DateCreated, IsDeleted)
  VALUES ($1, $2, $3, $4, $5, $6, $7, $8, COALESCE($9, false), $10, $11, $12, $13, LOCALTIMESTAMP, false)
  RETURNING GeneralLedger.GLID
$$;

-- frmManagementCompanySettings (auto fines turned on): "EXEC SetAllOpenViolationsToAllowAutoFines" lets the violations still open (open,
-- monitored, past due) be fined automatically from today.
CREATE OR REPLACE FUNCTION SetAllOpenViolationsToAllowAutoFines() RETURNS void
LANGUAGE sql AS $$
  UPDATE Violations v SET AutoFines = true, AutoFineStartDate = CURRENT_DATE WHERE NOT v.IsDeleted AND v.Status IN (0, 2, 4) AND NOT COALESCE(v.AutoFines, false)
$$;

-- ===== Main window: e-mail, positive pay, account numbers =====

-- frmMain (after the login): "EXEC HasLocalEmailSettings <EmployeeID>" -> whether the employee has e-mail settings of their own.
CREATE OR REPLACE FUNCTION HasLocalEmailSettings(EmployeeID integer) RETURNS TABLE (HasSettings boolean)
LANGUAGE sql STABLE AS $$
  SELECT EXISTS (SELECT 1 FROM EmailSettings s WHERE s.EmployeeID = $1 AND NOT COALESCE(s.IsGlobal, false))
$$;

-- frmMain (an e-mail dropped on the main window): "EXEC FindRefIDAndRefTypeFromEmail <Email>" -> the homeowner contacts (RefType 24) and
-- vendors (14) with that address: RefType, RefID, DisplayName.
CREATE OR REPLACE FUNCTION FindRefIDAndRefTypeFromEmail(Email varchar) RETURNS TABLE (RefType integer, RefID integer, DisplayName varchar)
LANGUAGE sql STABLE AS $$
  SELECT 24, c.ContactID, COALESCE(c.DisplayName, trim(COALESCE(c.FirstName, '') || ' ' || COALESCE(c.LastName, '')))::varchar FROM Contacts c
  WHERE NOT c.IsDeleted AND (lower(c.Email1) = lower($1) OR lower(c.Email2) = lower($1) OR lower(c.Email) = lower($1)
    OR EXISTS (SELECT 1 FROM Emails e WHERE e.RefType = 24 AND e.RefID = c.ContactID AND NOT e.IsDeleted AND lower(e.Email) = lower($1)))
  UNION
  SELECT 14, v.VendorID, v.CompanyName::varchar FROM Vendors v WHERE NOT v.IsDeleted AND lower(v.Email) = lower($1)
  ORDER BY 1, 2
$$;

-- frmMain (AP > Create Positive Pay File): "EXEC [LoadBanksForPP]" -> the banks that take positive pay files: BankID, Name, Branch, PPOutputType.
CREATE OR REPLACE FUNCTION LoadBanksForPP() RETURNS SETOF Banks
LANGUAGE sql STABLE AS $$
  SELECT * FROM Banks b WHERE NOT b.IsDeleted AND NOT COALESCE(b.NoPositivePay, false) AND COALESCE(b.PPOutputType, 0) > 0 ORDER BY b.Name, b.Branch
$$;

-- frmMain / frmChangeOwnerWizard / the unit import: "EXEC GenerateNewAccountNumber <UnitID>, <OldAccountNumber>" -> the next account number
-- of the home's association ("number|read only" where the association numbers its accounts itself).
CREATE OR REPLACE FUNCTION GenerateNewAccountNumber(UnitID integer, OldAccountNumber varchar) RETURNS TABLE (AccountNumber varchar)
LANGUAGE sql STABLE AS $$
  SELECT (n.AccountNumber || '|' || CASE WHEN COALESCE(c.AccountNumbersRun, false) THEN '1' ELSE '0' END)::varchar
  FROM Units u JOIN Clients c ON c.ClientID = u.ClientID, GetNextAvailableAccountNumber(u.ClientID, u.GroupID, u.UnitID) n
  WHERE u.UnitID = $1
$$;

-- ===== Report category order, pictures, plat shapes =====

-- frmCategoryOrder: "EXEC LoadClientAccountCategories <ClientID>" -> the account categories the association's accounts use (its own and the
-- shared ones) with the order its reports list them in: AcctCategoryID, CategoryName, ReportDisplayOrder.
CREATE OR REPLACE FUNCTION LoadClientAccountCategories(ClientID integer) RETURNS TABLE (AcctCategoryID integer, CategoryName varchar, ReportDisplayOrder integer)
LANGUAGE sql STABLE AS $$
  SELECT c.AcctCategoryID, c.CategoryName::varchar, COALESCE(o.ReportDisplayOrder, c.DisplayOrder, 0)
  FROM AccountCategories c LEFT JOIN ClientAccountCategoryReportOrder o ON o.ClientID = $1 AND o.AcctCategoryID = c.AcctCategoryID
  WHERE NOT c.IsDeleted AND (c.ClientID = $1 OR COALESCE(c.ClientID, 0) = 0)
  ORDER BY 3, 2
$$;

-- frmCategoryOrder: "EXEC SaveReportCategoryOrder <AcctCategoryID>, <ClientID>, <Order>" keeps one category's place.
CREATE OR REPLACE FUNCTION SaveReportCategoryOrder(AcctCategoryID integer, ClientID integer, ReportDisplayOrder integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO ClientAccountCategoryReportOrder (ClientID, AcctCategoryID, ReportDisplayOrder) VALUES ($2, $1, $3)
  ON CONFLICT (ClientID, AcctCategoryID) DO UPDATE SET ReportDisplayOrder = EXCLUDED.ReportDisplayOrder
$$;

-- Functions.GetPolyDataFromID: "EXEC LoadPolyDataForID <ItemType>, <RefID>" -> the shape the object has on its group's plat map (a scalar).
CREATE OR REPLACE FUNCTION LoadPolyDataForID(ItemType integer, RefID integer) RETURNS TABLE (PolyData text)
LANGUAGE sql STABLE AS $$
  SELECT m.PolyData::text FROM PlatMappings m WHERE m.ItemType = $1 AND m.RefID = $2 AND NOT COALESCE(m.IsDeleted, false) ORDER BY m.PolyID DESC LIMIT 1
$$;

-- ===== API change log, statements, letter e-mails =====

-- Functions.LoadAPIChangeLog (ucDXAPIChangeLog): "EXEC GetAPIChangeLog <TableName>, <ID>" -> the API's changes to that record: ChangeDate,
-- FieldName, OldValue, NewValue, Username, newest first.
CREATE OR REPLACE FUNCTION GetAPIChangeLog(TableName varchar, ID integer) RETURNS SETOF APIChangeLog
LANGUAGE sql STABLE AS $$
  SELECT * FROM APIChangeLog l WHERE lower(l.TableName) = lower($1) AND l.RefID = $2 ORDER BY l.ChangeDate DESC, l.ChangeID DESC
$$;

-- Functions (statement letters): "EXEC GetStatementData <UnitAccountID>, <FromDate>, <ToDate>" -> the account's charges and payments after
-- the previous statement up to this one: Date, Description, Amount.
CREATE OR REPLACE FUNCTION GetStatementData(UnitAccountID integer, FromDate timestamp, ToDate timestamp)
RETURNS TABLE ("Date" timestamp, Description text, Amount numeric)
LANGUAGE sql STABLE AS $$
  SELECT t.PostingDate, COALESCE(NULLIF(t.Description::text, ''), pc.LineItemDescription::text), t.Amount::numeric
  FROM ARTransactions t LEFT JOIN PostingCodes pc ON pc.PostingCodeID = t.PostingCodeID
  WHERE t.UnitAccountID = $1 AND NOT t.IsDeleted AND t.PostingDate > $2 AND t.PostingDate <= $3
  ORDER BY t.PostingDate, t.ARTransactionID
$$;

-- The e-mail of a letter: the recipient (a homeowner contact 24, an owner account 13 (its primary owner), a vendor 14 or a client contact 25),
-- the association's manager and the association.
CREATE OR REPLACE FUNCTION shell_letter_email_parameters(RecipientType integer, RecipientID integer, ClientID integer, GroupID integer)
RETURNS TABLE (RecipientEmail varchar, RecipientName varchar, ManagerName varchar, ManagerEmail varchar, ClientName varchar)
LANGUAGE sql STABLE AS $$
  WITH r AS (
    SELECT COALESCE(NULLIF(c.Email1, ''), c.Email)::varchar AS Email, COALESCE(c.DisplayName, trim(COALESCE(c.FirstName, '') || ' ' || COALESCE(c.LastName, '')))::varchar AS Name
    FROM Contacts c
    WHERE ($1 = 24 AND c.ContactID = $2)
       OR ($1 = 13 AND c.ContactID = (SELECT l.ContactID FROM LinkContactToUnitAccount l WHERE l.UnitAccountID = $2 AND NOT l.IsDeleted
                                      ORDER BY l.IsPrimary DESC, l.ContactID LIMIT 1))
    UNION ALL SELECT v.Email::varchar, v.CompanyName::varchar FROM Vendors v WHERE $1 = 14 AND v.VendorID = $2
    UNION ALL SELECT NULL::varchar, cc.Name::varchar FROM ClientContacts cc WHERE $1 = 25 AND cc.ClientContactID = $2)
  SELECT r.Email, r.Name, trim(COALESCE(e.FirstName, '') || ' ' || COALESCE(e.LastName, ''))::varchar, e.Email::varchar, cl.ClientName::varchar
  FROM r LEFT JOIN Clients cl ON cl.ClientID = $3 LEFT JOIN Employees e ON e.EmployeeID = cl.ManagerID
  LIMIT 1
$$;

-- Functions.GetEmailParameters / CaliberPrinting: "EXEC GetLetterEmailParameters <RecipientType>, <RecipientID>, <ClientID>, <GroupID>".
CREATE OR REPLACE FUNCTION GetLetterEmailParameters(RecipientType integer, RecipientID integer, ClientID integer, GroupID integer)
RETURNS TABLE (RecipientEmail varchar, RecipientName varchar, ManagerName varchar, ManagerEmail varchar, ClientName varchar)
LANGUAGE sql STABLE AS $$
  SELECT * FROM shell_letter_email_parameters($1, $2, $3, $4)
$$;

-- Functions.GetDelinquencyEmailParameters / CaliberPrinting: "EXEC GetDelinquencyLetterEmailParameters <RecipientType>, <RecipientID>,
-- <ClientID>, <GroupID>" -> the same for a delinquency letter.
CREATE OR REPLACE FUNCTION GetDelinquencyLetterEmailParameters(RecipientType integer, RecipientID integer, ClientID integer, GroupID integer)
RETURNS TABLE (RecipientEmail varchar, RecipientName varchar, ManagerName varchar, ManagerEmail varchar, ClientName varchar)
LANGUAGE sql STABLE AS $$
  SELECT * FROM shell_letter_email_parameters($1, $2, $3, $4)
$$;

-- ===== Custom file formats (UtilityClasses.CustomFile, frmCustomValidationOutput) =====

-- CustomFile.Save: [SaveCustomFileOutput] @CustomFileID .. @UserID, @NewID out -> the format's id (also the scalar the caller reads).
CREATE OR REPLACE FUNCTION SaveCustomFileOutput(CustomFileID integer, OutputName text, FileName text, AccountNumberType integer, Delimiter text,
  UseDefaultHeaders boolean, HeadersEnabled boolean, HeaderString text, FootersEnabled boolean, FooterString text, LineReturnsEnabled boolean,
  CustomExtension text, FileType integer, ExtType integer, IncludeBothOwners boolean, IncludePriorOwners boolean, ChildFileID integer,
  VisibleToCustomer boolean, IsDeleted boolean, UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE($1, 0) > 0 THEN
    UPDATE CustomFileOutputs o SET OutputName = $2, CustomFileName = $3, AccountNumberType = $4, Delimiter = $5, UseDefaultHeaders = $6,
      HeadersEnabled = $7, HeaderString = $8, FootersEnabled = $9, FooterString = $10, LineReturnsEnabled = $11, CustomExtension = $12,
      OutputType = $13, CustomFileType = $13, ExtensionType = $14, IncludeBothOwners = $15, IncludePriorOwners = $16, ChildFileID = $17,
      VisibleToCustomer = $18, IsDeleted = $19, ModifiedBy = $20, LastModified = LOCALTIMESTAMP
    WHERE o.CustomFileID = $1;
    NewID := $1;
  ELSE
    INSERT INTO CustomFileOutputs (OutputName, CustomFileName, AccountNumberType, Delimiter, UseDefaultHeaders, HeadersEnabled, HeaderString,
      FootersEnabled, FooterString, LineReturnsEnabled, CustomExtension, OutputType, CustomFileType, ExtensionType, IncludeBothOwners,
      IncludePriorOwners, ChildFileID, VisibleToCustomer, IsDeleted, ModifiedBy, LastModified)
    VALUES ($2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $13, $14, $15, $16, $17, $18, $19, $20, LOCALTIMESTAMP)
    RETURNING CustomFileOutputs.CustomFileID INTO NewID;
  END IF;
END $$;

-- CustomFile / frmMain: [LoadCustomOutputWithID] @CustomFileID -> the format's row (CustomFile(row)).
CREATE OR REPLACE FUNCTION LoadCustomOutputWithID(CustomFileID integer) RETURNS SETOF CustomFileOutputs
LANGUAGE sql STABLE AS $$
  SELECT * FROM CustomFileOutputs o WHERE o.CustomFileID = $1
$$;

-- frmCustomValidationOutput: [LoadCustomStopFiles] -> the stop file formats (type 3) a validation file may name.
CREATE OR REPLACE FUNCTION LoadCustomStopFiles() RETURNS SETOF CustomFileOutputs
LANGUAGE sql STABLE AS $$
  SELECT * FROM CustomFileOutputs o WHERE o.CustomFileType = 3 AND NOT o.IsDeleted ORDER BY o.OutputName
$$;

-- frmCustomValidationOutput: [LoadCustomFileColumns] @OutputType, @Defaults -> the columns a format may hold: CustomColumnID, ColumnName,
-- Description, DataColumnName, IsDefault (with @Defaults the default ones too, else those that are not).
CREATE OR REPLACE FUNCTION LoadCustomFileColumns(OutputType integer, Defaults boolean)
RETURNS TABLE (CustomColumnID integer, ColumnName text, Description text, DataColumnName text, IsDefault boolean)
LANGUAGE sql STABLE AS $$
  SELECT c.CustomColumnID, c.ColumnName, c.Description, c.DataColumnName, c.IsDefault FROM CustomFileColumns c
  WHERE NOT c.IsDeleted AND (COALESCE($2, false) OR NOT c.IsDefault) ORDER BY c.ColumnName
$$;

-- CustomFileColumn.Save: [SaveCustomFileColumn] @CustomColumnID, @ColumnName, @Description, @DataColumnName, @UserID, @IsDeleted, @NewID -> id.
CREATE OR REPLACE FUNCTION SaveCustomFileColumn(CustomColumnID integer, ColumnName text, Description text, DataColumnName text, UserID integer,
  IsDeleted boolean, INOUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE($1, 0) > 0 THEN
    UPDATE CustomFileColumns c SET ColumnName = $2, Description = $3, DataColumnName = $4, ModifiedBy = $5, LastModified = LOCALTIMESTAMP, IsDeleted = $6
    WHERE c.CustomColumnID = $1;
    NewID := $1;
  ELSE
    INSERT INTO CustomFileColumns (ColumnName, Description, DataColumnName, ModifiedBy, LastModified, IsDeleted) VALUES ($2, $3, $4, $5, LOCALTIMESTAMP, $6)
    RETURNING CustomFileColumns.CustomColumnID INTO NewID;
  END IF;
END $$;

-- The settings of a format's columns with each column's names (CustomFileColumnSetting(row)).
CREATE OR REPLACE VIEW CustomFileColumnSettingDetail AS
  SELECT s.*, c.ColumnName, c.DataColumnName, c.Description, c.IsDefault
  FROM CustomFileColumnSettings s JOIN CustomFileColumns c ON c.CustomColumnID = s.CustomColumnID;

-- CustomFile.loadColumns / frmCustomValidationOutput: [LoadAllCustomFileColumnSettings] @FileID -> the format's columns, in position order.
CREATE OR REPLACE FUNCTION LoadAllCustomFileColumnSettings(FileID integer) RETURNS SETOF CustomFileColumnSettingDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM CustomFileColumnSettingDetail s WHERE s.FileID = $1 AND NOT s.IsDeleted ORDER BY s.ColumnPositionID, s.CustomFileColumnID
$$;

-- CustomFileColumn: [LoadCustomFileColumnSettings] @ColumnID, @FileID -> the column's settings in that format.
CREATE OR REPLACE FUNCTION LoadCustomFileColumnSettings(ColumnID integer, FileID integer) RETURNS SETOF CustomFileColumnSettingDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM CustomFileColumnSettingDetail s WHERE s.CustomColumnID = $1 AND s.FileID = $2 AND NOT s.IsDeleted ORDER BY s.CustomFileColumnID
$$;

-- CustomFileColumnSetting.Save: [SaveCustomFileColumnSettings] @ColumnSettingsID .. @IsDeleted, @NewID (in/out) -> the settings' id.
CREATE OR REPLACE FUNCTION SaveCustomFileColumnSettings(ColumnSettingsID integer, CustomColumnID integer, FileID integer, FieldLengthType integer,
  FieldLength integer, FillChar text, FillType integer, DblQuote boolean, ColumnPositionID integer, TransformType integer, ParsingExpression text,
  FormattedOutput text, AllowSpecialChars boolean, InsertDecimal boolean, UserID integer, IsDeleted boolean, INOUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE($1, 0) > 0 THEN
    UPDATE CustomFileColumnSettings s SET CustomColumnID = $2, FileID = $3, FieldLengthType = $4, FieldLength = $5, FillChar = $6, FillType = $7,
      DblQuote = $8, ColumnPositionID = $9, TransformType = $10, ParsingExpression = $11, FormattedOutput = $12, AllowSpecialChars = $13,
      InsertDecimal = $14, ModifiedBy = $15, LastModified = LOCALTIMESTAMP, IsDeleted = $16
    WHERE s.CustomFileColumnID = $1;
    NewID := $1;
  ELSE
    INSERT INTO CustomFileColumnSettings (CustomColumnID, FileID, FieldLengthType, FieldLength, FillChar, FillType, DblQuote, ColumnPositionID,
      TransformType, ParsingExpression, FormattedOutput, AllowSpecialChars, InsertDecimal, ModifiedBy, LastModified, IsDeleted)
    VALUES ($2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, LOCALTIMESTAMP, $16) RETURNING CustomFileColumnSettings.CustomFileColumnID INTO NewID;
  END IF;
END $$;

-- ===== Delinquency stage order, interest runs =====

-- frmMain: "EXEC LoadClientIDsLinkedToInterestRunProcessID <RunProcessID>" -> the associations whose interest processes the run includes.
CREATE OR REPLACE FUNCTION LoadClientIDsLinkedToInterestRunProcessID(RunProcessID integer) RETURNS TABLE (ClientID integer)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT p.ClientID FROM LinkInterestProcessToInterestRunProcess l JOIN InterestProcesses p ON p.ProcessID = l.ProcessID AND NOT p.IsDeleted
  WHERE l.RunProcessID = $1 ORDER BY p.ClientID
$$;

-- frmMain: "EXEC LoadInterestProcessesForClientsList <'12|40|7'>" -> the interest processes of those associations: ProcessID, ClientID.
CREATE OR REPLACE FUNCTION LoadInterestProcessesForClientsList(ClientIDs varchar) RETURNS TABLE (ProcessID integer, ClientID integer, ProcessName varchar)
LANGUAGE sql STABLE AS $$
  SELECT p.ProcessID, p.ClientID, p.ProcessName::varchar FROM InterestProcesses p
  WHERE NOT p.IsDeleted AND p.ClientID::text = ANY (string_to_array(COALESCE($1, ''), '|'))
  ORDER BY p.ClientID, p.ProcessID
$$;

-- ===== 1099 and 1096 (frmMain, AP menu) =====

-- What an association paid each vendor that takes a 1099 in a period: its payments to the vendor (PayeeType 14), not voided, and the
-- vendor's 1099 adjustments of the period.
CREATE OR REPLACE FUNCTION shell_vendor_1099_amounts(ClientID integer, PeriodStart timestamp, PeriodEnd timestamp)
RETURNS TABLE (VendorID integer, Amount numeric)
LANGUAGE sql STABLE AS $$
  SELECT x.VendorID, sum(x.Amount)::numeric FROM (
    SELECT p.PayeeID AS VendorID, p.Amount FROM Payments p
    WHERE p.ClientID = $1 AND p.PayeeType = 14 AND NOT p.IsDeleted AND NOT COALESCE(p.Voided, false) AND p.PaymentDate >= $2 AND p.PaymentDate < $3 + interval '1 day'
    UNION ALL
    SELECT a.VendorID, a.Amount FROM Vendor1099 a
    WHERE a.ClientID = $1 AND NOT a.IsDeleted AND a.PostingDate >= $2 AND a.PostingDate < $3 + interval '1 day') x
  JOIN Vendors v ON v.VendorID = x.VendorID AND v.Requires1099 AND NOT v.IsDeleted
  GROUP BY x.VendorID
$$;

-- frmMain (AP > 1099 output): [GetVendor1099Data] @ClientID, @TreatCDInvoicesAsStandard, @PeriodStart, @PeriodEnd -> a row per vendor paid in the
-- period that takes a 1099: the vendor (recipient), its 1099 type and amount, and the association (payer).
CREATE OR REPLACE FUNCTION GetVendor1099Data(ClientID integer, TreatCDInvoicesAsStandard boolean, PeriodStart timestamp, PeriodEnd timestamp)
RETURNS TABLE (ClientID integer, VendorID integer, CompanyName varchar, DBA varchar, Type1099 integer, Amount numeric, FederalTaxID varchar,
  IsSoleProprietor boolean, SoleProprietorName varchar, SSNum varchar, RemitAddress1 varchar, RemitAddress2 varchar, RemitCity varchar,
  RemitState varchar, RemitZip varchar, RemitCountry varchar, LegalName varchar, EIN varchar, StateTaxID varchar, BillingAddress1 varchar,
  BillingAddress2 varchar, BillingCity varchar, BillingState varchar, BillingZip varchar, BillingCountry varchar, BillingPhone varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, v.VendorID, v.CompanyName::varchar, v.DBA::varchar, COALESCE(v.Type1099, 0), a.Amount,
    COALESCE(NULLIF(v.FedTaxID::text, ''), v.EIN::text)::varchar, COALESCE(v.IsSoleProprietor, false), v.SoleProprietorName::varchar, v.SSNum::varchar,
    COALESCE(NULLIF(v.RemitAddress1::text, ''), v.Address1::text)::varchar, CASE WHEN COALESCE(v.RemitAddress1::text, '') <> '' THEN v.RemitAddress2::text ELSE v.Address2::text END::varchar,
    COALESCE(NULLIF(v.RemitCity::text, ''), v.City::text)::varchar, COALESCE(NULLIF(v.RemitState::text, ''), v.State::text)::varchar,
    COALESCE(NULLIF(v.RemitZip::text, ''), v.Zip::text)::varchar, COALESCE(NULLIF(v.RemitCountry::text, ''), v.Country::text)::varchar,
    c.LegalName::varchar, c.EIN::varchar, c.StateTaxID::varchar, c.BillingAddress1::varchar, c.BillingAddress2::varchar, c.BillingCity::varchar,
    c.BillingState::varchar, c.BillingZip::varchar, c.BillingCountry::varchar, c.BillingPhone::varchar
  FROM shell_vendor_1099_amounts($1, $3, $4) a JOIN Vendors v ON v.VendorID = a.VendorID JOIN Clients c ON c.ClientID = $1
  ORDER BY v.CompanyName
$$;

-- frmMain (AP > 1096 output): [GetVendor1096Data] @ClientID, @TreatCDInvoicesAsStandard, @PeriodStartDate, @PeriodEndDate -> the association's
-- 1096 summary per form (DocType 1 1099-NEC, 2 1099-MISC): TotalForms, TotalAmount, the association as filer and the 1096 printer's offsets.
CREATE OR REPLACE FUNCTION GetVendor1096Data(ClientID integer, TreatCDInvoicesAsStandard boolean, PeriodStartDate timestamp, PeriodEndDate timestamp)
RETURNS TABLE (ClientID integer, DocType integer, TotalForms integer, TotalAmount numeric, LegalName varchar, EIN varchar, BillingAddress1 varchar,
  BillingAddress2 varchar, BillingCity varchar, BillingState varchar, BillingZip varchar, BillingCountry varchar, AdjUpDown numeric, AdjRightLeft numeric)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, t.DocType, count(*)::integer, sum(d.Amount)::numeric, c.LegalName::varchar, c.EIN::varchar, c.BillingAddress1::varchar,
    c.BillingAddress2::varchar, c.BillingCity::varchar, c.BillingState::varchar, c.BillingZip::varchar, c.BillingCountry::varchar,
    (SELECT s.AdjUpDown FROM PrinterSettings s WHERE s.DocType = 3 ORDER BY s.PrinterSettingID LIMIT 1)::numeric,
    (SELECT s.AdjRightLeft FROM PrinterSettings s WHERE s.DocType = 3 ORDER BY s.PrinterSettingID LIMIT 1)::numeric
  FROM GetVendor1099Data($1, $2, $3, $4) d
  CROSS JOIN LATERAL (SELECT CASE WHEN d.Type1099 = 0 THEN 1 ELSE 2 END AS DocType) t
  JOIN Clients c ON c.ClientID = d.ClientID
  GROUP BY c.ClientID, t.DocType, c.LegalName, c.EIN, c.BillingAddress1, c.BillingAddress2, c.BillingCity, c.BillingState, c.BillingZip, c.BillingCountry
  ORDER BY t.DocType
$$;

-- ===== ACH files (frmMain, frmBankManagement) =====

-- The AP payments made by ACH (PaymentType 7) from accounts at the bank up to a date that are in no ACH batch yet, with the payee's ACH
-- bank details.
CREATE OR REPLACE FUNCTION GetOutgoingACHClientItemsPerBank(BankID integer, EndDate timestamp)
RETURNS TABLE (PaymentID integer, ClientID integer, ClientName varchar, EIN varchar, PayeeID integer, PayeeType integer, PayeeName varchar, Amount numeric,
  PaymentDate timestamp, ACHRoutingNumber varchar, ACHAccountNumber varchar, ACHDisplayName varchar, ACHIdentifier varchar, ACHCompanyID varchar,
  BankAccountNumber varchar)
LANGUAGE sql STABLE AS $$
  SELECT p.PaymentID, c.ClientID, c.ClientName::varchar, c.EIN::varchar, p.PayeeID, p.PayeeType, p.PayeeName::varchar, p.Amount::numeric, p.PaymentDate,
    v.ACHRoutingNumber::varchar, v.ACHAccountNumber::varchar, COALESCE(NULLIF(v.CheckDisplayName::text, ''), p.PayeeName::text)::varchar,
    COALESCE(NULLIF(v.VendorCode::text, ''), p.PayeeID::text)::varchar, a.ACHCompanyIDString::varchar, a.BankAccountNumber::varchar
  FROM Payments p JOIN Accounts a ON a.AccountID = p.PaymentGLAccountID AND a.BankID = $1
  JOIN Clients c ON c.ClientID = p.ClientID
  LEFT JOIN Vendors v ON p.PayeeType = 14 AND v.VendorID = p.PayeeID
  WHERE p.PaymentType = 7 AND NOT p.IsDeleted AND NOT COALESCE(p.Voided, false) AND p.PaymentDate < $2 + interval '1 day'
    AND NOT EXISTS (SELECT 1 FROM PaymentACHBatchItems i WHERE i.PaymentID = p.PaymentID AND NOT i.IsDeleted)
  ORDER BY c.ClientName, p.PaymentDate, p.PaymentID
$$;

-- frmMain (AP > outgoing ACH file): "EXEC GetOutgoingACHClientsPerBank <BankID>, <EndDate>" -> the associations with such payments.
CREATE OR REPLACE FUNCTION GetOutgoingACHClientsPerBank(BankID integer, EndDate timestamp)
RETURNS TABLE (ClientID integer, ClientName varchar, EIN varchar, Active boolean, PaymentCount integer, Amount numeric)
LANGUAGE sql STABLE AS $$
  SELECT i.ClientID, i.ClientName, i.EIN, NOT COALESCE(c.InActive, false), count(*)::integer, sum(i.Amount)
  FROM GetOutgoingACHClientItemsPerBank($1, $2) i JOIN Clients c ON c.ClientID = i.ClientID
  GROUP BY i.ClientID, i.ClientName, i.EIN, c.InActive ORDER BY i.ClientName
$$;

-- MailingMatrixSettings.BulkSave (UnitAccountContact.Save, the contact's mailing matrix): "[SaveMailingMatrixSettings]" @settings,
-- a table of (MailingMatrixID, Mail, Email, UserType, RefID, UserID) as jsonb -> each row kept as SaveMailingMatrixSetting keeps
-- one, so LoadMailingMatrixItems reads them back as set.
CREATE OR REPLACE FUNCTION SaveMailingMatrixSettings(p_settings jsonb) RETURNS void
LANGUAGE plpgsql AS $$
DECLARE r record;
BEGIN
  FOR r IN SELECT * FROM jsonb_to_recordset(COALESCE(p_settings, '[]'))
           AS x(mailingmatrixid integer, mail boolean, email boolean, usertype integer, refid integer, userid integer) LOOP
    PERFORM SaveMailingMatrixSetting(r.mailingmatrixid, COALESCE(r.mail, false), COALESCE(r.email, false), COALESCE(r.usertype, 0),
                                     COALESCE(r.refid, 0), r.userid);
  END LOOP;
END $$;

-- ucAdmin (Alerts toolbox, an auto-lockbox record matched by hand and posted again): "EXEC GetSchedulerParamValuesForABI <BankID>"
-- -> the settings (ParamType, ParamValue) of the automated banking integration task (TaskType 15) that runs for the bank
-- (its AutoBankInt_Bank setting, 92): prior account numbers, today as the posting date, the custom description and its text.
CREATE OR REPLACE FUNCTION GetSchedulerParamValuesForABI(BankID integer)
RETURNS TABLE (ParamType integer, ParamValue text)
LANGUAGE sql STABLE AS $$
  SELECT p.ParamType, p.ParamValue
  FROM ScheduleItems i JOIN ScheduleItemParams p ON p.ParentID = i.ItemID AND p.TaskTypeID = 15 AND NOT p.IsDeleted
  WHERE i.TaskType = 15 AND NOT i.IsDeleted
    AND EXISTS (SELECT 1 FROM ScheduleItemParams b WHERE b.ParentID = i.ItemID AND b.ParamType = 92 AND NOT b.IsDeleted AND b.ParamValue = $1::text)
  ORDER BY i.ItemID, p.ID
$$;
