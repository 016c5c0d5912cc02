-- The data host's stored procedures of the group 'payables' (../shared/procs.groups), as PostgreSQL
-- functions: the OleDb stand-in sends "EXEC Name a, b" and a stored-procedure command as
-- SELECT * FROM name(a, b), binding parameters by position; output parameters are read from the
-- columns of the same name. Each is written from what its callers send and read. Loaded by
-- db/setup.sh after db/schema.sql.

-- ===== AP invoice entry: an invoice and its lines, approvals and GL links =====

-- The name of a payee: a vendor (PayeeType 14), an other payee (402) or a homeowner account (13).
CREATE OR REPLACE FUNCTION ap_payeename(PayeeType integer, PayeeID integer) RETURNS varchar
LANGUAGE sql STABLE AS $$
  SELECT CASE $1
    WHEN 14 THEN (SELECT v.CompanyName FROM Vendors v WHERE v.VendorID = $2)
    WHEN 402 THEN (SELECT o.PayeeName FROM OtherPayees o WHERE o.PayeeID = $2)
    WHEN 13 THEN (SELECT coalesce(c.DisplayName, trim(coalesce(c.FirstName, '') || ' ' || coalesce(c.LastName, '')))
                  FROM LinkContactToUnitAccount l JOIN Contacts c ON c.ContactID = l.ContactID
                  WHERE l.UnitAccountID = $2 ORDER BY l.IsPrimary DESC LIMIT 1)
  END
$$;

-- An invoice as the invoice forms read it (Invoice(dr)): its columns, the association's and payee's
-- names, and its last payment.
CREATE OR REPLACE FUNCTION ap_invoicerows(InvoiceID integer) RETURNS TABLE (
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
  PaymentDate timestamp, PaymentCheckNumber varchar, PaymentAmount numeric)
LANGUAGE sql STABLE AS $$
  SELECT i.InvoiceID, i.ClientID, c.ClientName, i.PayeeType, i.PayeeID, ap_payeename(i.PayeeType, i.PayeeID),
    i.InvoiceNumber, i.PONumber, i.AcctTermID, i.PaymentTypeID, i.ManualCheckNumber, i.ManualPaymentDate,
    i.CombinePayments, i.PaymentGLAccountID, i.PaymentCCID, i.VendorNotes, i.InvoiceDate, i.DueDate,
    i.DateCreated, i.LastModified, i.Received, i.ReceivedDate, i.Validated, i.ValidatedDate,
    i.OnHold, i.OnHoldDate, i.APApproved, i.APApprovedDate, i.MgrApproved, i.MgrApprovedDate,
    i.BoardApproved, i.BoardApprovedDate, i.ReadyToPay, i.ReadyToPayDate, i.Rejected, i.RejectedDate,
    i.RejectedBy, coalesce(i.RejectedByName, trim(e.FirstName || ' ' || e.LastName)), i.RejectedReason, i.Amount, i.APPosted, i.APBasis, i.PostingDate,
    i.Voided, i.VoidDate, i.VoidGLTransactionID, i.ChangeInvoiceID, i.Refund, i.Recurring,
    i.UsePrevAmounts, i.RecInvCategoryID, i.SchFrequency, i.SchStartDate, i.SchEndType, i.SchEndDate,
    i.RecurringDescription, i.APGLAccountID, i.RentalRemit, i.GLTransactionID,
    p.PaymentDate, p.CheckNumber::varchar, p.Amount
  FROM Invoices i
  LEFT JOIN Clients c ON c.ClientID = i.ClientID
  LEFT JOIN Employees e ON e.EmployeeID = i.RejectedBy
  LEFT JOIN LATERAL (SELECT py.PaymentDate, py.CheckNumber, py.Amount FROM LinkInvoiceToPayment l JOIN Payments py ON py.PaymentID = l.PaymentID
                     WHERE l.InvoiceID = i.InvoiceID AND NOT l.IsDeleted AND NOT py.Voided ORDER BY py.PaymentDate DESC, py.PaymentID DESC LIMIT 1) p ON true
  WHERE ($1 IS NULL OR i.InvoiceID = $1) AND NOT i.IsDeleted
