-- The sample book for trying the program against the local database (loaded by db/setup.sh
-- sample): a management company with one division; two associations, Willow Creek HOA (client 1,
-- homes, fiscal year from January) and Harbor View Rentals (client 2, rental units and their
-- owners, fiscal year from July), each with its chart of accounts, cost centers, posting codes,
-- transaction accounts, an operating and a reserve bank account, a group of homes with homeowner
-- accounts and contacts, and charges and payments on them posted to the general ledger (each posting
-- a debit and a credit row of one TransactionID, so the ledger balances); two vendors, each with an
-- open invoice. Two employees sign in: "manager" (Maria Lopez, the company's administrator, whose
-- role holds every role property the program checks) and "assistant" (Daniel Kim, a community
-- manager with a limited role); both with the password "Welcome1", stored in the form the program
-- itself writes (SharedObjects.Functions.ENCRYPT64). Plain made-up values; holds no licence,
-- edition or kill value. Loading it again first empties the tables it fills.
TRUNCATE LinkContactToUnitAccount, Contacts, UnitAccounts, Units, Groups, Clients, MgmtCoSettings, Divisions, LinkUserToCostCenter,
         DivisionEmployeeAssignments, Employees, RoleToRolePropertiesLookup, RoleProperties, Roles, Logins,
         AccountTypes, Banks, Accounts, CostCenters, TransactionAccounts, LinkClientToTransactionAccount, PostingCodes,
         ARTransactions, GeneralLedger, Vendors, VendorAssignments, Invoices, InvoiceLineItems RESTART IDENTITY;

INSERT INTO MgmtCoSettings (Name, Address1, City, State, ZipCode, Country, Phone, PostingLimitDays, UseRental)
VALUES ('Lakeside Property Management', '100 Harbor Way', 'Springfield', 'OR', '97477', 'USA', '555-0100', 180, true);
INSERT INTO Divisions (Name) VALUES ('Springfield Office');

-- Role 1: the management company's administrator, with every role property that the main window
-- (SetMenusBasedOnRoles) and the forms check, but the limiting ones ("(limited)", "Division
-- Administrator"). Role 2: a community manager who may see an association's information and
-- vendors and change homeowner contacts and unit information only in part.
INSERT INTO Roles (RoleName) VALUES ('Administrator'), ('Community Manager');
INSERT INTO RoleProperties (RolePropertyName) VALUES
  ('AR Transactions'),
  ('Accounting Admin'),
  ('Accounting Administrator'),
  ('Add Billing Record Unit Assignments'),
  ('Add/Delete Clients'),
  ('Add/Delete Divisions'),
  ('Add/Delete Groups'),
  ('Administrator'),
  ('Allow AR Entry Requests'),
  ('Allow Live Bank Transfer'),
  ('Allow Return Item Wizard'),
  ('Allow Stop Payment'),
  ('Allow adding new ''Other Payee'''),
  ('Allow selecting ''Employee'' as payee'),
  ('Allow selecting SELF as ''Employee'' payee'),
  ('Approve Invoices as AP'),
  ('Approve Invoices as Board Member'),
  ('Approve Invoices as Manager'),
  ('Assign Client Vendors'),
  ('Assign Users'),
  ('Batch Transactions'),
  ('Billing Matrix Template'),
  ('Billing Records'),
  ('Budgets'),
  ('Change AP Accounting Basis'),
  ('Change AR Accounting Basis'),
  ('Clear All Applications On a Transaction'),
  ('Client Accounting Info'),
  ('Client CC&Rs'),
  ('Client Chart of Accounts'),
  ('Client Contacts'),
  ('Client Cost Centers'),
  ('Client Documents'),
  ('Client Info'),
  ('Client Insurance'),
  ('Client KnowledgeBase'),
  ('Client Notes'),
  ('Client Posting Codes'),
  ('Client Reports'),
  ('Client Tax IDs'),
  ('Client Transaction Accounts'),
  ('Client Vendors'),
  ('Closing Periods'),
  ('Corporate Accounting Administrator'),
  ('Create Invoices'),
  ('Delete Account Documents'),
  ('Delete Action History'),
  ('Delete Maintenance Problem'),
  ('Delete Violation'),
  ('Delinquencies'),
  ('Deposit Entry Transactions'),
  ('Deposits Viewer'),
  ('Edit All Notes'),
  ('Edit Clients'),
  ('Edit Fact Sheet Items'),
  ('Edit Groups'),
  ('Edit Maintenance Problem Notes'),
  ('Edit Unit Notes'),
  ('Edit Violation Notes'),
  ('Generate ACH File'),
  ('Generate Escrow Documents'),
  ('Generate Validation Files'),
  ('Group Contacts'),
  ('Group Info'),
  ('Home Level Reports'),
  ('Import Chart of Accounts'),
  ('Interest Processes'),
  ('Invoices'),
  ('Journal Entries'),
  ('Knowledge Base'),
  ('Maintenance Problems'),
  ('Manage 1096/1099'),
  ('Manage AR Transactions'),
  ('Manage Architectural Items'),
  ('Manage Billing Record Unit Assignments'),
  ('Manage Billing Records'),
  ('Manage Budgets'),
  ('Manage CC&Rs'),
  ('Manage Caliber Portal'),
  ('Manage Chart of Accounts Categories'),
  ('Manage Client Accounting Info'),
  ('Manage Client CC&Rs'),
  ('Manage Client Chart of Accounts'),
  ('Manage Client Contacts'),
  ('Manage Client Cost Centers'),
  ('Manage Client Info'),
  ('Manage Client KnowledgeBase'),
  ('Manage Client Posting Codes'),
  ('Manage Client Reports'),
  ('Manage Client Tax IDs'),
  ('Manage Client Transaction Accounts'),
  ('Manage Client Vendors'),
  ('Manage Common Area Details'),
  ('Manage Common Area List'),
  ('Manage Custom Field Codes'),
  ('Manage Default AP Accounts'),
  ('Manage Delinquencies'),
  ('Manage Delinquency Fee Types'),
  ('Manage Division User'),
  ('Manage Escrow Document Templates'),
  ('Manage Fact Sheets'),
  ('Manage Group Contacts'),
  ('Manage Group Info'),
  ('Manage Interest Processes'),
  ('Manage Invoices'),
  ('Manage Journal Entries'),
  ('Manage Mail Matrix Tool'),
  ('Manage Maintenance Problems'),
  ('Manage Master Architectural Process'),
  ('Manage Master Chart of Accounts'),
  ('Manage Master Notification Process'),
  ('Manage Master Template List'),
  ('Manage Memorized Invoices'),
  ('Manage Plat Map'),
  ('Manage Print Archive Settings'),
  ('Manage Quick Picker Settings'),
  ('Manage Recurring Invoices'),
  ('Manage Reserves/Assets'),
  ('Manage Templates'),
  ('Manage Unit ACH Definitions'),
  ('Manage Unit Accounting Summary'),
  ('Manage Unit Contact Addresses'),
  ('Manage Unit Contacts'),
  ('Manage Unit Details'),
  ('Manage Unit Drive Order'),
  ('Manage Unit Info'),
  ('Manage Unit List'),
  ('Manage Unit Owner Accounts'),
  ('Manage Unit Working Capital'),
  ('Manage Users & Roles'),
  ('Manage Validation File'),
  ('Manage Vendor ACH Info'),
  ('Manage Vendor Tax IDs'),
  ('Manage Vendors'),
  ('Manage Violations'),
  ('Mange ACH Definitions'),
  ('Mark Invoices as Ready To Pay'),
  ('Mark Invoices as Received'),
  ('Mark Invoices as Validated'),
  ('Master Architectural Process'),
  ('Master Delinquency Process'),
  ('Master Notification Process'),
  ('Memorized Invoices'),
  ('Other Deposits'),
  ('Pay Invoices'),
  ('Payment Viewer'),
  ('Pending ACH Transactions'),
  ('Place Invoices on Hold'),
  ('Plat Map'),
  ('Post Invoices to GL'),
  ('Print Archive Settings'),
  ('Quick Picker Settings'),
  ('Reconcile Bank Transactions'),
  ('Recurring Invoices'),
  ('Reject Invoices'),
  ('Reserves/Assets'),
  ('Run Auto Application of Payments'),
  ('Run Coupons'),
  ('Run Delinquency Process'),
  ('Run Escrow Documents Report'),
  ('Run Lockbox Files'),
  ('Run Statements'),
  ('Task Admin'),
  ('Templates'),
  ('Unit ACH Definitions'),
  ('Unit Accounting Summary'),
  ('Unit Contacts'),
  ('Unit Details'),
  ('Unit Info'),
  ('Unit List'),
  ('Unit Owner Accounts'),
  ('Vendor Tax IDs'),
  ('Vendors'),
  ('View Bank Statements'),
  ('View Caliber Portal'),
  ('View Client Accounting Info'),
  ('View Client Info'),
  ('View Client Tax IDs'),
  ('View Fact Sheets'),
  ('View Journal Entries'),
  ('View Pending Bank Tranactions'),
  ('View Vendor ACH Info'),
  ('View Vendor Tax IDs'),
  ('View Vendors'),
  ('View Violations'),
  ('Violations'),
  ('Void Invoices'),
  ('Void Payment'),
  ('Manage Unit Contacts (limited)'),
  ('Manage Unit Info (limited)'),
  ('Manage Unit Owner Accounts (limited)');
INSERT INTO RoleToRolePropertiesLookup (RoleID, RolePropertyID)
SELECT 1, RolePropertyID FROM RoleProperties WHERE RolePropertyName NOT LIKE '%(limited)'
UNION ALL
SELECT 2, RolePropertyID FROM RoleProperties
WHERE RolePropertyName IN ('Manage Unit Contacts (limited)', 'Manage Unit Info (limited)', 'View Client Info', 'View Vendors');

-- EmployeeID 2 stays free: the program keeps it for its own administrator and leaves it out of Admin > Users.
INSERT INTO Employees (EmployeeID, FirstName, LastName, Email, DivisionID, RoleID, Title, Phone) VALUES
  (1, 'Maria', 'Lopez', 'maria.lopez@example.com', 1, 1, 'Administrator', '555-0101'),
  (3, 'Daniel', 'Kim', 'daniel.kim@example.com', 1, 2, 'Community Manager', '555-0102');
DO $$ BEGIN PERFORM setval(pg_get_serial_sequence('employees', 'employeeid'), 3); END $$;
INSERT INTO DivisionEmployeeAssignments (DivisionID, EmployeeID) VALUES (1, 1), (1, 3);
INSERT INTO Logins (Username, Password, UserType, RefID) VALUES
  ('manager', 'VbcyS5ZHgvfcyhEZiYQ16g==', 0, 1),
  ('assistant', 'VbcyS5ZHgvfcyhEZiYQ16g==', 0, 3);

-- The associations; MainModule 1 is the rental module. Their retained earnings and AP accounts
-- are set below, once the chart of accounts is in.
INSERT INTO Clients (ClientName, LegalName, ClientCode, FYStartMonth, DivisionID, MainModule, ManagerID, CostCenters, EIN,
                     BillingAddress1, BillingCity, BillingState, BillingZip, StatementLateDays, StatementLateFee) VALUES
  ('Willow Creek HOA', 'Willow Creek Homeowners Association', 'WCH', 1, 1, 0, 1, true, '93-1000001',
   '100 Harbor Way', 'Springfield', 'OR', '97477', 15, 25),
  ('Harbor View Rentals', 'Harbor View Rental Owners Association', 'HVR', 7, 1, 1, 3, true, '93-1000002',
   '100 Harbor Way', 'Springfield', 'OR', '97477', 10, 35);

-- Chart of accounts: types, banks, then each association's accounts (the bank accounts are linked
-- to a bank: 1000 operating, 1010 reserve).
INSERT INTO AccountTypes (AccountType, DebitPositive, DisplayOrder) VALUES
  ('Asset', true, 1), ('Liability', false, 3), ('Bank', true, 2), ('Income', false, 5), ('Expense', true, 6), ('Equity', false, 4);
INSERT INTO Banks (Name, ShortName, Address1, City, State, Zip, Country, Phone, RoutingNumber, Fractional) VALUES
  ('First Community Bank', 'FCB', '20 Main St', 'Springfield', 'OR', '97477', 'USA', '555-0200', '123000013', '12-3/1230'),
  ('Coastal Savings Bank', 'CSB', '5 Pier Rd', 'Springfield', 'OR', '97477', 'USA', '555-0300', '321000022', '32-1/3210');
INSERT INTO Accounts (ClientID, AccountNumber, AccountName, AccountTypeID, DisplayOrder, IsBankLink, BankID, BankAccountNumber, Reserve, CheckNumberSeries, StartingCheckNumber) VALUES
  (1, '1000', 'Operating Cash', 3, 1, true, 1, '4400110001', false, 0, 1001),
  (1, '1010', 'Reserve Cash', 3, 2, true, 2, '5500110002', true, 0, 1),
  (1, '1200', 'Homeowner Receivables', 1, 3, false, 0, NULL, false, 0, 1),
  (1, '2000', 'Accounts Payable', 2, 4, false, 0, NULL, false, 0, 1),
  (1, '3000', 'Retained Earnings', 6, 5, false, 0, NULL, false, 0, 1),
  (1, '4000', 'Assessment Income', 4, 6, false, 0, NULL, false, 0, 1),
  (1, '4100', 'Late Fee Income', 4, 7, false, 0, NULL, false, 0, 1),
  (1, '5000', 'Landscaping', 5, 8, false, 0, NULL, false, 0, 1),
  (1, '5100', 'Utilities', 5, 9, false, 0, NULL, false, 0, 1),
  (2, '1000', 'Operating Cash', 3, 1, true, 1, '4400220001', false, 0, 2001),
  (2, '1010', 'Reserve Cash', 3, 2, true, 2, '5500220002', true, 0, 1),
  (2, '1200', 'Owner Receivables', 1, 3, false, 0, NULL, false, 0, 1),
  (2, '2000', 'Accounts Payable', 2, 4, false, 0, NULL, false, 0, 1),
  (2, '3000', 'Retained Earnings', 6, 5, false, 0, NULL, false, 0, 1),
  (2, '4000', 'Owner Dues Income', 4, 6, false, 0, NULL, false, 0, 1),
  (2, '4200', 'Rental Management Fees', 4, 7, false, 0, NULL, false, 0, 1),
  (2, '5200', 'Repairs and Maintenance', 5, 8, false, 0, NULL, false, 0, 1);
