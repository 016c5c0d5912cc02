-- The data host's stored procedures of the group 'objects' (../shared/procs.groups), as PostgreSQL
-- functions: the OleDb stand-in sends "EXEC Name a, b" and a stored-procedure command as
-- SELECT * FROM name(a, b), binding parameters by position; output parameters are read from the
-- columns of the same name. Each is written from what its callers send and read. Loaded by
-- db/setup.sh after db/schema.sql.

-- ===== Associations (Client) =====

-- A client with the names its loads join in (manager, unit count, the master AP GL setting):
-- the row that Client's constructor and LoadFull read.
DROP VIEW IF EXISTS ClientDetail CASCADE;
CREATE VIEW ClientDetail AS
  SELECT c.*,
         (SELECT trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, '')) FROM Employees e WHERE e.EmployeeID = c.ManagerID) AS ManagerName,
         (SELECT count(*)::integer FROM Units u WHERE u.ClientID = c.ClientID AND NOT u.IsDeleted) AS UnitCount,
         0 AS CommonAreaCount,
         NULL::text AS MasterAPGLSetting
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

-- Client.Save (PropertyMaxx): "EXEC GenerateAccountNumbers <ClientID>, 0, 0, 1, 0, 0, 23, <UserID>" gives
-- each of the client's accounts without a number one: the client code (or ID), the unit number
-- and the account ID, joined by '-' when the client uses a delimiter.
CREATE OR REPLACE FUNCTION GenerateAccountNumbers(p_ClientID integer, p_GroupID integer, p_UnitID integer, p_OnlyEmpty integer,
  p_Option1 integer, p_Option2 integer, p_MaxLength integer, p_UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE UnitAccounts ua SET AccountNumber = left(
      coalesce(nullif(c.ClientCode, ''), c.ClientID::text) || CASE WHEN coalesce(c.AccountNumberUseDelimiter, false) THEN '-' ELSE '' END
      || lpad(ua.UnitAccountID::text, greatest(coalesce(c.AccountNumberMinLength, 0), 1), '0'), coalesce(nullif($7, 0), 30))
  FROM Clients c
  WHERE c.ClientID = ua.ClientID AND ua.ClientID = $1 AND ($2 = 0 OR ua.GroupID = $2) AND ($3 = 0 OR ua.UnitID = $3)
    AND ($4 = 0 OR coalesce(ua.AccountNumber, '') = '')
$$;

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

-- An account with its client's module and AR basis, its alternate status name and its
-- transaction account extension (UnitAccounts.TAcctExt; UnitAccount's constructor).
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
         (SELECT cc.Name FROM CostCenters cc WHERE cc.CostCenterID = pc.CostCenterID) AS CostCenterName
  FROM PostingCodes pc;

-- Client.LoadPostingCodes and the AR screens: "EXEC LoadPostingCodes <ClientID>" -> the client's codes
-- and the shared ones (ClientID 0), by precedence.
CREATE OR REPLACE FUNCTION LoadPostingCodes(p_ClientID integer) RETURNS SETOF PostingCodeDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM PostingCodeDetail pc WHERE NOT coalesce(pc.IsDeleted, false) AND (pc.ClientID = $1 OR coalesce(pc.ClientID, 0) = 0)
  ORDER BY pc.Precedence, pc.PostingCode
$$;

-- ARTransaction.GetPostingCodeFromID: "EXEC GetPostingCodeFromID <PostingCodeID>".
CREATE OR REPLACE FUNCTION GetPostingCodeFromID(p_PostingCodeID integer) RETURNS SETOF PostingCodeDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM PostingCodeDetail pc WHERE pc.PostingCodeID = $1
$$;

-- ===== GL accounts =====

-- An account with its type and category names, its bank's check settings and its balance (all
-- time, and since the start of the client's fiscal year): the row Account's constructor reads.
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
                                                    coalesce(nullif(c.FYStartMonth, 0), 1), 1)), 0) AS FYBalance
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
-- with their link flags.
DROP VIEW IF EXISTS UnitAccountContactDetail CASCADE;
CREATE VIEW UnitAccountContactDetail AS
  SELECT ct.*, l.UnitAccountContactID, l.UnitAccountID AS LinkUnitAccountID, l.IsOwner, l.IsPrimary, l.IsOccupant, l.IsPrimaryOccupant,
         l.Is3rdParty, l.IsRenter, l.ACH
  FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID;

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
  VALUES (p_reason) RETURNING ReasonID INTO NewID;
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
CREATE OR REPLACE FUNCTION savebank(p_bankid integer, p_name varchar, p_branch varchar, p_address1 varchar, p_address2 varchar, p_city varchar, p_state varchar, p_zip varchar, p_country varchar, p_couponsettingid integer, p_remitaddress1 varchar, p_remitaddress2 varchar, p_remitcity varchar, p_remitstate varchar, p_remitzip varchar, p_remitcountry varchar, p_mgmtcoid varchar, p_routingnumber varchar, p_depositroutingnumber varchar, p_contact varchar, p_office varchar, p_mobile varchar, p_fax varchar, p_branchidentifier varchar, p_fractional varchar, p_lockboxtype integer, p_customfileid integer, p_ppoutputtype integer, p_scanlinetype integer, p_removetacctextension integer, p_unbalancedach boolean, p_usecheckaltintegration boolean, p_altdestinationroutingnumber varchar, p_achcompanyidtype integer, p_useadvancedintegration integer, p_ppbibebcompanyid varchar, p_ppbiapicode varchar, p_ppbipwd varchar, p_nopositivepay boolean, p_elmeniamgmtcoauthkey varchar, p_bankformatid integer, p_cabmohuname varchar, p_cabmohpword varchar, p_userid integer, p_in_integrationpartnerid integer, p_in_integrationpartnerid_2 integer, p_in_manuallockboxtaskagentjobid integer, p_in_manuallockboxtaskagentjobid_2 integer, p_in_taskagentcredentialid integer, p_in_taskagentcredentialid_2 integer, p_usenachawebheader boolean, p_shortname varchar, OUT NewID integer)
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