$$;

-- The row type of ap_invoicerows, for the loads that hand invoices over.
CREATE OR REPLACE VIEW APInvoiceRow AS SELECT * FROM ap_invoicerows(NULL) WHERE false;

-- frmInvoiceEntry.GetInvoice, FrmMCBAREntry: "EXEC LoadInvoiceFromID <InvoiceID>" -> the invoice.
CREATE OR REPLACE FUNCTION LoadInvoiceFromID(InvoiceID integer) RETURNS SETOF APInvoiceRow
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_invoicerows($1) $$;

-- Invoice.Save: "[SaveInvoice]" with the header's 53 values; inserts (InvoiceID 0, the AP account
-- from the association) or updates the invoice -> NewID (the output parameter) and LastModified.
CREATE OR REPLACE FUNCTION SaveInvoice(InvoiceID integer, ClientID integer, PayeeID integer, InvoiceNumber text, PONumber text,
  AcctTermID integer, PaymentTypeID integer, ManualCheckNumber bigint, ManualPaymentDate timestamp, CombinePayments boolean,
  PaymentGLAccountID integer, PaymentCCID integer, VendorNotes text, InvoiceDate timestamp, DueDate timestamp,
  Received boolean, ReceivedDate timestamp, Validated boolean, ValidatedDate timestamp, OnHold boolean, OnHoldDate timestamp,
  APApproved boolean, APApprovedDate timestamp, MgrApproved boolean, MgrApprovedDate timestamp, BoardApproved boolean, BoardApprovedDate timestamp,
  ReadyToPay boolean, ReadyToPayDate timestamp, Rejected boolean, RejectedDate timestamp, RejectedBy integer, RejectedByName text,
  RejectedReason text, Amount numeric, APPosted boolean, APBasis integer, PostingDate timestamp, Voided boolean, VoidDate timestamp,
  VoidGLTransactionID integer, ChangeInvoiceID integer, PayeeType integer, Refund boolean, Recurring boolean, UsePrevAmounts boolean,
  RecInvCategoryID integer, SchFrequency integer, SchStartDate timestamp, SchEndType integer, SchEndDate timestamp,
  RecurringDescription text, UserID integer)
RETURNS TABLE (NewID integer, LastModified timestamp) LANGUAGE plpgsql AS $$
DECLARE id integer := $1;
BEGIN
  IF coalesce(id, 0) <= 0 THEN
    INSERT INTO Invoices (ClientID, PayeeID, PayeeType, APGLAccountID, CreatedBy, DateCreated)
    VALUES ($2, coalesce($3, 0), coalesce($43, 0), coalesce((SELECT c.APGLAccountID FROM Clients c WHERE c.ClientID = $2), 0), $53, LOCALTIMESTAMP)
    RETURNING Invoices.InvoiceID INTO id;
  END IF;
  UPDATE Invoices i SET ClientID = $2, PayeeID = coalesce($3, 0), InvoiceNumber = $4, PONumber = $5, AcctTermID = coalesce($6, 0),
    PaymentTypeID = coalesce($7, 0), ManualCheckNumber = NULLIF($8, 0)::varchar, ManualPaymentDate = $9, CombinePayments = coalesce($10, false),
    PaymentGLAccountID = coalesce($11, 0), PaymentCCID = coalesce($12, 0), VendorNotes = $13, InvoiceDate = $14, DueDate = $15,
    Received = coalesce($16, false), ReceivedDate = $17, Validated = coalesce($18, false), ValidatedDate = $19, OnHold = coalesce($20, false), OnHoldDate = $21,
    APApproved = coalesce($22, false), APApprovedDate = $23, MgrApproved = coalesce($24, false), MgrApprovedDate = $25,
    BoardApproved = coalesce($26, false), BoardApprovedDate = $27, ReadyToPay = coalesce($28, false), ReadyToPayDate = $29,
    Rejected = coalesce($30, false), RejectedDate = $31, RejectedBy = coalesce($32, 0), RejectedByName = NULLIF($33, ''), RejectedReason = $34,
    Amount = coalesce($35, 0), APPosted = coalesce($36, false), APBasis = coalesce($37, 0), PostingDate = $38, Voided = coalesce($39, false),
    VoidDate = $40, VoidGLTransactionID = coalesce($41, 0), ChangeInvoiceID = coalesce($42, 0), PayeeType = coalesce($43, 0),
    Refund = coalesce($44, false), Recurring = coalesce($45, false), UsePrevAmounts = coalesce($46, false), RecInvCategoryID = coalesce($47, 0),
    SchFrequency = coalesce($48, 0), SchStartDate = $49, SchEndType = coalesce($50, 0), SchEndDate = $51, RecurringDescription = $52,
    ModifiedBy = $53, LastModified = LOCALTIMESTAMP
  WHERE i.InvoiceID = id;
  RETURN QUERY SELECT id, i.LastModified FROM Invoices i WHERE i.InvoiceID = id;
