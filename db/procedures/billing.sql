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

-- StatementDefinition.Save: (StatementDefID or 0, ClientID, Name, BankID, IncludeCoupons, EmployeeID; @NewID read back)
-- -> writes the definition; an existing one's account links are cleared, SaveStatementTAID adds them again.
CREATE OR REPLACE FUNCTION SaveStatementDefinition(p_StatementDefID integer, p_ClientID integer, p_Name varchar, p_BankID integer,
                                                   p_IncludeCoupons boolean, p_EmployeeID integer)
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

-- frmViewARTransactionRecord: "EXEC LoadPayments chargeID" -> the payments applied to this charge, with the amount each applied.
CREATE OR REPLACE FUNCTION LoadPayments(p_ARTransactionID integer)
RETURNS TABLE (ARTransPaymentID integer, PostingDate timestamp, Description varchar, PaymentType integer, Amount numeric(19,4), Applied numeric(19,4))
LANGUAGE sql AS $$
  SELECT p.ARTransactionID, p.PostingDate, p.Description, COALESCE(p.PaymentType, 0), p.Amount, sum(ap.Amount)::numeric(19,4)
  FROM AppliedPayments ap JOIN ARTransactions p ON p.ARTransactionID = ap.ARTransPaymentID
  WHERE ap.ARTransChargeID = p_ARTransactionID AND NOT COALESCE(ap.Reversed, false) AND NOT COALESCE(ap.IsDeleted, false)
  GROUP BY p.ARTransactionID, p.PostingDate, p.Description, p.PaymentType, p.Amount
  ORDER BY p.PostingDate, p.ARTransactionID;
$$;

-- frmViewARTransactionRecord: "EXEC LoadCharges paymentID" -> the charges this payment was applied to: the charge's
-- open balance, what this payment applied, when, and when the application was made.
CREATE OR REPLACE FUNCTION LoadCharges(p_ARTransactionID integer)
RETURNS TABLE (ARTransactionID integer, PostingDate timestamp, PostingCode varchar, Description varchar, Amount numeric(19,4),
               Balance numeric(19,4), Applied numeric(19,4), AppliedDate timestamp, ApplicationCreated timestamp)
LANGUAGE sql AS $$
  SELECT c.ARTransactionID, c.PostingDate, pc.PostingCode, c.Description, c.Amount,
         (c.Amount - COALESCE((SELECT sum(o.Amount) FROM AppliedPayments o WHERE o.ARTransChargeID = c.ARTransactionID
                                AND NOT COALESCE(o.Reversed, false) AND NOT COALESCE(o.IsDeleted, false)), 0))::numeric(19,4),
         sum(ap.Amount)::numeric(19,4), max(ap.PostingDate), max(ap.DateCreated)
  FROM AppliedPayments ap JOIN ARTransactions c ON c.ARTransactionID = ap.ARTransChargeID
  LEFT JOIN PostingCodes pc ON pc.PostingCodeID = c.PostingCodeID
  WHERE ap.ARTransPaymentID = p_ARTransactionID AND NOT COALESCE(ap.Reversed, false) AND NOT COALESCE(ap.IsDeleted, false)
  GROUP BY c.ARTransactionID, c.PostingDate, pc.PostingCode, c.Description, c.Amount
  ORDER BY c.PostingDate, c.ARTransactionID;
$$;

-- frmViewARTransactionRecord: "EXEC LoadRefundCharges refundID" -> the charges a refund was applied to (as LoadCharges).
CREATE OR REPLACE FUNCTION LoadRefundCharges(p_ARTransactionID integer)
RETURNS TABLE (ARTransactionID integer, PostingDate timestamp, PostingCode varchar, Description varchar, Amount numeric(19,4),
               Balance numeric(19,4), Applied numeric(19,4), AppliedDate timestamp, ApplicationCreated timestamp)
LANGUAGE sql AS $$
  SELECT * FROM LoadCharges(p_ARTransactionID);
$$;

-- frmViewARTransactionRecord: "EXEC LoadRelatedTransactions artID" -> the entries that reverse, are reversed by,
-- changed or were split with this one, each with its relationship.
CREATE OR REPLACE FUNCTION LoadRelatedTransactions(p_ARTransactionID integer)
RETURNS TABLE (ARTransactionID integer, PostingDate timestamp, Description varchar, Amount numeric(19,4), Relationship varchar)
LANGUAGE sql AS $$
  SELECT r.ARTransactionID, r.PostingDate, r.Description, r.Amount,
         (CASE WHEN r.ARTransactionID = t.ReversalID OR r.ReversalID = t.ARTransactionID THEN 'Reversal'
               WHEN r.ARTransactionID = t.PartialReversalID OR r.PartialReversalID = t.ARTransactionID THEN 'Partial Reversal'
               WHEN r.ARTransactionID = t.ChangedID OR r.ChangedID = t.ARTransactionID THEN 'Changed'
               ELSE 'Split' END)::varchar
  FROM ARTransactions t JOIN ARTransactions r ON r.ARTransactionID <> t.ARTransactionID
   AND ((COALESCE(t.ReversalID, 0) > 0 AND r.ARTransactionID = t.ReversalID) OR r.ReversalID = t.ARTransactionID
     OR (COALESCE(t.PartialReversalID, 0) > 0 AND r.ARTransactionID = t.PartialReversalID) OR r.PartialReversalID = t.ARTransactionID
     OR (COALESCE(t.ChangedID, 0) > 0 AND r.ARTransactionID = t.ChangedID) OR r.ChangedID = t.ARTransactionID
     OR (COALESCE(t.SplitLinkID, 0) > 0 AND r.SplitLinkID = t.SplitLinkID))
  WHERE t.ARTransactionID = p_ARTransactionID AND NOT COALESCE(r.IsDeleted, false)
  ORDER BY r.PostingDate, r.ARTransactionID;
$$;

-- frmViewARTransactionRecord: "EXEC LoadGLEntries glTransactionID" -> the ledger lines of the GL transaction.
CREATE OR REPLACE FUNCTION LoadGLEntries(p_GLTransactionID integer)
RETURNS TABLE (GLID integer, PostingDate timestamp, AccountID integer, AccountName varchar, CostCenterName varchar, Description varchar,
               Debit boolean, Amount numeric(19,4))
LANGUAGE sql AS $$
  SELECT g.GLID, g.PostingDate, g.AccountID, a.AccountName::varchar, cc.CostCenterName::varchar, g.Description, COALESCE(g.Debit, false), g.Amount
  FROM GeneralLedger g LEFT JOIN Accounts a ON a.AccountID = g.AccountID LEFT JOIN CostCenters cc ON cc.CostCenterID = g.CostCenterID
  WHERE g.TransactionID = p_GLTransactionID AND COALESCE(p_GLTransactionID, 0) > 0 AND NOT COALESCE(g.IsDeleted, false)
  ORDER BY g.Debit DESC, g.GLID;
$$;

-- frmViewARTransactionRecord (a refund): "EXEC LoadGLEntriesForInvoice invoiceID" -> the ledger lines of the refund invoice.
CREATE OR REPLACE FUNCTION LoadGLEntriesForInvoice(p_InvoiceID integer)
RETURNS TABLE (GLID integer, PostingDate timestamp, AccountID integer, AccountName varchar, CostCenterName varchar, Description varchar,
               Debit boolean, Amount numeric(19,4))
LANGUAGE sql AS $$
  SELECT e.* FROM Invoices i, LATERAL LoadGLEntries(i.GLTransactionID) e WHERE i.InvoiceID = p_InvoiceID;
$$;

-- frmViewARTransactionRecord: "EXEC LoadAppliedInterest chargeID" -> the interest charged on this entry.
CREATE OR REPLACE FUNCTION LoadAppliedInterest(p_ARTransactionID integer)
RETURNS TABLE (ARTransactionID integer, PostingDate timestamp, Description varchar, Interest numeric(19,4))
LANGUAGE sql AS $$
  SELECT i.ARTransactionID, COALESCE(i.PostingDate, ai.ProcessingDate), i.Description, ai.Amount::numeric(19,4)
  FROM AppliedInterest ai LEFT JOIN ARTransactions i ON i.ARTransactionID = ai.InterestARTransactionID
  WHERE ai.ARTransactionID = p_ARTransactionID AND NOT ai.IsDeleted
  ORDER BY ai.ProcessingDate, ai.ID;
$$;

-- frmViewARTransactionRecord: "EXEC LoadAppliedInterestCharges interestID" -> the charges this interest entry was
-- charged on, with the interest on each.
CREATE OR REPLACE FUNCTION LoadAppliedInterestCharges(p_ARTransactionID integer)
RETURNS TABLE (ARTransactionID integer, PostingDate timestamp, Description varchar, Amount numeric(19,4), Interest numeric(19,4))
LANGUAGE sql AS $$
  SELECT c.ARTransactionID, c.PostingDate, c.Description, c.Amount, ai.Amount::numeric(19,4)
  FROM AppliedInterest ai JOIN ARTransactions c ON c.ARTransactionID = ai.ARTransactionID
  WHERE ai.InterestARTransactionID = p_ARTransactionID AND NOT ai.IsDeleted
  ORDER BY c.PostingDate, c.ARTransactionID;
$$;

-- frmViewARTransactionRecord: "EXEC IsValidQUAVENOTransactions artID" (scalar) -> whether the entry came in from the lockbox.
CREATE OR REPLACE FUNCTION IsValidQUAVENOTransactions(p_ARTransactionID integer)
RETURNS boolean LANGUAGE sql AS $$
  SELECT EXISTS (SELECT 1 FROM ARTransactions WHERE ARTransactionID = p_ARTransactionID
                 AND COALESCE(LockboxRecordID, 0) > 0 AND COALESCE(QUAVENOLockboxType, 0) > 0);
$$;

-- frmAREntry (Save of a changed entry): "EXEC [UpdateARTransaction] id, paymentType, ref, description, refundInvoiceID,
-- ach (1/0), achDefID, inDispute (1/0), notation, userID" -> writes the entry's details.
CREATE OR REPLACE FUNCTION UpdateARTransaction(p_ARTransactionID integer, p_PaymentType integer, p_RefNumber varchar, p_Description varchar,
                                               p_RefundInvoiceID integer, p_ACH integer, p_ACHDefID integer, p_InDispute integer,
                                               p_Notation text, p_UserID integer)
RETURNS integer LANGUAGE sql AS $$
  UPDATE ARTransactions SET PaymentType = p_PaymentType, RefNumber = p_RefNumber, Description = p_Description,
         RefundInvoiceID = COALESCE(p_RefundInvoiceID, 0), ACH = COALESCE(p_ACH, 0) <> 0, ACHDefID = COALESCE(p_ACHDefID, 0),
         InDispute = COALESCE(p_InDispute, 0) <> 0, SupportingText = p_Notation, ModifiedBy = p_UserID, LastModified = LOCALTIMESTAMP
  WHERE ARTransactionID = p_ARTransactionID;
  SELECT p_ARTransactionID;
$$;

-- frmAREntry, frmTransactionAccount (reversing an application): (appliedPaymentID, reversal date, userID) -> the
-- application is reversed on that date and its charge is open again.
CREATE OR REPLACE FUNCTION ClearAppliedPaymentByAppliedPaymentID(p_APID integer, p_InputPostingDate timestamp, p_UserID integer)
RETURNS integer LANGUAGE sql AS $$
  UPDATE AppliedPayments SET Reversed = true, ReversalDate = COALESCE(p_InputPostingDate, LOCALTIMESTAMP), ModifiedBy = p_UserID,
         LastModified = LOCALTIMESTAMP WHERE ID = p_APID;
  UPDATE ARTransactions SET FullyApplied = false, FullyAppliedDate = NULL
  WHERE ARTransactionID IN (SELECT ARTransChargeID FROM AppliedPayments WHERE ID = p_APID);
  SELECT p_APID;
$$;

-- frmTransactionAccount (partial reversal): (appliedPaymentID, reversal date, amount to keep, userID) -> the application
-- is reversed and the kept amount applied again from that date.
CREATE OR REPLACE FUNCTION ClearAndRepostAppliedPaymentByAppliedPaymentID(p_APID integer, p_InputPostingDate timestamp, p_Amount numeric, p_UserID integer)
RETURNS integer LANGUAGE plpgsql AS $$
DECLARE v_ID integer;
BEGIN
  PERFORM ClearAppliedPaymentByAppliedPaymentID(p_APID, p_InputPostingDate, p_UserID);
  IF COALESCE(p_Amount, 0) <> 0 THEN
    INSERT INTO AppliedPayments (ARTransChargeID, ARTransPaymentID, Amount, PostingDate, Reversed, ApplicationType, CreatedBy, DateCreated)
    SELECT ARTransChargeID, ARTransPaymentID, p_Amount, COALESCE(p_InputPostingDate, LOCALTIMESTAMP), false, ApplicationType, p_UserID, LOCALTIMESTAMP
    FROM AppliedPayments WHERE ID = p_APID RETURNING ID INTO v_ID;
  END IF;
  RETURN COALESCE(v_ID, 0);
END $$;

-- frmAREntry, frmTransactionAccount (auto close): (DelinquencyID, UserID) -> the delinquency is closed today.
CREATE OR REPLACE FUNCTION CloseDelinquency(p_DelinquencyID integer, p_UserID integer)
RETURNS integer LANGUAGE sql AS $$
  UPDATE Delinquencies SET Closed = 1, DateClosed = LOCALTIMESTAMP, ModifiedBy = p_UserID, LastModified = LOCALTIMESTAMP
  WHERE DelinquencyID = p_DelinquencyID;
  SELECT p_DelinquencyID;
$$;

