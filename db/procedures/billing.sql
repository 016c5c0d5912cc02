-- The data host's stored procedures of the group 'billing' (../shared/procs.groups), as PostgreSQL
-- functions: the OleDb stand-in sends "EXEC Name a, b" and a stored-procedure command as
-- SELECT * FROM name(a, b), binding parameters by position; output parameters are read from the
-- columns of the same name. Each is written from what its callers send and read. Loaded by
-- db/setup.sh after db/schema.sql.

-- frmUnitBillingParameters, frmBillingRecord: "EXEC LoadUnitBillingParameters" -> the parameters not deleted.
CREATE OR REPLACE FUNCTION LoadUnitBillingParameters()
RETURNS SETOF UnitBillingParameters LANGUAGE sql AS $$
  SELECT * FROM UnitBillingParameters WHERE NOT IsDeleted ORDER BY Parameter, ParameterID;
$$;

-- frmUnitBillingParameters (Save): marks every parameter deleted before the list is written back.
CREATE OR REPLACE FUNCTION MarkAllUnitBillingParametersAsDeleted(p_UserID integer)
RETURNS integer LANGUAGE sql AS $$
  UPDATE UnitBillingParameters SET IsDeleted = true;
  SELECT 0;
$$;

-- frmUnitBillingParameters (Save): (name, ParameterID or 0 for a new one, user) -> the parameter kept.
CREATE OR REPLACE FUNCTION SaveUnitBillingParameter(p_Parameter varchar, p_ParameterID integer, p_UserID integer)
RETURNS integer LANGUAGE plpgsql AS $$
DECLARE v_ID integer := COALESCE(p_ParameterID, 0);
BEGIN
  IF v_ID > 0 THEN
    UPDATE UnitBillingParameters SET Parameter = p_Parameter, IsDeleted = false WHERE ParameterID = v_ID;
  ELSE
    INSERT INTO UnitBillingParameters (Parameter) VALUES (p_Parameter) RETURNING ParameterID INTO v_ID;
  END IF;
  RETURN v_ID;
END $$;

-- frmTransactionAccount, frmRentalUnitTransactionAccount: "EXEC LoadTransactionAccount taID" -> the account.
CREATE OR REPLACE FUNCTION LoadTransactionAccount(p_TAcctID integer)
RETURNS TABLE (TAcctID integer, TAcctName varchar, Description text, DefaultLinkToClient boolean, InterestBearing boolean,
               Interest numeric(19,4), ACHOutputAccount boolean, SecDeposit boolean, IsCorpAcctTA boolean, SystemTAcctID varchar)
LANGUAGE sql AS $$
  SELECT t.TAcctID, t.TAcctName, t.Description, COALESCE(t.DefaultLinkToClient, false), COALESCE(t.InterestBearing, false),
         COALESCE(t.Interest, 0), COALESCE(t.ACHOutputAccount, false), COALESCE(t.SecDeposit, false), COALESCE(t.IsCorpAcctTA, false), t.SystemTAcctID
  FROM TransactionAccounts t WHERE t.TAcctID = p_TAcctID;
$$;

-- frmTransactionAccount, frmRentalUnitTransactionAccount (GetTAccountName): the account's name and number.
CREATE OR REPLACE FUNCTION GetTransactionAccountInfo(p_TAcctID integer)
RETURNS TABLE (TAcctID integer, TAcctName varchar, TAccountNumber varchar)
LANGUAGE sql AS $$
  SELECT t.TAcctID, t.TAcctName, lpad(t.TAcctID::text, 2, '0')::varchar FROM TransactionAccounts t WHERE t.TAcctID = p_TAcctID;
$$;

-- frmTransactionAccount, frmRentalUnitTransactionAccount: "EXEC LoadUnitTransactionAccountDetails unitAccountID, taID"
-- -> the account's entries in posting order, each with the amount applied to or from it and the
-- name of the home's furthest open delinquency stage.
CREATE OR REPLACE FUNCTION LoadUnitTransactionAccountDetails(p_UnitAccountID integer, p_TAcctID integer)
RETURNS TABLE (ARTransactionID integer, PostingDate timestamp, PostingCodeID integer, Amount numeric(19,4), Description varchar,
               UnitAccountID integer, TAcctID integer, ClientID integer, GLTransactionID integer, PaymentType integer, RefNumber varchar,
               Source integer, BatchID integer, SplitLinkID integer, Reversed boolean, ReversalID integer, ChangedID integer,
               ShowReversal boolean, Refund boolean, RefundInvoiceID integer, ARBasis integer, ACH boolean, ACHDefID integer,
               InterestApplied boolean, IsInterest boolean, SupportingText text, CCID integer, InDispute boolean, DelinquencyID integer,
               AppliedAmount numeric(19,4), PartialCreditReversal boolean, PartialReversalID integer, PartiallyReversed boolean,
               LockboxRecordID integer, QUAVENOLockboxType integer, MaxDelStageName varchar)
