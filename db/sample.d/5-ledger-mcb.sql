-- Corporate accounting (management-company billing) sample: billing types, the associations' billing
-- items, a billing record and two charges (pending review, ready to post) with their history.
TRUNCATE MCBBillingTypes, MCBBillingItems, MCBBillingRecords, MCBCharges, MCBChargeHistory RESTART IDENTITY;

INSERT INTO MCBBillingTypes (BillingTypeName, BillingTypeType, CreatedBy) VALUES
  ('Management Fee', 0, 1), ('Postage', 1, 1), ('Additional Services', 2, 1), ('Manager Time', 3, 1);

INSERT INTO MCBBillingItems (Name, Description, BillingTypeID, ClientID, CalcType, FixedAmount, AmountPer, ItemCount, Floor, CostCenterID, CreatedBy) VALUES
  ('Monthly management fee', 'Flat monthly fee', 1, 1, 0, 1250, 0, 0, 0, 1, 1),
  ('Statement postage', 'Per mailed statement', 2, 1, 1, 0, 0.65, 3, 0, 1, 1),
  ('Monthly management fee', 'Flat monthly fee', 1, 2, 0, 900, 0, 0, 0, 0, 1);

INSERT INTO MCBBillingRecords (Name, PostingCodeID, TAcctID, Description, BillingTypeID, PostingDay, Frequency, CostCenterID, CreatedBy) VALUES
  ('Management fees', 0, 0, 'Monthly billing of management fees', 1, 1, 0, 0, 1);

INSERT INTO MCBCharges (ClientId, BillingItemID, Status, Details, Amount, AmountPer, Quantity, Floor, ChargedBy, CreatedBy) VALUES
  (1, 2, 0, 'Annual meeting mailing', 0, 0.65, 120, 0, 1, 1),
  (2, 3, 1, 'December management fee', 900, 0, 0, 0, 1, 1);

INSERT INTO MCBChargeHistory (ChargeId, ClientId, BillingItemID, Status, Details, Amount, AmountPer, Quantity, Floor, ChargedBy, UserID)
SELECT c.ChargeId, c.ClientId, c.BillingItemID, c.Status, c.Details, c.Amount, c.AmountPer, c.Quantity, c.Floor, c.ChargedBy, c.CreatedBy FROM MCBCharges c;
