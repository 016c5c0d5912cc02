-- The data host's stored procedures of the group 'reports' (../shared/procs.groups), as PostgreSQL
-- functions: the OleDb stand-in sends "EXEC Name a, b" and a stored-procedure command as
-- SELECT * FROM name(a, b), binding parameters by position; output parameters are read from the
-- columns of the same name. Each is written from what its callers send and read. Loaded by
-- db/setup.sh after db/schema.sql.

-- ---------------------------------------------------------------------------------------------
-- Third-party printing (072): providers, job-type assignments with their options, account fields,
-- print orders and their return addresses.

-- "EXEC TPP_LoadProviders" -> the active providers (Provider(row): PrinterID, Name, URL, SignUpLink).
CREATE OR REPLACE FUNCTION TPP_LoadProviders()
RETURNS TABLE (PrinterID integer, Name varchar, URL varchar, SignUpLink varchar, StatusURL varchar, OrderLink varchar, PossibleStatuses text)
LANGUAGE sql STABLE AS $$
  SELECT p.PrinterID, p.Name, p.URL, p.SignUpLink, p.StatusURL, p.OrderLink, p.PossibleStatuses
  FROM ThirdPartyPrinters p WHERE p.Active ORDER BY p.PrinterID
$$;

-- "EXEC TPP_LoadAssignments" -> which provider prints each job type (Assignment(row)).
CREATE OR REPLACE FUNCTION TPP_LoadAssignments()
RETURNS TABLE (AssignID integer, PrinterID integer, PrintJobType integer, AllowUserEdit boolean, Batch boolean)
LANGUAGE sql STABLE AS $$
  SELECT a.AssignmentID, a.PrinterID, a.PrintJobType, a.AllowUserEdit, a.Batch
  FROM ThirdPartyPrinterAssignments a ORDER BY a.PrintJobType, a.AssignmentID
$$;

-- Assignment.Save: (AssignID, PrintJobType, PrinterID, AllowUserEdit, Batch) -> the assignment's ID.
-- A job type holds one assignment; PrinterID 0 (no provider) clears the job type's assignment.
CREATE OR REPLACE FUNCTION TPP_SaveAssignment(AssignID integer, PrintJobType integer, PrinterID integer, AllowUserEdit boolean, Batch boolean)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
DECLARE v_id integer;
BEGIN
  IF COALESCE($3, 0) = 0 THEN
    DELETE FROM ThirdPartyPrinterAssignedOptions o USING ThirdPartyPrinterAssignments a
      WHERE o.AssignID = a.AssignmentID AND (a.AssignmentID = COALESCE($1, 0) OR a.PrintJobType = $2);
    DELETE FROM ThirdPartyPrinterAssignments a WHERE a.AssignmentID = COALESCE($1, 0) OR a.PrintJobType = $2;
    RETURN QUERY SELECT 0;
    RETURN;
  END IF;
  SELECT a.AssignmentID INTO v_id FROM ThirdPartyPrinterAssignments a
    WHERE a.AssignmentID = COALESCE($1, 0) OR a.PrintJobType = $2 ORDER BY (a.AssignmentID = COALESCE($1, 0)) DESC LIMIT 1;
  IF v_id IS NULL THEN
    INSERT INTO ThirdPartyPrinterAssignments (PrinterID, PrintJobType, AllowUserEdit, Batch)
      VALUES ($3, $2, COALESCE($4, false), COALESCE($5, false)) RETURNING AssignmentID INTO v_id;
  ELSE
    -- Another provider's stored option values no longer apply.
    DELETE FROM ThirdPartyPrinterAssignedOptions o WHERE o.AssignID = v_id
      AND EXISTS (SELECT 1 FROM ThirdPartyPrinterAssignments a WHERE a.AssignmentID = v_id AND a.PrinterID <> $3);
    UPDATE ThirdPartyPrinterAssignments a SET PrinterID = $3, PrintJobType = $2, AllowUserEdit = COALESCE($4, false), Batch = COALESCE($5, false)
      WHERE a.AssignmentID = v_id;
  END IF;
  RETURN QUERY SELECT v_id;