UPDATE Clients SET RetainedEarningsGLAccountID = 5, APGLAccountID = 4 WHERE ClientID = 1;
UPDATE Clients SET RetainedEarningsGLAccountID = 14, APGLAccountID = 13 WHERE ClientID = 2;

INSERT INTO CostCenters (ClientID, CostCenterName, CostCenterNumber, Description) VALUES
  (1, 'Operating', 1, 'Day-to-day operations'), (1, 'Reserve', 2, 'Reserve fund'),
  (2, 'Operating', 1, 'Day-to-day operations'), (2, 'Reserve', 2, 'Reserve fund');

-- Transaction accounts (the ledgers of a homeowner account) and the associations that use them.
INSERT INTO TransactionAccounts (TAcctName, Description, SystemTAcctID) VALUES
  ('Assessments', 'Regular assessments', 'ASMT'), ('Fees', 'Late and other fees', 'FEES'), ('Owner Dues', 'Rental owner dues', 'DUES');
INSERT INTO LinkClientToTransactionAccount (ClientID, TAcctID, IsDefault, IsDeleted) VALUES
  (1, 1, true, false), (1, 2, false, false), (2, 3, true, false), (2, 2, false, false);

-- Posting codes: Type 0 charges (debit the receivables, credit an income account), Type 1
-- payments (debit the operating bank account, credit the receivables).
INSERT INTO PostingCodes (ClientID, PostingCode, LineItemDescription, DescriptionOfUse, Type, DebitGLAcctID, CreditGLAcctID, CostCenterID, Precedence, ApplicationPrecedence) VALUES
  (1, 'ASMT', 'Quarterly Assessment', 'Regular quarterly assessment', 0, 3, 6, 1, 1, 1),
  (1, 'LATE', 'Late Fee', 'Fee on a late assessment', 0, 3, 7, 1, 2, 2),
  (1, 'PMT', 'Payment', 'Homeowner payment', 1, 1, 3, 1, 0, 0),
  (2, 'DUES', 'Monthly Owner Dues', 'Monthly dues of a rental owner', 0, 12, 15, 3, 1, 1),
  (2, 'PMT', 'Payment', 'Owner payment', 1, 10, 12, 3, 0, 0);

-- Homes: a group in each association; units 1-3 (Willow Creek homes) and 4-5 (Harbor View rental
-- units), each with its current owner's account and contact.
INSERT INTO Groups (ClientID, ParentID, ParentType, GroupName, GroupCode, UnitNameSingular, UnitNamePlural, CostCenterID) VALUES
  (1, 1, 1, 'Willow Creek Homes', 'WCH', 'Home', 'Homes', 1),
  (2, 2, 1, 'Harbor View Units', 'HVR', 'Unit', 'Units', 3);
INSERT INTO Units (ClientID, GroupID, LotNumber, UnitNumber, Address1, City, State, ZipCode, Country) VALUES
  (1, 1, 1, NULL, '12 Willow Ln', 'Springfield', 'OR', '97477', 'USA'),
  (1, 1, 2, NULL, '14 Willow Ln', 'Springfield', 'OR', '97477', 'USA'),
  (1, 1, 3, NULL, '16 Willow Ln', 'Springfield', 'OR', '97477', 'USA'),
  (2, 2, 1, '101', '8 Harbor View Dr', 'Springfield', 'OR', '97477', 'USA'),
  (2, 2, 2, '102', '8 Harbor View Dr', 'Springfield', 'OR', '97477', 'USA');
INSERT INTO UnitAccounts (ClientID, UnitID, GroupID, AccountNumber, AccountType, StartDate, IsCurrent) VALUES
  (1, 1, 1, 'WCH-0001', 0, '2024-03-01', true), (1, 2, 1, 'WCH-0002', 0, '2023-06-15', true),
  (1, 3, 1, 'WCH-0003', 0, '2025-01-10', true),
  (2, 4, 2, 'HVR-0101', 0, '2022-09-01', true), (2, 5, 2, 'HVR-0102', 0, '2024-11-20', true);
INSERT INTO Contacts (FirstName, LastName, FirstName1, LastName1, DisplayName, SameAsUnit, Email1) VALUES
  ('James', 'Carter', 'James', 'Carter', 'James Carter', true, 'james.carter@example.com'),
  ('Ana', 'Silva', 'Ana', 'Silva', 'Ana Silva', true, 'ana.silva@example.com'),
  ('Tom', 'Baker', 'Tom', 'Baker', 'Tom Baker', true, 'tom.baker@example.com'),
  ('Priya', 'Shah', 'Priya', 'Shah', 'Priya Shah', false, 'priya.shah@example.com'),
  ('Owen', 'Reed', 'Owen', 'Reed', 'Owen Reed', false, 'owen.reed@example.com');
