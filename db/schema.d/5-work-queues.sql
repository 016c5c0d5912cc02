-- Tables of the group 'work-queues' (notes, documents, alerts, tasks, architectural, violations,
-- maintenance, templates), with the columns the code reads and writes.

-- An alert or message (Alert.SaveAlert -> SaveAlertNew; the alert toolbox reads it through its AlertLinks).
CREATE TABLE IF NOT EXISTS Alerts (
  AlertID serial PRIMARY KEY,
  AlertType integer,
  AlertText text,
  AlertDate timestamp,
  CreatedBy integer,
  TaskID integer,
  SourceID integer,
  SourceReportID integer,
  SourceType integer,
  ClientID integer,
  RefType integer,
  AlertHTML text
);
