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
  SELECT d.DivisionID, d.Name, d.ParentID, d.DivisionType, t.DivisionTypeText, d.MainModule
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
  UnitNamePlural varchar, UnitNameSingular varchar, UnitUniqueField integer, UnitUniqueName varchar, CostCenterID integer)
LANGUAGE sql STABLE AS $$
  SELECT g.GroupID, g.ClientID, g.ParentID, g.ParentType, g.GroupName, g.GroupCode, g.GroupType,
    g.UnitNamePlural, g.UnitNameSingular, g.UnitUniqueField, g.UnitUniqueName, g.CostCenterID
  FROM Groups g WHERE NOT g.IsDeleted ORDER BY g.GroupName
$$;

-- DataCore.Units.LoadStubs: "EXEC LoadStub_Units <GroupID>" -> the group's homes (Unit(row, True)).
CREATE OR REPLACE FUNCTION LoadStub_Units(GroupID integer)
RETURNS TABLE (UnitID integer, GroupID integer, ClientID integer, LotNumber integer, UnitNumber varchar, Address1 varchar, Block varchar,
  CurrentPrimaryOwnerDisplayName text, Address2 varchar, City varchar, State varchar, ZipCode varchar, Country varchar, InActive boolean)
LANGUAGE sql STABLE AS $$
  SELECT u.UnitID, u.GroupID, u.ClientID, u.LotNumber, u.UnitNumber, u.Address1, u.Block,
    (SELECT trim(COALESCE(c.FirstName, '') || ' ' || COALESCE(c.LastName, '')) FROM UnitAccounts a JOIN LinkContactToUnitAccount l ON l.UnitAccountID = a.UnitAccountID
       JOIN Contacts c ON c.ContactID = l.ContactID
     WHERE a.UnitID = u.UnitID AND a.IsCurrent AND NOT a.IsDeleted AND NOT c.IsDeleted ORDER BY l.IsPrimary DESC, c.ContactID LIMIT 1),
    u.Address2, u.City, u.State, u.ZipCode, u.Country, u.InActive
  FROM Units u WHERE u.GroupID = $1 AND NOT u.IsDeleted ORDER BY u.LotNumber, u.UnitID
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
CREATE OR REPLACE VIEW shell_SearchRows AS
  SELECT d.DivisionID, d.Name AS DivisionName, cl.ClientID, cl.ClientName, cl.ClientCode, cl.LegalName, g.GroupID, g.GroupName, g.GroupCode,
    u.UnitID, a.UnitAccountID, c.ContactID,
    trim(COALESCE(c.FirstName, '') || ' ' || COALESCE(c.LastName, '')) AS Owner, c.FirstName, c.LastName,
    u.Address1 AS Address, u.Address2, u.City, u.State, u.ZipCode, u.Country, u.LotNumber, u.UnitNumber, u.Block,
    c.Address1 AS MailingAddress1, c.City AS MailingCity, c.State AS MailingState, c.ZipCode AS MailingZipCode, c.Email,
    a.AccountNumber, a.PriorAccountNumber, a.AccountNumber2, a.SecurityCode, a.IsCurrent,
    COALESCE(l.IsOwner, false) AS IsOwner, COALESCE(l.IsOccupant, false) AS IsOccupant
  FROM UnitAccounts a JOIN Units u ON u.UnitID = a.UnitID AND NOT u.IsDeleted
    JOIN Clients cl ON cl.ClientID = a.ClientID AND NOT cl.IsDeleted
    LEFT JOIN Groups g ON g.GroupID = COALESCE(u.GroupID, a.GroupID)
    LEFT JOIN Divisions d ON d.DivisionID = CASE WHEN cl.ParentType = 0 AND cl.ParentID > 0 THEN cl.ParentID ELSE cl.DivisionID END
    LEFT JOIN LinkContactToUnitAccount l ON l.UnitAccountID = a.UnitAccountID
    LEFT JOIN Contacts c ON c.ContactID = l.ContactID AND NOT c.IsDeleted
  WHERE NOT a.IsDeleted;

-- frmSearch: "EXEC Search <type>, <everywhere>, <level>, <objectID>, '<text>', <userID>" -> the matching
-- homeowner accounts. The type is the position of the search field in frmSearch's list (owner names,
-- addresses, lot, unit, account numbers, division, client, group, codes, contact, e-mail, block); the
-- level and ID (0 division, 1 client, 2 group) narrow it unless everywhere is set.
CREATE OR REPLACE FUNCTION Search(SearchType integer, Everywhere boolean, SearchLevel integer, ObjectID integer, SearchText varchar, UserID integer)
RETURNS TABLE (DivisionID integer, DivisionName varchar, ClientID integer, ClientName varchar, ClientCode varchar, GroupID integer, GroupName varchar,
  GroupCode varchar, UnitID integer, UnitAccountID integer, Owner text, DisplayName text, Address varchar, City varchar, State varchar, ZipCode varchar,
  Country varchar, LotNumber integer, UnitNumber varchar, Block varchar, AccountNumber varchar, PriorAccountNumber varchar, AccountNumber2 varchar,
  SecurityCode varchar, Email varchar, IsCurrent boolean, CFValue text)