LANGUAGE sql AS $$
  SELECT a.ARTransactionID, a.PostingDate, a.PostingCodeID, a.Amount, a.Description, a.UnitAccountID, a.TAcctID, a.ClientID,
         COALESCE(a.GLTransactionID, 0), COALESCE(a.PaymentType, 0), a.RefNumber, COALESCE(a.Source, 0), COALESCE(a.BatchID, 0),
         COALESCE(a.SplitLinkID, 0), COALESCE(a.Reversed, false), COALESCE(a.ReversalID, 0), COALESCE(a.ChangedID, 0),
         COALESCE(a.ShowReversal, false), COALESCE(a.Refund, false), COALESCE(a.RefundInvoiceID, 0), COALESCE(a.ARBasis, 0),
         COALESCE(a.ACH, false), COALESCE(a.ACHDefID, 0), COALESCE(a.InterestApplied, false), COALESCE(a.IsInterest, false),
         a.SupportingText, COALESCE(a.CCID, 0), COALESCE(a.InDispute, false), COALESCE(a.DelinquencyID, 0),
         COALESCE((SELECT sum(ap.Amount) FROM AppliedPayments ap
                   WHERE (ap.ARTransChargeID = a.ARTransactionID OR ap.ARTransPaymentID = a.ARTransactionID)
                     AND NOT COALESCE(ap.Reversed, false) AND NOT COALESCE(ap.IsDeleted, false)), 0)::numeric(19,4),
         COALESCE(a.PartialCreditReversal, false), COALESCE(a.PartialReversalID, 0), COALESCE(a.PartiallyReversed, false),
         COALESCE(a.LockboxRecordID, 0), COALESCE(a.QUAVENOLockboxType, 0),
         COALESCE((SELECT s.StageName FROM Delinquencies d JOIN DelinquencyStages s ON s.StageID = d.StageID
                   WHERE d.UnitAccountID = p_UnitAccountID AND COALESCE(d.Closed, 0) = 0 AND NOT COALESCE(d.IsDeleted, false)
                   ORDER BY s.DisplayOrder DESC NULLS LAST LIMIT 1), '')::varchar
  FROM ARTransactions a
  WHERE a.UnitAccountID = p_UnitAccountID AND a.TAcctID = p_TAcctID AND NOT COALESCE(a.IsDeleted, false)
  ORDER BY a.PostingDate, a.ARTransactionID;
$$;

-- StatementDefinition.Save: (StatementDefID or 0, ClientID, Name, BankID, IncludeCoupons, EmployeeID, @NewID out)
-- -> writes the definition; an existing one's account links are cleared, SaveStatementTAID adds them again.
CREATE OR REPLACE FUNCTION SaveStatementDefinition(p_StatementDefID integer, p_ClientID integer, p_Name varchar, p_BankID integer,
                                                   p_IncludeCoupons boolean, p_EmployeeID integer, p_NewID integer)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
DECLARE v_ID integer := COALESCE(p_StatementDefID, 0);
BEGIN
  IF v_ID > 0 THEN
    UPDATE StatementDefinitions SET ClientID = p_ClientID, Name = p_Name, BankID = p_BankID, IncludeCoupons = p_IncludeCoupons,
           ModifiedBy = p_EmployeeID, LastModified = LOCALTIMESTAMP WHERE StatementDefID = v_ID;
    DELETE FROM StatementDefinitionTAs WHERE StatementDefID = v_ID;
  ELSE
    INSERT INTO StatementDefinitions (ClientID, Name, BankID, IncludeCoupons, ModifiedBy, LastModified)
    VALUES (p_ClientID, p_Name, p_BankID, p_IncludeCoupons, p_EmployeeID, LOCALTIMESTAMP) RETURNING StatementDefID INTO v_ID;
  END IF;
  RETURN QUERY SELECT v_ID;
END $$;

-- StatementDefinition.Save: links one transaction account to the definition.
CREATE OR REPLACE FUNCTION SaveStatementTAID(p_StatementDefID integer, p_TransactionAccountID integer)
RETURNS integer LANGUAGE sql AS $$
  INSERT INTO StatementDefinitionTAs (StatementDefID, TAID) VALUES (p_StatementDefID, p_TransactionAccountID);
  SELECT p_StatementDefID;
$$;

