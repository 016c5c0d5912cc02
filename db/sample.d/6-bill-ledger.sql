-- Billing sample (groups billing and ledger): the billing records that made the sample book's January charges, the homes
-- each bills, and the runs that posted them, so billing entry and preview list them with their next posting dates.
-- Loading it again first empties the tables it fills.
TRUNCATE BillingRecords, BillingRecordItems, BillingRuns RESTART IDENTITY;

INSERT INTO BillingRecords (ClientID, Name, PostingCodeID, Description, Amount, CalcType, PostingDay, Frequency, StartDate, EndDate, ACH,
                            CostCenterID, BilledItemType, RecordNumber, AppendFrequency, AssetTypeID, TAcctID, UnitAccountID, RegularAssessment,
                            SpecialAssessment, Rounding, RentalBRType, IsDeleted) VALUES
  (1, 'Quarterly Assessment', 1, 'Regular quarterly assessment', 150, 0, 1, 1, '2026-01-01', '2030-12-31', false, 1, 0, 0, false, 0, 1, 0, true, false, 0, 0, false),
  (2, 'Monthly Owner Dues', 4, 'Monthly dues of the rental owners', 200, 0, 1, 0, '2026-01-01', '2030-12-31', false, 3, 0, 0, false, 0, 3, 0, false, false, 0, 0, false);

INSERT INTO BillingRecordItems (BillingRecordID, UnitID, Processed)
SELECT b.BillingRecordID, u.UnitID, true FROM BillingRecords b JOIN Units u ON u.ClientID = b.ClientID AND NOT u.IsDeleted
WHERE b.Name IN ('Quarterly Assessment', 'Monthly Owner Dues');

INSERT INTO BillingRuns (BillingRecordID, ClientID, BatchID, RunDate, PostingDate, CreatedBy)
SELECT b.BillingRecordID, b.ClientID, 0, '2026-01-01', '2026-01-01', 1 FROM BillingRecords b WHERE b.Name IN ('Quarterly Assessment', 'Monthly Owner Dues');