END $$;

-- InvoiceLineItem.Save: "SaveInvoiceLineItem" with the line's values -> NewID.
CREATE OR REPLACE FUNCTION SaveInvoiceLineItem(LineItemID integer, InvoiceID integer, VendorCodeID integer, Description text, LongDescription text,
  ExpenseGLAccountID integer, Amount numeric, CostCenterID integer, Quantity real, UnitOfMeasure text, UnitPrice numeric, Is1099Item boolean,
  Adjustment numeric, WorkOrderNumber text, VendorCode text, VendorCredit boolean, ManualVendorCredit boolean, PostingDate timestamp,
  RecNextAmount numeric, ROUnitAccountID integer, ROUnitID integer, PostingCodeID integer, UserID integer)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
DECLARE id integer := $1;
BEGIN
  IF coalesce(id, 0) <= 0 THEN
    INSERT INTO InvoiceLineItems (InvoiceID, CreatedBy) VALUES ($2, $23) RETURNING InvoiceLineItems.LineItemID INTO id;
  END IF;
  UPDATE InvoiceLineItems l SET InvoiceID = $2, VendorCodeID = coalesce($3, 0), Description = $4, LongDescription = $5,
    ExpenseGLAccountID = coalesce($6, 0), Amount = coalesce($7, 0), CostCenterID = coalesce($8, 0), Quantity = coalesce($9, 0),
    UnitOfMeasure = $10, UnitPrice = coalesce($11, 0), Is1099Item = coalesce($12, false), Adjustment = coalesce($13, 0), WorkOrderNumber = $14,
    VendorCode = $15, VendorCredit = coalesce($16, false), ManualVendorCredit = coalesce($17, false), PostingDate = $18,
    RecNextAmount = coalesce($19, 0), ROUnitAccountID = coalesce($20, 0), UnitID = coalesce($21, 0), PostingCodeID = coalesce($22, 0),
    ModifiedBy = $23, LastModified = LOCALTIMESTAMP
  WHERE l.LineItemID = id;
  RETURN QUERY SELECT id;
END $$;