-- frmTransactionAccount: "EXEC [LoadDelinquencyOpenProcesses] clientID, unitAccountID" -> the home's open delinquencies,
-- each with the balance still owed on its transaction account (all accounts when it names none) and its stage's AutoClose.
CREATE OR REPLACE FUNCTION LoadDelinquencyOpenProcesses(p_ClientID integer, p_UnitAccountID integer)
RETURNS TABLE (DelinquencyID integer, ProcessID integer, StageID integer, StageName varchar, TAcctID integer,
               DelinquentAmount numeric(19,4), AutoClose boolean)
LANGUAGE sql AS $$
  SELECT d.DelinquencyID, d.ProcessID, d.StageID, s.StageName, COALESCE(d.TAcctID, 0),
         GREATEST(COALESCE((SELECT sum(a.Amount) FROM ARTransactions a WHERE a.UnitAccountID = d.UnitAccountID
                            AND (COALESCE(d.TAcctID, 0) = 0 OR a.TAcctID = d.TAcctID) AND NOT COALESCE(a.IsDeleted, false)), 0), 0)::numeric(19,4),
         COALESCE(s.AutoClose, false)
  FROM Delinquencies d LEFT JOIN DelinquencyStages s ON s.StageID = d.StageID
  WHERE d.UnitAccountID = p_UnitAccountID AND (COALESCE(p_ClientID, 0) = 0 OR d.ClientID = p_ClientID)
    AND COALESCE(d.Closed, 0) = 0 AND NOT COALESCE(d.IsDeleted, false)
  ORDER BY d.DelinquencyID;
$$;

-- frmAREntry: "EXEC [LoadDelinquencyOpenProcessesByUnitAccount] unitAccountID, clientID" -> as LoadDelinquencyOpenProcesses.
CREATE OR REPLACE FUNCTION LoadDelinquencyOpenProcessesByUnitAccount(p_UnitAccountID integer, p_ClientID integer)
RETURNS TABLE (DelinquencyID integer, ProcessID integer, StageID integer, StageName varchar, TAcctID integer,
               DelinquentAmount numeric(19,4), AutoClose boolean)
LANGUAGE sql AS $$
  SELECT * FROM LoadDelinquencyOpenProcesses(p_ClientID, p_UnitAccountID);
$$;

-- frmTransactionAccounts (Delete): "EXEC DeleteTransactionAccount taID, userID" -> the account is flagged deleted.
CREATE OR REPLACE FUNCTION DeleteTransactionAccount(p_TAcctID integer, p_UserID integer)
RETURNS integer LANGUAGE sql AS $$
  UPDATE TransactionAccounts SET IsDeleted = true, ModifiedBy = p_UserID, LastModified = LOCALTIMESTAMP WHERE TAcctID = p_TAcctID;
  SELECT p_TAcctID;
$$;

-- frmTransactionAccounts (Save, the default link changed): "EXEC UpdateTAcctLinks taID, True|False, userID" -> an account
-- linked by default gets a link for every client that has none.
CREATE OR REPLACE FUNCTION UpdateTAcctLinks(p_TAcctID integer, p_DefaultLinkToClient boolean, p_UserID integer)
RETURNS integer LANGUAGE sql AS $$
  INSERT INTO LinkClientToTransactionAccount (ClientID, TAcctID, IsDefault, IsDeleted, ModifiedBy, LastModified)
  SELECT c.ClientID, p_TAcctID, false, false, p_UserID, LOCALTIMESTAMP FROM Clients c
  WHERE p_DefaultLinkToClient AND NOT EXISTS (SELECT 1 FROM LinkClientToTransactionAccount l WHERE l.ClientID = c.ClientID AND l.TAcctID = p_TAcctID);
  SELECT p_TAcctID;
$$;

-- frmClientTransactionAccounts: "EXEC LoadClientTransactionAccountsLinking clientID" -> every transaction account with
-- the client's link to it (LinkID 0 where there is none).
CREATE OR REPLACE FUNCTION LoadClientTransactionAccountsLinking(p_ClientID integer)
RETURNS TABLE (TAcctID integer, TAcctName varchar, Description text, DefaultLinkToClient boolean, InterestBearing boolean, Interest numeric(19,4),
               ACHOutputAccount boolean, SecDeposit boolean, IsCorpAcctTA boolean, IsDefault boolean, LinkID integer, LinkIsDeleted boolean)
LANGUAGE sql AS $$
  SELECT t.TAcctID, t.TAcctName, t.Description, COALESCE(t.DefaultLinkToClient, false), COALESCE(t.InterestBearing, false), COALESCE(t.Interest, 0),
         COALESCE(t.ACHOutputAccount, false), COALESCE(t.SecDeposit, false), COALESCE(t.IsCorpAcctTA, false),
         COALESCE(l.IsDefault, false) AND NOT COALESCE(l.IsDeleted, false), COALESCE(l.LinkID, 0), COALESCE(l.IsDeleted, false)
  FROM TransactionAccounts t
  LEFT JOIN LATERAL (SELECT * FROM LinkClientToTransactionAccount x WHERE x.ClientID = p_ClientID AND x.TAcctID = t.TAcctID
                     ORDER BY x.IsDeleted, x.LinkID LIMIT 1) l ON true
  WHERE NOT COALESCE(t.IsDeleted, false)
  ORDER BY t.TAcctName;
$$;

-- frmClientTransactionAccounts (Save): (clientID, taID, isDefault 1/0, isLinked 1/0, userID) -> the client's link row.
CREATE OR REPLACE FUNCTION UpdateClientTransactionAccountLink(p_ClientID integer, p_TAcctID integer, p_IsDefault integer, p_IsLinked integer, p_UserID integer)
RETURNS integer LANGUAGE plpgsql AS $$
BEGIN
  UPDATE LinkClientToTransactionAccount SET IsDefault = COALESCE(p_IsDefault, 0) <> 0, IsDeleted = COALESCE(p_IsLinked, 0) = 0,
         ModifiedBy = p_UserID, LastModified = LOCALTIMESTAMP
  WHERE ClientID = p_ClientID AND TAcctID = p_TAcctID;
  IF NOT FOUND THEN
    INSERT INTO LinkClientToTransactionAccount (ClientID, TAcctID, IsDefault, IsDeleted, ModifiedBy, LastModified)
    VALUES (p_ClientID, p_TAcctID, COALESCE(p_IsDefault, 0) <> 0, COALESCE(p_IsLinked, 0) = 0, p_UserID, LOCALTIMESTAMP);
  END IF;
  RETURN p_TAcctID;
END $$;

-- frmCouponLayout, frmStatementLayouts: "EXEC GetPrinterAdjustments docType, printerName" -> the printer's offsets.
CREATE OR REPLACE FUNCTION GetPrinterAdjustments(p_DocType integer, p_Name varchar)
RETURNS SETOF PrinterSettings LANGUAGE sql AS $$
  SELECT * FROM PrinterSettings WHERE DocType = p_DocType AND Name = p_Name ORDER BY PrinterSettingID;
$$;

-- frmCouponLayout, frmStatementLayouts: "EXEC SavePrinterAdjustments docType, printerName, upDown, rightLeft, font, userID".
CREATE OR REPLACE FUNCTION SavePrinterAdjustments(p_DocType integer, p_Name varchar, p_AdjUpDown integer, p_AdjRightLeft integer,
                                                  p_AdjFont integer, p_UserID integer)
RETURNS integer LANGUAGE plpgsql AS $$
DECLARE v_ID integer;
BEGIN
  UPDATE PrinterSettings SET AdjUpDown = p_AdjUpDown, AdjRightLeft = p_AdjRightLeft, AdjFont = p_AdjFont, ModifiedBy = p_UserID,
         LastModified = LOCALTIMESTAMP
  WHERE DocType = p_DocType AND Name = p_Name RETURNING PrinterSettingID INTO v_ID;
  IF v_ID IS NULL THEN
    INSERT INTO PrinterSettings (DocType, Name, AdjUpDown, AdjRightLeft, AdjFont, ModifiedBy, LastModified)
    VALUES (p_DocType, p_Name, p_AdjUpDown, p_AdjRightLeft, p_AdjFont, p_UserID, LOCALTIMESTAMP) RETURNING PrinterSettingID INTO v_ID;
  END IF;
  RETURN v_ID;
END $$;

-- Statements, frmTransactionAccount: "EXEC [GetAllPrinterSettings]" -> every printer's offsets.
CREATE OR REPLACE FUNCTION GetAllPrinterSettings()
RETURNS SETOF PrinterSettings LANGUAGE sql AS $$
  SELECT * FROM PrinterSettings ORDER BY DocType, Name;
$$;

-- FrmStatementLayout, Statements, frmRunStatements: "EXEC GetStatementAdjustments" -> the address block offsets.
CREATE OR REPLACE FUNCTION GetStatementAdjustments()
RETURNS SETOF StatementAdjustments LANGUAGE sql AS $$
  SELECT * FROM StatementAdjustments ORDER BY ID;
$$;

-- FrmStatementLayout (Save): the six offsets -> the one row of statement adjustments.
CREATE OR REPLACE FUNCTION SaveStatementAdjustments(p_RecUpDown integer, p_RecLeftRight integer, p_RecFont numeric, p_RetUpDown integer,
                                                    p_RetLeftRight integer, p_RetFont numeric)
RETURNS integer LANGUAGE plpgsql AS $$
BEGIN
  UPDATE StatementAdjustments SET RecUpDown = p_RecUpDown, RecLeftRight = p_RecLeftRight, RecFont = p_RecFont,
         RetUpDown = p_RetUpDown, RetLeftRight = p_RetLeftRight, RetFont = p_RetFont;
  IF NOT FOUND THEN
    INSERT INTO StatementAdjustments (RecUpDown, RecLeftRight, RecFont, RetUpDown, RetLeftRight, RetFont)
    VALUES (p_RecUpDown, p_RecLeftRight, p_RecFont, p_RetUpDown, p_RetLeftRight, p_RetFont);
  END IF;
  RETURN 1;
END $$;

-- frmCouponLayout, frmStatementLayouts, Statements, frmRunStatements...: "EXEC LoadCouponSettings" -> the coupon layouts.
CREATE OR REPLACE FUNCTION LoadCouponSettings()
RETURNS SETOF CouponSettings LANGUAGE sql AS $$
  SELECT * FROM CouponSettings WHERE NOT COALESCE(IsDeleted, false) ORDER BY Name, CouponSettingID;
$$;

-- frmCouponLayout, frmStatementLayouts (Delete): (@CouponSettingID) -> how many banks use the layout.
CREATE OR REPLACE FUNCTION CheckCouponSettingUsage(p_CouponSettingID integer)
RETURNS integer LANGUAGE sql AS $$
  SELECT count(*)::integer FROM Banks WHERE CouponSettingID = p_CouponSettingID AND NOT COALESCE(IsDeleted, false);
$$;

-- ClientCouponSetting.Save: (@ID or 0, ClientID, type, coupon code, vendor code, mail code, BAC code, BAC suffix,
-- BAC include account, message 1, message 2, IsDeleted, UserID; @NewID read back) -> the client's coupon setting.
CREATE OR REPLACE FUNCTION SaveClientCouponSetting(p_ID integer, p_ClientID integer, p_ClientCouponType integer, p_ClientCouponCode varchar,
                                                   p_ClientVendorCode varchar, p_ClientCouponMailCode integer, p_BACClientCode varchar,
                                                   p_BACClientSuffix varchar, p_BACIncludeTransAccount boolean, p_Message1 varchar,
                                                   p_Message2 varchar, p_IsDeleted boolean, p_UserID integer)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
DECLARE v_ID integer := COALESCE(p_ID, 0);
BEGIN
  IF v_ID > 0 THEN
    UPDATE ClientCouponSettings SET ClientID = p_ClientID, ClientCouponTypeID = p_ClientCouponType, ClientCouponCode = p_ClientCouponCode,
           ClientVendorCode = p_ClientVendorCode, ClientCouponMailCode = p_ClientCouponMailCode, BACClientCode = p_BACClientCode,
           BACClientSuffix = p_BACClientSuffix, BACIncludeTransAccount = p_BACIncludeTransAccount, Message1 = p_Message1,
           Message2 = p_Message2, IsDeleted = p_IsDeleted, ModifiedBy = p_UserID, LastModified = LOCALTIMESTAMP
    WHERE ID = v_ID;
  ELSE
    INSERT INTO ClientCouponSettings (ClientID, ClientCouponTypeID, ClientCouponCode, ClientVendorCode, ClientCouponMailCode, BACClientCode,
                                      BACClientSuffix, BACIncludeTransAccount, Message1, Message2, IsDeleted, ModifiedBy, LastModified)
    VALUES (p_ClientID, p_ClientCouponType, p_ClientCouponCode, p_ClientVendorCode, p_ClientCouponMailCode, p_BACClientCode,
            p_BACClientSuffix, p_BACIncludeTransAccount, p_Message1, p_Message2, p_IsDeleted, p_UserID, LOCALTIMESTAMP)
    RETURNING ID INTO v_ID;
  END IF;
  RETURN QUERY SELECT v_ID;
END $$;

-- frmRunStatements: "EXEC [LoadClientCouponSettingsByBank] clientID, bankID" -> the client's coupon settings (the
-- settings carry no bank of their own).
CREATE OR REPLACE FUNCTION LoadClientCouponSettingsByBank(p_ClientID integer, p_BankID integer)
RETURNS SETOF ClientCouponSettings LANGUAGE sql AS $$
  SELECT * FROM ClientCouponSettings WHERE ClientID = p_ClientID AND NOT COALESCE(IsDeleted, false) ORDER BY ID;
$$;

-- frmRunStatements: (@ClientID, @BankID) scalar -> whether the client's statement definition for the bank includes
-- coupons (no row: the caller takes True).
CREATE OR REPLACE FUNCTION GetClientBankCouponSetting(p_ClientID integer, p_BankID integer)
RETURNS boolean LANGUAGE sql AS $$
  SELECT IncludeCoupons FROM StatementDefinitions
  WHERE ClientID = p_ClientID AND BankID = p_BankID AND NOT COALESCE(IsDeleted, false) ORDER BY StatementDefID DESC LIMIT 1;