-- Budget: "savebudget" (@NewID out) adds or changes a row of Budgets.
CREATE OR REPLACE FUNCTION savebudget(p_budgetid integer, p_year integer, p_clientid integer, p_name varchar, p_note text, p_approved boolean, p_locked boolean, p_employeeid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_budgetid, 0) > 0 THEN
    UPDATE Budgets SET Year = p_year, ClientID = p_clientid, Name = p_name, Note = p_note, Approved = p_approved, Locked = p_locked WHERE BudgetID = p_budgetid;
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

-- Bank: "savebulksetting" (@NewID out) adds or changes a row of BulkSettings.
CREATE OR REPLACE FUNCTION savebulksetting(p_bulksettingid integer, p_groupname varchar, p_settingname varchar, p_settingvalue varchar, p_isdeleted boolean, p_userid integer, OUT NewID integer)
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

-- CustomFieldCode: "savecustomfieldcode" (@NewID out) adds or changes a row of FieldCodes.
CREATE OR REPLACE FUNCTION savecustomfieldcode(p_fieldcodeid integer, p_fieldcodetype integer, p_code varchar, p_label varchar, p_description text, p_defaultvalue text, p_linktype integer, p_linkid integer, p_editable boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_fieldcodeid, 0) > 0 THEN
    UPDATE FieldCodes SET FieldCodeType = p_fieldcodetype, Code = p_code, Label = p_label, Description = p_description, DefaultValue = p_defaultvalue, LinkType = p_linktype, LinkID = p_linkid, Editable = p_editable WHERE FieldCodeID = p_fieldcodeid;
    NewID := p_fieldcodeid;
  ELSE
    INSERT INTO FieldCodes (FieldCodeType, Code, Label, Description, DefaultValue, LinkType, LinkID, Editable)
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
CREATE OR REPLACE FUNCTION savedepositslipsetting(p_id integer, p_name varchar, p_isdefault boolean, p_userid integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_id, 0) > 0 THEN
    UPDATE DepositSlipSettings SET Name = p_name, IsDefault = p_isdefault WHERE ID = p_id;
    NewID := p_id;
  ELSE
    INSERT INTO DepositSlipSettings (Name, IsDefault)
    VALUES (p_name, p_isdefault) RETURNING ID INTO NewID;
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
    UPDATE Documents SET ItemID = p_itemid, ItemType = p_itemtype, DocTitle = p_doctitle, UniqueName = p_uniquename, DocPath = p_docpath, AddedBy = p_addedby, Extension = p_extension, UploadDate = p_uploaddate, DocType = p_doctype, DisplayOrder = p_displayorder, DisplayOnWeb = p_displayonweb WHERE DocumentID = p_documentid;
    NewID := p_documentid;
  ELSE
    INSERT INTO Documents (ItemID, ItemType, DocTitle, UniqueName, DocPath, AddedBy, Extension, UploadDate, DocType, DisplayOrder, DisplayOnWeb)
    VALUES (p_itemid, p_itemtype, p_doctitle, p_uniquename, p_docpath, p_addedby, p_extension, p_uploaddate, p_doctype, p_displayorder, p_displayonweb) RETURNING DocumentID INTO NewID;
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

