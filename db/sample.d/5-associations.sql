-- Sample rows for the association jobs (group 'associations'), on the common sample book's
-- associations (1 Willow Creek HOA, 2 Harbor View Rentals), homes 1-5 and accounts 1-5.
-- Loading it again first empties the tables it fills.
TRUNCATE MailingMatrixItems, MailingMatrixSettings, UnitBillingParameters, UnitBillingParameterDetails, GroupTypes, UnitNames,
         ContactGroups, LinkContactToContactGroup, ApplicantStatuses, Applicants, ApplicantLinks, Vehicles, PassBadgeKeyTypes,
         PassesBadgesKeys, MultiUnitOwners, ACHDefinitions, ACHPaymentPlans RESTART IDENTITY;

-- The kinds of correspondence (mail by default; email may be chosen).
INSERT INTO MailingMatrixItems (Correspondence, UserType, EnabledBitMask, DefaultBitMask, DisplayOrder) VALUES
  ('Statements', 0, 3, 1, 1), ('Compliance Letters', 0, 3, 1, 2), ('Delinquency Letters', 0, 3, 1, 3), ('Newsletters', 0, 3, 2, 4),
  ('Board Packets', 1, 3, 2, 1), ('Remittance Advice', 2, 3, 2, 1);
INSERT INTO MailingMatrixSettings (MailingMatrixID, UserType, RefID, Mail, Email) VALUES (1, 0, 1, false, true);

-- Billing parameters and the homes' ownership shares.
INSERT INTO UnitBillingParameters (Parameter, IsPercent) VALUES ('Ownership', true), ('Square Feet', false);
INSERT INTO UnitBillingParameterDetails (ParameterID, UnitID, ParameterValue) VALUES (1, 1, 33.333333333333), (1, 2, 33.333333333333), (1, 3, 33.333333333334),
  (2, 1, 1850), (2, 2, 2100), (2, 3, 1640);

-- Kinds of groups and names for homes.
INSERT INTO GroupTypes (GroupType) VALUES ('Single Family'), ('Townhomes'), ('Condominiums');
INSERT INTO UnitNames (UnitNamePlural, UnitNameSingular) VALUES ('Homes', 'Home'), ('Lots', 'Lot'), ('Lots', 'Parcel'), ('Units', 'Unit'), ('Units', 'Suite');

-- The board of Willow Creek.
INSERT INTO ContactGroups (ClientID, GroupName, ArcCommittee, IncludeInBeneficialOwnerFilings) VALUES (1, 'Board of Directors', false, true), (1, 'Architectural Committee', true, false);

-- A rental application for a Harbor View unit.
INSERT INTO ApplicantStatuses (StatusText, IsDefault) VALUES ('Pending', true), ('Approved', false), ('Declined', false);
INSERT INTO Applicants (ClientID, GroupID, UnitID, StatusID, FirstName1, LastName1, DisplayName, Email1, CellPhone1, CurrentRent, CurrentApartmentName)
VALUES (2, 2, 5, 1, 'Rita', 'Moreno', 'Rita Moreno', 'rita.moreno@example.com', '555-0611', 1250, 'Bayside Apartments');
INSERT INTO ApplicantLinks (ApplicantID, ClientID, GroupID, UnitID, StatusID, CreatedBy) VALUES (1, 2, 2, 5, 1, 1);

-- Vehicles, passes, badges and keys of Willow Creek accounts.
INSERT INTO Vehicles (UnitAccountID, ContactID, NameOption, PrimaryUserName, Make, Model, Year, Color, License, State, ParkingSpace, Sticker) VALUES
  (1, 1, 1, 'James Carter', 'Subaru', 'Outback', 2021, 'Blue', 'ABC123', 'OR', 'Driveway', 'WC-101'),
  (2, 2, 1, 'Ana Silva', 'Toyota', 'Prius', 2019, 'Silver', 'PRS777', 'OR', 'Garage', 'WC-102');
INSERT INTO PassBadgeKeyTypes (PBKType) VALUES ('Pool Pass'), ('Gate Key'), ('Clubhouse Badge');
INSERT INTO PassesBadgesKeys (UnitAccountID, Type, IssuedDate, Expires, IssuedTo, SerialNumber, Note) VALUES
  (1, 1, '2026-05-01', '2026-09-30', 'James Carter', 'P-0001', 'Summer season'),
  (2, 2, '2025-11-12', NULL, 'Ana Silva', 'K-017', NULL);

-- An owner of two Willow Creek homes.
INSERT INTO MultiUnitOwners (ClientID, Name, Description) VALUES (1, 'Carter Family Trust', 'Holds two homes');
DELETE FROM LinkMultiUnitOwnerToUnitAccount WHERE MUOID = 1;
INSERT INTO LinkMultiUnitOwnerToUnitAccount (MUOID, UnitAccountID) VALUES (1, 1), (1, 3);

-- An ACH draft and its monthly plan for account 2.
INSERT INTO ACHDefinitions (UnitAccountID, Name, ContactID, AccountType, RoutingNumber, AccountNumber, BankName)
VALUES (2, 'Ana Silva checking', 2, 0, '123000848', '000111222', 'Springfield Savings');
INSERT INTO ACHPaymentPlans (UnitAccountID, ACHDefinitionID, Name, IsManual, ManualAmount, PaymentPlanType, TAcctID, StartDate)
VALUES (2, 1, 'Assessments', true, 150, 0, 1, '2026-01-01');