$$;

-- frmBillingRecords: "EXEC LoadBillingRecords clientID" -> the client's billing records, with the unit billing
-- parameter named by CalcType (Parameter), its cost center's name and how many homes it bills (ItemCount).
CREATE OR REPLACE FUNCTION LoadBillingRecords(p_ClientID integer)
RETURNS TABLE (BillingRecordID integer, ClientID integer, Name varchar, PostingCodeID integer, Description varchar, Amount numeric(19,4),
               CalcType integer, PostingDay integer, Frequency integer, StartDate timestamp, EndDate timestamp, ACH boolean,
               CostCenterID integer, BilledItemType integer, RecordNumber integer, AppendFrequency boolean, AssetTypeID integer,
               TAcctID integer, ItemCount integer, Parameter varchar, CostCenterName varchar)
LANGUAGE sql AS $$
  SELECT b.BillingRecordID, b.ClientID, b.Name, b.PostingCodeID, b.Description, b.Amount, COALESCE(b.CalcType, 0), COALESCE(b.PostingDay, 1),
         COALESCE(b.Frequency, 0), b.StartDate, b.EndDate, COALESCE(b.ACH, false), COALESCE(b.CostCenterID, 0), COALESCE(b.BilledItemType, 0),
         COALESCE(b.RecordNumber, 0), COALESCE(b.AppendFrequency, false), COALESCE(b.AssetTypeID, 0), COALESCE(b.TAcctID, 0),
         (CASE WHEN COALESCE(b.UnitAccountID, 0) > 0 THEN 1 ELSE 0 END)::integer, p.Parameter, cc.CostCenterName::varchar
  FROM BillingRecords b LEFT JOIN UnitBillingParameters p ON p.ParameterID = b.CalcType AND b.CalcType > 0 AND NOT p.IsDeleted
  LEFT JOIN CostCenters cc ON cc.CostCenterID = b.CostCenterID
  WHERE b.ClientID = p_ClientID AND NOT COALESCE(b.IsDeleted, false)
  ORDER BY b.Name, b.BillingRecordID;
$$;

-- frmBillingEntry, frmBillingPreviewDX: "EXEC SaveBillingRun brID, clientID, batchID, today, postingDate, userID" -> the run.
CREATE OR REPLACE FUNCTION SaveBillingRun(p_BillingRecordID integer, p_ClientID integer, p_BatchID integer, p_RunDate timestamp,
                                          p_PostingDate timestamp, p_UserID integer)
RETURNS integer LANGUAGE sql AS $$
  INSERT INTO BillingRuns (BillingRecordID, ClientID, BatchID, RunDate, PostingDate, CreatedBy)
  VALUES (p_BillingRecordID, p_ClientID, p_BatchID, p_RunDate, p_PostingDate, p_UserID) RETURNING BillingRunID;
$$;

-- frmBillingRecord: "EXEC GetBillingRunCount brID, postingDate" (scalar) -> how often the record was posted for that date.
CREATE OR REPLACE FUNCTION GetBillingRunCount(p_BillingRecordID integer, p_PostingDate timestamp)
RETURNS integer LANGUAGE sql AS $$
  SELECT count(*)::integer FROM BillingRuns WHERE BillingRecordID = p_BillingRecordID AND PostingDate::date = p_PostingDate::date;
$$;

-- frmBillingRecord (a saved record): "SELECT dbo.[GetBillingRecordEligibility] (brID, frequency, postingDay, start, end, today, 0)"
-- (scalar) -> the run date the record is due for and has not run on: of its posting dates (the posting day, a short month's
-- last day for a day it lacks, of each period of the frequency from the start month), the last on or before today, else the
-- first after it, that lies from start to end with no run (GetBillingRunCount); null when neither does. The 0 is not read.
CREATE OR REPLACE FUNCTION GetBillingRecordEligibility(p_BillingRecordID integer, p_Frequency integer, p_PostingDay integer,
                                                       p_StartDate timestamp, p_EndDate timestamp, p_Today timestamp, p_Flag integer)
RETURNS timestamp LANGUAGE sql AS $$
  WITH p AS (
    SELECT (m + make_interval(days => LEAST(GREATEST(COALESCE(p_PostingDay, 1), 1),
              EXTRACT(day FROM m + interval '1 month' - interval '1 day')::integer) - 1))::date AS d
    FROM generate_series(date_trunc('month', p_StartDate), date_trunc('month', GREATEST(p_StartDate, p_Today)) + interval '1 year',
                         make_interval(months => CASE p_Frequency WHEN 1 THEN 3 WHEN 2 THEN 6 WHEN 3 THEN 12 WHEN 5 THEN 4 ELSE 1 END)) m)
  SELECT c.d::timestamp FROM (SELECT 1 AS o, max(d) AS d FROM p WHERE d <= p_Today::date UNION ALL SELECT 2, min(d) FROM p WHERE d > p_Today::date) c
  WHERE c.d BETWEEN p_StartDate::date AND p_EndDate::date AND GetBillingRunCount(p_BillingRecordID, c.d) = 0
  ORDER BY c.o LIMIT 1;
$$;

-- frmBillingEntry, frmBilling, frmSelectARParameters: "EXEC LoadGroupsShortByClientID clientID" -> the client's groups (names and codes).
CREATE OR REPLACE FUNCTION LoadGroupsShortByClientID(p_ClientID integer)
RETURNS TABLE (GroupID integer, ClientID integer, GroupName varchar, GroupCode varchar, ParentID integer, ParentType integer, Inactive boolean)
LANGUAGE sql AS $$
  SELECT g.GroupID, g.ClientID, g.GroupName::varchar, g.GroupCode::varchar, COALESCE(g.ParentID, 0), COALESCE(g.ParentType, 0), COALESCE(g.Inactive, false)
  FROM Groups g WHERE g.ClientID = p_ClientID AND NOT COALESCE(g.IsDeleted, false) ORDER BY g.GroupName;
$$;

-- frmRunStatements: "EXEC [LoadGroupsShort]" -> every group (names and codes) with its client.
CREATE OR REPLACE FUNCTION LoadGroupsShort()
RETURNS TABLE (GroupID integer, ClientID integer, GroupName varchar, GroupCode varchar, ParentID integer, ParentType integer, Inactive boolean)
LANGUAGE sql AS $$
  SELECT g.GroupID, g.ClientID, g.GroupName::varchar, g.GroupCode::varchar, COALESCE(g.ParentID, 0), COALESCE(g.ParentType, 0), COALESCE(g.Inactive, false)
  FROM Groups g WHERE NOT COALESCE(g.IsDeleted, false) ORDER BY g.ClientID, g.GroupName;
$$;

-- frmBilling (@ClientID): the client's cost centers; CostCenter is the name the grid's lookup shows.
CREATE OR REPLACE FUNCTION BillingLoadCostCenters(p_ClientID integer)
RETURNS TABLE (CostCenterID integer, ClientID integer, CostCenterNumber varchar, CostCenterName varchar, CostCenter varchar)
LANGUAGE sql AS $$
  SELECT c.CostCenterID, c.ClientID, c.CostCenterNumber::text::varchar, c.CostCenterName::varchar,
         (CASE WHEN COALESCE(c.CostCenterNumber::text, '') = '' THEN c.CostCenterName ELSE c.CostCenterNumber::text || ' - ' || c.CostCenterName END)::varchar
  FROM CostCenters c WHERE c.ClientID = p_ClientID AND NOT COALESCE(c.IsDeleted, false) ORDER BY c.CostCenterNumber, c.CostCenterName;
$$;

-- frmBillingEntry: "EXEC LoadBRCostCenters clientID" -> the client's cost centers.
CREATE OR REPLACE FUNCTION LoadBRCostCenters(p_ClientID integer)
RETURNS TABLE (CostCenterID integer, ClientID integer, CostCenterNumber varchar, CostCenterName varchar, CostCenter varchar)
LANGUAGE sql AS $$
  SELECT * FROM BillingLoadCostCenters(p_ClientID);
$$;

-- frmBillingPreviewDX: "EXEC [LoadAllCostCenters]" -> every client's cost centers.
CREATE OR REPLACE FUNCTION LoadAllCostCenters()
RETURNS TABLE (CostCenterID integer, ClientID integer, CostCenterNumber varchar, CostCenterName varchar, CostCenter varchar)
LANGUAGE sql AS $$
  SELECT c.CostCenterID, c.ClientID, c.CostCenterNumber::text::varchar, c.CostCenterName::varchar,
         (CASE WHEN COALESCE(c.CostCenterNumber::text, '') = '' THEN c.CostCenterName ELSE c.CostCenterNumber::text || ' - ' || c.CostCenterName END)::varchar
  FROM CostCenters c WHERE NOT COALESCE(c.IsDeleted, false) ORDER BY c.ClientID, c.CostCenterNumber;
$$;

-- frmBilling (@ClientID): the client's linked transaction accounts, IsDefault as 1/0 (the caller selects "IsDefault = 1").
CREATE OR REPLACE FUNCTION BillingLoadClientTransactionAccounts(p_ClientID integer)
RETURNS TABLE (ClientID integer, TAcctID integer, TAcctName varchar, IsDefault integer, LinkIsDeleted boolean)
LANGUAGE sql AS $$
  SELECT p_ClientID, l.TAcctID, l.TAcctName, (CASE WHEN l.IsDefault THEN 1 ELSE 0 END), l.LinkIsDeleted
  FROM LoadClientTransactionAccountsLinking(p_ClientID) l
  WHERE (l.LinkID > 0 AND NOT l.LinkIsDeleted) OR (l.LinkID = 0 AND l.DefaultLinkToClient);
$$;

-- frmBillingPreviewDX: "EXEC LoadAllTransactionAccounts" -> every transaction account.
CREATE OR REPLACE FUNCTION LoadAllTransactionAccounts()
RETURNS SETOF TransactionAccounts LANGUAGE sql AS $$
  SELECT * FROM TransactionAccounts WHERE NOT COALESCE(IsDeleted, false) ORDER BY TAcctName;
$$;

-- frmBillingPreviewDX: "EXEC LoadAllPostingCodesShort" -> every client's posting codes.
CREATE OR REPLACE FUNCTION LoadAllPostingCodesShort()
RETURNS SETOF PostingCodes LANGUAGE sql AS $$
  SELECT * FROM PostingCodes WHERE NOT COALESCE(IsDeleted, false) ORDER BY ClientID, PostingCode;
$$;

-- BillingRecordImportOptions.LoadOptions: "EXEC LoadBillingRecordImportOptions importDefID" -> the definition's options.
CREATE OR REPLACE FUNCTION LoadBillingRecordImportOptions(p_ImportDefID integer)
RETURNS TABLE (BRImportID integer, BRClientID integer, BRPostingCodeID integer, BRDesc varchar, BRTransAcctID integer,
               BRCostCenterID integer, BRAch boolean, BRPaymentType integer)
LANGUAGE sql AS $$
  SELECT o.BRImportID, o.ClientID, o.PostingCodeID, o.Description, o.TransAcctID, o.CostCenterID, COALESCE(o.ACH, false), o.PaymentType
  FROM BillingRecordImportOptions o WHERE o.ImportDefID = p_ImportDefID ORDER BY o.BRImportID;
$$;

-- frmBillingRecordImportOptions (Save): (ImportDefID, ClientID, PostingCodeID, Description, TransAcctID, ACH, PaymentType,
-- UserID, BRImportID or 0, CostCenterID) -> the definition's options, one row per definition.
CREATE OR REPLACE FUNCTION SaveBillingRecordOptions(p_ImportDefID integer, p_ClientID integer, p_PostingCodeID integer, p_Description varchar,
                                                    p_TransAcctID integer, p_ACH boolean, p_PaymentType integer, p_UserID integer,
                                                    p_BRImportID integer, p_CostCenterID integer)
RETURNS integer LANGUAGE plpgsql AS $$
DECLARE v_ID integer;
BEGIN
  UPDATE BillingRecordImportOptions SET ImportDefID = p_ImportDefID, ClientID = p_ClientID, PostingCodeID = p_PostingCodeID,
         Description = p_Description, TransAcctID = p_TransAcctID, ACH = p_ACH, PaymentType = p_PaymentType,
         CostCenterID = p_CostCenterID, ModifiedBy = p_UserID, LastModified = LOCALTIMESTAMP
  WHERE BRImportID = p_BRImportID OR (COALESCE(p_BRImportID, 0) <= 0 AND ImportDefID = p_ImportDefID)
  RETURNING BRImportID INTO v_ID;
  IF v_ID IS NULL THEN
    INSERT INTO BillingRecordImportOptions (ImportDefID, ClientID, PostingCodeID, Description, TransAcctID, ACH, PaymentType, CostCenterID,
                                            ModifiedBy, LastModified)
    VALUES (p_ImportDefID, p_ClientID, p_PostingCodeID, p_Description, p_TransAcctID, p_ACH, p_PaymentType, p_CostCenterID, p_UserID, LOCALTIMESTAMP)
    RETURNING BRImportID INTO v_ID;
  END IF;
  RETURN v_ID;
END $$;

-- FrmPendingCouponQueue: "EXEC [GetPendingCouponQueueObjects]" -> the queued coupon books with their association,
-- account number and owners' names.
CREATE OR REPLACE FUNCTION GetPendingCouponQueueObjects()
RETURNS TABLE (ID integer, ClientID integer, UnitAccountID integer, Client varchar, AccountNumber varchar, OwnerName varchar,
               StartDate timestamp, EndDate timestamp, Amount numeric(19,4))
