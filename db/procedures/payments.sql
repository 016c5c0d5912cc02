-- The data host's stored procedures of the group 'payments' (../shared/procs.groups), as PostgreSQL
-- functions: the OleDb stand-in sends "EXEC Name a, b" and a stored-procedure command as
-- SELECT * FROM name(a, b), binding parameters by position; output parameters are read from the
-- columns of the same name. Each is written from what its callers send and read. Loaded by
-- db/setup.sh after db/schema.sql.

-- (drop block) A reload replaces these functions whatever their earlier result columns were
-- (CREATE OR REPLACE cannot change a result type): the ones of this file are dropped first.
DO $$
DECLARE f regprocedure;
BEGIN
  FOR f IN SELECT p.oid::regprocedure FROM pg_proc p JOIN pg_namespace n ON n.oid = p.pronamespace
           WHERE n.nspname = current_schema() AND p.proname = ANY (ARRAY[
             'abi_getelmeniabankidsfromlockboxcode', 'abi_getlockboxextradatabyassociation', 'abi_getlockboxrecordposted', 'abi_loadlockboxrecordsbybankbatchid', 'abi_loadtransactionaccounts', 'auto_islockboxrecordposted',
             'auto_isthisbankbatchsuccessful', 'auto_updatebbtransactions', 'autorecitemexists', 'checkachbatchpost', 'checkallowdepositreopen', 'cleanupsinglestepdelinquencies',
             'clearachbatch', 'clearpositivepayfile', 'commitachbatch', 'cpg_getlockboxcodeforclientid', 'cpg_getownersfromclientid', 'cpg_getpendingtransactions',
             'cpg_getunpostedtransactions', 'cpg_postgatewaytransaction', 'cpg_updatetransaction', 'createnewdepositregister', 'createpospayfile', 'dat_getbbidsforlockboxreports',
             'dat_loadbbdataforreport', 'dat_validatebblockboxreports', 'deleteachdefinition', 'deletedefaultimportdefinitions', 'deleteinterestrunprocess', 'diag_fixoverapplicationsbyclient',
             'elmenia_commititems', 'elmenia_gettpaccounts', 'elmenia_gettpitems', 'elmenia_savenightlytransaction', 'getachopenbalancesbyclient', 'getachopenbalancesforprocessbyartransactionids',
             'getallclientdelinquencystatuses', 'getalldelinquencyletterrecipients', 'getaraccountingbasisforclient', 'getautofineviolations', 'getbankdetailsfromlockboxcode', 'getbatchreport',
             'getclientimportdetail', 'getcorrectpostingdateforcharge', 'getcountnotificationprocesses', 'getcouponqueueobjects', 'getcurrentmostadvanceddelstageid', 'getdataforrentalownertransactions',
             'getdefaultimportdefinitions', 'getdeleteddeposititems', 'getdelinquencyitemcharges', 'getintegratedbanks', 'getisvalidlockboxbank', 'getlastlockboxrundateforbank',
             'getlatefeeexceptionsbyclient', 'getlinkedpostingcodesbyip', 'getlinkedpostingcodesbylfp', 'getmanualreasonid', 'getnextbatchid', 'getnextsplitlinkid',
             'getonetimeachclientsperbank', 'getopendepositid2', 'getpositivepayfilecolumnsbyoutputtype', 'getpositivepayfileconfigbyoutputtype', 'getpositivepayfileconfigcolumnvaluereplacements', 'getstatementdetailsbytacct',
             'gettotalbrsfunitcount', 'gettotalbrunitcount', 'getunitaccountitemstoaddtodeposit', 'getvalidationbillingrecords', 'getvalidationfrequency', 'getvalidationpostingcodes',
             'getvalidationpostingcodesbybank', 'isunitaccountonhold', 'lasttenbankbatchdatesbybank', 'loadachbatchitems', 'loadachdefinitions', 'loadallaccountsplusincome',
             'loadallclientdelinquencyoverrides', 'loadallclientdelinquencyprocessess', 'loadallclienttransactionaccounts', 'loadalldelinquencystagefeeoverrides', 'loadalldelinquencystages', 'loadalldocuments',
             'loadallownernamepossibilities', 'loadallstatements', 'loadallunitaccountcontactsfromclientid', 'loadallunitaccountsfromclientid', 'loadappliedpaymentsforopencharges', 'loadapplypaymentspostingcodes',
             'loadartransactionsforexistingdelinquency', 'loadbankbatch', 'loadclientachdefinitions', 'loadclientachtransactionaccounts', 'loadclientcollectionpolicy', 'loadclientcoupondata',
             'loadclientcoupontotal', 'loadclientdelinquencyprocessess', 'loadclientdelinquencysettings', 'loadclientprocessoverrides', 'loadclientqueuecoupondata', 'loadclientsshort',
             'loadclientvalidationtransactionaccounts', 'loaddelinquencies', 'loaddelinquenciesunitaccount', 'loaddelinquency', 'loaddelinquencyactions', 'loaddelinquencyclientfeetypesettings',
             'loaddelinquencyclients', 'loaddelinquencyclientsettings', 'loaddelinquencyfeetypes', 'loaddelinquencyopenprocessesbyclient', 'loaddelinquencypastpostings', 'loaddelinquencyprintbatches',
             'loaddelinquencyprintbatchitems', 'loaddelinquencyprocessestoclosebyclient', 'loaddelinquencystage', 'loaddelinquencystagefeeoverrides', 'loaddelinquencystagemanualstatus', 'loaddelinquencysummarychargesmultiple',
             'loaddelinquencysummarydocuments', 'loaddelinquencysummarynotes', 'loaddelinquencyvendors', 'loaddepositentrybatch', 'loaddeposits', 'loaddepositslipinfo',
             'loaddepositslipsettings', 'loadgltransactiondetail', 'loadgrouplockboxcodes', 'loadinterestprocess', 'loadinterestprocesses', 'loadlastpaymentdatabyclientbytacct',
             'loadlatefeeexceptions', 'loadlinkedruninterestprocesses', 'loadlockboxcodesforintegratedbank', 'loadlockboxrecord', 'loadlockboxrecordsbybankbatchid', 'loadlockboxreports',
             'loadlockboxverificationdatabyclient', 'loadlockboxverificationdatabyclient_priorownerswithbalanceonly', 'loadmanualreasons', 'loadnewownercoupondata', 'loadnonstandardachsettings', 'loadopenbalancesbyclienttodate',
             'loadopenchargesbyclientwithappliedinteresttodate', 'loadopenchargesbyunitaccount', 'loadopendelinquencychargesbyclientandpc', 'loadopendelinquencychargesbyclientshort', 'loadopendelinquencychargesbyunitaccount', 'loadopendepositsformultiple',
             'loadpaymentsforpositivepayoutput', 'loadpendingachbatches', 'loadpendingachpaymentbatches', 'loadpostinginfobyacctnumandlockboxcode', 'loadprimarypaymentpostingcodeforclient', 'loadrentalgrouprentpostingcodes',
             'loadrentalgrouprentpostingcodesbyclient', 'loadruninterestprocesses', 'loadshallowclients', 'loadtransaction_client', 'loadunappliedpayments', 'loadunitaccountautoapplydebits', 'loadunitaccountautoapplydebitsbyclient',
             'loadunitaccountautoapplydebitsbyunitaccount', 'loadunitaccountpayments', 'loadunitaccountpaymentsbyclient', 'loadunitaccountpaymentsbyclientbyartid', 'loadunitcustomfields', 'loadunittransactionaccountdetailsfromgl',
             'loadunprocessedlockboxbankbatchesbybankid', 'migratedeposititem', 'mp_getpayments', 'mp_updatepayment', 'payments_ach_batches', 
             'payments_delinquency_rows', 'payments_deposit_rows', 'payments_lockbox_codes', 'payments_lockbox_rows', 'payments_open_charges', 'payments_open_debits',
             'payments_open_deposits', 'payments_open_items', 'payments_open_payments', 'payments_owner_name', 'payments_unitaccount_by_number', 'payments_validation_rows',
             'postappliedinterestentry', 'reloaddelinquency', 'reloaddelinquencysummary', 'reopendeposititem', 'report_securitydeposits', 'reports_depositlisting',
             'rollbackgltransactions', 'saveclientcollectionpolicy', 'savedefaultimportdefinition', 'savedelinquency', 'savedelinquencyprintbatch', 'savedelinquencyprintbatchitem',
             'saveinterestprocess', 'saveinterestrunprocess', 'savelatefeeprocess', 'savemanualprocessreason', 'savepospayitem', 'savequeuedcoupon',
             'sched_quavenopositivepay', 'setdelinquencywebaccessbyunitaccount', 'setquavenopospay', 'superadvancedelinquency', 'unitaccountachcount', 'updatestagedisplayorder',
             'writecustomfielddata', 'writetolockboxdocumentstable']) LOOP
    EXECUTE 'DROP FUNCTION ' || f || ' CASCADE';
  END LOOP;
END $$;
-- (end of drop block)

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
               ClientName varchar, AccountName varchar, OpenDate timestamp, UserID integer, DivisionID integer, Amount numeric(19,4), ItemCount integer, ContributorCount integer)
LANGUAGE sql AS $$
  SELECT d.DepositID, d.DepositDate, d.ClientID, d.BankAccountID, d.IsOpen, c.ClientName, a.AccountName, d.OpenDate, d.UserID, c.DivisionID,
         (SELECT COALESCE(sum(i.Amount), 0) FROM DepositItems i WHERE i.DepositID = d.DepositID AND NOT i.IsDeleted),
         (SELECT count(*) FROM DepositItems i WHERE i.DepositID = d.DepositID AND NOT i.IsDeleted),
         (SELECT count(DISTINCT i.Payer) FROM DepositItems i WHERE i.DepositID = d.DepositID AND NOT i.IsDeleted)
  FROM Deposits d LEFT JOIN Clients c ON c.ClientID = d.ClientID LEFT JOIN Accounts a ON a.AccountID = d.BankAccountID
  WHERE NOT d.IsDeleted;
$$;

-- frmDepositsViewer: the registers of a client (or of a division's clients, or all); filter 0 open,
-- 1 closed, 2 all.
CREATE OR REPLACE FUNCTION LoadDeposits(p_divisionid integer, p_clientid integer, p_filter integer, p_userid integer)
RETURNS TABLE (DepositID integer, DepositDate timestamp, ClientID integer, BankAccountID integer, IsOpen boolean,
               ClientName varchar, AccountName varchar, OpenDate timestamp, UserID integer, DivisionID integer, Amount numeric(19,4), ItemCount integer, ContributorCount integer)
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
               ClientName varchar, AccountName varchar, OpenDate timestamp, UserID integer, DivisionID integer, Amount numeric(19,4), ItemCount integer, ContributorCount integer)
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

-- 089 DepositList: the GL entries into a bank GL account between two dates (a deposit, a debit, shows
-- as a negative amount, which the report turns), with the home its AR transaction came from.
CREATE OR REPLACE FUNCTION REPORTS_DepositListing(p_accountid integer, p_startdate timestamp, p_enddate timestamp)
RETURNS TABLE (GLID integer, PostingDate timestamp, RefNumber varchar, Reversal integer, Amount numeric(19,4), DisplayName varchar, UnitNumber varchar, LotNumber integer)
LANGUAGE sql AS $$
  SELECT g.GLID, g.PostingDate, t.RefNumber, CASE WHEN COALESCE(t.ReversalID, 0) <> 0 THEN 1 ELSE 0 END,
         CASE WHEN g.Debit THEN -g.Amount ELSE g.Amount END,
         COALESCE(payments_owner_name(t.UnitAccountID), g.Description), u.UnitNumber, u.LotNumber
  FROM GeneralLedger g
  LEFT JOIN LATERAL (SELECT x.* FROM ARTransactions x WHERE x.GLTransactionID = g.TransactionID ORDER BY x.ARTransactionID LIMIT 1) t ON true
  LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID LEFT JOIN Units u ON u.UnitID = ua.UnitID
  WHERE g.AccountID = p_accountid AND g.PostingDate BETWEEN p_startdate AND p_enddate AND NOT COALESCE(g.IsDeleted, false)
  ORDER BY g.PostingDate, g.GLID;
$$;

-- 089 SecurityDepositReport: each homeowner account's security deposit balance (security-deposit
-- transaction accounts) as of a date, by the cost center it was posted to.
CREATE OR REPLACE FUNCTION REPORT_SecurityDeposits(p_clientid integer, p_asofdate timestamp)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, Address1 varchar, IsCurrent boolean, IsPrimary boolean, SecDepBalance numeric(19,4),
  CostCenterName varchar)
LANGUAGE sql AS $$
  SELECT ua.UnitAccountID, ua.AccountNumber,
         (SELECT ct.FirstName || ' ' || ct.LastName FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID
          WHERE l.UnitAccountID = ua.UnitAccountID ORDER BY ct.ContactID LIMIT 1),
         u.Address1, NOT ua.IsDeleted, true, sum(t.Amount), cc.CostCenterName
  FROM ARTransactions t JOIN TransactionAccounts ta ON ta.TAcctID = t.TAcctID AND COALESCE(ta.SecDeposit, false)
  JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID LEFT JOIN Units u ON u.UnitID = ua.UnitID
  LEFT JOIN CostCenters cc ON cc.CostCenterID = t.CostCenterID
  WHERE t.ClientID = p_clientid AND t.PostingDate <= p_asofdate AND NOT COALESCE(t.IsDeleted, false)
  GROUP BY ua.UnitAccountID, ua.AccountNumber, u.Address1, ua.IsDeleted, cc.CostCenterName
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
  SELECT pc.PostingCodeID, pc.ClientID, pc.LockboxCode, pc.PostingCode,
         COALESCE(pc.TAcctID, (SELECT l.TAcctID FROM LinkClientToTransactionAccount l WHERE l.ClientID = pc.ClientID AND NOT COALESCE(l.IsDeleted, false)
                               ORDER BY COALESCE(l.IsDefault, false) DESC, l.TAcctID LIMIT 1)),
         pc.DebitGLAcctID, a.BankID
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
  SELECT l.ClientID, ta.TAcctID, ta.TAcctID, ta.TAcctName
  FROM LinkClientToTransactionAccount l JOIN TransactionAccounts ta ON ta.TAcctID = l.TAcctID
  WHERE l.ClientID = p_clientid AND NOT COALESCE(l.IsDeleted, false) AND NOT COALESCE(ta.IsDeleted, false)
  ORDER BY COALESCE(l.IsDefault, false) DESC, ta.TAcctID;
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

-- frmGroupLockboxSettings: a group's lockbox code settings (GroupLockboxSetting(row)), as SaveGroupLockboxSetting keeps them.
CREATE OR REPLACE FUNCTION LoadGroupLockboxCodes(p_groupid integer)
RETURNS TABLE (LinkID integer, GroupID integer, ClientID integer, PostingCodeID integer, TAcctID integer, LockboxCode varchar, PostingCode varchar)
LANGUAGE sql AS $$
  SELECT s.LinkID, s.GroupID, g.ClientID, s.PostingCodeID, s.TAcctID, pc.LockboxCode, pc.PostingCode
  FROM GroupLockboxSettings s JOIN Groups g ON g.GroupID = s.GroupID LEFT JOIN PostingCodes pc ON pc.PostingCodeID = s.PostingCodeID
  WHERE s.GroupID = p_groupid AND NOT s.IsDeleted ORDER BY pc.LockboxCode, s.LinkID;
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

-- ===================================================================== application of payments

-- Each AR transaction with what is still open of it: a charge's amount less what was applied to
-- it, a payment's (negative) amount plus what of it was applied; reversed and deleted ones left out.
CREATE OR REPLACE FUNCTION payments_open_items()
RETURNS TABLE (ARTransactionID integer, ClientID integer, UnitAccountID integer, TAcctID integer, PostingCodeID integer, CostCenterID integer,
               GLTransactionID integer, PostingDate timestamp, Amount numeric(19,4), OpenAmount numeric(19,4), Description varchar, RefNumber varchar,
               Precedence integer, DebitGLAccountID integer, CreditGLAccountID integer, ARBasis integer, IsInterest boolean, IsCurrent boolean,
               LastApplicationReversal timestamp)
LANGUAGE sql AS $$
  SELECT t.ARTransactionID, t.ClientID, t.UnitAccountID, t.TAcctID, t.PostingCodeID, COALESCE(t.CCID, pc.CostCenterID), t.GLTransactionID, t.PostingDate, t.Amount,
         t.Amount - CASE WHEN t.Amount >= 0
                         THEN COALESCE((SELECT sum(a.Amount) FROM AppliedPayments a WHERE a.ARTransChargeID = t.ARTransactionID AND NOT COALESCE(a.IsDeleted, false)), 0)
                         ELSE -COALESCE((SELECT sum(a.Amount) FROM AppliedPayments a WHERE a.ARTransPaymentID = t.ARTransactionID AND NOT COALESCE(a.IsDeleted, false)), 0) END,
         t.Description, t.RefNumber, COALESCE(pc.Precedence, 0), COALESCE(t.DebitAccountID, pc.DebitGLAcctID), COALESCE(t.CreditAccountID, pc.CreditGLAcctID),
         COALESCE(t.ARBasis, c.ARBasis), COALESCE(t.IsInterest, false), COALESCE(ua.IsCurrent, true), NULL::timestamp
  FROM ARTransactions t LEFT JOIN PostingCodes pc ON pc.PostingCodeID = t.PostingCodeID
  LEFT JOIN Clients c ON c.ClientID = t.ClientID LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID
  WHERE NOT COALESCE(t.Reversed, false) AND NOT COALESCE(t.IsDeleted, false) AND COALESCE(t.ReversalID, 0) = 0;
$$;

-- 070 ARAutomation: open payments (Amount: what is left to apply, negative) of a homeowner account,
-- a client, or one payment; PaymentCreditGLAccountID: the payment's credit account (the account an application debits).
CREATE OR REPLACE FUNCTION payments_open_payments(p_clientid integer, p_unitaccountid integer, p_artransactionid integer)
RETURNS TABLE (ARTransactionID integer, ClientID integer, UnitAccountID integer, TAcctID integer, PostingCodeID integer, CostCenterID integer,
               GLTransactionID integer, PostingDate timestamp, Amount numeric(19,4), PaymentCreditGLAccountID integer, ARBasis integer, LastApplicationReversal timestamp)
LANGUAGE sql AS $$
  SELECT o.ARTransactionID, o.ClientID, o.UnitAccountID, o.TAcctID, o.PostingCodeID, o.CostCenterID, o.GLTransactionID, o.PostingDate, o.OpenAmount,
         o.CreditGLAccountID, o.ARBasis, o.LastApplicationReversal
  FROM payments_open_items() o
  WHERE o.Amount < 0 AND o.OpenAmount < 0
    AND (p_clientid IS NULL OR o.ClientID = p_clientid) AND (p_unitaccountid IS NULL OR o.UnitAccountID = p_unitaccountid)
    AND (p_artransactionid IS NULL OR o.ARTransactionID = p_artransactionid)
  ORDER BY o.PostingDate, o.ARTransactionID;
$$;

-- 070 ARAutomation: open charges (Amount: what is still owed) that payments apply to.
CREATE OR REPLACE FUNCTION payments_open_debits(p_clientid integer, p_unitaccountid integer)
RETURNS TABLE (ARTransactionID integer, ClientID integer, UnitAccountID integer, TAcctID integer, PostingCodeID integer, CostCenterID integer,
               GLTransactionID integer, PostingDate timestamp, Amount numeric(19,4), Precedence integer, ChargeDebitGLAccountID integer, ChargeCreditGLAccountID integer,
               DebitGLAccountID integer, CreditGLAccountID integer, LastApplicationReversal timestamp)
LANGUAGE sql AS $$
  SELECT o.ARTransactionID, o.ClientID, o.UnitAccountID, o.TAcctID, o.PostingCodeID, o.CostCenterID, o.GLTransactionID, o.PostingDate, o.OpenAmount,
         o.Precedence, o.DebitGLAccountID, o.CreditGLAccountID, o.DebitGLAccountID, o.CreditGLAccountID, o.LastApplicationReversal
  FROM payments_open_items() o
  WHERE o.Amount > 0 AND o.OpenAmount > 0
    AND (p_clientid IS NULL OR o.ClientID = p_clientid) AND (p_unitaccountid IS NULL OR o.UnitAccountID = p_unitaccountid)
  ORDER BY o.PostingDate, o.Precedence, o.ARTransactionID;
$$;

CREATE OR REPLACE FUNCTION LoadUnitAccountPayments(p_unitaccountid integer)
RETURNS TABLE (ARTransactionID integer, ClientID integer, UnitAccountID integer, TAcctID integer, PostingCodeID integer, CostCenterID integer,
               GLTransactionID integer, PostingDate timestamp, Amount numeric(19,4), PaymentCreditGLAccountID integer, ARBasis integer, LastApplicationReversal timestamp)
LANGUAGE sql AS $$ SELECT * FROM payments_open_payments(NULL, p_unitaccountid, NULL) $$;

CREATE OR REPLACE FUNCTION LoadUnitAccountPaymentsByClient(p_clientid integer)
RETURNS TABLE (ARTransactionID integer, ClientID integer, UnitAccountID integer, TAcctID integer, PostingCodeID integer, CostCenterID integer,
               GLTransactionID integer, PostingDate timestamp, Amount numeric(19,4), PaymentCreditGLAccountID integer, ARBasis integer, LastApplicationReversal timestamp)
LANGUAGE sql AS $$ SELECT * FROM payments_open_payments(p_clientid, NULL, NULL) $$;

CREATE OR REPLACE FUNCTION LoadUnitAccountPaymentsByClientByARTID(p_clientid integer, p_artransactionid integer)
RETURNS TABLE (ARTransactionID integer, ClientID integer, UnitAccountID integer, TAcctID integer, PostingCodeID integer, CostCenterID integer,
               GLTransactionID integer, PostingDate timestamp, Amount numeric(19,4), PaymentCreditGLAccountID integer, ARBasis integer, LastApplicationReversal timestamp)
LANGUAGE sql AS $$ SELECT * FROM payments_open_payments(p_clientid, NULL, p_artransactionid) $$;

CREATE OR REPLACE FUNCTION LoadUnitAccountAutoApplyDebits(p_unitaccountid integer)
RETURNS TABLE (ARTransactionID integer, ClientID integer, UnitAccountID integer, TAcctID integer, PostingCodeID integer, CostCenterID integer,
               GLTransactionID integer, PostingDate timestamp, Amount numeric(19,4), Precedence integer, ChargeDebitGLAccountID integer, ChargeCreditGLAccountID integer,
               DebitGLAccountID integer, CreditGLAccountID integer, LastApplicationReversal timestamp)
LANGUAGE sql AS $$ SELECT * FROM payments_open_debits(NULL, p_unitaccountid) $$;

CREATE OR REPLACE FUNCTION LoadUnitAccountAutoApplyDebitsByClient(p_clientid integer)
RETURNS TABLE (ARTransactionID integer, ClientID integer, UnitAccountID integer, TAcctID integer, PostingCodeID integer, CostCenterID integer,
               GLTransactionID integer, PostingDate timestamp, Amount numeric(19,4), Precedence integer, ChargeDebitGLAccountID integer, ChargeCreditGLAccountID integer,
               DebitGLAccountID integer, CreditGLAccountID integer, LastApplicationReversal timestamp)
LANGUAGE sql AS $$ SELECT * FROM payments_open_debits(p_clientid, NULL) $$;

CREATE OR REPLACE FUNCTION LoadUnitAccountAutoApplyDebitsByUnitAccount(p_clientid integer, p_unitaccountid integer)
RETURNS TABLE (ARTransactionID integer, ClientID integer, UnitAccountID integer, TAcctID integer, PostingCodeID integer, CostCenterID integer,
               GLTransactionID integer, PostingDate timestamp, Amount numeric(19,4), Precedence integer, ChargeDebitGLAccountID integer, ChargeCreditGLAccountID integer,
               DebitGLAccountID integer, CreditGLAccountID integer, LastApplicationReversal timestamp)
LANGUAGE sql AS $$ SELECT * FROM payments_open_debits(p_clientid, p_unitaccountid) $$;

