-- Sample rows for the shell group's jobs (the portfolio tree, search, users and settings): the
-- division's type, Willow Creek HOA placed under the company's division in the tree (Harbor View
-- Rentals stays at the top), a program version for the versions list, phone types, the API's
-- areas and methods, and two fact sheet items of the client dashboard.
TRUNCATE DivisionTypes, Versions, PhoneTypes, APIAreas, APIMethods, APIUsers, LinkAPIUserToAPIArea, LinkAPIUserToClient, LinkAPIUserToAPIMethod, FactSheetItems, FactSheetItemUserPreferences, UserAssignments RESTART IDENTITY;
INSERT INTO DivisionTypes (DivisionType) VALUES ('Office');
UPDATE Divisions SET DivisionType = 1 WHERE DivisionID = 1;
UPDATE Clients SET ParentType = 0, ParentID = 1 WHERE ClientID = 1;
INSERT INTO Versions (VersionNumber, VersionDate) VALUES ('1.0.0', '2026-01-05');
INSERT INTO PhoneTypes (PhoneType) VALUES ('Home'), ('Mobile'), ('Work');
INSERT INTO APIAreas (ParentID, AreaName) VALUES (0, 'Accounts'), (0, 'Associations'), (1, 'Balances');
INSERT INTO APIMethods (APIMethod, Description, Type) VALUES ('GetBalance', 'Balance of a homeowner account', 0), ('GetClients', 'The associations', 0);
INSERT INTO FactSheetItems (Field, DashboardLevel, DisplayOrder, SourceTable, SourceColumn, SourceIDColumn) VALUES
  ('Client Code', 3, 1, 'Clients', 'ClientCode', 'ClientID'), ('Legal Name', 3, 2, 'Clients', 'LegalName', 'ClientID');