-- frmInvoiceEntry, frmMemorizedInvoices, InvoiceProofReport: "EXEC LoadInvoiceLineItems <InvoiceID>" -> the
-- invoice's lines with their account and cost center names, what payments applied and what remains.
CREATE OR REPLACE FUNCTION LoadInvoiceLineItems(InvoiceID integer) RETURNS TABLE (
  LineItemID integer, InvoiceID integer, InvoiceNumber varchar, VendorCodeID integer, VendorCode varchar, Description varchar, LongDescription text,
  ExpenseGLAccountID integer, ExpenseAccount text, Amount numeric, CostCenterID integer, CostCenterName varchar, Quantity numeric,
  UnitOfMeasure varchar, UnitPrice numeric, Is1099Item boolean, Adjustment numeric, WorkOrderNumber varchar, PostingDate timestamp,
  VendorCredit boolean, ManualVendorCredit boolean, AmountApplied numeric, RemainingBalance numeric, RecNextAmount numeric,
  ROUnitAccountID integer, UnitID integer, PostingCodeID integer, GLTransactionID integer)
LANGUAGE sql STABLE AS $$
  SELECT l.LineItemID, l.InvoiceID, i.InvoiceNumber, l.VendorCodeID, l.VendorCode, l.Description, l.LongDescription,
    l.ExpenseGLAccountID, a.AccountNumber || ' - ' || a.AccountName, l.Amount, l.CostCenterID, cc.CostCenterName, l.Quantity,
    l.UnitOfMeasure, l.UnitPrice, l.Is1099Item, l.Adjustment, l.WorkOrderNumber, l.PostingDate,
    l.VendorCredit, l.ManualVendorCredit, coalesce(ap.Applied, 0), l.Amount - coalesce(ap.Applied, 0), l.RecNextAmount,
    l.ROUnitAccountID, l.UnitID, l.PostingCodeID, l.GLTransactionID
  FROM InvoiceLineItems l JOIN Invoices i ON i.InvoiceID = l.InvoiceID
  LEFT JOIN Accounts a ON a.AccountID = l.ExpenseGLAccountID
  LEFT JOIN CostCenters cc ON cc.CostCenterID = l.CostCenterID
  LEFT JOIN LATERAL (SELECT sum(p.Amount) AS Applied FROM AppliedPaymentsAP p JOIN Payments py ON py.PaymentID = p.PaymentID
                     WHERE p.LineItemID = l.LineItemID AND NOT p.IsDeleted AND NOT py.Voided AND NOT py.IsDeleted) ap ON true
  WHERE l.InvoiceID = $1 AND NOT l.IsDeleted
  ORDER BY l.LineItemID
$$;

