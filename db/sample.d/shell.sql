-- Sample rows for the shell group's jobs (the portfolio tree, search, users and settings): the
-- management company's division holding client 1, and client 1's group holding homes 1-3.
TRUNCATE Divisions, DivisionTypes, Groups RESTART IDENTITY;
INSERT INTO DivisionTypes (DivisionTypeText) VALUES ('Region');
INSERT INTO Divisions (Name, ParentID, DivisionType) VALUES ('North Region', 0, 1);
UPDATE Clients SET ParentType = 0, ParentID = 1, DivisionID = 1 WHERE ClientID = 1;
INSERT INTO Groups (ClientID, ParentType, ParentID, GroupName, GroupCode, UnitNamePlural, UnitNameSingular) VALUES (1, 1, 1, 'Willow Lane', 'WL', 'Homes', 'Home');
UPDATE Units SET GroupID = 1, City = 'Springfield', State = 'OR', ZipCode = '97477' WHERE ClientID = 1;
UPDATE UnitAccounts SET GroupID = 1 WHERE ClientID = 1;