UPDATE Contacts SET Address1 = '40 Elm St', City = 'Eugene', State = 'OR', ZipCode = '97401', Country = 'USA' WHERE ContactID IN (4, 5);
-- What the search toolbox also finds homeowners by: an owner's company (entity), preferred languages (3 French), phones
-- (RefType 24: a contact's) and homes' parking spaces.
UPDATE Contacts SET Entity = 'Silva Holdings LLC' WHERE ContactID = 2;
UPDATE Contacts SET PreferredLanguageId = 3 WHERE ContactID IN (3, 5);
INSERT INTO Phones (RefType, RefID, PhoneType, AreaCode, Number, IsPrimary, IsSecondary, NameOption) VALUES
  (24, 1, 1, '541', '555-0701', true, false, 0), (24, 4, 2, '541', '555-0704', true, false, 0);
UPDATE Units SET ParkingSpaces = CASE UnitID WHEN 1 THEN 'P-11' ELSE 'P-12' END WHERE UnitID IN (1, 2);
INSERT INTO LinkContactToUnitAccount (ContactID, UnitAccountID, IsPrimary, IsOwner) VALUES
  (1, 1, true, true), (2, 2, true, true), (3, 3, true, true), (4, 4, true, true), (5, 5, true, true);

-- Charges and payments (payments are negative), each posted to the ledger under its own
-- TransactionID (from 1001, clear of the tokens the program draws for new postings).
INSERT INTO ARTransactions (ClientID, UnitAccountID, TAcctID, PostingCodeID, PostingDate, Amount, Description, GLTransactionID,
                            PaymentType, RefNumber, CCID, DebitAccountID, CreditAccountID, CreatedBy) VALUES
  (1, 1, 1, 1, '2026-01-01', 150, 'Quarterly Assessment', 1001, 0, NULL, 1, 3, 6, 1),
  (1, 2, 1, 1, '2026-01-01', 150, 'Quarterly Assessment', 1002, 0, NULL, 1, 3, 6, 1),
  (1, 3, 1, 1, '2026-01-01', 150, 'Quarterly Assessment', 1003, 0, NULL, 1, 3, 6, 1),
  (1, 1, 1, 3, '2026-01-10', -150, 'Payment', 1004, 1, '1204', 1, 1, 3, 1),
  (1, 2, 1, 3, '2026-01-15', -100, 'Payment', 1005, 1, '877', 1, 1, 3, 1),
  (1, 3, 2, 2, '2026-01-20', 25, 'Late Fee', 1006, 0, NULL, 1, 3, 7, 1),
  (2, 4, 3, 4, '2026-01-01', 200, 'Monthly Owner Dues', 1007, 0, NULL, 3, 12, 15, 1),
  (2, 5, 3, 4, '2026-01-01', 200, 'Monthly Owner Dues', 1008, 0, NULL, 3, 12, 15, 1),
  (2, 4, 3, 5, '2026-01-08', -200, 'Payment', 1009, 1, '3310', 3, 10, 12, 1);
-- Source 0 (AR); both associations are cash basis (Clients.ARBasis 0), so as the program posts them
-- the charges write no GL and each payment one debit (the bank) and one credit (the receivables) row.
INSERT INTO GeneralLedger (ClientID, TransactionID, AccountID, PostingDate, Source, Debit, Amount, CostCenterID, Description, CreatedBy)
SELECT a.ClientID, a.GLTransactionID, s.AccountID, a.PostingDate, 0, s.Debit, abs(a.Amount), a.CCID,
       ua.AccountNumber || ' ' || a.Description, 1
FROM ARTransactions a JOIN UnitAccounts ua ON ua.UnitAccountID = a.UnitAccountID
CROSS JOIN LATERAL (VALUES (a.DebitAccountID, true), (a.CreditAccountID, false)) s (AccountID, Debit)
WHERE a.Amount < 0
ORDER BY a.ARTransactionID, s.Debit DESC;

-- Vendors, the associations they serve (RefType 1: a client), and an open invoice from each
-- (PayeeType 14: a vendor), received but not yet approved or paid.
INSERT INTO Vendors (CompanyName, VendorCode, Address1, City, State, Zip, Country, Phone, Email, PrimaryContactName, Requires1099) VALUES
  ('Greenway Landscaping', 'GREEN', '77 Meadow Rd', 'Springfield', 'OR', '97477', 'USA', '555-0400', 'office@greenway.example.com', 'Lena Ortiz', true),
  ('Bright Spark Electric', 'SPARK', '9 Volt Ave', 'Springfield', 'OR', '97477', 'USA', '555-0500', 'service@brightspark.example.com', 'Sam Patel', true);
UPDATE Vendors SET EIN = CASE VendorCode WHEN 'GREEN' THEN '93-1234567' ELSE '93-7654321' END;
INSERT INTO VendorAssignments (VendorID, RefID, RefType, DoNotAllow) VALUES (1, 1, 1, false), (2, 2, 1, false), (2, 1, 1, false);
INSERT INTO Invoices (ClientID, PayeeType, PayeeID, InvoiceNumber, InvoiceDate, DueDate, Amount, APGLAccountID, Received, ReceivedDate, CreatedBy) VALUES
  (1, 14, 1, 'GL-1001', '2026-01-05', '2026-02-04', 450, 4, true, '2026-01-06', 1),
  (2, 14, 2, 'BSE-2001', '2026-01-12', '2026-02-11', 275, 13, true, '2026-01-13', 1);
INSERT INTO InvoiceLineItems (InvoiceID, PostingDate, Description, Quantity, UnitPrice, Amount, ExpenseGLAccountID, CostCenterID) VALUES
  (1, '2026-01-05', 'January grounds maintenance', 1, 450, 450, 8, 1),
  (2, '2026-01-12', 'Replace hallway light fixtures', 1, 275, 275, 17, 3);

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

-- An ACH draft and its monthly plan for account 2 (its bank numbers encrypted, as the ACH Definitions form's Save stores them).
INSERT INTO ACHDefinitions (UnitAccountID, Name, ContactID, AccountType, RoutingNumber, AccountNumber, BankName)
VALUES (2, 'Ana Silva checking', 2, 0, 'Vgza4/XoOmb8NxuRuGrk5Q==', 'wNOq+MyH98CuOxnxJvGg5Q==', 'Springfield Savings');
INSERT INTO ACHPaymentPlans (UnitAccountID, ACHDefinitionID, Name, IsManual, ManualAmount, PaymentPlanType, TAcctID, StartDate)
VALUES (2, 1, 'Assessments', true, 150, 0, 1, '2026-01-01');

-- Corporate accounting (management-company billing) sample: billing types, the associations' billing
-- items, a billing record and two charges (pending review, ready to post) with their history.
TRUNCATE MCBBillingTypes, MCBBillingItems, MCBBillingRecords, MCBCharges, MCBChargeHistory RESTART IDENTITY;

INSERT INTO MCBBillingTypes (BillingTypeName, BillingTypeType, CreatedBy) VALUES
  ('Management Fee', 0, 1), ('Postage', 1, 1), ('Additional Services', 2, 1), ('Manager Time', 3, 1);

INSERT INTO MCBBillingItems (Name, Description, BillingTypeID, ClientID, CalcType, FixedAmount, AmountPer, ItemCount, Floor, CostCenterID, CreatedBy) VALUES
  ('Monthly management fee', 'Flat monthly fee', 1, 1, 0, 1250, 0, 0, 0, 1, 1),
  ('Statement postage', 'Per mailed statement', 2, 1, 1, 0, 0.65, 3, 0, 1, 1),
  ('Monthly management fee', 'Flat monthly fee', 1, 2, 0, 900, 0, 0, 0, 0, 1);

INSERT INTO MCBBillingRecords (Name, PostingCodeID, TAcctID, Description, BillingTypeID, PostingDay, Frequency, CostCenterID, CreatedBy) VALUES
  ('Management fees', 0, 0, 'Monthly billing of management fees', 1, 1, 0, 0, 1);

INSERT INTO MCBCharges (ClientId, BillingItemID, Status, Details, Amount, AmountPer, Quantity, Floor, ChargedBy, CreatedBy) VALUES
  (1, 2, 0, 'Annual meeting mailing', 0, 0.65, 120, 0, 1, 1),
  (2, 3, 1, 'December management fee', 900, 0, 0, 0, 1, 1);

INSERT INTO MCBChargeHistory (ChargeId, ClientId, BillingItemID, Status, Details, Amount, AmountPer, Quantity, Floor, ChargedBy, UserID)
SELECT c.ChargeId, c.ClientId, c.BillingItemID, c.Status, c.Details, c.Amount, c.AmountPer, c.Quantity, c.Floor, c.ChargedBy, c.CreatedBy FROM MCBCharges c;

-- Sample rows of the payables jobs beyond the common sample book: account terms, recurring-invoice
-- categories, insurance types, each association's invoice workflow and a vendor's policy. The
-- tables the payables jobs fill are emptied first, so a reload starts clean.
TRUNCATE APApprovals, LinkGLTransactionToInvoice, RecurringInvoiceCategories, InsuranceTypes, CDReports, PaymentWorkflowDefinitions,
         OtherPayees, ApprovalOverrides, AcctTerms, VendorInsurance, Payments, LinkInvoiceToPayment, AppliedPaymentsAP, Recurrence,
         InvoiceRecurrence, VendorCreditMemos, VendorCreditApplications, VendorContacts, Vendor1099, VendorActivityTypes,
         LinkVendorToActivityType, APLog, CDSettings, CDPaymentLinks, PaymentImages, NoteCategories, BankAccountRequests, APProcesses,
         APClientLinks, ProcessStages, AdvancedSetups, APAdditionalOptions, InvoiceActions RESTART IDENTITY;

INSERT INTO AcctTerms (AcctTerm, Days, IsDefault) VALUES ('Due on receipt', 0, false), ('Net 15', 15, false), ('Net 30', 30, true);
INSERT INTO RecurringInvoiceCategories (Category) VALUES ('Utilities'), ('Landscaping'), ('Insurance');
INSERT INTO InsuranceTypes (InsuranceType) VALUES ('General Liability'), ('Workers Compensation'), ('Auto');
INSERT INTO PaymentWorkflowDefinitions (ClientID, Received, Validated, APApproved, MgrApproved, ReadyToPay, PostedToGL, APApprovedNum, MgrApprovedNum, BoardApprovedNum)
VALUES (1, true, true, true, true, true, true, 1, 1, 1), (2, true, false, true, false, true, true, 1, 1, 1);
INSERT INTO VendorInsurance (VendorID, InsuranceCompany, PolicyNumber, ExpirationDate, HoldPaymentsOnExpiration, Type)
VALUES (1, 'Cascade Mutual', 'GL-55012', '2027-06-30', true, 1);

-- Sample rows the payments jobs need beyond the common sample book (db/sample-data.sql): the
-- association's payment posting code takes lockbox payments under a lockbox code, and the bank
-- knows the management company's customer number there and reads its coupons' scan lines in the classic residential
-- layout (ScanLineTypes 20). Loading again sets the same values.
UPDATE PostingCodes SET LockBoxFlag = true, LockboxCode = '0412' WHERE ClientID = 1 AND PostingCode = 'PMT';
UPDATE Banks SET MgmtCoID = 'LPM-7781', ScanLineType = 20 WHERE Name = 'First Community Bank';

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

-- Billing sample (groups billing and ledger): the billing records that made the sample book's January charges, the homes
-- each bills, and the runs that posted them, so billing entry and preview list them with their next posting dates.
-- Loading it again first empties the tables it fills.
TRUNCATE BillingRecords, BillingRecordItems, BillingRuns RESTART IDENTITY;

INSERT INTO BillingRecords (ClientID, Name, PostingCodeID, Description, Amount, CalcType, PostingDay, Frequency, StartDate, EndDate, ACH,
                            CostCenterID, BilledItemType, RecordNumber, AppendFrequency, AssetTypeID, TAcctID, UnitAccountID, RegularAssessment,
                            SpecialAssessment, Rounding, RentalBRType, IsDeleted) VALUES
  (1, 'Quarterly Assessment', 1, 'Regular quarterly assessment', 150, 0, 1, 1, '2026-01-01', '2030-12-31', false, 1, 0, 0, false, 0, 1, 0, true, false, 0, 0, false),
  (2, 'Monthly Owner Dues', 4, 'Monthly dues of the rental owners', 200, 0, 1, 0, '2026-01-01', '2030-12-31', false, 3, 0, 0, false, 0, 3, 0, false, false, 0, 0, false);

INSERT INTO BillingRecordItems (BillingRecordID, UnitID, Processed)
SELECT b.BillingRecordID, u.UnitID, true FROM BillingRecords b JOIN Units u ON u.ClientID = b.ClientID AND NOT u.IsDeleted
WHERE b.Name IN ('Quarterly Assessment', 'Monthly Owner Dues');

INSERT INTO BillingRuns (BillingRecordID, ClientID, BatchID, RunDate, PostingDate, CreatedBy)
SELECT b.BillingRecordID, b.ClientID, 0, '2026-01-01', '2026-01-01', 1 FROM BillingRecords b WHERE b.Name IN ('Quarterly Assessment', 'Monthly Owner Dues');

-- Sample rows the financial reports need beyond the common sample book (db/sample-data.sql): the
-- approved 2026 operating budget of Willow Creek HOA (monthly amounts by fiscal month 0-11), and a
-- paid bill of Harbor View Rentals (posted to the ledger, then paid by check 2001 from its operating
-- account). Loading again leaves one of each.
INSERT INTO Budgets (Year, ClientID, Name, Note, Approved, Locked)
SELECT 2026, 1, '2026 Operating Budget', 'Adopted at the annual meeting', true, true
WHERE NOT EXISTS (SELECT 1 FROM Budgets WHERE ClientID = 1 AND Year = 2026 AND Name = '2026 Operating Budget');
DELETE FROM BudgetItems WHERE BudgetID = (SELECT BudgetID FROM Budgets WHERE ClientID = 1 AND Year = 2026 AND Name = '2026 Operating Budget');
DELETE FROM BudgetLines WHERE BudgetID = (SELECT BudgetID FROM Budgets WHERE ClientID = 1 AND Year = 2026 AND Name = '2026 Operating Budget');
INSERT INTO BudgetLines (BudgetID, AccountID, CostCenterID, Note)
SELECT b.BudgetID, l.AccountID, 1, l.Note FROM Budgets b,
  (VALUES (6, 'Quarterly assessments'), (8, 'Grounds maintenance contract')) l (AccountID, Note)
WHERE b.ClientID = 1 AND b.Year = 2026 AND b.Name = '2026 Operating Budget';
INSERT INTO BudgetItems (BudgetID, BudgetLineID, AccountID, Month, Amount)
SELECT l.BudgetID, l.BudgetLineID, l.AccountID, m, CASE l.AccountID WHEN 6 THEN 150 ELSE 450 END
FROM BudgetLines l JOIN Budgets b ON b.BudgetID = l.BudgetID, generate_series(0, 11) m
WHERE b.ClientID = 1 AND b.Year = 2026 AND b.Name = '2026 Operating Budget';

INSERT INTO Invoices (ClientID, PayeeType, PayeeID, InvoiceNumber, InvoiceDate, DueDate, PostingDate, Amount, APGLAccountID, Received, ReceivedDate,
                      APApproved, APPosted, GLTransactionID, PaymentGLAccountID, PaymentCCID, PaymentAmount, PaymentCheckNumber, PaymentDate, CreatedBy)
SELECT 2, 14, 2, 'BSE-1990', '2025-12-10', '2026-01-09', '2025-12-10', 180, 13, true, '2025-12-11', true, true, 1011, 10, 3, 180, '2001', '2026-01-05', 1
WHERE NOT EXISTS (SELECT 1 FROM Invoices WHERE InvoiceNumber = 'BSE-1990');
INSERT INTO InvoiceLineItems (InvoiceID, PostingDate, Description, Quantity, UnitPrice, Amount, ExpenseGLAccountID, CostCenterID, AmountApplied)
SELECT InvoiceID, '2025-12-10', 'Repair lobby door closer', 1, 180, 180, 17, 3, 180 FROM Invoices i WHERE InvoiceNumber = 'BSE-1990'
  AND NOT EXISTS (SELECT 1 FROM InvoiceLineItems l WHERE l.InvoiceID = i.InvoiceID);
DELETE FROM AppliedPaymentsAP WHERE PaymentID IN (SELECT PaymentID FROM Payments WHERE ClientID = 2 AND CheckNumber = '2001');
DELETE FROM LinkInvoiceToPayment WHERE PaymentID IN (SELECT PaymentID FROM Payments WHERE ClientID = 2 AND CheckNumber = '2001');
DELETE FROM Payments WHERE ClientID = 2 AND CheckNumber = '2001';
INSERT INTO Payments (ClientID, PaymentGLAccountID, PaymentCCID, PayeeName, PayeeType, PayeeID, PaymentType, CheckNumber, CheckNumberSeries, Amount,
                      PaymentDate, Memo, PayeeAddress, Printed, GLTransactionID, Voided, CreatedBy)
VALUES (2, 10, 3, 'Bright Spark Electric', 14, 2, 0, '2001', 0, 180, '2026-01-05', 'BSE-1990', '9 Volt Ave, Springfield, OR 97477', true, 1012, false, 1);
INSERT INTO LinkInvoiceToPayment (InvoiceID, PaymentID)
SELECT i.InvoiceID, p.PaymentID FROM Invoices i, Payments p WHERE i.InvoiceNumber = 'BSE-1990' AND p.ClientID = 2 AND p.CheckNumber = '2001';
INSERT INTO AppliedPaymentsAP (PaymentID, InvoiceID, LineItemID, PaymentGLAccount, CostCenterID, Amount, GLTransactionID, CreatedBy)
SELECT p.PaymentID, i.InvoiceID, li.LineItemID, 10, 3, 180, 1012, 1
FROM Payments p, Invoices i JOIN InvoiceLineItems li ON li.InvoiceID = i.InvoiceID
WHERE i.InvoiceNumber = 'BSE-1990' AND p.ClientID = 2 AND p.CheckNumber = '2001';
-- Source 1: the bill (expense against payables), Source 2: its check (payables against the bank).
DELETE FROM GeneralLedger WHERE ClientID = 2 AND TransactionID IN (1011, 1012);
INSERT INTO GeneralLedger (ClientID, TransactionID, AccountID, PostingDate, Source, Debit, Amount, CostCenterID, Description, CreatedBy) VALUES
  (2, 1011, 17, '2025-12-10', 1, true, 180, 3, 'Bright Spark Electric BSE-1990', 1),
  (2, 1011, 13, '2025-12-10', 1, false, 180, 3, 'Bright Spark Electric BSE-1990', 1),
  (2, 1012, 13, '2026-01-05', 2, true, 180, 3, 'Check 2001 Bright Spark Electric', 1),
  (2, 1012, 10, '2026-01-05', 2, false, 180, 3, 'Check 2001 Bright Spark Electric', 1);

-- The sample book's report group (089 frmManageReportGroups, frmRunReportGroup): a master group with the balance sheet
-- and the AP aging report (built-in reports are placed as -ReportID), as ReportGroup.Save writes it. The tables the report
-- runner's jobs fill are emptied first, so a reload starts clean.
TRUNCATE UserReportDefinitions, UserReportDefinitionColumns, URDColumnSettings, URDProperties, ReportGroups, ReportGroupOverrides,
         ReportGroup_Reports, ReportParams, Client_Reports RESTART IDENTITY;
INSERT INTO ReportGroups (ReportGroupName, CoverSheetID, IsDeleted, UserID) VALUES ('Monthly Board Package', -1, false, 1);
INSERT INTO ReportGroup_Reports (ReportGroupID, ReportID, ClientID, DisplayIndex, Removed, IsDeleted, UserID, Alias)
SELECT g.ReportGroupID, x.ReportID, 0, x.DisplayIndex, false, false, 1, ''
FROM ReportGroups g, (VALUES (-2, 0), (-7, 1)) x(ReportID, DisplayIndex) WHERE g.ReportGroupName = 'Monthly Board Package';

-- Sample rows of the printing jobs of the group 'reports': the third-party printing providers (in the order
-- of the PrintingProviders values, their PrinterIDs), the job types (Assignment.PrintJobTypes) and the options
-- each provider offers. The tables the printing jobs fill are emptied first, so a reload starts clean.
TRUNCATE ThirdPartyPrinters, ThirdPartyPrinterJobTypes, ThirdPartyPrinterOptions, ThirdPartyPrinterAssignments,
         ThirdPartyPrinterAssignedOptions, ThirdPartyPrinterAccountInfo, ThirdPartyPrintOrders, PrintErrorLog RESTART IDENTITY;

INSERT INTO ThirdPartyPrinters (Name, PossibleStatuses) VALUES
  ('LetterStream', 'Received;Printed;Mailed;'), ('Optimal Outsource', 'Received;Mailed;'),
  ('Page-per-Page', 'Received;Printed;Mailed;'), ('SouthData', 'Received;Mailed;'),
  ('HOAMailers', 'Received;Mailed;'), ('Bank-A-Count', 'Received;Mailed;');

INSERT INTO ThirdPartyPrinterJobTypes (JobType) VALUES
  ('Compliance'), ('Maintenance'), ('Miscellaneous'), ('Statements'), ('Coupons'), ('Delinquency'),
  ('Client Coupon'), ('Automated Statement Mailing'), ('Collection Letter');

INSERT INTO ThirdPartyPrinterOptions (PrinterID, Name, PossibleValues, DefaultValue, DisplayOrder) VALUES
  (1, 'mail type', 'first class, certified', 'first class', 1), (1, 'paper', 'white, recycled', 'white', 2),
  (1, 'cover sheet', 'True, False', 'False', 3), (1, 'duplex', 'True, False', 'False', 4),
  (1, 'colored ink', 'True, False', 'False', 5), (1, 'return envelope', 'True, False', 'False', 6),
  (1, 'affidavit', 'True, False', 'False', 7),
  (2, 'mail type', 'first class, certified', 'first class', 1), (2, 'color printing', 'True, False', 'False', 2),
  (3, 'postage', 'first class, certified', 'first class', 1), (3, 'paper color', 'white, ivory', 'white', 2),
  (3, 'colored ink', 'True, False', 'False', 3), (3, 'double-sided', 'True, False', 'False', 4),
  (3, 'rush order', 'True, False', 'False', 5), (3, 'instructions', '', '', 6),
  (4, 'postage', 'first class, certified', 'first class', 1), (4, 'paper color', 'white, ivory', 'white', 2),
  (4, 'colored ink', 'True, False', 'False', 3), (4, 'double-sided', 'True, False', 'False', 4),
  (5, 'certified-hm', 'True, False', 'False', 1), (5, 'duplex-hm', 'True, False', 'False', 2),
  (5, 'color-hm', 'True, False', 'False', 3), (5, 'include return envelopes-hm', 'True, False', 'False', 4);

-- Field codes of report cover sheets (the print engine merges each from the column of its name).
DELETE FROM FieldCodes WHERE ReportCoverSheet;
INSERT INTO FieldCodes (FieldCodeType, Code, Label, Description, Editable, ReportCoverSheet, DemoData) VALUES
  (0, '[ClientName]', 'Association name', 'The association''s name', false, true, 'Willow Creek HOA'),
  (0, '[ClientLegalName]', 'Association legal name', 'The association''s legal name', false, true, 'Willow Creek Homeowners Association'),
  (0, '[ManagerName]', 'Manager', 'The association''s manager', false, true, 'Maria Lopez'),
  (0, '[MgmtCoName]', 'Management company', 'The management company''s name', false, true, 'Lakeside Property Management'),
  (0, '[ReportStartDate]', 'Report start date', 'The first day the reports cover', false, true, '01/01/2026'),
  (0, '[ReportEndDate]', 'Report end date', 'The last day the reports cover', false, true, '01/31/2026');

-- Sample rows for the shell group's later jobs: the field codes the template editors list and the
-- demo data form edits, each with its demo value. Loading again sets the same rows.
DELETE FROM FieldCodes WHERE Code IN ('[OwnerName]', '[UnitAddress]', '[AccountNumber]', '[ViolationDate]');
INSERT INTO FieldCodes (FieldCodeType, Code, Label, Description, DemoData, Violation, WorkOrder, Statement, Delinquency, Architectural, Miscellaneous, Source) VALUES
  (0, '[OwnerName]', 'Owner Name', 'The primary owner''s name', 'James Carter', true, true, true, true, true, true, 'cn.FirstName + '' '' + cn.LastName'),
  (0, '[UnitAddress]', 'Unit Address', 'The home''s street address', '12 Willow Ln', true, true, true, true, true, true, 'u.Address1'),
  (0, '[AccountNumber]', 'Account Number', 'The homeowner account number', 'WCH-0001', false, false, true, true, false, true, 'ua.AccountNumber'),
  (0, '[ViolationDate]', 'Violation Date', 'The date the violation was observed', '01/15/2026', true, false, false, false, false, false, NULL);

-- The columns a custom file format (bank validation, coupon, statement files) may hold.
TRUNCATE CustomFileColumns, CustomFileColumnSettings RESTART IDENTITY;
INSERT INTO CustomFileColumns (ColumnName, Description, DataColumnName, IsDefault) VALUES
  ('Account', 'Owner account number', 'AccountNumber', true),
  ('Owner', 'Primary owner name', 'DisplayName', true),
  ('Address', 'Home address', 'Address1', false),
  ('Balance', 'Account balance', 'Balance', false);

-- Sample rows for the work-queues jobs: the knowledge base the violation and work order forms pick from (a violation
-- category with two items, a maintenance category with one), as the knowledge-base forms save them.
INSERT INTO KBCategories (KBCatID, CategoryName, KBCatType, CreatedBy, IsDeleted) VALUES
  (1, 'Landscaping', 0, 1, false), (2, 'Plumbing', 1, 1, false)
ON CONFLICT (KBCatID) DO NOTHING;
INSERT INTO KBItems (KBItemID, KBCatID, ItemName, KBItemType, RequiredAction, Score, QuickPicker, ViolationType, Inactive, IsDeleted) VALUES
  (1, 1, 'Lawn not mowed', 0, 'Mow the lawn within 10 days.', 1, true, 0, false, false),
  (2, 1, 'Dead tree', 0, 'Remove the dead tree within 30 days.', 2, false, 0, false, false),
  (3, 2, 'Leaking pipe', 1, 'Repair the leak.', 1, false, 0, false, false)
ON CONFLICT (KBItemID) DO NOTHING;
DO $$ BEGIN
  PERFORM setval(pg_get_serial_sequence('kbcategories', 'kbcatid'), greatest((SELECT max(KBCatID) FROM KBCategories), 1));
  PERFORM setval(pg_get_serial_sequence('kbitems', 'kbitemid'), greatest((SELECT max(KBItemID) FROM KBItems), 1));
END $$;

-- Sample rows for the table-input reports (budget planning, architectural, CTA client contacts): Willow Creek's
-- proposed 2027 budget (not approved) beside its approved 2026 one, a fence request on James Carter's home entered by
-- staff with its first step taken, and the president of its board (a contact group included in beneficial owner filings).
INSERT INTO Budgets (Year, ClientID, Name, Note, Approved, Locked)
SELECT 2027, 1, '2027 Proposed Budget', 'For the board''s review', false, false
WHERE NOT EXISTS (SELECT 1 FROM Budgets WHERE ClientID = 1 AND Year = 2027 AND Name = '2027 Proposed Budget');
INSERT INTO BudgetLines (BudgetID, AccountID, CostCenterID, Note)
SELECT b.BudgetID, l.AccountID, 1, l.Note FROM Budgets b,
  (VALUES (6, 'Assessment raised 5%'), (8, 'New grounds contract')) l (AccountID, Note)
WHERE b.ClientID = 1 AND b.Year = 2027 AND b.Name = '2027 Proposed Budget' AND NOT EXISTS (SELECT 1 FROM BudgetLines x WHERE x.BudgetID = b.BudgetID);
INSERT INTO BudgetItems (BudgetID, BudgetLineID, AccountID, Month, Amount)
SELECT l.BudgetID, l.BudgetLineID, l.AccountID, m, CASE l.AccountID WHEN 6 THEN 157.5 ELSE 475 END
FROM BudgetLines l JOIN Budgets b ON b.BudgetID = l.BudgetID, generate_series(0, 11) m
WHERE b.ClientID = 1 AND b.Year = 2027 AND b.Name = '2027 Proposed Budget' AND NOT EXISTS (SELECT 1 FROM BudgetItems x WHERE x.BudgetID = b.BudgetID);

INSERT INTO ArchitecturalTypes (ArchitecturalType) SELECT 'Fence' WHERE NOT EXISTS (SELECT 1 FROM ArchitecturalTypes WHERE ArchitecturalType = 'Fence');
INSERT INTO ArchitecturalItems (ClientID, GroupID, UnitID, TAcctID, ProcessStartDate, Status, RequestTypeID, PrimaryStatus, CreatedByType, CreatedBy, ModifiedBy)
SELECT 1, 1, 1, 0, '2026-02-02', 0, t.ID, -1, 1, 1, 1 FROM ArchitecturalTypes t
WHERE t.ArchitecturalType = 'Fence' AND NOT EXISTS (SELECT 1 FROM ArchitecturalItems WHERE ClientID = 1 AND UnitID = 1 AND ProcessStartDate = '2026-02-02');
INSERT INTO ArcStepActions (ArcItemID, StepType, StepText, ActionDate, ModifiedBy)
SELECT a.ArchitecturalID, 0, 'Application received', '2026-02-02', 1 FROM ArchitecturalItems a
WHERE a.ClientID = 1 AND a.UnitID = 1 AND a.ProcessStartDate = '2026-02-02' AND NOT EXISTS (SELECT 1 FROM ArcStepActions s WHERE s.ArcItemID = a.ArchitecturalID);

INSERT INTO ClientContacts (ClientID, RefType, Name, NameOption, City, State, SendLetters, AuthorizedSigner)
SELECT 1, 3, 'Linda Park', 0, 'Springfield', 'OR', true, true WHERE NOT EXISTS (SELECT 1 FROM ClientContacts WHERE ClientID = 1 AND Name = 'Linda Park');
INSERT INTO Emails (RefType, RefID, NameOption, Email, EmailType, IsPrimary, IsSecondary)
SELECT 25, cc.ClientContactID, 0, 'linda.park@example.com', 0, true, false FROM ClientContacts cc
WHERE cc.ClientID = 1 AND cc.Name = 'Linda Park' AND NOT EXISTS (SELECT 1 FROM Emails e WHERE e.RefType = 25 AND e.RefID = cc.ClientContactID);
INSERT INTO LinkContactToContactGroup (ContactGroupID, ContactID, Title, StartDate, ContactType, CreatedBy)
SELECT g.GroupID, cc.ClientContactID, 'President', '2025-01-01', 0, 1 FROM ContactGroups g JOIN ClientContacts cc ON cc.ClientID = g.ClientID AND cc.Name = 'Linda Park'
WHERE g.ClientID = 1 AND g.GroupName = 'Board of Directors'
  AND NOT EXISTS (SELECT 1 FROM LinkContactToContactGroup l WHERE l.ContactGroupID = g.GroupID AND l.ContactID = cc.ClientContactID);

-- Paying invoices (frmInvoicePaymentsNewAP, APInvoiceEntry.PostPayment): an invoice of Willow Creek HOA (cash basis) that
-- is approved and ready to pay by check from its operating cash (account 1), with its line, as the invoice entry saves them.
INSERT INTO Invoices (ClientID, PayeeType, PayeeID, InvoiceNumber, InvoiceDate, DueDate, PostingDate, Amount, APGLAccountID, PaymentTypeID,
                      PaymentGLAccountID, PaymentCCID, Received, ReceivedDate, APApproved, APApprovedDate, ReadyToPay, ReadyToPayDate, CreatedBy)
VALUES (1, 14, 1, 'GL-1002', '2026-02-01', '2026-03-03', '2026-02-01', 300, 4, 1, 1, 1, true, '2026-02-02', true, '2026-02-03', true, '2026-02-03', 1);
INSERT INTO InvoiceLineItems (InvoiceID, PostingDate, Description, Quantity, UnitPrice, Amount, ExpenseGLAccountID, CostCenterID)
SELECT InvoiceID, '2026-02-01', 'February grounds maintenance', 1, 300, 300, 8, 1 FROM Invoices WHERE InvoiceNumber = 'GL-1002';

-- Letters to homeowner contacts (PrintEngine.PreparePrintJob_Miscellaneous): each association's detail row, as
-- ClientCloner's copy of a client makes it (the contacts query joins ClientDetails cd; the homeowner field codes'
-- sources above name its cn the contact, u its home, ua its account).
INSERT INTO ClientDetails (ClientID) SELECT c.ClientID FROM Clients c WHERE NOT EXISTS (SELECT 1 FROM ClientDetails d WHERE d.ClientID = c.ClientID);

-- Receivables and billing: coupon settings of both associations (frmRunCoupons, statements); the operating cash
-- accounts draft homeowner ACH and Tom Baker (WCH-0003) and Priya Shah (HVR-0101) draft by ACH as Ana Silva does; the
-- lockbox import type's destination columns and a lockbox import definition of First Community Bank (a text file of
-- comma-separated lines: account number, amount, check number, date); a delinquency process with two stages and their late fees, and an interest process, for Willow Creek HOA.
INSERT INTO ClientCouponSettings (ClientID, ClientCouponTypeID, ClientCouponCode, ClientVendorCode, ClientCouponMailCode, BACClientCode, BACClientSuffix,
                                  Message1, Message2, ModifiedBy, LastModified) VALUES
  (1, 1, 'WCH', 'V01', 1, 'WCH', '01', 'Thank you for your payment', 'Dues are due on the 1st', 1, '2026-01-02'),
  (2, 1, 'HVR', 'V01', 1, 'HVR', '01', 'Thank you for your payment', 'Dues are due on the 1st', 1, '2026-01-02');
