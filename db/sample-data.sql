-- Sample data for trying the program against the local database (loaded by db/setup.sh):
-- a management company, one association with three homes and their homeowner accounts, and an
-- employee who can log in: user name "manager", password "Welcome1" (stored in the form the
-- program itself writes, SharedObjects.Functions.ENCRYPT64). Holds no licence or edition value.
-- Loading it again first empties the tables it fills.
TRUNCATE LinkContactToUnitAccount, Contacts, UnitAccounts, Units, Clients, MgmtCoSettings, LinkUserToCostCenter,
         DivisionEmployeeAssignments, Employees, RoleToRolePropertiesLookup, RoleProperties, Roles, Logins RESTART IDENTITY;

INSERT INTO MgmtCoSettings (Name, Address1, City, State, ZipCode, Country, Phone, PostingLimitDays)
VALUES ('Lakeside Property Management', '100 Harbor Way', 'Springfield', 'OR', '97477', 'USA', '555-0100', 180);

INSERT INTO Roles (RoleName) VALUES ('Community Manager');
INSERT INTO RoleProperties (RolePropertyName) VALUES ('Manage Unit Contacts (limited)'), ('Manage Unit Info (limited)');
INSERT INTO RoleToRolePropertiesLookup (RoleID, RolePropertyID) VALUES (1, 1), (1, 2);

INSERT INTO Employees (FirstName, LastName, Email, DivisionID, RoleID) VALUES ('Maria', 'Lopez', 'maria.lopez@example.com', 1, 1);
INSERT INTO DivisionEmployeeAssignments (DivisionID, EmployeeID) VALUES (1, 1);
INSERT INTO Logins (Username, Password, UserType, RefID) VALUES ('manager', 'VbcyS5ZHgvfcyhEZiYQ16g==', 0, 1);

INSERT INTO Clients (ClientName, LegalName, ClientCode, FYStartMonth)
VALUES ('Willow Creek HOA', 'Willow Creek Homeowners Association', 'WCH', 1);

INSERT INTO Units (ClientID, LotNumber, Address1) VALUES (1, 1, '12 Willow Ln'), (1, 2, '14 Willow Ln'), (1, 3, '16 Willow Ln');
INSERT INTO UnitAccounts (ClientID, UnitID, AccountNumber) VALUES (1, 1, 'WCH-0001'), (1, 2, 'WCH-0002'), (1, 3, 'WCH-0003');
INSERT INTO Contacts (FirstName, LastName) VALUES ('James', 'Carter'), ('Ana', 'Silva'), ('Tom', 'Baker');
INSERT INTO LinkContactToUnitAccount (ContactID, UnitAccountID) VALUES (1, 1), (2, 2), (3, 3);