-- 070 ARAutomation (lockbox split): a homeowner account's open charges.
CREATE OR REPLACE FUNCTION LoadOpenChargesByUnitAccount(p_unitaccountid integer)
RETURNS TABLE (ARTransactionID integer, ClientID integer, UnitAccountID integer, TAcctID integer, PostingCodeID integer, CostCenterID integer,
               GLTransactionID integer, PostingDate timestamp, Amount numeric(19,4), Precedence integer, ChargeDebitGLAccountID integer, ChargeCreditGLAccountID integer,
               DebitGLAccountID integer, CreditGLAccountID integer, LastApplicationReversal timestamp)
LANGUAGE sql AS $$ SELECT * FROM payments_open_debits(NULL, p_unitaccountid) $$;

-- 070 ARAutomation: the posting codes (PostingCode(row)) of a client that payments apply by.
CREATE OR REPLACE FUNCTION LoadApplyPaymentsPostingCodes(p_clientid integer)
RETURNS SETOF PostingCodes LANGUAGE sql AS $$
  SELECT * FROM PostingCodes WHERE ClientID = p_clientid AND NOT COALESCE(IsDeleted, false) ORDER BY Precedence, PostingCodeID;
$$;

-- 070 ACHPostingProcess: a client's primary payment posting code (PostingCode(row)).
CREATE OR REPLACE FUNCTION LoadPrimaryPaymentPostingCodeForClient(p_clientid integer)
RETURNS SETOF PostingCodes LANGUAGE sql AS $$
  SELECT * FROM PostingCodes WHERE ClientID = p_clientid AND Type = 1 AND NOT COALESCE(IsDeleted, false)
  ORDER BY COALESCE(IsPrimaryPayment, false) DESC, COALESCE(LockBoxFlag, false) DESC, PostingCodeID LIMIT 1;
$$;

-- 070 ARAutomation (rental owners): the rents-received posting codes, of all clients or one.
CREATE OR REPLACE FUNCTION LoadRentalGroupRentPostingCodes()
RETURNS SETOF PostingCodes LANGUAGE sql AS $$
  SELECT * FROM PostingCodes WHERE COALESCE(RentsReceivedType, false) AND NOT COALESCE(IsDeleted, false) ORDER BY ClientID, PostingCodeID;
$$;

CREATE OR REPLACE FUNCTION LoadRentalGroupRentPostingCodesByClient(p_clientid integer)
RETURNS SETOF PostingCodes LANGUAGE sql AS $$
  SELECT * FROM LoadRentalGroupRentPostingCodes() WHERE ClientID = p_clientid;
$$;

-- 070 ARAutomation: the rents applied on a rental homeowner account that are still to be passed
-- on to its owner.
CREATE OR REPLACE FUNCTION GetDataForRentalOwnerTransactions(p_unitaccountid integer, p_clientid integer)
RETURNS TABLE (ID integer, ARTransactionID integer, ClientID integer, UnitAccountID integer, GroupID integer, CostCenterID integer, PostingCodeID integer,
               TAcctID integer, Amount numeric(19,4), ARBasis integer, ApplicationDate timestamp, RentalIdentifier varchar)
LANGUAGE sql AS $$
  SELECT a.ID, t.ARTransactionID, t.ClientID, t.UnitAccountID, ua.GroupID, t.CCID, t.PostingCodeID, t.TAcctID, a.Amount, COALESCE(t.ARBasis, 0), a.PostingDate, ua.RentalIdentifier
  FROM AppliedPayments a JOIN ARTransactions t ON t.ARTransactionID = a.ARTransChargeID
  JOIN PostingCodes pc ON pc.PostingCodeID = t.PostingCodeID AND COALESCE(pc.RentsReceivedType, false)
  JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID
  WHERE NOT COALESCE(a.IsDeleted, false) AND a.RentalARTransactionID IS NULL
    AND (COALESCE(p_unitaccountid, 0) = 0 OR t.UnitAccountID = p_unitaccountid) AND (COALESCE(p_clientid, 0) = 0 OR t.ClientID = p_clientid)
  ORDER BY a.ID;
$$;

-- 070 ARAutomation: a client's AR accounting basis (0 accrual, 1 cash).
CREATE OR REPLACE FUNCTION GetARAccountingBasisForClient(p_clientid integer)
RETURNS TABLE (ARBasis integer) LANGUAGE sql AS $$
  SELECT COALESCE((SELECT c.ARBasis FROM Clients c WHERE c.ClientID = p_clientid), 0);
$$;

-- 070 ARAutomation (lockbox split): a new number linking the parts of one split payment.
CREATE SEQUENCE IF NOT EXISTS payments_splitlink_seq;
CREATE OR REPLACE FUNCTION GetNextSplitLinkID()
RETURNS TABLE (SplitLinkID integer) LANGUAGE sql AS $$
  SELECT GREATEST(nextval('payments_splitlink_seq')::integer, COALESCE((SELECT max(t.SplitLinkID) + 1 FROM ARTransactions t), 1));
$$;

-- 070 ARAutomation (clean-up after applying): where more was applied to a charge or from a payment
-- than it holds, the latest applications are cut back; the cut rows take the given batch number.
CREATE OR REPLACE FUNCTION DIAG_FixOverApplicationsByClient(p_clientid integer, p_batch integer)
RETURNS void LANGUAGE plpgsql AS $$
DECLARE r record; ap record; excess numeric(19,4);
BEGIN
  FOR r IN SELECT o.ARTransactionID, o.Amount, o.OpenAmount FROM payments_open_items() o
           WHERE o.ClientID = p_clientid AND ((o.Amount > 0 AND o.OpenAmount < 0) OR (o.Amount < 0 AND o.OpenAmount > 0)) LOOP
    SELECT abs(o.OpenAmount) INTO excess FROM payments_open_items() o
    WHERE o.ARTransactionID = r.ARTransactionID AND ((o.Amount > 0 AND o.OpenAmount < 0) OR (o.Amount < 0 AND o.OpenAmount > 0));
    CONTINUE WHEN excess IS NULL;
    FOR ap IN SELECT x.ID, x.Amount FROM AppliedPayments x WHERE NOT COALESCE(x.IsDeleted, false) AND x.Amount > 0
                AND ((r.Amount > 0 AND x.ARTransChargeID = r.ARTransactionID) OR (r.Amount < 0 AND x.ARTransPaymentID = r.ARTransactionID))
              ORDER BY x.PostingDate DESC, x.ID DESC LOOP
      EXIT WHEN excess <= 0;
      UPDATE AppliedPayments SET Amount = ap.Amount - LEAST(ap.Amount, excess), IsDeleted = (ap.Amount <= excess) WHERE ID = ap.ID;
      excess := excess - LEAST(ap.Amount, excess);
    END LOOP;
  END LOOP;
END $$;

-- frmRefund: a homeowner account's payments on a transaction account that are not all applied
-- (ARTransaction(row, 1) with Applied).
CREATE OR REPLACE FUNCTION LoadUnappliedPayments(p_tacctid integer, p_unitaccountid integer)
RETURNS TABLE (ARTransactionID integer, ClientID integer, UnitAccountID integer, TAcctID integer, PostingCodeID integer, PostingCode varchar, CCID integer, CostCenterID integer,
               GLTransactionID integer, PostingDate timestamp, Amount numeric(19,4), Description varchar, RefNumber varchar, PaymentType integer, Applied numeric(19,4),
               Reversed boolean, ReversalID integer, BatchID integer, Source integer, ARBasis integer, DateCreated timestamp)
LANGUAGE sql AS $$
  SELECT t.ARTransactionID, t.ClientID, t.UnitAccountID, t.TAcctID, t.PostingCodeID, pc.PostingCode, t.CCID, t.CCID, t.GLTransactionID, t.PostingDate, t.Amount,
         t.Description, t.RefNumber, t.PaymentType, o.OpenAmount - t.Amount, COALESCE(t.Reversed, false), t.ReversalID, t.BatchID, t.Source, t.ARBasis, t.DateCreated
  FROM payments_open_items() o JOIN ARTransactions t ON t.ARTransactionID = o.ARTransactionID LEFT JOIN PostingCodes pc ON pc.PostingCodeID = t.PostingCodeID
  WHERE o.UnitAccountID = p_unitaccountid AND (COALESCE(p_tacctid, 0) = 0 OR o.TAcctID = p_tacctid) AND o.Amount < 0 AND o.OpenAmount < 0
  ORDER BY t.PostingDate, t.ARTransactionID;
$$;

-- ===================================================================== homeowner ACH and positive pay

-- frmACHDefinitions: the ACH definitions of a homeowner account (ACHDefinition(row)).
CREATE OR REPLACE FUNCTION LoadACHDefinitions(p_unitaccountid integer)
RETURNS TABLE (ACHDefinitionID integer, UnitAccountID integer, Name varchar, ContactID integer, AccountType integer, RoutingNumber varchar, AccountNumber varchar,
               IsActive boolean, BankName varchar, IsApiUser boolean, UserName varchar, CreatedBy integer)
LANGUAGE sql AS $$
  SELECT d.ACHDefinitionID, d.UnitAccountID, d.Name, d.ContactID, d.AccountType, d.RoutingNumber, d.AccountNumber, COALESCE(d.IsActive, true),
         d.BankName, COALESCE(d.IsApiUser, false), d.UserName, d.CreatedBy
  FROM ACHDefinitions d WHERE d.UnitAccountID = p_unitaccountid AND NOT COALESCE(d.IsDeleted, false) ORDER BY d.Name, d.ACHDefinitionID;
$$;

-- frmACHDefinitions (Delete): the definition and its payment plans leave the lists.
CREATE OR REPLACE FUNCTION DeleteACHDefinition(p_achdefinitionid integer, p_userid integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE ACHPaymentPlans SET IsDeleted = true, IsActive = false WHERE ACHDefinitionID = p_achdefinitionid;
  UPDATE ACHDefinitions SET IsDeleted = true, IsActive = false, LastModified = LOCALTIMESTAMP, ModifiedBy = p_userid WHERE ACHDefinitionID = p_achdefinitionid;
$$;

-- frmRefund: how many active ACH definitions a homeowner account has.
CREATE OR REPLACE FUNCTION UnitAccountACHCount(p_unitaccountid integer)
RETURNS TABLE (ACHCount integer) LANGUAGE sql AS $$
  SELECT count(*)::integer FROM ACHDefinitions d WHERE d.UnitAccountID = p_unitaccountid AND COALESCE(d.IsActive, true) AND NOT COALESCE(d.IsDeleted, false);
$$;

-- frmDXACHPaymentPlan: the transaction accounts a client's ACH payment plans may pay.
CREATE OR REPLACE FUNCTION LoadClientACHTransactionAccounts(p_clientid integer)
RETURNS TABLE (TAcctID integer, TAcctName varchar, ClientID integer)
LANGUAGE sql AS $$
  SELECT ta.TAcctID, ta.TAcctName, l.ClientID
  FROM LinkClientToTransactionAccount l JOIN TransactionAccounts ta ON ta.TAcctID = l.TAcctID
  WHERE l.ClientID = p_clientid AND NOT COALESCE(l.IsDeleted, false) AND NOT COALESCE(ta.IsDeleted, false) ORDER BY ta.TAcctID;
$$;

-- 070 ClientCouponOutput: the homeowner accounts of a client on active ACH on a date (left off coupons).
CREATE OR REPLACE FUNCTION LoadClientACHDefinitions(p_clientid integer, p_validdate timestamp)
RETURNS TABLE (UnitAccountID integer, ACHDefinitionID integer, ACHPaymentPlanID integer, PostingCodeID integer, TAcctID integer)
LANGUAGE sql AS $$
  SELECT d.UnitAccountID, d.ACHDefinitionID, p.ACHPaymentPlanID, p.PostingCodeID, p.TAcctID
  FROM ACHDefinitions d JOIN UnitAccounts ua ON ua.UnitAccountID = d.UnitAccountID
  JOIN ACHPaymentPlans p ON p.ACHDefinitionID = d.ACHDefinitionID AND COALESCE(p.IsActive, true) AND NOT COALESCE(p.IsDeleted, false)
  WHERE ua.ClientID = p_clientid AND COALESCE(d.IsActive, true) AND NOT COALESCE(d.IsDeleted, false)
    AND (p_validdate IS NULL OR (COALESCE(p.StartDate, p_validdate) <= p_validdate AND COALESCE(p.EndDate, p_validdate) >= p_validdate))
  ORDER BY d.UnitAccountID;
$$;

-- 070 ACHFileGeneration: a client's homeowner accounts with their open balance by transaction
-- account and posting code up to the ACH date.
CREATE OR REPLACE FUNCTION GetACHOpenBalancesByClient(p_clientid integer, p_enddate timestamp)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, TAcctID integer, PostingCodeID integer, CostCenterID integer, PostingDate timestamp, Amount numeric(19,4), Balance numeric(19,4))
LANGUAGE sql AS $$
  SELECT d.ARTransactionID, d.UnitAccountID, d.TAcctID, d.PostingCodeID, d.CostCenterID, d.PostingDate, d.Amount, d.Amount
  FROM payments_open_debits(p_clientid, NULL) d WHERE p_enddate IS NULL OR d.PostingDate <= p_enddate
  ORDER BY d.UnitAccountID, d.Precedence, d.PostingDate;
$$;

-- 070 ACHPostingProcess: the open balances of the charges an ACH batch pays (table input
-- @ArTransactionIDs: the stand-in hands a table input over as an array of its IDs).
CREATE OR REPLACE FUNCTION GetACHOpenBalancesForProcessByARTransactionIDs(p_ids integer[] DEFAULT NULL)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, TAcctID integer, PostingCodeID integer, ChargePostingCodeID integer, CostCenterID integer,
               PostingDate timestamp, Amount numeric(19,4), DebitGLAcctID integer, CreditGLAcctID integer)
LANGUAGE sql AS $$
  SELECT o.ARTransactionID, o.UnitAccountID, o.TAcctID, o.PostingCodeID, o.PostingCodeID, o.CostCenterID, o.PostingDate, o.OpenAmount, o.DebitGLAccountID, o.CreditGLAccountID
  FROM payments_open_items() o WHERE o.Amount > 0 AND (p_ids IS NULL OR o.ARTransactionID = ANY (p_ids));
$$;

-- A batch's totals: ta/tc all payments, uta/utc those not yet committed.
CREATE OR REPLACE FUNCTION payments_ach_batches(p_payment boolean)
RETURNS TABLE (ACHBatchID integer, ACHBatchName varchar, ACHBatchDate timestamp, ACHReverseFileDate timestamp, ACHFileTime varchar, BankID integer, BankName varchar,
               ta numeric(19,4), tc integer, uta numeric(19,4), utc integer)
LANGUAGE sql AS $$
  SELECT b.ACHBatchID, b.ACHBatchName, b.ACHBatchDate, b.ACHReverseFileDate, b.ACHFileTime, b.BankID, bk.Name,
         COALESCE(sum(p.Amount), 0), count(p.ACHBatchPaymentID)::integer,
         COALESCE(sum(p.Amount) FILTER (WHERE NOT p.Committed), 0), (count(p.ACHBatchPaymentID) FILTER (WHERE NOT p.Committed))::integer
  FROM ACHBatch b LEFT JOIN Banks bk ON bk.BankID = b.BankID
  LEFT JOIN ACHBatchPayments p ON p.ACHBatchID = b.ACHBatchID AND NOT p.IsDeleted
  WHERE NOT b.IsDeleted AND NOT b.Committed AND NOT p_payment
  GROUP BY b.ACHBatchID, bk.Name
  UNION ALL
  SELECT b.ACHBatchID, b.ACHBatchName, b.ACHBatchDate, b.ACHReverseFileDate, b.ACHFileTime, b.BankID, bk.Name,
         COALESCE(sum(i.Amount), 0), count(i.ACHBatchItemID)::integer,
         COALESCE(sum(i.Amount) FILTER (WHERE NOT i.Committed), 0), (count(i.ACHBatchItemID) FILTER (WHERE NOT i.Committed))::integer
  FROM PaymentACHBatch b LEFT JOIN Banks bk ON bk.BankID = b.BankID
  LEFT JOIN PaymentACHBatchItems i ON i.ACHBatchID = b.ACHBatchID AND NOT i.IsDeleted
  WHERE NOT b.IsDeleted AND NOT b.Committed AND p_payment
  GROUP BY b.ACHBatchID, bk.Name
  ORDER BY 3, 1;
$$;

-- frmACHPendingBatches: homeowner ACH batches generated and not yet posted.
CREATE OR REPLACE FUNCTION LoadPendingACHBatches()
RETURNS TABLE (ACHBatchID integer, ACHBatchName varchar, ACHBatchDate timestamp, ACHReverseFileDate timestamp, ACHFileTime varchar, BankID integer, BankName varchar,
               ta numeric(19,4), tc integer, uta numeric(19,4), utc integer)
LANGUAGE sql AS $$ SELECT * FROM payments_ach_batches(false) $$;

-- frmACHPendingBatches (outgoing): vendor payment ACH batches not yet committed.
CREATE OR REPLACE FUNCTION LoadPendingACHPaymentBatches()
RETURNS TABLE (ACHBatchID integer, ACHBatchName varchar, ACHBatchDate timestamp, ACHReverseFileDate timestamp, ACHFileTime varchar, BankID integer, BankName varchar,
               ta numeric(19,4), tc integer, uta numeric(19,4), utc integer)
LANGUAGE sql AS $$ SELECT * FROM payments_ach_batches(true) $$;

-- frmACHPendingBatches / ACHPostingProcess: the payments of a homeowner ACH batch.
CREATE OR REPLACE FUNCTION LoadACHBatchItems(p_achbatchid integer)
RETURNS TABLE (ACHBatchPaymentID integer, ACHBatchID integer, ACHBatchDate timestamp, BankName varchar, ClientID integer, ClientName varchar, UnitAccountID integer,
               AccountNumber varchar, GroupID integer, ARTransactionID integer, AccountingBasis integer, PostingCodeID integer, ChargePostingCodeID integer,
               TacctID integer, CostCenterID integer, PostingDate timestamp, Amount numeric(19,4), Description varchar, DebitGLAcctID integer, CreditGLAcctID integer,
               ACHPaymentPlanID integer, ACHDefinitionID integer, Committed boolean, TotalAP numeric(19,4))
LANGUAGE sql AS $$
  SELECT p.ACHBatchPaymentID, p.ACHBatchID, b.ACHBatchDate, bk.Name, p.ClientID, c.ClientName, p.UnitAccountID, ua.AccountNumber, ua.GroupID, p.ARTransactionID,
         p.AccountingBasis, p.PostingCodeID, t.PostingCodeID, p.TAcctID, p.CostCenterID, p.PostingDate, p.Amount, p.Description, pc.DebitGLAcctID, pc.CreditGLAcctID,
         p.ACHPaymentPlanID, p.ACHDefinitionID, p.Committed,
         (SELECT COALESCE(sum(a.Amount), 0) FROM AppliedPayments a WHERE a.ARTransChargeID = p.ARTransactionID AND NOT COALESCE(a.IsDeleted, false))
  FROM ACHBatchPayments p JOIN ACHBatch b ON b.ACHBatchID = p.ACHBatchID LEFT JOIN Banks bk ON bk.BankID = b.BankID
  LEFT JOIN Clients c ON c.ClientID = p.ClientID LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = p.UnitAccountID
  LEFT JOIN PostingCodes pc ON pc.PostingCodeID = p.PostingCodeID LEFT JOIN ARTransactions t ON t.ARTransactionID = p.ARTransactionID
  WHERE p.ACHBatchID = p_achbatchid AND NOT p.IsDeleted
  ORDER BY c.ClientName, ua.AccountNumber, p.ACHBatchPaymentID;
$$;