UPDATE Accounts SET ACHAccount = true, ACHCompanyIDString = '1' || replace(c.EIN, '-', '') FROM Clients c
WHERE c.ClientID = Accounts.ClientID AND Accounts.AccountNumber = '1000';
INSERT INTO ACHDefinitions (UnitAccountID, Name, ContactID, AccountType, RoutingNumber, AccountNumber, BankName) VALUES
  (3, 'Tom Baker checking', 3, 0, 'Vgza4/XoOmb8NxuRuGrk5Q==', 'KJQZfoRoveWpg+e713YVQQ==', 'Springfield Savings'),
  (4, 'Priya Shah checking', 4, 0, 'LTBU2mLPo9omXIScc4qlzQ==', '5BT7iukyh1Ii+C+Gaf8Yqw==', 'Coastal Savings Bank');
INSERT INTO ACHPaymentPlans (UnitAccountID, ACHDefinitionID, Name, IsManual, ManualAmount, PaymentPlanType, TAcctID, StartDate)
SELECT d.UnitAccountID, d.ACHDefinitionID, 'Dues', true, CASE WHEN d.UnitAccountID = 3 THEN 150 ELSE 200 END, 0,
       CASE WHEN d.UnitAccountID = 3 THEN 1 ELSE 3 END, '2026-01-01'
FROM ACHDefinitions d WHERE d.UnitAccountID IN (3, 4);

INSERT INTO ImportTypes (ImportTypeName, TableName, IdentityField, ImportTypeEnum) VALUES ('Lockbox', 'ARTransactions', 'ARTransactionID', 1);
INSERT INTO ImportParameters (ImportTypeID, ImportTable, ImportColumnName, ImportColDisplayName, DataType, DisplayOrder, IsRequired, IsCombo,
                              ComboTable, ComboTableIDField, ComboTableDataField)
SELECT t.ImportTypeID, 'ARTransactions', p.ColumnName, p.DisplayName, p.DataType, p.DisplayOrder, p.IsRequired, p.IsCombo, p.ComboTable, p.IDField, p.DataField
FROM ImportTypes t CROSS JOIN (VALUES
  ('AccountNumber', 'Account Number', 1, 1, true, true, 'UnitAccounts', 'UnitAccountID', 'AccountNumber'),
  ('CreditAmount', 'Amount', 3, 2, true, false, NULL, NULL, NULL),
  ('RefNumber', 'Check Number', 0, 3, false, false, NULL, NULL, NULL),
  ('PostingDate', 'Posting Date', 2, 4, false, false, NULL, NULL, NULL),
  ('Description', 'Description', 0, 5, false, false, NULL, NULL, NULL)) AS p(ColumnName, DisplayName, DataType, DisplayOrder, IsRequired, IsCombo, ComboTable, IDField, DataField)
