-- Tables and columns of the work-queues procedures (db/procedures/work-queues.sql) that db/ lacked.

-- An alert kind delivered to a user through a gateway (RefType: e-mail 1, phone 2, both 3; GatewaySub).
CREATE TABLE IF NOT EXISTS AlertGatewaySubs (SubID serial PRIMARY KEY);
ALTER TABLE AlertGatewaySubs ADD COLUMN IF NOT EXISTS AlertTypeID integer;
ALTER TABLE AlertGatewaySubs ADD COLUMN IF NOT EXISTS RefType integer;
ALTER TABLE AlertGatewaySubs ADD COLUMN IF NOT EXISTS UserType integer;
ALTER TABLE AlertGatewaySubs ADD COLUMN IF NOT EXISTS UserID integer;
ALTER TABLE AlertGatewaySubs ADD COLUMN IF NOT EXISTS EmailAddress varchar;
ALTER TABLE AlertGatewaySubs ADD COLUMN IF NOT EXISTS PhoneNumber varchar;
ALTER TABLE AlertGatewaySubs ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE AlertGatewaySubs ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- Outgoing alert messages (AlertMessage).
CREATE TABLE IF NOT EXISTS AlertMessages (MessageID serial PRIMARY KEY);
ALTER TABLE AlertMessages ADD COLUMN IF NOT EXISTS RefType integer;
ALTER TABLE AlertMessages ADD COLUMN IF NOT EXISTS SendTo varchar;
ALTER TABLE AlertMessages ADD COLUMN IF NOT EXISTS SendFrom varchar;
ALTER TABLE AlertMessages ADD COLUMN IF NOT EXISTS Header varchar;
ALTER TABLE AlertMessages ADD COLUMN IF NOT EXISTS Body text;
ALTER TABLE AlertMessages ADD COLUMN IF NOT EXISTS Successful boolean NOT NULL DEFAULT false;
ALTER TABLE AlertMessages ADD COLUMN IF NOT EXISTS SendAfter timestamp;
ALTER TABLE AlertMessages ADD COLUMN IF NOT EXISTS ModifiedBy integer;
ALTER TABLE AlertMessages ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- The scheduler's last run of a task (ScheduleItem.LastRunDate reads LastRun; ResetTask clears it).
ALTER TABLE ScheduleItems ADD COLUMN IF NOT EXISTS LastRun timestamp;