-- frmStatementDefinition: "EXEC LoadStatementDefinition id" -> one row per linked account (header on each row).
CREATE OR REPLACE FUNCTION LoadStatementDefinition(p_StatementDefID integer)
RETURNS TABLE (StatementDefID integer, ClientID integer, Name varchar, BankID integer, IncludeCoupons boolean, TAID integer)
LANGUAGE sql AS $$
  SELECT d.StatementDefID, d.ClientID, d.Name, d.BankID, COALESCE(d.IncludeCoupons, false), t.TAID
  FROM StatementDefinitions d LEFT JOIN StatementDefinitionTAs t ON t.StatementDefID = d.StatementDefID
  WHERE d.StatementDefID = p_StatementDefID AND NOT COALESCE(d.IsDeleted, false)
  ORDER BY t.TAID;
$$;

-- frmAREntry (LoadNewPayment's auto-apply): "EXEC LoadOpenCharges taID, unitAccountID" -> the account's charges
-- not fully paid, with their code's precedence and auto-apply flag and the total applied to each (TotalAP).
CREATE OR REPLACE FUNCTION LoadOpenCharges(p_TAcctID integer, p_UnitAccountID integer)
RETURNS TABLE (ARTransactionID integer, PostingDate timestamp, PostingCodeID integer, Amount numeric(19,4), Description varchar,
               UnitAccountID integer, TAcctID integer, ClientID integer, GLTransactionID integer, PaymentType integer, RefNumber varchar,
               Source integer, BatchID integer, SplitLinkID integer, Reversed boolean, ReversalID integer, ChangedID integer,
               Refund boolean, RefundInvoiceID integer, ARBasis integer, ACH boolean, ACHDefID integer, CCID integer,
               InDispute boolean, DelinquencyID integer, DateCreated timestamp, PostingCode varchar, PostingCodeType integer,
               Precedence integer, AutoApplyFlag boolean, TotalAP numeric(19,4))
LANGUAGE sql AS $$
  SELECT * FROM (
    SELECT a.ARTransactionID, a.PostingDate, a.PostingCodeID, a.Amount, a.Description, a.UnitAccountID, a.TAcctID, a.ClientID,
           COALESCE(a.GLTransactionID, 0), COALESCE(a.PaymentType, 0), a.RefNumber, COALESCE(a.Source, 0), COALESCE(a.BatchID, 0),
           COALESCE(a.SplitLinkID, 0), COALESCE(a.Reversed, false), COALESCE(a.ReversalID, 0), COALESCE(a.ChangedID, 0),
           COALESCE(a.Refund, false), COALESCE(a.RefundInvoiceID, 0), COALESCE(a.ARBasis, 0), COALESCE(a.ACH, false),
           COALESCE(a.ACHDefID, 0), COALESCE(a.CCID, 0), COALESCE(a.InDispute, false), COALESCE(a.DelinquencyID, 0), a.DateCreated,
           pc.PostingCode, COALESCE(pc.Type, 0), COALESCE(pc.Precedence, 0), COALESCE(pc.AutoApplyFlag, false),
           COALESCE((SELECT sum(ap.Amount) FROM AppliedPayments ap WHERE ap.ARTransChargeID = a.ARTransactionID
                     AND NOT COALESCE(ap.Reversed, false) AND NOT COALESCE(ap.IsDeleted, false)), 0)::numeric(19,4) AS TotalAP
    FROM ARTransactions a LEFT JOIN PostingCodes pc ON pc.PostingCodeID = a.PostingCodeID
    WHERE a.TAcctID = p_TAcctID AND a.UnitAccountID = p_UnitAccountID AND a.Amount > 0 AND COALESCE(pc.Type, 0) = 0
      AND NOT COALESCE(a.Reversed, false) AND COALESCE(a.ReversalID, 0) = 0 AND NOT COALESCE(a.IsDeleted, false)) c
  WHERE c.Amount - c.TotalAP > 0
  ORDER BY c.PostingDate, c.ARTransactionID;
$$;

-- frmAREntry, frmAREntryCOE (LoadCharges): "EXEC LoadAppliedAndOpenCharges taID, unitAccountID, paymentID" -> the charges
-- still open or paid by this payment: TotalPaymentAP what this payment applied, TotalAP all applied, TotalOtherPaymentAP
-- what other payments applied.
CREATE OR REPLACE FUNCTION LoadAppliedAndOpenCharges(p_TAcctID integer, p_UnitAccountID integer, p_PaymentID integer)
RETURNS TABLE (ARTransactionID integer, PostingDate timestamp, PostingCodeID integer, Amount numeric(19,4), Description varchar,
               UnitAccountID integer, TAcctID integer, ClientID integer, GLTransactionID integer, PaymentType integer, RefNumber varchar,
               Source integer, BatchID integer, SplitLinkID integer, Reversed boolean, ReversalID integer, ChangedID integer,
               Refund boolean, RefundInvoiceID integer, ARBasis integer, ACH boolean, ACHDefID integer, CCID integer,
               InDispute boolean, DelinquencyID integer, DateCreated timestamp, PostingCode varchar, PostingCodeType integer,
               Precedence integer, AutoApplyFlag boolean, TotalAP numeric(19,4), TotalPaymentAP numeric(19,4), TotalOtherPaymentAP numeric(19,4))
LANGUAGE sql AS $$
  SELECT * FROM (
    SELECT a.ARTransactionID, a.PostingDate, a.PostingCodeID, a.Amount, a.Description, a.UnitAccountID, a.TAcctID, a.ClientID,
           COALESCE(a.GLTransactionID, 0), COALESCE(a.PaymentType, 0), a.RefNumber, COALESCE(a.Source, 0), COALESCE(a.BatchID, 0),
           COALESCE(a.SplitLinkID, 0), COALESCE(a.Reversed, false), COALESCE(a.ReversalID, 0), COALESCE(a.ChangedID, 0),
           COALESCE(a.Refund, false), COALESCE(a.RefundInvoiceID, 0), COALESCE(a.ARBasis, 0), COALESCE(a.ACH, false),
           COALESCE(a.ACHDefID, 0), COALESCE(a.CCID, 0), COALESCE(a.InDispute, false), COALESCE(a.DelinquencyID, 0), a.DateCreated,
           pc.PostingCode, COALESCE(pc.Type, 0), COALESCE(pc.Precedence, 0), COALESCE(pc.AutoApplyFlag, false),
           COALESCE(s.TotalAP, 0)::numeric(19,4) AS TotalAP, COALESCE(s.ThisAP, 0)::numeric(19,4) AS TotalPaymentAP,
           (COALESCE(s.TotalAP, 0) - COALESCE(s.ThisAP, 0))::numeric(19,4)
    FROM ARTransactions a LEFT JOIN PostingCodes pc ON pc.PostingCodeID = a.PostingCodeID
    LEFT JOIN LATERAL (SELECT sum(ap.Amount) AS TotalAP, sum(CASE WHEN ap.ARTransPaymentID = p_PaymentID THEN ap.Amount END) AS ThisAP
                       FROM AppliedPayments ap WHERE ap.ARTransChargeID = a.ARTransactionID
                         AND NOT COALESCE(ap.Reversed, false) AND NOT COALESCE(ap.IsDeleted, false)) s ON true
    WHERE a.TAcctID = p_TAcctID AND a.UnitAccountID = p_UnitAccountID AND a.Amount > 0 AND COALESCE(pc.Type, 0) = 0
      AND NOT COALESCE(a.Reversed, false) AND COALESCE(a.ReversalID, 0) = 0 AND NOT COALESCE(a.IsDeleted, false)) c
  WHERE c.Amount - c.TotalAP > 0 OR c.TotalPaymentAP <> 0
  ORDER BY c.PostingDate, c.ARTransactionID;
$$;

-- frmAREntry: "EXEC [LoadOpenChargeApplications] taID, unitAccountID" -> the applications standing on the account's
-- charges (ARTransactionID = the charge), with the payment's last reversal date and the charge's posting date.
CREATE OR REPLACE FUNCTION LoadOpenChargeApplications(p_TAcctID integer, p_UnitAccountID integer)
RETURNS TABLE (ID integer, ARTransactionID integer, ARTransChargeID integer, ARTransPaymentID integer, Amount numeric(19,4),
               GLTransactionID integer, PostingDate timestamp, LastReversalDate timestamp, OrigPostingDate timestamp)
LANGUAGE sql AS $$
  SELECT ap.ID, ap.ARTransChargeID, ap.ARTransChargeID, ap.ARTransPaymentID, ap.Amount::numeric(19,4), COALESCE(ap.GLTransactionID, 0),
         ap.PostingDate,
         (SELECT max(r.ReversalDate) FROM AppliedPayments r WHERE r.ARTransPaymentID = ap.ARTransPaymentID AND r.Reversed),
         c.PostingDate
  FROM AppliedPayments ap JOIN ARTransactions c ON c.ARTransactionID = ap.ARTransChargeID
  WHERE c.TAcctID = p_TAcctID AND c.UnitAccountID = p_UnitAccountID
    AND NOT COALESCE(ap.Reversed, false) AND NOT COALESCE(ap.IsDeleted, false)
  ORDER BY ap.ID;
$$;

-- frmAREntry: "EXEC [GetLastApplicationReversalDate] artID" (scalar) -> the last time an application of it was reversed.
CREATE OR REPLACE FUNCTION GetLastApplicationReversalDate(p_ARTransactionID integer)
RETURNS timestamp LANGUAGE sql AS $$
  SELECT max(ReversalDate) FROM AppliedPayments
  WHERE (ARTransPaymentID = p_ARTransactionID OR ARTransChargeID = p_ARTransactionID) AND Reversed;
$$;
