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

-- frmNote.LoadNote: "EXEC LoadNote <NoteID>" -> the note with its author's and category's names.
CREATE OR REPLACE FUNCTION LoadNote(p_NoteID integer)
RETURNS TABLE (NoteID integer, RefType integer, RefID integer, Type integer, Note text, NoteDate timestamp,
  InternalViewOnly boolean, BoardMembersOK boolean, AlertID integer, TaskID integer, CategoryID integer,
  AuthorID integer, Author text, ModifiedByName varchar, Category varchar, DateCreated timestamp,
  Recurring boolean, CreatedByName text)
LANGUAGE sql STABLE AS $$
  SELECT n.NoteID, n.RefType, n.RefID, n.Type, n.Note, n.NoteDate, n.InternalViewOnly, n.BoardMembersOK,
         n.AlertID, n.TaskID, n.CategoryID, n.AuthorID, trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, '')),
         n.ModifiedByName, c.CategoryName::varchar, n.NoteDate, coalesce(n.Recurring, false),
         trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, ''))
  FROM Notes n
  LEFT JOIN Employees e ON e.EmployeeID = n.AuthorID
  LEFT JOIN NoteCategories c ON c.CategoryID = n.CategoryID
  WHERE n.NoteID = $1 AND NOT n.IsDeleted
$$;

-- frmNote.LoadForm: "GetNoteInfo @NoteID" -> the client the note belongs to (through its client,
-- unit or unit account) and a title (ClientID, TextInfo).
CREATE OR REPLACE FUNCTION GetNoteInfo(p_NoteID integer)
RETURNS TABLE (ClientID integer, TextInfo text)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(cl.ClientID, u.ClientID, ua.ClientID),
         coalesce(cl.ClientName, '') ||
         CASE WHEN ua.UnitAccountID IS NOT NULL THEN ' ' || coalesce(ua.AccountNumber, '')
              WHEN u.UnitID IS NOT NULL THEN ' ' || coalesce(u.Address1, '') ELSE '' END
  FROM Notes n
  LEFT JOIN Units u ON n.RefType = 3 AND u.UnitID = n.RefID
  LEFT JOIN UnitAccounts ua ON n.RefType = 13 AND ua.UnitAccountID = n.RefID
  LEFT JOIN Clients cl ON cl.ClientID = CASE n.RefType WHEN 1 THEN n.RefID WHEN 3 THEN u.ClientID WHEN 13 THEN ua.ClientID END
  WHERE n.NoteID = $1
$$;

-- frmAccountDocuments: "EXEC LoadAccountDocuments <UnitAccountID>" -> the documents of the account,
-- of its unit and of their notes, each with its Source ("Unit", "Unit Account", "Unit Note", ...),
-- Addendum and Recipient.
CREATE OR REPLACE FUNCTION LoadAccountDocuments(p_UnitAccountID integer)
RETURNS TABLE (Source text, Addendum text, Recipient text, DocumentID integer, ItemID integer, ItemType integer,
  DocTitle varchar, UniqueName varchar, DocPath text, AddedBy varchar, Extension varchar, UploadDate timestamp,
  DocType integer, DisplayOrder integer, DisplayOnWeb boolean)
LANGUAGE sql STABLE AS $$
  WITH refs AS (
    SELECT 13 AS RefType, ua.UnitAccountID AS RefID, 'Unit Account'::text AS Src FROM UnitAccounts ua WHERE ua.UnitAccountID = $1
    UNION ALL
    SELECT 3, ua.UnitID, 'Unit' FROM UnitAccounts ua WHERE ua.UnitAccountID = $1 AND ua.UnitID IS NOT NULL
  )
  SELECT r.Src, ''::text, ''::text, d.DocumentID, d.ItemID, d.ItemType, d.DocTitle, d.UniqueName, d.DocPath, d.AddedBy,
         d.Extension, d.UploadDate, d.DocType, d.DisplayOrder, d.DisplayOnWeb
  FROM refs r JOIN Documents d ON d.ItemType = r.RefType AND d.ItemID = r.RefID AND NOT d.IsDeleted
  UNION ALL
  SELECT r.Src || ' Note', ''::text, ''::text, d.DocumentID, d.ItemID, d.ItemType, d.DocTitle, d.UniqueName, d.DocPath, d.AddedBy,
         d.Extension, d.UploadDate, d.DocType, d.DisplayOrder, d.DisplayOnWeb
  FROM refs r JOIN Notes n ON n.RefType = r.RefType AND n.RefID = r.RefID AND NOT n.IsDeleted
  JOIN Documents d ON d.ItemType = 22 AND d.ItemID = n.NoteID AND NOT d.IsDeleted
  ORDER BY 12 DESC, 4
$$;