LANGUAGE sql AS $$
  SELECT q.ID, q.ClientID, q.UnitAccountID, c.ClientName::varchar, ua.AccountNumber::varchar,
         COALESCE(NULLIF(ua.OfficialDeedNames, ''), (SELECT string_agg(k.DisplayName, ' & ' ORDER BY k.ContactID) FROM LinkContactToUnitAccount l
                  JOIN Contacts k ON k.ContactID = l.ContactID WHERE l.UnitAccountID = q.UnitAccountID AND l.IsOwner AND NOT COALESCE(l.IsDeleted, false)))::varchar,
         q.StartDate, q.EndDate, COALESCE(q.Amount, 0)
  FROM CouponQueue q LEFT JOIN Clients c ON c.ClientID = q.ClientID LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = q.UnitAccountID
  WHERE NOT COALESCE(q.IsDeleted, false)
  ORDER BY c.ClientName, ua.AccountNumber, q.ID;
$$;

-- FrmPendingCouponQueue (Delete): (@ItemID, @UserID) -> the item leaves the queue.
CREATE OR REPLACE FUNCTION RemoveQueuedCoupon(p_ItemID integer, p_UserID integer)
RETURNS integer LANGUAGE sql AS $$
  UPDATE CouponQueue SET IsDeleted = true, ModifiedBy = p_UserID, LastModified = LOCALTIMESTAMP WHERE ID = p_ItemID;
  SELECT p_ItemID;
$$;

-- frmAREntry, frmAREntryCOE: "EXEC [GetUnitAccountACHDefinitions] unitAccountID" -> the account's active ACH definitions.
CREATE OR REPLACE FUNCTION GetUnitAccountACHDefinitions(p_UnitAccountID integer)
RETURNS TABLE (ACHDefinitionID integer, UnitAccountID integer, Name varchar, BankName varchar)
LANGUAGE sql AS $$
  SELECT a.ACHDefinitionID, a.UnitAccountID, a.Name::varchar, a.BankName::varchar
  FROM ACHDefinitions a
  WHERE a.UnitAccountID = p_UnitAccountID AND NOT COALESCE(a.IsDeleted, false) AND COALESCE(a.IsActive, true)
  ORDER BY a.Name, a.ACHDefinitionID;
$$;

-- frmBillingEntry, frmBillingPreviewDX, FrmDelinquencyEntry: "EXEC LoadAccountsOwnersAddresses clientID" -> the client's
-- accounts with their home's address and owners' names (RentalClient: the home is a rental).
CREATE OR REPLACE FUNCTION LoadAccountsOwnersAddresses(p_ClientID integer)
RETURNS TABLE (UnitAccountID integer, UnitID integer, GroupID integer, ClientID integer, AccountNumber varchar, Owner varchar, OwnerID integer,
               Address varchar, IsCurrent boolean, AccountingHold boolean, Hold boolean, RentalClient boolean)
LANGUAGE sql AS $$
  SELECT ua.UnitAccountID, ua.UnitID, COALESCE(ua.GroupID, u.GroupID), ua.ClientID, ua.AccountNumber::varchar, ua.OfficialDeedNames::varchar, 0,
         trim(concat_ws(' ', u.Address1, u.Address2))::varchar, COALESCE(ua.IsCurrent, false), COALESCE(ua.AccountingHold, false),
         COALESCE(ua.Hold, false), COALESCE(u.IsHOARental, false)
  FROM UnitAccounts ua LEFT JOIN Units u ON u.UnitID = ua.UnitID
  WHERE ua.ClientID = p_ClientID AND NOT COALESCE(ua.IsDeleted, false)
  ORDER BY ua.AccountNumber;
$$;

-- frmBilling (@ClientID): the client's accounts with their owners and addresses (as LoadAccountsOwnersAddresses), with
-- the primary owner's display and last name, the prior account number, the unit number and the address sorted by street.
DROP FUNCTION IF EXISTS BillingAccountsOwnersAddresses(integer);
CREATE OR REPLACE FUNCTION BillingAccountsOwnersAddresses(p_ClientID integer)
RETURNS TABLE (UnitAccountID integer, UnitID integer, GroupID integer, ClientID integer, AccountNumber varchar, Owner varchar, OwnerID integer,
               Address varchar, IsCurrent boolean, AccountingHold boolean, Hold boolean, RentalClient boolean,
               PrimaryOwnerDisplayName varchar, PriorAccountNumber varchar, UnitNumber varchar, SortAddress varchar, LastName1 varchar)
LANGUAGE sql AS $$
  SELECT o.UnitAccountID, o.UnitID, o.GroupID, o.ClientID, o.AccountNumber, COALESCE(o.Owner, c.DisplayName)::varchar, COALESCE(c.ContactID, 0),
         o.Address, o.IsCurrent, o.AccountingHold, o.Hold, o.RentalClient, COALESCE(c.DisplayName, o.Owner, '')::varchar,
         ua.PriorAccountNumber::varchar, u.UnitNumber::varchar,
         (regexp_replace(COALESCE(u.Address1, ''), '^[0-9]+\s*', '') || ' ' || lpad(substring(COALESCE(u.Address1, '') from '^[0-9]+'), 10, '0')
          || ' ' || COALESCE(u.UnitNumber, ''))::varchar,
         COALESCE(c.LastName1, c.LastName, '')::varchar
  FROM LoadAccountsOwnersAddresses(p_ClientID) o JOIN UnitAccounts ua ON ua.UnitAccountID = o.UnitAccountID LEFT JOIN Units u ON u.UnitID = o.UnitID
  LEFT JOIN LATERAL (SELECT ct.* FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID
                     WHERE l.UnitAccountID = o.UnitAccountID AND NOT COALESCE(l.IsDeleted, false)
                     ORDER BY l.IsPrimary DESC, l.ContactID LIMIT 1) c ON true
  ORDER BY o.AccountNumber;
$$;

-- AccountingRequest.Save: (@AccountingRequestID or 0, text, type, date, client, unit, unit account, AR transaction,
-- transaction account, status, IsDeleted, UserID; @NewID read back) -> the request.
CREATE OR REPLACE FUNCTION SaveAccountingRequest(p_AccountingRequestID integer, p_RequestText text, p_RequestType integer, p_RequestDate timestamp,
                                                 p_ClientID integer, p_UnitID integer, p_UnitAccountID integer, p_ARTransactionID integer,
                                                 p_TAcctID integer, p_Status integer, p_IsDeleted boolean, p_UserID integer)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
DECLARE v_ID integer := COALESCE(p_AccountingRequestID, 0);
BEGIN
  IF v_ID > 0 THEN
    UPDATE AccountingRequests SET RequestText = p_RequestText, RequestType = p_RequestType, RequestDate = p_RequestDate, ClientID = p_ClientID,
           UnitID = p_UnitID, UnitAccountID = p_UnitAccountID, ARTransactionID = p_ARTransactionID, TAcctID = p_TAcctID, Status = p_Status,
           IsDeleted = p_IsDeleted, ModifiedBy = p_UserID, LastModified = LOCALTIMESTAMP
    WHERE AccountingRequestID = v_ID;
  ELSE
    INSERT INTO AccountingRequests (RequestText, RequestType, RequestDate, ClientID, UnitID, UnitAccountID, ARTransactionID, TAcctID, Status,
                                    IsDeleted, CreatedBy, LastModified)
    VALUES (p_RequestText, p_RequestType, p_RequestDate, p_ClientID, p_UnitID, p_UnitAccountID, p_ARTransactionID, p_TAcctID, p_Status,
            p_IsDeleted, p_UserID, LOCALTIMESTAMP)
    RETURNING AccountingRequestID INTO v_ID;
  END IF;
  RETURN QUERY SELECT v_ID;
END $$;

-- frmTransactionAccount, frmCreateNewDepositRegister, frmOtherDeposits...: "EXEC LoadPaymentGLAccounts clientID" -> the
-- client's accounts that payments can be deposited to (bank-linked), with the name shown for each.
CREATE OR REPLACE FUNCTION LoadPaymentGLAccounts(p_ClientID integer)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountDisplayName varchar, BankID integer)
LANGUAGE sql AS $$
  SELECT a.AccountID, a.ClientID, a.AccountNumber::varchar, a.AccountName::varchar,
         trim(concat_ws(' - ', NULLIF(a.AccountNumber::text, ''), a.AccountName))::varchar, COALESCE(a.BankID, 0)
  FROM Accounts a
  WHERE a.ClientID = p_ClientID AND COALESCE(a.IsBankLink, false) AND NOT COALESCE(a.IsDeleted, false) AND NOT COALESCE(a.Inactive, false)
  ORDER BY a.AccountNumber;
$$;

-- Statements: "EXEC [GetValidationPostingCodesWithGroupAndTAcct]" -> for each group and each transaction account its
-- client uses, the client's lockbox (validation) posting code and its LockboxCode; where the group's own lockbox
-- settings (frmGroupLockboxSettings: that account, or -1 for all) name a code, that one, with SetAtGroup 1.
DROP FUNCTION IF EXISTS GetValidationPostingCodesWithGroupAndTAcctByGroup(integer);
DROP FUNCTION IF EXISTS GetValidationPostingCodesWithGroupAndTAcct();
CREATE OR REPLACE FUNCTION GetValidationPostingCodesWithGroupAndTAcct()
RETURNS TABLE (GroupID integer, ClientID integer, TAcctID integer, PostingCodeID integer, PostingCode varchar, LockboxCode varchar, SetAtGroup integer)
LANGUAGE sql AS $$
  SELECT g.GroupID, g.ClientID, l.TAcctID, COALESCE(gs.PostingCodeID, pc.PostingCodeID), COALESCE(gs.PostingCode, pc.PostingCode),
         COALESCE(gs.LockboxCode, pc.LockboxCode), CASE WHEN gs.PostingCodeID IS NULL THEN 0 ELSE 1 END
  FROM Groups g
  JOIN LinkClientToTransactionAccount l ON l.ClientID = g.ClientID AND NOT COALESCE(l.IsDeleted, false)
  LEFT JOIN LATERAL (SELECT p.* FROM PostingCodes p WHERE p.ClientID = g.ClientID AND p.LockBoxFlag AND NOT COALESCE(p.IsDeleted, false)
                ORDER BY p.PostingCodeID LIMIT 1) pc ON true
  LEFT JOIN LATERAL (SELECT p.PostingCodeID, p.PostingCode, p.LockboxCode FROM GroupLockboxSettings s JOIN PostingCodes p ON p.PostingCodeID = s.PostingCodeID
                WHERE s.GroupID = g.GroupID AND s.TAcctID IN (l.TAcctID, -1) AND NOT s.IsDeleted
                ORDER BY (s.TAcctID = l.TAcctID) DESC, s.LinkID DESC LIMIT 1) gs ON true
  WHERE NOT COALESCE(g.IsDeleted, false) AND (pc.PostingCodeID IS NOT NULL OR gs.PostingCodeID IS NOT NULL)
  ORDER BY g.GroupID, l.TAcctID;
$$;

-- frmTransactionAccount (coupons): "EXEC [GetValidationPostingCodesWithGroupAndTAcctByGroup] groupID" -> the group's rows of the above.
CREATE OR REPLACE FUNCTION GetValidationPostingCodesWithGroupAndTAcctByGroup(p_GroupID integer)
RETURNS TABLE (GroupID integer, ClientID integer, TAcctID integer, PostingCodeID integer, PostingCode varchar, LockboxCode varchar, SetAtGroup integer)
LANGUAGE sql AS $$
  SELECT * FROM GetValidationPostingCodesWithGroupAndTAcct() v WHERE v.GroupID = p_GroupID;
$$;

-- frmAREntry (a rental home): "EXEC LoadRentalCostCenters clientID, groupID" -> the cost centers for the entry: the
-- group's own cost center first, then the client's others.
CREATE OR REPLACE FUNCTION LoadRentalCostCenters(p_ClientID integer, p_GroupID integer)
RETURNS TABLE (CostCenterID integer, ClientID integer, CostCenterNumber varchar, CostCenterName varchar)
LANGUAGE sql AS $$
  SELECT c.CostCenterID, c.ClientID, c.CostCenterNumber::text::varchar, c.CostCenterName::varchar
  FROM CostCenters c
  WHERE c.ClientID = p_ClientID AND NOT COALESCE(c.IsDeleted, false)
  ORDER BY (c.CostCenterID = (SELECT g.CostCenterID FROM Groups g WHERE g.GroupID = p_GroupID)) DESC NULLS LAST, c.CostCenterNumber;
$$;

-- frmBillingPreviewDX (posting): "EXEC GetOpenDepositAutomated clientID, accountID, userID, allowMultiple (1/0)" (scalar)
-- -> the open deposit the billing's payments go to, opened when there is none (as GetOpenDepositID).
CREATE OR REPLACE FUNCTION GetOpenDepositAutomated(p_ClientID integer, p_AccountID integer, p_UserID integer, p_AllowMultiple integer)
RETURNS TABLE (DepositID integer) LANGUAGE sql AS $$
  SELECT * FROM GetOpenDepositID(p_ClientID, p_AccountID, p_UserID, p_AllowMultiple);
$$;

-- frmBillingPreviewDX: "EXEC GetOwnerAccountUnitByUnitID unitID" -> the home's current account with its owners and address.
CREATE OR REPLACE FUNCTION GetOwnerAccountUnitByUnitID(p_UnitID integer)
RETURNS TABLE (OwnerID integer, OwnerName varchar, UnitAccountID integer, UnitAccountNumber varchar, UnitAddress varchar)
LANGUAGE sql AS $$
  SELECT 0, ua.OfficialDeedNames::varchar, ua.UnitAccountID, ua.AccountNumber::varchar, trim(concat_ws(' ', u.Address1, u.Address2))::varchar
  FROM UnitAccounts ua JOIN Units u ON u.UnitID = ua.UnitID
  WHERE ua.UnitID = p_UnitID AND COALESCE(ua.IsCurrent, false) AND NOT COALESCE(ua.IsDeleted, false)
  ORDER BY ua.UnitAccountID DESC LIMIT 1;
