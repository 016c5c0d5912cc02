-- Tables the procedures of the groups billing and ledger (db/procedures/billing.sql, ledger.sql) need
-- that no other file holds.

-- frmJournalEntryDX (recurring journal entries): the dates a recurring entry is still to post on.
CREATE TABLE IF NOT EXISTS PendingGLActions (
  ActionID serial PRIMARY KEY,
  ActionType integer NOT NULL DEFAULT 0,
  SettingID integer NOT NULL,
  ActionDate timestamp NOT NULL,
  Processed boolean NOT NULL DEFAULT false
);

-- frmUnitAccountingRequest (a refund or reversal request answered): the employee to be told of the entry's
-- refund or reversal, by request type.
CREATE TABLE IF NOT EXISTS RefundReversalNotificationLinks (
  LinkID serial PRIMARY KEY,
  ARTransactionID integer NOT NULL,
  EmployeeID integer NOT NULL,
  Type integer NOT NULL DEFAULT 0,
  DateCreated timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);