-- Invoice.Save: "EXEC UpdateLastPaymentGLAccountID <ClientID>, <PaymentGLAccountID>, <PaymentCCID>"
-- remembers the association's last payment account for the next invoice.
CREATE OR REPLACE FUNCTION UpdateLastPaymentGLAccountID(ClientID integer, PaymentGLAccountID integer, PaymentCCID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Clients SET LastPaymentGLAccountID = coalesce($2, 0), LastPaymentCCID = coalesce($3, 0) WHERE Clients.ClientID = $1 AND coalesce($2, 0) > 0
$$;

-- frmInvoiceEntry, frmVendorCredit: "EXEC GetLastPaymentGLAccountForClient <ClientID>" -> that account.
CREATE OR REPLACE FUNCTION GetLastPaymentGLAccountForClient(ClientID integer) RETURNS TABLE (PaymentGLAccountID integer)
LANGUAGE sql STABLE AS $$ SELECT c.LastPaymentGLAccountID FROM Clients c WHERE c.ClientID = $1 $$;

-- APTransaction.PostInvoice, Invoice.Save: "EXEC UpdateLineItemWithGLTransID <LineItemID>, <GLTransactionID>".
CREATE OR REPLACE FUNCTION UpdateLineItemWithGLTransID(LineItemID integer, GLTransactionID integer) RETURNS void
LANGUAGE sql AS $$ UPDATE InvoiceLineItems SET GLTransactionID = coalesce($2, 0) WHERE InvoiceLineItems.LineItemID = $1 $$;

-- APTransaction.ReversePostedInvoice: "EXEC ReverseLineItemGLTransID <LineItemID>" clears it again.
CREATE OR REPLACE FUNCTION ReverseLineItemGLTransID(LineItemID integer) RETURNS void
LANGUAGE sql AS $$ UPDATE InvoiceLineItems SET GLTransactionID = 0 WHERE InvoiceLineItems.LineItemID = $1 $$;

-- APTransaction, Invoice.Save: "[WriteTokenIDToInvoice]" @InvoiceID, @GLTransactionID, @ActionType
-- (0 posted, 1 reversed), @ActionDate, @UserID: links the GL transaction to the invoice and marks
-- the invoice posted (or no longer posted).
CREATE OR REPLACE FUNCTION WriteTokenIDToInvoice(InvoiceID integer, GLTransactionID integer, ActionType integer, ActionDate timestamp, UserID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO LinkGLTransactionToInvoice (InvoiceID, GLTransactionID, ActionType, ActionDate, CreatedBy) VALUES ($1, $2, $3, $4, $5);
  UPDATE Invoices SET APPosted = ($3 = 0), GLTransactionID = CASE WHEN $3 = 0 THEN $2 ELSE Invoices.GLTransactionID END,
    PostingDate = CASE WHEN $3 = 0 THEN coalesce(Invoices.PostingDate, $4) ELSE Invoices.PostingDate END
  WHERE Invoices.InvoiceID = $1;
$$;

-- APTransaction.VoidInvoice: "EXEC LoadInvoiceGLEntries <InvoiceID>" -> the GL rows the invoice posted.
CREATE OR REPLACE FUNCTION LoadInvoiceGLEntries(InvoiceID integer) RETURNS SETOF GeneralLedger
LANGUAGE sql STABLE AS $$
  SELECT g.* FROM GeneralLedger g
  WHERE NOT g.IsDeleted AND g.TransactionID IN (SELECT l.GLTransactionID FROM LinkGLTransactionToInvoice l WHERE l.InvoiceID = $1 AND l.ActionType = 0 AND NOT l.IsDeleted)
  ORDER BY g.TransactionID, g.GLID
$$;

-- APTransaction.ReversePostedInvoice: "EXEC [LoadInvoiceReversalGLEntries] <InvoiceID>" -> the posted
-- GL rows of its last posting, which the reversal turns around.
CREATE OR REPLACE FUNCTION LoadInvoiceReversalGLEntries(InvoiceID integer) RETURNS SETOF GeneralLedger
LANGUAGE sql STABLE AS $$
  SELECT g.* FROM GeneralLedger g
  WHERE NOT g.IsDeleted AND g.TransactionID = (SELECT l.GLTransactionID FROM LinkGLTransactionToInvoice l
                                               WHERE l.InvoiceID = $1 AND l.ActionType = 0 AND NOT l.IsDeleted ORDER BY l.LinkID DESC LIMIT 1)
  ORDER BY g.GLID
$$;

-- APTransaction: "EXEC [GetClientCashAPGLPostSetting] <ClientID>" -> the association's setting text.
CREATE OR REPLACE FUNCTION GetClientCashAPGLPostSetting(ClientID integer) RETURNS TABLE (CashAPGLPostSetting varchar)
LANGUAGE sql STABLE AS $$ SELECT coalesce(c.CashAPGLPostSetting, '') FROM Clients c WHERE c.ClientID = $1 $$;

-- Invoice.ApprovalOverrides: "EXEC [LoadApprovalOverrides] <InvoiceID>" -> BoardApprovedNum of each enabled override.
CREATE OR REPLACE FUNCTION LoadApprovalOverrides(InvoiceID integer) RETURNS TABLE (OverrideID integer, InvoiceID integer, IsEnabled boolean, BoardApprovedNum integer)
LANGUAGE sql STABLE AS $$
  SELECT o.OverrideID, o.InvoiceID, o.IsEnabled, o.BoardApprovedNum FROM ApprovalOverrides o WHERE o.InvoiceID = $1 AND o.IsEnabled ORDER BY o.OverrideID
$$;

-- ApprovalOverride.Save: "[SaveApprovalOverride]" @InvoiceID, @IsEnabled, @NumberOfApprovers, @UserID.
CREATE OR REPLACE FUNCTION SaveApprovalOverride(InvoiceID integer, IsEnabled boolean, NumberOfApprovers integer, UserID integer) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE ApprovalOverrides SET IsEnabled = $2, BoardApprovedNum = coalesce($3, 0), LastModified = LOCALTIMESTAMP WHERE ApprovalOverrides.InvoiceID = $1;
  IF NOT FOUND THEN
    INSERT INTO ApprovalOverrides (InvoiceID, IsEnabled, BoardApprovedNum, CreatedBy) VALUES ($1, coalesce($2, true), coalesce($3, 0), $4);
  END IF;
END $$;

-- Invoice.Void: "[CheckInvoiceVoidStatus]" @InvoiceID -> 1 when the invoice is already voided.
CREATE OR REPLACE FUNCTION CheckInvoiceVoidStatus(InvoiceID integer) RETURNS TABLE (Voided integer)
LANGUAGE sql STABLE AS $$ SELECT CASE WHEN i.Voided THEN 1 ELSE 0 END FROM Invoices i WHERE i.InvoiceID = $1 $$;

-- Invoice.Void: "[ClearOutVendorCreditApplications]" @InvoiceID, @UserID: the credits the voided
-- invoice used are free again.
CREATE OR REPLACE FUNCTION ClearOutVendorCreditApplications(InvoiceID integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE VendorCreditApplications SET IsDeleted = true, ModifiedBy = $2, LastModified = LOCALTIMESTAMP
  WHERE VendorCreditApplications.InvoiceID = $1 AND NOT VendorCreditApplications.IsDeleted
$$;

-- Invoice.Void: "[VoidMaintenanceCompanyInvoice]" @InvoiceID: the management company's billing of
-- that invoice (its AR charge) no longer stands.
CREATE OR REPLACE FUNCTION VoidMaintenanceCompanyInvoice(InvoiceID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE ARTransactions SET Reversed = true, LastModified = LOCALTIMESTAMP WHERE RefundInvoiceID = $1 AND NOT Refund AND NOT Reversed
$$;

-- Invoice.Void, OldWrapper: "EXEC [LoadRefundARTransaction] <InvoiceID>" -> the AR transaction the
-- refund (or rental remittance) invoice paid out.
CREATE OR REPLACE FUNCTION LoadRefundARTransaction(InvoiceID integer) RETURNS SETOF ARTransactions
LANGUAGE sql STABLE AS $$ SELECT a.* FROM ARTransactions a WHERE a.RefundInvoiceID = $1 AND NOT a.IsDeleted ORDER BY a.ARTransactionID $$;

-- Invoice.GetPaymentStatus: "EXEC GetInvoicePaymentStatus <InvoiceID>" -> 0 none, 1 partial, 2 paid, 3 overpaid.
CREATE OR REPLACE FUNCTION GetInvoicePaymentStatus(InvoiceID integer) RETURNS TABLE (PaymentStatus integer)
LANGUAGE sql STABLE AS $$
  SELECT CASE WHEN paid = 0 THEN 0 WHEN paid < i.Amount THEN 1 WHEN paid = i.Amount THEN 2 ELSE 3 END
  FROM Invoices i, LATERAL (SELECT coalesce(sum(p.Amount), 0) AS paid FROM AppliedPaymentsAP p JOIN Payments py ON py.PaymentID = p.PaymentID
                            WHERE p.InvoiceID = i.InvoiceID AND NOT p.IsDeleted AND NOT py.Voided AND NOT py.IsDeleted) s
  WHERE i.InvoiceID = $1
$$;

-- frmInvoiceEntry.SaveInvoice: "CheckInvoiceNumberUsage" @VendorID, @InvoiceNumber, @CurInvoiceID,
-- @CurInvoiceClientID -> how many other live invoices of that vendor carry the number.
CREATE OR REPLACE FUNCTION CheckInvoiceNumberUsage(VendorID integer, InvoiceNumber text, CurInvoiceID integer, CurInvoiceClientID integer) RETURNS TABLE (InvoiceCount integer)
LANGUAGE sql STABLE AS $$
  SELECT count(*)::integer FROM Invoices i
  WHERE i.PayeeType = 14 AND i.PayeeID = $1 AND lower(i.InvoiceNumber) = lower($2) AND i.InvoiceID <> coalesce($3, 0) AND NOT i.Voided AND NOT i.IsDeleted
$$;

-- frmInvoiceLog: "EXEC LoadInvoiceLogEntries <InvoiceID>" -> its workflow log: ActionDate, Action, Description, User.
CREATE OR REPLACE FUNCTION LoadInvoiceLogEntries(InvoiceID integer) RETURNS TABLE (ActionID integer, ActionDate timestamp, ActionType integer, Action text, Description text, "User" text)
LANGUAGE sql STABLE AS $$
  SELECT w.ActionID, w.ActionDate, w.ActionType, w.ActionType::text, w.Notes, coalesce(trim(e.FirstName || ' ' || e.LastName), '')
  FROM WorkFlowActions w LEFT JOIN Employees e ON e.EmployeeID = w.PersonID
  WHERE w.ItemID = $1 AND NOT w.IsDeleted ORDER BY w.ActionDate, w.ActionID
$$;

-- frmInvoiceEntry, frmMemorizedInvoices, frmRecurringInvoices, 060, 029: "EXEC GenerateInvoiceNumber
-- <ClientID>, <PostingDate>" -> the next free number yyyyMM-n of the association's month.
CREATE OR REPLACE FUNCTION GenerateInvoiceNumber(ClientID integer, PostingDate timestamp) RETURNS TABLE (InvoiceNumber text)
LANGUAGE sql STABLE AS $$
  SELECT to_char(coalesce($2, LOCALTIMESTAMP), 'YYYYMM') || '-' || (count(*) + 1)::text
  FROM Invoices i WHERE i.ClientID = $1 AND i.InvoiceNumber LIKE to_char(coalesce($2, LOCALTIMESTAMP), 'YYYYMM') || '-%'
$$;

-- ucVendorInfo, frmInvoiceEntry: "EXEC LoadAcctTerms" -> AcctTermID, AcctTerm, IsDefault.
CREATE OR REPLACE FUNCTION LoadAcctTerms() RETURNS TABLE (AcctTermID integer, AcctTerm varchar, Days integer, IsDefault boolean)
LANGUAGE sql STABLE AS $$ SELECT t.AcctTermID, t.AcctTerm, t.Days, t.IsDefault FROM AcctTerms t WHERE NOT t.IsDeleted ORDER BY t.Days, t.AcctTermID $$;

-- frmInvoiceEntry, frmVendorCredit: "EXEC GetContactNameFromID <ContactID>" -> the contact's name.
CREATE OR REPLACE FUNCTION GetContactNameFromID(ContactID integer) RETURNS TABLE (ContactName text)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(NULLIF(c.DisplayName, ''), trim(coalesce(c.FirstName, '') || ' ' || coalesce(c.LastName, ''))) FROM Contacts c WHERE c.ContactID = $1
$$;

-- frmInvoiceEntry, frmProblem: "EXEC [IsVendorInsuranceExempt] <VendorID>" -> InsuranceExempt.
CREATE OR REPLACE FUNCTION IsVendorInsuranceExempt(VendorID integer) RETURNS TABLE (InsuranceExempt boolean)
LANGUAGE sql STABLE AS $$ SELECT v.InsuranceExempt FROM Vendors v WHERE v.VendorID = $1 $$;

-- frmInvoiceEntry: "EXEC [LoadVendorInsurance] <VendorID>" -> the vendor's policies.
CREATE OR REPLACE FUNCTION LoadVendorInsurance(VendorID integer) RETURNS TABLE (InsuranceID integer, VendorID integer, InsuranceCompany varchar,
  PolicyNumber varchar, ExpirationDate timestamp, HoldPaymentsOnExpiration boolean, Type integer, InsuranceType varchar)
LANGUAGE sql STABLE AS $$
  SELECT vi.InsuranceID, vi.VendorID, vi.InsuranceCompany, vi.PolicyNumber, vi.ExpirationDate, vi.HoldPaymentsOnExpiration, vi.Type, t.InsuranceType
  FROM VendorInsurance vi LEFT JOIN InsuranceTypes t ON t.InsuranceTypeID = vi.Type
  WHERE vi.VendorID = $1 AND NOT vi.IsDeleted ORDER BY vi.ExpirationDate
$$;

-- frmInvoiceEntry, frmRecurringInvoices, frmMemorizedInvoices, 060: "LoadRecurringInvoiceCategories" -> CategoryID, Category.
CREATE OR REPLACE FUNCTION LoadRecurringInvoiceCategories() RETURNS TABLE (CategoryID integer, Category varchar, RecInvCategoryID integer)
LANGUAGE sql STABLE AS $$ SELECT c.CategoryID, c.Category, c.CategoryID FROM RecurringInvoiceCategories c WHERE NOT c.IsDeleted ORDER BY c.Category $$;

-- frmInvoiceViewer (approve): "EXEC ApproveInvoice <filter>, <InvoiceID>, <ClientID>, <date>, <final>, <UserID>"
-- (filter 15 AP, 16 manager, 17 board approval): records the approval and sets the invoice's flag;
-- the last approval needed (final = 1) marks it ready to pay.
CREATE OR REPLACE FUNCTION ApproveInvoice(Level integer, InvoiceID integer, ClientID integer, ApprovalDate timestamp, FinalApproval integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO APApprovals (InvoiceID, ClientID, ApproverType, ApproverID, ApproverRefType, ApproverName, ApprovalDate, CreatedBy)
  SELECT $2, $3, $1 - 15, $6, 0, trim(e.FirstName || ' ' || e.LastName), $4, $6
  FROM (SELECT 1) x LEFT JOIN Employees e ON e.EmployeeID = $6 WHERE $1 BETWEEN 15 AND 17;
  UPDATE Invoices SET
    APApproved = APApproved OR $1 = 15, APApprovedDate = CASE WHEN $1 = 15 THEN $4 ELSE APApprovedDate END,
    MgrApproved = MgrApproved OR $1 = 16, MgrApprovedDate = CASE WHEN $1 = 16 THEN $4 ELSE MgrApprovedDate END,
    BoardApproved = BoardApproved OR $1 = 17, BoardApprovedDate = CASE WHEN $1 = 17 THEN $4 ELSE BoardApprovedDate END,
    ReadyToPay = ReadyToPay OR coalesce($5, 0) <> 0, ReadyToPayDate = CASE WHEN coalesce($5, 0) <> 0 THEN $4 ELSE ReadyToPayDate END,
    LastModified = LOCALTIMESTAMP, ModifiedBy = $6
  WHERE Invoices.InvoiceID = $2 AND $1 BETWEEN 15 AND 17;
$$;

-- frmInvoiceViewer (approve, new AP process): the same arguments as ApproveInvoice.
CREATE OR REPLACE FUNCTION AP_ApproveInvoiceFromViewer(Level integer, InvoiceID integer, ClientID integer, ApprovalDate timestamp, FinalApproval integer, UserID integer) RETURNS void
LANGUAGE sql AS $$ SELECT ApproveInvoice($1, $2, $3, $4, $5, $6) $$;