$$;

-- frmRunStatements: "EXEC [GetStatementClientsPerBank] bankID, userID" -> the associations with an account at the bank
-- or a statement definition for it.
CREATE OR REPLACE FUNCTION GetStatementClientsPerBank(p_BankID integer, p_UserID integer)
RETURNS TABLE (ClientID integer, ClientName varchar)
LANGUAGE sql AS $$
  SELECT c.ClientID, c.ClientName::varchar FROM Clients c
  WHERE NOT COALESCE(c.IsDeleted, false)
    AND (EXISTS (SELECT 1 FROM Accounts a WHERE a.ClientID = c.ClientID AND a.BankID = p_BankID AND NOT COALESCE(a.IsDeleted, false))
      OR EXISTS (SELECT 1 FROM StatementDefinitions d WHERE d.ClientID = c.ClientID AND d.BankID = p_BankID AND NOT COALESCE(d.IsDeleted, false)))
  ORDER BY c.ClientName;
$$;

-- frmSELLATECTransactionAccount (voiding a central disbursing invoice): "EXEC [CheckForCDPayments] invoiceID" (scalar)
-- -> how many payments were made on the invoice.
CREATE OR REPLACE FUNCTION CheckForCDPayments(p_InvoiceID integer)
RETURNS integer LANGUAGE sql AS $$
  SELECT count(*)::integer FROM LinkInvoiceToPayment WHERE InvoiceID = p_InvoiceID AND NOT COALESCE(IsDeleted, false);
$$;

-- frmBillingRecord: "EXEC LoadAllUnitsFromClientID clientID" -> the client's homes with their group and billing values.
CREATE OR REPLACE FUNCTION LoadAllUnitsFromClientID(p_ClientID integer)
RETURNS TABLE (UnitID integer, GroupID integer, GroupName varchar, LotNumber varchar, Address1 varchar, Address2 varchar, UnitNumber varchar,
               BillableSQFT integer, BillingValue numeric(28,12), RentalAmount numeric(19,4))
LANGUAGE sql AS $$
  SELECT u.UnitID, u.GroupID, g.GroupName::varchar, u.LotNumber::varchar, u.Address1::varchar, u.Address2::varchar, u.UnitNumber::varchar,
         COALESCE(u.BillableSQFT, 0)::integer, COALESCE(u.BillingValue, 0)::numeric(28,12), COALESCE(u.RentalAmount, 0)::numeric(19,4)
  FROM Units u LEFT JOIN Groups g ON g.GroupID = u.GroupID
  WHERE u.ClientID = p_ClientID AND NOT COALESCE(u.IsDeleted, false)
  ORDER BY g.GroupName, u.LotNumber, u.UnitNumber, u.UnitID;
$$;

-- ===================================================================== transaction accounts and AR entries (bill-ledger)

-- frmTransactionAccount, frmRentalUnitTransactionAccount (a refund's invoice): "FindExistingInvoice" (@PayeeID, @Amount,
-- @UnitAccountID) -> the payee's open refund invoices of that amount for the account (its number in the line's
-- description), one row per line item, the rows of an invoice together.
CREATE OR REPLACE FUNCTION FindExistingInvoice(p_PayeeID integer, p_Amount numeric, p_UnitAccountID integer)
RETURNS TABLE (InvoiceID integer, InvoiceNumber varchar, InvoiceDate timestamp, Amount numeric(19,4), PaymentGLAccountID integer,
               LineItemID integer, ExpenseGLAccountID integer, LineItemAmount numeric(19,4))
LANGUAGE sql AS $$
  SELECT i.InvoiceID, i.InvoiceNumber, i.InvoiceDate, i.Amount, i.PaymentGLAccountID, li.LineItemID, li.ExpenseGLAccountID, li.Amount
  FROM Invoices i JOIN InvoiceLineItems li ON li.InvoiceID = i.InvoiceID AND NOT COALESCE(li.IsDeleted, false)
  WHERE i.PayeeID = p_PayeeID AND i.Amount = p_Amount AND NOT COALESCE(i.IsDeleted, false) AND NOT COALESCE(i.Voided, false)
    AND EXISTS (SELECT 1 FROM InvoiceLineItems l2 JOIN UnitAccounts ua ON ua.UnitAccountID = p_UnitAccountID
                WHERE l2.InvoiceID = i.InvoiceID AND l2.Description LIKE '%Acct #: ' || ua.AccountNumber || '-%')
  ORDER BY i.InvoiceID, li.LineItemID;
$$;

-- frmTransactionAccount, frmRentalUnitTransactionAccount (reversing an entry sent to the collections firm):
-- "EXEC iColligoReversePosting refNumber" -> the firm's transaction of that number is no longer posted.
CREATE OR REPLACE FUNCTION iColligoReversePosting(p_RefNumber integer)
RETURNS integer LANGUAGE sql AS $$
  UPDATE iColligoTransactions SET Posted = false, ARTransactionID = NULL WHERE AccountTransID = p_RefNumber;
  SELECT 0;
$$;

-- frmTransactionAccount, frmRentalUnitTransactionAccount, Statements, PrintEngine (coupons): "EXEC [LoadDefaultAutomationBankAccount]
-- clientID" -> the bank of the client's first active operating bank account, with the client's legal name (the payee on the
-- remit block) and statement settings.
CREATE OR REPLACE FUNCTION LoadDefaultAutomationBankAccount(p_ClientID integer)
RETURNS TABLE (AccountID integer, LegalName varchar, ClientStatementNote text, UseDefaultStatementSettings boolean, ZeroBalanceStatements
               boolean, BankID integer, Name varchar, ShortName varchar, Branch varchar, BranchIdentifier varchar, Office varchar, Contact
               varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, Zip varchar, Country varchar, Fax varchar, Mobile
               varchar, RoutingNumber varchar, DepositRoutingNumber varchar, AltDestinationRoutingNumber varchar, Fractional varchar,
               RemitAddress1 varchar, RemitAddress2 varchar, RemitCity varchar, RemitState varchar, RemitZip varchar, RemitCountry varchar,
               BankFormatID integer, ACHCompanyIDType integer, CouponSettingID integer, CustomFileID integer, IntegrationPartnerID integer,
               LockboxType integer, ManualLockboxTaskAgentJobID integer, TaskAgentCredentialId integer, ScanLineType integer, PPOutputType
               integer, MgmtCoID varchar, ELMENIAMgmtCoAuthKey varchar, CABMOHUname varchar, CABMOHPword varchar, PPBIAPICode varchar,
               PPBIBEBCompanyID varchar, PPBIPWD varchar, NoPositivePay boolean, RemoveTAcctExtension boolean, UnbalancedACH boolean,
               UseAdvancedIntegration integer, UseCheckaltIntegration boolean, UseNachaWebHeader boolean)
LANGUAGE sql AS $$
  SELECT a.AccountID, COALESCE(NULLIF(c.LegalName, ''), c.ClientName)::varchar, c.StatementNote::text, COALESCE(c.UseDefaultStatementSettings, true),
         COALESCE(c.ZeroBalanceStatements, false), b.BankID, b.Name, b.ShortName, b.Branch, b.BranchIdentifier, b.Office, b.Contact,
         b.Address1, b.Address2, b.City, b.State, b.Zip, b.Country, b.Fax, b.Mobile, b.RoutingNumber, b.DepositRoutingNumber,
         b.AltDestinationRoutingNumber, b.Fractional, b.RemitAddress1, b.RemitAddress2, b.RemitCity, b.RemitState, b.RemitZip,
         b.RemitCountry, b.BankFormatID, b.ACHCompanyIDType, b.CouponSettingID, b.CustomFileID, b.IntegrationPartnerID, b.LockboxType,
         b.ManualLockboxTaskAgentJobID, b.TaskAgentCredentialId, b.ScanLineType, b.PPOutputType, b.MgmtCoID, b.ELMENIAMgmtCoAuthKey,
         b.CABMOHUname, b.CABMOHPword, b.PPBIAPICode, b.PPBIBEBCompanyID, b.PPBIPWD, b.NoPositivePay, b.RemoveTAcctExtension,
         b.UnbalancedACH, b.UseAdvancedIntegration, b.UseCheckaltIntegration, b.UseNachaWebHeader
  FROM Accounts a JOIN Banks b ON b.BankID = a.BankID AND NOT COALESCE(b.IsDeleted, false) JOIN Clients c ON c.ClientID = a.ClientID
  WHERE a.ClientID = p_ClientID AND a.BankID > 0 AND NOT COALESCE(a.IsDeleted, false) AND NOT COALESCE(a.Inactive, false)
  ORDER BY COALESCE(a.Reserve, false), a.AccountNumber LIMIT 1;
$$;

-- ===================================================================== billing entry and preview (bill-ledger)

-- The next date a billing record posts on from a day on: its posting day (the month's last day where the month is
-- shorter) in every 1, 3, 6, 12 or 4 months from its start month by Frequency (Monthly 0, Quarterly 1, SemiAnnually 2,
-- Annually 3, Triannually 5), every day for Daily (4); after its last run and up to its end date, else null.
CREATE OR REPLACE FUNCTION billing_next_posting_date(p_BillingRecordID integer, p_From date)
RETURNS date LANGUAGE sql AS $$
  WITH b AS (
    SELECT br.*, GREATEST(p_From, COALESCE((SELECT max(r.PostingDate)::date + 1 FROM BillingRuns r WHERE r.BillingRecordID = br.BillingRecordID), p_From),
                          br.StartDate::date) AS FromDate,
           CASE COALESCE(br.Frequency, 0) WHEN 1 THEN 3 WHEN 2 THEN 6 WHEN 3 THEN 12 WHEN 5 THEN 4 ELSE 1 END AS Step
    FROM BillingRecords br WHERE br.BillingRecordID = p_BillingRecordID)
  SELECT CASE WHEN b.Frequency = 4 THEN (CASE WHEN b.FromDate <= COALESCE(b.EndDate::date, 'infinity') THEN b.FromDate END)
    ELSE (SELECT min(d) FROM (
            SELECT (m + make_interval(days => LEAST(GREATEST(COALESCE(b.PostingDay, 1), 1),
                      EXTRACT(day FROM m + interval '1 month' - interval '1 day')::integer) - 1))::date AS d
            FROM generate_series(date_trunc('month', b.StartDate), date_trunc('month', b.FromDate) + make_interval(months => b.Step),
                                 make_interval(months => b.Step)) m) x
          WHERE d >= b.FromDate AND d <= COALESCE(b.EndDate::date, 'infinity')) END
  FROM b;
$$;

-- frmBillingPreviewDX: "EXEC [LoadAllEligibleBillingRecords] all, days, today" -> the billing records (not deleted, not ended)
-- with their next posting date (PostingDate): every one with all = 1, else those posting within the days from today.
CREATE OR REPLACE FUNCTION LoadAllEligibleBillingRecords(p_All integer, p_Days integer, p_Today timestamp)
RETURNS TABLE (BillingRecordID integer, ClientID integer, Name varchar, PostingCodeID integer, Description varchar, Amount numeric(19,4),
               CalcType integer, PostingDay integer, Frequency integer, StartDate timestamp, EndDate timestamp, ACH boolean,
               CostCenterID integer, BilledItemType integer, RecordNumber integer, AppendFrequency boolean, AssetTypeID integer,
               TAcctID integer, RegularAssessment boolean, SpecialAssessment boolean, Rounding integer, RentalBRType integer, PostingDate timestamp)
LANGUAGE sql AS $$
  SELECT * FROM (
    SELECT b.BillingRecordID, b.ClientID, b.Name, b.PostingCodeID, b.Description, b.Amount, COALESCE(b.CalcType, 0), COALESCE(b.PostingDay, 1),
           COALESCE(b.Frequency, 0), b.StartDate, b.EndDate, COALESCE(b.ACH, false), COALESCE(b.CostCenterID, 0), COALESCE(b.BilledItemType, 0),
           COALESCE(b.RecordNumber, 0), COALESCE(b.AppendFrequency, false), COALESCE(b.AssetTypeID, 0), COALESCE(b.TAcctID, 0),
           COALESCE(b.RegularAssessment, false), COALESCE(b.SpecialAssessment, false), COALESCE(b.Rounding, 0), COALESCE(b.RentalBRType, 0),
           billing_next_posting_date(b.BillingRecordID, p_Today::date)::timestamp AS PostingDate
    FROM BillingRecords b WHERE NOT COALESCE(b.IsDeleted, false) AND COALESCE(b.EndDate, 'infinity') > p_Today::date) x
  WHERE x.PostingDate IS NOT NULL AND (p_All = 1 OR x.PostingDate <= p_Today::date + COALESCE(p_Days, 0))
  ORDER BY x.ClientID, x.Name, x.BillingRecordID;
$$;

-- frmBillingPreviewDX (removing a billing record import): "DeleteImportProcess" (@ImportDefinitionID, @UserID) -> the import
-- definition is flagged deleted, so the import list leaves it out.
CREATE OR REPLACE FUNCTION DeleteImportProcess(p_ImportDefinitionID integer, p_UserID integer)
RETURNS integer LANGUAGE sql AS $$
  UPDATE ImportDefinitions SET IsDeleted = true, ModifiedBy = p_UserID, LastModified = LOCALTIMESTAMP WHERE ImportDefinitionID = p_ImportDefinitionID;
  SELECT 0;
$$;

-- ===================================================================== billing records (bill-ledger)

