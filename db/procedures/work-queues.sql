-- The data host's stored procedures of the group 'work-queues' (../shared/procs.groups), as PostgreSQL
-- functions: the OleDb stand-in sends "EXEC Name a, b" and a stored-procedure command as
-- SELECT * FROM name(a, b), binding parameters by position; output parameters are read from the
-- columns of the same name. Each is written from what its callers send and read. Loaded by
-- db/setup.sh after db/schema.sql.

-- CCR.Save: a new CCR (CCRID 0) is inserted and its id handed back in @NewID; an existing one
-- is updated.
CREATE OR REPLACE FUNCTION SaveCCR(CCRID integer, ClientID integer, Code varchar, Text text, Comment text, PageNumber varchar, UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF CCRID > 0 THEN
    UPDATE CCRs c SET ClientID = $2, Code = $3, Text = $4, Comment = $5, PageNumber = $6 WHERE c.CCRID = $1;
    NewID := CCRID;
  ELSE
    INSERT INTO CCRs (ClientID, Code, Text, Comment, PageNumber, CreatedBy) VALUES ($2, $3, $4, $5, $6, $7) RETURNING CCRs.CCRID INTO NewID;
  END IF;
END $$;
