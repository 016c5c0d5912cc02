-- Columns the work-queues procedures need on tables owned by others (loaded after every owner's file).

-- Documents put on a client's web portal (SaveWebDocRecord; frmDocuments flags IsDeleted).
CREATE TABLE IF NOT EXISTS WebDocs (WebDocID serial PRIMARY KEY);
ALTER TABLE WebDocs ADD COLUMN IF NOT EXISTS DocID integer;
ALTER TABLE WebDocs ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE WebDocs ADD COLUMN IF NOT EXISTS CategoryID integer;
ALTER TABLE WebDocs ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- Documents kept in the database (DM_SaveFilesToCaliberDB; the program's UploadObject/DownloadObject).
CREATE TABLE IF NOT EXISTS Documents (DocumentID serial PRIMARY KEY);
ALTER TABLE Documents ADD COLUMN IF NOT EXISTS DocBLOB bytea;