WHERE t.ImportTypeEnum = 1;
INSERT INTO ImportDefinitions (DefinitionName, ImportTypeEnum, LockboxTAccountID, LockboxPostingCodeID, CreatedBy, DefinitionBlob)
SELECT 'First Community Bank Lockbox', 1, 1, 3, 1, convert_to(
  '<ImportProcess><Properties><ProcessName>First Community Bank Lockbox</ProcessName><ExcelPath></ExcelPath><ImportTypeID>' || t.ImportTypeID ||
  '</ImportTypeID><ImportTypeEnum>1</ImportTypeEnum><mChkImportAll>True</mChkImportAll><mChkImportSpecific>False</mChkImportSpecific>' ||
  '<mChkIncludesHeader>True</mChkIncludesHeader><mChkIgnoreLastRows>False</mChkIgnoreLastRows><mNDEndingRow>0</mNDEndingRow><mNDHeaderRow>1</mNDHeaderRow>' ||
  '<mNDFirstDataRow>2</mNDFirstDataRow><mNDStartingRow>0</mNDStartingRow><mNDIgnoreLastRowCount>0</mNDIgnoreLastRowCount><mRDOInsertOnly>True</mRDOInsertOnly>' ||
  '<mRDOAllowUpdate>False</mRDOAllowUpdate><mRDOInsertAny>False</mRDOInsertAny></Properties><DestColumns>' ||
  '<Column><ColumnName>AccountNumber</ColumnName><SourceCols><SourceColName>Data</SourceColName></SourceCols><Transforms><Transform>' ||
  '<TransformType>1</TransformType><Delimiter>,</Delimiter><SectionCount>4</SectionCount><UseSectionNumber>1</UseSectionNumber>' ||
  '<SourceColName>Data</SourceColName><DestColName>AccountNumber</DestColName></Transform></Transforms></Column>' ||
  '<Column><ColumnName>CreditAmount</ColumnName><SourceCols><SourceColName>Data</SourceColName></SourceCols><Transforms><Transform>' ||
  '<TransformType>1</TransformType><Delimiter>,</Delimiter><SectionCount>4</SectionCount><UseSectionNumber>2</UseSectionNumber>' ||
  '<SourceColName>Data</SourceColName><DestColName>CreditAmount</DestColName></Transform></Transforms></Column>' ||
  '<Column><ColumnName>RefNumber</ColumnName><SourceCols><SourceColName>Data</SourceColName></SourceCols><Transforms><Transform>' ||
  '<TransformType>1</TransformType><Delimiter>,</Delimiter><SectionCount>4</SectionCount><UseSectionNumber>3</UseSectionNumber>' ||
  '<SourceColName>Data</SourceColName><DestColName>RefNumber</DestColName></Transform></Transforms></Column>' ||
  '<Column><ColumnName>PostingDate</ColumnName><SourceCols><SourceColName>Data</SourceColName></SourceCols><Transforms><Transform>' ||
  '<TransformType>1</TransformType><Delimiter>,</Delimiter><SectionCount>4</SectionCount><UseSectionNumber>4</UseSectionNumber>' ||
  '<SourceColName>Data</SourceColName><DestColName>PostingDate</DestColName></Transform></Transforms></Column>' ||
  '</DestColumns></ImportProcess>', 'UTF8')
FROM ImportTypes t WHERE t.ImportTypeEnum = 1;
INSERT INTO ImportLinkToBank (ImportDefID, BankID) SELECT d.ImportDefinitionID, 1 FROM ImportDefinitions d WHERE d.DefinitionName = 'First Community Bank Lockbox';

INSERT INTO DelinquencyFeeTypes (FeeTypeName) VALUES ('Late Fee'), ('Collection Fee');
INSERT INTO NotificationProcesses (ProcessName, ProcessType, IsDefaultProcess, TAcctID, ClientID) VALUES ('Standard Collections', 1, true, 1, 0);
INSERT INTO DelinquencyProcesses (ProcessID, ProcessName, ProcessType, DaysToStartProcess, MinimumBalance, MaximumBalance, GroupTransactions,
                                  SingleStepProcess, CombineFees, ClientID, ProcessOrder)
SELECT p.ProcessID, p.ProcessName, 1, 30, 25, 0, true, false, false, 0, 1 FROM NotificationProcesses p WHERE p.ProcessName = 'Standard Collections';
DO $$ BEGIN PERFORM setval(pg_get_serial_sequence('DelinquencyProcesses', 'processid'), (SELECT max(ProcessID) FROM DelinquencyProcesses)); END $$;
INSERT INTO DelinquencyStages (ProcessID, StageName, StageCode, DisplayOrder, MasterDisplayOrder, FollowUpDays, AssessFine)
SELECT p.ProcessID, s.Name, s.Code, s.DisplayOrder, s.DisplayOrder, 30, true
FROM NotificationProcesses p CROSS JOIN (VALUES ('Reminder', 'REM', 1), ('Demand Letter', 'DEM', 2)) AS s(Name, Code, DisplayOrder)
WHERE p.ProcessName = 'Standard Collections';
INSERT INTO DelinquencyStageFees (StageID, ProcessID, Description, Amount, Percentage, PercentageAmount, FeeTypeID, OptionalItem, PostingCodeID)
SELECT s.StageID, s.ProcessID, s.StageName || ' fee', CASE WHEN s.DisplayOrder = 1 THEN 25 ELSE 50 END, false, 0,
       (SELECT f.FeeTypeID FROM DelinquencyFeeTypes f WHERE f.FeeTypeName = CASE WHEN s.DisplayOrder = 1 THEN 'Late Fee' ELSE 'Collection Fee' END), false, 2
FROM DelinquencyStages s JOIN NotificationProcesses p ON p.ProcessID = s.ProcessID AND p.ProcessName = 'Standard Collections';
INSERT INTO LinkClientPCtoDelinquencyProcess (DelinquencyProcessID, ClientID, PostingCodeID)
SELECT p.ProcessID, 1, 1 FROM NotificationProcesses p WHERE p.ProcessName = 'Standard Collections';
INSERT INTO LinkClientPCtoDelinquencyFeeType (FeeTypeID, ClientID, PostingCodeID) SELECT f.FeeTypeID, 1, 2 FROM DelinquencyFeeTypes f;
INSERT INTO InterestProcesses (ClientID, ProcessName, ProcessDescription, PostingCodeID, LateDayCount, Percentage, Interval, CostCenterOption, CostCenterID, CreatedBy)
VALUES (1, 'Past-due interest', '18% a year on assessments 30 days late', 2, 30, 18, 2, 0, 1, 1);
INSERT INTO InterestProcess_PostingCodes (InterestProcessID, PostingCodeID) SELECT p.ProcessID, 1 FROM InterestProcesses p WHERE p.ProcessName = 'Past-due interest';
-- Work queues and their reports: maintenance statuses, a recurring work order
-- category, two work orders of Willow Creek HOA (memorized, recurring) assigned to the maintenance company's
-- employees, notes on the association, a home and a work order, and policies of a vendor and an association.
INSERT INTO ProblemStatuses (Status, BaseType) VALUES ('Open', 0), ('Waiting on Vendor', 0), ('Completed', 1);
INSERT INTO RecurringWOCategories (Category) VALUES ('Seasonal'), ('Monthly');
INSERT INTO MaintenanceProblems (WorkOrderNumber, ClientID, GroupID, RefType, RefID, KBCatID, KBItemID, InspectorID, ProblemDate, Print, Description,
                                 Source, Status, VendorID, DeadlineDate, AssignedTo, Recurring, RecInvCategoryID, SchFrequency, ProblemStatusID)
VALUES ('WO-1001', 1, 1, 3, 1, 1, 1, 1, '2026-01-12', false, 'Front lawn needs mowing', 0, 0, 1, '2026-01-26', 1, true, 1, 0, 1),
       ('WO-1002', 1, 1, 3, 2, 2, 3, 3, '2026-02-03', false, 'Leak at the water meter', 0, 0, 2, '2026-02-10', 2, true, 2, 0, 2);
INSERT INTO NoteCategories (NoteType, CategoryName) VALUES (0, 'General');
INSERT INTO Notes (RefType, RefID, Type, Note, NoteDate, InternalViewOnly, BoardMembersOK, CategoryID, AuthorID)
VALUES (1, 1, 0, 'Annual meeting set for March', '2026-01-20', false, false, 1, 1),
       (3, 1, 0, 'Owner asked about the fence rules', '2026-01-22', false, false, 1, 3),
       (6, 1, 0, 'Vendor confirmed the mowing schedule', '2026-01-13', true, false, 1, 1);
INSERT INTO Insurance (Name, RefType, RefID, InsuranceCompany, PolicyNumber, BeginDate, ExpirationDate, Amount, Deductible, InsuranceTypeID)
VALUES ('General liability', 14, 1, 'Cascade Mutual', 'GL-55012', '2025-07-01', '2027-06-30', 1000000, 1000, 1),
       ('Master policy', 1, 1, 'Northwest Casualty', 'MP-2210', '2025-03-01', '2026-02-28', 5000000, 5000, 1);
-- Task agent login (frmTaskAgentLogin, Tools > Task Agent Configuration): the task agent partner the program names by its
-- id (TASK_AGENT_PARTNER_ID 3), on this machine (the task agent stand-in of 005_Caliber/services.sh), its credentials not yet entered.
INSERT INTO IntegrationPartners (IntegrationPartnerID, CompanyName, BaseUrl, Visibility, AllowEditCredentials)
VALUES (3, 'Task Agent', 'http://localhost:5093/taskagent', 'Internal', true) ON CONFLICT (IntegrationPartnerID) DO NOTHING;
DO $$ BEGIN PERFORM setval(pg_get_serial_sequence('IntegrationPartners', 'integrationpartnerid'), (SELECT max(IntegrationPartnerID) FROM IntegrationPartners)); END $$;
-- Remit Funds to Rental Owners (frmRemitFundsForRentalOwners, by division): Harbor View Rentals stands at the top of the
-- tree (ParentID 0), so it is in no division, as the remit form's clients with no division are told (DivisionID 0).
UPDATE Clients SET DivisionID = 0 WHERE ClientID = 2 AND ParentID = 0;
-- Payables: beside GL-1002, an approved invoice of Harbor View Rentals ready to pay by check from
-- its operating cash (account 10), with its line; loading again leaves one.
INSERT INTO Invoices (ClientID, PayeeType, PayeeID, InvoiceNumber, InvoiceDate, DueDate, PostingDate, Amount, APGLAccountID, PaymentTypeID,
                      PaymentGLAccountID, PaymentCCID, Received, ReceivedDate, APApproved, APApprovedDate, ReadyToPay, ReadyToPayDate, CreatedBy)
SELECT 2, 14, 2, 'BSE-2002', '2026-01-22', '2026-02-21', '2026-01-22', 145, 13, 1, 10, 3, true, '2026-01-23', true, '2026-01-24', true, '2026-01-24', 1
WHERE NOT EXISTS (SELECT 1 FROM Invoices WHERE InvoiceNumber = 'BSE-2002');
INSERT INTO InvoiceLineItems (InvoiceID, PostingDate, Description, Quantity, UnitPrice, Amount, ExpenseGLAccountID, CostCenterID)
SELECT i.InvoiceID, '2026-01-22', 'Replace garage light sensor', 1, 145, 145, 17, 3 FROM Invoices i
WHERE i.InvoiceNumber = 'BSE-2002' AND NOT EXISTS (SELECT 1 FROM InvoiceLineItems li WHERE li.InvoiceID = i.InvoiceID);
-- The default check layout check printing falls back on (LoadCheckSetting): check on top, both signature lines, the stub's
-- invoice, description and amount columns; loading again leaves one.
INSERT INTO CheckSettings (Name, IsDefault, Position, Dimensions, Logo, ClientName, Phone, UpperSigLine, LowerSigLine, UpperSig, LowerSig, Center,
  MICRAmount, Memo, Address, ClientNameFontName, ClientNameFontStyle, ClientPhoneFontName, ClientPhoneFontStyle, ClientAddressFontName,
  ClientAddressFontStyle, CheckNumberFontName, CheckNumberFontStyle, DateFontName, DateFontStyle, AddresseeFontName, AddresseeFontStyle,
  AmountFontName, AmountFontStyle, AmountTextFontName, AmountTextFontStyle, MailingAddressFontName, MailingAddressFontStyle, MemoFontName,
  MemoFontStyle, PayeeUpperCase, HeaderFontName, HeaderFontStyle, RowsFontName, RowsFontStyle, Headers, Rows, dy, UsePrePrintedCheckStock,
  ReturnAddressLeft, ReturnAddressTop, AddresseeUpDown, AddresseeLeftRight, WrittenAmountUpDown, WrittenAmountLeftRight, VoidCheckAFter,
  VoidCheckAfterText, ClientID)
SELECT 'Standard Check', true, 0, 0, false, true, true, true, true, true, true, false, false, true, true, 'Arial', 1, 'Arial', 0, 'Arial', 0,
  'Arial', 1, 'Arial', 0, 'Arial', 0, 'Arial', 1, 'Arial', 0, 'Arial', 0, 'Arial', 0, false, 'Arial', 1, 'Arial', 0,
  'Invoice #:true|Invoice Date:true|Description:true|Amt Paid:true', 'Invoice #:true|Invoice Date:true|Description:true|Amt Paid:true',
  0, false, 150, 0, 0, 0, 0, 0, false, '', 0