-- ScheduleItem: "savescheduleitem" (@NewID out) adds or changes a row of ScheduleItems.
CREATE OR REPLACE FUNCTION savescheduleitem(p_itemid integer, p_itemname varchar, p_tasktype integer, p_intervaltype integer, p_interval integer, p_taskid integer, p_processthistask boolean, p_schedtime timestamp, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_itemid, 0) > 0 THEN
    UPDATE ScheduleItems SET ItemName = p_itemname, TaskType = p_tasktype, IntervalType = p_intervaltype, Interval = p_interval, TaskID = p_taskid, ProcessThisTask = p_processthistask, SchedTime = p_schedtime WHERE ItemID = p_itemid;
    NewID := p_itemid;
  ELSE
    INSERT INTO ScheduleItems (ItemName, TaskType, IntervalType, Interval, TaskID, ProcessThisTask, SchedTime)
    VALUES (p_itemname, p_tasktype, p_intervaltype, p_interval, p_taskid, p_processthistask, p_schedtime) RETURNING ItemID INTO NewID;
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
CREATE OR REPLACE FUNCTION saveviolation(p_violationid integer, p_violationnumber varchar, p_clientid integer, p_groupid integer, p_unitid integer, p_unitaccountid integer, p_kbcatid integer, p_kbitemid integer, p_inspectorid integer, p_violationdate timestamp, p_closeddate timestamp, p_print boolean, p_locx integer, p_locy integer, p_latitude varchar, p_longitude varchar, p_description text, p_source integer, p_status integer, p_appealdate timestamp, p_requiredaction text, p_autofines boolean, p_autofinestartdate timestamp, p_userid integer, p_monitoredreasonid integer, OUT NewID integer)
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

-- WorkFlowAction: "saveworkflowaction" adds or changes a row of WorkFlowActions.
CREATE OR REPLACE FUNCTION saveworkflowaction(p_actionid integer, p_itemtype integer, p_itemid integer, p_actiontype integer, p_actiondate timestamp, p_persontype integer, p_personid integer, p_notes text, p_gltransactionid integer, p_lineitemid integer, p_userid integer, p_newid integer) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_actionid, 0) > 0 THEN
    UPDATE WorkFlowActions SET ItemType = p_itemtype, ItemID = p_itemid, ActionType = p_actiontype, ActionDate = p_actiondate, PersonType = p_persontype, PersonID = p_personid, Notes = p_notes, GLTransactionID = p_gltransactionid, LineItemID = p_lineitemid, NewID = p_newid WHERE ActionID = p_actionid;
  ELSE
    INSERT INTO WorkFlowActions (ItemType, ItemID, ActionType, ActionDate, PersonType, PersonID, Notes, GLTransactionID, LineItemID, NewID)
    VALUES (p_itemtype, p_itemid, p_actiontype, p_actiondate, p_persontype, p_personid, p_notes, p_gltransactionid, p_lineitemid, p_newid);
  END IF;
END $$;
