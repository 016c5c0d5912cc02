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
