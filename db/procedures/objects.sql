-- The data host's stored procedures of the group 'objects' (../shared/procs.groups), as PostgreSQL
-- functions: the OleDb stand-in sends "EXEC Name a, b" and a stored-procedure command as
-- SELECT * FROM name(a, b), binding parameters by position; output parameters are read from the
-- columns of the same name. Each is written from what its callers send and read. Loaded by
-- db/setup.sh after db/schema.sql.

-- ===== Associations (Client) =====

-- A client with the names its loads join in (manager, unit and common area counts, the master AP GL
-- setting, IsRentalClient: the client's main module; Children and GroupChildren, the sub-clients and groups under it and how
-- many of those are groups, which LoadChildClients lists for the templates tree):
-- the row that Client's constructor and LoadFull read.
DROP VIEW IF EXISTS ClientDetail CASCADE;
CREATE VIEW ClientDetail AS
  SELECT c.*,
         (SELECT trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, '')) FROM Employees e WHERE e.EmployeeID = c.ManagerID) AS ManagerName,
         (SELECT count(*)::integer FROM Units u WHERE u.ClientID = c.ClientID AND NOT u.IsDeleted) AS UnitCount,
         (SELECT count(*)::integer FROM CommonAreas a WHERE a.ClientID = c.ClientID AND NOT a.IsDeleted) AS CommonAreaCount,
         (SELECT m.APGLSettingID::text FROM MgmtCoSettings m WHERE NOT m.IsDeleted ORDER BY m.MgmtCoID LIMIT 1) AS MasterAPGLSetting,
         c.MainModule AS IsRentalClient,
         ((SELECT count(*) FROM Clients x WHERE x.ParentType = 1 AND x.ParentID = c.ClientID AND NOT COALESCE(x.IsDeleted, false))
          + (SELECT count(*) FROM Groups g WHERE g.ClientID = c.ClientID AND NOT COALESCE(g.IsDeleted, false)))::integer AS Children,
         (SELECT count(*) FROM Groups g WHERE g.ClientID = c.ClientID AND NOT COALESCE(g.IsDeleted, false))::integer AS GroupChildren
  FROM Clients c;

-- Client lists (ucVendorInfo, frmAPPSchedulerSettings, frmTemplatesCE): "EXEC LoadClients <UserID>, <DivisionID>"
-- -> the clients not deleted, of one division or (0) of all.
CREATE OR REPLACE FUNCTION LoadClients(p_UserID integer, p_DivisionID integer) RETURNS SETOF ClientDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM ClientDetail c WHERE NOT c.IsDeleted AND (coalesce($2, 0) = 0 OR c.DivisionID = $2) ORDER BY c.ClientName
$$;

-- CommonFunctions.LoadAllClients and the scheduler forms: every client not deleted.
CREATE OR REPLACE FUNCTION LoadAllClients() RETURNS SETOF ClientDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM ClientDetail c WHERE NOT c.IsDeleted ORDER BY c.ClientName
$$;

-- Client.LoadFull: "EXEC LoadFull_Client <ClientID>" -> the client's whole row.
CREATE OR REPLACE FUNCTION LoadFull_Client(p_ClientID integer) RETURNS SETOF ClientDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM ClientDetail c WHERE c.ClientID = $1
$$;

-- Core.LoadCorporateClient, Account.IsMCBank: the corporate accounting client (MainModule CorporateAcct = 5).
CREATE OR REPLACE FUNCTION LoadCorporateClient() RETURNS SETOF ClientDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM ClientDetail c WHERE c.MainModule = 5 AND NOT c.IsDeleted ORDER BY c.ClientID LIMIT 1
$$;

-- CommonFunctions.GetClientNameFromClientID, frmAlerts: the client's name (scalar).
CREATE OR REPLACE FUNCTION GetClientNameFromClientID(p_ClientID integer) RETURNS TABLE (ClientName varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientName::varchar FROM Clients c WHERE c.ClientID = $1
$$;

-- Unit.GetClientName: the name of the unit's client (scalar).
CREATE OR REPLACE FUNCTION GetClientNameFromUnitID(p_UnitID integer) RETURNS TABLE (ClientName varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientName::varchar FROM Units u JOIN Clients c ON c.ClientID = u.ClientID WHERE u.UnitID = $1
$$;

-- Client.Save after a new client: "EXEC SetInitialClientTAccts <ClientID>" links the transaction
-- accounts marked DefaultLinkToClient to the new client.
CREATE OR REPLACE FUNCTION SetInitialClientTAccts(p_ClientID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO LinkClientToTransactionAccount (ClientID, TAcctID, IsDefault)
  SELECT $1, t.TAcctID, false FROM TransactionAccounts t
  WHERE t.DefaultLinkToClient AND NOT coalesce(t.IsDeleted, false)
    AND NOT EXISTS (SELECT 1 FROM LinkClientToTransactionAccount l WHERE l.ClientID = $1 AND l.TAcctID = t.TAcctID)
$$;

-- Client.Save: "EXEC AssignStatementLayoutToClient <StatementLayoutID>, <ClientID>".
CREATE OR REPLACE FUNCTION AssignStatementLayoutToClient(p_StatementLayoutID integer, p_ClientID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Clients SET StatementLayoutID = $1 WHERE ClientID = $2
$$;

-- Client.Save (PropertyMaxx) "EXEC GenerateAccountNumbers <ClientID>, 0, 0, 1, 0, 0, 23, <UserID>", frmAccountNumberGenerator and
-- frmUnitList (<ClientID>, 0, <CleanUpTypes>, <allow rerun 0/1>, <do not overwrite 0/1>, 0, '<source>', <UserID>) gives each of the
-- client's accounts a number: the client code (or ID), the account ID, joined by '-' when the client uses a delimiter; the old
-- number moves to PriorAccountNumber (cleanup 1) or AccountNumber2 (2); with "do not overwrite" only accounts without a number
-- get one. The client is marked AccountNumbersRun. Returns 1 (nothing done) when it was run before and no rerun is allowed, else 0.
DROP FUNCTION IF EXISTS GenerateAccountNumbers(integer, integer, integer, integer, integer, integer, integer, integer);
CREATE OR REPLACE FUNCTION GenerateAccountNumbers(p_ClientID integer, p_GroupID integer, p_CleanUpType integer, p_AllowRerun integer,
  p_DoNotOverwrite integer, p_Unused integer, p_Source anycompatible, p_UserID integer) RETURNS integer
LANGUAGE plpgsql AS $$
BEGIN
  IF p_AllowRerun = 0 AND EXISTS (SELECT 1 FROM Clients WHERE ClientID = p_ClientID AND AccountNumbersRun) THEN RETURN 1; END IF;
  UPDATE UnitAccounts ua SET
      PriorAccountNumber = CASE WHEN p_CleanUpType = 1 AND coalesce(ua.AccountNumber, '') <> '' THEN ua.AccountNumber ELSE ua.PriorAccountNumber END,
      AccountNumber2 = CASE WHEN p_CleanUpType = 2 AND coalesce(ua.AccountNumber, '') <> '' THEN ua.AccountNumber ELSE ua.AccountNumber2 END,
      AccountNumber = left(
      coalesce(nullif(c.ClientCode, ''), c.ClientID::text) || CASE WHEN coalesce(c.AccountNumberUseDelimiter, false) THEN '-' ELSE '' END
      || lpad(ua.UnitAccountID::text, greatest(coalesce(c.AccountNumberMinLength, 0), 1), '0'), 30)
  FROM Clients c
  WHERE c.ClientID = ua.ClientID AND ua.ClientID = p_ClientID AND (p_GroupID = 0 OR ua.GroupID = p_GroupID) AND NOT coalesce(ua.IsDeleted, false)
    AND (p_DoNotOverwrite = 0 OR coalesce(ua.AccountNumber, '') = '');
  UPDATE Clients SET AccountNumbersRun = true WHERE ClientID = p_ClientID;
  RETURN 0;
END $$;

-- Client.LoadOwnerOccupiedPercent: the share (0-100) of the client's current owner accounts
-- whose primary contact lives in the home (IsPrimaryOccupant).
CREATE OR REPLACE FUNCTION GetOwnerOccupiedPercent(p_ClientID integer) RETURNS TABLE (OwnerOccupiedPercent numeric)
LANGUAGE sql STABLE AS $$
  SELECT CASE WHEN count(*) = 0 THEN 0::numeric
              ELSE round(100.0 * count(*) FILTER (WHERE EXISTS (SELECT 1 FROM LinkContactToUnitAccount l WHERE l.UnitAccountID = ua.UnitAccountID AND l.IsOwner AND l.IsOccupant)) / count(*), 2) END
  FROM UnitAccounts ua WHERE ua.ClientID = $1 AND ua.IsCurrent AND NOT ua.IsDeleted
$$;

-- Client.LoadAssignedUsers: employees assigned to the client (EmployeeAssignments, ObjectType Client = 1).
CREATE OR REPLACE FUNCTION LoadClientAssignedUsers(p_ClientID integer) RETURNS TABLE (EmployeeID integer, FullUserName text)
LANGUAGE sql STABLE AS $$
  SELECT e.EmployeeID, trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, ''))
  FROM EmployeeAssignments a JOIN Employees e ON e.EmployeeID = a.EmployeeID
  WHERE a.RefType = 1 AND a.RefID = $1 AND NOT a.IsDeleted AND NOT e.IsDeleted ORDER BY 2
$$;

-- Client.LoadAssignedUsers: employees assigned to a group of the client (ObjectType Group = 2).
CREATE OR REPLACE FUNCTION LoadSubClientAssignedUsers(p_ClientID integer) RETURNS TABLE (EmployeeID integer, FullUserName text)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT e.EmployeeID, trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, ''))
  FROM EmployeeAssignments a JOIN Employees e ON e.EmployeeID = a.EmployeeID JOIN Groups g ON g.GroupID = a.RefID
  WHERE a.RefType = 2 AND NOT a.IsDeleted AND g.ClientID = $1 AND NOT e.IsDeleted ORDER BY 2
$$;

-- Group.LoadAssignedUsers: employees assigned to the group.
CREATE OR REPLACE FUNCTION LoadGroupAssignedUsers(p_GroupID integer) RETURNS TABLE (EmployeeID integer, FullUserName text)
LANGUAGE sql STABLE AS $$
  SELECT e.EmployeeID, trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, ''))
  FROM EmployeeAssignments a JOIN Employees e ON e.EmployeeID = a.EmployeeID
  WHERE a.RefType = 2 AND a.RefID = $1 AND NOT a.IsDeleted AND NOT e.IsDeleted ORDER BY 2
$$;

-- Group.LoadAssignedUsers: employees assigned to the group's child groups.
CREATE OR REPLACE FUNCTION LoadSubGroupAssignedUsers(p_GroupID integer) RETURNS TABLE (EmployeeID integer, FullUserName text)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT e.EmployeeID, trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, ''))
  FROM EmployeeAssignments a JOIN Employees e ON e.EmployeeID = a.EmployeeID JOIN Groups g ON g.GroupID = a.RefID
  WHERE a.RefType = 2 AND NOT a.IsDeleted AND g.ParentID = $1 AND NOT e.IsDeleted ORDER BY 2
$$;

-- Client.ReloadContacts: "EXEC LoadClientContacts <ClientID>, <RefType>" -> the client's board and
-- other contacts (RefType 0: all), with their login.
CREATE OR REPLACE FUNCTION LoadClientContacts(p_ClientID integer, p_RefType integer) RETURNS TABLE (
  ClientContactID integer, ClientID integer, RefType integer, RefID integer, Name text, NameOption integer, Company text,
  UnitNumber text, Address1 text, Address2 text, City text, State text, ZipCode text, Country text,
  AllowAccessWeb boolean, AllowAccessDesktop boolean, AllowAccessMobile boolean, CredentialsType integer, LoginID integer,
  Username text, Password text, SendLetters boolean, AuthorizedSigner boolean, InvoiceApprover boolean, Sync boolean,
  DefaultSigner boolean, ClientName text)
LANGUAGE sql STABLE AS $$
  SELECT cc.ClientContactID, cc.ClientID, cc.RefType, cc.RefID, cc.Name, cc.NameOption, cc.Company, cc.UnitNumber, cc.Address1,
         cc.Address2, cc.City, cc.State, cc.ZipCode, cc.Country, cc.AllowAccessWeb, cc.AllowAccessDesktop, cc.AllowAccessMobile,
         cc.CredentialsType, cc.LoginID, coalesce(l.Username, cc.UserName)::text, coalesce(l.Password, cc.Password)::text, cc.SendLetters, cc.AuthorizedSigner,
         cc.InvoiceApprover, cc.Sync, cc.DefaultSigner, c.ClientName::text
  FROM ClientContacts cc JOIN Clients c ON c.ClientID = cc.ClientID LEFT JOIN Logins l ON l.LoginID = cc.LoginID AND NOT l.IsDeleted
  WHERE cc.ClientID = $1 AND NOT cc.IsDeleted AND (coalesce($2, 0) = 0 OR cc.RefType = $2)
  ORDER BY cc.Name
$$;

-- ClientContactXXX.Save: "SaveClientContact" (@NewID out) adds or changes a client contact.
CREATE OR REPLACE FUNCTION SaveClientContact(p_ClientContactID integer, p_ClientID integer, p_RefType integer, p_RefID integer, p_Name varchar, p_NameOption integer, p_Company varchar, p_UnitNumber varchar, p_Address1 varchar, p_Address2 varchar, p_City varchar, p_State varchar, p_ZipCode varchar, p_Country varchar, p_AllowAccessWeb boolean, p_AllowAccessDesktop boolean, p_AllowAccessMobile boolean, p_CredentialsType integer, p_UserName varchar, p_Password varchar, p_SendLetters boolean, p_AuthorizedSigner boolean, p_InvoiceApprover boolean, p_LoginID integer, p_Sync boolean, p_DefaultSigner boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_ClientContactID, 0) > 0 THEN
    UPDATE ClientContacts SET ClientID = p_ClientID, RefType = p_RefType, RefID = p_RefID, Name = p_Name, NameOption = p_NameOption, Company = p_Company, UnitNumber = p_UnitNumber, Address1 = p_Address1, Address2 = p_Address2, City = p_City, State = p_State, ZipCode = p_ZipCode, Country = p_Country, AllowAccessWeb = p_AllowAccessWeb, AllowAccessDesktop = p_AllowAccessDesktop, AllowAccessMobile = p_AllowAccessMobile, CredentialsType = p_CredentialsType, UserName = p_UserName, Password = p_Password, SendLetters = p_SendLetters, AuthorizedSigner = p_AuthorizedSigner, InvoiceApprover = p_InvoiceApprover, LoginID = p_LoginID, Sync = p_Sync, DefaultSigner = p_DefaultSigner WHERE ClientContactID = p_ClientContactID;
    NewID := p_ClientContactID;
  ELSE
    INSERT INTO ClientContacts (ClientID, RefType, RefID, Name, NameOption, Company, UnitNumber, Address1, Address2, City, State, ZipCode, Country, AllowAccessWeb, AllowAccessDesktop, AllowAccessMobile, CredentialsType, UserName, Password, SendLetters, AuthorizedSigner, InvoiceApprover, LoginID, Sync, DefaultSigner)
    VALUES (p_ClientID, p_RefType, p_RefID, p_Name, p_NameOption, p_Company, p_UnitNumber, p_Address1, p_Address2, p_City, p_State, p_ZipCode, p_Country, p_AllowAccessWeb, p_AllowAccessDesktop, p_AllowAccessMobile, p_CredentialsType, p_UserName, p_Password, p_SendLetters, p_AuthorizedSigner, p_InvoiceApprover, p_LoginID, p_Sync, p_DefaultSigner) RETURNING ClientContactID INTO NewID;
  END IF;
END $$;

-- Client.Save: "SaveClient" (112 parameters, @NewID out, the last) adds or changes the client's row.
-- More than PostgreSQL's 100 arguments: the stand-in hands them over as one text array, in the
-- order of Client.LoadDBParams (p[1] @ClientID ... p[112] @IncludeQRCodeStatements).
CREATE OR REPLACE FUNCTION SaveClient(VARIADIC p text[], OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p[1]::integer, 0) > 0 THEN
    UPDATE Clients SET DivisionID = p[2]::integer, ClientName = p[3]::varchar, ParentID = p[4]::integer, ParentType = p[5]::integer, EIN = p[6]::varchar, LegalName = p[7]::varchar, ClientType = p[8]::integer, ClientCode = p[9]::varchar, OfficialAddress1 = p[10]::varchar, OfficialAddress2 = p[11]::varchar, OfficialAddress3 = p[12]::varchar, OfficialCity = p[13]::varchar, OfficialState = p[14]::varchar, OfficialZip = p[15]::varchar, OfficialCounty = p[16]::varchar, OfficialCountry = p[17]::varchar, OfficialPhone = p[18]::varchar, OfficialFax = p[19]::varchar, SameAs = p[20]::integer, BillingAddress1 = p[21]::varchar, BillingAddress2 = p[22]::varchar, BillingAddress3 = p[23]::varchar, BillingCity = p[24]::varchar, BillingState = p[25]::varchar, BillingZip = p[26]::varchar, BillingCountry = p[27]::varchar, BillingPhone = p[28]::varchar, BillingFax = p[29]::varchar, ManagerID = p[31]::integer, ExtendAddressToUnits = p[32]::boolean, AccountNumberSetting = p[33]::integer, AccountNumberMinLength = p[34]::integer, AccountNumberUseDelimiter = p[35]::boolean, AccountNumberUseSuffix = p[36]::boolean, APGLAccountID = p[37]::integer, APBasis = p[38]::integer, ARBasis = p[39]::integer, CheckSettingID = p[40]::integer, StatementLayoutID = p[41]::integer, UseDefaultStatementSettings = p[42]::boolean, CombineTAccts = p[43]::boolean, GroupSubTotal = p[44]::boolean, ZeroBalanceStatements = p[45]::boolean, ACHStatements = p[46]::boolean, StatementNote = p[47]::text, StatementFrequency = p[48]::integer, StatementDay = p[49]::integer, StatementLateDays = p[50]::integer, StatementLateFee = p[51]::numeric, StatementLateFeePercentage = p[52]::numeric, StatementLateFeeType = p[53]::integer, ClientClosingDay = p[54]::integer, CostCenters = p[55]::boolean, ForceBudgetedGL = p[56]::integer, NPComplianceID = p[57]::integer, NPDelinquencyID = p[58]::integer, ReopenViolation = p[59]::boolean, ReopenViolationDays = p[60]::integer, ReopenViolationFrom = p[61]::integer, EnableGPS = p[62]::boolean, TrackInspectorRoutes = p[63]::boolean, FYStartMonth = p[64]::integer, AppealDays = p[65]::integer, CompliancePostingCodeID = p[66]::integer, ComplianceTransactionAccountID = p[67]::integer, ComplianceCostCenterID = p[68]::integer, Website = p[69]::varchar, TrackUnitMaintenance = p[70]::integer, AllowAdHoc = p[71]::integer, WOPastDueDays = p[72]::integer, RetainedEarningsGLAccountID = p[73]::integer, ReserveRetainedEarningsGLAccountID = p[74]::integer, UsePriorAccountNumbers = p[75]::boolean, SendToResident = p[76]::boolean, ResidentLabel = p[77]::varchar, VRPaymentIsLate = p[78]::boolean, VRPaymentDaysLate = p[79]::integer, VRMinimum = p[80]::numeric, VRTransAccounts = p[81]::text, VRPostingCodes = p[82]::text, VRComplianceOpen = p[83]::boolean, VRComplianceOption = p[84]::integer, VRStageID = p[85]::integer, VRComplianceOpenDays = p[86]::integer, AppliedPaymentSortType = p[87]::integer, FirstSignerID = p[88]::integer, FirstSignerType = p[89]::integer, SecondSignerID = p[90]::integer, SecondSignerType = p[91]::integer, CheckNameOption = p[92]::integer, CheckNameOther = p[93]::varchar, Active = p[94]::varchar, WorkingCapital = p[95]::numeric, EnableCentralDisbursing = p[96]::boolean, IsTrainingClient = p[97]::boolean, UseSpecifiedRemitAddress = p[98]::boolean, InActive = p[99]::boolean, ACHDescription = p[100]::varchar, MaxUnits = p[101]::integer, APGLSetting = p[102]::varchar, RunAutoApplicationThroughToday = p[103]::boolean, MainModule = p[104]::integer, NSFFee = p[105]::numeric, OverrideDefaultWOTemplate = p[106]::boolean, OverrideTemplateID = p[107]::integer, StateTaxID = p[108]::varchar, SendLetterOnViolationClose = p[109]::boolean, OnViolationCloseTemplateId = p[110]::integer, SendStatementsAllPrimary = p[111]::boolean, IncludeQRCodeStatements = p[112]::boolean WHERE ClientID = p[1]::integer;
    NewID := p[1]::integer;
  ELSE
    INSERT INTO Clients (DivisionID, ClientName, ParentID, ParentType, EIN, LegalName, ClientType, ClientCode, OfficialAddress1, OfficialAddress2, OfficialAddress3, OfficialCity, OfficialState, OfficialZip, OfficialCounty, OfficialCountry, OfficialPhone, OfficialFax, SameAs, BillingAddress1, BillingAddress2, BillingAddress3, BillingCity, BillingState, BillingZip, BillingCountry, BillingPhone, BillingFax, ManagerID, ExtendAddressToUnits, AccountNumberSetting, AccountNumberMinLength, AccountNumberUseDelimiter, AccountNumberUseSuffix, APGLAccountID, APBasis, ARBasis, CheckSettingID, StatementLayoutID, UseDefaultStatementSettings, CombineTAccts, GroupSubTotal, ZeroBalanceStatements, ACHStatements, StatementNote, StatementFrequency, StatementDay, StatementLateDays, StatementLateFee, StatementLateFeePercentage, StatementLateFeeType, ClientClosingDay, CostCenters, ForceBudgetedGL, NPComplianceID, NPDelinquencyID, ReopenViolation, ReopenViolationDays, ReopenViolationFrom, EnableGPS, TrackInspectorRoutes, FYStartMonth, AppealDays, CompliancePostingCodeID, ComplianceTransactionAccountID, ComplianceCostCenterID, Website, TrackUnitMaintenance, AllowAdHoc, WOPastDueDays, RetainedEarningsGLAccountID, ReserveRetainedEarningsGLAccountID, UsePriorAccountNumbers, SendToResident, ResidentLabel, VRPaymentIsLate, VRPaymentDaysLate, VRMinimum, VRTransAccounts, VRPostingCodes, VRComplianceOpen, VRComplianceOption, VRStageID, VRComplianceOpenDays, AppliedPaymentSortType, FirstSignerID, FirstSignerType, SecondSignerID, SecondSignerType, CheckNameOption, CheckNameOther, Active, WorkingCapital, EnableCentralDisbursing, IsTrainingClient, UseSpecifiedRemitAddress, InActive, ACHDescription, MaxUnits, APGLSetting, RunAutoApplicationThroughToday, MainModule, NSFFee, OverrideDefaultWOTemplate, OverrideTemplateID, StateTaxID, SendLetterOnViolationClose, OnViolationCloseTemplateId, SendStatementsAllPrimary, IncludeQRCodeStatements)
    VALUES (p[2]::integer, p[3]::varchar, p[4]::integer, p[5]::integer, p[6]::varchar, p[7]::varchar, p[8]::integer, p[9]::varchar, p[10]::varchar, p[11]::varchar, p[12]::varchar, p[13]::varchar, p[14]::varchar, p[15]::varchar, p[16]::varchar, p[17]::varchar, p[18]::varchar, p[19]::varchar, p[20]::integer, p[21]::varchar, p[22]::varchar, p[23]::varchar, p[24]::varchar, p[25]::varchar, p[26]::varchar, p[27]::varchar, p[28]::varchar, p[29]::varchar, p[31]::integer, p[32]::boolean, p[33]::integer, p[34]::integer, p[35]::boolean, p[36]::boolean, p[37]::integer, p[38]::integer, p[39]::integer, p[40]::integer, p[41]::integer, p[42]::boolean, p[43]::boolean, p[44]::boolean, p[45]::boolean, p[46]::boolean, p[47]::text, p[48]::integer, p[49]::integer, p[50]::integer, p[51]::numeric, p[52]::numeric, p[53]::integer, p[54]::integer, p[55]::boolean, p[56]::integer, p[57]::integer, p[58]::integer, p[59]::boolean, p[60]::integer, p[61]::integer, p[62]::boolean, p[63]::boolean, p[64]::integer, p[65]::integer, p[66]::integer, p[67]::integer, p[68]::integer, p[69]::varchar, p[70]::integer, p[71]::integer, p[72]::integer, p[73]::integer, p[74]::integer, p[75]::boolean, p[76]::boolean, p[77]::varchar, p[78]::boolean, p[79]::integer, p[80]::numeric, p[81]::text, p[82]::text, p[83]::boolean, p[84]::integer, p[85]::integer, p[86]::integer, p[87]::integer, p[88]::integer, p[89]::integer, p[90]::integer, p[91]::integer, p[92]::integer, p[93]::varchar, p[94]::varchar, p[95]::numeric, p[96]::boolean, p[97]::boolean, p[98]::boolean, p[99]::boolean, p[100]::varchar, p[101]::integer, p[102]::varchar, p[103]::boolean, p[104]::integer, p[105]::numeric, p[106]::boolean, p[107]::integer, p[108]::varchar, p[109]::boolean, p[110]::integer, p[111]::boolean, p[112]::boolean) RETURNING ClientID INTO NewID;
  END IF;
END $$;

-- ===== Homes (Unit) and homeowner accounts (UnitAccount) =====

-- A unit with its current primary owner's name (Unit's constructor and LoadFullUnit).
DROP VIEW IF EXISTS UnitDetail CASCADE;
CREATE VIEW UnitDetail AS
  SELECT u.*,
         (SELECT ct.DisplayName FROM UnitAccounts ua JOIN LinkContactToUnitAccount l ON l.UnitAccountID = ua.UnitAccountID AND l.IsPrimary
            JOIN Contacts ct ON ct.ContactID = l.ContactID
          WHERE ua.UnitID = u.UnitID AND ua.IsCurrent AND NOT ua.IsDeleted ORDER BY ua.UnitAccountID DESC LIMIT 1) AS CurrentPrimaryOwnerDisplayName
  FROM Units u;


-- Unit.LoadFull: "EXEC LoadFull_Unit <UnitID>".
CREATE OR REPLACE FUNCTION LoadFull_Unit(p_UnitID integer) RETURNS SETOF UnitDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM UnitDetail u WHERE u.UnitID = $1
$$;

-- Unit.Save: "SaveUnit" (@NewID out, last) adds or changes a home.
CREATE OR REPLACE FUNCTION SaveUnit(p_UnitID integer, p_ClientID integer, p_GroupID integer, p_LotNumber varchar, p_UnitNumber varchar, p_Address1 varchar, p_Address2 varchar, p_City varchar, p_State varchar, p_ZipCode varchar, p_Country varchar, p_ParcelNumber varchar, p_BillableSQFT integer, p_BillingValue numeric, p_PercentOwnership float8, p_PercentOther numeric, p_ExternalKey varchar, p_ParkingSpaces varchar, p_RequiredWorkingCapital numeric, p_WorkingCapitalBalance numeric, p_Block varchar, p_FilingNumber varchar, p_DistrictNumber varchar, p_AnnexDate timestamp, p_Vacant boolean, p_VacancyChangeDate timestamp, p_DriveOrder integer, p_InActive boolean, p_IsHOARental boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_UnitID, 0) > 0 THEN
    UPDATE Units SET ClientID = p_ClientID, GroupID = p_GroupID, LotNumber = CASE WHEN p_LotNumber ~ '^[0-9]+$' THEN p_LotNumber::integer END, UnitNumber = p_UnitNumber, Address1 = p_Address1, Address2 = p_Address2, City = p_City, State = p_State, ZipCode = p_ZipCode, Country = p_Country, ParcelNumber = p_ParcelNumber, BillableSQFT = p_BillableSQFT, BillingValue = p_BillingValue, PercentOwnership = p_PercentOwnership, PercentOther = p_PercentOther, ExternalKey = p_ExternalKey, ParkingSpaces = p_ParkingSpaces, RequiredWorkingCapital = p_RequiredWorkingCapital, WorkingCapitalBalance = p_WorkingCapitalBalance, Block = p_Block, FilingNumber = p_FilingNumber, DistrictNumber = p_DistrictNumber, AnnexDate = p_AnnexDate, Vacant = p_Vacant, VacancyChangeDate = p_VacancyChangeDate, DriveOrder = p_DriveOrder, InActive = p_InActive, IsHOARental = p_IsHOARental WHERE UnitID = p_UnitID;
    NewID := p_UnitID;
  ELSE
    INSERT INTO Units (ClientID, GroupID, LotNumber, UnitNumber, Address1, Address2, City, State, ZipCode, Country, ParcelNumber, BillableSQFT, BillingValue, PercentOwnership, PercentOther, ExternalKey, ParkingSpaces, RequiredWorkingCapital, WorkingCapitalBalance, Block, FilingNumber, DistrictNumber, AnnexDate, Vacant, VacancyChangeDate, DriveOrder, InActive, IsHOARental)
    VALUES (p_ClientID, p_GroupID, CASE WHEN p_LotNumber ~ '^[0-9]+$' THEN p_LotNumber::integer END, p_UnitNumber, p_Address1, p_Address2, p_City, p_State, p_ZipCode, p_Country, p_ParcelNumber, p_BillableSQFT, p_BillingValue, p_PercentOwnership, p_PercentOther, p_ExternalKey, p_ParkingSpaces, p_RequiredWorkingCapital, p_WorkingCapitalBalance, p_Block, p_FilingNumber, p_DistrictNumber, p_AnnexDate, p_Vacant, p_VacancyChangeDate, p_DriveOrder, p_InActive, p_IsHOARental) RETURNING UnitID INTO NewID;
  END IF;
END $$;

-- An account with its client's module and AR basis and its alternate status name (UnitAccount's constructor).
DROP VIEW IF EXISTS UnitAccountDetail CASCADE;
CREATE VIEW UnitAccountDetail AS
  SELECT ua.*, c.MainModule, c.ARBasis,
         (SELECT s.AlternateStatus FROM AlternateStatuses s WHERE s.AlternateStatusID = ua.AlternateStatusID) AS AlternateStatus
  FROM UnitAccounts ua JOIN Clients c ON c.ClientID = ua.ClientID;

-- CommonFunctions.LoadUnitAccount and the account screens: "EXEC LoadUnitAccount <UnitAccountID>".
CREATE OR REPLACE FUNCTION LoadUnitAccount(p_UnitAccountID integer) RETURNS SETOF UnitAccountDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM UnitAccountDetail ua WHERE ua.UnitAccountID = $1
$$;


-- frmOutputLedgers: "EXEC LoadAllUnitAccountsShort <ClientID>" -> the client's accounts for the range pickers.
CREATE OR REPLACE FUNCTION LoadAllUnitAccountsShort(p_ClientID integer) RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer,
  ClientID integer, IsCurrent boolean, DisplayName text, Address1 text)
LANGUAGE sql STABLE AS $$
  SELECT ua.UnitAccountID, ua.AccountNumber::varchar, ua.UnitID, ua.GroupID, ua.ClientID, ua.IsCurrent,
         (SELECT ct.DisplayName::text FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID WHERE l.UnitAccountID = ua.UnitAccountID AND l.IsPrimary LIMIT 1),
         u.Address1::text
  FROM UnitAccounts ua LEFT JOIN Units u ON u.UnitID = ua.UnitID
  WHERE ua.ClientID = $1 AND NOT ua.IsDeleted ORDER BY ua.AccountNumber
$$;

-- UnitAccount.Save: "SaveUnitAccount" (@NewID out, last) adds or changes an account.
CREATE OR REPLACE FUNCTION SaveUnitAccount(p_UnitAccountID integer, p_AccountType integer, p_AccountNumber varchar, p_PriorAccountNumber varchar, p_UnitID integer, p_GroupID integer, p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_IsCurrent boolean, p_OfficialDeedNames varchar, p_SecurityCode varchar, p_ExternalKey varchar, p_NoWebLogin boolean, p_ManualSetLogin boolean, p_ManualLoginValue boolean, p_NextDuesAmount numeric, p_AccountingHold boolean, p_AlternateStatusID integer, p_iColligoAccountID integer, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_UnitAccountID, 0) > 0 THEN
    UPDATE UnitAccounts SET AccountType = p_AccountType, AccountNumber = p_AccountNumber, PriorAccountNumber = p_PriorAccountNumber, UnitID = p_UnitID, GroupID = p_GroupID, ClientID = p_ClientID, StartDate = p_StartDate, EndDate = p_EndDate, IsCurrent = p_IsCurrent, OfficialDeedNames = p_OfficialDeedNames, SecurityCode = p_SecurityCode, ExternalKey = p_ExternalKey, NoWebLogin = p_NoWebLogin, ManualSetLogin = p_ManualSetLogin, ManualLoginValue = p_ManualLoginValue, NextDuesAmount = p_NextDuesAmount, AccountingHold = p_AccountingHold, AlternateStatusID = p_AlternateStatusID, iColligoAccountID = p_iColligoAccountID WHERE UnitAccountID = p_UnitAccountID;
    NewID := p_UnitAccountID;
  ELSE
    INSERT INTO UnitAccounts (AccountType, AccountNumber, PriorAccountNumber, UnitID, GroupID, ClientID, StartDate, EndDate, IsCurrent, OfficialDeedNames, SecurityCode, ExternalKey, NoWebLogin, ManualSetLogin, ManualLoginValue, NextDuesAmount, AccountingHold, AlternateStatusID, iColligoAccountID)
    VALUES (p_AccountType, p_AccountNumber, p_PriorAccountNumber, p_UnitID, p_GroupID, p_ClientID, p_StartDate, p_EndDate, p_IsCurrent, p_OfficialDeedNames, p_SecurityCode, p_ExternalKey, p_NoWebLogin, p_ManualSetLogin, p_ManualLoginValue, p_NextDuesAmount, p_AccountingHold, p_AlternateStatusID, p_iColligoAccountID) RETURNING UnitAccountID INTO NewID;
  END IF;
END $$;

-- ===== Employees =====

-- An employee with the sign-in name and password (ENCRYPT64 form) of its login (Employee's constructor).
DROP VIEW IF EXISTS EmployeeDetail CASCADE;
CREATE VIEW EmployeeDetail AS
  SELECT e.*, l.Username, l.Password
  FROM Employees e LEFT JOIN LATERAL (SELECT l.Username, l.Password FROM Logins l WHERE l.UserType = 0 AND l.RefID = e.EmployeeID AND NOT l.IsDeleted ORDER BY l.LoginID LIMIT 1) l ON true;

-- ucRecipientsTreeView, frmTimeTracking: "LoadActiveEmployees" -> the employees in use.
CREATE OR REPLACE FUNCTION LoadActiveEmployees() RETURNS SETOF EmployeeDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM EmployeeDetail e WHERE NOT e.IsDeleted AND coalesce(e.Active, true) ORDER BY e.LastName, e.FirstName
$$;

-- geDirectoryObjects: "EXEC LoadDivisionUsers <DivisionID>" -> the division's employees.
CREATE OR REPLACE FUNCTION LoadDivisionUsers(p_DivisionID integer) RETURNS SETOF EmployeeDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM EmployeeDetail e WHERE NOT e.IsDeleted AND (e.DivisionID = $1 OR EXISTS (SELECT 1 FROM DivisionEmployeeAssignments d WHERE d.EmployeeID = e.EmployeeID AND d.DivisionID = $1))
  ORDER BY e.LastName, e.FirstName
$$;

-- Employee.Save: "SaveEmployee" (@NewUserID out, last) adds or changes an employee and its login.
CREATE OR REPLACE FUNCTION SaveEmployee(p_EmployeeID integer, p_Prefix varchar, p_FirstName varchar, p_LastName varchar, p_Suffix varchar, p_Phone varchar, p_Fax varchar, p_Mobile varchar, p_Email varchar, p_Address1 varchar, p_Address2 varchar, p_City varchar, p_State varchar, p_Zip varchar, p_Country varchar, p_UserName varchar, p_Password varchar, p_RoleID integer, p_AllData boolean, p_NotifyUserID integer, p_DivisionID integer, p_CoveringUserID integer, p_IsManager boolean, p_Title varchar, p_AuthCheckSigner boolean, p_Active boolean, p_AssignedDivisions boolean, p_AssignByCostCenters boolean, p_SupportSiteUser boolean, p_SupportSiteAdmin boolean, p_UseDefaultEmailClient boolean, p_UserID integer, OUT NewUserID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_EmployeeID, 0) > 0 THEN
    UPDATE Employees SET Prefix = p_Prefix, FirstName = p_FirstName, LastName = p_LastName, Suffix = p_Suffix, Phone = p_Phone, Fax = p_Fax, Mobile = p_Mobile, Email = p_Email, Address1 = p_Address1, Address2 = p_Address2, City = p_City, State = p_State, Zip = p_Zip, Country = p_Country, RoleID = p_RoleID, AllData = p_AllData, NotifyUserID = p_NotifyUserID, DivisionID = p_DivisionID, CoveringUserID = p_CoveringUserID, IsManager = p_IsManager, Title = p_Title, AuthCheckSigner = p_AuthCheckSigner, Active = p_Active, AssignedDivisions = p_AssignedDivisions, AssignByCostCenters = p_AssignByCostCenters, SupportSiteUser = p_SupportSiteUser, SupportSiteAdmin = p_SupportSiteAdmin, UseDefaultEmailClient = p_UseDefaultEmailClient WHERE EmployeeID = p_EmployeeID;
    NewUserID := p_EmployeeID;
  ELSE
    INSERT INTO Employees (Prefix, FirstName, LastName, Suffix, Phone, Fax, Mobile, Email, Address1, Address2, City, State, Zip, Country, RoleID, AllData, NotifyUserID, DivisionID, CoveringUserID, IsManager, Title, AuthCheckSigner, Active, AssignedDivisions, AssignByCostCenters, SupportSiteUser, SupportSiteAdmin, UseDefaultEmailClient)
    VALUES (p_Prefix, p_FirstName, p_LastName, p_Suffix, p_Phone, p_Fax, p_Mobile, p_Email, p_Address1, p_Address2, p_City, p_State, p_Zip, p_Country, p_RoleID, p_AllData, p_NotifyUserID, p_DivisionID, p_CoveringUserID, p_IsManager, p_Title, p_AuthCheckSigner, p_Active, p_AssignedDivisions, p_AssignByCostCenters, p_SupportSiteUser, p_SupportSiteAdmin, p_UseDefaultEmailClient) RETURNING EmployeeID INTO NewUserID;
  END IF;
  -- The sign-in name and password (ENCRYPT64 form) live in Logins (UserType 0 = employee).
  IF coalesce(p_UserName, '') <> '' THEN
    UPDATE Logins SET Username = p_UserName, Password = p_Password WHERE UserType = 0 AND RefID = NewUserID AND NOT IsDeleted;
    IF NOT FOUND THEN
      INSERT INTO Logins (Username, Password, UserType, RefID) VALUES (p_UserName, p_Password, 0, NewUserID);
    END IF;
  END IF;
END $$;

-- Employee.Save: "EXEC ClearEmployeeDivisions <EmployeeID>" before the divisions are written again.
CREATE OR REPLACE FUNCTION ClearEmployeeDivisions(p_EmployeeID integer) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM DivisionEmployeeAssignments WHERE EmployeeID = $1
$$;

-- Employee.Save: "EXEC SaveEmployeeDivision <EmployeeID>, <DivisionID>, <UserID>".
CREATE OR REPLACE FUNCTION SaveEmployeeDivision(p_EmployeeID integer, p_DivisionID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO DivisionEmployeeAssignments (DivisionID, EmployeeID) SELECT $2, $1
  WHERE NOT EXISTS (SELECT 1 FROM DivisionEmployeeAssignments d WHERE d.EmployeeID = $1 AND d.DivisionID = $2)
$$;

-- Employee.LoadAllowedRoleProperties: "EXEC GetRoleProperties <RoleID>" -> RolePropertyName rows.
CREATE OR REPLACE FUNCTION GetRoleProperties(p_RoleID integer) RETURNS TABLE (RolePropertyID integer, RolePropertyName varchar)
LANGUAGE sql STABLE AS $$
  SELECT rp.RolePropertyID, rp.RolePropertyName::varchar FROM RoleToRolePropertiesLookup l JOIN RoleProperties rp ON rp.RolePropertyID = l.RolePropertyID
  WHERE l.RoleID = $1 ORDER BY rp.RolePropertyName
$$;

-- ===== Posting codes =====

-- A posting code with the names of its GL accounts and cost center (PostingCode's constructor).
DROP VIEW IF EXISTS PostingCodeDetail CASCADE;
CREATE VIEW PostingCodeDetail AS
  SELECT pc.*,
         (SELECT a.AccountNumber || ' - ' || a.AccountName FROM Accounts a WHERE a.AccountID = pc.DebitGLAcctID) AS DebitGLAcctName,
         (SELECT a.AccountNumber || ' - ' || a.AccountName FROM Accounts a WHERE a.AccountID = pc.CreditGLAcctID) AS CreditGLAcctName,
         (SELECT cc.CostCenterName FROM CostCenters cc WHERE cc.CostCenterID = pc.CostCenterID) AS CostCenterName
  FROM PostingCodes pc;

-- Client.LoadPostingCodes and the AR screens: "EXEC LoadPostingCodes <ClientID>" -> the client's codes
-- and the shared ones (ClientID 0), by precedence; ClientID -2 (frmMCBRunBilling) stands for the company's
-- accounting org: the codes of the corporate accounting client (LoadCorporateClient).
CREATE OR REPLACE FUNCTION LoadPostingCodes(p_ClientID integer) RETURNS SETOF PostingCodeDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM PostingCodeDetail pc WHERE NOT coalesce(pc.IsDeleted, false) AND (pc.ClientID = $1 OR coalesce(pc.ClientID, 0) = 0
    OR $1 = -2 AND pc.ClientID = (SELECT c.ClientID FROM LoadCorporateClient() c))
  ORDER BY pc.Precedence, pc.PostingCode
$$;

-- ARTransaction.GetPostingCodeFromID: "EXEC GetPostingCodeFromID <PostingCodeID>".
CREATE OR REPLACE FUNCTION GetPostingCodeFromID(p_PostingCodeID integer) RETURNS SETOF PostingCodeDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM PostingCodeDetail pc WHERE pc.PostingCodeID = $1
$$;

-- ===== GL accounts =====

-- An account with its type and category names, its bank's check settings and its balance (all
-- time, and since the start of the client's fiscal year): the row Account's constructor reads
-- (GetAccount reads the ACH company ID as ACHCompanyID).
DROP VIEW IF EXISTS AccountDetail CASCADE;
CREATE VIEW AccountDetail AS
  SELECT a.*,
         t.AccountType, coalesce(t.DebitPositive, false) AS DebitPositive,
         (SELECT ac.CategoryName FROM AccountCategories ac WHERE ac.AcctCategoryID = a.AcctCategoryID) AS CategoryName,
         coalesce((SELECT sum(CASE WHEN g.Debit = coalesce(t.DebitPositive, true) THEN g.Amount ELSE -g.Amount END)
                   FROM GeneralLedger g WHERE g.AccountID = a.AccountID AND NOT coalesce(g.IsDeleted, false)), 0) AS Balance,
         coalesce((SELECT sum(CASE WHEN g.Debit = coalesce(t.DebitPositive, true) THEN g.Amount ELSE -g.Amount END)
                   FROM GeneralLedger g JOIN Clients c ON c.ClientID = g.ClientID
                   WHERE g.AccountID = a.AccountID AND NOT coalesce(g.IsDeleted, false)
                     AND g.PostingDate >= make_date(CASE WHEN extract(month FROM LOCALTIMESTAMP) >= coalesce(nullif(c.FYStartMonth, 0), 1)
                                                         THEN extract(year FROM LOCALTIMESTAMP)::int ELSE extract(year FROM LOCALTIMESTAMP)::int - 1 END,
                                                    coalesce(nullif(c.FYStartMonth, 0), 1), 1)), 0) AS FYBalance,
         (a.AccountNumber || ' - ' || coalesce(a.AccountName, ''))::varchar AS DisplayName,
         a.ACHCompanyIDString AS ACHCompanyID
  FROM Accounts a LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID;

-- CommonFunctions.GetAccount: "LoadAccount" (@in_AccountID) -> the account.
CREATE OR REPLACE FUNCTION LoadAccount(p_AccountID integer) RETURNS SETOF AccountDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM AccountDetail a WHERE a.AccountID = $1
$$;

-- Report options and the chart of accounts: "EXEC LoadAllAccounts <ClientID>" -> the client's accounts.
CREATE OR REPLACE FUNCTION LoadAllAccounts(p_ClientID integer) RETURNS SETOF AccountDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM AccountDetail a WHERE a.ClientID = $1 AND NOT coalesce(a.IsDeleted, false) ORDER BY a.AccountNumber
$$;

-- frmReportOptionsWithAccountSelection: "EXEC LoadAllAccountsByType <ClientID>, '<type name>'" ('Bank':
-- the accounts linked to a bank; else the accounts whose type name holds the word).
CREATE OR REPLACE FUNCTION LoadAllAccountsByType(p_ClientID integer, p_AccountType varchar) RETURNS SETOF AccountDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM AccountDetail a WHERE a.ClientID = $1 AND NOT coalesce(a.IsDeleted, false)
    AND (CASE WHEN lower($2) = 'bank' THEN a.IsBankLink ELSE a.AccountType ILIKE '%' || $2 || '%' END)
  ORDER BY a.AccountNumber
$$;

-- Account.Save: "SaveAccount" (@NewID out, last) adds or changes a GL account.
CREATE OR REPLACE FUNCTION SaveAccount(p_AccountID integer, p_ClientID integer, p_AccountNumber varchar, p_AccountName varchar, p_AccountTypeID integer, p_CategoryID integer, p_DisplayOrder integer, p_ParentID integer, p_Description text, p_BankID integer, p_BankAccountNumber varchar, p_CheckNumberSeries integer, p_StartingCheckNumber integer, p_ACHAccount boolean, p_ShowBankAddress boolean, p_ShowLocation boolean, p_ShowFractional boolean, p_ShowAccountName boolean, p_UseName boolean, p_UseOther boolean, p_OtherName varchar, p_Inactive boolean, p_Reserve boolean, p_TransferToReserve boolean, p_ACHCompanyIDString varchar, p_OverrideDigitalSignature boolean, p_ThresholdAmount numeric, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_AccountID, 0) > 0 THEN
    UPDATE Accounts SET ClientID = p_ClientID, AccountNumber = p_AccountNumber, AccountName = p_AccountName, AccountTypeID = p_AccountTypeID, AcctCategoryID = p_CategoryID, DisplayOrder = p_DisplayOrder, ParentID = p_ParentID, Description = p_Description, BankID = p_BankID, BankAccountNumber = p_BankAccountNumber, CheckNumberSeries = p_CheckNumberSeries, StartingCheckNumber = p_StartingCheckNumber, ACHAccount = p_ACHAccount, ShowBankAddress = p_ShowBankAddress, ShowLocation = p_ShowLocation, ShowFractional = p_ShowFractional, ShowAccountName = p_ShowAccountName, UseName = p_UseName, UseOther = p_UseOther, OtherName = p_OtherName, Inactive = p_Inactive, Reserve = p_Reserve, TransferToReserve = p_TransferToReserve, ACHCompanyIDString = p_ACHCompanyIDString, OverrideDigitalSignature = p_OverrideDigitalSignature, ThresholdAmount = p_ThresholdAmount WHERE AccountID = p_AccountID;
    NewID := p_AccountID;
  ELSE
    INSERT INTO Accounts (ClientID, AccountNumber, AccountName, AccountTypeID, AcctCategoryID, DisplayOrder, ParentID, Description, BankID, BankAccountNumber, CheckNumberSeries, StartingCheckNumber, ACHAccount, ShowBankAddress, ShowLocation, ShowFractional, ShowAccountName, UseName, UseOther, OtherName, Inactive, Reserve, TransferToReserve, ACHCompanyIDString, OverrideDigitalSignature, ThresholdAmount)
    VALUES (p_ClientID, p_AccountNumber, p_AccountName, p_AccountTypeID, p_CategoryID, p_DisplayOrder, p_ParentID, p_Description, p_BankID, p_BankAccountNumber, p_CheckNumberSeries, p_StartingCheckNumber, p_ACHAccount, p_ShowBankAddress, p_ShowLocation, p_ShowFractional, p_ShowAccountName, p_UseName, p_UseOther, p_OtherName, p_Inactive, p_Reserve, p_TransferToReserve, p_ACHCompanyIDString, p_OverrideDigitalSignature, p_ThresholdAmount) RETURNING AccountID INTO NewID;
  END IF;
  UPDATE Accounts SET IsBankLink = coalesce(p_BankID, 0) > 0 WHERE AccountID = NewID;
END $$;

-- Account.LoadBank and the bank screens: "EXEC LoadBank <BankID>".
CREATE OR REPLACE FUNCTION LoadBank(p_BankID integer) RETURNS SETOF Banks
LANGUAGE sql STABLE AS $$
  SELECT * FROM Banks b WHERE b.BankID = $1
$$;


-- ===== AR transactions =====

-- An AR entry with its posting code's name and type, its account's group and what has been
-- applied to it (ARTransaction's constructor).
DROP VIEW IF EXISTS ARTransactionDetail CASCADE;
CREATE VIEW ARTransactionDetail AS
  SELECT art.*, pc.PostingCode, pc.Type AS PostingCodeType, ua.GroupID,
         coalesce((SELECT sum(ap.Amount) FROM AppliedPayments ap WHERE (ap.ARTransChargeID = art.ARTransactionID OR ap.ARTransPaymentID = art.ARTransactionID)
                   AND NOT coalesce(ap.IsDeleted, false)), 0) AS AppliedAmount
  FROM ARTransactions art LEFT JOIN PostingCodes pc ON pc.PostingCodeID = art.PostingCodeID
  LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = art.UnitAccountID;

-- ARTransaction.GetGLDetails and the AR screens: "EXEC LoadARTransactionDetail <ARTransactionID>".
CREATE OR REPLACE FUNCTION LoadARTransactionDetail(p_ARTransactionID integer) RETURNS SETOF ARTransactionDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM ARTransactionDetail a WHERE a.ARTransactionID = $1
$$;

-- ARTransaction.Post: "GetDefaultTransAccountIDForClient" (@ClientID) -> the client's default
-- transaction account (the first linked one when none is marked).
CREATE OR REPLACE FUNCTION GetDefaultTransAccountIDForClient(p_ClientID integer) RETURNS TABLE (TAcctID integer)
LANGUAGE sql STABLE AS $$
  SELECT l.TAcctID FROM LinkClientToTransactionAccount l WHERE l.ClientID = $1 AND NOT coalesce(l.IsDeleted, false)
  ORDER BY l.IsDefault DESC, l.TAcctID LIMIT 1
$$;

-- JoinedNames.GetClientARBasis: "EXEC GetClientARBasis <ClientID>" -> the client's AR basis (scalar).
CREATE OR REPLACE FUNCTION GetClientARBasis(p_ClientID integer) RETURNS TABLE (ARBasis integer)
LANGUAGE sql STABLE AS $$
  SELECT c.ARBasis FROM Clients c WHERE c.ClientID = $1
$$;

-- ARTransaction.ReverseEntry: "EXEC CheckForReversedTransaction <ARTransactionID>" -> true when the
-- entry is already reversed.
CREATE OR REPLACE FUNCTION CheckForReversedTransaction(p_ARTransactionID integer) RETURNS TABLE (Reversed boolean)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(bool_or(a.Reversed), false) FROM ARTransactions a WHERE a.ARTransactionID = $1
$$;

-- ARTransaction.SetAsReversed: "EXEC ReverseARTransaction <ARTransactionID>, <PostingCodeType>,
-- <PostingDate>, <ShowReversal>, <IsNSF>, <UserID>" marks the entry reversed.
CREATE OR REPLACE FUNCTION ReverseARTransaction(p_ARTransactionID integer, p_PostingCodeType integer, p_PostingDate timestamp,
  p_ShowReversal integer, p_IsNSF integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE ARTransactions SET Reversed = true, ShowReversal = ($4 <> 0) WHERE ARTransactionID = $1
$$;

-- ARTransaction.ReverseEntry (rental parent): "EXEC ART_GetOriginalAccounts <ARTransactionID>" ->
-- the entry's original debit and credit accounts.
CREATE OR REPLACE FUNCTION ART_GetOriginalAccounts(p_ARTransactionID integer) RETURNS TABLE (DebitAccount integer, CreditAccount integer)
LANGUAGE sql STABLE AS $$
  SELECT a.DebitAccountID, a.CreditAccountID FROM ARTransactions a WHERE a.ARTransactionID = $1
$$;

-- ARTransaction.Post: "PostARTransaction" (@NewID out, last) writes the AR entry and its GL lines.
CREATE OR REPLACE FUNCTION PostARTransaction(p_ARTransactionID integer, p_PostingDate timestamp, p_PostingCodeID integer, p_Amount numeric, p_Description varchar, p_UnitAccountID integer, p_TAcctID integer, p_ClientID integer, p_GLTransactionID integer, p_PaymentType integer, p_RefNumber varchar, p_Source integer, p_BatchID integer, p_SplitLinkID integer, p_Reversed boolean, p_ReversalID integer, p_ChangedID integer, p_ShowReversal boolean, p_Refund boolean, p_RefundInvoiceID integer, p_ARBasis integer, p_ACH boolean, p_ACHDefID integer, p_SupportingText varchar, p_CCID integer, p_InDispute boolean, p_PartialCreditReversal boolean, p_PartialReversalID integer, p_DebitAccountID integer, p_CreditAccountID integer, p_LockboxRecordID bigint, p_QUAVENOLockboxType integer, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
DECLARE v_tid integer;
BEGIN
  IF COALESCE(p_ARTransactionID, 0) > 0 THEN
    UPDATE ARTransactions SET PostingDate = p_PostingDate, PostingCodeID = p_PostingCodeID, Amount = p_Amount, Description = p_Description, UnitAccountID = p_UnitAccountID, TAcctID = p_TAcctID, ClientID = p_ClientID, GLTransactionID = p_GLTransactionID, PaymentType = p_PaymentType, RefNumber = p_RefNumber, Source = p_Source, BatchID = p_BatchID, SplitLinkID = p_SplitLinkID, Reversed = p_Reversed, ReversalID = p_ReversalID, ChangedID = p_ChangedID, ShowReversal = p_ShowReversal, Refund = p_Refund, RefundInvoiceID = p_RefundInvoiceID, ARBasis = p_ARBasis, ACH = p_ACH, ACHDefID = p_ACHDefID, SupportingText = p_SupportingText, CCID = p_CCID, InDispute = p_InDispute, PartialCreditReversal = p_PartialCreditReversal, PartialReversalID = p_PartialReversalID, DebitAccountID = p_DebitAccountID, CreditAccountID = p_CreditAccountID, LockboxRecordID = p_LockboxRecordID, QUAVENOLockboxType = p_QUAVENOLockboxType WHERE ARTransactionID = p_ARTransactionID;
    NewID := p_ARTransactionID;
  ELSE
    INSERT INTO ARTransactions (PostingDate, PostingCodeID, Amount, Description, UnitAccountID, TAcctID, ClientID, GLTransactionID, PaymentType, RefNumber, Source, BatchID, SplitLinkID, Reversed, ReversalID, ChangedID, ShowReversal, Refund, RefundInvoiceID, ARBasis, ACH, ACHDefID, SupportingText, CCID, InDispute, PartialCreditReversal, PartialReversalID, DebitAccountID, CreditAccountID, LockboxRecordID, QUAVENOLockboxType)
    VALUES (p_PostingDate, p_PostingCodeID, p_Amount, p_Description, p_UnitAccountID, p_TAcctID, p_ClientID, p_GLTransactionID, p_PaymentType, p_RefNumber, p_Source, p_BatchID, p_SplitLinkID, p_Reversed, p_ReversalID, p_ChangedID, p_ShowReversal, p_Refund, p_RefundInvoiceID, p_ARBasis, p_ACH, p_ACHDefID, p_SupportingText, p_CCID, p_InDispute, p_PartialCreditReversal, p_PartialReversalID, p_DebitAccountID, p_CreditAccountID, p_LockboxRecordID, p_QUAVENOLockboxType) RETURNING ARTransactionID INTO NewID;
  END IF;
  -- The entry's GL side: one transaction, a debit and a credit line on the accounts the posting
  -- code gave (left out where none was given).
  IF coalesce(p_DebitAccountID, 0) > 0 AND coalesce(p_CreditAccountID, 0) > 0 AND coalesce(p_GLTransactionID, 0) = 0 THEN
    SELECT coalesce(max(g.TransactionID), 0) + 1 INTO v_tid FROM GeneralLedger g;
    INSERT INTO GeneralLedger (ClientID, TransactionID, AccountID, PostingDate, Source, Debit, Amount, CostCenterID, Description, IsDeleted)
    VALUES (p_ClientID, v_tid, p_DebitAccountID, p_PostingDate, p_Source, true, p_Amount, p_CCID, p_Description, false),
           (p_ClientID, v_tid, p_CreditAccountID, p_PostingDate, p_Source, false, p_Amount, p_CCID, p_Description, false);
    UPDATE ARTransactions SET GLTransactionID = v_tid WHERE ARTransactionID = NewID;
  END IF;
  UPDATE ARTransactions SET DateCreated = LOCALTIMESTAMP WHERE ARTransactionID = NewID AND DateCreated IS NULL;
END $$;

-- ===== Contacts =====

-- ClientContactXXX.Save: "EXEC DeleteClientContactSignature <ClientContactID>" when no signature is kept.
CREATE OR REPLACE FUNCTION DeleteClientContactSignature(p_ClientContactID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE ClientContacts SET Signature = NULL WHERE ClientContactID = $1
$$;

-- ClientContactXXX.Save: "EXEC DeleteClientContactPhoto <ClientContactID>" when no photo is kept.
CREATE OR REPLACE FUNCTION DeleteClientContactPhoto(p_ClientContactID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE ClientContacts SET Photo = NULL WHERE ClientContactID = $1
$$;

-- ClientContactXXX.Save: "EXEC DeleteContactToContactGroupLinks <ClientContactID>" before the
-- contact's groups are written again.
CREATE OR REPLACE FUNCTION DeleteContactToContactGroupLinks(p_ClientContactID integer) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM LinkContactToContactGroup WHERE ContactID = $1
$$;

-- ClientContactXXX.Save: "EXEC SaveContactToContactGroupLink <ID>, <ClientContactID>, <ContactGroupID>,
-- @Title, <StartDate>, <EndDate>, <UserID>, 0" adds or changes a group membership.
CREATE OR REPLACE FUNCTION SaveContactToContactGroupLink(p_ID integer, p_ContactID integer, p_ContactGroupID integer, p_Title varchar,
  p_StartDate timestamp, p_EndDate timestamp, p_UserID integer, p_ContactType integer) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE LinkContactToContactGroup SET ContactID = p_ContactID, ContactGroupID = p_ContactGroupID, Title = p_Title, StartDate = p_StartDate, EndDate = p_EndDate
  WHERE ID = p_ID AND coalesce(p_ID, 0) > 0;
  IF NOT FOUND THEN
    INSERT INTO LinkContactToContactGroup (ContactID, ContactGroupID, Title, StartDate, EndDate, ContactType)
    VALUES (p_ContactID, p_ContactGroupID, p_Title, p_StartDate, p_EndDate, p_ContactType);
  END IF;
END $$;

-- ClientContactXXX.LoadMembership: "EXEC LoadMembership <ClientContactID>" -> the contact's groups.
CREATE OR REPLACE FUNCTION LoadMembership(p_ClientContactID integer) RETURNS TABLE (ID integer, ContactID integer, ContactGroupID integer,
  ContactGroupName varchar, Title varchar, StartDate timestamp, EndDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT l.ID, l.ContactID, l.ContactGroupID, g.GroupName::varchar, l.Title::varchar, l.StartDate, l.EndDate
  FROM LinkContactToContactGroup l JOIN ContactGroups g ON g.GroupID = l.ContactGroupID
  WHERE l.ContactID = $1 AND coalesce(l.ContactType, 0) = 0 ORDER BY g.GroupName
$$;

-- ClientContactXXX.Save: "EXEC ClientContactSyncChanged <ClientContactID>, <RefID>, <RefType>, <Sync>":
-- records the contact's sync flag and, when it syncs with a homeowner contact (RefType Contact = 24),
-- takes that contact's name and address.
CREATE OR REPLACE FUNCTION ClientContactSyncChanged(p_ClientContactID integer, p_RefID integer, p_RefType integer, p_Sync integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE ClientContacts cc SET Sync = ($4 <> 0) WHERE cc.ClientContactID = $1;
  UPDATE ClientContacts cc SET Name = ct.DisplayName, Address1 = ct.Address1, Address2 = ct.Address2, City = ct.City, State = ct.State,
         ZipCode = ct.ZipCode, Country = ct.Country
  FROM Contacts ct WHERE cc.ClientContactID = $1 AND $4 <> 0 AND $3 = 24 AND ct.ContactID = $2;
$$;

-- UnitAccount.LoadContacts: "EXEC LoadUnitAccountContacts <UnitAccountID>" -> the account's contacts
-- with their link flags; a link flagged deleted is left out.
DROP VIEW IF EXISTS UnitAccountContactDetail CASCADE;
CREATE VIEW UnitAccountContactDetail AS
  SELECT ct.*, l.UnitAccountContactID, l.UnitAccountID AS LinkUnitAccountID, l.IsOwner, l.IsPrimary, l.IsOccupant, l.IsPrimaryOccupant,
         l.Is3rdParty, l.IsRenter, l.ACH
  FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID WHERE NOT COALESCE(l.IsDeleted, false);

CREATE OR REPLACE FUNCTION LoadUnitAccountContacts(p_UnitAccountID integer) RETURNS SETOF UnitAccountContactDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM UnitAccountContactDetail c WHERE c.LinkUnitAccountID = $1 AND NOT c.IsDeleted ORDER BY c.IsPrimary DESC, c.ContactID
$$;

-- UnitAccount.LoadPrimaryContact: "EXEC LoadPrimaryContact <UnitAccountID>" -> the primary contact.
CREATE OR REPLACE FUNCTION LoadPrimaryContact(p_UnitAccountID integer) RETURNS SETOF UnitAccountContactDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM UnitAccountContactDetail c WHERE c.LinkUnitAccountID = $1 AND NOT c.IsDeleted ORDER BY c.IsPrimary DESC, c.ContactID LIMIT 1
$$;

-- UnitAccountContact.Save: "SaveUnitAccountContact" (@NewID out, last) links a contact to an account.
CREATE OR REPLACE FUNCTION SaveUnitAccountContact(p_UnitAccountContactID integer, p_UnitAccountID integer, p_ContactID integer, p_IsOwner boolean, p_IsPrimary boolean, p_IsOccupant boolean, p_IsPrimaryOccupant boolean, p_Is3rdParty boolean, p_IsRenter boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_UnitAccountContactID, 0) > 0 THEN
    UPDATE LinkContactToUnitAccount SET UnitAccountID = p_UnitAccountID, ContactID = p_ContactID, IsOwner = p_IsOwner, IsPrimary = p_IsPrimary, IsOccupant = p_IsOccupant, IsPrimaryOccupant = p_IsPrimaryOccupant, Is3rdParty = p_Is3rdParty, IsRenter = p_IsRenter WHERE UnitAccountContactID = p_UnitAccountContactID;
    NewID := p_UnitAccountContactID;
  ELSE
    INSERT INTO LinkContactToUnitAccount (UnitAccountID, ContactID, IsOwner, IsPrimary, IsOccupant, IsPrimaryOccupant, Is3rdParty, IsRenter)
    VALUES (p_UnitAccountID, p_ContactID, p_IsOwner, p_IsPrimary, p_IsOccupant, p_IsPrimaryOccupant, p_Is3rdParty, p_IsRenter) RETURNING UnitAccountContactID INTO NewID;
  END IF;
END $$;

-- ===== Vendor notes =====

-- VendorNoteXXX.Save: "SaveVendorNote" (@NewID out, last) adds or changes a note on a vendor.
CREATE OR REPLACE FUNCTION SaveVendorNote(p_NoteID integer, p_VendorID integer, p_Note text, p_NoteDate timestamp, p_InternalViewOnly boolean, p_BoardMemberOK boolean, p_AlertID integer, p_TaskID integer, p_CategoryID integer, p_AuthorID integer, p_IsJobRated boolean, p_IsAdminRated boolean, p_JobRating integer, p_AdminRating integer, p_GroupID integer, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_NoteID, 0) > 0 THEN
    UPDATE VendorNotes SET VendorID = p_VendorID, Note = p_Note, NoteDate = p_NoteDate, InternalViewOnly = p_InternalViewOnly, BoardMembersOK = p_BoardMemberOK, AlertID = p_AlertID, TaskID = p_TaskID, CategoryID = p_CategoryID, AuthorID = p_AuthorID, IsJobRated = p_IsJobRated, IsAdminRated = p_IsAdminRated, JobRating = p_JobRating, AdminRating = p_AdminRating, GroupID = p_GroupID WHERE VendorNoteID = p_NoteID;
    NewID := p_NoteID;
  ELSE
    INSERT INTO VendorNotes (VendorID, Note, NoteDate, InternalViewOnly, BoardMembersOK, AlertID, TaskID, CategoryID, AuthorID, IsJobRated, IsAdminRated, JobRating, AdminRating, GroupID, CreatedBy)
    VALUES (p_VendorID, p_Note, p_NoteDate, p_InternalViewOnly, p_BoardMemberOK, p_AlertID, p_TaskID, p_CategoryID, p_AuthorID, p_IsJobRated, p_IsAdminRated, p_JobRating, p_AdminRating, p_GroupID, p_UserID) RETURNING VendorNoteID INTO NewID;
  END IF;
END $$;

-- ===== The other objects' saves (each writes the columns its object's parameter list sends) =====

-- ViolationMonitoredReason: "addviolationmonitoredreason" (@NewID out) adds or changes a row of ViolationMonitoredReasons.
CREATE OR REPLACE FUNCTION addviolationmonitoredreason(p_reason varchar, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  INSERT INTO ViolationMonitoredReasons (Reason)
  VALUES (p_reason) RETURNING ViolationMonitoredReasonID INTO NewID;
END $$;

-- ACHDefinition: "saveachdefinition" (@NewID out) adds or changes a row of ACHDefinitions.
CREATE OR REPLACE FUNCTION saveachdefinition(p_achdefinitionid integer, p_unitaccountid integer, p_name varchar, p_contactid integer, p_accounttype integer, p_routingnumber varchar, p_accountnumber varchar, p_bankname varchar, p_isactive boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_achdefinitionid, 0) > 0 THEN
    UPDATE ACHDefinitions SET UnitAccountID = p_unitaccountid, Name = p_name, ContactID = p_contactid, AccountType = p_accounttype, RoutingNumber = p_routingnumber, AccountNumber = p_accountnumber, BankName = p_bankname, IsActive = p_isactive WHERE ACHDefinitionID = p_achdefinitionid;
    NewID := p_achdefinitionid;
  ELSE
    INSERT INTO ACHDefinitions (UnitAccountID, Name, ContactID, AccountType, RoutingNumber, AccountNumber, BankName, IsActive)
    VALUES (p_unitaccountid, p_name, p_contactid, p_accounttype, p_routingnumber, p_accountnumber, p_bankname, p_isactive) RETURNING ACHDefinitionID INTO NewID;
  END IF;
END $$;

-- ACHPaymentPlan: "saveachpaymentplan" (@NewID out) adds or changes a row of ACHPaymentPlans.
CREATE OR REPLACE FUNCTION saveachpaymentplan(p_achpaymentplanid integer, p_unitaccountid integer, p_achdefinitionid integer, p_name varchar, p_ismanual boolean, p_isactive boolean, p_startdate timestamp, p_enddate timestamp, p_manualamount numeric, p_distribution real, p_paymentplantype integer, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_achpaymentplanid, 0) > 0 THEN
    UPDATE ACHPaymentPlans SET UnitAccountID = p_unitaccountid, ACHDefinitionID = p_achdefinitionid, Name = p_name, IsManual = p_ismanual, IsActive = p_isactive, StartDate = p_startdate, EndDate = p_enddate, ManualAmount = p_manualamount, Distribution = p_distribution, PaymentPlanType = p_paymentplantype WHERE ACHPaymentPlanID = p_achpaymentplanid;
    NewID := p_achpaymentplanid;
  ELSE
    INSERT INTO ACHPaymentPlans (UnitAccountID, ACHDefinitionID, Name, IsManual, IsActive, StartDate, EndDate, ManualAmount, Distribution, PaymentPlanType)
    VALUES (p_unitaccountid, p_achdefinitionid, p_name, p_ismanual, p_isactive, p_startdate, p_enddate, p_manualamount, p_distribution, p_paymentplantype) RETURNING ACHPaymentPlanID INTO NewID;
  END IF;
END $$;

-- AddressXXX: "saveaddress" (@NewID out) adds or changes a row of Addresses.
CREATE OR REPLACE FUNCTION saveaddress(p_addressid integer, p_reftype integer, p_refid integer, p_unitnumber varchar, p_address1 varchar, p_address2 varchar, p_city varchar, p_state varchar, p_zipcode varchar, p_country varchar, p_isdeleted boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_addressid, 0) > 0 THEN
    UPDATE Addresses SET RefType = p_reftype, RefID = p_refid, UnitNumber = p_unitnumber, Address1 = p_address1, Address2 = p_address2, City = p_city, State = p_state, ZipCode = p_zipcode, Country = p_country, IsDeleted = p_isdeleted WHERE AddressID = p_addressid;
    NewID := p_addressid;
  ELSE
    INSERT INTO Addresses (RefType, RefID, UnitNumber, Address1, Address2, City, State, ZipCode, Country, IsDeleted)
    VALUES (p_reftype, p_refid, p_unitnumber, p_address1, p_address2, p_city, p_state, p_zipcode, p_country, p_isdeleted) RETURNING AddressID INTO NewID;
  END IF;
END $$;

-- AlternateStatus: "savealternatestatus" (@NewID out) adds or changes a row of AlternateStatuses.
CREATE OR REPLACE FUNCTION savealternatestatus(p_alternatestatusid integer, p_alternatestatus varchar, p_isdeleted boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_alternatestatusid, 0) > 0 THEN
    UPDATE AlternateStatuses SET AlternateStatus = p_alternatestatus, IsDeleted = p_isdeleted WHERE AlternateStatusID = p_alternatestatusid;
    NewID := p_alternatestatusid;
  ELSE
    INSERT INTO AlternateStatuses (AlternateStatus, IsDeleted)
    VALUES (p_alternatestatus, p_isdeleted) RETURNING AlternateStatusID INTO NewID;
  END IF;
END $$;

-- Applicant: "saveapplicant" (@NewID out) adds or changes a row of Applicants; its
-- 179 parameters come as one text array (more than PostgreSQL's 100 arguments).
CREATE OR REPLACE FUNCTION saveapplicant(VARIADIC p text[], OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p[1]::integer, 0) > 0 THEN
    UPDATE Applicants SET Title1 = p[2]::varchar, FirstName1 = p[3]::varchar, MiddleInitial1 = p[4]::varchar, LastName1 = p[5]::varchar, Suffix1 = p[6]::varchar, Title2 = p[7]::varchar, FirstName2 = p[8]::varchar, MiddleInitial2 = p[9]::varchar, LastName2 = p[10]::varchar, Suffix2 = p[11]::varchar, Entity = p[12]::varchar, DisplayName = p[13]::varchar, UnitNumber = p[14]::varchar, Address1 = p[15]::varchar, Address2 = p[16]::varchar, City = p[17]::varchar, State = p[18]::varchar, ZipCode = p[19]::varchar, Country = p[20]::varchar, HomePhone = p[21]::varchar, WorkPhone = p[22]::varchar, CellPhone1 = p[23]::varchar, CellPhone2 = p[24]::varchar, Email1 = p[25]::text, Email2 = p[26]::text, DOB1 = p[27]::timestamp, DOB2 = p[28]::timestamp, DOB1Set = p[29]::boolean, DOB2Set = p[30]::boolean, SSN1 = p[31]::text, SSN2 = p[32]::text, IDNumber1 = p[33]::varchar, IDSource1 = p[34]::varchar, IDNumber2 = p[35]::varchar, IDSource2 = p[36]::varchar, AddressOnLicense = p[37]::text, FormerLastNames1 = p[38]::text, FormerLastNames2 = p[39]::text, Height1 = p[40]::varchar, Height2 = p[41]::varchar, Weight1 = p[42]::integer, Weight2 = p[43]::integer, Sex1 = p[44]::integer, Sex2 = p[45]::integer, EyeColor1 = p[46]::varchar, EyeColor2 = p[47]::varchar, Hair1 = p[48]::varchar, Hair2 = p[49]::varchar, MaritalStatus = p[50]::integer, USCitizen1 = p[51]::boolean, USCitizen2 = p[52]::boolean, Smoker = p[53]::boolean, Animals = p[54]::boolean, AnimalInfo = p[55]::text, CurrentRent = p[56]::numeric, CurrentApartmentName = p[57]::text, CurrentOwnerManagerName = p[58]::text, CurrentOwnerManagerPhone = p[59]::varchar, CurrentAddressMoveInDate = p[60]::timestamp, CurrentReasonForLeaving = p[61]::text, PriorUnitNumber = p[62]::varchar, PriorAddress1 = p[63]::varchar, PriorAddress2 = p[64]::varchar, PriorCity = p[65]::varchar, PriorState = p[66]::varchar, PriorZipCode = p[67]::varchar, PriorCountry = p[68]::varchar, PriorRent = p[69]::numeric, PriorApartmentName = p[70]::text, PriorOwnerManagerName = p[71]::text, PriorOwnerManagerPhone = p[72]::varchar, PriorAddressMoveInDate = p[73]::timestamp, PriorAddressMoveOutDate = p[74]::timestamp, PriorReasonForLeaving = p[75]::text, CurrentEmployer1 = p[76]::varchar, CurrentEmployer1Address1 = p[77]::varchar, CurrentEmployer1Address2 = p[78]::varchar, CurrentEmployer1City = p[79]::varchar, CurrentEmployer1State = p[80]::varchar, CurrentEmployer1ZipCode = p[81]::varchar, CurrentEmployer1Country = p[82]::varchar, CurrentEmployer1Phone = p[83]::varchar, CurrentEmployer1Position = p[84]::varchar, CurrentEmployer1MonthlyIncome = p[85]::numeric, CurrentEmployer1StartDate = p[86]::timestamp, CurrentEmployer1SupervisorName = p[87]::varchar, CurrentEmployer1SupervisorPhone = p[88]::varchar, CurrentEmployer2 = p[89]::varchar, CurrentEmployer2Address1 = p[90]::varchar, CurrentEmployer2Address2 = p[91]::varchar, CurrentEmployer2City = p[92]::varchar, CurrentEmployer2State = p[93]::varchar, CurrentEmployer2ZipCode = p[94]::varchar, CurrentEmployer2Country = p[95]::varchar, CurrentEmployer2Phone = p[96]::varchar, CurrentEmployer2Position = p[97]::varchar, CurrentEmployer2MonthlyIncome = p[98]::numeric, CurrentEmployer2StartDate = p[99]::timestamp, CurrentEmployer2SupervisorName = p[100]::varchar, CurrentEmployer2SupervisorPhone = p[101]::varchar, PriorEmployer = p[102]::varchar, PriorEmployerAddress1 = p[103]::varchar, PriorEmployerAddress2 = p[104]::varchar, PriorEmployerCity = p[105]::varchar, PriorEmployerState = p[106]::varchar, PriorEmployerZipCode = p[107]::varchar, PriorEmployerCountry = p[108]::varchar, PriorEmployerPhone = p[109]::varchar, PriorEmployerPosition = p[110]::varchar, PriorEmployerMonthlyIncome = p[111]::numeric, PriorEmployerStartDate = p[112]::timestamp, PriorEmployerEndDate = p[113]::timestamp, PriorEmployerSupervisorName = p[114]::varchar, PriorEmployerSupervisorPhone = p[115]::varchar, BankName = p[116]::varchar, BankCity = p[117]::varchar, BankState = p[118]::varchar, BankZipCode = p[119]::varchar, MajorCreditCards = p[120]::text, OtherIncome = p[121]::text, PastCreditProblems = p[122]::text, Evicted = p[123]::boolean, EarlyTermination = p[124]::boolean, Bankruptcy = p[125]::boolean, SuedForRent = p[126]::boolean, SuedForDamage = p[127]::boolean, FelonyConviction = p[128]::boolean, FelonyPending = p[129]::boolean, FelonyInfo = p[130]::text, Referred = p[131]::boolean, LocatorAgentCompanyName = p[132]::varchar, LocatorAgentName = p[133]::varchar, OtherReferredBy = p[134]::text, SelfReferred = p[135]::boolean, SelfReferredSourceType = p[136]::integer, SelfReferredSourceInfo = p[137]::text, EmergencyContactName = p[138]::varchar, EmergencyContactAddress = p[139]::varchar, EmergencyContactCity = p[140]::varchar, EmergencyContactState = p[141]::varchar, EmergencyContactZipCode = p[142]::varchar, EmergencyContactWorkPhone = p[143]::varchar, EmergencyContactHomePhone = p[144]::varchar, EmergencyContactCellPhone = p[145]::varchar, EmergencyContactRelationship = p[146]::varchar, EntryAffidavitPerson = p[147]::boolean, EntryAffidavitSpouse = p[148]::boolean, EntryAffidavitParent = p[149]::boolean, EntryAffidavitChild = p[150]::boolean, SingleFamily = p[151]::boolean, Townhome = p[152]::boolean, Duplex = p[153]::boolean, Apartment = p[154]::boolean, Condo = p[155]::boolean, Transient = p[156]::boolean, Studio = p[157]::boolean, Bedrooms1 = p[158]::boolean, Bedrooms2 = p[159]::boolean, Bedrooms3 = p[160]::boolean, Bedrooms4 = p[161]::boolean, Bathrooms1 = p[162]::boolean, Bathrooms1andHalf = p[163]::boolean, Bathrooms2 = p[164]::boolean, Bathrooms3 = p[165]::boolean, YardFront = p[166]::boolean, YardBack = p[167]::boolean, YardFenced = p[168]::boolean, Parking1 = p[169]::boolean, Parking2 = p[170]::boolean, Parking3 = p[171]::boolean, ParkingTypeGarage = p[172]::boolean, ParkingTypeCarport = p[173]::boolean, PoolPrivate = p[174]::boolean, PoolCommunity = p[175]::boolean, SpaPrivate = p[176]::boolean, SpaCommunity = p[177]::boolean, Gym = p[178]::boolean WHERE ApplicantID = p[1]::integer;
    NewID := p[1]::integer;
  ELSE
    INSERT INTO Applicants (Title1, FirstName1, MiddleInitial1, LastName1, Suffix1, Title2, FirstName2, MiddleInitial2, LastName2, Suffix2, Entity, DisplayName, UnitNumber, Address1, Address2, City, State, ZipCode, Country, HomePhone, WorkPhone, CellPhone1, CellPhone2, Email1, Email2, DOB1, DOB2, DOB1Set, DOB2Set, SSN1, SSN2, IDNumber1, IDSource1, IDNumber2, IDSource2, AddressOnLicense, FormerLastNames1, FormerLastNames2, Height1, Height2, Weight1, Weight2, Sex1, Sex2, EyeColor1, EyeColor2, Hair1, Hair2, MaritalStatus, USCitizen1, USCitizen2, Smoker, Animals, AnimalInfo, CurrentRent, CurrentApartmentName, CurrentOwnerManagerName, CurrentOwnerManagerPhone, CurrentAddressMoveInDate, CurrentReasonForLeaving, PriorUnitNumber, PriorAddress1, PriorAddress2, PriorCity, PriorState, PriorZipCode, PriorCountry, PriorRent, PriorApartmentName, PriorOwnerManagerName, PriorOwnerManagerPhone, PriorAddressMoveInDate, PriorAddressMoveOutDate, PriorReasonForLeaving, CurrentEmployer1, CurrentEmployer1Address1, CurrentEmployer1Address2, CurrentEmployer1City, CurrentEmployer1State, CurrentEmployer1ZipCode, CurrentEmployer1Country, CurrentEmployer1Phone, CurrentEmployer1Position, CurrentEmployer1MonthlyIncome, CurrentEmployer1StartDate, CurrentEmployer1SupervisorName, CurrentEmployer1SupervisorPhone, CurrentEmployer2, CurrentEmployer2Address1, CurrentEmployer2Address2, CurrentEmployer2City, CurrentEmployer2State, CurrentEmployer2ZipCode, CurrentEmployer2Country, CurrentEmployer2Phone, CurrentEmployer2Position, CurrentEmployer2MonthlyIncome, CurrentEmployer2StartDate, CurrentEmployer2SupervisorName, CurrentEmployer2SupervisorPhone, PriorEmployer, PriorEmployerAddress1, PriorEmployerAddress2, PriorEmployerCity, PriorEmployerState, PriorEmployerZipCode, PriorEmployerCountry, PriorEmployerPhone, PriorEmployerPosition, PriorEmployerMonthlyIncome, PriorEmployerStartDate, PriorEmployerEndDate, PriorEmployerSupervisorName, PriorEmployerSupervisorPhone, BankName, BankCity, BankState, BankZipCode, MajorCreditCards, OtherIncome, PastCreditProblems, Evicted, EarlyTermination, Bankruptcy, SuedForRent, SuedForDamage, FelonyConviction, FelonyPending, FelonyInfo, Referred, LocatorAgentCompanyName, LocatorAgentName, OtherReferredBy, SelfReferred, SelfReferredSourceType, SelfReferredSourceInfo, EmergencyContactName, EmergencyContactAddress, EmergencyContactCity, EmergencyContactState, EmergencyContactZipCode, EmergencyContactWorkPhone, EmergencyContactHomePhone, EmergencyContactCellPhone, EmergencyContactRelationship, EntryAffidavitPerson, EntryAffidavitSpouse, EntryAffidavitParent, EntryAffidavitChild, SingleFamily, Townhome, Duplex, Apartment, Condo, Transient, Studio, Bedrooms1, Bedrooms2, Bedrooms3, Bedrooms4, Bathrooms1, Bathrooms1andHalf, Bathrooms2, Bathrooms3, YardFront, YardBack, YardFenced, Parking1, Parking2, Parking3, ParkingTypeGarage, ParkingTypeCarport, PoolPrivate, PoolCommunity, SpaPrivate, SpaCommunity, Gym)
    VALUES (p[2]::varchar, p[3]::varchar, p[4]::varchar, p[5]::varchar, p[6]::varchar, p[7]::varchar, p[8]::varchar, p[9]::varchar, p[10]::varchar, p[11]::varchar, p[12]::varchar, p[13]::varchar, p[14]::varchar, p[15]::varchar, p[16]::varchar, p[17]::varchar, p[18]::varchar, p[19]::varchar, p[20]::varchar, p[21]::varchar, p[22]::varchar, p[23]::varchar, p[24]::varchar, p[25]::text, p[26]::text, p[27]::timestamp, p[28]::timestamp, p[29]::boolean, p[30]::boolean, p[31]::text, p[32]::text, p[33]::varchar, p[34]::varchar, p[35]::varchar, p[36]::varchar, p[37]::text, p[38]::text, p[39]::text, p[40]::varchar, p[41]::varchar, p[42]::integer, p[43]::integer, p[44]::integer, p[45]::integer, p[46]::varchar, p[47]::varchar, p[48]::varchar, p[49]::varchar, p[50]::integer, p[51]::boolean, p[52]::boolean, p[53]::boolean, p[54]::boolean, p[55]::text, p[56]::numeric, p[57]::text, p[58]::text, p[59]::varchar, p[60]::timestamp, p[61]::text, p[62]::varchar, p[63]::varchar, p[64]::varchar, p[65]::varchar, p[66]::varchar, p[67]::varchar, p[68]::varchar, p[69]::numeric, p[70]::text, p[71]::text, p[72]::varchar, p[73]::timestamp, p[74]::timestamp, p[75]::text, p[76]::varchar, p[77]::varchar, p[78]::varchar, p[79]::varchar, p[80]::varchar, p[81]::varchar, p[82]::varchar, p[83]::varchar, p[84]::varchar, p[85]::numeric, p[86]::timestamp, p[87]::varchar, p[88]::varchar, p[89]::varchar, p[90]::varchar, p[91]::varchar, p[92]::varchar, p[93]::varchar, p[94]::varchar, p[95]::varchar, p[96]::varchar, p[97]::varchar, p[98]::numeric, p[99]::timestamp, p[100]::varchar, p[101]::varchar, p[102]::varchar, p[103]::varchar, p[104]::varchar, p[105]::varchar, p[106]::varchar, p[107]::varchar, p[108]::varchar, p[109]::varchar, p[110]::varchar, p[111]::numeric, p[112]::timestamp, p[113]::timestamp, p[114]::varchar, p[115]::varchar, p[116]::varchar, p[117]::varchar, p[118]::varchar, p[119]::varchar, p[120]::text, p[121]::text, p[122]::text, p[123]::boolean, p[124]::boolean, p[125]::boolean, p[126]::boolean, p[127]::boolean, p[128]::boolean, p[129]::boolean, p[130]::text, p[131]::boolean, p[132]::varchar, p[133]::varchar, p[134]::text, p[135]::boolean, p[136]::integer, p[137]::text, p[138]::varchar, p[139]::varchar, p[140]::varchar, p[141]::varchar, p[142]::varchar, p[143]::varchar, p[144]::varchar, p[145]::varchar, p[146]::varchar, p[147]::boolean, p[148]::boolean, p[149]::boolean, p[150]::boolean, p[151]::boolean, p[152]::boolean, p[153]::boolean, p[154]::boolean, p[155]::boolean, p[156]::boolean, p[157]::boolean, p[158]::boolean, p[159]::boolean, p[160]::boolean, p[161]::boolean, p[162]::boolean, p[163]::boolean, p[164]::boolean, p[165]::boolean, p[166]::boolean, p[167]::boolean, p[168]::boolean, p[169]::boolean, p[170]::boolean, p[171]::boolean, p[172]::boolean, p[173]::boolean, p[174]::boolean, p[175]::boolean, p[176]::boolean, p[177]::boolean, p[178]::boolean) RETURNING ApplicantID INTO NewID;
  END IF;
END $$;

-- Attribute: "saveattribute" (@NewID out) adds or changes a row of Attributes.
CREATE OR REPLACE FUNCTION saveattribute(p_attributeid integer, p_categoryid integer, p_attribute varchar, p_datatype varchar, p_displayorder integer, p_employeeid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_attributeid, 0) > 0 THEN
    UPDATE Attributes SET CategoryID = p_categoryid, Attribute = p_attribute, DataType = p_datatype, DisplayOrder = p_displayorder WHERE AttributeID = p_attributeid;
    NewID := p_attributeid;
  ELSE
    INSERT INTO Attributes (CategoryID, Attribute, DataType, DisplayOrder)
    VALUES (p_categoryid, p_attribute, p_datatype, p_displayorder) RETURNING AttributeID INTO NewID;
  END IF;
END $$;

-- AttributeCategory: "saveattributecategory" (@NewID out) adds or changes a row of AttributeCategories.
CREATE OR REPLACE FUNCTION saveattributecategory(p_categoryid integer, p_objecttype integer, p_parentid integer, p_categoryname varchar, p_displayorder integer, p_employeeid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_categoryid, 0) > 0 THEN
    UPDATE AttributeCategories SET ObjectType = p_objecttype, ParentID = p_parentid, CategoryName = p_categoryname, DisplayOrder = p_displayorder WHERE CategoryID = p_categoryid;
    NewID := p_categoryid;
  ELSE
    INSERT INTO AttributeCategories (ObjectType, ParentID, CategoryName, DisplayOrder)
    VALUES (p_objecttype, p_parentid, p_categoryname, p_displayorder) RETURNING CategoryID INTO NewID;
  END IF;
END $$;

-- AttributeData: "saveattributedata" (@NewID out) adds or changes a row of AttributeData.
CREATE OR REPLACE FUNCTION saveattributedata(p_id integer, p_attributeid integer, p_objecttype integer, p_refid integer, p_attributedata text, p_employeeid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_id, 0) > 0 THEN
    UPDATE AttributeData SET AttributeID = p_attributeid, ObjectType = p_objecttype, RefID = p_refid, AttributeData = p_attributedata WHERE ID = p_id;
    NewID := p_id;
  ELSE
    INSERT INTO AttributeData (AttributeID, ObjectType, RefID, AttributeData)
    VALUES (p_attributeid, p_objecttype, p_refid, p_attributedata) RETURNING ID INTO NewID;
  END IF;
END $$;

-- Bank: "savebank" (@NewID out) adds or changes a row of Banks.
CREATE OR REPLACE FUNCTION savebank(p_bankid integer, p_name varchar, p_branch varchar, p_address1 varchar, p_address2 varchar, p_city varchar, p_state varchar, p_zip varchar, p_country varchar, p_couponsettingid integer, p_remitaddress1 varchar, p_remitaddress2 varchar, p_remitcity varchar, p_remitstate varchar, p_remitzip varchar, p_remitcountry varchar, p_mgmtcoid varchar, p_routingnumber varchar, p_depositroutingnumber varchar, p_contact varchar, p_office varchar, p_mobile varchar, p_fax varchar, p_branchidentifier varchar, p_fractional varchar, p_lockboxtype integer, p_customfileid integer, p_ppoutputtype integer, p_scanlinetype integer, p_removetacctextension integer, p_unbalancedach boolean, p_usecheckaltintegration boolean, p_altdestinationroutingnumber varchar, p_achcompanyidtype integer, p_useadvancedintegration integer, p_ppbibebcompanyid varchar, p_ppbiapicode varchar, p_ppbipwd varchar, p_nopositivepay boolean, p_elmeniamgmtcoauthkey varchar, p_bankformatid integer, p_cabmohuname varchar, p_cabmohpword varchar, p_userid integer, p_in_integrationpartnerid integer, p_in_manuallockboxtaskagentjobid integer, p_in_taskagentcredentialid integer, p_usenachawebheader boolean, p_shortname varchar, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_bankid, 0) > 0 THEN
    UPDATE Banks SET Name = p_name, Branch = p_branch, Address1 = p_address1, Address2 = p_address2, City = p_city, State = p_state, Zip = p_zip, Country = p_country, CouponSettingID = p_couponsettingid, RemitAddress1 = p_remitaddress1, RemitAddress2 = p_remitaddress2, RemitCity = p_remitcity, RemitState = p_remitstate, RemitZip = p_remitzip, RemitCountry = p_remitcountry, MgmtCoID = p_mgmtcoid, RoutingNumber = p_routingnumber, DepositRoutingNumber = p_depositroutingnumber, Contact = p_contact, Office = p_office, Mobile = p_mobile, Fax = p_fax, BranchIdentifier = p_branchidentifier, Fractional = p_fractional, LockboxType = p_lockboxtype, CustomFileID = p_customfileid, PPOutputType = p_ppoutputtype, ScanLineType = p_scanlinetype, RemoveTAcctExtension = p_removetacctextension, UnbalancedACH = p_unbalancedach, UseCheckaltIntegration = p_usecheckaltintegration, AltDestinationRoutingNumber = p_altdestinationroutingnumber, ACHCompanyIDType = p_achcompanyidtype, UseAdvancedIntegration = p_useadvancedintegration, PPBIBEBCompanyID = p_ppbibebcompanyid, PPBIAPICode = p_ppbiapicode, PPBIPWD = p_ppbipwd, NoPositivePay = p_nopositivepay, ELMENIAMgmtCoAuthKey = p_elmeniamgmtcoauthkey, BankFormatID = p_bankformatid, CABMOHUname = p_cabmohuname, CABMOHpword = p_cabmohpword, in_IntegrationPartnerID = p_in_integrationpartnerid, in_ManualLockboxTaskAgentJobID = p_in_manuallockboxtaskagentjobid, in_TaskAgentCredentialID = p_in_taskagentcredentialid, UseNachaWebHeader = p_usenachawebheader, ShortName = p_shortname WHERE BankID = p_bankid;
    NewID := p_bankid;
  ELSE
    INSERT INTO Banks (Name, Branch, Address1, Address2, City, State, Zip, Country, CouponSettingID, RemitAddress1, RemitAddress2, RemitCity, RemitState, RemitZip, RemitCountry, MgmtCoID, RoutingNumber, DepositRoutingNumber, Contact, Office, Mobile, Fax, BranchIdentifier, Fractional, LockboxType, CustomFileID, PPOutputType, ScanLineType, RemoveTAcctExtension, UnbalancedACH, UseCheckaltIntegration, AltDestinationRoutingNumber, ACHCompanyIDType, UseAdvancedIntegration, PPBIBEBCompanyID, PPBIAPICode, PPBIPWD, NoPositivePay, ELMENIAMgmtCoAuthKey, BankFormatID, CABMOHUname, CABMOHpword, in_IntegrationPartnerID, in_ManualLockboxTaskAgentJobID, in_TaskAgentCredentialID, UseNachaWebHeader, ShortName)
    VALUES (p_name, p_branch, p_address1, p_address2, p_city, p_state, p_zip, p_country, p_couponsettingid, p_remitaddress1, p_remitaddress2, p_remitcity, p_remitstate, p_remitzip, p_remitcountry, p_mgmtcoid, p_routingnumber, p_depositroutingnumber, p_contact, p_office, p_mobile, p_fax, p_branchidentifier, p_fractional, p_lockboxtype, p_customfileid, p_ppoutputtype, p_scanlinetype, p_removetacctextension, p_unbalancedach, p_usecheckaltintegration, p_altdestinationroutingnumber, p_achcompanyidtype, p_useadvancedintegration, p_ppbibebcompanyid, p_ppbiapicode, p_ppbipwd, p_nopositivepay, p_elmeniamgmtcoauthkey, p_bankformatid, p_cabmohuname, p_cabmohpword, p_in_integrationpartnerid, p_in_manuallockboxtaskagentjobid, p_in_taskagentcredentialid, p_usenachawebheader, p_shortname) RETURNING BankID INTO NewID;
  END IF;
END $$;

-- bankstatement: "savebankstatement" (@NewID out) adds or changes a row of BankStatements.
CREATE OR REPLACE FUNCTION savebankstatement(p_id integer, p_bankaccountnumber varchar, p_accountid integer, p_clientid integer, p_statementdate timestamp, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_id, 0) > 0 THEN
    UPDATE BankStatements SET BankAccountNumber = p_bankaccountnumber, AccountID = p_accountid, ClientID = p_clientid, StatementDate = p_statementdate WHERE ID = p_id;
    NewID := p_id;
  ELSE
    INSERT INTO BankStatements (BankAccountNumber, AccountID, ClientID, StatementDate)
    VALUES (p_bankaccountnumber, p_accountid, p_clientid, p_statementdate) RETURNING ID INTO NewID;
  END IF;
END $$;

-- Budget: "savebudget" (@NewID out) adds or changes a row of Budgets. Budget.Save then writes all its lines and
-- amounts anew, so a changed budget's earlier lines and amounts are flagged deleted.
CREATE OR REPLACE FUNCTION savebudget(p_budgetid integer, p_year integer, p_clientid integer, p_name varchar, p_note text, p_approved boolean, p_locked boolean, p_employeeid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_budgetid, 0) > 0 THEN
    UPDATE Budgets SET Year = p_year, ClientID = p_clientid, Name = p_name, Note = p_note, Approved = p_approved, Locked = p_locked WHERE BudgetID = p_budgetid;
    UPDATE BudgetLines SET IsDeleted = true WHERE BudgetID = p_budgetid;
    UPDATE BudgetItems SET IsDeleted = true WHERE BudgetID = p_budgetid;
    NewID := p_budgetid;
  ELSE
    INSERT INTO Budgets (Year, ClientID, Name, Note, Approved, Locked)
    VALUES (p_year, p_clientid, p_name, p_note, p_approved, p_locked) RETURNING BudgetID INTO NewID;
  END IF;
END $$;

-- BudgetLine: "savebudgetline" (@NewID out) adds or changes a row of BudgetLines.
CREATE OR REPLACE FUNCTION savebudgetline(p_budgetlineid integer, p_budgetid integer, p_accountid integer, p_costcenterid integer, p_note text, p_employeeid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_budgetlineid, 0) > 0 THEN
    UPDATE BudgetLines SET BudgetID = p_budgetid, AccountID = p_accountid, CostCenterID = p_costcenterid, Note = p_note WHERE BudgetLineID = p_budgetlineid;
    NewID := p_budgetlineid;
  ELSE
    INSERT INTO BudgetLines (BudgetID, AccountID, CostCenterID, Note)
    VALUES (p_budgetid, p_accountid, p_costcenterid, p_note) RETURNING BudgetLineID INTO NewID;
  END IF;
END $$;

-- Bank: "savebulksetting" (@NewID in and out) adds or changes a row of BulkSettings.
CREATE OR REPLACE FUNCTION savebulksetting(p_bulksettingid integer, p_groupname varchar, p_settingname varchar, p_settingvalue varchar, p_isdeleted boolean, p_userid integer, INOUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_bulksettingid, 0) > 0 THEN
    UPDATE BulkSettings SET GroupName = p_groupname, SettingName = p_settingname, SettingValue = p_settingvalue, IsDeleted = p_isdeleted WHERE BulkSettingID = p_bulksettingid;
    NewID := p_bulksettingid;
  ELSE
    INSERT INTO BulkSettings (GroupName, SettingName, SettingValue, IsDeleted)
    VALUES (p_groupname, p_settingname, p_settingvalue, p_isdeleted) RETURNING BulkSettingID INTO NewID;
  END IF;
END $$;

-- PhantomInvoice: "savecdinvoice" (@NewID out) adds or changes a row of CDInvoices.
CREATE OR REPLACE FUNCTION savecdinvoice(p_id integer, p_payeeid integer, p_payeetype integer, p_gltransactionid integer, p_paymentglaccountid integer, p_amount numeric, p_transferdate timestamp, p_paid boolean, p_isdeleted boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_id, 0) > 0 THEN
    UPDATE CDInvoices SET PayeeID = p_payeeid, PayeeType = p_payeetype, GLTransactionID = p_gltransactionid, PaymentGLAccountID = p_paymentglaccountid, Amount = p_amount, TransferDate = p_transferdate, Paid = p_paid, IsDeleted = p_isdeleted WHERE ID = p_id;
    NewID := p_id;
  ELSE
    INSERT INTO CDInvoices (PayeeID, PayeeType, GLTransactionID, PaymentGLAccountID, Amount, TransferDate, Paid, IsDeleted)
    VALUES (p_payeeid, p_payeetype, p_gltransactionid, p_paymentglaccountid, p_amount, p_transferdate, p_paid, p_isdeleted) RETURNING ID INTO NewID;
  END IF;
END $$;

-- PhantomChildItem: "savecdinvoiceitem" (@NewID out) adds or changes a row of CDInvoiceItems.
CREATE OR REPLACE FUNCTION savecdinvoiceitem(p_id integer, p_cdinvoiceid integer, p_clientid integer, p_amount numeric, p_refnumber varchar, p_invoicenumber varchar, p_paymentid integer, p_isdeleted boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_id, 0) > 0 THEN
    UPDATE CDInvoiceItems SET CDInvoiceID = p_cdinvoiceid, ClientID = p_clientid, Amount = p_amount, RefNumber = p_refnumber, InvoiceNumber = p_invoicenumber, PaymentID = p_paymentid, IsDeleted = p_isdeleted WHERE ID = p_id;
    NewID := p_id;
  ELSE
    INSERT INTO CDInvoiceItems (CDInvoiceID, ClientID, Amount, RefNumber, InvoiceNumber, PaymentID, IsDeleted)
    VALUES (p_cdinvoiceid, p_clientid, p_amount, p_refnumber, p_invoicenumber, p_paymentid, p_isdeleted) RETURNING ID INTO NewID;
  END IF;
END $$;

-- ContactGroups: "saveclientcontactgroup" (@NewID out) adds or changes a row of ContactGroups.
CREATE OR REPLACE FUNCTION saveclientcontactgroup(p_groupid integer, p_clientid integer, p_groupname varchar, p_arccommittee boolean, p_includeinbeneficialownerfilings boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_groupid, 0) > 0 THEN
    UPDATE ContactGroups SET ClientID = p_clientid, GroupName = p_groupname, ArcCommittee = p_arccommittee, IncludeInBeneficialOwnerFilings = p_includeinbeneficialownerfilings WHERE GroupID = p_groupid;
    NewID := p_groupid;
  ELSE
    INSERT INTO ContactGroups (ClientID, GroupName, ArcCommittee, IncludeInBeneficialOwnerFilings)
    VALUES (p_clientid, p_groupname, p_arccommittee, p_includeinbeneficialownerfilings) RETURNING GroupID INTO NewID;
  END IF;
END $$;

-- CustomFields: "saveclientcustomfielddata" (@NewID out) adds or changes a row of ClientCustomFieldData.
CREATE OR REPLACE FUNCTION saveclientcustomfielddata(p_id integer, p_refid integer, p_reftype integer, p_cfid integer, p_cfvalue text, p_isdeleted boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_id, 0) > 0 THEN
    UPDATE ClientCustomFieldData SET RefID = p_refid, RefType = p_reftype, CFID = p_cfid, CFValue = p_cfvalue, IsDeleted = p_isdeleted WHERE ID = p_id;
    NewID := p_id;
  ELSE
    INSERT INTO ClientCustomFieldData (RefID, RefType, CFID, CFValue, IsDeleted)
    VALUES (p_refid, p_reftype, p_cfid, p_cfvalue, p_isdeleted) RETURNING ID INTO NewID;
  END IF;
END $$;

-- HeaderLogoXXX: "saveclientheaderlogo" (@NewID out) adds or changes a row of ClientHeaderLogos.
CREATE OR REPLACE FUNCTION saveclientheaderlogo(p_logoid integer, p_clientid integer, p_reftype integer, p_filename varchar, p_showonreports boolean, p_showonstatements boolean, p_isdeleted boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_logoid, 0) > 0 THEN
    UPDATE ClientHeaderLogos SET ClientID = p_clientid, RefType = p_reftype, Filename = p_filename, ShowOnReports = p_showonreports, ShowOnStatements = p_showonstatements, IsDeleted = p_isdeleted WHERE LogoID = p_logoid;
    NewID := p_logoid;
  ELSE
    INSERT INTO ClientHeaderLogos (ClientID, RefType, Filename, ShowOnReports, ShowOnStatements, IsDeleted)
    VALUES (p_clientid, p_reftype, p_filename, p_showonreports, p_showonstatements, p_isdeleted) RETURNING LogoID INTO NewID;
  END IF;
END $$;

-- ClientWebSetting: "saveclientwebsetting" (@NewID out) adds or changes a row of ClientWebSettings.
CREATE OR REPLACE FUNCTION saveclientwebsetting(p_cwsettingid integer, p_clientid integer, p_usertype integer, p_allowupdateacctinfo boolean, p_donotallowmailingaddr boolean, p_alerts boolean, p_accounting boolean, p_ach boolean, p_compliance boolean, p_maintenance boolean, p_architectural boolean, p_invoices boolean, p_documents boolean, p_communications boolean, p_allowmmedit boolean, p_nofixedmmitems boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_cwsettingid, 0) > 0 THEN
    UPDATE ClientWebSettings SET ClientID = p_clientid, UserType = p_usertype, AllowUpdateAcctInfo = p_allowupdateacctinfo, DoNotAllowMailingAddr = p_donotallowmailingaddr, Alerts = p_alerts, Accounting = p_accounting, ACH = p_ach, Compliance = p_compliance, Maintenance = p_maintenance, Architectural = p_architectural, Invoices = p_invoices, Documents = p_documents, Communications = p_communications, AllowMMEdit = p_allowmmedit, NoFixedMMItems = p_nofixedmmitems WHERE CWSettingID = p_cwsettingid;
    NewID := p_cwsettingid;
  ELSE
    INSERT INTO ClientWebSettings (ClientID, UserType, AllowUpdateAcctInfo, DoNotAllowMailingAddr, Alerts, Accounting, ACH, Compliance, Maintenance, Architectural, Invoices, Documents, Communications, AllowMMEdit, NoFixedMMItems)
    VALUES (p_clientid, p_usertype, p_allowupdateacctinfo, p_donotallowmailingaddr, p_alerts, p_accounting, p_ach, p_compliance, p_maintenance, p_architectural, p_invoices, p_documents, p_communications, p_allowmmedit, p_nofixedmmitems) RETURNING CWSettingID INTO NewID;
  END IF;
END $$;

-- CommonArea: "savecommonarea" (@NewID out) adds or changes a row of CommonAreas.
CREATE OR REPLACE FUNCTION savecommonarea(p_commonareaid integer, p_clientid integer, p_groupid integer, p_name varchar, p_description text, p_hidefromowners boolean, p_hidefromclientcontacts boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_commonareaid, 0) > 0 THEN
    UPDATE CommonAreas SET ClientID = p_clientid, GroupID = p_groupid, Name = p_name, Description = p_description, HideFromOwners = p_hidefromowners, HideFromClientContacts = p_hidefromclientcontacts WHERE CommonAreaID = p_commonareaid;
    NewID := p_commonareaid;
  ELSE
    INSERT INTO CommonAreas (ClientID, GroupID, Name, Description, HideFromOwners, HideFromClientContacts)
    VALUES (p_clientid, p_groupid, p_name, p_description, p_hidefromowners, p_hidefromclientcontacts) RETURNING CommonAreaID INTO NewID;
  END IF;
END $$;

-- AlternateAddressXXX: "savecontactalternateaddress" (@NewID out) adds or changes a row of ContactAlternateAddresses.
CREATE OR REPLACE FUNCTION savecontactalternateaddress(p_addressid integer, p_contactid integer, p_unitnumber varchar, p_address1 varchar, p_address2 varchar, p_city varchar, p_state varchar, p_zipcode varchar, p_country varchar, p_isdefault boolean, p_sameasunit boolean, p_monthdaystart varchar, p_monthdayend varchar, p_employeeid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_addressid, 0) > 0 THEN
    UPDATE ContactAlternateAddresses SET ContactID = p_contactid, UnitNumber = p_unitnumber, Address1 = p_address1, Address2 = p_address2, City = p_city, State = p_state, ZipCode = p_zipcode, Country = p_country, IsDefault = p_isdefault, SameAsUnit = p_sameasunit, MonthDayStart = p_monthdaystart, MonthDayEnd = p_monthdayend WHERE AddressID = p_addressid;
    NewID := p_addressid;
  ELSE
    INSERT INTO ContactAlternateAddresses (ContactID, UnitNumber, Address1, Address2, City, State, ZipCode, Country, IsDefault, SameAsUnit, MonthDayStart, MonthDayEnd)
    VALUES (p_contactid, p_unitnumber, p_address1, p_address2, p_city, p_state, p_zipcode, p_country, p_isdefault, p_sameasunit, p_monthdaystart, p_monthdayend) RETURNING AddressID INTO NewID;
  END IF;
END $$;

-- SmartTemplates: "savecouponlayoutitem" (@NewID out) adds or changes a row of CouponLayoutItems.
CREATE OR REPLACE FUNCTION savecouponlayoutitem(p_couponlayoutid integer, p_couponsettingid integer, p_itemtype integer, p_locx integer, p_locy integer, p_show boolean, p_labeltext text, p_datatext text, p_labelfontfamily varchar, p_labelfontsize real, p_labelfontstyle integer, p_datafontfamily varchar, p_datafontsize real, p_datafontstyle integer, p_justified integer, p_linespacing integer, p_frombottom real, p_frombottomunits integer, p_itemtag varchar, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_couponlayoutid, 0) > 0 THEN
    UPDATE CouponLayoutItems SET CouponSettingID = p_couponsettingid, ItemType = p_itemtype, LocX = p_locx, LocY = p_locy, Show = p_show, LabelText = p_labeltext, DataText = p_datatext, LabelFontFamily = p_labelfontfamily, LabelFontSize = p_labelfontsize, LabelFontStyle = p_labelfontstyle, DataFontFamily = p_datafontfamily, DataFontSize = p_datafontsize, DataFontStyle = p_datafontstyle, Justified = p_justified, LineSpacing = p_linespacing, FromBottom = p_frombottom, FromBottomUnits = p_frombottomunits, ItemTag = p_itemtag WHERE CouponLayoutID = p_couponlayoutid;
    NewID := p_couponlayoutid;
  ELSE
    INSERT INTO CouponLayoutItems (CouponSettingID, ItemType, LocX, LocY, Show, LabelText, DataText, LabelFontFamily, LabelFontSize, LabelFontStyle, DataFontFamily, DataFontSize, DataFontStyle, Justified, LineSpacing, FromBottom, FromBottomUnits, ItemTag)
    VALUES (p_couponsettingid, p_itemtype, p_locx, p_locy, p_show, p_labeltext, p_datatext, p_labelfontfamily, p_labelfontsize, p_labelfontstyle, p_datafontfamily, p_datafontsize, p_datafontstyle, p_justified, p_linespacing, p_frombottom, p_frombottomunits, p_itemtag) RETURNING CouponLayoutID INTO NewID;
  END IF;
END $$;

-- CouponSetting: "savecouponsetting" (@NewID out) adds or changes a row of CouponSettings.
CREATE OR REPLACE FUNCTION savecouponsetting(p_couponsettingid integer, p_name varchar, p_isdefault boolean, p_dimensions integer, p_userid integer, p_isdeleted boolean, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_couponsettingid, 0) > 0 THEN
    UPDATE CouponSettings SET Name = p_name, IsDefault = p_isdefault, Dimensions = p_dimensions, IsDeleted = p_isdeleted WHERE CouponSettingID = p_couponsettingid;
    NewID := p_couponsettingid;
  ELSE
    INSERT INTO CouponSettings (Name, IsDefault, Dimensions, IsDeleted)
    VALUES (p_name, p_isdefault, p_dimensions, p_isdeleted) RETURNING CouponSettingID INTO NewID;
  END IF;
END $$;

-- CustomFieldCode: "savecustomfieldcode" (@NewID out) adds or changes a row of CustomFieldCodes.
CREATE OR REPLACE FUNCTION savecustomfieldcode(p_fieldcodeid integer, p_fieldcodetype integer, p_code varchar, p_label varchar, p_description text, p_defaultvalue text, p_linktype integer, p_linkid integer, p_editable boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_fieldcodeid, 0) > 0 THEN
    UPDATE CustomFieldCodes SET FieldCodeType = p_fieldcodetype, Code = p_code, Label = p_label, Description = p_description, DefaultValue = p_defaultvalue, LinkType = p_linktype, LinkID = p_linkid, Editable = p_editable WHERE FieldCodeID = p_fieldcodeid;
    NewID := p_fieldcodeid;
  ELSE
    INSERT INTO CustomFieldCodes (FieldCodeType, Code, Label, Description, DefaultValue, LinkType, LinkID, Editable)
    VALUES (p_fieldcodetype, p_code, p_label, p_description, p_defaultvalue, p_linktype, p_linkid, p_editable) RETURNING FieldCodeID INTO NewID;
  END IF;
END $$;

-- DelinquencyAction: "savedelinquencyaction" (@NewID out) adds or changes a row of DelinquencyActions.
CREATE OR REPLACE FUNCTION savedelinquencyaction(p_delinquencyactionid integer, p_stageid integer, p_action varchar, p_actiontype integer, p_feeamount numeric, p_templateid integer, p_sendletter boolean, p_sendstatement boolean, p_includecoupon boolean, p_overridemailmatrix boolean, p_statementrundate timestamp, p_statementbegindate timestamp, p_statementduedate timestamp, p_actiondate timestamp, p_batchid integer, p_isdeleted boolean, p_userid integer, p_uselastzerobalancedate boolean, p_collatestatementsandletters boolean, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_delinquencyactionid, 0) > 0 THEN
    UPDATE DelinquencyActions SET StageID = p_stageid, Action = p_action, ActionType = p_actiontype, FeeAmount = p_feeamount, TemplateID = p_templateid, SendLetter = p_sendletter, SendStatement = p_sendstatement, IncludeCoupon = p_includecoupon, OverrideMailMatrix = p_overridemailmatrix, StatementRunDate = p_statementrundate, StatementBeginDate = p_statementbegindate, StatementDueDate = p_statementduedate, ActionDate = p_actiondate, BatchID = p_batchid, IsDeleted = p_isdeleted, UseLastZeroBalanceDate = p_uselastzerobalancedate, CollateStatementsAndLetters = p_collatestatementsandletters WHERE DelinquencyActionID = p_delinquencyactionid;
    NewID := p_delinquencyactionid;
  ELSE
    INSERT INTO DelinquencyActions (StageID, Action, ActionType, FeeAmount, TemplateID, SendLetter, SendStatement, IncludeCoupon, OverrideMailMatrix, StatementRunDate, StatementBeginDate, StatementDueDate, ActionDate, BatchID, IsDeleted, UseLastZeroBalanceDate, CollateStatementsAndLetters)
    VALUES (p_stageid, p_action, p_actiontype, p_feeamount, p_templateid, p_sendletter, p_sendstatement, p_includecoupon, p_overridemailmatrix, p_statementrundate, p_statementbegindate, p_statementduedate, p_actiondate, p_batchid, p_isdeleted, p_uselastzerobalancedate, p_collatestatementsandletters) RETURNING DelinquencyActionID INTO NewID;
  END IF;
END $$;

-- DelinquencyFeeType: "savedelinquencyfeetype" (@NewID out) adds or changes a row of DelinquencyFeeTypes.
CREATE OR REPLACE FUNCTION savedelinquencyfeetype(p_feetypeid integer, p_feetypename varchar, p_isdeleted boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_feetypeid, 0) > 0 THEN
    UPDATE DelinquencyFeeTypes SET FeeTypeName = p_feetypename, IsDeleted = p_isdeleted WHERE FeeTypeID = p_feetypeid;
    NewID := p_feetypeid;
  ELSE
    INSERT INTO DelinquencyFeeTypes (FeeTypeName, IsDeleted)
    VALUES (p_feetypename, p_isdeleted) RETURNING FeeTypeID INTO NewID;
  END IF;
END $$;

-- DelinquencyStageOverride: "savedelinquencyoverride" (@NewID out) adds or changes a row of DelinquencyOverrides.
CREATE OR REPLACE FUNCTION savedelinquencyoverride(p_overrideid integer, p_stageid integer, p_clientid integer, p_processid integer, p_excluded boolean, p_sendletter boolean, p_sendletteroptional boolean, p_sendstatement boolean, p_sendstatementoptional boolean, p_statementhold boolean, p_statementnote text, p_includecoupon boolean, p_overridemailmatrix boolean, p_templateid integer, p_assessfine boolean, p_followupdays integer, p_displayorder integer, p_donotacceptpayment boolean, p_donotallowweblogin boolean, p_showonreports boolean, p_manualstage boolean, p_resalestatusid integer, p_autoclose integer, p_sendtoalladdressess boolean, p_collatestatementsandletters boolean, p_calculationtype integer, p_advanceif boolean, p_advanceminimumamount numeric, p_repeatif boolean, p_repeatminimumamount numeric, p_noactionif boolean, p_noactionminimumamount numeric, p_sendtoicolligo boolean, p_icolligofirmid integer, p_donotsendviolation boolean, p_mailingtype integer, p_isdeleted boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_overrideid, 0) > 0 THEN
    UPDATE DelinquencyOverrides SET StageID = p_stageid, ClientID = p_clientid, ProcessID = p_processid, Excluded = p_excluded, SendLetter = p_sendletter, SendLetterOptional = p_sendletteroptional, SendStatement = p_sendstatement, SendStatementOptional = p_sendstatementoptional, StatementHold = p_statementhold, StatementNote = p_statementnote, IncludeCoupon = p_includecoupon, OverrideMailMatrix = p_overridemailmatrix, TemplateID = p_templateid, AssessFine = p_assessfine, FollowUpDays = p_followupdays, DisplayOrder = p_displayorder, DoNotAcceptPayment = p_donotacceptpayment, DoNotAllowWebLogin = p_donotallowweblogin, ShowOnReports = p_showonreports, ManualStage = p_manualstage, ResaleStatusID = p_resalestatusid, AutoClose = p_autoclose, SendToAllAddressess = p_sendtoalladdressess, CollateStatementsAndLetters = p_collatestatementsandletters, CalculationType = p_calculationtype, AdvanceIf = p_advanceif, AdvanceMinimumAmount = p_advanceminimumamount, RepeatIf = p_repeatif, RepeatMinimumAmount = p_repeatminimumamount, NoActionIf = p_noactionif, NoActionMinimumAmount = p_noactionminimumamount, SendToiColligo = p_sendtoicolligo, iColligoFirmID = p_icolligofirmid, DoNotSendViolation = p_donotsendviolation, MailingType = p_mailingtype, IsDeleted = p_isdeleted WHERE OverrideID = p_overrideid;
    NewID := p_overrideid;
  ELSE
    INSERT INTO DelinquencyOverrides (StageID, ClientID, ProcessID, Excluded, SendLetter, SendLetterOptional, SendStatement, SendStatementOptional, StatementHold, StatementNote, IncludeCoupon, OverrideMailMatrix, TemplateID, AssessFine, FollowUpDays, DisplayOrder, DoNotAcceptPayment, DoNotAllowWebLogin, ShowOnReports, ManualStage, ResaleStatusID, AutoClose, SendToAllAddressess, CollateStatementsAndLetters, CalculationType, AdvanceIf, AdvanceMinimumAmount, RepeatIf, RepeatMinimumAmount, NoActionIf, NoActionMinimumAmount, SendToiColligo, iColligoFirmID, DoNotSendViolation, MailingType, IsDeleted)
    VALUES (p_stageid, p_clientid, p_processid, p_excluded, p_sendletter, p_sendletteroptional, p_sendstatement, p_sendstatementoptional, p_statementhold, p_statementnote, p_includecoupon, p_overridemailmatrix, p_templateid, p_assessfine, p_followupdays, p_displayorder, p_donotacceptpayment, p_donotallowweblogin, p_showonreports, p_manualstage, p_resalestatusid, p_autoclose, p_sendtoalladdressess, p_collatestatementsandletters, p_calculationtype, p_advanceif, p_advanceminimumamount, p_repeatif, p_repeatminimumamount, p_noactionif, p_noactionminimumamount, p_sendtoicolligo, p_icolligofirmid, p_donotsendviolation, p_mailingtype, p_isdeleted) RETURNING OverrideID INTO NewID;
  END IF;
END $$;

-- DelinquencyProcess: "savedelinquencyprocess" (@NewID out) adds or changes a row of DelinquencyProcesses.
CREATE OR REPLACE FUNCTION savedelinquencyprocess(p_processid integer, p_processname varchar, p_processtype integer, p_daystostartprocess integer, p_minimumbalance numeric, p_maximumbalance numeric, p_grouptransactions boolean, p_singlestepprocess boolean, p_combinefees boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_processid, 0) > 0 THEN
    UPDATE DelinquencyProcesses SET ProcessName = p_processname, ProcessType = p_processtype, DaysToStartProcess = p_daystostartprocess, MinimumBalance = p_minimumbalance, MaximumBalance = p_maximumbalance, GroupTransactions = p_grouptransactions, SingleStepProcess = p_singlestepprocess, CombineFees = p_combinefees WHERE ProcessID = p_processid;
    NewID := p_processid;
  ELSE
    INSERT INTO DelinquencyProcesses (ProcessName, ProcessType, DaysToStartProcess, MinimumBalance, MaximumBalance, GroupTransactions, SingleStepProcess, CombineFees)
    VALUES (p_processname, p_processtype, p_daystostartprocess, p_minimumbalance, p_maximumbalance, p_grouptransactions, p_singlestepprocess, p_combinefees) RETURNING ProcessID INTO NewID;
  END IF;
END $$;

-- ClientDelinquencyProcessOverride: "savedelinquencyprocessoverride" (@NewID out) adds or changes a row of DelinquencyProcessOverrides.
CREATE OR REPLACE FUNCTION savedelinquencyprocessoverride(p_id integer, p_clientid integer, p_delinquencyprocessid integer, p_daystostartprocess integer, p_minimumbalance numeric, p_maximumbalance numeric, p_feecostcenteroption integer, p_feecostcenterid integer, p_isdeleted boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_id, 0) > 0 THEN
    UPDATE DelinquencyProcessOverrides SET ClientID = p_clientid, DelinquencyProcessID = p_delinquencyprocessid, DaysToStartProcess = p_daystostartprocess, MinimumBalance = p_minimumbalance, MaximumBalance = p_maximumbalance, FeeCostCenterOption = p_feecostcenteroption, FeeCostCenterID = p_feecostcenterid, IsDeleted = p_isdeleted WHERE ID = p_id;
    NewID := p_id;
  ELSE
    INSERT INTO DelinquencyProcessOverrides (ClientID, DelinquencyProcessID, DaysToStartProcess, MinimumBalance, MaximumBalance, FeeCostCenterOption, FeeCostCenterID, IsDeleted)
    VALUES (p_clientid, p_delinquencyprocessid, p_daystostartprocess, p_minimumbalance, p_maximumbalance, p_feecostcenteroption, p_feecostcenterid, p_isdeleted) RETURNING ID INTO NewID;
  END IF;
END $$;

-- DelinquencyStage: "savedelinquencystage" (@NewID out) adds or changes a row of DelinquencyStages.
CREATE OR REPLACE FUNCTION savedelinquencystage(p_stageid integer, p_processid integer, p_stagename text, p_stagecode varchar, p_sendletter boolean, p_sendletteroptional boolean, p_sendstatement boolean, p_sendstatementoptional boolean, p_statementhold boolean, p_statementnote text, p_includecoupon boolean, p_overridemailmatrix boolean, p_templateid integer, p_assessfine boolean, p_followupdays integer, p_displayorder integer, p_donotacceptpayment boolean, p_donotallowweblogin boolean, p_donotsendviolation boolean, p_showonreports boolean, p_manualstage boolean, p_resalestatusid integer, p_autoclose integer, p_sendtoalladdressess boolean, p_collatestatementsandletters boolean, p_calculationtype integer, p_advanceif boolean, p_advanceminimumamount numeric, p_repeatif boolean, p_repeatminimumamount numeric, p_noactionif boolean, p_noactionminimumamount numeric, p_mailingtype integer, p_sendtoicolligo boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_stageid, 0) > 0 THEN
    UPDATE DelinquencyStages SET ProcessID = p_processid, StageName = p_stagename, StageCode = p_stagecode, SendLetter = p_sendletter, SendLetterOptional = p_sendletteroptional, SendStatement = p_sendstatement, SendStatementOptional = p_sendstatementoptional, StatementHold = p_statementhold, StatementNote = p_statementnote, IncludeCoupon = p_includecoupon, OverrideMailMatrix = p_overridemailmatrix, TemplateID = p_templateid, AssessFine = p_assessfine, FollowUpDays = p_followupdays, DisplayOrder = p_displayorder, DoNotAcceptPayment = p_donotacceptpayment, DoNotAllowWebLogin = p_donotallowweblogin, DoNotSendViolation = p_donotsendviolation, ShowOnReports = p_showonreports, ManualStage = p_manualstage, ResaleStatusID = p_resalestatusid, AutoClose = p_autoclose, SendToAllAddressess = p_sendtoalladdressess, CollateStatementsAndLetters = p_collatestatementsandletters, CalculationType = p_calculationtype, AdvanceIf = p_advanceif, AdvanceMinimumAmount = p_advanceminimumamount, RepeatIf = p_repeatif, RepeatMinimumAmount = p_repeatminimumamount, NoActionIf = p_noactionif, NoActionMinimumAmount = p_noactionminimumamount, MailingType = p_mailingtype, SendToiColligo = p_sendtoicolligo WHERE StageID = p_stageid;
    NewID := p_stageid;
  ELSE
    INSERT INTO DelinquencyStages (ProcessID, StageName, StageCode, SendLetter, SendLetterOptional, SendStatement, SendStatementOptional, StatementHold, StatementNote, IncludeCoupon, OverrideMailMatrix, TemplateID, AssessFine, FollowUpDays, DisplayOrder, DoNotAcceptPayment, DoNotAllowWebLogin, DoNotSendViolation, ShowOnReports, ManualStage, ResaleStatusID, AutoClose, SendToAllAddressess, CollateStatementsAndLetters, CalculationType, AdvanceIf, AdvanceMinimumAmount, RepeatIf, RepeatMinimumAmount, NoActionIf, NoActionMinimumAmount, MailingType, SendToiColligo)
    VALUES (p_processid, p_stagename, p_stagecode, p_sendletter, p_sendletteroptional, p_sendstatement, p_sendstatementoptional, p_statementhold, p_statementnote, p_includecoupon, p_overridemailmatrix, p_templateid, p_assessfine, p_followupdays, p_displayorder, p_donotacceptpayment, p_donotallowweblogin, p_donotsendviolation, p_showonreports, p_manualstage, p_resalestatusid, p_autoclose, p_sendtoalladdressess, p_collatestatementsandletters, p_calculationtype, p_advanceif, p_advanceminimumamount, p_repeatif, p_repeatminimumamount, p_noactionif, p_noactionminimumamount, p_mailingtype, p_sendtoicolligo) RETURNING StageID INTO NewID;
  END IF;
END $$;

-- Deposit: "savedeposit" (@NewID out) adds or changes a row of Deposits.
CREATE OR REPLACE FUNCTION savedeposit(p_depositid integer, p_depositdate timestamp, p_clientid integer, p_bankaccountid integer, p_isopen boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_depositid, 0) > 0 THEN
    UPDATE Deposits SET DepositDate = p_depositdate, ClientID = p_clientid, BankAccountID = p_bankaccountid, IsOpen = p_isopen WHERE DepositID = p_depositid;
    NewID := p_depositid;
  ELSE
    INSERT INTO Deposits (DepositDate, ClientID, BankAccountID, IsOpen)
    VALUES (p_depositdate, p_clientid, p_bankaccountid, p_isopen) RETURNING DepositID INTO NewID;
  END IF;
END $$;

-- DepositItem: "savedeposititem" (@NewID out) adds or changes a row of DepositItems.
CREATE OR REPLACE FUNCTION savedeposititem(p_deposititemid integer, p_depositid integer, p_gltransactionid integer, p_amount numeric, p_payer varchar, p_checknumber varchar, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_deposititemid, 0) > 0 THEN
    UPDATE DepositItems SET DepositID = p_depositid, GLTransactionID = p_gltransactionid, Amount = p_amount, Payer = p_payer, CheckNumber = p_checknumber WHERE DepositItemID = p_deposititemid;
    NewID := p_deposititemid;
  ELSE
    INSERT INTO DepositItems (DepositID, GLTransactionID, Amount, Payer, CheckNumber)
    VALUES (p_depositid, p_gltransactionid, p_amount, p_payer, p_checknumber) RETURNING DepositItemID INTO NewID;
  END IF;
END $$;

-- DepositSlipSetting: "savedepositslipsetting" (@NewID out) adds or changes a row of DepositSlipSettings.
DROP FUNCTION IF EXISTS savedepositslipsetting(integer, varchar, boolean, integer);
CREATE OR REPLACE FUNCTION savedepositslipsetting(p_id integer, p_name varchar, p_isdefault boolean, p_micramount boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_id, 0) > 0 THEN
    UPDATE DepositSlipSettings SET Name = p_name, IsDefault = p_isdefault, MICRAmount = p_micramount WHERE ID = p_id;
    NewID := p_id;
  ELSE
    INSERT INTO DepositSlipSettings (Name, IsDefault, MICRAmount)
    VALUES (p_name, p_isdefault, p_micramount) RETURNING ID INTO NewID;
  END IF;
END $$;

-- geDirectoryObjects: "savedirectoryoptout" (@NewID out) adds or changes a row of DirectoryOptOuts.
CREATE OR REPLACE FUNCTION savedirectoryoptout(p_id integer, p_reftype integer, p_refid integer, p_contactgroupid integer, p_columnname varchar, p_optouttype integer, p_optoutentirely boolean, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_id, 0) > 0 THEN
    UPDATE DirectoryOptOuts SET RefType = p_reftype, RefID = p_refid, ContactGroupID = p_contactgroupid, ColumnName = p_columnname, OptOutType = p_optouttype, OptOutEntirely = p_optoutentirely WHERE ID = p_id;
    NewID := p_id;
  ELSE
    INSERT INTO DirectoryOptOuts (RefType, RefID, ContactGroupID, ColumnName, OptOutType, OptOutEntirely)
    VALUES (p_reftype, p_refid, p_contactgroupid, p_columnname, p_optouttype, p_optoutentirely) RETURNING ID INTO NewID;
  END IF;
END $$;

-- DocumentXXX: "savedocument" (@NewID out) adds or changes a row of Documents.
CREATE OR REPLACE FUNCTION savedocument(p_documentid integer, p_itemid integer, p_itemtype integer, p_doctitle varchar, p_uniquename varchar, p_docpath text, p_addedby varchar, p_extension varchar, p_uploaddate timestamp, p_doctype integer, p_displayorder integer, p_displayonweb boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_documentid, 0) > 0 THEN
    UPDATE Documents SET ItemID = p_itemid, ItemType = p_itemtype, DocTitle = p_doctitle, UniqueName = p_uniquename, DocPath = p_docpath, AddedBy = p_addedby, Extension = p_extension, UploadDate = p_uploaddate, DocType = p_doctype, DisplayOrder = p_displayorder, DisplayOnWeb = p_displayonweb, CreatedBy = coalesce(CreatedBy, p_userid) WHERE DocumentID = p_documentid;
    NewID := p_documentid;
  ELSE
    INSERT INTO Documents (ItemID, ItemType, DocTitle, UniqueName, DocPath, AddedBy, Extension, UploadDate, DocType, DisplayOrder, DisplayOnWeb, CreatedBy)
    VALUES (p_itemid, p_itemtype, p_doctitle, p_uniquename, p_docpath, p_addedby, p_extension, p_uploaddate, p_doctype, p_displayorder, p_displayonweb, p_userid) RETURNING DocumentID INTO NewID;
  END IF;
END $$;

-- EmailAlertReportHelperXXX: "saveemailreport" (@NewID out) adds or changes a row of EmailReports.
CREATE OR REPLACE FUNCTION saveemailreport(p_reportid integer, p_reporttype integer, p_hassuccess boolean, p_hasfailure boolean, p_html text, p_jsonsuccessful text, p_jsonfailure text, p_alertid integer, p_subject text, p_campaignid text, p_campaignidinheader boolean, p_isdeleted boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_reportid, 0) > 0 THEN
    UPDATE EmailReports SET ReportType = p_reporttype, HasSuccess = p_hassuccess, HasFailure = p_hasfailure, HTML = p_html, JsonSuccessful = p_jsonsuccessful, JsonFailure = p_jsonfailure, AlertID = p_alertid, Subject = p_subject, CampaignID = p_campaignid, CampaignIdInHeader = p_campaignidinheader, IsDeleted = p_isdeleted WHERE ReportID = p_reportid;
    NewID := p_reportid;
  ELSE
    INSERT INTO EmailReports (ReportType, HasSuccess, HasFailure, HTML, JsonSuccessful, JsonFailure, AlertID, Subject, CampaignID, CampaignIdInHeader, IsDeleted)
    VALUES (p_reporttype, p_hassuccess, p_hasfailure, p_html, p_jsonsuccessful, p_jsonfailure, p_alertid, p_subject, p_campaignid, p_campaignidinheader, p_isdeleted) RETURNING ReportID INTO NewID;
  END IF;
END $$;

-- EmergencyContact: "saveemergencycontact" (@NewID out) adds or changes a row of EmergencyContacts.
CREATE OR REPLACE FUNCTION saveemergencycontact(p_ecid integer, p_unitaccountid integer, p_name varchar, p_primaryphone varchar, p_secondaryphone varchar, p_email varchar, p_relationship varchar, p_displayorder integer, p_employeeid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_ecid, 0) > 0 THEN
    UPDATE EmergencyContacts SET UnitAccountID = p_unitaccountid, Name = p_name, PrimaryPhone = p_primaryphone, SecondaryPhone = p_secondaryphone, Email = p_email, Relationship = p_relationship, DisplayOrder = p_displayorder WHERE ECID = p_ecid;
    NewID := p_ecid;
  ELSE
    INSERT INTO EmergencyContacts (UnitAccountID, Name, PrimaryPhone, SecondaryPhone, Email, Relationship, DisplayOrder)
    VALUES (p_unitaccountid, p_name, p_primaryphone, p_secondaryphone, p_email, p_relationship, p_displayorder) RETURNING ECID INTO NewID;
  END IF;
END $$;

-- FamilyMemberXXX: "savefamilymember" (@NewID out) adds or changes a row of FamilyMembers.
CREATE OR REPLACE FUNCTION savefamilymember(p_familymemberid integer, p_contactid integer, p_name varchar, p_dob timestamp, p_dobset boolean, p_notes text, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_familymemberid, 0) > 0 THEN
    UPDATE FamilyMembers SET ContactID = p_contactid, Name = p_name, DOB = p_dob, DOBSet = p_dobset, Notes = p_notes WHERE FamilyMemberID = p_familymemberid;
    NewID := p_familymemberid;
  ELSE
    INSERT INTO FamilyMembers (ContactID, Name, DOB, DOBSet, Notes)
    VALUES (p_contactid, p_name, p_dob, p_dobset, p_notes) RETURNING FamilyMemberID INTO NewID;
  END IF;
END $$;

-- Fine: "savefine" (@NewID out) adds or changes a row of Fines.
CREATE OR REPLACE FUNCTION savefine(p_fineid integer, p_violationid integer, p_amount numeric, p_finedate timestamp, p_author varchar, p_artransid integer, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_fineid, 0) > 0 THEN
    UPDATE Fines SET ViolationID = p_violationid, Amount = p_amount, FineDate = p_finedate, Author = p_author, ARTransID = p_artransid WHERE FineID = p_fineid;
    NewID := p_fineid;
  ELSE
    INSERT INTO Fines (ViolationID, Amount, FineDate, Author, ARTransID)
    VALUES (p_violationid, p_amount, p_finedate, p_author, p_artransid) RETURNING FineID INTO NewID;
  END IF;
END $$;

-- GL: "savegldeposit" (@NewID out) adds or changes a row of GLDeposits.
CREATE OR REPLACE FUNCTION savegldeposit(p_gldepositid integer, p_clientid integer, p_batchid integer, p_gltransactionid integer, p_debitglaccountid integer, p_creditglaccountid integer, p_description text, p_refnumber varchar, p_postingdate timestamp, p_costcenterid integer, p_amount numeric, p_addtodepositslip boolean, p_reversed boolean, p_reversalid integer, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_gldepositid, 0) > 0 THEN
    UPDATE GLDeposits SET ClientID = p_clientid, BatchID = p_batchid, GLTransactionID = p_gltransactionid, DebitGLAccountID = p_debitglaccountid, CreditGLAccountID = p_creditglaccountid, Description = p_description, RefNumber = p_refnumber, PostingDate = p_postingdate, CostCenterID = p_costcenterid, Amount = p_amount, AddToDepositSlip = p_addtodepositslip, Reversed = p_reversed, ReversalID = p_reversalid WHERE GLDepositID = p_gldepositid;
    NewID := p_gldepositid;
  ELSE
    INSERT INTO GLDeposits (ClientID, BatchID, GLTransactionID, DebitGLAccountID, CreditGLAccountID, Description, RefNumber, PostingDate, CostCenterID, Amount, AddToDepositSlip, Reversed, ReversalID)
    VALUES (p_clientid, p_batchid, p_gltransactionid, p_debitglaccountid, p_creditglaccountid, p_description, p_refnumber, p_postingdate, p_costcenterid, p_amount, p_addtodepositslip, p_reversed, p_reversalid) RETURNING GLDepositID INTO NewID;
  END IF;
END $$;

-- Group: "savegroup" (@NewGroupID out) adds or changes a row of Groups.
CREATE OR REPLACE FUNCTION savegroup(p_groupid integer, p_clientid integer, p_parentid integer, p_parenttype integer, p_groupname varchar, p_groupcode varchar, p_grouptype integer, p_unitnameplural varchar, p_unitnamesingular varchar, p_unituniquefield varchar, p_unituniquename varchar, p_ccrtitle varchar, p_ccrdocname varchar, p_processid integer, p_showviolations boolean, p_showmaintenance boolean, p_sharecfgroupid integer, p_emailcustomsmtp boolean, p_emailsmtphost varchar, p_allowadhoc boolean, p_adhocplatonly boolean, p_managerid integer, p_sendtoresident boolean, p_enablegps boolean, p_trackgps boolean, p_globalaccess boolean, p_costcenterid integer, p_achaccountid integer, p_userid integer, OUT NewGroupID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_groupid, 0) > 0 THEN
    UPDATE Groups SET ClientID = p_clientid, ParentID = p_parentid, ParentType = p_parenttype, GroupName = p_groupname, GroupCode = p_groupcode, GroupType = p_grouptype, UnitNamePlural = p_unitnameplural, UnitNameSingular = p_unitnamesingular, UnitUniqueField = p_unituniquefield, UnitUniqueName = p_unituniquename, CCRTitle = p_ccrtitle, CCRDocName = p_ccrdocname, ProcessID = p_processid, ShowViolations = p_showviolations, ShowMaintenance = p_showmaintenance, ShareCFGroupID = p_sharecfgroupid, EmailCustomSMTP = p_emailcustomsmtp, EmailSMTPHost = p_emailsmtphost, AllowAdHoc = p_allowadhoc, AdHocPlatOnly = p_adhocplatonly, ManagerID = p_managerid, SendToResident = p_sendtoresident, EnableGPS = p_enablegps, TrackGPS = p_trackgps, GlobalAccess = p_globalaccess, CostCenterID = p_costcenterid, ACHAccountID = p_achaccountid WHERE GroupID = p_groupid;
    NewGroupID := p_groupid;
  ELSE
    INSERT INTO Groups (ClientID, ParentID, ParentType, GroupName, GroupCode, GroupType, UnitNamePlural, UnitNameSingular, UnitUniqueField, UnitUniqueName, CCRTitle, CCRDocName, ProcessID, ShowViolations, ShowMaintenance, ShareCFGroupID, EmailCustomSMTP, EmailSMTPHost, AllowAdHoc, AdHocPlatOnly, ManagerID, SendToResident, EnableGPS, TrackGPS, GlobalAccess, CostCenterID, ACHAccountID)
    VALUES (p_clientid, p_parentid, p_parenttype, p_groupname, p_groupcode, p_grouptype, p_unitnameplural, p_unitnamesingular, p_unituniquefield, p_unituniquename, p_ccrtitle, p_ccrdocname, p_processid, p_showviolations, p_showmaintenance, p_sharecfgroupid, p_emailcustomsmtp, p_emailsmtphost, p_allowadhoc, p_adhocplatonly, p_managerid, p_sendtoresident, p_enablegps, p_trackgps, p_globalaccess, p_costcenterid, p_achaccountid) RETURNING GroupID INTO NewGroupID;
  END IF;
END $$;

-- Hearing: "savehearing" (@NewID out) adds or changes a row of Hearings.
CREATE OR REPLACE FUNCTION savehearing(p_hearingid integer, p_clientid integer, p_violationid integer, p_hearingdate timestamp, p_location text, p_notes text, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_hearingid, 0) > 0 THEN
    UPDATE Hearings SET ClientID = p_clientid, ViolationID = p_violationid, HearingDate = p_hearingdate, Location = p_location, Notes = p_notes WHERE HearingID = p_hearingid;
    NewID := p_hearingid;
  ELSE
    INSERT INTO Hearings (ClientID, ViolationID, HearingDate, Location, Notes)
    VALUES (p_clientid, p_violationid, p_hearingdate, p_location, p_notes) RETURNING HearingID INTO NewID;
  END IF;
END $$;

-- Matter: "saveicolligomatter" (@NewID out) adds or changes a row of iColligoMatters.
CREATE OR REPLACE FUNCTION saveicolligomatter(p_id integer, p_matterid integer, p_unitaccountid integer, p_clientid integer, p_firmid integer, p_status integer, p_lastaction text, p_lastactiondate timestamp, p_nextaction text, p_nextactiondate timestamp, p_mattertypeid integer, p_title varchar, p_longdescription text, p_startdate timestamp, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_id, 0) > 0 THEN
    UPDATE iColligoMatters SET MatterID = p_matterid, UnitAccountID = p_unitaccountid, ClientID = p_clientid, FirmID = p_firmid, Status = p_status, LastAction = p_lastaction, LastActionDate = p_lastactiondate, NextAction = p_nextaction, NextActionDate = p_nextactiondate, MatterTypeID = p_mattertypeid, Title = p_title, LongDescription = p_longdescription, StartDate = p_startdate WHERE ID = p_id;
    NewID := p_id;
  ELSE
    INSERT INTO iColligoMatters (MatterID, UnitAccountID, ClientID, FirmID, Status, LastAction, LastActionDate, NextAction, NextActionDate, MatterTypeID, Title, LongDescription, StartDate)
    VALUES (p_matterid, p_unitaccountid, p_clientid, p_firmid, p_status, p_lastaction, p_lastactiondate, p_nextaction, p_nextactiondate, p_mattertypeid, p_title, p_longdescription, p_startdate) RETURNING ID INTO NewID;
  END IF;
END $$;

-- iColligoTransaction: "saveicolligotransaction" (@NewID out) adds or changes a row of iColligoTransactions.
CREATE OR REPLACE FUNCTION saveicolligotransaction(p_id integer, p_accounttransid integer, p_firmid integer, p_associationid integer, p_matterid integer, p_accountid integer, p_mgmtcofileno integer, p_importtransid integer, p_transdate timestamp, p_transamount numeric, p_openamount numeric, p_longdesc text, p_accounttranstype integer, p_ictranscode text, p_pmtranscode text, p_posted boolean, p_artransactionid integer, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_id, 0) > 0 THEN
    UPDATE iColligoTransactions SET AccountTransID = p_accounttransid, FirmID = p_firmid, AssociationID = p_associationid, MatterID = p_matterid, AccountID = p_accountid, MgmtCoFileNo = p_mgmtcofileno, ImportTransID = p_importtransid, TransDate = p_transdate, TransAmount = p_transamount, OpenAmount = p_openamount, LongDesc = p_longdesc, AccountTransType = p_accounttranstype, ICTransCode = p_ictranscode, PMTransCode = p_pmtranscode, Posted = p_posted, ARTransactionID = p_artransactionid WHERE ID = p_id;
    NewID := p_id;
  ELSE
    INSERT INTO iColligoTransactions (AccountTransID, FirmID, AssociationID, MatterID, AccountID, MgmtCoFileNo, ImportTransID, TransDate, TransAmount, OpenAmount, LongDesc, AccountTransType, ICTransCode, PMTransCode, Posted, ARTransactionID)
    VALUES (p_accounttransid, p_firmid, p_associationid, p_matterid, p_accountid, p_mgmtcofileno, p_importtransid, p_transdate, p_transamount, p_openamount, p_longdesc, p_accounttranstype, p_ictranscode, p_pmtranscode, p_posted, p_artransactionid) RETURNING ID INTO NewID;
  END IF;
END $$;

-- Inspection: "saveinspection" (@NewID out) adds or changes a row of Inspections.
CREATE OR REPLACE FUNCTION saveinspection(p_inspectionid integer, p_inspectiondate timestamp, p_groupid integer, p_inspectedby integer, p_notes text, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_inspectionid, 0) > 0 THEN
    UPDATE Inspections SET InspectionDate = p_inspectiondate, GroupID = p_groupid, InspectedBy = p_inspectedby, Notes = p_notes WHERE InspectionID = p_inspectionid;
    NewID := p_inspectionid;
  ELSE
    INSERT INTO Inspections (InspectionDate, GroupID, InspectedBy, Notes)
    VALUES (p_inspectiondate, p_groupid, p_inspectedby, p_notes) RETURNING InspectionID INTO NewID;
  END IF;
END $$;

-- Insurance: "saveinsurance" (@NewID out) adds or changes a row of Insurance.
CREATE OR REPLACE FUNCTION saveinsurance(p_insuranceid integer, p_name varchar, p_reftype integer, p_refid integer, p_insurancecompany varchar, p_policynumber varchar, p_begindate timestamp, p_expirationdate timestamp, p_amount numeric, p_deductible numeric, p_holdpaymentsonexpiration boolean, p_insurancetypeid integer, p_notes text, p_agentname varchar, p_agentcompanyname varchar, p_address1 varchar, p_address2 varchar, p_city varchar, p_state varchar, p_zipcode varchar, p_country varchar, p_phone varchar, p_fax varchar, p_cell varchar, p_email varchar, p_mgmtcoadditionalinsured boolean, p_resale boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_insuranceid, 0) > 0 THEN
    UPDATE Insurance SET Name = p_name, RefType = p_reftype, RefID = p_refid, InsuranceCompany = p_insurancecompany, PolicyNumber = p_policynumber, BeginDate = p_begindate, ExpirationDate = p_expirationdate, Amount = p_amount, Deductible = p_deductible, HoldPaymentsOnExpiration = p_holdpaymentsonexpiration, InsuranceTypeID = p_insurancetypeid, Notes = p_notes, AgentName = p_agentname, AgentCompanyName = p_agentcompanyname, Address1 = p_address1, Address2 = p_address2, City = p_city, State = p_state, ZipCode = p_zipcode, Country = p_country, Phone = p_phone, Fax = p_fax, Cell = p_cell, Email = p_email, MgmtCoAdditionalInsured = p_mgmtcoadditionalinsured, Resale = p_resale WHERE InsuranceID = p_insuranceid;
    NewID := p_insuranceid;
  ELSE
    INSERT INTO Insurance (Name, RefType, RefID, InsuranceCompany, PolicyNumber, BeginDate, ExpirationDate, Amount, Deductible, HoldPaymentsOnExpiration, InsuranceTypeID, Notes, AgentName, AgentCompanyName, Address1, Address2, City, State, ZipCode, Country, Phone, Fax, Cell, Email, MgmtCoAdditionalInsured, Resale)
    VALUES (p_name, p_reftype, p_refid, p_insurancecompany, p_policynumber, p_begindate, p_expirationdate, p_amount, p_deductible, p_holdpaymentsonexpiration, p_insurancetypeid, p_notes, p_agentname, p_agentcompanyname, p_address1, p_address2, p_city, p_state, p_zipcode, p_country, p_phone, p_fax, p_cell, p_email, p_mgmtcoadditionalinsured, p_resale) RETURNING InsuranceID INTO NewID;
  END IF;
END $$;

-- KBItem: "savekbitem" (@NewID out) adds or changes a row of KBItems.
CREATE OR REPLACE FUNCTION savekbitem(p_kbitemid integer, p_kbitemtype integer, p_kbcatid integer, p_itemname varchar, p_requiredaction text, p_score integer, p_quickpicker boolean, p_violationtype integer, p_inactive boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_kbitemid, 0) > 0 THEN
    UPDATE KBItems SET KBItemType = p_kbitemtype, KBCatID = p_kbcatid, ItemName = p_itemname, RequiredAction = p_requiredaction, Score = p_score, QuickPicker = p_quickpicker, ViolationType = p_violationtype, Inactive = p_inactive WHERE KBItemID = p_kbitemid;
    NewID := p_kbitemid;
  ELSE
    INSERT INTO KBItems (KBItemType, KBCatID, ItemName, RequiredAction, Score, QuickPicker, ViolationType, Inactive)
    VALUES (p_kbitemtype, p_kbcatid, p_itemname, p_requiredaction, p_score, p_quickpicker, p_violationtype, p_inactive) RETURNING KBItemID INTO NewID;
  END IF;
END $$;

-- KBItemOverride: "savekbitemoverride" (@NewID out) adds or changes a row of KBItemOverrides.
CREATE OR REPLACE FUNCTION savekbitemoverride(p_id integer, p_clientid integer, p_kbitemid integer, p_quickpicker boolean, p_score integer, p_requiredaction text, p_type integer, p_reopenviolation boolean, p_reopenviolationdays integer, p_reopenviolationfrom integer, p_processid integer, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_id, 0) > 0 THEN
    UPDATE KBItemOverrides SET ClientID = p_clientid, KBItemID = p_kbitemid, QuickPicker = p_quickpicker, Score = p_score, RequiredAction = p_requiredaction, Type = p_type, ReopenViolation = p_reopenviolation, ReopenViolationDays = p_reopenviolationdays, ReopenViolationFrom = p_reopenviolationfrom, ProcessID = p_processid WHERE ID = p_id;
    NewID := p_id;
  ELSE
    INSERT INTO KBItemOverrides (ClientID, KBItemID, QuickPicker, Score, RequiredAction, Type, ReopenViolation, ReopenViolationDays, ReopenViolationFrom, ProcessID)
    VALUES (p_clientid, p_kbitemid, p_quickpicker, p_score, p_requiredaction, p_type, p_reopenviolation, p_reopenviolationdays, p_reopenviolationfrom, p_processid) RETURNING ID INTO NewID;
  END IF;
END $$;

-- KBItemProcessOverride: "savekbitemprocessoverride" (@NewID out) adds or changes a row of KBItemProcessOverrides.
CREATE OR REPLACE FUNCTION savekbitemprocessoverride(p_id integer, p_clientid integer, p_kbitemid integer, p_stageid integer, p_actiontype integer, p_action varchar, p_insertwhere integer, p_templateid integer, p_followupdays integer, p_fineamount varchar, p_assessfine boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_id, 0) > 0 THEN
    UPDATE KBItemProcessOverrides SET ClientID = p_clientid, KBItemID = p_kbitemid, StageID = p_stageid, ActionType = p_actiontype, Action = p_action, InsertWhere = p_insertwhere, TemplateID = p_templateid, FollowUpDays = p_followupdays, FineAmount = p_fineamount, AssessFine = p_assessfine WHERE ID = p_id;
    NewID := p_id;
  ELSE
    INSERT INTO KBItemProcessOverrides (ClientID, KBItemID, StageID, ActionType, Action, InsertWhere, TemplateID, FollowUpDays, FineAmount, AssessFine)
    VALUES (p_clientid, p_kbitemid, p_stageid, p_actiontype, p_action, p_insertwhere, p_templateid, p_followupdays, p_fineamount, p_assessfine) RETURNING ID INTO NewID;
  END IF;
END $$;

-- Common_Objects: "savemaintenancecategory" (@NewID out) adds or changes a row of MaintenanceCategories.
CREATE OR REPLACE FUNCTION savemaintenancecategory(p_categoryid integer, p_category varchar, p_lineitemcode varchar, p_employeeid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_categoryid, 0) > 0 THEN
    UPDATE MaintenanceCategories SET Category = p_category, LineItemCode = p_lineitemcode WHERE CategoryID = p_categoryid;
    NewID := p_categoryid;
  ELSE
    INSERT INTO MaintenanceCategories (Category, LineItemCode)
    VALUES (p_category, p_lineitemcode) RETURNING CategoryID INTO NewID;
  END IF;
END $$;

-- Material: "savematerial" (@NewID out) adds or changes a row of Materials.
CREATE OR REPLACE FUNCTION savematerial(p_materialid integer, p_partnumber varchar, p_description text, p_type integer, p_unitprice numeric, p_note text, p_taxable boolean, p_employeeid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_materialid, 0) > 0 THEN
    UPDATE Materials SET PartNumber = p_partnumber, Description = p_description, Type = p_type, UnitPrice = p_unitprice, Note = p_note, Taxable = p_taxable WHERE MaterialID = p_materialid;
    NewID := p_materialid;
  ELSE
    INSERT INTO Materials (PartNumber, Description, Type, UnitPrice, Note, Taxable)
    VALUES (p_partnumber, p_description, p_type, p_unitprice, p_note, p_taxable) RETURNING MaterialID INTO NewID;
  END IF;
END $$;

-- MultiUnitOwner: "savemultiunitowner" (@NewID out) adds or changes a row of MultiUnitOwners.
CREATE OR REPLACE FUNCTION savemultiunitowner(p_muoid integer, p_clientid integer, p_name varchar, p_description text, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_muoid, 0) > 0 THEN
    UPDATE MultiUnitOwners SET ClientID = p_clientid, Name = p_name, Description = p_description WHERE MUOID = p_muoid;
    NewID := p_muoid;
  ELSE
    INSERT INTO MultiUnitOwners (ClientID, Name, Description)
    VALUES (p_clientid, p_name, p_description) RETURNING MUOID INTO NewID;
  END IF;
END $$;

-- NoteXXX: "savenote" (@NewID out) adds or changes a row of Notes.
CREATE OR REPLACE FUNCTION savenote(p_noteid integer, p_reftype integer, p_refid integer, p_type integer, p_note text, p_notedate timestamp, p_internalviewonly boolean, p_boardmembersok boolean, p_alertid integer, p_taskid integer, p_categoryid integer, p_authorid integer, p_modifiedbyname varchar, p_recurring boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_noteid, 0) > 0 THEN
    UPDATE Notes SET RefType = p_reftype, RefID = p_refid, Type = p_type, Note = p_note, NoteDate = p_notedate, InternalViewOnly = p_internalviewonly, BoardMembersOK = p_boardmembersok, AlertID = p_alertid, TaskID = p_taskid, CategoryID = p_categoryid, AuthorID = p_authorid, ModifiedByName = p_modifiedbyname, Recurring = p_recurring WHERE NoteID = p_noteid;
    NewID := p_noteid;
  ELSE
    INSERT INTO Notes (RefType, RefID, Type, Note, NoteDate, InternalViewOnly, BoardMembersOK, AlertID, TaskID, CategoryID, AuthorID, ModifiedByName, Recurring)
    VALUES (p_reftype, p_refid, p_type, p_note, p_notedate, p_internalviewonly, p_boardmembersok, p_alertid, p_taskid, p_categoryid, p_authorid, p_modifiedbyname, p_recurring) RETURNING NoteID INTO NewID;
  END IF;
END $$;

-- CommonClasses: "savenotificationprocess" (@NewID out) adds or changes a row of NotificationProcesses.
CREATE OR REPLACE FUNCTION savenotificationprocess(p_processid integer, p_processname varchar, p_processtype integer, p_isdefaultprocess boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_processid, 0) > 0 THEN
    UPDATE NotificationProcesses SET ProcessName = p_processname, ProcessType = p_processtype, IsDefaultProcess = p_isdefaultprocess WHERE ProcessID = p_processid;
    NewID := p_processid;
  ELSE
    INSERT INTO NotificationProcesses (ProcessName, ProcessType, IsDefaultProcess)
    VALUES (p_processname, p_processtype, p_isdefaultprocess) RETURNING ProcessID INTO NewID;
  END IF;
END $$;

-- CommonClasses: "savenotificationstage" (@NewID out) adds or changes a row of NotificationStages.
CREATE OR REPLACE FUNCTION savenotificationstage(p_stageid integer, p_processid integer, p_sendletter boolean, p_templateid integer, p_assessfine boolean, p_fineamount varchar, p_followupdays integer, p_sendonclose boolean, p_displayorder integer, p_allowuseroverride boolean, p_autoassessfine boolean, p_autoassessnum integer, p_autoassessfreq integer, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_stageid, 0) > 0 THEN
    UPDATE NotificationStages SET ProcessID = p_processid, SendLetter = p_sendletter, TemplateID = p_templateid, AssessFine = p_assessfine, FineAmount = p_fineamount, FollowUpDays = p_followupdays, SendOnClose = p_sendonclose, DisplayOrder = p_displayorder, AllowUserOverride = p_allowuseroverride, AutoAssessFine = p_autoassessfine, AutoAssessNum = p_autoassessnum, AutoAssessFreq = p_autoassessfreq WHERE StageID = p_stageid;
    NewID := p_stageid;
  ELSE
    INSERT INTO NotificationStages (ProcessID, SendLetter, TemplateID, AssessFine, FineAmount, FollowUpDays, SendOnClose, DisplayOrder, AllowUserOverride, AutoAssessFine, AutoAssessNum, AutoAssessFreq)
    VALUES (p_processid, p_sendletter, p_templateid, p_assessfine, p_fineamount, p_followupdays, p_sendonclose, p_displayorder, p_allowuseroverride, p_autoassessfine, p_autoassessnum, p_autoassessfreq) RETURNING StageID INTO NewID;
  END IF;
END $$;

-- PassBadgeKey: "savepassbadgekey" (@NewID out) adds or changes a row of PassBadgeKeys.
CREATE OR REPLACE FUNCTION savepassbadgekey(p_pbkid integer, p_unitaccountid integer, p_type integer, p_issueddate timestamp, p_expires timestamp, p_issuedto varchar, p_serialnumber varchar, p_note text, p_employeeid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_pbkid, 0) > 0 THEN
    UPDATE PassBadgeKeys SET UnitAccountID = p_unitaccountid, Type = p_type, IssuedDate = p_issueddate, Expires = p_expires, IssuedTo = p_issuedto, SerialNumber = p_serialnumber, Note = p_note WHERE PBKID = p_pbkid;
    NewID := p_pbkid;
  ELSE
    INSERT INTO PassBadgeKeys (UnitAccountID, Type, IssuedDate, Expires, IssuedTo, SerialNumber, Note)
    VALUES (p_unitaccountid, p_type, p_issueddate, p_expires, p_issuedto, p_serialnumber, p_note) RETURNING PBKID INTO NewID;
  END IF;
END $$;

-- PetXXX: "savepet" (@NewID out) adds or changes a row of Pets.
CREATE OR REPLACE FUNCTION savepet(p_petid integer, p_contactid integer, p_name varchar, p_type varchar, p_breed varchar, p_size varchar, p_licensenumber varchar, p_notes text, p_employeeid integer, p_isdeleted boolean, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_petid, 0) > 0 THEN
    UPDATE Pets SET ContactID = p_contactid, Name = p_name, Type = p_type, Breed = p_breed, Size = p_size, LicenseNumber = p_licensenumber, Notes = p_notes, IsDeleted = p_isdeleted WHERE PetID = p_petid;
    NewID := p_petid;
  ELSE
    INSERT INTO Pets (ContactID, Name, Type, Breed, Size, LicenseNumber, Notes, IsDeleted)
    VALUES (p_contactid, p_name, p_type, p_breed, p_size, p_licensenumber, p_notes, p_isdeleted) RETURNING PetID INTO NewID;
  END IF;
END $$;

-- PicRec: "savepicrec" (@NewID out) adds or changes a row of PicRecs.
CREATE OR REPLACE FUNCTION savepicrec(p_picrecid integer, p_picrectype integer, p_refid integer, p_reftype integer, p_filename varchar, p_caption text, p_displayorder integer, p_version timestamp, p_author varchar, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_picrecid, 0) > 0 THEN
    UPDATE PicRecs SET PicRecType = p_picrectype, RefID = p_refid, RefType = p_reftype, Filename = p_filename, Caption = p_caption, DisplayOrder = p_displayorder, Version = p_version, Author = p_author WHERE PicRecID = p_picrecid;
    NewID := p_picrecid;
  ELSE
    INSERT INTO PicRecs (PicRecType, RefID, RefType, Filename, Caption, DisplayOrder, Version, Author)
    VALUES (p_picrectype, p_refid, p_reftype, p_filename, p_caption, p_displayorder, p_version, p_author) RETURNING PicRecID INTO NewID;
  END IF;
END $$;

-- PrintedDocument: "saveprinteddocument" (@NewID out) adds or changes a row of PrintedDocuments.
CREATE OR REPLACE FUNCTION saveprinteddocument(p_pdocid integer, p_reftype integer, p_refid integer, p_recipienttype integer, p_recipientid integer, p_templateid integer, p_isreprint boolean, p_ispdf boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_pdocid, 0) > 0 THEN
    UPDATE PrintedDocuments SET RefType = p_reftype, RefID = p_refid, RecipientType = p_recipienttype, RecipientID = p_recipientid, TemplateID = p_templateid, IsReprint = p_isreprint, IsPDF = p_ispdf WHERE PDocID = p_pdocid;
    NewID := p_pdocid;
  ELSE
    INSERT INTO PrintedDocuments (RefType, RefID, RecipientType, RecipientID, TemplateID, IsReprint, IsPDF)
    VALUES (p_reftype, p_refid, p_recipienttype, p_recipientid, p_templateid, p_isreprint, p_ispdf) RETURNING PDocID INTO NewID;
  END IF;
END $$;

-- MaintenanceProblem: "saveproblem" (@NewID out) adds or changes a row of MaintenanceProblems.
CREATE OR REPLACE FUNCTION saveproblem(p_problemid integer, p_workordernumber varchar, p_clientid integer, p_groupid integer, p_reftype integer, p_refid integer, p_kbcatid integer, p_kbitemid integer, p_inspectorid integer, p_problemdate timestamp, p_print boolean, p_locx integer, p_locy integer, p_latitude varchar, p_longitude varchar, p_description text, p_source integer, p_status integer, p_vendorid integer, p_deadlinedate timestamp, p_printtemplateid integer, p_printtemplatename varchar, p_estimate numeric, p_fixedcost boolean, p_homeownerbillable boolean, p_printinvoiceonly boolean, p_joblocation varchar, p_assignedto integer, p_recurring boolean, p_recinvcategoryid integer, p_schfrequency integer, p_schstartdate timestamp, p_schendtype integer, p_schenddate timestamp, p_requestedby integer, p_problemstatusid integer, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_problemid, 0) > 0 THEN
    UPDATE MaintenanceProblems SET WorkOrderNumber = p_workordernumber, ClientID = p_clientid, GroupID = p_groupid, RefType = p_reftype, RefID = p_refid, KBCatID = p_kbcatid, KBItemID = p_kbitemid, InspectorID = p_inspectorid, ProblemDate = p_problemdate, Print = p_print, LocX = p_locx, LocY = p_locy, Latitude = p_latitude, Longitude = p_longitude, Description = p_description, Source = p_source, Status = p_status, VendorID = p_vendorid, DeadlineDate = p_deadlinedate, PrintTemplateID = p_printtemplateid, PrintTemplateName = p_printtemplatename, Estimate = p_estimate, FixedCost = p_fixedcost, HomeownerBillable = p_homeownerbillable, PrintInvoiceOnly = p_printinvoiceonly, JobLocation = p_joblocation, AssignedTo = p_assignedto, Recurring = p_recurring, RecInvCategoryID = p_recinvcategoryid, SchFrequency = p_schfrequency, SchStartDate = p_schstartdate, SchEndType = p_schendtype, SchEndDate = p_schenddate, RequestedBy = p_requestedby, ProblemStatusID = p_problemstatusid WHERE ProblemID = p_problemid;
    NewID := p_problemid;
  ELSE
    INSERT INTO MaintenanceProblems (WorkOrderNumber, ClientID, GroupID, RefType, RefID, KBCatID, KBItemID, InspectorID, ProblemDate, Print, LocX, LocY, Latitude, Longitude, Description, Source, Status, VendorID, DeadlineDate, PrintTemplateID, PrintTemplateName, Estimate, FixedCost, HomeownerBillable, PrintInvoiceOnly, JobLocation, AssignedTo, Recurring, RecInvCategoryID, SchFrequency, SchStartDate, SchEndType, SchEndDate, RequestedBy, ProblemStatusID)
    VALUES (p_workordernumber, p_clientid, p_groupid, p_reftype, p_refid, p_kbcatid, p_kbitemid, p_inspectorid, p_problemdate, p_print, p_locx, p_locy, p_latitude, p_longitude, p_description, p_source, p_status, p_vendorid, p_deadlinedate, p_printtemplateid, p_printtemplatename, p_estimate, p_fixedcost, p_homeownerbillable, p_printinvoiceonly, p_joblocation, p_assignedto, p_recurring, p_recinvcategoryid, p_schfrequency, p_schstartdate, p_schendtype, p_schenddate, p_requestedby, p_problemstatusid) RETURNING ProblemID INTO NewID;
  END IF;
END $$;

-- ProblemAction: "saveproblemaction" (@NewID out) adds or changes a row of ProblemActions.
CREATE OR REPLACE FUNCTION saveproblemaction(p_pactionid integer, p_problemid integer, p_action varchar, p_actiontype integer, p_templateid integer, p_templatename varchar, p_actiondate timestamp, p_deadlinedate timestamp, p_author varchar, p_printed boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_pactionid, 0) > 0 THEN
    UPDATE ProblemActions SET ProblemID = p_problemid, Action = p_action, ActionType = p_actiontype, TemplateID = p_templateid, TemplateName = p_templatename, ActionDate = p_actiondate, DeadlineDate = p_deadlinedate, Author = p_author, Printed = p_printed WHERE PActionID = p_pactionid;
    NewID := p_pactionid;
  ELSE
    INSERT INTO ProblemActions (ProblemID, Action, ActionType, TemplateID, TemplateName, ActionDate, DeadlineDate, Author, Printed)
    VALUES (p_problemid, p_action, p_actiontype, p_templateid, p_templatename, p_actiondate, p_deadlinedate, p_author, p_printed) RETURNING PActionID INTO NewID;
  END IF;
END $$;

-- RentalMgmtFee: "saverentalmgmtfee" (@NewID out) adds or changes a row of RentalMgmtFees.
CREATE OR REPLACE FUNCTION saverentalmgmtfee(p_rentalfeeid integer, p_feetype integer, p_amount numeric, p_minimumamount numeric, p_unitid integer, p_systemrentalfeetypeid integer, p_isdeleted integer, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_rentalfeeid, 0) > 0 THEN
    UPDATE RentalMgmtFees SET FeeType = p_feetype, Amount = p_amount, MinimumAmount = p_minimumamount, UnitID = p_unitid, SystemRentalFeeTypeID = p_systemrentalfeetypeid, IsDeleted = p_isdeleted WHERE RentalFeeID = p_rentalfeeid;
    NewID := p_rentalfeeid;
  ELSE
    INSERT INTO RentalMgmtFees (FeeType, Amount, MinimumAmount, UnitID, SystemRentalFeeTypeID, IsDeleted)
    VALUES (p_feetype, p_amount, p_minimumamount, p_unitid, p_systemrentalfeetypeid, p_isdeleted) RETURNING RentalFeeID INTO NewID;
  END IF;
END $$;

-- ScheduleItem: "savescheduleitem" (@NewID out) adds or changes a row of ScheduleItems (Inactive, which ScheduleItem reads:
-- the task not to be processed).
CREATE OR REPLACE FUNCTION savescheduleitem(p_itemid integer, p_itemname varchar, p_tasktype integer, p_intervaltype integer, p_interval integer, p_taskid integer, p_processthistask boolean, p_schedtime timestamp, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_itemid, 0) > 0 THEN
    UPDATE ScheduleItems SET ItemName = p_itemname, TaskType = p_tasktype, IntervalType = p_intervaltype, Interval = p_interval, TaskID = p_taskid, ProcessThisTask = p_processthistask, Inactive = NOT p_processthistask, SchedTime = p_schedtime WHERE ItemID = p_itemid;
    NewID := p_itemid;
  ELSE
    INSERT INTO ScheduleItems (ItemName, TaskType, IntervalType, Interval, TaskID, ProcessThisTask, Inactive, SchedTime)
    VALUES (p_itemname, p_tasktype, p_intervaltype, p_interval, p_taskid, p_processthistask, NOT p_processthistask, p_schedtime) RETURNING ItemID INTO NewID;
  END IF;
END $$;

-- SchedulerObjects: "savescheduleitemparam" (@NewID out) adds or changes a row of ScheduleItemParams.
CREATE OR REPLACE FUNCTION savescheduleitemparam(p_id integer, p_tasktypeid integer, p_paramtype integer, p_paramvalue text, p_paramvalue2 text, p_parentid integer, p_isdeleted boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_id, 0) > 0 THEN
    UPDATE ScheduleItemParams SET TaskTypeID = p_tasktypeid, ParamType = p_paramtype, ParamValue = p_paramvalue, ParamValue2 = p_paramvalue2, ParentID = p_parentid, IsDeleted = p_isdeleted WHERE ID = p_id;
    NewID := p_id;
  ELSE
    INSERT INTO ScheduleItemParams (TaskTypeID, ParamType, ParamValue, ParamValue2, ParentID, IsDeleted)
    VALUES (p_tasktypeid, p_paramtype, p_paramvalue, p_paramvalue2, p_parentid, p_isdeleted) RETURNING ID INTO NewID;
  END IF;
END $$;

-- frmRentalMgmtFees: "savesystemrentalfeetype" (@NewID out) adds or changes a row of SystemRentalFeeTypes.
CREATE OR REPLACE FUNCTION savesystemrentalfeetype(p_rentalfeetypeid integer, p_rentalfeetype varchar, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_rentalfeetypeid, 0) > 0 THEN
    UPDATE SystemRentalFeeTypes SET RentalFeeType = p_rentalfeetype WHERE RentalFeeTypeID = p_rentalfeetypeid;
    NewID := p_rentalfeetypeid;
  ELSE
    INSERT INTO SystemRentalFeeTypes (RentalFeeType)
    VALUES (p_rentalfeetype) RETURNING RentalFeeTypeID INTO NewID;
  END IF;
END $$;

-- Template: "savetemplate" (@NewID out) adds or changes a row of Templates.
CREATE OR REPLACE FUNCTION savetemplate(p_templateid integer, p_name varchar, p_type integer, p_filename text, p_version timestamp, p_useasstage boolean, p_defaultfollowupdays integer, p_defaultassessfine boolean, p_defaultfineamount numeric, p_assigntype integer, p_isrtf boolean, p_usage integer, p_inmailmatrix boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_templateid, 0) > 0 THEN
    UPDATE Templates SET Name = p_name, Type = p_type, FileName = p_filename, Version = p_version, UseAsStage = p_useasstage, DefaultFollowUpDays = p_defaultfollowupdays, DefaultAssessFine = p_defaultassessfine, DefaultFineAmount = p_defaultfineamount, AssignType = p_assigntype, IsRTF = p_isrtf, Usage = p_usage, InMailMatrix = p_inmailmatrix WHERE TemplateID = p_templateid;
    NewID := p_templateid;
  ELSE
    INSERT INTO Templates (Name, Type, FileName, Version, UseAsStage, DefaultFollowUpDays, DefaultAssessFine, DefaultFineAmount, AssignType, IsRTF, Usage, InMailMatrix)
    VALUES (p_name, p_type, p_filename, p_version, p_useasstage, p_defaultfollowupdays, p_defaultassessfine, p_defaultfineamount, p_assigntype, p_isrtf, p_usage, p_inmailmatrix) RETURNING TemplateID INTO NewID;
  END IF;
END $$;

-- TemplateFieldCode: "savetemplatefieldcode" (@NewID out) adds or changes a row of TemplateFieldCodes.
CREATE OR REPLACE FUNCTION savetemplatefieldcode(p_id integer, p_templateid integer, p_fieldcodeid integer, p_fieldcodetype integer, p_crbeforeprefix boolean, p_prefix text, p_crafterprefix boolean, p_crbeforesuffix boolean, p_suffix text, p_craftersuffix boolean, p_maxheight integer, p_maxwidth integer, p_itemcount integer, p_itemorder integer, p_blanktext text, p_employeeid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_id, 0) > 0 THEN
    UPDATE TemplateFieldCodes SET TemplateID = p_templateid, FieldCodeID = p_fieldcodeid, FieldCodeType = p_fieldcodetype, CRBeforePrefix = p_crbeforeprefix, Prefix = p_prefix, CRAfterPrefix = p_crafterprefix, CRBeforeSuffix = p_crbeforesuffix, Suffix = p_suffix, CRAfterSuffix = p_craftersuffix, MaxHeight = p_maxheight, MaxWidth = p_maxwidth, ItemCount = p_itemcount, ItemOrder = p_itemorder, BlankText = p_blanktext WHERE ID = p_id;
    NewID := p_id;
  ELSE
    INSERT INTO TemplateFieldCodes (TemplateID, FieldCodeID, FieldCodeType, CRBeforePrefix, Prefix, CRAfterPrefix, CRBeforeSuffix, Suffix, CRAfterSuffix, MaxHeight, MaxWidth, ItemCount, ItemOrder, BlankText)
    VALUES (p_templateid, p_fieldcodeid, p_fieldcodetype, p_crbeforeprefix, p_prefix, p_crafterprefix, p_crbeforesuffix, p_suffix, p_craftersuffix, p_maxheight, p_maxwidth, p_itemcount, p_itemorder, p_blanktext) RETURNING ID INTO NewID;
  END IF;
END $$;

-- TimeMaterialEntry: "savetimematerialsentry" (@NewID out) adds or changes a row of TimeMaterialEntries.
CREATE OR REPLACE FUNCTION savetimematerialsentry(p_tmid integer, p_problemid integer, p_type integer, p_refid integer, p_partnumber varchar, p_name varchar, p_description text, p_date timestamp, p_quantity numeric, p_unitcost numeric, p_totalcost numeric, p_invoiced boolean, p_location varchar, p_categoryid integer, p_salestax boolean, p_employeeid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_tmid, 0) > 0 THEN
    UPDATE TimeMaterialEntries SET ProblemID = p_problemid, Type = p_type, RefID = p_refid, PartNumber = p_partnumber, Name = p_name, Description = p_description, Date = p_date, Quantity = p_quantity, UnitCost = p_unitcost, TotalCost = p_totalcost, Invoiced = p_invoiced, Location = p_location, CategoryID = p_categoryid, SalesTax = p_salestax WHERE TMID = p_tmid;
    NewID := p_tmid;
  ELSE
    INSERT INTO TimeMaterialEntries (ProblemID, Type, RefID, PartNumber, Name, Description, Date, Quantity, UnitCost, TotalCost, Invoiced, Location, CategoryID, SalesTax)
    VALUES (p_problemid, p_type, p_refid, p_partnumber, p_name, p_description, p_date, p_quantity, p_unitcost, p_totalcost, p_invoiced, p_location, p_categoryid, p_salestax) RETURNING TMID INTO NewID;
  END IF;
END $$;

-- TransactionAccount: "savetransactionaccount" (@NewID out) adds or changes a row of TransactionAccounts.
CREATE OR REPLACE FUNCTION savetransactionaccount(p_tacctid integer, p_tacctname varchar, p_description text, p_defaultlinktoclient boolean, p_interestbearing boolean, p_interest real, p_isdefault boolean, p_achoutputaccount boolean, p_secdeposit boolean, p_userid integer, p_iscorpacctta integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_tacctid, 0) > 0 THEN
    UPDATE TransactionAccounts SET TAcctName = p_tacctname, Description = p_description, DefaultLinkToClient = p_defaultlinktoclient, InterestBearing = p_interestbearing, Interest = p_interest, IsDefault = p_isdefault, ACHOutputAccount = p_achoutputaccount, SecDeposit = p_secdeposit, IsCorpAcctTA = p_iscorpacctta WHERE TAcctID = p_tacctid;
    NewID := p_tacctid;
  ELSE
    INSERT INTO TransactionAccounts (TAcctName, Description, DefaultLinkToClient, InterestBearing, Interest, IsDefault, ACHOutputAccount, SecDeposit, IsCorpAcctTA)
    VALUES (p_tacctname, p_description, p_defaultlinktoclient, p_interestbearing, p_interest, p_isdefault, p_achoutputaccount, p_secdeposit, p_iscorpacctta) RETURNING TAcctID INTO NewID;
  END IF;
END $$;

-- CaliberVersionChange: "saveversionchange" (@NewID out) adds or changes a row of VersionChanges.
CREATE OR REPLACE FUNCTION saveversionchange(p_changeid integer, p_versionid integer, p_changetext text, p_changedate timestamp, p_vcategoryid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_changeid, 0) > 0 THEN
    UPDATE VersionChanges SET VersionID = p_versionid, ChangeText = p_changetext, ChangeDate = p_changedate, VCategoryID = p_vcategoryid WHERE ChangeID = p_changeid;
    NewID := p_changeid;
  ELSE
    INSERT INTO VersionChanges (VersionID, ChangeText, ChangeDate, VCategoryID)
    VALUES (p_versionid, p_changetext, p_changedate, p_vcategoryid) RETURNING ChangeID INTO NewID;
  END IF;
END $$;

-- Violation: "saveviolation" (@NewID out) adds or changes a row of Violations.
CREATE OR REPLACE FUNCTION saveviolation(p_violationid integer, p_violationnumber varchar, p_clientid integer, p_groupid integer, p_unitid integer, p_unitaccountid integer, p_kbcatid integer, p_kbitemid integer, p_inspectorid integer, p_violationdate timestamp, p_closeddate timestamp, p_print boolean, p_locx integer, p_locy integer, p_latitude varchar, p_longitude varchar, p_description text, p_source integer, p_status integer, p_appealdate timestamp, p_requiredaction text, p_autofines boolean, p_autofinestartdate timestamp, p_userid integer, p_monitoredreasonid integer DEFAULT NULL, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_violationid, 0) > 0 THEN
    UPDATE Violations SET ViolationNumber = p_violationnumber, ClientID = p_clientid, GroupID = p_groupid, UnitID = p_unitid, UnitAccountID = p_unitaccountid, KBCatID = p_kbcatid, KBItemID = p_kbitemid, InspectorID = p_inspectorid, ViolationDate = p_violationdate, ClosedDate = p_closeddate, Print = p_print, LocX = p_locx, LocY = p_locy, Latitude = p_latitude, Longitude = p_longitude, Description = p_description, Source = p_source, Status = p_status, AppealDate = p_appealdate, RequiredAction = p_requiredaction, AutoFines = p_autofines, AutoFineStartDate = p_autofinestartdate, MonitoredReasonID = p_monitoredreasonid WHERE ViolationID = p_violationid;
    NewID := p_violationid;
  ELSE
    INSERT INTO Violations (ViolationNumber, ClientID, GroupID, UnitID, UnitAccountID, KBCatID, KBItemID, InspectorID, ViolationDate, ClosedDate, Print, LocX, LocY, Latitude, Longitude, Description, Source, Status, AppealDate, RequiredAction, AutoFines, AutoFineStartDate, MonitoredReasonID)
    VALUES (p_violationnumber, p_clientid, p_groupid, p_unitid, p_unitaccountid, p_kbcatid, p_kbitemid, p_inspectorid, p_violationdate, p_closeddate, p_print, p_locx, p_locy, p_latitude, p_longitude, p_description, p_source, p_status, p_appealdate, p_requiredaction, p_autofines, p_autofinestartdate, p_monitoredreasonid) RETURNING ViolationID INTO NewID;
  END IF;
END $$;

-- ViolationAction: "saveviolationaction" (@NewID out) adds or changes a row of ViolationActions.
CREATE OR REPLACE FUNCTION saveviolationaction(p_vactionid integer, p_violationid integer, p_actiontype integer, p_action varchar, p_templateid integer, p_templatename varchar, p_reftype integer, p_refid integer, p_stageid integer, p_actiondate timestamp, p_manualnextactiondate timestamp, p_author varchar, p_printed boolean, p_source integer, p_refdate timestamp, p_extendedproperties text, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_vactionid, 0) > 0 THEN
    UPDATE ViolationActions SET ViolationID = p_violationid, ActionType = p_actiontype, Action = p_action, TemplateID = p_templateid, TemplateName = p_templatename, RefType = p_reftype, RefID = p_refid, StageID = p_stageid, ActionDate = p_actiondate, ManualNextActionDate = p_manualnextactiondate, Author = p_author, Printed = p_printed, Source = p_source, RefDate = p_refdate, ExtendedProperties = p_extendedproperties WHERE VActionID = p_vactionid;
    NewID := p_vactionid;
  ELSE
    INSERT INTO ViolationActions (ViolationID, ActionType, Action, TemplateID, TemplateName, RefType, RefID, StageID, ActionDate, ManualNextActionDate, Author, Printed, Source, RefDate, ExtendedProperties)
    VALUES (p_violationid, p_actiontype, p_action, p_templateid, p_templatename, p_reftype, p_refid, p_stageid, p_actiondate, p_manualnextactiondate, p_author, p_printed, p_source, p_refdate, p_extendedproperties) RETURNING VActionID INTO NewID;
  END IF;
END $$;

-- WorkFlowAction: "saveworkflowaction" (@NewID out) adds or changes a row of WorkFlowActions.
DROP FUNCTION IF EXISTS saveworkflowaction(integer, integer, integer, integer, timestamp, integer, integer, text, integer, integer, integer, integer);
CREATE OR REPLACE FUNCTION saveworkflowaction(p_actionid integer, p_itemtype integer, p_itemid integer, p_actiontype integer, p_actiondate timestamp, p_persontype integer, p_personid integer, p_notes text, p_gltransactionid integer, p_lineitemid integer, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_actionid, 0) > 0 THEN
    UPDATE WorkFlowActions SET ItemType = p_itemtype, ItemID = p_itemid, ActionType = p_actiontype, ActionDate = p_actiondate, PersonType = p_persontype, PersonID = p_personid, Notes = p_notes, GLTransactionID = p_gltransactionid, LineItemID = p_lineitemid WHERE ActionID = p_actionid;
    NewID := p_actionid;
  ELSE
    INSERT INTO WorkFlowActions (ItemType, ItemID, ActionType, ActionDate, PersonType, PersonID, Notes, GLTransactionID, LineItemID)
    VALUES (p_itemtype, p_itemid, p_actiontype, p_actiondate, p_persontype, p_personid, p_notes, p_gltransactionid, p_lineitemid) RETURNING ActionID INTO NewID;
  END IF;
END $$;

-- ===== Collection loads of the other objects =====

-- ACHDefinition.LoadPaymentPlans: "EXEC LoadACHPaymentPlans <ACHDefinitionID>" -> the definition's plans.
CREATE OR REPLACE FUNCTION LoadACHPaymentPlans(p_ACHDefinitionID integer) RETURNS TABLE (ACHPaymentPlanID integer, UnitAccountID integer,
  ACHDefinitionID integer, Name varchar, IsManual boolean, IsActive boolean, StartDate timestamp, EndDate timestamp,
  ManualAmount numeric, Distribution real, PaymentPlanType integer)
LANGUAGE sql STABLE AS $$
  SELECT p.ACHPaymentPlanID, p.UnitAccountID, p.ACHDefinitionID, p.Name::varchar, p.IsManual, p.IsActive, p.StartDate, p.EndDate, p.ManualAmount,
         p.Distribution::real, p.PaymentPlanType
  FROM ACHPaymentPlans p WHERE p.ACHDefinitionID = $1 AND NOT p.IsDeleted ORDER BY p.ACHPaymentPlanID
$$;

-- frmMatchOwner: "EXEC LoadAdvSearchData_Contacts <ClientID>, 1, <UserID>" -> the association's (ClientID 0, as Advanced
-- Search's global mode and a lockbox record of no known association send it: every association's) contacts with their
-- accounts and homes, for the search grid: Advanced Search's Account tab shows, filters by (AdvSearchSettings) and opens
-- (GroupID, UnitID) the columns named there; LotNumber is text, as the grids' LIKE filters compare it.
DROP FUNCTION IF EXISTS LoadAdvSearchData_Contacts(integer, integer, integer);
CREATE OR REPLACE FUNCTION LoadAdvSearchData_Contacts(p_ClientID integer, p_Mode integer, p_UserID integer) RETURNS TABLE (
  ContactID integer, DisplayName varchar, UnitAccountID integer, AccountNumber varchar, UnitID integer, UnitNumber varchar,
  Address1 varchar, City varchar, State varchar, ZipCode varchar, IsPrimary boolean, IsCurrent boolean, ClientID integer,
  ClientName varchar, ClientCode varchar, GroupID integer, FirstName1 varchar, LastName1 varchar, FirstName2 varchar, LastName2 varchar,
  UnitAddress1 varchar, LotNumber varchar, MailingAddress1 varchar, IsOwner boolean, IsOccupant boolean, IsRenter boolean)
LANGUAGE sql STABLE AS $$
  SELECT ct.ContactID, ct.DisplayName::varchar, ua.UnitAccountID, ua.AccountNumber::varchar, u.UnitID, u.UnitNumber::varchar,
         u.Address1::varchar, u.City::varchar, u.State::varchar, u.ZipCode::varchar, l.IsPrimary, ua.IsCurrent, ua.ClientID,
         cl.ClientName::varchar, cl.ClientCode::varchar, COALESCE(u.GroupID, ua.GroupID), COALESCE(ct.FirstName1, ct.FirstName)::varchar,
         COALESCE(ct.LastName1, ct.LastName)::varchar, ct.FirstName2::varchar, ct.LastName2::varchar, u.Address1::varchar, u.LotNumber::varchar,
         ct.Address1::varchar, l.IsOwner, l.IsOccupant, l.IsRenter
  FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID JOIN UnitAccounts ua ON ua.UnitAccountID = l.UnitAccountID
  LEFT JOIN Units u ON u.UnitID = ua.UnitID LEFT JOIN Clients cl ON cl.ClientID = ua.ClientID
  WHERE ($1 = 0 OR ua.ClientID = $1) AND NOT ua.IsDeleted AND NOT ct.IsDeleted ORDER BY ct.DisplayName
$$;

-- frmVendorCredits, frmInvoiceEntry: "LoadAllAssignedClients" (@UserID[, ClientID]) -> the clients the
-- user may work in (every client not deleted; with a client ID, that one too), with IsRentalClient (the module).
CREATE OR REPLACE FUNCTION LoadAllAssignedClients(p_UserID integer) RETURNS SETOF ClientDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM ClientDetail c WHERE NOT c.IsDeleted ORDER BY c.ClientName
$$;
CREATE OR REPLACE FUNCTION LoadAllAssignedClients(p_UserID integer, p_ClientID integer) RETURNS SETOF ClientDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM ClientDetail c WHERE NOT c.IsDeleted OR c.ClientID = $2 ORDER BY c.ClientName
$$;

-- frmResStatementOptions: "EXEC LoadAllClientEquityAccounts <ClientID>" -> the client's equity accounts.
CREATE OR REPLACE FUNCTION LoadAllClientEquityAccounts(p_ClientID integer) RETURNS SETOF AccountDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM AccountDetail a WHERE a.ClientID = $1 AND NOT a.IsDeleted AND a.AccountType ILIKE '%equity%' ORDER BY a.AccountNumber
$$;

-- frmGLReportOptions, RptUtil: "EXEC LoadAllReportingGLAccounts <ClientID>" -> the client's accounts, inactive ones too.
CREATE OR REPLACE FUNCTION LoadAllReportingGLAccounts(p_ClientID integer) RETURNS SETOF AccountDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM AccountDetail a WHERE a.ClientID = $1 AND NOT a.IsDeleted ORDER BY a.AccountNumber
$$;

-- frmAPDistReportOptions, APDistributionReclassReport: "EXEC LoadAPBankLinkedGLAccounts <ClientID>" ->
-- the client's accounts linked to a bank.
CREATE OR REPLACE FUNCTION LoadAPBankLinkedGLAccounts(p_ClientID integer) RETURNS SETOF AccountDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM AccountDetail a WHERE a.ClientID = $1 AND NOT a.IsDeleted AND a.IsBankLink ORDER BY a.AccountNumber
$$;

-- CommonFunctions.GetBankAccounts: "LoadBankAccountsByBankID" (@in_BankID) -> the accounts kept at the bank.
CREATE OR REPLACE FUNCTION LoadBankAccountsByBankID(p_BankID integer) RETURNS SETOF AccountDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM AccountDetail a WHERE a.BankID = $1 AND NOT a.IsDeleted ORDER BY a.ClientID, a.AccountNumber
$$;

-- frmReportGLAccountAndDates, frmDepositEntry: "EXEC LoadBankGLAccounts <ClientID>" -> the client's bank
-- accounts by display name, with the account its last payment went to.
CREATE OR REPLACE FUNCTION LoadBankGLAccounts(p_ClientID integer) RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar,
  AccountDisplayName text, LastPaymentGLAccountID integer)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber::varchar, a.AccountName::varchar, a.AccountNumber || ' - ' || a.AccountName,
         (SELECT g.AccountID FROM GeneralLedger g JOIN Accounts b ON b.AccountID = g.AccountID AND b.IsBankLink
          WHERE g.ClientID = $1 AND g.Debit AND NOT g.IsDeleted ORDER BY g.PostingDate DESC, g.GLID DESC LIMIT 1)
  FROM Accounts a WHERE a.ClientID = $1 AND a.IsBankLink AND NOT a.IsDeleted ORDER BY a.AccountNumber
$$;

-- frmAlternateStatuses, frmDXUnitAccountEntry: "EXEC LoadAlternateStatuses" -> the statuses in use.
CREATE OR REPLACE FUNCTION LoadAlternateStatuses() RETURNS SETOF AlternateStatuses
LANGUAGE sql STABLE AS $$
  SELECT * FROM AlternateStatuses s WHERE NOT s.IsDeleted ORDER BY s.AlternateStatus
$$;

-- ARTransaction.LoadPartiallyAppliedAmounts: "EXEC LoadAppliedPaymentsByChargeTransactionID <ARTransactionID>"
-- -> what was applied to the charge.
CREATE OR REPLACE FUNCTION LoadAppliedPaymentsByChargeTransactionID(p_ARTransactionID integer) RETURNS SETOF AppliedPayments
LANGUAGE sql STABLE AS $$
  SELECT * FROM AppliedPayments ap WHERE ap.ARTransChargeID = $1 AND NOT ap.IsDeleted ORDER BY ap.PostingDate, ap.ID
$$;

-- frmSelectTypes, frmArchitecturalReportOptions: "LoadArchitecturalTypes" -> ID, ArchitecturalType.
CREATE OR REPLACE FUNCTION LoadArchitecturalTypes() RETURNS SETOF ArchitecturalTypes
LANGUAGE sql STABLE AS $$
  SELECT * FROM ArchitecturalTypes t WHERE NOT t.IsDeleted ORDER BY t.ArchitecturalType
$$;

-- Unit.LoadBillingParameters: "EXEC LoadBillingParametersFromUnitID <UnitID>" -> the billing parameters (UnitBillingParameters),
-- each with the home's value of it (UnitBillingParameterDetails, which the unit form saves; 0 where none is saved).
CREATE OR REPLACE FUNCTION LoadBillingParametersFromUnitID(p_UnitID integer) RETURNS TABLE (ParameterID integer, Parameter text, ParameterValue double precision)
LANGUAGE sql STABLE AS $$
  SELECT p.ParameterID, p.Parameter::text, coalesce((SELECT d.ParameterValue FROM UnitBillingParameterDetails d
                                                     WHERE d.ParameterID = p.ParameterID AND d.UnitID = $1 ORDER BY d.ID DESC LIMIT 1), 0)::float8
  FROM UnitBillingParameters p WHERE NOT p.IsDeleted ORDER BY p.Parameter, p.ParameterID
$$;

-- Client.LoadPaymentWorkflowDefinition, frmInvoiceEntry: "EXEC LoadBoardAdvancedOptions <ClientID>".
CREATE OR REPLACE FUNCTION LoadBoardAdvancedOptions(p_ClientID integer) RETURNS SETOF BoardAdvancedOptions
LANGUAGE sql STABLE AS $$
  SELECT * FROM BoardAdvancedOptions b WHERE b.ClientID = $1
$$;

-- Budget.LoadLines: "EXEC LoadBudgetLines <BudgetID>".
CREATE OR REPLACE FUNCTION LoadBudgetLines(p_BudgetID integer) RETURNS SETOF BudgetLines
LANGUAGE sql STABLE AS $$
  SELECT * FROM BudgetLines b WHERE b.BudgetID = $1 AND NOT b.IsDeleted ORDER BY b.BudgetLineID
$$;

-- Budget.LoadLines: "EXEC LoadBudgetItemsByBudgetID <BudgetID>" -> the monthly amounts of its lines.
CREATE OR REPLACE FUNCTION LoadBudgetItemsByBudgetID(p_BudgetID integer) RETURNS SETOF BudgetItems
LANGUAGE sql STABLE AS $$
  SELECT * FROM BudgetItems bi WHERE bi.BudgetID = $1 AND NOT bi.IsDeleted ORDER BY bi.BudgetLineID, bi.Month
$$;

-- frmReportOptionsBudgetSelect, frmMSIBProjection: "EXEC LoadBudgets <ClientID>" -> the client's budgets;
-- the same call read as a scalar gives the client's fiscal year start month, so that comes first.
CREATE OR REPLACE FUNCTION LoadBudgets(p_ClientID integer) RETURNS TABLE (FYStartMonth integer, BudgetID integer, Year integer, ClientID integer,
  Name varchar, Note text, Approved boolean, Locked boolean)
LANGUAGE sql STABLE AS $$
  SELECT c.FYStartMonth, b.BudgetID, b.Year, b.ClientID, b.Name::varchar, b.Note::text, b.Approved, b.Locked
  FROM Budgets b JOIN Clients c ON c.ClientID = b.ClientID WHERE b.ClientID = $1 AND NOT b.IsDeleted ORDER BY b.Year DESC, b.Name
$$;

-- Bank.LoadBulkSettings, QRGenerator: "LoadBulkSettingByGroupName" (@GroupName).
CREATE OR REPLACE FUNCTION LoadBulkSettingByGroupName(p_GroupName varchar) RETURNS SETOF BulkSettings
LANGUAGE sql STABLE AS $$
  SELECT * FROM BulkSettings b WHERE b.GroupName = $1 AND NOT b.IsDeleted ORDER BY b.SettingName
$$;

-- Client.LoadRemitAddress: "EXEC LoadClientRemitAddress <ClientID>" -> the client's remit address
-- (an address of RefType Client = 1).
CREATE OR REPLACE FUNCTION LoadClientRemitAddress(p_ClientID integer) RETURNS SETOF Addresses
LANGUAGE sql STABLE AS $$
  SELECT * FROM Addresses a WHERE a.RefType = 1 AND a.RefID = $1 AND NOT a.IsDeleted ORDER BY a.AddressID DESC LIMIT 1
$$;

-- Phone.Save: "SavePhone" (@NewID out) adds or changes a phone number of an object.
CREATE OR REPLACE FUNCTION SavePhone(p_PhoneID integer, p_RefType integer, p_RefID integer, p_PhoneType integer, p_AreaCode varchar, p_Number varchar, p_Extension varchar, p_IsPrimary boolean, p_IsSecondary boolean, p_NameOption integer, p_EmployeeID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_PhoneID, 0) > 0 THEN
    UPDATE Phones SET RefType = p_RefType, RefID = p_RefID, PhoneType = p_PhoneType, AreaCode = p_AreaCode, Number = p_Number, Extension = p_Extension, IsPrimary = p_IsPrimary, IsSecondary = p_IsSecondary, NameOption = p_NameOption WHERE PhoneID = p_PhoneID;
    NewID := p_PhoneID;
  ELSE
    INSERT INTO Phones (RefType, RefID, PhoneType, AreaCode, Number, Extension, IsPrimary, IsSecondary, NameOption)
    VALUES (p_RefType, p_RefID, p_PhoneType, p_AreaCode, p_Number, p_Extension, p_IsPrimary, p_IsSecondary, p_NameOption) RETURNING PhoneID INTO NewID;
  END IF;
END $$;

-- EmailAddress.Save: "SaveEmail" (@NewID out) adds or changes an e-mail address of an object.
CREATE OR REPLACE FUNCTION SaveEmail(p_EmailID integer, p_RefType integer, p_RefID integer, p_NameOption integer, p_Email varchar, p_EmailType integer, p_IsPrimary boolean, p_IsSecondary boolean, p_UseInMailMatrix boolean, p_EmployeeID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_EmailID, 0) > 0 THEN
    UPDATE Emails SET RefType = p_RefType, RefID = p_RefID, NameOption = p_NameOption, Email = p_Email, EmailType = p_EmailType, IsPrimary = p_IsPrimary, IsSecondary = p_IsSecondary, UseInMailMatrix = p_UseInMailMatrix WHERE EmailID = p_EmailID;
    NewID := p_EmailID;
  ELSE
    INSERT INTO Emails (RefType, RefID, NameOption, Email, EmailType, IsPrimary, IsSecondary, UseInMailMatrix)
    VALUES (p_RefType, p_RefID, p_NameOption, p_Email, p_EmailType, p_IsPrimary, p_IsSecondary, p_UseInMailMatrix) RETURNING EmailID INTO NewID;
  END IF;
END $$;

-- ClientContactXXX.LoadPhones, Contact: "EXEC LoadPhones <RefType>, <RefID>" -> the object's phones, each with the name
-- of its type (PhoneTypeName; PhoneType is the type's place in the PhoneTypes list, as frmPhone saves it).
DROP FUNCTION IF EXISTS LoadPhones(integer, integer);
DROP VIEW IF EXISTS PhoneDetail;
CREATE VIEW PhoneDetail AS
  SELECT p.*, t.PhoneType AS PhoneTypeName
  FROM Phones p LEFT JOIN (SELECT x.PhoneType, row_number() OVER (ORDER BY x.PhoneTypeID) AS Place FROM PhoneTypes x) t ON t.Place = p.PhoneType;
CREATE OR REPLACE FUNCTION LoadPhones(p_RefType integer, p_RefID integer) RETURNS SETOF PhoneDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM PhoneDetail p WHERE p.RefType = $1 AND p.RefID = $2 AND NOT p.IsDeleted ORDER BY p.IsPrimary DESC, p.PhoneID
$$;

-- ClientContactXXX.LoadEmailAddresses, LeaseProfile: "EXEC LoadEmails <RefType>, <RefID>" -> the object's e-mail addresses.
CREATE OR REPLACE FUNCTION LoadEmails(p_RefType integer, p_RefID integer) RETURNS SETOF Emails
LANGUAGE sql STABLE AS $$
  SELECT * FROM Emails e WHERE e.RefType = $1 AND e.RefID = $2 AND NOT e.IsDeleted ORDER BY e.IsPrimary DESC, e.EmailID
$$;

-- frmOutputLedgers, frmHomeownerActivityReportOpts: "EXEC LoadClientTransactionAccounts <ClientID>" -> the
-- transaction accounts with the client's link (LinkIsDeleted, IsDefault) and how many entries use each;
-- frmMCBBillingRecord, frmMCBRunBilling add a type 1: the corporate accounting ones (IsCorpAcctTA) alone.
DROP FUNCTION IF EXISTS LoadClientTransactionAccounts(integer);
CREATE OR REPLACE FUNCTION LoadClientTransactionAccounts(p_ClientID integer, p_TAType integer DEFAULT 0) RETURNS TABLE (TAcctID integer, TAcctName varchar, Description text,
  DefaultLinkToClient boolean, InterestBearing boolean, Interest numeric, ACHOutputAccount boolean, SecDeposit boolean, IsCorpAcctTA boolean,
  IsDefault boolean, LinkID integer, LinkIsDeleted boolean, SystemTAcctID varchar, TransCount integer)
LANGUAGE sql STABLE AS $$
  SELECT t.TAcctID, t.TAcctName::varchar, t.Description::text, t.DefaultLinkToClient, t.InterestBearing, t.Interest, t.ACHOutputAccount, t.SecDeposit,
         t.IsCorpAcctTA, coalesce(l.IsDefault, false), l.LinkID, l.IsDeleted, t.SystemTAcctID::varchar,
         (SELECT count(*)::integer FROM ARTransactions a WHERE a.ClientID = $1 AND a.TAcctID = t.TAcctID AND NOT a.IsDeleted)
  FROM TransactionAccounts t JOIN LinkClientToTransactionAccount l ON l.TAcctID = t.TAcctID AND l.ClientID = $1
  WHERE NOT t.IsDeleted AND ($2 <> 1 OR coalesce(t.IsCorpAcctTA, false)) ORDER BY t.TAcctName
$$;

-- frmTransactionAccounts and the settings: "LoadTransactionAccounts" -> every transaction account.
CREATE OR REPLACE FUNCTION LoadTransactionAccounts() RETURNS SETOF TransactionAccounts
LANGUAGE sql STABLE AS $$
  SELECT * FROM TransactionAccounts t WHERE NOT t.IsDeleted ORDER BY t.TAcctName
$$;

-- Client.LoadWebSettings: "EXEC LoadClientWebSetting <ClientID>" -> the web settings of each user type.
CREATE OR REPLACE FUNCTION LoadClientWebSetting(p_ClientID integer) RETURNS SETOF ClientWebSettings
LANGUAGE sql STABLE AS $$
  SELECT * FROM ClientWebSettings w WHERE w.ClientID = $1 ORDER BY w.UserType
$$;

-- Group.LoadColorBitmasks: "EXEC LoadColorBitmasksForGroup <GroupID>" -> the group's homes (RefType Unit = 3)
-- and common areas (RefType 4) with their violation and maintenance color bits, from their open violations and work orders.
CREATE OR REPLACE FUNCTION LoadColorBitmasksForGroup(p_GroupID integer) RETURNS TABLE (RefType integer, RefID integer, ViolationBitmask integer, MaintenanceBitmask integer)
LANGUAGE sql STABLE AS $$
  SELECT 3, u.UnitID, GetColorBitmask(3, u.UnitID, 0), GetColorBitmask(3, u.UnitID, 1) FROM Units u WHERE u.GroupID = $1 AND NOT u.IsDeleted
  UNION ALL SELECT 4, c.CommonAreaID, 0, GetColorBitmask(4, c.CommonAreaID, 1) FROM CommonAreas c WHERE c.GroupID = $1 AND NOT c.IsDeleted
$$;

-- frmReclassExpense, frmVendorCredit: "EXEC LoadCostCenters <ClientID>" -> the client's cost centers.
CREATE OR REPLACE FUNCTION LoadCostCenters(p_ClientID integer) RETURNS SETOF CostCenters
LANGUAGE sql STABLE AS $$
  SELECT * FROM CostCenters c WHERE c.ClientID = $1 AND NOT c.IsDeleted ORDER BY c.CostCenterNumber, c.CostCenterName
$$;

-- CouponSetting.LoadLayoutItems: "EXEC LoadCouponLayoutItems <CouponSettingID>".
DROP FUNCTION IF EXISTS LoadCouponLayoutItems(integer);
CREATE OR REPLACE FUNCTION LoadCouponLayoutItems(p_CouponSettingID integer)
RETURNS TABLE (CouponLayoutID integer, CouponSettingID integer, ItemType integer, LocX integer, LocY integer, Show boolean, LabelText text,
               DataText text, LabelFontName varchar, LabelFontSize real, LabelFontStyle integer, DataFontName varchar, DataFontSize real,
               DataFontStyle integer, Justified integer, LineSpacing integer, FromBottom real, FromBottomUnits integer, ItemTag varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.CouponLayoutID, c.CouponSettingID, c.ItemType, c.LocX, c.LocY, c.Show, c.LabelText, c.DataText, c.LabelFontFamily, c.LabelFontSize,
         c.LabelFontStyle, c.DataFontFamily, c.DataFontSize, c.DataFontStyle, c.Justified, c.LineSpacing, c.FromBottom, c.FromBottomUnits, c.ItemTag
  FROM CouponLayoutItems c WHERE c.CouponSettingID = $1 AND NOT c.IsDeleted ORDER BY c.CouponLayoutID
$$;

-- frmCustomOutputs, Globals: "LoadCustomFileOutputs" (@OutputType) -> the custom file formats of the kind.
CREATE OR REPLACE FUNCTION LoadCustomFileOutputs(p_OutputType integer) RETURNS SETOF CustomFileOutputs
LANGUAGE sql STABLE AS $$
  SELECT * FROM CustomFileOutputs c WHERE c.OutputType = $1 AND NOT c.IsDeleted ORDER BY c.OutputName
$$;

-- ClientDelinquency, frmRentalUnitTransactionAccount: "EXEC LoadDelinquencyProcess <ProcessID>".
CREATE OR REPLACE FUNCTION LoadDelinquencyProcess(p_ProcessID integer) RETURNS SETOF DelinquencyProcesses
LANGUAGE sql STABLE AS $$
  SELECT * FROM DelinquencyProcesses p WHERE p.ProcessID = $1
$$;

-- DelinquencyProcess.LoadStages: "EXEC LoadDelinquencyStages <ProcessID>" -> the process's stages in order, with
-- the name of each stage's template (TemplateName), which DelinquencyStage(row) reads.
DROP FUNCTION IF EXISTS LoadDelinquencyStages(integer);
DROP VIEW IF EXISTS DelinquencyStageRow;
CREATE VIEW DelinquencyStageRow AS
  SELECT s.*, (SELECT t.Name::varchar FROM Templates t WHERE t.TemplateID = s.TemplateID) AS TemplateName FROM DelinquencyStages s;
CREATE OR REPLACE FUNCTION LoadDelinquencyStages(p_ProcessID integer) RETURNS SETOF DelinquencyStageRow
LANGUAGE sql STABLE AS $$
  SELECT * FROM DelinquencyStageRow s WHERE s.ProcessID = $1 AND NOT s.IsDeleted ORDER BY s.DisplayOrder
$$;

-- DelinquencyProcess, DelinquencyProcessing: "EXEC LoadClientDelinquencyStages <ClientID>" -> every stage as
-- DelinquencyStage(row) reads it, with what the client's override (DelinquencyOverrides) sets in its place, the
-- template's name, and whether the client left the stage out (Excluded).
DROP FUNCTION IF EXISTS LoadClientDelinquencyStages(integer);
CREATE OR REPLACE FUNCTION LoadClientDelinquencyStages(p_ClientID integer) RETURNS TABLE (StageID integer, ProcessID integer, StageName varchar,
  StageCode varchar, DisplayOrder integer, MasterDisplayOrder integer, TemplateID integer, TemplateName varchar, MailingType integer,
  CalculationType integer, FollowUpDays integer, ResaleStatusID integer, AdvanceIf boolean, AdvanceMinimumAmount numeric, NoActionIf boolean,
  NoActionMinimumAmount numeric, RepeatIf boolean, RepeatMinimumAmount numeric, AssessFine boolean, AutoClose boolean,
  CollateStatementsAndLetters boolean, DoNotAcceptPayment boolean, DoNotAllowWebLogin boolean, DoNotSendViolation boolean, IncludeCoupon boolean,
  ManualStage boolean, OverrideMailMatrix boolean, SendLetter boolean, SendLetterOptional boolean, SendStatement boolean,
  SendStatementOptional boolean, SendToAllAddressess boolean, SendToiColligo boolean, ShowOnReports boolean, StatementHold boolean,
  StatementNote text, ClientID integer, OverrideID integer, Excluded boolean)
LANGUAGE sql STABLE AS $$
  SELECT s.StageID, s.ProcessID, s.StageName::varchar, s.StageCode::varchar, coalesce(o.DisplayOrder, s.DisplayOrder), s.MasterDisplayOrder,
         coalesce(o.TemplateID, s.TemplateID), (SELECT t.Name::varchar FROM Templates t WHERE t.TemplateID = coalesce(o.TemplateID, s.TemplateID)),
         coalesce(o.MailingType, s.MailingType), coalesce(o.CalculationType, s.CalculationType), coalesce(o.FollowUpDays, s.FollowUpDays),
         coalesce(o.ResaleStatusID, s.ResaleStatusID), coalesce(o.AdvanceIf, s.AdvanceIf), coalesce(o.AdvanceMinimumAmount, s.AdvanceMinimumAmount),
         coalesce(o.NoActionIf, s.NoActionIf), coalesce(o.NoActionMinimumAmount, s.NoActionMinimumAmount), coalesce(o.RepeatIf, s.RepeatIf),
         coalesce(o.RepeatMinimumAmount, s.RepeatMinimumAmount), coalesce(o.AssessFine, s.AssessFine), coalesce(o.AutoClose <> 0, s.AutoClose),
         coalesce(o.CollateStatementsAndLetters, s.CollateStatementsAndLetters), coalesce(o.DoNotAcceptPayment, s.DoNotAcceptPayment),
         coalesce(o.DoNotAllowWebLogin, s.DoNotAllowWebLogin), coalesce(o.DoNotSendViolation, s.DoNotSendViolation), coalesce(o.IncludeCoupon, s.IncludeCoupon),
         coalesce(o.ManualStage, s.ManualStage), coalesce(o.OverrideMailMatrix, s.OverrideMailMatrix), coalesce(o.SendLetter, s.SendLetter),
         coalesce(o.SendLetterOptional, s.SendLetterOptional), coalesce(o.SendStatement, s.SendStatement), coalesce(o.SendStatementOptional, s.SendStatementOptional),
         coalesce(o.SendToAllAddressess, s.SendToAllAddressess), coalesce(o.SendToiColligo, s.SendToiColligo), coalesce(o.ShowOnReports, s.ShowOnReports),
         coalesce(o.StatementHold, s.StatementHold), coalesce(o.StatementNote, s.StatementNote), $1, o.OverrideID, coalesce(o.Excluded, false)
  FROM DelinquencyStages s LEFT JOIN DelinquencyOverrides o ON o.StageID = s.StageID AND o.ClientID = $1 AND NOT o.IsDeleted
  WHERE NOT s.IsDeleted ORDER BY s.ProcessID, s.DisplayOrder
$$;

-- DelinquencyProcess: "EXEC LoadDelinquencyStageFees <ProcessID>, <ClientID>" -> the fees of the process's
-- stages with their fee type names.
CREATE OR REPLACE FUNCTION LoadDelinquencyStageFees(p_ProcessID integer, p_ClientID integer) RETURNS TABLE (FeeID integer, StageID integer,
  ProcessID integer, Description varchar, Amount numeric, Percentage boolean, PercentageAmount numeric, FeeTypeID integer, FeeTypeName varchar,
  OptionalItem boolean, PostingCodeID integer)
LANGUAGE sql STABLE AS $$
  SELECT f.FeeID, f.StageID, f.ProcessID, f.Description::varchar, f.Amount, f.Percentage, f.PercentageAmount, f.FeeTypeID,
         (SELECT t.FeeTypeName::varchar FROM DelinquencyFeeTypes t WHERE t.FeeTypeID = f.FeeTypeID), f.OptionalItem, f.PostingCodeID
  FROM DelinquencyStageFees f WHERE f.ProcessID = $1 AND NOT f.IsDeleted ORDER BY f.StageID, f.FeeID
$$;

-- DelinquencyProcess: "EXEC LoadDelinquencyStageFeesWithOverride <ProcessID>, <ClientID>" -> the fees with the
-- client's overrides applied (Amount, Included), the fee's own amount as OriginalAmount.
CREATE OR REPLACE FUNCTION LoadDelinquencyStageFeesWithOverride(p_ProcessID integer, p_ClientID integer) RETURNS TABLE (FeeID integer, StageID integer,
  ProcessID integer, Description varchar, Amount numeric, Percentage boolean, PercentageAmount numeric, FeeTypeID integer, FeeTypeName varchar,
  OptionalItem boolean, PostingCodeID integer, OriginalAmount numeric, Included boolean)
LANGUAGE sql STABLE AS $$
  SELECT f.FeeID, f.StageID, f.ProcessID, f.Description::varchar, coalesce(o.Amount, f.Amount), f.Percentage, f.PercentageAmount, f.FeeTypeID,
         (SELECT t.FeeTypeName::varchar FROM DelinquencyFeeTypes t WHERE t.FeeTypeID = f.FeeTypeID), f.OptionalItem, f.PostingCodeID,
         f.Amount, coalesce(o.Included, true)
  FROM DelinquencyStageFees f
  LEFT JOIN DelinquencyStageFeeOverrides o ON o.FeeID = f.FeeID AND o.ClientID = $2 AND NOT o.IsDeleted
  WHERE f.ProcessID = $1 AND NOT f.IsDeleted ORDER BY f.StageID, f.FeeID
$$;

-- Deposit.LoadItems: "EXEC LoadDepositItems <DepositID>".
CREATE OR REPLACE FUNCTION LoadDepositItems(p_DepositID integer) RETURNS SETOF DepositItems
LANGUAGE sql STABLE AS $$
  SELECT * FROM DepositItems d WHERE d.DepositID = $1 AND NOT d.IsDeleted ORDER BY d.DepositItemID
$$;

-- ucDXDocuments, LoadFunctionsData: "LoadDocuments" (@ItemType, @ItemID) -> the object's documents, each with the size of its
-- stored file (DocSize) and IsDeletable (nothing here holds a document back: NULL keeps the program's default).
DROP FUNCTION IF EXISTS LoadDocuments(integer, integer);
DROP VIEW IF EXISTS DocumentRow;
CREATE VIEW DocumentRow AS SELECT d.*, pg_size_pretty(octet_length(d.DocBLOB)::bigint) AS DocSize, NULL::boolean AS IsDeletable FROM Documents d;
CREATE OR REPLACE FUNCTION LoadDocuments(p_ItemType integer, p_ItemID integer) RETURNS SETOF DocumentRow
LANGUAGE sql STABLE AS $$
  SELECT * FROM DocumentRow d WHERE d.ItemType = $1 AND d.ItemID = $2 AND NOT d.IsDeleted ORDER BY d.DisplayOrder, d.DocumentID
$$;

-- UnitAccount.LoadEmergencyContacts: "EXEC LoadEmergencyContacts <UnitAccountID>".
CREATE OR REPLACE FUNCTION LoadEmergencyContacts(p_UnitAccountID integer) RETURNS SETOF EmergencyContacts
LANGUAGE sql STABLE AS $$
  SELECT * FROM EmergencyContacts e WHERE e.UnitAccountID = $1 AND NOT e.IsDeleted ORDER BY e.DisplayOrder, e.ECID
$$;

-- UnitAccount.LoadAccountExceptions, ucLateFeeExceptions: "EXEC LoadLateFeeExceptions2 <UnitAccountID>" ->
-- the account's late fee exceptions (ID, ExceptionType, EndDate, Reason, Delinquency, Interest).
CREATE OR REPLACE FUNCTION LoadLateFeeExceptions2(p_UnitAccountID integer) RETURNS TABLE (ID integer, ExceptionType integer, UnitAccountID integer,
  StartDate timestamp, EndDate timestamp, Reason varchar, Delinquency boolean, Interest boolean, LateFee boolean)
LANGUAGE sql STABLE AS $$
  SELECT e.ExceptionID, e.ExceptionType, e.UnitAccountID, e.StartDate, e.EndDate, e.Reason::varchar, e.Delinquency, e.Interest, e.LateFee
  FROM LateFeeExceptions e WHERE e.UnitAccountID = $1 AND NOT e.IsDeleted ORDER BY e.EndDate DESC NULLS FIRST, e.ExceptionID
$$;

-- UnitAccount.LoadAccountExceptions: "EXEC LoadExceptionLinks <UnitAccountID>" -> the billing records each
-- of the account's exceptions covers.
CREATE OR REPLACE FUNCTION LoadExceptionLinks(p_UnitAccountID integer) RETURNS TABLE (ExceptionID integer, BillingRecordID integer)
LANGUAGE sql STABLE AS $$
  SELECT l.ExceptionID, l.BillingRecordID FROM ExceptionBRLinks l JOIN LateFeeExceptions e ON e.ExceptionID = l.ExceptionID
  WHERE e.UnitAccountID = $1 AND NOT e.IsDeleted
$$;

-- AccountException.Save: "SaveLateFeeException" (@NewID out) adds or changes a late fee exception.
CREATE OR REPLACE FUNCTION SaveLateFeeException(p_ID integer, p_ExceptionType integer, p_UnitAccountID integer, p_EndDate timestamp, p_Reason varchar,
  p_Delinquency boolean, p_Interest boolean, p_IsDeleted boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_ID, 0) > 0 THEN
    UPDATE LateFeeExceptions SET ExceptionType = p_ExceptionType, UnitAccountID = p_UnitAccountID, EndDate = p_EndDate, Reason = p_Reason,
           Delinquency = p_Delinquency, Interest = p_Interest, IsDeleted = coalesce(p_IsDeleted, false) WHERE ExceptionID = p_ID;
    NewID := p_ID;
  ELSE
    INSERT INTO LateFeeExceptions (ExceptionType, UnitAccountID, StartDate, EndDate, Reason, Delinquency, Interest, CreatedBy, IsDeleted)
    VALUES (p_ExceptionType, p_UnitAccountID, LOCALTIMESTAMP, p_EndDate, p_Reason, p_Delinquency, p_Interest, p_UserID, coalesce(p_IsDeleted, false))
    RETURNING ExceptionID INTO NewID;
  END IF;
END $$;

-- AccountException.Save: "ClearExceptionBRLink" (@ExceptionID) before its billing records are linked again.
CREATE OR REPLACE FUNCTION ClearExceptionBRLink(p_ExceptionID integer) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM ExceptionBRLinks WHERE ExceptionID = $1
$$;

-- AccountException.Save: "SaveExceptionBRLink" (@ExceptionID, @BillingRecordID) links a billing record.
CREATE OR REPLACE FUNCTION SaveExceptionBRLink(p_ExceptionID integer, p_BillingRecordID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO ExceptionBRLinks (ExceptionID, BillingRecordID) VALUES ($1, $2)
$$;

-- Violation.LoadFines: "EXEC LoadFines <ViolationID>".
CREATE OR REPLACE FUNCTION LoadFines(p_ViolationID integer) RETURNS SETOF Fines
LANGUAGE sql STABLE AS $$
  SELECT * FROM Fines f WHERE f.ViolationID = $1 AND NOT f.IsDeleted ORDER BY f.FineDate, f.FineID
$$;

-- Violation.LoadHearings: "EXEC LoadHearings <ViolationID>".
CREATE OR REPLACE FUNCTION LoadHearings(p_ViolationID integer) RETURNS SETOF Hearings
LANGUAGE sql STABLE AS $$
  SELECT * FROM Hearings h WHERE h.ViolationID = $1 AND NOT h.IsDeleted ORDER BY h.HearingDate, h.HearingID
$$;

-- Group.Reload: "EXEC LoadGroupFromGroupID <GroupID>".
CREATE OR REPLACE FUNCTION LoadGroupFromGroupID(p_GroupID integer) RETURNS SETOF Groups
LANGUAGE sql STABLE AS $$
  SELECT * FROM Groups g WHERE g.GroupID = $1
$$;

-- The maintenance and violation report options: "LoadInspectors" -> the employees who inspect (EmployeeID, FullName).
CREATE OR REPLACE FUNCTION LoadInspectors() RETURNS TABLE (EmployeeID integer, FullName text, FirstName varchar, LastName varchar)
LANGUAGE sql STABLE AS $$
  SELECT e.EmployeeID, trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, '')), e.FirstName::varchar, e.LastName::varchar
  FROM Employees e WHERE NOT e.IsDeleted ORDER BY e.LastName, e.FirstName
$$;

-- frmMaintenanceReportOptions: "EXEC LoadMaintenanceInspectors <UserID>" -> the inspectors (EmployeeID, FullName).
CREATE OR REPLACE FUNCTION LoadMaintenanceInspectors(p_UserID integer) RETURNS TABLE (EmployeeID integer, FullName text)
LANGUAGE sql STABLE AS $$
  SELECT e.EmployeeID, trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, '')) FROM Employees e WHERE NOT e.IsDeleted ORDER BY 2
$$;

-- frmMaintenanceReportOptions: "EXEC LoadMaintenanceCompanyEmployees" -> ID, Name of the company's employees: the vendor
-- contacts that frmMaintenanceCompany marks as the staff of its vendors (what a work order's AssignedTo names).
CREATE OR REPLACE FUNCTION LoadMaintenanceCompanyEmployees() RETURNS TABLE (ID integer, Name text)
LANGUAGE sql STABLE AS $$
  SELECT c.VContactID, c.Name::text FROM VendorContacts c JOIN Vendors v ON v.VendorID = c.VendorID AND coalesce(v.MaintenanceCompany, false) AND NOT v.IsDeleted
  WHERE c.MaintenanceCompany AND NOT c.IsDeleted ORDER BY 2
$$;

-- Group.LoadProblems: "EXEC LoadMaintenanceProblems <RefID>, <RefType>" -> the object's maintenance problems
-- (a group: those of the group).
CREATE OR REPLACE FUNCTION LoadMaintenanceProblems(p_RefID integer, p_RefType integer) RETURNS SETOF MaintenanceProblems
LANGUAGE sql STABLE AS $$
  SELECT * FROM MaintenanceProblems m WHERE NOT m.IsDeleted AND ((m.RefType = $2 AND m.RefID = $1) OR ($2 = 2 AND m.GroupID = $1))
  ORDER BY m.ProblemDate DESC, m.ProblemID
$$;

-- The report options: "EXEC LoadMasterKBCategories <KBCatType>" -> CategoryName, KBCatID of the kind.
CREATE OR REPLACE FUNCTION LoadMasterKBCategories(p_KBCatType integer) RETURNS SETOF KBCategories
LANGUAGE sql STABLE AS $$
  SELECT * FROM KBCategories k WHERE k.KBCatType = $1 AND NOT coalesce(k.IsDeleted, false) ORDER BY k.CategoryName
$$;

-- The report options: "EXEC LoadMasterKBItems <KBCatID>" -> ItemName, KBItemID of the category.
CREATE OR REPLACE FUNCTION LoadMasterKBItems(p_KBCatID integer) RETURNS SETOF KBItems
LANGUAGE sql STABLE AS $$
  SELECT * FROM KBItems k WHERE k.KBCatID = $1 AND NOT coalesce(k.IsDeleted, false) ORDER BY k.ItemName
$$;

-- DelinquencyFee.Save: "SaveDelinquencyStageFee" (@NewID out) adds or changes a fee of a delinquency stage.
CREATE OR REPLACE FUNCTION SaveDelinquencyStageFee(p_FeeID integer, p_StageID integer, p_ProcessID integer, p_Description varchar, p_Amount numeric, p_Percentage boolean, p_PercentageAmount numeric, p_FeeTypeID integer, p_OptionalItem boolean, p_IsDeleted boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_FeeID, 0) > 0 THEN
    UPDATE DelinquencyStageFees SET StageID = p_StageID, ProcessID = p_ProcessID, Description = p_Description, Amount = p_Amount, Percentage = p_Percentage, PercentageAmount = p_PercentageAmount, FeeTypeID = p_FeeTypeID, OptionalItem = p_OptionalItem, IsDeleted = p_IsDeleted WHERE FeeID = p_FeeID;
    NewID := p_FeeID;
  ELSE
    INSERT INTO DelinquencyStageFees (StageID, ProcessID, Description, Amount, Percentage, PercentageAmount, FeeTypeID, OptionalItem, IsDeleted)
    VALUES (p_StageID, p_ProcessID, p_Description, p_Amount, p_Percentage, p_PercentageAmount, p_FeeTypeID, p_OptionalItem, p_IsDeleted) RETURNING FeeID INTO NewID;
  END IF;
END $$;

-- AutoRec: "saveautorecitem" adds or changes a row of AutoRecItems.
CREATE OR REPLACE FUNCTION saveautorecitem(p_clientid integer, p_accountid integer, p_itemtype integer, p_checknumber varchar, p_checkamount numeric, p_cleareddate timestamp, p_description varchar, p_refnumber varchar, p_trancode varchar, p_isinterest boolean, p_isfee boolean, p_enddate timestamp, p_userid integer) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  INSERT INTO AutoRecItems (ClientID, AccountID, ItemType, CheckNumber, CheckAmount, ClearedDate, Description, RefNumber, TranCode, IsInterest, IsFee, EndDate)
  VALUES (p_clientid, p_accountid, p_itemtype, p_checknumber, p_checkamount, p_cleareddate, p_description, p_refnumber, p_trancode, p_isinterest, p_isfee, p_enddate);
END $$;

-- CaliberWebSettings: "savecaliberwebclientsettings" (@NewID out) adds or changes a row of CaliberWebSettings.
CREATE OR REPLACE FUNCTION savecaliberwebclientsettings(p_settingid integer, p_clientid integer, p_clientcontacts boolean, p_contacts boolean, p_cccompliance boolean, p_ccdelinquency boolean, p_ccarchitectural boolean, p_ccdocuments boolean, p_ccinvoices boolean, p_ccmaintenance boolean, p_ccnotifications boolean, p_ccservicerequest boolean, p_ccprofile boolean, p_ccweblinks boolean, p_cachsetup boolean, p_cachnotice text, p_achallowdistribution boolean, p_achallowmanualamount boolean, p_caccounting boolean, p_ccompliance boolean, p_carchitectural boolean, p_carchitecturalnotify boolean, p_cdocuments boolean, p_cmaintenance boolean, p_cnotifications boolean, p_cservicerequest boolean, p_cprofile boolean, p_cprofilemailingaddress boolean, p_cprofiledisplayname boolean, p_cweblinks boolean, p_showfullscreen boolean, p_allowaddresscreateaccount boolean, p_launchinnewwindow boolean, p_viewallinvoices boolean, p_viewinvoicestatus boolean, p_currentpastdays integer, p_paidpastdays integer, p_rejectedpastdays integer, p_providecheckimage boolean, p_providestubimage boolean, p_sendemail boolean, p_emailmanager boolean, p_emailother boolean, p_email text, p_paymentproviderid integer, p_paymentprovideroptions text, p_useunitaddress boolean, p_alphaorder boolean, p_hidemailmatrix boolean, p_employeeid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_settingid, 0) > 0 THEN
    UPDATE CaliberWebSettings SET ClientID = p_clientid, ClientContacts = p_clientcontacts, Contacts = p_contacts, CCCompliance = p_cccompliance, CCDelinquency = p_ccdelinquency, CCArchitectural = p_ccarchitectural, CCDocuments = p_ccdocuments, CCInvoices = p_ccinvoices, CCMaintenance = p_ccmaintenance, CCNotifications = p_ccnotifications, CCServiceRequest = p_ccservicerequest, CCProfile = p_ccprofile, CCWebLinks = p_ccweblinks, CACHSetup = p_cachsetup, CACHNotice = p_cachnotice, ACHAllowDistribution = p_achallowdistribution, ACHAllowManualAmount = p_achallowmanualamount, CAccounting = p_caccounting, CCompliance = p_ccompliance, CArchitectural = p_carchitectural, CArchitecturalNotify = p_carchitecturalnotify, CDocuments = p_cdocuments, CMaintenance = p_cmaintenance, CNotifications = p_cnotifications, CServiceRequest = p_cservicerequest, CProfile = p_cprofile, CProfileMailingAddress = p_cprofilemailingaddress, CProfileDisplayName = p_cprofiledisplayname, CWebLinks = p_cweblinks, ShowFullScreen = p_showfullscreen, AllowAddressCreateAccount = p_allowaddresscreateaccount, LaunchInNewWindow = p_launchinnewwindow, ViewAllInvoices = p_viewallinvoices, ViewInvoiceStatus = p_viewinvoicestatus, CurrentPastDays = p_currentpastdays, PaidPastDays = p_paidpastdays, RejectedPastDays = p_rejectedpastdays, ProvideCheckImage = p_providecheckimage, ProvideStubImage = p_providestubimage, SendEmail = p_sendemail, EmailManager = p_emailmanager, EmailOther = p_emailother, Email = p_email, PaymentProviderID = p_paymentproviderid, PaymentProviderOptions = p_paymentprovideroptions, UseUnitAddress = p_useunitaddress, AlphaOrder = p_alphaorder, HideMailMatrix = p_hidemailmatrix WHERE SettingID = p_settingid;
    NewID := p_settingid;
  ELSE
    INSERT INTO CaliberWebSettings (ClientID, ClientContacts, Contacts, CCCompliance, CCDelinquency, CCArchitectural, CCDocuments, CCInvoices, CCMaintenance, CCNotifications, CCServiceRequest, CCProfile, CCWebLinks, CACHSetup, CACHNotice, ACHAllowDistribution, ACHAllowManualAmount, CAccounting, CCompliance, CArchitectural, CArchitecturalNotify, CDocuments, CMaintenance, CNotifications, CServiceRequest, CProfile, CProfileMailingAddress, CProfileDisplayName, CWebLinks, ShowFullScreen, AllowAddressCreateAccount, LaunchInNewWindow, ViewAllInvoices, ViewInvoiceStatus, CurrentPastDays, PaidPastDays, RejectedPastDays, ProvideCheckImage, ProvideStubImage, SendEmail, EmailManager, EmailOther, Email, PaymentProviderID, PaymentProviderOptions, UseUnitAddress, AlphaOrder, HideMailMatrix)
    VALUES (p_clientid, p_clientcontacts, p_contacts, p_cccompliance, p_ccdelinquency, p_ccarchitectural, p_ccdocuments, p_ccinvoices, p_ccmaintenance, p_ccnotifications, p_ccservicerequest, p_ccprofile, p_ccweblinks, p_cachsetup, p_cachnotice, p_achallowdistribution, p_achallowmanualamount, p_caccounting, p_ccompliance, p_carchitectural, p_carchitecturalnotify, p_cdocuments, p_cmaintenance, p_cnotifications, p_cservicerequest, p_cprofile, p_cprofilemailingaddress, p_cprofiledisplayname, p_cweblinks, p_showfullscreen, p_allowaddresscreateaccount, p_launchinnewwindow, p_viewallinvoices, p_viewinvoicestatus, p_currentpastdays, p_paidpastdays, p_rejectedpastdays, p_providecheckimage, p_providestubimage, p_sendemail, p_emailmanager, p_emailother, p_email, p_paymentproviderid, p_paymentprovideroptions, p_useunitaddress, p_alphaorder, p_hidemailmatrix) RETURNING SettingID INTO NewID;
  END IF;
END $$;

-- CaliberWebCCSettings: "savecwcontactgroupsetting" (@NewID out) adds or changes a row of CWContactGroupSettings.
CREATE OR REPLACE FUNCTION savecwcontactgroupsetting(p_settingid integer, p_clientid integer, p_groupid integer, p_cccompliance boolean, p_ccdelinquency boolean, p_ccarchitectural boolean, p_ccdocuments boolean, p_ccinvoices boolean, p_ccmaintenance boolean, p_ccnotifications boolean, p_ccservicerequest boolean, p_ccprofile boolean, p_ccweblinks boolean, p_viewallinvoices boolean, p_viewinvoicestatus integer, p_currentpastdays integer, p_paidpastdays integer, p_rejectedpastdays integer, p_providecheckimage boolean, p_providestubimage boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_settingid, 0) > 0 THEN
    UPDATE CWContactGroupSettings SET ClientID = p_clientid, GroupID = p_groupid, CCCompliance = p_cccompliance, CCDelinquency = p_ccdelinquency, CCArchitectural = p_ccarchitectural, CCDocuments = p_ccdocuments, CCInvoices = p_ccinvoices, CCMaintenance = p_ccmaintenance, CCNotifications = p_ccnotifications, CCServiceRequest = p_ccservicerequest, CCProfile = p_ccprofile, CCWebLinks = p_ccweblinks, ViewAllInvoices = p_viewallinvoices, ViewInvoiceStatus = p_viewinvoicestatus, CurrentPastDays = p_currentpastdays, PaidPastDays = p_paidpastdays, RejectedPastDays = p_rejectedpastdays, ProvideCheckImage = p_providecheckimage, ProvideStubImage = p_providestubimage WHERE SettingID = p_settingid;
    NewID := p_settingid;
  ELSE
    INSERT INTO CWContactGroupSettings (ClientID, GroupID, CCCompliance, CCDelinquency, CCArchitectural, CCDocuments, CCInvoices, CCMaintenance, CCNotifications, CCServiceRequest, CCProfile, CCWebLinks, ViewAllInvoices, ViewInvoiceStatus, CurrentPastDays, PaidPastDays, RejectedPastDays, ProvideCheckImage, ProvideStubImage)
    VALUES (p_clientid, p_groupid, p_cccompliance, p_ccdelinquency, p_ccarchitectural, p_ccdocuments, p_ccinvoices, p_ccmaintenance, p_ccnotifications, p_ccservicerequest, p_ccprofile, p_ccweblinks, p_viewallinvoices, p_viewinvoicestatus, p_currentpastdays, p_paidpastdays, p_rejectedpastdays, p_providecheckimage, p_providestubimage) RETURNING SettingID INTO NewID;
  END IF;
END $$;

-- DirectoryListingOption: "savedirectorylistingoptions" (@NewID out) adds or changes a row of DirectoryListingOptions.
CREATE OR REPLACE FUNCTION savedirectorylistingoptions(p_clientid integer, p_listingobjecttype integer, p_clientcontactgroupid integer, p_optionid integer, p_show boolean, p_name boolean, p_namefirstlast boolean, p_primaryowner boolean, p_allotherowners boolean, p_primaryoccupant boolean, p_allotheroccupants boolean, p_familymembers boolean, p_thirdparties boolean, p_splitspouse boolean, p_unitaddress boolean, p_unitaddress1 boolean, p_unitaddress2 boolean, p_unitunitnumber boolean, p_unitlotnumber boolean, p_unitcity boolean, p_unitstate boolean, p_unitzipcode boolean, p_unitcountry boolean, p_unitaddressoneline boolean, p_mailingaddress boolean, p_mailingaddress1 boolean, p_mailingaddress2 boolean, p_mailingunitnumber boolean, p_mailinglotnumber boolean, p_mailingcity boolean, p_mailingstate boolean, p_mailingzipcode boolean, p_mailingcountry boolean, p_mailingaddressoneline boolean, p_phone boolean, p_email boolean, p_photo boolean, p_title boolean, p_startdate boolean, p_enddate boolean, p_daterange boolean, p_columnorder text, p_orderby text, p_ownerscanview boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE DirectoryListingOptions SET ClientID = p_clientid, ListingObjectType = p_listingobjecttype, ClientContactGroupID = p_clientcontactgroupid, Show = p_show, Name = p_name, NameFirstLast = p_namefirstlast, PrimaryOwner = p_primaryowner, AllOtherOwners = p_allotherowners, PrimaryOccupant = p_primaryoccupant, AllOtherOccupants = p_allotheroccupants, FamilyMembers = p_familymembers, ThirdParties = p_thirdparties, SplitSpouse = p_splitspouse, UnitAddress = p_unitaddress, UnitAddress1 = p_unitaddress1, UnitAddress2 = p_unitaddress2, UnitUnitNumber = p_unitunitnumber, UnitLotNumber = p_unitlotnumber, UnitCity = p_unitcity, UnitState = p_unitstate, UnitZipCode = p_unitzipcode, UnitCountry = p_unitcountry, UnitAddressOneLine = p_unitaddressoneline, MailingAddress = p_mailingaddress, MailingAddress1 = p_mailingaddress1, MailingAddress2 = p_mailingaddress2, MailingUnitNumber = p_mailingunitnumber, MailingLotNumber = p_mailinglotnumber, MailingCity = p_mailingcity, MailingState = p_mailingstate, MailingZipCode = p_mailingzipcode, MailingCountry = p_mailingcountry, MailingAddressOneLine = p_mailingaddressoneline, Phone = p_phone, Email = p_email, Photo = p_photo, Title = p_title, StartDate = p_startdate, EndDate = p_enddate, DateRange = p_daterange, ColumnOrder = p_columnorder, OrderBy = p_orderby, OwnersCanView = p_ownerscanview WHERE OptionID = p_optionid AND coalesce(p_optionid, 0) > 0;
  IF NOT FOUND THEN
    INSERT INTO DirectoryListingOptions (ClientID, ListingObjectType, ClientContactGroupID, Show, Name, NameFirstLast, PrimaryOwner, AllOtherOwners, PrimaryOccupant, AllOtherOccupants, FamilyMembers, ThirdParties, SplitSpouse, UnitAddress, UnitAddress1, UnitAddress2, UnitUnitNumber, UnitLotNumber, UnitCity, UnitState, UnitZipCode, UnitCountry, UnitAddressOneLine, MailingAddress, MailingAddress1, MailingAddress2, MailingUnitNumber, MailingLotNumber, MailingCity, MailingState, MailingZipCode, MailingCountry, MailingAddressOneLine, Phone, Email, Photo, Title, StartDate, EndDate, DateRange, ColumnOrder, OrderBy, OwnersCanView)
    VALUES (p_clientid, p_listingobjecttype, p_clientcontactgroupid, p_show, p_name, p_namefirstlast, p_primaryowner, p_allotherowners, p_primaryoccupant, p_allotheroccupants, p_familymembers, p_thirdparties, p_splitspouse, p_unitaddress, p_unitaddress1, p_unitaddress2, p_unitunitnumber, p_unitlotnumber, p_unitcity, p_unitstate, p_unitzipcode, p_unitcountry, p_unitaddressoneline, p_mailingaddress, p_mailingaddress1, p_mailingaddress2, p_mailingunitnumber, p_mailinglotnumber, p_mailingcity, p_mailingstate, p_mailingzipcode, p_mailingcountry, p_mailingaddressoneline, p_phone, p_email, p_photo, p_title, p_startdate, p_enddate, p_daterange, p_columnorder, p_orderby, p_ownerscanview);
  END IF;
END $$;

-- MgmtCo: "savemgmtcosettings" adds or changes a row of MgmtCoSettings -> its MgmtCoID.
DROP FUNCTION IF EXISTS savemgmtcosettings;
CREATE OR REPLACE FUNCTION savemgmtcosettings(p_mgmtcoid integer, p_customerid integer, p_name varchar, p_address1 varchar, p_address2 varchar, p_city varchar, p_state varchar, p_zipcode varchar, p_country varchar, p_phone varchar, p_fax varchar, p_statementfrequency integer, p_statementday integer, p_statementlateday integer, p_statementlatefee numeric, p_statementlatefeepercentage numeric, p_statementlatefeetype integer, p_statementzerobalance boolean, p_statementach boolean, p_statementdelinquent boolean, p_statementcombinetaccts boolean, p_statementgroupsubtotal boolean, p_statementnote text, p_achstatementnote text, p_accountnumbersetting integer, p_accountnumberusedelimiter boolean, p_accountnumberusesuffix boolean, p_accountnumberminlength integer, p_periodclosingtype integer, p_maintenancecompany boolean, p_defaultsalestaxonlabor boolean, p_salestaxcode varchar, p_usepaylease boolean, p_payleasemgmtcoid varchar, p_enablecentraldisbursing boolean, p_postinglimitdays integer, p_usecaliberweb2 boolean, p_useresaledocs boolean, p_apglsettingid varchar, p_enablethirdpartyvendorpayments boolean, p_enabledelinquencyinterest boolean, p_trackvendorinsurance boolean, p_noinsuranceisexpired boolean, p_usewordprintdialog boolean, p_apappendlongdesc boolean, p_doublenames boolean, p_userental boolean, p_useofficialaddress boolean, p_abbreviatestub boolean, p_assignusersbasedoncostcenters boolean, p_useicolligointegration boolean, p_icolligoalwaysgeneratenewmatters boolean, p_nsffee numeric, p_autofines boolean, p_logolastchangedate timestamp, p_promptforvendorrating boolean, p_website text, p_beneficialowner varchar, p_enablesendletteronclose boolean, p_sendstatementsallprimary boolean, p_includeqrcodestatements boolean, p_allowveltalixpayautomation boolean, p_allowavidpayautomation boolean, p_apautomation_enableposttogl boolean, p_apautomation_posttogldate integer, p_apautomation_enableapapproval boolean, p_apautomation_apapprovaldate integer, p_apautomation_enablemanagerapproval boolean, p_apautomation_managerapprovaldate integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_mgmtcoid, 0) > 0 THEN
    UPDATE MgmtCoSettings SET CustomerID = p_customerid, Name = p_name, Address1 = p_address1, Address2 = p_address2, City = p_city, State = p_state, ZipCode = p_zipcode, Country = p_country, Phone = p_phone, Fax = p_fax, StatementFrequency = p_statementfrequency, StatementDay = p_statementday, StatementLateDay = p_statementlateday, StatementLateFee = p_statementlatefee, StatementLateFeePercentage = p_statementlatefeepercentage, StatementLateFeeType = p_statementlatefeetype, StatementZeroBalance = p_statementzerobalance, StatementACH = p_statementach, StatementDelinquent = p_statementdelinquent, StatementCombineTAccts = p_statementcombinetaccts, StatementGroupSubTotal = p_statementgroupsubtotal, StatementNote = p_statementnote, ACHStatementNote = p_achstatementnote, AccountNumberSetting = p_accountnumbersetting, AccountNumberUseDelimiter = p_accountnumberusedelimiter, AccountNumberUseSuffix = p_accountnumberusesuffix, AccountNumberMinLength = p_accountnumberminlength, PeriodClosingType = p_periodclosingtype, MaintenanceCompany = p_maintenancecompany, DefaultSalesTaxOnLabor = p_defaultsalestaxonlabor, SalesTaxCode = p_salestaxcode, UsePaylease = p_usepaylease, PayleaseMgmtCoID = p_payleasemgmtcoid, EnableCentralDisbursing = p_enablecentraldisbursing, PostingLimitDays = p_postinglimitdays, UseCaliberWeb2 = p_usecaliberweb2, UseResaleDocs = p_useresaledocs, APGLSettingID = p_apglsettingid, EnableThirdPartyVendorPayments = p_enablethirdpartyvendorpayments, EnableDelinquencyInterest = p_enabledelinquencyinterest, TrackVendorInsurance = p_trackvendorinsurance, NoInsuranceIsExpired = p_noinsuranceisexpired, UseWordPrintDialog = p_usewordprintdialog, APAppendLongDesc = p_apappendlongdesc, DoubleNames = p_doublenames, UseRental = p_userental, UseOfficialAddress = p_useofficialaddress, AbbreviateStub = p_abbreviatestub, AssignUsersBasedOnCostCenters = p_assignusersbasedoncostcenters, UseiColligoIntegration = p_useicolligointegration, iColligoAlwaysGenerateNewMatters = p_icolligoalwaysgeneratenewmatters, NSFFee = p_nsffee, AutoFines = p_autofines, LogoLastChangeDate = p_logolastchangedate, PromptForVendorRating = p_promptforvendorrating, Website = p_website, BeneficialOwner = p_beneficialowner, EnableSendLetterOnClose = p_enablesendletteronclose, SendStatementsAllPrimary = p_sendstatementsallprimary, IncludeQRCodeStatements = p_includeqrcodestatements, AllowVeltalixPayAutomation = p_allowveltalixpayautomation, AllowAvidPayAutomation = p_allowavidpayautomation, APAutomation_EnablePostToGL = p_apautomation_enableposttogl, APAutomation_PostToGLDate = p_apautomation_posttogldate, APAutomation_EnableAPApproval = p_apautomation_enableapapproval, APAutomation_APApprovalDate = p_apautomation_apapprovaldate, APAutomation_EnableManagerApproval = p_apautomation_enablemanagerapproval, APAutomation_ManagerApprovalDate = p_apautomation_managerapprovaldate, LastModified = LOCALTIMESTAMP WHERE MgmtCoID = p_mgmtcoid;
    NewID := p_mgmtcoid;
  ELSE
    INSERT INTO MgmtCoSettings (CustomerID, Name, Address1, Address2, City, State, ZipCode, Country, Phone, Fax, StatementFrequency, StatementDay, StatementLateDay, StatementLateFee, StatementLateFeePercentage, StatementLateFeeType, StatementZeroBalance, StatementACH, StatementDelinquent, StatementCombineTAccts, StatementGroupSubTotal, StatementNote, ACHStatementNote, AccountNumberSetting, AccountNumberUseDelimiter, AccountNumberUseSuffix, AccountNumberMinLength, PeriodClosingType, MaintenanceCompany, DefaultSalesTaxOnLabor, SalesTaxCode, UsePaylease, PayleaseMgmtCoID, EnableCentralDisbursing, PostingLimitDays, UseCaliberWeb2, UseResaleDocs, APGLSettingID, EnableThirdPartyVendorPayments, EnableDelinquencyInterest, TrackVendorInsurance, NoInsuranceIsExpired, UseWordPrintDialog, APAppendLongDesc, DoubleNames, UseRental, UseOfficialAddress, AbbreviateStub, AssignUsersBasedOnCostCenters, UseiColligoIntegration, iColligoAlwaysGenerateNewMatters, NSFFee, AutoFines, LogoLastChangeDate, PromptForVendorRating, Website, BeneficialOwner, EnableSendLetterOnClose, SendStatementsAllPrimary, IncludeQRCodeStatements, AllowVeltalixPayAutomation, AllowAvidPayAutomation, APAutomation_EnablePostToGL, APAutomation_PostToGLDate, APAutomation_EnableAPApproval, APAutomation_APApprovalDate, APAutomation_EnableManagerApproval, APAutomation_ManagerApprovalDate)
    VALUES (p_customerid, p_name, p_address1, p_address2, p_city, p_state, p_zipcode, p_country, p_phone, p_fax, p_statementfrequency, p_statementday, p_statementlateday, p_statementlatefee, p_statementlatefeepercentage, p_statementlatefeetype, p_statementzerobalance, p_statementach, p_statementdelinquent, p_statementcombinetaccts, p_statementgroupsubtotal, p_statementnote, p_achstatementnote, p_accountnumbersetting, p_accountnumberusedelimiter, p_accountnumberusesuffix, p_accountnumberminlength, p_periodclosingtype, p_maintenancecompany, p_defaultsalestaxonlabor, p_salestaxcode, p_usepaylease, p_payleasemgmtcoid, p_enablecentraldisbursing, p_postinglimitdays, p_usecaliberweb2, p_useresaledocs, p_apglsettingid, p_enablethirdpartyvendorpayments, p_enabledelinquencyinterest, p_trackvendorinsurance, p_noinsuranceisexpired, p_usewordprintdialog, p_apappendlongdesc, p_doublenames, p_userental, p_useofficialaddress, p_abbreviatestub, p_assignusersbasedoncostcenters, p_useicolligointegration, p_icolligoalwaysgeneratenewmatters, p_nsffee, p_autofines, p_logolastchangedate, p_promptforvendorrating, p_website, p_beneficialowner, p_enablesendletteronclose, p_sendstatementsallprimary, p_includeqrcodestatements, p_allowveltalixpayautomation, p_allowavidpayautomation, p_apautomation_enableposttogl, p_apautomation_posttogldate, p_apautomation_enableapapproval, p_apautomation_apapprovaldate, p_apautomation_enablemanagerapproval, p_apautomation_managerapprovaldate) RETURNING MgmtCoID INTO NewID;
  END IF;
END $$;

-- MobileSettings: "savemobilesettings" adds or changes a row of MobileSettings.
CREATE OR REPLACE FUNCTION savemobilesettings(p_clientid integer, p_allowpics boolean, p_nopicdownload boolean, p_picdownload boolean, p_picdevicetype integer, p_pictype integer, p_picdatelimit boolean, p_nudpic integer, p_picdaterange integer, p_deletepic boolean, p_allowrecs boolean, p_norecdownload boolean, p_recdownload boolean, p_recdevicetype integer, p_rectype integer, p_recdatelimit boolean, p_nudrec integer, p_recdaterange integer, p_deleterec boolean, p_novdownload boolean, p_vdownload boolean, p_vdevicetype integer, p_vdatelimit boolean, p_nudv integer, p_vdaterange integer, p_nomdownload boolean, p_mdownload boolean, p_mdevicetype integer, p_mdatelimit boolean, p_nudm integer, p_mdaterange integer, p_forcelogin boolean, p_allowother boolean, p_employeeid integer) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  INSERT INTO MobileSettings (ClientID, AllowPics, NoPicDownload, PicDownload, PicDeviceType, PicType, PicDateLimit, nudPic, PicDateRange, DeletePic, AllowRecs, NoRecDownload, RecDownload, RecDeviceType, RecType, RecDateLimit, nudRec, RecDateRange, DeleteRec, NoVDownload, VDownload, VDeviceType, VDateLimit, nudV, VDateRange, NoMDownload, MDownload, MDeviceType, MDateLimit, nudM, MDateRange, ForceLogin, AllowOther)
  VALUES (p_clientid, p_allowpics, p_nopicdownload, p_picdownload, p_picdevicetype, p_pictype, p_picdatelimit, p_nudpic, p_picdaterange, p_deletepic, p_allowrecs, p_norecdownload, p_recdownload, p_recdevicetype, p_rectype, p_recdatelimit, p_nudrec, p_recdaterange, p_deleterec, p_novdownload, p_vdownload, p_vdevicetype, p_vdatelimit, p_nudv, p_vdaterange, p_nomdownload, p_mdownload, p_mdevicetype, p_mdatelimit, p_nudm, p_mdaterange, p_forcelogin, p_allowother);
END $$;

-- NonStandardACHSetting: "savenonstandardachsetting" adds or changes a row of NonStandardACHSettings.
CREATE OR REPLACE FUNCTION savenonstandardachsetting(p_id integer, p_bankid integer, p_recordtype integer, p_settingtypeid integer, p_overridevalue varchar, p_isdeleted boolean, p_userid integer) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_id, 0) > 0 THEN
    UPDATE NonStandardACHSettings SET BankID = p_bankid, RecordType = p_recordtype, SettingTypeID = p_settingtypeid, OverrideValue = p_overridevalue, IsDeleted = p_isdeleted WHERE ID = p_id;
  ELSE
    INSERT INTO NonStandardACHSettings (BankID, RecordType, SettingTypeID, OverrideValue, IsDeleted)
    VALUES (p_bankid, p_recordtype, p_settingtypeid, p_overridevalue, p_isdeleted);
  END IF;
END $$;

-- ReportBase: "savereport" (@NewReportID out) adds or changes a row of Reports.
CREATE OR REPLACE FUNCTION savereport(p_reportdate timestamp, p_reporttype integer, p_refid integer, p_html varchar, p_userid integer, OUT NewReportID integer)
LANGUAGE plpgsql AS $$
BEGIN
  INSERT INTO Reports (ReportDate, ReportType, RefID, HTML)
  VALUES (p_reportdate, p_reporttype, p_refid, p_html) RETURNING ReportID INTO NewReportID;
END $$;

-- Notes: "EXEC LoadNotes <RefType>, <RefID>, <NoteType>" -> the object's notes of the type, newest first.
-- A note with its author's name (AuthorID: the employee).
DROP FUNCTION IF EXISTS LoadNotes;
DROP VIEW IF EXISTS NoteDetail CASCADE;
CREATE VIEW NoteDetail AS
  SELECT n.*, (SELECT trim(COALESCE(e.FirstName, '') || ' ' || COALESCE(e.LastName, '')) FROM Employees e WHERE e.EmployeeID = n.AuthorID) AS Author
  FROM Notes n;
CREATE OR REPLACE FUNCTION LoadNotes(p_RefType integer, p_RefID integer, p_NoteType integer) RETURNS SETOF NoteDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM NoteDetail n WHERE n.RefType = $1 AND n.RefID = $2 AND (coalesce($3, 0) = 0 OR n.Type = $3) AND NOT n.IsDeleted
  ORDER BY n.NoteDate DESC, n.NoteID DESC
$$;

-- "EXEC UpdateNoteText <NoteID>, @Note" changes a note's text.
CREATE OR REPLACE FUNCTION UpdateNoteText(p_NoteID integer, p_Note text) RETURNS void
LANGUAGE sql AS $$
  UPDATE Notes SET Note = $2 WHERE NoteID = $1
$$;

-- The notification setups: "EXEC LoadNotificationProcesses <ProcessType>" -> the processes of the type
-- (with a ProcessOrder for their order).
DROP VIEW IF EXISTS NotificationProcessDetail CASCADE;
-- A delinquency process (type 1) brings its run settings (DelinquencyProcesses of its ID), as DelinquencyProcess(row) reads them.
CREATE VIEW NotificationProcessDetail AS
  SELECT p.*, COALESCE(d.ProcessOrder, p.ProcessID) AS ProcessOrder, d.DaysToStartProcess, d.MinimumBalance, d.MaximumBalance, d.GroupTransactions,
         d.SingleStepProcess, d.CombineFees
  FROM NotificationProcesses p LEFT JOIN DelinquencyProcesses d ON d.ProcessID = p.ProcessID AND p.ProcessType = 1 AND NOT d.IsDeleted;
CREATE OR REPLACE FUNCTION LoadNotificationProcesses(p_ProcessType integer) RETURNS SETOF NotificationProcessDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM NotificationProcessDetail p WHERE p.ProcessType = $1 AND NOT p.IsDeleted ORDER BY p.ProcessName
$$;

-- The architectural report options and the architectural viewer's filters: "EXEC LoadAllArchitecturalStages" -> ProcessID,
-- ProcessName of the architectural processes (ProcessType 2) and their stages (ArchitecturalStages: StageID, StageCode, StageName).
CREATE OR REPLACE FUNCTION LoadAllArchitecturalStages() RETURNS TABLE (ProcessID integer, ProcessName varchar, StageID integer, StageCode varchar,
  StageName varchar, DisplayOrder integer)
LANGUAGE sql STABLE AS $$
  SELECT p.ProcessID, p.ProcessName::varchar, s.ID, s.StageCode::varchar, s.StageName::varchar, s.DisplayOrder
  FROM NotificationProcesses p LEFT JOIN ArchitecturalStages s ON s.ProcessID = p.ProcessID AND NOT s.IsDeleted
  WHERE p.ProcessType = 2 AND NOT p.IsDeleted ORDER BY p.ProcessName, s.DisplayOrder
$$;

-- NotificationProcess.LoadStages: "EXEC LoadNotificationStages <ProcessID>" -> the stages with their template names.
CREATE OR REPLACE FUNCTION LoadNotificationStages(p_ProcessID integer) RETURNS TABLE (StageID integer, ProcessID integer, SendLetter boolean,
  TemplateID integer, AssessFine boolean, FineAmount text, AutoAssessFine boolean, AutoAssessNum integer, AutoAssessFreq integer,
  FollowUpDays integer, SendOnClose boolean, DisplayOrder integer, TemplateName varchar, AllowUserOverride boolean)
LANGUAGE sql STABLE AS $$
  SELECT s.StageID, s.ProcessID, s.SendLetter, s.TemplateID, s.AssessFine, s.FineAmount::text, s.AutoAssessFine, s.AutoAssessNum, s.AutoAssessFreq,
         s.FollowUpDays, s.SendOnClose, s.DisplayOrder, (SELECT t.Name::varchar FROM Templates t WHERE t.TemplateID = s.TemplateID), s.AllowUserOverride
  FROM NotificationStages s WHERE s.ProcessID = $1 AND NOT s.IsDeleted ORDER BY s.DisplayOrder
$$;

-- ACHPaymentPlan: "EXEC LoadPostingCodesForPaymentPlan <ACHPaymentPlanID>" -> the plan's posting codes.
CREATE OR REPLACE FUNCTION LoadPostingCodesForPaymentPlan(p_PlanID integer) RETURNS TABLE (PostingCodeID integer)
LANGUAGE sql STABLE AS $$
  SELECT l.PostingCodeID FROM PaymentPlanPostingCodes l WHERE l.ACHPaymentPlanID = $1
$$;

-- ACHPaymentPlan: "EXEC LoadTAcctsForPaymentPlan <ACHPaymentPlanID>" -> the plan's transaction accounts.
CREATE OR REPLACE FUNCTION LoadTAcctsForPaymentPlan(p_PlanID integer) RETURNS TABLE (TAcctID integer)
LANGUAGE sql STABLE AS $$
  SELECT l.TAcctID FROM PaymentPlanTAccts l WHERE l.ACHPaymentPlanID = $1
$$;

-- ACHPaymentPlan.Save: "EXEC DeletePCtoPPLinks <ACHPaymentPlanID>" before the plan's posting codes are written again.
CREATE OR REPLACE FUNCTION DeletePCtoPPLinks(p_PlanID integer) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM PaymentPlanPostingCodes WHERE ACHPaymentPlanID = $1
$$;

-- ACHPaymentPlan.Save: "EXEC DeleteTAccttoPPLinks <ACHPaymentPlanID>".
CREATE OR REPLACE FUNCTION DeleteTAccttoPPLinks(p_PlanID integer) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM PaymentPlanTAccts WHERE ACHPaymentPlanID = $1
$$;

-- ACHPaymentPlan.Save: "EXEC SavePCtoPPLink <ACHPaymentPlanID>, <PostingCodeID>".
CREATE OR REPLACE FUNCTION SavePCtoPPLink(p_PlanID integer, p_PostingCodeID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO PaymentPlanPostingCodes (ACHPaymentPlanID, PostingCodeID) VALUES ($1, $2)
$$;

-- ACHPaymentPlan.Save: "EXEC SaveTAccttoPPLink <ACHPaymentPlanID>, <TAcctID>".
CREATE OR REPLACE FUNCTION SaveTAccttoPPLink(p_PlanID integer, p_TAcctID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO PaymentPlanTAccts (ACHPaymentPlanID, TAcctID) VALUES ($1, $2)
$$;

-- ACHPaymentPlan.Delete: "EXEC DeleteACHPaymentPlan <ACHPaymentPlanID>, <UserID>".
CREATE OR REPLACE FUNCTION DeleteACHPaymentPlan(p_PlanID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE ACHPaymentPlans SET IsDeleted = true WHERE ACHPaymentPlanID = $1
$$;

-- MaintenanceProblem.LoadActions: "EXEC LoadProblemActions <ProblemID>".
CREATE OR REPLACE FUNCTION LoadProblemActions(p_ProblemID integer) RETURNS SETOF ProblemActions
LANGUAGE sql STABLE AS $$
  SELECT * FROM ProblemActions a WHERE a.ProblemID = $1 AND NOT a.IsDeleted ORDER BY a.ActionDate, a.PActionID
$$;

-- MaintenanceProblem.LoadPictures: "EXEC LoadProblemPictures <ProblemID>" -> the pictures (PicRecType 0) of
-- the problem (RefType AdHocProblem = 44).
CREATE OR REPLACE FUNCTION LoadProblemPictures(p_ProblemID integer) RETURNS SETOF PicRecs
LANGUAGE sql STABLE AS $$
  SELECT * FROM PicRecs p WHERE p.RefType = 44 AND p.RefID = $1 AND p.PicRecType = 0 AND NOT p.IsDeleted ORDER BY p.DisplayOrder, p.PicRecID
$$;

-- Violation.LoadPictures: "EXEC LoadViolationPictures <ViolationID>" (RefType Violation = 5, pictures).
CREATE OR REPLACE FUNCTION LoadViolationPictures(p_ViolationID integer) RETURNS SETOF PicRecs
LANGUAGE sql STABLE AS $$
  SELECT * FROM PicRecs p WHERE p.RefType = 5 AND p.RefID = $1 AND p.PicRecType = 0 AND NOT p.IsDeleted ORDER BY p.DisplayOrder, p.PicRecID
$$;

-- Violation and MaintenanceProblem: "EXEC LoadViolationVoiceRecordings <ID>" -> the recordings (PicRecType 1) made on it.
CREATE OR REPLACE FUNCTION LoadViolationVoiceRecordings(p_RefID integer) RETURNS SETOF PicRecs
LANGUAGE sql STABLE AS $$
  SELECT * FROM PicRecs p WHERE p.RefID = $1 AND p.RefType IN (5, 44) AND p.PicRecType = 1 AND NOT p.IsDeleted ORDER BY p.DisplayOrder, p.PicRecID
$$;

-- Violation.LoadActions: "EXEC LoadViolationActions <ViolationID>".
CREATE OR REPLACE FUNCTION LoadViolationActions(p_ViolationID integer) RETURNS SETOF ViolationActions
LANGUAGE sql STABLE AS $$
  SELECT * FROM ViolationActions a WHERE a.ViolationID = $1 AND NOT a.IsDeleted ORDER BY a.ActionDate, a.VActionID
$$;

-- ReportBase, ReportViewer: "EXEC LoadReportByID <ReportID>" -> the stored report (HTML).
CREATE OR REPLACE FUNCTION LoadReportByID(p_ReportID integer) RETURNS SETOF Reports
LANGUAGE sql STABLE AS $$
  SELECT * FROM Reports r WHERE r.ReportID = $1
$$;

-- ucRecipientsTreeView, the user forms: "LoadRoles" -> RoleID, RoleName of the roles in use.
CREATE OR REPLACE FUNCTION LoadRoles() RETURNS SETOF Roles
LANGUAGE sql STABLE AS $$
  SELECT * FROM Roles r WHERE NOT r.IsDeleted ORDER BY r.RoleName
$$;

-- The scheduler forms: "EXEC LoadScheduleItemParams" -> every scheduled task's parameters.
CREATE OR REPLACE FUNCTION LoadScheduleItemParams() RETURNS SETOF ScheduleItemParams
LANGUAGE sql STABLE AS $$
  SELECT * FROM ScheduleItemParams p WHERE NOT p.IsDeleted ORDER BY p.ParentID, p.ID
$$;

-- The scheduler: "LoadScheduleTaskItemParams" (@ItemID) -> the parameters of one scheduled task.
CREATE OR REPLACE FUNCTION LoadScheduleTaskItemParams(p_ItemID integer) RETURNS SETOF ScheduleItemParams
LANGUAGE sql STABLE AS $$
  SELECT * FROM ScheduleItemParams p WHERE p.ParentID = $1 AND NOT p.IsDeleted ORDER BY p.ID
$$;

-- The scheduler: "LoadScheduleItems" -> the scheduled tasks.
CREATE OR REPLACE FUNCTION LoadScheduleItems() RETURNS SETOF ScheduleItems
LANGUAGE sql STABLE AS $$
  SELECT * FROM ScheduleItems s WHERE NOT s.IsDeleted ORDER BY s.ItemName
$$;

-- ScheduleItem.Delete: "EXEC DeleteScheduleItem <ItemID>" removes the task and its parameters.
CREATE OR REPLACE FUNCTION DeleteScheduleItem(p_ItemID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE ScheduleItemParams SET IsDeleted = true WHERE ParentID = $1;
  UPDATE ScheduleItems SET IsDeleted = true WHERE ItemID = $1;
$$;

-- Settings readers: "LoadSettings" (@SettingName) -> SettingValue rows of the name.
CREATE OR REPLACE FUNCTION LoadSettings(p_SettingName varchar) RETURNS SETOF Settings
LANGUAGE sql STABLE AS $$
  SELECT * FROM Settings s WHERE s.SettingName = $1 ORDER BY s.SettingID
$$;

-- The settings writers: "SaveSetting" (@SettingName, @SettingValue) adds or replaces the value.
CREATE OR REPLACE FUNCTION SaveSetting(p_SettingName varchar, p_SettingValue text) RETURNS void
LANGUAGE sql AS $$
  UPDATE Settings s SET SettingValue = $2 WHERE s.SettingName = $1;
  INSERT INTO Settings (SettingName, SettingValue) SELECT $1, $2 WHERE NOT EXISTS (SELECT 1 FROM Settings s WHERE s.SettingName = $1);
$$;

-- Template.LoadAssignments: "EXEC LoadTemplateAssignments <TemplateID>" -> ItemType, ItemID, AssignState.
CREATE OR REPLACE FUNCTION LoadTemplateAssignments(p_TemplateID integer) RETURNS SETOF TemplateAssignments
LANGUAGE sql STABLE AS $$
  SELECT * FROM TemplateAssignments t WHERE t.TemplateID = $1 ORDER BY t.ItemType, t.ItemID
$$;

-- Template.Save: "EXEC ClearTemplateAssignments <TemplateID>" before they are written again.
CREATE OR REPLACE FUNCTION ClearTemplateAssignments(p_TemplateID integer) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM TemplateAssignments WHERE TemplateID = $1
$$;

-- Template.Save: "EXEC SaveTemplateAssignment <TemplateID>, <ItemType>, <ItemID>, <AssignState>".
CREATE OR REPLACE FUNCTION SaveTemplateAssignment(p_TemplateID integer, p_ItemType integer, p_ItemID integer, p_AssignState integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO TemplateAssignments (TemplateID, ItemType, ItemID, AssignState) VALUES ($1, $2, $3, $4)
$$;

-- Template: "EXEC LoadTemplateFieldCodes <TemplateID>".
CREATE OR REPLACE FUNCTION LoadTemplateFieldCodes(p_TemplateID integer) RETURNS SETOF TemplateFieldCodes
LANGUAGE sql STABLE AS $$
  SELECT * FROM TemplateFieldCodes t WHERE t.TemplateID = $1 AND NOT t.IsDeleted ORDER BY t.ItemOrder, t.ID
$$;

-- Template.Save: "EXEC DeleteFieldCodesForTemplateID <TemplateID>".
CREATE OR REPLACE FUNCTION DeleteFieldCodesForTemplateID(p_TemplateID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE TemplateFieldCodes SET IsDeleted = true WHERE TemplateID = $1
$$;

-- CaliberVersion.LoadChanges: "EXEC LoadVersionChanges <VersionID>" -> the version's changes with their date
-- (DateCreated) and category (VCategoryID, VCategory), grouped by category.
DROP FUNCTION IF EXISTS LoadVersionChanges;
CREATE OR REPLACE FUNCTION LoadVersionChanges(p_VersionID integer)
RETURNS TABLE (ChangeID integer, VersionID integer, ChangeText text, DateCreated timestamp, VCategoryID integer, VCategory varchar)
LANGUAGE sql STABLE AS $$
  SELECT v.ChangeID, v.VersionID, v.ChangeText, v.ChangeDate, v.VCategoryID, c.VCategory
  FROM VersionChanges v LEFT JOIN VersionChangeCategories c ON c.VCategoryID = v.VCategoryID
  WHERE v.VersionID = $1 AND NOT v.IsDeleted ORDER BY c.VCategory, v.ChangeDate, v.ChangeID
$$;

-- MobileSettings: "EXEC LoadMobileSettings <ClientID>" -> the client's latest mobile settings.
CREATE OR REPLACE FUNCTION LoadMobileSettings(p_ClientID integer) RETURNS SETOF MobileSettings
LANGUAGE sql STABLE AS $$
  SELECT * FROM MobileSettings m WHERE m.ClientID = $1 ORDER BY m.SettingID DESC LIMIT 1
$$;

-- CaliberWebSettings: "LoadCaliberWebSetting" (@ClientID) -> the client's web settings.
CREATE OR REPLACE FUNCTION LoadCaliberWebSetting(p_ClientID integer) RETURNS SETOF CaliberWebSettings
LANGUAGE sql STABLE AS $$
  SELECT * FROM CaliberWebSettings c WHERE c.ClientID = $1 AND NOT c.IsDeleted ORDER BY c.SettingID DESC LIMIT 1
$$;

-- ClientClosingSettings (AutoFines, LoadFunctionsData): "LoadClientClosings" -> each client's closing dates
-- (the last AR, AP and GL closings) and the settings the closings check, the cost-center flags as the numbers 0 and
-- 1 that ClientClosingSetting reads (dropped first, as a return type can't be replaced).
DROP FUNCTION IF EXISTS LoadClientClosings();
CREATE OR REPLACE FUNCTION LoadClientClosings() RETURNS TABLE (ClientID integer, ARClosingDate timestamp, APClosingDate timestamp, GLClosingDate timestamp,
  CostCenters integer, ForceBudgetedGL integer, AppliedPaymentSortType integer, RunAutoApplicationThroughToday boolean, UsesCostCenters integer)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID,
         (SELECT max(cc.ClosingDate) FROM ClientClosings cc WHERE cc.ClientID = c.ClientID AND cc.ClosingType = 0 AND NOT cc.IsDeleted),
         (SELECT max(cc.ClosingDate) FROM ClientClosings cc WHERE cc.ClientID = c.ClientID AND cc.ClosingType = 1 AND NOT cc.IsDeleted),
         (SELECT max(cc.ClosingDate) FROM ClientClosings cc WHERE cc.ClientID = c.ClientID AND cc.ClosingType = 2 AND NOT cc.IsDeleted),
         c.CostCenters::int, c.ForceBudgetedGL, c.AppliedPaymentSortType, c.RunAutoApplicationThroughToday,
         EXISTS (SELECT 1 FROM CostCenters x WHERE x.ClientID = c.ClientID AND NOT x.IsDeleted)::int
  FROM Clients c WHERE NOT c.IsDeleted ORDER BY c.ClientID
$$;

-- Client.LoadPaymentWorkflowDefinition: "EXEC LoadPaymentWorkflowDefinition <ClientID>, <InvoiceID>" -> the
-- client's invoice workflow.
CREATE OR REPLACE FUNCTION LoadPaymentWorkflowDefinition(p_ClientID integer, p_InvoiceID integer) RETURNS SETOF PaymentWorkflowDefinitions
LANGUAGE sql STABLE AS $$
  SELECT * FROM PaymentWorkflowDefinitions w WHERE w.ClientID = $1 ORDER BY w.WorkflowID DESC LIMIT 1
$$;

-- PaymentWorkflowDefinition.Save: "SavePaymentWorkflowDefinition" (@NewID out) adds or changes a client's invoice workflow.
CREATE OR REPLACE FUNCTION SavePaymentWorkflowDefinition(p_WorkflowID integer, p_ClientID integer, p_Received boolean, p_Validated boolean, p_OnHold boolean, p_PostedToGL boolean, p_AutoPostToGL boolean, p_APApproved boolean, p_MgrApproved boolean, p_BoardApproved boolean, p_AllowBoardApprovedOverride boolean, p_ReadyToPay boolean, p_Rejected boolean, p_ValidatedComp boolean, p_PostedToGLComp boolean, p_APApprovedComp boolean, p_MgrApprovedComp boolean, p_BoardApprovedComp boolean, p_ReadyToPayComp boolean, p_APApprovedNum integer, p_MgrApprovedNum integer, p_BoardApprovedNum integer, p_AutoCheck boolean, p_RefundsToReadyToPay boolean, p_APAutomationEnableOverrideMS boolean, p_APAutomationEnablePostToGL boolean, p_APAutomationPostToGLDate integer, p_APAutomationEnableAPApproval boolean, p_APAutomationAPApprovalDate integer, p_APAutomationEnableManagerApproval boolean, p_APAutomationManagerApprovalDate integer, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_WorkflowID, 0) > 0 THEN
    UPDATE PaymentWorkflowDefinitions SET ClientID = p_ClientID, Received = p_Received, Validated = p_Validated, OnHold = p_OnHold, PostedToGL = p_PostedToGL, AutoPostToGL = p_AutoPostToGL, APApproved = p_APApproved, MgrApproved = p_MgrApproved, BoardApproved = p_BoardApproved, AllowBoardApprovedOverride = p_AllowBoardApprovedOverride, ReadyToPay = p_ReadyToPay, Rejected = p_Rejected, ValidatedComp = p_ValidatedComp, PostedToGLComp = p_PostedToGLComp, APApprovedComp = p_APApprovedComp, MgrApprovedComp = p_MgrApprovedComp, BoardApprovedComp = p_BoardApprovedComp, ReadyToPayComp = p_ReadyToPayComp, APApprovedNum = p_APApprovedNum, MgrApprovedNum = p_MgrApprovedNum, BoardApprovedNum = p_BoardApprovedNum, AutoCheck = p_AutoCheck, RefundsToReadyToPay = p_RefundsToReadyToPay, APAutomationEnableOverrideMS = p_APAutomationEnableOverrideMS, APAutomationEnablePostToGL = p_APAutomationEnablePostToGL, APAutomationPostToGLDate = p_APAutomationPostToGLDate, APAutomationEnableAPApproval = p_APAutomationEnableAPApproval, APAutomationAPApprovalDate = p_APAutomationAPApprovalDate, APAutomationEnableManagerApproval = p_APAutomationEnableManagerApproval, APAutomationManagerApprovalDate = p_APAutomationManagerApprovalDate WHERE WorkflowID = p_WorkflowID;
    NewID := p_WorkflowID;
  ELSE
    INSERT INTO PaymentWorkflowDefinitions (ClientID, Received, Validated, OnHold, PostedToGL, AutoPostToGL, APApproved, MgrApproved, BoardApproved, AllowBoardApprovedOverride, ReadyToPay, Rejected, ValidatedComp, PostedToGLComp, APApprovedComp, MgrApprovedComp, BoardApprovedComp, ReadyToPayComp, APApprovedNum, MgrApprovedNum, BoardApprovedNum, AutoCheck, RefundsToReadyToPay, APAutomationEnableOverrideMS, APAutomationEnablePostToGL, APAutomationPostToGLDate, APAutomationEnableAPApproval, APAutomationAPApprovalDate, APAutomationEnableManagerApproval, APAutomationManagerApprovalDate)
    VALUES (p_ClientID, p_Received, p_Validated, p_OnHold, p_PostedToGL, p_AutoPostToGL, p_APApproved, p_MgrApproved, p_BoardApproved, p_AllowBoardApprovedOverride, p_ReadyToPay, p_Rejected, p_ValidatedComp, p_PostedToGLComp, p_APApprovedComp, p_MgrApprovedComp, p_BoardApprovedComp, p_ReadyToPayComp, p_APApprovedNum, p_MgrApprovedNum, p_BoardApprovedNum, p_AutoCheck, p_RefundsToReadyToPay, p_APAutomationEnableOverrideMS, p_APAutomationEnablePostToGL, p_APAutomationPostToGLDate, p_APAutomationEnableAPApproval, p_APAutomationAPApprovalDate, p_APAutomationEnableManagerApproval, p_APAutomationManagerApprovalDate) RETURNING WorkflowID INTO NewID;
  END IF;
END $$;

-- ===== Deletes and clears =====

-- The objects' Delete: "EXEC DeleteObject <ObjectType>, <ID>, <UserID>" flags the object's row deleted
-- (or removes it where its table keeps no IsDeleted flag); ObjectType is the program's ObjectTypes value.
CREATE OR REPLACE FUNCTION DeleteObject(p_ObjectType integer, p_ID integer, p_UserID integer) RETURNS void
LANGUAGE plpgsql AS $$
DECLARE t text; k text;
BEGIN
  SELECT m.t, m.k INTO t, k FROM (VALUES
    (1, 'clients', 'clientid'), (2, 'groups', 'groupid'), (3, 'units', 'unitid'), (4, 'commonareas', 'commonareaid'),
    (5, 'violations', 'violationid'), (10, 'employees', 'employeeid'), (11, 'roles', 'roleid'), (13, 'unitaccounts', 'unitaccountid'),
    (14, 'vendors', 'vendorid'), (16, 'vendornotes', 'vendornoteid'), (22, 'notes', 'noteid'), (23, 'notecategories', 'categoryid'),
    (24, 'contacts', 'contactid'), (25, 'clientcontacts', 'clientcontactid'), (26, 'familymembers', 'familymemberid'),
    (27, 'picrecs', 'picrecid'), (28, 'employees', 'employeeid'), (29, 'billingrecords', 'billingrecordid'), (31, 'templates', 'templateid'),
    (32, 'kbcategories', 'kbcatid'), (33, 'kbitems', 'kbitemid'), (34, 'notificationprocesses', 'processid'),
    (35, 'notificationstages', 'stageid'), (36, 'kbitemoverrides', 'id'), (37, 'kbitemprocessoverrides', 'id'), (38, 'ccrs', 'ccrid'),
    (39, 'violationactions', 'vactionid'), (40, 'hearings', 'hearingid'), (41, 'fines', 'fineid'), (42, 'printeddocuments', 'pdocid'),
    (43, 'problemactions', 'pactionid'), (44, 'maintenanceproblems', 'problemid'), (52, 'insurance', 'insuranceid'),
    (54, 'passbadgekeys', 'pbkid'), (55, 'vehicles', 'vehicleid'), (56, 'pets', 'petid'), (57, 'contactalternateaddresses', 'addressid'),
    (58, 'materials', 'materialid'), (59, 'timematerialentries', 'tmid'), (60, 'emergencycontacts', 'ecid'), (61, 'inspections', 'inspectionid'),
    (62, 'maintenancecategories', 'categoryid'), (67, 'versions', 'versionid'), (68, 'versionchanges', 'changeid'),
    (69, 'delinquencystages', 'stageid'), (70, 'deposits', 'depositid'), (71, 'deposititems', 'deposititemid'), (72, 'insurance', 'insuranceid'),
    (74, 'depositslipsettings', 'id'), (75, 'multiunitowners', 'muoid'), (76, 'fieldcodes', 'fieldcodeid'), (79, 'phones', 'phoneid'),
    (80, 'emails', 'emailid'), (83, 'gldeposits', 'gldepositid'), (84, 'scheduleitems', 'itemid'), (86, 'arc_stages', 'stageid'), (90, 'applicants', 'applicantid'),
    (92, 'contactgroups', 'groupid'), (97, 'documents', 'documentid')) AS m(o, t, k)
  WHERE m.o = p_ObjectType;
  IF t IS NULL OR to_regclass(t) IS NULL THEN RETURN; END IF;
  IF EXISTS (SELECT 1 FROM information_schema.columns c WHERE c.table_schema = current_schema() AND c.table_name = t AND c.column_name = 'isdeleted') THEN
    EXECUTE format('UPDATE %I SET IsDeleted = true WHERE %I = $1', t, k) USING p_ID;
  ELSE
    EXECUTE format('DELETE FROM %I WHERE %I = $1', t, k) USING p_ID;
  END IF;
END $$;

-- Bank.Delete: "EXEC DeleteBank <BankID>, <UserID>".
CREATE OR REPLACE FUNCTION DeleteBank(p_BankID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Banks SET IsDeleted = true WHERE BankID = $1
$$;

-- DocumentXXX.Delete: "EXEC DeleteDocument <DocumentID>, <UserID>".
CREATE OR REPLACE FUNCTION DeleteDocument(p_DocumentID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Documents SET IsDeleted = true WHERE DocumentID = $1
$$;

-- Unit.SavePlatMap: "EXEC SavePolyData <MappingType>, <GroupID>, <UnitID>, <PolyID>, '<PolyData>', <UserID>" ->
-- the shape's key (scalar): the home's plat map shape.
CREATE OR REPLACE FUNCTION SavePolyData(p_MappingType integer, p_GroupID integer, p_UnitID integer, p_PolyID integer, p_PolyData text, p_UserID integer)
RETURNS TABLE (PolyID integer)
LANGUAGE plpgsql AS $$
DECLARE v integer := coalesce(nullif(p_PolyID, 0), (SELECT coalesce(max(u.PolyID), 0) + 1 FROM Units u));
BEGIN
  UPDATE Units SET PolyID = v, PolyData = p_PolyData WHERE UnitID = p_UnitID;
  RETURN QUERY SELECT v;
END $$;

-- Unit.DeletePlatMap, Group: "EXEC DeletePolyData <PolyID>" removes the shape.
CREATE OR REPLACE FUNCTION DeletePolyData(p_PolyID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Units SET PolyID = NULL, PolyData = NULL WHERE PolyID = $1
$$;

-- ViolationMonitoredReason.Delete: "DeleteViolationMonitoredReason" (@ViolationMonitoredReasonID, @UserID).
CREATE OR REPLACE FUNCTION DeleteViolationMonitoredReason(p_ReasonID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE ViolationMonitoredReasons SET IsDeleted = true WHERE ViolationMonitoredReasonID = $1
$$;

-- CFType: "ClearClientCFLink" (@ClientID, @CFTypeID, @UserID) unlinks the custom field type from the client.
CREATE OR REPLACE FUNCTION ClearClientCFLink(p_ClientID integer, p_CFTypeID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM ClientCFLinks WHERE ClientID = $1 AND CFTypeID = $2
$$;

-- CaliberWebSettings: "SavePaymentProviderLink" (@ClientID, @PPID, @UserID) links a payment provider to the client.
CREATE OR REPLACE FUNCTION SavePaymentProviderLink(p_ClientID integer, p_PPID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO LinkClientToPaymentProvider (ClientID, ProviderID) SELECT $1, $2
  WHERE NOT EXISTS (SELECT 1 FROM LinkClientToPaymentProvider l WHERE l.ClientID = $1 AND l.ProviderID = $2)
$$;

-- CaliberWebSettings: "ClearPaymentProviderLink" (@ClientID, @PPID, @UserID) unlinks it.
CREATE OR REPLACE FUNCTION ClearPaymentProviderLink(p_ClientID integer, p_PPID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM LinkClientToPaymentProvider WHERE ClientID = $1 AND ProviderID = $2
$$;

-- UnitAccount.Save (a new account), frmNextDuesOptions: "EXEC UpdateNextDuesAmounts <UnitAccountID or 0: all the client's accounts>, <ClientID>,
-- '<start>', '<end>'" -> each account's NextDuesAmount: its charges posted on the days of the window (next month).
CREATE OR REPLACE FUNCTION UpdateNextDuesAmounts(p_UnitAccountID integer, p_ClientID integer, p_Start timestamp, p_End timestamp) RETURNS void
LANGUAGE sql AS $$
  UPDATE UnitAccounts ua SET NextDuesAmount = coalesce((SELECT sum(a.Amount) FROM ARTransactions a JOIN PostingCodes pc ON pc.PostingCodeID = a.PostingCodeID AND pc.Type = 0
                                                       WHERE a.UnitAccountID = ua.UnitAccountID AND a.PostingDate::date BETWEEN $3::date AND $4::date AND NOT a.IsDeleted AND NOT a.Reversed), 0)
  WHERE (ua.UnitAccountID = $1 OR $1 = 0) AND ua.ClientID = $2 AND NOT COALESCE(ua.IsDeleted, false)
$$;

-- CommonFunctions.GetNextDuesAmount: "EXEC GetNextDuesAmountForUnitAccount <UnitAccountID>" (scalar).
CREATE OR REPLACE FUNCTION GetNextDuesAmountForUnitAccount(p_UnitAccountID integer) RETURNS TABLE (NextDuesAmount numeric)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(ua.NextDuesAmount, 0) FROM UnitAccounts ua WHERE ua.UnitAccountID = $1
$$;

-- ===== Lookups =====

-- ARTransaction.ReverseEntry: "EXEC GetAppliedInterestTransactions <ARTransactionID>" -> the interest applied
-- to the charge (AppliedInterestID, InterestARTransactionID, AppliedInterestARTransactionID, the interest entry).
CREATE OR REPLACE FUNCTION GetAppliedInterestTransactions(p_ARTransactionID integer) RETURNS TABLE (AppliedInterestID integer,
  InterestARTransactionID integer, AppliedInterestARTransactionID integer, AppliedInterestAmount numeric, ARTransactionID integer,
  PostingDate timestamp, PostingCodeID integer, Amount numeric, Description varchar, UnitAccountID integer, TAcctID integer, ClientID integer,
  GLTransactionID integer, PaymentType integer, RefNumber varchar, Source integer, BatchID integer, SplitLinkID integer, Reversed boolean,
  ReversalID integer, ChangedID integer, Refund boolean, RefundInvoiceID integer, ARBasis integer, ACH boolean, ACHDefID integer,
  DelinquencyID integer, CCID integer)
LANGUAGE sql STABLE AS $$
  SELECT ai.ID, ai.InterestARTransactionID, ai.ARTransactionID, ai.Amount, a.ARTransactionID, a.PostingDate, a.PostingCodeID,
         a.Amount, a.Description::varchar, a.UnitAccountID, a.TAcctID, a.ClientID, a.GLTransactionID, a.PaymentType, a.RefNumber::varchar, a.Source,
         a.BatchID, a.SplitLinkID, a.Reversed, a.ReversalID, a.ChangedID, a.Refund, a.RefundInvoiceID, a.ARBasis, a.ACH, a.ACHDefID,
         a.DelinquencyID, a.CCID
  FROM AppliedInterest ai JOIN ARTransactions a ON a.ARTransactionID = ai.InterestARTransactionID
  WHERE ai.ARTransactionID = $1 AND NOT ai.IsDeleted
$$;

-- ARTransaction.ReverseEntry: "EXEC GetAppliedInterestTransactionsFromInterestTransactionID <ARTransactionID>"
-- -> the same, found from the interest entry.
CREATE OR REPLACE FUNCTION GetAppliedInterestTransactionsFromInterestTransactionID(p_ARTransactionID integer) RETURNS TABLE (AppliedInterestID integer,
  InterestARTransactionID integer, AppliedInterestARTransactionID integer, AppliedInterestAmount numeric, ARTransactionID integer,
  PostingDate timestamp, PostingCodeID integer, Amount numeric, Description varchar, UnitAccountID integer, TAcctID integer, ClientID integer,
  GLTransactionID integer, PaymentType integer, RefNumber varchar, Source integer, BatchID integer, SplitLinkID integer, Reversed boolean,
  ReversalID integer, ChangedID integer, Refund boolean, RefundInvoiceID integer, ARBasis integer, ACH boolean, ACHDefID integer,
  DelinquencyID integer, CCID integer)
LANGUAGE sql STABLE AS $$
  SELECT ai.ID, ai.InterestARTransactionID, ai.ARTransactionID, ai.Amount, a.ARTransactionID, a.PostingDate, a.PostingCodeID,
         a.Amount, a.Description::varchar, a.UnitAccountID, a.TAcctID, a.ClientID, a.GLTransactionID, a.PaymentType, a.RefNumber::varchar, a.Source,
         a.BatchID, a.SplitLinkID, a.Reversed, a.ReversalID, a.ChangedID, a.Refund, a.RefundInvoiceID, a.ARBasis, a.ACH, a.ACHDefID,
         a.DelinquencyID, a.CCID
  FROM AppliedInterest ai JOIN ARTransactions a ON a.ARTransactionID = ai.InterestARTransactionID
  WHERE ai.InterestARTransactionID = $1 AND NOT ai.IsDeleted
$$;

-- ARTransaction: "EXEC ClearAppliedInterestTransactions <AppliedInterestID>" removes an interest application.
CREATE OR REPLACE FUNCTION ClearAppliedInterestTransactions(p_AppliedInterestID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE AppliedInterest SET IsDeleted = true WHERE ID = $1
$$;

-- ARTransaction: "EXEC UpdateAppliedInterestLinks <InterestARTransactionID>, <NewARTransactionID>" moves the
-- interest's applications to the new entry.
CREATE OR REPLACE FUNCTION UpdateAppliedInterestLinks(p_InterestARTransactionID integer, p_ARTransactionID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE AppliedInterest SET ARTransactionID = $2 WHERE InterestARTransactionID = $1 AND NOT IsDeleted
$$;

-- ARTransaction.ReverseEntry: "ClearAppliedInterestByARTransactionID" (@ARInterestTransactionID, @UserID).
CREATE OR REPLACE FUNCTION ClearAppliedInterestByARTransactionID(p_ARTransactionID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE AppliedInterest SET IsDeleted = true WHERE (ARTransactionID = $1 OR InterestARTransactionID = $1) AND NOT IsDeleted
$$;

-- ARTransaction.ReverseEntry, Invoice.Void: "ClearAppliedPaymentByARTransactionID" (@ARTransactionID,
-- @InputPostingDate, @UserID) takes back the payments applied to or from the entry.
CREATE OR REPLACE FUNCTION ClearAppliedPaymentByARTransactionID(p_ARTransactionID integer, p_PostingDate timestamp, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE AppliedPayments SET IsDeleted = true WHERE (ARTransChargeID = $1 OR ARTransPaymentID = $1) AND NOT IsDeleted
$$;

-- ARTransaction: "EXEC UpdateAppliedPaymentsLinkage <OldARTransactionID>, <NewARTransactionID>, <UserID>"
-- moves the payment applications from one entry to another.
CREATE OR REPLACE FUNCTION UpdateAppliedPaymentsLinkage(p_OldID integer, p_NewID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE AppliedPayments SET ARTransPaymentID = $2 WHERE ARTransPaymentID = $1 AND NOT IsDeleted;
  UPDATE AppliedPayments SET ARTransChargeID = $2 WHERE ARTransChargeID = $1 AND NOT IsDeleted;
$$;

-- AppliedPayment.Save: "AR_SavePaymentApplication" (@ID, @ARTransChargeID, @ARTransPaymentID, @Amount,
-- @GLTransactionID, @PostingDate, @ApplicationType, @UserID; @NewID out) applies a payment to a charge.
CREATE OR REPLACE FUNCTION AR_SavePaymentApplication(p_ID integer, p_ARTransChargeID integer, p_ARTransPaymentID integer, p_Amount numeric,
  p_GLTransactionID integer, p_PostingDate timestamp, p_ApplicationType integer, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_ID, 0) > 0 THEN
    UPDATE AppliedPayments SET ARTransChargeID = p_ARTransChargeID, ARTransPaymentID = p_ARTransPaymentID, Amount = p_Amount,
           GLTransactionID = p_GLTransactionID, PostingDate = p_PostingDate, ApplicationType = p_ApplicationType WHERE ID = p_ID;
    NewID := p_ID;
  ELSE
    INSERT INTO AppliedPayments (ARTransChargeID, ARTransPaymentID, Amount, GLTransactionID, PostingDate, ApplicationType)
    VALUES (p_ARTransChargeID, p_ARTransPaymentID, p_Amount, p_GLTransactionID, p_PostingDate, p_ApplicationType) RETURNING ID INTO NewID;
  END IF;
END $$;

-- ARTransaction.ReverseEntry: "EXEC ConfirmReversalScenario <ARTransactionID>, <TokenID>" -> true when the
-- reversal the token stands for has written its entry (one reversing the transaction exists).
CREATE OR REPLACE FUNCTION ConfirmReversalScenario(p_ARTransactionID integer, p_TokenID integer) RETURNS TABLE (Confirmed boolean)
LANGUAGE sql STABLE AS $$
  SELECT EXISTS (SELECT 1 FROM ARTransactions a WHERE a.ReversalID = $1 AND NOT a.IsDeleted) OR
         coalesce((SELECT r.Reversed FROM ARTransactions r WHERE r.ARTransactionID = $1), false)
$$;

-- GetArchiveSettings: the archive options (ArchiveOptions.Load).
CREATE OR REPLACE FUNCTION GetArchiveSettings() RETURNS SETOF ArchiveOptions
LANGUAGE sql STABLE AS $$
  SELECT * FROM ArchiveOptions ORDER BY ID DESC LIMIT 1
$$;

-- ArchiveOptions.Save: "EXEC SaveArchiveOptions <SaveLettersOption>, <Archive>, ..." -> the archive options (one row).
CREATE OR REPLACE FUNCTION SaveArchiveOptions(p_SaveLettersOption integer, p_Archive integer, p_PrintedDocuments integer, p_CheckStubImages integer, p_Documents integer,
  p_Statements integer, p_Pictures integer, p_Months integer, p_FilePath varchar) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM ArchiveOptions;
  INSERT INTO ArchiveOptions (SaveLettersOption, Archive, PrintedDocuments, CheckStubImages, Documents, Statements, Pictures, Months, FilePath)
  VALUES ($1, $2 <> 0, $3 <> 0, $4 <> 0, $5 <> 0, $6 <> 0, $7 <> 0, $8, $9);
$$;

-- Billing: "EXEC GetBillingExceptionsByClient <ClientID>" -> the late fee and billing exceptions of the
-- client's accounts (UnitAccountID, the exception and the billing records it covers).
CREATE OR REPLACE FUNCTION GetBillingExceptionsByClient(p_ClientID integer) RETURNS TABLE (ExceptionID integer, UnitAccountID integer,
  ExceptionType integer, EndDate timestamp, BillingRecordID integer)
LANGUAGE sql STABLE AS $$
  SELECT e.ExceptionID, e.UnitAccountID, e.ExceptionType, e.EndDate, l.BillingRecordID
  FROM LateFeeExceptions e JOIN UnitAccounts ua ON ua.UnitAccountID = e.UnitAccountID LEFT JOIN ExceptionBRLinks l ON l.ExceptionID = e.ExceptionID
  WHERE ua.ClientID = $1 AND NOT e.IsDeleted
$$;

-- frmViewPostableTransactions: "GetBillingRecordsForUnitAccountID" (@UnitAccountID) -> the billing records that
-- bill the account's client (Name, Description, StartDate, EndDate, Frequency).
CREATE OR REPLACE FUNCTION GetBillingRecordsForUnitAccountID(p_UnitAccountID integer) RETURNS SETOF BillingRecords
LANGUAGE sql STABLE AS $$
  SELECT b.* FROM BillingRecords b JOIN UnitAccounts ua ON ua.ClientID = b.ClientID WHERE ua.UnitAccountID = $1 AND NOT b.IsDeleted ORDER BY b.Name
$$;

-- frmSelectClientContactEmails, MassReportGenerator: "EXEC GetClientContactGroupsAndEmailAddresses <ClientID>" -> the
-- client's contact groups (GroupID, GroupName), then the group members' e-mails (GroupID, Email) as a second table.
-- (Its first form returned one joined table: dropped, as a return type can't be replaced.)
DROP FUNCTION IF EXISTS GetClientContactGroupsAndEmailAddresses(integer);
CREATE OR REPLACE FUNCTION GetClientContactGroupsAndEmailAddresses(p_ClientID integer)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
BEGIN
  RETURN NEXT tsql_open('getclientcontactgroups_groups', 'SELECT g.GroupID, g.GroupName FROM ContactGroups g
    WHERE g.ClientID = $1[1]::integer AND NOT g.IsDeleted ORDER BY g.GroupName', p_ClientID::text);
  RETURN NEXT tsql_open('getclientcontactgroups_emails', 'SELECT g.GroupID, e.Email FROM ContactGroups g
    JOIN LinkContactToContactGroup l ON l.ContactGroupID = g.GroupID AND NOT l.IsDeleted
    JOIN Emails e ON e.RefType = 25 AND e.RefID = l.ContactID AND NOT e.IsDeleted
    WHERE g.ClientID = $1[1]::integer AND NOT g.IsDeleted ORDER BY g.GroupID, e.Email', p_ClientID::text);
END $$;

-- DirectoryListingOption: "EXEC GetClientDirectoryListOptOutOptions <ClientID>, <ListingObjectType>".
CREATE OR REPLACE FUNCTION GetClientDirectoryListOptOutOptions(p_ClientID integer, p_ListingObjectType integer) RETURNS SETOF DirectoryListingOptions
LANGUAGE sql STABLE AS $$
  SELECT * FROM DirectoryListingOptions d WHERE d.ClientID = $1 AND d.ListingObjectType = $2 ORDER BY d.OptionID DESC LIMIT 1
$$;

-- HeaderLogo, ReportBase: "GetClientHeaderLogo" (@ClientID, @RefType) -> the client's logo for the use.
CREATE OR REPLACE FUNCTION GetClientHeaderLogo(p_ClientID integer, p_RefType integer) RETURNS SETOF ClientHeaderLogos
LANGUAGE sql STABLE AS $$
  SELECT * FROM ClientHeaderLogos l WHERE l.ClientID = $1 AND (coalesce($2, 0) = 0 OR l.RefType = $2) AND NOT l.IsDeleted ORDER BY l.LogoID DESC LIMIT 1
$$;

-- Bank: "EXEC GetClientIDsPerBank <BankID>" -> the clients with an account at the bank.
CREATE OR REPLACE FUNCTION GetClientIDsPerBank(p_BankID integer) RETURNS TABLE (ClientID integer, ClientName varchar)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT c.ClientID, c.ClientName::varchar FROM Accounts a JOIN Clients c ON c.ClientID = a.ClientID
  WHERE a.BankID = $1 AND NOT a.IsDeleted AND NOT c.IsDeleted ORDER BY 2
$$;

-- DelinquencyProcess: "GetDelinquencyCountForDelinquencyProcess" (@ProcessID) -> the delinquencies in the process (scalar).
CREATE OR REPLACE FUNCTION GetDelinquencyCountForDelinquencyProcess(p_ProcessID integer) RETURNS TABLE (DelinquencyCount integer)
LANGUAGE sql STABLE AS $$
  SELECT count(*)::integer FROM Delinquencies d WHERE d.ProcessID = $1 AND NOT d.IsDeleted
$$;

-- DelinquencyStage: "GetDelinquencyCountForDelinquencyStage" (@StageID) -> the delinquencies at the stage (scalar).
CREATE OR REPLACE FUNCTION GetDelinquencyCountForDelinquencyStage(p_StageID integer) RETURNS TABLE (DelinquencyCount integer)
LANGUAGE sql STABLE AS $$
  SELECT count(*)::integer FROM Delinquencies d WHERE d.StageID = $1 AND NOT d.IsDeleted
$$;

-- Group.LoadStats: "EXEC GetGroupStats <GroupID>" -> counts of the group's homes, common areas, violations and problems.
CREATE OR REPLACE FUNCTION GetGroupStats(p_GroupID integer) RETURNS TABLE (UnitCount integer, CACount integer, OpenViolationCount integer,
  PastDueCount integer, OpenMaintenanceProblems integer, MonitoredCount integer, Score integer)
LANGUAGE sql STABLE AS $$
  SELECT (SELECT count(*)::integer FROM Units u WHERE u.GroupID = $1 AND NOT u.IsDeleted),
         (SELECT count(*)::integer FROM CommonAreas c WHERE c.GroupID = $1 AND NOT c.IsDeleted),
         (SELECT count(*)::integer FROM Violations v WHERE v.GroupID = $1 AND v.ClosedDate IS NULL AND NOT v.IsDeleted),
         (SELECT count(*)::integer FROM Violations v WHERE v.GroupID = $1 AND v.ClosedDate IS NULL AND NOT v.IsDeleted
            AND EXISTS (SELECT 1 FROM ViolationActions a WHERE a.ViolationID = v.ViolationID AND a.ManualNextActionDate < LOCALTIMESTAMP AND NOT a.IsDeleted)),
         (SELECT count(*)::integer FROM MaintenanceProblems m WHERE m.GroupID = $1 AND m.Status = 0 AND NOT m.IsDeleted),
         (SELECT count(*)::integer FROM Violations v WHERE v.GroupID = $1 AND v.ClosedDate IS NULL AND v.Status = 2 AND NOT v.IsDeleted),
         0
$$;

-- KBCategory: "GetKBCatSingle" (@KBCatID).
CREATE OR REPLACE FUNCTION GetKBCatSingle(p_KBCatID integer) RETURNS SETOF KBCategories
LANGUAGE sql STABLE AS $$
  SELECT * FROM KBCategories k WHERE k.KBCatID = $1
$$;

-- KBItem: "GetKBItemSingle" (@KBItemID).
CREATE OR REPLACE FUNCTION GetKBItemSingle(p_KBItemID integer) RETURNS SETOF KBItems
LANGUAGE sql STABLE AS $$
  SELECT * FROM KBItems k WHERE k.KBItemID = $1
$$;

-- KBCategory.Delete: "GetKBCatUsageCount" (@KBCatID) -> Count of the violations and problems filed under it.
CREATE OR REPLACE FUNCTION GetKBCatUsageCount(p_KBCatID integer) RETURNS TABLE (Count integer)
LANGUAGE sql STABLE AS $$
  SELECT ((SELECT count(*) FROM Violations v WHERE v.KBCatID = $1 AND NOT v.IsDeleted) + (SELECT count(*) FROM MaintenanceProblems m WHERE m.KBCatID = $1 AND NOT m.IsDeleted))::integer
$$;

-- KBItem.Delete: "GetKBItemUsageCount" (@KBItemID) -> Count of the violations and problems filed under it.
CREATE OR REPLACE FUNCTION GetKBItemUsageCount(p_KBItemID integer) RETURNS TABLE (Count integer)
LANGUAGE sql STABLE AS $$
  SELECT ((SELECT count(*) FROM Violations v WHERE v.KBItemID = $1 AND NOT v.IsDeleted) + (SELECT count(*) FROM MaintenanceProblems m WHERE m.KBItemID = $1 AND NOT m.IsDeleted))::integer
$$;

-- KBCategory.Save: "SaveKBCategory" (@KBCatID, @KBCatType, @CategoryName, @Inactive, @UserID; @NewID out).
CREATE OR REPLACE FUNCTION SaveKBCategory(p_KBCatID integer, p_KBCatType integer, p_CategoryName varchar, p_Inactive boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_KBCatID, 0) > 0 THEN
    UPDATE KBCategories SET CategoryName = p_CategoryName, KBCatType = p_KBCatType, Inactive = p_Inactive WHERE KBCatID = p_KBCatID;
    NewID := p_KBCatID;
  ELSE
    INSERT INTO KBCategories (CategoryName, KBCatType, Inactive, CreatedBy) VALUES (p_CategoryName, p_KBCatType, p_Inactive, p_UserID) RETURNING KBCatID INTO NewID;
  END IF;
END $$;

-- The lockbox files: "EXEC GetLockboxCodesForClientIDAndBankID <ClientID>, <BankID>" -> the lockbox codes of the
-- client's posting codes.
CREATE OR REPLACE FUNCTION GetLockboxCodesForClientIDAndBankID(p_ClientID integer, p_BankID integer) RETURNS TABLE (LockboxCode varchar)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT pc.LockboxCode::varchar FROM PostingCodes pc WHERE pc.ClientID = $1 AND pc.LockBoxFlag AND coalesce(pc.LockboxCode, '') <> '' AND NOT pc.IsDeleted
$$;

-- CPGClient: "EXEC CPG_GetLockboxCodesForClientID <ClientID>" -> the client's lockbox codes.
CREATE OR REPLACE FUNCTION CPG_GetLockboxCodesForClientID(p_ClientID integer) RETURNS TABLE (LockboxCode varchar)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT pc.LockboxCode::varchar FROM PostingCodes pc WHERE pc.ClientID = $1 AND pc.LockBoxFlag AND coalesce(pc.LockboxCode, '') <> '' AND NOT pc.IsDeleted
$$;

-- SyncItem: "EXEC CPG_LoadClients '<ClientID,ClientID,...>'" -> the listed clients.
CREATE OR REPLACE FUNCTION CPG_LoadClients(p_ClientIDs text) RETURNS SETOF ClientDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM ClientDetail c WHERE c.ClientID::text = ANY (string_to_array(replace(coalesce($1, ''), ' ', ''), ',')) ORDER BY c.ClientName
$$;

-- Violation: "EXEC GetNextViolationNumberByGroupID <GroupID>" -> the next violation number in the group (scalar).
CREATE OR REPLACE FUNCTION GetNextViolationNumberByGroupID(p_GroupID integer) RETURNS TABLE (NextNumber integer)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(max(CASE WHEN v.ViolationNumber::text ~ '^[0-9]+$' THEN v.ViolationNumber::text::integer END), 0) + 1 FROM Violations v WHERE v.GroupID = $1
$$;

-- MaintenanceProblem, frmRecurringWorkOrders: "EXEC GetNextWorkOrderNumberByGroupID <GroupID>, <Year>" -> the next work order number
-- of the group in that year (scalar), in the form GetNextWorkOrderNumber gives frmProblem (client code, group code, year, sequence).
DROP FUNCTION IF EXISTS GetNextWorkOrderNumberByGroupID(integer, integer);
CREATE OR REPLACE FUNCTION GetNextWorkOrderNumberByGroupID(p_GroupID integer, p_Year integer) RETURNS TABLE (WorkOrderNumber varchar)
LANGUAGE sql STABLE AS $$
  SELECT n.WorkOrderNumber FROM Groups g JOIN Clients c ON c.ClientID = g.ClientID,
         GetNextWorkOrderNumber(c.ClientCode, g.GroupCode, c.ClientID, $2) n WHERE g.GroupID = $1
$$;

-- The e-mail senders: "EXEC GetEmailSMTPHost" -> the company's SMTP host setting (scalar).
CREATE OR REPLACE FUNCTION GetEmailSMTPHost() RETURNS TABLE (SMTPHost text)
LANGUAGE sql STABLE AS $$
  SELECT s.SettingValue FROM Settings s WHERE s.SettingName = 'SMTPHost' ORDER BY s.SettingID LIMIT 1
$$;

-- AppliedPaymentProcess: "EXEC InsertErrorLog 0, -99, '<message>'" -> a row of ErrorLog.
-- (Data.LogError and frmInvoiceEntry send the same three: @RefType, @UserID, @Text.)
CREATE OR REPLACE FUNCTION InsertErrorLog(p_RefType integer, p_RefID integer, p_Text text) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO ErrorLog (RefType, RefID, Text) VALUES ($1, $2, $3)
$$;

-- ===== Bank integration lookups (through an account's bank) =====

-- "EXEC IsBankAdvancedIntegration <AccountID>" -> the integration the account's bank uses (0: none; scalar).
CREATE OR REPLACE FUNCTION IsBankAdvancedIntegration(p_AccountID integer) RETURNS TABLE (UseAdvancedIntegration integer)
LANGUAGE sql STABLE AS $$
  SELECT coalesce((SELECT b.UseAdvancedIntegration FROM Accounts a JOIN Banks b ON b.BankID = a.BankID WHERE a.AccountID = $1), 0)
$$;

-- "EXEC IsBankELMENIA <AccountID>" -> true when the account's bank holds a lockbox company ID (scalar).
CREATE OR REPLACE FUNCTION IsBankELMENIA(p_AccountID integer) RETURNS TABLE (IsELMENIA boolean)
LANGUAGE sql STABLE AS $$
  SELECT coalesce((SELECT coalesce(b.ELMENIAMgmtCoID, '') <> '' FROM Accounts a JOIN Banks b ON b.BankID = a.BankID WHERE a.AccountID = $1), false)
$$;

-- "EXEC IsBankQUAVENO <AccountID>, <CheckForNoPositivePay>" -> true when the account's bank holds a positive
-- pay company ID (and, when asked, does not turn positive pay off; scalar).
CREATE OR REPLACE FUNCTION IsBankQUAVENO(p_AccountID integer, p_CheckForNoPositivePay integer) RETURNS TABLE (IsQUAVENO boolean)
LANGUAGE sql STABLE AS $$
  SELECT coalesce((SELECT coalesce(b.PPBIBEBCompanyID, '') <> '' AND NOT ($2 <> 0 AND b.NoPositivePay)
                   FROM Accounts a JOIN Banks b ON b.BankID = a.BankID WHERE a.AccountID = $1), false)
$$;

-- "EXEC IsBankIntegrationPartner <AccountID>" -> true when the account's bank has an integration partner (scalar).
CREATE OR REPLACE FUNCTION IsBankIntegrationPartner(p_AccountID integer) RETURNS TABLE (IsPartner boolean)
LANGUAGE sql STABLE AS $$
  SELECT coalesce((SELECT b.IntegrationPartnerID > 0 FROM Accounts a JOIN Banks b ON b.BankID = a.BankID WHERE a.AccountID = $1), false)
$$;

-- "EXEC GetAABAPIInfo <RefType>, <RefID>" -> the lockbox keys (ELMENIAMgmtCoAuthKey, MgmtCoID) of the bank
-- (RefID a bank) or of an account's bank.
CREATE OR REPLACE FUNCTION GetAABAPIInfo(p_RefType integer, p_RefID integer) RETURNS TABLE (ELMENIAMgmtCoAuthKey varchar, MgmtCoID varchar)
LANGUAGE sql STABLE AS $$
  SELECT b.ELMENIAMgmtCoAuthKey::varchar, coalesce(b.ELMENIAMgmtCoID, b.MgmtCoID)::varchar FROM Banks b
  WHERE b.BankID = coalesce((SELECT a.BankID FROM Accounts a WHERE a.AccountID = $2 AND $1 <> 0), $2)
$$;

-- "EXEC GetPPBIAPIInfo <RefType>, <RefID>" -> the positive pay keys (PPBIBEBCompanyID, PPBIAPICode, PPBIPWD) of the
-- bank (RefID a bank) or of an account's bank.
CREATE OR REPLACE FUNCTION GetPPBIAPIInfo(p_RefType integer, p_RefID integer) RETURNS TABLE (PPBIBEBCompanyID varchar, PPBIAPICode varchar, PPBIPWD varchar)
LANGUAGE sql STABLE AS $$
  SELECT b.PPBIBEBCompanyID::varchar, b.PPBIAPICode::varchar, b.PPBIPWD::varchar FROM Banks b
  WHERE b.BankID = coalesce((SELECT a.BankID FROM Accounts a WHERE a.AccountID = $2 AND $1 <> 0), $2)
$$;

-- "EXEC GetQUAVENOBankInfo <AccountID>" -> RoutingNumber, BankAccountNumber of the account.
CREATE OR REPLACE FUNCTION GetQUAVENOBankInfo(p_AccountID integer) RETURNS TABLE (RoutingNumber varchar, BankAccountNumber varchar)
LANGUAGE sql STABLE AS $$
  SELECT b.RoutingNumber::varchar, a.BankAccountNumber::varchar FROM Accounts a JOIN Banks b ON b.BankID = a.BankID WHERE a.AccountID = $1
$$;

-- "EXEC GetELMENIABankInfo <AccountID>" -> BankAccountNumber, RoutingNumber of the account.
CREATE OR REPLACE FUNCTION GetELMENIABankInfo(p_AccountID integer) RETURNS TABLE (BankAccountNumber varchar, RoutingNumber varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.BankAccountNumber::varchar, b.RoutingNumber::varchar FROM Accounts a JOIN Banks b ON b.BankID = a.BankID WHERE a.AccountID = $1
$$;

-- The lockbox files: "EXEC GetAutoLockboxSource <ARTransactionID>" -> the integration of the bank the
-- payment's debit account is kept at (scalar).
CREATE OR REPLACE FUNCTION GetAutoLockboxSource(p_ARTransactionID integer) RETURNS TABLE (UseAdvancedIntegration integer)
LANGUAGE sql STABLE AS $$
  SELECT coalesce((SELECT b.UseAdvancedIntegration FROM ARTransactions t JOIN Accounts a ON a.AccountID = t.DebitAccountID JOIN Banks b ON b.BankID = a.BankID
                   WHERE t.ARTransactionID = $1), 0)
$$;

-- "GetBankIdForArDebitTransaction" (@in_ArTransactionID) -> the bank of the payment's debit account (scalar).
CREATE OR REPLACE FUNCTION GetBankIdForArDebitTransaction(p_ARTransactionID integer) RETURNS TABLE (BankID integer)
LANGUAGE sql STABLE AS $$
  SELECT a.BankID FROM ARTransactions t JOIN Accounts a ON a.AccountID = t.DebitAccountID WHERE t.ARTransactionID = $1
$$;

-- The bank account requests (CommonFunctions): "SaveBankAccountRequest2" (@in_AccountID, @in_SubmitDate,
-- @in_AccountNumber, @in_Status, @in_UserID, @io_RequestID in and out).
CREATE OR REPLACE FUNCTION SaveBankAccountRequest2(p_AccountID integer, p_SubmitDate timestamp, p_AccountNumber varchar, p_Status integer,
  p_UserID integer, p_RequestID integer, OUT io_RequestID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_RequestID, 0) > 0 THEN
    UPDATE BankAccountRequests SET AccountID = p_AccountID, SubmittedDate = p_SubmitDate, AccountNumber = p_AccountNumber, Status = p_Status WHERE RequestID = p_RequestID;
    io_RequestID := p_RequestID;
  ELSE
    INSERT INTO BankAccountRequests (AccountID, SubmittedDate, AccountNumber, Status, UserID) VALUES (p_AccountID, p_SubmitDate, p_AccountNumber, p_Status, p_UserID)
    RETURNING RequestID INTO io_RequestID;
  END IF;
  UPDATE Accounts SET BankAccountRequestID = io_RequestID WHERE AccountID = p_AccountID;
END $$;

-- "GetBankAccountRequest" (@in_RequestID).
CREATE OR REPLACE FUNCTION GetBankAccountRequest(p_RequestID integer) RETURNS SETOF BankAccountRequests
LANGUAGE sql STABLE AS $$
  SELECT * FROM BankAccountRequests r WHERE r.RequestID = $1
$$;

-- "GetPendingBankAccountRequests" -> the requests not yet answered (Status 0).
CREATE OR REPLACE FUNCTION GetPendingBankAccountRequests() RETURNS SETOF BankAccountRequests
LANGUAGE sql STABLE AS $$
  SELECT * FROM BankAccountRequests r WHERE r.Status = 0 ORDER BY r.SubmittedDate, r.RequestID
$$;

-- The transaction forms: "EXEC GetTransactionConfirmationToken" -> a new token for a transaction about to be written (scalar).
CREATE OR REPLACE FUNCTION GetTransactionConfirmationToken() RETURNS TABLE (TokenID integer)
LANGUAGE sql AS $$
  INSERT INTO GLTransactionConfirmations (Success) VALUES (false) RETURNING TCID
$$;

-- "EXEC GetTransactionConfirmationTokenFromID <TokenID>" -> 1 when the token's transaction was written (scalar).
CREATE OR REPLACE FUNCTION GetTransactionConfirmationTokenFromID(p_TokenID integer) RETURNS TABLE (Confirmed integer)
LANGUAGE sql STABLE AS $$
  SELECT coalesce((SELECT CASE WHEN t.Success THEN 1 ELSE 0 END FROM GLTransactionConfirmations t WHERE t.TCID = $1), 0)
$$;

-- GL, frmBankTransfer, frmMultiJEs: "EXEC FinalizeTransactionConfirmation <TokenID>" marks the token's transaction written.
CREATE OR REPLACE FUNCTION FinalizeTransactionConfirmation(p_TokenID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE GLTransactionConfirmations SET Success = true, ConfirmedDate = LOCALTIMESTAMP WHERE TCID = $1
$$;

-- Transaction accounts: "GetSystemTAccts" -> TAcctID, SystemTAcctID of the accounts the system keys.
CREATE OR REPLACE FUNCTION GetSystemTAccts() RETURNS TABLE (TAcctID integer, SystemTAcctID varchar)
LANGUAGE sql STABLE AS $$
  SELECT t.TAcctID, t.SystemTAcctID::varchar FROM TransactionAccounts t WHERE coalesce(t.SystemTAcctID, '') <> '' AND NOT t.IsDeleted ORDER BY t.TAcctID
$$;

-- Template.LoadStats: "EXEC GetTemplateStats <TemplateID>" -> LastDate, Count of the letters printed from it.
CREATE OR REPLACE FUNCTION GetTemplateStats(p_TemplateID integer) RETURNS TABLE (LastDate timestamp, Count integer)
LANGUAGE sql STABLE AS $$
  SELECT max(p.DatePrinted), count(*)::integer FROM PrintedDocuments p WHERE p.TemplateID = $1 AND NOT p.IsDeleted
$$;

-- Billing: "GetTotalSQFootage" (@ClientID, @BillingRecordID) -> the billable square feet of the client's homes (scalar).
CREATE OR REPLACE FUNCTION GetTotalSQFootage(p_ClientID integer, p_BillingRecordID integer) RETURNS TABLE (TotalSQFT integer)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(sum(u.BillableSQFT), 0)::integer FROM Units u WHERE u.ClientID = $1 AND NOT u.IsDeleted AND NOT u.InActive
$$;

-- ACHPaymentPlan: "EXEC GetOneTimeACHPaymentStatus <ACHPaymentPlanID>" -> the one-time plan's draft status (scalar).
CREATE OR REPLACE FUNCTION GetOneTimeACHPaymentStatus(p_PlanID integer) RETURNS TABLE (OneTimeStatus integer)
LANGUAGE sql STABLE AS $$
  SELECT coalesce((SELECT p.OneTimeStatus FROM ACHPaymentPlans p WHERE p.ACHPaymentPlanID = $1), 0)
$$;

-- ARTransaction.Post (refund): "GetPaymentCostCenterForRefund" (@ARTransPaymentID) -> the payment's cost center (scalar).
CREATE OR REPLACE FUNCTION GetPaymentCostCenterForRefund(p_ARTransPaymentID integer) RETURNS TABLE (CostCenterID integer)
LANGUAGE sql STABLE AS $$
  SELECT coalesce((SELECT a.CCID FROM ARTransactions a WHERE a.ARTransactionID = $1), 0)
$$;

-- Violation letters: "EXEC GetUnitAccountViolationLetterHold <UnitAccountID>" -> 1 when the account's
-- violation letters are held (scalar).
CREATE OR REPLACE FUNCTION GetUnitAccountViolationLetterHold(p_UnitAccountID integer) RETURNS TABLE (LetterHold integer)
LANGUAGE sql STABLE AS $$
  SELECT coalesce((SELECT CASE WHEN ua.ViolationLetterHold THEN 1 ELSE 0 END FROM UnitAccounts ua WHERE ua.UnitAccountID = $1), 0)
$$;

-- Violation.MassAdvance: "GetMassViolationAdvancementProperties" (@ViolationID) -> the client's compliance
-- posting code with its cost centers and transaction account (ClientCCID, GroupCCID, ClientTAID).
CREATE OR REPLACE FUNCTION GetMassViolationAdvancementProperties(p_ViolationID integer) RETURNS TABLE (PostingCodeID integer, PostingCode varchar,
  LineItemDescription varchar, DescriptionOfUse text, ACHFlag boolean, DebitGLAcctID integer, CreditGLAcctID integer, Type integer,
  CostCenterID integer, ClientID integer, Precedence integer, LockBoxFlag boolean, LockboxCode varchar, AutoApplyFlag boolean,
  ClientCCID integer, GroupCCID integer, ClientTAID integer)
LANGUAGE sql STABLE AS $$
  SELECT pc.PostingCodeID, pc.PostingCode::varchar, pc.LineItemDescription::varchar, pc.DescriptionOfUse::text, pc.ACHFlag, pc.DebitGLAcctID, pc.CreditGLAcctID,
         pc.Type, pc.CostCenterID, pc.ClientID, pc.Precedence, pc.LockBoxFlag, pc.LockboxCode::varchar, pc.AutoApplyFlag,
         c.ComplianceCostCenterID, 0, c.ComplianceTransactionAccountID
  FROM Violations v JOIN Clients c ON c.ClientID = v.ClientID JOIN PostingCodes pc ON pc.PostingCodeID = c.CompliancePostingCodeID
  WHERE v.ViolationID = $1
$$;

-- Vehicle.Save: "SaveVehicle" (@NewID out) adds or changes a vehicle of an account.
CREATE OR REPLACE FUNCTION SaveVehicle(p_VehicleID integer, p_UnitAccountID integer, p_ContactID integer, p_NameOption integer, p_FamilyMemberID integer, p_PrimaryUserName varchar, p_Make varchar, p_Model varchar, p_Year integer, p_Color varchar, p_License varchar, p_State varchar, p_ParkingSpace varchar, p_Sticker varchar, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_VehicleID, 0) > 0 THEN
    UPDATE Vehicles SET UnitAccountID = p_UnitAccountID, ContactID = p_ContactID, NameOption = p_NameOption, FamilyMemberID = p_FamilyMemberID, PrimaryUserName = p_PrimaryUserName, Make = p_Make, Model = p_Model, Year = p_Year, Color = p_Color, License = p_License, State = p_State, ParkingSpace = p_ParkingSpace, Sticker = p_Sticker WHERE VehicleID = p_VehicleID;
    NewID := p_VehicleID;
  ELSE
    INSERT INTO Vehicles (UnitAccountID, ContactID, NameOption, FamilyMemberID, PrimaryUserName, Make, Model, Year, Color, License, State, ParkingSpace, Sticker)
    VALUES (p_UnitAccountID, p_ContactID, p_NameOption, p_FamilyMemberID, p_PrimaryUserName, p_Make, p_Model, p_Year, p_Color, p_License, p_State, p_ParkingSpace, p_Sticker) RETURNING VehicleID INTO NewID;
  END IF;
END $$;

-- ViolationAction, ProblemAction: "SaveActionPDocLink" (@RefType, @RefID, @ActionDate, @PDocID, @UserID) ties a
-- printed letter to the action.
CREATE OR REPLACE FUNCTION SaveActionPDocLink(p_RefType integer, p_RefID integer, p_ActionDate timestamp, p_PDocID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO ActionPDocLinks (RefType, RefID, ActionDate, PDocID) VALUES ($1, $2, $3, $4)
$$;

-- MutualPay, the AP partner: "SaveApPartnerProviderToken" (@PartnerProvider, @Token, @ExpirationDate).
CREATE OR REPLACE FUNCTION SaveApPartnerProviderToken(p_PartnerProvider varchar, p_Token varchar, p_ExpirationDate timestamp) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM ApPartnerProviderTokens WHERE PartnerProvider = $1;
  INSERT INTO ApPartnerProviderTokens (PartnerProvider, Token, ExpirationDate) VALUES ($1, $2, $3);
$$;

-- "GetApPartnerProviderToken" (@PartnerProvider) -> the provider's Token (ENCRYPT64 form) and its expiry.
CREATE OR REPLACE FUNCTION GetApPartnerProviderToken(p_PartnerProvider varchar) RETURNS SETOF ApPartnerProviderTokens
LANGUAGE sql STABLE AS $$
  SELECT * FROM ApPartnerProviderTokens t WHERE t.PartnerProvider = $1
$$;

-- DelinquencyAction: "SaveDelinquencyActionLink" (@DelinquencyActionID, @DelinquencyID).
CREATE OR REPLACE FUNCTION SaveDelinquencyActionLink(p_DelinquencyActionID integer, p_DelinquencyID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO LinkActionToDelinquency (DelinquencyActionID, DelinquencyID) VALUES ($1, $2) ON CONFLICT DO NOTHING
$$;

-- DelinquencyProcess: "SaveDelinquencyProcessOrder" (@DelinquencyProcessID, @ProcessOrder).
CREATE OR REPLACE FUNCTION SaveDelinquencyProcessOrder(p_ProcessID integer, p_ProcessOrder integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE DelinquencyProcesses SET ProcessOrder = $2 WHERE ProcessID = $1
$$;

-- DelinquencyProcess: "EXEC SaveDelinquencyStageDisplayOrder <StageID>, <Order>, <UserID>".
CREATE OR REPLACE FUNCTION SaveDelinquencyStageDisplayOrder(p_StageID integer, p_DisplayOrder integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE DelinquencyStages SET DisplayOrder = $2 WHERE StageID = $1
$$;

-- EmployeeAssignmentsToObject.Save: "EXEC SaveEmployeeAssignment <AssignmentType>, <RefType>, <RefID>, <ID>,
-- <EmployeeID>, <UserID>" -> the assignment's ID (scalar); no employee (0) takes the assignment back.
CREATE OR REPLACE FUNCTION SaveEmployeeAssignment(p_AssignmentType integer, p_RefType integer, p_RefID integer, p_ID integer, p_EmployeeID integer, p_UserID integer)
RETURNS TABLE (AssignmentID integer)
LANGUAGE plpgsql AS $$
DECLARE v integer := coalesce(nullif(p_ID, 0), (SELECT a.AssignmentID FROM EmployeeAssignments a WHERE a.AssignmentType = p_AssignmentType AND a.RefType = p_RefType
                                                 AND a.RefID = p_RefID AND NOT a.IsDeleted ORDER BY a.AssignmentID DESC LIMIT 1));
BEGIN
  IF v IS NOT NULL THEN
    UPDATE EmployeeAssignments SET EmployeeID = coalesce(p_EmployeeID, 0), IsDeleted = coalesce(p_EmployeeID, 0) = 0 WHERE EmployeeAssignments.AssignmentID = v;
  ELSIF coalesce(p_EmployeeID, 0) > 0 THEN
    INSERT INTO EmployeeAssignments (AssignmentType, RefType, RefID, EmployeeID) VALUES (p_AssignmentType, p_RefType, p_RefID, p_EmployeeID) RETURNING EmployeeAssignments.AssignmentID INTO v;
  END IF;
  RETURN QUERY SELECT coalesce(v, 0);
END $$;

-- CaliberVersion.Save: "SaveVersion" (@VersionNumber, @VersionDate, @URL).
CREATE OR REPLACE FUNCTION SaveVersion(p_VersionNumber varchar, p_VersionDate timestamp, p_URL varchar) RETURNS void
LANGUAGE sql AS $$
  UPDATE Versions SET VersionDate = $2, URL = $3 WHERE VersionNumber = $1;
  INSERT INTO Versions (VersionNumber, VersionDate, URL) SELECT $1, $2, $3 WHERE NOT EXISTS (SELECT 1 FROM Versions v WHERE v.VersionNumber = $1);
$$;

-- Violation: "SaveViolationStatus" (@ViolationID, @Status, @UserID).
CREATE OR REPLACE FUNCTION SaveViolationStatus(p_ViolationID integer, p_Status integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Violations SET Status = $2 WHERE ViolationID = $1
$$;

-- PassBadgeKey: "EXEC SavePassBadgeKeyType '<TypeName>'" -> the type's ID (scalar), added when new.
CREATE OR REPLACE FUNCTION SavePassBadgeKeyType(p_TypeName varchar) RETURNS TABLE (TypeID integer)
LANGUAGE plpgsql AS $$
DECLARE v integer := (SELECT t.TypeID FROM PassBadgeKeyTypes t WHERE lower(t.TypeName) = lower(p_TypeName) LIMIT 1);
BEGIN
  IF v IS NULL THEN INSERT INTO PassBadgeKeyTypes (TypeName) VALUES (p_TypeName) RETURNING PassBadgeKeyTypes.TypeID INTO v; END IF;
  RETURN QUERY SELECT v;
END $$;

-- MatterType: "EXEC SaveiColligoMatterType <iColligoMatterID>, '<MatterType>', <FirmID>" -> the matter type's ID (scalar).
CREATE OR REPLACE FUNCTION SaveiColligoMatterType(p_iColligoMatterID integer, p_MatterType varchar, p_FirmID integer) RETURNS TABLE (MatterTypeID integer)
LANGUAGE plpgsql AS $$
DECLARE v integer := (SELECT t.MatterTypeID FROM iColligoMatterTypes t WHERE t.iColligoMatterID = p_iColligoMatterID AND t.FirmID = p_FirmID LIMIT 1);
BEGIN
  IF v IS NULL THEN
    INSERT INTO iColligoMatterTypes (iColligoMatterID, MatterType, FirmID) VALUES (p_iColligoMatterID, p_MatterType, p_FirmID) RETURNING iColligoMatterTypes.MatterTypeID INTO v;
  ELSE
    UPDATE iColligoMatterTypes SET MatterType = p_MatterType WHERE iColligoMatterTypes.MatterTypeID = v;
  END IF;
  RETURN QUERY SELECT v;
END $$;

-- The firm settings: "EXEC SaveiColligoFirmStageSetting ?, ?, ?, ?, ?, ?" (ClientID, FirmID, StageID, MatterTypeID,
-- Title, LongDescription) adds or replaces the client's setting for the stage.
CREATE OR REPLACE FUNCTION SaveiColligoFirmStageSetting(p_ClientID integer, p_FirmID integer, p_StageID integer, p_MatterTypeID integer, p_Title text, p_LongDescription text)
RETURNS void
LANGUAGE sql AS $$
  DELETE FROM iColligoFirmStageSettings WHERE ClientID = $1 AND StageID = $3;
  INSERT INTO iColligoFirmStageSettings (ClientID, FirmID, StageID, MatterTypeID, Title, LongDescription) VALUES ($1, $2, $3, $4, $5, $6);
$$;

-- DocumentXXX, the letters: "UpdateDocumentTemplateID" (@DocumentID, @TemplateID).
CREATE OR REPLACE FUNCTION UpdateDocumentTemplateID(p_DocumentID integer, p_TemplateID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Documents SET TemplateID = $2 WHERE DocumentID = $1
$$;

-- BankBatch.Delete: "EXEC DeleteBankBatch <ID>, <UserID>".
CREATE OR REPLACE FUNCTION DeleteBankBatch(p_ID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM BankBatches WHERE BankBatchID = $1
$$;

-- ===== The remaining saves =====

-- LockboxRecord: "SaveLockboxRecord" (@NewID out) adds or changes a row of LockboxRecords.
CREATE OR REPLACE FUNCTION SaveLockboxRecord(p_RecordID integer, p_BatchID integer, p_BankBatchID integer, p_ParentID bigint, p_UnitAccountID integer, p_ItemAmount numeric, p_PostingDate timestamp, p_Description text, p_RefNumber varchar, p_PostingCodeID integer, p_ARTransactionID integer, p_Matched boolean, p_Posted boolean, p_DoNotProcess boolean, p_Source integer, p_ExtraData text, p_ExternalID bigint, p_BankPrimaryKey bigint, p_BankDataType integer, p_BankDataSource varchar, p_MatchType varchar, p_BankAccountNumber bigint, p_ErrorMessage text, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_RecordID, 0) > 0 THEN
    UPDATE LockboxRecords SET BatchID = p_BatchID, BankBatchID = p_BankBatchID, ParentID = p_ParentID, UnitAccountID = p_UnitAccountID, ItemAmount = p_ItemAmount, PostingDate = p_PostingDate, Description = p_Description, RefNumber = p_RefNumber, PostingCodeID = p_PostingCodeID, ARTransactionID = p_ARTransactionID, Matched = p_Matched, Posted = p_Posted, DoNotProcess = p_DoNotProcess, Source = p_Source, ExtraData = p_ExtraData, ExternalID = p_ExternalID, BankPrimaryKey = p_BankPrimaryKey, BankDataType = p_BankDataType, BankDataSource = p_BankDataSource, MatchType = p_MatchType, BankAccountNumber = p_BankAccountNumber, ErrorMessage = p_ErrorMessage WHERE RecordID = p_RecordID;
    NewID := p_RecordID;
  ELSE
    INSERT INTO LockboxRecords (BatchID, BankBatchID, ParentID, UnitAccountID, ItemAmount, PostingDate, Description, RefNumber, PostingCodeID, ARTransactionID, Matched, Posted, DoNotProcess, Source, ExtraData, ExternalID, BankPrimaryKey, BankDataType, BankDataSource, MatchType, BankAccountNumber, ErrorMessage)
    VALUES (p_BatchID, p_BankBatchID, p_ParentID, p_UnitAccountID, p_ItemAmount, p_PostingDate, p_Description, p_RefNumber, p_PostingCodeID, p_ARTransactionID, p_Matched, p_Posted, p_DoNotProcess, p_Source, p_ExtraData, p_ExternalID, p_BankPrimaryKey, p_BankDataType, p_BankDataSource, p_MatchType, p_BankAccountNumber, p_ErrorMessage) RETURNING RecordID INTO NewID;
  END IF;
END $$;

-- EmailAlertsXXX: "SaveEmailAlert" (@NewID out) adds or changes a row of EmailAlerts.
CREATE OR REPLACE FUNCTION SaveEmailAlert(p_AlertID integer, p_Sender varchar, p_DisplayName varchar, p_ReplyTo varchar, p_Priority integer, p_ReturnReceipt boolean, p_Subject varchar, p_Body text, p_ToSuccess text, p_ToFailed text, p_SMTPServer varchar, p_AuthorName varchar, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_AlertID, 0) > 0 THEN
    UPDATE EmailAlerts SET Sender = p_Sender, DisplayName = p_DisplayName, ReplyTo = p_ReplyTo, Priority = p_Priority, ReturnReceipt = p_ReturnReceipt, Subject = p_Subject, Body = p_Body, ToSuccess = p_ToSuccess, ToFailed = p_ToFailed, SMTPServer = p_SMTPServer, AuthorName = p_AuthorName WHERE AlertID = p_AlertID;
    NewID := p_AlertID;
  ELSE
    INSERT INTO EmailAlerts (Sender, DisplayName, ReplyTo, Priority, ReturnReceipt, Subject, Body, ToSuccess, ToFailed, SMTPServer, AuthorName)
    VALUES (p_Sender, p_DisplayName, p_ReplyTo, p_Priority, p_ReturnReceipt, p_Subject, p_Body, p_ToSuccess, p_ToFailed, p_SMTPServer, p_AuthorName) RETURNING AlertID INTO NewID;
  END IF;
END $$;

-- CheckSetting: "SaveCheckSetting" (@NewID out) adds or changes a row of CheckSettings; a layout saved as default is the
-- only default.
CREATE OR REPLACE FUNCTION SaveCheckSetting(p_CheckSettingID integer, p_Name varchar, p_IsDefault boolean, p_Position integer, p_Dimensions integer, p_Logo boolean, p_ClientName boolean, p_Phone boolean, p_UpperSigLine boolean, p_LowerSigLine boolean, p_UpperSig boolean, p_LowerSig boolean, p_Center boolean, p_MICRAmount boolean, p_Memo boolean, p_Address boolean, p_ClientNameFontName varchar, p_ClientNameFontStyle integer, p_ClientNameFontSize real, p_ClientPhoneFontName varchar, p_ClientPhoneFontStyle integer, p_ClientPhoneFontSize real, p_ClientAddressFontName varchar, p_ClientAddressFontStyle integer, p_ClientAddressFontSize real, p_CheckNumberFontName varchar, p_CheckNumberFontStyle integer, p_CheckNumberFontSize real, p_DateFontName varchar, p_DateFontStyle integer, p_DateFontSize real, p_AddresseeFontName varchar, p_AddresseeFontStyle integer, p_AddresseeFontSize real, p_AmountFontName varchar, p_AmountFontStyle integer, p_AmountFontSize real, p_AmountTextFontName varchar, p_AmountTextFontStyle integer, p_AmountTextFontSize real, p_MailingAddressFontName varchar, p_MailingAddressFontStyle integer, p_MailingAddressFontSize real, p_MemoFontName varchar, p_MemoFontStyle integer, p_MemoFontSize real, p_PayeeUpperCase boolean, p_HeaderFontName varchar, p_HeaderFontStyle integer, p_HeaderFontSize real, p_RowsFontName varchar, p_RowsFontStyle integer, p_RowsFontSize real, p_Headers text, p_Rows text, p_dy integer, p_UsePrePrintedCheckStock boolean, p_ReturnAddressLeft integer, p_ReturnAddressTop integer, p_UserID integer, p_AddresseeUpDown integer, p_AddresseeLeftRight integer, p_WrittenAmountUpDown integer, p_WrittenAmountLeftRight integer, p_VoidCheckAFter boolean, p_VoidCheckAfterText varchar, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_CheckSettingID, 0) > 0 THEN
    UPDATE CheckSettings SET Name = p_Name, IsDefault = p_IsDefault, Position = p_Position, Dimensions = p_Dimensions, Logo = p_Logo, ClientName = p_ClientName, Phone = p_Phone, UpperSigLine = p_UpperSigLine, LowerSigLine = p_LowerSigLine, UpperSig = p_UpperSig, LowerSig = p_LowerSig, Center = p_Center, MICRAmount = p_MICRAmount, Memo = p_Memo, Address = p_Address, ClientNameFontName = p_ClientNameFontName, ClientNameFontStyle = p_ClientNameFontStyle, ClientNameFontSize = p_ClientNameFontSize, ClientPhoneFontName = p_ClientPhoneFontName, ClientPhoneFontStyle = p_ClientPhoneFontStyle, ClientPhoneFontSize = p_ClientPhoneFontSize, ClientAddressFontName = p_ClientAddressFontName, ClientAddressFontStyle = p_ClientAddressFontStyle, ClientAddressFontSize = p_ClientAddressFontSize, CheckNumberFontName = p_CheckNumberFontName, CheckNumberFontStyle = p_CheckNumberFontStyle, CheckNumberFontSize = p_CheckNumberFontSize, DateFontName = p_DateFontName, DateFontStyle = p_DateFontStyle, DateFontSize = p_DateFontSize, AddresseeFontName = p_AddresseeFontName, AddresseeFontStyle = p_AddresseeFontStyle, AddresseeFontSize = p_AddresseeFontSize, AmountFontName = p_AmountFontName, AmountFontStyle = p_AmountFontStyle, AmountFontSize = p_AmountFontSize, AmountTextFontName = p_AmountTextFontName, AmountTextFontStyle = p_AmountTextFontStyle, AmountTextFontSize = p_AmountTextFontSize, MailingAddressFontName = p_MailingAddressFontName, MailingAddressFontStyle = p_MailingAddressFontStyle, MailingAddressFontSize = p_MailingAddressFontSize, MemoFontName = p_MemoFontName, MemoFontStyle = p_MemoFontStyle, MemoFontSize = p_MemoFontSize, PayeeUpperCase = p_PayeeUpperCase, HeaderFontName = p_HeaderFontName, HeaderFontStyle = p_HeaderFontStyle, HeaderFontSize = p_HeaderFontSize, RowsFontName = p_RowsFontName, RowsFontStyle = p_RowsFontStyle, RowsFontSize = p_RowsFontSize, Headers = p_Headers, Rows = p_Rows, dy = p_dy, UsePrePrintedCheckStock = p_UsePrePrintedCheckStock, ReturnAddressLeft = p_ReturnAddressLeft, ReturnAddressTop = p_ReturnAddressTop, AddresseeUpDown = p_AddresseeUpDown, AddresseeLeftRight = p_AddresseeLeftRight, WrittenAmountUpDown = p_WrittenAmountUpDown, WrittenAmountLeftRight = p_WrittenAmountLeftRight, VoidCheckAFter = p_VoidCheckAFter, VoidCheckAfterText = p_VoidCheckAfterText WHERE CheckSettingID = p_CheckSettingID;
    NewID := p_CheckSettingID;
  ELSE
    INSERT INTO CheckSettings (Name, IsDefault, Position, Dimensions, Logo, ClientName, Phone, UpperSigLine, LowerSigLine, UpperSig, LowerSig, Center, MICRAmount, Memo, Address, ClientNameFontName, ClientNameFontStyle, ClientNameFontSize, ClientPhoneFontName, ClientPhoneFontStyle, ClientPhoneFontSize, ClientAddressFontName, ClientAddressFontStyle, ClientAddressFontSize, CheckNumberFontName, CheckNumberFontStyle, CheckNumberFontSize, DateFontName, DateFontStyle, DateFontSize, AddresseeFontName, AddresseeFontStyle, AddresseeFontSize, AmountFontName, AmountFontStyle, AmountFontSize, AmountTextFontName, AmountTextFontStyle, AmountTextFontSize, MailingAddressFontName, MailingAddressFontStyle, MailingAddressFontSize, MemoFontName, MemoFontStyle, MemoFontSize, PayeeUpperCase, HeaderFontName, HeaderFontStyle, HeaderFontSize, RowsFontName, RowsFontStyle, RowsFontSize, Headers, Rows, dy, UsePrePrintedCheckStock, ReturnAddressLeft, ReturnAddressTop, AddresseeUpDown, AddresseeLeftRight, WrittenAmountUpDown, WrittenAmountLeftRight, VoidCheckAFter, VoidCheckAfterText)
    VALUES (p_Name, p_IsDefault, p_Position, p_Dimensions, p_Logo, p_ClientName, p_Phone, p_UpperSigLine, p_LowerSigLine, p_UpperSig, p_LowerSig, p_Center, p_MICRAmount, p_Memo, p_Address, p_ClientNameFontName, p_ClientNameFontStyle, p_ClientNameFontSize, p_ClientPhoneFontName, p_ClientPhoneFontStyle, p_ClientPhoneFontSize, p_ClientAddressFontName, p_ClientAddressFontStyle, p_ClientAddressFontSize, p_CheckNumberFontName, p_CheckNumberFontStyle, p_CheckNumberFontSize, p_DateFontName, p_DateFontStyle, p_DateFontSize, p_AddresseeFontName, p_AddresseeFontStyle, p_AddresseeFontSize, p_AmountFontName, p_AmountFontStyle, p_AmountFontSize, p_AmountTextFontName, p_AmountTextFontStyle, p_AmountTextFontSize, p_MailingAddressFontName, p_MailingAddressFontStyle, p_MailingAddressFontSize, p_MemoFontName, p_MemoFontStyle, p_MemoFontSize, p_PayeeUpperCase, p_HeaderFontName, p_HeaderFontStyle, p_HeaderFontSize, p_RowsFontName, p_RowsFontStyle, p_RowsFontSize, p_Headers, p_Rows, p_dy, p_UsePrePrintedCheckStock, p_ReturnAddressLeft, p_ReturnAddressTop, p_AddresseeUpDown, p_AddresseeLeftRight, p_WrittenAmountUpDown, p_WrittenAmountLeftRight, p_VoidCheckAFter, p_VoidCheckAfterText) RETURNING CheckSettingID INTO NewID;
  END IF;
  IF p_IsDefault THEN
    UPDATE CheckSettings SET IsDefault = false WHERE IsDefault AND CheckSettingID <> NewID;
  END IF;
END $$;

-- CFType: "SaveClientCustomField" (@NewID out) adds or changes a row of CFTypes.
CREATE OR REPLACE FUNCTION SaveClientCustomField(p_ID integer, p_CFDisplayName text, p_CFTemplateCode varchar, p_CFDataType integer, p_CFSearchCategoryID integer, p_CFLinkID integer, p_ClientID integer, p_CFTargetRefTypeID integer, p_IsDeleted boolean, p_FSI boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_ID, 0) > 0 THEN
    UPDATE CFTypes SET CFDisplayName = p_CFDisplayName, CFTemplateCode = p_CFTemplateCode, CFDataType = p_CFDataType, CFSearchCategoryID = p_CFSearchCategoryID, CFLinkID = p_CFLinkID, ClientID = p_ClientID, CFTargetRefTypeID = p_CFTargetRefTypeID, IsDeleted = p_IsDeleted, FSI = p_FSI WHERE ID = p_ID;
    NewID := p_ID;
  ELSE
    INSERT INTO CFTypes (CFDisplayName, CFTemplateCode, CFDataType, CFSearchCategoryID, CFLinkID, ClientID, CFTargetRefTypeID, IsDeleted, FSI)
    VALUES (p_CFDisplayName, p_CFTemplateCode, p_CFDataType, p_CFSearchCategoryID, p_CFLinkID, p_ClientID, p_CFTargetRefTypeID, p_IsDeleted, p_FSI) RETURNING ID INTO NewID;
  END IF;
END $$;

-- DelinquencyFeeOverride: "SaveDelinquencyStageFeeOverride" (@NewID out) adds or changes a row of DelinquencyStageFeeOverrides
-- (its Percentage flag kept as 1/0 in that table's numeric column).
CREATE OR REPLACE FUNCTION SaveDelinquencyStageFeeOverride(p_OverrideID integer, p_ClientID integer, p_FeeID integer, p_Amount numeric, p_Percentage boolean, p_PercentageAmount numeric, p_Included boolean, p_IsDeleted boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_OverrideID, 0) > 0 THEN
    UPDATE DelinquencyStageFeeOverrides SET ClientID = p_ClientID, FeeID = p_FeeID, Amount = p_Amount, Percentage = p_Percentage::integer, PercentageAmount = p_PercentageAmount, Included = p_Included, IsDeleted = p_IsDeleted WHERE OverrideID = p_OverrideID;
    NewID := p_OverrideID;
  ELSE
    INSERT INTO DelinquencyStageFeeOverrides (ClientID, FeeID, Amount, Percentage, PercentageAmount, Included, IsDeleted)
    VALUES (p_ClientID, p_FeeID, p_Amount, p_Percentage::integer, p_PercentageAmount, p_Included, p_IsDeleted) RETURNING OverrideID INTO NewID;
  END IF;
END $$;

-- BillingRecord: "SaveBillingRecord" (@NewID out) adds or changes a row of BillingRecords.
CREATE OR REPLACE FUNCTION SaveBillingRecord(p_BillingRecordID integer, p_ClientID integer, p_Name varchar, p_PostingCodeID integer, p_Description text, p_Amount numeric, p_CalcType integer, p_PostingDay integer, p_Frequency integer, p_StartDate timestamp, p_EndDate timestamp, p_ACH boolean, p_CostCenterID integer, p_BilledItemType integer, p_RecordNumber integer, p_AppendFrequency integer, p_AssetTypeID integer, p_TacctID integer, p_RegularAssessment boolean, p_SpecialAssessment boolean, p_Rounding integer, p_RentalBRType integer, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_BillingRecordID, 0) > 0 THEN
    UPDATE BillingRecords SET ClientID = p_ClientID, Name = p_Name, PostingCodeID = p_PostingCodeID, Description = p_Description, Amount = p_Amount, CalcType = p_CalcType, PostingDay = p_PostingDay, Frequency = p_Frequency, StartDate = p_StartDate, EndDate = p_EndDate, ACH = p_ACH, CostCenterID = p_CostCenterID, BilledItemType = p_BilledItemType, RecordNumber = p_RecordNumber, AppendFrequency = p_AppendFrequency, AssetTypeID = p_AssetTypeID, TacctID = p_TacctID, RegularAssessment = p_RegularAssessment, SpecialAssessment = p_SpecialAssessment, Rounding = p_Rounding, RentalBRType = p_RentalBRType WHERE BillingRecordID = p_BillingRecordID;
    NewID := p_BillingRecordID;
  ELSE
    INSERT INTO BillingRecords (ClientID, Name, PostingCodeID, Description, Amount, CalcType, PostingDay, Frequency, StartDate, EndDate, ACH, CostCenterID, BilledItemType, RecordNumber, AppendFrequency, AssetTypeID, TacctID, RegularAssessment, SpecialAssessment, Rounding, RentalBRType)
    VALUES (p_ClientID, p_Name, p_PostingCodeID, p_Description, p_Amount, p_CalcType, p_PostingDay, p_Frequency, p_StartDate, p_EndDate, p_ACH, p_CostCenterID, p_BilledItemType, p_RecordNumber, p_AppendFrequency, p_AssetTypeID, p_TacctID, p_RegularAssessment, p_SpecialAssessment, p_Rounding, p_RentalBRType) RETURNING BillingRecordID INTO NewID;
  END IF;
END $$;

-- MaintenanceCompanyInvoice: "SaveMaintenanceCompanyInvoice" (@NewID out) adds or changes a row of MaintenanceCompanyInvoices.
CREATE OR REPLACE FUNCTION SaveMaintenanceCompanyInvoice(p_MCInvoiceID integer, p_ClientID integer, p_CaliberInvoiceID integer, p_ProblemID integer, p_InvoiceNumber varchar, p_InvoiceDate timestamp, p_Amount numeric, p_DueDate timestamp, p_Description text, p_EmployeeID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_MCInvoiceID, 0) > 0 THEN
    UPDATE MaintenanceCompanyInvoices SET ClientID = p_ClientID, CaliberInvoiceID = p_CaliberInvoiceID, ProblemID = p_ProblemID, InvoiceNumber = p_InvoiceNumber, InvoiceDate = p_InvoiceDate, Amount = p_Amount, DueDate = p_DueDate, Description = p_Description, EmployeeID = p_EmployeeID WHERE MCInvoiceID = p_MCInvoiceID;
    NewID := p_MCInvoiceID;
  ELSE
    INSERT INTO MaintenanceCompanyInvoices (ClientID, CaliberInvoiceID, ProblemID, InvoiceNumber, InvoiceDate, Amount, DueDate, Description, EmployeeID)
    VALUES (p_ClientID, p_CaliberInvoiceID, p_ProblemID, p_InvoiceNumber, p_InvoiceDate, p_Amount, p_DueDate, p_Description, p_EmployeeID) RETURNING MCInvoiceID INTO NewID;
  END IF;
END $$;

-- MaintenanceCompanyInvoiceLineItem: "SaveMaintenanceCompanyInvoiceLineItem" (@NewID out) adds or changes a row of MaintenanceCompanyInvoiceLineItems.
CREATE OR REPLACE FUNCTION SaveMaintenanceCompanyInvoiceLineItem(p_MCLineItemID integer, p_MCInvoiceID integer, p_CaliberLineItemID integer, p_CategoryID integer, p_Code varchar, p_Amount numeric, p_AmountPer numeric, p_Quanity numeric, p_Description text, p_TaxAmount numeric, p_Type integer, p_EmployeeID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_MCLineItemID, 0) > 0 THEN
    UPDATE MaintenanceCompanyInvoiceLineItems SET MCInvoiceID = p_MCInvoiceID, CaliberLineItemID = p_CaliberLineItemID, CategoryID = p_CategoryID, Code = p_Code, Amount = p_Amount, AmountPer = p_AmountPer, Quanity = p_Quanity, Description = p_Description, TaxAmount = p_TaxAmount, Type = p_Type, EmployeeID = p_EmployeeID WHERE MCLineItemID = p_MCLineItemID;
    NewID := p_MCLineItemID;
  ELSE
    INSERT INTO MaintenanceCompanyInvoiceLineItems (MCInvoiceID, CaliberLineItemID, CategoryID, Code, Amount, AmountPer, Quanity, Description, TaxAmount, Type, EmployeeID)
    VALUES (p_MCInvoiceID, p_CaliberLineItemID, p_CategoryID, p_Code, p_Amount, p_AmountPer, p_Quanity, p_Description, p_TaxAmount, p_Type, p_EmployeeID) RETURNING MCLineItemID INTO NewID;
  END IF;
END $$;

-- TaxType: "SaveMaintenanceLocation" (@NewID out) adds or changes a row of MaintenanceLocations.
CREATE OR REPLACE FUNCTION SaveMaintenanceLocation(p_MLocID integer, p_Location varchar, p_SalesTax numeric, p_EmployeeID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_MLocID, 0) > 0 THEN
    UPDATE MaintenanceLocations SET Location = p_Location, SalesTax = p_SalesTax WHERE MLocID = p_MLocID;
    NewID := p_MLocID;
  ELSE
    INSERT INTO MaintenanceLocations (Location, SalesTax)
    VALUES (p_Location, p_SalesTax) RETURNING MLocID INTO NewID;
  END IF;
END $$;

-- WebComm: "SaveWebComm" (@NewID out) adds or changes a row of WebComms.
CREATE OR REPLACE FUNCTION SaveWebComm(p_WebCommID integer, p_ClientID integer, p_ItemType integer, p_LinkText text, p_SubjectLine text, p_Emails text, p_DisplayOrder integer, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_WebCommID, 0) > 0 THEN
    UPDATE WebComms SET ClientID = p_ClientID, ItemType = p_ItemType, LinkText = p_LinkText, SubjectLine = p_SubjectLine, Emails = p_Emails, DisplayOrder = p_DisplayOrder WHERE WebCommID = p_WebCommID;
    NewID := p_WebCommID;
  ELSE
    INSERT INTO WebComms (ClientID, ItemType, LinkText, SubjectLine, Emails, DisplayOrder)
    VALUES (p_ClientID, p_ItemType, p_LinkText, p_SubjectLine, p_Emails, p_DisplayOrder) RETURNING WebCommID INTO NewID;
  END IF;
END $$;

-- Division: "SaveDivision" (@NewID out) adds or changes a row of Divisions.
CREATE OR REPLACE FUNCTION SaveDivision(p_DivisionID integer, p_Name varchar, p_ParentID integer, p_DivisionType integer, p_MainModule integer, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_DivisionID, 0) > 0 THEN
    UPDATE Divisions SET Name = p_Name, ParentID = p_ParentID, DivisionType = p_DivisionType, MainModule = p_MainModule WHERE DivisionID = p_DivisionID;
    NewID := p_DivisionID;
  ELSE
    INSERT INTO Divisions (Name, ParentID, DivisionType, MainModule)
    VALUES (p_Name, p_ParentID, p_DivisionType, p_MainModule) RETURNING DivisionID INTO NewID;
  END IF;
END $$;

-- BankBatch: "SaveBankBatch" (@NewID out) adds or changes a row of BankBatches.
CREATE OR REPLACE FUNCTION SaveBankBatch(p_ID integer, p_BankBatchID integer, p_BatchDate timestamp, p_BankID integer, p_Success boolean, p_AttributeDataCount integer, p_TransactionCount integer, p_LockboxCheckCount integer, p_CheckCount integer, p_PaymentCount integer, p_StatementCount integer, p_LockboxSuccess boolean, p_TransactionSuccess boolean, p_StatementAlertSent boolean, p_Source integer, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE(p_ID, 0) > 0 THEN
    UPDATE BankBatches SET BatchDate = p_BatchDate, BankID = p_BankID, Success = p_Success, AttributeDataCount = p_AttributeDataCount, TransactionCount = p_TransactionCount, LockboxCheckCount = p_LockboxCheckCount, CheckCount = p_CheckCount, PaymentCount = p_PaymentCount, StatementCount = p_StatementCount, LockboxSuccess = p_LockboxSuccess, TransactionSuccess = p_TransactionSuccess, StatementAlertSent = p_StatementAlertSent, Source = p_Source WHERE BankBatchID = p_ID;
    NewID := p_ID;
  ELSE
    INSERT INTO BankBatches (BatchDate, BankID, Success, AttributeDataCount, TransactionCount, LockboxCheckCount, CheckCount, PaymentCount, StatementCount, LockboxSuccess, TransactionSuccess, StatementAlertSent, Source)
    VALUES (p_BatchDate, p_BankID, p_Success, p_AttributeDataCount, p_TransactionCount, p_LockboxCheckCount, p_CheckCount, p_PaymentCount, p_StatementCount, p_LockboxSuccess, p_TransactionSuccess, p_StatementAlertSent, p_Source) RETURNING BankBatchID INTO NewID;
  END IF;
END $$;

-- ===== Lockbox records, web links, deposit contributors, directory opt-outs =====

-- CommonFunctions.GetLockboxRecord: "LoadLockboxRecordByRecordID" (@in_RecordID).
CREATE OR REPLACE FUNCTION LoadLockboxRecordByRecordID(p_RecordID integer) RETURNS SETOF LockboxRecords
LANGUAGE sql STABLE AS $$
  SELECT * FROM LockboxRecords r WHERE r.RecordID = $1
$$;

-- CommonFunctions: "LoadLockboxRecordByExternalID" (@in_ExternalID) -> the records the bank's ID names.
CREATE OR REPLACE FUNCTION LoadLockboxRecordByExternalID(p_ExternalID integer) RETURNS SETOF LockboxRecords
LANGUAGE sql STABLE AS $$
  SELECT * FROM LockboxRecords r WHERE r.ExternalID = $1 AND NOT r.IsDeleted ORDER BY r.RecordID
$$;

-- CommonFunctions: "LoadLockboxRecordByAllianceTransactionID" (@in_TransactionID) -> the record the bank's
-- transaction key names.
CREATE OR REPLACE FUNCTION LoadLockboxRecordByAllianceTransactionID(p_TransactionID integer) RETURNS SETOF LockboxRecords
LANGUAGE sql STABLE AS $$
  SELECT * FROM LockboxRecords r WHERE r.BankPrimaryKey = $1 AND NOT r.IsDeleted ORDER BY r.RecordID
$$;

-- ClientWebSetting: "EXEC LoadWebComms <ClientID>, <UserType>" -> the client's web links for the user type.
CREATE OR REPLACE FUNCTION LoadWebComms(p_ClientID integer, p_UserType integer) RETURNS SETOF WebComms
LANGUAGE sql STABLE AS $$
  SELECT * FROM WebComms w WHERE w.ClientID = $1 AND w.ItemType = $2 AND NOT w.IsDeleted ORDER BY w.DisplayOrder, w.WebCommID
$$;

-- WebComm.SaveDisplayOrder: "SaveWebCommDO" (@WebCommID, @DisplayOrder).
CREATE OR REPLACE FUNCTION SaveWebCommDO(p_WebCommID integer, p_DisplayOrder integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE WebComms SET DisplayOrder = $2 WHERE WebCommID = $1
$$;

-- DepositContributor.Save: "EXEC SaveDepositContributor <DCID>, <DepositID>, <EmployeeID>".
CREATE OR REPLACE FUNCTION SaveDepositContributor(p_DCID integer, p_DepositID integer, p_EmployeeID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE DepositContributors SET DepositID = $2, EmployeeID = $3 WHERE DCID = $1 AND coalesce($1, 0) > 0;
  INSERT INTO DepositContributors (DepositID, EmployeeID) SELECT $2, $3
  WHERE coalesce($1, 0) <= 0 AND NOT EXISTS (SELECT 1 FROM DepositContributors d WHERE d.DepositID = $2 AND d.EmployeeID = $3);
$$;

-- DirectoryOptOutXXX.Delete: "DeleteDirectoryOptOut" (@ID, @RefType, @RefID, @ContactGroupID, @ColumnName,
-- @OptOutEntirely; @NewID out) removes the opt-out.
CREATE OR REPLACE FUNCTION DeleteDirectoryOptOut(p_ID integer, p_RefType integer, p_RefID integer, p_ContactGroupID integer, p_ColumnName varchar,
  p_OptOutEntirely boolean, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE DirectoryOptOuts SET IsDeleted = true
  WHERE (ID = p_ID AND coalesce(p_ID, 0) > 0)
     OR (coalesce(p_ID, 0) <= 0 AND RefType = p_RefType AND RefID = p_RefID AND ContactGroupID = p_ContactGroupID AND coalesce(ColumnName, '') = coalesce(p_ColumnName, ''));
  NewID := p_ID;
END $$;

-- CommonFunctions.SaveIntegrationPartner: "SaveIntegrationPartner" (@in_IntegrationPartnerID, @in_CompanyName, @in_BaseUrl,
-- @in_ClientID, @in_ClientSecret, @in_Token; the secrets in ENCRYPT64 form) adds or changes a partner.
CREATE OR REPLACE FUNCTION SaveIntegrationPartner(p_IntegrationPartnerID integer, p_CompanyName varchar, p_BaseUrl varchar, p_ClientID varchar,
  p_ClientSecret varchar, p_Token varchar) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE IntegrationPartners SET CompanyName = p_CompanyName, BaseUrl = p_BaseUrl, ClientID = p_ClientID, ClientSecret = p_ClientSecret, Token = p_Token
  WHERE IntegrationPartnerID = p_IntegrationPartnerID;
  IF NOT FOUND THEN
    INSERT INTO IntegrationPartners (CompanyName, BaseUrl, ClientID, ClientSecret, Token) VALUES (p_CompanyName, p_BaseUrl, p_ClientID, p_ClientSecret, p_Token);
  END IF;
END $$;

-- CommonFunctions.GetIntegrationPartner: "LoadIntegrationPartner" (@in_IntegrationPartnerID, @in_OverrideType) -> the partner.
CREATE OR REPLACE FUNCTION LoadIntegrationPartner(p_IntegrationPartnerID integer, p_OverrideType varchar) RETURNS TABLE (IntegrationPartnerID integer,
  CompanyName varchar, BaseUrl varchar, ClientID varchar, ClientSecret varchar, Token varchar, Visibility varchar, AllowEditCredentials boolean)
LANGUAGE sql STABLE AS $$
  SELECT p.IntegrationPartnerID, p.CompanyName::varchar, p.BaseUrl::varchar, p.ClientID::varchar, p.ClientSecret::varchar, p.Token::varchar,
         p.Visibility::varchar,
         p.AllowEditCredentials
  FROM IntegrationPartners p WHERE p.IntegrationPartnerID = $1
$$;

-- Reconciliation: "EXEC GetCheckClearedDate <AccountID>, <CheckNumber>, <Amount>" -> the date the check cleared the
-- bank (the reconciliation item that matches it), as text (scalar).
CREATE OR REPLACE FUNCTION GetCheckClearedDate(p_AccountID integer, p_CheckNumber varchar, p_Amount numeric) RETURNS TABLE (ClearedDate text)
LANGUAGE sql STABLE AS $$
  SELECT to_char(max(r.ClearedDate), 'MM/DD/YYYY') FROM AutoRecItems r WHERE r.AccountID = $1 AND r.CheckNumber = $2 AND r.CheckAmount = $3 AND NOT r.IsDeleted
$$;
CREATE OR REPLACE FUNCTION GetCheckClearedDate(p_AccountID integer, p_CheckNumber integer, p_Amount numeric) RETURNS TABLE (ClearedDate text)
LANGUAGE sql STABLE AS $$
  SELECT * FROM GetCheckClearedDate($1, $2::varchar, $3)
$$;

-- Lockbox: "EXEC GetELMENIAMgmtCoIDAssociationIDAndMemberID <ARTransactionID>" -> the bank's company ID, the
-- association's code and the member's account number of the payment.
CREATE OR REPLACE FUNCTION GetELMENIAMgmtCoIDAssociationIDAndMemberID(p_ARTransactionID integer) RETURNS TABLE (MgmtCoID varchar, AssociationID varchar, MemberID varchar)
LANGUAGE sql STABLE AS $$
  SELECT b.ELMENIAMgmtCoID::varchar, c.ClientCode::varchar, ua.AccountNumber::varchar
  FROM ARTransactions t JOIN Clients c ON c.ClientID = t.ClientID LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID
  LEFT JOIN Accounts a ON a.AccountID = t.DebitAccountID LEFT JOIN Banks b ON b.BankID = a.BankID
  WHERE t.ARTransactionID = $1
$$;

-- Lockbox: "EXEC GetELMENIADocument <ARTransactionID>, <DocumentType>" -> DocumentID of the payment's scanned items.
CREATE OR REPLACE FUNCTION GetELMENIADocument(p_ARTransactionID integer, p_DocumentType integer) RETURNS TABLE (DocumentID integer)
LANGUAGE sql STABLE AS $$
  SELECT d.DocumentID FROM Documents d WHERE d.ItemType = 21 AND d.ItemID = $1 AND d.DocType = $2 AND NOT d.IsDeleted ORDER BY d.DocumentID
$$;

-- RentalGroupUnitAccount: "EXEC LoadRentalGroupUnit <UnitAccountID>" -> the account with its owner's name, group and home.
CREATE OR REPLACE FUNCTION LoadRentalGroupUnit(p_UnitAccountID integer) RETURNS TABLE (UnitAccountID integer, UnitID integer, GroupID integer, ClientID integer,
  AccountNumber varchar, DisplayName varchar, GroupName varchar, RentalIdentifier varchar, UnitNumber varchar, Address1 varchar, RentalAmount numeric, RentalMinimum numeric)
LANGUAGE sql STABLE AS $$
  SELECT ua.UnitAccountID, u.UnitID, ua.GroupID, ua.ClientID, ua.AccountNumber::varchar,
         (SELECT ct.DisplayName::varchar FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID WHERE l.UnitAccountID = ua.UnitAccountID AND l.IsPrimary LIMIT 1),
         (SELECT g.GroupName::varchar FROM Groups g WHERE g.GroupID = coalesce(ua.GroupID, u.GroupID)),
         u.RentalIdentifier::varchar, u.UnitNumber::varchar, u.Address1::varchar, u.RentalAmount, u.RentalMinimum
  FROM UnitAccounts ua LEFT JOIN Units u ON u.UnitID = ua.UnitID WHERE ua.UnitAccountID = $1
$$;

-- ARTransaction.ReverseEntry: "LoadRentalParentTransactions" (@ARTransaction) -> the entries split from the rental
-- parent entry (SplitLinkID), with their cost center.
CREATE OR REPLACE FUNCTION LoadRentalParentTransactions(p_ARTransactionID integer) RETURNS SETOF ARTransactionDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM ARTransactionDetail a WHERE a.SplitLinkID = $1 AND a.ARTransactionID <> $1 AND NOT a.IsDeleted ORDER BY a.ARTransactionID
$$;

-- ===== Rollbacks and billing items =====

-- The posting forms, when a transaction fails part way: "EXEC RollbackARTransactions <TokenID>" flags deleted the AR
-- entries written under the confirmation token (their GLTransactionID).
CREATE OR REPLACE FUNCTION RollbackARTransactions(p_TokenID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE ARTransactions SET IsDeleted = true WHERE GLTransactionID = $1
$$;

-- "EXEC RollbackAppliedPaymentTransactions <TokenID>" flags deleted the payment applications written under the token.
CREATE OR REPLACE FUNCTION RollbackAppliedPaymentTransactions(p_TokenID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE AppliedPayments SET IsDeleted = true WHERE GLTransactionID = $1
$$;

-- BillingRecord.SaveItems: "EXEC SaveBillingRecordItem <BillingRecordID>, <UnitID>, <UserID>" adds a home to the record.
CREATE OR REPLACE FUNCTION SaveBillingRecordItem(p_BillingRecordID integer, p_UnitID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO BillingRecordItems (BillingRecordID, UnitID) SELECT $1, $2
  WHERE NOT EXISTS (SELECT 1 FROM BillingRecordItems i WHERE i.BillingRecordID = $1 AND i.UnitID = $2)
$$;

-- BillingRecord.SaveItems: "EXEC ResetBillingRecordItemProcessing <BillingRecordID>, <UserID>" marks the record's
-- homes to be billed again.
CREATE OR REPLACE FUNCTION ResetBillingRecordItemProcessing(p_BillingRecordID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE BillingRecordItems SET Processed = false WHERE BillingRecordID = $1
$$;

-- ===== The mailing matrix defaults =====

-- MailingMatrixDefault: "GetDefaultMailMatrix" -> each kind of correspondence (MailingMatrixItems) with its default and
-- enabled ways (bit masks) and whether mail is mandatory.
DROP FUNCTION IF EXISTS GetDefaultMailMatrix;
CREATE OR REPLACE FUNCTION GetDefaultMailMatrix() RETURNS TABLE (MailingMatrixID integer, Correspondence varchar, DefaultBitMask integer,
  EnabledBitMask integer, MakeMailMandatory integer, TemplateID integer, UserType integer)
LANGUAGE sql STABLE AS $$
  SELECT m.MailingMatrixID, m.Correspondence, m.DefaultBitMask, m.EnabledBitMask, m.MakeMailMandatory, m.TemplateID, m.UserType
  FROM MailingMatrixItems m WHERE m.ClientID = 0 AND NOT m.IsDeleted ORDER BY m.UserType, m.DisplayOrder, m.MailingMatrixID
$$;

-- MailingMatrixDefault.Save: "UpdateDefaultMailMatrix" (@MailingMatrixID, @DefaultBitMask, @EnabledBitMask, @ForceMail, @UserID).
CREATE OR REPLACE FUNCTION UpdateDefaultMailMatrix(p_MailingMatrixID integer, p_DefaultBitMask integer, p_EnabledBitMask integer, p_ForceMail boolean, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE MailingMatrixItems SET DefaultBitMask = $2, EnabledBitMask = $3, MakeMailMandatory = CASE WHEN $4 THEN 1 ELSE 0 END WHERE MailingMatrixID = $1
$$;

-- MailMatrixDefaultByType: "GetContactMailMatrixDefaults" -> the defaults of each correspondence for each kind of contact.
CREATE OR REPLACE FUNCTION GetContactMailMatrixDefaults() RETURNS SETOF ContactMailMatrixDefaults
LANGUAGE sql STABLE AS $$
  SELECT * FROM ContactMailMatrixDefaults d ORDER BY d.CorrespondenceTypeID, d.ContactType
$$;

-- MailMatrixDefaultByType.Save: "UpdateDefaultMailMatrixByType" (@ID, @CorrespondenceType, @ContactType, @DefaultBitMask, @UserID).
CREATE OR REPLACE FUNCTION UpdateDefaultMailMatrixByType(p_ID integer, p_CorrespondenceType integer, p_ContactType integer, p_DefaultBitMask integer, p_UserID integer) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE ContactMailMatrixDefaults SET DefaultBitMask = p_DefaultBitMask
  WHERE (ID = p_ID AND coalesce(p_ID, 0) > 0) OR (coalesce(p_ID, 0) <= 0 AND CorrespondenceTypeID = p_CorrespondenceType AND ContactType = p_ContactType);
  IF NOT FOUND THEN
    INSERT INTO ContactMailMatrixDefaults (CorrespondenceTypeID, ContactType, DefaultBitMask) VALUES (p_CorrespondenceType, p_ContactType, p_DefaultBitMask);
  END IF;
END $$;

-- Template.Save: "EXEC SetMailingMatrixForMiscTemplate <InMailingMatrix>, <TemplateID>, @Name, <UserType>, <MailingMatrixID>, <UserID>" puts the
-- template in the mailing matrix as a correspondence of its own (or takes it out).
CREATE OR REPLACE FUNCTION SetMailingMatrixForMiscTemplate(p_InMailingMatrix integer, p_TemplateID integer, p_Name varchar, p_UserType integer,
  p_MailingMatrixID integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE MailingMatrixItems SET IsDeleted = true WHERE TemplateID = $2 AND $1 = 0;
  UPDATE MailingMatrixItems SET Correspondence = $3, IsDeleted = false WHERE TemplateID = $2 AND $1 <> 0;
  INSERT INTO MailingMatrixItems (Correspondence, TemplateID, UserType) SELECT $3, $2, COALESCE($4, 0)
  WHERE $1 <> 0 AND NOT EXISTS (SELECT 1 FROM MailingMatrixItems m WHERE m.TemplateID = $2);
$$;

-- ===== Violation stages =====

-- The stages (with their letters and fines) of the notification process a violation item follows in a client:
-- the client's override for the item, else the client's compliance process.
DROP VIEW IF EXISTS NotificationStageDetail CASCADE;
CREATE VIEW NotificationStageDetail AS
  SELECT s.StageID, s.ProcessID, s.TemplateID, (SELECT t.Name FROM Templates t WHERE t.TemplateID = s.TemplateID) AS Name,
         s.FollowUpDays, s.FineAmount::text AS FineAmount, s.AssessFine, s.DisplayOrder
  FROM NotificationStages s WHERE NOT s.IsDeleted;

-- Violation, frmMassViolation: "LoadStagesForViolationItem" (@ClientID, @KBItemID).
CREATE OR REPLACE FUNCTION LoadStagesForViolationItem(p_ClientID integer, p_KBItemID integer) RETURNS SETOF NotificationStageDetail
LANGUAGE sql STABLE AS $$
  SELECT s.* FROM NotificationStageDetail s
  WHERE s.ProcessID = coalesce((SELECT o.ProcessID FROM KBItemOverrides o WHERE o.ClientID = $1 AND o.KBItemID = $2 AND NOT o.IsDeleted AND coalesce(o.ProcessID, 0) > 0 LIMIT 1),
                               (SELECT c.NPComplianceID FROM Clients c WHERE c.ClientID = $1))
  ORDER BY s.DisplayOrder
$$;

-- Violation: "GetViolationNextActionStage" (@ViolationID) -> the stage after the one the violation's last action reached
-- (the first stage when it has none).
CREATE OR REPLACE FUNCTION GetViolationNextActionStage(p_ViolationID integer) RETURNS SETOF NotificationStageDetail
LANGUAGE sql STABLE AS $$
  SELECT s.* FROM Violations v, LoadStagesForViolationItem(v.ClientID, v.KBItemID) s
  WHERE v.ViolationID = $1
    AND s.DisplayOrder > coalesce((SELECT x.DisplayOrder FROM ViolationActions a JOIN NotificationStages x ON x.StageID = a.StageID
                                   WHERE a.ViolationID = $1 AND NOT a.IsDeleted ORDER BY a.ActionDate DESC, a.VActionID DESC LIMIT 1), -1)
  ORDER BY s.DisplayOrder LIMIT 1
$$;

-- Violation: "GetViolationNextActionIDAndFine" (@ViolationID) -> NextStageID, NextFineAmount.
CREATE OR REPLACE FUNCTION GetViolationNextActionIDAndFine(p_ViolationID integer) RETURNS TABLE (NextStageID integer, NextFineAmount text)
LANGUAGE sql STABLE AS $$
  SELECT s.StageID, s.FineAmount FROM GetViolationNextActionStage($1) s
$$;

-- ===== Web document folders =====

-- frmSelectClientWebDocumentFolder, frmCaliberWebClient: "EXEC CaliberWeb_LoadDocNodes <ClientID>" -> the web site's document
-- folders (HierarchyType 0) as the client shows them (its own order and showing; IsGlobal for the master folders); with 0, the
-- folders as every client starts with them.
CREATE OR REPLACE FUNCTION CaliberWeb_LoadDocNodes(p_ClientID integer) RETURNS TABLE (CategoryID integer, ParentID integer, CategoryName varchar,
  CategoryType integer, DisplayOrder integer, Show boolean, AuthType integer, IsGlobal boolean)
LANGUAGE sql STABLE AS $$
  SELECT h.CategoryID, h.ParentID, h.CategoryName::varchar, h.CategoryType, e.DisplayOrder, e.Show, e.AuthType, h.ClientID = 0
  FROM CaliberWebHierarchy_ClientExceptions e JOIN CaliberWebHierarchy h ON h.CategoryID = e.CategoryID
  WHERE $1 <> 0 AND e.ClientID = $1 AND h.HierarchyType = 0
  UNION ALL
  SELECT h.CategoryID, h.ParentID, h.CategoryName::varchar, h.CategoryType, h.DisplayOrder, h.Show, h.AuthType, h.ClientID = 0
  FROM CaliberWebHierarchy h WHERE $1 = 0 AND h.HierarchyType = 0
  ORDER BY 5, 1
$$;

-- CommonFunctions.GetWebDocFolder: "EXEC GetWebDocFolderHierarchyByCategoryID <CategoryID>" -> the folder's path
-- (Folder, its names from the top joined by '\') and CategoryID.
CREATE OR REPLACE FUNCTION GetWebDocFolderHierarchyByCategoryID(p_CategoryID integer) RETURNS TABLE (Folder text, CategoryID integer)
LANGUAGE sql STABLE AS $$
  WITH RECURSIVE up(CategoryID, ParentID, Path, Depth) AS (
    SELECT h.CategoryID, h.ParentID, h.CategoryName::text, 0 FROM CaliberWebHierarchy h WHERE h.CategoryID = $1
    UNION ALL
    SELECT p.CategoryID, p.ParentID, p.CategoryName || '\' || up.Path, up.Depth + 1 FROM CaliberWebHierarchy p JOIN up ON p.CategoryID = up.ParentID WHERE up.Depth < 50)
  SELECT u.Path, $1 FROM up u ORDER BY u.Depth DESC LIMIT 1
$$;

-- CommonFunctions.GetWebDocFolder: "EXEC GetWebDocFolderHierarchy <DocumentID>, <ClientID>" -> the path of the folder the
-- web document is filed in.
CREATE OR REPLACE FUNCTION GetWebDocFolderHierarchy(p_DocumentID integer, p_ClientID integer) RETURNS TABLE (Folder text, CategoryID integer)
LANGUAGE sql STABLE AS $$
  SELECT f.Folder, f.CategoryID FROM Documents d, GetWebDocFolderHierarchyByCategoryID(d.WebCategoryID) f WHERE d.DocumentID = $1
$$;

-- ClientWebSetting.LoadDocs: "EXEC LoadWebDocs <ClientID>, <UserType>" -> the client's documents shown on the web
-- site (filed in a web folder).
CREATE OR REPLACE FUNCTION LoadWebDocs(p_ClientID integer, p_UserType integer) RETURNS SETOF Documents
LANGUAGE sql STABLE AS $$
  SELECT d.* FROM Documents d WHERE d.ItemType = 1 AND d.ItemID = $1 AND d.DisplayOnWeb AND NOT d.IsDeleted ORDER BY d.DisplayOrder, d.DocumentID
$$;

-- ===== Billing record lines =====

-- The charge line each home of a billing record gets: the home's current account, owner and the record's
-- posting code, cost center and transaction account (what BillingTransactionRecord reads), with the home's billing
-- values the calculation types read.
DROP FUNCTION IF EXISTS LoadBillingRecordTransactionItems(integer, integer, integer, timestamp, integer, numeric, integer);
CREATE OR REPLACE FUNCTION LoadBillingRecordTransactionItems(p_BillingRecordID integer, p_BilledItemType integer, p_TAcctID integer, p_PostingDate timestamp,
  p_PostingCodeID integer, p_Amount numeric, p_ClientID integer) RETURNS TABLE (SourceID integer, UnitID integer, UnitAccountID integer, UnitAccountNumber varchar,
  UnitNumber varchar, LotNumber integer, UnitAddress varchar, OwnerID integer, OwnerName varchar, ClientID integer, ClientName varchar, ClientCode varchar,
  GroupName varchar, GroupCode varchar, BillingRecordName varchar, BillingRecordDescription text, LineItemDescription varchar, Amount numeric,
  PostingDate timestamp, RefNumber varchar, TAcctID integer, TAcctName varchar, CostCenterID integer, CostCenter varchar, PCCostCenterID integer,
  PCCostCenter varchar, ARBasis integer, HOld boolean, BillableSQFT integer, BillingValue numeric, RentalAmount numeric)
LANGUAGE sql STABLE AS $$
  SELECT br.BillingRecordID, u.UnitID, ua.UnitAccountID, ua.AccountNumber::varchar, u.UnitNumber::varchar, u.LotNumber, u.Address1::varchar,
         ct.ContactID, ct.DisplayName::varchar, c.ClientID, c.ClientName::varchar, c.ClientCode::varchar, g.GroupName::varchar, g.GroupCode::varchar,
         br.Name::varchar, br.Description::text, pc.LineItemDescription::varchar, coalesce($6, br.Amount), $4, NULL::varchar,
         coalesce(nullif($3, 0), br.TacctID), (SELECT t.TAcctName::varchar FROM TransactionAccounts t WHERE t.TAcctID = coalesce(nullif($3, 0), br.TacctID)),
         br.CostCenterID, (SELECT cc.CostCenterName::varchar FROM CostCenters cc WHERE cc.CostCenterID = br.CostCenterID),
         pc.CostCenterID, (SELECT cc.CostCenterName::varchar FROM CostCenters cc WHERE cc.CostCenterID = pc.CostCenterID),
         c.ARBasis, ua.Hold, COALESCE(u.BillableSQFT, 0), COALESCE(u.BillingValue, 0), COALESCE(u.RentalAmount, 0)
  FROM BillingRecords br JOIN BillingRecordItems i ON i.BillingRecordID = br.BillingRecordID
  JOIN Units u ON u.UnitID = i.UnitID AND NOT u.IsDeleted
  JOIN Clients c ON c.ClientID = u.ClientID
  LEFT JOIN Groups g ON g.GroupID = u.GroupID
  LEFT JOIN UnitAccounts ua ON ua.UnitID = u.UnitID AND ua.IsCurrent AND NOT ua.IsDeleted
  LEFT JOIN LinkContactToUnitAccount l ON l.UnitAccountID = ua.UnitAccountID AND l.IsPrimary
  LEFT JOIN Contacts ct ON ct.ContactID = l.ContactID
  LEFT JOIN PostingCodes pc ON pc.PostingCodeID = coalesce(nullif($5, 0), br.PostingCodeID)
  WHERE br.BillingRecordID = $1
  ORDER BY u.UnitNumber, u.UnitID
$$;

-- BillingRecordShort: "EXEC LoadBillingRecordTransactionItemsShort <BillingRecordID>, <BilledItemType>, <TAcctID>, <Amount>".
DROP FUNCTION IF EXISTS LoadBillingRecordTransactionItemsShort(integer, integer, integer, numeric);
CREATE OR REPLACE FUNCTION LoadBillingRecordTransactionItemsShort(p_BillingRecordID integer, p_BilledItemType integer, p_TAcctID integer, p_Amount numeric)
RETURNS TABLE (SourceID integer, UnitID integer, UnitAccountID integer, UnitAccountNumber varchar,
  UnitNumber varchar, LotNumber integer, UnitAddress varchar, OwnerID integer, OwnerName varchar, ClientID integer, ClientName varchar, ClientCode varchar,
  GroupName varchar, GroupCode varchar, BillingRecordName varchar, BillingRecordDescription text, LineItemDescription varchar, Amount numeric,
  PostingDate timestamp, RefNumber varchar, TAcctID integer, TAcctName varchar, CostCenterID integer, CostCenter varchar, PCCostCenterID integer,
  PCCostCenter varchar, ARBasis integer, HOld boolean, BillableSQFT integer, BillingValue numeric, RentalAmount numeric)
LANGUAGE sql STABLE AS $$
  SELECT * FROM LoadBillingRecordTransactionItems($1, $2, $3, NULL, 0, $4, 0)
$$;

-- BillingRecord: "EXEC LoadUnitBillingRecordItemFields <ClientID>" -> each home's billing values, with its unit billing parameters (ParameterID, Parameter, ParameterValue).
CREATE OR REPLACE FUNCTION LoadUnitBillingRecordItemFields(p_ClientID integer) RETURNS TABLE (UnitID integer, BillableSQFT integer, BillingValue numeric,
  PercentOwnership numeric, PercentOther numeric, ParameterID integer, Parameter varchar, ParameterValue numeric)
LANGUAGE sql STABLE AS $$
  SELECT u.UnitID, u.BillableSQFT, u.BillingValue, u.PercentOwnership, u.PercentOther, d.ParameterID, p.Parameter::varchar, d.ParameterValue
  FROM Units u LEFT JOIN UnitBillingParameterDetails d ON d.UnitID = u.UnitID LEFT JOIN UnitBillingParameters p ON p.ParameterID = d.ParameterID
  WHERE u.ClientID = $1 AND NOT u.IsDeleted ORDER BY u.UnitID, d.ParameterID
$$;

-- CommonFunctions.IsBankUnion: "EXEC IsBankUnion <AccountID>" -> true when the account's bank is integrated as
-- AdvancedIntegrationBanks.UnionBank (4) (scalar).
CREATE OR REPLACE FUNCTION IsBankUnion(p_AccountID integer) RETURNS TABLE (IsUnion boolean)
LANGUAGE sql STABLE AS $$
  SELECT coalesce((SELECT b.UseAdvancedIntegration = 4 FROM Accounts a JOIN Banks b ON b.BankID = a.BankID WHERE a.AccountID = $1), false)
$$;


-- CommonFunctions.GetBank (and the bank lists of the forms): "LoadBanks" -> every bank that is not deleted.
CREATE OR REPLACE FUNCTION LoadBanks() RETURNS SETOF Banks
LANGUAGE sql STABLE AS $$
  SELECT * FROM Banks b WHERE NOT b.IsDeleted ORDER BY b.Name
$$;

-- their check and ACH settings (ACHCompanyID).
CREATE OR REPLACE FUNCTION LoadBankAccountsForClientID(ClientID integer)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer,
               DisplayOrder integer, ParentID integer, Description text, BankID integer, BankAccountNumber varchar,
               CheckNumberSeries integer, StartingCheckNumber integer, ACHAccount boolean, ShowBankAddress boolean,
               ShowLocation boolean, ShowFractional boolean, ShowAccountName boolean, UseName boolean, UseOther boolean,
               OtherName varchar, Reserve boolean, TransferToReserve boolean, ACHCompanyID varchar,
               OverrideDigitalSignature boolean, ThresholdAmount numeric)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.ClientID, a.AccountNumber, a.AccountName, a.AccountTypeID, a.DisplayOrder, a.ParentID, a.Description,
         a.BankID, a.BankAccountNumber, a.CheckNumberSeries, a.StartingCheckNumber, a.ACHAccount, a.ShowBankAddress,
         a.ShowLocation, a.ShowFractional, a.ShowAccountName, a.UseName, a.UseOther, a.OtherName, a.Reserve,
         a.TransferToReserve, a.ACHCompanyIDString, a.OverrideDigitalSignature, a.ThresholdAmount
  FROM Accounts a
  WHERE a.ClientID = $1 AND a.BankID > 0 AND a.IsBankLink AND NOT a.IsDeleted
  ORDER BY a.AccountNumber
$$;

-- Unit(uID) and UnitAccount.Unit: "EXEC LoadUnit <UnitID>" -> the unit's row.
CREATE OR REPLACE FUNCTION LoadUnit(UnitID integer) RETURNS SETOF Units
LANGUAGE sql STABLE AS $$
  SELECT * FROM Units u WHERE u.UnitID = $1 AND NOT u.IsDeleted
$$;

-- account (the latest started first; the caller takes the first row).
CREATE OR REPLACE FUNCTION LoadCurrentUnitAccount(UnitID integer) RETURNS SETOF UnitAccounts
LANGUAGE sql STABLE AS $$
  SELECT * FROM UnitAccounts ua WHERE ua.UnitID = $1 AND ua.IsCurrent AND NOT ua.IsDeleted
  ORDER BY ua.StartDate DESC NULLS LAST, ua.UnitAccountID DESC
$$;

-- BillingRecord (a rental owner's fee code, CalcType -100 per fee type): the association's
-- homes' management fees of a system fee type.
CREATE OR REPLACE FUNCTION LoadRentalMgmtFeeTypesForBilling(p_ClientID integer, p_SystemRentalFeeTypeID integer)
RETURNS TABLE (RentalFeeID integer, UnitID integer, FeeType integer, Amount numeric(19,4), MinimumAmount numeric(19,4), SystemRentalFeeTypeID integer)
LANGUAGE sql STABLE AS $$
  SELECT f.RentalFeeID, f.UnitID, f.FeeType, f.Amount, f.MinimumAmount, f.SystemRentalFeeTypeID
  FROM RentalMgmtFees f JOIN Units u ON u.UnitID = f.UnitID
  WHERE u.ClientID = $1 AND f.SystemRentalFeeTypeID = $2 AND NOT f.IsDeleted AND NOT u.IsDeleted ORDER BY f.UnitID, f.RentalFeeID
$$;
