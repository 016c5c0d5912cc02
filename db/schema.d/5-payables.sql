-- Tables of the group 'payables' (../shared/procs.groups): approvals of an invoice, the GL
-- transactions an invoice posted, recurring-invoice categories, vendors' assignments to
-- associations, insurance types, the central disbursing daily reports and each association's
-- payment workflow. Written from the columns the program's SQL and objects read and write.

-- An approval of an invoice (Approval.vb, frmMultiApproval): ApproverType 0 AP, 1 manager, 2 board.
CREATE TABLE IF NOT EXISTS APApprovals (
  ApprovalID serial PRIMARY KEY,
  InvoiceID integer NOT NULL,
  ClientID integer NOT NULL DEFAULT 0,
  ApproverType integer NOT NULL DEFAULT 0,
  ApproverID integer NOT NULL DEFAULT 0,
  ApproverRefType integer NOT NULL DEFAULT 0,
  ApproverName varchar(100),
  ApprovalDate timestamp,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The GL transactions (tokens) written for an invoice: ActionType an InvoiceActionTypes value.
CREATE TABLE IF NOT EXISTS LinkGLTransactionToInvoice (
  LinkID serial PRIMARY KEY,
  InvoiceID integer NOT NULL,
  GLTransactionID integer NOT NULL DEFAULT 0,
  ActionType integer NOT NULL DEFAULT 0,
  ActionDate timestamp,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS RecurringInvoiceCategories (
  CategoryID serial PRIMARY KEY,
  Category varchar(100) NOT NULL,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- A vendor's assignment to an association (RefType 1: a client) or cost center; DoNotAllow bars it.
CREATE TABLE IF NOT EXISTS VendorAssignments (
  VendorAssignmentID serial PRIMARY KEY,
  VendorID integer NOT NULL,
  RefID integer NOT NULL DEFAULT 0,
  RefType integer NOT NULL DEFAULT 1,
  DoNotAllow boolean NOT NULL DEFAULT false,
  AccountNumber varchar(50),
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP
);

CREATE TABLE IF NOT EXISTS InsuranceTypes (
  InsuranceTypeID serial PRIMARY KEY,
  InsuranceType varchar(100) NOT NULL,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Central disbursing's daily log (SaveCDReport, LoadCDReports, frmCDReports).
CREATE TABLE IF NOT EXISTS CDReports (
  CDReportID serial PRIMARY KEY,
  CDReportDate timestamp NOT NULL DEFAULT LOCALTIMESTAMP,
  CDReportHTML text
);

-- An association's invoice workflow (PaymentWorkflowDefinition): which steps it uses, how many
-- approvers each needs, and the AP automation's dates.
CREATE TABLE IF NOT EXISTS PaymentWorkflowDefinitions (
  WorkflowID serial PRIMARY KEY,
  ClientID integer NOT NULL DEFAULT 0,
  Received boolean NOT NULL DEFAULT false, Validated boolean NOT NULL DEFAULT false, OnHold boolean NOT NULL DEFAULT false,
  PostedToGL boolean NOT NULL DEFAULT false, AutoPostToGL boolean NOT NULL DEFAULT false,
  APApproved boolean NOT NULL DEFAULT false, MgrApproved boolean NOT NULL DEFAULT false, BoardApproved boolean NOT NULL DEFAULT false,
  AllowBoardApprovedOverride boolean NOT NULL DEFAULT false, ReadyToPay boolean NOT NULL DEFAULT false, Rejected boolean NOT NULL DEFAULT false,
  ValidatedComp boolean NOT NULL DEFAULT false, PostedToGLComp boolean NOT NULL DEFAULT false, APApprovedComp boolean NOT NULL DEFAULT false,
  MgrApprovedComp boolean NOT NULL DEFAULT false, BoardApprovedComp boolean NOT NULL DEFAULT false, ReadyToPayComp boolean NOT NULL DEFAULT false,
  APApprovedNum integer NOT NULL DEFAULT 1, MgrApprovedNum integer NOT NULL DEFAULT 1, BoardApprovedNum integer NOT NULL DEFAULT 1,
  AutoCheck boolean NOT NULL DEFAULT false,
  RefundsToReadyToPay integer NOT NULL DEFAULT 0,
  APAutomationEnableOverrideMS boolean NOT NULL DEFAULT false,
  APAutomationEnablePostToGL boolean NOT NULL DEFAULT false, APAutomationPostToGLDate integer NOT NULL DEFAULT 0,
  APAutomationEnableAPApproval boolean NOT NULL DEFAULT false, APAutomationAPApprovalDate integer NOT NULL DEFAULT 0,
  APAutomationEnableManagerApproval boolean NOT NULL DEFAULT false, APAutomationManagerApprovalDate integer NOT NULL DEFAULT 0,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- A memorized invoice's schedule in the new AP process (SaveRecurrence, frmMemorizedInvoices), and the
-- invoices made from it (SaveInvoiceRecurrence).
CREATE TABLE IF NOT EXISTS Recurrence (
  RecurrenceID serial PRIMARY KEY,
  RecurrenceName varchar(255),
  CategoryID integer NOT NULL DEFAULT 0,
  InvoiceID integer NOT NULL DEFAULT 0,
  Frequency integer NOT NULL DEFAULT 0,
  StartDate timestamp, EndDate timestamp,
  UseAmounts boolean NOT NULL DEFAULT false,
  AutoPay boolean NOT NULL DEFAULT false,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS InvoiceRecurrence (
  InvoiceRecurrenceID serial PRIMARY KEY,
  RecurrenceID integer NOT NULL DEFAULT 0,
  InvoiceID integer NOT NULL DEFAULT 0,
  AutoPaid boolean NOT NULL DEFAULT false,
  CreatedBy integer, DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  IsDeleted boolean NOT NULL DEFAULT false
);
