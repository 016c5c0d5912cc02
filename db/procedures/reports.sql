-- The data host's stored procedures of the group 'reports' (../shared/procs.groups), as PostgreSQL
-- functions: the OleDb stand-in sends "EXEC Name a, b" and a stored-procedure command as
-- SELECT * FROM name(a, b), binding parameters by position; output parameters are read from the
-- columns of the same name. Each is written from what its callers send and read. Loaded by
-- db/setup.sh after db/schema.sql.

-- ---------------------------------------------------------------------------------------------
-- Financial reports of 089_Reports (AR aging, general ledger, budgets, bank and check registers,
-- AP distribution). Flags sent as 1/0 in EXEC texts are integer parameters.

-- AR items of a client open at a date: a charge's amount less what was applied to it by then, a
-- payment's (negative) amount plus what of it was applied; reversed and deleted ones left out.
CREATE OR REPLACE FUNCTION rep_ar_open(p_clientid integer, p_asof timestamp)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, TAcctID integer, PostingCodeID integer, CostCenterID integer,
               PostingDate timestamp, Description varchar, Amount numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT t.ARTransactionID, t.UnitAccountID, t.TAcctID, t.PostingCodeID, COALESCE(NULLIF(t.CCID, 0), pc.CostCenterID, 0), t.PostingDate,
         t.Description::varchar, t.Amount,
         t.Amount - CASE WHEN t.Amount >= 0
           THEN COALESCE((SELECT sum(a.Amount) FROM AppliedPayments a WHERE a.ARTransChargeID = t.ARTransactionID AND NOT COALESCE(a.IsDeleted, false)
                           AND COALESCE(a.PostingDate, t.PostingDate) <= COALESCE(p_asof, 'infinity')), 0)
           ELSE -COALESCE((SELECT sum(a.Amount) FROM AppliedPayments a WHERE a.ARTransPaymentID = t.ARTransactionID AND NOT COALESCE(a.IsDeleted, false)
                           AND COALESCE(a.PostingDate, t.PostingDate) <= COALESCE(p_asof, 'infinity')), 0) END
  FROM ARTransactions t LEFT JOIN PostingCodes pc ON pc.PostingCodeID = t.PostingCodeID
  WHERE t.ClientID = p_clientid AND t.PostingDate <= COALESCE(p_asof, 'infinity')
    AND NOT COALESCE(t.Reversed, false) AND NOT COALESCE(t.IsDeleted, false) AND COALESCE(t.ReversalID, 0) = 0;
$$;

-- A homeowner account as the aging reports show it: home, group, primary contact, owner kind, last payment.
CREATE OR REPLACE FUNCTION rep_ar_account(p_clientid integer, p_asof timestamp)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT ua.UnitAccountID, ua.AccountNumber::varchar, ua.UnitID, ua.GroupID, g.GroupName::varchar, g.GroupCode::varchar,
         u.LotNumber, u.UnitNumber::varchar, u.Address1::varchar, u.Address2::varchar, u.City::varchar, u.State::varchar, u.ZipCode::varchar,
         c.DisplayName::varchar, c.FirstName1::varchar, c.LastName1::varchar, NULL::varchar, NULL::varchar, NOT COALESCE(ua.IsCurrent, true),
         lp.PostingDate, -lp.Amount
  FROM UnitAccounts ua LEFT JOIN Units u ON u.UnitID = ua.UnitID LEFT JOIN Groups g ON g.GroupID = ua.GroupID
  LEFT JOIN LATERAL (SELECT ct.DisplayName, ct.FirstName1, ct.LastName1 FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID
                     WHERE l.UnitAccountID = ua.UnitAccountID ORDER BY l.IsPrimary DESC NULLS LAST, l.ContactID LIMIT 1) c ON true
  LEFT JOIN LATERAL (SELECT t.PostingDate, t.Amount FROM ARTransactions t WHERE t.UnitAccountID = ua.UnitAccountID AND t.Amount < 0
                     AND t.PostingDate <= COALESCE(p_asof, 'infinity') AND NOT COALESCE(t.IsDeleted, false) AND NOT COALESCE(t.Reversed, false)
                     ORDER BY t.PostingDate DESC, t.ARTransactionID DESC LIMIT 1) lp ON true
  WHERE ua.ClientID = p_clientid AND NOT COALESCE(ua.IsDeleted, false);
$$;

-- The open balance of each homeowner account at a date, optionally one row per transaction account
-- (p_bytacct), posting code (p_bypc) or cost center (p_bycc); p_cc > 0 keeps that cost center's
-- items, p_pcids (a comma list) those posting codes; p_from/p_to keep items posted in that range.
CREATE OR REPLACE FUNCTION rep_ar_balances(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp, p_cc integer,
  p_bytacct boolean, p_bypc boolean, p_bycc boolean, p_pcids text, p_from timestamp DEFAULT NULL, p_to timestamp DEFAULT NULL)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT a.UnitAccountID, a.AccountNumber, a.UnitID, a.GroupID, a.GroupName, a.GroupCode, a.LotNumber, a.UnitNumber, a.Address1, a.Address2,
         a.City, a.State, a.ZipCode, a.DisplayName, a.FirstName1, a.LastName1, a.Status, a.AlternateStatus, a.PriorOwner, a.LastPaymentDate,
         a.LastPaymentAmount, x.TAcctID, ta.TAcctName::varchar, x.PostingCodeID, pc.PostingCode::varchar, x.CostCenterID, cc.CostCenterName::varchar, x.Balance
  FROM (SELECT o.UnitAccountID, CASE WHEN p_bytacct THEN o.TAcctID END AS TAcctID, CASE WHEN p_bypc THEN o.PostingCodeID END AS PostingCodeID,
               CASE WHEN p_bycc THEN o.CostCenterID END AS CostCenterID, sum(o.Balance) AS Balance
        FROM rep_ar_open(p_clientid, p_asof) o
        WHERE (COALESCE(p_cc, 0) <= 0 OR o.CostCenterID = p_cc)
          AND (NULLIF(trim(COALESCE(p_pcids, '')), '') IS NULL OR o.PostingCodeID::text = ANY (string_to_array(replace(p_pcids, ' ', ''), ',')))
          AND o.PostingDate >= COALESCE(p_from, '-infinity') AND o.PostingDate <= COALESCE(p_to, 'infinity')
        GROUP BY 1, 2, 3, 4) x
  JOIN rep_ar_account(p_clientid, p_asof) a ON a.UnitAccountID = x.UnitAccountID
  LEFT JOIN TransactionAccounts ta ON ta.TAcctID = x.TAcctID LEFT JOIN PostingCodes pc ON pc.PostingCodeID = x.PostingCodeID
  LEFT JOIN CostCenters cc ON cc.CostCenterID = x.CostCenterID
  WHERE (COALESCE(p_prior, 1) <> 0 OR NOT a.PriorOwner) AND (COALESCE(p_current, 1) <> 0 OR a.PriorOwner)
  ORDER BY a.AccountNumber, x.TAcctID, x.PostingCodeID;
$$;