-- frmDocuments.Save: "EXEC SaveWebDocRecord <DocID>, <ClientID>, <WebCategoryID>, 0" puts the document
-- on the client's web portal in the category (a row of WebDocs, revived if it was withdrawn).
CREATE OR REPLACE FUNCTION SaveWebDocRecord(p_DocID integer, p_ClientID integer, p_CategoryID integer, p_IsDeleted integer)
RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE WebDocs w SET CategoryID = p_CategoryID, IsDeleted = (p_IsDeleted <> 0) WHERE w.DocID = p_DocID AND w.ClientID = p_ClientID;
  IF NOT FOUND THEN
    INSERT INTO WebDocs (DocID, ClientID, CategoryID, IsDeleted) VALUES (p_DocID, p_ClientID, p_CategoryID, p_IsDeleted <> 0);
  END IF;
END $$;

-- The maintenance, violation and architectural viewers' logs: "EXEC [GetViewerLogNotes] <RefType>, <RefID>,
-- <ShowNonBoardOK>" -> the item's notes (Note, NoteDate), oldest first; without ShowNonBoardOK only
-- those the board may see.
CREATE OR REPLACE FUNCTION GetViewerLogNotes(p_RefType integer, p_RefID integer, p_ShowNonBoardOK boolean)
RETURNS TABLE (NoteID integer, Note text, NoteDate timestamp, BoardMembersOK boolean)
LANGUAGE sql STABLE AS $$
  SELECT n.NoteID, n.Note, n.NoteDate, n.BoardMembersOK FROM Notes n
  WHERE n.RefType = $1 AND n.RefID = $2 AND NOT n.IsDeleted AND ($3 OR coalesce(n.BoardMembersOK, false))
  ORDER BY n.NoteDate, n.NoteID
$$;

-- frmEmailAlert: "EXEC CopyNoteForThisRecipient <NoteID>, <RefID>, <RefType>, <CategoryID>, <NoteType>"
-- copies the saved e-mail note, with its attached documents, onto another recipient.
CREATE OR REPLACE FUNCTION CopyNoteForThisRecipient(p_NoteID integer, p_RefID integer, p_RefType integer, p_CategoryID integer, p_NoteType integer)
RETURNS void
LANGUAGE plpgsql AS $$
DECLARE v_new integer := nextval(pg_get_serial_sequence('notes', 'noteid'));
BEGIN
  INSERT INTO Notes SELECT (jsonb_populate_record(NULL::Notes, to_jsonb(n) || jsonb_build_object('noteid', v_new, 'refid', p_RefID,
    'reftype', p_RefType, 'categoryid', p_CategoryID, 'type', p_NoteType))).* FROM Notes n WHERE n.NoteID = p_NoteID;
  IF NOT FOUND THEN RETURN; END IF;
  INSERT INTO Documents SELECT (jsonb_populate_record(NULL::Documents, to_jsonb(d) || jsonb_build_object(
    'documentid', nextval(pg_get_serial_sequence('documents', 'documentid')), 'itemid', v_new))).*
  FROM Documents d WHERE d.ItemType = 22 AND d.ItemID = p_NoteID AND NOT d.IsDeleted;
END $$;

-- frmDXDocumentArchive / frmDocumentArchiveX: "EXEC IsArchivePathValid '<folder>'" -> whether the folder
-- exists on the data server (read as a scalar).
CREATE OR REPLACE FUNCTION IsArchivePathValid(p_Folder varchar)
RETURNS TABLE (b boolean)
LANGUAGE sql AS $$
  SELECT coalesce((SELECT s.isdir FROM pg_stat_file($1, true) s), false)
$$;

-- frmDocumentManagementSettings: "EXEC DM_MoveFilesToNewRootFolder '<old root>', '<new root>'" points the
-- documents kept under the old root folder at the new one.
CREATE OR REPLACE FUNCTION DM_MoveFilesToNewRootFolder(p_OldRoot varchar, p_NewRoot varchar)
RETURNS void
LANGUAGE sql AS $$
  UPDATE Documents SET DocPath = $2 || substr(DocPath, length($1) + 1)
  WHERE $1 <> '' AND left(DocPath, length($1)) = $1
$$;

-- frmDocumentManagementSettings: "EXEC DM_SaveFilesToCaliberDB '<root>'" reads the documents kept as files
-- (DocPath, under the root where it is relative) into their DocBLOB.
CREATE OR REPLACE FUNCTION DM_SaveFilesToCaliberDB(p_Root varchar)
RETURNS void
LANGUAGE sql AS $$
  UPDATE Documents d SET DocBLOB = pg_read_binary_file(f.path, 0, f.size, true)
  FROM (SELECT p.DocumentID, p.path, (pg_stat_file(p.path, true)).size AS size
        FROM (SELECT x.DocumentID, CASE WHEN x.DocPath LIKE '/%' OR x.DocPath LIKE '_:%' THEN x.DocPath ELSE coalesce($1, '') || x.DocPath END AS path
              FROM Documents x WHERE coalesce(x.DocPath, '') <> '' AND x.DocBLOB IS NULL AND NOT x.IsDeleted) p) f
  WHERE d.DocumentID = f.DocumentID AND f.size IS NOT NULL
$$;
