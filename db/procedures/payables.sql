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

-- frmRecurringInvoices, frmMemorizedInvoices (Generate): "SELECT dbo.GetPayeeName(<PayeeType>, <PayeeID>)" -> the payee's name.
CREATE OR REPLACE FUNCTION GetPayeeName(PayeeType integer, PayeeID integer) RETURNS varchar
LANGUAGE sql STABLE AS $$ SELECT ap_payeename($1, $2) $$;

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
  PaymentDate timestamp, PaymentCheckNumber varchar, PaymentAmount numeric, RefNum varchar, AmountPaid numeric, RemainingAmount numeric,
  RejectedByRefType integer)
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
    p.PaymentDate, p.CheckNumber::varchar, p.Amount, i.RefNumber, coalesce(ap.Paid, 0), i.Amount - coalesce(ap.Paid, 0), NULL::integer
  FROM Invoices i
  LEFT JOIN Clients c ON c.ClientID = i.ClientID
  LEFT JOIN Employees e ON e.EmployeeID = i.RejectedBy
  LEFT JOIN LATERAL (SELECT py.PaymentDate, py.CheckNumber, py.Amount FROM LinkInvoiceToPayment l JOIN Payments py ON py.PaymentID = l.PaymentID
                     WHERE l.InvoiceID = i.InvoiceID AND NOT l.IsDeleted AND NOT py.Voided ORDER BY py.PaymentDate DESC, py.PaymentID DESC LIMIT 1) p ON true
  LEFT JOIN LATERAL (SELECT sum(a.Amount) AS Paid FROM AppliedPaymentsAP a JOIN Payments py ON py.PaymentID = a.PaymentID
                     WHERE a.InvoiceID = i.InvoiceID AND NOT a.IsDeleted AND NOT py.Voided AND NOT py.IsDeleted) ap ON true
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

