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