WHERE NOT EXISTS (SELECT 1 FROM CheckSettings WHERE Name = 'Standard Check');
-- The vendors' contacts and activity types (the XML export's VendorContact and VendorActivities), a note on Greenway
-- Landscaping as SaveVendorNote writes it, and Bright Spark Electric's choice of e-mail for remittance advice (the mailing
-- matrix of vendors, user type 2); loading again leaves one of each.
INSERT INTO VendorContacts (VendorID, Name, Title, Phone, Email, IsPrimary)
SELECT x.* FROM (VALUES (1, 'Lena Ortiz', 'Office Manager', '555-0401', 'lena@greenway.example.com', true),
                        (2, 'Sam Patel', 'Owner', '555-0501', 'sam@brightspark.example.com', true)) x
WHERE NOT EXISTS (SELECT 1 FROM VendorContacts c WHERE c.VendorID = x.column1 AND c.Name = x.column2);
INSERT INTO VendorActivityTypes (ActivityType, CreatedBy)
SELECT x.t, 1 FROM (VALUES ('Landscaping'), ('Electrical')) x (t) WHERE NOT EXISTS (SELECT 1 FROM VendorActivityTypes a WHERE a.ActivityType = x.t);
INSERT INTO LinkVendorToActivityType (VendorID, ActivityTypeID)
SELECT x.v, a.ActivityTypeID FROM (VALUES (1, 'Landscaping'), (2, 'Electrical')) x (v, t) JOIN VendorActivityTypes a ON a.ActivityType = x.t
WHERE NOT EXISTS (SELECT 1 FROM LinkVendorToActivityType l WHERE l.VendorID = x.v AND l.ActivityTypeID = a.ActivityTypeID);
INSERT INTO VendorNotes (VendorID, Note, NoteDate, InternalViewOnly, BoardMembersOK, AlertID, TaskID, CategoryID, AuthorID, IsJobRated, IsAdminRated,
                         JobRating, AdminRating, GroupID, CreatedBy)
SELECT 1, 'Spring clean-up quoted at 1,200', '2026-01-15', true, false, 0, 0, 0, 1, false, false, 0, 0, 0, 1
WHERE NOT EXISTS (SELECT 1 FROM VendorNotes WHERE VendorID = 1 AND Note = 'Spring clean-up quoted at 1,200');
INSERT INTO MailingMatrixSettings (MailingMatrixID, UserType, RefID, Mail, Email)
SELECT i.MailingMatrixID, 2, 2, false, true FROM MailingMatrixItems i
WHERE i.Correspondence = 'Remittance Advice' AND NOT EXISTS (SELECT 1 FROM MailingMatrixSettings s WHERE s.MailingMatrixID = i.MailingMatrixID AND s.UserType = 2 AND s.RefID = 2);
-- Positive pay: First Community Bank takes the program's own file layout (PPOutputType 4, CaliberDefault).
UPDATE Banks SET PPOutputType = 4 WHERE Name = 'First Community Bank';
-- Ledger jobs. Batch viewer and batch numbers: the kinds of batches the program opens (the batch types its
-- GetNextBatchID calls send, under the names the batch viewer knows), and the January batches of the sample book with their transactions: Willow Creek's and
-- Harbor View's billing and Willow Creek's payments. Loading it again first empties the tables it fills.
TRUNCATE BatchTypes, Batch RESTART IDENTITY;
INSERT INTO BatchTypes (BatchTypeID, BatchType) VALUES (1, 'Lockbox'), (2, 'Delinquency'), (3, 'Invoice Payments'), (4, 'ACH'), (5, 'Billing'),
  (6, 'Interest'), (7, 'Deposit Entry'), (8, 'Rental Owner Rents Transfer Batch'), (12, 'Corporate Accounting');
ALTER SEQUENCE batchtypes_batchtypeid_seq RESTART WITH 13;
INSERT INTO Batch (BatchTypeID, ClientID, BatchDate, BatchDescription, SupportingText, CreatedBy) VALUES
  (5, 1, '2026-01-01 09:00', 'Billing', '', 1), (5, 2, '2026-01-01 09:30', 'Billing', '', 1), (7, 1, '2026-01-15 10:00', 'Deposits', '', 1);
UPDATE ARTransactions SET BatchID = 1 WHERE ClientID = 1 AND Description = 'Quarterly Assessment' AND PostingDate = '2026-01-01';
UPDATE ARTransactions SET BatchID = 2 WHERE ClientID = 2 AND Description = 'Monthly Owner Dues' AND PostingDate = '2026-01-01';
UPDATE ARTransactions SET BatchID = 3 WHERE ClientID = 1 AND Description = 'Payment' AND PostingDate IN ('2026-01-10', '2026-01-15');
UPDATE BillingRuns SET BatchID = ClientID WHERE RunDate = '2026-01-01';
-- Corporate accounting: the management company's own books as the corporate accounting client (MainModule 5, the
-- module LoadCorporateClient looks for; the administrator's role property "Corporate Accounting Administrator" turns
-- corporate accounting on), its accounts, cost center and posting codes, a
-- corporate transaction account (IsCorpAcctTA) linked to Harbor View Rentals and used by the management fee billing
-- record, and the management fees of January and February charged to Harbor View (UnitAccountID: minus the association's
-- ClientID), posted in a corporate accounting batch, with its payment of January's fee applied to it.
INSERT INTO Clients (ClientName, LegalName, ClientCode, FYStartMonth, DivisionID, MainModule, ManagerID, CostCenters, EIN,
                     BillingAddress1, BillingCity, BillingState, BillingZip) VALUES
  ('Lakeside Corporate', 'Lakeside Property Management LLC', 'LPM', 1, 1, 5, 1, true, '93-1000009', '100 Harbor Way', 'Springfield', 'OR', '97477');
INSERT INTO Accounts (ClientID, AccountNumber, AccountName, AccountTypeID, DisplayOrder, IsBankLink, BankID, BankAccountNumber, Reserve, CheckNumberSeries, StartingCheckNumber)
SELECT c.ClientID, v.Num, v.Name, v.TypeID, v.Ord, v.Bank > 0, v.Bank, v.BankNum, false, 0, v.FirstCheck
FROM Clients c, (VALUES ('1000', 'Operating Cash', 3, 1, 1, '4400990001', 3001), ('1200', 'Client Receivables', 1, 2, 0, NULL, 1),
                        ('4000', 'Management Fee Income', 4, 3, 0, NULL, 1)) v (Num, Name, TypeID, Ord, Bank, BankNum, FirstCheck)
WHERE c.ClientCode = 'LPM';
INSERT INTO CostCenters (ClientID, CostCenterName, CostCenterNumber, Description) SELECT ClientID, 'Corporate', 1, 'Company operations' FROM Clients WHERE ClientCode = 'LPM';
INSERT INTO PostingCodes (ClientID, PostingCode, LineItemDescription, DescriptionOfUse, Type, DebitGLAcctID, CreditGLAcctID, CostCenterID, Precedence, ApplicationPrecedence)
SELECT c.ClientID, v.Code, v.Line, v.Use, v.Type, d.AccountID, k.AccountID, cc.CostCenterID, v.Prec, v.Prec
FROM Clients c JOIN CostCenters cc ON cc.ClientID = c.ClientID,
  (VALUES ('MGMT', 'Management Fee', 'Monthly management fee of an association', 0, '1200', '4000', 1), ('PMT', 'Payment', 'Payment of an association', 1, '1000', '1200', 0)) v (Code, Line, Use, Type, Debit, Credit, Prec)
  JOIN Accounts d ON d.AccountNumber = v.Debit JOIN Accounts k ON k.AccountNumber = v.Credit
WHERE c.ClientCode = 'LPM' AND d.ClientID = c.ClientID AND k.ClientID = c.ClientID;
INSERT INTO TransactionAccounts (TAcctName, Description, SystemTAcctID, IsCorpAcctTA) VALUES ('Management Fees', 'Management company charges', 'MGMTFEE', true);
INSERT INTO LinkClientToTransactionAccount (ClientID, TAcctID, IsDefault, IsDeleted)
SELECT c.ClientID, t.TAcctID, c.ClientCode = 'LPM', false FROM Clients c, TransactionAccounts t WHERE c.ClientCode IN ('HVR', 'LPM') AND t.SystemTAcctID = 'MGMTFEE';
UPDATE MCBBillingRecords r SET PostingCodeID = p.PostingCodeID, TAcctID = t.TAcctID, CostCenterID = p.CostCenterID
FROM PostingCodes p JOIN Clients c ON c.ClientID = p.ClientID AND c.ClientCode = 'LPM', TransactionAccounts t
WHERE r.Name = 'Management fees' AND p.PostingCode = 'MGMT' AND t.SystemTAcctID = 'MGMTFEE';
INSERT INTO Batch (BatchTypeID, ClientID, BatchDate, BatchDescription, SupportingText, CreatedBy)
SELECT 12, ClientID, '2026-01-01 08:00', 'Corporate Accounting Billing', '', 1 FROM Clients WHERE ClientCode = 'LPM';
INSERT INTO ARTransactions (ClientID, UnitAccountID, TAcctID, PostingCodeID, PostingDate, Amount, Description, GLTransactionID,
                            PaymentType, RefNumber, CCID, DebitAccountID, CreditAccountID, BatchID, CreatedBy)
SELECT c.ClientID, -a.ClientID, t.TAcctID, p.PostingCodeID, v.PostingDate::timestamp, v.Amount, v.Description, v.GL, p.Type, v.Ref, p.CostCenterID,
       p.DebitGLAcctID, p.CreditGLAcctID, CASE WHEN p.Type = 0 THEN (SELECT max(BatchID) FROM Batch WHERE BatchTypeID = 12) ELSE 0 END, 1
FROM (VALUES ('HVR', 'MGMT', '2026-01-01', 900, 'January management fee', 1101, NULL), ('HVR', 'MGMT', '2026-02-01', 900, 'February management fee', 1102, NULL),
             ('HVR', 'PMT', '2026-01-20', -900, 'Payment', 1103, '5012')) v (Code, PC, PostingDate, Amount, Description, GL, Ref)
  JOIN Clients a ON a.ClientCode = v.Code JOIN Clients c ON c.ClientCode = 'LPM' JOIN PostingCodes p ON p.ClientID = c.ClientID AND p.PostingCode = v.PC
  JOIN TransactionAccounts t ON t.SystemTAcctID = 'MGMTFEE'
ORDER BY v.GL;
INSERT INTO GeneralLedger (ClientID, TransactionID, AccountID, PostingDate, Source, Debit, Amount, CostCenterID, Description, CreatedBy)
SELECT a.ClientID, a.GLTransactionID, s.AccountID, a.PostingDate, 0, s.Debit, abs(a.Amount), a.CCID, k.ClientName || ' ' || a.Description, 1
FROM ARTransactions a JOIN Clients k ON k.ClientID = -a.UnitAccountID
CROSS JOIN LATERAL (VALUES (a.DebitAccountID, true), (a.CreditAccountID, false)) s (AccountID, Debit)
WHERE a.GLTransactionID BETWEEN 1101 AND 1103 ORDER BY a.ARTransactionID, s.Debit DESC;
INSERT INTO AppliedPayments (ARTransChargeID, ARTransPaymentID, Amount, PostingDate)
SELECT c.ARTransactionID, p.ARTransactionID, 900, p.PostingDate FROM ARTransactions c JOIN ARTransactions p ON p.GLTransactionID = 1103 WHERE c.GLTransactionID = 1101;
INSERT INTO InterestRunProcesses (ProcessName, Description, CreatedBy) VALUES ('Monthly interest', 'Interest on past-due assessments', 1);
INSERT INTO LinkInterestProcessToInterestRunProcess (ProcessID, RunProcessID)
SELECT p.ProcessID, r.RunProcessID FROM InterestProcesses p, InterestRunProcesses r WHERE p.ProcessName = 'Past-due interest' AND r.ProcessName = 'Monthly interest';
-- The dashboard charts (LoadSummarized*): a violation letter process with its stages, three violations of Willow Creek HOA
-- (open, monitored, closed), a delinquency process with two stages and two open delinquencies, an architectural process with
-- its stages and a request of it approved this month, an invoice received this week; task statuses (one completes a task)
-- and an open deposit register of Willow Creek HOA's operating cash with two deposits.
INSERT INTO NotificationProcesses (ProcessName, ProcessType, IsDefaultProcess) VALUES ('Courtesy letters', 0, true);
INSERT INTO NotificationStages (ProcessID, SendLetter, FollowUpDays, DisplayOrder)
SELECT p.ProcessID, true, d, o FROM NotificationProcesses p, (VALUES (14, 1), (30, 2)) s(d, o) WHERE p.ProcessName = 'Courtesy letters';
INSERT INTO Violations (ClientID, GroupID, UnitID, UnitAccountID, ViolationDate, ViolationNumber, KBCatID, KBItemID, InspectorID, Status, Description)
VALUES (1, 1, 1, 1, LOCALTIMESTAMP::date - 3, 'V-2001', 1, 1, 1, 0, 'Grass over six inches'),
       (1, 1, 2, 2, LOCALTIMESTAMP::date - 20, 'V-2002', 1, 2, 1, 2, 'Dead tree in the front yard'),
       (1, 1, 3, 3, LOCALTIMESTAMP::date - 60, 'V-2003', 1, 1, 3, 1, 'Grass over six inches');