END $$;

-- Assignment.LoadProviderOptions: (AssignID, PrinterID) -> the provider's options for the assignment's
-- job type, with the values the assignment holds (ProviderOption(row)).
CREATE OR REPLACE FUNCTION TPP_LoadAssignedOptions(AssignID integer, PrinterID integer)
RETURNS TABLE (OptionID integer, Name varchar, PossibleValues text, DefaultValue varchar, Value text)
LANGUAGE sql STABLE AS $$
  SELECT o.OptionID, o.Name, o.PossibleValues, o.DefaultValue, v.Value
  FROM ThirdPartyPrinterOptions o
  LEFT JOIN ThirdPartyPrinterAssignments a ON a.AssignmentID = $1
  LEFT JOIN ThirdPartyPrinterAssignedOptions v ON v.AssignID = $1 AND v.OptionID = o.OptionID
  WHERE o.PrinterID = $2 AND (o.PrintJobType = 0 OR o.PrintJobType = COALESCE(a.PrintJobType, o.PrintJobType))
  ORDER BY o.DisplayOrder, o.OptionID
$$;

-- frmUserSelectOptions: "EXEC TPP_LoadProviderOptionsFromName <PrintJobType>, '<printer name>'" -> the
-- named provider's options for the job type, with the values its assignment for that job type holds.
CREATE OR REPLACE FUNCTION TPP_LoadProviderOptionsFromName(PrintJobType integer, PrinterName varchar)
RETURNS TABLE (OptionID integer, Name varchar, PossibleValues text, DefaultValue varchar, Value text)
LANGUAGE sql STABLE AS $$
  SELECT o.OptionID, o.Name, o.PossibleValues, o.DefaultValue, v.Value
  FROM ThirdPartyPrinters p
  JOIN ThirdPartyPrinterOptions o ON o.PrinterID = p.PrinterID AND (o.PrintJobType = 0 OR o.PrintJobType = $1)
  LEFT JOIN ThirdPartyPrinterAssignments a ON a.PrinterID = p.PrinterID AND a.PrintJobType = $1
  LEFT JOIN ThirdPartyPrinterAssignedOptions v ON v.AssignID = a.AssignmentID AND v.OptionID = o.OptionID
  WHERE p.Name = $2
  ORDER BY o.DisplayOrder, o.OptionID
$$;

-- ProviderOption.Save: "EXEC TPP_SaveAssignedOption <AssignID>, <OptionID>, '<value>'".
CREATE OR REPLACE FUNCTION TPP_SaveAssignedOption(AssignID integer, OptionID integer, Value text)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO ThirdPartyPrinterAssignedOptions (AssignID, OptionID, Value) VALUES ($1, $2, $3)
  ON CONFLICT (AssignID, OptionID) DO UPDATE SET Value = EXCLUDED.Value
$$;

-- Each provider's LoadAccountInformation: "EXEC TPP_LoadProviderAccountInfo <PrinterID>" -> its account
-- fields as Name/Value rows.
CREATE OR REPLACE FUNCTION TPP_LoadProviderAccountInfo(PrinterID integer)
RETURNS TABLE (Name varchar, Value text) LANGUAGE sql STABLE AS $$
  SELECT i.Name, i.Value FROM ThirdPartyPrinterAccountInfo i WHERE i.PrinterID = $1 ORDER BY i.Name
$$;

-- frmThirdPartyPrinterSettings save: "EXEC TPP_UpdateAccountInfo <PrinterID>, '<field>', '<value>'".
CREATE OR REPLACE FUNCTION TPP_UpdateAccountInfo(PrinterID integer, Field varchar, Value text)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO ThirdPartyPrinterAccountInfo (PrinterID, Name, Value) VALUES ($1, $2, $3)
  ON CONFLICT (PrinterID, Name) DO UPDATE SET Value = EXCLUDED.Value
$$;

