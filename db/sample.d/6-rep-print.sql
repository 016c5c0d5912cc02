-- Sample rows of the printing jobs of the group 'reports': the third-party printing providers (in the order
-- of the PrintingProviders values, their PrinterIDs), the job types (Assignment.PrintJobTypes) and the options
-- each provider offers. The tables the printing jobs fill are emptied first, so a reload starts clean.
TRUNCATE ThirdPartyPrinters, ThirdPartyPrinterJobTypes, ThirdPartyPrinterOptions, ThirdPartyPrinterAssignments,
         ThirdPartyPrinterAssignedOptions, ThirdPartyPrinterAccountInfo, ThirdPartyPrintOrders, PrintErrorLog RESTART IDENTITY;

INSERT INTO ThirdPartyPrinters (Name, PossibleStatuses) VALUES
  ('LetterStream', 'Received;Printed;Mailed;'), ('Optimal Outsource', 'Received;Mailed;'),
  ('Page-per-Page', 'Received;Printed;Mailed;'), ('SouthData', 'Received;Mailed;'),
  ('HOAMailers', 'Received;Mailed;'), ('Bank-A-Count', 'Received;Mailed;');

INSERT INTO ThirdPartyPrinterJobTypes (JobType) VALUES
  ('Compliance'), ('Maintenance'), ('Miscellaneous'), ('Statements'), ('Coupons'), ('Delinquency'),
  ('Client Coupon'), ('Automated Statement Mailing'), ('Collection Letter');

INSERT INTO ThirdPartyPrinterOptions (PrinterID, Name, PossibleValues, DefaultValue, DisplayOrder) VALUES
  (1, 'mail type', 'first class, certified', 'first class', 1), (1, 'paper', 'white, recycled', 'white', 2),
  (1, 'cover sheet', 'True, False', 'False', 3), (1, 'duplex', 'True, False', 'False', 4),
  (1, 'colored ink', 'True, False', 'False', 5), (1, 'return envelope', 'True, False', 'False', 6),
  (1, 'affidavit', 'True, False', 'False', 7),
  (2, 'mail type', 'first class, certified', 'first class', 1), (2, 'color printing', 'True, False', 'False', 2),
  (3, 'postage', 'first class, certified', 'first class', 1), (3, 'paper color', 'white, ivory', 'white', 2),
  (3, 'colored ink', 'True, False', 'False', 3), (3, 'double-sided', 'True, False', 'False', 4),
  (3, 'rush order', 'True, False', 'False', 5), (3, 'instructions', '', '', 6),
  (4, 'postage', 'first class, certified', 'first class', 1), (4, 'paper color', 'white, ivory', 'white', 2),
  (4, 'colored ink', 'True, False', 'False', 3), (4, 'double-sided', 'True, False', 'False', 4),
  (5, 'certified-hm', 'True, False', 'False', 1), (5, 'duplex-hm', 'True, False', 'False', 2),
  (5, 'color-hm', 'True, False', 'False', 3), (5, 'include return envelopes-hm', 'True, False', 'False', 4);

-- Field codes of report cover sheets (the print engine merges each from the column of its name).
DELETE FROM FieldCodes WHERE ReportCoverSheet;
INSERT INTO FieldCodes (FieldCodeType, Code, Label, Description, Editable, ReportCoverSheet, DemoData) VALUES
  (0, '[ClientName]', 'Association name', 'The association''s name', false, true, 'Willow Creek HOA'),
  (0, '[ClientLegalName]', 'Association legal name', 'The association''s legal name', false, true, 'Willow Creek Homeowners Association'),
  (0, '[ManagerName]', 'Manager', 'The association''s manager', false, true, 'Maria Lopez'),
  (0, '[MgmtCoName]', 'Management company', 'The management company''s name', false, true, 'Lakeside Property Management'),
  (0, '[ReportStartDate]', 'Report start date', 'The first day the reports cover', false, true, '01/01/2026'),
  (0, '[ReportEndDate]', 'Report end date', 'The last day the reports cover', false, true, '01/31/2026');