-- Invoice.Void: "[VoidMaintenanceCompanyInvoice]" @InvoiceID: the maintenance company's invoice entered as
-- that invoice no longer stands (the corporate AR charge billed on it is reversed by its callers).
CREATE OR REPLACE FUNCTION VoidMaintenanceCompanyInvoice(InvoiceID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE MaintenanceCompanyInvoices SET IsDeleted = true WHERE CaliberInvoiceID = $1 AND NOT IsDeleted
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

-- frmProblem / frmInvoiceEntry: "dbo.GetInsuranceStatusForVendor(<VendorID>)" -> 1 while a policy of the vendor is in force,
-- 2 when its policies have all expired, 0 when it has none (the callers take 0 and 2 as lapsed).
CREATE OR REPLACE FUNCTION GetInsuranceStatusForVendor(VendorID integer) RETURNS integer
LANGUAGE sql STABLE AS $$
  SELECT CASE WHEN bool_or(vi.ExpirationDate >= CURRENT_DATE) THEN 1 WHEN count(*) > 0 THEN 2 ELSE 0 END
  FROM VendorInsurance vi WHERE vi.VendorID = $1 AND NOT vi.IsDeleted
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

-- ===== Paying invoices, printing checks, the payment viewer =====

-- A check number as a number (Payments.CheckNumber is text; a non-numeric one counts as 0).
CREATE OR REPLACE FUNCTION ap_checknum(CheckNumber text) RETURNS bigint
LANGUAGE sql IMMUTABLE AS $$ SELECT CASE WHEN $1 ~ '^[0-9]{1,18}$' THEN $1::bigint ELSE 0 END $$;

-- A payment as Payment(dr) and the payment viewer read it, with its association, account,
-- (for one invoice) the invoice it pays, and (one sent through a payment provider) the provider's
-- payment, status and submission date from the batch that holds it last.
CREATE OR REPLACE FUNCTION ap_paymentrows(PaymentID integer, InvoiceID integer) RETURNS TABLE (
  PaymentID integer, ClientID integer, ClientName varchar, PaymentGLAccountID integer, AccountID integer, AccountNumber varchar, AccountName varchar,
  BankAccountNumber varchar, PaymentCCID integer, CostCenterName varchar, PayeeName varchar, PayeeType integer, PayeeID integer, PaymentType integer,
  CheckNumber bigint, CheckNumberSeries integer, Amount numeric, PaymentDate timestamp, Memo varchar, PayeeAddress varchar,
  Address1 varchar, Address2 varchar, City varchar, State varchar, Zip varchar, Country varchar,
  Printed boolean, GLTransactionID integer, APBasis integer, ARBasis integer, Voided boolean, VoidDate timestamp, VoidReason varchar, BatchID integer,
  Manual boolean, FromAPI boolean, AcceptedAPI boolean, StopPayment boolean, StopPaymentBy integer, StopPaymentDate timestamp, StopPaymentReason varchar,
  Reconciled boolean, InvoiceID integer, InvoiceNumber varchar, ILICostCenterID integer, ILIDescription varchar, PostingCodeID integer, TAcctID integer,
  MCBClientID integer, State_ integer, ELMENIATransactionID varchar, AvidPaymentId integer, IsAvidFinalState boolean, BatchPaymentStatus varchar,
  SubmissionDate timestamp, SubmissionDateOffset integer, VendorCode varchar, Description varchar, PostedDate timestamp, VoidGLTransactionID integer)
LANGUAGE sql STABLE AS $$
  SELECT p.PaymentID, p.ClientID, c.ClientName, p.PaymentGLAccountID, p.PaymentGLAccountID, a.AccountNumber, a.AccountName,
    a.BankAccountNumber, p.PaymentCCID, cc.CostCenterName, p.PayeeName, p.PayeeType, p.PayeeID, p.PaymentType,
    ap_checknum(p.CheckNumber::text), p.CheckNumberSeries, p.Amount, p.PaymentDate, p.Memo, p.PayeeAddress,
    pa.Address1, pa.Address2, pa.City, pa.State, pa.Zip, pa.Country,
    p.Printed, p.GLTransactionID, p.APBasis, p.APBasis, p.Voided, p.VoidDate, p.VoidReason, p.BatchID,
    p.Manual, p.FromAPI, p.AcceptedAPI, p.StopPayment, p.StopPaymentBy, p.StopPaymentDate, p.StopPaymentReason,
    p.Reconciled, li.InvoiceID, li.InvoiceNumber, li.CostCenterID, li.Description, li.PostingCodeID, 0,
    0, 0, NULL::varchar, bp.ProviderPaymentID, false, bp.PaymentStatus,
    bp.SubmissionDate, 0, v.VendorCode, p.Memo, p.PaymentDate, p.VoidGLTransactionID
  FROM Payments p
  LEFT JOIN LATERAL (SELECT x.* FROM APAutomationBatchPayments x WHERE x.PaymentID = p.PaymentID ORDER BY x.BatchPaymentID DESC LIMIT 1) bp ON true
  LEFT JOIN Clients c ON c.ClientID = p.ClientID
  LEFT JOIN Accounts a ON a.AccountID = p.PaymentGLAccountID
  LEFT JOIN CostCenters cc ON cc.CostCenterID = p.PaymentCCID
  LEFT JOIN Vendors v ON p.PayeeType = 14 AND v.VendorID = p.PayeeID
  LEFT JOIN LATERAL (SELECT * FROM GetPayeeAddress(p.PayeeType, p.PayeeID) LIMIT 1) pa ON true
  LEFT JOIN LATERAL (SELECT i.InvoiceID, i.InvoiceNumber, l.CostCenterID, l.Description, l.PostingCodeID
                     FROM LinkInvoiceToPayment k JOIN Invoices i ON i.InvoiceID = k.InvoiceID
                     LEFT JOIN InvoiceLineItems l ON l.InvoiceID = i.InvoiceID AND NOT l.IsDeleted
                     WHERE k.PaymentID = p.PaymentID AND NOT k.IsDeleted AND ($2 IS NULL OR k.InvoiceID = $2)
                     ORDER BY i.InvoiceID, l.LineItemID LIMIT 1) li ON true
  WHERE ($1 IS NULL OR p.PaymentID = $1) AND ($2 IS NULL OR li.InvoiceID = $2) AND NOT p.IsDeleted
$$;
CREATE OR REPLACE VIEW APPaymentRow AS SELECT * FROM ap_paymentrows(NULL, NULL) WHERE false;

-- The address checks go to: a vendor's (and its remit-to address), an other payee's, or a homeowner
-- account's home (with its unit number).
CREATE OR REPLACE FUNCTION GetPayeeAddress(PayeeType integer, PayeeID integer) RETURNS TABLE (PayeeName varchar, Address1 varchar, Address2 varchar,
  City varchar, State varchar, Zip varchar, Country varchar, UnitNumber varchar, RemitAddress1 varchar, RemitAddress2 varchar, RemitCity varchar,
  RemitState varchar, RemitZip varchar, RemitCountry varchar)
LANGUAGE sql STABLE AS $$
  SELECT v.CompanyName, v.Address1, v.Address2, v.City, v.State, v.Zip, v.Country, NULL::varchar,
    v.RemitAddress1, v.RemitAddress2, v.RemitCity, v.RemitState, v.RemitZip, v.RemitCountry
  FROM Vendors v WHERE $1 = 14 AND v.VendorID = $2
  UNION ALL
  SELECT o.PayeeName, o.Address1, o.Address2, o.City, o.State, o.Zip, o.Country, NULL, NULL, NULL, NULL, NULL, NULL, NULL
  FROM OtherPayees o WHERE $1 = 402 AND o.PayeeID = $2
  UNION ALL
  SELECT ap_payeename(13, ua.UnitAccountID), u.Address1, NULL, u.City, u.State, u.ZipCode, u.Country, u.UnitNumber::varchar, NULL, NULL, NULL, NULL, NULL, NULL
  FROM UnitAccounts ua JOIN Units u ON u.UnitID = ua.UnitID WHERE $1 = 13 AND ua.UnitAccountID = $2
$$;

-- CheckPrinting, frmPayment, OldWrapper: "EXEC LoadPayee <PayeeType>, <PayeeID>" -> PayeeName and address.
CREATE OR REPLACE FUNCTION LoadPayee(PayeeType integer, PayeeID integer) RETURNS TABLE (PayeeName varchar, Address1 varchar, Address2 varchar,
  City varchar, State varchar, Zip varchar, Country varchar, UnitNumber varchar, RemitAddress1 varchar, RemitAddress2 varchar, RemitCity varchar,
  RemitState varchar, RemitZip varchar, RemitCountry varchar)
LANGUAGE sql STABLE AS $$ SELECT * FROM GetPayeeAddress($1, $2) $$;

-- Payment.Save, SaveNoPost: "SavePayment" with the payment's 22 values -> NewID. A new check
-- (not a manual one with its own number) takes the next number of its bank account's series.
CREATE OR REPLACE FUNCTION SavePayment(PaymentID integer, ClientID integer, PaymentGLAccountID integer, PaymentCCID integer, PayeeName text,
  PayeeType integer, PayeeID integer, PaymentType integer, CheckNumber bigint, Amount numeric, PaymentDate timestamp, Memo text,
  PayeeAddress text, Printed boolean, GLTransactionID integer, APBasis integer, Voided boolean, BatchID integer, Manual boolean,
  FromAPI boolean, ManualCheckNumSeries integer, UserID integer)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
DECLARE id integer := $1; num bigint := coalesce($9, 0);
BEGIN
  IF coalesce(id, 0) <= 0 THEN
    IF num = 0 AND NOT coalesce($19, false) THEN
      SELECT greatest(coalesce(max(ap_checknum(p.CheckNumber::text)) + 1, 0), coalesce(min(a.StartingCheckNumber), 1)) INTO num
      FROM Accounts a LEFT JOIN Payments p ON p.PaymentGLAccountID = a.AccountID AND NOT p.IsDeleted
      WHERE a.AccountID = $3;
    END IF;
    INSERT INTO Payments (ClientID, CheckNumber, CreatedBy) VALUES ($2, coalesce(num, 0)::text, $22) RETURNING Payments.PaymentID INTO id;
  END IF;
  UPDATE Payments p SET ClientID = $2, PaymentGLAccountID = coalesce($3, 0), PaymentCCID = coalesce($4, 0), PayeeName = $5,
    PayeeType = coalesce($6, 0), PayeeID = coalesce($7, 0), PaymentType = coalesce($8, 0),
    CheckNumber = CASE WHEN coalesce($9, 0) > 0 THEN $9::text ELSE p.CheckNumber END, Amount = coalesce($10, 0), PaymentDate = $11,
    Memo = $12, PayeeAddress = $13, Printed = coalesce($14, false), GLTransactionID = coalesce($15, 0), APBasis = coalesce($16, 0),
    Voided = coalesce($17, false), BatchID = coalesce($18, 0), Manual = coalesce($19, false), FromAPI = coalesce($20, false),
    ManualCheckNumSeries = coalesce($21, 0), ModifiedBy = $22, LastModified = LOCALTIMESTAMP
  WHERE p.PaymentID = id;
  RETURN QUERY SELECT id;
END $$;

-- Payment.Save, 060: "EXEC GetPaymentCheckNumber <PaymentID>" -> the check number it was given.
CREATE OR REPLACE FUNCTION GetPaymentCheckNumber(PaymentID integer) RETURNS TABLE (CheckNumber bigint)
LANGUAGE sql STABLE AS $$ SELECT ap_checknum(p.CheckNumber::text) FROM Payments p WHERE p.PaymentID = $1 $$;

-- Payment.Save (failed post), APTransaction: "EXEC ClearPayment <PaymentID>, <UserID>" voids the
-- payment and frees what it paid.
CREATE OR REPLACE FUNCTION ClearPayment(PaymentID integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Payments SET Voided = true, VoidDate = LOCALTIMESTAMP, ModifiedBy = $2, LastModified = LOCALTIMESTAMP WHERE Payments.PaymentID = $1;
  UPDATE AppliedPaymentsAP SET IsDeleted = true WHERE AppliedPaymentsAP.PaymentID = $1;
  UPDATE LinkInvoiceToPayment SET IsDeleted = true WHERE LinkInvoiceToPayment.PaymentID = $1;
$$;

-- Payment.SaveInvoicePaymentLinks: "SaveInvoicePaymentLink <InvoiceID>, <PaymentID>".
CREATE OR REPLACE FUNCTION SaveInvoicePaymentLink(InvoiceID integer, PaymentID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO LinkInvoiceToPayment (InvoiceID, PaymentID)
  SELECT $1, $2 WHERE NOT EXISTS (SELECT 1 FROM LinkInvoiceToPayment k WHERE k.InvoiceID = $1 AND k.PaymentID = $2 AND NOT k.IsDeleted)
$$;

-- AppliedPaymentAP.Save: "SaveAppliedPaymentAP" @ID, @PaymentID, @InvoiceID, @LineItemID,
-- @PaymentGLAccount, @CostCenterID, @Amount, @GLTransactionID, @UserID -> NewID.
CREATE OR REPLACE FUNCTION SaveAppliedPaymentAP(ID integer, PaymentID integer, InvoiceID integer, LineItemID integer, PaymentGLAccount integer,
  CostCenterID integer, Amount numeric, GLTransactionID integer, UserID integer) RETURNS TABLE (NewID integer)
LANGUAGE plpgsql AS $$
DECLARE id_ integer := $1;
BEGIN
  IF coalesce(id_, 0) <= 0 THEN
    INSERT INTO AppliedPaymentsAP (PaymentID, CreatedBy) VALUES ($2, $9) RETURNING AppliedPaymentsAP.ID INTO id_;
  END IF;
  UPDATE AppliedPaymentsAP a SET PaymentID = $2, InvoiceID = $3, LineItemID = $4, PaymentGLAccount = coalesce($5, 0), CostCenterID = coalesce($6, 0),
    Amount = coalesce($7, 0), GLTransactionID = coalesce($8, 0) WHERE a.ID = id_;
  RETURN QUERY SELECT id_;
END $$;

-- frmPaymentHistory, frmInvoiceEntry, 080: "EXEC LoadPaymentsAP <InvoiceID>" -> the payments of an invoice.
CREATE OR REPLACE FUNCTION LoadPaymentsAP(InvoiceID integer) RETURNS SETOF APPaymentRow
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_paymentrows(NULL, $1) ORDER BY PaymentDate, PaymentID $$;

-- frmPaymentHistory, frmPayment, frmViewPayment, 060: "EXEC LoadPayment <PaymentID>" -> the payment.
CREATE OR REPLACE FUNCTION LoadPayment(PaymentID integer) RETURNS SETOF APPaymentRow
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_paymentrows($1, NULL) $$;

-- 060, 082: "[LoadPaymentByID]" @PaymentID -> the payment.
CREATE OR REPLACE FUNCTION LoadPaymentByID(PaymentID integer) RETURNS SETOF APPaymentRow
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_paymentrows($1, NULL) $$;

-- frmPaymentViewer: "EXEC LoadAllPaymentsAP <AccountID>, <all dates>, <start>, <end>, <all clients>,
-- <ClientID>, <all accounts>, <show voids>, <UserID>" -> the payments in the range (ClientID or AccountID 0: any).
CREATE OR REPLACE FUNCTION LoadAllPaymentsAP(AccountID integer, AllDates integer, StartDate timestamp, EndDate timestamp, AllClients integer,
  ClientID integer, AllAccounts integer, ShowVoids integer, UserID integer) RETURNS SETOF APPaymentRow
LANGUAGE sql STABLE AS $$
  SELECT * FROM ap_paymentrows(NULL, NULL) p
  WHERE (coalesce($2, 0) <> 0 OR p.PaymentDate BETWEEN $3 AND $4)
    AND (coalesce($5, 0) <> 0 OR coalesce($6, 0) = 0 OR p.ClientID = $6)
    AND (coalesce($7, 0) <> 0 OR coalesce($1, 0) = 0 OR p.PaymentGLAccountID = $1)
    AND (coalesce($8, 0) <> 0 OR NOT p.Voided)
  ORDER BY p.PaymentDate DESC, p.PaymentID DESC
$$;

-- frmPaymentViewerDetails, frmViewPayment, frmCDViewPayment: "EXEC LoadPaymentDetails <PaymentID>" ->
-- what the payment paid on each line: invoice, account, cost center, description, amount.
CREATE OR REPLACE FUNCTION LoadPaymentDetails(PaymentID integer) RETURNS TABLE (ID integer, PaymentID integer, InvoiceID integer, InvoiceNumber varchar,
  LineItemID integer, AccountID integer, AccountName text, CostCenterID integer, CostCenterName varchar, Description varchar, Amount numeric, Applied numeric,
  Balance numeric, VendorCode varchar)
LANGUAGE sql STABLE AS $$
  SELECT ap.ID, ap.PaymentID, ap.InvoiceID, i.InvoiceNumber, ap.LineItemID, l.ExpenseGLAccountID, a.AccountNumber || ' - ' || a.AccountName,
    ap.CostCenterID, cc.CostCenterName, l.Description, l.Amount, ap.Amount, l.Amount - ap.Amount, l.VendorCode
  FROM AppliedPaymentsAP ap JOIN Invoices i ON i.InvoiceID = ap.InvoiceID
  LEFT JOIN InvoiceLineItems l ON l.LineItemID = ap.LineItemID
  LEFT JOIN Accounts a ON a.AccountID = l.ExpenseGLAccountID
  LEFT JOIN CostCenters cc ON cc.CostCenterID = ap.CostCenterID
  WHERE ap.PaymentID = $1 AND NOT ap.IsDeleted ORDER BY ap.InvoiceID, ap.LineItemID
$$;

-- frmPaymentViewerDetails, frmViewPayment, frmCDViewPayment: "EXEC LoadInvoicesLinkedToPayment <PaymentID>" -> its invoices.
CREATE OR REPLACE FUNCTION LoadInvoicesLinkedToPayment(PaymentID integer) RETURNS SETOF APInvoiceRow
LANGUAGE sql STABLE AS $$
  SELECT r.* FROM ap_invoicerows(NULL) r WHERE r.InvoiceID IN (SELECT k.InvoiceID FROM LinkInvoiceToPayment k WHERE k.PaymentID = $1 AND NOT k.IsDeleted)
  ORDER BY r.InvoiceID
$$;

-- frmPaymentViewerDetails (reissue): "EXEC LoadLineItemsForReissuedPayment <PaymentID>, <InvoiceID>" -> the
-- invoice's lines the payment paid, each at what it paid, also once its void (ReversePayment) has freed them.
CREATE OR REPLACE FUNCTION LoadLineItemsForReissuedPayment(PaymentID integer, InvoiceID integer) RETURNS TABLE (LineItemID integer, InvoiceID integer,
  VendorCodeID integer, VendorCode varchar, Description varchar, LongDescription text, ExpenseGLAccountID integer, Amount numeric, CostCenterID integer,
  Quantity numeric, UnitOfMeasure varchar, UnitPrice numeric, Is1099Item boolean, Adjustment numeric, WorkOrderNumber varchar, PostingDate timestamp,
  VendorCredit boolean, ManualVendorCredit boolean)
LANGUAGE sql STABLE AS $$
  SELECT l.LineItemID, l.InvoiceID, l.VendorCodeID, l.VendorCode, l.Description, l.LongDescription, l.ExpenseGLAccountID, ap.Amount, l.CostCenterID,
    l.Quantity, l.UnitOfMeasure, l.UnitPrice, l.Is1099Item, l.Adjustment, l.WorkOrderNumber, l.PostingDate, l.VendorCredit, l.ManualVendorCredit
  FROM AppliedPaymentsAP ap JOIN InvoiceLineItems l ON l.LineItemID = ap.LineItemID
  WHERE ap.PaymentID = $1 AND ap.InvoiceID = $2 ORDER BY l.LineItemID
$$;

-- PaymentItem, CommonClasses (check printing): "EXEC GetLineItemsWithBalances <InvoiceID>" -> the
-- invoice's lines that still owe, with AmountApplied and RemainingBalance.
CREATE OR REPLACE FUNCTION GetLineItemsWithBalances(InvoiceID integer) RETURNS TABLE (
  LineItemID integer, InvoiceID integer, InvoiceNumber varchar, VendorCodeID integer, VendorCode varchar, Description varchar, LongDescription text,
  ExpenseGLAccountID integer, ExpenseAccount text, Amount numeric, CostCenterID integer, CostCenterName varchar, Quantity numeric,
  UnitOfMeasure varchar, UnitPrice numeric, Is1099Item boolean, Adjustment numeric, WorkOrderNumber varchar, PostingDate timestamp,
  VendorCredit boolean, ManualVendorCredit boolean, AmountApplied numeric, RemainingBalance numeric, RecNextAmount numeric,
  ROUnitAccountID integer, UnitID integer, PostingCodeID integer, GLTransactionID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM LoadInvoiceLineItems($1) l WHERE l.RemainingBalance <> 0 $$;

-- frmPayment: "EXEC GetAppliedPaymentsAP <LineItemID>" -> what payments applied to the line.
CREATE OR REPLACE FUNCTION GetAppliedPaymentsAP(LineItemID integer) RETURNS TABLE (AmountApplied numeric)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(sum(ap.Amount), 0) FROM AppliedPaymentsAP ap JOIN Payments p ON p.PaymentID = ap.PaymentID
  WHERE ap.LineItemID = $1 AND NOT ap.IsDeleted AND NOT p.Voided
$$;

-- frmPayment, frmRecurringInvoices, frmMemorizedInvoices, frmSelectRecurringInvoice: "EXEC GetAccountName <AccountID>".
CREATE OR REPLACE FUNCTION GetAccountName(AccountID integer) RETURNS TABLE (AccountName text)
LANGUAGE sql STABLE AS $$ SELECT a.AccountNumber || ' - ' || a.AccountName FROM Accounts a WHERE a.AccountID = $1 $$;

-- Many forms: "[GetCostCenterName]" @CostCenterID -> the name.
CREATE OR REPLACE FUNCTION GetCostCenterName(CostCenterID integer) RETURNS TABLE (CostCenterName varchar)
LANGUAGE sql STABLE AS $$ SELECT c.CostCenterName FROM CostCenters c WHERE c.CostCenterID = $1 $$;

-- Payment viewer, check printing, vendor info: "EXEC GetBankAccountNumber <AccountID>".
CREATE OR REPLACE FUNCTION GetBankAccountNumber(AccountID integer) RETURNS TABLE (BankAccountNumber varchar)
LANGUAGE sql STABLE AS $$ SELECT a.BankAccountNumber FROM Accounts a WHERE a.AccountID = $1 $$;

-- Check printing: "EXEC LoadBankFromAccountID <AccountID>" -> the bank of a bank account.
CREATE OR REPLACE FUNCTION LoadBankFromAccountID(AccountID integer) RETURNS SETOF Banks
LANGUAGE sql STABLE AS $$ SELECT b.* FROM Banks b JOIN Accounts a ON a.BankID = b.BankID WHERE a.AccountID = $1 $$;

-- Check printing, frmGLViewer: "EXEC LoadGLAccount <AccountID>" -> the account with its type and category names (Account(dr)).
DROP FUNCTION IF EXISTS LoadGLAccount(integer);
CREATE OR REPLACE VIEW APGLAccountRow AS
  SELECT a.*, t.AccountType, c.CategoryName FROM Accounts a LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  LEFT JOIN AccountCategories c ON c.AcctCategoryID = a.AcctCategoryID;
CREATE OR REPLACE FUNCTION LoadGLAccount(AccountID integer) RETURNS SETOF APGLAccountRow
LANGUAGE sql STABLE AS $$ SELECT a.* FROM APGLAccountRow a WHERE a.AccountID = $1 $$;

-- Check printing, frmReclassExpense: "EXEC GetAccountInfo <AccountID>, <0 number | 1 name>" -> that text.
CREATE OR REPLACE FUNCTION GetAccountInfo(AccountID integer, Info integer) RETURNS TABLE (AccountInfo varchar)
LANGUAGE sql STABLE AS $$ SELECT CASE WHEN coalesce($2, 0) = 0 THEN a.AccountNumber ELSE a.AccountName END FROM Accounts a WHERE a.AccountID = $1 $$;

-- AccountPaymentCollection, 053: "EXEC GetAccountInfoWithBalance <ClientID>, <AccountID>" -> the account and its GL balance.
DROP FUNCTION IF EXISTS GetAccountInfoWithBalance(integer, integer);
CREATE OR REPLACE FUNCTION GetAccountInfoWithBalance(ClientID integer, AccountID integer) RETURNS TABLE (AccountID integer, AccountNumber varchar,
  AccountName varchar, BankAccountNumber varchar, BankID integer, AccountBalance numeric)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber, a.AccountName, a.BankAccountNumber, a.BankID,
    coalesce((SELECT sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END) FROM GeneralLedger g WHERE g.AccountID = a.AccountID AND NOT g.IsDeleted), 0)
  FROM Accounts a WHERE a.AccountID = $2 AND a.ClientID = $1
$$;

-- APTransaction.VoidPayment: "EXEC LoadPaymentGLEntries <PaymentID>" -> the GL rows the payment posted.
CREATE OR REPLACE FUNCTION LoadPaymentGLEntries(PaymentID integer) RETURNS SETOF GeneralLedger
LANGUAGE sql STABLE AS $$
  SELECT g.* FROM GeneralLedger g JOIN Payments p ON p.GLTransactionID = g.TransactionID AND p.GLTransactionID > 0
  WHERE p.PaymentID = $1 AND NOT g.IsDeleted ORDER BY g.GLID
$$;

-- APTransaction.VoidPayment: "EXEC ReversePayment <PaymentID>, <TokenID>, <UserID>": the payment is
-- voided under the reversal's GL transaction and what it paid is free again.
CREATE OR REPLACE FUNCTION ReversePayment(PaymentID integer, TokenID integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Payments SET Voided = true, VoidDate = LOCALTIMESTAMP, VoidGLTransactionID = coalesce($2, 0), ModifiedBy = $3, LastModified = LOCALTIMESTAMP
  WHERE Payments.PaymentID = $1;
  UPDATE AppliedPaymentsAP SET IsDeleted = true WHERE AppliedPaymentsAP.PaymentID = $1;
$$;

-- frmViewPayment, frmPaymentViewerDetails: "[StopPayment]" @PaymentID, @Reason, @EmployeeID.
CREATE OR REPLACE FUNCTION StopPayment(PaymentID integer, Reason text, EmployeeID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Payments SET StopPayment = true, StopPaymentReason = $2, StopPaymentBy = coalesce($3, 0), StopPaymentDate = LOCALTIMESTAMP, LastModified = LOCALTIMESTAMP
  WHERE Payments.PaymentID = $1
$$;

-- ===== Vendors =====

-- A vendor as Vendor(dr) reads it: its columns and its web login.
DROP VIEW IF EXISTS APVendorRow CASCADE;
CREATE VIEW APVendorRow AS SELECT v.*, l.Username, l.Password FROM Vendors v LEFT JOIN Logins l ON l.LoginID = v.LoginID AND v.LoginID > 0;

-- Vendor.Save: "SaveVendor" with the vendor's 58 values -> NewID.
CREATE OR REPLACE FUNCTION SaveVendor(VendorID integer, VendorType integer, CompanyName text, dba text, Location text, PrimaryContactName text,
  Phone text, Mobile text, Fax text, Email text, Website text, Facebook text, Twitter text, LinkedIn text, Address1 text, Address2 text, City text,
  County text, State text, Zip text, Country text, RemitAddress1 text, RemitAddress2 text, RemitCity text, RemitState text, RemitZip text,
  RemitCountry text, SameAsLocation boolean, VAcctNumber text, EIN text, StateTaxID text, VAcctTypeID integer, AcctTermsID integer,
  CreditLimit numeric, CheckDisplayName text, PaymentTypesAccepted integer, Requires1099 boolean, Type1099 integer, BusinessLicense text,
  ContractorLicense text, EDDRequired boolean, EDDReported boolean, IsSoleProprietor boolean, SoleProprietorName text, SSN text,
  IsActive boolean, VendorCode text, CombinePayments boolean, InsuranceExempt boolean, ACHActive boolean, ACHBankName text,
  ACHAccountNumber text, ACHRoutingNumber text, FedTaxID text, StateTaxIDNum text, SSNum text, CorporateAccountingPayee boolean, UserID integer)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
DECLARE id integer := $1;
BEGIN
  IF coalesce(id, 0) <= 0 THEN
    INSERT INTO Vendors (CompanyName, CreatedBy) VALUES (coalesce($3, ''), $58) RETURNING Vendors.VendorID INTO id;
  END IF;
  UPDATE Vendors v SET VendorType = coalesce($2, 0), CompanyName = coalesce($3, ''), DBA = $4, Location = $5, PrimaryContactName = $6,
    Phone = $7, Mobile = $8, Fax = $9, Email = $10, Website = $11, Facebook = $12, Twitter = $13, LinkedIn = $14, Address1 = $15, Address2 = $16,
    City = $17, County = $18, State = $19, Zip = $20, Country = $21, RemitAddress1 = $22, RemitAddress2 = $23, RemitCity = $24, RemitState = $25,
    RemitZip = $26, RemitCountry = $27, SameAsLocation = coalesce($28, true), VAcctNumber = $29, EIN = $30, StateTaxID = $31,
    VAcctTypeID = coalesce($32, 0), AcctTermsID = coalesce($33, 0), CreditLimit = coalesce($34, 0), CheckDisplayName = $35,
    PaymentTypesAccepted = coalesce($36, 0), Requires1099 = coalesce($37, false), Type1099 = coalesce($38, 0), BusinessLicense = $39,
    ContractorLicense = $40, EDDRequired = coalesce($41, false), EDDReported = coalesce($42, false), IsSoleProprietor = coalesce($43, false),
    SoleProprietorName = $44, SSN = $45, IsActive = coalesce($46, true), VendorCode = $47, CombinePayments = coalesce($48, false),
    InsuranceExempt = coalesce($49, false), ACHActive = coalesce($50, false), ACHBankName = $51, ACHAccountNumber = $52, ACHRoutingNumber = $53,
    FedTaxID = $54, StateTaxIDNum = $55, SSNum = $56, CorporateAccountingPayee = coalesce($57, false), ModifiedBy = $58, LastModified = LOCALTIMESTAMP
  WHERE v.VendorID = id;
  RETURN QUERY SELECT id;
END $$;

-- Vendor management (frmDXMain): "EXEC LoadVendor <VendorID>" -> the vendor.
CREATE OR REPLACE FUNCTION LoadVendor(VendorID integer) RETURNS SETOF APVendorRow
LANGUAGE sql STABLE AS $$ SELECT * FROM APVendorRow v WHERE v.VendorID = $1 $$;

-- Vendor management, invoice entry, vendor credits: "EXEC LoadVendors" -> every vendor not deleted.
CREATE OR REPLACE FUNCTION LoadVendors() RETURNS SETOF APVendorRow
LANGUAGE sql STABLE AS $$ SELECT * FROM APVendorRow v WHERE NOT v.IsDeleted ORDER BY v.CompanyName $$;

-- frmInvoiceEntry, frmVendorCredit: "EXEC LoadVendorsByName <name>, <ClientID>" -> vendors of that name,
-- with whether the association may use them (DoNotAllow) and whether they are assigned to it.
CREATE OR REPLACE FUNCTION LoadVendorsByName(Name text, ClientID integer) RETURNS TABLE (VendorID integer, CompanyName varchar, VendorCode varchar,
  DoNotAllow boolean, Assigned boolean)
LANGUAGE sql STABLE AS $$
  SELECT v.VendorID, v.CompanyName, v.VendorCode, coalesce(va.DoNotAllow, v.DoNotAllow), va.VendorID IS NOT NULL
  FROM Vendors v LEFT JOIN VendorAssignments va ON va.VendorID = v.VendorID AND va.RefType = 1 AND va.RefID = $2
  WHERE lower(v.CompanyName) = lower($1) AND NOT v.IsDeleted ORDER BY v.VendorID
$$;

-- frmInvoiceEntry, frmVendorCredit: "EXEC LoadVendorsForClientShort <ClientID>[, 'true']" -> the vendors the
-- association may use (assigned ones first), inactive ones too (the callers list them only for the invoice or credit
-- that names them), with VendorName, Address1 and PaymentTypesTerms ("<types accepted>:<terms>"). The entry form's
-- second argument (Extended, 'true') asks for Address1 and ACHActive as well, which the credit form reads neither of
-- (it reads VendorID, VendorName, VendorCode, IsActive and PaymentTypesTerms): both get every column, so Extended goes unread.
DROP FUNCTION IF EXISTS LoadVendorsForClientShort(integer);
CREATE OR REPLACE FUNCTION LoadVendorsForClientShort(ClientID integer, Extended text DEFAULT 'false') RETURNS TABLE (VendorID integer, CompanyName varchar, VendorCode varchar,
  CheckDisplayName varchar, AcctTermsID integer, PaymentTypesAccepted integer, CombinePayments boolean, Requires1099 boolean,
  InsuranceExempt boolean, Assigned boolean, DoNotAllow boolean, AccountNumber varchar, VendorName varchar, IsActive boolean, Address1 varchar,
  PaymentTypesTerms text, ACHActive boolean)
LANGUAGE sql STABLE AS $$
  SELECT v.VendorID, v.CompanyName, v.VendorCode, v.CheckDisplayName, v.AcctTermsID, v.PaymentTypesAccepted, v.CombinePayments, v.Requires1099,
    v.InsuranceExempt, va.VendorID IS NOT NULL, coalesce(va.DoNotAllow, false), va.AccountNumber, v.CompanyName, v.IsActive, v.Address1,
    coalesce(v.PaymentTypesAccepted, 0) || ':' || coalesce(v.AcctTermsID, 0), v.ACHActive
  FROM Vendors v LEFT JOIN VendorAssignments va ON va.VendorID = v.VendorID AND va.RefType = 1 AND va.RefID = $1
  WHERE NOT v.IsDeleted AND NOT coalesce(va.DoNotAllow, false)
  ORDER BY va.VendorID IS NULL, v.CompanyName
$$;

-- frmSelectVendors: "EXEC LoadVendorsForClientWithAssignment <ClientID>" -> every vendor with Assigned.
DROP FUNCTION IF EXISTS LoadVendorsForClientWithAssignment(integer);
CREATE OR REPLACE FUNCTION LoadVendorsForClientWithAssignment(ClientID integer) RETURNS TABLE (VendorID integer, Name varchar, VendorCode varchar,
  Assigned boolean, DoNotAllow boolean)
LANGUAGE sql STABLE AS $$
  SELECT v.VendorID, v.CompanyName, v.VendorCode, va.VendorID IS NOT NULL, coalesce(va.DoNotAllow, false)
  FROM Vendors v LEFT JOIN VendorAssignments va ON va.VendorID = v.VendorID AND va.RefType = 1 AND va.RefID = $1
  WHERE NOT v.IsDeleted ORDER BY v.CompanyName
$$;

-- frmSelectVendors: "EXEC LoadVendorsForClientWithInvoices <ClientID>" -> VendorID of vendors with invoices there.
CREATE OR REPLACE FUNCTION LoadVendorsForClientWithInvoices(ClientID integer) RETURNS TABLE (VendorID integer)
LANGUAGE sql STABLE AS $$ SELECT DISTINCT i.PayeeID FROM Invoices i WHERE i.ClientID = $1 AND i.PayeeType = 14 AND NOT i.IsDeleted $$;

-- frmSelectOrAddVendor: "[MCB_LoadVendors]" -> the vendors (id, name, code).
CREATE OR REPLACE FUNCTION MCB_LoadVendors() RETURNS TABLE (VendorID integer, CompanyName varchar, VendorCode varchar)
LANGUAGE sql STABLE AS $$ SELECT v.VendorID, v.CompanyName, v.VendorCode FROM Vendors v WHERE NOT v.IsDeleted ORDER BY v.CompanyName $$;

-- Vendor management search: "EXEC LoadSearchData_Vendors" -> the vendors with their contact data.
CREATE OR REPLACE FUNCTION LoadSearchData_Vendors() RETURNS SETOF APVendorRow
LANGUAGE sql STABLE AS $$ SELECT * FROM APVendorRow v WHERE NOT v.IsDeleted ORDER BY v.CompanyName $$;

-- frmSelectVendors (XML export): "LoadVendorsForXML" @wc (the form's filter on v: " AND (v.VendorID = 5 OR ...)" or "(1 = 1)")
-- -> three result sets handed over as cursors: the vendors (V), their contacts (V1) and their activity types (V2).
DROP FUNCTION IF EXISTS LoadVendorsForXML(text);
CREATE OR REPLACE FUNCTION LoadVendorsForXML(WhereClause text) RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
DECLARE w text := 'WHERE NOT v.IsDeleted ' || CASE WHEN ltrim(coalesce($1, '')) ILIKE 'and%' THEN $1 WHEN coalesce($1, '') = '' THEN '' ELSE 'AND ' || $1 END;
BEGIN
  RETURN NEXT tsql_open('loadvendorsforxml_v', 'SELECT v.* FROM APVendorRow v ' || w || ' ORDER BY v.CompanyName');
  RETURN NEXT tsql_open('loadvendorsforxml_c', 'SELECT c.* FROM VendorContacts c JOIN APVendorRow v ON v.VendorID = c.VendorID '
    || w || ' AND NOT c.IsDeleted ORDER BY c.VendorID, c.VContactID');
  RETURN NEXT tsql_open('loadvendorsforxml_a', 'SELECT l.LinkID AS VendorTypeID, l.VendorID, l.ActivityTypeID, t.ActivityType '
    || 'FROM LinkVendorToActivityType l JOIN VendorActivityTypes t ON t.ActivityTypeID = l.ActivityTypeID JOIN APVendorRow v ON v.VendorID = l.VendorID '
    || w || ' ORDER BY l.VendorID, l.LinkID');
END $$;

-- frmVendors, frmDXMain: "EXEC [CheckVendorUsage] <VendorID>" -> how many invoices and payments name the vendor.
CREATE OR REPLACE FUNCTION CheckVendorUsage(VendorID integer) RETURNS TABLE (UsageCount integer)
LANGUAGE sql STABLE AS $$
  SELECT ((SELECT count(*) FROM Invoices i WHERE i.PayeeType = 14 AND i.PayeeID = $1 AND NOT i.IsDeleted)
        + (SELECT count(*) FROM Payments p WHERE p.PayeeType = 14 AND p.PayeeID = $1 AND NOT p.IsDeleted))::integer
$$;

-- frmVendors: "[MergeVendor]" @OldVendorID, @NewVendorID, @UserID: the old vendor's invoices, payments
-- and assignments move to the new one, and the old one is deleted.
CREATE OR REPLACE FUNCTION MergeVendor(OldVendorID integer, NewVendorID integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Invoices SET PayeeID = $2 WHERE PayeeType = 14 AND PayeeID = $1;
  UPDATE Payments SET PayeeID = $2 WHERE PayeeType = 14 AND PayeeID = $1;
  UPDATE VendorAssignments a SET VendorID = $2 WHERE a.VendorID = $1
    AND NOT EXISTS (SELECT 1 FROM VendorAssignments b WHERE b.VendorID = $2 AND b.RefType = a.RefType AND b.RefID = a.RefID);
  DELETE FROM VendorAssignments WHERE VendorAssignments.VendorID = $1;
  UPDATE Vendors SET IsDeleted = true, ModifiedBy = $3, LastModified = LOCALTIMESTAMP WHERE Vendors.VendorID = $1;
$$;

-- frmVendors (remit to rental owner): "EXEC [SaveNewVendorAssignments] <VendorID>, <ClientID>" assigns the vendor to the association.
CREATE OR REPLACE FUNCTION SaveNewVendorAssignments(VendorID integer, ClientID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO VendorAssignments (VendorID, RefID, RefType) SELECT $1, $2, 1
  WHERE NOT EXISTS (SELECT 1 FROM VendorAssignments a WHERE a.VendorID = $1 AND a.RefType = 1 AND a.RefID = $2)
$$;

-- Vendor.Save, frmInvoiceEntry: "EXEC SetVendorAssignment <VendorID>, <ItemType>, <ItemID>, <state>"
-- (state 0 not assigned, 1 barred (DoNotAllow), 2 assigned); ItemType 1 a client.
CREATE OR REPLACE FUNCTION SetVendorAssignment(VendorID integer, ItemType integer, ItemID integer, AssignState integer) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM VendorAssignments a WHERE a.VendorID = $1 AND a.RefType = CASE WHEN $2 = 14 THEN 1 ELSE $2 END AND a.RefID = $3;
  INSERT INTO VendorAssignments (VendorID, RefType, RefID, DoNotAllow)
  SELECT $1, CASE WHEN $2 = 14 THEN 1 ELSE $2 END, $3, $4 = 1 WHERE coalesce($4, 0) <> 0;
$$;

-- Vendor.LoadAssignments: "EXEC LoadVendorAssignmentsByVendorID <VendorID>" -> VendorID, RefID, RefType, DoNotAllow.
CREATE OR REPLACE FUNCTION LoadVendorAssignmentsByVendorID(VendorID integer) RETURNS TABLE (VendorAssignmentID integer, VendorID integer, RefID integer,
  RefType integer, DoNotAllow boolean, VendorType integer, VendorTypeID integer, ClientName varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.VendorAssignmentID, a.VendorID, a.RefID, a.RefType, a.DoNotAllow, v.VendorType, v.VendorTypeID, c.ClientName
  FROM VendorAssignments a JOIN Vendors v ON v.VendorID = a.VendorID LEFT JOIN Clients c ON a.RefType = 1 AND c.ClientID = a.RefID
  WHERE a.VendorID = $1 ORDER BY a.VendorAssignmentID
$$;

-- Vendor.Save: "EXEC DeleteVendorToActivityTypes <VendorID>", then "EXEC InsertVendorToActivityType <VendorID>, <ActivityTypeID>".
CREATE OR REPLACE FUNCTION DeleteVendorToActivityTypes(VendorID integer) RETURNS void
LANGUAGE sql AS $$ DELETE FROM LinkVendorToActivityType l WHERE l.VendorID = $1 $$;
CREATE OR REPLACE FUNCTION InsertVendorToActivityType(VendorID integer, ActivityTypeID integer) RETURNS TABLE (NewID integer)
LANGUAGE sql AS $$ INSERT INTO LinkVendorToActivityType (VendorID, ActivityTypeID) VALUES ($1, $2) RETURNING LinkID $$;

-- Vendor, ucVendorInfo: "EXEC LoadVendorToActivityTypes <VendorID>" -> the vendor's activity types as VendorTypeID, VendorType.
DROP FUNCTION IF EXISTS LoadVendorToActivityTypes(integer);
CREATE OR REPLACE FUNCTION LoadVendorToActivityTypes(VendorID integer) RETURNS TABLE (VendorID integer, VendorTypeID integer, VendorType varchar)
LANGUAGE sql STABLE AS $$
  SELECT l.VendorID, l.ActivityTypeID, t.ActivityType FROM LinkVendorToActivityType l JOIN VendorActivityTypes t ON t.ActivityTypeID = l.ActivityTypeID
  WHERE l.VendorID = $1 ORDER BY t.ActivityType
$$;

-- ucVendorInfo, frmVendorReportOptions: "EXEC LoadVendorActivityTypes" -> the activity types as VendorTypeID, VendorType.
DROP FUNCTION IF EXISTS LoadVendorActivityTypes();
CREATE OR REPLACE FUNCTION LoadVendorActivityTypes() RETURNS TABLE (VendorTypeID integer, VendorType varchar)
LANGUAGE sql STABLE AS $$ SELECT t.ActivityTypeID, t.ActivityType FROM VendorActivityTypes t WHERE NOT t.IsDeleted ORDER BY t.ActivityType $$;

-- ucVendorInfo: "[SaveVendorActivityType]" @ActivityType, @UserID -> the new type's ID.
CREATE OR REPLACE FUNCTION SaveVendorActivityType(ActivityType text, UserID integer) RETURNS TABLE (NewID integer)
LANGUAGE sql AS $$ INSERT INTO VendorActivityTypes (ActivityType, CreatedBy) VALUES ($1, $2) RETURNING ActivityTypeID $$;

-- ucVendorInfo: "EXEC UpdateVendorActivityType <name>, <UserID>, <ActivityTypeID>" renames it -> rows changed.
CREATE OR REPLACE FUNCTION UpdateVendorActivityType(ActivityType text, UserID integer, ActivityTypeID integer) RETURNS TABLE (RowsChanged integer)
LANGUAGE sql AS $$
  WITH u AS (UPDATE VendorActivityTypes t SET ActivityType = $1 WHERE t.ActivityTypeID = $3 RETURNING 1) SELECT count(*)::integer FROM u
$$;

-- Vendor.LoadVendorNotes, ucVendorInfo: "EXEC LoadVendorNotes <VendorID>" -> the vendor's notes as SaveVendorNote writes them,
-- with their author's and category's names (VendorNote(dr)).
DROP FUNCTION IF EXISTS LoadVendorNotes(integer);
DROP FUNCTION IF EXISTS LoadVendorNote(integer);
CREATE OR REPLACE VIEW APVendorNoteRow AS
  SELECT n.*, trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, '')) AS Author, c.CategoryName AS Category
  FROM VendorNotes n LEFT JOIN Employees e ON e.EmployeeID = n.AuthorID LEFT JOIN NoteCategories c ON c.CategoryID = n.CategoryID;
CREATE OR REPLACE FUNCTION LoadVendorNotes(VendorID integer) RETURNS SETOF APVendorNoteRow
LANGUAGE sql STABLE AS $$ SELECT n.* FROM APVendorNoteRow n WHERE n.VendorID = $1 AND NOT n.IsDeleted ORDER BY n.NoteDate DESC, n.VendorNoteID DESC $$;

-- frmVendorNotes: "EXEC LoadVendorNote <NoteID>" -> the note.
CREATE OR REPLACE FUNCTION LoadVendorNote(NoteID integer) RETURNS SETOF APVendorNoteRow
LANGUAGE sql STABLE AS $$ SELECT n.* FROM APVendorNoteRow n WHERE n.VendorNoteID = $1 $$;

-- Vendor.LoadMailingMatrix: "EXEC LoadMailingMatrix <UserType>, <ID>" -> each kind of correspondence of that user type with
-- the vendor's choice of mail and email, or the defaults where none is set (MailingMatrixSetting(dr)).
DROP FUNCTION IF EXISTS LoadMailingMatrix(integer, integer);
CREATE OR REPLACE FUNCTION LoadMailingMatrix(UserType integer, RefID integer) RETURNS TABLE (MailingMatrixID integer, Correspondence varchar, Mail boolean,
  Email boolean, EnabledBitMask integer, DefaultBitMask integer, UserType integer, RefID integer, IsSet boolean)
LANGUAGE sql STABLE AS $$ SELECT * FROM LoadMailingMatrixItems($2, $1) $$;

-- Vendor.Load1099: "EXEC LoadVendor1099 <VendorID>" -> the vendor's 1099 adjustments.
CREATE OR REPLACE FUNCTION LoadVendor1099(VendorID integer) RETURNS TABLE (ID integer, VendorID integer, ClientID integer, ClientName varchar,
  Amount numeric, PostingDate timestamp, Description text, IsDeleted boolean)
LANGUAGE sql STABLE AS $$
  SELECT x.ID, x.VendorID, x.ClientID, c.ClientName, x.Amount, x.PostingDate, x.Description, x.IsDeleted
  FROM Vendor1099 x LEFT JOIN Clients c ON c.ClientID = x.ClientID WHERE x.VendorID = $1 AND NOT x.IsDeleted ORDER BY x.PostingDate
$$;

-- Vendor1099.Save: "SaveVendor1099" @ID, @VendorID, @ClientID, @Amount, @PostingDate, @Description, @IsDeleted, @UserID -> NewID.
CREATE OR REPLACE FUNCTION SaveVendor1099(ID integer, VendorID integer, ClientID integer, Amount numeric, PostingDate timestamp, Description text,
  IsDeleted boolean, UserID integer) RETURNS TABLE (NewID integer)
LANGUAGE plpgsql AS $$
DECLARE id_ integer := $1;
BEGIN
  IF coalesce(id_, 0) <= 0 THEN INSERT INTO Vendor1099 (VendorID, CreatedBy) VALUES ($2, $8) RETURNING Vendor1099.ID INTO id_; END IF;
  UPDATE Vendor1099 x SET VendorID = $2, ClientID = coalesce($3, 0), Amount = coalesce($4, 0), PostingDate = $5, Description = $6,
    IsDeleted = coalesce($7, false) WHERE x.ID = id_;
  RETURN QUERY SELECT id_;
END $$;

-- VendorContact.Save: "SaveVendorContact" with the contact's values -> NewID.
CREATE OR REPLACE FUNCTION SaveVendorContact(VContactID integer, VendorID integer, Name text, Title text, Phone text, Mobile text, Fax text, Email text,
  CUserID text, CPassword text, IsPrimary boolean, MaintenanceCompany boolean, HourlyRate numeric, UserID integer) RETURNS TABLE (NewID integer)
LANGUAGE plpgsql AS $$
DECLARE id_ integer := $1;
BEGIN
  IF coalesce(id_, 0) <= 0 THEN INSERT INTO VendorContacts (VendorID, CreatedBy) VALUES ($2, $14) RETURNING VendorContacts.VContactID INTO id_; END IF;
  UPDATE VendorContacts c SET VendorID = $2, Name = $3, Title = $4, Phone = $5, Mobile = $6, Fax = $7, Email = $8, UserID = $9, Password = $10,
    IsPrimary = coalesce($11, false), MaintenanceCompany = coalesce($12, false), HourlyRate = coalesce($13, 0) WHERE c.VContactID = id_;
  RETURN QUERY SELECT id_;
END $$;

-- VendorInsurance.Save: "SaveVendorInsurance" @InsuranceID, @VendorID, @InsuranceCompany, @PolicyNumber,
-- @ExpirationDate, @HoldPaymentsOnExpiration, @Type, @UserID -> NewID.
CREATE OR REPLACE FUNCTION SaveVendorInsurance(InsuranceID integer, VendorID integer, InsuranceCompany text, PolicyNumber text, ExpirationDate timestamp,
  HoldPaymentsOnExpiration boolean, Type integer, UserID integer) RETURNS TABLE (NewID integer)
LANGUAGE plpgsql AS $$
DECLARE id_ integer := $1;
BEGIN
  IF coalesce(id_, 0) <= 0 THEN INSERT INTO VendorInsurance (VendorID, CreatedBy) VALUES ($2, $8) RETURNING VendorInsurance.InsuranceID INTO id_; END IF;
  UPDATE VendorInsurance i SET VendorID = $2, InsuranceCompany = $3, PolicyNumber = $4, ExpirationDate = $5,
    HoldPaymentsOnExpiration = coalesce($6, false), Type = coalesce($7, 0), LastModified = LOCALTIMESTAMP WHERE i.InsuranceID = id_;
  RETURN QUERY SELECT id_;
END $$;

-- frmDXMain, frmInvoiceViewer: "EXEC [LoadAllVendorInsurance]" -> every policy with its vendor.
CREATE OR REPLACE FUNCTION LoadAllVendorInsurance() RETURNS TABLE (InsuranceID integer, VendorID integer, CompanyName varchar, InsuranceCompany varchar,
  PolicyNumber varchar, ExpirationDate timestamp, HoldPaymentsOnExpiration boolean, Type integer, InsuranceType varchar)
LANGUAGE sql STABLE AS $$
  SELECT vi.InsuranceID, vi.VendorID, v.CompanyName, vi.InsuranceCompany, vi.PolicyNumber, vi.ExpirationDate, vi.HoldPaymentsOnExpiration, vi.Type, t.InsuranceType
  FROM VendorInsurance vi JOIN Vendors v ON v.VendorID = vi.VendorID LEFT JOIN InsuranceTypes t ON t.InsuranceTypeID = vi.Type
  WHERE NOT vi.IsDeleted ORDER BY v.CompanyName, vi.ExpirationDate
$$;

-- FrmManageInsuranceTypes, frmInsuranceInfo: "EXEC LoadInsuranceTypes" -> InsuranceTypeID, InsuranceType.
CREATE OR REPLACE FUNCTION LoadInsuranceTypes() RETURNS TABLE (InsuranceTypeID integer, InsuranceType varchar)
LANGUAGE sql STABLE AS $$ SELECT t.InsuranceTypeID, t.InsuranceType FROM InsuranceTypes t WHERE NOT t.IsDeleted ORDER BY t.InsuranceType $$;

-- ucVendorInfo: "[GetVendorOpenInvoiceCount]" <VendorID> -> its invoices not voided and not fully paid.
CREATE OR REPLACE FUNCTION GetVendorOpenInvoiceCount(VendorID integer) RETURNS TABLE (OpenCount integer)
LANGUAGE sql STABLE AS $$
  SELECT count(*)::integer FROM Invoices i
  WHERE i.PayeeType = 14 AND i.PayeeID = $1 AND NOT i.Voided AND NOT i.IsDeleted AND (SELECT s.PaymentStatus FROM GetInvoicePaymentStatus(i.InvoiceID) s) < 2
$$;

-- ucVendorInfo: "CheckVendorClientInvoiceCount" @ClientID, @VendorID -> the vendor's invoices at the association.
CREATE OR REPLACE FUNCTION CheckVendorClientInvoiceCount(ClientID integer, VendorID integer) RETURNS TABLE (InvoiceCount integer)
LANGUAGE sql STABLE AS $$ SELECT count(*)::integer FROM Invoices i WHERE i.ClientID = $1 AND i.PayeeType = 14 AND i.PayeeID = $2 AND NOT i.IsDeleted $$;

-- ucVendorInfo: "[GetVendorCodeCount]" @VendorID, @VendorCode -> other vendors using that code.
CREATE OR REPLACE FUNCTION GetVendorCodeCount(VendorID integer, VendorCode text) RETURNS TABLE (CodeCount integer)
LANGUAGE sql STABLE AS $$ SELECT count(*)::integer FROM Vendors v WHERE lower(v.VendorCode) = lower($2) AND v.VendorID <> coalesce($1, 0) AND NOT v.IsDeleted $$;

-- ucVendorInfo: "[GetInvoicePaymentStatusesForVendor]" @VendorID -> InvoiceID and PaymentStatus of each invoice.
CREATE OR REPLACE FUNCTION GetInvoicePaymentStatusesForVendor(VendorID integer) RETURNS TABLE (InvoiceID integer, PaymentStatus integer)
LANGUAGE sql STABLE AS $$
  SELECT i.InvoiceID, (SELECT s.PaymentStatus FROM GetInvoicePaymentStatus(i.InvoiceID) s) FROM Invoices i
  WHERE i.PayeeType = 14 AND i.PayeeID = $1 AND NOT i.IsDeleted
$$;

-- ucVendorInfo: "EXEC [LoadInvoicesFromSinceDate] <PayeeType>, <PayeeID>, <from>, <UserID>, <corporate>" -> the payee's invoices since then.
CREATE OR REPLACE FUNCTION LoadInvoicesFromSinceDate(PayeeType integer, PayeeID integer, FromDate timestamp, UserID integer, Corporate integer) RETURNS SETOF APInvoiceRow
LANGUAGE sql STABLE AS $$
  SELECT r.* FROM ap_invoicerows(NULL) r WHERE r.PayeeType = $1 AND r.PayeeID = $2 AND (r.InvoiceDate >= $3 OR $3 IS NULL) ORDER BY r.InvoiceDate DESC
$$;

-- ucVendorInfo: "EXEC LoadVendorAccountingTypes" -> the vendor account types (VAcctTypeID); none kept beyond the plain one.
CREATE OR REPLACE FUNCTION LoadVendorAccountingTypes() RETURNS TABLE (VAcctTypeID integer, VAcctType varchar)
LANGUAGE sql STABLE AS $$ SELECT DISTINCT v.VAcctTypeID, ('Type ' || v.VAcctTypeID)::varchar FROM Vendors v ORDER BY 1 $$;

-- ===== Vendor credits and other payees =====

-- A vendor credit as VendorCreditMemo(dr) and frmVendorCredits read it: what was applied and what is open.
CREATE OR REPLACE FUNCTION ap_vendorcreditrows() RETURNS TABLE (VendorCreditID integer, ClientID integer, ClientName varchar, PayeeType integer,
  PayeeID integer, VendorID integer, PayeeName varchar, CompanyName varchar, Description text, RefNumber varchar, Amount numeric, AppliedAmount numeric,
  OpenBalance numeric, PostToGLDate timestamp, PostToGL boolean, EntryDate timestamp, CreditGLAccountID integer, DebitGLAccountID integer,
  ExpenseGLAccount text, GLTransactionID integer, CostCenterID integer, Is1099Item boolean, APBasis integer)
LANGUAGE sql STABLE AS $$
  SELECT m.VendorCreditID, m.ClientID, c.ClientName, m.PayeeType, m.PayeeID, m.PayeeID, ap_payeename(m.PayeeType, m.PayeeID), ap_payeename(m.PayeeType, m.PayeeID),
    m.Description, m.RefNumber, m.Amount, coalesce(x.Applied, 0), m.Amount - coalesce(x.Applied, 0), m.PostToGLDate, m.PostToGL, m.EntryDate,
    m.CreditGLAccountID, m.DebitGLAccountID, a.AccountNumber || ' - ' || a.AccountName, m.GLTransactionID, m.CostCenterID, m.Is1099Item, coalesce(c.APBasis, 0)
  FROM VendorCreditMemos m LEFT JOIN Clients c ON c.ClientID = m.ClientID LEFT JOIN Accounts a ON a.AccountID = m.CreditGLAccountID
  LEFT JOIN LATERAL (SELECT sum(v.AppliedAmount) AS Applied FROM VendorCreditApplications v WHERE v.VendorCreditID = m.VendorCreditID AND NOT v.IsDeleted) x ON true
  WHERE NOT m.IsDeleted
$$;
CREATE OR REPLACE VIEW APVendorCreditRow AS SELECT * FROM ap_vendorcreditrows() WHERE false;

-- VendorCreditMemo.Save: "[SaveVendorCreditMemo]" with the credit's values -> NewID.
CREATE OR REPLACE FUNCTION SaveVendorCreditMemo(VendorCreditID integer, ClientID integer, PayeeType integer, PayeeID integer, Description text,
  RefNumber text, Amount numeric, PostToGLDate timestamp, PostToGL boolean, EntryDate timestamp, GLExpenseAccount integer, GLDebitAccount integer,
  GLTransactionID integer, CostCenterID integer, Is1099Item boolean, VoidGLTransactionID integer, IsDeleted boolean, UserID integer)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
DECLARE id_ integer := $1;
BEGIN
  IF coalesce(id_, 0) <= 0 THEN INSERT INTO VendorCreditMemos (ClientID, CreatedBy) VALUES ($2, $18) RETURNING VendorCreditMemos.VendorCreditID INTO id_; END IF;
  UPDATE VendorCreditMemos m SET ClientID = $2, PayeeType = coalesce($3, 0), PayeeID = coalesce($4, 0), Description = $5, RefNumber = $6,
    Amount = coalesce($7, 0), PostToGLDate = $8, PostToGL = coalesce($9, false), EntryDate = $10, CreditGLAccountID = coalesce($11, 0),
    DebitGLAccountID = coalesce($12, 0), GLTransactionID = coalesce($13, 0), CostCenterID = coalesce($14, 0), Is1099Item = coalesce($15, false),
    VoidGLTransactionID = coalesce($16, 0), IsDeleted = coalesce($17, false)
  WHERE m.VendorCreditID = id_;
  RETURN QUERY SELECT id_;
END $$;

-- VendorCreditApplication.Save: "[SaveVendorCreditApplication]" @VendorCreditItemID, @VendorCreditID,
-- @InvoiceID, @InvoiceLineItemID, @AppliedAmount, @IsDeleted, @UserID -> NewID.
CREATE OR REPLACE FUNCTION SaveVendorCreditApplication(VendorCreditItemID integer, VendorCreditID integer, InvoiceID integer, InvoiceLineItemID integer,
  AppliedAmount numeric, IsDeleted boolean, UserID integer) RETURNS TABLE (NewID integer)
LANGUAGE plpgsql AS $$
DECLARE id_ integer := $1;
BEGIN
  IF coalesce(id_, 0) <= 0 THEN INSERT INTO VendorCreditApplications (VendorCreditID, CreatedBy) VALUES ($2, $7) RETURNING VendorCreditApplications.VendorCreditItemID INTO id_; END IF;
  UPDATE VendorCreditApplications v SET VendorCreditID = $2, InvoiceID = coalesce($3, 0), InvoiceLineItemID = coalesce($4, 0),
    AppliedAmount = coalesce($5, 0), IsDeleted = coalesce($6, false), ModifiedBy = $7, LastModified = LOCALTIMESTAMP
  WHERE v.VendorCreditItemID = id_;
  RETURN QUERY SELECT id_;
END $$;

-- frmVendorCredits: "[LoadAllVendorInvoiceCredits]" @UserID -> every vendor credit.
CREATE OR REPLACE FUNCTION LoadAllVendorInvoiceCredits(UserID integer) RETURNS SETOF APVendorCreditRow
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_vendorcreditrows() ORDER BY EntryDate DESC, VendorCreditID DESC $$;

-- frmVendorCredits, invoice entry: "[LoadSpecificVendorInvoiceCredits]" @ClientID, @PayeeID, @PayeeType -> that payee's credits there.
CREATE OR REPLACE FUNCTION LoadSpecificVendorInvoiceCredits(ClientID integer, PayeeID integer, PayeeType integer) RETURNS SETOF APVendorCreditRow
LANGUAGE sql STABLE AS $$
  SELECT * FROM ap_vendorcreditrows() r WHERE r.ClientID = $1 AND r.PayeeID = $2 AND r.PayeeType = $3 ORDER BY r.EntryDate, r.VendorCreditID
$$;

-- InvoiceLineItem.VendorCreditLineItemApplication: "[LoadVendorInvoiceCreditDetail]" @InvoiceLineItemID -> the credit applied to the line.
CREATE OR REPLACE FUNCTION LoadVendorInvoiceCreditDetail(InvoiceLineItemID integer) RETURNS SETOF VendorCreditApplications
LANGUAGE sql STABLE AS $$ SELECT v.* FROM VendorCreditApplications v WHERE v.InvoiceLineItemID = $1 AND NOT v.IsDeleted ORDER BY v.VendorCreditItemID $$;

-- A payee that is neither vendor nor homeowner, as the payee lists read it.
CREATE OR REPLACE FUNCTION ap_otherpayeerows() RETURNS TABLE (PayeeID integer, ClientID integer, ClientName varchar, PayeeName varchar, Name varchar,
  Address1 varchar, Address2 varchar, City varchar, State varchar, Zip varchar, Country varchar, PayeeType integer)
LANGUAGE sql STABLE AS $$
  SELECT o.PayeeID, o.ClientID, c.ClientName, o.PayeeName, o.PayeeName, o.Address1, o.Address2, o.City, o.State, o.Zip, o.Country, 402
  FROM OtherPayees o LEFT JOIN Clients c ON c.ClientID = o.ClientID WHERE NOT o.IsDeleted
$$;

-- frmVendors, frmVendorCredits, frmCDVendorClientAccountNumbers: "EXEC LoadAllOtherPayees" -> every other payee.
CREATE OR REPLACE FUNCTION LoadAllOtherPayees() RETURNS TABLE (PayeeID integer, ClientID integer, ClientName varchar, PayeeName varchar, Name varchar,
  Address1 varchar, Address2 varchar, City varchar, State varchar, Zip varchar, Country varchar, PayeeType integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_otherpayeerows() ORDER BY PayeeName $$;

-- frmInvoiceEntry, frmVendorCredit: "EXEC LoadOtherPayees <ClientID>, 1" -> the association's other payees (and the shared ones).
CREATE OR REPLACE FUNCTION LoadOtherPayees(ClientID integer, IncludeShared integer) RETURNS TABLE (PayeeID integer, ClientID integer, ClientName varchar,
  PayeeName varchar, Name varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, Zip varchar, Country varchar, PayeeType integer)
LANGUAGE sql STABLE AS $$
  SELECT * FROM ap_otherpayeerows() o WHERE o.ClientID = $1 OR (coalesce($2, 0) <> 0 AND o.ClientID = 0) ORDER BY o.PayeeName
$$;

-- Payee.Save, 060, 082: "SaveOtherPayee" @PayeeID, @PayeeType, @PayeeName, @ClientID, @Address1, @Address2,
-- @City, @State, @Zip, @Country, @UserID, @IsDeleted -> NewID.
CREATE OR REPLACE FUNCTION SaveOtherPayee(PayeeID integer, PayeeType integer, PayeeName text, ClientID integer, Address1 text, Address2 text,
  City text, State text, Zip text, Country text, UserID integer, IsDeleted boolean) RETURNS TABLE (NewID integer)
LANGUAGE plpgsql AS $$
DECLARE id_ integer := $1;
BEGIN
  IF coalesce(id_, 0) <= 0 THEN INSERT INTO OtherPayees (ClientID, CreatedBy) VALUES (coalesce($4, 0), $11) RETURNING OtherPayees.PayeeID INTO id_; END IF;
  UPDATE OtherPayees o SET PayeeName = $3, ClientID = coalesce($4, 0), Address1 = $5, Address2 = $6, City = $7, State = $8, Zip = $9, Country = $10,
    IsDeleted = coalesce($12, false) WHERE o.PayeeID = id_;
  RETURN QUERY SELECT id_;
END $$;

-- frmInvoiceEntry: "EXEC [LoadAPHomeowners] <ClientID>" -> the association's homeowner accounts as payees.
CREATE OR REPLACE FUNCTION LoadAPHomeowners(ClientID integer) RETURNS TABLE (UnitAccountID integer, PayeeID integer, PayeeName varchar, AccountNumber varchar,
  Address1 varchar, UnitNumber varchar)
LANGUAGE sql STABLE AS $$
  SELECT ua.UnitAccountID, ua.UnitAccountID, ap_payeename(13, ua.UnitAccountID), ua.AccountNumber, u.Address1, u.UnitNumber::varchar
  FROM UnitAccounts ua JOIN Units u ON u.UnitID = ua.UnitID WHERE ua.ClientID = $1 ORDER BY ua.AccountNumber
$$;

-- ===== Memorized and recurring invoices =====

-- frmRecurringInvoices, frmMemorizedInvoices: "EXEC LoadAllRecurringInvoices '<criteria>'": the caller hands
-- the filter as SQL text (" AND (i.ClientID = 1 OR ...)", categories, last used, schedule), which runs
-- against the recurring invoices i; T-SQL's ISNULL and dbo. in it are read as PostgreSQL's. Each row is the invoice
-- as Invoice(dr) reads it (APInvoiceRow), then the grid's columns.
DROP FUNCTION IF EXISTS LoadAllRecurringInvoices(text);
CREATE OR REPLACE VIEW APRecurringInvoiceRow AS SELECT r.*, false AS IsRentalClient, ''::text AS PayeeTypeName, ''::varchar AS Payee,
  0 AS CategoryID, ''::varchar AS Category, 0::numeric AS InvoiceTotal FROM ap_invoicerows(NULL) r WHERE false;
CREATE OR REPLACE FUNCTION LoadAllRecurringInvoices(Criteria text) RETURNS SETOF APRecurringInvoiceRow
LANGUAGE plpgsql STABLE AS $$
BEGIN
  RETURN QUERY EXECUTE
    'SELECT r.*, false,
       CASE i.PayeeType WHEN 14 THEN ''Vendor'' WHEN 402 THEN ''Other Payee'' WHEN 13 THEN ''Homeowner'' ELSE ''Employee'' END,
       ap_payeename(i.PayeeType, i.PayeeID), i.RecInvCategoryID, rc.Category, i.Amount
     FROM Invoices i JOIN ap_invoicerows(NULL) r ON r.InvoiceID = i.InvoiceID LEFT JOIN Clients c ON c.ClientID = i.ClientID
     LEFT JOIN RecurringInvoiceCategories rc ON rc.CategoryID = i.RecInvCategoryID
     WHERE i.Recurring AND NOT i.IsDeleted AND NOT i.Voided '
    || replace(replace(coalesce($1, ''), 'ISNULL(', 'coalesce('), 'dbo.', '')
    || ' ORDER BY c.ClientName, i.RecurringDescription';
END $$;

-- frmMemorizedInvoices: "EXEC GetRecurringInvoicesByUser <UserID>" -> the memorized invoices (as invoices).
CREATE OR REPLACE FUNCTION GetRecurringInvoicesByUser(UserID integer) RETURNS SETOF APInvoiceRow
LANGUAGE sql STABLE AS $$ SELECT r.* FROM ap_invoicerows(NULL) r WHERE r.Recurring AND NOT r.Voided ORDER BY r.ClientName, r.RecurringDescription $$;

-- frmInvoiceEntry (memorized invoice picker): "EXEC FindRecurringInvoices <ClientID>, <PayeeType>, <PayeeID>".
CREATE OR REPLACE FUNCTION FindRecurringInvoices(ClientID integer, PayeeType integer, PayeeID integer) RETURNS SETOF APInvoiceRow
LANGUAGE sql STABLE AS $$
  SELECT r.* FROM ap_invoicerows(NULL) r WHERE r.Recurring AND NOT r.Voided AND r.ClientID = $1 AND r.PayeeType = $2 AND r.PayeeID = $3
  ORDER BY r.RecurringDescription
$$;

-- 060: "[GetRecurrenceByInvoiceID]" @InvoiceID -> the invoice's schedule.
CREATE OR REPLACE FUNCTION GetRecurrenceByInvoiceID(InvoiceID integer) RETURNS TABLE (InvoiceID integer, Recurring boolean, UsePrevAmounts boolean,
  RecInvCategoryID integer, SchFrequency integer, SchStartDate timestamp, SchEndType integer, SchEndDate timestamp, RecurringDescription varchar)
LANGUAGE sql STABLE AS $$
  SELECT i.InvoiceID, i.Recurring, i.UsePrevAmounts, i.RecInvCategoryID, i.SchFrequency, i.SchStartDate, i.SchEndType, i.SchEndDate, i.RecurringDescription
  FROM Invoices i WHERE i.InvoiceID = $1
$$;

-- 060 SaveRecurrenceCategory: "[SaveRecurrenceCategory]" @out_CategoryID (in/out), @in_CategoryName -> out_CategoryID.
CREATE OR REPLACE FUNCTION SaveRecurrenceCategory(CategoryID integer, CategoryName text) RETURNS TABLE (out_CategoryID integer)
LANGUAGE plpgsql AS $$
DECLARE id_ integer := $1;
BEGIN
  IF coalesce(id_, 0) <= 0 THEN
    INSERT INTO RecurringInvoiceCategories (Category) VALUES ($2) RETURNING RecurringInvoiceCategories.CategoryID INTO id_;
  ELSE
    UPDATE RecurringInvoiceCategories c SET Category = $2 WHERE c.CategoryID = id_;
  END IF;
  RETURN QUERY SELECT id_;
END $$;

-- 060 SaveRecurrence (frmMemorizedInvoices): "[SaveRecurrence]" name, category, invoice, frequency, start, end,
-- use amounts, auto pay, deleted, user, @out_RecurrenceID (in/out) -> out_RecurrenceID.
CREATE OR REPLACE FUNCTION SaveRecurrence(RecurrenceName text, CategoryID integer, InvoiceID integer, Frequency integer, StartDate timestamp,
  EndDate timestamp, UseAmounts boolean, AutoPay boolean, IsDeleted boolean, UserID integer, RecurrenceID integer) RETURNS TABLE (out_RecurrenceID integer)
LANGUAGE plpgsql AS $$
DECLARE id_ integer := $11;
BEGIN
  IF coalesce(id_, 0) <= 0 THEN INSERT INTO Recurrence (CreatedBy) VALUES ($10) RETURNING Recurrence.RecurrenceID INTO id_; END IF;
  UPDATE Recurrence r SET RecurrenceName = $1, CategoryID = coalesce($2, 0), InvoiceID = coalesce($3, 0), Frequency = coalesce($4, 0), StartDate = $5,
    EndDate = $6, UseAmounts = coalesce($7, false), AutoPay = coalesce($8, false), IsDeleted = coalesce($9, false), ModifiedBy = $10, LastModified = LOCALTIMESTAMP
  WHERE r.RecurrenceID = id_;
  UPDATE Invoices i SET Recurring = NOT coalesce($9, false), RecurringDescription = $1, RecInvCategoryID = coalesce($2, 0), SchFrequency = coalesce($4, 0),
    SchStartDate = $5, SchEndDate = $6, UsePrevAmounts = coalesce($7, false)
  WHERE i.InvoiceID = $3;
  RETURN QUERY SELECT id_;
END $$;

-- 060 SaveInvoiceRecurrence: @out_InvoiceRecurrenceID, @in_RecurrenceID, @in_InvoiceID, @in_AutoPaid, @in_IsDeleted,
-- @in_UserID: links an invoice made from a memorized one -> out_InvoiceRecurrenceID.
CREATE OR REPLACE FUNCTION SaveInvoiceRecurrence(RecurrenceID integer, InvoiceID integer, AutoPaid boolean, IsDeleted boolean, UserID integer)
RETURNS TABLE (out_InvoiceRecurrenceID integer)
LANGUAGE sql AS $$
  INSERT INTO InvoiceRecurrence (RecurrenceID, InvoiceID, AutoPaid, IsDeleted, CreatedBy) VALUES ($1, $2, coalesce($3, false), coalesce($4, false), $5)
  RETURNING InvoiceRecurrenceID
$$;

-- ===== The invoice viewer, the entry form's lists, check printing =====

-- frmInvoiceViewer: the invoices with the viewer's extra columns (status, creator, what remains to pay); the columns the viewer
-- adds itself (Selected, StatusString, Amount, BankBalance, InsurancePaymentHold, PaymentType, CreatedByName) it fills from these.
DROP VIEW IF EXISTS APInvoiceViewerRow CASCADE;
CREATE VIEW APInvoiceViewerRow AS
  SELECT r.InvoiceID, r.ClientID, r.ClientName, r.PayeeType, r.PayeeID, r.PayeeName, r.InvoiceNumber, r.PONumber,
    r.AcctTermID, r.PaymentTypeID, r.ManualCheckNumber, r.ManualPaymentDate, r.CombinePayments, r.PaymentGLAccountID,
    r.PaymentCCID, r.VendorNotes, r.InvoiceDate, r.DueDate, r.DateCreated, r.LastModified, r.Received,
    r.ReceivedDate, r.Validated, r.ValidatedDate, r.OnHold, r.OnHoldDate, r.APApproved, r.APApprovedDate,
    r.MgrApproved, r.MgrApprovedDate, r.BoardApproved, r.BoardApprovedDate, r.ReadyToPay, r.ReadyToPayDate,
    r.Rejected, r.RejectedDate, r.RejectedBy, r.RejectedByName, r.RejectedReason, r.APPosted, r.APBasis,
    r.PostingDate, r.Voided, r.VoidDate, r.VoidGLTransactionID, r.ChangeInvoiceID, r.Refund, r.Recurring,
    r.UsePrevAmounts, r.RecInvCategoryID, r.SchFrequency, r.SchStartDate, r.SchEndType, r.SchEndDate,
    r.RecurringDescription, r.APGLAccountID, r.RentalRemit, r.GLTransactionID, r.PaymentDate, r.PaymentCheckNumber,
    r.PaymentAmount, r.RefNum, r.AmountPaid, r.RemainingAmount, r.RejectedByRefType,
    r.Amount AS InvoiceAmount, r.PaymentGLAccountID AS BankAccountID,
    CASE WHEN r.Voided THEN 11 WHEN r.AmountPaid > r.Amount THEN 14 WHEN r.AmountPaid > 0 AND r.AmountPaid = r.Amount THEN 13 WHEN r.AmountPaid > 0 THEN 12
         WHEN r.Rejected THEN 10 WHEN r.OnHold THEN 4 WHEN r.ReadyToPay THEN 9 WHEN r.BoardApproved THEN 8 WHEN r.MgrApproved THEN 7 WHEN r.APApproved THEN 6
         WHEN r.APPosted THEN 5 WHEN r.Validated THEN 3 WHEN r.Received THEN 2 ELSE 1 END AS Status,
    CASE WHEN r.BoardApproved THEN 1 ELSE 0 END AS BoardApproval, CASE WHEN r.MgrApproved THEN 1 ELSE 0 END AS MgrApproval,
    coalesce(v.InsuranceExempt, false) AS InsuranceExempt, vi.InsuranceID, vi.ExpirationDate, coalesce(vi.HoldPaymentsOnExpiration, false) AS HoldPaymentsOnExpiration,
    NULL::varchar AS CheckPayeeName, trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, '')) AS CreatedBy, NULL::text AS PaymentProviderStatus, NULL::timestamp AS ProviderStatusDate,
    r.RemainingAmount AS RemainingBalance
  FROM ap_invoicerows(NULL) r
  LEFT JOIN Invoices i ON i.InvoiceID = r.InvoiceID LEFT JOIN Employees e ON e.EmployeeID = i.CreatedBy
  LEFT JOIN Vendors v ON r.PayeeType = 14 AND v.VendorID = r.PayeeID
  LEFT JOIN LATERAL (SELECT x.InsuranceID, x.ExpirationDate, x.HoldPaymentsOnExpiration FROM VendorInsurance x
                     WHERE r.PayeeType = 14 AND x.VendorID = r.PayeeID AND NOT x.IsDeleted ORDER BY x.ExpirationDate DESC LIMIT 1) vi ON true;

-- frmInvoiceViewer: "EXEC LoadReadyToPayInvoicesByUser2 <type>, <id>, <filter>, <date>, <by type>, <types>, <UserID>[, <since days>]"
-- (type 1 with id: one association; else all; filter: the viewer's InvoiceStatuses, 0 all unpaid, 9 ready to pay (also
-- partly paid), 15/16/17 awaiting AP, manager, board approval, 18 all; invoices dated on or after the date).
CREATE OR REPLACE FUNCTION LoadReadyToPayInvoicesByUser2(RefType integer, RefID integer, Filter integer, InvDate timestamp, FilterByType integer,
  FilterTypes text, UserID integer, SinceDays integer DEFAULT 0) RETURNS SETOF APInvoiceViewerRow
LANGUAGE sql STABLE AS $$
  SELECT * FROM APInvoiceViewerRow r
  WHERE (coalesce($2, 0) = 0 OR $1 <> 1 OR r.ClientID = $2) AND ($4 IS NULL OR r.InvoiceDate >= $4)
    AND CASE coalesce($3, 0) WHEN 18 THEN true WHEN 0 THEN r.Status NOT IN (11, 13, 14)
          WHEN 9 THEN r.ReadyToPay AND r.Status IN (9, 12)
          WHEN 15 THEN r.Status NOT IN (4, 10, 11, 13, 14) AND NOT r.APApproved
          WHEN 16 THEN r.Status NOT IN (4, 10, 11, 13, 14) AND NOT r.MgrApproved
          WHEN 17 THEN r.Status NOT IN (4, 10, 11, 13, 14) AND NOT r.BoardApproved ELSE r.Status = $3 END
    AND (coalesce($8, 0) = 0 OR r.InvoiceDate >= LOCALTIMESTAMP - make_interval(days => $8))
  ORDER BY r.ClientName, r.DueDate, r.InvoiceID
$$;

-- frmInvoiceViewer: "EXEC [DIAG_GetPaidInvoiceThatArentGLPosted]" / "...ByDate" @BaseDate -> paid invoices not posted to the GL.
CREATE OR REPLACE FUNCTION DIAG_GetPaidInvoiceThatArentGLPosted() RETURNS SETOF APInvoiceRow
LANGUAGE sql STABLE AS $$
  SELECT r.* FROM ap_invoicerows(NULL) r WHERE NOT r.APPosted AND r.APBasis = 1 AND NOT r.Voided
    AND EXISTS (SELECT 1 FROM LinkInvoiceToPayment k JOIN Payments p ON p.PaymentID = k.PaymentID WHERE k.InvoiceID = r.InvoiceID AND NOT k.IsDeleted AND NOT p.Voided)
$$;
CREATE OR REPLACE FUNCTION DIAG_GetPaidInvoiceThatArentGLPostedByDate(BaseDate timestamp) RETURNS SETOF APInvoiceRow
LANGUAGE sql STABLE AS $$ SELECT r.* FROM DIAG_GetPaidInvoiceThatArentGLPosted() r WHERE r.InvoiceDate >= $1 $$;

-- frmInvoiceViewer: "[GetInvoiceAmount]" @InvoiceID -> Amount and RemainingBalance.
CREATE OR REPLACE FUNCTION GetInvoiceAmount(InvoiceID integer) RETURNS TABLE (Amount numeric, RemainingBalance numeric)
LANGUAGE sql STABLE AS $$
  SELECT i.Amount, i.Amount - coalesce((SELECT sum(ap.Amount) FROM AppliedPaymentsAP ap JOIN Payments p ON p.PaymentID = ap.PaymentID
                                        WHERE ap.InvoiceID = i.InvoiceID AND NOT ap.IsDeleted AND NOT p.Voided), 0)
  FROM Invoices i WHERE i.InvoiceID = $1
$$;

-- frmInvoiceViewer: "EXEC InvoiceIsOKToPay <InvoiceID>" -> true when it may be paid (not voided, on hold or already paid).
DROP FUNCTION IF EXISTS InvoiceIsOKToPay(integer);
CREATE OR REPLACE FUNCTION InvoiceIsOKToPay(InvoiceID integer) RETURNS TABLE (OKToPay boolean)
LANGUAGE sql STABLE AS $$
  SELECT NOT (i.Voided OR i.OnHold OR (SELECT s.PaymentStatus FROM GetInvoicePaymentStatus(i.InvoiceID) s) >= 2) FROM Invoices i WHERE i.InvoiceID = $1
$$;

-- frmInvoiceViewer, 040, 004, frmReconciliation...: "EXEC GetAccountBalance <ClientID>, <AccountID>" -> the GL balance.
CREATE OR REPLACE FUNCTION GetAccountBalance(ClientID integer, AccountID integer) RETURNS TABLE (Balance numeric)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END), 0) FROM GeneralLedger g
  WHERE g.AccountID = $2 AND (coalesce($1, 0) = 0 OR g.ClientID = $1) AND NOT g.IsDeleted
$$;

-- The association's GL accounts as the invoice entry lists read them (Budgeted: a budget line exists).
CREATE OR REPLACE FUNCTION ap_glaccounts(ClientID integer, Kind integer) RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar,
  AccountName varchar, DisplayName text, AccountTypeID integer, Budgeted boolean, IsBankLink boolean, BankID integer)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.ClientID, a.AccountNumber, a.AccountName, a.AccountNumber || ' - ' || a.AccountName, a.AccountTypeID, false, a.IsBankLink, a.BankID
  FROM Accounts a JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  WHERE a.ClientID = $1 AND NOT a.IsDeleted AND NOT a.Inactive
    AND ($2 = 0 OR ($2 = 1 AND t.AccountType ILIKE '%expense%') OR ($2 = 2 AND t.AccountType ILIKE '%income%') OR ($2 = 3 AND a.IsBankLink))
  ORDER BY a.AccountNumber
$$;

-- frmInvoiceEntry, frmVendorCredit, frmReclassExpense: "EXEC LoadAllGLAccounts <ClientID>" / LoadExpenseGLAccounts / LoadIncomeGLAccounts.
CREATE OR REPLACE FUNCTION LoadAllGLAccounts(ClientID integer) RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar,
  AccountName varchar, DisplayName text, AccountTypeID integer, Budgeted boolean, IsBankLink boolean, BankID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_glaccounts($1, 0) $$;
CREATE OR REPLACE FUNCTION LoadExpenseGLAccounts(ClientID integer) RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar,
  AccountName varchar, DisplayName text, AccountTypeID integer, Budgeted boolean, IsBankLink boolean, BankID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_glaccounts($1, 1) $$;
CREATE OR REPLACE FUNCTION LoadIncomeGLAccounts(ClientID integer) RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar,
  AccountName varchar, DisplayName text, AccountTypeID integer, Budgeted boolean, IsBankLink boolean, BankID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_glaccounts($1, 2) $$;

-- Alerts, frmReconciliation, frmPostingCode, frmVendorCredit...: "EXEC LoadChartOfAccountsShort <ClientID>".
CREATE OR REPLACE FUNCTION LoadChartOfAccountsShort(ClientID integer) RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar,
  AccountName varchar, DisplayName text, AccountTypeID integer, Budgeted boolean, IsBankLink boolean, BankID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_glaccounts($1, 0) $$;

-- frmPaymentViewer: "EXEC LoadClientPaymentAccounts <ClientID>" -> the bank accounts payments come from.
CREATE OR REPLACE FUNCTION LoadClientPaymentAccounts(ClientID integer) RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar,
  AccountName varchar, DisplayName text, AccountTypeID integer, Budgeted boolean, IsBankLink boolean, BankID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_glaccounts($1, 3) $$;

-- frmInvoiceEntry: "EXEC [LoadInvoicePaymentGLAccountsAI] <ClientID>, 1" -> the bank accounts an invoice is paid from.
-- AccountDisplayName, the bank's UseAdvancedIntegration and the account's Inactive as the form reads them.
DROP FUNCTION IF EXISTS LoadInvoicePaymentGLAccountsAI(integer, integer);
CREATE OR REPLACE FUNCTION LoadInvoicePaymentGLAccountsAI(ClientID integer, Active integer) RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar,
  AccountName varchar, AccountDisplayName text, AccountTypeID integer, Budgeted boolean, IsBankLink boolean, BankID integer,
  UseAdvancedIntegration integer, Inactive boolean)
LANGUAGE sql STABLE AS $$
  SELECT g.*, coalesce(b.UseAdvancedIntegration, 0), a.Inactive FROM ap_glaccounts($1, 3) g JOIN Accounts a ON a.AccountID = g.AccountID
  LEFT JOIN Banks b ON b.BankID = g.BankID
$$;

-- frmAPPaymentAccounts: "[LoadAllPaymentGLAccounts]" (no arguments) -> every association's bank accounts.
DROP FUNCTION IF EXISTS LoadAllPaymentGLAccounts(integer);
CREATE OR REPLACE FUNCTION LoadAllPaymentGLAccounts() RETURNS TABLE (ClientID integer, ClientName varchar, AccountID integer,
  AccountNumber varchar, AccountName varchar, AccountDisplayName text)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName, a.AccountID, a.AccountNumber, a.AccountName, a.AccountNumber || ' - ' || a.AccountName
  FROM Accounts a JOIN Clients c ON c.ClientID = a.ClientID WHERE a.IsBankLink AND NOT a.IsDeleted ORDER BY c.ClientName, a.AccountNumber
$$;

-- frmAPPaymentAccounts: "[LoadDefaultAPAccounts]" -> each association's default AP payment account (DefaultGLAccountID).
DROP FUNCTION IF EXISTS LoadDefaultAPAccounts();
CREATE OR REPLACE FUNCTION LoadDefaultAPAccounts() RETURNS TABLE (ClientID integer, ClientName varchar, DefaultGLAccountID integer)
LANGUAGE sql STABLE AS $$ SELECT c.ClientID, c.ClientName, c.DefaultGLAccountID FROM Clients c ORDER BY c.ClientName $$;

-- frmAPPaymentAccounts: "EXEC [SaveDefaultAPAccount] <ClientID>, <AccountID>".
CREATE OR REPLACE FUNCTION SaveDefaultAPAccount(ClientID integer, AccountID integer) RETURNS void
LANGUAGE sql AS $$ UPDATE Clients SET DefaultGLAccountID = coalesce($2, 0) WHERE Clients.ClientID = $1 $$;

-- frmInvoiceEntry, Budgeting, Employee: "EXEC LoadAssignedCostCenters <ClientID>, <EmployeeID>" -> the cost
-- centers the employee is assigned to there (all when the employee is not assigned by cost center).
CREATE OR REPLACE FUNCTION LoadAssignedCostCenters(ClientID integer, EmployeeID integer) RETURNS TABLE (CostCenterID integer, CostCenterNumber integer,
  CostCenterName varchar, AssignByCostCenters boolean)
LANGUAGE sql STABLE AS $$
  SELECT cc.CostCenterID, cc.CostCenterNumber, cc.CostCenterName, coalesce(e.AssignByCostCenters, false)
  FROM CostCenters cc LEFT JOIN Employees e ON e.EmployeeID = $2
  WHERE cc.ClientID = $1 AND NOT cc.IsDeleted
    AND (NOT coalesce(e.AssignByCostCenters, false) OR EXISTS (SELECT 1 FROM LinkUserToCostCenter l WHERE l.CostCenterID = cc.CostCenterID AND l.EmployeeID = $2))
  ORDER BY cc.CostCenterNumber
$$;

-- frmInvoiceEntry, 060: "EXEC LoadVendorCodeClientLinks <VendorID>, <ClientID>" -> the vendor's line item codes the association books
-- (SaveVendorCodeDetails), each with its description, expense account and cost center (VendorCodeClientSetting).
DROP FUNCTION IF EXISTS LoadVendorCodeClientLinks(integer, integer);
CREATE OR REPLACE FUNCTION LoadVendorCodeClientLinks(VendorID integer, ClientID integer) RETURNS TABLE (VendorCodeID integer, VendorID integer,
  ClientID integer, VendorCode varchar, Description varchar, LinkID integer, ExpenseGLAccountID integer, ExpenseGLAccount text, CostCenterID integer,
  CostCenter varchar)
LANGUAGE sql STABLE AS $$
  SELECT d.VendorCodeID, d.VendorID, d.ClientID, d.Code, d.Description, d.VendorCodeID, d.ExpenseGLAccountID, a.AccountNumber || ' - ' || a.AccountName,
    d.CostCenterID, c.CostCenterName
  FROM VendorCodeDetails d LEFT JOIN Accounts a ON a.AccountID = d.ExpenseGLAccountID LEFT JOIN CostCenters c ON c.CostCenterID = d.CostCenterID
  WHERE d.VendorID = $1 AND d.ClientID = $2 ORDER BY d.Code
$$;

-- frmInvoiceEntry (rental remittance): "EXEC [LoadRentalAPPostingCodes] <ClientID>" -> the charge posting codes.
CREATE OR REPLACE FUNCTION LoadRentalAPPostingCodes(ClientID integer) RETURNS SETOF PostingCodes
LANGUAGE sql STABLE AS $$ SELECT p.* FROM PostingCodes p WHERE p.ClientID = $1 AND p.Type = 0 AND NOT p.IsDeleted ORDER BY p.PostingCode $$;

-- frmInvoiceEntry (rental remittance), RentalOwnerAP: "EXEC [LoadRentalOwnersForAP] <ClientID>" -> the rental addresses of the
-- association's units: a row for each owner account (AccountType 0: the RO columns, no tenant) and each tenant account (AccountType 1:
-- the Tenant columns, with the unit's current owner account in the RO columns), with the unit and its group's cost center.
DROP FUNCTION IF EXISTS LoadRentalOwnersForAP(integer);
CREATE OR REPLACE FUNCTION LoadRentalOwnersForAP(ClientID integer) RETURNS TABLE (ROUnitAccountID integer, ROAccountNumber varchar,
  RODisplayName varchar, TenantUnitAccountID integer, TenantAccountNumber varchar, TenantDisplayName varchar, UnitID integer, Address1 varchar,
  Address2 varchar, LotNumber varchar, UnitNumber varchar, RentalIdentifier varchar, CostCenterID integer)
LANGUAGE sql STABLE AS $$
  SELECT o.UnitAccountID, o.AccountNumber, ap_payeename(13, o.UnitAccountID), t.UnitAccountID, t.AccountNumber, ap_payeename(13, t.UnitAccountID),
    u.UnitID, u.Address1, u.Address2, u.LotNumber::varchar, u.UnitNumber, u.RentalIdentifier, coalesce(g.CostCenterID, 0)
  FROM UnitAccounts ua JOIN Units u ON u.UnitID = ua.UnitID LEFT JOIN Groups g ON g.GroupID = u.GroupID
  LEFT JOIN UnitAccounts t ON t.UnitAccountID = ua.UnitAccountID AND ua.AccountType = 1
  LEFT JOIN UnitAccounts o ON o.UnitAccountID = CASE WHEN ua.AccountType = 1 THEN (SELECT x.UnitAccountID FROM UnitAccounts x WHERE x.UnitID = ua.UnitID
    AND coalesce(x.AccountType, 0) = 0 AND NOT x.IsDeleted ORDER BY x.IsCurrent DESC, x.StartDate DESC NULLS LAST LIMIT 1) ELSE ua.UnitAccountID END
  WHERE ua.ClientID = $1 AND NOT ua.IsDeleted AND coalesce(ua.AccountType, 0) IN (0, 1)
  ORDER BY u.Address1, u.UnitNumber, ua.AccountType, ua.AccountNumber
$$;

-- Check printing, 082: "EXEC LoadClient <ClientID>" -> the association.
CREATE OR REPLACE FUNCTION LoadClient(ClientID integer) RETURNS SETOF Clients
LANGUAGE sql STABLE AS $$ SELECT c.* FROM Clients c WHERE c.ClientID = $1 $$;

-- frmInvoiceEntry, 060: "EXEC GetEmailAddressesFromID <id>, <type>" -> EmailAddress of a vendor, contact or employee.
CREATE OR REPLACE FUNCTION GetEmailAddressesFromID(ID integer, Type integer) RETURNS TABLE (EmailAddress varchar)
LANGUAGE sql STABLE AS $$
  SELECT v.Email FROM Vendors v WHERE $2 = 14 AND v.VendorID = $1 AND coalesce(v.Email, '') <> ''
  UNION ALL SELECT e.Email FROM Employees e WHERE $2 = 10 AND e.EmployeeID = $1 AND coalesce(e.Email, '') <> ''
  UNION ALL SELECT c.Email1 FROM Contacts c WHERE $2 NOT IN (10, 14) AND c.ContactID = $1 AND coalesce(c.Email1, '') <> ''
$$;

-- Check printing: "EXEC GetSigners <ClientID>, <AccountID>, <amount>" -> who signs: the association's signers (ClientID -1:
-- central disbursing's, employees); the second only when the account sets no threshold or the amount reaches it.
CREATE OR REPLACE FUNCTION GetSigners(ClientID integer, AccountID integer, Amount numeric) RETURNS TABLE (FirstSignerID integer, FirstSignerType integer,
  SecondSignerID integer, SecondSignerType integer)
LANGUAGE sql STABLE AS $$
  SELECT s.f, s.ft, CASE WHEN coalesce(a.ThresholdAmount, 0) > 0 AND $3 < a.ThresholdAmount THEN 0 ELSE s.s END, s.st
  FROM (SELECT c.FirstSignerID AS f, c.FirstSignerType AS ft, c.SecondSignerID AS s, c.SecondSignerType AS st FROM Clients c WHERE c.ClientID = $1
        UNION ALL (SELECT d.FirstSignerID, 0, d.SecondSignerID, 0 FROM CDSettings d WHERE $1 = -1 ORDER BY d.CDSettingID LIMIT 1)) s
  LEFT JOIN Accounts a ON a.AccountID = $2
$$;

-- Check printing, frmCentralDisbursingSettings: "[LoadSigners]" @ClientID -> the people who may sign: employees (SignerType 0)
-- and the association's authorized signers among its contacts (SignerType 1).
CREATE OR REPLACE FUNCTION LoadSigners(ClientID integer) RETURNS TABLE (SignerID integer, SignerType integer, Signer text, UnitNumber varchar,
  Address1 varchar, Address2 varchar, City varchar, State varchar, Zip varchar, Country varchar)
LANGUAGE sql STABLE AS $$
  SELECT * FROM (SELECT e.EmployeeID, 0, trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, '')), NULL::varchar, NULL::varchar, NULL::varchar,
    NULL::varchar, NULL::varchar, NULL::varchar, NULL::varchar
  FROM Employees e WHERE NOT e.IsDeleted ORDER BY e.LastName, e.FirstName) e
  UNION ALL
  SELECT * FROM (SELECT cc.ClientContactID, 1, cc.Name::text, cc.UnitNumber, cc.Address1, cc.Address2, cc.City, cc.State, cc.ZipCode, cc.Country
  FROM ClientContacts cc WHERE cc.ClientID = $1 AND coalesce(cc.AuthorizedSigner, false) AND NOT cc.IsDeleted ORDER BY cc.Name) c