LANGUAGE sql STABLE AS $$
  SELECT s.DivisionID, s.DivisionName, s.ClientID, s.ClientName, s.ClientCode, s.GroupID, s.GroupName, s.GroupCode, s.UnitID, s.UnitAccountID,
    s.Owner, s.Owner, s.Address, s.City, s.State, s.ZipCode, s.Country, s.LotNumber, s.UnitNumber, s.Block, s.AccountNumber, s.PriorAccountNumber,
    s.AccountNumber2, s.SecurityCode, s.Email, s.IsCurrent, NULL::text
  FROM shell_SearchRows s
  WHERE (CASE $1 WHEN 0 THEN s.LastName WHEN 1 THEN s.FirstName WHEN 2 THEN s.Address WHEN 3 THEN s.MailingAddress1
          WHEN 4 THEN s.LotNumber::text WHEN 5 THEN s.UnitNumber WHEN 6 THEN s.AccountNumber WHEN 7 THEN s.DivisionName
          WHEN 8 THEN s.ClientName WHEN 9 THEN s.GroupName WHEN 10 THEN s.ClientCode WHEN 11 THEN s.GroupCode
          WHEN 18 THEN s.SecurityCode WHEN 19 THEN s.PriorAccountNumber WHEN 24 THEN s.AccountNumber2 WHEN 25 THEN s.LastName
          WHEN 26 THEN s.FirstName WHEN 27 THEN s.MailingAddress1 WHEN 28 THEN s.Email WHEN 31 THEN s.Block END) ILIKE '%' || $5 || '%'
    AND ($2 OR $4 = 0 OR ($3 = 0 AND s.DivisionID = $4) OR ($3 = 1 AND s.ClientID = $4) OR ($3 = 2 AND s.GroupID = $4))
  ORDER BY s.ClientName, s.LastName, s.AccountNumber
$$;

-- ucSearchOwner.LoadData: "EXEC LoadSearchData_Contacts <ClientID>, <ShowPriorOwners>, <UserID>" -> the homeowner
-- rows its grid shows and its search boxes filter (ClientID 0: every client; prior owners only when asked).
CREATE OR REPLACE FUNCTION LoadSearchData_Contacts(ClientID integer, ShowPriorOwners boolean, UserID integer)
RETURNS TABLE (ContactID integer, UnitAccountID integer, UnitID integer, GroupID integer, ClientID integer, ClientName varchar, ClientCode varchar,
  DisplayName text, FirstName1 varchar, MiddleInitial1 text, LastName1 varchar, FirstName2 text, MiddleInitial2 text, LastName2 text,
  UnitAddress1 varchar, UnitAddress2 varchar, UnitCity varchar, UnitState varchar, UnitZipCode varchar, UnitNumber varchar, LotNumber integer,
  MailingAddress1 varchar, MailingAddress2 text, MailingCity varchar, MailingState varchar, MailingZipCode varchar,
  AccountNumber varchar, IsCurrent boolean, IsOwner boolean, IsOccupant boolean, IsRenter boolean)
LANGUAGE sql STABLE AS $$
  SELECT s.ContactID, s.UnitAccountID, s.UnitID, s.GroupID, s.ClientID, s.ClientName, s.ClientCode, s.Owner, s.FirstName, ''::text, s.LastName, ''::text, ''::text, ''::text,
    s.Address, s.Address2, s.City, s.State, s.ZipCode, s.UnitNumber, s.LotNumber, s.MailingAddress1, ''::text, s.MailingCity, s.MailingState, s.MailingZipCode,
    s.AccountNumber, s.IsCurrent, s.IsOwner, s.IsOccupant, false
  FROM shell_SearchRows s
  WHERE ($1 = 0 OR s.ClientID = $1) AND ($2 OR s.IsCurrent) ORDER BY s.ClientName, s.LastName, s.FirstName
$$;

-- frmSearchAdvanced, Client tab: "EXEC LoadAdvSearchData_Clients <UserID>" -> ClientName, ClientCode, LegalName rows.
CREATE OR REPLACE FUNCTION LoadAdvSearchData_Clients(UserID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, ClientCode varchar, LegalName varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName, c.ClientCode, c.LegalName FROM Clients c WHERE NOT c.IsDeleted ORDER BY c.ClientName
$$;

-- frmSearchAdvanced, Group tab: "EXEC LoadAdvSearchData_Groups <UserID>" -> GroupName, GroupCode, ClientName, LegalName rows.
CREATE OR REPLACE FUNCTION LoadAdvSearchData_Groups(UserID integer)
RETURNS TABLE (GroupID integer, ClientID integer, GroupName varchar, GroupCode varchar, ClientName varchar, LegalName varchar)
LANGUAGE sql STABLE AS $$
  SELECT g.GroupID, g.ClientID, g.GroupName, g.GroupCode, c.ClientName, c.LegalName
  FROM Groups g JOIN Clients c ON c.ClientID = g.ClientID AND NOT c.IsDeleted WHERE NOT g.IsDeleted ORDER BY c.ClientName, g.GroupName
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
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountType integer, Description text)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.ClientID, a.AccountNumber, a.AccountName, a.AccountType, a.Description FROM Accounts a
  WHERE a.ClientID = $1 AND NOT a.IsDeleted ORDER BY a.AccountNumber
