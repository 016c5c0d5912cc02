-- The data host's stored procedures of the group 'payments' (../shared/procs.groups), as PostgreSQL
-- functions: the OleDb stand-in sends "EXEC Name a, b" and a stored-procedure command as
-- SELECT * FROM name(a, b), binding parameters by position; output parameters are read from the
-- columns of the same name. Each is written from what its callers send and read. Loaded by
-- db/setup.sh after db/schema.sql.

-- ===================================================================== deposits

-- frmSelectOpenDepositRegister / frmDepositsViewer (New): opens a new deposit register for the
-- client and bank GL account; output DepositID.
CREATE OR REPLACE FUNCTION CreateNewDepositRegister(p_clientid integer, p_bankaccountid integer, p_userid integer, p_allowmultiple boolean)
RETURNS TABLE (DepositID integer) LANGUAGE sql AS $$
  INSERT INTO Deposits (ClientID, BankAccountID, UserID, IsOpen, OpenDate, CreatedBy)
  VALUES (p_clientid, p_bankaccountid, p_userid, true, LOCALTIMESTAMP, p_userid)
  RETURNING DepositID;
$$;

-- The open registers of a client and bank account (for the user when several may be open).
CREATE OR REPLACE FUNCTION payments_open_deposits(p_clientid integer, p_bankaccountid integer, p_userid integer, p_allowmultiple boolean)
RETURNS SETOF integer LANGUAGE sql AS $$
  SELECT d.DepositID FROM Deposits d
  WHERE d.ClientID = p_clientid AND d.BankAccountID = p_bankaccountid AND d.IsOpen AND NOT d.IsDeleted
    AND (NOT COALESCE(p_allowmultiple, false) OR d.UserID = p_userid)
  ORDER BY d.DepositID;
$$;

-- DepositBucket (deposit entry): the open register a posted deposit goes on; with one register a
-- client and bank account, one is opened when none is; 0 lets the user choose among several.
CREATE OR REPLACE FUNCTION GetOpenDepositID2(p_clientid integer, p_bankaccountid integer, p_userid integer, p_allowmultiple boolean, p_transactionid integer)
RETURNS TABLE (DepositID integer) LANGUAGE plpgsql AS $$
DECLARE n integer; id integer;
BEGIN
  SELECT count(*), min(x) INTO n, id FROM payments_open_deposits(p_clientid, p_bankaccountid, p_userid, p_allowmultiple) x;
  IF n = 0 AND NOT COALESCE(p_allowmultiple, false) THEN
    SELECT c.DepositID INTO id FROM CreateNewDepositRegister(p_clientid, p_bankaccountid, p_userid, p_allowmultiple) c;
  ELSIF n <> 1 THEN
    id := 0;
  END IF;
  RETURN QUERY SELECT COALESCE(id, 0);
END $$;

-- frmDepositItems (Reopen): whether the register may open again, i.e. no other register of its
-- client and bank account is open (of the same user when several may be open).
CREATE OR REPLACE FUNCTION CheckAllowDepositReopen(p_depositid integer, p_allowmultiple boolean, p_userid integer)
RETURNS TABLE (AllowReopen boolean) LANGUAGE sql AS $$
  SELECT NOT EXISTS (SELECT 1 FROM Deposits o JOIN Deposits d ON d.DepositID = p_depositid
                     WHERE o.DepositID <> d.DepositID AND o.ClientID = d.ClientID AND o.BankAccountID = d.BankAccountID
                       AND o.IsOpen AND NOT o.IsDeleted AND (NOT COALESCE(p_allowmultiple, false) OR o.UserID = p_userid));
$$;

-- The columns of Common_Objects.Deposit(row).
CREATE OR REPLACE FUNCTION payments_deposit_rows()
RETURNS TABLE (DepositID integer, DepositDate timestamp, ClientID integer, BankAccountID integer, IsOpen boolean,
               ClientName varchar, AccountName varchar, OpenDate timestamp, UserID integer, DivisionID integer, Total numeric(19,4), ItemCount bigint)
