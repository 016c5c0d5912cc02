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
-- Administrator"); "Corporate Accounting Administrator", which the company object (MgmtCo) reads
-- to turn on corporate accounting whatever the company's setting, is left to that setting. Role 2: a community manager who may see an association's information and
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

INSERT INTO Employees (FirstName, LastName, Email, DivisionID, RoleID, Title, Phone) VALUES
  ('Maria', 'Lopez', 'maria.lopez@example.com', 1, 1, 'Administrator', '555-0101'),
  ('Daniel', 'Kim', 'daniel.kim@example.com', 1, 2, 'Community Manager', '555-0102');
INSERT INTO DivisionEmployeeAssignments (DivisionID, EmployeeID) VALUES (1, 1), (1, 2);
INSERT INTO Logins (Username, Password, UserType, RefID) VALUES
  ('manager', 'VbcyS5ZHgvfcyhEZiYQ16g==', 0, 1),
  ('assistant', 'VbcyS5ZHgvfcyhEZiYQ16g==', 0, 2);

-- The associations; MainModule 1 is the rental module. Their retained earnings and AP accounts
-- are set below, once the chart of accounts is in.
INSERT INTO Clients (ClientName, LegalName, ClientCode, FYStartMonth, DivisionID, MainModule, ManagerID, CostCenters, EIN,
                     BillingAddress1, BillingCity, BillingState, BillingZip, StatementLateDays, StatementLateFee) VALUES
  ('Willow Creek HOA', 'Willow Creek Homeowners Association', 'WCH', 1, 1, 0, 1, true, '93-1000001',
   '100 Harbor Way', 'Springfield', 'OR', '97477', 15, 25),
  ('Harbor View Rentals', 'Harbor View Rental Owners Association', 'HVR', 7, 1, 1, 2, true, '93-1000002',
   '100 Harbor Way', 'Springfield', 'OR', '97477', 10, 35);

-- Chart of accounts: types, banks, then each association's accounts (the bank accounts are linked
-- to a bank: 1000 operating, 1010 reserve).
INSERT INTO AccountTypes (AccountType, DebitPositive, DisplayOrder) VALUES
  ('Asset', true, 1), ('Liability', false, 2), ('Equity', false, 3), ('Income', false, 4), ('Expense', true, 5);
INSERT INTO Banks (Name, ShortName, Address1, City, State, Zip, Country, Phone, RoutingNumber, Fractional) VALUES
  ('First Community Bank', 'FCB', '20 Main St', 'Springfield', 'OR', '97477', 'USA', '555-0200', '123000018', '12-3/1230'),
  ('Coastal Savings Bank', 'CSB', '5 Pier Rd', 'Springfield', 'OR', '97477', 'USA', '555-0300', '321000021', '32-1/3210');
INSERT INTO Accounts (ClientID, AccountNumber, AccountName, AccountTypeID, DisplayOrder, IsBankLink, BankID, BankAccountNumber, Reserve, CheckNumberSeries, StartingCheckNumber) VALUES
  (1, '1000', 'Operating Cash', 1, 1, true, 1, '4400110001', false, 0, 1001),
  (1, '1010', 'Reserve Cash', 1, 2, true, 2, '5500110002', true, 0, 1),
  (1, '1200', 'Homeowner Receivables', 1, 3, false, 0, NULL, false, 0, 1),
  (1, '2000', 'Accounts Payable', 2, 4, false, 0, NULL, false, 0, 1),
  (1, '3000', 'Retained Earnings', 3, 5, false, 0, NULL, false, 0, 1),
  (1, '4000', 'Assessment Income', 4, 6, false, 0, NULL, false, 0, 1),
  (1, '4100', 'Late Fee Income', 4, 7, false, 0, NULL, false, 0, 1),
  (1, '5000', 'Landscaping', 5, 8, false, 0, NULL, false, 0, 1),
  (1, '5100', 'Utilities', 5, 9, false, 0, NULL, false, 0, 1),
  (2, '1000', 'Operating Cash', 1, 1, true, 1, '4400220001', false, 0, 2001),
  (2, '1010', 'Reserve Cash', 1, 2, true, 2, '5500220002', true, 0, 1),
  (2, '1200', 'Owner Receivables', 1, 3, false, 0, NULL, false, 0, 1),
  (2, '2000', 'Accounts Payable', 2, 4, false, 0, NULL, false, 0, 1),
  (2, '3000', 'Retained Earnings', 3, 5, false, 0, NULL, false, 0, 1),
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
-- Source 0 (AR); one debit and one credit row of the amount for each transaction.
INSERT INTO GeneralLedger (ClientID, TransactionID, AccountID, PostingDate, Source, Debit, Amount, CostCenterID, Description, CreatedBy)
SELECT a.ClientID, a.GLTransactionID, s.AccountID, a.PostingDate, 0, s.Debit, abs(a.Amount), a.CCID,
       ua.AccountNumber || ' ' || a.Description, 1
FROM ARTransactions a JOIN UnitAccounts ua ON ua.UnitAccountID = a.UnitAccountID
CROSS JOIN LATERAL (VALUES (a.DebitAccountID, true), (a.CreditAccountID, false)) s (AccountID, Debit)
ORDER BY a.ARTransactionID, s.Debit DESC;

-- Vendors, the associations they serve (RefType 1: a client), and an open invoice from each
-- (PayeeType 14: a vendor), received but not yet approved or paid.
INSERT INTO Vendors (CompanyName, VendorCode, Address1, City, State, Zip, Country, Phone, Email, PrimaryContactName, Requires1099) VALUES
  ('Greenway Landscaping', 'GREEN', '77 Meadow Rd', 'Springfield', 'OR', '97477', 'USA', '555-0400', 'office@greenway.example.com', 'Lena Ortiz', true),
  ('Bright Spark Electric', 'SPARK', '9 Volt Ave', 'Springfield', 'OR', '97477', 'USA', '555-0500', 'service@brightspark.example.com', 'Sam Patel', true);
INSERT INTO VendorAssignments (VendorID, RefID, RefType, DoNotAllow) VALUES (1, 1, 1, false), (2, 2, 1, false);
INSERT INTO Invoices (ClientID, PayeeType, PayeeID, InvoiceNumber, InvoiceDate, DueDate, Amount, APGLAccountID, Received, ReceivedDate, CreatedBy) VALUES
  (1, 14, 1, 'GL-1001', '2026-01-05', '2026-02-04', 450, 4, true, '2026-01-06', 1),
  (2, 14, 2, 'BSE-2001', '2026-01-12', '2026-02-11', 275, 13, true, '2026-01-13', 1);
INSERT INTO InvoiceLineItems (InvoiceID, PostingDate, Description, Quantity, UnitPrice, Amount, ExpenseGLAccountID, CostCenterID) VALUES
  (1, '2026-01-05', 'January grounds maintenance', 1, 450, 450, 8, 1),
  (2, '2026-01-12', 'Replace hallway light fixtures', 1, 275, 275, 17, 3);