$$;

-- ===== Dashboards (ucAdmin, ucCompany and the other dashboards' fact sheets) =====

-- ucCompany / ucClient / ucAcct / frmFactSheet: "EXEC LoadFactSheetItems <DashboardLevel>, <ItemID>, <UserID>" -> the
-- level's fact sheet items, each with its Value read from SourceTable.SourceColumn of the item (row SourceIDColumn =
-- ItemID), and the employee's choices (Show, ShowOnDashboard, UserPreferenceIsNull when none is stored).
CREATE OR REPLACE FUNCTION LoadFactSheetItems(DashboardLevel integer, ItemID integer, UserID integer)
RETURNS TABLE (ID integer, Field varchar, Value text, Dashboard boolean, DisplayOrder integer, Mobile boolean, API boolean, Edit boolean,
  Editable boolean, SourceTable varchar, SourceColumn varchar, SourceIDColumn varchar, SourceID integer, JoinTable varchar, JoinColumn varchar,
  JoinIDColumn varchar, StoredProc varchar, CFTypeID integer, DashboardLevel integer, Show boolean, ShowOnDashboard boolean, ShowOnFactSheet boolean,
  UserPreferenceIsNull boolean)
LANGUAGE plpgsql STABLE AS $$
DECLARE r record; v text;
BEGIN
  FOR r IN SELECT f.*, p.Show AS PShow, p.ShowOnDashboard AS PShowOnDashboard, p.ShowOnFactSheet AS PShowOnFactSheet, p.FactSheetItemID AS PID
           FROM FactSheetItems f LEFT JOIN FactSheetItemUserPreferences p ON p.FactSheetItemID = f.ID AND p.EmployeeID = $3
           WHERE f.DashboardLevel = $1 AND NOT f.IsDeleted ORDER BY f.DisplayOrder, f.ID LOOP
    v := NULL;
    IF COALESCE(r.SourceTable, '') <> '' AND COALESCE(r.SourceColumn, '') <> '' AND COALESCE(r.SourceIDColumn, '') <> '' THEN
      BEGIN
        EXECUTE format('SELECT (%I)::text FROM %I WHERE %I = $1 LIMIT 1', r.SourceColumn, r.SourceTable, r.SourceIDColumn) INTO v USING $2;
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
CREATE OR REPLACE VIEW shell_EmployeeRows AS
  SELECT e.*, l.Username, l.Password, trim(COALESCE(e.FirstName, '') || ' ' || COALESCE(e.LastName, '')) AS FullName,
    (SELECT max(g.UsageDate) FROM EmployeeUsageLog g WHERE g.EmployeeID = e.EmployeeID) AS LastLoggedIn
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

-- frmRoles: "EXEC LoadRoleProperties <CaliberExpress>" -> the role properties; those marked ExpressOnly only under Express.
CREATE OR REPLACE FUNCTION LoadRoleProperties(CaliberExpress boolean)
RETURNS TABLE (RolePropertyID integer, RolePropertyName varchar, Description text, AccountingFunction boolean)
LANGUAGE sql STABLE AS $$
  SELECT p.RolePropertyID, p.RolePropertyName, p.Description, p.AccountingFunction FROM RoleProperties p
  WHERE $1 OR NOT p.ExpressOnly ORDER BY p.RolePropertyName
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

-- Functions.ValidateUsernameUniqueness: @RefType, @RefID, @Username; @IsGood, @Suggestion out. The name is good
-- when no other login holds it; else a free name with a number is suggested.
CREATE OR REPLACE FUNCTION ValidateUsernameUniqueness(RefType integer, RefID integer, Username varchar, OUT IsGood boolean, OUT Suggestion varchar)
LANGUAGE plpgsql STABLE AS $$
DECLARE n integer := 1;
BEGIN
  IsGood := NOT EXISTS (SELECT 1 FROM Logins l WHERE lower(l.Username) = lower($3) AND NOT l.IsDeleted AND NOT (l.UserType = $1 AND l.RefID = $2));
  Suggestion := '';
  IF NOT IsGood THEN
    WHILE EXISTS (SELECT 1 FROM Logins l WHERE lower(l.Username) = lower($3 || n) AND NOT l.IsDeleted) LOOP n := n + 1; END LOOP;
    Suggestion := $3 || n;
  END IF;
END $$;

-- Data.ChangePassword: UpdatePassword @RefID, @UserType, @NewPassword (the ENCRYPT64 form) on the user's login.
CREATE OR REPLACE FUNCTION UpdatePassword(RefID integer, UserType integer, NewPassword varchar) RETURNS void
LANGUAGE sql AS $$
  UPDATE Logins l SET Password = $3 WHERE l.RefID = $1 AND l.UserType = $2 AND NOT l.IsDeleted
$$;