LANGUAGE sql AS $$
  SELECT d.DepositID, d.DepositDate, d.ClientID, d.BankAccountID, d.IsOpen, c.ClientName, a.AccountName, d.OpenDate, d.UserID, c.DivisionID,
         (SELECT COALESCE(sum(i.Amount), 0) FROM DepositItems i WHERE i.DepositID = d.DepositID AND NOT i.IsDeleted),
         (SELECT count(*) FROM DepositItems i WHERE i.DepositID = d.DepositID AND NOT i.IsDeleted)
  FROM Deposits d LEFT JOIN Clients c ON c.ClientID = d.ClientID LEFT JOIN Accounts a ON a.AccountID = d.BankAccountID
  WHERE NOT d.IsDeleted;
$$;

-- frmDepositsViewer: the registers of a client (or of a division's clients, or all); filter 0 open,
-- 1 closed, 2 all.
CREATE OR REPLACE FUNCTION LoadDeposits(p_divisionid integer, p_clientid integer, p_filter integer, p_userid integer)
RETURNS TABLE (DepositID integer, DepositDate timestamp, ClientID integer, BankAccountID integer, IsOpen boolean,
               ClientName varchar, AccountName varchar, OpenDate timestamp, UserID integer, DivisionID integer, Total numeric(19,4), ItemCount bigint)
LANGUAGE sql AS $$
  SELECT * FROM payments_deposit_rows() r
  WHERE (COALESCE(p_clientid, 0) = 0 OR r.ClientID = p_clientid)
    AND (COALESCE(p_clientid, 0) <> 0 OR COALESCE(p_divisionid, 0) = 0 OR r.DivisionID = p_divisionid)
    AND (COALESCE(p_filter, 0) = 2 OR r.IsOpen = (COALESCE(p_filter, 0) = 0))
  ORDER BY r.ClientName, r.OpenDate DESC, r.DepositID DESC;
$$;

-- frmSelectOpenDepositRegister: the open registers of a client and bank account.
CREATE OR REPLACE FUNCTION LoadOpenDepositsForMultiple(p_clientid integer, p_bankaccountid integer)
RETURNS TABLE (DepositID integer, DepositDate timestamp, ClientID integer, BankAccountID integer, IsOpen boolean,
               ClientName varchar, AccountName varchar, OpenDate timestamp, UserID integer, DivisionID integer, Total numeric(19,4), ItemCount bigint)
LANGUAGE sql AS $$
  SELECT * FROM payments_deposit_rows() r
  WHERE r.ClientID = p_clientid AND r.BankAccountID = p_bankaccountid AND r.IsOpen
  ORDER BY r.DepositID;
$$;

-- frmDepositItems (Add): items removed from the registers of a client and bank account, which
-- may be put on a register again (Common_Objects.DepositItem(row)).
CREATE OR REPLACE FUNCTION GetDeletedDepositItems(p_clientid integer, p_bankaccountid integer)
RETURNS TABLE (DepositItemID integer, DepositID integer, GLTransactionID integer, Amount numeric(19,4), Payer varchar, CheckNumber varchar, DateCreated timestamp)
LANGUAGE sql AS $$
  SELECT i.DepositItemID, i.DepositID, i.GLTransactionID, i.Amount, i.Payer, i.CheckNumber, i.DateCreated
  FROM DepositItems i JOIN Deposits d ON d.DepositID = i.DepositID
  WHERE i.IsDeleted AND d.ClientID = p_clientid AND d.BankAccountID = p_bankaccountid
  ORDER BY i.DateCreated, i.DepositItemID;
$$;

-- frmDepositItems (Add): a removed item back onto a register.
CREATE OR REPLACE FUNCTION ReopenDepositItem(p_depositid integer, p_deposititemid integer, p_userid integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE DepositItems SET DepositID = p_depositid, IsDeleted = false, LastModified = LOCALTIMESTAMP, ModifiedBy = p_userid
  WHERE DepositItemID = p_deposititemid;
$$;

-- frmDepositItems (Move): an item onto another open register.
CREATE OR REPLACE FUNCTION MigrateDepositItem(p_deposititemid integer, p_depositid integer, p_userid integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE DepositItems SET DepositID = p_depositid, LastModified = LOCALTIMESTAMP, ModifiedBy = p_userid
  WHERE DepositItemID = p_deposititemid;
$$;

-- frmDepositItems (deposit slip): the bank account's number and routing number, and the client's name.
CREATE OR REPLACE FUNCTION LoadDepositSlipInfo(p_bankaccountid integer)
RETURNS TABLE (BankAccountNumber varchar, DepositRoutingNumber varchar, ClientName varchar)
LANGUAGE sql AS $$
  SELECT a.BankAccountNumber, b.DepositRoutingNumber, c.ClientName
  FROM Accounts a LEFT JOIN Banks b ON b.BankID = a.BankID LEFT JOIN Clients c ON c.ClientID = a.ClientID
  WHERE a.AccountID = p_bankaccountid;
$$;

-- frmDepositSlipLayouts: the deposit slip layouts (Common_Objects.DepositSlipSetting(row)).
CREATE OR REPLACE FUNCTION LoadDepositSlipSettings()
RETURNS SETOF DepositSlipSettings LANGUAGE sql AS $$
  SELECT * FROM DepositSlipSettings WHERE NOT COALESCE(IsDeleted, false) ORDER BY Name;
$$;

-- frmSelectItemsForDeposit: a homeowner account's payments not yet on a deposit register.
CREATE OR REPLACE FUNCTION GetUnitAccountItemsToAddToDeposit(p_unitaccountid integer)
RETURNS TABLE (ARTransactionID integer, GLTransactionID integer, PostingDate timestamp, Amount numeric(19,4), CheckNumber varchar, Description varchar, Payer varchar)
LANGUAGE sql AS $$
  SELECT t.ARTransactionID, t.GLTransactionID, t.PostingDate, abs(t.Amount), t.RefNumber, t.Description,
         (SELECT c.FirstName || ' ' || c.LastName FROM LinkContactToUnitAccount l JOIN Contacts c ON c.ContactID = l.ContactID
          WHERE l.UnitAccountID = t.UnitAccountID ORDER BY c.ContactID LIMIT 1)
  FROM ARTransactions t
  WHERE t.UnitAccountID = p_unitaccountid AND t.PaymentType = 1 AND NOT COALESCE(t.Reversed, false) AND NOT COALESCE(t.IsDeleted, false)
    AND NOT EXISTS (SELECT 1 FROM DepositItems i WHERE i.GLTransactionID = t.GLTransactionID AND NOT i.IsDeleted)
  ORDER BY t.PostingDate, t.ARTransactionID;
$$;

-- PendingDepositsCollection: the date a payment applied to a charge posts on: the later of the
-- payment's and the charge's dates, and after the last AR closing.
CREATE OR REPLACE FUNCTION GetCorrectPostingDateForCharge(p_artransactionid integer, p_paymentdate timestamp, p_lastclosingdate timestamp)
RETURNS TABLE (PostingDate timestamp) LANGUAGE sql AS $$
  SELECT GREATEST(p_paymentdate,
                  (SELECT t.PostingDate FROM ARTransactions t WHERE t.ARTransactionID = p_artransactionid),
                  p_lastclosingdate + interval '1 day');
$$;

-- frmDepositEntryBatchViewer: the entries of a deposit entry batch (one GL transaction).
CREATE OR REPLACE FUNCTION LoadDepositEntryBatch(p_gltransactionid integer)
RETURNS TABLE (Post boolean, TransactionAccount varchar, PostingCode varchar, CostCenter varchar, PostingDate timestamp, RefNumber varchar,
               Amount numeric(19,4), Description varchar, DepositSlip boolean, Client varchar, Owner varchar, Address varchar, AccountNumber varchar,
               DebitGLAccount varchar, CreditGLAccount varchar, ClientID integer, ContactID integer, DepositType integer, TAcctID integer,
               PostingCodeID integer, CostCenterID integer, DebitGLAccountID integer, CreditGLAccountID integer, UnitAccountID integer, RefID integer, Reversed boolean)
LANGUAGE sql AS $$
  SELECT false, ta.TAcctName, pc.PostingCode, cc.CostCenterName, t.PostingDate, t.RefNumber, t.Amount, t.Description,
         EXISTS (SELECT 1 FROM DepositItems i WHERE i.GLTransactionID = t.GLTransactionID AND NOT i.IsDeleted),
         c.ClientName, (SELECT ct.FirstName || ' ' || ct.LastName FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID
                         WHERE l.UnitAccountID = t.UnitAccountID ORDER BY ct.ContactID LIMIT 1),
         u.Address1, ua.AccountNumber, da.AccountName, ca.AccountName, t.ClientID,
         (SELECT l.ContactID FROM LinkContactToUnitAccount l WHERE l.UnitAccountID = t.UnitAccountID ORDER BY l.ContactID LIMIT 1),
         t.PaymentType, t.TAcctID, t.PostingCodeID, t.CCID, t.DebitAccountID, t.CreditAccountID, t.UnitAccountID, t.ARTransactionID, COALESCE(t.Reversed, false)
  FROM ARTransactions t
  LEFT JOIN Clients c ON c.ClientID = t.ClientID
  LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID LEFT JOIN Units u ON u.UnitID = ua.UnitID
  LEFT JOIN TransactionAccounts ta ON ta.TAcctID = t.TAcctID LEFT JOIN PostingCodes pc ON pc.PostingCodeID = t.PostingCodeID
  LEFT JOIN CostCenters cc ON cc.CostCenterID = t.CCID
  LEFT JOIN Accounts da ON da.AccountID = t.DebitAccountID LEFT JOIN Accounts ca ON ca.AccountID = t.CreditAccountID
  WHERE t.GLTransactionID = p_gltransactionid
  ORDER BY t.ARTransactionID;
$$;

-- frmDepositEntryBatchViewer: the batch's report, as HTML (empty when the batch has no entries).
CREATE OR REPLACE FUNCTION GetBatchReport(p_gltransactionid integer)
RETURNS TABLE (ReportHTML text) LANGUAGE sql AS $$
  SELECT CASE WHEN count(*) = 0 THEN '' ELSE
         '<html><body><table><tr><th>Date</th><th>Account</th><th>Reference</th><th>Description</th><th>Amount</th></tr>' ||
         string_agg('<tr><td>' || to_char(b.PostingDate, 'MM/DD/YYYY') || '</td><td>' || COALESCE(b.AccountNumber, '') || '</td><td>' ||
                    COALESCE(b.RefNumber, '') || '</td><td>' || COALESCE(b.Description, '') || '</td><td>' || to_char(b.Amount, 'FM999999990.00') || '</td></tr>', '')
         || '<tr><td colspan="4">Total</td><td>' || to_char(sum(b.Amount), 'FM999999990.00') || '</td></tr></table></body></html>' END
  FROM LoadDepositEntryBatch(p_gltransactionid) b;
$$;

-- 089 DepositList: the GL entries into a bank GL account between two dates, with the home they came from.
CREATE OR REPLACE FUNCTION REPORTS_DepositListing(p_accountid integer, p_startdate timestamp, p_enddate timestamp)
RETURNS TABLE (GLID integer, PostingDate timestamp, RefNumber varchar, Reversal integer, Amount numeric(19,4), DisplayName varchar, UnitNumber varchar, LotNumber integer)
LANGUAGE sql AS $$
  SELECT g.GLID, g.PostingDate, g.RefNumber, CASE WHEN COALESCE(g.Reversal, false) THEN 1 ELSE 0 END, g.Amount,
         COALESCE((SELECT ct.FirstName || ' ' || ct.LastName FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID
                   WHERE l.UnitAccountID = g.UnitAccountID ORDER BY ct.ContactID LIMIT 1), g.Description),
         u.UnitNumber, u.LotNumber
  FROM GeneralLedger g LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = g.UnitAccountID LEFT JOIN Units u ON u.UnitID = ua.UnitID
  WHERE g.AccountID = p_accountid AND g.PostingDate BETWEEN p_startdate AND p_enddate AND NOT COALESCE(g.IsDeleted, false)
  ORDER BY g.PostingDate, g.GLID;
$$;

-- 089 SecurityDepositReport: each homeowner account's security deposit balance (security-deposit
-- transaction accounts) as of a date.
CREATE OR REPLACE FUNCTION REPORT_SecurityDeposits(p_clientid integer, p_asofdate timestamp)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, Address1 varchar, IsCurrent boolean, IsPrimary boolean, SecDepBalance numeric(19,4))
LANGUAGE sql AS $$
  SELECT ua.UnitAccountID, ua.AccountNumber,
         (SELECT ct.FirstName || ' ' || ct.LastName FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID
          WHERE l.UnitAccountID = ua.UnitAccountID ORDER BY ct.ContactID LIMIT 1),
         u.Address1, NOT ua.IsDeleted, true, sum(t.Amount)
  FROM ARTransactions t JOIN TransactionAccounts ta ON ta.TAcctID = t.TAcctID AND COALESCE(ta.SecDeposit, false)
  JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID LEFT JOIN Units u ON u.UnitID = ua.UnitID
  WHERE t.ClientID = p_clientid AND t.PostingDate <= p_asofdate AND NOT COALESCE(t.IsDeleted, false)
  GROUP BY ua.UnitAccountID, ua.AccountNumber, u.Address1, ua.IsDeleted
  HAVING sum(t.Amount) <> 0
  ORDER BY ua.AccountNumber;
$$;

-- ===================================================================== lockbox import (019) and validation file (070)

-- 019 frmDefaultImports / frmDataMapperLockbox: the saved import definitions of an import type.
CREATE OR REPLACE FUNCTION GetDefaultImportDefinitions(p_importtypeid integer)
RETURNS TABLE (ImportDefinitionID integer, ImportTypeID integer, DefinitionName varchar, DefinitionBlob bytea)
LANGUAGE sql AS $$
  SELECT d.ImportDefinitionID, d.ImportTypeID, d.DefinitionName, d.DefinitionBlob FROM DefaultImportDefinitions d
  WHERE d.ImportTypeID = p_importtypeid ORDER BY d.DefinitionName;
$$;

-- 019 frmDefaultImports: a new default definition (its document is uploaded after); output NewID.
CREATE OR REPLACE FUNCTION SaveDefaultImportDefinition(p_importtypeid integer, p_name varchar)
RETURNS TABLE (NewID integer) LANGUAGE sql AS $$
  INSERT INTO DefaultImportDefinitions (ImportTypeID, DefinitionName) VALUES (p_importtypeid, p_name) RETURNING ImportDefinitionID;
$$;

-- 019 frmDefaultImports (Delete).
CREATE OR REPLACE FUNCTION DeleteDefaultImportDefinitions(p_importdefinitionid integer)
RETURNS void LANGUAGE sql AS $$
  DELETE FROM DefaultImportDefinitions WHERE ImportDefinitionID = p_importdefinitionid;
$$;

-- 019 Import: a client's account number setting, AR basis and whether addresses extend to units (outputs).
CREATE OR REPLACE FUNCTION GetClientImportDetail(p_clientid integer)
RETURNS TABLE (AcctSetting integer, ARBasis integer, ExtendAddressToUnits integer) LANGUAGE sql AS $$
  SELECT COALESCE(c.AccountNumberSetting, 0), COALESCE(c.ARBasis, 0), CASE WHEN COALESCE(c.ExtendAddressToUnits, false) THEN 1 ELSE 0 END
  FROM Clients c WHERE c.ClientID = p_clientid;
$$;

-- The bank GL account and bank of a lockbox code (the lockbox payment posting code's debit account).
CREATE OR REPLACE FUNCTION payments_lockbox_codes()
RETURNS TABLE (PostingCodeID integer, ClientID integer, LockboxCode varchar, PostingCode varchar, TAcctID integer, AccountID integer, BankID integer)
LANGUAGE sql AS $$
  SELECT pc.PostingCodeID, pc.ClientID, pc.LockboxCode, pc.PostingCode, pc.TAcctID, pc.DebitGLAcctID, a.BankID
  FROM PostingCodes pc LEFT JOIN Accounts a ON a.AccountID = pc.DebitGLAcctID
  WHERE COALESCE(pc.LockBoxFlag, false) AND COALESCE(pc.LockboxCode, '') <> '' AND NOT COALESCE(pc.IsDeleted, false);
$$;

-- The homeowner account an account number names (current number, or a prior one when asked).
CREATE OR REPLACE FUNCTION payments_unitaccount_by_number(p_clientid integer, p_accountnumber varchar, p_useprior boolean)
RETURNS integer LANGUAGE sql AS $$
  SELECT ua.UnitAccountID FROM UnitAccounts ua
  WHERE ua.ClientID = p_clientid AND NOT ua.IsDeleted
    AND (ua.AccountNumber = p_accountnumber OR (COALESCE(p_useprior, false) AND ua.PriorAccountNumber = p_accountnumber))
  ORDER BY (ua.AccountNumber = p_accountnumber) DESC, ua.UnitAccountID LIMIT 1;
$$;

-- The first owner's name of a homeowner account.
CREATE OR REPLACE FUNCTION payments_owner_name(p_unitaccountid integer)
RETURNS varchar LANGUAGE sql AS $$
  SELECT (COALESCE(c.FirstName || ' ', '') || COALESCE(c.LastName, ''))::varchar FROM LinkContactToUnitAccount l JOIN Contacts c ON c.ContactID = l.ContactID
  WHERE l.UnitAccountID = p_unitaccountid ORDER BY c.ContactID LIMIT 1;
$$;

-- 070 AutomatedBankingIntegration.GetLockboxExtraData: where a lockbox payment of an account
-- number under a lockbox code posts (homeowner account, posting code, transaction account).
CREATE OR REPLACE FUNCTION LoadPostingInfoByAcctNumAndLockboxCode(p_accountnumber varchar, p_lockboxcode varchar, p_useprior boolean)
RETURNS TABLE (UnitAccountID integer, Description varchar, PostingCodeID integer, GroupID integer, ClientID integer, ClientName varchar, TAcctID integer, DisplayName varchar)
LANGUAGE sql AS $$
  SELECT ua.UnitAccountID, lc.PostingCode, lc.PostingCodeID, ua.GroupID, lc.ClientID, c.ClientName, lc.TAcctID, payments_owner_name(ua.UnitAccountID)
  FROM payments_lockbox_codes() lc JOIN Clients c ON c.ClientID = lc.ClientID
  JOIN UnitAccounts ua ON ua.UnitAccountID = payments_unitaccount_by_number(lc.ClientID, p_accountnumber, p_useprior)
  WHERE lc.LockboxCode = p_lockboxcode
  LIMIT 1;
$$;

-- 070 LockboxValidationFile / ACH: each client's lockbox payment posting codes.
CREATE OR REPLACE FUNCTION GetValidationPostingCodes()
RETURNS TABLE (PostingCodeID integer, ClientID integer, LockboxCode varchar, BankID integer, TAcctID integer)
LANGUAGE sql AS $$
  SELECT lc.PostingCodeID, lc.ClientID, lc.LockboxCode, lc.BankID, lc.TAcctID FROM payments_lockbox_codes() lc ORDER BY lc.ClientID, lc.PostingCodeID;
$$;

-- 070 LockboxValidationFile / Telmevia frmMain: the lockbox payment posting codes on a bank's accounts.
CREATE OR REPLACE FUNCTION GetValidationPostingCodesByBank(p_bankid integer)
RETURNS TABLE (PostingCodeID integer, ClientID integer, LockboxCode varchar, BankID integer, TAcctID integer)
LANGUAGE sql AS $$
  SELECT g.* FROM GetValidationPostingCodes() g WHERE g.BankID = p_bankid;
$$;

-- 070 LockboxValidationFile (XML output): how often each homeowner account is billed.
CREATE OR REPLACE FUNCTION GetValidationFrequency()
RETURNS TABLE (UnitAccountID integer, Frequency integer) LANGUAGE sql AS $$
  SELECT b.UnitAccountID, min(b.Frequency) FROM BillingRecords b WHERE NOT COALESCE(b.IsDeleted, false) GROUP BY b.UnitAccountID;
$$;

-- 070 LockboxValidationFile (XML output): a client's billing records.
CREATE OR REPLACE FUNCTION GetValidationBillingRecords(p_clientid integer)
RETURNS TABLE (BillingRecordID integer, UnitAccountID integer, PostingCodeID integer, TAcctID integer, Amount numeric(19,4), Frequency integer, StartDate timestamp, EndDate timestamp, CalcType integer)
LANGUAGE sql AS $$
  SELECT b.BillingRecordID, b.UnitAccountID, b.PostingCodeID, b.TAcctID, b.Amount, b.Frequency, b.StartDate, b.EndDate, b.CalcType
  FROM BillingRecords b JOIN UnitAccounts ua ON ua.UnitAccountID = b.UnitAccountID
  WHERE ua.ClientID = p_clientid AND NOT COALESCE(b.IsDeleted, false) ORDER BY b.UnitAccountID, b.BillingRecordID;
$$;

-- 070 LockboxValidationFile: a client's transaction accounts, the default first.
CREATE OR REPLACE FUNCTION LoadClientValidationTransactionAccounts(p_clientid integer)
RETURNS TABLE (ClientID integer, SystemTAcctID integer, TAcctID integer, TAcctName varchar)
LANGUAGE sql AS $$
  SELECT ta.ClientID, ta.TAcctID, ta.TAcctID, ta.TAcctName FROM TransactionAccounts ta
  WHERE ta.ClientID = p_clientid AND NOT COALESCE(ta.IsDeleted, false)
  ORDER BY COALESCE(ta.IsDefault, false) DESC, ta.TAcctID;
$$;

-- 070 LockboxValidationFile: one row per homeowner account of a client with its owners, address,
-- lockbox code (of the given posting code) and balance; prior owners only when asked.
CREATE OR REPLACE FUNCTION payments_validation_rows(p_clientid integer, p_postingcodeid integer, p_prior boolean)
RETURNS TABLE (ClientID integer, ClientName varchar, BankID integer, UnitAccountID integer, UnitID integer, GroupID integer, ContactID integer,
               AccountNumber varchar, PriorAccountNumber varchar, AccountNumber2 varchar, LockBoxID varchar, LockboxCode varchar,
               Entity varchar, DisplayName varchar, FirstName1 varchar, LastName1 varchar, FirstName2 varchar, LastName2 varchar, Email varchar,
               UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar, Country varchar,
               MailingAddress varchar, MailingAddress2 varchar, MailingUnitNumber varchar, MailingCity varchar, MailingState varchar, MailingZip varchar, MailingCountry varchar,
               Balance numeric(19,4), NextDuesAmount numeric(19,4), Hold boolean, TAcctID integer, AccountNumbersRun integer)
LANGUAGE sql AS $$
  SELECT ua.ClientID, c.ClientName, lc.BankID, ua.UnitAccountID, ua.UnitID, ua.GroupID, c1.ContactID,
         ua.AccountNumber, ua.PriorAccountNumber, ua.AccountNumber2, lc.LockboxCode, lc.LockboxCode,
         NULL::varchar, payments_owner_name(ua.UnitAccountID), c1.FirstName, c1.LastName, c2.FirstName, c2.LastName, NULL::varchar,
         u.UnitNumber, u.Address1, u.Address2, u.City, u.State, u.ZipCode, 'USA',
         u.Address1, u.Address2, u.UnitNumber, u.City, u.State, u.ZipCode, 'USA',
         COALESCE((SELECT sum(t.Amount) FROM ARTransactions t WHERE t.UnitAccountID = ua.UnitAccountID AND NOT COALESCE(t.IsDeleted, false)), 0),
         COALESCE((SELECT sum(b.Amount) FROM BillingRecords b WHERE b.UnitAccountID = ua.UnitAccountID AND NOT COALESCE(b.IsDeleted, false)), 0),
         false, lc.TAcctID, 0
  FROM UnitAccounts ua JOIN Clients c ON c.ClientID = ua.ClientID
  LEFT JOIN Units u ON u.UnitID = ua.UnitID
  LEFT JOIN payments_lockbox_codes() lc ON lc.PostingCodeID = p_postingcodeid
  LEFT JOIN LATERAL (SELECT ct.* FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID WHERE l.UnitAccountID = ua.UnitAccountID ORDER BY ct.ContactID LIMIT 1) c1 ON true
  LEFT JOIN LATERAL (SELECT ct.* FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID WHERE l.UnitAccountID = ua.UnitAccountID ORDER BY ct.ContactID OFFSET 1 LIMIT 1) c2 ON true
  WHERE ua.ClientID = p_clientid AND NOT ua.IsDeleted AND COALESCE(ua.IsCurrent, true) <> COALESCE(p_prior, false)
  ORDER BY ua.AccountNumber;
$$;

CREATE OR REPLACE FUNCTION LoadLockboxVerificationDataByClient(p_clientid integer, p_postingcodeid integer)
RETURNS TABLE (ClientID integer, ClientName varchar, BankID integer, UnitAccountID integer, UnitID integer, GroupID integer, ContactID integer,
               AccountNumber varchar, PriorAccountNumber varchar, AccountNumber2 varchar, LockBoxID varchar, LockboxCode varchar,
               Entity varchar, DisplayName varchar, FirstName1 varchar, LastName1 varchar, FirstName2 varchar, LastName2 varchar, Email varchar,
               UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar, Country varchar,
               MailingAddress varchar, MailingAddress2 varchar, MailingUnitNumber varchar, MailingCity varchar, MailingState varchar, MailingZip varchar, MailingCountry varchar,
               Balance numeric(19,4), NextDuesAmount numeric(19,4), Hold boolean, TAcctID integer, AccountNumbersRun integer)
LANGUAGE sql AS $$ SELECT * FROM payments_validation_rows(p_clientid, p_postingcodeid, false) $$;

-- 070 LockboxValidationFile (custom output): prior owners' accounts that still owe.
CREATE OR REPLACE FUNCTION LoadLockboxVerificationDataByClient_PriorOwnersWithBalanceOnly(p_clientid integer, p_postingcodeid integer)
RETURNS TABLE (ClientID integer, ClientName varchar, BankID integer, UnitAccountID integer, UnitID integer, GroupID integer, ContactID integer,
               AccountNumber varchar, PriorAccountNumber varchar, AccountNumber2 varchar, LockBoxID varchar, LockboxCode varchar,
               Entity varchar, DisplayName varchar, FirstName1 varchar, LastName1 varchar, FirstName2 varchar, LastName2 varchar, Email varchar,
               UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar, Country varchar,
               MailingAddress varchar, MailingAddress2 varchar, MailingUnitNumber varchar, MailingCity varchar, MailingState varchar, MailingZip varchar, MailingCountry varchar,
               Balance numeric(19,4), NextDuesAmount numeric(19,4), Hold boolean, TAcctID integer, AccountNumbersRun integer)
LANGUAGE sql AS $$ SELECT * FROM payments_validation_rows(p_clientid, p_postingcodeid, true) r WHERE r.Balance > 0 $$;

-- frmGroupLockboxSettings: a group's lockbox codes (GroupLockboxSetting(row)).
CREATE OR REPLACE FUNCTION LoadGroupLockboxCodes(p_groupid integer)
RETURNS TABLE (GroupID integer, ClientID integer, PostingCodeID integer, LockboxCode varchar, PostingCode varchar)
LANGUAGE sql AS $$
  SELECT g.GroupID, g.ClientID, lc.PostingCodeID, lc.LockboxCode, lc.PostingCode
  FROM Groups g JOIN payments_lockbox_codes() lc ON lc.ClientID = g.ClientID WHERE g.GroupID = p_groupid ORDER BY lc.LockboxCode;
$$;

-- 070 AutomatedBankingIntegration.IsValidBankID: 0 invalid, 1 a lockbox bank.
CREATE OR REPLACE FUNCTION GetIsValidLockboxBank(p_bankid integer)
RETURNS TABLE (BankValidType integer) LANGUAGE sql AS $$
  SELECT CASE WHEN EXISTS (SELECT 1 FROM Banks b WHERE b.BankID = p_bankid AND NOT COALESCE(b.IsDeleted, false))
              AND EXISTS (SELECT 1 FROM payments_lockbox_codes() lc WHERE lc.BankID = p_bankid) THEN 1 ELSE 0 END;
$$;

-- 070 CaliberGatewayPayLease: the bank and bank account a lockbox code deposits into.
CREATE OR REPLACE FUNCTION GetBankDetailsFromLockboxCode(p_lockboxcode varchar)
RETURNS TABLE (Name varchar, BankAccountType varchar, RoutingNumber varchar, BankAccountNumber varchar)
LANGUAGE sql AS $$
  SELECT b.Name, 'Checking'::varchar, b.RoutingNumber, a.BankAccountNumber
  FROM payments_lockbox_codes() lc JOIN Accounts a ON a.AccountID = lc.AccountID LEFT JOIN Banks b ON b.BankID = a.BankID
  WHERE lc.LockboxCode = p_lockboxcode;
$$;