-- frmACHPendingBatches (Clear): the batch and its payments are dropped, none was posted.
CREATE OR REPLACE FUNCTION ClearACHBatch(p_achbatchid integer, p_userid integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE ACHBatchPayments SET IsDeleted = true WHERE ACHBatchID = p_achbatchid AND NOT Committed;
  UPDATE ACHBatch SET IsDeleted = true WHERE ACHBatchID = p_achbatchid;
$$;

-- 070 ACHPostingProcess: the posted batch is committed.
CREATE OR REPLACE FUNCTION CommitACHBatch(p_achbatchid integer, p_userid integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE ACHBatchPayments SET Committed = true WHERE ACHBatchID = p_achbatchid AND NOT IsDeleted;
  UPDATE ACHBatch SET Committed = true WHERE ACHBatchID = p_achbatchid;
$$;

-- frmACHPendingBatches (after posting): how many items of the batch were not posted (0 homeowner, 1 vendor batch).
CREATE OR REPLACE FUNCTION CheckACHBatchPost(p_achbatchid integer, p_batchtype integer)
RETURNS TABLE (NotPosted integer) LANGUAGE sql AS $$
  SELECT CASE WHEN p_batchtype = 1
              THEN (SELECT count(*) FROM PaymentACHBatchItems i WHERE i.ACHBatchID = p_achbatchid AND NOT i.IsDeleted AND NOT i.Committed)
              ELSE (SELECT count(*) FROM ACHBatchPayments p WHERE p.ACHBatchID = p_achbatchid AND NOT p.IsDeleted AND NOT p.Committed) END::integer;
$$;

-- 070 ACHFileGeneration: a bank's NACHA header overrides (NonStandardACHSetting(row)).
CREATE OR REPLACE FUNCTION LoadNonStandardACHSettings(p_bankid integer)
RETURNS SETOF NonStandardACHSettings LANGUAGE sql AS $$
  SELECT * FROM NonStandardACHSettings WHERE BankID = p_bankid ORDER BY ID;
$$;

-- Telmevia frmMain (one-time ACH): the clients on a bank's accounts with homeowners on ACH.
CREATE OR REPLACE FUNCTION GetOneTimeACHClientsPerBank(p_bankid integer)
RETURNS TABLE (ClientID integer, ClientName varchar, BankID integer, Active text, ACHCount integer)
LANGUAGE sql AS $$
  SELECT c.ClientID, c.ClientName, p_bankid, b.ACHClientsActive,
         (SELECT count(*) FROM ACHDefinitions d JOIN UnitAccounts ua ON ua.UnitAccountID = d.UnitAccountID
          WHERE ua.ClientID = c.ClientID AND COALESCE(d.IsActive, true) AND NOT COALESCE(d.IsDeleted, false))::integer
  FROM Clients c LEFT JOIN Banks b ON b.BankID = p_bankid
  WHERE EXISTS (SELECT 1 FROM Accounts a WHERE a.ClientID = c.ClientID AND a.BankID = p_bankid) AND NOT c.IsDeleted
  ORDER BY c.ClientName;
$$;

-- Positive pay: the checks of a bank's accounts written (or voided) since a date and not yet sent.
CREATE OR REPLACE FUNCTION LoadPaymentsForPositivePayOutput(p_bankid integer, p_startdate timestamp)
RETURNS TABLE (PaymentID integer, PaymentType integer, PaymentGLAccountID integer, CheckNumber varchar, Amount numeric(19,4), PaymentDate timestamp, CheckDate timestamp,
               PayeeName varchar, Voided boolean, BankAccountNumber varchar, BranchIdentifier varchar)
LANGUAGE sql AS $$
  SELECT p.PaymentID, p.PaymentType, p.PaymentGLAccountID, p.CheckNumber, p.Amount, p.PaymentDate, p.PaymentDate, p.PayeeName, COALESCE(p.Voided, false),
         a.BankAccountNumber, b.BranchIdentifier
  FROM Payments p JOIN Accounts a ON a.AccountID = p.PaymentGLAccountID LEFT JOIN Banks b ON b.BankID = a.BankID
  WHERE a.BankID = p_bankid AND p.PaymentDate >= p_startdate AND NOT COALESCE(p.IsDeleted, false)
    AND p.PositivePayBatchID = 0 AND coalesce(p.CheckNumber, '') <> ''
  ORDER BY p.PaymentDate, p.CheckNumber;
$$;

-- Positive pay: "[CreatePosPayFile]" @FileName, @BankID, @RunDate, @StartDate, @UserID -> NewID: a new file of a bank (PositivePayFiles,
-- whose ID the payments written to it carry as PositivePayBatchID).
DROP FUNCTION IF EXISTS CreatePosPayFile(integer, timestamp, timestamp, integer);
CREATE OR REPLACE FUNCTION CreatePosPayFile(p_filename text, p_bankid integer, p_rundate timestamp, p_startdate timestamp, p_userid integer)
RETURNS TABLE (NewID integer) LANGUAGE sql AS $$
  INSERT INTO PositivePayFiles (FileName, BankID, RunDate, StartDate, CreatedBy) VALUES (p_filename, p_bankid, p_rundate, p_startdate, p_userid) RETURNING ID;
$$;

-- Positive pay: "EXEC SavePosPayItem <PaymentID>, <file>": a payment written to a file.
CREATE OR REPLACE FUNCTION SavePosPayItem(p_paymentid integer, p_pospayfileid integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE Payments SET PositivePayBatchID = p_pospayfileid WHERE PaymentID = p_paymentid;
$$;

-- Positive pay / frmPosPayBatches: "[ClearPositivePayFile]" @PosPayFileID, @UserID: a file rolled back, its payments free for the next file.
CREATE OR REPLACE FUNCTION ClearPositivePayFile(p_pospayfileid integer, p_userid integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE Payments SET PositivePayBatchID = 0 WHERE PositivePayBatchID = p_pospayfileid;
  UPDATE PositivePayFiles SET RolledBack = true WHERE ID = p_pospayfileid;
$$;

CREATE OR REPLACE FUNCTION GetPositivePayFileConfigByOutputType(p_outputtype integer)
RETURNS SETOF PositivePayFileConfigs LANGUAGE sql AS $$
  SELECT * FROM PositivePayFileConfigs WHERE OutputType = p_outputtype;
$$;

CREATE OR REPLACE FUNCTION GetPositivePayFileColumnsByOutputType(p_outputtype integer)
RETURNS TABLE (ColumnID integer, "position" integer, ColumnName varchar, DisplayName varchar, ValueMaxLength integer, PadCharacter varchar, PadLeftRight integer,
               FormatString varchar, ReplacementValueCount integer)
LANGUAGE sql AS $$
  SELECT c.ColumnID, c.Position, c.ColumnName, c.DisplayName, c.ValueMaxLength, c.PadCharacter, c.PadLeftRight, c.FormatString,
         (SELECT count(*) FROM PositivePayFileColumnValueReplacements r WHERE r.ColumnID = c.ColumnID)::integer
  FROM PositivePayFileColumns c WHERE c.OutputType = p_outputtype ORDER BY c.Position;
$$;

CREATE OR REPLACE FUNCTION GetPositivePayFileConfigColumnValueReplacements(p_columnid integer)
RETURNS TABLE (TextToFind varchar, TextToReplace varchar) LANGUAGE sql AS $$
  SELECT r.TextToFind, r.TextToReplace FROM PositivePayFileColumnValueReplacements r WHERE r.ColumnID = p_columnid ORDER BY r.ReplacementID;
$$;

-- Scheduled positive pay (QUAVENO): checks written or voided since the last run that the bank has not been sent.
CREATE OR REPLACE FUNCTION SCHED_QUAVENOPositivePay(p_lastrundate timestamp)
RETURNS TABLE (PaymentID integer, PaymentType integer, PaymentGLAccountID integer, CheckNumber varchar, Amount numeric(19,4), PaymentDate timestamp, Voided boolean, PayeeName varchar)
LANGUAGE sql AS $$
  SELECT p.PaymentID, p.PaymentType, p.PaymentGLAccountID, p.CheckNumber, p.Amount, p.PaymentDate, COALESCE(p.Voided, false), p.PayeeName
  FROM Payments p
  WHERE NOT COALESCE(p.IsDeleted, false) AND p.DateCreated >= COALESCE(p_lastrundate, '-infinity')
    AND ((NOT COALESCE(p.Voided, false) AND NOT COALESCE(p.PosPaySent, false)) OR (COALESCE(p.Voided, false) AND NOT COALESCE(p.PosPayVoidSent, false)))
  ORDER BY p.PaymentID;
$$;

-- The payment was sent to the bank's positive pay (as issued, or as void).
CREATE OR REPLACE FUNCTION SetQUAVENOPosPay(p_paymentid integer, p_voided boolean DEFAULT false)
RETURNS void LANGUAGE sql AS $$
  UPDATE Payments SET PosPaySent = true, PosPayVoidSent = PosPayVoidSent OR COALESCE(p_voided, false) WHERE PaymentID = p_paymentid;
$$;
CREATE OR REPLACE FUNCTION SetQUAVENOPosPay(p_paymentid integer, p_voided integer)
RETURNS void LANGUAGE sql AS $$ SELECT SetQUAVENOPosPay(p_paymentid, p_voided <> 0) $$;

-- ===================================================================== delinquency

-- Owner name, address and sort keys of a homeowner account, as the delinquency lists show them.
CREATE OR REPLACE FUNCTION payments_delinquency_rows()
RETURNS TABLE (DelinquencyID integer, ClientID integer, ClientName varchar, GroupID integer, UnitID integer, UnitAccountID integer, AccountNumber varchar,
               Owner varchar, Address varchar, ProcessID integer, ProcessName varchar, StageID integer, StageName varchar, StageCode varchar, TAcctID integer,
               DelinquencyDate timestamp, AsOfDate timestamp, NextActionDate timestamp, Closed integer, DateClosed timestamp, VendorID integer,
               ManualProcessOnly boolean, ManualReasonID integer, ManualProcessReason varchar, IsDeleted boolean, IsCurrent boolean, CurrentBal numeric(19,4),
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), LotNumberSort integer, UnitNumberSort varchar, AddressSort varchar, DivisionID integer)
LANGUAGE sql AS $$
  SELECT d.DelinquencyID, d.ClientID, c.ClientName, d.GroupID, COALESCE(d.UnitID, ua.UnitID), d.UnitAccountID, ua.AccountNumber,
         payments_owner_name(d.UnitAccountID), u.Address1, d.ProcessID, p.ProcessName, d.StageID, s.StageName, s.StageCode, d.TAcctID,
         d.DelinquencyDate, d.AsOfDate, d.NextActionDate, COALESCE(d.Closed, 0), d.DateClosed, d.VendorID,
         COALESCE(d.ManualProcessOnly, false), d.ManualReasonID, r.ReasonText, COALESCE(d.IsDeleted, false), COALESCE(ua.IsCurrent, true),
         COALESCE((SELECT sum(t.Amount) FROM ARTransactions t WHERE t.UnitAccountID = d.UnitAccountID AND NOT COALESCE(t.IsDeleted, false)
                     AND (d.TAcctID IS NULL OR d.TAcctID = 0 OR t.TAcctID = d.TAcctID)), 0),
         lp.PostingDate, -lp.Amount, u.LotNumber, u.UnitNumber, u.Address1, c.DivisionID
  FROM Delinquencies d JOIN Clients c ON c.ClientID = d.ClientID
  LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = d.UnitAccountID LEFT JOIN Units u ON u.UnitID = ua.UnitID
  LEFT JOIN DelinquencyProcesses p ON p.ProcessID = d.ProcessID LEFT JOIN DelinquencyStages s ON s.StageID = d.StageID
  LEFT JOIN ManualProcessReasons r ON r.ID = d.ManualReasonID
  LEFT JOIN LATERAL (SELECT t.PostingDate, t.Amount FROM ARTransactions t WHERE t.UnitAccountID = d.UnitAccountID AND t.Amount < 0
                     AND NOT COALESCE(t.IsDeleted, false) AND NOT COALESCE(t.Reversed, false) ORDER BY t.PostingDate DESC, t.ARTransactionID DESC LIMIT 1) lp ON true;
$$;

-- frmDelinquency / frmDelinquencyViewer: one delinquency (Delinquency.Delinquency(row)).
CREATE OR REPLACE FUNCTION LoadDelinquency(p_delinquencyid integer, p_clientid integer)
RETURNS TABLE (DelinquencyID integer, ClientID integer, GroupID integer, UnitID integer, UnitAccountID integer, ProcessID integer, ProcessName varchar,
               StageID integer, TAcctID integer, DelinquencyDate timestamp, AsOfDate timestamp, NextActionDate timestamp, Closed integer, VendorID integer,
               ManualProcessOnly boolean, ManualReasonID integer, ManualProcessReason varchar, IsDeleted boolean)
LANGUAGE sql AS $$
  SELECT r.DelinquencyID, r.ClientID, r.GroupID, r.UnitID, r.UnitAccountID, r.ProcessID, r.ProcessName, r.StageID, r.TAcctID, r.DelinquencyDate, r.AsOfDate,
         r.NextActionDate, r.Closed, r.VendorID, r.ManualProcessOnly, r.ManualReasonID, r.ManualProcessReason, r.IsDeleted
  FROM payments_delinquency_rows() r WHERE r.DelinquencyID = p_delinquencyid;
$$;

-- Delinquency.Save: inserts (DelinquencyID 0) or updates a delinquency; output NewID.
CREATE OR REPLACE FUNCTION SaveDelinquency(p_delinquencyid integer, p_clientid integer, p_groupid integer, p_unitid integer, p_unitaccountid integer,
  p_artransactionid integer, p_processid integer, p_delinquencydate timestamp, p_description text, p_feeamount numeric, p_manualprocessonly boolean,
  p_manualprocessreason integer, p_vendorid integer, p_closed integer, p_asofdate timestamp, p_batchid integer, p_isdeleted integer, p_userid integer)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
DECLARE id integer := p_delinquencyid;
BEGIN
  IF COALESCE(id, 0) = 0 THEN
    INSERT INTO Delinquencies (ClientID, GroupID, UnitID, UnitAccountID, ProcessID, StageID, TAcctID, DelinquencyDate, Description, FeeAmount, ManualProcessOnly,
                               ManualReasonID, VendorID, Closed, AsOfDate, BatchID, IsDeleted, CreatedBy)
    VALUES (p_clientid, p_groupid, p_unitid, p_unitaccountid, p_processid,
            (SELECT s.StageID FROM DelinquencyStages s WHERE s.ProcessID = p_processid AND NOT COALESCE(s.IsDeleted, false) ORDER BY s.DisplayOrder, s.StageID LIMIT 1),
            (SELECT t.TAcctID FROM ARTransactions t WHERE t.ARTransactionID = p_artransactionid),
            p_delinquencydate, p_description, p_feeamount, COALESCE(p_manualprocessonly, false), NULLIF(p_manualprocessreason, 0), NULLIF(p_vendorid, 0),
            COALESCE(p_closed, 0), p_asofdate, NULLIF(p_batchid, 0), COALESCE(p_isdeleted, 0) <> 0, p_userid)
    RETURNING DelinquencyID INTO id;
    UPDATE ARTransactions SET DelinquencyID = id WHERE ARTransactionID = p_artransactionid AND COALESCE(p_artransactionid, 0) <> 0;
  ELSE
    UPDATE Delinquencies SET ClientID = p_clientid, GroupID = p_groupid, UnitID = p_unitid, UnitAccountID = p_unitaccountid, ProcessID = p_processid,
           DelinquencyDate = p_delinquencydate, Description = p_description, FeeAmount = p_feeamount, ManualProcessOnly = COALESCE(p_manualprocessonly, false),
           ManualReasonID = NULLIF(p_manualprocessreason, 0), VendorID = NULLIF(p_vendorid, 0), Closed = COALESCE(p_closed, 0),
           DateClosed = CASE WHEN COALESCE(p_closed, 0) <> 0 THEN COALESCE(DateClosed, LOCALTIMESTAMP) END,
           AsOfDate = p_asofdate, IsDeleted = COALESCE(p_isdeleted, 0) <> 0, LastModified = LOCALTIMESTAMP, ModifiedBy = p_userid
    WHERE DelinquencyID = id;
  END IF;
  RETURN QUERY SELECT id;
END $$;

-- frmDelinquencyViewer: the delinquencies the viewer's filters select (a homeowner account, a
-- group, a client or a division; open and/or closed (neither: both); a process, stages, a vendor (-1: any), dates).
CREATE OR REPLACE FUNCTION LoadDelinquencies(p_unitaccountid integer, p_groupid integer, p_clientid integer, p_divisionid integer, p_statusopen boolean,
  p_statusclosed boolean, p_processid integer, p_stageids varchar, p_vendorid integer, p_usedates boolean, p_datestart timestamp, p_dateend timestamp,
  p_userid integer, p_showinactiveclients boolean)
RETURNS TABLE (DelinquencyID integer, ClientID integer, "Client" varchar, GroupID integer, UnitID integer, UnitAccountID integer, "Account Number" varchar,
               "Owner" varchar, "Address" varchar, ProcessID integer, "Process" varchar, StageID integer, "Stage" varchar, tacctid integer,
               "Delinquency Date" timestamp, "Next Action Date" timestamp, "Closed" boolean, VendorID integer, ManualReasonID integer, IsDeleted boolean,
               "Current Balance" numeric(19,4), "Last Payment Date" timestamp, "Last Payment Amount" numeric(19,4),
               LotNumberSort integer, UnitNumberSort varchar, AddressSort varchar)
LANGUAGE sql AS $$
  SELECT r.DelinquencyID, r.ClientID, r.ClientName, r.GroupID, r.UnitID, r.UnitAccountID, r.AccountNumber, r.Owner, r.Address, r.ProcessID, r.ProcessName,
         r.StageID, r.StageName, r.TAcctID, r.DelinquencyDate, r.NextActionDate, r.Closed <> 0, r.VendorID, r.ManualReasonID, r.IsDeleted,
         r.CurrentBal, r.LastPaymentDate, r.LastPaymentAmount, r.LotNumberSort, r.UnitNumberSort, r.AddressSort
  FROM payments_delinquency_rows() r
  WHERE NOT r.IsDeleted
    AND (COALESCE(p_unitaccountid, 0) = 0 OR r.UnitAccountID = p_unitaccountid)
    AND (COALESCE(p_groupid, 0) = 0 OR r.GroupID = p_groupid)
    AND (COALESCE(p_clientid, 0) = 0 OR r.ClientID = p_clientid)
    AND (COALESCE(p_divisionid, 0) = 0 OR r.DivisionID = p_divisionid)
    AND (NOT (COALESCE(p_statusopen, false) OR COALESCE(p_statusclosed, false)) OR (p_statusopen AND r.Closed = 0) OR (p_statusclosed AND r.Closed <> 0))
    AND (COALESCE(p_processid, 0) <= 0 OR r.ProcessID = p_processid)
    AND (COALESCE(p_stageids, '') IN ('', '-1') OR r.StageID::text = ANY (string_to_array(replace(p_stageids, ' ', ''), ',')))
    AND (COALESCE(p_vendorid, 0) <= 0 OR r.VendorID = p_vendorid)
    AND (NOT COALESCE(p_usedates, false) OR r.DelinquencyDate BETWEEN p_datestart AND p_dateend)
  ORDER BY r.ClientName, r.AccountNumber, r.DelinquencyDate;
$$;

-- frmDelinquencyViewer: one row again after a change (same columns as LoadDelinquencies).
CREATE OR REPLACE FUNCTION ReLoadDelinquency(p_delinquencyid integer)
RETURNS TABLE (DelinquencyID integer, ClientID integer, "Client" varchar, GroupID integer, UnitID integer, UnitAccountID integer, "Account Number" varchar,
               "Owner" varchar, "Address" varchar, ProcessID integer, "Process" varchar, StageID integer, "Stage" varchar, tacctid integer,
               "Delinquency Date" timestamp, "Next Action Date" timestamp, "Closed" boolean, VendorID integer, ManualReasonID integer, IsDeleted boolean,
               "Current Balance" numeric(19,4), "Last Payment Date" timestamp, "Last Payment Amount" numeric(19,4),
               LotNumberSort integer, UnitNumberSort varchar, AddressSort varchar)
LANGUAGE sql AS $$
  SELECT * FROM LoadDelinquencies(NULL, NULL, (SELECT d.ClientID FROM Delinquencies d WHERE d.DelinquencyID = p_delinquencyid), NULL, true, true,
                                  NULL, NULL, NULL, false, NULL, NULL, NULL, true) l
  WHERE l.DelinquencyID = p_delinquencyid;
$$;

-- frmDelinquencyViewer: a homeowner account's summary row of a process (its latest delinquency).
CREATE OR REPLACE FUNCTION ReLoadDelinquencySummary(p_unitaccountid integer, p_processid integer)
RETURNS TABLE (DelinquencyID integer, ClientID integer, "Client" varchar, GroupID integer, UnitID integer, UnitAccountID integer, "Account Number" varchar,
               "Owner" varchar, "Address" varchar, ProcessID integer, "Process" varchar, StageID integer, "Stage" varchar, tacctid integer,
               "Delinquency Date" timestamp, "Next Action Date" timestamp, "Closed" boolean, VendorID integer, ManualReasonID integer, IsDeleted boolean,
               "Current Balance" numeric(19,4), "Last Payment Date" timestamp, "Last Payment Amount" numeric(19,4),
               LotNumberSort integer, UnitNumberSort varchar, AddressSort varchar)
LANGUAGE sql AS $$
  SELECT * FROM LoadDelinquencies(p_unitaccountid, NULL, NULL, NULL, true, true, p_processid, NULL, NULL, false, NULL, NULL, NULL, true) l
  ORDER BY l."Delinquency Date" DESC, l.DelinquencyID DESC LIMIT 1;
$$;

-- frmDelinquencyList: the delinquencies of a homeowner account to pick from.
CREATE OR REPLACE FUNCTION LoadDelinquenciesUnitAccount(p_unitid integer, p_unitaccountid integer)
RETURNS TABLE (DelinquencyID integer, ProcessName varchar, StageName varchar, DelinquencyDate timestamp, Closed integer, UnitAccountID integer, ClientID integer)
LANGUAGE sql AS $$
  SELECT r.DelinquencyID, r.ProcessName, r.StageName, r.DelinquencyDate, r.Closed, r.UnitAccountID, r.ClientID FROM payments_delinquency_rows() r
  WHERE r.UnitAccountID = p_unitaccountid AND NOT r.IsDeleted ORDER BY r.DelinquencyDate DESC;
$$;

-- Delinquency.Actions: the actions taken on a delinquency (DelinquencyAction(row)): those
-- DelinquencyAction.Save links to it (SaveDelinquencyActionLink), with the letter template's name.
CREATE OR REPLACE FUNCTION LoadDelinquencyActions(p_delinquencyid integer)
RETURNS TABLE (DelinquencyActionID integer, DelinquencyID integer, StageID integer, ActionType integer, Action varchar, ActionDate timestamp,
               FeeAmount numeric(19,4), TemplateID integer, TemplateName varchar, MailingType integer, BatchID integer, SendLetter boolean,
               SendStatement boolean, IncludeCoupon boolean, CollateStatementsAndLetters boolean, OverrideMailMatrix boolean,
               SendToAllAddressess boolean, StatementNote text, StatementBeginDate timestamp, StatementDueDate timestamp,
               StatementRunDate timestamp, IsDeleted boolean, UseLastZeroBalanceDate boolean)
LANGUAGE sql AS $$
  SELECT a.DelinquencyActionID, p_delinquencyid, a.StageID, a.ActionType, a.Action, a.ActionDate, a.FeeAmount, a.TemplateID, t.Name::varchar,
         a.MailingType, a.BatchID, a.SendLetter, a.SendStatement, a.IncludeCoupon, a.CollateStatementsAndLetters, a.OverrideMailMatrix,
         a.SendToAllAddressess, a.StatementNote, a.StatementBeginDate, a.StatementDueDate, a.StatementRunDate, a.IsDeleted, a.UseLastZeroBalanceDate
  FROM DelinquencyActions a LEFT JOIN Templates t ON t.TemplateID = a.TemplateID
  WHERE (a.DelinquencyID = p_delinquencyid OR EXISTS (SELECT 1 FROM LinkActionToDelinquency l WHERE l.DelinquencyActionID = a.DelinquencyActionID AND l.DelinquencyID = p_delinquencyid))
    AND NOT COALESCE(a.IsDeleted, false) ORDER BY a.ActionDate, a.DelinquencyActionID;
$$;

-- Delinquency.Charges / frmDelinquency: the charges of a delinquency with what is still owed.
CREATE OR REPLACE FUNCTION GetDelinquencyItemCharges(p_delinquencyid integer)
RETURNS TABLE (ARTransactionID integer, PostingDate timestamp, PostingCode varchar, Description varchar, Amount numeric(19,4), Balance numeric(19,4),
               Selected boolean, CostCenterID integer, TAcctID integer)
LANGUAGE sql AS $$
  SELECT o.ARTransactionID, o.PostingDate, pc.PostingCode, o.Description, o.Amount, o.OpenAmount, true, o.CostCenterID, o.TAcctID
  FROM payments_open_items() o LEFT JOIN PostingCodes pc ON pc.PostingCodeID = o.PostingCodeID
  JOIN ARTransactions t ON t.ARTransactionID = o.ARTransactionID
  WHERE t.DelinquencyID = p_delinquencyid ORDER BY o.PostingDate, o.ARTransactionID;
$$;

-- ExistingDelinquencyUnitItem: the AR transactions of an existing delinquency.
CREATE OR REPLACE FUNCTION LoadARTransactionsForExistingDelinquency(p_delinquencyid integer)
RETURNS TABLE (ARTransactionID integer, PostingDate timestamp, PostingCodeID integer, Description varchar, Amount numeric(19,4), CostCenterID integer, TAcctID integer)
LANGUAGE sql AS $$
  SELECT t.ARTransactionID, t.PostingDate, t.PostingCodeID, t.Description, t.Amount, t.CCID, t.TAcctID FROM ARTransactions t
  WHERE t.DelinquencyID = p_delinquencyid AND NOT COALESCE(t.IsDeleted, false) ORDER BY t.PostingDate, t.ARTransactionID;
$$;

-- Delinquency summaries (FrmGroupedDelinquency): charges of the delinquencies a where-clause on
-- d (Delinquencies) and t (ARTransactions) names, built by the form from delinquency IDs.
CREATE OR REPLACE FUNCTION LoadDelinquencySummaryChargesMultiple(p_where text)
RETURNS TABLE ("Posting Date" timestamp, "Posting Code" varchar, "Description" varchar, "Amount" numeric(19,4), "Balance" numeric(19,4), ARTransactionID integer)
LANGUAGE plpgsql AS $$
BEGIN
  RETURN QUERY EXECUTE 'SELECT t.PostingDate, pc.PostingCode, t.Description, t.Amount, o.OpenAmount, t.ARTransactionID
     FROM ARTransactions t JOIN Delinquencies d ON d.DelinquencyID = t.DelinquencyID JOIN payments_open_items() o ON o.ARTransactionID = t.ARTransactionID
     LEFT JOIN PostingCodes pc ON pc.PostingCodeID = t.PostingCodeID WHERE ' || COALESCE(NULLIF(p_where, ''), 'true') || ' ORDER BY t.PostingDate, t.ARTransactionID';
END $$;

CREATE OR REPLACE FUNCTION LoadDelinquencySummaryNotes(p_where text)
RETURNS TABLE (NoteID integer, "Note" text, "Date" timestamp, DelinquencyID integer)
LANGUAGE plpgsql AS $$
BEGIN
  RETURN QUERY EXECUTE 'SELECT a.DelinquencyActionID, a.Action::text, a.ActionDate, d.DelinquencyID FROM DelinquencyActions a
     JOIN Delinquencies d ON d.DelinquencyID = a.DelinquencyID WHERE NOT COALESCE(a.IsDeleted, false) AND (' || COALESCE(NULLIF(p_where, ''), 'true') || ') ORDER BY a.ActionDate';
END $$;

CREATE OR REPLACE FUNCTION LoadDelinquencySummaryDocuments(p_delinquencies text)
RETURNS TABLE (PDocID integer, "Document" varchar, "Date" timestamp, DelinquencyID integer)
LANGUAGE plpgsql AS $$
BEGIN
  RETURN QUERY EXECUTE 'SELECT a.DelinquencyActionID, COALESCE(a.Action, '''')::varchar, a.ActionDate, d.DelinquencyID FROM DelinquencyActions a
     JOIN Delinquencies d ON d.DelinquencyID = a.DelinquencyID WHERE a.TemplateID IS NOT NULL AND NOT COALESCE(a.IsDeleted, false) AND d.DelinquencyID IN '
     || COALESCE(NULLIF(p_delinquencies, ''), '(NULL)') || ' ORDER BY a.ActionDate';
END $$;

-- Delinquency processes and stages.
CREATE OR REPLACE FUNCTION LoadAllClientDelinquencyProcessess()
RETURNS SETOF DelinquencyProcesses LANGUAGE sql AS $$
  SELECT * FROM DelinquencyProcesses WHERE NOT IsDeleted ORDER BY ProcessOrder, ProcessName;
$$;

CREATE OR REPLACE FUNCTION LoadClientDelinquencyProcessess(p_clientid integer)
RETURNS TABLE (ProcessID integer, ProcessName varchar, ProcessType integer, ProcessOrder integer, SingleStepProcess boolean, CombineFees boolean,
               GroupTransactions boolean, DaysToStartProcess integer, MinimumBalance numeric(19,4), MaximumBalance numeric(19,4), ClientID integer, Excluded boolean)
LANGUAGE sql AS $$
  SELECT p.ProcessID, p.ProcessName, p.ProcessType, p.ProcessOrder, p.SingleStepProcess, p.CombineFees, p.GroupTransactions, p.DaysToStartProcess,
         p.MinimumBalance, p.MaximumBalance, p_clientid, false
  FROM DelinquencyProcesses p
  WHERE NOT p.IsDeleted AND EXISTS (SELECT 1 FROM LinkClientPCtoDelinquencyProcess l WHERE l.DelinquencyProcessID = p.ProcessID AND l.ClientID = p_clientid)
  ORDER BY p.ProcessOrder, p.ProcessName;
$$;

CREATE OR REPLACE FUNCTION LoadAllDelinquencyStages()
RETURNS SETOF DelinquencyStages LANGUAGE sql AS $$
  SELECT * FROM DelinquencyStages WHERE NOT COALESCE(IsDeleted, false) ORDER BY ProcessID, DisplayOrder, StageID;
$$;

CREATE OR REPLACE FUNCTION LoadDelinquencyStage(p_stageid integer)
RETURNS SETOF DelinquencyStages LANGUAGE sql AS $$
  SELECT * FROM DelinquencyStages WHERE StageID = p_stageid;
$$;

CREATE OR REPLACE FUNCTION LoadAllClientDelinquencyOverrides()
RETURNS SETOF DelinquencyOverrides LANGUAGE sql AS $$
  SELECT * FROM DelinquencyOverrides WHERE NOT COALESCE(IsDeleted, false) ORDER BY ClientID, ProcessID, StageID;
$$;

-- frmConfigDelinquencyStageOrder: a stage's place in its process.
CREATE OR REPLACE FUNCTION UpdateStageDisplayOrder(p_stageid integer, p_displayorder integer, p_userid integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE DelinquencyStages SET DisplayOrder = p_displayorder, LastModified = LOCALTIMESTAMP, ModifiedBy = p_userid WHERE StageID = p_stageid;
$$;

-- frmManualDelinquencyOptions: whether a stage is handled by hand for a client (its override first).
CREATE OR REPLACE FUNCTION LoadDelinquencyStageManualStatus(p_stageid integer, p_clientid integer)
RETURNS TABLE (ManualStage integer) LANGUAGE sql AS $$
  SELECT CASE WHEN COALESCE((SELECT o.ManualStage FROM DelinquencyOverrides o WHERE o.StageID = p_stageid AND o.ClientID = p_clientid AND NOT COALESCE(o.IsDeleted, false) LIMIT 1),
                            (SELECT s.ManualStage FROM DelinquencyStages s WHERE s.StageID = p_stageid), false) THEN 1 ELSE 0 END;
$$;

-- frmConfigDelinquencyStageOverride: a client's fee overrides of a stage.
CREATE OR REPLACE FUNCTION LoadDelinquencyStageFeeOverrides(p_stageid integer, p_clientid integer)
RETURNS TABLE (OverrideID integer, ClientID integer, FeeID integer, FeeTypeID integer, FeeTypeName varchar, ProcessID integer, StageID integer, Description varchar,
               Amount numeric(19,4), OriginalAmount numeric(19,4), Percentage numeric(19,4), PercentageAmount numeric(19,4), Included boolean)
LANGUAGE sql AS $$
  SELECT o.OverrideID, o.ClientID, o.FeeID, o.FeeTypeID, ft.FeeTypeName, o.ProcessID, o.StageID, o.Description, o.Amount, o.Amount, o.Percentage, o.Amount, o.Included
  FROM DelinquencyStageFeeOverrides o LEFT JOIN DelinquencyFeeTypes ft ON ft.FeeTypeID = o.FeeTypeID
  WHERE o.StageID = p_stageid AND o.ClientID = p_clientid AND NOT o.IsDeleted ORDER BY o.OverrideID;
$$;

CREATE OR REPLACE FUNCTION LoadAllDelinquencyStageFeeOverrides()
RETURNS TABLE (OverrideID integer, ClientID integer, FeeID integer, FeeTypeID integer, FeeTypeName varchar, ProcessID integer, StageID integer, Description varchar,
               Amount numeric(19,4), OriginalAmount numeric(19,4), Percentage numeric(19,4), PercentageAmount numeric(19,4), Included boolean)
LANGUAGE sql AS $$
  SELECT o.OverrideID, o.ClientID, o.FeeID, o.FeeTypeID, ft.FeeTypeName, o.ProcessID, o.StageID, o.Description, o.Amount, o.Amount, o.Percentage, o.Amount, o.Included
  FROM DelinquencyStageFeeOverrides o LEFT JOIN DelinquencyFeeTypes ft ON ft.FeeTypeID = o.FeeTypeID
  WHERE NOT o.IsDeleted ORDER BY o.ClientID, o.StageID, o.OverrideID;
$$;

-- Fee types, all and as a client posts them.
CREATE OR REPLACE FUNCTION LoadDelinquencyFeeTypes()
RETURNS TABLE (FeeTypeID integer, FeeTypeName varchar) LANGUAGE sql AS $$
  SELECT f.FeeTypeID, f.FeeTypeName FROM DelinquencyFeeTypes f WHERE NOT f.IsDeleted ORDER BY f.FeeTypeName;
$$;

CREATE OR REPLACE FUNCTION LoadDelinquencyClientFeeTypeSettings(p_clientid integer)
RETURNS TABLE (FeeTypeID integer, FeeTypeName varchar, PostingCodeID integer, PostingCode varchar, ClientID integer)
LANGUAGE sql AS $$
  SELECT f.FeeTypeID, f.FeeTypeName, l.PostingCodeID, pc.PostingCode, l.ClientID
  FROM DelinquencyFeeTypes f JOIN LinkClientPCtoDelinquencyFeeType l ON l.FeeTypeID = f.FeeTypeID AND l.ClientID = p_clientid
  LEFT JOIN PostingCodes pc ON pc.PostingCodeID = l.PostingCodeID
  WHERE NOT f.IsDeleted ORDER BY f.FeeTypeName;
$$;

-- frmConfigDelinquency: a client's processes with their charge posting codes.
CREATE OR REPLACE FUNCTION LoadDelinquencyClientSettings(p_clientid integer)
RETURNS TABLE (DelinquencyProcessID integer, ProcessName varchar, ClientID integer, PostingCodeID integer, PostingCode varchar)
LANGUAGE sql AS $$
  SELECT l.DelinquencyProcessID, p.ProcessName, l.ClientID, l.PostingCodeID, pc.PostingCode
  FROM LinkClientPCtoDelinquencyProcess l LEFT JOIN DelinquencyProcesses p ON p.ProcessID = l.DelinquencyProcessID
  LEFT JOIN PostingCodes pc ON pc.PostingCodeID = l.PostingCodeID
  WHERE l.ClientID = p_clientid ORDER BY p.ProcessName, pc.PostingCode;
$$;

-- DelinquencyProcessing: every client's links of delinquency processes (DPLinks) and of fee types
-- (DFTLinks, with the fee type's name and the posting code) to posting codes: two result sets, each handed over as a cursor (the stand-in reads
-- a procedure's cursors as its result sets).
CREATE OR REPLACE FUNCTION LoadClientDelinquencySettings()
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
BEGIN
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'loadclientdelinquencysettings_dp') THEN EXECUTE 'CLOSE loadclientdelinquencysettings_dp'; END IF;
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'loadclientdelinquencysettings_dft') THEN EXECUTE 'CLOSE loadclientdelinquencysettings_dft'; END IF;
  EXECUTE 'DECLARE loadclientdelinquencysettings_dp CURSOR WITH HOLD FOR
    SELECT l.DelinquencyProcessID, l.ClientID, l.PostingCodeID FROM LinkClientPCtoDelinquencyProcess l ORDER BY l.ClientID, l.DelinquencyProcessID';
  EXECUTE 'DECLARE loadclientdelinquencysettings_dft CURSOR WITH HOLD FOR
    SELECT l.FeeTypeID, l.ClientID, l.PostingCodeID, f.FeeTypeName, pc.PostingCode FROM LinkClientPCtoDelinquencyFeeType l
    LEFT JOIN DelinquencyFeeTypes f ON f.FeeTypeID = l.FeeTypeID LEFT JOIN PostingCodes pc ON pc.PostingCodeID = l.PostingCodeID ORDER BY l.ClientID, l.FeeTypeID';
  RETURN NEXT 'loadclientdelinquencysettings_dp';
  RETURN NEXT 'loadclientdelinquencysettings_dft';
END $$;

-- frmDelinquencyClientSelect: the clients the user may run delinquency for, with how many
-- processes and fee types each has configured.
CREATE OR REPLACE FUNCTION LoadDelinquencyClients(p_userid integer)
RETURNS TABLE (ClientID integer, ClientName varchar, DPCount integer, DFTCount integer)
LANGUAGE sql AS $$
  SELECT c.ClientID, c.ClientName,
         (SELECT count(DISTINCT l.DelinquencyProcessID) FROM LinkClientPCtoDelinquencyProcess l WHERE l.ClientID = c.ClientID)::integer,
         (SELECT count(DISTINCT l.FeeTypeID) FROM LinkClientPCtoDelinquencyFeeType l WHERE l.ClientID = c.ClientID)::integer
  FROM Clients c WHERE NOT c.IsDeleted AND NOT c.InActive ORDER BY c.ClientName;
$$;

-- frmDelinquencyFilter: vendors (collection firms) named on delinquencies.
CREATE OR REPLACE FUNCTION LoadDelinquencyVendors()
RETURNS TABLE (VendorID integer, VendorName varchar) LANGUAGE sql AS $$
  SELECT v.VendorID, v.VendorName FROM Vendors v WHERE v.VendorID IN (SELECT d.VendorID FROM Delinquencies d WHERE d.VendorID IS NOT NULL) ORDER BY v.VendorName;
$$;

-- frmDelinquencyClientSelect: delinquency runs saved before (DelinquencyPosts).
CREATE OR REPLACE FUNCTION LoadDelinquencyPastPostings()
RETURNS TABLE (PostID integer, DateCreated timestamp, UsersName varchar) LANGUAGE sql AS $$
  SELECT p.PostID, p.DateCreated, (COALESCE(e.FirstName || ' ', '') || COALESCE(e.LastName, ''))::varchar
  FROM DelinquencyPosts p LEFT JOIN Employees e ON e.EmployeeID = p.CreatedBy ORDER BY p.DateCreated DESC;
$$;

-- Delinquency process runs: the open delinquencies of a client with account details and the display order of the stage each is at (CurrDisplayOrder).
CREATE OR REPLACE FUNCTION LoadDelinquencyOpenProcessesByClient(p_clientid integer)
RETURNS TABLE (DelinquencyID integer, ClientID integer, GroupID integer, UnitID integer, UnitAccountID integer, AccountNumber varchar, ProcessID integer, StageID integer,
               TAcctID integer, DelinquencyDate timestamp, NextActionDate timestamp, ManualProcessOnly boolean, IsCurrent boolean, Address varchar, LastName varchar,
               LotNumber varchar, DelinquentAmount numeric(19,4), VendorID integer, CurrDisplayOrder integer)
LANGUAGE sql AS $$
  SELECT r.DelinquencyID, r.ClientID, r.GroupID, r.UnitID, r.UnitAccountID, r.AccountNumber, r.ProcessID, r.StageID, r.TAcctID, r.DelinquencyDate, r.NextActionDate,
         r.ManualProcessOnly, r.IsCurrent, r.Address,
         (SELECT ct.LastName FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID WHERE l.UnitAccountID = r.UnitAccountID ORDER BY ct.ContactID LIMIT 1),
         r.LotNumberSort::varchar, r.CurrentBal, r.VendorID, (SELECT s.DisplayOrder FROM DelinquencyStages s WHERE s.StageID = r.StageID)
  FROM payments_delinquency_rows() r WHERE r.ClientID = p_clientid AND r.Closed = 0 AND NOT r.IsDeleted ORDER BY r.AccountNumber, r.ProcessID;
$$;

-- 070 ARAutomation: open delinquencies of a client with what is still owed on them and whether
-- their stage closes itself.
CREATE OR REPLACE FUNCTION LoadDelinquencyProcessesToCloseByClient(p_clientid integer)
RETURNS TABLE (DelinquencyID integer, UnitAccountID integer, ProcessID integer, StageID integer, DelinquentAmount numeric(19,4), AutoClose boolean)
LANGUAGE sql AS $$
  SELECT r.DelinquencyID, r.UnitAccountID, r.ProcessID, r.StageID, GREATEST(r.CurrentBal, 0), COALESCE(s.AutoClose, false)
  FROM payments_delinquency_rows() r LEFT JOIN DelinquencyStages s ON s.StageID = r.StageID
  WHERE r.ClientID = p_clientid AND r.Closed = 0 AND NOT r.IsDeleted;
$$;

-- 070 ARAutomation: each homeowner account's delinquency stage code and accounting hold.
CREATE OR REPLACE FUNCTION GetAllClientDelinquencyStatuses()
RETURNS TABLE (UnitAccountID integer, ClientID integer, StageCode varchar, AccountingHold boolean)
LANGUAGE sql AS $$
  SELECT DISTINCT ON (r.UnitAccountID) r.UnitAccountID, r.ClientID, r.StageCode, COALESCE(s.StatementHold, false)
  FROM payments_delinquency_rows() r LEFT JOIN DelinquencyStages s ON s.StageID = r.StageID
  WHERE r.Closed = 0 AND NOT r.IsDeleted ORDER BY r.UnitAccountID, s.DisplayOrder DESC;
$$;

-- DelinquencyProcessing (super advance): the furthest stage reached by the open delinquencies of an account on a transaction account.
CREATE OR REPLACE FUNCTION GetCurrentMostAdvancedDelStageID(p_unitaccountid integer, p_tacctid integer)
RETURNS TABLE (StageID integer) LANGUAGE sql AS $$
  SELECT COALESCE((SELECT d.StageID FROM Delinquencies d JOIN DelinquencyStages s ON s.StageID = d.StageID
                   WHERE d.UnitAccountID = p_unitaccountid AND (COALESCE(p_tacctid, 0) = 0 OR d.TAcctID = p_tacctid) AND COALESCE(d.Closed, 0) = 0 AND NOT COALESCE(d.IsDeleted, false)
                   ORDER BY s.DisplayOrder DESC LIMIT 1), 0);
$$;

-- DelinquencyProcessing (super advance): a delinquency moved to the given stage on the statement date.
CREATE OR REPLACE FUNCTION SuperAdvanceDelinquency(p_stageid integer, p_delinquencyid integer, p_date timestamp, p_userid integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE Delinquencies SET StageID = p_stageid, AsOfDate = p_date, LastModified = LOCALTIMESTAMP, ModifiedBy = p_userid
  WHERE DelinquencyID = p_delinquencyid AND p_stageid > 0;
  INSERT INTO DelinquencyActions (DelinquencyID, StageID, Action, ActionDate)
  SELECT p_delinquencyid, p_stageid, 'Advanced to stage ' || COALESCE(s.StageName, ''), COALESCE(p_date, LOCALTIMESTAMP) FROM DelinquencyStages s WHERE s.StageID = p_stageid;
$$;

-- DelinquencyProcessing: single-step delinquencies are closed once their step ran.
CREATE OR REPLACE FUNCTION CleanUpSingleStepDelinquencies()
RETURNS void LANGUAGE sql AS $$
  UPDATE Delinquencies d SET Closed = 1, DateClosed = LOCALTIMESTAMP
  FROM DelinquencyProcesses p WHERE p.ProcessID = d.ProcessID AND p.SingleStepProcess AND COALESCE(d.Closed, 0) = 0
    AND EXISTS (SELECT 1 FROM DelinquencyActions a WHERE a.DelinquencyID = d.DelinquencyID AND NOT COALESCE(a.IsDeleted, false));
$$;

-- frmDelinquency: after a save, web access of the homeowner account follows its open stages.
CREATE OR REPLACE FUNCTION SetDelinquencyWebAccessByUnitAccount(p_unitaccountid integer, p_userid integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE UnitAccounts SET WebAccessDisabled = EXISTS (
    SELECT 1 FROM Delinquencies d JOIN DelinquencyStages s ON s.StageID = d.StageID
    WHERE d.UnitAccountID = p_unitaccountid AND COALESCE(d.Closed, 0) = 0 AND NOT COALESCE(d.IsDeleted, false) AND COALESCE(s.DoNotAllowWebLogin, false))
  WHERE UnitAccountID = p_unitaccountid;
$$;

-- Letters: everyone on a homeowner account a delinquency letter goes to, at the account's address.
CREATE OR REPLACE FUNCTION GetAllDelinquencyLetterRecipients(p_unitaccountid integer)
RETURNS TABLE (ContactID integer, UnitAccountID integer, FirstName varchar, LastName varchar, DisplayName varchar, MailingAddress1 varchar, MailingAddress2 varchar,
               MailingUnitNumber varchar, MailingCity varchar, MailingState varchar, MailingZip varchar, DeliveryMethod integer)
LANGUAGE sql AS $$
  SELECT c.ContactID, l.UnitAccountID, c.FirstName, c.LastName, (COALESCE(c.FirstName || ' ', '') || COALESCE(c.LastName, ''))::varchar,
         u.Address1, u.Address2, u.UnitNumber, u.City, u.State, u.ZipCode, 0
  FROM LinkContactToUnitAccount l JOIN Contacts c ON c.ContactID = l.ContactID
  JOIN UnitAccounts ua ON ua.UnitAccountID = l.UnitAccountID LEFT JOIN Units u ON u.UnitID = ua.UnitID
  WHERE l.UnitAccountID = p_unitaccountid AND NOT c.IsDeleted ORDER BY c.ContactID;
$$;

-- Open charges for late fees and delinquency: by client with a posting-code filter (the form
-- builds it on t, ARTransactions), by client, by homeowner account.
CREATE OR REPLACE FUNCTION payments_open_charges(p_clientid integer, p_unitaccountid integer, p_from timestamp, p_to timestamp)
RETURNS TABLE (ARTransactionID integer, ClientID integer, UnitAccountID integer, UnitID integer, GroupID integer, AccountNumber varchar, TAcctID integer, TacctName varchar,
               PostingCodeID integer, PostingCode varchar, CostCenterID integer, PostingDate timestamp, Description varchar, Amount numeric(19,4), Balance numeric(19,4),
               IsCurrent boolean, DelinquencyID integer, IsInterest boolean)
LANGUAGE sql AS $$
  SELECT o.ARTransactionID, o.ClientID, o.UnitAccountID, ua.UnitID, ua.GroupID, ua.AccountNumber, o.TAcctID, ta.TAcctName, o.PostingCodeID, pc.PostingCode,
         o.CostCenterID, o.PostingDate, o.Description, o.Amount, o.OpenAmount, o.IsCurrent, t.DelinquencyID, o.IsInterest
  FROM payments_open_items() o JOIN ARTransactions t ON t.ARTransactionID = o.ARTransactionID
  LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = o.UnitAccountID LEFT JOIN TransactionAccounts ta ON ta.TAcctID = o.TAcctID
  LEFT JOIN PostingCodes pc ON pc.PostingCodeID = o.PostingCodeID
  WHERE o.Amount > 0 AND o.OpenAmount > 0 AND (p_clientid IS NULL OR o.ClientID = p_clientid) AND (p_unitaccountid IS NULL OR o.UnitAccountID = p_unitaccountid)
    AND o.PostingDate >= COALESCE(p_from, '-infinity') AND o.PostingDate <= COALESCE(p_to, 'infinity')
  ORDER BY ua.AccountNumber, o.PostingDate, o.ARTransactionID;
$$;

-- (HasConfiguredStage: the first stage of a delinquency process the client links the charge's posting code to, if any; the
-- client's code and name; the charge's delinquency stage and date; the account's most advanced open stage; the owner's language; the home and its owner.)
DROP FUNCTION IF EXISTS LoadOpenDelinquencyChargesByClientAndPC(integer, timestamp, timestamp, text);
CREATE OR REPLACE FUNCTION LoadOpenDelinquencyChargesByClientAndPC(p_clientid integer, p_from timestamp, p_to timestamp, p_pcfilter text)
RETURNS TABLE (ARTransactionID integer, ClientID integer, UnitAccountID integer, UnitID integer, GroupID integer, AccountNumber varchar, TAcctID integer, TacctName varchar,
               PostingCodeID integer, PostingCode varchar, CostCenterID integer, PostingDate timestamp, Description varchar, Amount numeric(19,4), Balance numeric(19,4),
               IsCurrent boolean, DelinquencyID integer, IsInterest boolean, HasConfiguredStage integer, ClientCode varchar, ClientName varchar, StageID integer,
               MaxDelinquencyStageID integer, MaxDelinquencyStage varchar, MaxDelinquencyStageDisplayOrder integer, LastActionDate timestamp, PreferredLanguage integer,
               UnitNumber varchar, LotNumber varchar, Address varchar, GroupName varchar, Homeowner varchar, LastName varchar)
LANGUAGE plpgsql AS $$
BEGIN
  RETURN QUERY EXECUTE 'SELECT t.*, (SELECT min(s.StageID) FROM LinkClientPCtoDelinquencyProcess l JOIN DelinquencyStages s ON s.ProcessID = l.DelinquencyProcessID
                                     AND NOT s.IsDeleted WHERE l.ClientID = t.ClientID AND l.PostingCodeID = t.PostingCodeID),
           c.ClientCode::varchar, c.ClientName::varchar, COALESCE(d.StageID, 0), COALESCE(m.StageID, 0), m.StageName::varchar, COALESCE(m.DisplayOrder, 0),
           d.DelinquencyDate, (SELECT ct.PreferredLanguageId FROM LinkContactToUnitAccount lc JOIN Contacts ct ON ct.ContactID = lc.ContactID
                               WHERE lc.UnitAccountID = t.UnitAccountID ORDER BY lc.IsPrimary DESC, lc.ContactID LIMIT 1),
           u.UnitNumber::varchar, u.LotNumber::varchar, trim(concat_ws('' '', u.Address1, u.Address2))::varchar, g.GroupName::varchar,
           o.DisplayName::varchar, COALESCE(o.LastName1, o.LastName)::varchar
    FROM payments_open_charges($1, NULL, $2, $3) t JOIN Clients c ON c.ClientID = t.ClientID
    LEFT JOIN Units u ON u.UnitID = t.UnitID LEFT JOIN Groups g ON g.GroupID = t.GroupID
    LEFT JOIN LATERAL (SELECT ct.* FROM LinkContactToUnitAccount lo JOIN Contacts ct ON ct.ContactID = lo.ContactID
                       WHERE lo.UnitAccountID = t.UnitAccountID ORDER BY lo.IsPrimary DESC, lo.ContactID LIMIT 1) o ON true
    LEFT JOIN Delinquencies d ON d.DelinquencyID = t.DelinquencyID AND NOT d.IsDeleted
    LEFT JOIN LATERAL (SELECT s.StageID, s.StageName, s.DisplayOrder FROM Delinquencies x JOIN DelinquencyStages s ON s.StageID = x.StageID
                       WHERE x.UnitAccountID = t.UnitAccountID AND x.TAcctID = t.TAcctID AND COALESCE(x.Closed, 0) = 0 AND NOT x.IsDeleted
                       ORDER BY s.DisplayOrder DESC LIMIT 1) m ON true
    WHERE ' || COALESCE(NULLIF(trim(p_pcfilter), ''), 'true')
    USING p_clientid, p_from, p_to;
END $$;

CREATE OR REPLACE FUNCTION LoadOpenDelinquencyChargesByClientShort(p_clientid integer)
RETURNS TABLE (ARTransactionID integer, ClientID integer, UnitAccountID integer, UnitID integer, GroupID integer, AccountNumber varchar, TAcctID integer, TacctName varchar,
               PostingCodeID integer, PostingCode varchar, CostCenterID integer, PostingDate timestamp, Description varchar, Amount numeric(19,4), Balance numeric(19,4),
               IsCurrent boolean, DelinquencyID integer, IsInterest boolean)
LANGUAGE sql AS $$ SELECT * FROM payments_open_charges(p_clientid, NULL, NULL, NULL) $$;

CREATE OR REPLACE FUNCTION LoadOpenDelinquencyChargesByUnitAccount(p_unitaccountid integer, p_clientid integer, p_postingdate timestamp, p_enddate timestamp)
RETURNS TABLE (ARTransactionID integer, ClientID integer, UnitAccountID integer, UnitID integer, GroupID integer, AccountNumber varchar, TAcctID integer, TacctName varchar,
               PostingCodeID integer, PostingCode varchar, CostCenterID integer, PostingDate timestamp, Description varchar, Amount numeric(19,4), Balance numeric(19,4),
               IsCurrent boolean, DelinquencyID integer, IsInterest boolean)
LANGUAGE sql AS $$ SELECT * FROM payments_open_charges(p_clientid, p_unitaccountid, p_postingdate, p_enddate) $$;

-- Late fees: each homeowner account's balance up to a date by transaction account.
CREATE OR REPLACE FUNCTION LoadOpenBalancesByClientToDate(p_clientid integer, p_todate timestamp)
RETURNS TABLE (UnitAccountID integer, UnitID integer, GroupID integer, AccountNumber varchar, TAcctID integer, Balance numeric(19,4), IsCurrent boolean)
LANGUAGE sql AS $$
  SELECT t.UnitAccountID, ua.UnitID, ua.GroupID, ua.AccountNumber, t.TAcctID, sum(t.Amount), COALESCE(ua.IsCurrent, true)
  FROM ARTransactions t JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID
  WHERE t.ClientID = p_clientid AND t.PostingDate <= COALESCE(p_todate, 'infinity') AND NOT COALESCE(t.IsDeleted, false)
  GROUP BY t.UnitAccountID, ua.UnitID, ua.GroupID, ua.AccountNumber, t.TAcctID, ua.IsCurrent
  ORDER BY ua.AccountNumber, t.TAcctID;
$$;

-- Late fees: each homeowner account's last payment on a transaction account up to a date (none: nulls) and its balance
-- there then (CurrentBalance).
DROP FUNCTION IF EXISTS LoadLastPaymentDataByClientByTAcct(integer, timestamp, integer);
CREATE OR REPLACE FUNCTION LoadLastPaymentDataByClientByTAcct(p_clientid integer, p_todate timestamp, p_tacctid integer)
RETURNS TABLE (UnitAccountID integer, TAcctID integer, LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), CurrentBalance numeric(19,4))
LANGUAGE sql AS $$
  SELECT b.UnitAccountID, p_tacctid, lp.PostingDate, -lp.Amount, b.Balance
  FROM (SELECT t.UnitAccountID, sum(t.Amount)::numeric(19,4) AS Balance FROM ARTransactions t
        WHERE t.ClientID = p_clientid AND t.TAcctID = p_tacctid AND t.PostingDate <= COALESCE(p_todate, 'infinity') AND NOT COALESCE(t.IsDeleted, false)
        GROUP BY t.UnitAccountID) b
  LEFT JOIN LATERAL (SELECT t.PostingDate, t.Amount FROM ARTransactions t
                     WHERE t.UnitAccountID = b.UnitAccountID AND t.TAcctID = p_tacctid AND t.Amount < 0 AND t.PostingDate <= COALESCE(p_todate, 'infinity')
                       AND NOT COALESCE(t.IsDeleted, false) AND NOT COALESCE(t.Reversed, false)
                     ORDER BY t.PostingDate DESC, t.ARTransactionID DESC LIMIT 1) lp ON true
  ORDER BY b.UnitAccountID;
$$;

-- Late-fee exceptions of a client's accounts, and of one account (ucLateFeeExceptions).
CREATE OR REPLACE FUNCTION GetLateFeeExceptionsByClient(p_clientid integer)
RETURNS TABLE (ExceptionID integer, UnitAccountID integer, StartDate timestamp, EndDate timestamp, LateFee boolean, Interest boolean, Delinquency boolean, Reason varchar)
LANGUAGE sql AS $$
  SELECT e.ExceptionID, e.UnitAccountID, e.StartDate, e.EndDate, e.LateFee, e.Interest, e.Delinquency, e.Reason
  FROM LateFeeExceptions e JOIN UnitAccounts ua ON ua.UnitAccountID = e.UnitAccountID
  WHERE ua.ClientID = p_clientid AND NOT e.IsDeleted ORDER BY e.UnitAccountID, e.StartDate;
$$;

CREATE OR REPLACE FUNCTION LoadLateFeeExceptions(p_unitaccountid integer)
RETURNS TABLE (ExceptionID integer, UnitAccountID integer, StartDate timestamp, EndDate timestamp, LateFee boolean, Interest boolean, Delinquency boolean, Reason varchar,
               CreatedBy integer, DateCreated timestamp)
LANGUAGE sql AS $$
  SELECT e.ExceptionID, e.UnitAccountID, e.StartDate, e.EndDate, e.LateFee, e.Interest, e.Delinquency, e.Reason, e.CreatedBy, e.DateCreated
  FROM LateFeeExceptions e WHERE e.UnitAccountID = p_unitaccountid AND NOT e.IsDeleted ORDER BY e.StartDate DESC;
$$;

-- frmCollectionPolicy: a client's collection policy text.
CREATE OR REPLACE FUNCTION LoadClientCollectionPolicy(p_clientid integer)
RETURNS TABLE (CollectionPolicy text) LANGUAGE sql AS $$
  SELECT c.CollectionPolicy FROM Clients c WHERE c.ClientID = p_clientid;
$$;

CREATE OR REPLACE FUNCTION SaveClientCollectionPolicy(p_clientid integer, p_collectionpolicy text)
RETURNS void LANGUAGE sql AS $$
  UPDATE Clients SET CollectionPolicy = p_collectionpolicy WHERE ClientID = p_clientid;
$$;

-- Manual process reasons: the ID of a reason text (added when new); and frmManualProcessReason's save.
CREATE OR REPLACE FUNCTION GetManualReasonID(p_reason varchar, p_userid integer)
RETURNS TABLE (MRID integer) LANGUAGE plpgsql AS $$
DECLARE id integer;
BEGIN
  SELECT r.ID INTO id FROM ManualProcessReasons r WHERE r.ReasonText = p_reason AND NOT r.IsDeleted ORDER BY r.ID LIMIT 1;
  IF id IS NULL THEN
    INSERT INTO ManualProcessReasons (ReasonText, CreatedBy) VALUES (p_reason, p_userid) RETURNING ManualProcessReasons.ID INTO id;
  END IF;
  RETURN QUERY SELECT id;
END $$;

CREATE OR REPLACE FUNCTION SaveManualProcessReason(p_id integer, p_reasontext varchar, p_isdeleted boolean)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
DECLARE id integer := p_id;
BEGIN
  IF COALESCE(id, 0) = 0 THEN
    INSERT INTO ManualProcessReasons (ReasonText, IsDeleted) VALUES (p_reasontext, COALESCE(p_isdeleted, false)) RETURNING ManualProcessReasons.ID INTO id;
  ELSE
    UPDATE ManualProcessReasons SET ReasonText = p_reasontext, IsDeleted = COALESCE(p_isdeleted, false) WHERE ManualProcessReasons.ID = id;
  END IF;
  RETURN QUERY SELECT id;
END $$;

-- Delinquency letter batches (frmBatchReprint): batches since a date; their letters; saving both.
CREATE OR REPLACE FUNCTION LoadDelinquencyPrintBatches(p_sincedate timestamp)
RETURNS TABLE (BatchID integer, BatchDate timestamp, CreatedUser varchar, LetterCount integer)
LANGUAGE sql AS $$
  SELECT b.BatchID, b.BatchDate, (COALESCE(e.FirstName || ' ', '') || COALESCE(e.LastName, ''))::varchar,
         (SELECT count(*) FROM DelinquencyPrintBatchItems i WHERE i.BatchID = b.BatchID)::integer
  FROM DelinquencyPrintBatches b LEFT JOIN Employees e ON e.EmployeeID = b.CreatedBy
  WHERE b.BatchDate >= COALESCE(p_sincedate, '-infinity') ORDER BY b.BatchDate DESC;
$$;

CREATE OR REPLACE FUNCTION LoadDelinquencyPrintBatchItems(p_batchid integer)
RETURNS TABLE (BatchID integer, DelinquencyID integer, DelinquencyActionID integer, TemplateID integer, Template varchar, ClientID integer, ClientName varchar,
               GroupID integer, AccountNumber varchar, DisplayName varchar, AsOfDate timestamp, TAcctID integer, SendToAllAddresses boolean, OverrideMailMatrix boolean, MailingType integer)
LANGUAGE sql AS $$
  SELECT i.BatchID, i.DelinquencyID, i.DelinquencyActionID, i.TemplateID, NULL::varchar, i.ClientID, c.ClientName, i.GroupID, ua.AccountNumber,
         payments_owner_name(d.UnitAccountID), i.AsOfDate, i.TAcctID, i.SendToAllAddresses, i.OverrideMailMatrix, i.MailingType
  FROM DelinquencyPrintBatchItems i LEFT JOIN Clients c ON c.ClientID = i.ClientID
  LEFT JOIN Delinquencies d ON d.DelinquencyID = i.DelinquencyID LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = d.UnitAccountID
  WHERE i.BatchID = p_batchid ORDER BY c.ClientName, ua.AccountNumber;
$$;

CREATE OR REPLACE FUNCTION SaveDelinquencyPrintBatch(p_rundate timestamp, p_userid integer)
RETURNS TABLE (BatchID integer) LANGUAGE sql AS $$
  INSERT INTO DelinquencyPrintBatches (BatchDate, CreatedBy) VALUES (p_rundate, p_userid) RETURNING BatchID;
$$;

CREATE OR REPLACE FUNCTION SaveDelinquencyPrintBatchItem(p_batchid integer, p_delinquencyid integer, p_delinquencyactionid integer, p_templateid integer, p_clientid integer,
  p_groupid integer, p_asofdate timestamp, p_tacctid integer, p_sendtoalladdresses boolean, p_overridemailmatrix boolean, p_mailingtype integer, p_userid integer)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO DelinquencyPrintBatchItems (BatchID, DelinquencyID, DelinquencyActionID, TemplateID, ClientID, GroupID, AsOfDate, TAcctID, SendToAllAddresses,
                                          OverrideMailMatrix, MailingType, CreatedBy)
  VALUES (p_batchid, p_delinquencyid, p_delinquencyactionid, p_templateid, p_clientid, p_groupid, p_asofdate, p_tacctid, COALESCE(p_sendtoalladdresses, false),
          COALESCE(p_overridemailmatrix, false), p_mailingtype, p_userid);
$$;

-- 002 frmDelinquencyProcess: how many notification processes (of a name; violation 0 or delinquency 1) there are.
CREATE OR REPLACE FUNCTION GetCountNotificationProcesses(p_name varchar, p_type integer)
RETURNS TABLE (ProcessCount integer) LANGUAGE sql AS $$
  SELECT CASE WHEN p_type = 1
              THEN (SELECT count(*) FROM DelinquencyProcesses p WHERE NOT p.IsDeleted AND (COALESCE(p_name, '') = '' OR p.ProcessName = p_name))
              ELSE (SELECT count(*) FROM NotificationProcesses n WHERE NOT COALESCE(n.IsDeleted, false) AND (COALESCE(p_name, '') = '' OR n.ProcessName = p_name)) END::integer;
$$;

-- ===================================================================== interest and late fees

-- 002 InterestProcess: one interest process; a client's processes (frmInterest, DelinquencyProcessing).
CREATE OR REPLACE FUNCTION LoadInterestProcess(p_processid integer)
RETURNS SETOF InterestProcesses LANGUAGE sql AS $$
  SELECT * FROM InterestProcesses WHERE ProcessID = p_processid;
$$;

CREATE OR REPLACE FUNCTION LoadInterestProcesses(p_clientid integer)
RETURNS SETOF InterestProcesses LANGUAGE sql AS $$
  SELECT * FROM InterestProcesses WHERE ClientID = p_clientid AND NOT IsDeleted ORDER BY ProcessName, ProcessID;
$$;

-- 002 InterestProcess.Save: inserts (ProcessID 0) or updates; output NewID.
CREATE OR REPLACE FUNCTION SaveInterestProcess(p_processid integer, p_clientid integer, p_processname text, p_processdescription text, p_postingcodeid integer,
  p_latedaycount integer, p_lagdaycount integer, p_percentage numeric, p_interval integer, p_minimumbalance numeric, p_costcenteroption integer,
  p_costcenterid integer, p_isdeleted boolean, p_targetrunday integer, p_userid integer)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
DECLARE id integer := p_processid;
BEGIN
  IF COALESCE(id, 0) = 0 THEN
    INSERT INTO InterestProcesses (ClientID, ProcessName, ProcessDescription, PostingCodeID, LateDayCount, LagDayCount, Percentage, Interval, MinimumBalance,
                                   CostCenterOption, CostCenterID, IsDeleted, TargetRunDay, CreatedBy)
    VALUES (p_clientid, p_processname, p_processdescription, p_postingcodeid, COALESCE(p_latedaycount, 0), COALESCE(p_lagdaycount, 0), COALESCE(p_percentage, 0),
            COALESCE(p_interval, 0), COALESCE(p_minimumbalance, 0), COALESCE(p_costcenteroption, 0), NULLIF(p_costcenterid, 0), COALESCE(p_isdeleted, false),
            COALESCE(p_targetrunday, 0), p_userid)
    RETURNING ProcessID INTO id;
  ELSE
    UPDATE InterestProcesses SET ClientID = p_clientid, ProcessName = p_processname, ProcessDescription = p_processdescription, PostingCodeID = p_postingcodeid,
           LateDayCount = COALESCE(p_latedaycount, 0), LagDayCount = COALESCE(p_lagdaycount, 0), Percentage = COALESCE(p_percentage, 0), Interval = COALESCE(p_interval, 0),
           MinimumBalance = COALESCE(p_minimumbalance, 0), CostCenterOption = COALESCE(p_costcenteroption, 0), CostCenterID = NULLIF(p_costcenterid, 0),
           IsDeleted = COALESCE(p_isdeleted, false), TargetRunDay = COALESCE(p_targetrunday, 0), LastModified = LOCALTIMESTAMP
    WHERE ProcessID = id;
  END IF;
  RETURN QUERY SELECT id;
END $$;

-- The charge posting codes an interest or late-fee process charges on.
CREATE OR REPLACE FUNCTION GetLinkedPostingCodesByIP(p_processid integer)
RETURNS TABLE (PostingCodeID integer) LANGUAGE sql AS $$
  SELECT l.PostingCodeID FROM InterestProcess_PostingCodes l WHERE l.InterestProcessID = p_processid ORDER BY l.PostingCodeID;
$$;

CREATE OR REPLACE FUNCTION GetLinkedPostingCodesByLFP(p_processid integer)
RETURNS TABLE (PostingCodeID integer) LANGUAGE sql AS $$
  SELECT l.PostingCodeID FROM LateFeeProcess_PostingCodes l WHERE l.LateFeeProcessID = p_processid ORDER BY l.PostingCodeID;
$$;

-- 002 InterestProcess: the run processes an interest process belongs to.
CREATE OR REPLACE FUNCTION LoadLinkedRunInterestProcesses(p_processid integer)
RETURNS TABLE (RunProcessID integer) LANGUAGE sql AS $$
  SELECT l.RunProcessID FROM LinkInterestProcessToInterestRunProcess l JOIN InterestRunProcesses r ON r.RunProcessID = l.RunProcessID AND NOT r.IsDeleted
  WHERE l.ProcessID = p_processid ORDER BY l.RunProcessID;
$$;

-- frmConfigureRunInterestProcesses: a run process saved (0 inserts) and deleted.
CREATE OR REPLACE FUNCTION SaveInterestRunProcess(p_runprocessid integer, p_processname varchar, p_description varchar, p_lastrun timestamp, p_userid integer)
RETURNS TABLE (RunProcessID integer) LANGUAGE plpgsql AS $$
DECLARE id integer := p_runprocessid;
BEGIN
  IF COALESCE(id, 0) = 0 THEN
    INSERT INTO InterestRunProcesses (ProcessName, Description, LastRun, CreatedBy) VALUES (p_processname, p_description, p_lastrun, p_userid)
    RETURNING InterestRunProcesses.RunProcessID INTO id;
  ELSE
    UPDATE InterestRunProcesses SET ProcessName = p_processname, Description = p_description, LastRun = p_lastrun, LastModified = LOCALTIMESTAMP
    WHERE InterestRunProcesses.RunProcessID = id;
  END IF;
  RETURN QUERY SELECT id;
END $$;

CREATE OR REPLACE FUNCTION DeleteInterestRunProcess(p_runprocessid integer, p_userid integer)
RETURNS void LANGUAGE sql AS $$
  DELETE FROM LinkInterestProcessToInterestRunProcess WHERE RunProcessID = p_runprocessid;
  UPDATE InterestRunProcesses SET IsDeleted = true, LastModified = LOCALTIMESTAMP WHERE RunProcessID = p_runprocessid;
$$;

-- DelinquencyProcessing.RunInterestProcess: a client's charges posted in a period with what was
-- applied to them (TotalAP), when interest was last charged on them, and the home and owner.
CREATE OR REPLACE FUNCTION LoadOpenChargesByClientWithAppliedInterestToDate(p_clientid integer, p_from timestamp, p_to timestamp)
RETURNS TABLE (ARTransactionID integer, ClientID integer, ClientName varchar, UnitAccountID integer, AccountNumber varchar, IsCurrent boolean, TAcctID integer, TAcctName varchar,
               PostingCodeID integer, CostCenterID integer, PostingDate timestamp, Description varchar, Amount numeric(19,4), TotalAP numeric(19,4),
               LastInterestPostDate timestamp, FirstName1 varchar, LastName1 varchar, DisplayName varchar, Address1 varchar, LotNumber integer, UnitNumber varchar,
               GroupName varchar, DelinquencyStatus varchar)
LANGUAGE sql AS $$
  SELECT t.ARTransactionID, t.ClientID, c.ClientName, t.UnitAccountID, ua.AccountNumber, COALESCE(ua.IsCurrent, true), t.TAcctID, ta.TAcctName,
         t.PostingCodeID, t.CCID, t.PostingDate, t.Description, t.Amount,
         COALESCE((SELECT sum(a.Amount) FROM AppliedPayments a WHERE a.ARTransChargeID = t.ARTransactionID AND NOT COALESCE(a.IsDeleted, false)), 0),
         (SELECT max(i.ProcessingDate) FROM AppliedInterest i WHERE i.ARTransactionID = t.ARTransactionID),
         ct.FirstName, ct.LastName, payments_owner_name(t.UnitAccountID), u.Address1, u.LotNumber, u.UnitNumber, g.GroupName,
         (SELECT s.StageName FROM Delinquencies d JOIN DelinquencyStages s ON s.StageID = d.StageID
          WHERE d.UnitAccountID = t.UnitAccountID AND COALESCE(d.Closed, 0) = 0 AND NOT COALESCE(d.IsDeleted, false) ORDER BY s.DisplayOrder DESC LIMIT 1)
  FROM ARTransactions t JOIN Clients c ON c.ClientID = t.ClientID
  JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID LEFT JOIN Units u ON u.UnitID = ua.UnitID LEFT JOIN Groups g ON g.GroupID = ua.GroupID
  LEFT JOIN TransactionAccounts ta ON ta.TAcctID = t.TAcctID
  LEFT JOIN LATERAL (SELECT x.* FROM LinkContactToUnitAccount l JOIN Contacts x ON x.ContactID = l.ContactID WHERE l.UnitAccountID = t.UnitAccountID ORDER BY x.ContactID LIMIT 1) ct ON true
  WHERE t.ClientID = p_clientid AND t.Amount > 0 AND NOT COALESCE(t.Reversed, false) AND COALESCE(t.ReversalID, 0) = 0 AND NOT COALESCE(t.IsDeleted, false)
    AND t.PostingDate BETWEEN COALESCE(p_from, '-infinity') AND COALESCE(p_to, 'infinity')
  ORDER BY ua.AccountNumber, t.PostingDate, t.ARTransactionID;
$$;

-- DelinquencyProcessing.RunInterestProcess: the applications to a client's charges with the date of the payment.
CREATE OR REPLACE FUNCTION LoadAppliedPaymentsForOpenCharges(p_clientid integer)
RETURNS TABLE (ARTransactionID integer, PaymentARTransactionID integer, Amount numeric(19,4), PaymentDate timestamp)
LANGUAGE sql AS $$
  SELECT a.ARTransChargeID, a.ARTransPaymentID, a.Amount, COALESCE(p.PostingDate, a.PostingDate)
  FROM AppliedPayments a JOIN ARTransactions t ON t.ARTransactionID = a.ARTransChargeID LEFT JOIN ARTransactions p ON p.ARTransactionID = a.ARTransPaymentID
  WHERE t.ClientID = p_clientid AND NOT COALESCE(a.IsDeleted, false)
  ORDER BY a.ARTransChargeID, 4;
$$;

-- DelinquencyProcessing (interest posted): interest charged on a charge up to the processing date.
CREATE OR REPLACE FUNCTION PostAppliedInterestEntry(p_artransactionid integer, p_interestartransactionid integer, p_processingdate timestamp, p_unitaccountid integer,
  p_clientid integer, p_amount numeric, p_userid integer)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO AppliedInterest (ARTransactionID, InterestARTransactionID, ProcessingDate, UnitAccountID, ClientID, Amount, CreatedBy)
  VALUES (p_artransactionid, p_interestartransactionid, p_processingdate, p_unitaccountid, p_clientid, p_amount, p_userid);
  UPDATE ARTransactions SET InterestApplied = true WHERE ARTransactionID = p_artransactionid;
  UPDATE ARTransactions SET IsInterest = true WHERE ARTransactionID = p_interestartransactionid;
$$;

-- 002 LateFeeProcess.Save: inserts (ProcessID 0) or updates; output NewID.
CREATE OR REPLACE FUNCTION SaveLateFeeProcess(p_processid integer, p_clientid integer, p_processname varchar, p_processdescription varchar, p_postingcodeid integer,
  p_latedaycount integer, p_lagdaycount integer, p_latefee numeric, p_percentage numeric, p_feetype integer, p_minimumbalance numeric, p_oncepermonth boolean,
  p_isdeleted boolean, p_userid integer)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
DECLARE id integer := p_processid;
BEGIN
  IF COALESCE(id, 0) = 0 THEN
    INSERT INTO LateFeeProcesses (ClientID, ProcessName, ProcessDescription, PostingCodeID, LateDayCount, LagDayCount, LateFee, Percentage, FeeType, MinimumBalance,
                                  OncePerMonth, IsDeleted, CreatedBy)
    VALUES (p_clientid, p_processname, p_processdescription, p_postingcodeid, COALESCE(p_latedaycount, 0), COALESCE(p_lagdaycount, 0), COALESCE(p_latefee, 0),
            COALESCE(p_percentage, 0), COALESCE(p_feetype, 0), COALESCE(p_minimumbalance, 0), COALESCE(p_oncepermonth, false), COALESCE(p_isdeleted, false), p_userid)
    RETURNING ProcessID INTO id;
  ELSE
    UPDATE LateFeeProcesses SET ClientID = p_clientid, ProcessName = p_processname, ProcessDescription = p_processdescription, PostingCodeID = p_postingcodeid,
           LateDayCount = COALESCE(p_latedaycount, 0), LagDayCount = COALESCE(p_lagdaycount, 0), LateFee = COALESCE(p_latefee, 0), Percentage = COALESCE(p_percentage, 0),
           FeeType = COALESCE(p_feetype, 0), MinimumBalance = COALESCE(p_minimumbalance, 0), OncePerMonth = COALESCE(p_oncepermonth, false),
           IsDeleted = COALESCE(p_isdeleted, false), LastModified = LOCALTIMESTAMP
    WHERE ProcessID = id;
  END IF;
  RETURN QUERY SELECT id;
END $$;

-- Batches: a new batch number of a batch type (deposit entry, delinquency, rental owner transfers...), in the
-- table the batch viewer reads.
CREATE OR REPLACE FUNCTION GetNextBatchID(p_batchtypeid integer, p_description text, p_batchdate timestamp, p_supportingtext text, p_userid integer)
RETURNS TABLE (BatchID integer) LANGUAGE sql AS $$
  INSERT INTO Batch (BatchTypeID, BatchDescription, BatchDate, SupportingText, CreatedBy) VALUES (p_batchtypeid, p_description, p_batchdate, p_supportingtext, p_userid)
  RETURNING BatchID;
$$;

-- DelinquencyProcessing: "SM_TryAcquireDelinquencyRunLock" (@ClientIDs table of IDs, @UserID) -> the associations of the run
-- that another run holds (Reason, BlockedBy, BlockedSince); when none, the run takes them all and no row comes back. A run
-- holds them until "SM_ReleaseDelinquencyRunLock" (@ClientIDs, @UserID, @BatchID, @RunCompleted), or its session ends.
CREATE OR REPLACE FUNCTION SM_TryAcquireDelinquencyRunLock(p_ClientIDs integer[], p_UserID integer)
RETURNS TABLE (ClientID integer, Reason text, BlockedBy integer, BlockedSince timestamp) LANGUAGE plpgsql AS $$
BEGIN
  RETURN QUERY SELECT l.ClientID, 'InProgress'::text, l.UserID, l.LockedAt FROM DelinquencyRunLocks l
    WHERE l.ClientID = ANY (p_ClientIDs) AND l.ReleasedAt IS NULL AND EXISTS (SELECT 1 FROM pg_stat_activity a WHERE a.pid = l.HolderPID);
  IF NOT FOUND THEN
    INSERT INTO DelinquencyRunLocks (ClientID, UserID, HolderPID) SELECT DISTINCT c, p_UserID, pg_backend_pid() FROM unnest(p_ClientIDs) c;
  END IF;
END $$;

CREATE OR REPLACE FUNCTION SM_ReleaseDelinquencyRunLock(p_ClientIDs integer[], p_UserID integer, p_BatchID integer, p_RunCompleted boolean)
RETURNS TABLE (ClientID integer) LANGUAGE sql AS $$
  UPDATE DelinquencyRunLocks l SET ReleasedAt = LOCALTIMESTAMP, BatchID = p_BatchID, RunCompleted = p_RunCompleted
  WHERE l.ClientID = ANY (p_ClientIDs) AND l.UserID = p_UserID AND l.ReleasedAt IS NULL RETURNING l.ClientID;
$$;

-- frmDelinquency / frmManualProcessReason: the reasons a delinquency may be processed by hand only.
CREATE OR REPLACE FUNCTION LoadManualReasons()
RETURNS TABLE (ManualReasonID integer, ManualProcessReason varchar) LANGUAGE sql AS $$
  SELECT r.ID, r.ReasonText FROM ManualProcessReasons r WHERE NOT r.IsDeleted ORDER BY r.ReasonText;
$$;

-- DelinquencyProcessing: every client's overrides of delinquency processes (excluded, balances, days).
CREATE OR REPLACE FUNCTION LoadClientProcessOverrides()
RETURNS SETOF DelinquencyProcessOverrides LANGUAGE sql AS $$
  SELECT * FROM DelinquencyProcessOverrides WHERE NOT IsDeleted ORDER BY ClientID, DelinquencyProcessID, ID;
$$;

-- ===================================================================== bank integration (lockbox files, bank batches, reports)

-- The lockbox records of a bank batch (LockboxRecord(row)) with the account and owner they matched.
CREATE OR REPLACE FUNCTION payments_lockbox_rows(p_bankbatchid bigint, p_bankid integer)
RETURNS TABLE (RecordID integer, BankBatchID integer, ParentID integer, ExternalID bigint, BankPrimaryKey varchar, BankAccountNumber varchar, BankDataSource varchar,
               BankDataType varchar, BatchID varchar, ClientID integer, ClientName varchar, UnitAccountID integer, UnitAccountNumber varchar, DisplayName varchar,
               PostingCodeID integer, ARTransactionID integer, PostingDate timestamp, ItemAmount numeric(19,4), RefNumber varchar, Description text, ExtraData text,
               MatchType varchar, Matched boolean, Posted boolean, DoNotProcess boolean, ErrorMessage text, Source integer)
LANGUAGE sql AS $$
  SELECT r.RecordID, r.BankBatchID, r.ParentID, r.ExternalID, r.BankPrimaryKey, r.BankAccountNumber, r.BankDataSource, r.BankDataType, r.BatchID,
         COALESCE(r.ClientID, ua.ClientID), c.ClientName, r.UnitAccountID, ua.AccountNumber, payments_owner_name(r.UnitAccountID), r.PostingCodeID, r.ARTransactionID,
         r.PostingDate, r.ItemAmount, r.RefNumber, r.Description, r.ExtraData, r.MatchType, COALESCE(r.Matched, false), COALESCE(r.Posted, false),
         COALESCE(r.DoNotProcess, false), r.ErrorMessage, r.Source
  FROM LockboxRecords r JOIN BankBatches b ON b.BankBatchID = r.BankBatchID
  LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = r.UnitAccountID LEFT JOIN Clients c ON c.ClientID = COALESCE(r.ClientID, ua.ClientID)
  WHERE r.BankBatchID = p_bankbatchid AND (COALESCE(p_bankid, 0) = 0 OR b.BankID = p_bankid)
  ORDER BY r.RecordID;
$$;

CREATE OR REPLACE FUNCTION LoadLockboxRecordsByBankBatchID(p_bankbatchid integer, p_bankid integer)
RETURNS TABLE (RecordID integer, BankBatchID integer, ParentID integer, ExternalID bigint, BankPrimaryKey varchar, BankAccountNumber varchar, BankDataSource varchar,
               BankDataType varchar, BatchID varchar, ClientID integer, ClientName varchar, UnitAccountID integer, UnitAccountNumber varchar, DisplayName varchar,
               PostingCodeID integer, ARTransactionID integer, PostingDate timestamp, ItemAmount numeric(19,4), RefNumber varchar, Description text, ExtraData text,
               MatchType varchar, Matched boolean, Posted boolean, DoNotProcess boolean, ErrorMessage text, Source integer)
LANGUAGE sql AS $$ SELECT * FROM payments_lockbox_rows(p_bankbatchid, p_bankid) $$;

CREATE OR REPLACE FUNCTION ABI_LoadLockboxRecordsByBankBatchID(p_bankbatchid bigint, p_bankid integer)
RETURNS TABLE (RecordID integer, BankBatchID integer, ParentID integer, ExternalID bigint, BankPrimaryKey varchar, BankAccountNumber varchar, BankDataSource varchar,
               BankDataType varchar, BatchID varchar, ClientID integer, ClientName varchar, UnitAccountID integer, UnitAccountNumber varchar, DisplayName varchar,
               PostingCodeID integer, ARTransactionID integer, PostingDate timestamp, ItemAmount numeric(19,4), RefNumber varchar, Description text, ExtraData text,
               MatchType varchar, Matched boolean, Posted boolean, DoNotProcess boolean, ErrorMessage text, Source integer)
LANGUAGE sql AS $$ SELECT * FROM payments_lockbox_rows(p_bankbatchid, p_bankid) $$;

-- The posted records of a bank batch, by their bank's id (ExternalID) and AR transaction.
CREATE OR REPLACE FUNCTION ABI_GetLockboxRecordPosted(p_bankbatchid bigint)
RETURNS TABLE (RecordID integer, ExternalID bigint, ARTransactionID integer, Posted boolean)
LANGUAGE sql AS $$
  SELECT r.RecordID, r.ExternalID, r.ARTransactionID, true FROM LockboxRecords r
  WHERE r.BankBatchID = p_bankbatchid AND COALESCE(r.Posted, false) AND COALESCE(r.ARTransactionID, 0) <> 0;
$$;

-- The record the bank knows by an id (LockboxRecord(row)), the latest first.
CREATE OR REPLACE FUNCTION LoadLockboxRecord(p_externalid bigint)
RETURNS TABLE (RecordID integer, BankBatchID integer, ParentID integer, ExternalID bigint, BankPrimaryKey varchar, BankAccountNumber varchar, BankDataSource varchar,
               BankDataType varchar, BatchID varchar, ClientID integer, ClientName varchar, UnitAccountID integer, UnitAccountNumber varchar, DisplayName varchar,
               PostingCodeID integer, ARTransactionID integer, PostingDate timestamp, ItemAmount numeric(19,4), RefNumber varchar, Description text, ExtraData text,
               MatchType varchar, Matched boolean, Posted boolean, DoNotProcess boolean, ErrorMessage text, Source integer)
LANGUAGE sql AS $$
  SELECT x.* FROM LockboxRecords r CROSS JOIN LATERAL payments_lockbox_rows(r.BankBatchID, NULL) x
  WHERE r.ExternalID = p_externalid AND x.RecordID = r.RecordID ORDER BY r.RecordID DESC LIMIT 1;
$$;

-- Whether a bank's record (by its id) is already posted: the AR transaction it posted as, else 0.
CREATE OR REPLACE FUNCTION AUTO_ISLockboxRecordPosted(p_externalid bigint)
RETURNS TABLE (ARTransactionID integer) LANGUAGE sql AS $$
  SELECT COALESCE((SELECT r.ARTransactionID FROM LockboxRecords r WHERE r.ExternalID = p_externalid AND COALESCE(r.Posted, false)
                   AND COALESCE(r.ARTransactionID, 0) <> 0 ORDER BY r.RecordID DESC LIMIT 1), 0);
$$;

-- Whether a bank batch was already fully processed (its records all posted, as many as the bank sent).
CREATE OR REPLACE FUNCTION AUTO_IsThisBankBatchSuccessful(p_bankbatchid bigint, p_attributedatacount integer)
RETURNS TABLE (Success boolean) LANGUAGE sql AS $$
  SELECT COALESCE((SELECT b.Success AND (p_attributedatacount IS NULL OR b.AttributeDataCount >= p_attributedatacount) FROM BankBatches b WHERE b.BankBatchID = p_bankbatchid), false);
$$;
CREATE OR REPLACE FUNCTION AUTO_IsThisBankBatchSuccessful(p_bankbatchid text, p_attributedatacount integer)
RETURNS TABLE (Success boolean) LANGUAGE sql AS $$
  SELECT s.Success FROM AUTO_IsThisBankBatchSuccessful(CASE WHEN p_bankbatchid ~ '^[0-9]+$' THEN p_bankbatchid::bigint END, p_attributedatacount) s;
$$;

-- After posting a batch: its transaction count and success flag follow its records.
CREATE OR REPLACE FUNCTION AUTO_UpdateBBTransactions(p_bankbatchid integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE BankBatches b SET TransactionCount = (SELECT count(*) FROM LockboxRecords r WHERE r.BankBatchID = b.BankBatchID AND COALESCE(r.Posted, false)),
         Success = NOT EXISTS (SELECT 1 FROM LockboxRecords r WHERE r.BankBatchID = b.BankBatchID AND NOT COALESCE(r.Posted, false) AND NOT COALESCE(r.DoNotProcess, false))
  WHERE b.BankBatchID = p_bankbatchid;
$$;

-- A bank batch (BankBatch(row)).
CREATE OR REPLACE FUNCTION LoadBankBatch(p_bankbatchid integer)
RETURNS SETOF BankBatches LANGUAGE sql AS $$
  SELECT * FROM BankBatches WHERE BankBatchID = p_bankbatchid;
$$;

-- A bank's lockbox batches not yet posted through.
CREATE OR REPLACE FUNCTION LoadUnprocessedLockboxBankBatchesByBankID(p_bankid integer)
RETURNS SETOF BankBatches LANGUAGE sql AS $$
  SELECT * FROM BankBatches WHERE BankID = p_bankid AND NOT LockboxSuccess ORDER BY BatchDate, BankBatchID;
$$;

-- The dates of a bank's last ten batches from a date.
CREATE OR REPLACE FUNCTION LastTenBankBatchDatesByBank(p_bankid integer, p_startdate timestamp)
RETURNS TABLE (BatchDate timestamp) LANGUAGE sql AS $$
  SELECT b.BatchDate FROM BankBatches b WHERE b.BankID = p_bankid AND b.BatchDate >= COALESCE(p_startdate, '-infinity')
  ORDER BY b.BatchDate DESC LIMIT 10;
$$;

-- When a bank's lockbox was last run (its latest batch).
CREATE OR REPLACE FUNCTION GetLastLockboxRunDateForBank(p_bankid integer)
RETURNS TABLE (LastRunDate timestamp) LANGUAGE sql AS $$
  SELECT max(b.BatchDate) FROM BankBatches b WHERE b.BankID = p_bankid;
$$;

-- The banks with an integration (UseAdvancedIntegration names it).
CREATE OR REPLACE FUNCTION GetIntegratedBanks()
RETURNS TABLE (BankID integer, Name varchar, UseAdvancedIntegration integer)
LANGUAGE sql AS $$
  SELECT b.BankID, b.Name, b.UseAdvancedIntegration
  FROM Banks b WHERE COALESCE(b.UseAdvancedIntegration, 0) <> 0 AND NOT COALESCE(b.IsDeleted, false) ORDER BY b.Name;
$$;

-- The lockbox codes on the accounts of the banks of an integration partner.
CREATE OR REPLACE FUNCTION LoadLockboxCodesForIntegratedBank(p_integrationpartnerid integer)
RETURNS TABLE (LockboxCode varchar, ClientID integer, BankID integer)
LANGUAGE sql AS $$
  SELECT lc.LockboxCode, lc.ClientID, lc.BankID FROM payments_lockbox_codes() lc JOIN Banks b ON b.BankID = lc.BankID
  WHERE COALESCE(b.IntegrationPartnerID, 0) = p_integrationpartnerid OR (COALESCE(p_integrationpartnerid, 0) = 0 AND COALESCE(b.UseAdvancedIntegration, 0) <> 0)
  ORDER BY lc.LockboxCode;
$$;

-- The banks (ELMENIA ids) a lockbox code's account is at.
CREATE OR REPLACE FUNCTION ABI_GetELMENIABankIDsFromLockboxCode(p_lockboxcode varchar)
RETURNS TABLE (BankID integer, ELMENIAMgmtCoID varchar, LockboxCode varchar)
LANGUAGE sql AS $$
  SELECT b.BankID, b.ELMENIAMgmtCoID, lc.LockboxCode FROM payments_lockbox_codes() lc JOIN Banks b ON b.BankID = lc.BankID WHERE lc.LockboxCode = p_lockboxcode;
$$;

-- The homeowner accounts of the client a lockbox code belongs to, with where their payments post.
CREATE OR REPLACE FUNCTION ABI_GetLockboxExtraDataByAssociation(p_lockboxcode varchar)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, PriorAccountNumber varchar, ClientID integer, ClientName varchar, GroupID integer, PostingCodeID integer,
               TAcctID integer, DisplayName varchar, LockboxCode varchar)
LANGUAGE sql AS $$
  SELECT ua.UnitAccountID, ua.AccountNumber, ua.PriorAccountNumber, ua.ClientID, c.ClientName, ua.GroupID, lc.PostingCodeID, lc.TAcctID,
         payments_owner_name(ua.UnitAccountID), lc.LockboxCode
  FROM payments_lockbox_codes() lc JOIN UnitAccounts ua ON ua.ClientID = lc.ClientID AND NOT ua.IsDeleted JOIN Clients c ON c.ClientID = ua.ClientID
  WHERE lc.LockboxCode = p_lockboxcode ORDER BY ua.AccountNumber;
$$;

-- The transaction accounts (ABI_LoadTransactionAccounts) with the clients that use them.
CREATE OR REPLACE FUNCTION ABI_LoadTransactionAccounts()
RETURNS TABLE (TAcctID integer, TAcctName varchar, SystemTAcctID varchar, ClientID integer, IsDefault boolean)
LANGUAGE sql AS $$
  SELECT ta.TAcctID, ta.TAcctName, ta.SystemTAcctID::varchar, l.ClientID, COALESCE(l.IsDefault, false)
  FROM TransactionAccounts ta LEFT JOIN LinkClientToTransactionAccount l ON l.TAcctID = ta.TAcctID AND NOT COALESCE(l.IsDeleted, false)
  WHERE NOT COALESCE(ta.IsDeleted, false) ORDER BY l.ClientID, ta.TAcctID;
$$;

-- A check image of a lockbox batch (and its ticket) noted for the records.
CREATE OR REPLACE FUNCTION WriteToLockboxDocumentsTable(p_checkid integer, p_ticketcheckid integer, p_batchid varchar)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO LockboxDocuments (CheckID, TicketCheckID, BatchID) VALUES (p_checkid, NULLIF(p_ticketcheckid, 0), p_batchid);
$$;

-- Lockbox reports (frmLockboxReports, AutomatedBankingIntegration): a bank's reports between two dates.
CREATE OR REPLACE FUNCTION LoadLockboxReports(p_bankid integer, p_from timestamp, p_to timestamp)
RETURNS TABLE (ReportID integer, LockboxFileID integer, BankID integer, BankBatchID integer, BankDataSource varchar, PostingDate timestamp, TransCount integer, DateCreated timestamp)
LANGUAGE sql AS $$
  SELECT r.ReportID, r.LockboxFileID, r.BankID, l.BBID, r.BankDataSource, COALESCE(b.BatchDate, r.DateCreated), r.TransCount, r.DateCreated
  FROM LockboxReports r LEFT JOIN LinkBankBatchToLockboxFile l ON l.LBFileID = r.LockboxFileID LEFT JOIN BankBatches b ON b.BankBatchID = l.BBID
  WHERE NOT r.IsDeleted AND (COALESCE(p_bankid, 0) = 0 OR r.BankID = p_bankid) AND COALESCE(b.BatchDate, r.DateCreated) BETWEEN p_from AND p_to
  ORDER BY 6 DESC, r.ReportID;
$$;

-- The reports of a bank batch with how many of its records each covers (the caller also reads a
-- second set, the batch's lockbox records, which the stand-in's one result set cannot carry).
CREATE OR REPLACE FUNCTION DAT_GetBBIDsForLockboxReports(p_bankbatchid integer)
RETURNS TABLE (ReportID integer, BankBatchID integer, BankID integer, BankDataSource varchar, DateCreated timestamp, PostedLRCount integer)
LANGUAGE sql AS $$
  SELECT r.ReportID, l.BBID, r.BankID, r.BankDataSource, r.DateCreated,
         (SELECT count(*) FROM LockboxRecords x WHERE x.BankBatchID = l.BBID AND COALESCE(x.Posted, false) AND COALESCE(x.BankDataSource, '') = COALESCE(r.BankDataSource, ''))::integer
  FROM LinkBankBatchToLockboxFile l JOIN LockboxReports r ON r.LockboxFileID = l.LBFileID AND NOT r.IsDeleted
  WHERE l.BBID = p_bankbatchid ORDER BY r.ReportID;
$$;

-- A bank batch's posted records by data source, for its report (first of the two sets the caller reads).
CREATE OR REPLACE FUNCTION DAT_LoadBBDataForReport(p_bankbatchid integer)
RETURNS TABLE (BankDataSource varchar, RecordCount integer, Total numeric(19,4))
LANGUAGE sql AS $$
  SELECT r.BankDataSource, count(*)::integer, sum(r.ItemAmount) FROM LockboxRecords r
  WHERE r.BankBatchID = p_bankbatchid AND COALESCE(r.Posted, false) GROUP BY r.BankDataSource ORDER BY r.BankDataSource;
$$;

-- A bank batch's posted record count against its reports' counts.
CREATE OR REPLACE FUNCTION DAT_ValidateBBLockboxReports(p_bankbatchid integer)
RETURNS TABLE (PostedCount integer, ReportedCount integer)
LANGUAGE sql AS $$
  SELECT (SELECT count(*) FROM LockboxRecords x WHERE x.BankBatchID = p_bankbatchid AND COALESCE(x.Posted, false))::integer,
         (SELECT COALESCE(sum(r.TransCount), 0) FROM LinkBankBatchToLockboxFile l JOIN LockboxReports r ON r.LockboxFileID = l.LBFileID AND NOT r.IsDeleted WHERE l.BBID = p_bankbatchid)::integer;
$$;

-- 070 AutoReconciliation: whether a bank transaction is already an auto-reconciliation item of a client's account.
CREATE OR REPLACE FUNCTION AutoRecItemExists(p_clientid integer, p_accountid integer, p_transactionid integer)
RETURNS TABLE (ItemExists boolean) LANGUAGE sql AS $$
  SELECT EXISTS (SELECT 1 FROM AutoRecItems a WHERE a.ClientID = p_clientid AND a.AccountID = p_accountid AND a.RefNumber = p_transactionid::varchar AND NOT COALESCE(a.IsDeleted, false));
$$;

-- Western Alliance (ELMENIA): the bank accounts to fetch, the nightly transactions saved, read and committed.
CREATE OR REPLACE FUNCTION ELMENIA_GetTPAccounts(p_bankid integer)
RETURNS TABLE (AccountID integer, ClientID integer, BankAccountNumber varchar)
LANGUAGE sql AS $$
  SELECT a.AccountID, a.ClientID, a.BankAccountNumber FROM Accounts a
  WHERE a.BankID = p_bankid AND COALESCE(a.BankAccountNumber, '') ~ '^[0-9]+$' AND NOT COALESCE(a.IsDeleted, false) ORDER BY a.AccountID;
$$;

CREATE OR REPLACE FUNCTION ELMENIA_SaveNightlyTransaction(p_accountnumber text, p_checknumber integer, p_description text, p_externaltransactioncode text,
  p_institutionnumber text, p_ischecktransaction boolean, p_posteddate timestamp, p_tracenumber text, p_transactionamount numeric, p_transactioncodedescription text,
  p_transactioncodetype text, p_transactiondate timestamp, p_transactionid integer)
RETURNS TABLE (NewID integer) LANGUAGE sql AS $$
  INSERT INTO ELMENIANightlyTransactions (AccountNumber, CheckNumber, Description, ExternalTransactionCode, InstitutionNumber, IsCheckTransaction, PostedDate, TraceNumber,
                                          TransactionAmount, TransactionCodeDescription, TransactionCodeType, TransactionDate, TransactionID)
  VALUES (p_accountnumber, p_checknumber, p_description, p_externaltransactioncode, p_institutionnumber, COALESCE(p_ischecktransaction, false), p_posteddate, p_tracenumber,
          p_transactionamount, p_transactioncodedescription, p_transactioncodetype, p_transactiondate, p_transactionid)
  RETURNING ID;
$$;

CREATE OR REPLACE FUNCTION ELMENIA_GetTPItems(p_bankaccountnumber text)
RETURNS TABLE (ID integer, AccountNumber varchar, AccountID integer, ClientID integer, CheckNumber integer, Description text, IsCheckTransaction boolean, PostedDate timestamp,
               TransactionAmount numeric(19,4), TransactionCodeType varchar, TransactionDate timestamp, TransactionID integer)
LANGUAGE sql AS $$
  SELECT n.ID, n.AccountNumber, a.AccountID, a.ClientID, n.CheckNumber, n.Description, n.IsCheckTransaction, n.PostedDate, n.TransactionAmount, n.TransactionCodeType,
         n.TransactionDate, n.TransactionID
  FROM ELMENIANightlyTransactions n LEFT JOIN Accounts a ON a.BankAccountNumber = n.AccountNumber
  WHERE n.AccountNumber = p_bankaccountnumber AND NOT n.Committed ORDER BY n.TransactionDate, n.ID;
$$;

CREATE OR REPLACE FUNCTION ELMENIA_CommitItems(p_bankaccountnumber text)
RETURNS void LANGUAGE sql AS $$
  UPDATE ELMENIANightlyTransactions SET Committed = true WHERE AccountNumber = p_bankaccountnumber;
$$;

-- ===================================================================== coupons, payment gateway, other loads

-- 070 QueuedCoupon.Save: a coupon queued for output (0 inserts); output NewID.
CREATE OR REPLACE FUNCTION SaveQueuedCoupon(p_id integer, p_clientid integer, p_unitaccountid integer, p_frequency integer, p_amount numeric, p_output boolean,
  p_coupondate timestamp, p_startdate timestamp, p_enddate timestamp, p_tacctid integer, p_isdeleted boolean, p_userid integer)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
DECLARE id integer := p_id;
BEGIN
  IF COALESCE(id, 0) = 0 THEN
    INSERT INTO CouponQueue (ClientID, UnitAccountID, Frequency, Amount, Output, CouponDate, StartDate, EndDate, TAcctID, IsDeleted, CreatedBy)
    VALUES (p_clientid, p_unitaccountid, p_frequency, p_amount, COALESCE(p_output, false), p_coupondate, p_startdate, p_enddate, p_tacctid, COALESCE(p_isdeleted, false), p_userid)
    RETURNING CouponQueue.ID INTO id;
  ELSE
    UPDATE CouponQueue SET ClientID = p_clientid, UnitAccountID = p_unitaccountid, Frequency = p_frequency, Amount = p_amount, Output = COALESCE(p_output, false),
           CouponDate = p_coupondate, StartDate = p_startdate, EndDate = p_enddate, TAcctID = p_tacctid, IsDeleted = COALESCE(p_isdeleted, false),
           LastModified = LOCALTIMESTAMP, ModifiedBy = p_userid
    WHERE CouponQueue.ID = id;
  END IF;
  RETURN QUERY SELECT id;
END $$;

-- 070 OutputQueuedCoupons: the coupons queued and not yet output.
CREATE OR REPLACE FUNCTION GetCouponQueueObjects()
RETURNS TABLE (CouponQueueID integer, ClientID integer, UnitAccountID integer, Frequency integer, Amount numeric(19,4), CouponDate timestamp, StartDate timestamp,
               EndDate timestamp, TAcctID integer)
LANGUAGE sql AS $$
  SELECT q.ID, q.ClientID, q.UnitAccountID, q.Frequency, q.Amount, q.CouponDate, q.StartDate, q.EndDate, q.TAcctID FROM CouponQueue q
  WHERE NOT q.Output AND NOT q.IsDeleted ORDER BY q.ClientID, q.UnitAccountID;
$$;

-- ClientCouponOutput.GetCouponData: "[LoadClientCouponData]" (@BillingRecordIDs, a table input, then @ClientID) -> "CD": for
-- each billing record listed, a row for each account it bills: the account's own records, and the homes (BillingRecordItems)
-- of the client's records with their current accounts. Each row carries what the coupon formats print: the owner contact
-- (its mailing address, or the home's where it is the same as the unit), the home, the association's official address,
-- its lockbox code's bank (remit address, lockbox and scan line settings), its late fee terms, and the home's value of
-- the billing parameter a record's CalcType names (PercentValue).
CREATE OR REPLACE FUNCTION LoadClientCouponData(p_billingrecordids integer[], p_clientid integer)
RETURNS TABLE (ClientID integer, ClientName varchar, UnitAccountID integer, AccountNumber varchar, DisplayName varchar, Address1 varchar, City varchar, State varchar,
               ZipCode varchar, LockboxCode varchar, TAcctID integer, BillingRecordID integer, BRFrequency integer, BRAmount numeric(19,4), BRStartDate timestamp,
               BREndDate timestamp, IncludeQRCodeStatements boolean, GroupID integer, Entity varchar, FirstName1 varchar, LastName1 varchar, FirstName2 varchar,
               LastName2 varchar, InCareOf varchar, Email1 varchar, Address2 varchar, Country varchar, UnitNumber varchar, UnitAddress1 varchar, UnitAddress2 varchar,
               UnitCity varchar, UnitState varchar, UnitZipCode varchar, UnitCountry varchar, UnitUnitNumber varchar, BillableSQFT integer, BillingValue numeric(19,4),
               PercentValue numeric, LegalName varchar, ClientLegalName varchar, ClientCode varchar, MgmtCoID integer, OfficialAddress1 varchar, OfficialAddress2 varchar,
               OfficialAddress3 varchar, OfficialCity varchar, OfficialState varchar, OfficialZip varchar, OfficialPhone varchar, OfficialFax varchar, RemitAddress1 varchar,
               RemitAddress2 varchar, RemitCity varchar, RemitState varchar, RemitZip varchar, LockboxType integer, ScanLineType integer, RemoveTAcctExtension boolean,
               CouponSettingID integer, StatementLateDays integer, StatementLateFee numeric(19,4), LateFeePercentage numeric(19,4), TACode varchar, r_DisplayName varchar,
               r_Entity varchar)
LANGUAGE sql AS $$
  SELECT ua.ClientID, c.ClientName, ua.UnitAccountID, ua.AccountNumber, COALESCE(NULLIF(o.DisplayName, ''), payments_owner_name(ua.UnitAccountID))::varchar,
         CASE WHEN m.ToUnit THEN u.Address1 ELSE o.Address1 END, CASE WHEN m.ToUnit THEN u.City ELSE o.City END, CASE WHEN m.ToUnit THEN u.State ELSE o.State END,
         CASE WHEN m.ToUnit THEN u.ZipCode ELSE o.ZipCode END, lc.LockboxCode, COALESCE(NULLIF(b.TAcctID, 0), lc.TAcctID), b.BillingRecordID, b.Frequency, b.Amount,
         b.StartDate, b.EndDate, COALESCE(c.IncludeQRCodeStatements, false), ua.GroupID, o.Entity, o.FirstName1, o.LastName1, o.FirstName2, o.LastName2, o.InCareOf,
         o.Email1, CASE WHEN m.ToUnit THEN u.Address2 ELSE o.Address2 END, CASE WHEN m.ToUnit THEN u.Country ELSE o.Country END,
         CASE WHEN m.ToUnit THEN u.UnitNumber ELSE o.UnitNumber END, u.Address1, u.Address2, u.City, u.State, u.ZipCode, u.Country, u.UnitNumber, u.BillableSQFT,
         u.BillingValue, (SELECT d.ParameterValue FROM UnitBillingParameterDetails d WHERE d.UnitID = ua.UnitID AND d.ParameterID = b.CalcType ORDER BY d.ID LIMIT 1),
         c.LegalName, c.LegalName, c.ClientCode, (SELECT s.MgmtCoID FROM MgmtCoSettings s ORDER BY s.MgmtCoID LIMIT 1), c.OfficialAddress1, c.OfficialAddress2,
         c.OfficialAddress3, c.OfficialCity, c.OfficialState, c.OfficialZip, c.OfficialPhone, c.OfficialFax, bk.RemitAddress1, bk.RemitAddress2, bk.RemitCity,
         bk.RemitState, bk.RemitZip, bk.LockboxType, bk.ScanLineType, bk.RemoveTAcctExtension, bk.CouponSettingID, c.StatementLateDays, c.StatementLateFee,
         c.StatementLateFeePercentage, t.SystemTAcctID, r.DisplayName, r.Entity
  FROM (SELECT x.*, x.UnitAccountID AS BilledID FROM BillingRecords x WHERE COALESCE(x.UnitAccountID, 0) <> 0
        UNION ALL
        SELECT x.*, a.UnitAccountID FROM BillingRecords x JOIN BillingRecordItems i ON i.BillingRecordID = x.BillingRecordID
        JOIN UnitAccounts a ON a.UnitID = i.UnitID AND a.IsCurrent AND NOT a.IsDeleted
        WHERE x.ClientID = p_clientid AND COALESCE(x.UnitAccountID, 0) = 0) b
  JOIN UnitAccounts ua ON ua.UnitAccountID = b.BilledID AND ua.ClientID = p_clientid AND NOT ua.IsDeleted
  JOIN Clients c ON c.ClientID = ua.ClientID LEFT JOIN Units u ON u.UnitID = ua.UnitID
  LEFT JOIN LATERAL (SELECT k.* FROM LinkContactToUnitAccount l JOIN Contacts k ON k.ContactID = l.ContactID WHERE l.UnitAccountID = ua.UnitAccountID
                     AND NOT COALESCE(l.IsDeleted, false) AND NOT COALESCE(l.IsRenter, false)
                     ORDER BY COALESCE(l.IsPrimary, false) DESC, COALESCE(l.IsOwner, false) DESC, k.ContactID LIMIT 1) o ON true
  LEFT JOIN LATERAL (SELECT k.* FROM LinkContactToUnitAccount l JOIN Contacts k ON k.ContactID = l.ContactID WHERE l.UnitAccountID = ua.UnitAccountID
                     AND NOT COALESCE(l.IsDeleted, false) AND l.IsRenter ORDER BY k.ContactID LIMIT 1) r ON true
  CROSS JOIN LATERAL (SELECT o.ContactID IS NULL OR COALESCE(o.SameAsUnit, false) OR COALESCE(o.Address1, '') = '' AS ToUnit) m
  LEFT JOIN LATERAL (SELECT x.* FROM payments_lockbox_codes() x WHERE x.ClientID = ua.ClientID ORDER BY x.PostingCodeID LIMIT 1) lc ON true
  LEFT JOIN Banks bk ON bk.BankID = lc.BankID
  LEFT JOIN TransactionAccounts t ON t.TAcctID = COALESCE(NULLIF(b.TAcctID, 0), lc.TAcctID)
  WHERE b.BillingRecordID = ANY (p_billingrecordids) AND NOT COALESCE(b.IsDeleted, false)
  ORDER BY ua.AccountNumber;
$$;

-- The coupons queued for a client's homeowner accounts (CouponQueueID marks them output after): each queued coupon with its
-- account's row as the coupon run reads it (LoadClientCouponData over the client's billing records), the queue's own
-- transaction account, frequency, amount and dates in place of the record's.
CREATE OR REPLACE VIEW ClientCouponRow AS SELECT * FROM LoadClientCouponData(NULL, NULL) WHERE false;
CREATE OR REPLACE VIEW ClientQueueCouponRow AS SELECT 0 AS CouponQueueID, r.* FROM ClientCouponRow r;
CREATE OR REPLACE FUNCTION LoadClientQueueCouponData(p_clientid integer) RETURNS SETOF ClientQueueCouponRow
LANGUAGE sql AS $$
  SELECT q.ID, (jsonb_populate_record(NULL::ClientCouponRow, to_jsonb(r) || jsonb_build_object('tacctid', COALESCE(q.TAcctID, r.TAcctID),
         'brfrequency', q.Frequency, 'bramount', q.Amount, 'brstartdate', q.StartDate, 'brenddate', q.EndDate))).*
  FROM CouponQueue q
  JOIN LATERAL (SELECT DISTINCT ON (x.UnitAccountID) x.* FROM LoadClientCouponData(ARRAY(SELECT b.BillingRecordID FROM BillingRecords b WHERE b.ClientID = p_clientid), p_clientid) x
                WHERE x.UnitAccountID = q.UnitAccountID) r ON true
  WHERE q.ClientID = p_clientid AND NOT q.Output AND NOT q.IsDeleted AND r.LockboxCode IS NOT NULL
  ORDER BY r.AccountNumber;
$$;

-- How many homeowner accounts of a client a billing record (or all its billing records) bills.
CREATE OR REPLACE FUNCTION LoadClientCouponTotal(p_clientid integer, p_billingrecordid integer)
RETURNS TABLE (CouponTotal integer) LANGUAGE sql AS $$
  SELECT count(DISTINCT b.UnitAccountID)::integer FROM BillingRecords b JOIN UnitAccounts ua ON ua.UnitAccountID = b.UnitAccountID
  WHERE ua.ClientID = p_clientid AND NOT COALESCE(b.IsDeleted, false) AND (p_billingrecordid IS NULL OR b.BillingRecordID = p_billingrecordid);
$$;

-- 070 CouponPrinting: a new owner's billing records on a transaction account (those of the account and those billing its
-- home), with the record's rounding and posting day and the home's square feet, billing value and parameter value.
CREATE OR REPLACE FUNCTION LoadNewOwnerCouponData(p_unitaccountid integer, p_tacctid integer)
RETURNS TABLE (BillingRecordID integer, UnitAccountID integer, PostingCodeID integer, TAcctID integer, Amount numeric(19,4), Frequency integer, StartDate timestamp,
               EndDate timestamp, CalcType integer, Rounding integer, BillableSQFT integer, BillingValue numeric(19,4), PercentValue numeric(19,4), PostingDay integer)
LANGUAGE sql AS $$
  SELECT b.BillingRecordID, ua.UnitAccountID, b.PostingCodeID, b.TAcctID, b.Amount, b.Frequency, b.StartDate, b.EndDate, b.CalcType, COALESCE(b.Rounding, 0),
         COALESCE(u.BillableSQFT, 0), COALESCE(u.BillingValue, 0),
         COALESCE((SELECT d.ParameterValue FROM UnitBillingParameterDetails d WHERE d.UnitID = ua.UnitID AND d.ParameterID = b.CalcType ORDER BY d.ID LIMIT 1), 0)::numeric(19,4),
         COALESCE(b.PostingDay, 1)
  FROM UnitAccounts ua LEFT JOIN Units u ON u.UnitID = ua.UnitID
  JOIN BillingRecords b ON b.UnitAccountID = ua.UnitAccountID
                        OR (COALESCE(b.UnitAccountID, 0) = 0 AND EXISTS (SELECT 1 FROM BillingRecordItems i WHERE i.BillingRecordID = b.BillingRecordID AND i.UnitID = ua.UnitID))
  WHERE ua.UnitAccountID = p_unitaccountid AND (COALESCE(p_tacctid, 0) = 0 OR b.TAcctID = p_tacctid) AND NOT COALESCE(b.IsDeleted, false)
  ORDER BY b.StartDate, b.BillingRecordID;
$$;

-- 070 CouponPrinting / 089 LeaseProfile: how many units a billing record's client has (and how
-- many of them are billed by square feet: the same count where no areas are kept).
CREATE OR REPLACE FUNCTION GetTotalBRUnitCount(p_billingrecordid integer)
RETURNS TABLE (UnitCount integer) LANGUAGE sql AS $$
  SELECT count(*)::integer FROM UnitAccounts ua
  WHERE NOT ua.IsDeleted AND ua.ClientID = (SELECT x.ClientID FROM BillingRecords b JOIN UnitAccounts x ON x.UnitAccountID = b.UnitAccountID WHERE b.BillingRecordID = p_billingrecordid);
$$;

CREATE OR REPLACE FUNCTION GetTotalBRSFUnitCount(p_billingrecordid integer)
RETURNS TABLE (UnitCount integer) LANGUAGE sql AS $$ SELECT * FROM GetTotalBRUnitCount(p_billingrecordid) $$;

-- Payment gateway (CaliberGatewayPayLease): a client's lockbox codes, its owners as residents,
-- the gateway's payments recorded, those to post and those whose status may still change.
CREATE OR REPLACE FUNCTION CPG_GetLockboxCodeForClientID(p_clientid integer)
RETURNS TABLE (LockBoxCode varchar) LANGUAGE sql AS $$
  SELECT lc.LockboxCode FROM payments_lockbox_codes() lc WHERE lc.ClientID = p_clientid ORDER BY lc.LockboxCode;
$$;

CREATE OR REPLACE FUNCTION CPG_GetOwnersFromClientID(p_clientid integer)
RETURNS TABLE (ResidentID varchar, SecondaryResidentID varchar, UnitID integer, UnitAccountID integer, ContactID integer, NameOption integer, FirstName varchar, LastName varchar,
               Name varchar, StreetAddress varchar, City varchar, State varchar, ZipCode varchar, Phone varchar, LockboxCode varchar, Hold boolean, ClientID integer)
LANGUAGE sql AS $$
  SELECT (ua.UnitID || '|' || c.ContactID || '|0')::varchar, ua.AccountNumber, ua.UnitID, ua.UnitAccountID, c.ContactID, 0, c.FirstName, c.LastName,
         (COALESCE(c.FirstName || ' ', '') || COALESCE(c.LastName, ''))::varchar, u.Address1, u.City, u.State, u.ZipCode, NULL::varchar,
         (SELECT lc.LockboxCode FROM payments_lockbox_codes() lc WHERE lc.ClientID = ua.ClientID ORDER BY lc.PostingCodeID LIMIT 1), COALESCE(ua.OnHold, false), ua.ClientID
  FROM UnitAccounts ua JOIN LinkContactToUnitAccount l ON l.UnitAccountID = ua.UnitAccountID JOIN Contacts c ON c.ContactID = l.ContactID LEFT JOIN Units u ON u.UnitID = ua.UnitID
  WHERE ua.ClientID = p_clientid AND NOT ua.IsDeleted AND COALESCE(ua.IsCurrent, true) AND NOT c.IsDeleted ORDER BY ua.AccountNumber, c.ContactID;
$$;

CREATE OR REPLACE FUNCTION CPG_PostGatewayTransaction(p_transactionid varchar, p_transactiondate timestamp, p_transactiontype varchar, p_unitamount numeric, p_totalamount numeric,
  p_lockboxcode varchar, p_customerid integer, p_clientid integer, p_unitid integer, p_unitaccountid integer, p_contactid integer, p_nameoption integer, p_status varchar, p_hmac varchar)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO GatewayTransactions (TransactionID, TransactionDate, TransactionType, UnitAmount, TotalAmount, LockboxCode, CustomerID, ClientID, UnitID, UnitAccountID, ContactID,
                                   NameOption, Status, HMAC, Posted)
  VALUES (p_transactionid, p_transactiondate, p_transactiontype, p_unitamount, p_totalamount, p_lockboxcode, p_customerid, p_clientid, p_unitid, p_unitaccountid, p_contactid,
          p_nameoption, p_status, p_hmac, true)
  ON CONFLICT (TransactionID) DO UPDATE SET Status = EXCLUDED.Status, Posted = true;
$$;

CREATE OR REPLACE FUNCTION CPG_GetUnPostedTransactions()
RETURNS TABLE (TransactionID varchar, TransactionDate timestamp, TransactionType varchar, UnitAmount numeric(19,4), TotalAmount numeric(19,4), LockboxCode varchar,
               CustomerID integer, ClientID integer, UnitID integer, UnitAccountID integer, ContactID integer, NameOption integer, Status varchar, HMAC varchar)
LANGUAGE sql AS $$
  SELECT g.TransactionID, g.TransactionDate, g.TransactionType, g.UnitAmount, g.TotalAmount, g.LockboxCode, g.CustomerID, g.ClientID, g.UnitID, g.UnitAccountID, g.ContactID,
         g.NameOption, g.Status, g.HMAC
  FROM GatewayTransactions g WHERE NOT g.Posted ORDER BY g.TransactionDate;
$$;

CREATE OR REPLACE FUNCTION CPG_GetPendingTransactions()
RETURNS TABLE (TransactionID varchar, UnitID integer, ContactID integer, NameOption integer, Status varchar, ClientID integer, UnitAccountID integer, TotalAmount numeric(19,4))
LANGUAGE sql AS $$
  SELECT g.TransactionID, g.UnitID, g.ContactID, g.NameOption, g.Status, g.ClientID, g.UnitAccountID, g.TotalAmount FROM GatewayTransactions g
  WHERE upper(COALESCE(g.Status, '')) NOT IN ('APPROVED', 'RETURNED', 'REFUNDED', 'CANCELLED') ORDER BY g.TransactionDate;
$$;

CREATE OR REPLACE FUNCTION CPG_UpdateTransaction(p_transactionid varchar, p_status varchar)
RETURNS void LANGUAGE sql AS $$
  UPDATE GatewayTransactions SET Status = p_status WHERE TransactionID = p_transactionid;
$$;

-- MutualPay: the AP payments not yet submitted, and one marked submitted.
CREATE OR REPLACE FUNCTION MP_GetPayments()
RETURNS TABLE (PaymentID integer, ClientID integer, PaymentGLAccountID integer, PayeeName varchar, Amount numeric(19,4), PaymentDate timestamp, CheckNumber varchar)
LANGUAGE sql AS $$
  SELECT p.PaymentID, p.ClientID, p.PaymentGLAccountID, p.PayeeName, p.Amount, p.PaymentDate, p.CheckNumber FROM Payments p
  WHERE NOT COALESCE(p.SubmittedToMutualPay, false) AND NOT COALESCE(p.Voided, false) AND NOT COALESCE(p.IsDeleted, false) ORDER BY p.ClientID, p.PaymentID;
$$;

CREATE OR REPLACE FUNCTION MP_UpdatePayment(p_paymentid integer)
RETURNS void LANGUAGE sql AS $$
  UPDATE Payments SET SubmittedToMutualPay = true WHERE PaymentID = p_paymentid;
$$;

-- frmDepositEntry: whether payments on a homeowner account are held.
CREATE OR REPLACE FUNCTION IsUnitAccountOnHold(p_unitaccountid integer)
RETURNS TABLE (OnHold boolean) LANGUAGE sql AS $$
  SELECT COALESCE((SELECT ua.OnHold FROM UnitAccounts ua WHERE ua.UnitAccountID = p_unitaccountid), false);
$$;

-- frmOtherDeposits: a client's GL accounts, income accounts marked.
CREATE OR REPLACE FUNCTION LoadAllAccountsPlusIncome(p_clientid integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, IsIncome boolean)
LANGUAGE sql AS $$
  SELECT a.AccountID, a.AccountNumber, a.AccountName, a.AccountTypeID, COALESCE(t.AccountType = 'Income', false)
  FROM Accounts a LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  WHERE a.ClientID = p_clientid AND NOT COALESCE(a.IsDeleted, false) ORDER BY a.AccountNumber;
$$;

-- 019 Import: each client's transaction accounts.
CREATE OR REPLACE FUNCTION LoadAllClientTransactionAccounts()
RETURNS TABLE (ClientID integer, TAcctID integer, TAcctName varchar, IsDefault boolean)
LANGUAGE sql AS $$
  SELECT l.ClientID, l.TAcctID, ta.TAcctName, COALESCE(l.IsDefault, false) FROM LinkClientToTransactionAccount l JOIN TransactionAccounts ta ON ta.TAcctID = l.TAcctID
  WHERE NOT COALESCE(l.IsDeleted, false) ORDER BY l.ClientID, l.TAcctID;
$$;

-- 019 Import: a client's homeowner accounts and their contacts; all clients in short.
CREATE OR REPLACE FUNCTION LoadAllUnitAccountsFromClientID(p_clientid integer)
RETURNS SETOF UnitAccounts LANGUAGE sql AS $$
  SELECT * FROM UnitAccounts WHERE ClientID = p_clientid AND NOT IsDeleted ORDER BY AccountNumber;
$$;

CREATE OR REPLACE FUNCTION LoadAllUnitAccountContactsFromClientID(p_clientid integer)
RETURNS TABLE (UnitAccountID integer, ContactID integer, FirstName varchar, LastName varchar, DisplayName varchar, IsPrimary boolean)
LANGUAGE sql AS $$
  SELECT l.UnitAccountID, c.ContactID, c.FirstName, c.LastName, (COALESCE(c.FirstName || ' ', '') || COALESCE(c.LastName, ''))::varchar, COALESCE(l.IsPrimary, false)
  FROM LinkContactToUnitAccount l JOIN Contacts c ON c.ContactID = l.ContactID JOIN UnitAccounts ua ON ua.UnitAccountID = l.UnitAccountID
  WHERE ua.ClientID = p_clientid AND NOT ua.IsDeleted AND NOT c.IsDeleted ORDER BY l.UnitAccountID, c.ContactID;
$$;

CREATE OR REPLACE FUNCTION LoadShallowClients()
RETURNS TABLE (ClientID integer, ClientName varchar, ClientCode varchar, DivisionID integer)
LANGUAGE sql AS $$
  SELECT c.ClientID, c.ClientName, c.ClientCode, c.DivisionID FROM Clients c WHERE NOT c.IsDeleted ORDER BY c.ClientName;
$$;

-- Clients a user may pick (frmClientSelect lists): active clients, of a division's parent when given.
CREATE OR REPLACE FUNCTION LoadClientsShort(p_userid integer, p_divparentid integer)
RETURNS TABLE (ClientID integer, ClientName varchar, DivisionID integer)
LANGUAGE sql AS $$
  SELECT c.ClientID, c.ClientName, c.DivisionID FROM Clients c
  WHERE NOT c.IsDeleted AND NOT c.InActive AND (COALESCE(p_divparentid, 0) = 0 OR c.DivisionID = p_divparentid) ORDER BY c.ClientName;
$$;

-- frmACH: the names an ACH definition may carry (the homeowner account's contacts).
CREATE OR REPLACE FUNCTION LoadAllOwnerNamePossibilities(p_unitaccountid integer)
RETURNS TABLE (ContactID integer, Name varchar) LANGUAGE sql AS $$
  SELECT c.ContactID, (COALESCE(c.FirstName || ' ', '') || COALESCE(c.LastName, ''))::varchar FROM LinkContactToUnitAccount l JOIN Contacts c ON c.ContactID = l.ContactID
  WHERE l.UnitAccountID = p_unitaccountid AND NOT c.IsDeleted ORDER BY c.ContactID;
$$;

-- frmDepositEntryBatchViewer (reverse a GL deposit): the GL entries of a transaction.
CREATE OR REPLACE FUNCTION LoadGLTransactionDetail(p_transactionid integer)
RETURNS TABLE (GLTransactionID integer, ClientID integer, PostingDate timestamp, Amount numeric(19,4), Description varchar, DebitGLAccountID integer, CreditGLAccountID integer,
               CostCenterID integer, RefNumber varchar, BatchID integer, Reversed boolean, ReversalID integer, AddToDepositSlip boolean, GLDepositID integer)
LANGUAGE sql AS $$
  SELECT g.TransactionID, min(g.ClientID), min(g.PostingDate), max(g.Amount), min(g.Description)::varchar,
         min(g.AccountID) FILTER (WHERE g.Debit), min(g.AccountID) FILTER (WHERE NOT g.Debit), min(g.CostCenterID), NULL::varchar, NULL::integer, false, 0,
         EXISTS (SELECT 1 FROM DepositItems i WHERE i.GLTransactionID = g.TransactionID AND NOT i.IsDeleted), g.TransactionID
  FROM GeneralLedger g WHERE g.TransactionID = p_transactionid AND NOT COALESCE(g.IsDeleted, false) GROUP BY g.TransactionID;
$$;

-- GL viewer / frmAppliedPaymentsBatchViewer: the homeowner accounts and transaction accounts of a
-- GL transaction, with the payments applied in it.
CREATE OR REPLACE FUNCTION LoadUnitTransactionAccountDetailsFromGL(p_transactionid integer)
RETURNS TABLE (ID integer, ARTransactionID integer, PaymentTransactionID integer, UnitAccountID integer, AccountNumber varchar, TAcctID integer, ClientID integer,
               PostingDate timestamp, Amount numeric(19,4), Description varchar, DisplayName varchar)
LANGUAGE sql AS $$
  SELECT a.ID, a.ARTransChargeID, a.ARTransPaymentID, t.UnitAccountID, ua.AccountNumber, t.TAcctID, t.ClientID, a.PostingDate, a.Amount, t.Description, payments_owner_name(t.UnitAccountID)
  FROM AppliedPayments a JOIN ARTransactions t ON t.ARTransactionID = a.ARTransChargeID LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID
  WHERE a.GLTransactionID = p_transactionid AND NOT COALESCE(a.IsDeleted, false)
  UNION ALL
  SELECT NULL, t.ARTransactionID, NULL, t.UnitAccountID, ua.AccountNumber, t.TAcctID, t.ClientID, t.PostingDate, t.Amount, t.Description, payments_owner_name(t.UnitAccountID)
  FROM ARTransactions t LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID
  WHERE t.GLTransactionID = p_transactionid AND NOT COALESCE(t.IsDeleted, false)
    AND NOT EXISTS (SELECT 1 FROM AppliedPayments a WHERE a.GLTransactionID = p_transactionid AND NOT COALESCE(a.IsDeleted, false))
  ORDER BY 5, 2;
$$;

-- Rolls back the GL entries of a transaction token (ARAutomation, central disbursing).
CREATE OR REPLACE FUNCTION RollbackGLTransactions(p_transactionid integer)
RETURNS void LANGUAGE sql AS $$
  DELETE FROM GeneralLedger WHERE TransactionID = p_transactionid;
$$;

-- Delinquency statements: a homeowner account's owners on a transaction account, with the account's balance there.
CREATE OR REPLACE FUNCTION GetStatementDetailsByTacct(p_unitaccountid integer, p_tacctid integer)
RETURNS TABLE (UnitAccountID integer, TAcctID integer, ContactID integer, AccountNumber varchar, DisplayName varchar, r_Address1 varchar, r_Address2 varchar, r_UnitNumber varchar,
               r_City varchar, r_State varchar, r_Zip varchar, Balance numeric(19,4))
LANGUAGE sql AS $$
  SELECT ua.UnitAccountID, p_tacctid, c.ContactID, ua.AccountNumber, (COALESCE(c.FirstName || ' ', '') || COALESCE(c.LastName, ''))::varchar,
         u.Address1, u.Address2, u.UnitNumber, u.City, u.State, u.ZipCode,
         COALESCE((SELECT sum(t.Amount) FROM ARTransactions t WHERE t.UnitAccountID = ua.UnitAccountID AND (COALESCE(p_tacctid, 0) = 0 OR t.TAcctID = p_tacctid) AND NOT COALESCE(t.IsDeleted, false)), 0)
  FROM UnitAccounts ua JOIN LinkContactToUnitAccount l ON l.UnitAccountID = ua.UnitAccountID JOIN Contacts c ON c.ContactID = l.ContactID LEFT JOIN Units u ON u.UnitID = ua.UnitID
  WHERE ua.UnitAccountID = p_unitaccountid ORDER BY c.ContactID;
$$;

-- frmDelinquency: the statements kept for a delinquency.
CREATE OR REPLACE FUNCTION LoadAllStatements(p_refid integer, p_reftype integer)
RETURNS TABLE (StatementID integer, StatementDate timestamp) LANGUAGE sql AS $$
  SELECT s.StatementID, s.StatementDate FROM Statements s WHERE s.RefID = p_refid AND s.RefType = p_reftype ORDER BY s.StatementDate DESC;
$$;

-- frmDelinquency: documents kept for a delinquency.
CREATE OR REPLACE FUNCTION LoadAllDocuments(p_refid integer, p_reftype integer)
RETURNS TABLE (PDocID integer, Name varchar, DateCreated timestamp) LANGUAGE sql AS $$
  SELECT d.PDocID, d.Name, d.DateCreated FROM PDocuments d WHERE d.RefID = p_refid AND d.RefType = p_reftype AND NOT COALESCE(d.IsDeleted, false) ORDER BY d.DateCreated DESC;
$$;

-- 019 Import: custom field values (0 inserts); output NewID.
CREATE OR REPLACE FUNCTION WriteCustomFieldData(p_id integer, p_refid integer, p_reftype integer, p_cfid integer, p_cfvalue text, p_isdeleted boolean, p_userid integer)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
DECLARE id integer := p_id;
BEGIN
  IF COALESCE(id, 0) = 0 THEN
    SELECT d.ID INTO id FROM CFData d WHERE d.RefID = p_refid AND d.RefType = p_reftype AND d.CFID = p_cfid AND NOT COALESCE(d.IsDeleted, false) LIMIT 1;
  END IF;
  IF id IS NULL OR id = 0 THEN
    INSERT INTO CFData (RefID, RefType, CFID, CFValue, IsDeleted, CreatedBy) VALUES (p_refid, p_reftype, p_cfid, p_cfvalue, COALESCE(p_isdeleted, false), p_userid)
    RETURNING CFData.ID INTO id;
  ELSE
    UPDATE CFData SET CFValue = p_cfvalue, IsDeleted = COALESCE(p_isdeleted, false) WHERE CFData.ID = id;
  END IF;
  RETURN QUERY SELECT id;
END $$;

-- 070 AutoFines: a client's compliance posting settings (ARTransactionClient(row)).
CREATE OR REPLACE FUNCTION LoadTransaction_Client(p_clientid integer)
RETURNS TABLE (ClientID integer, ClientName varchar, ARBasis integer, ComplianceCostCenterID integer, CompliancePostingCodeID integer, ComplianceTransactionAccountID integer)
LANGUAGE sql AS $$
  SELECT c.ClientID, c.ClientName, c.ARBasis, c.ComplianceCostCenterID, c.CompliancePostingCodeID, c.ComplianceTransactionAccountID FROM Clients c WHERE c.ClientID = p_clientid;
$$;

-- 070 AutoFines: open violations whose item carries a fine assessed automatically, with the
-- owner, the client's compliance settings and the last compliance charge on the account.
CREATE OR REPLACE FUNCTION GetAutoFineViolations()
RETURNS TABLE (ViolationID integer, ViolationNumber varchar, ClientID integer, ClientName varchar, GroupID integer, GroupCostCenterID integer, UnitAccountID integer,
               Owner varchar, Address varchar, ItemName varchar, CategoryName varchar, StageName varchar, FineAmount numeric(19,4), AutoAssessFreq integer, AutoAssessNum integer,
               LastFineDate timestamp, LastFineAmount numeric(19,4), ARBasis integer, ComplianceCostCenterID integer, CompliancePostingCodeID integer, ComplianceTransactionAccountID integer)
LANGUAGE sql AS $$
  SELECT v.ViolationID, v.ViolationNumber, v.ClientID, c.ClientName, v.GroupID, g.CostCenterID, v.UnitAccountID, payments_owner_name(v.UnitAccountID), u.Address1,
         k.ItemName, kc.CategoryName, NULL::varchar, k.FineAmount, k.AutoAssessFreq, k.AutoAssessNum, lf.PostingDate, lf.Amount,
         c.ARBasis, c.ComplianceCostCenterID, c.CompliancePostingCodeID, c.ComplianceTransactionAccountID
  FROM Violations v JOIN KBItems k ON k.KBItemID = v.KBItemID JOIN Clients c ON c.ClientID = v.ClientID
  LEFT JOIN KBCategories kc ON kc.KBCatID = k.KBCatID LEFT JOIN Groups g ON g.GroupID = v.GroupID LEFT JOIN Units u ON u.UnitID = v.UnitID
  LEFT JOIN LATERAL (SELECT t.PostingDate, t.Amount FROM ARTransactions t WHERE t.UnitAccountID = v.UnitAccountID AND t.PostingCodeID = c.CompliancePostingCodeID
                     AND NOT COALESCE(t.IsDeleted, false) ORDER BY t.PostingDate DESC LIMIT 1) lf ON true
  WHERE v.ClosedDate IS NULL AND NOT COALESCE(v.IsDeleted, false) AND COALESCE(k.FineAmount, 0) > 0 AND COALESCE(k.AutoAssessFreq, 0) > 0
  ORDER BY v.ClientID, v.ViolationID;
$$;

-- 019 frmDataMapperStandard: the custom fields of a client and group (their types, what they are kept on).
CREATE OR REPLACE FUNCTION LoadUnitCustomFields(p_clientid integer, p_groupid integer)
RETURNS TABLE (ID integer, CFDisplayName text, DataType integer, RefType integer)
LANGUAGE sql AS $$
  SELECT DISTINCT t.ID, t.CFDisplayName, t.CFDataType, l.TargetRefType
  FROM CFTypes t JOIN CFLinks l ON l.CFTypeID = t.ID AND NOT COALESCE(l.IsDeleted, false)
  WHERE NOT COALESCE(t.IsDeleted, false) AND (l.RefID = p_clientid OR (COALESCE(p_groupid, 0) <> 0 AND l.RefID = p_groupid))
  ORDER BY t.CFDisplayName;
$$;

-- ===================================================================== lockbox files, reports, delinquency loads (round 6)

-- 070 AutomatedBankingIntegration (Union Bank lockbox file): the bank's lockbox import definitions
-- (ImportLinkToBank) of an import type.
CREATE OR REPLACE FUNCTION LoadLockboxImports(p_importtypeenum integer)
RETURNS TABLE (ImportDefinitionID integer, DefinitionName varchar, ImportTypeEnum integer, LockboxTAccountID integer, LockboxPostingCodeID integer, BankID integer)
LANGUAGE sql AS $$
  SELECT d.ImportDefinitionID, d.DefinitionName, d.ImportTypeEnum, d.LockboxTAccountID, d.LockboxPostingCodeID, l.BankID
  FROM ImportDefinitions d JOIN ImportLinkToBank l ON l.ImportDefID = d.ImportDefinitionID
  WHERE d.ImportTypeEnum = p_importtypeenum AND NOT d.IsDeleted ORDER BY l.BankID, l.LinkID;
$$;

-- 070: a lockbox file already imported (by its name): its LockboxFiles ID, else 0.
CREATE OR REPLACE FUNCTION CheckForUsedLockboxFile(p_filename varchar)
RETURNS TABLE (LBFileID integer) LANGUAGE sql AS $$
  SELECT COALESCE((SELECT f.ID FROM LockboxFiles f WHERE f.FileName = p_filename AND NOT f.IsDeleted ORDER BY f.ID LIMIT 1), 0);
$$;

-- 070: a lockbox file (or a bank's run, 'DataVault', 'ConnectLive!') written as used; its new ID.
CREATE OR REPLACE FUNCTION WriteUsedLockboxFile(p_filename varchar, p_userid integer)
RETURNS TABLE (LBFileID integer) LANGUAGE sql AS $$
  INSERT INTO LockboxFiles (FileName, CreatedBy) VALUES (p_filename, p_userid) RETURNING ID;
$$;

-- 070 SaveReport: the lockbox report of a run (its PDF is uploaded to DocBLOB after); @NewID out.
CREATE OR REPLACE FUNCTION SaveLockboxReport(p_postingdate timestamp, p_bankid integer, p_transcount integer, p_lockboxfileid integer, p_userid integer, OUT NewID integer)
LANGUAGE sql AS $$
  INSERT INTO LockboxReports (PostingDate, BankID, TransCount, LockboxFileID, CreatedBy) VALUES (p_postingdate, p_bankid, p_transcount, p_lockboxfileid, p_userid)
  RETURNING ReportID;
$$;

-- 070: after posting, each lockbox record points at the AR transaction that names it (LockboxRecordID) and at its account.
CREATE OR REPLACE FUNCTION FixLockboxRecordARTransactionMismatches()
RETURNS void LANGUAGE sql AS $$
  UPDATE LockboxRecords r SET ARTransactionID = t.ARTransactionID, UnitAccountID = t.UnitAccountID
  FROM ARTransactions t
  WHERE t.LockboxRecordID = r.RecordID AND NOT COALESCE(t.IsDeleted, false)
    AND (r.ARTransactionID IS DISTINCT FROM t.ARTransactionID OR r.UnitAccountID IS DISTINCT FROM t.UnitAccountID);
$$;

-- 070 (DataVault / QUAVENO records): whether a bank's document (its type, parent id and bank
-- account number) was already posted.
CREATE OR REPLACE FUNCTION AUTO_LockboxAlreadyPosted(p_doctype integer, p_parentid bigint, p_bankaccountnumber text)
RETURNS TABLE (AlreadyPosted boolean) LANGUAGE sql AS $$
  SELECT EXISTS (SELECT 1 FROM LockboxRecords r WHERE r.BankDataType = p_doctype AND r.ParentID = p_parentid
                 AND r.BankAccountNumber::text = p_bankaccountnumber AND COALESCE(r.Posted, false) AND NOT r.IsDeleted);
$$;
CREATE OR REPLACE FUNCTION AUTO_LockboxAlreadyPosted(p_doctype integer, p_parentid bigint, p_bankaccountnumber numeric)
RETURNS TABLE (AlreadyPosted boolean) LANGUAGE sql AS $$
  SELECT x.AlreadyPosted FROM AUTO_LockboxAlreadyPosted(p_doctype, p_parentid, trunc(p_bankaccountnumber)::text) x;
$$;

-- 070 (QUAVENO, ELMENIA): where a payment of an account number under a lockbox (association) code
-- posts; the prior-numbers flag comes as 1 or 0.
CREATE OR REPLACE FUNCTION GetLockboxExtraData(p_accountnumber varchar, p_useprior integer, p_lockboxcode varchar)
RETURNS TABLE (UnitAccountID integer, Description varchar, PostingCodeID integer, GroupID integer, ClientID integer, ClientName varchar, TAcctID integer, DisplayName varchar)
LANGUAGE sql AS $$
  SELECT * FROM LoadPostingInfoByAcctNumAndLockboxCode(p_accountnumber, p_lockboxcode, COALESCE(p_useprior, 0) <> 0);
$$;

-- frmDelinquencyViewer / frmTransactionAccount: a client's posting codes linked to delinquency
-- processes (first result set) and to fee types (second).
CREATE OR REPLACE FUNCTION LoadClientDelinquencySettingsByClient(p_clientid integer)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
BEGIN
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'loadclientdelinquencysettingsbyclient_dp') THEN EXECUTE 'CLOSE loadclientdelinquencysettingsbyclient_dp'; END IF;
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'loadclientdelinquencysettingsbyclient_dft') THEN EXECUTE 'CLOSE loadclientdelinquencysettingsbyclient_dft'; END IF;
  EXECUTE format('DECLARE loadclientdelinquencysettingsbyclient_dp CURSOR WITH HOLD FOR
    SELECT l.DelinquencyProcessID, l.ClientID, l.PostingCodeID FROM LinkClientPCtoDelinquencyProcess l WHERE l.ClientID = %s ORDER BY l.DelinquencyProcessID', COALESCE(p_clientid, 0));
  EXECUTE format('DECLARE loadclientdelinquencysettingsbyclient_dft CURSOR WITH HOLD FOR
    SELECT l.FeeTypeID, l.ClientID, l.PostingCodeID, f.FeeTypeName, pc.PostingCode FROM LinkClientPCtoDelinquencyFeeType l
    LEFT JOIN DelinquencyFeeTypes f ON f.FeeTypeID = l.FeeTypeID LEFT JOIN PostingCodes pc ON pc.PostingCodeID = l.PostingCodeID
    WHERE l.ClientID = %s ORDER BY l.FeeTypeID', COALESCE(p_clientid, 0));
  RETURN NEXT 'loadclientdelinquencysettingsbyclient_dp';
  RETURN NEXT 'loadclientdelinquencysettingsbyclient_dft';
END $$;

-- frmConfigDelinquency / the delinquency forms: a client's own settings of a process (days to
-- start, balances, the fees' cost center), as ClientDelinquencyProcessOverride reads them.
CREATE OR REPLACE FUNCTION LoadClientProcessOverride(p_clientid integer, p_processid integer)
RETURNS SETOF DelinquencyProcessOverrides LANGUAGE sql AS $$
  SELECT * FROM DelinquencyProcessOverrides WHERE ClientID = p_clientid AND DelinquencyProcessID = p_processid AND NOT IsDeleted ORDER BY ID;
$$;

-- frmConfigDelinquency / frmDelinquencyViewer: a client's stage overrides.
CREATE OR REPLACE FUNCTION LoadClientDelinquencyOverrides(p_clientid integer)
RETURNS SETOF DelinquencyOverrides LANGUAGE sql AS $$
  SELECT * FROM DelinquencyOverrides WHERE ClientID = p_clientid AND NOT COALESCE(IsDeleted, false) ORDER BY ProcessID, StageID, OverrideID;
$$;

-- frmDelinquencyViewer / frmTransactionAccount: a client's stage fee overrides.
CREATE OR REPLACE FUNCTION LoadAllClientDelinquencyStageFeeOverrides(p_clientid integer)
RETURNS TABLE (OverrideID integer, ClientID integer, FeeID integer, FeeTypeID integer, FeeTypeName varchar, ProcessID integer, StageID integer, Description varchar,
               Amount numeric(19,4), OriginalAmount numeric(19,4), Percentage numeric(19,4), PercentageAmount numeric(19,4), Included boolean)
LANGUAGE sql AS $$
  SELECT * FROM LoadAllDelinquencyStageFeeOverrides() o WHERE o.ClientID = p_clientid;
$$;

-- frmConfigDelinquencyStageOrder / frmSelSuperAdvanceStages: every stage of every process in the
-- order UpdateStageDisplayOrder saved.
CREATE OR REPLACE FUNCTION LoadDelinquencyStagesForProcessOrder()
RETURNS TABLE (StageID integer, ProcessID integer, ProcessName varchar, StageName varchar, StageCode varchar, DisplayOrder integer)
LANGUAGE sql AS $$
  SELECT s.StageID, s.ProcessID, p.ProcessName, s.StageName, s.StageCode, s.DisplayOrder
  FROM DelinquencyStages s JOIN DelinquencyProcesses p ON p.ProcessID = s.ProcessID AND NOT COALESCE(p.IsDeleted, false)
  WHERE NOT COALESCE(s.IsDeleted, false) ORDER BY s.DisplayOrder, p.ProcessName, s.StageID;
$$;

-- frmConfigureRunInterestProcesses / frmConfigureInterestProcess / RunInterestProcess: the run processes
-- ("ProcessName" as the grid's column test names it).
CREATE OR REPLACE FUNCTION LoadRunInterestProcesses()
RETURNS TABLE (RunProcessID integer, "ProcessName" varchar, Description varchar, LastRun timestamp)
LANGUAGE sql AS $$
  SELECT r.RunProcessID, r.ProcessName, r.Description, r.LastRun FROM InterestRunProcesses r WHERE NOT r.IsDeleted ORDER BY r.ProcessName, r.RunProcessID;
$$;

-- ClientCouponOutput (coupon files): "dbo.[GetDefaultBankAccountNumber]<ClientID>" (a scalar) -> the bank account number of the
-- client's default bank account (its first active operating one, as LoadDefaultAutomationBankAccount picks it).
CREATE OR REPLACE FUNCTION GetDefaultBankAccountNumber(p_clientid integer)
RETURNS varchar LANGUAGE sql AS $$
  SELECT a.BankAccountNumber FROM Accounts a
  WHERE a.ClientID = p_clientid AND a.BankID > 0 AND NOT COALESCE(a.IsDeleted, false) AND NOT COALESCE(a.Inactive, false)
  ORDER BY COALESCE(a.Reserve, false), a.AccountNumber LIMIT 1;
$$;

-- GroupLockboxSetting.Save: "[SaveGroupLockboxSetting]" @LinkID, @GroupID, @PostingCodeID, @TAcctID, @IsDeleted -> a new
-- setting (LinkID 0) is added, an existing one changed or flagged deleted; LoadGroupLockboxCodes reads them back.
CREATE OR REPLACE FUNCTION SaveGroupLockboxSetting(p_linkid integer, p_groupid integer, p_postingcodeid integer, p_tacctid integer, p_isdeleted boolean)
RETURNS TABLE (LinkID integer) LANGUAGE plpgsql AS $$
DECLARE id_ integer := p_linkid;
BEGIN
  IF COALESCE(id_, 0) <= 0 THEN
    INSERT INTO GroupLockboxSettings (GroupID) VALUES (p_groupid) RETURNING GroupLockboxSettings.LinkID INTO id_;
  END IF;
  UPDATE GroupLockboxSettings s SET GroupID = p_groupid, PostingCodeID = COALESCE(p_postingcodeid, 0), TAcctID = COALESCE(p_tacctid, 0),
    IsDeleted = COALESCE(p_isdeleted, false) WHERE s.LinkID = id_;
  RETURN QUERY SELECT id_;
END $$;

-- frmChangeOwnerWizard (at the end): "[FixAppliedPaymentsOnReversedTransactions]" -> the live applications of a charge or payment
-- that has since been reversed are reversed too (as of the reversing entry's date) and the charges they paid are open again.
CREATE OR REPLACE FUNCTION FixAppliedPaymentsOnReversedTransactions()
RETURNS void LANGUAGE sql AS $$
  WITH fixed AS (
    UPDATE AppliedPayments ap SET Reversed = true, LastModified = LOCALTIMESTAMP,
      ReversalDate = COALESCE((SELECT max(r.PostingDate) FROM ARTransactions r WHERE r.ReversalID IN (ap.ARTransChargeID, ap.ARTransPaymentID)
                               AND NOT COALESCE(r.IsDeleted, false)), LOCALTIMESTAMP)
    WHERE NOT ap.Reversed AND NOT COALESCE(ap.IsDeleted, false)
      AND EXISTS (SELECT 1 FROM ARTransactions t WHERE t.ARTransactionID IN (ap.ARTransChargeID, ap.ARTransPaymentID) AND COALESCE(t.Reversed, false))
    RETURNING ap.ARTransChargeID)
  UPDATE ARTransactions SET FullyApplied = false, FullyAppliedDate = NULL WHERE ARTransactionID IN (SELECT f.ARTransChargeID FROM fixed f);
$$;
