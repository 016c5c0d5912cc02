-- Sample rows for the shell group's later jobs: the field codes the template editors list and the
-- demo data form edits, each with its demo value. Loading again sets the same rows.
DELETE FROM FieldCodes WHERE Code IN ('[OwnerName]', '[UnitAddress]', '[AccountNumber]', '[ViolationDate]');
INSERT INTO FieldCodes (FieldCodeType, Code, Label, Description, DemoData, Violation, WorkOrder, Statement, Delinquency, Architectural, Miscellaneous) VALUES
  (0, '[OwnerName]', 'Owner Name', 'The primary owner''s name', 'James Carter', true, true, true, true, true, true),
  (0, '[UnitAddress]', 'Unit Address', 'The home''s street address', '12 Willow Ln', true, true, true, true, true, true),
  (0, '[AccountNumber]', 'Account Number', 'The homeowner account number', 'WCH-0001', false, false, true, true, false, true),
  (0, '[ViolationDate]', 'Violation Date', 'The date the violation was observed', '01/15/2026', true, false, false, false, false, false);

-- The columns a custom file format (bank validation, coupon, statement files) may hold.
TRUNCATE CustomFileColumns, CustomFileColumnSettings RESTART IDENTITY;
INSERT INTO CustomFileColumns (ColumnName, Description, DataColumnName, IsDefault) VALUES
  ('Account', 'Owner account number', 'AccountNumber', true),
  ('Owner', 'Primary owner name', 'DisplayName', true),
  ('Address', 'Home address', 'Address1', false),
  ('Balance', 'Account balance', 'Balance', false);
