-- The data host's stored procedures of the group 'ledger' (../shared/procs.groups), as PostgreSQL
-- functions: the OleDb stand-in sends "EXEC Name a, b" and a stored-procedure command as
-- SELECT * FROM name(a, b), binding parameters by position; output parameters are read from the
-- columns of the same name. Each is written from what its callers send and read. Loaded by
-- db/setup.sh after db/schema.sql.

-- frmSelectAccounts: the client's accounts to choose from.
CREATE OR REPLACE FUNCTION LoadChartOfAccounts(ClientID integer)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer,
  AccountType varchar, AcctCategoryID integer, CategoryName varchar, DisplayOrder integer, ParentID integer,
  Description text, IsBankLink boolean, BankID integer, Inactive boolean)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.ClientID, a.AccountNumber, a.AccountName, a.AccountTypeID, t.AccountType, a.AcctCategoryID, c.CategoryName,
    a.DisplayOrder, a.ParentID, a.Description, a.IsBankLink, a.BankID, a.Inactive
  FROM Accounts a LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  LEFT JOIN AccountCategories c ON c.AcctCategoryID = a.AcctCategoryID
  WHERE a.ClientID = $1 AND NOT a.IsDeleted ORDER BY a.AccountNumber
$$;

-- The GL viewer's rows of one account (from a start date): each GL line with its account, cost
-- center and the account type's side, and the debits and credits brought forward before the start.
CREATE OR REPLACE FUNCTION LoadGLTransactionsForAccountByStartDate(AccountID integer, StartDate timestamp)
RETURNS TABLE (GLID integer, TransactionID integer, ClientID integer, AccountID integer, AccountNumber varchar, AccountName varchar,
  PostingDate timestamp, Source integer, Debit boolean, Amount numeric, Description varchar, LongDescription text,
  CostCenterID integer, CostCenterName varchar, Reconciled boolean, DebitPositive boolean,
  DebitBalForward numeric, CreditBalForward numeric)
LANGUAGE sql STABLE AS $$
  SELECT g.GLID, g.TransactionID, g.ClientID, g.AccountID, a.AccountNumber, a.AccountName, g.PostingDate, g.Source, g.Debit,
    g.Amount, g.Description, g.LongDescription, g.CostCenterID, cc.CostCenterName, g.Reconciled, coalesce(t.DebitPositive, true),
    (SELECT coalesce(sum(b.Amount), 0) FROM GeneralLedger b WHERE b.AccountID = $1 AND b.Debit AND NOT b.IsDeleted AND b.PostingDate < $2),
    (SELECT coalesce(sum(b.Amount), 0) FROM GeneralLedger b WHERE b.AccountID = $1 AND NOT b.Debit AND NOT b.IsDeleted AND b.PostingDate < $2)
  FROM GeneralLedger g JOIN Accounts a ON a.AccountID = g.AccountID
  LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  LEFT JOIN CostCenters cc ON cc.CostCenterID = g.CostCenterID AND g.CostCenterID > 0
  WHERE g.AccountID = $1 AND NOT g.IsDeleted AND g.PostingDate >= $2
  ORDER BY g.PostingDate, g.GLID
$$;

