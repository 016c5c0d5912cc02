-- Sample rows for the work-queues jobs: the knowledge base the violation and work order forms pick from (a violation
-- category with two items, a maintenance category with one), as the knowledge-base forms save them.
INSERT INTO KBCategories (KBCatID, CategoryName, KBCatType, CreatedBy, IsDeleted) VALUES
  (1, 'Landscaping', 0, 1, false), (2, 'Plumbing', 1, 1, false)
ON CONFLICT (KBCatID) DO NOTHING;
INSERT INTO KBItems (KBItemID, KBCatID, ItemName, KBItemType, RequiredAction, Score, QuickPicker, ViolationType, Inactive, IsDeleted) VALUES
  (1, 1, 'Lawn not mowed', 0, 'Mow the lawn within 10 days.', 1, true, 0, false, false),
  (2, 1, 'Dead tree', 0, 'Remove the dead tree within 30 days.', 2, false, 0, false, false),
  (3, 2, 'Leaking pipe', 1, 'Repair the leak.', 1, false, 0, false, false)
ON CONFLICT (KBItemID) DO NOTHING;
DO $$ BEGIN
  PERFORM setval(pg_get_serial_sequence('kbcategories', 'kbcatid'), greatest((SELECT max(KBCatID) FROM KBCategories), 1));
  PERFORM setval(pg_get_serial_sequence('kbitems', 'kbitemid'), greatest((SELECT max(KBItemID) FROM KBItems), 1));
END $$;