-- frmBillingRecord (saving a copy of a record): "EXEC [CopyBRException] fromID, toID" -> the exceptions linked to the
-- record copied from are linked to the new record too.
CREATE OR REPLACE FUNCTION CopyBRException(p_FromBillingRecordID integer, p_ToBillingRecordID integer)
RETURNS integer LANGUAGE sql AS $$
  INSERT INTO ExceptionBRLinks (ExceptionID, BillingRecordID)
  SELECT l.ExceptionID, p_ToBillingRecordID FROM ExceptionBRLinks l
  WHERE l.BillingRecordID = p_FromBillingRecordID
    AND NOT EXISTS (SELECT 1 FROM ExceptionBRLinks x WHERE x.ExceptionID = l.ExceptionID AND x.BillingRecordID = p_ToBillingRecordID);
  SELECT 0;
$$;

-- frmBillingRecord: "EXEC LoadBillingRecordItems brID, billedItemType" -> the items the record bills (homes for type 0,
-- ItemID their UnitID) with the home's group, lot, address and billing values.
CREATE OR REPLACE FUNCTION LoadBillingRecordItems(p_BillingRecordID integer, p_BilledItemType integer)
RETURNS TABLE (ItemID integer, GroupName varchar, LotNumber varchar, Address1 varchar, Address2 varchar, UnitNumber varchar,
               BillableSQFT integer, BillingValue numeric(28,12), RentalAmount numeric(19,4), Processed boolean)
LANGUAGE sql AS $$
  SELECT i.UnitID, g.GroupName::varchar, u.LotNumber::varchar, u.Address1::varchar, u.Address2::varchar, u.UnitNumber::varchar,
         COALESCE(u.BillableSQFT, 0)::integer, COALESCE(u.BillingValue, 0)::numeric(28,12), COALESCE(u.RentalAmount, 0)::numeric(19,4), COALESCE(i.Processed, false)
  FROM BillingRecordItems i LEFT JOIN Units u ON u.UnitID = i.UnitID AND COALESCE(p_BilledItemType, 0) = 0 LEFT JOIN Groups g ON g.GroupID = u.GroupID
  WHERE i.BillingRecordID = p_BillingRecordID
  ORDER BY g.GroupName, u.LotNumber, u.UnitNumber, i.UnitID;
$$;

-- frmBillingRecord (a rental client's record billed by group): "EXEC [LoadAllRentalGroupsFromClientID] clientID" -> the
-- client's groups as the items to pick (ItemID the GroupID), with their homes' square feet, billing values and rents.
CREATE OR REPLACE FUNCTION LoadAllRentalGroupsFromClientID(p_ClientID integer)
RETURNS TABLE (ItemID integer, GroupName varchar, LotNumber varchar, Address1 varchar, Address2 varchar, UnitNumber varchar,
               BillableSQFT integer, BillingValue numeric(28,12), RentalAmount numeric(19,4))
LANGUAGE sql AS $$
  SELECT g.GroupID, g.GroupName::varchar, ''::varchar, ''::varchar, ''::varchar, g.GroupCode::varchar,
         COALESCE(sum(u.BillableSQFT), 0)::integer, COALESCE(sum(u.BillingValue), 0)::numeric(28,12), COALESCE(sum(u.RentalAmount), 0)::numeric(19,4)
  FROM Groups g LEFT JOIN Units u ON u.GroupID = g.GroupID AND NOT COALESCE(u.IsDeleted, false)
  WHERE g.ClientID = p_ClientID AND NOT COALESCE(g.IsDeleted, false)
  GROUP BY g.GroupID, g.GroupName, g.GroupCode ORDER BY g.GroupName, g.GroupID;
$$;

-- frmBillingRecord (billing assets): "EXEC [LoadAssetTypesForClient] primaryType, clientID" -> the asset types of the primary
-- type that the client has assets of.
CREATE OR REPLACE FUNCTION LoadAssetTypesForClient(p_AssetPrimaryType integer, p_ClientID integer)
RETURNS TABLE (ID integer, AssetTypeName varchar, AssetPrimaryType integer)
LANGUAGE sql AS $$
  SELECT t.ID, t.AssetTypeName, t.AssetPrimaryType FROM AssetTypes t
  WHERE t.AssetPrimaryType = p_AssetPrimaryType AND NOT COALESCE(t.IsDeleted, false)
    AND EXISTS (SELECT 1 FROM Assets a WHERE a.AssetType = t.ID AND a.ClientID = p_ClientID AND NOT COALESCE(a.IsDeleted, false))
  ORDER BY t.AssetTypeName;
$$;

-- BillingRecord (a rental owner record): "[LoadRentalGroupBillingRecordItems]" (@ClientID, @StartDate, @EndDate, @BillingRecordID)
-- -> for each owner account of the client, the homes of its group with the rents charged (charges) and received
-- (payments) on their accounts between the dates.
CREATE OR REPLACE FUNCTION LoadRentalGroupBillingRecordItems(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_BillingRecordID integer)
RETURNS TABLE (ClientID integer, BillingRecordID integer, StartDate timestamp, EndDate timestamp, ParentUnitAccountID integer, UnitID integer,
               RentsCharged numeric(19,4), RentsReceived numeric(19,4))
LANGUAGE sql AS $$
  SELECT p.ClientID, p_BillingRecordID, p_StartDate, p_EndDate, p.UnitAccountID, u.UnitID,
         COALESCE((SELECT sum(t.Amount) FROM ARTransactions t JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID
                   WHERE ua.UnitID = u.UnitID AND t.Amount > 0 AND t.PostingDate::date BETWEEN p_StartDate::date AND p_EndDate::date), 0),
         COALESCE((SELECT sum(t.Amount) FROM ARTransactions t JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID
                   WHERE ua.UnitID = u.UnitID AND t.Amount < 0 AND t.PostingDate::date BETWEEN p_StartDate::date AND p_EndDate::date), 0)
  FROM UnitAccounts p JOIN Units u ON u.GroupID = p.GroupID AND NOT COALESCE(u.IsDeleted, false)
  WHERE p.ClientID = p_ClientID AND p.GroupID > 0 AND NOT COALESCE(p.IsDeleted, false)
  ORDER BY p.UnitAccountID, u.UnitID;
$$;

-- ===================================================================== statements (bill-ledger)

-- frmRunStatements, frmTemplatesCE (the tree): "EXEC LoadChildClients objectType, objectID" -> the clients under a division
-- (0) or client (1), with how many clients and groups are under each (Children) and how many of those are groups.
CREATE OR REPLACE FUNCTION LoadChildClients(p_ObjectType integer, p_ObjectID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, DivisionID integer, ParentID integer, ParentType integer, Inactive boolean, Children integer,
               GroupChildren integer)
LANGUAGE sql AS $$
  SELECT c.ClientID, c.ClientName::varchar, c.DivisionID, c.ParentID, c.ParentType, COALESCE(c.InActive, false), c.Children, c.GroupChildren
  FROM ClientDetail c
  WHERE NOT COALESCE(c.IsDeleted, false) AND COALESCE(c.ParentType, 0) = p_ObjectType AND COALESCE(c.ParentID, 0) = p_ObjectID
  ORDER BY c.ClientName;
$$;

-- frmRunStatements, frmUnitSelection: "EXEC LoadGroups objectType, objectID" -> the groups under a client (1) or group (2),
-- with how many groups are under each (Children).
CREATE OR REPLACE FUNCTION LoadGroups(p_ObjectType integer, p_ObjectID integer)
RETURNS TABLE (GroupID integer, ClientID integer, GroupName varchar, GroupCode varchar, ParentID integer, ParentType integer, Children integer)
LANGUAGE sql AS $$
  SELECT g.GroupID, g.ClientID, g.GroupName::varchar, g.GroupCode::varchar, g.ParentID, g.ParentType,
         (SELECT count(*) FROM Groups x WHERE x.ParentType = 2 AND x.ParentID = g.GroupID AND NOT COALESCE(x.IsDeleted, false))::integer
  FROM Groups g
  WHERE NOT COALESCE(g.IsDeleted, false) AND COALESCE(g.ParentType, 0) = p_ObjectType AND COALESCE(g.ParentID, 0) = p_ObjectID
  ORDER BY g.GroupName;
$$;

-- Statements (a kept delinquency statement): "LoadDelinquencyStatements" (@RefID, @RefType) -> the statements kept for it.
CREATE OR REPLACE FUNCTION LoadDelinquencyStatements(p_RefID integer, p_RefType integer)
RETURNS TABLE (StatementID integer, StatementDate timestamp)
LANGUAGE sql AS $$
  SELECT s.StatementID, s.StatementDate FROM Statements s WHERE s.RefID = p_RefID AND s.RefType = p_RefType ORDER BY s.StatementDate DESC, s.StatementID DESC;
$$;

-- frmRunStatements: "EXEC [GetACHUnitPaymentPlansByClient] clientID" -> the active automatic payment plans of the client's accounts.
CREATE OR REPLACE FUNCTION GetACHUnitPaymentPlansByClient(p_ClientID integer)
RETURNS TABLE (ACHPaymentPlanID integer, UnitAccountID integer, TAcctID integer, PostingCodeID integer, IsManual boolean, ManualAmount numeric(19,4),
               StartDate timestamp, EndDate timestamp)
LANGUAGE sql AS $$
  SELECT p.ACHPaymentPlanID, p.UnitAccountID, p.TAcctID, p.PostingCodeID, COALESCE(p.IsManual, false), COALESCE(p.ManualAmount, 0), p.StartDate, p.EndDate
  FROM ACHPaymentPlans p JOIN UnitAccounts ua ON ua.UnitAccountID = p.UnitAccountID
  WHERE ua.ClientID = p_ClientID AND COALESCE(p.IsActive, true) AND NOT COALESCE(p.IsDeleted, false)
  ORDER BY p.UnitAccountID, p.ACHPaymentPlanID;
$$;

-- Statements: "EXEC [GetACHUnitPaymentPlansByUnitAccountID] unitAccountID" -> the account's active automatic payment plans.
CREATE OR REPLACE FUNCTION GetACHUnitPaymentPlansByUnitAccountID(p_UnitAccountID integer)
RETURNS TABLE (ACHPaymentPlanID integer, UnitAccountID integer, TAcctID integer, PostingCodeID integer, IsManual boolean, ManualAmount numeric(19,4),
               StartDate timestamp, EndDate timestamp)
LANGUAGE sql AS $$
  SELECT p.ACHPaymentPlanID, p.UnitAccountID, p.TAcctID, p.PostingCodeID, COALESCE(p.IsManual, false), COALESCE(p.ManualAmount, 0), p.StartDate, p.EndDate
  FROM ACHPaymentPlans p
  WHERE p.UnitAccountID = p_UnitAccountID AND COALESCE(p.IsActive, true) AND NOT COALESCE(p.IsDeleted, false)
  ORDER BY p.ACHPaymentPlanID;
$$;

-- frmRunStatements (detailed formats): "EXEC [GetStatementARTransactionBalancesByClient] clientID, endDate" -> the client's
-- accounts' entries up to the date that are still open (the amount not applied: OpenAmount, Balance), by posting code.
CREATE OR REPLACE FUNCTION GetStatementARTransactionBalancesByClient(p_ClientID integer, p_EndDate timestamp)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, TAcctID integer, PostingCodeID integer, PostingDate timestamp, Description varchar,
               Amount numeric(19,4), OpenAmount numeric(19,4), Balance numeric(19,4))
LANGUAGE sql AS $$
  SELECT x.*, x.OpenAmount FROM (
    SELECT t.ARTransactionID, t.UnitAccountID, t.TAcctID, t.PostingCodeID, t.PostingDate, t.Description, t.Amount,
           (t.Amount - sign(t.Amount) * COALESCE((SELECT sum(ap.Amount) FROM AppliedPayments ap
                                                  WHERE (ap.ARTransChargeID = t.ARTransactionID OR ap.ARTransPaymentID = t.ARTransactionID)
                                                    AND NOT COALESCE(ap.IsDeleted, false) AND NOT COALESCE(ap.Reversed, false)), 0))::numeric(19,4) AS OpenAmount
    FROM ARTransactions t
    WHERE t.ClientID = p_ClientID AND t.PostingDate <= p_EndDate AND NOT COALESCE(t.Reversed, false) AND NOT COALESCE(t.IsDeleted, false)) x
  WHERE x.OpenAmount <> 0
  ORDER BY x.UnitAccountID, x.PostingDate, x.ARTransactionID;
$$;

-- The statement lines of accounts for a period, for each contact the account's statement goes to (its owners and primary
-- contact; 0 where it has none) and each transaction account: the balance brought forward from before the period's first day
-- (SortOrder 1), the entries from its first to its last day (SortOrder 2, with the amount still open) and the balance at the
-- end of its last day (SortOrder 3). With p_LastZero the period starts the day after the last day before its start on which
-- the account's balance stood at zero.
CREATE OR REPLACE FUNCTION billing_statement_lines(p_ClientID integer, p_UnitAccountID integer, p_PrevDate timestamp, p_CurDate timestamp, p_LastZero boolean)
RETURNS TABLE (UnitAccountID integer, ContactID integer, TAcctID integer, TAcctName varchar, "Date" timestamp, Description varchar, Amount numeric(19,4),
               OpenAmount numeric(19,4), SortOrder integer, DateCreated timestamp, ARTransactionID integer, PostingCodeID integer)