-- PrintOrder.Save: the order added (OrderID 0) or changed -> NewID (its output parameter).
CREATE OR REPLACE FUNCTION TPP_SavePrintOrder(OrderID integer, ClientID integer, PrinterID integer, PrintJobType integer, PageCount integer,
  Mailings integer, OrderNumber varchar, OrderAccepted boolean, OrderDate timestamp, DateCreated timestamp, Status varchar, Cost numeric,
  EmployeeID integer)
RETURNS TABLE (NewID integer) LANGUAGE plpgsql AS $$
BEGIN
  IF COALESCE($1, 0) <= 0 THEN
    RETURN QUERY INSERT INTO ThirdPartyPrintOrders (PrinterID, ClientID, JobTypeID, PageCount, Mailings, OrderNumber, OrderAccepted,
        OrderDate, DateCreated, Status, Cost, EmployeeID, CreatedBy)
      VALUES (COALESCE($3, 0), COALESCE($2, 0), COALESCE($4, 0), COALESCE($5, 0), COALESCE($6, 0), $7, COALESCE($8, false),
        $9, COALESCE($10, LOCALTIMESTAMP), $11, COALESCE($12, 0), COALESCE($13, 0), $13)
      RETURNING ThirdPartyPrintOrders.OrderID;
  ELSE
    UPDATE ThirdPartyPrintOrders o SET PrinterID = COALESCE($3, 0), ClientID = COALESCE($2, 0), JobTypeID = COALESCE($4, 0),
        PageCount = COALESCE($5, 0), Mailings = COALESCE($6, 0), OrderNumber = $7, OrderAccepted = COALESCE($8, false), OrderDate = $9,
        Status = $11, Cost = COALESCE($12, 0), EmployeeID = COALESCE($13, 0)
      WHERE o.OrderID = $1;
    RETURN QUERY SELECT $1;
  END IF;
END $$;

-- frmPrintJobs: "EXEC TPP_LoadPrintJobs" -> every order with the names the grid shows, the IDs its
-- filters use (ClientID, JobTypeID, PrinterID, EmployeeID, Status, ordDate) and the provider's
-- order link.
CREATE OR REPLACE FUNCTION TPP_LoadPrintJobs()
RETURNS TABLE (OrderID integer, ClientID integer, PrinterID integer, JobTypeID integer, EmployeeID integer, ordDate timestamp,
  "Order Date" date, "Order Time" timestamp, "Client" varchar, "Client Code" varchar, "Printer Name" varchar, PrinterName varchar,
  "Job Type" varchar, "Ordered By" text, "Mailings" integer, "Total Pages" integer, "Order Number" varchar, OrderNumber varchar,
  "Status" varchar, "Cost" numeric, OrderLink varchar)
LANGUAGE sql STABLE AS $$
  SELECT o.OrderID, o.ClientID, o.PrinterID, o.JobTypeID, o.EmployeeID, COALESCE(o.OrderDate, o.DateCreated),
    COALESCE(o.OrderDate, o.DateCreated)::date, COALESCE(o.OrderDate, o.DateCreated), c.ClientName::varchar, c.ClientCode::varchar,
    p.Name, p.Name, j.JobType, trim(COALESCE(e.FirstName, '') || ' ' || COALESCE(e.LastName, '')), o.Mailings, o.PageCount,
    o.OrderNumber, o.OrderNumber, o.Status, o.Cost, p.OrderLink
  FROM ThirdPartyPrintOrders o
  LEFT JOIN Clients c ON c.ClientID = o.ClientID
  LEFT JOIN ThirdPartyPrinters p ON p.PrinterID = o.PrinterID
  LEFT JOIN ThirdPartyPrinterJobTypes j ON j.JobTypeID = o.JobTypeID
  LEFT JOIN Employees e ON e.EmployeeID = o.EmployeeID
  ORDER BY COALESCE(o.OrderDate, o.DateCreated) DESC, o.OrderID DESC
$$;

-- PrintJob: (ClientID) -> the association's name, code and manager for its order.
CREATE OR REPLACE FUNCTION GetClientInfoForClientFileCollection(ClientID integer)
RETURNS TABLE (ClientName varchar, ClientCode varchar, Manager text) LANGUAGE sql STABLE AS $$
  SELECT c.ClientName::varchar, c.ClientCode::varchar, trim(COALESCE(e.FirstName, '') || ' ' || COALESCE(e.LastName, ''))
  FROM Clients c LEFT JOIN Employees e ON e.EmployeeID = c.ManagerID WHERE c.ClientID = $1