-- The open items posted in a range (the aging buckets' detail lines).
CREATE OR REPLACE FUNCTION rep_ar_detail(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_cc integer)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, TAcctID integer, TAcctName varchar,
               PostingCodeID integer, PostingCode varchar, CostCenterID integer, PostingDate timestamp, Description varchar, Amount numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT o.ARTransactionID, o.UnitAccountID, ua.AccountNumber::varchar, ua.GroupID, NOT COALESCE(ua.IsCurrent, true), o.TAcctID, ta.TAcctName::varchar,
         o.PostingCodeID, pc.PostingCode::varchar, o.CostCenterID, o.PostingDate, o.Description, o.Amount, o.Balance
  FROM rep_ar_open(p_clientid, COALESCE(p_asof, p_to)) o JOIN UnitAccounts ua ON ua.UnitAccountID = o.UnitAccountID
  LEFT JOIN TransactionAccounts ta ON ta.TAcctID = o.TAcctID LEFT JOIN PostingCodes pc ON pc.PostingCodeID = o.PostingCodeID
  WHERE o.PostingDate >= COALESCE(p_from, '-infinity') AND o.PostingDate <= COALESCE(p_to, 'infinity') AND o.Balance <> 0
    AND (COALESCE(p_cc, 0) <= 0 OR o.CostCenterID = p_cc)
  ORDER BY ua.AccountNumber, o.PostingDate, o.ARTransactionID;
$$;

-- Open balance by posting code (the posting code summaries), over a range when given.
CREATE OR REPLACE FUNCTION rep_ar_pcsummary(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp, p_cc integer,
  p_from timestamp DEFAULT NULL, p_to timestamp DEFAULT NULL, p_bytacct boolean DEFAULT false)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT b.PostingCodeID, b.PostingCode, b.TAcctID, sum(b.Balance)
  FROM rep_ar_balances(p_clientid, p_prior, p_current, p_asof, p_cc, p_bytacct, true, false, NULL, p_from, p_to) b
  GROUP BY 1, 2, 3 ORDER BY 2, 3;
$$;

-- Each account's open balance split into the four aging ranges (the combined aging loads).
CREATE OR REPLACE FUNCTION rep_ar_combined(p_clientid integer, d90a timestamp, d90b timestamp, d60a timestamp, d60b timestamp, d30a timestamp, d30b timestamp,
  d0a timestamp, d0b timestamp, p_asof timestamp, p_prior integer, p_current integer, p_cc integer, p_pcids text, p_bypc boolean)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, LastPaymentDate timestamp, LastPaymentAmount numeric(19,4),
               TAcctID integer, TAcctName varchar, PostingCodeID integer, PostingCode varchar,
               Late90 numeric(19,4), Late60 numeric(19,4), Late30 numeric(19,4), "current" numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT b.UnitAccountID, b.AccountNumber, b.GroupID, b.PriorOwner, b.LastPaymentDate, b.LastPaymentAmount, b.TAcctID, b.TAcctName,
         CASE WHEN p_bypc THEN b.PostingCodeID END, CASE WHEN p_bypc THEN b.PostingCode END,
         sum(b.Balance) FILTER (WHERE b.PostingDate BETWEEN COALESCE(d90a, '-infinity') AND COALESCE(d90b, 'infinity')),
         sum(b.Balance) FILTER (WHERE b.PostingDate BETWEEN COALESCE(d60a, '-infinity') AND COALESCE(d60b, 'infinity')),
         sum(b.Balance) FILTER (WHERE b.PostingDate BETWEEN COALESCE(d30a, '-infinity') AND COALESCE(d30b, 'infinity')),
         sum(b.Balance) FILTER (WHERE b.PostingDate BETWEEN COALESCE(d0a, '-infinity') AND COALESCE(d0b, 'infinity')),
         sum(b.Balance)
  FROM (SELECT d.*, a.LastPaymentDate, a.LastPaymentAmount FROM rep_ar_detail(p_clientid, NULL, p_asof, p_asof, p_cc) d
        JOIN rep_ar_account(p_clientid, p_asof) a ON a.UnitAccountID = d.UnitAccountID
        WHERE (COALESCE(p_prior, 1) <> 0 OR NOT d.PriorOwner) AND (COALESCE(p_current, 1) <> 0 OR d.PriorOwner)
          AND (NULLIF(trim(COALESCE(p_pcids, '')), '') IS NULL OR d.PostingCodeID::text = ANY (string_to_array(replace(p_pcids, ' ', ''), ',')))) b
  GROUP BY 1, 2, 3, 4, 5, 6, 7, 8, 9, 10 ORDER BY 2, 7;
$$;

CREATE OR REPLACE FUNCTION rep_ar_pccombined(p_clientid integer, d90a timestamp, d90b timestamp, d60a timestamp, d60b timestamp, d30a timestamp, d30b timestamp,
  d0a timestamp, d0b timestamp, p_asof timestamp, p_prior integer, p_current integer, p_cc integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, PCLate90 numeric(19,4), PCLate60 numeric(19,4), PCLate30 numeric(19,4), PCCurrent numeric(19,4), PCTotal numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT c.PostingCodeID, c.PostingCode, sum(c.Late90), sum(c.Late60), sum(c.Late30), sum(c."current"), sum(c.Balance)
  FROM rep_ar_combined(p_clientid, d90a, d90b, d60a, d60b, d30a, d30b, d0a, d0b, p_asof, p_prior, p_current, p_cc, NULL, true) c
  GROUP BY 1, 2 ORDER BY 2;
$$;
-- ArAgingReportDetail: each homeowner account's open balance at the as-of date.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalances(p_clientid integer, p_prior integer, p_asof timestamp)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, p_prior, 1, p_asof, 0, false, false, false, NULL) $$;

-- ArAgingReportDetailBySingleCC: the same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesSingleCC(p_clientid integer, p_prior integer, p_asof timestamp, p_cc integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, p_prior, 1, p_asof, p_cc, false, false, false, NULL) $$;

-- ARAgingReportByPostingCodeSelection: open balance by transaction account of the chosen posting codes.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByPC(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp, p_lastpayment integer, p_pcids text)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, p_prior, p_current, p_asof, 0, true, false, false, p_pcids) $$;

-- ARAgingReportByPostingCodeSelectionAndSingleCC: the same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByPCCC(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp, p_lastpayment integer, p_pcids text, p_cc integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, p_prior, p_current, p_asof, p_cc, true, false, false, p_pcids) $$;

-- AR aging by transaction account: each account's open balance on each transaction account.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByTAcct(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp, p_flag integer DEFAULT 0)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, p_prior, p_current, p_asof, 0, true, false, false, NULL) $$;

-- ARAgingReportByCCSingle: the same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByTAcctSingleCC(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp, p_flag integer, p_cc integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, p_prior, p_current, p_asof, p_cc, true, false, false, NULL) $$;

-- ARAgingReportByCC: by transaction account and cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByTAcctCC(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp, p_flag integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, p_prior, p_current, p_asof, 0, true, false, true, NULL) $$;

-- ARAgingReportByPostingCodeSelectionCC: by transaction account and cost center, of the chosen posting codes.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByTAcctCCPC(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp, p_flag integer, p_pcids text)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, p_prior, p_current, p_asof, 0, true, false, true, p_pcids) $$;

-- ARAgingDetailByPC: by transaction account and posting code.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByTAcctPC(p_clientid integer, p_prior integer, p_asof timestamp)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, p_prior, 1, p_asof, 0, true, true, false, NULL) $$;