LANGUAGE sql AS $$
  WITH t AS (
    SELECT a.*, sum(a.Amount) OVER (PARTITION BY a.UnitAccountID ORDER BY a.PostingDate, a.ARTransactionID) AS Running
    FROM ARTransactions a JOIN UnitAccounts ua ON ua.UnitAccountID = a.UnitAccountID
    WHERE (p_UnitAccountID IS NULL OR a.UnitAccountID = p_UnitAccountID) AND (p_ClientID IS NULL OR ua.ClientID = p_ClientID)
      AND NOT COALESCE(a.IsDeleted, false) AND a.PostingDate < p_CurDate::date + 1),
  s AS (
    SELECT ua.UnitAccountID,
           CASE WHEN COALESCE(p_LastZero, false)
                THEN COALESCE((SELECT max(t.PostingDate)::date + 1 FROM t WHERE t.UnitAccountID = ua.UnitAccountID AND t.Running = 0 AND t.PostingDate < p_PrevDate::date),
                              p_PrevDate::date)
                ELSE p_PrevDate::date END::timestamp AS StartDate
    FROM UnitAccounts ua WHERE ua.UnitAccountID IN (SELECT DISTINCT t.UnitAccountID FROM t)),
  c AS (
    SELECT s.UnitAccountID, COALESCE(l.ContactID, 0) AS ContactID
    FROM s LEFT JOIN LinkContactToUnitAccount l ON l.UnitAccountID = s.UnitAccountID AND NOT COALESCE(l.IsDeleted, false)
         AND (COALESCE(l.IsOwner, false) OR COALESCE(l.IsPrimary, false) OR NOT COALESCE(l.IsOccupant, false))),
  lines AS (
    SELECT s.UnitAccountID, t.TAcctID, ta.TAcctName::varchar AS TAcctName, max(s.StartDate) AS "Date", 'Previous Balance'::varchar AS Description,
           sum(t.Amount) FILTER (WHERE t.PostingDate < s.StartDate) AS Amount, sum(t.Amount) FILTER (WHERE t.PostingDate < s.StartDate) AS OpenAmount,
           1 AS SortOrder, max(s.StartDate) AS DateCreated, 0 AS ARTransactionID, 0 AS PostingCodeID
    FROM s JOIN t ON t.UnitAccountID = s.UnitAccountID LEFT JOIN TransactionAccounts ta ON ta.TAcctID = t.TAcctID
    GROUP BY s.UnitAccountID, t.TAcctID, ta.TAcctName
    UNION ALL
    SELECT t.UnitAccountID, t.TAcctID, ta.TAcctName::varchar, t.PostingDate, t.Description, t.Amount,
           (t.Amount - sign(t.Amount) * COALESCE((SELECT sum(ap.Amount) FROM AppliedPayments ap
                                                  WHERE (ap.ARTransChargeID = t.ARTransactionID OR ap.ARTransPaymentID = t.ARTransactionID)
                                                    AND NOT COALESCE(ap.IsDeleted, false) AND NOT COALESCE(ap.Reversed, false)), 0)),
           2, t.PostingDate, t.ARTransactionID, t.PostingCodeID
    FROM s JOIN t ON t.UnitAccountID = s.UnitAccountID AND t.PostingDate >= s.StartDate LEFT JOIN TransactionAccounts ta ON ta.TAcctID = t.TAcctID
    UNION ALL
    SELECT s.UnitAccountID, t.TAcctID, ta.TAcctName::varchar, p_CurDate, 'Ending Balance'::varchar, sum(t.Amount), sum(t.Amount), 3, p_CurDate, 0, 0
    FROM s JOIN t ON t.UnitAccountID = s.UnitAccountID LEFT JOIN TransactionAccounts ta ON ta.TAcctID = t.TAcctID
    GROUP BY s.UnitAccountID, t.TAcctID, ta.TAcctName)
  SELECT l.UnitAccountID, c.ContactID, l.TAcctID, l.TAcctName, l."Date", l.Description, COALESCE(l.Amount, 0)::numeric(19,4),
         COALESCE(l.OpenAmount, 0)::numeric(19,4), l.SortOrder, l.DateCreated, l.ARTransactionID, l.PostingCodeID
  FROM lines l JOIN c ON c.UnitAccountID = l.UnitAccountID
  ORDER BY 1, 2, 3, 9, 5, 11;
$$;

-- Statements: "EXEC [GetPeriodStatementData] unitAccountID, prevDate, curDate, useLastZeroBalanceDate" -> the account's lines.
CREATE OR REPLACE FUNCTION GetPeriodStatementData(p_UnitAccountID integer, p_PrevDate timestamp, p_CurDate timestamp, p_UseLastZeroBalanceDate boolean)
RETURNS TABLE (UnitAccountID integer, ContactID integer, TAcctID integer, TAcctName varchar, "Date" timestamp, Description varchar, Amount numeric(19,4),
               OpenAmount numeric(19,4), SortOrder integer, DateCreated timestamp, ARTransactionID integer, PostingCodeID integer)
LANGUAGE sql AS $$ SELECT * FROM billing_statement_lines(NULL, p_UnitAccountID, p_PrevDate, p_CurDate, p_UseLastZeroBalanceDate) $$;