INSERT INTO DelinquencyProcesses (ProcessName, ProcessType) VALUES ('Standard collections', 1);
INSERT INTO DelinquencyStages (ProcessID, StageName, StageCode, DisplayOrder)
SELECT p.ProcessID, n, c, o FROM DelinquencyProcesses p, (VALUES ('Reminder letter', 'REM', 1), ('Final notice', 'FIN', 2)) s(n, c, o)
WHERE p.ProcessName = 'Standard collections';
INSERT INTO Delinquencies (ProcessID, StageID, ClientID, GroupID, UnitID, UnitAccountID, DelinquencyDate, Closed)
SELECT s.ProcessID, s.StageID, 1, 1, u, u, LOCALTIMESTAMP::date - 15, 0 FROM DelinquencyStages s, (VALUES (2, 'REM'), (3, 'FIN')) x(u, c)
WHERE s.StageCode = x.c AND s.ProcessID = (SELECT p.ProcessID FROM DelinquencyProcesses p WHERE p.ProcessName = 'Standard collections');
INSERT INTO NotificationProcesses (ProcessName, ProcessType, IsDefaultProcess) VALUES ('Architectural review', 2, true);
INSERT INTO ArcStatusTypes (StatusType, StatusText, ModifiedBy) VALUES (0, 'Under review', 1), (1, 'Approved', 1);
INSERT INTO ArchitecturalStages (ProcessID, StageName, StageCode, Duration, ApprovalStage, StatusID, DisplayOrder)
SELECT p.ProcessID, n, c, d, c = 'APR', (SELECT s.StatusID FROM ArcStatusTypes s WHERE s.StatusText = st), o
FROM NotificationProcesses p, (VALUES ('Committee review', 'REV', 14, 'Under review', 1), ('Approved', 'APR', 0, 'Approved', 2)) x(n, c, d, st, o)
WHERE p.ProcessName = 'Architectural review';
INSERT INTO ArchitecturalItems (ProcessID, ClientID, GroupID, UnitID, TAcctID, ProcessStartDate, Status, RequestTypeID, PrimaryStatus, CreatedByType, CreatedBy, ModifiedBy)
SELECT p.ProcessID, 1, 1, 2, 0, LOCALTIMESTAMP::date - 5, 0, t.ID, -2, 1, 1, 1 FROM ArchitecturalTypes t, NotificationProcesses p
WHERE t.ArchitecturalType = 'Fence' AND p.ProcessName = 'Architectural review';
INSERT INTO Invoices (ClientID, PayeeType, PayeeID, InvoiceNumber, InvoiceDate, DueDate, PostingDate, Amount, APGLAccountID, PaymentTypeID, Received, ReceivedDate, CreatedBy)
VALUES (1, 14, 2, 'BS-3001', LOCALTIMESTAMP::date - 2, LOCALTIMESTAMP::date + 28, LOCALTIMESTAMP::date - 2, 180, 4, 1, true, LOCALTIMESTAMP::date - 1, 1);
INSERT INTO TaskStatuses (StatusName, StatusDesc, IsCompleting, CreatedBy) VALUES ('Not Started', 'Not started yet', false, 1),
  ('In Progress', 'Being worked on', false, 1), ('Completed', 'Done', true, 1);
INSERT INTO Deposits (ClientID, BankAccountID, AccountID, UserID, IsOpen, OpenDate, CreatedBy) VALUES (1, 1, 1, 1, true, LOCALTIMESTAMP::date - 1, 1);
INSERT INTO DepositItems (DepositID, Amount, Payer, CheckNumber, CreatedBy)
SELECT d.DepositID, a, n, c, 1 FROM Deposits d, (VALUES (250, 'Ana Silva', '1041'), (180, 'Tom Reed', '2208')) x(a, n, c)
WHERE d.ClientID = 1 AND d.IsOpen;
-- Shell and admin: the categories of the version's changes and two changes of each; where the
-- user roles' tree files the role properties; three letter templates (Usage: the bits of their usages);
-- the languages homeowners may prefer; two web portal payment providers; a second user beside the manager in the Users
-- list (which leaves out employee 2, the program's own administrator).
INSERT INTO Employees (FirstName, LastName, Email, DivisionID, RoleID, Title, Phone) VALUES ('Grace', 'Hill', 'grace.hill@example.com', 1, 2, 'Community Manager', '555-0103');
INSERT INTO DivisionEmployeeAssignments (DivisionID, EmployeeID) SELECT 1, e.EmployeeID FROM Employees e WHERE e.Email = 'grace.hill@example.com';
INSERT INTO Logins (Username, Password, UserType, RefID) SELECT 'ghill', 'VbcyS5ZHgvfcyhEZiYQ16g==', 0, e.EmployeeID FROM Employees e WHERE e.Email = 'grace.hill@example.com';
INSERT INTO VersionChangeCategories (VCategory) VALUES ('New Features'), ('Fixes');
INSERT INTO VersionChanges (VersionID, ChangeText, ChangeDate, VCategoryID)
SELECT v.VersionID, x.t, v.VersionDate, c.VCategoryID FROM Versions v, (VALUES ('Search by block', 'New Features'), ('Owner search toolbox', 'New Features'),
  ('Statements total the late fees', 'Fixes'), ('Deposit slips print the bank', 'Fixes')) x(t, c) JOIN VersionChangeCategories c ON c.VCategory = x.c
WHERE v.VersionNumber = '1.0.0';
UPDATE RoleProperties SET CategoryID = CASE WHEN RolePropertyName ILIKE '%invoice%' OR RolePropertyName ILIKE '%payee%' THEN 6
  WHEN RolePropertyName ILIKE 'AR %' OR RolePropertyName ILIKE '%AR Entry%' THEN 7 WHEN RolePropertyName ILIKE '%delinquen%' THEN 10
  WHEN RolePropertyName ILIKE '%architectural%' THEN 11 WHEN RolePropertyName ILIKE '%escrow%' THEN 12 ELSE 0 END;
INSERT INTO Templates (Name, Type, IsRTF, Usage, InMailMatrix, CreatedBy) VALUES
  ('Fence Violation Notice', 0, true, 1, false, 1), ('Late Payment Reminder', 0, true, 4 + 8, false, 1), ('Welcome Letter', 0, true, 8, false, 1);
INSERT INTO Languages (Name, ShowOrder, Available) VALUES ('English', 1, true), ('Spanish', 2, true), ('French', 3, false), ('Vietnamese', 4, false);
INSERT INTO CaliberWebPaymentProviders (ProviderName, URL, OptionLabel, IsDefault, Active, DisplayOrder, NewCustomerLink) VALUES
  ('Caliber Payment Gateway', 'https://pay.example.com/', 'Pay online', true, true, 1, 'https://pay.example.com/signup'),
  ('Lakeside Bank Bill Pay', 'https://bank.example.com/', 'Bank bill pay', false, true, 2, 'https://bank.example.com/new');
-- The web portal's directory listing tab shows (frmCaliberWebMaster, frmCaliberWebClient read this setting).
INSERT INTO Settings (SettingName, SettingValue) VALUES ('ShowDirectoryListing', 'True');
-- The company's directory listing defaults (ClientID 0) of client contacts (25) and homeowner contacts (24).
INSERT INTO DirectoryListingOptions (ClientID, ClientContactGroupID, ListingObjectType, Show, Name, Title, Phone, Email, PrimaryOwner, UnitAddress,
  UnitAddressOneLine, ColumnOrder, OrderBy) VALUES
  (0, 0, 25, true, true, true, true, true, false, false, false, 'name|title|phone|email', 'name'),
  (0, 0, 24, true, true, false, true, true, true, true, true, 'name|unitaddress|phone|email', 'lastname');
-- Two notes on Willow Creek HOA's record, by two users.
INSERT INTO Notes (RefType, RefID, Type, Note, NoteDate, InternalViewOnly, BoardMembersOK, AuthorID)
SELECT 1, 1, 2, x.n, x.d::timestamp, false, true, e.EmployeeID FROM (VALUES ('Board asked for a pool fence quote', '2026-02-10', 'maria.lopez@example.com'),
  ('Quote sent to the board', '2026-02-12', 'grace.hill@example.com')) x(n, d, m) JOIN Employees e ON e.Email = x.m;
-- Central disbursing: the management company's own accounts (ClientID -1, as its payments): its disbursing cash at First Community
-- Bank (of account type 3, the type frmCentralDisbursing takes as its bank account: its checks are drawn on it and it is credited)
-- and what it owes the associations; and two invoices the associations paid through it (PaymentType -3), waiting to be
-- disbursed: GL-1003 of Willow Creek HOA and BSE-2003 of Harbor View Rentals; loading again leaves one of each.
INSERT INTO Accounts (ClientID, AccountNumber, AccountName, AccountTypeID, DisplayOrder, IsBankLink, BankID, BankAccountNumber, Reserve, CheckNumberSeries, StartingCheckNumber)
SELECT x.* FROM (VALUES (-1, '1000', 'Disbursing Cash', 3, 1, true, 1, '4400119999', false, 0, 5001),
                        (-1, '2100', 'Due to Associations', 2, 2, false, 0, NULL, false, 0, 1)) x
WHERE NOT EXISTS (SELECT 1 FROM Accounts a WHERE a.ClientID = -1 AND a.AccountNumber = x.column2);
INSERT INTO Invoices (ClientID, PayeeType, PayeeID, InvoiceNumber, InvoiceDate, DueDate, PostingDate, Amount, APGLAccountID, PaymentTypeID,
                      PaymentGLAccountID, PaymentCCID, Received, ReceivedDate, APApproved, APApprovedDate, ReadyToPay, ReadyToPayDate, CreatedBy)
SELECT x.* FROM (VALUES (1, 14, 1, 'GL-1003', '2026-01-25'::timestamp, '2026-02-24'::timestamp, '2026-01-25'::timestamp, 210, 4, -3, 1, 1, true,
                         '2026-01-26'::timestamp, true, '2026-01-27'::timestamp, true, '2026-01-27'::timestamp, 1),
                        (2, 14, 2, 'BSE-2003', '2026-01-26'::timestamp, '2026-02-25'::timestamp, '2026-01-26'::timestamp, 95, 13, -3, 10, 3, true,
                         '2026-01-27'::timestamp, true, '2026-01-28'::timestamp, true, '2026-01-28'::timestamp, 1)) x
WHERE NOT EXISTS (SELECT 1 FROM Invoices i WHERE i.InvoiceNumber = x.column4);
INSERT INTO InvoiceLineItems (InvoiceID, PostingDate, Description, Quantity, UnitPrice, Amount, ExpenseGLAccountID, CostCenterID)
SELECT i.InvoiceID, i.InvoiceDate, l.d, 1, i.Amount, i.Amount, l.a, i.PaymentCCID
FROM Invoices i JOIN (VALUES ('GL-1003', 'Tree trimming', 8), ('BSE-2003', 'Replace exit sign', 17)) l (n, d, a) ON l.n = i.InvoiceNumber
WHERE NOT EXISTS (SELECT 1 FROM InvoiceLineItems li WHERE li.InvoiceID = i.InvoiceID);
INSERT INTO Payments (ClientID, PaymentGLAccountID, PaymentCCID, PayeeName, PayeeType, PayeeID, PaymentType, CheckNumber, CheckNumberSeries, Amount,
                      PaymentDate, Memo, PayeeAddress, Printed, Voided, CreatedBy)
SELECT i.ClientID, i.PaymentGLAccountID, i.PaymentCCID, v.CompanyName, 14, v.VendorID, -3, '', 0, i.Amount, '2026-02-02', i.InvoiceNumber,
       v.Address1 || ', ' || v.City || ', ' || v.State || ' ' || v.Zip, false, false, 1
FROM Invoices i JOIN Vendors v ON v.VendorID = i.PayeeID
WHERE i.InvoiceNumber IN ('GL-1003', 'BSE-2003') AND NOT EXISTS (SELECT 1 FROM Payments p WHERE p.PaymentType = -3 AND p.Memo = i.InvoiceNumber);
INSERT INTO LinkInvoiceToPayment (InvoiceID, PaymentID)
SELECT i.InvoiceID, p.PaymentID FROM Invoices i JOIN Payments p ON p.PaymentType = -3 AND p.Memo = i.InvoiceNumber
WHERE NOT EXISTS (SELECT 1 FROM LinkInvoiceToPayment k WHERE k.InvoiceID = i.InvoiceID);
INSERT INTO AppliedPaymentsAP (PaymentID, InvoiceID, LineItemID, PaymentGLAccount, CostCenterID, Amount, CreatedBy)
SELECT p.PaymentID, i.InvoiceID, li.LineItemID, p.PaymentGLAccountID, p.PaymentCCID, li.Amount, 1
FROM Invoices i JOIN Payments p ON p.PaymentType = -3 AND p.Memo = i.InvoiceNumber JOIN InvoiceLineItems li ON li.InvoiceID = i.InvoiceID
WHERE NOT EXISTS (SELECT 1 FROM AppliedPaymentsAP ap WHERE ap.InvoiceID = i.InvoiceID);
-- Check signers of Willow Creek HOA (GetSigners): Maria Lopez (an employee, SignerType 0) and its board's Linda Park (a client
-- contact, SignerType 1).
UPDATE Clients c SET FirstSignerID = 1, FirstSignerType = 0, SecondSignerID = cc.ClientContactID, SecondSignerType = 1
FROM ClientContacts cc WHERE c.ClientID = 1 AND cc.ClientID = 1 AND cc.Name = 'Linda Park';