$$;

-- Check printing: "EXEC CreatePaymentImage <0 check|1 stub>, <PaymentID>, <page>" records the printed page.
DROP FUNCTION IF EXISTS CreatePaymentImage(integer, integer, integer);
CREATE OR REPLACE FUNCTION CreatePaymentImage(ImageType integer, PaymentID integer, PageNumber integer) RETURNS TABLE (PaymentImageID integer)
LANGUAGE sql AS $$ INSERT INTO PaymentImages (PaymentID, PageNumber, ImageType) VALUES ($2, $3, coalesce($1, 0)) RETURNING PaymentImageID $$;

-- Payment viewer, frmViewPayment, 060: "EXEC GetCheckImages <PaymentID>" -> the payment's page images.
CREATE OR REPLACE FUNCTION GetCheckImages(PaymentID integer) RETURNS SETOF PaymentImages
LANGUAGE sql STABLE AS $$ SELECT i.* FROM PaymentImages i WHERE i.PaymentID = $1 ORDER BY i.PageNumber, i.PaymentImageID $$;

-- frmPaymentViewerDetails, frmGLViewer: "EXEC GetPaymentArgsFromGLTransactionID <id>" -> BankAccountNumber, CheckNumber, Amount.
CREATE OR REPLACE FUNCTION GetPaymentArgsFromGLTransactionID(GLTransactionID integer) RETURNS TABLE (PaymentID integer, BankAccountNumber varchar,
  CheckNumber varchar, Amount numeric)