$$;

-- The return address of a provider's return-address option for an association: 0 the management
-- company, 1 the association in care of the management company, 2 the association's official
-- address, 3 its billing address; 4 (another address) has no row (the account's own lines stay).
CREATE OR REPLACE FUNCTION tpp_return_address(raOption integer, ClientID integer)
RETURNS TABLE (Name1 varchar, Name2 varchar, Addr1 varchar, Addr2 varchar, City varchar, State varchar, Zip varchar)
LANGUAGE sql STABLE AS $$
  SELECT CASE WHEN $1 = 0 THEN m.Name ELSE c.ClientName END::varchar,
    CASE WHEN $1 = 1 THEN 'c/o ' || m.Name ELSE '' END::varchar,
    CASE $1 WHEN 2 THEN c.OfficialAddress1 WHEN 3 THEN c.BillingAddress1 ELSE m.Address1 END::varchar,
    CASE $1 WHEN 2 THEN c.OfficialAddress2 WHEN 3 THEN c.BillingAddress2 ELSE m.Address2 END::varchar,
    CASE $1 WHEN 2 THEN c.OfficialCity WHEN 3 THEN c.BillingCity ELSE m.City END::varchar,
    CASE $1 WHEN 2 THEN c.OfficialState WHEN 3 THEN c.BillingState ELSE m.State END::varchar,
    CASE $1 WHEN 2 THEN c.OfficialZip WHEN 3 THEN c.BillingZip ELSE m.ZipCode END::varchar
  FROM Clients c LEFT JOIN LATERAL (SELECT * FROM MgmtCoSettings s ORDER BY s.MgmtCoID LIMIT 1) m ON true
  WHERE c.ClientID = $2 AND $1 BETWEEN 0 AND 3
$$;

-- "EXEC TPP_GetReturnAddress_LetterStream <option>, <ClientID>" -> Name1, Name2, Addr1, Addr2, City, State, Zip.
CREATE OR REPLACE FUNCTION TPP_GetReturnAddress_LetterStream(raOption integer, ClientID integer)
RETURNS TABLE (Name1 varchar, Name2 varchar, Addr1 varchar, Addr2 varchar, City varchar, State varchar, Zip varchar)
LANGUAGE sql STABLE AS $$ SELECT * FROM tpp_return_address($1, $2) $$;

-- "EXEC TPP_GetReturnAddress_SouthData <option>, <ClientID>" -> four address lines.
CREATE OR REPLACE FUNCTION TPP_GetReturnAddress_SouthData(raOption integer, ClientID integer)
RETURNS TABLE (RALine1 varchar, RALine2 varchar, RALine3 varchar, RALine4 varchar) LANGUAGE sql STABLE AS $$
  SELECT r.Name1, CASE WHEN r.Name2 <> '' THEN r.Name2 ELSE r.Addr1 END, CASE WHEN r.Name2 <> '' THEN r.Addr1 ELSE r.Addr2 END,
    trim(COALESCE(r.City, '') || ', ' || COALESCE(r.State, '') || ' ' || COALESCE(r.Zip, ''))
  FROM tpp_return_address($1, $2) r
$$;

-- Errors met while printing: (RefType, RefID, ErrorType, ErrorMessage, StackTrace, UserID, MachineName,
-- MachineUser) logged.
CREATE OR REPLACE FUNCTION CreatePrintErrorLog(RefType integer, RefID integer, ErrorType integer, ErrorMessage text, StackTrace text,
  UserID integer, MachineName varchar, MachineUser varchar)
RETURNS void LANGUAGE sql AS $$
  INSERT INTO PrintErrorLog (RefType, RefID, ErrorType, ErrorMessage, StackTrace, UserID, MachineName, MachineUser)
  VALUES ($1, $2, $3, $4, $5, $6, $7, $8)
$$;
