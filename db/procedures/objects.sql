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

-- Unit(uID), UnitAccount.LoadUnit: "EXEC LoadUnit <UnitID>".
CREATE OR REPLACE FUNCTION LoadUnit(p_UnitID integer) RETURNS SETOF UnitDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM UnitDetail u WHERE u.UnitID = $1
$$;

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
-- transaction account extension (UnitAccount's constructor).
DROP VIEW IF EXISTS UnitAccountDetail CASCADE;
CREATE VIEW UnitAccountDetail AS
  SELECT ua.*, c.MainModule, c.ARBasis,
         (SELECT s.AlternateStatus FROM AlternateStatuses s WHERE s.AlternateStatusID = ua.AlternateStatusID) AS AlternateStatus,
         0 AS TAcctExt
  FROM UnitAccounts ua JOIN Clients c ON c.ClientID = ua.ClientID;

-- CommonFunctions.LoadUnitAccount and the account screens: "EXEC LoadUnitAccount <UnitAccountID>".
CREATE OR REPLACE FUNCTION LoadUnitAccount(p_UnitAccountID integer) RETURNS SETOF UnitAccountDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM UnitAccountDetail ua WHERE ua.UnitAccountID = $1
$$;

-- Unit.GetCurrentUnitAccount: the home's current account.
CREATE OR REPLACE FUNCTION LoadCurrentUnitAccount(p_UnitID integer) RETURNS SETOF UnitAccountDetail
LANGUAGE sql STABLE AS $$
  SELECT * FROM UnitAccountDetail ua WHERE ua.UnitID = $1 AND ua.IsCurrent AND NOT ua.IsDeleted ORDER BY ua.StartDate DESC NULLS LAST, ua.UnitAccountID DESC LIMIT 1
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
  SELECT a.*, coalesce(a.BankID, 0) > 0 AS IsBankLink,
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

-- The bank lists: "EXEC LoadBanks" -> the banks not deleted.
CREATE OR REPLACE FUNCTION LoadBanks() RETURNS SETOF Banks
LANGUAGE sql STABLE AS $$
  SELECT * FROM Banks b WHERE NOT coalesce(b.IsDeleted, false) ORDER BY b.Name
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