-- StatementDataLoader: "EXEC GetPeriodStatementDataByClient clientID, start, end" -> every account's lines of the client (the
-- loader asks for the period in slices, keeping the first slice's opening and the last slice's closing balances), with what
-- Statements prints beside them: the account number and group, the client's names, billing address and QR choice, the
-- entry's reference number, the recipient (the line's contact, at the home's address when the contact's is the home's),
-- the home's address, the contact's mail / e-mail choice for statements and address, and the client's manager.
DROP FUNCTION IF EXISTS GetPeriodStatementDataByClient(integer, timestamp, timestamp);
CREATE OR REPLACE FUNCTION GetPeriodStatementDataByClient(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (UnitAccountID integer, ContactID integer, TAcctID integer, TAcctName varchar, "Date" timestamp, Description varchar, Amount numeric(19,4),
               OpenAmount numeric(19,4), SortOrder integer, DateCreated timestamp, ARTransactionID integer, PostingCodeID integer,
               AccountNumber varchar, GroupID integer, ClientName varchar, ClientLegalName varchar, BillingAddress1 varchar, BillingAddress2 varchar,
               BillingCity varchar, BillingState varchar, BillingZip varchar, BillingPhone varchar, IncludeQRCodeStatements boolean, RefNumber varchar,
               r_DisplayName varchar, r_Entity varchar, r_FirstName varchar, r_LastName varchar, r_InCareOf varchar, r_UnitNumber varchar,
               r_Address1 varchar, r_Address2 varchar, r_City varchar, r_State varchar, r_ZipCode varchar, r_Country varchar,
               u_UnitNumber varchar, u_LotNumber varchar, u_Address1 varchar, u_Address2 varchar, u_City varchar, u_State varchar, u_ZipCode varchar,
               Email boolean, MailStatement boolean, EmailAddress varchar, Manager varchar)
LANGUAGE sql AS $$
  SELECT l.*, ua.AccountNumber::varchar, COALESCE(ua.GroupID, u.GroupID), c.ClientName::varchar, c.LegalName::varchar, c.BillingAddress1::varchar,
         c.BillingAddress2::varchar, c.BillingCity::varchar, c.BillingState::varchar, c.BillingZip::varchar, c.BillingPhone::varchar,
         COALESCE(c.IncludeQRCodeStatements, false), a.RefNumber::varchar,
         COALESCE(ct.DisplayName, ua.OfficialDeedNames)::varchar, ct.Entity::varchar, COALESCE(ct.FirstName1, ct.FirstName)::varchar,
         COALESCE(ct.LastName1, ct.LastName)::varchar, ct.InCareOf::varchar,
         (CASE WHEN ct.ContactID IS NULL OR ct.SameAsUnit THEN u.UnitNumber ELSE ct.UnitNumber END)::varchar,
         (CASE WHEN ct.ContactID IS NULL OR ct.SameAsUnit THEN u.Address1 ELSE ct.Address1 END)::varchar,
         (CASE WHEN ct.ContactID IS NULL OR ct.SameAsUnit THEN u.Address2 ELSE ct.Address2 END)::varchar,
         (CASE WHEN ct.ContactID IS NULL OR ct.SameAsUnit THEN u.City ELSE ct.City END)::varchar,
         (CASE WHEN ct.ContactID IS NULL OR ct.SameAsUnit THEN u.State ELSE ct.State END)::varchar,
         (CASE WHEN ct.ContactID IS NULL OR ct.SameAsUnit THEN u.ZipCode ELSE ct.ZipCode END)::varchar,
         (CASE WHEN ct.ContactID IS NULL OR ct.SameAsUnit THEN u.Country ELSE ct.Country END)::varchar,
         u.UnitNumber::varchar, u.LotNumber::varchar, u.Address1::varchar, u.Address2::varchar, u.City::varchar, u.State::varchar, u.ZipCode::varchar,
         COALESCE(m.Email, false), COALESCE(m.Mail, true), ct.Email1::varchar, trim(COALESCE(e.FirstName, '') || ' ' || COALESCE(e.LastName, ''))::varchar
  FROM billing_statement_lines(p_ClientID, NULL, p_StartDate, p_EndDate, false) l
  JOIN UnitAccounts ua ON ua.UnitAccountID = l.UnitAccountID JOIN Clients c ON c.ClientID = ua.ClientID
  LEFT JOIN Units u ON u.UnitID = ua.UnitID LEFT JOIN Contacts ct ON ct.ContactID = l.ContactID LEFT JOIN Employees e ON e.EmployeeID = c.ManagerID
  LEFT JOIN LATERAL (SELECT x.Mail, x.Email FROM GetMailingMatrixItemForUser('Statements', 0, l.ContactID) x LIMIT 1) m ON true
  LEFT JOIN ARTransactions a ON a.ARTransactionID = l.ARTransactionID AND l.ARTransactionID > 0
  ORDER BY 1, 2, 3, 9, 5, 11;
$$;

-- frmRunStatements: "EXEC [LoadUnitAccountsForStatementsFromClientByBank] clientID, bankID, 1, includeCurrent, includePrior" ->
-- the client's accounts (current owners, and prior owners with includePrior) with owner, home and balance, when the client
-- banks at the bank; with what ProcessGroup reads of each: the home's group, the client's code, legal name and statement
-- note, the bank's remit address, and a statement hold of an open delinquency's stage.
DROP FUNCTION IF EXISTS LoadUnitAccountsForStatementsFromClientByBank(integer, integer, integer, boolean, boolean);
DROP FUNCTION IF EXISTS LoadUnitAccountsForStatementsFromClientByBankLimit(integer, integer, integer, boolean, boolean, numeric, numeric, timestamp);
DROP FUNCTION IF EXISTS billing_statement_accounts(integer, integer, boolean, boolean);
CREATE OR REPLACE FUNCTION billing_statement_accounts(p_ClientID integer, p_BankID integer, p_IncludeCurrent boolean, p_IncludePrior boolean)
RETURNS TABLE (UnitAccountID integer, ClientID integer, AccountNumber varchar, DisplayName varchar, LotNumber varchar, UnitNumber varchar,
               UnitAddress1 varchar, UnitCity varchar, UnitState varchar, UnitZipCode varchar, IsCurrent boolean, Balance numeric(19,4),
               GroupID integer, ClientCode varchar, LegalName varchar, ClientStatementNote text, RemitAddress1 varchar, RemitAddress2 varchar,
               RemitCity varchar, RemitState varchar, RemitZip varchar, StatementHold boolean)
LANGUAGE sql AS $$
  SELECT ua.UnitAccountID, ua.ClientID, ua.AccountNumber::varchar,
         (SELECT c.DisplayName::varchar FROM LinkContactToUnitAccount l JOIN Contacts c ON c.ContactID = l.ContactID
          WHERE l.UnitAccountID = ua.UnitAccountID AND NOT COALESCE(l.IsDeleted, false) ORDER BY l.IsPrimary DESC, c.ContactID LIMIT 1),
         u.LotNumber::varchar, u.UnitNumber::varchar, u.Address1::varchar, u.City::varchar, u.State::varchar, u.ZipCode::varchar,
         COALESCE(ua.IsCurrent, true),
         COALESCE((SELECT sum(t.Amount) FROM ARTransactions t WHERE t.UnitAccountID = ua.UnitAccountID AND NOT COALESCE(t.IsDeleted, false)), 0)::numeric(19,4),
         COALESCE(ua.GroupID, u.GroupID), c.ClientCode::varchar, c.LegalName::varchar, c.StatementNote, b.RemitAddress1::varchar, b.RemitAddress2::varchar,
         b.RemitCity::varchar, b.RemitState::varchar, b.RemitZip::varchar,
         EXISTS (SELECT 1 FROM LoadDelinquencyOpenProcesses(ua.ClientID, ua.UnitAccountID) d JOIN DelinquencyStages s ON s.StageID = d.StageID WHERE s.StatementHold)
  FROM UnitAccounts ua LEFT JOIN Units u ON u.UnitID = ua.UnitID JOIN Clients c ON c.ClientID = ua.ClientID LEFT JOIN Banks b ON b.BankID = p_BankID
  WHERE ua.ClientID = p_ClientID AND NOT COALESCE(ua.IsDeleted, false)
    AND ((COALESCE(ua.IsCurrent, true) AND COALESCE(p_IncludeCurrent, true)) OR (NOT COALESCE(ua.IsCurrent, true) AND COALESCE(p_IncludePrior, false)))
    AND EXISTS (SELECT 1 FROM Accounts a WHERE a.ClientID = p_ClientID AND a.BankID = p_BankID AND NOT COALESCE(a.IsDeleted, false))
  ORDER BY ua.AccountNumber;
$$;

CREATE OR REPLACE FUNCTION LoadUnitAccountsForStatementsFromClientByBank(p_ClientID integer, p_BankID integer, p_One integer,
                                                                         p_IncludeCurrent boolean, p_IncludePrior boolean)
RETURNS TABLE (UnitAccountID integer, ClientID integer, AccountNumber varchar, DisplayName varchar, LotNumber varchar, UnitNumber varchar,
               UnitAddress1 varchar, UnitCity varchar, UnitState varchar, UnitZipCode varchar, IsCurrent boolean, Balance numeric(19,4),
               GroupID integer, ClientCode varchar, LegalName varchar, ClientStatementNote text, RemitAddress1 varchar, RemitAddress2 varchar,
               RemitCity varchar, RemitState varchar, RemitZip varchar, StatementHold boolean)
LANGUAGE sql AS $$ SELECT * FROM billing_statement_accounts(p_ClientID, p_BankID, p_IncludeCurrent, p_IncludePrior) $$;

-- frmRunStatements (limited to balances): the same, with (max, min, endDate): the accounts whose balance at the end date
-- lies between the minimum and the maximum.
CREATE OR REPLACE FUNCTION LoadUnitAccountsForStatementsFromClientByBankLimit(p_ClientID integer, p_BankID integer, p_One integer,
    p_IncludeCurrent boolean, p_IncludePrior boolean, p_Max numeric, p_Min numeric, p_EndDate timestamp)
RETURNS TABLE (UnitAccountID integer, ClientID integer, AccountNumber varchar, DisplayName varchar, LotNumber varchar, UnitNumber varchar,
               UnitAddress1 varchar, UnitCity varchar, UnitState varchar, UnitZipCode varchar, IsCurrent boolean, Balance numeric(19,4),
               GroupID integer, ClientCode varchar, LegalName varchar, ClientStatementNote text, RemitAddress1 varchar, RemitAddress2 varchar,
               RemitCity varchar, RemitState varchar, RemitZip varchar, StatementHold boolean)
LANGUAGE sql AS $$
  SELECT a.UnitAccountID, a.ClientID, a.AccountNumber, a.DisplayName, a.LotNumber, a.UnitNumber, a.UnitAddress1, a.UnitCity, a.UnitState, a.UnitZipCode,
         a.IsCurrent, b.Balance, a.GroupID, a.ClientCode, a.LegalName, a.ClientStatementNote, a.RemitAddress1, a.RemitAddress2, a.RemitCity, a.RemitState,
         a.RemitZip, a.StatementHold
  FROM billing_statement_accounts(p_ClientID, p_BankID, p_IncludeCurrent, p_IncludePrior) a
  CROSS JOIN LATERAL (SELECT COALESCE(sum(t.Amount), 0)::numeric(19,4) AS Balance FROM ARTransactions t
                      WHERE t.UnitAccountID = a.UnitAccountID AND t.PostingDate <= p_EndDate AND NOT COALESCE(t.IsDeleted, false)) b
  WHERE b.Balance BETWEEN p_Min AND p_Max;
$$;

-- ===================================================================== coupons (bill-ledger)

-- frmRunCoupons, OutputQueuedCoupons: "EXEC [GetCouponEligibleClients] userID" -> the active clients with coupon settings, with
-- those settings and their statement day and late fee.
CREATE OR REPLACE FUNCTION GetCouponEligibleClients(p_UserID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, ClientCouponTypeID integer, ClientCouponCode varchar, ClientVendorCode varchar,
               ClientCouponMailCode integer, BACClientCode varchar, BACClientSuffix varchar, BACIncludeTransAccount boolean, Message1 varchar,
               Message2 varchar, StatementDay integer, StatementLateDays integer, StatementLateFee numeric(19,4), StatementLateFeeType integer,
               StatementLateFeePercentage numeric(19,4))
LANGUAGE sql AS $$
  SELECT c.ClientID, c.ClientName::varchar, COALESCE(s.ClientCouponTypeID, 0), s.ClientCouponCode, s.ClientVendorCode, COALESCE(s.ClientCouponMailCode, 0),
         s.BACClientCode, s.BACClientSuffix, COALESCE(s.BACIncludeTransAccount, false), s.Message1, s.Message2, COALESCE(c.StatementDay, 1),
         COALESCE(c.StatementLateDays, 0), COALESCE(c.StatementLateFee, 0), COALESCE(c.StatementLateFeeType, 0), COALESCE(c.StatementLateFeePercentage, 0)
  FROM Clients c JOIN LATERAL (SELECT * FROM ClientCouponSettings x WHERE x.ClientID = c.ClientID AND NOT COALESCE(x.IsDeleted, false)
                               ORDER BY x.ID DESC LIMIT 1) s ON true
  WHERE NOT COALESCE(c.IsDeleted, false) AND NOT COALESCE(c.InActive, false)
  ORDER BY c.ClientName;
$$;

-- frmRunCoupons: "EXEC [GetCouponEligibleBillingRecords]" -> the billing records not ended and not drafted by ACH, that
-- coupon books are printed for, with the client's statement late days.
CREATE OR REPLACE FUNCTION GetCouponEligibleBillingRecords()
RETURNS TABLE (BillingRecordID integer, ClientID integer, Name varchar, Description varchar, Amount numeric(19,4), Frequency integer, PostingDay integer,
               StartDate timestamp, EndDate timestamp, TAcctID integer, CalcType integer, StatementLateDays integer)
LANGUAGE sql AS $$
  SELECT b.BillingRecordID, b.ClientID, b.Name, COALESCE(NULLIF(b.Description, ''), b.Name)::varchar, b.Amount, COALESCE(b.Frequency, 0),
         COALESCE(b.PostingDay, 1), b.StartDate, b.EndDate, COALESCE(b.TAcctID, 0), COALESCE(b.CalcType, 0), COALESCE(c.StatementLateDays, 0)
  FROM BillingRecords b JOIN Clients c ON c.ClientID = b.ClientID
  WHERE NOT COALESCE(b.IsDeleted, false) AND NOT COALESCE(b.ACH, false) AND COALESCE(b.EndDate, 'infinity') >= LOCALTIMESTAMP::date
  ORDER BY b.ClientID, b.StartDate, b.BillingRecordID;
$$;

-- ===================================================================== accounting requests (bill-ledger)

-- frmUnitAccountingRequest: "[CreateRefundReversalNotificationLink]" (@ARTransactionID, @EmployeeID, @Type) -> the employee is
-- linked to the entry to be told when its refund or reversal (of the request's type) is made.
CREATE OR REPLACE FUNCTION CreateRefundReversalNotificationLink(p_ARTransactionID integer, p_EmployeeID integer, p_Type integer)
RETURNS integer LANGUAGE sql AS $$
  INSERT INTO RefundReversalNotificationLinks (ARTransactionID, EmployeeID, Type)
  SELECT p_ARTransactionID, p_EmployeeID, COALESCE(p_Type, 0)
  WHERE NOT EXISTS (SELECT 1 FROM RefundReversalNotificationLinks l
                    WHERE l.ARTransactionID = p_ARTransactionID AND l.EmployeeID = p_EmployeeID AND l.Type = COALESCE(p_Type, 0));
  SELECT 0;
$$;

-- AlertEngine (a refund or reversal alert of the entry): "[DeleteRefundReversalNotificationLinks]" (@ARTransactionID, @Type) -> once
-- the alert's users are subscribed, the entry's links of that request type are done with and are deleted.
CREATE OR REPLACE FUNCTION DeleteRefundReversalNotificationLinks(p_ARTransactionID integer, p_Type integer)
RETURNS integer LANGUAGE sql AS $$
  DELETE FROM RefundReversalNotificationLinks l WHERE l.ARTransactionID = p_ARTransactionID AND l.Type = COALESCE(p_Type, 0);
  SELECT 0;
$$;

-- ===================================================================== billing preview, bulk load (bill-ledger)
-- BillingRecordTransactionLoader (frmBillingPreviewDX with the setting BillingPreview.UseBulkLoad = true): one call per
-- procedure for all the checked billing records. Each takes table inputs only; tables of one column arrive as arrays,
-- and row N of the arrays of one call describes the same record. Each gives the rows of its per-record procedure for
-- every record (or client) listed, with the keys the loader selects them by.

-- "[LoadBillingRecordTransactionItemsBulk]" (@BillingRecordIDs, @BillingItemTypes, @TAcctIDs, @PostingDates, @PostingCodeIDs,
-- @Amounts, @ClientIDs) -> "BRI": LoadBillingRecordTransactionItems of each record, with the keys sent (BillingRecordID,
-- BillingItemTypeID, AccountID, PostingCodeID) and the home's billing values the calculation types read.
DROP FUNCTION IF EXISTS LoadBillingRecordTransactionItemsBulk(integer[], integer[], integer[], timestamp[], integer[], numeric[], integer[]);
CREATE OR REPLACE FUNCTION LoadBillingRecordTransactionItemsBulk(p_BillingRecordIDs integer[], p_BillingItemTypes integer[], p_TAcctIDs integer[],
  p_PostingDates timestamp[], p_PostingCodeIDs integer[], p_Amounts numeric[], p_ClientIDs integer[])
RETURNS TABLE (SourceID integer, UnitID integer, UnitAccountID integer, UnitAccountNumber varchar,
  UnitNumber varchar, LotNumber integer, UnitAddress varchar, OwnerID integer, OwnerName varchar, ClientID integer, ClientName varchar, ClientCode varchar,
  GroupName varchar, GroupCode varchar, BillingRecordName varchar, BillingRecordDescription text, LineItemDescription varchar, Amount numeric,
  PostingDate timestamp, RefNumber varchar, TAcctID integer, TAcctName varchar, CostCenterID integer, CostCenter varchar, PCCostCenterID integer,
  PCCostCenter varchar, ARBasis integer, HOld boolean, BillableSQFT integer, BillingValue numeric, RentalAmount numeric,
  BillingRecordID integer, BillingItemTypeID integer, AccountID integer, PostingCodeID integer)
LANGUAGE sql STABLE AS $$
  SELECT t.*, r.id, r.itemtype, r.tacct, r.pcode
  FROM unnest($1, $2, $3, $4, $5, $6, $7) WITH ORDINALITY AS r(id, itemtype, tacct, pdate, pcode, amount, client, n)
  CROSS JOIN LATERAL LoadBillingRecordTransactionItems(r.id, r.itemtype, r.tacct, r.pdate, r.pcode, r.amount, r.client) t
  ORDER BY r.n, t.UnitNumber, t.UnitID
$$;

-- "[GetBillingExceptionsByClientBulk]" (@ClientIDs) -> "Exceptions": GetBillingExceptionsByClient of each client, with its ClientID.
CREATE OR REPLACE FUNCTION GetBillingExceptionsByClientBulk(p_ClientIDs integer[]) RETURNS TABLE (ClientID integer, ExceptionID integer,
  UnitAccountID integer, ExceptionType integer, EndDate timestamp, BillingRecordID integer)
LANGUAGE sql STABLE AS $$
  SELECT c.id, e.* FROM (SELECT DISTINCT x AS id FROM unnest($1) x) c CROSS JOIN LATERAL GetBillingExceptionsByClient(c.id) e
$$;

-- "[LoadRentalGroupBillingRecordItemsBulk]" (@ClientIDs, @StartDates, @EndDates, @BillingRecordIDs) -> "RGBRI":
-- LoadRentalGroupBillingRecordItems of each rental owner record and its fee period.
CREATE OR REPLACE FUNCTION LoadRentalGroupBillingRecordItemsBulk(p_ClientIDs integer[], p_StartDates timestamp[], p_EndDates timestamp[],
  p_BillingRecordIDs integer[])
RETURNS TABLE (ClientID integer, BillingRecordID integer, StartDate timestamp, EndDate timestamp, ParentUnitAccountID integer, UnitID integer,
               RentsCharged numeric(19,4), RentsReceived numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT g.* FROM (SELECT DISTINCT * FROM unnest($1, $2, $3, $4) AS x(client, startdate, enddate, id)) r
  CROSS JOIN LATERAL LoadRentalGroupBillingRecordItems(r.client, r.startdate, r.enddate, r.id) g
$$;

-- "[LoadRentalMgmtFeeTypesForBillingBulk]" (@ClientIDs, @SystemRentalFeeTypeIDs) -> "RFT": LoadRentalMgmtFeeTypesForBilling of each
-- client and fee type, with its ClientID.
CREATE OR REPLACE FUNCTION LoadRentalMgmtFeeTypesForBillingBulk(p_ClientIDs integer[], p_SystemRentalFeeTypeIDs integer[])
RETURNS TABLE (ClientID integer, RentalFeeID integer, UnitID integer, FeeType integer, Amount numeric(19,4), MinimumAmount numeric(19,4),
               SystemRentalFeeTypeID integer)
LANGUAGE sql STABLE AS $$
  SELECT r.client, f.* FROM (SELECT DISTINCT * FROM unnest($1, $2) AS x(client, feetype)) r
  CROSS JOIN LATERAL LoadRentalMgmtFeeTypesForBilling(r.client, r.feetype) f
$$;

-- "[GetTotalSQFootageBulk]" (@ClientIDs, @BillingRecordIDs) -> "TotalSQFT": GetTotalSQFootage of each record, as BillableSQFT.
CREATE OR REPLACE FUNCTION GetTotalSQFootageBulk(p_ClientIDs integer[], p_BillingRecordIDs integer[])
RETURNS TABLE (ClientID integer, BillingRecordID integer, BillableSQFT integer)
LANGUAGE sql STABLE AS $$
  SELECT r.client, r.id, s.TotalSQFT FROM (SELECT DISTINCT * FROM unnest($1, $2) AS x(client, id)) r
  CROSS JOIN LATERAL GetTotalSQFootage(r.client, r.id) s
$$;

-- "[LoadUnitBillingRecordItemFieldsBulk]" (@ClientIDs) -> "BRIF": LoadUnitBillingRecordItemFields of each client, with its ClientID.
CREATE OR REPLACE FUNCTION LoadUnitBillingRecordItemFieldsBulk(p_ClientIDs integer[]) RETURNS TABLE (ClientID integer, UnitID integer,
  BillableSQFT integer, BillingValue numeric, PercentOwnership numeric, PercentOther numeric, ParameterID integer, Parameter varchar, ParameterValue numeric)
LANGUAGE sql STABLE AS $$
  SELECT c.id, f.* FROM (SELECT DISTINCT x AS id FROM unnest($1) x) c CROSS JOIN LATERAL LoadUnitBillingRecordItemFields(c.id) f
$$;