-- Lockbox import: each payment of a lockbox file carries the lockbox code its coupon's scan line
-- prints before the account number; the import finds the payment posting code by it (PostingCodes.LockBoxCode, the
-- association's PMT '0412'), and so its association. First Community Bank's lines become: lockbox code, account
-- number, amount, check number, date. The lockbox report and the did-not-process list read the shown account number
-- and code under 'Unit Account Number' and 'Posting Code ID'.
INSERT INTO ImportParameters (ImportTypeID, ImportTable, ImportColumnName, ImportColDisplayName, DataType, DisplayOrder, IsRequired, IsCombo,
                              ComboTable, ComboTableIDField, ComboTableDataField)
SELECT t.ImportTypeID, 'ARTransactions', 'PostingCode', 'Posting Code ID', 1, 0, true, true, 'PostingCodes', 'PostingCodeID', 'LockBoxCode'
FROM ImportTypes t WHERE t.ImportTypeEnum = 1;
UPDATE ImportParameters p SET ImportColDisplayName = 'Unit Account Number' FROM ImportTypes t
WHERE t.ImportTypeID = p.ImportTypeID AND t.ImportTypeEnum = 1 AND p.ImportColumnName = 'AccountNumber';
UPDATE ImportDefinitions SET DefinitionBlob = convert_to(replace(replace(replace(replace(replace(replace(convert_from(DefinitionBlob, 'UTF8'),
  '<SectionCount>4</SectionCount>', '<SectionCount>5</SectionCount>'),
  '<UseSectionNumber>4<', '<UseSectionNumber>5<'), '<UseSectionNumber>3<', '<UseSectionNumber>4<'),
  '<UseSectionNumber>2<', '<UseSectionNumber>3<'), '<UseSectionNumber>1<', '<UseSectionNumber>2<'),
  '<DestColumns>', '<DestColumns><Column><ColumnName>PostingCode</ColumnName><SourceCols><SourceColName>Data</SourceColName></SourceCols>' ||
  '<Transforms><Transform><TransformType>1</TransformType><Delimiter>,</Delimiter><SectionCount>5</SectionCount><UseSectionNumber>1</UseSectionNumber>' ||
  '<SourceColName>Data</SourceColName><DestColName>PostingCode</DestColName></Transform></Transforms></Column>'), 'UTF8')
WHERE DefinitionName = 'First Community Bank Lockbox';

-- Coupons and statements: the link a coupon's QR code opens (QRGenerator's
-- DefaultQRCodeURL: {0} the management company's customer id, {1} the campaign).
INSERT INTO Settings (SettingName, SettingValue) VALUES ('DefaultQRCodeURL', 'https://pay.example/{0}/{1}');
-- Lockbox: Tom Baker's late fee is charged in the ledger of the assessment it is late on
-- (Assessments), as the delinquency run charges its fees (in the late charge's transaction account); a payment applies
-- only to charges of its own ledger, and the lockbox posts into the association's default one, so a 175.00 check pays both.
UPDATE ARTransactions a SET TAcctID = 1 FROM UnitAccounts ua
WHERE ua.UnitAccountID = a.UnitAccountID AND ua.AccountNumber = 'WCH-0003' AND a.Description = 'Late Fee' AND a.TAcctID = 2;
-- Outgoing ACH: both vendors are paid by ACH, their bank details kept as the vendor's Save
-- keeps them (ENCRYPT64 of routing 123000848, accounts 000777111 and 000777222), and each association owes one such
-- payment from its operating cash at First Community Bank, in no ACH file yet.
UPDATE Vendors SET ACHActive = true, ACHBankName = 'Springfield Savings', ACHRoutingNumber = 'Vgza4/XoOmb8NxuRuGrk5Q==',
  ACHAccountNumber = CASE VendorCode WHEN 'GREEN' THEN '6R7rlYwQyREEC22jdwJEiA==' ELSE 'ZIG/NtCCNREHBdHgG8jLvQ==' END WHERE VendorCode IN ('GREEN', 'SPARK');
INSERT INTO Payments (ClientID, PaymentGLAccountID, PaymentCCID, PayeeName, PayeeType, PayeeID, PaymentType, Amount, PaymentDate, Memo, CreatedBy)
SELECT a.ClientID, a.AccountID, (SELECT min(k.CostCenterID) FROM CostCenters k WHERE k.ClientID = a.ClientID), v.CompanyName, 14, v.VendorID, 7, x.Amount,
       '2026-03-02', x.Memo, 1
FROM (VALUES ('GREEN', 1, 450.00, 'March grounds maintenance'), ('SPARK', 2, 275.00, 'Lobby lighting repair')) AS x(Code, ClientID, Amount, Memo)
JOIN Vendors v ON v.VendorCode = x.Code JOIN Accounts a ON a.ClientID = x.ClientID AND a.AccountName = 'Operating Cash';
-- Maintenance-company employees (frmMaintenanceCompany, LoadMaintenanceCompanyEmployees,
-- the Work Log): Greenway Landscaping works as the maintenance company's crew, with two staff at an hourly rate, each
-- assigned one of the memorized work orders. The client contact report's End Date: Linda Park sits on the board until
-- 1/31/2027 and on the architectural committee until 6/30/2027. Owner Accounts > Send Letter: the Welcome Letter's document, and
-- James Carter and Ana Silva get their mail at their Willow Creek homes.
-- Alert History: two alerts of the past week the manager has handled, an ACH file generated and a message to all.
-- Architectural review (the process for fence requests): its committee stage's two steps for all associations, the committee's to take.
UPDATE Vendors SET MaintenanceCompany = true WHERE CompanyName = 'Greenway Landscaping';
INSERT INTO VendorContacts (VendorID, Name, Title, Phone, Email, MaintenanceCompany, HourlyRate)
SELECT v.VendorID, x.Name, 'Crew member', x.Phone, x.Email, true, x.Rate FROM Vendors v
  CROSS JOIN (VALUES ('Omar Haddad', '555-0402', 'omar@greenway.example.com', 45), ('Rosa Diaz', '555-0403', 'rosa@greenway.example.com', 38)) x(Name, Phone, Email, Rate)
WHERE v.CompanyName = 'Greenway Landscaping' AND NOT EXISTS (SELECT 1 FROM VendorContacts c WHERE c.VendorID = v.VendorID AND c.Name = x.Name);
UPDATE MaintenanceProblems p SET AssignedTo = c.VContactID FROM VendorContacts c
WHERE c.Name = CASE p.WorkOrderNumber WHEN 'WO-1001' THEN 'Omar Haddad' WHEN 'WO-1002' THEN 'Rosa Diaz' END;
UPDATE LinkContactToContactGroup l SET EndDate = '2027-01-31' FROM ClientContacts cc
WHERE cc.ClientContactID = l.ContactID AND cc.Name = 'Linda Park' AND l.Title = 'President';
INSERT INTO LinkContactToContactGroup (ContactGroupID, ContactID, Title, StartDate, EndDate, ContactType, CreatedBy)
SELECT g.GroupID, cc.ClientContactID, 'Member', '2025-07-01', '2027-06-30', 0, 1 FROM ContactGroups g JOIN ClientContacts cc ON cc.ClientID = g.ClientID AND cc.Name = 'Linda Park'
WHERE g.ClientID = 1 AND g.GroupName = 'Architectural Committee'
  AND NOT EXISTS (SELECT 1 FROM LinkContactToContactGroup l WHERE l.ContactGroupID = g.GroupID AND l.ContactID = cc.ClientContactID);
UPDATE Templates SET FileName = 'Welcome Letter.rtf', DocBLOB = convert_to('{\rtf1\ansi\deff0{\fonttbl{\f0 Arial;}}\f0\fs22 Dear [OwnerName],\par\par Welcome to [UnitAddress] and to Willow Creek HOA.\par }', 'UTF8')
WHERE Name = 'Welcome Letter';
INSERT INTO Alerts (AlertType, AlertText, AlertDate, CreatedBy, ClientID)
VALUES (5, 'ACH file generated for Willow Creek HOA', LOCALTIMESTAMP - interval '5 days', 1, 1), (0, 'The office closes at noon on Friday', LOCALTIMESTAMP - interval '2 days', 1, 0);
INSERT INTO AlertLinks (AlertID, UserID, UserType, Handled, IsDisplayed, HandledDate)
SELECT a.AlertID, 1, 0, true, true, a.AlertDate FROM Alerts a WHERE a.AlertText IN ('ACH file generated for Willow Creek HOA', 'The office closes at noon on Friday');
-- Alerts > Create Global Alert: the alert kind of global messages (event type 0, static, as the alert engine reads it through
-- GetAlertIDByType); the engine hands a global alert to every employee (no one subscribes to it).
INSERT INTO AlertTypes (AlertTypeID, AlertTypeText, IsStatic, Enabled, CreatedBy) VALUES (0, 'Global Message', true, true, 1);
INSERT INTO ArcSteps (ClientID, StageID, StepType, StepText, DisplayOrder, ResponsibleParty, AppliesToAll)
SELECT 0, s.ID, 0, x.t, x.o, 0, true FROM ArchitecturalStages s, (VALUES ('Application received', 1), ('Site visit', 2)) x(t, o) WHERE s.StageCode = 'REV';
INSERT INTO ArcProcessTypeLinks (ProcessID, TypeID) SELECT p.ProcessID, t.ID FROM NotificationProcesses p, ArchitecturalTypes t
WHERE p.ProcessName = 'Architectural review' AND t.ArchitecturalType = 'Fence';
UPDATE Contacts c SET Address1 = u.Address1, City = u.City, State = u.State, ZipCode = u.ZipCode
FROM Units u WHERE u.Address1 = CASE c.DisplayName WHEN 'James Carter' THEN '12 Willow Ln' WHEN 'Ana Silva' THEN '14 Willow Ln' END;
-- The administrator Maria Lopez works in every association (All Data), so the pickers that offer
-- the user's associations (udfGetAssignedClients: the interest run's client selection, the alert engine) list them.
UPDATE Employees SET AllData = true WHERE Email = 'maria.lopez@example.com';
-- Willow Creek HOA's checks carry its two signers' signatures (Clients.SigCount), so its accounting setup offers them.
UPDATE Clients SET SigCount = 2 WHERE ClientCode = 'WCH';
-- Corporate billing run: the management company as the vendor its associations pay, the
-- corporate accounting payee (CorporateAccountingPayee) that the run bills through.
INSERT INTO Vendors (CompanyName, VendorCode, Address1, City, State, Zip, Country, Phone, Email, PrimaryContactName, CorporateAccountingPayee)
VALUES ('Lakeside Property Management', 'LPM', '100 Harbor Way', 'Springfield', 'OR', '97477', 'USA', '555-0100', 'billing@lakeside.example.com',
        'Maria Lopez', true);
-- Each association books the fee to a management fees expense account of its own (the item's GLAccountID).
INSERT INTO Accounts (ClientID, AccountNumber, AccountName, AccountTypeID, DisplayOrder, IsBankLink, BankID, Reserve, CheckNumberSeries, StartingCheckNumber)
SELECT c.ClientID, '5300', 'Management Fees', 5, 10, false, 0, false, 0, 1 FROM Clients c WHERE c.ClientCode IN ('WCH', 'HVR');
UPDATE MCBBillingItems i SET GLAccountID = a.AccountID FROM Accounts a
WHERE a.ClientID = i.ClientID AND a.AccountNumber = '5300' AND i.Name = 'Monthly management fee';
-- Corporate transaction account: an entry of Harbor View Rentals' corporate transaction
-- account posted to the client AP takes the association's billing item of the entry's posting code (ApPostingCodeId: the
-- corporate client's MGMT) and bills the corporate accounting payee (the management company as a vendor, above).
UPDATE MCBBillingItems i SET ApPostingCodeId = p.PostingCodeID FROM PostingCodes p JOIN Clients c ON c.ClientID = p.ClientID
WHERE c.ClientCode = 'LPM' AND p.PostingCode = 'MGMT' AND i.Name = 'Monthly management fee';
-- Owner account's Web Access page: a final notice bars the owner's web login, so Tom Baker's
-- account (WCH-0003, at that stage) shows web login not authorized.
UPDATE DelinquencyStages SET DoNotAllowWebLogin = true WHERE StageCode = 'FIN';
-- Ledger jobs: the Bank type stands for bank accounts (IsBankLink: New Account's Bank Information),
-- and Willow Creek HOA has a second account at the bank of its operating cash, 1020 Money Market at First Community Bank,
-- made as the chart of accounts' New Account saves one (SaveAccount), so a bank transfer from 1000 has a destination.
UPDATE AccountTypes SET IsBankLink = true WHERE AccountType = 'Bank';
DO $$ BEGIN
  PERFORM SaveAccount(0, c.ClientID, '1020', 'Money Market', 3, 0, 10, 0, NULL, b.BankID, '4400110003', 0, 1, false, false, false, false, false,
                      false, false, NULL, false, false, false, NULL, false, 0, 1)
  FROM Clients c, Banks b WHERE c.ClientCode = 'WCH' AND b.Name = 'First Community Bank';
END $$;
-- Letters of the work queues: the sample letter templates hold their documents, the
-- RTF as the Templates editor saves it (FileName the template's name); the courtesy letter stages send the fence violation
-- notice (with no fine: 0.00, as Master Notification Processes saves it), and the architectural review's committee steps
-- (Send Template) the architectural review letter.
UPDATE Templates SET FileName = Name || '.rtf', DocBLOB = convert_to(CASE Name
  WHEN 'Fence Violation Notice' THEN '{\rtf1\ansi\deff0{\fonttbl{\f0 Arial;}}\f0\fs22 Dear [OwnerName],\par\par On [ViolationDate] our inspection of [UnitAddress] found a fence that does not meet the association''s rules. Please correct it within 14 days.\par }'
  ELSE '{\rtf1\ansi\deff0{\fonttbl{\f0 Arial;}}\f0\fs22 Dear [OwnerName],\par\par The account [AccountNumber] of [UnitAddress] is past due. Please pay the balance to avoid late fees.\par }' END, 'UTF8')
WHERE Name IN ('Fence Violation Notice', 'Late Payment Reminder') AND DocBLOB IS NULL;
INSERT INTO Templates (Name, Type, IsRTF, Usage, InMailMatrix, CreatedBy, FileName, DocBLOB)
SELECT 'Architectural Review Letter', 0, true, 16, false, 1, 'Architectural Review Letter.rtf',
  convert_to('{\rtf1\ansi\deff0{\fonttbl{\f0 Arial;}}\f0\fs22 Dear [OwnerName],\par\par The architectural committee has received your request for [UnitAddress] and will review it.\par }', 'UTF8')
WHERE NOT EXISTS (SELECT 1 FROM Templates t WHERE t.Name = 'Architectural Review Letter');
UPDATE NotificationStages s SET TemplateID = t.TemplateID, FineAmount = '0.00' FROM NotificationProcesses p, Templates t
WHERE p.ProcessID = s.ProcessID AND p.ProcessName = 'Courtesy letters' AND t.Name = 'Fence Violation Notice';
UPDATE ArcSteps a SET SendLetter = true, TemplateID = t.TemplateID FROM ArchitecturalStages s, Templates t
WHERE s.ID = a.StageID AND s.StageCode = 'REV' AND a.StepType = 0 AND t.Name = 'Architectural Review Letter';