LANGUAGE sql STABLE AS $$
  SELECT p.PaymentID, a.BankAccountNumber, p.CheckNumber::varchar, p.Amount FROM Payments p LEFT JOIN Accounts a ON a.AccountID = p.PaymentGLAccountID
  WHERE p.GLTransactionID = $1 AND NOT p.IsDeleted
$$;

-- frmPaymentViewerDetails, frmViewPayment: "ELMENIA_GetPaymentInfo" @PaymentID -> the bank's record of the payment.
CREATE OR REPLACE FUNCTION ELMENIA_GetPaymentInfo(PaymentID integer) RETURNS TABLE (BankAccountNumber varchar, CheckNumber varchar, PostedDate timestamp,
  TransactionAmount numeric, TraceNumber varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.BankAccountNumber, p.CheckNumber::varchar, p.PaymentDate, p.Amount, NULL::varchar
  FROM Payments p LEFT JOIN Accounts a ON a.AccountID = p.PaymentGLAccountID WHERE p.PaymentID = $1
$$;

-- frmPaymentViewer, frmCDPaymentViewer: "EXEC LoadPaymentsForXML '<PaymentIDs>'" -> those payments (a comma list).
CREATE OR REPLACE FUNCTION LoadPaymentsForXML(PaymentIDs text) RETURNS SETOF APPaymentRow
LANGUAGE sql STABLE AS $$
  SELECT * FROM ap_paymentrows(NULL, NULL) p WHERE p.PaymentID::text = ANY (string_to_array(replace(coalesce($1, ''), ' ', ''), ','))
$$;

-- Payment.Void, Invoice.Void: "EXEC WriteLog <RefType>, <RefID>, <action>, <UserID>, <description>".
CREATE OR REPLACE FUNCTION WriteLog(RefType integer, RefID integer, Action text, UserID integer, Description text) RETURNS void
LANGUAGE sql AS $$ INSERT INTO APLog (RefType, RefID, Action, UserID, Description) VALUES ($1, $2, $3, $4, $5) $$;

-- frmNote, frmVendorNotes: "EXEC LoadNoteCategories <NoteType>" / "EXEC SaveNoteCategory <NoteType>, <name>".
CREATE OR REPLACE FUNCTION LoadNoteCategories(NoteType integer) RETURNS TABLE (CategoryID integer, CategoryName varchar)
LANGUAGE sql STABLE AS $$ SELECT c.CategoryID, c.CategoryName FROM NoteCategories c WHERE c.NoteType = $1 AND NOT c.IsDeleted ORDER BY c.CategoryName $$;
CREATE OR REPLACE FUNCTION SaveNoteCategory(NoteType integer, CategoryName text) RETURNS TABLE (NewID integer)
LANGUAGE sql AS $$ INSERT INTO NoteCategories (NoteType, CategoryName) VALUES ($1, $2) RETURNING CategoryID $$;

-- EllelorIntegration: "EXEC [GetNextEllelorAcctNum] <VendorID>" -> the next account number for the vendor.
CREATE OR REPLACE FUNCTION GetNextEllelorAcctNum(VendorID integer) RETURNS TABLE (AcctNum integer)
LANGUAGE sql STABLE AS $$ SELECT (count(*) + 1)::integer FROM VendorAssignments a WHERE a.VendorID = $1 $$;

-- frmPosPayBatches: "EXEC LoadPositivePayBatches" -> the positive pay files not rolled back: ID, bank, run and start dates, how many payments.
DROP FUNCTION IF EXISTS LoadPositivePayBatches();
CREATE OR REPLACE FUNCTION LoadPositivePayBatches() RETURNS TABLE (ID integer, BankID integer, BankName varchar, RunDate timestamp, StartDate timestamp,
  FileName varchar, TransactionCount integer)
LANGUAGE sql STABLE AS $$
  SELECT f.ID, f.BankID, b.Name, f.RunDate, f.StartDate, f.FileName, (SELECT count(*)::integer FROM Payments p WHERE p.PositivePayBatchID = f.ID)
  FROM PositivePayFiles f LEFT JOIN Banks b ON b.BankID = f.BankID WHERE NOT f.IsDeleted AND NOT f.RolledBack ORDER BY f.RunDate DESC, f.ID DESC
$$;

-- FrmManageInsuranceTypes: "[SaveInsuranceType]" @ID, @Name -> the type's ID; "RemoveInsuranceType" @DelID, @NewID
-- moves the policies of one type to another and drops it.
CREATE OR REPLACE FUNCTION SaveInsuranceType(ID integer, Name text) RETURNS TABLE (NewID integer)
LANGUAGE plpgsql AS $$
DECLARE id_ integer := $1;
BEGIN
  IF coalesce(id_, 0) <= 0 THEN INSERT INTO InsuranceTypes (InsuranceType) VALUES ($2) RETURNING InsuranceTypeID INTO id_;
  ELSE UPDATE InsuranceTypes SET InsuranceType = $2 WHERE InsuranceTypeID = id_; END IF;
  RETURN QUERY SELECT id_;
END $$;
CREATE OR REPLACE FUNCTION RemoveInsuranceType(DelID integer, NewID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE VendorInsurance SET Type = coalesce($2, 0) WHERE Type = $1;
  UPDATE InsuranceTypes SET IsDeleted = true WHERE InsuranceTypeID = $1;
$$;

-- frmVendors: "[UpgradePayeeToVendor]" @VendorID, @PayeeID, @UserID: the other payee's invoices and payments move to the vendor.
CREATE OR REPLACE FUNCTION UpgradePayeeToVendor(VendorID integer, PayeeID integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Invoices SET PayeeType = 14, PayeeID = $1 WHERE PayeeType = 402 AND Invoices.PayeeID = $2;
  UPDATE Payments SET PayeeType = 14, PayeeID = $1 WHERE PayeeType = 402 AND Payments.PayeeID = $2;
  UPDATE OtherPayees SET IsDeleted = true WHERE OtherPayees.PayeeID = $2;
$$;

-- Payment (rental remittance): "[SaveRentalTransactionLink]" @ARTransactionID, @InvoiceID, @LineItemID.
CREATE OR REPLACE FUNCTION SaveRentalTransactionLink(ARTransactionID integer, InvoiceID integer, LineItemID integer) RETURNS void
LANGUAGE sql AS $$ UPDATE ARTransactions SET RefundInvoiceID = $2 WHERE ARTransactions.ARTransactionID = $1 $$;

-- Payment (rental remittance): "[GetRentalAPChargeItemInfo]" @ClientID, @UnitAccountID, @UnitID, @PostingCodeID -> the charge's accounts.
CREATE OR REPLACE FUNCTION GetRentalAPChargeItemInfo(ClientID integer, UnitAccountID integer, UnitID integer, PostingCodeID integer) RETURNS TABLE (
  PostingCodeID integer, TAcctID integer, DebitGLAcctID integer, CreditGLAcctID integer, CostCenterID integer, Description varchar)
LANGUAGE sql STABLE AS $$
  SELECT p.PostingCodeID, coalesce((SELECT l.TAcctID FROM LinkClientToTransactionAccount l WHERE l.ClientID = $1 AND l.IsDefault LIMIT 1), 0),
    p.DebitGLAcctID, p.CreditGLAcctID, p.CostCenterID, p.LineItemDescription
  FROM PostingCodes p WHERE p.PostingCodeID = $4
$$;

-- Payment: "[MCB_GetPaymentTransactionInfo]" @InvoiceID -> the transaction account and cost center of the invoice's line.
CREATE OR REPLACE FUNCTION MCB_GetPaymentTransactionInfo(InvoiceID integer) RETURNS TABLE (TAcctID integer, ILICostCenterID integer, PostingCodeID integer)
LANGUAGE sql STABLE AS $$
  SELECT 0, l.CostCenterID, l.PostingCodeID FROM InvoiceLineItems l WHERE l.InvoiceID = $1 AND NOT l.IsDeleted ORDER BY l.LineItemID LIMIT 1
$$;

-- frmViewMCInvoices: "EXEC LoadMCInvoices <ProblemID>, <ClientID>" -> the association's invoices from the maintenance company.
CREATE OR REPLACE FUNCTION LoadMCInvoices(ProblemID integer, ClientID integer) RETURNS SETOF APInvoiceRow
LANGUAGE sql STABLE AS $$ SELECT r.* FROM ap_invoicerows(NULL) r WHERE r.ClientID = $2 AND NOT r.Voided ORDER BY r.InvoiceDate DESC $$;

-- frmRemitFundsForRentalOwners: "[LoadRentalGroupRemittanceItemsByDate]" @ClientID, @GroupID, @EndDate -> the funds
-- received for each owner up to the date, one row a receipt (an account's rows together), as the form totals and remits them:
-- the owner (PayeeName), ACH (an active ACH bank account on file for the account), the minimum kept back (the unit's
-- stored owner minimum, RentalMinimum; an account has one unit, so the account's minimum is its unit's), the receipt's
-- Balance (what it brought in and the account's remittances and refunds have not yet paid out, oldest receipts paid out first),
-- its accounts (the cash it went to is debited) and cost center.
DROP FUNCTION IF EXISTS LoadRentalGroupRemittanceItemsByDate(integer, integer, timestamp);
CREATE OR REPLACE FUNCTION LoadRentalGroupRemittanceItemsByDate(ClientID integer, GroupID integer, EndDate timestamp) RETURNS TABLE (UnitAccountID integer,
  ClientID integer, AccountNumber varchar, PayeeName varchar, CostCenterID integer, CostCenter varchar, RentalMinimumBalance numeric,
  RentalUnitID integer, UnitRentalMinimum numeric, UnitRentalIdentifier varchar, ACH boolean, ARTransactionID integer, Balance numeric,
  DebitAccountID integer, CreditAccountID integer, TAcctID integer, ARBasis integer, APBasis integer)
LANGUAGE sql STABLE AS $$
  SELECT ua.UnitAccountID, ua.ClientID, ua.AccountNumber, ap_payeename(13, ua.UnitAccountID), cc.CostCenterID, cc.CostCenterName,
    coalesce(u.RentalMinimum, 0), u.UnitID, coalesce(u.RentalMinimum, 0), u.RentalIdentifier,
    EXISTS (SELECT 1 FROM ACHDefinitions d WHERE d.UnitAccountID = ua.UnitAccountID AND d.IsActive AND NOT d.IsDeleted),
    a.ARTransactionID, least(-a.Amount, a.Received - coalesce(x.PaidOut, 0)), a.DebitAccountID, a.CreditAccountID, a.TAcctID, c.ARBasis, c.APBasis
  FROM UnitAccounts ua JOIN Clients c ON c.ClientID = ua.ClientID LEFT JOIN Units u ON u.UnitID = ua.UnitID
  JOIN (SELECT t.*, sum(-t.Amount) OVER (PARTITION BY t.UnitAccountID ORDER BY t.PostingDate, t.ARTransactionID) AS Received FROM ARTransactions t
        WHERE t.PostingDate <= $3 AND NOT t.IsDeleted AND t.Amount < 0 AND NOT coalesce(t.Refund, false) AND NOT coalesce(t.Reversed, false)
          AND coalesce(t.ReversalID, 0) = 0) a ON a.UnitAccountID = ua.UnitAccountID
  LEFT JOIN LATERAL (SELECT sum(r.Amount) AS PaidOut FROM ARTransactions r WHERE r.UnitAccountID = ua.UnitAccountID AND r.Refund AND NOT r.IsDeleted
    AND NOT coalesce(r.Reversed, false)) x ON true
  LEFT JOIN CostCenters cc ON cc.CostCenterID = coalesce(nullif(a.CCID, 0), a.CostCenterID)
  WHERE ua.ClientID = $1 AND (coalesce($2, 0) = 0 OR ua.GroupID = $2) AND a.Received - coalesce(x.PaidOut, 0) > 0
  ORDER BY ua.AccountNumber, ua.UnitAccountID, u.UnitID, a.PostingDate, a.ARTransactionID
$$;

-- frmSelectInvoicesOptions (vendor report): "LoadVendorPaymentAndInvoiceReport2" @PayeeType, @PayeeID, @Clients (" AND (c.ClientID = 1
-- OR ..."), @DateRange (" AND p.PaymentDate BETWEEN ..."), @OrderBy (its sort expressions on c, p, a, cc, i), @ShowLineItemDetail, @UserID
-- -> one row for each payment of each of the payee's invoices (VPI) and, with the detail, the invoices' lines (a second result set),
-- handed over as cursors. The form's T-SQL fragments and sort expressions are read through tsql_text; a sort that fails fails the report.
DROP FUNCTION IF EXISTS LoadVendorPaymentAndInvoiceReport2(integer, integer, text, text, text, boolean, integer);
CREATE OR REPLACE FUNCTION LoadVendorPaymentAndInvoiceReport2(PayeeType integer, PayeeID integer, Clients text, DateRange text, OrderBy text,
  ShowLineItemDetail boolean, UserID integer) RETURNS SETOF refcursor LANGUAGE plpgsql AS $f$
DECLARE
  q text := format($q$SELECT c.ClientID, c.ClientName, i.PayeeName, p.PaymentID, p.PaymentType, coalesce(a.AccountNumber || ' - ' || a.AccountName, '') AS PaymentGLAccount,
      p.CheckNumber, x.Amount AS PaymentAmount, p.PaymentDate, p.PayeeAddress, coalesce(cc.CostCenterName, '') AS CostCenter, i.InvoiceID, i.InvoiceNumber,
      i.Amount AS InvoiceAmount, i.PONumber, coalesce(ia.AccountNumber || ' - ' || ia.AccountName, '') AS InvoicePaymentGLAccount, i.InvoiceDate, i.DueDate,
      i.ReadyToPayDate, i.AmountPaid, i.RemainingBalance
    FROM (SELECT r.*, r.RemainingAmount AS RemainingBalance FROM ap_invoicerows(NULL) r) i JOIN Clients c ON c.ClientID = i.ClientID
    JOIN (SELECT ap.InvoiceID, ap.PaymentID, sum(ap.Amount) AS Amount FROM AppliedPaymentsAP ap WHERE NOT ap.IsDeleted GROUP BY 1, 2) x ON x.InvoiceID = i.InvoiceID
    JOIN Payments p ON p.PaymentID = x.PaymentID AND NOT p.Voided AND NOT p.IsDeleted
    LEFT JOIN Accounts a ON a.AccountID = p.PaymentGLAccountID LEFT JOIN Accounts ia ON ia.AccountID = i.PaymentGLAccountID
    LEFT JOIN CostCenters cc ON cc.CostCenterID = p.PaymentCCID
    WHERE i.PayeeType = $1[1]::integer AND ($1[2]::integer = 0 OR i.PayeeID = $1[2]::integer) AND NOT i.Voided %s %s$q$,
    tsql_text($3), tsql_text($4));
  o text := tsql_text($5);
BEGIN
  RETURN NEXT tsql_open('vendorpaymentreport_p', q || ' ORDER BY ' || CASE WHEN o <> '' THEN o || ', ' ELSE '' END || 'p.PaymentDate, p.PaymentID, i.InvoiceID',
    coalesce($1, 0)::text, coalesce($2, 0)::text);
  IF coalesce($6, false) THEN
    RETURN NEXT tsql_open('vendorpaymentreport_l', $l$SELECT l.LineItemID, l.InvoiceID, l.Amount, l.Description, l.PostingDate, l.VendorCredit,
        coalesce(e.AccountNumber || ' - ' || e.AccountName, '') AS ExpenseAccount, coalesce(lc.CostCenterName, '') AS CostCenter
      FROM InvoiceLineItems l LEFT JOIN Accounts e ON e.AccountID = l.ExpenseGLAccountID LEFT JOIN CostCenters lc ON lc.CostCenterID = l.CostCenterID
      WHERE l.InvoiceID IN (SELECT v.InvoiceID FROM ($l$ || q || ') v) ORDER BY l.InvoiceID, l.LineItemID', coalesce($1, 0)::text, coalesce($2, 0)::text);
  END IF;
END $f$;

-- ===== Central disbursing =====

-- CDSettings.Load: "EXEC [LoadCDSettings]" -> the disbursing company's check settings.
CREATE OR REPLACE FUNCTION LoadCDSettings() RETURNS SETOF CDSettings
LANGUAGE sql STABLE AS $$ SELECT s.* FROM CDSettings s ORDER BY s.CDSettingID LIMIT 1 $$;

-- CDSettings.Save: "[SaveCDSettings]" @Address1, @Address2, @City, @State, @Zip, @Checkname, @Country,
-- @UseDefaultCheckLayout, @CheckLayoutID, @TaxIDNumber, @StateTaxID, @PhoneNumber, @FirstSignerID, @SecondSignerID, @UserID.
CREATE OR REPLACE FUNCTION SaveCDSettings(Address1 text, Address2 text, City text, State text, Zip text, CheckName text, Country text,
  UseDefaultCheckLayout boolean, CheckLayoutID integer, TaxIDNumber text, StateTaxID text, PhoneNumber text, FirstSignerID integer,
  SecondSignerID integer, UserID integer) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  IF NOT EXISTS (SELECT 1 FROM CDSettings) THEN INSERT INTO CDSettings DEFAULT VALUES; END IF;
  UPDATE CDSettings SET Address1 = $1, Address2 = $2, City = $3, State = $4, Zip = $5, CheckName = $6, Country = $7,
    UseDefaultCheckSettings = coalesce($8, true), CheckSettingID = coalesce($9, 0), TaxIDNumber = $10, StateTaxID = $11, PhoneNumber = $12,
    FirstSignerID = coalesce($13, 0), SecondSignerID = coalesce($14, 0), ModifiedBy = $15;
END $$;

-- frmCentralDisbursing: "EXEC [LoadCDChartOfAccounts]" -> the management company's own accounts (ClientID -1, as its payments) with
-- their type, category, sign and balance, as Account(dr) reads them (sysID: the account's ID).
DROP FUNCTION IF EXISTS LoadCDChartOfAccounts();
DROP VIEW IF EXISTS APCDAccountRow;
CREATE VIEW APCDAccountRow AS
  SELECT a.*, a.AccountID AS sysID, coalesce(t.DebitPositive, true) AS DebitPositive,
    coalesce((SELECT sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END) FROM GeneralLedger g WHERE g.AccountID = a.AccountID AND NOT g.IsDeleted), 0) AS Balance
  FROM APGLAccountRow a LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID;
CREATE OR REPLACE FUNCTION LoadCDChartOfAccounts() RETURNS SETOF APCDAccountRow
LANGUAGE sql STABLE AS $$ SELECT a.* FROM APCDAccountRow a WHERE a.ClientID = -1 AND NOT a.IsDeleted ORDER BY a.AccountNumber $$;

-- frmCentralDisbursing: the associations' payments made by central disbursing (PaymentType -3) waiting to be transferred: not
-- printed, not voided, in no transfer yet (a CDInvoiceItems row of PhantomInvoice.PostAndSave keeps the payment as PaymentID).
CREATE OR REPLACE FUNCTION cd_pendingpayments() RETURNS SETOF APPaymentRow
LANGUAGE sql STABLE AS $$
  SELECT * FROM ap_paymentrows(NULL, NULL) p WHERE p.PaymentType = -3 AND p.ClientID > 0 AND NOT p.Printed AND NOT p.Voided
    AND NOT EXISTS (SELECT 1 FROM CDInvoiceItems ci JOIN CDInvoices c ON c.ID = ci.CDInvoiceID WHERE ci.PaymentID = p.PaymentID AND NOT ci.IsDeleted AND NOT c.IsDeleted)
$$;
-- The pending transfers (OpenItems of frmCDTransferPreview): each payment with its payee's CombinePayments, by client and payee. Its
-- AccountID is the disbursing company's account for the association, TransferObject's ClientCDAPGLAccountID, which the transfer
-- credits (its debit is the disbursing bank account): what the management company owes the associations (ClientID -1, its
-- liability account, account type 2).
DROP FUNCTION IF EXISTS LoadPendingCDTransactions();
DROP FUNCTION IF EXISTS LoadPendingCDTransactionDetails();
DROP VIEW IF EXISTS APCDTransferRow;
CREATE VIEW APCDTransferRow AS SELECT p.*, false AS CombinePayments FROM ap_paymentrows(NULL, NULL) p WHERE false;
CREATE OR REPLACE FUNCTION LoadPendingCDTransactions() RETURNS SETOF APCDTransferRow
LANGUAGE plpgsql STABLE AS $$
DECLARE r APCDTransferRow;
  owed integer := (SELECT a.AccountID FROM Accounts a WHERE a.ClientID = -1 AND a.AccountTypeID = 2 AND NOT coalesce(a.IsDeleted, false)
                   ORDER BY a.AccountNumber, a.AccountID LIMIT 1);
BEGIN
  FOR r IN SELECT p.*, coalesce(v.CombinePayments, false) FROM cd_pendingpayments() p LEFT JOIN Vendors v ON p.PayeeType = 14 AND v.VendorID = p.PayeeID
    ORDER BY p.ClientID, p.PayeeID, p.PayeeType, p.PaymentDate, p.PaymentID LOOP
    r.AccountID := owed;
    RETURN NEXT r;
  END LOOP;
END $$;
-- The transfers made and not yet paid by a disbursing check (CDInvoices; frmCDPayments, frmPostedTransfers): CDInvoiceID, payee, amount,
-- the account the disbursing check is drawn on (AccountID: the management company's bank account, ClientID -1 and account type 3, the
-- one frmCentralDisbursing takes as its bank, the last by name) and the transfer's ledger transaction.
DROP FUNCTION IF EXISTS LoadPendingCDPayments();
CREATE OR REPLACE FUNCTION LoadPendingCDPayments() RETURNS TABLE (CDInvoiceID integer, PayeeName varchar, PayeeID integer, PayeeType integer,
  Amount numeric, AccountID integer, GLTransactionID integer, TransferDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT c.ID, ap_payeename(c.PayeeType, c.PayeeID), c.PayeeID, c.PayeeType, c.Amount,
    (SELECT a.AccountID FROM Accounts a WHERE a.ClientID = -1 AND a.AccountTypeID = 3 AND NOT coalesce(a.IsDeleted, false) ORDER BY a.AccountName DESC, a.AccountID DESC LIMIT 1),
    c.GLTransactionID, c.TransferDate
  FROM CDInvoices c WHERE NOT c.IsDeleted AND NOT coalesce(c.Paid, false) ORDER BY 2, c.ID
$$;

-- frmCentralDisbursing: what each waiting payment pays (its applied lines), with the payment's client, payee and date.
CREATE OR REPLACE FUNCTION LoadPendingCDTransactionDetails() RETURNS TABLE (ID integer, PaymentID integer, InvoiceID integer, InvoiceNumber varchar,
  LineItemID integer, AccountID integer, AccountName text, CostCenterID integer, CostCenterName varchar, Description varchar, Amount numeric, Applied numeric,
  Balance numeric, VendorCode varchar, ClientID integer, PayeeID integer, PayeeType integer, CombinePayments boolean, PaymentDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT d.*, p.ClientID, p.PayeeID, p.PayeeType, p.CombinePayments, p.PaymentDate FROM LoadPendingCDTransactions() p, LATERAL LoadPaymentDetails(p.PaymentID) d
$$;
-- The payments each transfer holds (CDInvoiceItems), as the disbursing check pays them: the check debits the account the transfer credited.
DROP FUNCTION IF EXISTS LoadPendingCDPaymentDetails();
CREATE OR REPLACE FUNCTION LoadPendingCDPaymentDetails() RETURNS TABLE (CDInvoiceID integer, PaymentID integer, Amount numeric, ClientID integer,
  ClientName varchar, ClientCode varchar, InvoiceNumber varchar, ExpenseGLAccountID integer)
LANGUAGE sql STABLE AS $$
  SELECT ci.CDInvoiceID, ci.PaymentID, ci.Amount, ci.ClientID, cl.ClientName, cl.ClientCode, ci.InvoiceNumber, c.PaymentGLAccountID
  FROM CDInvoiceItems ci JOIN CDInvoices c ON c.ID = ci.CDInvoiceID LEFT JOIN Clients cl ON cl.ClientID = ci.ClientID
  WHERE NOT ci.IsDeleted AND NOT c.IsDeleted AND NOT coalesce(c.Paid, false) ORDER BY ci.CDInvoiceID, ci.ID
$$;

-- frmCDPaymentViewer: "EXEC [LoadAllCDPaymentsAP] <all dates>, <start>, <end>, <UserID>" -> the disbursing checks (the management
-- company's payments, ClientID -1) in the range.
CREATE OR REPLACE FUNCTION LoadAllCDPaymentsAP(AllDates integer, StartDate timestamp, EndDate timestamp, UserID integer) RETURNS SETOF APPaymentRow
LANGUAGE sql STABLE AS $$
  SELECT * FROM ap_paymentrows(NULL, NULL) p WHERE p.ClientID = -1 AND (coalesce($1, 0) <> 0 OR p.PaymentDate BETWEEN $2 AND $3)
  ORDER BY p.PaymentDate DESC, p.PaymentID DESC
$$;

-- frmCentralDisbursing, 060: "[SaveCDPaymentLink]" @ID, @CDPaymentID, @OriginalPaymentID, @IsDeleted, @UserID
-- links the disbursing payment to the association payment it stands for -> NewID.
CREATE OR REPLACE FUNCTION SaveCDPaymentLink(ID integer, CDPaymentID integer, OriginalPaymentID integer, IsDeleted boolean, UserID integer)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
DECLARE id_ integer := $1;
BEGIN
  IF coalesce(id_, 0) <= 0 THEN INSERT INTO CDPaymentLinks (CreatedBy) VALUES ($5) RETURNING CDPaymentLinks.ID INTO id_; END IF;
  UPDATE CDPaymentLinks l SET CDPaymentID = coalesce($2, 0), OriginalPaymentID = coalesce($3, 0), IsDeleted = coalesce($4, false) WHERE l.ID = id_;
  RETURN QUERY SELECT id_;
END $$;

-- frmCentralDisbursing: "[UpdateCDInvoice]" @CDInvoiceID, @UserID: the transfer (CDInvoices) is paid by its disbursing check.
CREATE OR REPLACE FUNCTION UpdateCDInvoice(CDInvoiceID integer, UserID integer) RETURNS void
LANGUAGE sql AS $$ UPDATE CDInvoices SET Paid = true WHERE ID = $1 $$;

-- frmCentralDisbursing: "[RollBackCDInvoice]" @CDInvoiceID, @UserID: a disbursing invoice that failed is voided with its links.
CREATE OR REPLACE FUNCTION RollBackCDInvoice(CDInvoiceID integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE CDInvoices SET IsDeleted = true WHERE ID = $1;
  UPDATE CDPaymentLinks SET IsDeleted = true WHERE CDInvoiceID = $1;
$$;

-- frmCentralDisbursing: "[VoidCDPayment]" @PaymentID, @VoidGLTransactionID, @UserID.
CREATE OR REPLACE FUNCTION VoidCDPayment(PaymentID integer, VoidGLTransactionID integer, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Payments SET Voided = true, VoidDate = LOCALTIMESTAMP, VoidGLTransactionID = coalesce($2, 0), ModifiedBy = $3, LastModified = LOCALTIMESTAMP WHERE Payments.PaymentID = $1;
  UPDATE CDPaymentLinks SET IsDeleted = true WHERE CDPaymentID = $1;
$$;

-- frmCDReports: "EXEC [LoadCDReports] <start>, <end>" -> CDReportID, CDReportDate; frmCentralDisbursing: "[SaveCDReport]" @CDReportHTML, @CDReportDate.
CREATE OR REPLACE FUNCTION LoadCDReports(StartDate timestamp, EndDate timestamp) RETURNS TABLE (CDReportID integer, CDReportDate timestamp)
LANGUAGE sql STABLE AS $$ SELECT r.CDReportID, r.CDReportDate FROM CDReports r WHERE r.CDReportDate BETWEEN $1 AND $2 ORDER BY r.CDReportDate DESC $$;
CREATE OR REPLACE FUNCTION SaveCDReport(CDReportHTML text, CDReportDate timestamp) RETURNS TABLE (NewID integer)
LANGUAGE sql AS $$ INSERT INTO CDReports (CDReportHTML, CDReportDate) VALUES ($1, coalesce($2, LOCALTIMESTAMP)) RETURNING CDReportID $$;

-- frmCDVendorClientAccountNumbers: "EXEC [LoadAllCDClients]" -> the associations; "EXEC [LoadCDVendorLinks]" ->
-- the vendors' account numbers at each; "EXEC [SaveCDVendorLinks] <VendorID>, <OPID>, <ClientID>, <number>".
CREATE OR REPLACE FUNCTION LoadAllCDClients() RETURNS TABLE (ClientID integer, ClientName varchar)
LANGUAGE sql STABLE AS $$ SELECT c.ClientID, c.ClientName FROM Clients c ORDER BY c.ClientName $$;
CREATE OR REPLACE FUNCTION LoadCDVendorLinks() RETURNS TABLE (VendorID integer, OPID integer, ClientID integer, AccountNumber varchar, CompanyName varchar, ClientName varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.VendorID, a.OtherPayeeID, a.RefID, a.AccountNumber, v.CompanyName, c.ClientName
  FROM VendorAssignments a LEFT JOIN Vendors v ON v.VendorID = a.VendorID LEFT JOIN Clients c ON c.ClientID = a.RefID
  WHERE a.RefType = 1 AND coalesce(a.AccountNumber, '') <> '' ORDER BY c.ClientName, v.CompanyName
$$;
CREATE OR REPLACE FUNCTION SaveCDVendorLinks(VendorID integer, OPID integer, ClientID integer, AccountNumber text) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE VendorAssignments a SET AccountNumber = $4 WHERE a.VendorID = coalesce($1, 0) AND a.OtherPayeeID = coalesce($2, 0) AND a.RefType = 1 AND a.RefID = $3;
  IF NOT FOUND THEN
    INSERT INTO VendorAssignments (VendorID, OtherPayeeID, RefType, RefID, AccountNumber) VALUES (coalesce($1, 0), coalesce($2, 0), 1, $3, $4);
  END IF;
END $$;

-- cdacha: "[LoadCDACHBankAccount]" -> the disbursing company's ACH bank account (its tax ID with the first bank account).
CREATE OR REPLACE FUNCTION LoadCDACHBankAccount() RETURNS TABLE (AccountID integer, BankAccountNumber varchar, RoutingNumber varchar, BankName varchar, TaxIDNumber varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.BankAccountNumber, b.RoutingNumber, b.Name, (SELECT s.TaxIDNumber FROM CDSettings s ORDER BY s.CDSettingID LIMIT 1)
  FROM Accounts a LEFT JOIN Banks b ON b.BankID = a.BankID WHERE a.ClientID = 0 AND a.IsBankLink AND NOT a.IsDeleted ORDER BY a.AccountID LIMIT 1
$$;

-- ===== The new AP process (060 APData, 092, 082, 077) =====

-- 060: "[LoadAPProcess]" @RefType, @RefID, @UserID -> the processes (for a client: the one it is linked to).
CREATE OR REPLACE FUNCTION LoadAPProcess(RefType integer, RefID integer, UserID integer) RETURNS TABLE (ProcessID integer, ProcessName varchar,
  IsDefault boolean, IsCurrent boolean, ParentID integer, ClientID integer)
LANGUAGE sql STABLE AS $$
  SELECT p.ProcessID, p.ProcessName, p.IsDefault, p.IsCurrent, p.ParentID, l.ClientID FROM APProcesses p
  LEFT JOIN APClientLinks l ON l.ProcessID = p.ProcessID AND NOT l.IsDeleted
  WHERE NOT p.IsDeleted AND (coalesce($2, 0) = 0 OR $1 <> 1 OR l.ClientID = $2 OR (p.IsDefault AND NOT EXISTS (SELECT 1 FROM APClientLinks x WHERE x.ClientID = $2 AND NOT x.IsDeleted)))
  ORDER BY p.ProcessName
$$;
-- 060: "[LoadAPWorkflowByInvoiceAndClient]" @in_InvoiceID, @in_ClientID -> the invoice's process (else the client's).
CREATE OR REPLACE FUNCTION LoadAPWorkflowByInvoiceAndClient(InvoiceID integer, ClientID integer) RETURNS TABLE (ProcessID integer, ProcessName varchar,
  IsDefault boolean, IsCurrent boolean, ParentID integer, ClientID integer)
LANGUAGE sql STABLE AS $$
  SELECT * FROM LoadAPProcess(1, $2, 0) p WHERE p.ProcessID = coalesce(NULLIF((SELECT i.ProcessID FROM Invoices i WHERE i.InvoiceID = $1), 0), p.ProcessID) LIMIT 1
$$;
-- 060: "[GetClientsbyProcessID]" @ProcessID, @UserID -> the associations using it.
CREATE OR REPLACE FUNCTION GetClientsbyProcessID(ProcessID integer, UserID integer) RETURNS TABLE (ClientID integer, ClientName varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName FROM APClientLinks l JOIN Clients c ON c.ClientID = l.ClientID WHERE l.ProcessID = $1 AND NOT l.IsDeleted ORDER BY c.ClientName
$$;
-- 060: "[SaveAPProcess]" @ProcessID, @ProcessName, @IsDefault, @IsCurrent, @ParentID, @IsDeleted, @UserID -> NewID.
CREATE OR REPLACE FUNCTION SaveAPProcess(ProcessID integer, ProcessName text, IsDefault boolean, IsCurrent boolean, ParentID integer, IsDeleted boolean, UserID integer)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
DECLARE id_ integer := $1;
BEGIN
  IF coalesce(id_, 0) <= 0 THEN INSERT INTO APProcesses (CreatedBy) VALUES ($7) RETURNING APProcesses.ProcessID INTO id_; END IF;
  UPDATE APProcesses p SET ProcessName = $2, IsDefault = coalesce($3, false), IsCurrent = coalesce($4, true), ParentID = coalesce($5, 0), IsDeleted = coalesce($6, false)
  WHERE p.ProcessID = id_;
  RETURN QUERY SELECT id_;
END $$;
-- 060: "[SaveAPClientLink]" @ProcessID, @ClientID, @IsDeleted, @UserID: the association uses the process.
CREATE OR REPLACE FUNCTION SaveAPClientLink(ProcessID integer, ClientID integer, IsDeleted boolean, UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE APClientLinks SET IsDeleted = true WHERE APClientLinks.ClientID = $2;
  INSERT INTO APClientLinks (ProcessID, ClientID) SELECT $1, $2 WHERE NOT coalesce($3, false);
$$;
-- 060: "[LoadProcessStagesFromProcessID]" @ProcessID, "[LoadProcessStageFromID]" @StageID -> stages.
CREATE OR REPLACE FUNCTION LoadProcessStagesFromProcessID(ProcessID integer) RETURNS SETOF ProcessStages
LANGUAGE sql STABLE AS $$ SELECT s.* FROM ProcessStages s WHERE s.ProcessID = $1 AND NOT s.IsDeleted ORDER BY s.ApprovalOrder, s.StageID $$;
CREATE OR REPLACE FUNCTION LoadProcessStageFromID(StageID integer) RETURNS SETOF ProcessStages
LANGUAGE sql STABLE AS $$ SELECT s.* FROM ProcessStages s WHERE s.StageID = $1 $$;
-- 060: "[SaveProcessStage]" with the stage's values -> NewID; a stage saved with no name keeps an empty one (APWorkFlowStage reads a string).
CREATE OR REPLACE FUNCTION SaveProcessStage(StageID integer, ProcessID integer, StageName text, StageType smallint, IsRestricted boolean, ApprovalCount smallint,
  ApprovalOrder smallint, RequirePrevious boolean, Active boolean, IsDeleted boolean, UserID integer) RETURNS TABLE (NewID integer)
LANGUAGE plpgsql AS $$
DECLARE id_ integer := $1;
BEGIN
  IF coalesce(id_, 0) <= 0 THEN INSERT INTO ProcessStages (ProcessID) VALUES ($2) RETURNING ProcessStages.StageID INTO id_; END IF;
  UPDATE ProcessStages s SET ProcessID = $2, StageName = coalesce($3, ''), StageType = coalesce($4, 0), IsRestricted = coalesce($5, false), ApprovalCount = coalesce($6, 0),
    ApprovalOrder = coalesce($7, 0), RequirePrevious = coalesce($8, false), Active = coalesce($9, true), IsDeleted = coalesce($10, false) WHERE s.StageID = id_;
  RETURN QUERY SELECT id_;
END $$;
-- 060: "[LoadAdvancedSetupfromStageID]" @StageID, @ClientID; "[SaveAdvancedSetup]" -> NewID.
CREATE OR REPLACE FUNCTION LoadAdvancedSetupfromStageID(StageID integer, ClientID integer) RETURNS SETOF AdvancedSetups
LANGUAGE sql STABLE AS $$ SELECT a.* FROM AdvancedSetups a WHERE a.StageID = $1 AND (coalesce($2, 0) = 0 OR a.ClientID = $2) AND NOT a.IsDeleted $$;
CREATE OR REPLACE FUNCTION SaveAdvancedSetup(SetupID integer, StageID integer, ClientID integer, Amount numeric, AccountID integer, IsDeleted boolean, UserID integer)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
DECLARE id_ integer := $1;
BEGIN
  IF coalesce(id_, 0) <= 0 THEN INSERT INTO AdvancedSetups (StageID) VALUES ($2) RETURNING AdvancedSetups.SetupID INTO id_; END IF;
  UPDATE AdvancedSetups a SET StageID = $2, ClientID = coalesce($3, 0), Amount = coalesce($4, 0), AccountID = coalesce($5, 0), IsDeleted = coalesce($6, false)
  WHERE a.SetupID = id_;
  RETURN QUERY SELECT id_;
END $$;
-- 060: "[LoadAPAdditionalOptions]" @ProcessID; "[SaveAPAdditionalOptions]" -> NewID.
CREATE OR REPLACE FUNCTION LoadAPAdditionalOptions(ProcessID integer) RETURNS SETOF APAdditionalOptions
LANGUAGE sql STABLE AS $$ SELECT o.* FROM APAdditionalOptions o WHERE o.ProcessID = $1 AND NOT o.IsDeleted $$;
CREATE OR REPLACE FUNCTION SaveAPAdditionalOptions(AdditionalOptionsID integer, ProcessID integer, AutoCheckPostToGL boolean, AutoReadyToPayOnFinalApproval boolean,
  AllowBoardApprovalManual boolean, AutoHomeownerRefundReadyToPay boolean, IsDeleted boolean, UserID integer) RETURNS TABLE (NewID integer)
LANGUAGE plpgsql AS $$
DECLARE id_ integer := $1;
BEGIN
  IF coalesce(id_, 0) <= 0 THEN INSERT INTO APAdditionalOptions (ProcessID) VALUES ($2) RETURNING APAdditionalOptions.AdditionalOptionsID INTO id_; END IF;
  UPDATE APAdditionalOptions o SET ProcessID = $2, AutoCheckPostToGL = coalesce($3, false), AutoReadyToPayOnFinalApproval = coalesce($4, false),
    AllowBoardApprovalManual = coalesce($5, false), AutoHomeownerRefundReadyToPay = coalesce($6, false), IsDeleted = coalesce($7, false)
  WHERE o.AdditionalOptionsID = id_;
  RETURN QUERY SELECT id_;
END $$;
-- 060: "[AP_LoadPaymentWorkflowDefinition]" @ClientID / "[AP_LoadPaymentWorkflowDefinitions]" -> the workflows.
-- (APOldWorkflowDefinition(dr) reads the association's APBasis with them.)
CREATE OR REPLACE VIEW APWorkflowRow AS
  SELECT w.*, c.APBasis FROM PaymentWorkflowDefinitions w LEFT JOIN Clients c ON c.ClientID = w.ClientID WHERE NOT w.IsDeleted;
CREATE OR REPLACE FUNCTION AP_LoadPaymentWorkflowDefinition(ClientID integer) RETURNS SETOF APWorkflowRow
LANGUAGE sql STABLE AS $$ SELECT w.* FROM APWorkflowRow w WHERE w.ClientID = $1 ORDER BY w.WorkflowID LIMIT 1 $$;
CREATE OR REPLACE FUNCTION AP_LoadPaymentWorkflowDefinitions() RETURNS SETOF APWorkflowRow
LANGUAGE sql STABLE AS $$ SELECT w.* FROM APWorkflowRow w ORDER BY w.ClientID $$;
-- 060: "[AP_LoadBoardAdvancedOptions]" @ClientID / "[AP_LoadAllBoardAdvancedOptions]" -> board approval counts.
-- (APOldBoardAdvancedOptions(dr): ID, ClientID, Threshold, AllAccounts, SelectedAccounts.)
CREATE OR REPLACE FUNCTION AP_LoadBoardAdvancedOptions(ClientID integer) RETURNS SETOF BoardAdvancedOptions
LANGUAGE sql STABLE AS $$ SELECT b.* FROM BoardAdvancedOptions b WHERE b.ClientID = $1 ORDER BY b.ID $$;
CREATE OR REPLACE FUNCTION AP_LoadAllBoardAdvancedOptions() RETURNS SETOF BoardAdvancedOptions
LANGUAGE sql STABLE AS $$ SELECT b.* FROM BoardAdvancedOptions b ORDER BY b.ClientID, b.ID $$;

-- 060: "[LoadInvoiceByInvoiceID]" @InvoiceID; "[APTEST_LoadInvoices]" -> invoices.
CREATE OR REPLACE FUNCTION LoadInvoiceByInvoiceID(InvoiceID integer) RETURNS SETOF APInvoiceRow
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_invoicerows($1) $$;
CREATE OR REPLACE FUNCTION APTEST_LoadInvoices() RETURNS SETOF APInvoiceRow
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_invoicerows(NULL) ORDER BY InvoiceID $$;
-- 056 ApLoad: "[AP_GetInvoiceLastModifiedByID]" @InvoiceID -> LastModified, ModifiedBy.
CREATE OR REPLACE FUNCTION AP_GetInvoiceLastModifiedByID(InvoiceID integer) RETURNS TABLE (LastModified timestamp, ModifiedBy integer)
LANGUAGE sql STABLE AS $$ SELECT i.LastModified, i.ModifiedBy FROM Invoices i WHERE i.InvoiceID = $1 $$;
-- 060: "[GetLineItemsByInvoiceID]" @InvoiceID -> the lines.
CREATE OR REPLACE FUNCTION GetLineItemsByInvoiceID(InvoiceID integer) RETURNS TABLE (
  LineItemID integer, InvoiceID integer, InvoiceNumber varchar, VendorCodeID integer, VendorCode varchar, Description varchar, LongDescription text,
  ExpenseGLAccountID integer, ExpenseAccount text, Amount numeric, CostCenterID integer, CostCenterName varchar, Quantity numeric,
  UnitOfMeasure varchar, UnitPrice numeric, Is1099Item boolean, Adjustment numeric, WorkOrderNumber varchar, PostingDate timestamp,
  VendorCredit boolean, ManualVendorCredit boolean, AmountApplied numeric, RemainingBalance numeric, RecNextAmount numeric,
  ROUnitAccountID integer, UnitID integer, PostingCodeID integer, GLTransactionID integer, ROUnitID integer)
LANGUAGE sql STABLE AS $$
  SELECT l.LineItemID, l.InvoiceID, l.InvoiceNumber, l.VendorCodeID, l.VendorCode, l.Description, coalesce(l.LongDescription, ''),
    l.ExpenseGLAccountID, l.ExpenseAccount, l.Amount, l.CostCenterID, l.CostCenterName, l.Quantity,
    coalesce(l.UnitOfMeasure, ''), l.UnitPrice, l.Is1099Item, l.Adjustment, coalesce(l.WorkOrderNumber, ''), l.PostingDate,
    l.VendorCredit, l.ManualVendorCredit, l.AmountApplied, l.RemainingBalance, l.RecNextAmount, l.ROUnitAccountID, l.UnitID, l.PostingCodeID, l.GLTransactionID, l.UnitID
  FROM LoadInvoiceLineItems($1) l
$$;
-- 060: "[LoadInvoiceActions]" @InvoiceID -> the actions taken on it; "[SaveInvoiceAction]" -> NewID.
-- (APAFactory.LoadFromDataRow reads ActionType as a tinyint, 0-255: a "char", whose byte is signed in PostgreSQL's casts;
-- and DateActionTaken as text.)
CREATE OR REPLACE FUNCTION LoadInvoiceActions(InvoiceID integer) RETURNS TABLE (ActionID integer, InvoiceID integer, StageID integer, ActionType "char",
  DateActionTaken text, ActionText varchar, Reversed boolean, ReversalID integer, GLTransactionID integer, TakenBy integer, TakenByEmployeeName text,
  DateCreated timestamp)
LANGUAGE sql STABLE AS $$
  SELECT a.ActionID, a.InvoiceID, a.StageID, (CASE WHEN a.ActionType > 127 THEN a.ActionType - 256 ELSE a.ActionType END)::"char", to_char(a.ActionTakenDate, 'MM/DD/YYYY HH24:MI:SS'), coalesce(a.ActionText, ''),
    a.Reversed, a.ReversalID, a.GLTransactionID, coalesce(a.TakenBy, 0), trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, '')), a.DateCreated
  FROM InvoiceActions a LEFT JOIN Employees e ON e.EmployeeID = a.TakenBy WHERE a.InvoiceID = $1 AND NOT a.IsDeleted ORDER BY a.ActionTakenDate, a.ActionID
$$;
CREATE OR REPLACE FUNCTION SaveInvoiceAction(ActionID integer, InvoiceID integer, StageID integer, ActionType integer, ActionTakenDate timestamp, ActionText text,
  IsDeleted boolean, Reversed boolean, ReversalID integer, GLTransactionID integer, UserID integer) RETURNS TABLE (NewID integer)
LANGUAGE plpgsql AS $$
DECLARE id_ integer := $1;
BEGIN
  IF coalesce(id_, 0) <= 0 THEN INSERT INTO InvoiceActions (InvoiceID, TakenBy) VALUES ($2, $11) RETURNING InvoiceActions.ActionID INTO id_; END IF;
  UPDATE InvoiceActions a SET InvoiceID = $2, StageID = coalesce($3, 0), ActionType = coalesce($4, 0), ActionTakenDate = $5, ActionText = $6, IsDeleted = coalesce($7, false),
    Reversed = coalesce($8, false), ReversalID = coalesce($9, 0), GLTransactionID = coalesce($10, 0) WHERE a.ActionID = id_;
  RETURN QUERY SELECT id_;
END $$;
-- 060: "[PostInvoiceApproval]" @ApproverID, @InvoiceID, @Action, @ClientID, @Name: records an approval (Action: 0 AP, 1 manager, 2 board).
CREATE OR REPLACE FUNCTION PostInvoiceApproval(ApproverID integer, InvoiceID integer, Action integer, ClientID integer, Name text) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO APApprovals (InvoiceID, ClientID, ApproverType, ApproverID, ApproverName, ApprovalDate, CreatedBy) VALUES ($2, $4, $3, $1, $5, LOCALTIMESTAMP, $1)
$$;

-- 060 SaveInvoiceHeader: @InvoiceID, @ClientID, @ProcessID, @IsDeleted, @Refund, @UserID -> NewID.
CREATE OR REPLACE FUNCTION SaveInvoiceHeader(InvoiceID integer, ClientID integer, ProcessID integer, IsDeleted boolean, Refund boolean, UserID integer)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
DECLARE id_ integer := $1;
BEGIN
  IF coalesce(id_, 0) <= 0 THEN
    INSERT INTO Invoices (ClientID, APGLAccountID, CreatedBy) VALUES ($2, coalesce((SELECT c.APGLAccountID FROM Clients c WHERE c.ClientID = $2), 0), $6)
    RETURNING Invoices.InvoiceID INTO id_;
  END IF;
  UPDATE Invoices i SET ClientID = $2, ProcessID = coalesce($3, 0), IsDeleted = coalesce($4, false), Refund = coalesce($5, false), ModifiedBy = $6, LastModified = LOCALTIMESTAMP
  WHERE i.InvoiceID = id_;
  RETURN QUERY SELECT id_;
END $$;
-- 060 SaveInvoiceDates: @InvoiceID, @InvoiceDate, @DueDate, @PostingDate, @UserID.
CREATE OR REPLACE FUNCTION SaveInvoiceDates(InvoiceID integer, InvoiceDate timestamp, DueDate timestamp, PostingDate timestamp, UserID integer) RETURNS void
LANGUAGE sql AS $$ UPDATE Invoices SET InvoiceDate = $2, DueDate = $3, PostingDate = $4, ModifiedBy = $5, LastModified = LOCALTIMESTAMP WHERE Invoices.InvoiceID = $1 $$;
-- 060 SaveInvoiceDetails: the invoice's payee, payment and workflow values (41).
CREATE OR REPLACE FUNCTION SaveInvoiceDetails(InvoiceID integer, InvoiceNumber text, RefNumber text, PayeeType smallint, PayeeID integer, PONumber text,
  PaymentType smallint, AcctTermID integer, ManualPaymentDate timestamp, ManualCheckNumber bigint, PaymentCCID integer, PaymentGLAccount integer,
  CombinePayments boolean, Amount numeric, AmountPaid numeric, RemainingBalance numeric, OnHold boolean, OnHoldDate timestamp, Rejected boolean,
  RejectedDate timestamp, RejectedBy integer, RejectedByRefType integer, RejectedReason text, Voided boolean, VoidDate timestamp, VoidGLTransactionID integer,
  APPosted boolean, PostingDate timestamp, APApproved boolean, APApprovalDate timestamp, MgrApproved boolean, MgrApprovalDate timestamp, BoardApproved boolean,
  BoardApprovalDate timestamp, Received boolean, ReceivedDate timestamp, Validated boolean, ValidatedDate timestamp, ReadyToPay boolean, ReadyToPayDate timestamp,
  UserID integer) RETURNS void
LANGUAGE sql AS $$
  UPDATE Invoices SET InvoiceNumber = $2, RefNumber = $3, PayeeType = coalesce($4, 0), PayeeID = coalesce($5, 0), PONumber = $6, PaymentTypeID = coalesce($7, 0),
    AcctTermID = coalesce($8, 0), ManualPaymentDate = $9, ManualCheckNumber = NULLIF($10, 0)::varchar, PaymentCCID = coalesce($11, 0), PaymentGLAccountID = coalesce($12, 0),
    CombinePayments = coalesce($13, false), Amount = coalesce($14, 0), OnHold = coalesce($17, false), OnHoldDate = $18, Rejected = coalesce($19, false),
    RejectedDate = $20, RejectedBy = coalesce($21, 0), RejectedReason = $23, Voided = coalesce($24, false), VoidDate = $25, VoidGLTransactionID = coalesce($26, 0),
    APPosted = coalesce($27, false), PostingDate = $28, APApproved = coalesce($29, false), APApprovedDate = $30, MgrApproved = coalesce($31, false),
    MgrApprovedDate = $32, BoardApproved = coalesce($33, false), BoardApprovedDate = $34, Received = coalesce($35, false), ReceivedDate = $36,
    Validated = coalesce($37, false), ValidatedDate = $38, ReadyToPay = coalesce($39, false), ReadyToPayDate = $40, ModifiedBy = $41, LastModified = LOCALTIMESTAMP
  WHERE Invoices.InvoiceID = $1
$$;
-- 060 SaveLineItemforInvoice: the line's values -> NewID.
CREATE OR REPLACE FUNCTION SaveLineItemforInvoice(LineItemID integer, InvoiceID integer, VendorCodeID integer, ShortDesc text, LongDesc text, ExpenseGLID integer,
  Amount numeric, CostCenterID integer, Quantity numeric, UnitOfMeasure text, UnitPrice numeric, Is1099 boolean, Adjustment numeric, WONumber text,
  PostingDate timestamp, GLTransID integer, VendorCredit boolean, RecNextAmount numeric, ManualVendorCredit boolean, RentalOwnerID integer, RentalUnitID integer,
  PostingCodeID integer, IsDeleted boolean, UserID integer) RETURNS TABLE (NewID integer)
LANGUAGE plpgsql AS $$
DECLARE id_ integer;
BEGIN
  SELECT s.NewID INTO id_ FROM SaveInvoiceLineItem($1, $2, $3, $4, $5, $6, $7, $8, $9::real, $10, $11, $12, $13, $14, NULL, $17, $19, $15, $18, $20, $21, $22, $24) s;
  UPDATE InvoiceLineItems SET GLTransactionID = coalesce($16, 0), IsDeleted = coalesce($23, false) WHERE InvoiceLineItems.LineItemID = id_;
  RETURN QUERY SELECT id_;
END $$;

-- 060 lookups of the invoice entry of the new AP process.
-- APClientDisplay(dr): the association's AP values; ForceCostCenters is its CostCenters setting.
CREATE OR REPLACE FUNCTION ap_invoiceclients(ClientID integer) RETURNS TABLE (ClientID integer, ClientName varchar, ClientCode varchar, MainModule integer,
  APBasis integer, APGLAccountID integer, EnableCentralDisbursing boolean, ForceCostCenters boolean)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName, c.ClientCode, c.MainModule, c.APBasis, c.APGLAccountID, c.EnableCentralDisbursing, c.CostCenters
  FROM Clients c WHERE $1 IS NULL OR c.ClientID = $1 ORDER BY c.ClientName
$$;
-- 060 LoadAPInvoiceClients / LoadAPInvoiceClient: the associations ("Clients") and the vendors assigned to them ("Clients1":
-- ClientID, VendorID), two result sets handed over as cursors.
CREATE OR REPLACE FUNCTION ap_invoiceclientcursors(ClientID integer, Prefix text) RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
BEGIN
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = $2 || '_c') THEN EXECUTE 'CLOSE ' || $2 || '_c'; END IF;
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = $2 || '_v') THEN EXECUTE 'CLOSE ' || $2 || '_v'; END IF;
  EXECUTE format('DECLARE %s_c CURSOR WITH HOLD FOR SELECT * FROM ap_invoiceclients(%s)', $2, coalesce($1::text, 'NULL'));
  EXECUTE format('DECLARE %s_v CURSOR WITH HOLD FOR SELECT a.RefID AS ClientID, a.VendorID FROM VendorAssignments a
    WHERE a.RefType = 1 AND NOT coalesce(a.DoNotAllow, false) AND (%s IS NULL OR a.RefID = %s) ORDER BY a.RefID, a.VendorID',
    $2, coalesce($1::text, 'NULL'), coalesce($1::text, 'NULL'));
  RETURN NEXT $2 || '_c';
  RETURN NEXT $2 || '_v';
END $$;
CREATE OR REPLACE FUNCTION LoadClientsforInvoice(UserID integer) RETURNS SETOF refcursor
LANGUAGE sql AS $$ SELECT ap_invoiceclientcursors(NULL, 'loadclientsforinvoice') $$;
CREATE OR REPLACE FUNCTION LoadClientforInvoice(ClientID integer) RETURNS SETOF refcursor
LANGUAGE sql AS $$ SELECT ap_invoiceclientcursors($1, 'loadclientforinvoice') $$;
CREATE OR REPLACE FUNCTION LoadAssignedClientsShortNew(UserID integer) RETURNS TABLE (ClientID integer, ClientName varchar, ClientCode varchar)
LANGUAGE sql STABLE AS $$ SELECT c.ClientID, c.ClientName, c.ClientCode FROM Clients c ORDER BY c.ClientName $$;
CREATE OR REPLACE FUNCTION LoadLineItemGLAccountsforInvoice(UserID integer) RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar,
  AccountName varchar, DisplayName text, AccountTypeID integer, Budgeted boolean, IsBankLink boolean, BankID integer, IsExpense boolean, Description text)
LANGUAGE sql STABLE AS $$ SELECT g.*, g.AccountTypeID = 5, g.DisplayName FROM Clients c, LATERAL ap_glaccounts(c.ClientID, 0) g $$;
CREATE OR REPLACE FUNCTION APLoadInvoicePaymentGLAccounts() RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar,
  AccountName varchar, DisplayName text, AccountTypeID integer, Budgeted boolean, IsBankLink boolean, BankID integer, IsExpense boolean, Description text,
  UseAdvancedIntegration integer)
LANGUAGE sql STABLE AS $$
  SELECT g.AccountID, g.ClientID, g.AccountNumber, g.AccountName, g.DisplayName, g.AccountTypeID, g.Budgeted, g.IsBankLink, coalesce(g.BankID, 0),
    g.AccountTypeID = 5, g.DisplayName, coalesce(b.UseAdvancedIntegration, 0)
  FROM Clients c, LATERAL ap_glaccounts(c.ClientID, 3) g LEFT JOIN Banks b ON b.BankID = g.BankID
$$;
CREATE OR REPLACE FUNCTION APLoadClientAccounts(ClientID integer) RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar,
  AccountName varchar, DisplayName text, AccountTypeID integer, Budgeted boolean, IsBankLink boolean, BankID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_glaccounts($1, 0) $$;
CREATE OR REPLACE FUNCTION LoadCostCentersforInvoice(UserID integer) RETURNS TABLE (CostCenterID integer, ClientID integer, CostCenterNumber integer, CostCenterName varchar)
LANGUAGE sql STABLE AS $$ SELECT cc.CostCenterID, cc.ClientID, cc.CostCenterNumber, cc.CostCenterName FROM CostCenters cc WHERE NOT cc.IsDeleted ORDER BY cc.ClientID, cc.CostCenterNumber $$;
CREATE OR REPLACE FUNCTION LoadPaymentTermsforInvoice() RETURNS TABLE (AcctTermID integer, AcctTerm varchar, Days integer, IsDefault boolean)
LANGUAGE sql STABLE AS $$ SELECT * FROM LoadAcctTerms() $$;
-- APPayee(dr) / APPayee(dr, true): a payee with its code, association, accepted payment types, 1099 flag and address.
CREATE OR REPLACE FUNCTION ap_invoicepayees(PayeeID integer, PayeeType integer) RETURNS TABLE (PayeeID integer, PayeeType integer, PayeeName varchar,
  PayeeCode varchar, ClientID integer, PaymentTypesAccepted integer, Requires1099 integer, InsuranceStatus integer, Address1 varchar, Address2 varchar,
  City varchar, State varchar, Zip varchar, Country varchar, UnitNumber varchar)
LANGUAGE sql STABLE AS $$
  SELECT v.VendorID, 14, v.CompanyName, coalesce(v.VendorCode, ''), 0, coalesce(v.PaymentTypesAccepted, 0), CASE WHEN v.Requires1099 THEN 1 ELSE 0 END, 0,
    v.Address1, v.Address2, v.City, v.State, v.Zip, v.Country, NULL::varchar
  FROM Vendors v WHERE NOT v.IsDeleted AND coalesce($2, 14) = 14 AND ($1 IS NULL OR v.VendorID = $1)
  UNION ALL
  SELECT o.PayeeID, 402, o.PayeeName, '', coalesce(o.ClientID, 0), 0, CASE WHEN o.Is1099 THEN 1 ELSE 0 END, 0,
    o.Address1, o.Address2, o.City, o.State, o.Zip, o.Country, NULL
  FROM OtherPayees o WHERE NOT o.IsDeleted AND coalesce($2, 402) = 402 AND ($1 IS NULL OR o.PayeeID = $1)
  UNION ALL
  SELECT $1, 13, a.PayeeName, '', 0, 0, 0, 0, a.Address1, a.Address2, a.City, a.State, a.Zip, a.Country, a.UnitNumber
  FROM GetPayeeAddress(13, $1) a WHERE $2 = 13
  ORDER BY 3
$$;
CREATE OR REPLACE VIEW ap_invoicepayees_row AS SELECT * FROM ap_invoicepayees(NULL, NULL) WHERE false;
CREATE OR REPLACE FUNCTION LoadPayeesforInvoice(IncludeVendorAddress boolean, UserID integer) RETURNS SETOF ap_invoicepayees_row
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_invoicepayees(NULL, NULL) $$;
CREATE OR REPLACE FUNCTION LoadPayeeforInvoice(PayeeID integer, PayeeType integer) RETURNS SETOF ap_invoicepayees_row
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_invoicepayees($1, $2) $$;
CREATE OR REPLACE FUNCTION LoadAcceptedPaymentTypesforInvoice() RETURNS TABLE (VendorID integer, Bitmask integer)
LANGUAGE sql STABLE AS $$ SELECT v.VendorID, v.PaymentTypesAccepted FROM Vendors v WHERE NOT v.IsDeleted $$;
CREATE OR REPLACE FUNCTION AP_GetLastPaymentInfoForClient(ClientID integer) RETURNS TABLE (ClientID integer, AccountID integer, CCID integer)
LANGUAGE sql STABLE AS $$ SELECT c.ClientID, c.LastPaymentGLAccountID, c.LastPaymentCCID FROM Clients c WHERE c.ClientID = $1 $$;
CREATE OR REPLACE FUNCTION AP_UpdateClientLastPaymentInfo(ClientID integer, AccountID integer, CCID integer) RETURNS void
LANGUAGE sql AS $$ SELECT UpdateLastPaymentGLAccountID($1, $2, $3) $$;
CREATE OR REPLACE FUNCTION AP_CheckInvoiceNumberUsage(ClientID integer, PayeeID integer, PayeeType integer, InvoiceID integer, InvoiceNumber text) RETURNS TABLE (InvoiceCount integer)
LANGUAGE sql STABLE AS $$
  SELECT count(*)::integer FROM Invoices i WHERE i.PayeeType = $3 AND i.PayeeID = $2 AND lower(i.InvoiceNumber) = lower($5) AND i.InvoiceID <> coalesce($4, 0)
    AND NOT i.Voided AND NOT i.IsDeleted
$$;
CREATE OR REPLACE FUNCTION AP_GetClientVendorIDs() RETURNS TABLE (ClientID integer, VendorID integer)
LANGUAGE sql STABLE AS $$ SELECT a.RefID, a.VendorID FROM VendorAssignments a WHERE a.RefType = 1 AND NOT a.DoNotAllow $$;
CREATE OR REPLACE FUNCTION AP_ValidateVendorLineItemCode(VendorCodeID integer, VendorCode text, VendorID integer, ClientID integer, Description text,
  ExpenseGLAccountID integer, CostCenterID integer, UserID integer) RETURNS TABLE (VendorCodeID integer)
LANGUAGE sql STABLE AS $$ SELECT coalesce(NULLIF($1, 0), (SELECT a.VendorAssignmentID FROM VendorAssignments a WHERE a.VendorID = $3 AND a.RefType = 1 AND a.RefID = $4 LIMIT 1), 0) $$;
CREATE OR REPLACE FUNCTION LoadBudgetBalanceforAcctID(AccountID integer) RETURNS TABLE (AccountID integer, BudgetAmount numeric, CurrentAmount numeric, RemainingAmount numeric)
LANGUAGE sql STABLE AS $$
  SELECT $1, 0::numeric, b.Balance, -b.Balance FROM GetAccountBalance(0, $1) b
$$;
CREATE OR REPLACE FUNCTION AP_LoadGLEntriesForInvoice(InvoiceID integer) RETURNS SETOF GeneralLedger
LANGUAGE sql STABLE AS $$ SELECT * FROM LoadInvoiceGLEntries($1) $$;
CREATE OR REPLACE FUNCTION AP_LoadAppliedPaymentsByInvoiceID(InvoiceID integer) RETURNS SETOF AppliedPaymentsAP
LANGUAGE sql STABLE AS $$ SELECT a.* FROM AppliedPaymentsAP a WHERE a.InvoiceID = $1 AND NOT a.IsDeleted ORDER BY a.ID $$;
CREATE OR REPLACE FUNCTION AP_LoadAppliedPaymentsByPaymentID(PaymentID integer) RETURNS SETOF AppliedPaymentsAP
LANGUAGE sql STABLE AS $$ SELECT a.* FROM AppliedPaymentsAP a WHERE a.PaymentID = $1 AND NOT a.IsDeleted ORDER BY a.ID $$;
CREATE OR REPLACE FUNCTION AP_LoadPaymentInvoices(PaymentID integer) RETURNS SETOF APInvoiceRow
LANGUAGE sql STABLE AS $$ SELECT * FROM LoadInvoicesLinkedToPayment($1) $$;
CREATE OR REPLACE FUNCTION AP_LoadPaymentIDsByInvoiceID(InvoiceID integer) RETURNS TABLE (PaymentID integer)
LANGUAGE sql STABLE AS $$ SELECT k.PaymentID FROM LinkInvoiceToPayment k WHERE k.InvoiceID = $1 AND NOT k.IsDeleted ORDER BY k.PaymentID $$;
CREATE OR REPLACE FUNCTION LoadDataAudit() RETURNS TABLE (LogID integer, RefType integer, RefID integer, Action varchar, UserID integer, Description text, ModifiedDate timestamp)
LANGUAGE sql STABLE AS $$ SELECT l.LogID, l.RefType, l.RefID, l.Action, l.UserID, l.Description, l.LogDate FROM APLog l ORDER BY l.LogDate DESC $$;
CREATE OR REPLACE FUNCTION ClearPayment(PaymentID integer) RETURNS void
LANGUAGE sql AS $$ SELECT ClearPayment($1, 0) $$;
-- 060 SaveVendorCreditMemo sends Is1099Item as an integer.
CREATE OR REPLACE FUNCTION SaveVendorCreditMemo(VendorCreditID integer, ClientID integer, PayeeType integer, PayeeID integer, Description text,
  RefNumber text, Amount numeric, PostToGLDate timestamp, PostToGL boolean, EntryDate timestamp, GLExpenseAccount integer, GLDebitAccount integer,
  GLTransactionID integer, CostCenterID integer, Is1099Item integer, VoidGLTransactionID integer, IsDeleted boolean, UserID integer)
RETURNS TABLE (NewID integer) LANGUAGE sql AS $$
  SELECT * FROM SaveVendorCreditMemo($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, coalesce($15, 0) <> 0, $16, $17, $18)
$$;
-- 060 GetRecurringInvoices: @in_ClientID, @in_PayeeID, @in_UserID -> the payee's memorized invoices there.
DROP FUNCTION IF EXISTS GetRecurringInvoices(integer);
CREATE OR REPLACE FUNCTION GetRecurringInvoices(ClientID integer, PayeeID integer, UserID integer) RETURNS SETOF APInvoiceRow
LANGUAGE sql STABLE AS $$
  SELECT r.* FROM ap_invoicerows(NULL) r WHERE r.Recurring AND NOT r.Voided AND (coalesce($1, 0) = 0 OR r.ClientID = $1) AND (coalesce($2, 0) = 0 OR r.PayeeID = $2)
$$;

-- ===== Check layouts, assigned associations, notes, bank account requests =====

-- Check printing, frmPayment, payment viewer: "EXEC LoadCheckSetting <ClientID>" -> the association's layout, else the default.
CREATE OR REPLACE FUNCTION LoadCheckSetting(ClientID integer) RETURNS SETOF CheckSettings
LANGUAGE sql STABLE AS $$
  SELECT s.* FROM CheckSettings s WHERE NOT s.IsDeleted AND (s.ClientID = $1 OR s.IsDefault) ORDER BY s.ClientID = $1 DESC, s.CheckSettingID LIMIT 1
$$;
-- 060, 041, 092, frmCheckLayout: "[LoadCheckSettings]" -> every layout whole, as CheckSetting(dr) reads it (DisplayName: its name).
DROP FUNCTION IF EXISTS LoadCheckSettings();
CREATE OR REPLACE VIEW APCheckSettingRow AS SELECT s.*, s.Name AS DisplayName, 0 AS AccountID FROM CheckSettings s;
CREATE OR REPLACE FUNCTION LoadCheckSettings() RETURNS SETOF APCheckSettingRow
LANGUAGE sql STABLE AS $$ SELECT s.* FROM APCheckSettingRow s WHERE NOT s.IsDeleted ORDER BY s.Name $$;

-- Many forms: "EXEC LoadAssignedClients <UserID>" -> the associations the user works with (not deleted).
CREATE OR REPLACE FUNCTION LoadAssignedClients(UserID integer) RETURNS TABLE (ClientID integer, ClientName varchar, ClientCode varchar, Inactive boolean,
  CategoryID integer, Category varchar, VendorID integer, Vendor varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName, c.ClientCode, c.InActive, 0, NULL::varchar, 0, NULL::varchar
  FROM rprt_assigned_clients($1) a JOIN Clients c ON c.ClientID = a.ClientID ORDER BY c.ClientName
$$;

-- frmAccountNotes, LeaseProfile, 056: "EXEC LoadCombinedNotes <UnitAccountID>, <UnitID>, <filter>" -> the notes of the
-- account (RefType 13) and of its home (RefType 3), with their author's and category's names.
DROP FUNCTION IF EXISTS LoadCombinedNotes(integer, integer, integer);
CREATE OR REPLACE FUNCTION LoadCombinedNotes(UnitAccountID integer, UnitID integer, Filter integer)
RETURNS TABLE (NoteID integer, RefType integer, RefID integer, Type integer, Note text, NoteDate timestamp,
  InternalViewOnly boolean, BoardMembersOK boolean, AlertID integer, TaskID integer, CategoryID integer,
  AuthorID integer, ModifiedByName varchar, Recurring boolean, IsDeleted boolean, Author text, Category varchar)
LANGUAGE sql STABLE AS $$
  SELECT n.*, trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, '')), c.CategoryName::varchar
  FROM Notes n LEFT JOIN Employees e ON e.EmployeeID = n.AuthorID LEFT JOIN NoteCategories c ON c.CategoryID = n.CategoryID
  WHERE NOT n.IsDeleted AND ((n.RefType = 13 AND n.RefID = $1) OR (n.RefType = 3 AND n.RefID = $2)) ORDER BY n.NoteID DESC
$$;

-- 025, frmRequestNewBankAccount: "[SaveBankAccountRequest]" @AccountID, @AccountNumber, @Status, @UserID -> NewID;
-- CommonFunctions: @in_AccountID, @in_SubmitDate, @in_AccountNumber, @in_Status, @in_UserID, @io_RequestID (in/out).
CREATE OR REPLACE FUNCTION SaveBankAccountRequest(AccountID integer, AccountNumber text, Status integer, UserID integer) RETURNS TABLE (NewID integer)
LANGUAGE sql AS $$
  INSERT INTO BankAccountRequests (AccountID, AccountNumber, Status, SubmitDate, CreatedBy) VALUES ($1, $2, coalesce($3, 0), LOCALTIMESTAMP, $4) RETURNING RequestID
$$;
CREATE OR REPLACE FUNCTION SaveBankAccountRequest(AccountID integer, SubmitDate timestamp, AccountNumber text, Status integer, UserID integer, RequestID integer)
RETURNS TABLE (io_RequestID integer) LANGUAGE plpgsql AS $$
DECLARE id_ integer := $6;
BEGIN
  IF coalesce(id_, 0) <= 0 THEN INSERT INTO BankAccountRequests (CreatedBy) VALUES ($5) RETURNING BankAccountRequests.RequestID INTO id_; END IF;
  UPDATE BankAccountRequests r SET AccountID = coalesce($1, 0), SubmitDate = $2, AccountNumber = $3, Status = coalesce($4, 0) WHERE r.RequestID = id_;
  UPDATE Accounts SET BankAccountRequestID = id_ WHERE Accounts.AccountID = $1;
  RETURN QUERY SELECT id_;
END $$;

-- ===== Round 6: vendor lists and contacts, AP payment applications =====

-- frmVendors / frmVendorCredits: the vendors at a level (-1 all, 0 a division's associations,
-- 1 an association), by what they are assigned to (VendorAssignments, RefType 1 an association).
CREATE OR REPLACE FUNCTION LoadVendorsShort(DataItemType integer, ID integer) RETURNS SETOF Vendors
LANGUAGE sql STABLE AS $$
  SELECT v.* FROM Vendors v
  WHERE NOT v.IsDeleted
    AND (COALESCE($1, -1) NOT IN (0, 1)
         OR EXISTS (SELECT 1 FROM VendorAssignments a LEFT JOIN Clients c ON c.ClientID = a.RefID
                    WHERE a.VendorID = v.VendorID AND a.RefType = 1 AND NOT COALESCE(a.DoNotAllow, false)
                      AND (($1 = 1 AND a.RefID = $2) OR ($1 = 0 AND c.DivisionID = $2))))
  ORDER BY COALESCE(NULLIF(v.DBA, ''), v.CompanyName), v.VendorID
$$;

-- Vendor.LoadVendorContacts: a vendor's contacts (VendorContact(row)), the primary one first.
CREATE OR REPLACE FUNCTION LoadVendorContacts(VendorID integer) RETURNS SETOF VendorContacts
LANGUAGE sql STABLE AS $$
  SELECT * FROM VendorContacts c WHERE c.VendorID = $1 AND NOT COALESCE(c.IsDeleted, false) ORDER BY COALESCE(c.IsPrimary, false) DESC, c.VContactID
$$;

-- 060 SaveFunctionsData.SavePaymentApplication: what a payment pays of an invoice line (0 adds);
-- the row's ID comes back as out_ID.
CREATE OR REPLACE FUNCTION SavePaymentApplicationAP(in_AppliedPaymentID integer, in_PaymentID integer, in_InvoiceID integer, in_LineItemID integer,
  in_PaymentAccountID integer, in_CostCenterID integer, in_Amount numeric, in_GLTransactionID integer, in_UserID integer, in_IsDeleted boolean)
RETURNS TABLE (out_ID integer) LANGUAGE plpgsql AS $$
DECLARE id_ integer := $1;
BEGIN
  IF COALESCE(id_, 0) <= 0 THEN
    INSERT INTO AppliedPaymentsAP (PaymentID, InvoiceID, LineItemID, PaymentGLAccount, CostCenterID, Amount, GLTransactionID, CreatedBy, IsDeleted)
    VALUES (COALESCE($2, 0), COALESCE($3, 0), COALESCE($4, 0), COALESCE($5, 0), COALESCE($6, 0), COALESCE($7, 0), COALESCE($8, 0), $9, COALESCE($10, false))
    RETURNING AppliedPaymentsAP.ID INTO id_;
  ELSE
    UPDATE AppliedPaymentsAP a SET PaymentID = COALESCE($2, 0), InvoiceID = COALESCE($3, 0), LineItemID = COALESCE($4, 0), PaymentGLAccount = COALESCE($5, 0),
           CostCenterID = COALESCE($6, 0), Amount = COALESCE($7, 0), GLTransactionID = COALESCE($8, 0), IsDeleted = COALESCE($10, false)
    WHERE a.ID = id_;
  END IF;
  RETURN QUERY SELECT id_;
END $$;

-- ===== Payment save with its items as a table input =====

-- 060 SaveFunctionsData.SavePayment, LoadFunctionsData.LoadValidationErrorCodes: "[LoadPaymentValidationErrors]"
-- with the payment's items (@in_PaymentItems: LineItemID, Amount; a vendor credit's amount negative), @in_PaymentDate,
-- @in_Override, @in_PaymentType, @in_UserID -> "results": one row (ErrorCode, ErrorText, AllowOverride) for each
-- check of ValidationErrorCode the items fail; a closed AP period (PAY113) alone may be overridden.
CREATE OR REPLACE FUNCTION LoadPaymentValidationErrors(in_PaymentItems jsonb, in_PaymentDate timestamp, in_Override boolean,
  in_PaymentType integer, in_UserID integer) RETURNS TABLE (ErrorCode varchar, ErrorText varchar, AllowOverride boolean)
LANGUAGE sql STABLE AS $$
  WITH items AS (
    SELECT x.lineitemid, coalesce(x.amount, 0) AS amount FROM jsonb_to_recordset(coalesce($1, '[]'::jsonb)) AS x(lineitemid integer, amount numeric)),
  lines AS (
    SELECT it.amount, l.Amount AS LineAmount, i.InvoiceID, i.ClientID, i.InvoiceDate, coalesce(i.Voided, false) AS Voided,
      (SELECT coalesce(sum(ap.Amount), 0) FROM AppliedPaymentsAP ap JOIN Payments p ON p.PaymentID = ap.PaymentID
       WHERE ap.LineItemID = l.LineItemID AND NOT ap.IsDeleted AND NOT p.Voided AND NOT p.IsDeleted) AS Applied
    FROM items it
    LEFT JOIN InvoiceLineItems l ON l.LineItemID = it.lineitemid AND NOT coalesce(l.IsDeleted, false)
    LEFT JOIN Invoices i ON i.InvoiceID = l.InvoiceID AND NOT coalesce(i.IsDeleted, false))
  SELECT 'PAY119'::varchar, NULL::varchar, false WHERE NOT EXISTS (SELECT 1 FROM items)
  UNION ALL SELECT 'PAY120', NULL, false WHERE $2 IS NULL
  UNION ALL SELECT 'PAY101', NULL, false WHERE EXISTS (SELECT 1 FROM lines WHERE InvoiceID IS NULL)
  UNION ALL SELECT 'PAY103', NULL, false WHERE EXISTS (SELECT 1 FROM lines WHERE amount = 0)
  UNION ALL SELECT 'PAY106', NULL, false WHERE (SELECT sum(amount) FROM items) < 0 AND coalesce($4, 0) <> -4
  UNION ALL SELECT 'PAY107', NULL, false WHERE EXISTS (SELECT 1 FROM lines WHERE Voided)
  UNION ALL SELECT 'PAY104', NULL, false WHERE EXISTS (SELECT 1 FROM lines WHERE InvoiceID IS NOT NULL AND abs(amount) > abs(LineAmount - Applied))
  UNION ALL SELECT 'PAY109', NULL, false WHERE EXISTS (SELECT 1 FROM lines WHERE $2::date < InvoiceDate::date)
  UNION ALL SELECT 'PAY113', NULL, true
  WHERE EXISTS (SELECT 1 FROM lines n JOIN ClientClosings c ON c.ClientID = n.ClientID AND c.ClosingType = 1 AND NOT c.IsDeleted
                WHERE $2::date <= c.ClosingDate::date)
$$;

-- 060 SaveFunctionsData.SavePayment: "[AP_SavePayment]" with the payment's items (@in_PaymentItems, as above), then
-- SavePayment's values, @in_VoidGLTransactionID and @in_Override -> NewID. A new payment whose items fail a check
-- (unless all of them may be overridden and @in_Override is set) is not saved: the error says PAY999, and the caller
-- then reads the checks from LoadPaymentValidationErrors.
CREATE OR REPLACE FUNCTION AP_SavePayment(in_PaymentItems jsonb, PaymentID integer, ClientID integer, PaymentGLAccountID integer, PaymentCCID integer,
  PayeeName text, PayeeType integer, PayeeID integer, PaymentType integer, CheckNumber bigint, Amount numeric, PaymentDate timestamp, Memo text,
  PayeeAddress text, Printed boolean, GLTransactionID integer, APBasis integer, Voided boolean, BatchID integer, Manual boolean,
  FromAPI boolean, ManualCheckNumSeries integer, UserID integer, in_VoidGLTransactionID integer, in_Override boolean)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
DECLARE id_ integer;
BEGIN
  IF coalesce($2, 0) <= 0 AND EXISTS (SELECT 1 FROM LoadPaymentValidationErrors($1, $12, $25, $9, $23) e
                                      WHERE NOT e.AllowOverride OR NOT coalesce($25, false)) THEN
    RAISE EXCEPTION 'PAY999: the payment failed its validation.';
  END IF;
  SELECT s.NewID INTO id_ FROM SavePayment($2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18, $19, $20, $21, $22, $23) s;
  UPDATE Payments p SET VoidGLTransactionID = coalesce($24, 0),
    VoidDate = CASE WHEN coalesce($18, false) THEN coalesce(p.VoidDate, LOCALTIMESTAMP) END
  WHERE p.PaymentID = id_;
  RETURN QUERY SELECT id_;
END $$;

-- 060 LoadFunctionsData.GetNextCheckNumber (APInvoiceEntry.PostPayment): "SELECT dbo.GetNextCheckNum(<ClientID>, <AccountID>)" -> the
-- next number of the bank account's checks (as SavePayment numbers them); with no account, of the association's.
CREATE OR REPLACE FUNCTION GetNextCheckNum(ClientID integer, AccountID integer) RETURNS bigint
LANGUAGE sql STABLE AS $$
  SELECT greatest(coalesce(max(ap_checknum(p.CheckNumber::text)) + 1, 0), coalesce((SELECT a.StartingCheckNumber FROM Accounts a WHERE a.AccountID = $2), 1), 1)
  FROM Payments p WHERE NOT p.IsDeleted AND CASE WHEN coalesce($2, 0) > 0 THEN p.PaymentGLAccountID = $2 ELSE p.ClientID = $1 END
$$;

-- AP automation
-- frmAPAutomation (005) and its detail forms (015 frmAPAutomationBatchDetails, frmAPAutomationPaymentDetails): the payments
-- the program sent through an outside payment provider (Payments.PaymentType -9 Veltalix, -10 Avid), the provider's batches
-- holding them and their histories (tables APAutomation*, written by the providers' integration). The ID lists come as
-- table inputs (@BatchIDs; @PaymentsIDs, @BatchesIDs). Dates filter whole days, either may be null.

-- A provider's batches created within StartDate..EndDate, with their payments' count and total.
CREATE OR REPLACE FUNCTION ap_automationbatches(PaymentType integer, StartDate timestamp, EndDate timestamp)
RETURNS TABLE (BatchId integer, ClientName varchar, AvidBatchId varchar, BatchStatus varchar, RelatedBatchId integer, DateCreated timestamp,
  LastModified timestamp, TotalPayments integer, TotalAmount numeric, Notes text)
LANGUAGE sql STABLE AS $$
  SELECT b.BatchID, c.ClientName, b.ProviderBatchID, b.BatchStatus, b.RelatedBatchID, b.DateCreated, b.LastModified,
    (SELECT count(*)::integer FROM APAutomationBatchPayments bp WHERE bp.BatchID = b.BatchID),
    (SELECT coalesce(sum(p.Amount), 0) FROM APAutomationBatchPayments bp JOIN Payments p ON p.PaymentID = bp.PaymentID WHERE bp.BatchID = b.BatchID),
    b.Notes
  FROM APAutomationBatches b LEFT JOIN Clients c ON c.ClientID = b.ClientID
  WHERE b.PaymentType = $1 AND ($2 IS NULL OR b.DateCreated >= $2::date) AND ($3 IS NULL OR b.DateCreated < $3::date + 1)
  ORDER BY b.DateCreated DESC, b.BatchID DESC
$$;
CREATE OR REPLACE VIEW APAutomationBatchRow AS SELECT * FROM ap_automationbatches(0, NULL, NULL) WHERE false;

-- A provider's payments, each in the batch that holds it (one no batch holds yet: batch 0, status PENDING), of one batch
-- or all, submitted (not yet: paid) within StartDate..EndDate.
CREATE OR REPLACE FUNCTION ap_automationpayments(PaymentType integer, BatchId integer, StartDate timestamp, EndDate timestamp)
RETURNS TABLE (PaymentId integer, BatchId integer, ClientName varchar, Type varchar, PaymentType varchar, AvidPaymentId integer, AvidBatchId varchar,
  PayeeName varchar, PaymentStatus varchar, Amount numeric, InvoiceNumbers text, CheckNumber varchar, SubmissionDate timestamp,
  LastModified timestamp, Notes text)
LANGUAGE sql STABLE AS $$
  SELECT p.PaymentID, coalesce(b.BatchID, 0), c.ClientName, bp.PaymentMethod, bp.PaymentMethod, bp.ProviderPaymentID, b.ProviderBatchID,
    p.PayeeName, coalesce(bp.PaymentStatus, 'PENDING'), p.Amount,
    (SELECT string_agg(i.InvoiceNumber, ', ' ORDER BY i.InvoiceNumber) FROM LinkInvoiceToPayment k JOIN Invoices i ON i.InvoiceID = k.InvoiceID
     WHERE k.PaymentID = p.PaymentID AND NOT k.IsDeleted),
    p.CheckNumber, bp.SubmissionDate, coalesce(bp.LastModified, p.LastModified), bp.Notes
  FROM Payments p
  LEFT JOIN APAutomationBatchPayments bp ON bp.PaymentID = p.PaymentID
  LEFT JOIN APAutomationBatches b ON b.BatchID = bp.BatchID
  LEFT JOIN Clients c ON c.ClientID = p.ClientID
  WHERE p.PaymentType = $1 AND NOT p.IsDeleted AND ($2 IS NULL OR b.BatchID = $2)
    AND ($3 IS NULL OR coalesce(bp.SubmissionDate, p.PaymentDate) >= $3::date) AND ($4 IS NULL OR coalesce(bp.SubmissionDate, p.PaymentDate) < $4::date + 1)
  ORDER BY p.PaymentID, b.BatchID
$$;
CREATE OR REPLACE VIEW APAutomationPaymentRow AS SELECT * FROM ap_automationpayments(0, NULL, NULL, NULL) WHERE false;

-- The status chart: each status of the list with its count and the provider's colour for it (grey where it names none).
CREATE OR REPLACE FUNCTION ap_automationstatuschart(PaymentType integer, Statuses varchar[])
RETURNS TABLE (StatusName varchar, StatusCount integer, StatusColor varchar)
LANGUAGE sql STABLE AS $$
  SELECT x.s, count(*)::integer,
    coalesce((SELECT s.StatusColor FROM APAutomationStatuses s WHERE s.PaymentType = $1 AND s.StatusName = x.s ORDER BY s.StatusID LIMIT 1), '#808080')
  FROM unnest($2) x(s) GROUP BY x.s ORDER BY x.s
$$;

-- @StartDate, @EndDate -> the batches ("VeltalixBatch", "AvidBatch") and their status chart ("StatusInfo").
CREATE OR REPLACE FUNCTION AP_GetVeltalixBatches_APAutomation(StartDate timestamp, EndDate timestamp) RETURNS SETOF APAutomationBatchRow
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_automationbatches(-9, $1, $2) $$;
CREATE OR REPLACE FUNCTION AP_GetAvidBatches_APAutomation(StartDate timestamp, EndDate timestamp) RETURNS SETOF APAutomationBatchRow
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_automationbatches(-10, $1, $2) $$;
CREATE OR REPLACE FUNCTION AP_GetVeltalixBatchesStatusChartInfo_APAutomation(StartDate timestamp, EndDate timestamp)
RETURNS TABLE (StatusName varchar, StatusCount integer, StatusColor varchar)
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_automationstatuschart(-9, ARRAY(SELECT b.BatchStatus FROM ap_automationbatches(-9, $1, $2) b)) $$;
CREATE OR REPLACE FUNCTION AP_GetAvidBatchesStatusChartInfo_APAutomation(StartDate timestamp, EndDate timestamp)
RETURNS TABLE (StatusName varchar, StatusCount integer, StatusColor varchar)
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_automationstatuschart(-10, ARRAY(SELECT b.BatchStatus FROM ap_automationbatches(-10, $1, $2) b)) $$;

-- @BatchIDs -> the Veltalix batches' status history ("VeltalixBatchHistory").
CREATE OR REPLACE FUNCTION AP_GetVeltalixBatchesHistory_APAutomation(BatchIDs integer[])
RETURNS TABLE (BatchHistoryId integer, BatchId integer, BatchStatus varchar, DateCreated timestamp, Notes text)
LANGUAGE sql STABLE AS $$
  SELECT h.BatchHistoryID, h.BatchID, h.BatchStatus, h.DateCreated, h.Notes FROM APAutomationBatchHistory h
  WHERE h.BatchID = ANY($1) ORDER BY h.BatchID, h.DateCreated, h.BatchHistoryID
$$;

-- @BatchId (null: all), @StartDate, @EndDate -> the payments ("VeltalixBatchPayments", "AvidBatchPayments") and their
-- status chart ("StatusInfo").
CREATE OR REPLACE FUNCTION AP_GetVeltalixPayments_APAutomation(BatchId integer, StartDate timestamp, EndDate timestamp) RETURNS SETOF APAutomationPaymentRow
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_automationpayments(-9, $1, $2, $3) $$;
CREATE OR REPLACE FUNCTION AP_GetAvidPayments_APAutomation(BatchId integer, StartDate timestamp, EndDate timestamp) RETURNS SETOF APAutomationPaymentRow
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_automationpayments(-10, $1, $2, $3) $$;
CREATE OR REPLACE FUNCTION AP_GetVeltalixPaymentsStatusChartInfo_APAutomation(BatchId integer, StartDate timestamp, EndDate timestamp)
RETURNS TABLE (StatusName varchar, StatusCount integer, StatusColor varchar)
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_automationstatuschart(-9, ARRAY(SELECT p.PaymentStatus FROM ap_automationpayments(-9, $1, $2, $3) p)) $$;
CREATE OR REPLACE FUNCTION AP_GetAvidPaymentsStatusChartInfo_APAutomation(BatchId integer, StartDate timestamp, EndDate timestamp)
RETURNS TABLE (StatusName varchar, StatusCount integer, StatusColor varchar)
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_automationstatuschart(-10, ARRAY(SELECT p.PaymentStatus FROM ap_automationpayments(-10, $1, $2, $3) p)) $$;

-- @PaymentId -> the payment as its latest batch holds it ("VeltalixPayment", "AvidPayment"); none while no batch holds it
-- (the caller then says it is not submitted).
CREATE OR REPLACE FUNCTION AP_GetVeltalixPaymentById_APAutomation(PaymentId integer) RETURNS SETOF APAutomationPaymentRow
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_automationpayments(-9, NULL, NULL, NULL) p WHERE p.PaymentId = $1 AND p.BatchId > 0 ORDER BY p.BatchId DESC LIMIT 1 $$;
CREATE OR REPLACE FUNCTION AP_GetAvidPaymentById_APAutomation(PaymentId integer) RETURNS SETOF APAutomationPaymentRow
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_automationpayments(-10, NULL, NULL, NULL) p WHERE p.PaymentId = $1 AND p.BatchId > 0 ORDER BY p.BatchId DESC LIMIT 1 $$;

-- @PaymentsIDs, @BatchesIDs -> the payments' status history in those batches ("VeltalixBatchPaymentsHistory",
-- "AvidBatchPaymentsHistory").
CREATE OR REPLACE FUNCTION AP_GetVeltalixPaymentsHistory_APAutomation(PaymentsIDs integer[], BatchesIDs integer[])
RETURNS TABLE (PaymentHistoryId integer, PaymentId integer, BatchId integer, VeltalixPaymentId integer, PaymentStatus varchar, DateCreated timestamp, Notes text)
LANGUAGE sql STABLE AS $$
  SELECT h.PaymentHistoryID, bp.PaymentID, bp.BatchID, bp.ProviderPaymentID, h.PaymentStatus, h.DateCreated, h.Notes
  FROM APAutomationPaymentHistory h JOIN APAutomationBatchPayments bp ON bp.BatchPaymentID = h.BatchPaymentID
  WHERE bp.PaymentID = ANY($1) AND bp.BatchID = ANY($2) ORDER BY bp.PaymentID, h.DateCreated, h.PaymentHistoryID
$$;
CREATE OR REPLACE FUNCTION AP_GetAvidPaymentsHistory_APAutomation(PaymentsIDs integer[], BatchesIDs integer[])
RETURNS TABLE (PaymentHistoryId integer, PaymentId integer, BatchId integer, AvidPaymentId integer, PaymentStatus varchar, DateCreated timestamp, Notes text)
LANGUAGE sql STABLE AS $$
  SELECT h.PaymentHistoryID, bp.PaymentID, bp.BatchID, bp.ProviderPaymentID, h.PaymentStatus, h.DateCreated, h.Notes
  FROM APAutomationPaymentHistory h JOIN APAutomationBatchPayments bp ON bp.BatchPaymentID = h.BatchPaymentID
  WHERE bp.PaymentID = ANY($1) AND bp.BatchID = ANY($2) ORDER BY bp.PaymentID, h.DateCreated, h.PaymentHistoryID
$$;

-- @PaymentsIDs, @BatchesIDs -> the invoices each payment pays, with what it pays on each, once for each of those batches
-- holding it (batch 0 while none does) ("Invoices").
CREATE OR REPLACE FUNCTION AP_GetVeltalixPaymentsInvoices_APAutomation(PaymentsIDs integer[], BatchesIDs integer[])
RETURNS TABLE (InvoiceId integer, PaymentId integer, BatchId integer, VeltalixTransactionId integer, InvoiceNumber varchar, InvoiceDate timestamp,
  Amount numeric, Notes text)
LANGUAGE sql STABLE AS $$
  SELECT i.InvoiceID, k.PaymentID, coalesce(bp.BatchID, 0), bp.ProviderPaymentID, i.InvoiceNumber, i.InvoiceDate,
    coalesce((SELECT sum(a.Amount) FROM AppliedPaymentsAP a WHERE a.PaymentID = k.PaymentID AND a.InvoiceID = k.InvoiceID AND NOT a.IsDeleted), i.Amount),
    i.VendorNotes
  FROM LinkInvoiceToPayment k JOIN Invoices i ON i.InvoiceID = k.InvoiceID
  LEFT JOIN APAutomationBatchPayments bp ON bp.PaymentID = k.PaymentID AND bp.BatchID = ANY($2)
  WHERE k.PaymentID = ANY($1) AND NOT k.IsDeleted ORDER BY k.PaymentID, i.InvoiceNumber
$$;
CREATE OR REPLACE FUNCTION AP_GetAvidPaymentsInvoices_APAutomation(PaymentsIDs integer[], BatchesIDs integer[])
RETURNS TABLE (InvoiceId integer, PaymentId integer, BatchId integer, AvidPaymentId integer, InvoiceNumber varchar, InvoiceDate timestamp,
  Amount numeric, Notes text)
LANGUAGE sql STABLE AS $$ SELECT * FROM AP_GetVeltalixPaymentsInvoices_APAutomation($1, $2) $$;

-- @PaymentsIDs, @BatchesIDs -> the child payments Avid split those payments into in those batches ("AvidChildPayments").
CREATE OR REPLACE FUNCTION AP_GetAvidChildPayments_APAutomation(PaymentsIDs integer[], BatchesIDs integer[])
RETURNS TABLE (ChildPaymentId integer, PaymentId integer, BatchId integer, BatchPaymentId integer, AvidChildPaymentId integer, AvidParentPaymentId integer,
  AvidChildPaymentStatus varchar, AvidChildPaymentMethod varchar, AvidChildPaymentAmount numeric, DateCreated timestamp, Notes text)
LANGUAGE sql STABLE AS $$
  SELECT ch.ChildPaymentID, bp.PaymentID, bp.BatchID, bp.BatchPaymentID, ch.AvidChildPaymentID, bp.ProviderPaymentID, ch.AvidChildPaymentStatus,
    ch.AvidChildPaymentMethod, ch.AvidChildPaymentAmount, ch.DateCreated, ch.Notes
  FROM APAutomationChildPayments ch JOIN APAutomationBatchPayments bp ON bp.BatchPaymentID = ch.BatchPaymentID
  WHERE bp.PaymentID = ANY($1) AND bp.BatchID = ANY($2) ORDER BY bp.PaymentID, ch.ChildPaymentID
$$;

-- MgmtCoFunctions.CheckVoidPostingDate / CheckPostingDate: "[LoadMgmtCoPostingLimitDays]" (a scalar) -> the management
-- company's posting limit in days (0 or none: no limit checked).
CREATE OR REPLACE FUNCTION LoadMgmtCoPostingLimitDays() RETURNS integer
LANGUAGE sql STABLE AS $$ SELECT coalesce((SELECT m.PostingLimitDays FROM MgmtCoSettings m ORDER BY m.MgmtCoID LIMIT 1), 0) $$;

-- VendorCreditApplication.CreditMemo: "[LoadVendorInvoiceCredit]" @CreditMemoID -> "VC": the vendor credit the application
-- draws on, as VendorCreditMemo(row) reads it.
CREATE OR REPLACE FUNCTION LoadVendorInvoiceCredit(CreditMemoID integer) RETURNS SETOF APVendorCreditRow
LANGUAGE sql STABLE AS $$ SELECT * FROM ap_vendorcreditrows() r WHERE r.VendorCreditID = $1 $$;