-- The GL viewer without settings: every row of the account.
CREATE OR REPLACE FUNCTION LoadGLTransactionsForGLID(AccountID integer)
RETURNS TABLE (GLID integer, TransactionID integer, ClientID integer, AccountID integer, AccountNumber varchar, AccountName varchar,
  PostingDate timestamp, Source integer, Debit boolean, Amount numeric, Description varchar, LongDescription text,
  CostCenterID integer, CostCenterName varchar, Reconciled boolean, DebitPositive boolean,
  DebitBalForward numeric, CreditBalForward numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM LoadGLTransactionsForAccountByStartDate($1, '1899-01-01') $$;

-- The GL viewer's detail pane: every line of one GL transaction.
DROP FUNCTION IF EXISTS LoadGLTransactionDetails(integer);
CREATE OR REPLACE FUNCTION LoadGLTransactionDetails(TransactionID integer)
RETURNS TABLE (GLID integer, TransactionID integer, AccountID integer, AccountNumber varchar, AccountName varchar,
  CostCenterID integer, CostCenterName varchar, Description varchar, LongDescription text, Debit boolean, Amount numeric, PostingDate timestamp, Source integer)
LANGUAGE sql STABLE AS $$
  SELECT g.GLID, g.TransactionID, g.AccountID, a.AccountNumber, a.AccountName, g.CostCenterID, cc.CostCenterName, g.Description, g.LongDescription,
    g.Debit, g.Amount, g.PostingDate, g.Source
  FROM GeneralLedger g LEFT JOIN Accounts a ON a.AccountID = g.AccountID
  LEFT JOIN CostCenters cc ON cc.CostCenterID = g.CostCenterID AND g.CostCenterID > 0
  WHERE g.TransactionID = $1 AND NOT g.IsDeleted ORDER BY g.Debit DESC, g.GLID
$$;

-- frmAccountCategories: the client's account categories and the master ones (ClientID 0).
CREATE OR REPLACE FUNCTION LoadAccountCategories(ClientID integer)
RETURNS SETOF AccountCategories LANGUAGE sql STABLE AS $$
  SELECT * FROM AccountCategories c WHERE c.ClientID IN ($1, 0) AND NOT c.IsDeleted ORDER BY c.DisplayOrder, c.CategoryName
$$;

-- AccountCategory.Save: insert (AcctCategoryID 0) or update; IsDeleted flags it; the id comes back in NewID.
CREATE OR REPLACE FUNCTION SaveAccountCategory(AcctCategoryID integer, CategoryName varchar, ClientID integer, DisplayOrder integer,
  IsDeleted boolean, UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF $1 > 0 THEN
    UPDATE AccountCategories c SET CategoryName = $2, ClientID = $3, DisplayOrder = $4, IsDeleted = $5, LastModified = LOCALTIMESTAMP, ModifiedBy = $6
    WHERE c.AcctCategoryID = $1;
    NewID := $1;
  ELSE
    INSERT INTO AccountCategories (CategoryName, ClientID, DisplayOrder, IsDeleted, CreatedBy) VALUES ($2, $3, $4, $5, $6)
    RETURNING AccountCategories.AcctCategoryID INTO NewID;
  END IF;
END $$;

-- Chart of accounts import: how many of the client's accounts have GL rows (COACount), are named on
-- invoice lines (InvCount), and how many of its posting codes are used on AR transactions (PCCount).
CREATE OR REPLACE FUNCTION GetUsedCOAValues(ClientID integer, OUT COACount integer, OUT InvCount integer, OUT PCCount integer)
LANGUAGE sql STABLE AS $$
  SELECT (SELECT count(DISTINCT g.AccountID)::int FROM GeneralLedger g WHERE g.ClientID = $1 AND NOT g.IsDeleted),
         (SELECT count(DISTINCT l.ExpenseGLAccountID)::int FROM InvoiceLineItems l JOIN Accounts a ON a.AccountID = l.ExpenseGLAccountID WHERE a.ClientID = $1),
         (SELECT count(DISTINCT t.PostingCodeID)::int FROM ARTransactions t WHERE t.ClientID = $1 AND NOT t.IsDeleted)
$$;

-- Journal entries: the client's accounts for the line pickers (number, name, bank link, inactive).
CREATE OR REPLACE FUNCTION LoadChartOfAccountsShortJE(ClientID integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, IsBankLink boolean, Inactive boolean, BankID integer, AccountTypeID integer)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber, a.AccountName, a.IsBankLink, a.Inactive, a.BankID, a.AccountTypeID
  FROM Accounts a WHERE a.ClientID = $1 AND NOT a.IsDeleted ORDER BY a.AccountNumber
$$;

-- Journal entries (read only): the one client of the entry, with the AP columns the client pickers read.
CREATE OR REPLACE FUNCTION LoadAllAssignedClient(ClientID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, ClientCode varchar, APBasis integer, APAccountID integer, Inactive boolean, IsRentalClient integer)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName, c.ClientCode, c.APBasis, c.APGLAccountID, c.InActive, c.MainModule
  FROM Clients c WHERE c.ClientID = $1
$$;

-- Memorized journal entries: the categories.
CREATE OR REPLACE FUNCTION LoadRecurringGLCategories() RETURNS SETOF RecurringGLCategories
LANGUAGE sql STABLE AS $$ SELECT * FROM RecurringGLCategories ORDER BY Category $$;

-- frmJournalEntryDX: saves a memorized entry's setting (SettingID 0 inserts) and hands back its id.
CREATE OR REPLACE FUNCTION SaveRecurringGLSetting(SettingID integer, ClientID integer, DisplayName varchar, StartDate timestamp,
  EndDate timestamp, Frequency integer, PostingDay integer, RecGLCategoryID integer, EndType integer, LastUsed timestamp, UserID integer)
RETURNS integer LANGUAGE plpgsql AS $$
DECLARE id integer;
BEGIN
  IF $1 > 0 THEN
    UPDATE RecurringGLSettings s SET ClientID = $2, DisplayName = $3, StartDate = $4, EndDate = $5, Frequency = $6, PostingDay = $7,
      RecGLCategoryID = $8, EndType = $9, LastUsed = coalesce($10, s.LastUsed), LastModified = LOCALTIMESTAMP, ModifiedBy = $11
    WHERE s.SettingID = $1;
    RETURN $1;
  ELSE
    INSERT INTO RecurringGLSettings (ClientID, DisplayName, StartDate, EndDate, Frequency, PostingDay, RecGLCategoryID, EndType, LastUsed, CreatedBy)
      VALUES ($2, $3, $4, $5, $6, $7, $8, $9, $10, $11) RETURNING RecurringGLSettings.SettingID INTO id;
    RETURN id;
  END IF;
END $$;

-- frmJournalEntryDX: saves one line of a memorized entry (EntryID 0 inserts) and hands back its id.
CREATE OR REPLACE FUNCTION SaveRecurringGLEntry(EntryID integer, SettingID integer, Debit boolean, Amount numeric, ClientID integer,
  Description varchar, AccountID integer, CostCenterID integer, UserID integer)
RETURNS integer LANGUAGE plpgsql AS $$
DECLARE id integer;
BEGIN
  IF $1 > 0 THEN
    UPDATE RecurringGLEntries e SET SettingID = $2, Debit = $3, Amount = $4, ClientID = $5, Description = $6, AccountID = $7,
      CostCenterID = $8, IsDeleted = false, LastModified = LOCALTIMESTAMP, ModifiedBy = $9
    WHERE e.EntryID = $1;
    RETURN $1;
  ELSE
    INSERT INTO RecurringGLEntries (SettingID, Debit, Amount, ClientID, Description, AccountID, CostCenterID, CreatedBy)
      VALUES ($2, $3, $4, $5, $6, $7, $8, $9) RETURNING RecurringGLEntries.EntryID INTO id;
    RETURN id;
  END IF;
END $$;

-- frmRecurringGLEntries: the memorized entries that the given filter (T-SQL conditions on s, the
-- setting, each beginning with AND) keeps, with the client, category and the total of the debits.
CREATE OR REPLACE FUNCTION LoadAllRecurringJournalEntries(Filter text)
RETURNS TABLE (SettingID integer, ClientID integer, ClientName varchar, DisplayName varchar, Category varchar, DebitAmount numeric,
  LastUsed timestamp, StartDate timestamp, EndDate timestamp, Frequency integer, PostingDay integer, EndType integer, RecGLCategoryID integer)
LANGUAGE plpgsql STABLE AS $$
BEGIN
  RETURN QUERY EXECUTE
    'SELECT s.SettingID, s.ClientID, c.ClientName, s.DisplayName, k.Category,
       (SELECT coalesce(sum(e.Amount), 0) FROM RecurringGLEntries e WHERE e.SettingID = s.SettingID AND e.Debit AND NOT e.IsDeleted),
       s.LastUsed, s.StartDate, s.EndDate, s.Frequency, s.PostingDay, s.EndType, s.RecGLCategoryID
     FROM RecurringGLSettings s JOIN Clients c ON c.ClientID = s.ClientID
     LEFT JOIN RecurringGLCategories k ON k.CategoryID = s.RecGLCategoryID
     WHERE NOT s.IsDeleted ' || replace(replace(replace(coalesce($1, ''), 'ISNULL(', 'coalesce('), 'dbo.', ''), '''1/1/2000''', '''2000-01-01''::timestamp') ||
    ' ORDER BY c.ClientName, s.DisplayName';
END $$;

-- Whether today is a posting day of a schedule: started, not past its end (EndType 0: never ends),
-- and not yet posted in the current period of the frequency (0 monthly, 1 quarterly, 2 semi-annually,
-- 3 annually).
CREATE OR REPLACE FUNCTION IsTodayInScheduleWindow(Frequency integer, StartDate timestamp, EndType integer, EndDate timestamp, LastUsed timestamp)
RETURNS integer LANGUAGE sql STABLE AS $$
  SELECT CASE WHEN coalesce($2, '-infinity') > LOCALTIMESTAMP THEN 0
              WHEN coalesce($3, 0) <> 0 AND $4 IS NOT NULL AND $4 < date_trunc('day', LOCALTIMESTAMP) THEN 0
              WHEN $5 IS NULL THEN 1
              WHEN $5 + make_interval(months => CASE coalesce($1, 0) WHEN 1 THEN 3 WHEN 2 THEN 6 WHEN 3 THEN 12 ELSE 1 END) <= LOCALTIMESTAMP THEN 1
              ELSE 0 END
$$;

-- frmRecurringGl: every memorized entry's schedule with its client.
CREATE OR REPLACE FUNCTION LoadRecurringSettings()
RETURNS TABLE (SettingID integer, ClientID integer, ClientName varchar, DisplayName varchar, StartDate timestamp, EndDate timestamp,
  Frequency integer, PostingDay integer, RecGLCategoryID integer, EndType integer, LastUsed timestamp)
LANGUAGE sql STABLE AS $$
  SELECT s.SettingID, s.ClientID, c.ClientName, s.DisplayName, s.StartDate, s.EndDate, s.Frequency, s.PostingDay, s.RecGLCategoryID, s.EndType, s.LastUsed
  FROM RecurringGLSettings s JOIN Clients c ON c.ClientID = s.ClientID WHERE NOT s.IsDeleted ORDER BY c.ClientName, s.DisplayName
$$;

-- frmRecurringGl: flags a memorized entry and its lines deleted.
CREATE OR REPLACE FUNCTION DeleteRecurringEntry(SettingID integer) RETURNS void LANGUAGE sql AS $$
  UPDATE RecurringGLSettings s SET IsDeleted = true, LastModified = LOCALTIMESTAMP WHERE s.SettingID = $1;
  UPDATE RecurringGLEntries e SET IsDeleted = true, LastModified = LOCALTIMESTAMP WHERE e.SettingID = $1;
$$;

-- frmCostCenters: how many GL lines use a cost center (a used one can't be deleted).
CREATE OR REPLACE FUNCTION GetCCUsageCount(CostCenterID integer) RETURNS integer
LANGUAGE sql STABLE AS $$
  SELECT count(*)::int FROM GeneralLedger g WHERE g.CostCenterID = $1 AND NOT g.IsDeleted
$$;

-- frmCostCenters: flags a cost center deleted.
CREATE OR REPLACE FUNCTION DeleteCostCenter(CostCenterID integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE CostCenters c SET IsDeleted = true, LastModified = LOCALTIMESTAMP, ModifiedBy = $2 WHERE c.CostCenterID = $1
$$;

-- Posting codes: how many AR transactions were posted with a posting code.
CREATE OR REPLACE FUNCTION GetPostingCodeUsageCount(PostingCodeID integer) RETURNS integer
LANGUAGE sql STABLE AS $$
  SELECT count(*)::int FROM ARTransactions t WHERE t.PostingCodeID = $1 AND NOT t.IsDeleted
$$;

-- Posting codes: flags a posting code deleted.
CREATE OR REPLACE FUNCTION DeletePostingCode(PostingCodeID integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE PostingCodes p SET IsDeleted = true, LastModified = LOCALTIMESTAMP, ModifiedBy = $2 WHERE p.PostingCodeID = $1
$$;

-- Bank reconciliation: the bank account's GL lines not reconciled yet (Debit: deposits, else checks).
CREATE OR REPLACE FUNCTION LoadUnReconciledTransactions(AccountID integer)
RETURNS TABLE (GLID integer, TransactionID integer, PostingDate timestamp, GLPostingDate timestamp, CheckNumber varchar, PayeeID integer,
  Debit boolean, Amount numeric, DepositID integer, Description varchar, LineItemDescription varchar, PostingCode varchar, Voided boolean)
LANGUAGE sql STABLE AS $$
  SELECT g.GLID, g.TransactionID, g.PostingDate, g.PostingDate, NULL::varchar, 0, g.Debit, g.Amount, 0, g.Description,
    g.LongDescription::varchar, NULL::varchar, false
  FROM GeneralLedger g WHERE g.AccountID = $1 AND NOT g.Reconciled AND NOT g.IsDeleted ORDER BY g.PostingDate, g.GLID
$$;

-- Bank reconciliation: the balance of the account's reconciled GL lines (deposits less checks).
CREATE OR REPLACE FUNCTION GetReconciledBalance(AccountID integer, OUT ReconciledBalance numeric)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END), 0)
  FROM GeneralLedger g WHERE g.AccountID = $1 AND g.Reconciled AND NOT g.IsDeleted
$$;

-- Bank reconciliation: the book balance of the account at the statement date.
CREATE OR REPLACE FUNCTION GetCurrentStatementBalance(AccountID integer, StatementDate timestamp, OUT CurrentBalance numeric)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END), 0)
  FROM GeneralLedger g WHERE g.AccountID = $1 AND g.PostingDate <= $2 AND NOT g.IsDeleted
$$;

-- Bank reconciliation: the account's latest reconciliation.
CREATE OR REPLACE FUNCTION GetLastAccountReconciliation(AccountID integer)
RETURNS TABLE (ReconciliationID integer, ReconciliationDate timestamp, InterestGLAccountID integer, BankFeeGLAccountID integer)
LANGUAGE sql STABLE AS $$
  SELECT r.ReconciliationID, r.ReconciliationDate, r.InterestGLAccountID, r.BankFeeGLAccountID
  FROM Reconciliations r WHERE r.AccountID = $1 AND NOT r.IsDeleted ORDER BY r.ReconciliationDate DESC, r.ReconciliationID DESC LIMIT 1
$$;

-- Bank reconciliation: saves a reconciliation; the form then marks its GL lines with the new id.
CREATE OR REPLACE FUNCTION SaveReconcilation(BankID integer, AccountID integer, ClientID integer, ReconciliationDate timestamp,
  InterestGLAccountID integer, BankFeeGLAccountID integer, UserID integer, OUT ReconciledID integer)
LANGUAGE sql AS $$
  INSERT INTO Reconciliations (BankID, AccountID, ClientID, ReconciliationDate, InterestGLAccountID, BankFeeGLAccountID, CreatedBy)
  VALUES ($1, $2, $3, $4, $5, $6, $7) RETURNING ReconciliationID
$$;

-- Bank reconciliation: the GL lines a reconciliation cleared, grouped by transaction.
CREATE OR REPLACE FUNCTION LoadReconciliationTransactions(ReconciliationID integer)
RETURNS TABLE (GLID integer, TransactionID integer, ClientID integer, AccountID integer, PostingDate timestamp, Source integer, Debit boolean,
  Amount numeric, CostCenterID integer, Description varchar, LongDescription text, Reconciled boolean)
LANGUAGE sql STABLE AS $$
  SELECT g.GLID, g.TransactionID, g.ClientID, g.AccountID, g.PostingDate, g.Source, g.Debit, g.Amount, g.CostCenterID, g.Description,
    g.LongDescription, g.Reconciled
  FROM GeneralLedger g WHERE g.ReconciledID = $1 AND NOT g.IsDeleted ORDER BY g.TransactionID, g.GLID
$$;

-- Bank reconciliation: undoes the last reconciliation (its GL lines are open again, and it is flagged deleted).
CREATE OR REPLACE FUNCTION RollbackReconciliation(ReconciliationID integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE GeneralLedger g SET Reconciled = false, ReconciledID = 0, LastModified = LOCALTIMESTAMP, ModifiedBy = $2 WHERE g.ReconciledID = $1;
  UPDATE AutoRecItems a SET Reconciled = false, GLID = 0 WHERE a.GLID > 0 AND NOT EXISTS (SELECT 1 FROM GeneralLedger g WHERE g.GLID = a.GLID AND g.Reconciled);
  UPDATE Reconciliations r SET IsDeleted = true, LastModified = LOCALTIMESTAMP, ModifiedBy = $2 WHERE r.ReconciliationID = $1;
$$;

-- Bank reconciliation: the bank's cleared items for the account that are not reconciled yet.
CREATE OR REPLACE FUNCTION LoadAutoRecItems(AccountID integer)
RETURNS TABLE (AutoRecItemID integer, AccountID integer, ItemType integer, RefID integer, RefType integer, RefNumber varchar, CheckNumber varchar,
  CheckAmount numeric, Description varchar, ClearedDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT a.AutoRecItemID, a.AccountID, a.ItemType, a.RefID, a.RefType, a.RefNumber, a.CheckNumber, a.CheckAmount, a.Description, a.ClearedDate
  FROM AutoRecItems a WHERE a.AccountID = $1 AND NOT a.Reconciled AND NOT a.IsDeleted ORDER BY a.ClearedDate, a.AutoRecItemID
$$;

-- frmReconciliationPopup: drops a cleared item.
CREATE OR REPLACE FUNCTION DeleteAutoRecItem(AutoRecItemID integer, UserID integer) RETURNS void
LANGUAGE sql AS $$ UPDATE AutoRecItems a SET IsDeleted = true, LastModified = LOCALTIMESTAMP, ModifiedBy = $2 WHERE a.AutoRecItemID = $1 $$;

-- Bank reconciliation: the interest and bank fees among the bank's cleared items for the account in the
-- statement's period.
CREATE OR REPLACE FUNCTION GetAutoRecInterestAndFeesForAccountID(AccountID integer, StartDate timestamp, EndDate timestamp,
  OUT TotalInterest numeric, OUT TotalFees numeric)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(sum(a.CheckAmount) FILTER (WHERE a.IsInterest), 0), coalesce(sum(a.CheckAmount) FILTER (WHERE a.IsFee), 0)
  FROM AutoRecItems a WHERE a.AccountID = $1 AND a.ClearedDate >= $2 AND a.ClearedDate < $3 + interval '1 day' AND NOT a.IsDeleted
$$;

-- frmSelectBudget: the budgets of the clients the employee is assigned to (all clients when the
-- employee has no division assignment), newest year first.
CREATE OR REPLACE FUNCTION LoadAllBudgets(UserID integer)
RETURNS TABLE (BudgetID integer, ClientID integer, ClientName varchar, Year integer, Name varchar, Note text, Locked boolean, Approved boolean)
LANGUAGE sql STABLE AS $$
  SELECT b.BudgetID, b.ClientID, c.ClientName, b.Year, b.Name, b.Note, b.Locked, b.Approved
  FROM Budgets b JOIN Clients c ON c.ClientID = b.ClientID
  WHERE NOT b.IsDeleted AND (NOT EXISTS (SELECT 1 FROM DivisionEmployeeAssignments d WHERE d.EmployeeID = $1)
    OR c.DivisionID = 0 OR c.DivisionID IN (SELECT d.DivisionID FROM DivisionEmployeeAssignments d WHERE d.EmployeeID = $1))
  ORDER BY c.ClientName, b.Year DESC
$$;

-- frmBudgeting: one budget.
CREATE OR REPLACE FUNCTION LoadBudget(BudgetID integer)
RETURNS TABLE (BudgetID integer, ClientID integer, Year integer, Name varchar, Note text, Locked boolean, Approved boolean)
LANGUAGE sql STABLE AS $$
  SELECT b.BudgetID, b.ClientID, b.Year, b.Name, b.Note, b.Locked, b.Approved FROM Budgets b WHERE b.BudgetID = $1
$$;

-- frmBudgeting: flags a budget deleted.
CREATE OR REPLACE FUNCTION DeleteBudget(BudgetID integer) RETURNS void
LANGUAGE sql AS $$ UPDATE Budgets b SET IsDeleted = true WHERE b.BudgetID = $1 $$;

-- frmBudgeting: the client's accounts as budget rows: "number - name", category, and whether each is
-- an income or an expense account.
CREATE OR REPLACE FUNCTION LoadChartOfAccountsShortBudgets(ClientID integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, DisplayName varchar, CategoryID integer, CategoryName varchar,
  AccountType varchar, IsIncomeAccount boolean, IsExpenseAccount boolean)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber, a.AccountName,
    (a.AccountNumber || CASE WHEN coalesce(a.AccountNumber, '') = '' OR coalesce(a.AccountName, '') = '' THEN '' ELSE ' - ' END || coalesce(a.AccountName, ''))::varchar,
    a.AcctCategoryID, c.CategoryName, t.AccountType,
    coalesce(lower(t.AccountType) LIKE '%income%', false), coalesce(lower(t.AccountType) LIKE '%expense%', false)
  FROM Accounts a LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  LEFT JOIN AccountCategories c ON c.AcctCategoryID = a.AcctCategoryID
  WHERE a.ClientID = $1 AND NOT a.IsDeleted AND NOT a.Inactive ORDER BY a.AccountNumber
$$;

-- frmBudgetFromActuals: the client's actual activity in a period for each account and cost center,
-- as BudgetAmount (credits less debits; the form turns debit-positive accounts' amounts around) with
-- the account type's side.
CREATE OR REPLACE FUNCTION CalculateBudgetAmount(ClientID integer, StartDate timestamp, EndDate timestamp)
RETURNS TABLE (AccountID integer, CostCenterID integer, AccountType varchar, DebitPositive boolean, BudgetAmount numeric)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, g.CostCenterID, t.AccountType, coalesce(t.DebitPositive, true),
    sum(CASE WHEN g.Debit THEN -g.Amount ELSE g.Amount END)
  FROM GeneralLedger g JOIN Accounts a ON a.AccountID = g.AccountID LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  WHERE g.ClientID = $1 AND g.PostingDate >= $2 AND g.PostingDate <= $3 AND NOT g.IsDeleted
  GROUP BY a.AccountID, g.CostCenterID, t.AccountType, t.DebitPositive
  ORDER BY a.AccountID, g.CostCenterID
$$;

-- Batch viewer: the kinds of batches.
CREATE OR REPLACE FUNCTION LoadBatchTypes() RETURNS SETOF BatchTypes
LANGUAGE sql STABLE AS $$ SELECT * FROM BatchTypes ORDER BY BatchType $$;

-- Batch viewer: one batch with its type.
CREATE OR REPLACE FUNCTION GetBatchFromID(BatchID integer)
RETURNS TABLE (BatchID integer, BatchTypeID integer, BatchType varchar, BatchDate timestamp, BatchDescription varchar, SupportingText text, ClientID integer)
LANGUAGE sql STABLE AS $$
  SELECT b.BatchID, b.BatchTypeID, coalesce(t.BatchType, ''), b.BatchDate, b.BatchDescription, b.SupportingText, b.ClientID
  FROM Batch b LEFT JOIN BatchTypes t ON t.BatchTypeID = b.BatchTypeID WHERE b.BatchID = $1
$$;

-- Batch viewer: the batches at a level of the tree (0 the company, 1 a division, 2 a client), of a
-- type (0 all) and, for a date choice other than 0, between the dates; newest first.
CREATE OR REPLACE FUNCTION LoadBatchJobs(Level integer, ID integer, BatchTypeID integer, DateType integer, StartDate timestamp, EndDate timestamp, AllowCorporate integer)
RETURNS TABLE (BatchID integer, BatchTypeID integer, BatchType varchar, BatchDate timestamp, BatchDescription varchar, SupportingText text, ClientID integer)
LANGUAGE sql STABLE AS $$
  SELECT b.BatchID, b.BatchTypeID, coalesce(t.BatchType, ''), b.BatchDate, b.BatchDescription, b.SupportingText, b.ClientID
  FROM Batch b LEFT JOIN BatchTypes t ON t.BatchTypeID = b.BatchTypeID LEFT JOIN Clients c ON c.ClientID = b.ClientID
  WHERE ($1 = 0 OR ($1 = 1 AND c.DivisionID = $2) OR ($1 = 2 AND b.ClientID = $2))
    AND ($3 = 0 OR b.BatchTypeID = $3)
    AND ($4 = 0 OR (b.BatchDate >= $5 AND b.BatchDate < $6 + interval '1 day'))
  ORDER BY b.BatchDate DESC, b.BatchID DESC
$$;

-- Batch viewer: the AR transactions of a batch, with the client, the home's account number and its
-- first owner's name.
CREATE OR REPLACE FUNCTION LoadBatchDetails(BatchID integer, BatchTypeID integer)
RETURNS TABLE (ARTransactionID integer, ClientID integer, ClientName varchar, UnitAccountID integer, GroupID integer, AccountNumber varchar,
  DisplayName varchar, LastName1 varchar, TAcctID integer, PostingCodeID integer, PostingDate timestamp, Amount numeric,
  AppliedAmount numeric, Description varchar, SupportingText text, ARBasis integer, GLTransactionID integer, PaymentType integer,
  RefNumber varchar, Source integer, BatchID integer, SplitLinkID integer, Reversed boolean, ReversalID integer, ShowReversal boolean,
  PartialReversalID integer, PartialCreditReversal boolean, ChangedID integer, ACH boolean, ACHDefID integer, Refund boolean,
  RefundInvoiceID integer, CCID integer, CostCenterID integer, DelinquencyID integer, InDispute boolean, IsInterest boolean, InterestApplied boolean)
LANGUAGE sql STABLE AS $$
  SELECT t.ARTransactionID, t.ClientID, c.ClientName, t.UnitAccountID, ua.GroupID, ua.AccountNumber,
    (SELECT (k.FirstName || ' ' || k.LastName)::varchar FROM LinkContactToUnitAccount l JOIN Contacts k ON k.ContactID = l.ContactID
      WHERE l.UnitAccountID = t.UnitAccountID AND NOT l.IsDeleted ORDER BY l.IsOwner DESC, l.ContactID LIMIT 1),
    (SELECT k.LastName FROM LinkContactToUnitAccount l JOIN Contacts k ON k.ContactID = l.ContactID
      WHERE l.UnitAccountID = t.UnitAccountID AND NOT l.IsDeleted ORDER BY l.IsOwner DESC, l.ContactID LIMIT 1),
    t.TAcctID, t.PostingCodeID, t.PostingDate, t.Amount, 0::numeric, t.Description, t.SupportingText, t.ARBasis, t.GLTransactionID,
    t.PaymentType, t.RefNumber, t.Source, t.BatchID, t.SplitLinkID, t.Reversed, t.ReversalID, t.ShowReversal, t.PartialReversalID,
    t.PartiallyReversed, t.ChangedID, t.ACH, t.ACHDefID, t.Refund, t.RefundInvoiceID, t.CCID, 0, t.DelinquencyID, t.InDispute,
    t.IsInterest, t.InterestApplied
  FROM ARTransactions t JOIN Clients c ON c.ClientID = t.ClientID LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID
  WHERE t.BatchID = $1 AND NOT t.IsDeleted ORDER BY ua.AccountNumber, t.ARTransactionID
$$;

-- Batch hierarchy: the clients at the top of the company (DivisionID 0) or of a division, with how
-- many clients hang under each.
CREATE OR REPLACE FUNCTION LoadClientsBatch(UserID integer, DivisionID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, ClientCode varchar, DivisionID integer, ParentID integer, ParentType integer, Children integer)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName, c.ClientCode, c.DivisionID, c.ParentID, c.ParentType,
    (SELECT count(*)::int FROM Clients k WHERE k.ParentID = c.ClientID AND k.ParentType = 1 AND NOT k.IsDeleted)
  FROM Clients c WHERE NOT c.IsDeleted AND c.ParentType <> 1 AND ($2 = 0 OR c.DivisionID = $2) ORDER BY c.ClientName
$$;

-- Batch hierarchy: the clients under a parent (a client of the given object type and id).
CREATE OR REPLACE FUNCTION LoadChildClientsBatch(ParentType integer, ParentID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, ClientCode varchar, DivisionID integer, ParentID integer, ParentType integer, Children integer)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName, c.ClientCode, c.DivisionID, c.ParentID, c.ParentType,
    (SELECT count(*)::int FROM Clients k WHERE k.ParentID = c.ClientID AND k.ParentType = 1 AND NOT k.IsDeleted)
  FROM Clients c WHERE NOT c.IsDeleted AND c.ParentID = $2 AND c.ParentType = $1 ORDER BY c.ClientName
$$;

-- Batch viewer, on opening: batches saved without a client take the client of their transactions.
CREATE OR REPLACE FUNCTION UpdateBatchClient() RETURNS void
LANGUAGE sql AS $$
  UPDATE Batch b SET ClientID = t.ClientID FROM (SELECT DISTINCT ON (BatchID) BatchID, ClientID FROM ARTransactions WHERE BatchID > 0) t
  WHERE b.BatchID = t.BatchID AND b.ClientID = 0
$$;

-- frmClientClosing: each client's closing day and its last AR, AP and GL closing dates.
CREATE OR REPLACE FUNCTION LoadClientClosingSettings(UserID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, ClientClosingDay integer, ARClosingDate timestamp, APClosingDate timestamp, GLClosingDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName, c.ClientClosingDay,
    (SELECT max(k.ClosingDate) FROM ClientClosings k WHERE k.ClientID = c.ClientID AND k.ClosingType = 0 AND NOT k.IsDeleted),
    (SELECT max(k.ClosingDate) FROM ClientClosings k WHERE k.ClientID = c.ClientID AND k.ClosingType = 1 AND NOT k.IsDeleted),
    (SELECT max(k.ClosingDate) FROM ClientClosings k WHERE k.ClientID = c.ClientID AND k.ClosingType = 2 AND NOT k.IsDeleted)
  FROM Clients c WHERE NOT c.IsDeleted AND NOT c.InActive ORDER BY c.ClientName
$$;

-- ClientClosingDetail.Save: closes a period of one type for a client.
CREATE OR REPLACE FUNCTION SaveClientClosing(ClientID integer, ClosingType integer, ClosingDate timestamp, UserID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO ClientClosings (ClientID, ClosingType, ClosingDate, CreatedBy) VALUES ($1, $2, $3, $4)
$$;

-- frmReopenPeriods: reopens the closing of a type at the given date, so the one before it is the last again.
CREATE OR REPLACE FUNCTION RollbackClosing(ClientID integer, ClosingType integer, ClosingDate timestamp) RETURNS void
LANGUAGE sql AS $$
  UPDATE ClientClosings k SET IsDeleted = true WHERE k.ClientID = $1 AND k.ClosingType = $2 AND k.ClosingDate = $3 AND NOT k.IsDeleted
$$;

-- BankTransfer.Save: records whether a transfer's GL transaction is to be, or was, sent to the bank.
CREATE OR REPLACE FUNCTION WriteBankTransfer(GLTransactionID integer, PostToBank boolean, PostedToBank boolean, UserID integer) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE BankTransfers b SET PostToBank = $2, PostedToBank = $3, LastModified = LOCALTIMESTAMP, ModifiedBy = $4 WHERE b.GLTransactionID = $1;
  IF NOT FOUND THEN
    INSERT INTO BankTransfers (GLTransactionID, PostToBank, PostedToBank, CreatedBy) VALUES ($1, $2, $3, $4);
  END IF;
END $$;

-- GL viewer: changes the descriptions of one GL line (GLID, with TransactionID 0) or of every line of
-- the transaction (TransactionID, with GLID 0).
CREATE OR REPLACE FUNCTION UpdateGLItemDescription(TransactionID integer, GLID integer, Description varchar, LongDescription text, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE GeneralLedger g SET Description = $3, LongDescription = $4, LastModified = LOCALTIMESTAMP, ModifiedBy = $5
  WHERE (g.TransactionID = $1 AND $2 <= 0) OR g.GLID = $2
$$;

-- frmReserveAssetManagement: the client's assets with their type's name, the linked GL account
-- ("number - name") and the linked home's unit or lot number and address.
CREATE OR REPLACE FUNCTION LoadAssets(ClientID integer)
RETURNS TABLE (ID integer, ClientID integer, AssetType integer, PrimaryAssetType integer, AssetFieldType integer, AssetName varchar,
  BankingBeginDate timestamp, BankingMatureDate timestamp, BankingGLAccountLinkID integer, BankingInterestRate numeric, Notes text,
  Description text, ReserveReplacementCost numeric, ReserveLifespan varchar, ReserveRemainingTime varchar, ReserveExpiration timestamp,
  ReserveAllocation numeric, ReserveAllocationType integer, BillableAmountToBill numeric, BillableLinkToUnit integer, MaterialQuantity integer,
  IsDeleted boolean, AssetTypeName varchar, DisplayName varchar, UnitNumber varchar, LotNumber integer, Address1 varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.ID, a.ClientID, a.AssetType, a.PrimaryAssetType, a.AssetFieldType, a.AssetName, a.BankingBeginDate, a.BankingMatureDate,
    a.BankingGLAccountLinkID, a.BankingInterestRate, a.Notes, a.Description, a.ReserveReplacementCost, a.ReserveLifespan,
    a.ReserveRemainingTime, a.ReserveExpiration, a.ReserveAllocation, a.ReserveAllocationType, a.BillableAmountToBill,
    a.BillableLinkToUnit, a.MaterialQuantity, a.IsDeleted, t.AssetTypeName,
    CASE WHEN g.AccountID IS NULL THEN NULL ELSE (g.AccountNumber || ' - ' || coalesce(g.AccountName, ''))::varchar END,
    u.UnitNumber, u.LotNumber, u.Address1
  FROM Assets a LEFT JOIN AssetTypes t ON t.ID = a.AssetType
  LEFT JOIN Accounts g ON g.AccountID = a.BankingGLAccountLinkID AND a.BankingGLAccountLinkID > 0
  LEFT JOIN Units u ON u.UnitID = a.BillableLinkToUnit AND a.BillableLinkToUnit > 0
  WHERE a.ClientID = $1 AND NOT a.IsDeleted ORDER BY a.PrimaryAssetType, a.AssetName
$$;

-- Asset.Save: inserts (ID 0) or updates an asset; the id comes back in NewID.
CREATE OR REPLACE FUNCTION SaveAsset(ID integer, ClientID integer, AssetType integer, PrimaryAssetType integer, AssetFieldType integer,
  AssetName varchar, BankingBeginDate timestamp, BankingMatureDate timestamp, BankingGLAccountLinkID integer, BankingInterestRate numeric,
  Notes text, Description text, ReserveReplacementCost numeric, ReserveLifespan varchar, ReserveRemainingTime varchar,
  ReserveExpiration timestamp, ReserveAllocation numeric, ReserveAllocationType integer, BillableAmountToBill numeric,
  BillableLinkToUnit integer, MaterialQuantity integer, IsDeleted boolean, UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF $1 > 0 THEN
    UPDATE Assets a SET ClientID = $2, AssetType = $3, PrimaryAssetType = $4, AssetFieldType = $5, AssetName = $6, BankingBeginDate = $7,
      BankingMatureDate = $8, BankingGLAccountLinkID = $9, BankingInterestRate = $10, Notes = $11, Description = $12,
      ReserveReplacementCost = $13, ReserveLifespan = $14, ReserveRemainingTime = $15, ReserveExpiration = $16, ReserveAllocation = $17,
      ReserveAllocationType = $18, BillableAmountToBill = $19, BillableLinkToUnit = $20, MaterialQuantity = $21, IsDeleted = $22,
      LastModified = LOCALTIMESTAMP, ModifiedBy = $23
    WHERE a.ID = $1;
    NewID := $1;
  ELSE
    INSERT INTO Assets (ClientID, AssetType, PrimaryAssetType, AssetFieldType, AssetName, BankingBeginDate, BankingMatureDate,
      BankingGLAccountLinkID, BankingInterestRate, Notes, Description, ReserveReplacementCost, ReserveLifespan, ReserveRemainingTime,
      ReserveExpiration, ReserveAllocation, ReserveAllocationType, BillableAmountToBill, BillableLinkToUnit, MaterialQuantity, IsDeleted, CreatedBy)
    VALUES ($2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18, $19, $20, $21, $22, $23)
    RETURNING Assets.ID INTO NewID;
  END IF;
END $$;

-- frmAssetEntry: the asset types of a primary type.
CREATE OR REPLACE FUNCTION LoadAssetTypes(AssetPrimaryType integer)
RETURNS TABLE (ID integer, AssetTypeName varchar, AssetPrimaryType integer)
LANGUAGE sql STABLE AS $$
  SELECT t.ID, t.AssetTypeName, t.AssetPrimaryType FROM AssetTypes t WHERE t.AssetPrimaryType = $1 AND NOT t.IsDeleted ORDER BY t.AssetTypeName
$$;

-- frmAssetEntry: the fields of the asset types of a primary type.
CREATE OR REPLACE FUNCTION LoadAssetTypeFields(AssetPrimaryType integer) RETURNS SETOF AssetTypeFields
LANGUAGE sql STABLE AS $$ SELECT * FROM AssetTypeFields f WHERE f.AssetPrimaryType = $1 ORDER BY f.ParentAssetTypeID, f.ID $$;

-- PrimaryAssetType.Save: inserts (ID 0 or less) or updates an asset type; the id comes back in NewID.
CREATE OR REPLACE FUNCTION SaveAssetType(ID integer, AssetTypeName varchar, AssetPrimaryType integer, IsDeleted boolean, UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF $1 > 0 THEN
    UPDATE AssetTypes t SET AssetTypeName = $2, AssetPrimaryType = $3, IsDeleted = $4, LastModified = LOCALTIMESTAMP, ModifiedBy = $5 WHERE t.ID = $1;
    NewID := $1;
  ELSE
    INSERT INTO AssetTypes (AssetTypeName, AssetPrimaryType, IsDeleted, CreatedBy) VALUES ($2, $3, $4, $5) RETURNING AssetTypes.ID INTO NewID;
  END IF;
END $$;

-- AssetField.Save: inserts (ID 0 or less) or updates a field of an asset type; the id comes back in NewID.
CREATE OR REPLACE FUNCTION SaveAssetTypeField(ID integer, AssetFieldType integer, AssetPrimaryType integer, DisplayName varchar, Display boolean,
  ParentAssetTypeID integer, UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF $1 > 0 THEN
    UPDATE AssetTypeFields f SET AssetFieldType = $2, AssetPrimaryType = $3, DisplayName = $4, Display = $5, ParentAssetTypeID = $6,
      LastModified = LOCALTIMESTAMP, ModifiedBy = $7 WHERE f.ID = $1;
    NewID := $1;
  ELSE
    INSERT INTO AssetTypeFields (AssetFieldType, AssetPrimaryType, DisplayName, Display, ParentAssetTypeID, CreatedBy)
    VALUES ($2, $3, $4, $5, $6, $7) RETURNING AssetTypeFields.ID INTO NewID;
  END IF;
END $$;

-- frmAssetEntry: the client's homes for linking a billable asset.
CREATE OR REPLACE FUNCTION LoadDisplayUnits(ClientID integer)
RETURNS TABLE (UnitID integer, UnitNumber varchar, LotNumber integer, Address1 varchar)
LANGUAGE sql STABLE AS $$
  SELECT u.UnitID, u.UnitNumber, u.LotNumber, u.Address1 FROM Units u WHERE u.ClientID = $1 AND NOT u.IsDeleted ORDER BY u.LotNumber, u.UnitNumber
$$;

-- Chart of accounts import: copies the source client's accounts (0: the master chart; AccountIDs, a
-- comma list, narrows them) into the target client. The target's accounts with no GL lines and on no
-- invoice line are first flagged deleted (ModifiedBy -2000, as the form's wrapper reads them back);
-- a source account whose number the target still holds is skipped. With ImportPostingCodes, the
-- source's posting codes come too, their GL accounts matched by number.
CREATE OR REPLACE FUNCTION ImportFromMasterChartOfAccounts(SourceClientID integer, TargetClientID integer, ImportPostingCodes integer,
  Overwrite integer, AccountIDs varchar) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE Accounts a SET IsDeleted = true, LastModified = LOCALTIMESTAMP, ModifiedBy = -2000
  WHERE a.ClientID = $2 AND NOT a.IsDeleted AND coalesce($4, 1) <> 0
    AND NOT EXISTS (SELECT 1 FROM GeneralLedger g WHERE g.AccountID = a.AccountID AND NOT g.IsDeleted)
    AND NOT EXISTS (SELECT 1 FROM InvoiceLineItems l WHERE l.ExpenseGLAccountID = a.AccountID);
  INSERT INTO Accounts (ClientID, AccountNumber, AccountName, AccountTypeID, AcctCategoryID, DisplayOrder, Description, Reserve, Inactive, CreatedBy)
  SELECT $2, s.AccountNumber, s.AccountName, s.AccountTypeID, s.AcctCategoryID, s.DisplayOrder, s.Description, s.Reserve, s.Inactive, -2000
  FROM Accounts s
  WHERE s.ClientID = $1 AND NOT s.IsDeleted AND NOT s.IsBankLink
    AND (coalesce($5, '') = '' OR s.AccountID::text = ANY (string_to_array(replace($5, ' ', ''), ',')))
    AND NOT EXISTS (SELECT 1 FROM Accounts t WHERE t.ClientID = $2 AND t.AccountNumber = s.AccountNumber AND NOT t.IsDeleted)
  ORDER BY s.AccountNumber;
  IF coalesce($3, 0) <> 0 THEN
    INSERT INTO PostingCodes (ClientID, PostingCode, LineItemDescription, DescriptionOfUse, Type, DebitGLAcctID, CreditGLAcctID, Precedence,
      ApplicationPrecedence, AutoApplyFlag, ACHFlag, LockBoxFlag, LockboxCode, CreatedBy)
    SELECT $2, p.PostingCode, p.LineItemDescription, p.DescriptionOfUse, p.Type,
      coalesce((SELECT t.AccountID FROM Accounts d JOIN Accounts t ON t.AccountNumber = d.AccountNumber AND t.ClientID = $2 AND NOT t.IsDeleted WHERE d.AccountID = p.DebitGLAcctID LIMIT 1), 0),
      coalesce((SELECT t.AccountID FROM Accounts d JOIN Accounts t ON t.AccountNumber = d.AccountNumber AND t.ClientID = $2 AND NOT t.IsDeleted WHERE d.AccountID = p.CreditGLAcctID LIMIT 1), 0),
      p.Precedence, p.ApplicationPrecedence, p.AutoApplyFlag, p.ACHFlag, p.LockBoxFlag, p.LockboxCode, -2000
    FROM PostingCodes p
    WHERE p.ClientID = $1 AND NOT p.IsDeleted
      AND NOT EXISTS (SELECT 1 FROM PostingCodes q WHERE q.ClientID = $2 AND q.PostingCode = p.PostingCode AND NOT q.IsDeleted);
  END IF;
END $$;

-- Corporate accounting (MCB). frmMCBBillingTypes, frmMCBBillingRecord, frmBillingItem, frmMCBPendingCharges:
-- the master billing types not flagged deleted.
CREATE OR REPLACE FUNCTION MCB_LoadBillingTypes()
RETURNS TABLE (BillingTypeID integer, BillingTypeName text, BillingTypeType integer)
LANGUAGE sql STABLE AS $$
  SELECT t.BillingTypeID, t.BillingTypeName, t.BillingTypeType FROM MCBBillingTypes t WHERE NOT t.IsDeleted ORDER BY t.BillingTypeName
$$;

-- MCBBillingType.Save: inserts (ID 0) or updates a master billing type; IsDeleted flags it; the id comes back in NewID.
CREATE OR REPLACE FUNCTION MCB_SaveMasterBillingType(BillingTypeID integer, BillingTypeName text, BillingTypeType integer, UserID integer,
  IsDeleted boolean, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce($1, 0) > 0 THEN
    UPDATE MCBBillingTypes t SET BillingTypeName = $2, BillingTypeType = $3, IsDeleted = coalesce($5, false), LastModified = LOCALTIMESTAMP, ModifiedBy = $4
    WHERE t.BillingTypeID = $1;
    NewID := $1;
  ELSE
    INSERT INTO MCBBillingTypes (BillingTypeName, BillingTypeType, IsDeleted, CreatedBy) VALUES ($2, $3, coalesce($5, false), $4)
    RETURNING MCBBillingTypes.BillingTypeID INTO NewID;
  END IF;
END $$;

-- frmClientMgmtBilling (ClientID) and frmMCBBilllingItemByPostingCode (ClientID, PostingCodeId: the items
-- whose AP posting code it is; 0 or absent: all): a client's billing items with their type's name.
CREATE OR REPLACE FUNCTION MCB_LoadClientBillingItems(ClientID integer, PostingCodeId integer DEFAULT 0)
RETURNS TABLE (BillingItemID integer, Name text, BillingTypeID integer, BillingType text, ClientID integer, CalcType integer,
  Description text, FixedAmount numeric(19,4), ItemCount numeric(19,4), Floor numeric(19,4), AmountPer numeric(19,4),
  GLAccountID integer, CostCenterID integer, StartDate timestamp, EndDate timestamp, ApPostingCodeId integer)
LANGUAGE sql STABLE AS $$
  SELECT i.BillingItemID, i.Name, i.BillingTypeID, t.BillingTypeName, i.ClientID, i.CalcType, i.Description, i.FixedAmount, i.ItemCount,
    i.Floor, i.AmountPer, i.GLAccountID, i.CostCenterID, i.StartDate, i.EndDate, i.ApPostingCodeId
  FROM MCBBillingItems i LEFT JOIN MCBBillingTypes t ON t.BillingTypeID = i.BillingTypeID
  WHERE i.ClientID = $1 AND NOT i.IsDeleted AND (coalesce($2, 0) = 0 OR i.ApPostingCodeId = $2)
  ORDER BY i.Name
$$;

-- frmMCBCreateCharge: every client's billing items, with the client's name, for the client and item lists.
CREATE OR REPLACE FUNCTION MCB_LoadClientBillingItemsFull()
RETURNS TABLE (BillingItemID integer, BillingItemName text, Name text, BillingTypeID integer, BillingType text, ClientID integer,
  ClientName varchar, CalcType integer, Description text, FixedAmount numeric(19,4), ItemCount numeric(19,4), Floor numeric(19,4),
  AmountPer numeric(19,4), GLAccountID integer, CostCenterID integer, StartDate timestamp, EndDate timestamp, ApPostingCodeId integer)
LANGUAGE sql STABLE AS $$
  SELECT i.BillingItemID, i.Name, i.Name, i.BillingTypeID, t.BillingTypeName, i.ClientID, c.ClientName, i.CalcType, i.Description,
    i.FixedAmount, i.ItemCount, i.Floor, i.AmountPer, i.GLAccountID, i.CostCenterID, i.StartDate, i.EndDate, i.ApPostingCodeId
  FROM MCBBillingItems i JOIN Clients c ON c.ClientID = i.ClientID AND NOT c.IsDeleted
  LEFT JOIN MCBBillingTypes t ON t.BillingTypeID = i.BillingTypeID
  WHERE NOT i.IsDeleted
  ORDER BY c.ClientName, i.Name
$$;

-- MCBBillingItem.Save: inserts (ID 0) or updates a client's billing item; IsDeleted flags it; the id comes
-- back in NewID. A date of DateTime.MinValue (no date) is kept as null.
CREATE OR REPLACE FUNCTION MCB_SaveBillingItem(BillingItemID integer, BillingItemName text, Description text, BillingTypeID integer,
  ClientID integer, CalcType integer, Amount numeric, AmountPer numeric, Quantity numeric, Floor numeric, GLAccountID integer,
  CostCenterID integer, StartDate timestamp, EndDate timestamp, IsDeleted boolean, UserID integer, ApPostingCodeId integer,
  INOUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce($1, 0) > 0 THEN
    UPDATE MCBBillingItems i SET Name = $2, Description = $3, BillingTypeID = coalesce($4, 0), ClientID = coalesce($5, 0),
      CalcType = coalesce($6, 0), FixedAmount = coalesce($7, 0), AmountPer = coalesce($8, 0), ItemCount = coalesce($9, 0),
      Floor = coalesce($10, 0), GLAccountID = coalesce($11, 0), CostCenterID = coalesce($12, 0),
      StartDate = CASE WHEN $13 > '1900-01-01' THEN $13 END, EndDate = CASE WHEN $14 > '1900-01-01' THEN $14 END,
      IsDeleted = coalesce($15, false), ModifiedBy = $16, LastModified = LOCALTIMESTAMP, ApPostingCodeId = coalesce($17, 0)
    WHERE i.BillingItemID = $1;
    NewID := $1;
  ELSE
    INSERT INTO MCBBillingItems (Name, Description, BillingTypeID, ClientID, CalcType, FixedAmount, AmountPer, ItemCount, Floor,
      GLAccountID, CostCenterID, StartDate, EndDate, IsDeleted, CreatedBy, ApPostingCodeId)
    VALUES ($2, $3, coalesce($4, 0), coalesce($5, 0), coalesce($6, 0), coalesce($7, 0), coalesce($8, 0), coalesce($9, 0), coalesce($10, 0),
      coalesce($11, 0), coalesce($12, 0), CASE WHEN $13 > '1900-01-01' THEN $13 END, CASE WHEN $14 > '1900-01-01' THEN $14 END,
      coalesce($15, false), $16, coalesce($17, 0))
    RETURNING MCBBillingItems.BillingItemID INTO NewID;
  END IF;
END $$;

-- frmMCBBillingRecords: the recurring billing records not flagged deleted.
CREATE OR REPLACE FUNCTION MCB_LoadBillingRecords()
RETURNS TABLE (BillingRecordID integer, Name text, PostingCodeID integer, TAcctID integer, Description text, BillingTypeID integer,
  PostingDay integer, Frequency integer, CostCenterID integer, Amount numeric(19,4), Rounding integer)
LANGUAGE sql STABLE AS $$
  SELECT r.BillingRecordID, r.Name, r.PostingCodeID, r.TAcctID, r.Description, r.BillingTypeID, r.PostingDay, r.Frequency, r.CostCenterID,
    r.Amount, r.Rounding
  FROM MCBBillingRecords r WHERE NOT r.IsDeleted ORDER BY r.Name
$$;

-- MCBBillingRecord.Save: inserts (ID 0) or updates a billing record; IsDeleted (sent as a number) flags it;
-- the id comes back in NewID.
CREATE OR REPLACE FUNCTION MCB_SaveBillingRecord(BillingRecordID integer, Name text, PostingCodeID integer, TAcctID integer,
  Description text, BillingTypeID integer, PostingDay integer, Frequency integer, CostCenterID integer, IsDeleted bigint,
  UserID integer, INOUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce($1, 0) > 0 THEN
    UPDATE MCBBillingRecords r SET Name = $2, PostingCodeID = coalesce($3, 0), TAcctID = coalesce($4, 0), Description = $5,
      BillingTypeID = coalesce($6, 0), PostingDay = coalesce($7, 1), Frequency = coalesce($8, 0), CostCenterID = coalesce($9, 0),
      IsDeleted = coalesce($10, 0) <> 0, ModifiedBy = $11, LastModified = LOCALTIMESTAMP
    WHERE r.BillingRecordID = $1;
    NewID := $1;
  ELSE
    INSERT INTO MCBBillingRecords (Name, PostingCodeID, TAcctID, Description, BillingTypeID, PostingDay, Frequency, CostCenterID, IsDeleted, CreatedBy)
    VALUES ($2, coalesce($3, 0), coalesce($4, 0), $5, coalesce($6, 0), coalesce($7, 1), coalesce($8, 0), coalesce($9, 0), coalesce($10, 0) <> 0, $11)
    RETURNING MCBBillingRecords.BillingRecordID INTO NewID;
  END IF;
END $$;

-- MCBCharge.Save: inserts (ID 0) or updates a charge and writes a history row; an empty CancellationReason
-- keeps the one it has. The id comes back in NewID.
CREATE OR REPLACE FUNCTION MCB_SaveCharge(ChargeId integer, ClientId integer, BillingItemID integer, Status integer, Details text,
  Amount numeric, AmountPer numeric, Quantity integer, Floor integer, UserID integer, CancellationReason text, ChargedBy integer,
  INOUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce($1, 0) > 0 THEN
    UPDATE MCBCharges c SET ClientId = $2, BillingItemID = $3, Status = coalesce($4, 0), Details = $5, Amount = coalesce($6, 0),
      AmountPer = coalesce($7, 0), Quantity = coalesce($8, 0), Floor = coalesce($9, 0), ModifiedBy = $10, LastModified = LOCALTIMESTAMP,
      CancellationReason = coalesce(nullif($11, ''), c.CancellationReason), ChargedBy = coalesce($12, 0)
    WHERE c.ChargeId = $1;
    NewID := $1;
  ELSE
    INSERT INTO MCBCharges (ClientId, BillingItemID, Status, Details, Amount, AmountPer, Quantity, Floor, CreatedBy, CancellationReason, ChargedBy)
    VALUES ($2, $3, coalesce($4, 0), $5, coalesce($6, 0), coalesce($7, 0), coalesce($8, 0), coalesce($9, 0), $10, nullif($11, ''), coalesce($12, 0))
    RETURNING MCBCharges.ChargeId INTO NewID;
  END IF;
  INSERT INTO MCBChargeHistory (ChargeId, ClientId, BillingItemID, Status, Details, Amount, AmountPer, Quantity, Floor, CancellationReason, ChargedBy, UserID)
  SELECT c.ChargeId, c.ClientId, c.BillingItemID, c.Status, c.Details, c.Amount, c.AmountPer, c.Quantity, c.Floor, c.CancellationReason, c.ChargedBy, $10
  FROM MCBCharges c WHERE c.ChargeId = NewID;
END $$;

-- frmMCBPendingCharges: the charges filtered by charge, client, billing type, charged-by employee (0: all), status
-- (-1: all) and creation date range; Status is the status's name, StatusId its number, TotalAmount the fixed
-- amount plus AmountPer for each item above the floor.
CREATE OR REPLACE FUNCTION MCB_GetCharges(ChargeID integer, ClientId integer, BillingTypeID integer, UserID integer, Status integer,
  DateInit timestamp, DateEnd timestamp)
RETURNS TABLE (ChargeId integer, ClientID integer, ClientName varchar, BillingItemID integer, BillingItemName text, BillingTypeID integer,
  ChargedBy text, ChargedById integer, DateCreated timestamp, Amount numeric(19,4), AmountPer numeric(19,4), Quantity integer,
  Floor integer, TotalAmount numeric(19,4), Status text, StatusId integer, Notes text, CancellationReason text, CreatedBy integer)
LANGUAGE sql STABLE AS $$
  SELECT c.ChargeId, c.ClientId, cl.ClientName, c.BillingItemID, i.Name, i.BillingTypeID,
    trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, '')), c.ChargedBy, c.DateCreated, c.Amount, c.AmountPer, c.Quantity,
    c.Floor, c.Amount + c.AmountPer * greatest(c.Quantity - c.Floor, 0),
    CASE c.Status WHEN 0 THEN 'Pending Review' WHEN 1 THEN 'Ready to Post' WHEN 2 THEN 'Posted' WHEN 3 THEN 'Cancelled' END,
    c.Status, c.Details, c.CancellationReason, coalesce(c.CreatedBy, 0)
  FROM MCBCharges c
  LEFT JOIN Clients cl ON cl.ClientID = c.ClientId
  LEFT JOIN MCBBillingItems i ON i.BillingItemID = c.BillingItemID
  LEFT JOIN Employees e ON e.EmployeeID = c.ChargedBy
  WHERE (coalesce($1, 0) = 0 OR c.ChargeId = $1) AND (coalesce($2, 0) = 0 OR c.ClientId = $2)
    AND (coalesce($3, 0) = 0 OR i.BillingTypeID = $3) AND (coalesce($4, 0) = 0 OR c.ChargedBy = $4)
    AND (coalesce($5, -1) = -1 OR c.Status = $5)
    AND ($6 IS NULL OR c.DateCreated >= date_trunc('day', $6)) AND ($7 IS NULL OR c.DateCreated < date_trunc('day', $7) + interval '1 day')
  ORDER BY c.DateCreated DESC, c.ChargeId DESC
$$;

-- frmMCBChargeHistory: every saved state of one charge, newest first.
CREATE OR REPLACE FUNCTION MCB_GetChargeHistory(ChargeID integer)
RETURNS TABLE (ChargeId integer, ClientName varchar, BillingItemName text, AmountPer numeric(19,4), Quantity integer, Amount numeric(19,4),
  Floor integer, TotalAmount numeric(19,4), Notes text, DateCreated timestamp, "User" text, Status text, StatusId integer, CancellationReason text)
LANGUAGE sql STABLE AS $$
  SELECT h.ChargeId, cl.ClientName, i.Name, h.AmountPer, h.Quantity, h.Amount, h.Floor,
    h.Amount + h.AmountPer * greatest(h.Quantity - h.Floor, 0), h.Details, h.DateCreated,
    trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, '')),
    CASE h.Status WHEN 0 THEN 'Pending Review' WHEN 1 THEN 'Ready to Post' WHEN 2 THEN 'Posted' WHEN 3 THEN 'Cancelled' END,
    h.Status, h.CancellationReason
  FROM MCBChargeHistory h
  LEFT JOIN Clients cl ON cl.ClientID = h.ClientId
  LEFT JOIN MCBBillingItems i ON i.BillingItemID = h.BillingItemID
  LEFT JOIN Employees e ON e.EmployeeID = h.UserID
  WHERE h.ChargeId = $1
  ORDER BY h.DateCreated DESC, h.HistoryID DESC
$$;

-- frmBillingItem: the client's expense accounts (0: the master chart's) for a billing item's GL account.
CREATE OR REPLACE FUNCTION MCB_LoadExpenseGLAccounts(ClientID integer)
RETURNS TABLE (AccountID integer, Account text, AccountNumber varchar, AccountName varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, coalesce(a.AccountNumber, '') || ' - ' || coalesce(a.AccountName, ''), a.AccountNumber, a.AccountName
  FROM Accounts a JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID AND t.AccountType = 'Expense'
  WHERE coalesce(a.ClientID, 0) = coalesce($1, 0) AND NOT coalesce(a.IsDeleted, false)
  ORDER BY a.AccountNumber
$$;

-- frmBillingItem: the client's cost centers for a billing item.
CREATE OR REPLACE FUNCTION MCB_LoadCostCenters(ClientID integer)
RETURNS TABLE (CostCenterID integer, CostCenter varchar, CostCenterNumber integer)
LANGUAGE sql STABLE AS $$
  SELECT c.CostCenterID, c.CostCenterName, c.CostCenterNumber FROM CostCenters c
  WHERE c.ClientID = $1 AND NOT coalesce(c.IsDeleted, false) ORDER BY c.CostCenterNumber, c.CostCenterName
$$;

-- frmMCBRunBilling, frmSelectMCBClients: the active clients to bill, each unticked (Selected), with the code
-- the run's skipped-rows list shows (GetClientCode).
DROP FUNCTION IF EXISTS MCB_LoadBillingClients();
CREATE OR REPLACE FUNCTION MCB_LoadBillingClients()
RETURNS TABLE (Selected boolean, ClientID integer, ClientName varchar, ClientCode varchar)
LANGUAGE sql STABLE AS $$
  SELECT false, c.ClientID, c.ClientName, c.ClientCode::varchar FROM Clients c WHERE NOT c.IsDeleted AND NOT c.InActive ORDER BY c.ClientName
$$;

-- usMCBChargesDashboard: count and total of the charges in each status (of one client when ClientId is given).
CREATE OR REPLACE FUNCTION MCB_GetChargesDashboardDetails(ClientId integer DEFAULT NULL)
RETURNS TABLE (Status integer, TotalItems integer, TotalAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT c.Status, count(*)::integer, sum(c.Amount + c.AmountPer * greatest(c.Quantity - c.Floor, 0))
  FROM MCBCharges c WHERE $1 IS NULL OR c.ClientId = $1
  GROUP BY c.Status ORDER BY c.Status
$$;

-- frmMCBRunBilling: the charges ready to post, with their client, billing item and the billing record of
-- the item's billing type.
CREATE OR REPLACE FUNCTION MCB_GetReadyToPostCharges()
RETURNS TABLE (ChargeId integer, ClientID integer, BillingItemID integer, BillingRecordID integer, Amount numeric(19,4),
  AmountPer numeric(19,4), Quantity integer, Floor integer, Details text)
LANGUAGE sql STABLE AS $$
  SELECT c.ChargeId, c.ClientId, c.BillingItemID,
    coalesce((SELECT r.BillingRecordID FROM MCBBillingRecords r WHERE r.BillingTypeID = i.BillingTypeID AND NOT r.IsDeleted ORDER BY r.BillingRecordID LIMIT 1), 0),
    c.Amount, c.AmountPer, c.Quantity, c.Floor, c.Details
  FROM MCBCharges c JOIN MCBBillingItems i ON i.BillingItemID = c.BillingItemID
  WHERE c.Status = 1
  ORDER BY c.ClientId, c.ChargeId
$$;

-- frmMCBRunBilling: once a client's invoice is posted, its ready-to-post charges of that billing item become posted.
CREATE OR REPLACE FUNCTION MCB_PostCharge(BillingItemID integer, ClientId integer, Amount numeric, AmountPer numeric, Quantity integer,
  UserId integer) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE MCBCharges c SET Status = 2, ModifiedBy = $6, LastModified = LOCALTIMESTAMP
  WHERE c.BillingItemID = $1 AND c.ClientId = $2 AND c.Status = 1;
  INSERT INTO MCBChargeHistory (ChargeId, ClientId, BillingItemID, Status, Details, Amount, AmountPer, Quantity, Floor, CancellationReason, ChargedBy, UserID)
  SELECT c.ChargeId, c.ClientId, c.BillingItemID, c.Status, c.Details, c.Amount, c.AmountPer, c.Quantity, c.Floor, c.CancellationReason, c.ChargedBy, $6
  FROM MCBCharges c WHERE c.BillingItemID = $1 AND c.ClientId = $2 AND c.Status = 2 AND c.ModifiedBy = $6 AND c.LastModified = LOCALTIMESTAMP;
END $$;

-- frmMCBBillingRecord: the clients (with their ids and names), and in a second result set each client's
-- billing types (the types of its billing items), handed over as two cursors.
CREATE OR REPLACE FUNCTION MCB_LoadClientsAndBilling()
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
BEGIN
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'mcb_loadclientsandbilling_clients') THEN EXECUTE 'CLOSE mcb_loadclientsandbilling_clients'; END IF;
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'mcb_loadclientsandbilling_types') THEN EXECUTE 'CLOSE mcb_loadclientsandbilling_types'; END IF;
  EXECUTE 'DECLARE mcb_loadclientsandbilling_clients CURSOR WITH HOLD FOR
    SELECT c.ClientID, c.ClientName FROM Clients c WHERE NOT c.IsDeleted AND NOT c.InActive ORDER BY c.ClientName';
  EXECUTE 'DECLARE mcb_loadclientsandbilling_types CURSOR WITH HOLD FOR
    SELECT DISTINCT i.ClientID, i.BillingTypeID FROM MCBBillingItems i WHERE NOT i.IsDeleted ORDER BY i.ClientID, i.BillingTypeID';
  RETURN NEXT 'mcb_loadclientsandbilling_clients';
  RETURN NEXT 'mcb_loadclientsandbilling_types';
END $$;

-- TimeEntry.Save: inserts (TimeID 0) or updates a time entry; IsDeleted flags it; the id comes back in NewID.
CREATE OR REPLACE FUNCTION TT_SaveTimeEntry(TimeID integer, ClientID integer, TimeSpan integer, EntryDate timestamp, WorkUserID integer,
  Description text, IsBillable boolean, Status text, TimeTypeID integer, Rate integer, IsDeleted boolean, UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce($1, 0) > 0 THEN
    UPDATE TimeEntries t SET ClientID = $2, TimeSpan = $3, EntryDate = $4, WorkUserID = $5, Description = $6, IsBillable = coalesce($7, false),
      Status = $8, TimeTypeID = $9, Rate = $10, IsDeleted = coalesce($11, false), ModifiedBy = $12, LastModified = LOCALTIMESTAMP
    WHERE t.TimeID = $1;
    NewID := $1;
  ELSE
    INSERT INTO TimeEntries (ClientID, TimeSpan, EntryDate, WorkUserID, Description, IsBillable, Status, TimeTypeID, Rate, IsDeleted, CreatedBy)
    VALUES ($2, $3, $4, $5, $6, coalesce($7, false), $8, $9, $10, coalesce($11, false), $12)
    RETURNING TimeEntries.TimeID INTO NewID;
  END IF;
END $$;

-- TimeEntry.Delete: flags the entry deleted.
CREATE OR REPLACE FUNCTION TT_DeleteTimeEntry(TimeID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE TimeEntries t SET IsDeleted = true, LastModified = LOCALTIMESTAMP WHERE t.TimeID = $1
$$;

-- McbMasterClientDefaults.Load: the import definition's billing defaults, one row per client detail with
-- that client's billing item (its columns null when the item is gone); a header without details gives one row.
CREATE OR REPLACE FUNCTION MCB_GetImportClientDefaults(ImportDefinitionID integer)
RETURNS TABLE (ImportClientDefaultId integer, BillingTypeID integer, PostingCodeId integer, BillingTypeName text, PostingCode varchar,
  TAcctID integer, TransactionAccount varchar, CorporateCostCenterID integer, CorporateCostCenterName varchar, Floor numeric(19,4),
  ClientID integer, BillingItemID integer, Name text, Description text, CalcType integer, FixedAmount numeric(19,4),
  AmountPer numeric(19,4), ItemCount numeric(19,4), GLAccountID integer, CostCenterID integer, StartDate timestamp, EndDate timestamp,
  ApPostingCodeId integer)
LANGUAGE sql STABLE AS $$
  SELECT d.ImportClientDefaultId, d.BillingTypeID, d.PostingCodeID, t.BillingTypeName, p.PostingCode, d.TAcctID, ta.TAcctName,
    d.CostCenterID, cc.CostCenterName, d.Floor, x.ClientID, x.BillingItemID, i.Name, i.Description, i.CalcType, i.FixedAmount,
    i.AmountPer, i.ItemCount, i.GLAccountID, i.CostCenterID, i.StartDate, i.EndDate, i.ApPostingCodeId
  FROM MCBImportClientDefaults d
  LEFT JOIN MCBBillingTypes t ON t.BillingTypeID = d.BillingTypeID
  LEFT JOIN PostingCodes p ON p.PostingCodeID = d.PostingCodeID
  LEFT JOIN TransactionAccounts ta ON ta.TAcctID = d.TAcctID
  LEFT JOIN CostCenters cc ON cc.CostCenterID = d.CostCenterID
  LEFT JOIN MCBImportClientDefaultDetails x ON x.ImportClientDefaultId = d.ImportClientDefaultId
  LEFT JOIN MCBBillingItems i ON i.BillingItemID = x.BillingItemID AND NOT i.IsDeleted
  WHERE d.ImportDefinitionID = $1
  ORDER BY d.ImportClientDefaultId, x.ClientID
$$;

-- McbMasterClientDefaults.Save: inserts (ID 0) or updates the import definition's billing defaults; the id
-- comes back in NewID.
CREATE OR REPLACE FUNCTION MCB_SaveImportClientDefaults(ImportClientDefaultId integer, ImportDefinitionID integer, BillingTypeID integer,
  PostingCodeID integer, CostCenterID integer, Floor numeric, TAcctID integer, UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce($1, 0) > 0 THEN
    UPDATE MCBImportClientDefaults d SET ImportDefinitionID = $2, BillingTypeID = coalesce($3, 0), PostingCodeID = coalesce($4, 0),
      CostCenterID = coalesce($5, 0), Floor = coalesce($6, 0), TAcctID = coalesce($7, 0), ModifiedBy = $8, LastModified = LOCALTIMESTAMP
    WHERE d.ImportClientDefaultId = $1;
    NewID := $1;
  ELSE
    INSERT INTO MCBImportClientDefaults (ImportDefinitionID, BillingTypeID, PostingCodeID, CostCenterID, Floor, TAcctID, CreatedBy)
    VALUES ($2, coalesce($3, 0), coalesce($4, 0), coalesce($5, 0), coalesce($6, 0), coalesce($7, 0), $8)
    RETURNING MCBImportClientDefaults.ImportClientDefaultId INTO NewID;
  END IF;
END $$;

-- McbClientDefaultDetails.Save: sets the billing item a client uses under the import defaults.
CREATE OR REPLACE FUNCTION MCB_SaveImportClientDefaultDetails(ImportClientDefaultId integer, ClientID integer, BillingItemID integer)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO MCBImportClientDefaultDetails (ImportClientDefaultId, ClientID, BillingItemID) VALUES ($1, coalesce($2, 0), coalesce($3, 0))
  ON CONFLICT (ImportClientDefaultId, ClientID) DO UPDATE SET BillingItemID = EXCLUDED.BillingItemID
$$;

-- ExpenseGlValidator (table input @ClientIDs, handed over as an array of its IDs): each client's live
-- expense accounts.
CREATE OR REPLACE FUNCTION MCB_LoadExpenseGLByClients(ClientIDs integer[])
RETURNS TABLE (ClientID integer, AccountID integer, AccountNumber varchar, AccountName varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.ClientID, a.AccountID, a.AccountNumber, a.AccountName
  FROM Accounts a JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID AND t.AccountType = 'Expense'
  WHERE a.ClientID = ANY ($1) AND NOT coalesce(a.IsDeleted, false) AND NOT coalesce(a.Inactive, false)
  ORDER BY a.ClientID, a.AccountNumber
$$;

-- frmMCBPendingCharges (table input @ChargesIds, handed over as an array of its IDs): sets the charges'
-- status (a cancellation keeps its reason) and writes a history row for each.
CREATE OR REPLACE FUNCTION MCB_UpdateChargesStatus(ChargesIds integer[], UserId integer, Status integer, CancellationReason text)
RETURNS void LANGUAGE plpgsql AS $$
BEGIN
  UPDATE MCBCharges c SET Status = $3, ModifiedBy = $2, LastModified = LOCALTIMESTAMP,
    CancellationReason = CASE WHEN $3 = 3 THEN nullif($4, '') ELSE c.CancellationReason END
  WHERE c.ChargeId = ANY ($1);
  INSERT INTO MCBChargeHistory (ChargeId, ClientId, BillingItemID, Status, Details, Amount, AmountPer, Quantity, Floor, CancellationReason, ChargedBy, UserID)
  SELECT c.ChargeId, c.ClientId, c.BillingItemID, c.Status, c.Details, c.Amount, c.AmountPer, c.Quantity, c.Floor, c.CancellationReason, c.ChargedBy, $2
  FROM MCBCharges c WHERE c.ChargeId = ANY ($1);
END $$;

-- frmMCBRunBilling, FrmMCBAREntry: links an AR transaction to the invoice line item it bills (and the billing record).
CREATE OR REPLACE FUNCTION MCB_SaveARTLineItemLink(ARTransactionID integer, LineItemID integer, InvoiceID integer, BillingRecordID integer)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO MCBARTLineItemLinks (ARTransactionID, LineItemID, InvoiceID, BillingRecordID) VALUES ($1, $2, $3, coalesce($4, 0))
$$;

-- frmMCBRunBilling: the vendor set up as the corporate accounting payee (the vendor of the billing invoices).
CREATE OR REPLACE FUNCTION MCB_LoadCorpAcctVendor()
RETURNS SETOF Vendors LANGUAGE sql STABLE AS $$
  SELECT * FROM Vendors v WHERE v.CorporateAccountingPayee AND NOT coalesce(v.IsDeleted, false) ORDER BY v.VendorID LIMIT 1
$$;

-- frmMCBRunBilling: the billing records to pick for a run (unticked), with their frequency's name.
CREATE OR REPLACE FUNCTION MCB_LoadClientBillingRecords()
RETURNS TABLE (Selected boolean, BillingRecordID integer, BillingRecord text, Frecuency text, BillingTypeID integer, PostingCodeID integer,
  TAcctID integer, CostCenterID integer, PostingDay integer)
LANGUAGE sql STABLE AS $$
  SELECT false, r.BillingRecordID, r.Name,
    CASE r.Frequency WHEN 0 THEN 'Monthly' WHEN 1 THEN 'Quarterly' WHEN 2 THEN 'Semi-Annually' WHEN 3 THEN 'Annually' WHEN 4 THEN 'Daily' WHEN 5 THEN 'Triannually' END,
    r.BillingTypeID, r.PostingCodeID, r.TAcctID, r.CostCenterID, r.PostingDay
  FROM MCBBillingRecords r WHERE NOT r.IsDeleted ORDER BY r.Name
$$;

-- frmMCBRunBilling (BillRun.Save): records that a client was billed under a billing record.
CREATE OR REPLACE FUNCTION MCB_SaveBillRun(BillingRecordID integer, ClientID integer, PostDate timestamp, RunDate timestamp)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO MCBBillRuns (BillingRecordID, ClientID, PostDate, RunDate) VALUES (coalesce($1, 0), coalesce($2, 0), $3, $4)
$$;

-- frmMCBRunBilling: what a run can bill: each live billing item of each active association (the corporate
-- client, MainModule 5, left out) under each billing record of the item's billing type, with the corporate
-- client (MCBClientID) and its AR basis, the record's posting code, transaction account and cost center
-- (CorporateCostCenterID), the item's amounts, expense account and cost center, the corporate payee vendor
-- (PayeeID, PayeeName), the client's AP account and basis, the bank account of its last payment, and the
-- last posting date of the record for the client.
DROP FUNCTION IF EXISTS MCB_LoadBillingRecordsForPosting();
CREATE OR REPLACE FUNCTION MCB_LoadBillingRecordsForPosting()
RETURNS TABLE ("MCBClientID" integer, "ClientID" integer, "ClientName" varchar, "ClientCode" varchar, "ARBasis" integer, "BillingRecordID" integer,
  "BillingItemID" integer, "BillingType" text, "Description" text, "CalcType" integer, "Amount" numeric(19,4), "AmountPer" numeric(19,4),
  "Quantity" numeric(19,4), "Floor" numeric(19,4), "TotalAmount" numeric(19,4), "GLAccountID" integer, "CostCenterID" integer,
  "CorporateCostCenterID" integer, "PostingCodeID" integer, "TAcctID" integer, "PayeeID" integer, "PayeeName" varchar, "APGLAccountID" integer,
  "APBasis" integer, "LastPaymentGLAccountID" integer, "LastPostedDate" timestamp)
LANGUAGE sql STABLE AS $$
  WITH corp AS (SELECT c.ClientID, c.ARBasis FROM Clients c WHERE c.MainModule = 5 AND NOT c.IsDeleted ORDER BY c.ClientID LIMIT 1),
       payee AS (SELECT v.VendorID, v.CompanyName FROM Vendors v WHERE v.CorporateAccountingPayee AND NOT coalesce(v.IsDeleted, false) ORDER BY v.VendorID LIMIT 1)
  SELECT coalesce((SELECT corp.ClientID FROM corp), 0), c.ClientID, c.ClientName, c.ClientCode, coalesce((SELECT corp.ARBasis FROM corp), 0),
    r.BillingRecordID, i.BillingItemID, i.Name, i.Description, i.CalcType, i.FixedAmount, i.AmountPer, i.ItemCount, i.Floor,
    i.FixedAmount + i.AmountPer * greatest(i.ItemCount - i.Floor, 0), i.GLAccountID, i.CostCenterID, r.CostCenterID, r.PostingCodeID, r.TAcctID,
    coalesce((SELECT payee.VendorID FROM payee), 0), (SELECT payee.CompanyName FROM payee), coalesce(c.APGLAccountID, 0), coalesce(c.APBasis, 0),
    coalesce((SELECT p.PaymentGLAccountID FROM Payments p WHERE p.ClientID = c.ClientID AND coalesce(p.PaymentGLAccountID, 0) <> 0
              ORDER BY p.PaymentDate DESC NULLS LAST, p.PaymentID DESC LIMIT 1), 0),
    (SELECT max(b.PostDate) FROM MCBBillRuns b WHERE b.BillingRecordID = r.BillingRecordID AND b.ClientID = c.ClientID)
  FROM MCBBillingItems i
  JOIN Clients c ON c.ClientID = i.ClientID AND NOT c.IsDeleted AND NOT c.InActive AND c.MainModule <> 5
  JOIN MCBBillingRecords r ON r.BillingTypeID = i.BillingTypeID AND NOT r.IsDeleted
  WHERE NOT i.IsDeleted AND (i.StartDate IS NULL OR i.StartDate <= LOCALTIMESTAMP) AND (i.EndDate IS NULL OR i.EndDate >= date_trunc('day', LOCALTIMESTAMP))
  ORDER BY c.ClientName, r.Name, i.Name
$$;

-- frmMCBRunBilling: each client's invoice workflow steps (the billing invoices are created at its level).
CREATE OR REPLACE FUNCTION MCB_LoadClientWorkflows()
RETURNS TABLE (ClientID integer, Received boolean, Validated boolean, OnHold boolean, PostedToGL boolean, APApproved boolean, MgrApproved boolean,
  BoardApproved boolean, ReadyToPay boolean, AutoCheck boolean, APApprovedNum integer, MgrApprovedNum integer, BoardApprovedNum integer)
LANGUAGE sql STABLE AS $$
  SELECT w.ClientID, coalesce(w.Received, false), coalesce(w.Validated, false), coalesce(w.OnHold, false), coalesce(w.PostedToGL, false),
    coalesce(w.APApproved, false), coalesce(w.MgrApproved, false), coalesce(w.BoardApproved, false), coalesce(w.ReadyToPay, false),
    coalesce(w.AutoCheck, false), coalesce(w.APApprovedNum, 0), coalesce(w.MgrApprovedNum, 0), coalesce(w.BoardApprovedNum, 0)
  FROM PaymentWorkflowDefinitions w ORDER BY w.ClientID, w.WorkflowID
$$;

-- frmMCBPropagateBillingMatrixTemplate: copies a template billing item into a client's billing matrix with the
-- client's values: updates the client's item made from that template, or adds one.
CREATE OR REPLACE FUNCTION MCB_PropagateBillingItemTemplate(ClientID bigint, BillingItemID bigint, UserID integer, GLAccountID bigint,
  Amount numeric, AmountPer numeric, Quantity numeric, Floor numeric, Description text, BillingTypeID integer, CalcType integer,
  BillingItemName text, CostCenterID bigint, PostingCodeId integer, StartDate timestamp, EndDate timestamp)
RETURNS void LANGUAGE plpgsql AS $$
BEGIN
  UPDATE MCBBillingItems i SET Name = $12, Description = $9, BillingTypeID = coalesce($10, 0), CalcType = coalesce($11, 0),
    FixedAmount = coalesce($5, 0), AmountPer = coalesce($6, 0), ItemCount = coalesce($7, 0), Floor = coalesce($8, 0),
    GLAccountID = coalesce($4, 0), CostCenterID = coalesce($13, 0), ApPostingCodeId = coalesce($14, 0),
    StartDate = CASE WHEN $15 > '1900-01-01' THEN $15 END, EndDate = CASE WHEN $16 > '1900-01-01' THEN $16 END,
    ModifiedBy = $3, LastModified = LOCALTIMESTAMP
  WHERE i.ClientID = $1 AND i.TemplateBillingItemID = $2 AND NOT i.IsDeleted;
  IF NOT FOUND THEN
    INSERT INTO MCBBillingItems (Name, Description, BillingTypeID, ClientID, CalcType, FixedAmount, AmountPer, ItemCount, Floor, GLAccountID,
      CostCenterID, ApPostingCodeId, StartDate, EndDate, TemplateBillingItemID, CreatedBy)
    VALUES ($12, $9, coalesce($10, 0), $1, coalesce($11, 0), coalesce($5, 0), coalesce($6, 0), coalesce($7, 0), coalesce($8, 0), coalesce($4, 0),
      coalesce($13, 0), coalesce($14, 0), CASE WHEN $15 > '1900-01-01' THEN $15 END, CASE WHEN $16 > '1900-01-01' THEN $16 END, $2, $3);
  END IF;
END $$;

-- ReportDataGen.GetInvoiceCounts: per client, the number and total of its live invoices dated in the range.
CREATE OR REPLACE FUNCTION MCB_InvoiceReport(StartDate timestamp, EndDate timestamp)
RETURNS TABLE (ClientID integer, ClientName varchar, InvoiceCount integer, InvoiceAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName, count(i.InvoiceID)::integer, coalesce(sum(i.Amount), 0)
  FROM Clients c JOIN Invoices i ON i.ClientID = c.ClientID AND NOT coalesce(i.IsDeleted, false) AND NOT coalesce(i.Voided, false)
    AND i.InvoiceDate >= date_trunc('day', $1) AND i.InvoiceDate < date_trunc('day', $2) + interval '1 day'
  WHERE NOT c.IsDeleted
  GROUP BY c.ClientID, c.ClientName ORDER BY c.ClientName
$$;

-- ReportDataGen.GetLetterCounts (the Corporate Accounting Letters Report): per client, the letters printed in the range. Each letter
-- the print engine saves is a row of PrintedDocuments (SaveDocToArchive: RefType the print job's kind, RefID its item): violations (5),
-- work orders (6), delinquencies (47; 415 and 419 from the delinquency batch print), architectural requests (53, 78, 439) and
-- miscellaneous letters (312, whose client is the one of the homeowner (24) or client contact (25) it went to).
CREATE OR REPLACE FUNCTION MCB_LettersReport(StartDate timestamp, EndDate timestamp)
RETURNS TABLE (ClientID integer, ClientName varchar, ViolationLetterCount integer, ProblemLetterCount integer, DelinquencyLetterCount integer,
  MiscellaneousLetterCount integer, ArchitecturalLetterCount integer)
LANGUAGE sql STABLE AS $$
  WITH d AS (SELECT * FROM PrintedDocuments d WHERE NOT d.IsDeleted
               AND coalesce(d.DatePrinted, d.DateCreated) >= date_trunc('day', $1) AND coalesce(d.DatePrinted, d.DateCreated) < date_trunc('day', $2) + interval '1 day'),
  l AS (SELECT d.PDocID, v.ClientID, 'V' AS Kind FROM d JOIN Violations v ON v.ViolationID = d.RefID WHERE d.RefType = 5
        UNION ALL SELECT d.PDocID, p.ClientID, 'P' FROM d JOIN MaintenanceProblems p ON p.ProblemID = d.RefID WHERE d.RefType = 6
        UNION ALL SELECT d.PDocID, q.ClientID, 'D' FROM d JOIN Delinquencies q ON q.DelinquencyID = d.RefID WHERE d.RefType IN (47, 415, 419)
        UNION ALL SELECT d.PDocID, a.ClientID, 'A' FROM d JOIN ArchitecturalItems a ON a.ArchitecturalID = d.RefID WHERE d.RefType IN (53, 78, 439)
        UNION SELECT d.PDocID, ua.ClientID, 'M' FROM d JOIN LinkContactToUnitAccount k ON k.ContactID = d.RecipientID AND NOT coalesce(k.IsDeleted, false)
          JOIN UnitAccounts ua ON ua.UnitAccountID = k.UnitAccountID WHERE d.RefType = 312 AND d.RecipientType = 24
        UNION SELECT d.PDocID, cc.ClientID, 'M' FROM d JOIN ClientContacts cc ON cc.ClientContactID = d.RecipientID WHERE d.RefType = 312 AND d.RecipientType = 25)
  SELECT c.ClientID, c.ClientName::varchar, (count(*) FILTER (WHERE l.Kind = 'V'))::integer, (count(*) FILTER (WHERE l.Kind = 'P'))::integer,
         (count(*) FILTER (WHERE l.Kind = 'D'))::integer, (count(*) FILTER (WHERE l.Kind = 'M'))::integer, (count(*) FILTER (WHERE l.Kind = 'A'))::integer
  FROM l JOIN Clients c ON c.ClientID = l.ClientID
  WHERE NOT c.IsDeleted
  GROUP BY c.ClientID, c.ClientName ORDER BY c.ClientName
$$;

-- ReportDataGen.GetMgmtFeeCounts: per client, the management fees billed to it (invoice lines of billing runs
-- under billing records of a management-fee billing type) on invoices dated in the range.
CREATE OR REPLACE FUNCTION MCB_RPT_LoadMgmtFeeData(StartDate timestamp, EndDate timestamp)
RETURNS TABLE (ClientID integer, ClientName varchar, AmountCharged numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName, sum(li.Amount)
  FROM MCBARTLineItemLinks l
  JOIN InvoiceLineItems li ON li.LineItemID = l.LineItemID
  JOIN Invoices i ON i.InvoiceID = l.InvoiceID AND NOT coalesce(i.IsDeleted, false) AND NOT coalesce(i.Voided, false)
  JOIN Clients c ON c.ClientID = i.ClientID
  JOIN MCBBillingRecords r ON r.BillingRecordID = l.BillingRecordID
  JOIN MCBBillingTypes t ON t.BillingTypeID = r.BillingTypeID AND t.BillingTypeType = 0
  WHERE NOT l.IsDeleted AND i.InvoiceDate >= date_trunc('day', $1) AND i.InvoiceDate < date_trunc('day', $2) + interval '1 day'
  GROUP BY c.ClientID, c.ClientName ORDER BY c.ClientName
$$;

-- frmViewMCBARTransactionRecord (a refund): the ledger lines of the refund invoice's GL transaction.
CREATE OR REPLACE FUNCTION MCB_LoadGLEntriesByInvoice(InvoiceID integer)
RETURNS TABLE (GLID integer, PostingDate timestamp, AccountID integer, AccountName varchar, CostCenterName varchar, Description varchar,
  Debit boolean, Amount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT e.* FROM Invoices i, LATERAL LoadGLEntries(i.GLTransactionID) e WHERE i.InvoiceID = $1
$$;

-- frmMCBClientTransactionAccounts: the corporate accounting transaction accounts, with the client's link to each
-- (IsDefault, LinkIsDeleted; null when not linked).
CREATE OR REPLACE FUNCTION MCB_LoadClientTransactionAccountsLinking(ClientID integer)
RETURNS TABLE (TAcctID integer, TAcctName varchar, Description text, DefaultLinkToClient boolean, InterestBearing boolean, Interest numeric,
  ACHOutputAccount boolean, SecDeposit boolean, IsCorpAcctTA boolean, IsDefault boolean, LinkIsDeleted boolean)
LANGUAGE sql STABLE AS $$
  SELECT t.TAcctID, t.TAcctName::varchar, t.Description::text, t.DefaultLinkToClient, t.InterestBearing, t.Interest, t.ACHOutputAccount,
    t.SecDeposit, t.IsCorpAcctTA, coalesce(l.IsDefault, false), l.IsDeleted
  FROM TransactionAccounts t LEFT JOIN LinkClientToTransactionAccount l ON l.TAcctID = t.TAcctID AND l.ClientID = $1
  WHERE NOT t.IsDeleted AND t.IsCorpAcctTA ORDER BY t.TAcctName
$$;

-- frmChangeCorpClientAccountingInfo: the client's liability accounts for its accounts payable GL account.
CREATE OR REPLACE FUNCTION LoadAPAccounts(ClientID integer)
RETURNS TABLE (AccountID integer, DisplayName text, AccountNumber varchar, AccountName varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, coalesce(a.AccountNumber, '') || ' - ' || coalesce(a.AccountName, ''), a.AccountNumber, a.AccountName
  FROM Accounts a JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID AND t.AccountType = 'Liability'
  WHERE a.ClientID = $1 AND NOT coalesce(a.IsDeleted, false) AND NOT coalesce(a.Inactive, false)
  ORDER BY a.AccountNumber
$$;

-- frmGLViewer: whether the GL transaction is a check (a payment posted it); column b.
CREATE OR REPLACE FUNCTION IsCheckEntry(Source integer, GLTransactionID integer)
RETURNS TABLE (b boolean) LANGUAGE sql STABLE AS $$
  SELECT EXISTS (SELECT 1 FROM Payments p WHERE coalesce($2, 0) > 0 AND p.GLTransactionID = $2 AND NOT coalesce(p.IsDeleted, false))
$$;

-- frmBankManagement: the integration partners with their visibility.
CREATE OR REPLACE FUNCTION LoadIntegrationPartners()
RETURNS TABLE (IntegrationPartnerID integer, CompanyName varchar, Visibility varchar)
LANGUAGE sql STABLE AS $$
  SELECT p.IntegrationPartnerID, p.CompanyName, p.Visibility FROM IntegrationPartners p ORDER BY p.CompanyName
$$;


-- association's current fiscal year (Clients.FYStartMonth).
CREATE OR REPLACE FUNCTION LoadChartOfAccountsWithFY(ClientID integer)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer,
               AccountType varchar, DebitPositive boolean, AcctCategoryID integer, CategoryName varchar, DisplayOrder integer,
               ParentID integer, Description text, IsBankLink boolean, BankID integer, BankAccountNumber varchar,
               CheckNumberSeries integer, StartingCheckNumber integer, ACHAccount boolean, ACHCompanyIDString varchar,
               ShowBankAddress boolean, ShowLocation boolean, ShowFractional boolean, ShowAccountName boolean,
               UseName boolean, UseOther boolean, OtherName varchar, Reserve boolean, TransferToReserve boolean,
               OverrideDigitalSignature boolean, ThresholdAmount numeric, BankAccountRequestID integer, Inactive boolean,
               Balance numeric, FYBalance numeric)
LANGUAGE sql STABLE AS $$
  WITH fy AS (
    SELECT make_date(CAST(extract(year FROM LOCALTIMESTAMP) AS integer) - CASE WHEN extract(month FROM LOCALTIMESTAMP) < c.FYStartMonth THEN 1 ELSE 0 END,
                     greatest(c.FYStartMonth, 1), 1) AS FYStart
    FROM Clients c WHERE c.ClientID = $1
  )
  SELECT a.AccountID, a.ClientID, a.AccountNumber, a.AccountName, a.AccountTypeID, t.AccountType, t.DebitPositive,
         a.AcctCategoryID, cat.CategoryName, a.DisplayOrder, a.ParentID, a.Description, a.IsBankLink, a.BankID,
         a.BankAccountNumber, a.CheckNumberSeries, a.StartingCheckNumber, a.ACHAccount, a.ACHCompanyIDString,
         a.ShowBankAddress, a.ShowLocation, a.ShowFractional, a.ShowAccountName, a.UseName, a.UseOther, a.OtherName,
         a.Reserve, a.TransferToReserve, a.OverrideDigitalSignature, a.ThresholdAmount, a.BankAccountRequestID, a.Inactive,
         COALESCE(sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END), 0),
         COALESCE(sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END) FILTER (WHERE g.PostingDate >= (SELECT FYStart FROM fy)), 0)
  FROM Accounts a
  LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  LEFT JOIN AccountCategories cat ON cat.AcctCategoryID = a.AcctCategoryID
  LEFT JOIN GeneralLedger g ON g.AccountID = a.AccountID AND NOT g.IsDeleted
  WHERE a.ClientID = $1 AND NOT a.IsDeleted
  GROUP BY a.AccountID, t.AccountTypeID, cat.AcctCategoryID, cat.CategoryName
  ORDER BY a.DisplayOrder, a.AccountNumber
$$;

-- ===================================================================== journal entries, GL viewer, batches (bill-ledger)

-- frmJournalEntryDX (saving a recurring entry): "EXEC DeletePendingGLActions settingID" -> the setting's dates not yet
-- posted are taken away before they are written again.
CREATE OR REPLACE FUNCTION DeletePendingGLActions(p_SettingID integer)
RETURNS integer LANGUAGE sql AS $$
  DELETE FROM PendingGLActions WHERE SettingID = p_SettingID AND NOT Processed;
  SELECT 0;
$$;

-- frmJournalEntryDX: "EXEC AddPendingGLAction 0, settingID, date" -> a date the recurring entry is to post on.
CREATE OR REPLACE FUNCTION AddPendingGLAction(p_ActionType integer, p_SettingID integer, p_ActionDate timestamp)
RETURNS integer LANGUAGE sql AS $$
  INSERT INTO PendingGLActions (ActionType, SettingID, ActionDate) VALUES (COALESCE(p_ActionType, 0), p_SettingID, p_ActionDate) RETURNING ActionID;
$$;

-- frmBatchViewer (after reversing a batch): "EXEC CleanUpSameDayReversalApplications" -> applications of payments to
-- charges where either entry was reversed on the day it was posted are taken back (flagged deleted).
CREATE OR REPLACE FUNCTION CleanUpSameDayReversalApplications()
RETURNS integer LANGUAGE sql AS $$
  UPDATE AppliedPayments ap SET IsDeleted = true, LastModified = LOCALTIMESTAMP
  WHERE NOT COALESCE(ap.IsDeleted, false)
    AND EXISTS (SELECT 1 FROM ARTransactions t JOIN ARTransactions r ON r.ARTransactionID = t.ReversalID
                WHERE t.ARTransactionID IN (ap.ARTransChargeID, ap.ARTransPaymentID) AND COALESCE(t.Reversed, false)
                  AND r.PostingDate::date = t.PostingDate::date);
  SELECT 0;
$$;

-- frmGLViewer: "EXEC GetARCheckInfoFromGLTransactionID glTransactionID" -> the AR entries of the GL transaction with their
-- check images (DocumentID, 0 where there is none).
CREATE OR REPLACE FUNCTION GetARCheckInfoFromGLTransactionID(p_GLTransactionID integer)
RETURNS TABLE (ARTransactionID integer, DocumentID integer)
LANGUAGE sql AS $$
  SELECT t.ARTransactionID, COALESCE(l.DocumentID, 0)
  FROM ARTransactions t LEFT JOIN LinkARTransactionToLockboxDocument l ON l.ARTransactionID = t.ARTransactionID AND l.DocType = 0 AND NOT COALESCE(l.IsDeleted, false)
  WHERE t.GLTransactionID = p_GLTransactionID ORDER BY t.ARTransactionID;
$$;

-- GL_Viewer (opening the AP side of a GL line): "EXEC LoadAPTransactionsFromGL glTransactionID" -> the invoices (APType 0)
-- and payments (APType 1) posted by the GL transaction.
CREATE OR REPLACE FUNCTION LoadAPTransactionsFromGL(p_GLTransactionID integer)
RETURNS TABLE (ID integer, APType integer, Number varchar, TransactionDate timestamp, Amount numeric(19,4))
LANGUAGE sql AS $$
  SELECT i.InvoiceID, 0, i.InvoiceNumber::varchar, i.InvoiceDate, i.Amount FROM Invoices i
  WHERE (i.GLTransactionID = p_GLTransactionID OR i.VoidGLTransactionID = p_GLTransactionID) AND NOT COALESCE(i.IsDeleted, false)
  UNION ALL
  SELECT p.PaymentID, 1, p.CheckNumber::varchar, p.PaymentDate, p.Amount FROM Payments p
  WHERE (p.GLTransactionID = p_GLTransactionID OR p.VoidGLTransactionID = p_GLTransactionID) AND NOT COALESCE(p.IsDeleted, false)
  ORDER BY 2, 1;
$$;

-- ===================================================================== chart of accounts (bill-ledger)

-- frmMasterChartOfAccounts, frmChartofAccounts (propagating accounts): "EXEC PropagateAccount clientID, accountID, userID" ->
-- the account is copied into the client's chart unless the client holds an account of that number.
CREATE OR REPLACE FUNCTION PropagateAccount(p_ClientID integer, p_AccountID integer, p_UserID integer)
RETURNS integer LANGUAGE sql AS $$
  INSERT INTO Accounts (ClientID, AccountNumber, AccountName, AccountTypeID, AcctCategoryID, DisplayOrder, Description, Reserve, Inactive, CreatedBy)
  SELECT p_ClientID, s.AccountNumber, s.AccountName, s.AccountTypeID, s.AcctCategoryID, s.DisplayOrder, s.Description, s.Reserve, s.Inactive, p_UserID
  FROM Accounts s WHERE s.AccountID = p_AccountID AND s.ClientID <> p_ClientID
    AND NOT EXISTS (SELECT 1 FROM Accounts t WHERE t.ClientID = p_ClientID AND t.AccountNumber = s.AccountNumber AND NOT t.IsDeleted);
  SELECT 0;
$$;

-- ===================================================================== bank reconciliation (bill-ledger)

-- frmPriorReconReports: "EXEC GetReconciliationReports accountID, reportType" -> the saved reports of the kind for the bank
-- account (its date, kind and HTML).
CREATE OR REPLACE FUNCTION GetReconciliationReports(p_AccountID integer, p_ReportType integer)
RETURNS TABLE (ReportID integer, ReportDate timestamp, ReportType integer, RefID integer, HTML varchar)
LANGUAGE sql AS $$
  SELECT r.ReportID, r.ReportDate, r.ReportType, r.RefID, r.HTML FROM Reports r
  WHERE r.RefID = p_AccountID AND r.ReportType = p_ReportType AND NOT COALESCE(r.IsDeleted, false)
  ORDER BY r.ReportDate DESC, r.ReportID DESC;
$$;

-- frmReconciliation: "EXEC [LoadReconciliationDepositSlips] accountID" -> the bank account's deposit slips with their total.
CREATE OR REPLACE FUNCTION LoadReconciliationDepositSlips(p_AccountID integer)
RETURNS TABLE (DepositID integer, DepositDate timestamp, OpenDate timestamp, Amount numeric(19,4), IsOpen boolean, Description varchar)
LANGUAGE sql AS $$
  SELECT d.DepositID, d.DepositDate, COALESCE(d.OpenDate, d.DateCreated, d.DepositDate),
         COALESCE((SELECT sum(i.Amount) FROM DepositItems i WHERE i.DepositID = d.DepositID AND NOT COALESCE(i.IsDeleted, false)), 0),
         COALESCE(d.IsOpen, NOT COALESCE(d.IsClosed, false)), ''::varchar
  FROM Deposits d WHERE COALESCE(d.AccountID, d.BankAccountID) = p_AccountID AND NOT COALESCE(d.IsDeleted, false)
  ORDER BY d.DepositDate, d.DepositID;
$$;

-- ===================================================================== banking (bill-ledger)

-- frmBankManagement (pre-notes and NACHA files), frmMain (ACH runs): "EXEC GetACHClientsPerBank bankID" -> the clients with active
-- recurring automatic payment plans drafted through the bank, with their EIN, ACH company ID, bank account number and plan count,
-- the client's own activation value (Clients.Active, as Client.Save writes it) and whether the client is a training client,
-- and the client's default transaction account and AR basis (ACHFileGeneration).
DROP FUNCTION IF EXISTS GetACHClientsPerBank(integer);
CREATE OR REPLACE FUNCTION GetACHClientsPerBank(p_BankID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, EIN varchar, ACHDescription varchar, ACHCompanyID varchar, BankAccountNumber varchar,
               FromWeb boolean, ACHCount integer, Active text, IsTrainingClient boolean, DefaultTransAccountID integer, ARBasis integer)
LANGUAGE sql AS $$
  SELECT p.ClientID, p.ClientName, p.EIN, p.ACHDescription, p.ACHCompanyID,
         (SELECT a.BankAccountNumber::varchar FROM Accounts a WHERE a.ClientID = p.ClientID AND a.BankID = p_BankID AND NOT COALESCE(a.IsDeleted, false)
          ORDER BY COALESCE(a.ACHAccount, false) DESC, a.AccountID LIMIT 1),
         COALESCE(p.FromWeb, false), count(*)::integer,
         (SELECT c.Active::text FROM Clients c WHERE c.ClientID = p.ClientID),
         COALESCE((SELECT c.IsTrainingClient FROM Clients c WHERE c.ClientID = p.ClientID), false),
         client_default_tacct(p.ClientID), (SELECT c.ARBasis FROM Clients c WHERE c.ClientID = p.ClientID)
  FROM ach_plans(p_BankID, NULL, 0) p
  GROUP BY p.ClientID, p.ClientName, p.EIN, p.ACHDescription, p.ACHCompanyID, COALESCE(p.FromWeb, false)
  ORDER BY p.ClientID, COALESCE(p.FromWeb, false);
$$;

-- frmBankManagement (the bank's lockbox checks from its service): "FindAndUpdateQUAVENOLockboxCheckID" (@AccountNumber, @Amount,
-- @PostingDate, @QUAVENOLockboxCheckID, @Updated out) -> the account's payment of that amount posted that day, not yet linked
-- to a check, is linked to the check; Updated says whether one was.
CREATE OR REPLACE FUNCTION FindAndUpdateQUAVENOLockboxCheckID(p_AccountNumber varchar, p_Amount numeric, p_PostingDate timestamp,
                                                              p_QUAVENOLockboxCheckID integer, OUT Updated boolean)
LANGUAGE plpgsql AS $$
DECLARE v_ID integer;
BEGIN
  SELECT t.ARTransactionID INTO v_ID FROM ARTransactions t JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID
  WHERE ua.AccountNumber = p_AccountNumber AND t.Amount = p_Amount AND t.PostingDate::date = p_PostingDate::date
    AND COALESCE(t.LockboxRecordID, 0) = 0 AND NOT COALESCE(t.Reversed, false) AND NOT COALESCE(t.IsDeleted, false)
  ORDER BY t.ARTransactionID LIMIT 1;
  IF v_ID IS NOT NULL THEN
    UPDATE ARTransactions SET LockboxRecordID = p_QUAVENOLockboxCheckID WHERE ARTransactionID = v_ID;
  END IF;
  Updated := v_ID IS NOT NULL;
END $$;

-- frmBankManagement (account ID report): "EXEC [MP_GetCSIReportData] bankID" -> the bank accounts held at the bank, by client.
CREATE OR REPLACE FUNCTION MP_GetCSIReportData(p_BankID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, AccountID integer, AccountNumber varchar, AccountName varchar, BankAccountNumber varchar)
LANGUAGE sql AS $$
  SELECT c.ClientID, c.ClientName::varchar, a.AccountID, a.AccountNumber::varchar, a.AccountName::varchar, a.BankAccountNumber::varchar
  FROM Accounts a JOIN Clients c ON c.ClientID = a.ClientID AND NOT COALESCE(c.IsDeleted, false)
  WHERE a.BankID = p_BankID AND NOT COALESCE(a.IsDeleted, false)
  ORDER BY c.ClientName, a.AccountNumber;
$$;

-- frmChangeCorpClientAccountingInfo: "EXEC GetSigCount checkSettingID" (scalar; 0: the default setting) -> how many signatures
-- the check setting prints.
CREATE OR REPLACE FUNCTION GetSigCount(p_CheckSettingID integer)
RETURNS integer LANGUAGE sql AS $$
  SELECT COALESCE((SELECT (CASE WHEN COALESCE(s.UpperSig, false) OR COALESCE(s.UpperSigLine, false) THEN 1 ELSE 0 END
                           + CASE WHEN COALESCE(s.LowerSig, false) OR COALESCE(s.LowerSigLine, false) THEN 1 ELSE 0 END)
                   FROM CheckSettings s
                   WHERE NOT COALESCE(s.IsDeleted, false) AND (s.CheckSettingID = p_CheckSettingID OR (COALESCE(p_CheckSettingID, 0) = 0 AND COALESCE(s.IsDefault, false)))
                   ORDER BY s.CheckSettingID LIMIT 1), 0);
$$;

-- ===================================================================== transferring entries between transaction accounts (bill-ledger)

-- frmTransferTransactions: "EXEC [LoadDelinquentARTransactions] arTransactionID" -> the other entries of the entry's delinquency.
CREATE OR REPLACE FUNCTION LoadDelinquentARTransactions(p_ARTransactionID integer)
RETURNS TABLE (ARTransactionID integer, DelinquencyID integer, Amount numeric(19,4), PostingDate timestamp)
LANGUAGE sql AS $$
  SELECT t.ARTransactionID, t.DelinquencyID, t.Amount, t.PostingDate FROM ARTransactions t
  JOIN ARTransactions s ON s.ARTransactionID = p_ARTransactionID AND s.DelinquencyID > 0
  WHERE t.DelinquencyID = s.DelinquencyID AND t.UnitAccountID = s.UnitAccountID AND NOT COALESCE(t.IsDeleted, false)
  ORDER BY t.ARTransactionID;
$$;

-- frmTransferTransactions: "[TransferARTransactionTAcct]" (@ArtID, @TAcctID, @UserID) -> the entry moves to the transaction account;
-- the applications of payments it was part of are reversed (as the form warns).
CREATE OR REPLACE FUNCTION TransferARTransactionTAcct(p_ARTransactionID integer, p_TAcctID integer, p_UserID integer)
RETURNS integer LANGUAGE sql AS $$
  UPDATE AppliedPayments SET Reversed = true, ReversalDate = LOCALTIMESTAMP, ModifiedBy = p_UserID, LastModified = LOCALTIMESTAMP
  WHERE (ARTransChargeID = p_ARTransactionID OR ARTransPaymentID = p_ARTransactionID) AND NOT COALESCE(Reversed, false) AND NOT COALESCE(IsDeleted, false);
  UPDATE ARTransactions SET TAcctID = p_TAcctID, ModifiedBy = p_UserID, LastModified = LOCALTIMESTAMP WHERE ARTransactionID = p_ARTransactionID;
  SELECT 0;
$$;

-- ===================================================================== corporate accounting (bill-ledger)

-- frmBillingItem: "[LoadTimeTypes]" -> the kinds of time billed, with their rates.
CREATE OR REPLACE FUNCTION LoadTimeTypes()
RETURNS TABLE (TimeTypeID integer, Name varchar, Rate numeric(19,4), Billable boolean, Description varchar)
LANGUAGE sql AS $$
  SELECT t.TimeTypeID, t.Name, COALESCE(t.Rate, 0), COALESCE(t.Billable, false), t.Description FROM TimeTypes t
  WHERE NOT COALESCE(t.IsDeleted, false) ORDER BY t.Name;
$$;

-- frmMCBBillingRecord: "EXEC [MCB_LoadClientMCBLinks] billingRecordID" -> the clients the corporate billing record bills: those
-- with a live billing item of its billing type.
CREATE OR REPLACE FUNCTION MCB_LoadClientMCBLinks(p_BillingRecordID integer)
RETURNS TABLE (ClientID integer, ClientName varchar)
LANGUAGE sql AS $$
  SELECT c.ClientID, c.ClientName::varchar FROM Clients c
  WHERE NOT COALESCE(c.IsDeleted, false)
    AND EXISTS (SELECT 1 FROM MCBBillingRecords r JOIN MCBBillingItems i ON i.BillingTypeID = r.BillingTypeID AND NOT COALESCE(i.IsDeleted, false)
                WHERE r.BillingRecordID = p_BillingRecordID AND i.ClientID = c.ClientID)
  ORDER BY c.ClientName;
$$;

-- frmMCBTransactionAccount, the corporate accounting client dashboard: "EXEC [MCB_LoadUnitTransactionAccountSummary] clientID" ->
-- the corporate transaction accounts linked to the client with the client's balance in each (the management company's AR
-- entries for a client stand under the account -ClientID).
CREATE OR REPLACE FUNCTION MCB_LoadUnitTransactionAccountSummary(p_ClientID integer)
RETURNS TABLE (TAcctID integer, TAcctName varchar, IsDefault boolean, Balance numeric(19,4), HasException boolean)
LANGUAGE sql AS $$
  SELECT t.TAcctID, t.TAcctName::varchar, COALESCE(l.IsDefault, false),
         COALESCE((SELECT sum(a.Amount) FROM ARTransactions a WHERE a.UnitAccountID = -p_ClientID AND a.TAcctID = t.TAcctID
                   AND NOT COALESCE(a.IsDeleted, false)), 0)::numeric(19,4),
         false
  FROM TransactionAccounts t JOIN LinkClientToTransactionAccount l ON l.TAcctID = t.TAcctID AND l.ClientID = p_ClientID AND NOT COALESCE(l.IsDeleted, false)
  WHERE COALESCE(t.IsCorpAcctTA, false) AND NOT COALESCE(t.IsDeleted, false)
  ORDER BY COALESCE(l.IsDefault, false) DESC, t.TAcctName;
$$;

-- frmMCBTransactionAccount: "EXEC [MCB_LoadClientTransactionAccountDetails] clientID, tacctID" -> the management company's AR
-- entries for the client in the account, each with its posting code and the invoice (RefundInvoiceID) and payment of it.
CREATE OR REPLACE FUNCTION MCB_LoadClientTransactionAccountDetails(p_ClientID integer, p_TAcctID integer)
RETURNS TABLE (ARTransactionID integer, PostingDate timestamp, PostingCodeID integer, Amount numeric(19,4), Description varchar,
               UnitAccountID integer, TAcctID integer, ClientID integer, GLTransactionID integer, PaymentType integer, RefNumber varchar,
               Source integer, BatchID integer, SplitLinkID integer, Reversed boolean, ReversalID integer, ChangedID integer,
               ShowReversal boolean, Refund boolean, RefundInvoiceID integer, ARBasis integer, ACH boolean, ACHDefID integer,
               InterestApplied boolean, IsInterest boolean, SupportingText text, CCID integer, InDispute boolean, DelinquencyID integer,
               AppliedAmount numeric(19,4), PartialCreditReversal boolean, PartialReversalID integer, PartiallyReversed boolean,
               LockboxRecordID integer, QUAVENOLockboxType integer, PostingCode varchar, PostingCodeType integer, DateCreated timestamp,
               InvoiceNumber varchar, InvoiceDateCreated timestamp, IsInvoiceRefund boolean, IsInvoiceVoided boolean, InvoicePaymentType integer,
               PaymentID integer, CheckNumber varchar, IsPaymentVoided boolean)
LANGUAGE sql AS $$
  SELECT d.ARTransactionID, d.PostingDate, d.PostingCodeID, d.Amount, d.Description, d.UnitAccountID, d.TAcctID, d.ClientID, d.GLTransactionID,
         d.PaymentType, d.RefNumber, d.Source, d.BatchID, d.SplitLinkID, d.Reversed, d.ReversalID, d.ChangedID, d.ShowReversal, d.Refund,
         d.RefundInvoiceID, d.ARBasis, d.ACH, d.ACHDefID, d.InterestApplied, d.IsInterest, d.SupportingText, d.CCID, d.InDispute, d.DelinquencyID,
         d.AppliedAmount, d.PartialCreditReversal, d.PartialReversalID, d.PartiallyReversed, d.LockboxRecordID, d.QUAVENOLockboxType,
         pc.PostingCode::varchar, COALESCE(pc.Type, 0), COALESCE(a.DateCreated, d.PostingDate),
         i.InvoiceNumber::varchar, COALESCE(i.DateCreated, i.InvoiceDate), COALESCE(i.Refund, false), COALESCE(i.Voided, false), COALESCE(i.PaymentTypeID, 0),
         p.PaymentID, p.CheckNumber::varchar, COALESCE(p.Voided, false)
  FROM LoadUnitTransactionAccountDetails(-p_ClientID, p_TAcctID) d
  JOIN ARTransactions a ON a.ARTransactionID = d.ARTransactionID
  LEFT JOIN PostingCodes pc ON pc.PostingCodeID = d.PostingCodeID
  LEFT JOIN Invoices i ON i.InvoiceID = d.RefundInvoiceID AND d.RefundInvoiceID > 0
  LEFT JOIN LATERAL (SELECT y.* FROM LinkInvoiceToPayment lp JOIN Payments y ON y.PaymentID = lp.PaymentID
                     WHERE lp.InvoiceID = i.InvoiceID AND NOT COALESCE(lp.IsDeleted, false) ORDER BY y.PaymentID DESC LIMIT 1) p ON true
  ORDER BY d.PostingDate, d.ARTransactionID;
$$;

-- ReportDataGen.GetDelinquencyCounts: per client, its current owner accounts and how many of them are in an open delinquency.
CREATE OR REPLACE FUNCTION MCB_RPT_GetDelinquencyCounts()
RETURNS TABLE (ClientID integer, ClientName varchar, CurrentOwnerCount integer, CurrentOwnersInDelinquencyCount integer)
LANGUAGE sql AS $$
  SELECT c.ClientID, c.ClientName::varchar,
         count(ua.UnitAccountID)::integer,
         count(ua.UnitAccountID) FILTER (WHERE EXISTS (SELECT 1 FROM Delinquencies d WHERE d.UnitAccountID = ua.UnitAccountID
                                                       AND COALESCE(d.Closed, 0) = 0 AND NOT COALESCE(d.IsDeleted, false)))::integer
  FROM Clients c LEFT JOIN UnitAccounts ua ON ua.ClientID = c.ClientID AND COALESCE(ua.IsCurrent, true) AND NOT COALESCE(ua.IsDeleted, false)
  WHERE NOT COALESCE(c.IsDeleted, false)
  GROUP BY c.ClientID, c.ClientName ORDER BY c.ClientName;
$$;

-- ReportDataGen.GetVendorCounts: per client, the pass-through (vendor) fees billed to it (invoice lines of billing runs under
-- billing records of a pass-through billing type, 1) on invoices dated in the range.
CREATE OR REPLACE FUNCTION MCB_RPT_LoadVendorFeeData(p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (ClientID integer, ClientName varchar, AmountCharged numeric(19,4))
LANGUAGE sql AS $$
  SELECT c.ClientID, c.ClientName::varchar, sum(li.Amount)::numeric(19,4)
  FROM MCBARTLineItemLinks l
  JOIN InvoiceLineItems li ON li.LineItemID = l.LineItemID
  JOIN Invoices i ON i.InvoiceID = l.InvoiceID AND NOT COALESCE(i.IsDeleted, false) AND NOT COALESCE(i.Voided, false)
  JOIN Clients c ON c.ClientID = i.ClientID
  JOIN MCBBillingRecords r ON r.BillingRecordID = l.BillingRecordID
  JOIN MCBBillingTypes t ON t.BillingTypeID = r.BillingTypeID AND t.BillingTypeType = 1
  WHERE NOT l.IsDeleted AND i.InvoiceDate >= date_trunc('day', p_StartDate) AND i.InvoiceDate < date_trunc('day', p_EndDate) + interval '1 day'
  GROUP BY c.ClientID, c.ClientName ORDER BY c.ClientName;
$$;

-- ARTransaction.GetReverseEntryARTBatch, from the batch viewer's AR reversal (table input
-- @ARTransactionIDs, handed over as an array of its IDs; @InputPostingDate, @UserID) -> "Result": per
-- ID, an error where the entry isn't there, whether it is already reversed, and its original debit and
-- credit accounts (for a rental parent's reversal). For each entry not yet reversed, the payments applied
-- to or from it and its interest links are taken back, as the single reversal (GetReverseEntryART) does.
CREATE OR REPLACE FUNCTION GetReverseEntryARTBatch(ARTransactionIDs integer[], InputPostingDate timestamp, UserID integer)
RETURNS TABLE (ARTransactionID integer, ErrorMessage varchar, AlreadyReversed boolean, DebitGLAcctID integer, CreditGLAcctID integer)
LANGUAGE plpgsql AS $$
BEGIN
  PERFORM ClearAppliedPaymentByARTransactionID(a.ARTransactionID, $2, $3), ClearAppliedInterestByARTransactionID(a.ARTransactionID, $3)
  FROM ARTransactions a WHERE a.ARTransactionID = ANY ($1) AND NOT coalesce(a.Reversed, false) AND NOT coalesce(a.IsDeleted, false);
  RETURN QUERY
  SELECT x.id, CASE WHEN a.ARTransactionID IS NULL THEN 'The transaction was not found.' END::varchar,
         coalesce(a.Reversed, false), a.DebitAccountID, a.CreditAccountID
  FROM (SELECT DISTINCT unnest($1) AS id) x
  LEFT JOIN ARTransactions a ON a.ARTransactionID = x.id AND NOT coalesce(a.IsDeleted, false)
  ORDER BY x.id;
END $$;

-- McbReversalHandler (table input @ARTransactionIDs, handed over as an array of its IDs) -> "IV": the
-- invoices that corporate accounting's billing made for the AR entries (MCB_SaveARTLineItemLink), as
-- Invoice(dr) reads them, one row per invoice, payment and entry: the entry's ID, and each payment
-- linked to the invoice with its voided flag (none: PaymentID null).
CREATE OR REPLACE FUNCTION MCB_GetInvoicesByARTransactions(ARTransactionIDs integer[]) RETURNS TABLE (
  InvoiceID integer, ClientID integer, ClientName varchar, PayeeType integer, PayeeID integer, PayeeName varchar,
  InvoiceNumber varchar, PONumber varchar, AcctTermID integer, PaymentTypeID integer, ManualCheckNumber varchar, ManualPaymentDate timestamp,
  CombinePayments boolean, PaymentGLAccountID integer, PaymentCCID integer, VendorNotes text, InvoiceDate timestamp, DueDate timestamp,
  DateCreated timestamp, LastModified timestamp, Received boolean, ReceivedDate timestamp, Validated boolean, ValidatedDate timestamp,
  OnHold boolean, OnHoldDate timestamp, APApproved boolean, APApprovedDate timestamp, MgrApproved boolean, MgrApprovedDate timestamp,
  BoardApproved boolean, BoardApprovedDate timestamp, ReadyToPay boolean, ReadyToPayDate timestamp, Rejected boolean, RejectedDate timestamp,
  RejectedBy integer, RejectedByName varchar, RejectedReason text, Amount numeric, APPosted boolean, APBasis integer, PostingDate timestamp,
  Voided boolean, VoidDate timestamp, VoidGLTransactionID integer, ChangeInvoiceID integer, Refund boolean, Recurring boolean,
  UsePrevAmounts boolean, RecInvCategoryID integer, SchFrequency integer, SchStartDate timestamp, SchEndType integer, SchEndDate timestamp,
  RecurringDescription varchar, APGLAccountID integer, RentalRemit boolean, GLTransactionID integer,
  PaymentDate timestamp, PaymentCheckNumber varchar, PaymentAmount numeric, RefNum varchar, AmountPaid numeric, RemainingAmount numeric,
  RejectedByRefType integer, ARTransactionID integer, PaymentID integer, IsPaymentVoided boolean)
LANGUAGE sql STABLE AS $$
  SELECT r.*, l.ARTransactionID, p.PaymentID, p.Voided
  FROM (SELECT DISTINCT k.ARTransactionID, k.InvoiceID FROM MCBARTLineItemLinks k WHERE k.ARTransactionID = ANY ($1) AND NOT k.IsDeleted) l
  JOIN LATERAL ap_invoicerows(l.InvoiceID) r ON true
  LEFT JOIN LATERAL (SELECT y.PaymentID, y.Voided FROM LinkInvoiceToPayment lp JOIN Payments y ON y.PaymentID = lp.PaymentID
                     WHERE lp.InvoiceID = l.InvoiceID AND NOT lp.IsDeleted) p ON true
  ORDER BY r.InvoiceID, l.ARTransactionID, p.PaymentID
$$;

-- frmMCBPropagateBillingMatrixTemplate (table input @ClientIDs, handed over as an array of its IDs;
-- @BillingItemTemplateId) -> "BRI": one row per selected client with the template item's values, the
-- account number of its GL account (matched against the client's accounts) and its AP posting code.
-- Open dates come as 1900-01-01, which the propagation stores as none. The grid's columns are named in the
-- caller's case (it picks them by name), as are those of the two loads below.
CREATE OR REPLACE FUNCTION MCB_LoadBillingItemTemplatePropagation(ClientIDs integer[], BillingItemTemplateId integer)
RETURNS TABLE ("ClientID" integer, "ClientName" varchar, "BillingItemID" integer, "BillingItemName" text, "Description" text, "BillingTypeName" text,
  "BillingTypeID" integer, "CalcType" text, "BillingAmount" numeric, "AmountPer" numeric, "Quantity" numeric, "Floor" numeric, "ApPostingCodeId" integer,
  "PostingCode" varchar, "StartDate" timestamp, "EndDate" timestamp, "AccountNumber" varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName, t.BillingItemID, t.Name, t.Description, bt.BillingTypeName, t.BillingTypeID,
    CASE t.CalcType WHEN 0 THEN 'Fixed Amount' ELSE 'Amount Per Item' END,
    CASE t.CalcType WHEN 0 THEN t.FixedAmount ELSE t.AmountPer * greatest(t.ItemCount, 0) END, t.AmountPer, t.ItemCount, t.Floor,
    t.ApPostingCodeId, pc.PostingCode, coalesce(t.StartDate, '1900-01-01'), coalesce(t.EndDate, '1900-01-01'), a.AccountNumber
  FROM MCBBillingItems t
  JOIN Clients c ON c.ClientID = ANY ($1) AND NOT coalesce(c.IsDeleted, false)
  LEFT JOIN MCBBillingTypes bt ON bt.BillingTypeID = t.BillingTypeID
  LEFT JOIN PostingCodes pc ON pc.PostingCodeID = t.ApPostingCodeId
  LEFT JOIN Accounts a ON a.AccountID = t.GLAccountID
  WHERE t.BillingItemID = $2
  ORDER BY c.ClientName
$$;

-- frmMCBPropagateBillingMatrixTemplate (table input @ClientIDs; @AccountID, the template's GL account) -> "GL":
-- the selected clients' live accounts of the same account type, shown as "number - name".
CREATE OR REPLACE FUNCTION MCB_LoadExpenseGLAccountsByClientAndAccountType(ClientIDs integer[], AccountID integer)
RETURNS TABLE ("ClientID" integer, "AccountID" integer, "AccountNumber" varchar, "Account" varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.ClientID, a.AccountID, a.AccountNumber, (a.AccountNumber || ' - ' || coalesce(a.AccountName, ''))::varchar
  FROM Accounts a
  WHERE a.ClientID = ANY ($1) AND a.AccountTypeID = (SELECT t.AccountTypeID FROM Accounts t WHERE t.AccountID = $2)
    AND NOT coalesce(a.IsDeleted, false) AND NOT coalesce(a.Inactive, false)
  ORDER BY a.ClientID, a.AccountNumber
$$;

-- frmMCBPropagateBillingMatrixTemplate (table input @ClientIDs) -> "CC": the selected clients' cost centers.
CREATE OR REPLACE FUNCTION MCB_LoadCostCentersByClients(ClientIDs integer[])
RETURNS TABLE ("ClientID" integer, "CostCenterID" integer, "CostCenterName" varchar)
LANGUAGE sql STABLE AS $$
  SELECT cc.ClientID, cc.CostCenterID, cc.CostCenterName FROM CostCenters cc
  WHERE cc.ClientID = ANY ($1) AND NOT coalesce(cc.IsDeleted, false)
  ORDER BY cc.ClientID, cc.CostCenterNumber, cc.CostCenterID
$$;

-- 085 LoadFunctionsData.LoadGLTransactionFromID: "[APLoadGLTransactionFromTransactionID]" @GLTransactionID -> "GLEntries":
-- every live line of the GL transaction with its account, as GLRecord(row) reads it (its casts take no nulls).
CREATE OR REPLACE FUNCTION APLoadGLTransactionFromTransactionID(GLTransactionID integer)
RETURNS TABLE (GLID integer, ClientID integer, TransactionID integer, AccountID integer, AccountName varchar, AccountNumber varchar, Debit boolean,
  Amount numeric, IsDeleted boolean, DateCreated timestamp, PostingDate timestamp, Source integer, CostCenterID integer, Description varchar,
  Reconciled boolean, ReconciledID integer, CreatedBy integer, LastModified timestamp, ModifiedBy integer, LongDescription text)
LANGUAGE sql STABLE AS $$
  SELECT g.GLID, g.ClientID, g.TransactionID, g.AccountID, a.AccountName, a.AccountNumber, g.Debit, g.Amount, g.IsDeleted, g.DateCreated,
    coalesce(g.PostingDate, g.DateCreated), coalesce(g.Source, 0), coalesce(g.CostCenterID, 0), coalesce(g.Description, ''),
    coalesce(g.Reconciled, false), coalesce(g.ReconciledID, 0), coalesce(g.CreatedBy, 0), g.LastModified, g.ModifiedBy, g.LongDescription
  FROM GeneralLedger g LEFT JOIN Accounts a ON a.AccountID = g.AccountID
  WHERE g.TransactionID = $1 AND NOT coalesce(g.IsDeleted, false) ORDER BY g.GLID
$$;

-- MCBArTransaction.ReverseMCBEntriesFromInvoiceId: "[MCB_LoadARTransactionDetailFromInvoiceID]" @InvoiceID -> "AR": the
-- corporate accounting entries (under the account -ClientID) of the invoice, read by ARTransaction(row); the caller skips the
-- reversed ones.
CREATE OR REPLACE FUNCTION MCB_LoadARTransactionDetailFromInvoiceID(InvoiceID integer)
RETURNS SETOF ARTransactions LANGUAGE sql STABLE AS $$
  SELECT a.* FROM ARTransactions a
  WHERE a.UnitAccountID < 0 AND NOT coalesce(a.IsDeleted, false) AND coalesce(a.ReversalID, 0) = 0
    AND (a.RefundInvoiceID = $1 OR a.ARTransactionID IN (SELECT l.ARTransactionID FROM MCBARTLineItemLinks l WHERE l.InvoiceID = $1 AND NOT l.IsDeleted))
  ORDER BY a.ARTransactionID
$$;

-- MCBArTransaction.ReverseMCBEntriesFromPaymentId: "[MCB_LoadARTransactionDetailFromPaymentID]" @PaymentID -> "AR": the
-- corporate accounting entries Payment posted when it paid the invoices it pays (source MCB, dated the payment's date).
CREATE OR REPLACE FUNCTION MCB_LoadARTransactionDetailFromPaymentID(PaymentID integer)
RETURNS SETOF ARTransactions LANGUAGE sql STABLE AS $$
  SELECT a.* FROM ARTransactions a
  JOIN Payments p ON p.PaymentID = $1 AND a.PostingDate::date = p.PaymentDate::date
  WHERE a.UnitAccountID < 0 AND a.Source = 12 AND NOT coalesce(a.IsDeleted, false) AND coalesce(a.ReversalID, 0) = 0
    AND a.RefundInvoiceID IN (SELECT l.InvoiceID FROM LinkInvoiceToPayment l WHERE l.PaymentID = $1 AND NOT l.IsDeleted
                              UNION SELECT x.InvoiceID FROM AppliedPaymentsAP x WHERE x.PaymentID = $1 AND NOT x.IsDeleted)
  ORDER BY a.ARTransactionID
$$;

-- ucPostingCodes / frmPostingCodes (Up, Down): "ChangePostingCodePrecedence_v2" (@IDValues: each posting code's ID and its
-- place in the list, as jsonb rows {id, value}) -> each code's precedence is its place.
CREATE OR REPLACE FUNCTION ChangePostingCodePrecedence_v2(p_IDValues jsonb) RETURNS void LANGUAGE sql AS $$
  UPDATE PostingCodes pc SET Precedence = x.value FROM jsonb_to_recordset($1) AS x(id integer, value integer) WHERE pc.PostingCodeID = x.id
$$;
