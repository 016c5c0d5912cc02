-- Sample rows the payments jobs need beyond the common sample book (db/sample-data.sql): the
-- association's payment posting code takes lockbox payments under a lockbox code, and the bank
-- knows the management company's customer number there. Loading again sets the same values.
UPDATE PostingCodes SET LockBoxFlag = true, LockboxCode = '0412' WHERE ClientID = 1 AND PostingCode = 'PMT';
UPDATE Banks SET MgmtCoID = 'LPM-7781' WHERE Name = 'First Community Bank';
