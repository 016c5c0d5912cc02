-- The few loads of the group 'objects' (and one of 'ledger') that the sample book's tests read an
-- association's chart of accounts, bank accounts and homeowner accounts through; written here by
-- the data host's core (issue 16) so that they stand before the groups' own files are in. Loaded
-- by db/setup.sh after db/schema.sql.

-- CommonFunctions.GetBank (and the bank lists of the forms): "LoadBanks" -> every bank that is not deleted.
CREATE OR REPLACE FUNCTION LoadBanks() RETURNS SETOF Banks
LANGUAGE sql STABLE AS $$
  SELECT * FROM Banks b WHERE NOT b.IsDeleted ORDER BY b.Name
$$;

-- CommonFunctions.GetClientBankAccounts (and the report forms' bank account lists):
-- "[LoadBankAccountsForClientID] @ClientID" -> the association's accounts linked to a bank, with
-- their check and ACH settings (ACHCompanyID).
CREATE OR REPLACE FUNCTION LoadBankAccountsForClientID(ClientID integer)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer,
               DisplayOrder integer, ParentID integer, Description text, BankID integer, BankAccountNumber varchar,
               CheckNumberSeries integer, StartingCheckNumber integer, ACHAccount boolean, ShowBankAddress boolean,
               ShowLocation boolean, ShowFractional boolean, ShowAccountName boolean, UseName boolean, UseOther boolean,
               OtherName varchar, Reserve boolean, TransferToReserve boolean, ACHCompanyID varchar,
               OverrideDigitalSignature boolean, ThresholdAmount numeric)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.ClientID, a.AccountNumber, a.AccountName, a.AccountTypeID, a.DisplayOrder, a.ParentID, a.Description,
         a.BankID, a.BankAccountNumber, a.CheckNumberSeries, a.StartingCheckNumber, a.ACHAccount, a.ShowBankAddress,
         a.ShowLocation, a.ShowFractional, a.ShowAccountName, a.UseName, a.UseOther, a.OtherName, a.Reserve,
         a.TransferToReserve, a.ACHCompanyIDString, a.OverrideDigitalSignature, a.ThresholdAmount
  FROM Accounts a
  WHERE a.ClientID = $1 AND a.BankID > 0 AND a.IsBankLink AND NOT a.IsDeleted
  ORDER BY a.AccountNumber
$$;

-- frmChartofAccounts / frmMasterChartOfAccounts: "EXEC LoadChartOfAccountsWithFY <ClientID>" -> the
-- association's accounts as Account(row) reads them, with type, category and balances from the
-- general ledger (debits less credits): Balance over all postings, FYBalance since the start of the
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

-- Unit(uID) and UnitAccount.Unit: "EXEC LoadUnit <UnitID>" -> the unit's row.
CREATE OR REPLACE FUNCTION LoadUnit(UnitID integer) RETURNS SETOF Units
LANGUAGE sql STABLE AS $$
  SELECT * FROM Units u WHERE u.UnitID = $1 AND NOT u.IsDeleted
$$;

-- Unit.CurrentUnitAccount: "EXEC LoadCurrentUnitAccount <UnitID>" -> the unit's current homeowner
-- account (the latest started first; the caller takes the first row).
CREATE OR REPLACE FUNCTION LoadCurrentUnitAccount(UnitID integer) RETURNS SETOF UnitAccounts
LANGUAGE sql STABLE AS $$
  SELECT * FROM UnitAccounts ua WHERE ua.UnitID = $1 AND ua.IsCurrent AND NOT ua.IsDeleted
  ORDER BY ua.StartDate DESC NULLS LAST, ua.UnitAccountID DESC
$$;