-- Posting code summary of the open balances at the as-of date.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesPCSummary(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pcsummary(p_clientid, p_prior, p_current, p_asof, 0) $$;

-- The same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesPCSummarySingleCC(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp, p_cc integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pcsummary(p_clientid, p_prior, p_current, p_asof, p_cc) $$;

-- The posting code summary of the cost center aging reports.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesPCSummaryCC(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pcsummary(p_clientid, p_prior, p_current, p_asof, 0) $$;

-- Posting code summary by transaction account.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesPCSummaryByTAcct(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pcsummary(p_clientid, p_prior, p_current, p_asof, 0, NULL, NULL, true) $$;

-- The same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesPCSummaryByTAcctSingleCC(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp, p_cc integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pcsummary(p_clientid, p_prior, p_current, p_asof, p_cc, NULL, NULL, true) $$;

-- Posting code summary of the items posted in one aging range.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangePCSummary(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_prior integer, p_current integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pcsummary(p_clientid, p_prior, p_current, p_asof, 0, p_from, p_to) $$;

-- The same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangePCSummarySingleCC(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_prior integer, p_current integer, p_cc integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pcsummary(p_clientid, p_prior, p_current, p_asof, p_cc, p_from, p_to) $$;

-- The same in the cost center aging reports.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangePCSummaryCC(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_prior integer, p_current integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pcsummary(p_clientid, p_prior, p_current, p_asof, 0, p_from, p_to) $$;

-- Range posting code summary by transaction account.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangePCSummaryTAcctID(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_prior integer, p_current integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pcsummary(p_clientid, p_prior, p_current, p_asof, 0, p_from, p_to, true) $$;

-- The same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangePCSummaryTAcctIDCC(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_prior integer, p_current integer, p_cc integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pcsummary(p_clientid, p_prior, p_current, p_asof, p_cc, p_from, p_to, true) $$;

-- Posting code totals of the four aging ranges at once.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangePCSummaryCombined(p_clientid integer, d90a timestamp, d90b timestamp, d60a timestamp, d60b timestamp, d30a timestamp, d30b timestamp, d0a timestamp, d0b timestamp, p_asof timestamp, p_prior integer, p_current integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, PCLate90 numeric(19,4), PCLate60 numeric(19,4), PCLate30 numeric(19,4), PCCurrent numeric(19,4), PCTotal numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pccombined(p_clientid, d90a, d90b, d60a, d60b, d30a, d30b, d0a, d0b, p_asof, p_prior, p_current, 0) $$;

-- The same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangePCSummaryCombinedSingleCC(p_clientid integer, d90a timestamp, d90b timestamp, d60a timestamp, d60b timestamp, d30a timestamp, d30b timestamp, d0a timestamp, d0b timestamp, p_asof timestamp, p_prior integer, p_current integer, p_cc integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, PCLate90 numeric(19,4), PCLate60 numeric(19,4), PCLate30 numeric(19,4), PCCurrent numeric(19,4), PCTotal numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pccombined(p_clientid, d90a, d90b, d60a, d60b, d30a, d30b, d0a, d0b, p_asof, p_prior, p_current, p_cc) $$;

-- Open balance by transaction account of the items posted in one aging range.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangeTAcct(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_flag integer DEFAULT 0)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, 1, 1, p_asof, 0, true, false, false, NULL, p_from, p_to) $$;

-- The same by cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangeTAcctCC(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, 1, 1, p_asof, 0, true, false, true, NULL, p_from, p_to) $$;

-- The same by cost center, of the chosen posting codes.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangeTAcctCCPC(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_pcids text)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, 1, 1, p_asof, 0, true, false, true, p_pcids, p_from, p_to) $$;

-- The same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangeTAcctSingleCC(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_flag integer, p_cc integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, 1, 1, p_asof, p_cc, true, false, false, NULL, p_from, p_to) $$;

-- Each account's open balance by transaction account in the four aging ranges at once.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangeTAcctCombined(p_clientid integer, d90a timestamp, d90b timestamp, d60a timestamp, d60b timestamp, d30a timestamp, d30b timestamp, d0a timestamp, d0b timestamp, p_asof timestamp, p_flag integer DEFAULT 0)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, LastPaymentDate timestamp, LastPaymentAmount numeric(19,4),
               TAcctID integer, TAcctName varchar, PostingCodeID integer, PostingCode varchar,
               Late90 numeric(19,4), Late60 numeric(19,4), Late30 numeric(19,4), "current" numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_combined(p_clientid, d90a, d90b, d60a, d60b, d30a, d30b, d0a, d0b, p_asof, 1, 1, 0, NULL, false) $$;

-- The same of the chosen posting codes.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangeTAcctCombinedPC(p_clientid integer, d90a timestamp, d90b timestamp, d60a timestamp, d60b timestamp, d30a timestamp, d30b timestamp, d0a timestamp, d0b timestamp, p_asof timestamp, p_lastpayment integer, p_pcids text)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, LastPaymentDate timestamp, LastPaymentAmount numeric(19,4),
               TAcctID integer, TAcctName varchar, PostingCodeID integer, PostingCode varchar,
               Late90 numeric(19,4), Late60 numeric(19,4), Late30 numeric(19,4), "current" numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_combined(p_clientid, d90a, d90b, d60a, d60b, d30a, d30b, d0a, d0b, p_asof, 1, 1, 0, p_pcids, false) $$;

-- The same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangeTAcctCombinedPCCC(p_clientid integer, d90a timestamp, d90b timestamp, d60a timestamp, d60b timestamp, d30a timestamp, d30b timestamp, d0a timestamp, d0b timestamp, p_asof timestamp, p_lastpayment integer, p_pcids text, p_cc integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, LastPaymentDate timestamp, LastPaymentAmount numeric(19,4),
               TAcctID integer, TAcctName varchar, PostingCodeID integer, PostingCode varchar,
               Late90 numeric(19,4), Late60 numeric(19,4), Late30 numeric(19,4), "current" numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_combined(p_clientid, d90a, d90b, d60a, d60b, d30a, d30b, d0a, d0b, p_asof, 1, 1, p_cc, p_pcids, false) $$;

-- The same for one cost center, all posting codes.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangeTAcctCombinedSingleCC(p_clientid integer, d90a timestamp, d90b timestamp, d60a timestamp, d60b timestamp, d30a timestamp, d30b timestamp, d0a timestamp, d0b timestamp, p_asof timestamp, p_flag integer, p_cc integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, LastPaymentDate timestamp, LastPaymentAmount numeric(19,4),
               TAcctID integer, TAcctName varchar, PostingCodeID integer, PostingCode varchar,
               Late90 numeric(19,4), Late60 numeric(19,4), Late30 numeric(19,4), "current" numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_combined(p_clientid, d90a, d90b, d60a, d60b, d30a, d30b, d0a, d0b, p_asof, 1, 1, p_cc, NULL, false) $$;

-- The open items posted in one aging range (the detail lines).
CREATE OR REPLACE FUNCTION GetLateClientAccountBalancesByRangeDetail(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, TAcctID integer, TAcctName varchar,
               PostingCodeID integer, PostingCode varchar, CostCenterID integer, PostingDate timestamp, Description varchar, Amount numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_detail(p_clientid, p_from, p_to, p_asof, 0) $$;

-- The same in the posting code detail.
CREATE OR REPLACE FUNCTION GetLateClientAccountBalancesByRangeDetailByPC(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, TAcctID integer, TAcctName varchar,
               PostingCodeID integer, PostingCode varchar, CostCenterID integer, PostingDate timestamp, Description varchar, Amount numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_detail(p_clientid, p_from, p_to, p_asof, 0) $$;

-- The same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientAccountBalancesByRangeDetailCC(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_cc integer)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, TAcctID integer, TAcctName varchar,
               PostingCodeID integer, PostingCode varchar, CostCenterID integer, PostingDate timestamp, Description varchar, Amount numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_detail(p_clientid, p_from, p_to, p_asof, p_cc) $$;

-- The same in the transaction account detail.
CREATE OR REPLACE FUNCTION GetLateClientAccountBalancesByRangeDetailTAcct(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, TAcctID integer, TAcctName varchar,
               PostingCodeID integer, PostingCode varchar, CostCenterID integer, PostingDate timestamp, Description varchar, Amount numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_detail(p_clientid, p_from, p_to, p_asof, 0) $$;

-- The same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientAccountBalancesByRangeDetailTAcctCC(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_cc integer)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, TAcctID integer, TAcctName varchar,
               PostingCodeID integer, PostingCode varchar, CostCenterID integer, PostingDate timestamp, Description varchar, Amount numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_detail(p_clientid, p_from, p_to, p_asof, p_cc) $$;

-- ---------------------------------------------------------------------------------------------
-- General ledger balances. Amounts are debit-positive (debit less credit), as the ledger's loads give them.

-- Each account of a client with its ledger sums: before the fiscal year (REBalance), from the fiscal
-- year start to the end (YTDBalance), in the range (Balance, debits, credits), and at the end
-- (EndingBalance); p_cc > 0 keeps one cost center's entries, p_bycc gives a row per cost center.
CREATE OR REPLACE FUNCTION rep_gl_balances(p_clientid integer, p_from timestamp, p_to timestamp, p_fystart timestamp, p_cc integer, p_bycc boolean)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar,
               DebitPositive boolean, AcctCategoryID integer, CategoryName varchar, ParentID integer, DisplayOrder integer, Reserve boolean,
               Inactive boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber integer, Balance numeric(19,4), YTDBalance numeric(19,4),
               REBalance numeric(19,4), BeginningBalance numeric(19,4), DebitAmount numeric(19,4), CreditAmount numeric(19,4),
               EndingBalance numeric(19,4), TransactionCount integer)
LANGUAGE sql STABLE AS $$
  WITH g AS (
    SELECT g.AccountID, CASE WHEN p_bycc THEN COALESCE(g.CostCenterID, 0) END AS CostCenterID, g.PostingDate,
           CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END AS Amt, g.Debit, g.Amount
    FROM GeneralLedger g
    WHERE g.ClientID = p_clientid AND NOT COALESCE(g.IsDeleted, false) AND g.PostingDate <= COALESCE(p_to, 'infinity')
      AND (COALESCE(p_cc, 0) <= 0 OR g.CostCenterID = p_cc)),
  s AS (
    SELECT g.AccountID, g.CostCenterID,
           COALESCE(sum(g.Amt) FILTER (WHERE g.PostingDate >= COALESCE(p_from, '-infinity')), 0) AS Balance,
           COALESCE(sum(g.Amt) FILTER (WHERE g.PostingDate >= COALESCE(p_fystart, '-infinity')), 0) AS YTDBalance,
           COALESCE(sum(g.Amt) FILTER (WHERE g.PostingDate < COALESCE(p_fystart, '-infinity')), 0) AS REBalance,
           COALESCE(sum(g.Amt) FILTER (WHERE g.PostingDate < COALESCE(p_from, '-infinity')), 0) AS Beginning,
           COALESCE(sum(g.Amount) FILTER (WHERE g.Debit AND g.PostingDate >= COALESCE(p_from, '-infinity')), 0) AS Debits,
           COALESCE(sum(g.Amount) FILTER (WHERE NOT g.Debit AND g.PostingDate >= COALESCE(p_from, '-infinity')), 0) AS Credits,
           COALESCE(sum(g.Amt), 0) AS Ending,
           (count(*) FILTER (WHERE g.PostingDate >= COALESCE(p_from, p_fystart, '-infinity')))::integer AS Cnt
    FROM g GROUP BY 1, 2)
  SELECT a.AccountID, a.ClientID, a.AccountNumber::varchar, a.AccountName::varchar, a.AccountTypeID, t.AccountType::varchar, COALESCE(t.DebitPositive, true),
         a.AcctCategoryID, ac.CategoryName::varchar, COALESCE(a.ParentID, 0), a.DisplayOrder, COALESCE(a.Reserve, false), COALESCE(a.Inactive, false),
         COALESCE(s.CostCenterID, CASE WHEN p_bycc THEN 0 END), cc.CostCenterName::varchar, cc.CostCenterNumber,
         COALESCE(s.Balance, 0), COALESCE(s.YTDBalance, 0), COALESCE(s.REBalance, 0), COALESCE(s.Beginning, 0), COALESCE(s.Debits, 0), COALESCE(s.Credits, 0),
         COALESCE(s.Ending, 0), COALESCE(s.Cnt, 0)
  FROM Accounts a LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  LEFT JOIN AccountCategories ac ON ac.AcctCategoryID = a.AcctCategoryID
  LEFT JOIN s ON s.AccountID = a.AccountID LEFT JOIN CostCenters cc ON cc.CostCenterID = s.CostCenterID
  WHERE a.ClientID = p_clientid AND NOT COALESCE(a.IsDeleted, false)
  ORDER BY t.DisplayOrder, a.DisplayOrder, a.AccountNumber, s.CostCenterID;
$$;

-- BalanceSheetReport, clsCommitments: each active account's balances at the period end (RE before the
-- fiscal year, YTD since its start).
CREATE OR REPLACE FUNCTION LoadReportingAccountBalances(p_clientid integer, p_periodend timestamp, p_fystart timestamp)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar,
               DebitPositive boolean, AcctCategoryID integer, CategoryName varchar, ParentID integer, DisplayOrder integer, Reserve boolean,
               Inactive boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber integer, Balance numeric(19,4), YTDBalance numeric(19,4),
               REBalance numeric(19,4), BeginningBalance numeric(19,4), DebitAmount numeric(19,4), CreditAmount numeric(19,4),
               EndingBalance numeric(19,4), TransactionCount integer)
LANGUAGE sql STABLE AS $$
  SELECT * FROM rep_gl_balances(p_clientid, p_fystart, p_periodend, p_fystart, 0, false) b WHERE NOT b.Inactive;
$$;

-- BalanceSheetComparison: the same, with inactive accounts that still carry a balance.
CREATE OR REPLACE FUNCTION LoadReportingAccountBalances_PlusInactivesWithNonZeroBalance(p_clientid integer, p_periodend timestamp, p_fystart timestamp)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar,
               DebitPositive boolean, AcctCategoryID integer, CategoryName varchar, ParentID integer, DisplayOrder integer, Reserve boolean,
               Inactive boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber integer, Balance numeric(19,4), YTDBalance numeric(19,4),
               REBalance numeric(19,4), BeginningBalance numeric(19,4), DebitAmount numeric(19,4), CreditAmount numeric(19,4),
               EndingBalance numeric(19,4), TransactionCount integer)
LANGUAGE sql STABLE AS $$
  SELECT * FROM rep_gl_balances(p_clientid, p_fystart, p_periodend, p_fystart, 0, false) b WHERE NOT b.Inactive OR b.EndingBalance <> 0;
$$;

-- BalanceSheetReportCC: the balances of one cost center (0: a row per cost center).
CREATE OR REPLACE FUNCTION LoadReportingAccountBalancesByCC(p_clientid integer, p_periodend timestamp, p_fystart timestamp, p_cc integer)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar,
               DebitPositive boolean, AcctCategoryID integer, CategoryName varchar, ParentID integer, DisplayOrder integer, Reserve boolean,
               Inactive boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber integer, Balance numeric(19,4), YTDBalance numeric(19,4),
               REBalance numeric(19,4), BeginningBalance numeric(19,4), DebitAmount numeric(19,4), CreditAmount numeric(19,4),
               EndingBalance numeric(19,4), TransactionCount integer)
LANGUAGE sql STABLE AS $$
  SELECT * FROM rep_gl_balances(p_clientid, p_fystart, p_periodend, p_fystart, p_cc, COALESCE(p_cc, 0) <= 0) b WHERE NOT b.Inactive;
$$;

-- Income statements and budget comparisons: each account's activity in a range.
CREATE OR REPLACE FUNCTION LoadReportingAccountBalancesByRange(p_clientid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar,
               DebitPositive boolean, AcctCategoryID integer, CategoryName varchar, ParentID integer, DisplayOrder integer, Reserve boolean,
               Inactive boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber integer, Balance numeric(19,4), YTDBalance numeric(19,4),
               REBalance numeric(19,4), BeginningBalance numeric(19,4), DebitAmount numeric(19,4), CreditAmount numeric(19,4),
               EndingBalance numeric(19,4), TransactionCount integer)
LANGUAGE sql STABLE AS $$
  SELECT * FROM rep_gl_balances(p_clientid, p_start, p_end, p_start, 0, false);
$$;

-- The same for one cost center.
CREATE OR REPLACE FUNCTION LoadReportingAccountBalancesByRangeCC(p_clientid integer, p_start timestamp, p_end timestamp, p_cc integer)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar,
               DebitPositive boolean, AcctCategoryID integer, CategoryName varchar, ParentID integer, DisplayOrder integer, Reserve boolean,
               Inactive boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber integer, Balance numeric(19,4), YTDBalance numeric(19,4),
               REBalance numeric(19,4), BeginningBalance numeric(19,4), DebitAmount numeric(19,4), CreditAmount numeric(19,4),
               EndingBalance numeric(19,4), TransactionCount integer)
LANGUAGE sql STABLE AS $$
  SELECT * FROM rep_gl_balances(p_clientid, p_start, p_end, p_start, p_cc, false);
$$;

-- IncomeStatement, IncomeStatementTrendByPeriodCC: each account's activity in a range by cost center
-- (one cost center when given).
CREATE OR REPLACE FUNCTION LoadReportingCCAccountBalancesByRange(p_clientid integer, p_start timestamp, p_end timestamp, p_cc integer DEFAULT 0)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar,
               DebitPositive boolean, AcctCategoryID integer, CategoryName varchar, ParentID integer, DisplayOrder integer, Reserve boolean,
               Inactive boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber integer, Balance numeric(19,4), YTDBalance numeric(19,4),
               REBalance numeric(19,4), BeginningBalance numeric(19,4), DebitAmount numeric(19,4), CreditAmount numeric(19,4),
               EndingBalance numeric(19,4), TransactionCount integer)
LANGUAGE sql STABLE AS $$
  SELECT * FROM rep_gl_balances(p_clientid, p_start, p_end, p_start, p_cc, true) b WHERE b.TransactionCount > 0;
$$;

-- GLTrialBalanceReport: each account's balance at the range start, since the fiscal year start up to
-- the range start, its debits and credits in the range, and its balance at the range end.
CREATE OR REPLACE FUNCTION GetGLTrialBalanceData(p_clientid integer, p_start timestamp, p_end timestamp, p_fystart timestamp)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar, ParentID integer,
               BeginBalanceAmount numeric(19,4), FYBeginBalanceAmount numeric(19,4), DebitAmount numeric(19,4), CreditAmount numeric(19,4),
               CurrentAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT b.AccountID, b.AccountNumber, b.AccountName, b.AccountTypeID, b.AccountType, b.ParentID, b.BeginningBalance,
         b.BeginningBalance - COALESCE((SELECT sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END) FROM GeneralLedger g
                                        WHERE g.AccountID = b.AccountID AND NOT COALESCE(g.IsDeleted, false) AND g.PostingDate < p_fystart), 0),
         b.DebitAmount, b.CreditAmount, b.EndingBalance
  FROM rep_gl_balances(p_clientid, p_start, p_end, p_fystart, 0, false) b;
$$;

-- The net of the income and expense accounts before a fiscal year start (what the year closes into
-- retained earnings): operating accounts, and reserve accounts.
CREATE OR REPLACE FUNCTION rep_retained_earnings(p_clientid integer, p_fystart timestamp, p_reserve boolean)
RETURNS numeric LANGUAGE sql STABLE AS $$
  SELECT COALESCE(sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END), 0)
  FROM GeneralLedger g JOIN Accounts a ON a.AccountID = g.AccountID JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  WHERE g.ClientID = p_clientid AND NOT COALESCE(g.IsDeleted, false) AND g.PostingDate < p_fystart
    AND t.AccountType IN ('Income', 'Expense') AND COALESCE(a.Reserve, false) = p_reserve;
$$;

CREATE OR REPLACE FUNCTION GetRetainedEarningsAmount(p_clientid integer, p_fystart timestamp)
RETURNS TABLE (Amount numeric) LANGUAGE sql STABLE AS $$ SELECT rep_retained_earnings(p_clientid, p_fystart, false) $$;

CREATE OR REPLACE FUNCTION GetReserveRetainedEarningsAmount(p_clientid integer, p_fystart timestamp)
RETURNS TABLE (Amount numeric) LANGUAGE sql STABLE AS $$ SELECT rep_retained_earnings(p_clientid, p_fystart, true) $$;

-- The AR aging reports: the client's posting codes, and its groups of homes.
CREATE OR REPLACE FUNCTION LoadReportingPostingCodes(p_clientid integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, LineItemDescription varchar, Type integer, TAcctID integer, CostCenterID integer, Precedence integer)
LANGUAGE sql STABLE AS $$
  SELECT p.PostingCodeID, p.PostingCode::varchar, p.LineItemDescription::varchar, p.Type, p.TAcctID, p.CostCenterID, p.Precedence
  FROM PostingCodes p WHERE p.ClientID = p_clientid AND NOT COALESCE(p.IsDeleted, false) ORDER BY p.Precedence, p.PostingCode;
$$;

CREATE OR REPLACE FUNCTION LoadAllRentalGroupsFromClientIDForReports(p_clientid integer)
RETURNS TABLE (GroupID integer, ClientID integer, GroupName varchar, GroupCode varchar, CostCenterID integer)
LANGUAGE sql STABLE AS $$
  SELECT g.GroupID, g.ClientID, g.GroupName::varchar, g.GroupCode::varchar, g.CostCenterID
  FROM Groups g WHERE g.ClientID = p_clientid AND NOT COALESCE(g.IsDeleted, false) ORDER BY g.GroupName;
$$;

-- ---------------------------------------------------------------------------------------------
-- Budgets: a budget's lines (an account and cost center) hold amounts by month of the fiscal year
-- (Month 0 to 11); the reports take the client's approved budget of a fiscal year.

CREATE OR REPLACE FUNCTION rep_budget_amounts(p_clientid integer, p_year integer, p_from integer, p_to integer, p_cc integer, p_budgetid integer DEFAULT 0)
RETURNS TABLE (AccountID integer, CostCenterID integer, BudgetedAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT l.AccountID, COALESCE(l.CostCenterID, 0), COALESCE(sum(i.Amount) FILTER (WHERE i.Month BETWEEN COALESCE(p_from, 0) AND COALESCE(p_to, 11)), 0)
  FROM Budgets b JOIN BudgetLines l ON l.BudgetID = b.BudgetID AND NOT COALESCE(l.IsDeleted, false)
  LEFT JOIN BudgetItems i ON i.BudgetLineID = l.BudgetLineID AND NOT COALESCE(i.IsDeleted, false)
  WHERE NOT COALESCE(b.IsDeleted, false)
    AND CASE WHEN COALESCE(p_budgetid, 0) > 0 THEN b.BudgetID = p_budgetid ELSE b.ClientID = p_clientid AND b.Year = p_year AND COALESCE(b.Approved, false) END
    AND (COALESCE(p_cc, 0) <= 0 OR l.CostCenterID = p_cc)
  GROUP BY 1, 2;
$$;

-- Budget comparisons: how many approved budgets the client has for a fiscal year.
CREATE OR REPLACE FUNCTION CheckForApprovedBudget(p_clientid integer, p_year integer)
RETURNS TABLE (BudgetCount integer) LANGUAGE sql STABLE AS $$
  SELECT count(*)::integer FROM Budgets b WHERE b.ClientID = p_clientid AND b.Year = p_year AND COALESCE(b.Approved, false) AND NOT COALESCE(b.IsDeleted, false)
$$;

-- Each account's budgeted amount over fiscal months p_from..p_to of the approved budget.
CREATE OR REPLACE FUNCTION LoadReportingAccountBudgetedByRange(p_clientid integer, p_year integer, p_from integer, p_to integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, AcctCategoryID integer,
               CategoryName varchar, DisplayOrder integer, BudgetedAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber::varchar, a.AccountName::varchar, t.AccountType::varchar, COALESCE(a.ParentID, 0), a.AcctCategoryID,
         ac.CategoryName::varchar, a.DisplayOrder, sum(b.BudgetedAmount)
  FROM rep_budget_amounts(p_clientid, p_year, p_from, p_to, 0) b JOIN Accounts a ON a.AccountID = b.AccountID
  LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID LEFT JOIN AccountCategories ac ON ac.AcctCategoryID = a.AcctCategoryID
  GROUP BY 1, 2, 3, 4, 5, 6, 7, 8 ORDER BY a.AccountNumber;
$$;

CREATE OR REPLACE FUNCTION LoadReportingAccountBudgetedByRangeCC(p_clientid integer, p_year integer, p_from integer, p_to integer, p_cc integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, AcctCategoryID integer,
               CategoryName varchar, DisplayOrder integer, CostCenterID integer, BudgetedAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber::varchar, a.AccountName::varchar, t.AccountType::varchar, COALESCE(a.ParentID, 0), a.AcctCategoryID,
         ac.CategoryName::varchar, a.DisplayOrder, p_cc, sum(b.BudgetedAmount)
  FROM rep_budget_amounts(p_clientid, p_year, p_from, p_to, p_cc) b JOIN Accounts a ON a.AccountID = b.AccountID
  LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID LEFT JOIN AccountCategories ac ON ac.AcctCategoryID = a.AcctCategoryID
  GROUP BY 1, 2, 3, 4, 5, 6, 7, 8 ORDER BY a.AccountNumber;
$$;

-- Each account's budget for the whole fiscal year.
CREATE OR REPLACE FUNCTION LoadReportingAnnualBudget(p_clientid integer, p_year integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, AcctCategoryID integer,
               CategoryName varchar, DisplayOrder integer, BudgetedAmount numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM LoadReportingAccountBudgetedByRange(p_clientid, p_year, 0, 11) $$;

CREATE OR REPLACE FUNCTION LoadReportingAnnualBudgetCC(p_clientid integer, p_year integer, p_cc integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, AcctCategoryID integer,
               CategoryName varchar, DisplayOrder integer, CostCenterID integer, BudgetedAmount numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM LoadReportingAccountBudgetedByRangeCC(p_clientid, p_year, 0, 11, p_cc) $$;

-- BudgetActualComparison: the first day of a budget's fiscal year.
CREATE OR REPLACE FUNCTION GetFYStartDateFromBudgetID(p_budgetid integer)
RETURNS TABLE (FYStartDate timestamp) LANGUAGE sql STABLE AS $$
  SELECT make_date(b.Year, COALESCE(NULLIF(c.FYStartMonth, 0), 1), 1)::timestamp FROM Budgets b JOIN Clients c ON c.ClientID = b.ClientID WHERE b.BudgetID = p_budgetid
$$;

-- BudgetActualComparison: a budget's annual amount by account.
CREATE OR REPLACE FUNCTION RPT_LoadBudgetDetail(p_budgetid integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, DisplayOrder integer, BudgetedAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber::varchar, a.AccountName::varchar, t.AccountType::varchar, COALESCE(a.ParentID, 0), a.DisplayOrder, sum(b.BudgetedAmount)
  FROM rep_budget_amounts(NULL, NULL, 0, 11, 0, p_budgetid) b JOIN Accounts a ON a.AccountID = b.AccountID
  LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  GROUP BY 1, 2, 3, 4, 5, 6 ORDER BY a.AccountNumber;
$$;

-- AnnualBudgetReport: the client's income and expense accounts, the cost centers its budget of a year
-- uses, and each account's annual budget of a year (overall, or of one cost center).
CREATE OR REPLACE FUNCTION RPT_LoadClientAccounts(p_clientid integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, DisplayName varchar, AccountType varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber::varchar, (a.AccountNumber || ' ' || a.AccountName)::varchar, t.AccountType::varchar
  FROM Accounts a JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  WHERE a.ClientID = p_clientid AND NOT COALESCE(a.IsDeleted, false) AND t.AccountType IN ('Income', 'Expense', 'Reserve Income', 'Reserve Expense')
  ORDER BY t.DisplayOrder, a.DisplayOrder, a.AccountNumber;
$$;

CREATE OR REPLACE FUNCTION RPT_AnnualBudgetReportClientCostCenters(p_clientid integer, p_year integer)
RETURNS TABLE (CostCenterID integer, CostCenterName varchar)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT b.CostCenterID, cc.CostCenterName::varchar FROM rep_budget_amounts(p_clientid, p_year, 0, 11, 0) b
  LEFT JOIN CostCenters cc ON cc.CostCenterID = b.CostCenterID ORDER BY 1;
$$;

CREATE OR REPLACE FUNCTION RPT_AnnualBudgetReport(p_clientid integer, p_year integer, p_budgetid integer)
RETURNS TABLE (AccountID integer, CostCenterID integer, AnnualAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT b.AccountID, 0, sum(b.BudgetedAmount) FROM rep_budget_amounts(p_clientid, p_year, 0, 11, 0, p_budgetid) b GROUP BY 1 ORDER BY 1;
$$;

CREATE OR REPLACE FUNCTION RPT_AnnualBudgetReportCC(p_clientid integer, p_year integer, p_cc integer, p_budgetid integer)
RETURNS TABLE (AccountID integer, CostCenterID integer, AnnualAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT b.AccountID, b.CostCenterID, sum(b.BudgetedAmount) FROM rep_budget_amounts(p_clientid, p_year, 0, 11, 0, p_budgetid) b
  WHERE b.CostCenterID = COALESCE(p_cc, 0) GROUP BY 1, 2 ORDER BY 1;
$$;

-- BudgetComparisonTwelveMonths, the custom report data: the client's chart of accounts, an account's
-- balance at a date, and its budget of a fiscal year.
CREATE OR REPLACE FUNCTION GetBudgetReportAccountList(p_clientid integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, DisplayOrder integer)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber::varchar, a.AccountName::varchar, t.AccountType::varchar, COALESCE(a.ParentID, 0), a.DisplayOrder
  FROM Accounts a LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  WHERE a.ClientID = p_clientid AND NOT COALESCE(a.IsDeleted, false) ORDER BY a.AccountNumber;
$$;

CREATE OR REPLACE FUNCTION GetAccountBalanceByDate(p_clientid integer, p_accountid integer, p_date timestamp)
RETURNS TABLE (Balance numeric) LANGUAGE sql STABLE AS $$
  SELECT COALESCE(sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END), 0) FROM GeneralLedger g
  WHERE g.ClientID = p_clientid AND g.AccountID = p_accountid AND g.PostingDate <= p_date AND NOT COALESCE(g.IsDeleted, false)
$$;

CREATE OR REPLACE FUNCTION PriorYearEstBalance(p_clientid integer, p_accountid integer, p_year integer)
RETURNS TABLE (Balance numeric) LANGUAGE sql STABLE AS $$
  SELECT COALESCE(sum(b.BudgetedAmount), 0) FROM rep_budget_amounts(p_clientid, p_year, 0, 11, 0) b WHERE b.AccountID = p_accountid
$$;

-- ---------------------------------------------------------------------------------------------
-- Checks, AP and bank reports. A check is a Payments row; what it paid is in AppliedPaymentsAP (one
-- row per invoice line), its invoices linked through LinkInvoiceToPayment.

-- The lines each payment of a client paid in a date range (one account, or all with 0).
CREATE OR REPLACE FUNCTION rep_check_lines(p_clientid integer, p_accountid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (PaymentID integer, AccountID integer, AccountNumber varchar, AccountName varchar, CheckNumber varchar, CheckNumberSeries integer,
               PaymentDate timestamp, PayeeName varchar, TotalAmount numeric(19,4), Voided boolean, VoidDate timestamp, Memo varchar,
               InvoiceID integer, InvoiceNumber varchar, InvoiceAmount numeric(19,4), LineItemID integer, Description varchar, AppliedAmount numeric(19,4),
               ExpenseAccountID integer, ExpenseAccountNumber varchar, ExpenseAccountName varchar, VendorCredit boolean, CostCenterID integer)
LANGUAGE sql STABLE AS $$
  SELECT p.PaymentID, p.PaymentGLAccountID, a.AccountNumber::varchar, a.AccountName::varchar, p.CheckNumber::varchar, p.CheckNumberSeries,
         p.PaymentDate, COALESCE(NULLIF(p.PayeeName, ''), ap_payeename(p.PayeeType, p.PayeeID))::varchar, p.Amount, p.Voided, p.VoidDate, p.Memo::varchar,
         i.InvoiceID, i.InvoiceNumber::varchar, i.Amount, li.LineItemID, COALESCE(li.Description, p.Memo)::varchar, COALESCE(ap.Amount, p.Amount),
         li.ExpenseGLAccountID, ea.AccountNumber::varchar, ea.AccountName::varchar, COALESCE(li.VendorCredit, false), COALESCE(ap.CostCenterID, p.PaymentCCID)
  FROM Payments p LEFT JOIN Accounts a ON a.AccountID = p.PaymentGLAccountID
  LEFT JOIN AppliedPaymentsAP ap ON ap.PaymentID = p.PaymentID AND NOT COALESCE(ap.IsDeleted, false)
  LEFT JOIN Invoices i ON i.InvoiceID = ap.InvoiceID LEFT JOIN InvoiceLineItems li ON li.LineItemID = ap.LineItemID
  LEFT JOIN Accounts ea ON ea.AccountID = li.ExpenseGLAccountID
  WHERE p.ClientID = p_clientid AND NOT COALESCE(p.IsDeleted, false) AND (COALESCE(p_accountid, 0) <= 0 OR p.PaymentGLAccountID = p_accountid)
    AND p.PaymentDate BETWEEN COALESCE(p_start, '-infinity') AND COALESCE(p_end, 'infinity')
  ORDER BY a.AccountNumber, p.CheckNumberSeries, NULLIF(regexp_replace(p.CheckNumber, '\D', '', 'g'), '')::bigint, p.PaymentID, i.InvoiceNumber, li.LineItemID;
$$;

-- CheckRegisterReport: the checks of a bank account in a range, with what each paid.
CREATE OR REPLACE FUNCTION GetCheckRegisterDetails(p_clientid integer, p_accountid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (PaymentID integer, AccountID integer, AccountNumber varchar, AccountName varchar, CheckNumber varchar, CheckNumberSeries integer,
               PaymentDate timestamp, PayeeName varchar, TotalAmount numeric(19,4), Voided boolean, VoidDate timestamp, Memo varchar,
               InvoiceID integer, InvoiceNumber varchar, InvoiceAmount numeric(19,4), LineItemID integer, Description varchar, AppliedAmount numeric(19,4),
               ExpenseAccountID integer, ExpenseAccountNumber varchar, ExpenseAccountName varchar, VendorCredit boolean, CostCenterID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_check_lines(p_clientid, p_accountid, p_start, p_end) $$;

-- FullCheckRegisterReport: the same for all the client's bank accounts.
CREATE OR REPLACE FUNCTION GetFullCheckRegisterDetails(p_clientid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (PaymentID integer, AccountID integer, AccountNumber varchar, AccountName varchar, CheckNumber varchar, CheckNumberSeries integer,
               PaymentDate timestamp, PayeeName varchar, TotalAmount numeric(19,4), Voided boolean, VoidDate timestamp, Memo varchar,
               InvoiceID integer, InvoiceNumber varchar, InvoiceAmount numeric(19,4), LineItemID integer, Description varchar, AppliedAmount numeric(19,4),
               ExpenseAccountID integer, ExpenseAccountNumber varchar, ExpenseAccountName varchar, VendorCredit boolean, CostCenterID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_check_lines(p_clientid, 0, p_start, p_end) $$;

CREATE OR REPLACE FUNCTION GetFullCheckRegisterDetailsForSingleAccount(p_clientid integer, p_accountid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (PaymentID integer, AccountID integer, AccountNumber varchar, AccountName varchar, CheckNumber varchar, CheckNumberSeries integer,
               PaymentDate timestamp, PayeeName varchar, TotalAmount numeric(19,4), Voided boolean, VoidDate timestamp, Memo varchar,
               InvoiceID integer, InvoiceNumber varchar, InvoiceAmount numeric(19,4), LineItemID integer, Description varchar, AppliedAmount numeric(19,4),
               ExpenseAccountID integer, ExpenseAccountNumber varchar, ExpenseAccountName varchar, VendorCredit boolean, CostCenterID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_check_lines(p_clientid, p_accountid, p_start, p_end) $$;

-- The invoice summaries under each check (the extended register, AP distribution).
CREATE OR REPLACE FUNCTION RPT_CheckRegisterExtendedDetails(p_clientid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (PaymentID integer, AccountID integer, AccountNumber varchar, AccountName varchar, CheckNumber varchar, CheckNumberSeries integer,
               PaymentDate timestamp, PayeeName varchar, TotalAmount numeric(19,4), Voided boolean, VoidDate timestamp, Memo varchar,
               InvoiceID integer, InvoiceNumber varchar, InvoiceAmount numeric(19,4), LineItemID integer, Description varchar, AppliedAmount numeric(19,4),
               ExpenseAccountID integer, ExpenseAccountNumber varchar, ExpenseAccountName varchar, VendorCredit boolean, CostCenterID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_check_lines(p_clientid, 0, p_start, p_end) l WHERE l.InvoiceID IS NOT NULL $$;

CREATE OR REPLACE FUNCTION RPT_CheckRegisterExtendedDetailsForSingleAccount(p_clientid integer, p_accountid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (PaymentID integer, AccountID integer, AccountNumber varchar, AccountName varchar, CheckNumber varchar, CheckNumberSeries integer,
               PaymentDate timestamp, PayeeName varchar, TotalAmount numeric(19,4), Voided boolean, VoidDate timestamp, Memo varchar,
               InvoiceID integer, InvoiceNumber varchar, InvoiceAmount numeric(19,4), LineItemID integer, Description varchar, AppliedAmount numeric(19,4),
               ExpenseAccountID integer, ExpenseAccountNumber varchar, ExpenseAccountName varchar, VendorCredit boolean, CostCenterID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_check_lines(p_clientid, p_accountid, p_start, p_end) l WHERE l.InvoiceID IS NOT NULL $$;

-- The documents of the invoices paid in a range (ItemType 0: an invoice), and the check images of
-- their payments.
CREATE OR REPLACE FUNCTION RPT_CheckRegisterDocumentDetails(p_clientid integer, p_start timestamp, p_end timestamp, p_accountid integer DEFAULT 0)
RETURNS SETOF Documents LANGUAGE sql STABLE AS $$
  SELECT d.* FROM Documents d
  WHERE d.ItemType = 0 AND NOT COALESCE(d.IsDeleted, false)
    AND d.ItemID IN (SELECT l.InvoiceID FROM rep_check_lines(p_clientid, p_accountid, p_start, p_end) l WHERE NOT l.Voided)
  ORDER BY d.ItemID, d.DisplayOrder, d.DocumentID;
$$;

CREATE OR REPLACE FUNCTION RPT_CheckRegisterPaymentImages(p_clientid integer, p_start timestamp, p_end timestamp, p_accountid integer DEFAULT 0)
RETURNS TABLE (PaymentImageID integer, PaymentID integer, InvoiceID integer, PageNumber integer, Image bytea, IsVoid boolean, DateCreated timestamp)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT ON (pi.PaymentImageID, l.InvoiceID) pi.PaymentImageID, pi.PaymentID, l.InvoiceID, pi.PageNumber, pi.Image, pi.IsVoid, pi.DateCreated
  FROM PaymentImages pi JOIN rep_check_lines(p_clientid, p_accountid, p_start, p_end) l ON l.PaymentID = pi.PaymentID
  WHERE l.InvoiceID IS NOT NULL AND NOT COALESCE(pi.IsVoid, false)
  ORDER BY pi.PaymentImageID, l.InvoiceID;
$$;

-- APDistributionReport: the invoice lines coded to an expense account and posted in a range, with
-- what is unpaid of them and the check that paid them.
CREATE OR REPLACE FUNCTION GetAPDistributionReportData(p_clientid integer, p_start timestamp, p_end timestamp, p_accountid integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, InvoiceID integer, InvoiceNumber varchar, Payee varchar, PostingDate timestamp,
               Description varchar, LineItemAmount numeric(19,4), UnpaidAmount numeric(19,4), CheckNumber varchar, CheckDate timestamp, CostCenterID integer)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber::varchar, a.AccountName::varchar, i.InvoiceID, i.InvoiceNumber::varchar, ap_payeename(i.PayeeType, i.PayeeID),
         COALESCE(li.PostingDate, i.PostingDate, i.InvoiceDate), li.Description::varchar, li.Amount,
         li.Amount - COALESCE((SELECT sum(x.Amount) FROM AppliedPaymentsAP x JOIN Payments p ON p.PaymentID = x.PaymentID
                               WHERE x.LineItemID = li.LineItemID AND NOT COALESCE(x.IsDeleted, false) AND NOT p.Voided AND NOT p.IsDeleted), 0),
         pay.CheckNumber::varchar, pay.PaymentDate, li.CostCenterID
  FROM InvoiceLineItems li JOIN Invoices i ON i.InvoiceID = li.InvoiceID JOIN Accounts a ON a.AccountID = li.ExpenseGLAccountID
  LEFT JOIN LATERAL (SELECT p.CheckNumber, p.PaymentDate FROM AppliedPaymentsAP x JOIN Payments p ON p.PaymentID = x.PaymentID
                     WHERE x.LineItemID = li.LineItemID AND NOT COALESCE(x.IsDeleted, false) AND NOT p.Voided AND NOT p.IsDeleted
                     ORDER BY p.PaymentDate DESC, p.PaymentID DESC LIMIT 1) pay ON true
  WHERE i.ClientID = p_clientid AND li.ExpenseGLAccountID = p_accountid AND NOT COALESCE(i.IsDeleted, false) AND NOT COALESCE(li.IsDeleted, false)
    AND NOT COALESCE(i.Voided, false) AND COALESCE(li.PostingDate, i.PostingDate, i.InvoiceDate) BETWEEN COALESCE(p_start, '-infinity') AND COALESCE(p_end, 'infinity')
  ORDER BY 7, i.InvoiceNumber, li.LineItemID;
$$;

-- APDistributionReclassReport: the same lines, for reclassing them to other accounts.
CREATE OR REPLACE FUNCTION GetAPDistributionReclassReportData(p_clientid integer, p_start timestamp, p_end timestamp, p_accountid integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, InvoiceID integer, InvoiceNumber varchar, Payee varchar, PostingDate timestamp,
               Description varchar, LineItemAmount numeric(19,4), UnpaidAmount numeric(19,4), CheckNumber varchar, CheckDate timestamp, CostCenterID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM GetAPDistributionReportData(p_clientid, p_start, p_end, p_accountid) $$;

-- APAgingReport: each line of the client's bills open at the report date, with what was paid of it
-- by then and its days late counted from the chosen date (0 due, 1 invoice, 2 posting, 3 ready to pay).
CREATE OR REPLACE FUNCTION GetAPAgingReportData(p_clientid integer, p_enddate timestamp, p_datetype integer)
RETURNS TABLE (InvoiceID integer, InvoiceNumber varchar, PayeeName varchar, InvoiceDate timestamp, DueDate timestamp, Description varchar, ExpenseGLAccount varchar,
               Amount numeric(19,4), AmountPaid numeric(19,4), VendorCredit boolean, Voided boolean, VoidDate timestamp, DaysLate integer, CostCenterID integer)
LANGUAGE sql STABLE AS $$
  SELECT x.* FROM (
    SELECT i.InvoiceID, i.InvoiceNumber::varchar AS InvoiceNumber, ap_payeename(i.PayeeType, i.PayeeID) AS PayeeName, i.InvoiceDate, i.DueDate, li.Description::varchar,
           (a.AccountNumber || ' ' || a.AccountName)::varchar, li.Amount AS Amount,
           COALESCE((SELECT sum(x.Amount) FROM AppliedPaymentsAP x JOIN Payments p ON p.PaymentID = x.PaymentID
                     WHERE x.LineItemID = li.LineItemID AND NOT COALESCE(x.IsDeleted, false) AND NOT p.Voided AND NOT p.IsDeleted
                       AND p.PaymentDate <= p_enddate), 0) AS Paid,
           COALESCE(li.VendorCredit, false), COALESCE(i.Voided, false), i.VoidDate,
           (p_enddate::date - (CASE p_datetype WHEN 1 THEN i.InvoiceDate WHEN 2 THEN COALESCE(i.PostingDate, i.InvoiceDate)
                                                WHEN 3 THEN COALESCE(i.ReadyToPayDate, i.DueDate) ELSE COALESCE(i.DueDate, i.InvoiceDate) END)::date)::integer,
           li.CostCenterID
    FROM Invoices i JOIN InvoiceLineItems li ON li.InvoiceID = i.InvoiceID AND NOT COALESCE(li.IsDeleted, false)
    LEFT JOIN Accounts a ON a.AccountID = li.ExpenseGLAccountID
    WHERE i.ClientID = p_clientid AND NOT COALESCE(i.IsDeleted, false) AND COALESCE(i.InvoiceDate, i.DateCreated) <= p_enddate
      AND NOT (COALESCE(i.Voided, false) AND COALESCE(i.VoidDate, '-infinity') <= p_enddate)) x
  WHERE x.Amount - x.Paid <> 0
  ORDER BY x.PayeeName, x.InvoiceNumber;
$$;

-- BankBalanceSummaryByCostCenter: a bank account's balance at a date by cost center.
CREATE OR REPLACE FUNCTION GetBankBalanceReportData(p_accountid integer, p_enddate timestamp)
RETURNS TABLE (LegalName varchar, AccountID integer, AccountNumber varchar, AccountName varchar, CostCenterID integer, CostCenterName varchar,
               CostCenterNumber integer, Description varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT COALESCE(NULLIF(c.LegalName, ''), c.ClientName)::varchar, a.AccountID, a.AccountNumber::varchar, a.AccountName::varchar, COALESCE(g.CostCenterID, 0),
         cc.CostCenterName::varchar, cc.CostCenterNumber, cc.Description::varchar, sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END)
  FROM Accounts a JOIN Clients c ON c.ClientID = a.ClientID
  JOIN GeneralLedger g ON g.AccountID = a.AccountID AND NOT COALESCE(g.IsDeleted, false) AND g.PostingDate <= p_enddate
  LEFT JOIN CostCenters cc ON cc.CostCenterID = g.CostCenterID
  WHERE a.AccountID = p_accountid
  GROUP BY 1, 2, 3, 4, 5, 6, 7, 8 ORDER BY cc.CostCenterNumber, 5;
$$;

-- BankReconciliationsReport: the latest saved reconciliation report (ReportType 6; 393 the
-- outstanding-only one) of each statement date of a bank account in a range, and a report's documents
-- (ItemType 529: a reconciliation report).
CREATE OR REPLACE FUNCTION GetLatestReconciliationReport(p_accountid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (ReportID integer, ReportDate timestamp, HTML varchar)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT ON (r.ReportDate::date) r.ReportID, r.ReportDate, r.HTML::varchar FROM Reports r
  WHERE r.RefID = p_accountid AND r.ReportType = 6 AND NOT COALESCE(r.IsDeleted, false)
    AND r.ReportDate BETWEEN COALESCE(p_start, '-infinity') AND COALESCE(p_end, 'infinity')
  ORDER BY r.ReportDate::date, r.ReportID DESC;
$$;

CREATE OR REPLACE FUNCTION GetLatestReconciliationReportOutstandingOnly(p_accountid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (ReportID integer, ReportDate timestamp, HTML varchar)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT ON (r.ReportDate::date) r.ReportID, r.ReportDate, r.HTML::varchar FROM Reports r
  WHERE r.RefID = p_accountid AND r.ReportType = 393 AND NOT COALESCE(r.IsDeleted, false)
    AND r.ReportDate BETWEEN COALESCE(p_start, '-infinity') AND COALESCE(p_end, 'infinity')
  ORDER BY r.ReportDate::date, r.ReportID DESC;
$$;

CREATE OR REPLACE FUNCTION RPT_GetBankRecDocuments(p_reportid integer)
RETURNS SETOF Documents LANGUAGE sql STABLE AS $$
  SELECT d.* FROM Documents d WHERE d.ItemID = p_reportid AND d.ItemType = 529 AND NOT COALESCE(d.IsDeleted, false) ORDER BY d.DisplayOrder, d.DocumentID
$$;

-- ---------------------------------------------------------------------------------------------
-- Cash flow, cash and reserve statements, cash received, AR transactions, 1099s and the rest.

-- The cash flow statements: a bank account's (0: every bank account of the client) balance at the
-- start, its debits and credits in the range and its balance at the end; by cost center; by month
-- (a row per account and month, and one for the whole range with no dates).
CREATE OR REPLACE FUNCTION GetCashFlowAccountBalances(p_clientid integer, p_accountid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, BeginningBalance numeric(19,4), DebitAmount numeric(19,4),
               CreditAmount numeric(19,4), EndingBalance numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT b.AccountID, b.AccountNumber, b.AccountName, b.BeginningBalance, b.DebitAmount, b.CreditAmount, b.EndingBalance
  FROM rep_gl_balances(p_clientid, p_start, p_end, p_start, 0, false) b JOIN Accounts a ON a.AccountID = b.AccountID
  WHERE CASE WHEN COALESCE(p_accountid, 0) > 0 THEN b.AccountID = p_accountid ELSE COALESCE(a.IsBankLink, false) END;
$$;

CREATE OR REPLACE FUNCTION GetCashFlowAccountBalancesByCC(p_clientid integer, p_accountid integer, p_start timestamp, p_end timestamp, p_cc integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, CostCenterID integer, BeginningBalance numeric(19,4), DebitAmount numeric(19,4),
               CreditAmount numeric(19,4), EndingBalance numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT b.AccountID, b.AccountNumber, b.AccountName, p_cc, b.BeginningBalance, b.DebitAmount, b.CreditAmount, b.EndingBalance
  FROM rep_gl_balances(p_clientid, p_start, p_end, p_start, p_cc, false) b JOIN Accounts a ON a.AccountID = b.AccountID
  WHERE CASE WHEN COALESCE(p_accountid, 0) > 0 THEN b.AccountID = p_accountid ELSE COALESCE(a.IsBankLink, false) END;
$$;

CREATE OR REPLACE FUNCTION GetCashFlowAccountBalancesByPeriod(p_clientid integer, p_accountid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, StartDate timestamp, EndDate timestamp, BeginningBalance numeric(19,4),
               NetChange numeric(19,4), EndingBalance numeric(19,4))
LANGUAGE sql STABLE AS $$
  WITH periods AS (
    SELECT s AS StartDate, s + interval '1 month' - interval '1 second' AS EndDate FROM generate_series(p_start, p_end - interval '1 second', interval '1 month') s
    UNION ALL SELECT NULL, NULL)
  SELECT b.AccountID, b.AccountNumber, b.AccountName, p.StartDate, p.EndDate, b.BeginningBalance, b.DebitAmount - b.CreditAmount, b.EndingBalance
  FROM periods p CROSS JOIN LATERAL GetCashFlowAccountBalances(p_clientid, p_accountid, COALESCE(p.StartDate, p_start), COALESCE(p.EndDate, p_end)) b
  ORDER BY b.AccountNumber, p.StartDate NULLS LAST;
$$;

-- CashStatement: a bank account's ledger entries in a range (by day), and its balance before it,
-- handed over as two result sets.
CREATE OR REPLACE FUNCTION RPT_CashStatement(p_accountid integer, p_start timestamp, p_end timestamp)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
BEGIN
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'rpt_cashstatement_entries') THEN EXECUTE 'CLOSE rpt_cashstatement_entries'; END IF;
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'rpt_cashstatement_begin') THEN EXECUTE 'CLOSE rpt_cashstatement_begin'; END IF;
  EXECUTE 'DECLARE rpt_cashstatement_entries CURSOR WITH HOLD FOR
    SELECT g.GLID, g.TransactionID, date_trunc(''day'', g.PostingDate) AS PostingDate, g.Description, g.Amount, g.Debit, g.Source,
           (SELECT p.CheckNumber FROM Payments p WHERE p.GLTransactionID = g.TransactionID AND p.PaymentGLAccountID = g.AccountID LIMIT 1) AS CheckNumber,
           NULL::varchar AS Used
    FROM GeneralLedger g WHERE g.AccountID = $1 AND NOT COALESCE(g.IsDeleted, false) AND g.PostingDate BETWEEN $2 AND $3
    ORDER BY g.PostingDate, g.GLID' USING p_accountid, p_start, p_end;
  EXECUTE 'DECLARE rpt_cashstatement_begin CURSOR WITH HOLD FOR
    SELECT COALESCE(sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END), 0) AS BeginBalance
    FROM GeneralLedger g WHERE g.AccountID = $1 AND NOT COALESCE(g.IsDeleted, false) AND g.PostingDate < $2' USING p_accountid, p_start;
  RETURN NEXT 'rpt_cashstatement_entries';
  RETURN NEXT 'rpt_cashstatement_begin';
END $$;

-- The reserve statements: each reserve account of the client with its balance at the fiscal year
-- start, what went in (debits) and out (credits) since then, and its balance at the as-of date; and
-- what went in and out in a period (one cost center's entries, when given).
CREATE OR REPLACE FUNCTION rep_reserve(p_clientid integer, p_start timestamp, p_end timestamp, p_cc integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, Address1 varchar, BeginBalance numeric(19,4),
               Allocation numeric(19,4), Disbursement numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT b.AccountID, b.AccountNumber, b.AccountName, c.BillingAddress1::varchar, b.BeginningBalance, b.DebitAmount, b.CreditAmount, b.EndingBalance
  FROM rep_gl_balances(p_clientid, p_start, p_end, p_start, p_cc, false) b JOIN Clients c ON c.ClientID = b.ClientID
  WHERE b.Reserve ORDER BY b.AccountNumber;
$$;

CREATE OR REPLACE FUNCTION rep_fystart(p_clientid integer, p_date timestamp) RETURNS timestamp LANGUAGE sql STABLE AS $$
  SELECT make_date(extract(year FROM p_date)::integer - CASE WHEN extract(month FROM p_date) < m THEN 1 ELSE 0 END, m, 1)::timestamp
  FROM (SELECT COALESCE(NULLIF(c.FYStartMonth, 0), 1) AS m FROM Clients c WHERE c.ClientID = p_clientid) x
$$;

CREATE OR REPLACE FUNCTION GetReportingReserveStatementData(p_clientid integer, p_asof timestamp)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, Address1 varchar, BeginBalance numeric(19,4),
               YTDAllocation numeric(19,4), YTDDisbursement numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_reserve(p_clientid, rep_fystart(p_clientid, p_asof), p_asof, 0) $$;

CREATE OR REPLACE FUNCTION GetReportingReserveStatementDataCC(p_clientid integer, p_asof timestamp, p_cc integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, Address1 varchar, BeginBalance numeric(19,4),
               YTDAllocation numeric(19,4), YTDDisbursement numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_reserve(p_clientid, rep_fystart(p_clientid, p_asof), p_asof, p_cc) $$;

CREATE OR REPLACE FUNCTION GetReportingReserveStatementDataByPeriod(p_clientid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (AccountID integer, AccountNumber varchar, Address1 varchar, PeriodAllocation numeric(19,4), PeriodDisbursement numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT r.AccountID, r.AccountNumber, r.Address1, r.Allocation, r.Disbursement FROM rep_reserve(p_clientid, p_start, p_end, 0) r $$;

CREATE OR REPLACE FUNCTION GetReportingReserveStatementDataByPeriodCC(p_clientid integer, p_start timestamp, p_end timestamp, p_cc integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, Address1 varchar, PeriodAllocation numeric(19,4), PeriodDisbursement numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT r.AccountID, r.AccountNumber, r.Address1, r.Allocation, r.Disbursement FROM rep_reserve(p_clientid, p_start, p_end, p_cc) r $$;

-- CashReceivedReport: the applications, in a range, of the payments deposited to a bank account, with
-- the date of the charge each paid; and the homeowner accounts they came from.
CREATE OR REPLACE FUNCTION REPORT_CashReceivedReport(p_accountid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (UnitAccountID integer, PaymentID integer, ChargeID integer, ApplicationDate timestamp, ChargePostingDate timestamp, AppliedAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT p.UnitAccountID, p.ARTransactionID, c.ARTransactionID, COALESCE(ap.PostingDate, p.PostingDate), c.PostingDate, ap.Amount
  FROM AppliedPayments ap JOIN ARTransactions p ON p.ARTransactionID = ap.ARTransPaymentID JOIN ARTransactions c ON c.ARTransactionID = ap.ARTransChargeID
  LEFT JOIN PostingCodes pc ON pc.PostingCodeID = p.PostingCodeID
  WHERE NOT COALESCE(ap.IsDeleted, false) AND NOT COALESCE(p.IsDeleted, false) AND COALESCE(NULLIF(p.DebitAccountID, 0), pc.DebitGLAcctID) = p_accountid
    AND COALESCE(ap.PostingDate, p.PostingDate) BETWEEN COALESCE(p_start, '-infinity') AND COALESCE(p_end, 'infinity')
  ORDER BY p.UnitAccountID, 4;
$$;

CREATE OR REPLACE FUNCTION REPORT_CashReceivedReportUnits(p_accountid integer, p_start timestamp, p_end timestamp, p_clientid integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, Address1 varchar, LotNumber integer, UnitNumber varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.UnitAccountID, a.AccountNumber, a.DisplayName, a.Address1, a.LotNumber, a.UnitNumber FROM rep_ar_account(p_clientid, p_end) a
  WHERE a.UnitAccountID IN (SELECT r.UnitAccountID FROM REPORT_CashReceivedReport(p_accountid, p_start, p_end) r)
  ORDER BY a.AccountNumber;
$$;

-- ARTransactionReport: the AR transactions of one posting code in a range.
CREATE OR REPLACE FUNCTION RPT_ARTransactionBasedReport(p_start timestamp, p_end timestamp, p_clientid integer, p_postingcodeid integer)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, AccountNumber varchar, DisplayName varchar, Address1 varchar, LotNumber integer,
               UnitNumber varchar, PostingDate timestamp, Description varchar, Amount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT t.ARTransactionID, t.UnitAccountID, a.AccountNumber, a.DisplayName, a.Address1, a.LotNumber, a.UnitNumber, t.PostingDate, t.Description::varchar, t.Amount
  FROM ARTransactions t JOIN rep_ar_account(p_clientid, p_end) a ON a.UnitAccountID = t.UnitAccountID
  WHERE t.ClientID = p_clientid AND t.PostingCodeID = p_postingcodeid AND NOT COALESCE(t.IsDeleted, false)
    AND t.PostingDate BETWEEN COALESCE(p_start, '-infinity') AND COALESCE(p_end, 'infinity')
  ORDER BY a.AccountNumber, t.PostingDate, t.ARTransactionID;
$$;

-- The bank statement service login of a bank account's bank (its lockbox code, user and password).
CREATE OR REPLACE FUNCTION GetUBBankInfo(p_accountid integer)
RETURNS TABLE (AccountID integer, BankID integer, LockboxCode varchar, Username varchar, Password varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, b.BankID, b.MgmtCoID::varchar, b.CABMOHUname::varchar, b.CABMOHPword::varchar
  FROM Accounts a JOIN Banks b ON b.BankID = a.BankID WHERE a.AccountID = p_accountid
$$;

-- APIChangeLog: the changes made through the web API to a client's accounts in a range.
CREATE OR REPLACE FUNCTION GetAPIChangeLogData(p_clientid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (ID integer, ClientID integer, ClientName varchar, UnitAccountID integer, AccountNumber varchar, Address1 varchar, UnitNumber varchar,
               TableName varchar, FieldName varchar, OldValue text, NewValue text, Name varchar, ChangeDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT l.ID, l.ClientID, c.ClientName::varchar, l.UnitAccountID, ua.AccountNumber::varchar, u.Address1::varchar, u.UnitNumber::varchar,
         l.TableName, l.FieldName, l.OldValue, l.NewValue, l.Name, l.ChangeDate
  FROM APIChangeLog l LEFT JOIN Clients c ON c.ClientID = l.ClientID LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = l.UnitAccountID
  LEFT JOIN Units u ON u.UnitID = ua.UnitID
  WHERE (COALESCE(p_clientid, 0) <= 0 OR l.ClientID = p_clientid) AND NOT l.IsDeleted
    AND l.ChangeDate BETWEEN COALESCE(p_start, '-infinity') AND COALESCE(p_end, 'infinity')
  ORDER BY l.ChangeDate, l.ID;
$$;

-- ArchitecturalItem, ArchitecturalReport: the actions taken on an architectural request's steps.
CREATE OR REPLACE FUNCTION LoadArchitecturalStepActions(p_architecturalid integer)
RETURNS SETOF ArcStepActions LANGUAGE sql STABLE AS $$
  SELECT * FROM ArcStepActions s WHERE s.ArcItemID = p_architecturalid AND NOT s.IsDeleted ORDER BY s.ActionDate, s.ID
$$;

-- The 1099 reports: the vendors' 1099 balance forwards in a period, and the checks paid to 1099
-- vendors in it (with the association that paid them).
CREATE OR REPLACE FUNCTION GetVendor1099AllBalanceForwardDetailData(p_periodend timestamp, p_periodstart timestamp)
RETURNS TABLE (ID integer, VendorID integer, CompanyName varchar, ClientID integer, ClientName varchar, LegalName varchar, PostingDate timestamp,
               Description text, Vendor1099Amount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT b.ID, b.VendorID, v.CompanyName::varchar, b.ClientID, c.ClientName::varchar, c.LegalName::varchar, b.PostingDate, b.Description, b.Amount
  FROM Vendor1099 b JOIN Vendors v ON v.VendorID = b.VendorID LEFT JOIN Clients c ON c.ClientID = b.ClientID
  WHERE NOT b.IsDeleted AND b.PostingDate BETWEEN COALESCE(p_periodstart, '-infinity') AND COALESCE(p_periodend, 'infinity')
  ORDER BY v.CompanyName, b.PostingDate;
$$;

CREATE OR REPLACE FUNCTION GetVendor1099BalanceForwardDetailData(p_periodend timestamp, p_periodstart timestamp)
RETURNS TABLE (ID integer, VendorID integer, CompanyName varchar, ClientID integer, ClientName varchar, LegalName varchar, PostingDate timestamp,
               Description text, Vendor1099Amount numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM GetVendor1099AllBalanceForwardDetailData(p_periodend, p_periodstart) $$;

CREATE OR REPLACE FUNCTION GetVendor1099AllDetailData(p_treatcdasstandard boolean, p_periodend timestamp, p_periodstart timestamp)
RETURNS TABLE (VendorID integer, CompanyName varchar, FederalTaxID varchar, EIN varchar, Requires1099 boolean, ClientID integer, ClientName varchar,
               LegalName varchar, PaymentID integer, CheckNumber varchar, CheckAmount numeric(19,4), PaymentDate timestamp, Memo varchar)
LANGUAGE sql STABLE AS $$
  SELECT v.VendorID, v.CompanyName::varchar, COALESCE(NULLIF(v.FedTaxID, ''), v.TaxID, v.EIN)::varchar, c.EIN::varchar, COALESCE(v.Requires1099, false),
         p.ClientID, c.ClientName::varchar, c.LegalName::varchar, p.PaymentID, p.CheckNumber::varchar, p.Amount, p.PaymentDate, p.Memo::varchar
  FROM Payments p JOIN Vendors v ON v.VendorID = p.PayeeID AND p.PayeeType = 14 LEFT JOIN Clients c ON c.ClientID = p.ClientID
  WHERE NOT p.IsDeleted AND NOT p.Voided AND COALESCE(v.Requires1099, false)
    AND p.PaymentDate BETWEEN COALESCE(p_periodstart, '-infinity') AND COALESCE(p_periodend, 'infinity')
  ORDER BY v.CompanyName, c.ClientName, p.PaymentDate;
$$;
