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

-- ---------------------------------------------------------------------------------------------
-- Printing (074): letters' e-mail parameters, the coupon's bank, amounts due, address labels.

-- PrintEngine: "EXEC GetTotalAmountDue <UnitAccountID>" -> the account's balance (scalar).
CREATE OR REPLACE FUNCTION GetTotalAmountDue(UnitAccountID integer)
RETURNS TABLE (TotalAmountDue numeric) LANGUAGE sql STABLE AS $$ SELECT ua_balance($1) $$;

-- Address labels of a homeowner letter: "EXEC GetAddressLabelInfoForContactID2 <ContactID>, <UnitID>, 0" ->
-- the contact's mailing address, with the given home's address (else the contact's account's home).
CREATE OR REPLACE FUNCTION GetAddressLabelInfoForContactID2(ContactID integer, UnitID integer, Option integer)
RETURNS TABLE (ContactID integer, DisplayName varchar, FirstName1 varchar, LastName1 varchar, Entity varchar, InCareOf varchar,
  Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar, UnitNumber varchar, Country varchar,
  UnitAddress1 varchar, UnitAddress2 varchar, UnitCity varchar, UnitState varchar, UnitZipCode varchar, UnitUnitNumber varchar,
  UnitCountry varchar, AccountNumber varchar, LotNumber varchar, ClientCode varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ContactID, c.DisplayName::varchar, c.FirstName1::varchar, c.LastName1::varchar, c.Entity::varchar, c.InCareOf::varchar,
         c.Address1::varchar, c.Address2::varchar, c.City::varchar, c.State::varchar, c.ZipCode::varchar, c.UnitNumber::varchar, c.Country::varchar,
         u.Address1::varchar, u.Address2::varchar, u.City::varchar, u.State::varchar, u.ZipCode::varchar, u.UnitNumber::varchar, u.Country::varchar,
         ua.AccountNumber::varchar, u.LotNumber::varchar, cl.ClientCode::varchar
  FROM Contacts c
  LEFT JOIN LATERAL (SELECT x.UnitAccountID FROM LinkContactToUnitAccount x JOIN UnitAccounts y ON y.UnitAccountID = x.UnitAccountID
                     WHERE x.ContactID = c.ContactID ORDER BY (y.UnitID = $2) DESC, x.UnitAccountID LIMIT 1) l ON true
  LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = COALESCE(l.UnitAccountID, c.UnitAccountID)
  LEFT JOIN Units u ON u.UnitID = COALESCE(NULLIF($2, 0), ua.UnitID, c.UnitID)
  LEFT JOIN Clients cl ON cl.ClientID = u.ClientID
  WHERE c.ContactID = $1
$$;

-- Address labels: "EXEC [GetAddressLabelInfoForClientContactID] <ClientContactID>" -> the association
-- contact's name and address.
CREATE OR REPLACE FUNCTION GetAddressLabelInfoForClientContactID(ClientContactID integer)
RETURNS TABLE (ClientContactID integer, DisplayName varchar, Name varchar, Title varchar, Address1 varchar, Address2 varchar, City varchar,
  State varchar, ZipCode varchar, UnitNumber varchar, Country varchar, ClientCode varchar)
LANGUAGE sql STABLE AS $$
  SELECT cc.ClientContactID, cc.Name::varchar, cc.Name::varchar, cc.Company::varchar, cc.Address1::varchar, cc.Address2::varchar, cc.City::varchar,
    cc.State::varchar, cc.ZipCode::varchar, cc.UnitNumber::varchar, cc.Country::varchar, cl.ClientCode::varchar
  FROM ClientContacts cc LEFT JOIN Clients cl ON cl.ClientID = cc.ClientID
  WHERE cc.ClientContactID = $1 AND NOT COALESCE(cc.IsDeleted, false)
$$;

-- ---------------------------------------------------------------------------------------------
-- The report forms of 005: clients and ACH data of the report runner, the client reports
-- configurator, e-mailed reports, address label options, the account notes report.

-- The clients an employee works for: those of the employee's divisions (every client when the
-- employee has no division assignment).
CREATE OR REPLACE FUNCTION rprt_assigned_clients(UserID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, ClientCode varchar) LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, c.ClientCode::varchar FROM Clients c
  WHERE NOT c.IsDeleted AND (NOT EXISTS (SELECT 1 FROM DivisionEmployeeAssignments d WHERE d.EmployeeID = $1)
    OR COALESCE(c.DivisionID, 0) = 0 OR c.DivisionID IN (SELECT d.DivisionID FROM DivisionEmployeeAssignments d WHERE d.EmployeeID = $1))
  ORDER BY c.ClientName
$$;

-- frmReports_WinForms (vendor activity report): "EXEC [LoadAssignedClientsShort] <UserID>".
CREATE OR REPLACE FUNCTION LoadAssignedClientsShort(UserID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, ClientCode varchar) LANGUAGE sql STABLE AS $$
  SELECT a.* FROM rprt_assigned_clients($1) a JOIN Clients c ON c.ClientID = a.ClientID WHERE NOT c.InActive
$$;

-- frmSuperReportViewer (export to the portal): "EXEC ValidateExportToWebUsage <ClientID>, <UserID>" ->
-- whether the employee works for the client (scalar).
CREATE OR REPLACE FUNCTION ValidateExportToWebUsage(ClientID integer, UserID integer)
RETURNS TABLE (Authorized boolean) LANGUAGE sql STABLE AS $$
  SELECT EXISTS (SELECT 1 FROM rprt_assigned_clients($2) a WHERE a.ClientID = $1)
    AND EXISTS (SELECT 1 FROM Employees e WHERE e.EmployeeID = $2 AND NOT e.IsDeleted)
$$;

-- frmReports_WinForms (ACH report): "EXEC [GetAllACHDataWithDetail]" -> every active ACH draft
-- definition with its association, account, owner and payment plans.
CREATE OR REPLACE FUNCTION GetAllACHDataWithDetail()
RETURNS TABLE ("Client" varchar, "Client Code" varchar, "Account Number" varchar, "Name" varchar, "Bank Name" varchar,
  "Routing Number" varchar, "Bank Account Number" varchar, "Account Type" integer, "Active" boolean, "Payment Plans" text,
  "Date Created" timestamp)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientName::varchar, c.ClientCode::varchar, ua.AccountNumber::varchar,
    COALESCE(NULLIF(d.Name, ''), k.DisplayName, trim(COALESCE(k.FirstName1, '') || ' ' || COALESCE(k.LastName1, '')))::varchar,
    d.BankName::varchar, d.RoutingNumber::varchar, d.AccountNumber::varchar, d.AccountType, d.IsActive,
    (SELECT string_agg(p.Name, ', ' ORDER BY p.ACHPaymentPlanID) FROM ACHPaymentPlans p
      WHERE p.ACHDefinitionID = d.ACHDefinitionID AND NOT p.IsDeleted AND COALESCE(p.IsActive, true)),
    d.DateCreated
  FROM ACHDefinitions d
  JOIN UnitAccounts ua ON ua.UnitAccountID = d.UnitAccountID
  JOIN Clients c ON c.ClientID = ua.ClientID
  LEFT JOIN Contacts k ON k.ContactID = d.ContactID
  WHERE NOT d.IsDeleted
  ORDER BY c.ClientName, ua.AccountNumber
$$;

-- frmClientReportsConfigurator (the defaults, client 0): "EXEC ClearReportSettings" clears the stored
-- default report list before it is saved again.
CREATE OR REPLACE FUNCTION ClearReportSettings()
RETURNS void LANGUAGE sql AS $$ DELETE FROM Client_Reports r WHERE r.ClientID = 0 $$;

-- frmClientReportsConfigurator: "[ClientReportAffectedItems]" -> the clients and the employees holding
-- their own report lists (which a change of the defaults may be propagated to), as two result sets
-- handed over as cursors.
CREATE OR REPLACE FUNCTION ClientReportAffectedItems()
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
BEGIN
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'clientreportaffecteditems_clients') THEN EXECUTE 'CLOSE clientreportaffecteditems_clients'; END IF;
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'clientreportaffecteditems_users') THEN EXECUTE 'CLOSE clientreportaffecteditems_users'; END IF;
  EXECUTE 'DECLARE clientreportaffecteditems_clients CURSOR WITH HOLD FOR
    SELECT c.ClientID, c.ClientName FROM Clients c
    WHERE EXISTS (SELECT 1 FROM Client_Reports r WHERE r.ClientID = c.ClientID) ORDER BY c.ClientName';
  EXECUTE 'DECLARE clientreportaffecteditems_users CURSOR WITH HOLD FOR
    SELECT e.EmployeeID, trim(COALESCE(e.FirstName, '''') || '' '' || COALESCE(e.LastName, '''')) AS Employee FROM Employees e
    WHERE EXISTS (SELECT 1 FROM Client_Reports r WHERE r.UserID = e.EmployeeID AND r.ClientID > 0) ORDER BY e.LastName, e.FirstName';
  RETURN NEXT 'clientreportaffecteditems_clients';
  RETURN NEXT 'clientreportaffecteditems_users';
END $$;

-- frmEmailReports (005, 042): "[LoadEmailReports]" @ReportType -> the saved e-mail reports of the type.
CREATE OR REPLACE FUNCTION LoadEmailReports(ReportType integer)
RETURNS TABLE (ReportID integer, ReportType integer, HasSuccessful boolean, HasFailures boolean, HTML text, "User" text, JsonSuccessful text,
  JsonFailure text, AlertID integer, Subject text, CampaignID text, CampaignIdInHeader boolean, DateCreated timestamp)
LANGUAGE sql STABLE AS $$
  SELECT r.ReportID, r.ReportType, COALESCE(r.HasSuccess, false), COALESCE(r.HasFailure, false), r.HTML, ''::text, r.JsonSuccessful,
    r.JsonFailure, r.AlertID, r.Subject, r.CampaignID, COALESCE(r.CampaignIdInHeader, false), r.DateCreated
  FROM EmailReports r WHERE r.ReportType = $1 AND NOT r.IsDeleted ORDER BY r.DateCreated DESC, r.ReportID DESC
$$;

-- frmSelectAccountNotesReportOptions: "[RPRT_LoadAccountNotesForReport]" (UnitAccountID, UnitID, and which
-- notes: the home's, the account's, its violations', maintenance problems', delinquencies' and
-- architectural items', with or without those of closed items) -> the notes with the report's columns.
CREATE OR REPLACE FUNCTION RPRT_LoadAccountNotesForReport(UnitAccountID integer, UnitID integer, UnitNotes boolean, UnitAccountNotes boolean,
  ViolationNotes boolean, MaintenanceNotes boolean, DelinquencyNotes boolean, ArchitecturalNotes boolean, IncludeClosedNotes boolean)
RETURNS TABLE (NoteID integer, "Type" text, "Item" text, "Note" text, "Note Date" timestamp, NoteDate timestamp, "Author" text,
  "Category" varchar, InternalViewOnly boolean, BoardMembersOK boolean)
LANGUAGE sql STABLE AS $$
  WITH items AS (
    SELECT 3 AS RefType, u.UnitID AS RefID, 'Home'::text AS Kind, COALESCE(u.Address1, '')::text AS Item FROM Units u WHERE $3 AND u.UnitID = $2
    UNION ALL SELECT 13, ua.UnitAccountID, 'Account', COALESCE(ua.AccountNumber, '') FROM UnitAccounts ua WHERE $4 AND ua.UnitAccountID = $1
    UNION ALL SELECT 5, v.ViolationID, 'Violation', trim(COALESCE(v.ViolationNumber::text, '') || ' ' || COALESCE(v.Description, ''))
      FROM Violations v WHERE $5 AND NOT v.IsDeleted AND (v.UnitAccountID = $1 OR v.UnitID = $2) AND ($9 OR v.ClosedDate IS NULL)
    UNION ALL SELECT 6, m.ProblemID, 'Maintenance', trim(COALESCE(m.WorkOrderNumber::text, '') || ' ' || COALESCE(m.Description, ''))
      FROM MaintenanceProblems m WHERE $6 AND NOT m.IsDeleted AND ((m.RefType = 3 AND m.RefID = $2) OR (m.RefType = 13 AND m.RefID = $1))
    UNION ALL SELECT 47, d.DelinquencyID, 'Delinquency', COALESCE(d.Description, '')
      FROM Delinquencies d WHERE $7 AND NOT d.IsDeleted AND d.UnitAccountID = $1 AND ($9 OR COALESCE(d.Closed, 0) = 0)
    UNION ALL SELECT 53, a.ArchitecturalID, 'Architectural', 'Architectural request ' || a.ArchitecturalID
      FROM ArchitecturalItems a WHERE $8 AND NOT a.IsDeleted AND a.UnitID = $2
  )
  SELECT n.NoteID, i.Kind, i.Item, n.Note, n.NoteDate, n.NoteDate,
    NULLIF(trim(COALESCE(e.FirstName, '') || ' ' || COALESCE(e.LastName, '')), ''), c.CategoryName::varchar,
    COALESCE(n.InternalViewOnly, false), COALESCE(n.BoardMembersOK, false)
  FROM items i JOIN Notes n ON n.RefType = i.RefType AND n.RefID = i.RefID AND NOT n.IsDeleted
  LEFT JOIN Employees e ON e.EmployeeID = n.AuthorID
  LEFT JOIN NoteCategories c ON c.CategoryID = n.CategoryID
  ORDER BY n.NoteDate DESC, n.NoteID DESC
$$;

-- ---------------------------------------------------------------------------------------------
-- Report packages (061 MassReportGenerator): the groups' per-client overrides and report
-- parameters, the portal's dynamic subfolders and the posted package.

-- "EXEC [LoadAllReportGroupOverrides]" -> every client's override of a report group (what
-- SaveReportGroupOverride stores in ReportGroupOverrides), with the group's name. plpgsql: the tables
-- are those of the report groups' own procedures.
CREATE OR REPLACE FUNCTION LoadAllReportGroupOverrides()
RETURNS TABLE (ReportGroupID integer, ClientID integer, ReportGroupName varchar, CoverSheetID integer, SendEmail boolean, EmailAddresses text,
  PostToWeb boolean, WebCategoryID integer, UseDynamicFolder boolean, DynamicFolderFormat varchar, Resale boolean, OverwriteReport boolean)
LANGUAGE plpgsql STABLE AS $$
BEGIN
  RETURN QUERY SELECT o.ReportGroupID, o.ClientID, g.ReportGroupName::varchar, o.CoverSheetID, o.SendEmail, o.EmailAddresses::text,
      o.PostToWeb, o.WebCategoryID, o.UseDynamicFolder, o.DynamicFolderFormat::varchar, o.Resale, o.OverwriteReport
    FROM ReportGroupOverrides o LEFT JOIN ReportGroups g ON g.ReportGroupID = o.ReportGroupID
    ORDER BY o.ClientID, o.ReportGroupID;
END $$;

-- "EXEC [LoadAllClientReportParams]" -> every client's saved report parameters (what SaveReportParam
-- stores in ReportParams; ReportParam(row)).
CREATE OR REPLACE FUNCTION LoadAllClientReportParams()
RETURNS TABLE (ClientID integer, ReportID integer, ReportGroupID integer, ParamType integer, ParamValue text, ReportGroupReportsID integer)
LANGUAGE plpgsql STABLE AS $$
BEGIN
  RETURN QUERY SELECT p.ClientID, p.ReportID, p.ReportGroupID, p.ParamType, p.ParamValue::text, p.ReportGroupReportsID
    FROM ReportParams p ORDER BY p.ClientID, p.ReportGroupID, p.ReportID;
END $$;

-- "EXEC FindOrCreateWebDocumentSubFolder <ClientID>, <WebCategoryID>, '<format>', '<EndDate>', <UserID>" ->
-- the portal folder under the category named by the format for the period ([Year], [YYYY], [YY], [Month],
-- [MONTH], [Mon], [MON], [MM], [M] filled from the date), made (and shown to the client) when missing.
CREATE OR REPLACE FUNCTION FindOrCreateWebDocumentSubFolder(ClientID integer, WebCategoryID integer, FolderFormat varchar, EndDate timestamp, UserID integer)
RETURNS TABLE (CategoryID integer) LANGUAGE plpgsql AS $$
DECLARE v_name varchar; v_id integer;
BEGIN
  v_name := replace(replace(replace(replace(replace(replace(replace(replace(replace(COALESCE($3, ''),
    '[YYYY]', to_char($4, 'YYYY')), '[Year]', to_char($4, 'YYYY')), '[YY]', to_char($4, 'YY')),
    '[Month]', trim(to_char($4, 'FMMonth'))), '[MONTH]', upper(trim(to_char($4, 'FMMonth')))),
    '[Mon]', to_char($4, 'Mon')), '[MON]', upper(to_char($4, 'Mon'))), '[MM]', to_char($4, 'MM')), '[M]', to_char($4, 'FMMM'));
  IF v_name = '' OR $4 IS NULL THEN RETURN QUERY SELECT 0; RETURN; END IF;
  SELECT h.CategoryID INTO v_id FROM CaliberWebHierarchy h WHERE h.ParentID = $2 AND h.CategoryName = v_name ORDER BY h.CategoryID LIMIT 1;
  IF v_id IS NULL THEN
    INSERT INTO CaliberWebHierarchy (ParentID, CategoryName, CategoryType, DisplayOrder, Show, AuthType)
      SELECT $2, v_name, COALESCE(p.CategoryType, 0), COALESCE((SELECT max(x.DisplayOrder) + 1 FROM CaliberWebHierarchy x WHERE x.ParentID = $2), 0),
             true, COALESCE(p.AuthType, 0)
      FROM (SELECT 1) one LEFT JOIN CaliberWebHierarchy p ON p.CategoryID = $2
      RETURNING CaliberWebHierarchy.CategoryID INTO v_id;
  END IF;
  IF COALESCE($1, 0) > 0 AND NOT EXISTS (SELECT 1 FROM CaliberWebHierarchy_ClientExceptions e WHERE e.CategoryID = v_id AND e.ClientID = $1) THEN
    INSERT INTO CaliberWebHierarchy_ClientExceptions (CategoryID, ClientID, DisplayOrder, Show, AuthType)
      SELECT v_id, $1, h.DisplayOrder, true, h.AuthType FROM CaliberWebHierarchy h WHERE h.CategoryID = v_id;
  END IF;
  RETURN QUERY SELECT v_id;
END $$;

-- "EXEC SaveWebDocRecordOverwrite <DocID>, <ClientID>, <WebCategoryID>, <Resale 0/1>, '<report name>'": the
-- package posted today under the same title in the folder is replaced by the new document; else the
-- new document is posted.
CREATE OR REPLACE FUNCTION SaveWebDocRecordOverwrite(DocID integer, ClientID integer, WebCategoryID integer, Resale integer, ReportName varchar)
RETURNS void LANGUAGE plpgsql AS $$
DECLARE v_webdoc integer;
BEGIN
  SELECT w.WebDocID INTO v_webdoc FROM WebDocs w JOIN Documents d ON d.DocumentID = w.DocID
    WHERE w.ClientID = $2 AND w.CategoryID = $3 AND NOT w.IsDeleted AND w.DocID <> $1 AND d.DocTitle = $5
      AND d.UploadDate::date = CURRENT_DATE
    ORDER BY w.WebDocID DESC LIMIT 1;
  IF v_webdoc IS NULL THEN
    INSERT INTO WebDocs (DocID, ClientID, CategoryID, IsDeleted, Resale) VALUES ($1, $2, $3, false, COALESCE($4, 0) <> 0);
  ELSE
    UPDATE WebDocs w SET DocID = $1, Resale = COALESCE($4, 0) <> 0 WHERE w.WebDocID = v_webdoc;
  END IF;
END $$;

-- ---------------------------------------------------------------------------------------------
-- Printed documents (074 PrintEngine): each letter's print information (its columns are the
-- templates' field codes by name), the recipients of homeowner letters, templates, field codes,
-- custom field types and pictures.

-- The recipients of a homeowner account's letters: its current contacts, each with the mailing address
-- (the contact's own, else the home's), phones, portal login and delivery (1 mail when letters are
-- sent, + 2 e-mail when e-mail is allowed and on file).
CREATE OR REPLACE FUNCTION rprt_letter_recipients(UnitAccountID integer)
RETURNS TABLE (ContactID integer, UnitAccountID integer, Recipient varchar, FirstName1 varchar, LastName1 varchar, InCareOf varchar,
  MailingUnitNumber varchar, MailingAddress1 varchar, MailingAddress2 varchar, MailingCity varchar, MailingState varchar, MailingZip varchar,
  MailingCountry varchar, RecipientEmail varchar, RecipientHomePhone varchar, RecipientCellPhone varchar, RecipientWorkPhone varchar,
  RecipientOtherPhone varchar, RecipientIsRenter boolean, Username varchar, Password varchar, IsOwner boolean, DeliveryMethod integer)
LANGUAGE sql STABLE AS $$
  SELECT c.ContactID, l.UnitAccountID,
    COALESCE(NULLIF(c.DisplayName, ''), NULLIF(trim(COALESCE(c.FirstName1, '') || ' ' || COALESCE(c.LastName1, '')), ''), c.Entity,
             trim(COALESCE(c.FirstName, '') || ' ' || COALESCE(c.LastName, '')))::varchar,
    COALESCE(c.FirstName1, c.FirstName)::varchar, COALESCE(c.LastName1, c.LastName)::varchar, c.InCareOf::varchar,
    (CASE WHEN a.own THEN c.UnitNumber ELSE u.UnitNumber END)::varchar, (CASE WHEN a.own THEN c.Address1 ELSE u.Address1 END)::varchar,
    (CASE WHEN a.own THEN c.Address2 ELSE u.Address2 END)::varchar, (CASE WHEN a.own THEN c.City ELSE u.City END)::varchar,
    (CASE WHEN a.own THEN c.State ELSE u.State END)::varchar, (CASE WHEN a.own THEN c.ZipCode ELSE u.ZipCode END)::varchar,
    (CASE WHEN a.own THEN c.Country ELSE u.Country END)::varchar,
    e.Email::varchar, p.Home::varchar, p.Mobile::varchar, p.Work::varchar, p.Other::varchar,
    COALESCE(l.IsRenter, c.Renter, false), c.Username1::varchar, c.Password1::varchar, COALESCE(l.IsOwner, true),
    (CASE WHEN COALESCE(c.SendLetter, true) THEN 1 ELSE 0 END) + (CASE WHEN COALESCE(c.OK2Email, false) AND COALESCE(e.Email, '') <> '' THEN 2 ELSE 0 END)
  FROM LinkContactToUnitAccount l
  JOIN Contacts c ON c.ContactID = l.ContactID AND NOT c.IsDeleted
  JOIN UnitAccounts ua ON ua.UnitAccountID = l.UnitAccountID
  LEFT JOIN Units u ON u.UnitID = ua.UnitID
  CROSS JOIN LATERAL (SELECT NOT COALESCE(c.SameAsUnit, false) AND COALESCE(c.Address1, '') <> '' AS own) a
  LEFT JOIN LATERAL (SELECT COALESCE(NULLIF(c.Email1, ''), NULLIF(c.Email, ''),
      (SELECT x.Email FROM Emails x WHERE x.RefType = 24 AND x.RefID = c.ContactID AND NOT x.IsDeleted ORDER BY x.IsPrimary DESC NULLS LAST, x.EmailID LIMIT 1)) AS Email) e ON true
  LEFT JOIN LATERAL (SELECT
      max(CASE WHEN t.PhoneType = 'Home' THEN COALESCE(ph.AreaCode || '-', '') || ph.Number END) AS Home,
      max(CASE WHEN t.PhoneType = 'Mobile' THEN COALESCE(ph.AreaCode || '-', '') || ph.Number END) AS Mobile,
      max(CASE WHEN t.PhoneType = 'Work' THEN COALESCE(ph.AreaCode || '-', '') || ph.Number END) AS Work,
      max(CASE WHEN COALESCE(t.PhoneType, '') NOT IN ('Home', 'Mobile', 'Work') THEN COALESCE(ph.AreaCode || '-', '') || ph.Number END) AS Other
    FROM Phones ph LEFT JOIN PhoneTypes t ON t.PhoneTypeID = ph.PhoneTypeID
    WHERE ph.RefType = 24 AND ph.RefID = c.ContactID AND NOT ph.IsDeleted) p ON true
  WHERE l.UnitAccountID = $1 AND NOT COALESCE(l.IsDeleted, false)
  ORDER BY COALESCE(l.IsPrimary, false) DESC, COALESCE(l.IsOwner, true) DESC, c.ContactID
$$;

-- "EXEC GetViolationLetterRecipients <UnitAccountID>" -> the account's letter recipients.
CREATE OR REPLACE FUNCTION GetViolationLetterRecipients(UnitAccountID integer)
RETURNS TABLE (ContactID integer, UnitAccountID integer, Recipient varchar, FirstName1 varchar, LastName1 varchar, InCareOf varchar,
  MailingUnitNumber varchar, MailingAddress1 varchar, MailingAddress2 varchar, MailingCity varchar, MailingState varchar, MailingZip varchar,
  MailingCountry varchar, RecipientEmail varchar, RecipientHomePhone varchar, RecipientCellPhone varchar, RecipientWorkPhone varchar,
  RecipientOtherPhone varchar, RecipientIsRenter boolean, Username varchar, Password varchar, IsOwner boolean, DeliveryMethod integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rprt_letter_recipients($1) $$;

-- "EXEC GetDelinquencyLetterRecipients <UnitAccountID>" -> the account's letter recipients.
CREATE OR REPLACE FUNCTION GetDelinquencyLetterRecipients(UnitAccountID integer)
RETURNS TABLE (ContactID integer, UnitAccountID integer, Recipient varchar, FirstName1 varchar, LastName1 varchar, InCareOf varchar,
  MailingUnitNumber varchar, MailingAddress1 varchar, MailingAddress2 varchar, MailingCity varchar, MailingState varchar, MailingZip varchar,
  MailingCountry varchar, RecipientEmail varchar, RecipientHomePhone varchar, RecipientCellPhone varchar, RecipientWorkPhone varchar,
  RecipientOtherPhone varchar, RecipientIsRenter boolean, Username varchar, Password varchar, IsOwner boolean, DeliveryMethod integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rprt_letter_recipients($1) $$;

-- The association, homeowner account and home fields every homeowner letter can merge (an account's
-- first recipient as its owner).
CREATE OR REPLACE FUNCTION rprt_account_print_info(UnitAccountID integer, AsOf timestamp, TAcctID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, ClientLegalName varchar, ClientCode varchar, ClientAddress1 varchar, ClientAddress2 varchar,
  ClientCity varchar, ClientState varchar, ClientZip varchar, ClientPhone varchar, ManagerName text, ManagerEmail varchar, ManagerPhone varchar,
  MgmtCoName varchar, UnitAccountID integer, AccountNumber varchar, CouponAccountNum text, UnitID integer, LotNumber integer, UnitNumber varchar,
  UnitAddress1 varchar, UnitAddress2 varchar, UnitCity varchar, UnitState varchar, UnitZip varchar, ParcelNumber varchar, OwnerName varchar,
  FirstName1 varchar, LastName1 varchar, InCareOf varchar, MailingUnitNumber varchar, MailingAddress1 varchar, MailingAddress2 varchar,
  MailingCity varchar, MailingState varchar, MailingZip varchar, MailingCountry varchar, TotalAmountDue numeric, CurrentDate date)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, COALESCE(NULLIF(c.LegalName, ''), c.ClientName)::varchar, c.ClientCode::varchar,
    c.OfficialAddress1::varchar, c.OfficialAddress2::varchar, c.OfficialCity::varchar, c.OfficialState::varchar, c.OfficialZip::varchar,
    c.OfficialPhone::varchar, NULLIF(trim(COALESCE(m.FirstName, '') || ' ' || COALESCE(m.LastName, '')), ''), m.Email::varchar, m.Phone::varchar,
    (SELECT s.Name FROM MgmtCoSettings s ORDER BY s.MgmtCoID LIMIT 1)::varchar,
    ua.UnitAccountID, ua.AccountNumber::varchar, regexp_replace(COALESCE(ua.AccountNumber, ''), '\D', '', 'g'), u.UnitID, u.LotNumber,
    u.UnitNumber::varchar, u.Address1::varchar, u.Address2::varchar, u.City::varchar, u.State::varchar, u.ZipCode::varchar, u.ParcelNumber::varchar,
    r.Recipient, r.FirstName1, r.LastName1, r.InCareOf, r.MailingUnitNumber, r.MailingAddress1, r.MailingAddress2, r.MailingCity, r.MailingState,
    r.MailingZip, r.MailingCountry, ua_balance(ua.UnitAccountID, $2, NULLIF($3, 0)), CURRENT_DATE
  FROM UnitAccounts ua
  JOIN Clients c ON c.ClientID = ua.ClientID
  LEFT JOIN Units u ON u.UnitID = ua.UnitID
  LEFT JOIN Employees m ON m.EmployeeID = c.ManagerID
  LEFT JOIN LATERAL (SELECT * FROM rprt_letter_recipients(ua.UnitAccountID) x LIMIT 1) r ON true
  WHERE ua.UnitAccountID = $1
$$;

-- Violation letters: "EXEC GetViolationPrintInfo <ViolationID>, <ActionID>" -> the violation with its
-- association, account, home, owner and the letter's action.
CREATE OR REPLACE FUNCTION GetViolationPrintInfo(ViolationID integer, ActionID integer)
RETURNS TABLE (ViolationID integer, ViolationNumber varchar, ViolationDate timestamp, ViolationDescription text, RequiredAction text,
  ViolationCategory varchar, ViolationItem varchar, ViolationStatus integer, LocX integer, LocY integer, ActionDate timestamp, Action text,
  ClientID integer, ClientName varchar, ClientLegalName varchar, ClientCode varchar, ManagerName text, ManagerEmail varchar, MgmtCoName varchar,
  UnitAccountID integer, AccountNumber varchar, UnitID integer, LotNumber integer, UnitNumber varchar, UnitAddress1 varchar, UnitAddress2 varchar,
  UnitCity varchar, UnitState varchar, UnitZip varchar, OwnerName varchar, MailingAddress1 varchar, MailingAddress2 varchar, MailingCity varchar,
  MailingState varchar, MailingZip varchar, TotalAmountDue numeric, CurrentDate date, UnitAddress varchar)
LANGUAGE sql STABLE AS $$
  SELECT v.ViolationID, v.ViolationNumber::varchar, v.ViolationDate::timestamp, v.Description::text, COALESCE(v.RequiredAction, k.RequiredAction)::text,
    kc.CategoryName::varchar, k.ItemName::varchar, v.Status::integer, v.LocX::integer, v.LocY::integer, a.ActionDate::timestamp, a.Action::text,
    p.ClientID, p.ClientName, p.ClientLegalName, p.ClientCode, p.ManagerName, p.ManagerEmail, p.MgmtCoName,
    COALESCE(p.UnitAccountID, v.UnitAccountID), p.AccountNumber, COALESCE(v.UnitID, p.UnitID), p.LotNumber, p.UnitNumber, p.UnitAddress1,
    p.UnitAddress2, p.UnitCity, p.UnitState, p.UnitZip, p.OwnerName, p.MailingAddress1, p.MailingAddress2, p.MailingCity, p.MailingState,
    p.MailingZip, p.TotalAmountDue, CURRENT_DATE, p.UnitAddress1
  FROM Violations v
  LEFT JOIN KBItems k ON k.KBItemID = v.KBItemID
  LEFT JOIN KBCategories kc ON kc.KBCatID = COALESCE(v.KBCatID, k.KBCatID)
  LEFT JOIN ViolationActions a ON a.VActionID = $2 AND a.ViolationID = v.ViolationID
  LEFT JOIN LATERAL (SELECT * FROM rprt_account_print_info(COALESCE(v.UnitAccountID,
      (SELECT x.UnitAccountID FROM UnitAccounts x WHERE x.UnitID = v.UnitID AND NOT x.IsDeleted ORDER BY x.IsCurrent DESC, x.UnitAccountID DESC LIMIT 1)),
      NULL, NULL)) p ON true
  WHERE v.ViolationID = $1 AND NOT v.IsDeleted
$$;

-- Architectural letters: "EXEC GetArchitecturalPrintInfo <ArchitecturalID>" -> the request with its home's
-- current account and the letter fields of that account.
CREATE OR REPLACE FUNCTION GetArchitecturalPrintInfo(ArchitecturalID integer)
RETURNS TABLE (ArchitecturalID integer, ArchitecturalNumber integer, ClientID integer, ClientName varchar, ClientLegalName varchar, ClientCode varchar,
  ManagerName text, ManagerEmail varchar, MgmtCoName varchar, UnitAccountID integer, AccountNumber varchar, UnitID integer, LotNumber integer,
  UnitNumber varchar, UnitAddress1 varchar, UnitAddress2 varchar, UnitCity varchar, UnitState varchar, UnitZip varchar, OwnerName varchar,
  MailingAddress1 varchar, MailingAddress2 varchar, MailingCity varchar, MailingState varchar, MailingZip varchar, TotalAmountDue numeric,
  CurrentDate date, UnitAddress varchar)
LANGUAGE sql STABLE AS $$
  SELECT ai.ArchitecturalID, ai.ArchitecturalID, COALESCE(p.ClientID, ai.ClientID), p.ClientName, p.ClientLegalName, p.ClientCode, p.ManagerName,
    p.ManagerEmail, p.MgmtCoName, p.UnitAccountID, p.AccountNumber, ai.UnitID, p.LotNumber, p.UnitNumber, p.UnitAddress1, p.UnitAddress2,
    p.UnitCity, p.UnitState, p.UnitZip, p.OwnerName, p.MailingAddress1, p.MailingAddress2, p.MailingCity, p.MailingState, p.MailingZip,
    p.TotalAmountDue, CURRENT_DATE, p.UnitAddress1
  FROM ArchitecturalItems ai
  LEFT JOIN LATERAL (SELECT * FROM rprt_account_print_info(
      (SELECT x.UnitAccountID FROM UnitAccounts x WHERE x.UnitID = ai.UnitID AND NOT x.IsDeleted ORDER BY x.IsCurrent DESC, x.UnitAccountID DESC LIMIT 1),
      NULL, NULL)) p ON true
  WHERE ai.ArchitecturalID = $1 AND NOT ai.IsDeleted
$$;

-- Delinquency letters: "EXEC GetDelinquencyPrintInfo <DelinquencyID>, <ActionID>, '<AsOfDate>', <TAcctID>" ->
-- the delinquency with its account's letter fields and the amount due as of the date (in the
-- transaction account, when given), and the group and transaction account that the coupon's lockbox code is looked up by.
CREATE OR REPLACE FUNCTION GetDelinquencyPrintInfo(DelinquencyID integer, ActionID integer, AsOfDate timestamp, TAcctID integer)
RETURNS TABLE (DelinquencyID integer, DelinquencyDate timestamp, DelinquencyDescription text, StageID integer, ActionDate timestamp, Action text,
  FeeAmount numeric, ClientID integer, ClientName varchar, ClientLegalName varchar, ClientCode varchar, ManagerName text, ManagerEmail varchar,
  MgmtCoName varchar, UnitAccountID integer, AccountNumber varchar, CouponAccountNum text, UnitID integer, LotNumber integer, UnitNumber varchar,
  UnitAddress1 varchar, UnitAddress2 varchar, UnitCity varchar, UnitState varchar, UnitZip varchar, OwnerName varchar, FirstName1 varchar,
  LastName1 varchar, InCareOf varchar, MailingUnitNumber varchar, MailingAddress1 varchar, MailingAddress2 varchar, MailingCity varchar,
  MailingState varchar, MailingZip varchar, MailingCountry varchar, TotalAmountDue numeric, AsOfDate timestamp, CurrentDate date, UnitAddress varchar,
  GroupID integer, TAcctID integer)
LANGUAGE sql STABLE AS $$
  SELECT d.DelinquencyID, d.DelinquencyDate::timestamp, d.Description::text, d.StageID, a.ActionDate::timestamp, a.Action::text,
    COALESCE(a.FeeAmount, d.FeeAmount)::numeric, p.ClientID, p.ClientName, p.ClientLegalName, p.ClientCode, p.ManagerName, p.ManagerEmail,
    p.MgmtCoName, p.UnitAccountID, p.AccountNumber, p.CouponAccountNum, p.UnitID, p.LotNumber, p.UnitNumber, p.UnitAddress1, p.UnitAddress2,
    p.UnitCity, p.UnitState, p.UnitZip, p.OwnerName, p.FirstName1, p.LastName1, p.InCareOf, p.MailingUnitNumber, p.MailingAddress1,
    p.MailingAddress2, p.MailingCity, p.MailingState, p.MailingZip, p.MailingCountry, p.TotalAmountDue, $3, CURRENT_DATE, p.UnitAddress1,
    d.GroupID, COALESCE(NULLIF($4, 0), d.TAcctID)
  FROM Delinquencies d
  LEFT JOIN DelinquencyActions a ON a.DelinquencyActionID = $2 AND a.DelinquencyID = d.DelinquencyID
  CROSS JOIN LATERAL rprt_account_print_info(d.UnitAccountID, $3, NULLIF($4, 0)) p
  WHERE d.DelinquencyID = $1 AND NOT d.IsDeleted
$$;

-- Delinquency letters: "Exec [GetDelinquencyPCSummary] <UnitAccountID>, <TAcctID>, '<AsOfDate>'" -> the
-- account's open balance by posting code as of the date, with its oldest open charge's date.
CREATE OR REPLACE FUNCTION GetDelinquencyPCSummary(UnitAccountID integer, TAcctID integer, AsOfDate timestamp)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, Balance numeric, StartDate timestamp)
LANGUAGE sql AS $$
  SELECT o.PostingCodeID, o.PostingCode, sum(o.Balance)::numeric, min(o.PostingDate)
  FROM payments_open_charges(NULL, $1, NULL, $3) o
  WHERE COALESCE($2, 0) = 0 OR o.TAcctID = $2
  GROUP BY o.PostingCodeID, o.PostingCode
  HAVING sum(o.Balance) <> 0
  ORDER BY min(o.PostingDate), o.PostingCode
$$;

-- Work orders: "EXEC GetMaintenancePrintInfo <ProblemID>" -> the maintenance problem with its vendor
-- (the work order's recipient, by mail), association, and home with its owner (the home's current account's first recipient).
CREATE OR REPLACE FUNCTION GetMaintenancePrintInfo(ProblemID integer)
RETURNS TABLE (ProblemID integer, WorkOrderNumber varchar, ProblemDate timestamp, ProblemDescription text, JobLocation varchar, DeadlineDate timestamp,
  Estimate numeric, RefType integer, RefID integer, LocX integer, LocY integer, VendorID integer, Vendor varchar, VendorCode varchar,
  VendorAddress1 varchar, VendorAddress2 varchar, VendorCity varchar, VendorState varchar, VendorZip varchar, VendorCountry varchar,
  VendorEmail varchar, VendorPhone varchar, DeliveryMethod integer, ClientID integer, ClientName varchar, ClientLegalName varchar, ClientCode varchar,
  ManagerName text, ManagerEmail varchar, UnitAddress1 varchar, UnitAddress2 varchar, UnitCity varchar, UnitState varchar, UnitZip varchar,
  CurrentDate date, OwnerName varchar, UnitAddress varchar)
LANGUAGE sql STABLE AS $$
  SELECT m.ProblemID, m.WorkOrderNumber::varchar, m.ProblemDate, m.Description, m.JobLocation::varchar, m.DeadlineDate, m.Estimate, m.RefType, m.RefID,
    m.LocX, m.LocY, m.VendorID, COALESCE(NULLIF(v.CompanyName, ''), v.VendorName)::varchar, v.VendorCode::varchar, COALESCE(v.RemitAddress1, v.Address1)::varchar,
    COALESCE(v.RemitAddress2, v.Address2)::varchar, COALESCE(v.RemitCity, v.City)::varchar, COALESCE(v.RemitState, v.State)::varchar,
    COALESCE(v.RemitZip, v.Zip)::varchar, COALESCE(v.RemitCountry, v.Country)::varchar, v.Email::varchar, v.Phone::varchar,
    CASE WHEN v.VendorID IS NULL THEN 0 ELSE 1 END,
    c.ClientID, c.ClientName::varchar, COALESCE(NULLIF(c.LegalName, ''), c.ClientName)::varchar, c.ClientCode::varchar,
    NULLIF(trim(COALESCE(e.FirstName, '') || ' ' || COALESCE(e.LastName, '')), ''), e.Email::varchar,
    u.Address1::varchar, u.Address2::varchar, u.City::varchar, u.State::varchar, u.ZipCode::varchar, CURRENT_DATE,
    (SELECT r.Recipient FROM UnitAccounts ua, rprt_letter_recipients(ua.UnitAccountID) r
     WHERE ua.UnitID = u.UnitID AND NOT ua.IsDeleted ORDER BY ua.IsCurrent DESC, ua.UnitAccountID DESC LIMIT 1), u.Address1::varchar
  FROM MaintenanceProblems m
  LEFT JOIN Vendors v ON v.VendorID = m.VendorID
  LEFT JOIN Clients c ON c.ClientID = m.ClientID
  LEFT JOIN Employees e ON e.EmployeeID = c.ManagerID
  LEFT JOIN Units u ON m.RefType = 3 AND u.UnitID = m.RefID
  WHERE m.ProblemID = $1 AND NOT m.IsDeleted
$$;

-- Maintenance company invoices: "EXEC [GetMaintenanceCompanyPrintInfo] <MCInvoiceID>" -> the invoice with
-- its problem's vendor and the owner it is billed to (the home's owner when the problem is on a home,
-- else the association at its billing address).
CREATE OR REPLACE FUNCTION GetMaintenanceCompanyPrintInfo(MCInvoiceID integer)
RETURNS TABLE (MCInvoiceID integer, InvoiceNumber varchar, InvoiceDate timestamp, DueDate timestamp, InvoiceDescription text, ProblemID integer,
  WorkOrderNumber varchar, VendorID integer, Vendor varchar, RefType integer, RefID integer, LocX integer, LocY integer, OwnerID integer,
  OwnerName varchar, OwnerAddressLine1 varchar, OwnerAddressLine2 varchar, OwnerCity varchar, OwnerState varchar, OwnerZipCode varchar,
  OwnerCountry varchar, OwnerEmail varchar, DeliveryMethod integer, ClientID integer, ClientName varchar, ClientCode varchar, CurrentDate date)
LANGUAGE sql STABLE AS $$
  SELECT i.MCInvoiceID, i.InvoiceNumber::varchar, i.InvoiceDate::timestamp, i.DueDate::timestamp, i.Description::text, i.ProblemID,
    m.WorkOrderNumber::varchar, m.VendorID, COALESCE(NULLIF(v.CompanyName, ''), v.VendorName)::varchar, m.RefType, m.RefID, m.LocX, m.LocY,
    COALESCE(r.ContactID, c.ClientID), COALESCE(r.Recipient, c.ClientName)::varchar,
    CASE WHEN r.ContactID IS NULL THEN c.BillingAddress1 ELSE r.MailingAddress1 END::varchar,
    CASE WHEN r.ContactID IS NULL THEN c.BillingAddress2 ELSE r.MailingAddress2 END::varchar,
    CASE WHEN r.ContactID IS NULL THEN c.BillingCity ELSE r.MailingCity END::varchar,
    CASE WHEN r.ContactID IS NULL THEN c.BillingState ELSE r.MailingState END::varchar,
    CASE WHEN r.ContactID IS NULL THEN c.BillingZip ELSE r.MailingZip END::varchar,
    CASE WHEN r.ContactID IS NULL THEN c.BillingCountry ELSE r.MailingCountry END::varchar,
    r.RecipientEmail, 1, c.ClientID, c.ClientName::varchar, c.ClientCode::varchar, CURRENT_DATE
  FROM MaintenanceCompanyInvoices i
  LEFT JOIN MaintenanceProblems m ON m.ProblemID = i.ProblemID
  LEFT JOIN Vendors v ON v.VendorID = m.VendorID
  LEFT JOIN Clients c ON c.ClientID = COALESCE(i.ClientID, m.ClientID)
  LEFT JOIN LATERAL (SELECT x.* FROM UnitAccounts ua, rprt_letter_recipients(ua.UnitAccountID) x
                     WHERE m.RefType = 3 AND ua.UnitID = m.RefID AND NOT ua.IsDeleted
                     ORDER BY ua.IsCurrent DESC, ua.UnitAccountID DESC LIMIT 1) r ON true
  WHERE i.MCInvoiceID = $1 AND NOT i.IsDeleted
$$;

-- Escrow documents: "EXEC GetEscrowDocsPrintInfoFromUnitAccountID <UnitAccountID>, '<ClosingDate>'" -> the
-- account's letter fields with its amount due at closing, its regular assessments, open violations and
-- insurance (each a '|' list) and the home's working capital.
CREATE OR REPLACE FUNCTION GetEscrowDocsPrintInfoFromUnitAccountID(UnitAccountID integer, ClosingDate timestamp)
RETURNS TABLE (ClientID integer, ClientName varchar, ClientLegalName varchar, ClientCode varchar, ManagerName text, ManagerEmail varchar,
  MgmtCoName varchar, UnitAccountID integer, AccountNumber varchar, UnitID integer, LotNumber integer, UnitNumber varchar, UnitAddress1 varchar,
  UnitAddress2 varchar, UnitCity varchar, UnitState varchar, UnitZip varchar, ParcelNumber varchar, OwnerName varchar, MailingAddress1 varchar,
  MailingAddress2 varchar, MailingCity varchar, MailingState varchar, MailingZip varchar, TotalAmountDue numeric, ClosingDate timestamp,
  LocX integer, LocY integer, RegAssmtName text, RegAssmtAmount text, RegAssmtFreq text, ViolationDate text, ViolationNumber text,
  ViolationCategory text, ViolationItem text, InsCompanyName text, InsContact text, InsContactPhone text, InsType text,
  WCBalance numeric, WCRequired numeric, WCDiff numeric, CurrentDate date, UnitAddress varchar)
LANGUAGE sql STABLE AS $$
  SELECT p.ClientID, p.ClientName, p.ClientLegalName, p.ClientCode, p.ManagerName, p.ManagerEmail, p.MgmtCoName, p.UnitAccountID, p.AccountNumber,
    p.UnitID, p.LotNumber, p.UnitNumber, p.UnitAddress1, p.UnitAddress2, p.UnitCity, p.UnitState, p.UnitZip, p.ParcelNumber, p.OwnerName,
    p.MailingAddress1, p.MailingAddress2, p.MailingCity, p.MailingState, p.MailingZip, p.TotalAmountDue, $2, NULL::integer, NULL::integer,
    ra.Names, ra.Amounts, ra.Freqs, vi.Dates, vi.Numbers, vi.Cats, vi.Items, ins.Companies, ins.Contacts, ins.Phones, ins.Types,
    COALESCE(u.WorkingCapitalBalance, 0)::numeric, COALESCE(u.RequiredWorkingCapital, 0)::numeric,
    (COALESCE(u.RequiredWorkingCapital, 0) - COALESCE(u.WorkingCapitalBalance, 0))::numeric, CURRENT_DATE, p.UnitAddress1
  FROM rprt_account_print_info($1, $2 + interval '1 day', NULL) p
  LEFT JOIN Units u ON u.UnitID = p.UnitID
  LEFT JOIN LATERAL (SELECT string_agg(COALESCE(b.Name, b.Description, ''), '|' ORDER BY b.BillingRecordID) AS Names,
      string_agg(to_char(COALESCE(b.Amount, 0), 'FM999999990.00'), '|' ORDER BY b.BillingRecordID) AS Amounts,
      string_agg(COALESCE(b.Frequency::text, ''), '|' ORDER BY b.BillingRecordID) AS Freqs
    FROM BillingRecords b WHERE NOT b.IsDeleted AND b.RegularAssessment AND b.ClientID = p.ClientID
      AND (COALESCE(b.UnitAccountID, 0) = 0 OR b.UnitAccountID = p.UnitAccountID)
      AND (b.EndDate IS NULL OR b.EndDate >= COALESCE($2, LOCALTIMESTAMP))) ra ON true
  LEFT JOIN LATERAL (SELECT string_agg(COALESCE(to_char(v.ViolationDate, 'MM/DD/YYYY'), ''), '|' ORDER BY v.ViolationDate) AS Dates,
      string_agg(COALESCE(v.ViolationNumber::text, ''), '|' ORDER BY v.ViolationDate) AS Numbers,
      string_agg(COALESCE(kc.CategoryName, ''), '|' ORDER BY v.ViolationDate) AS Cats,
      string_agg(COALESCE(k.ItemName, v.Description, ''), '|' ORDER BY v.ViolationDate) AS Items
    FROM Violations v LEFT JOIN KBItems k ON k.KBItemID = v.KBItemID LEFT JOIN KBCategories kc ON kc.KBCatID = COALESCE(v.KBCatID, k.KBCatID)
    WHERE NOT v.IsDeleted AND v.ClosedDate IS NULL AND (v.UnitAccountID = p.UnitAccountID OR v.UnitID = p.UnitID)) vi ON true
  LEFT JOIN LATERAL (SELECT string_agg(COALESCE(i.InsuranceCompany, ''), '|' ORDER BY i.InsuranceID) AS Companies,
      string_agg(COALESCE(i.AgentName, ''), '|' ORDER BY i.InsuranceID) AS Contacts,
      string_agg(COALESCE(i.Phone, ''), '|' ORDER BY i.InsuranceID) AS Phones,
      string_agg(COALESCE(t.InsuranceType, ''), '|' ORDER BY i.InsuranceID) AS Types
    FROM Insurance i LEFT JOIN InsuranceTypes t ON t.InsuranceTypeID = i.InsuranceTypeID
    WHERE NOT i.IsDeleted AND ((i.RefType = 1 AND i.RefID = p.ClientID) OR (i.RefType = 3 AND i.RefID = p.UnitID) OR (i.RefType = 13 AND i.RefID = p.UnitAccountID))
      AND (i.ExpirationDate IS NULL OR i.ExpirationDate >= COALESCE($2, LOCALTIMESTAMP))) ins ON true
$$;

-- Report cover sheets: "EXEC [GetCoverSheetPrintInfo] <ClientID>" -> the association's cover sheet fields.
CREATE OR REPLACE FUNCTION GetCoverSheetPrintInfo(ClientID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, ClientLegalName varchar, ClientCode varchar, ClientAddress1 varchar, ClientAddress2 varchar,
  ClientCity varchar, ClientState varchar, ClientZip varchar, ClientPhone varchar, ManagerName text, ManagerEmail varchar, ManagerPhone varchar,
  MgmtCoName varchar, MgmtCoAddress1 varchar, MgmtCoAddress2 varchar, MgmtCoCity varchar, MgmtCoState varchar, MgmtCoZip varchar,
  MgmtCoPhone varchar, CurrentDate date)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, COALESCE(NULLIF(c.LegalName, ''), c.ClientName)::varchar, c.ClientCode::varchar,
    c.OfficialAddress1::varchar, c.OfficialAddress2::varchar, c.OfficialCity::varchar, c.OfficialState::varchar, c.OfficialZip::varchar,
    c.OfficialPhone::varchar, NULLIF(trim(COALESCE(e.FirstName, '') || ' ' || COALESCE(e.LastName, '')), ''), e.Email::varchar, e.Phone::varchar,
    s.Name::varchar, s.Address1::varchar, s.Address2::varchar, s.City::varchar, s.State::varchar, s.ZipCode::varchar, s.Phone::varchar, CURRENT_DATE
  FROM Clients c
  LEFT JOIN Employees e ON e.EmployeeID = c.ManagerID
  LEFT JOIN LATERAL (SELECT * FROM MgmtCoSettings x ORDER BY x.MgmtCoID LIMIT 1) s ON true
  WHERE c.ClientID = $1
$$;

-- Miscellaneous letters ([PassesBadgesKeys]): "[GetMiscPassesBadgesKeysFieldCodeInfo]" @UnitAccountID -> the
-- account's passes, badges and keys.
CREATE OR REPLACE FUNCTION GetMiscPassesBadgesKeysFieldCodeInfo(UnitAccountID integer)
RETURNS TABLE (PBKID integer, IssuedTo varchar, PBKType varchar, SerialNumber varchar, IssuedDate timestamp, Expires timestamp, Note text)
LANGUAGE sql STABLE AS $$
  SELECT k.PBKID, k.IssuedTo::varchar, t.PBKType::varchar, k.SerialNumber::varchar, k.IssuedDate::timestamp, k.Expires::timestamp, k.Note::text
  FROM PassBadgeKeys k LEFT JOIN PassBadgeKeyTypes t ON t.TypeID = k.Type
  WHERE k.UnitAccountID = $1 AND NOT k.IsDeleted
  ORDER BY t.PBKType, k.IssuedDate, k.PBKID
$$;

-- Architectural letters' pictures: "[LoadArcPictures]" @ArcItemID -> the picture documents filed on the
-- architectural request (DocumentID, DocTitle).
CREATE OR REPLACE FUNCTION LoadArcPictures(ArcItemID integer)
RETURNS TABLE (DocumentID integer, DocTitle varchar, Extension varchar, RefType integer, RefID integer, UploadDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT d.DocumentID, d.DocTitle::varchar, d.Extension::varchar, d.ItemType, d.ItemID, d.UploadDate
  FROM Documents d
  WHERE d.ItemType IN (53, 78) AND d.ItemID = $1 AND NOT d.IsDeleted
    AND lower(COALESCE(d.Extension, '')) IN ('.jpg', '.jpeg', '.png', '.bmp', '.gif', 'jpg', 'jpeg', 'png', 'bmp', 'gif')
  ORDER BY d.UploadDate, d.DocumentID
$$;

-- The print engine's field code catalog: "EXEC LoadAllFieldCodes" -> every field code (FieldCode(row)).
CREATE OR REPLACE FUNCTION LoadAllFieldCodes()
RETURNS TABLE (ID integer, Code varchar, Label varchar, Description text, Violation boolean, WorkOrder boolean, Delinquency boolean,
  Miscellaneous boolean, Architectural boolean, MaintenanceCompany boolean, EscrowDocs boolean, ReportCoverSheet boolean, Email boolean,
  IsImage boolean, DemoData text, Source text, SourceCC text, SourceVendor text, ColumnName varchar, FieldCodeType integer)
LANGUAGE sql STABLE AS $$
  SELECT f.FieldCodeID, f.Code::varchar, f.Label::varchar, f.Description, f.Violation, f.WorkOrder, f.Delinquency, f.Miscellaneous,
    f.Architectural, f.MaintenanceCompany, f.EscrowDocs, f.ReportCoverSheet, f.Email, f.IsImage, f.DemoData, f.Source, f.SourceCC,
    f.SourceVendor, COALESCE(f.ColumnName, replace(replace(f.Code, '[', ''), ']', ''))::varchar, f.FieldCodeType
  FROM FieldCodes f WHERE NOT f.IsDeleted ORDER BY f.Code
$$;

-- The print engine's custom field codes: "EXEC LoadCFTypes" -> every custom field type (CFType(row)).
CREATE OR REPLACE FUNCTION LoadCFTypes()
RETURNS TABLE (CFTypeID integer, CFDisplayName text, CFTemplateCode varchar, CFDataType integer, CFLinkID integer, CFSearchTypeID integer,
  SearchTypeName varchar, ClientID integer, TargetRefType integer, FSI boolean)
LANGUAGE sql STABLE AS $$
  SELECT t.ID, t.CFDisplayName::text, t.CFTemplateCode::varchar, t.CFDataType, t.CFLinkID, t.CFSearchTypeID, s.SearchTypeName::varchar, t.ClientID,
    t.CFTargetRefTypeID, t.FSI::boolean
  FROM CFTypes t LEFT JOIN CFSearchTypes s ON s.ID = t.CFSearchTypeID
  WHERE NOT t.IsDeleted ORDER BY t.CFDisplayName, t.ID
$$;

-- ---------------------------------------------------------------------------------------------
-- Financial reports of 089_Reports (AR aging, general ledger, budgets, bank and check registers,
-- AP distribution). Flags sent as 1/0 in EXEC texts are integer parameters.

-- AR items of a client open at a date: a charge's amount less what was applied to it by then, a
-- payment's (negative) amount plus what of it was applied; reversed and deleted ones left out.
CREATE OR REPLACE FUNCTION rep_ar_open(p_clientid integer, p_asof timestamp)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, TAcctID integer, PostingCodeID integer, CostCenterID integer,
               PostingDate timestamp, Description varchar, Amount numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT t.ARTransactionID, t.UnitAccountID, t.TAcctID, t.PostingCodeID, COALESCE(NULLIF(t.CCID, 0), pc.CostCenterID, 0), t.PostingDate,
         t.Description::varchar, t.Amount,
         t.Amount - CASE WHEN t.Amount >= 0
           THEN COALESCE((SELECT sum(a.Amount) FROM AppliedPayments a WHERE a.ARTransChargeID = t.ARTransactionID AND NOT COALESCE(a.IsDeleted, false)
                           AND COALESCE(a.PostingDate, t.PostingDate) <= COALESCE(p_asof, 'infinity')), 0)
           ELSE -COALESCE((SELECT sum(a.Amount) FROM AppliedPayments a WHERE a.ARTransPaymentID = t.ARTransactionID AND NOT COALESCE(a.IsDeleted, false)
                           AND COALESCE(a.PostingDate, t.PostingDate) <= COALESCE(p_asof, 'infinity')), 0) END
  FROM ARTransactions t LEFT JOIN PostingCodes pc ON pc.PostingCodeID = t.PostingCodeID
  WHERE t.ClientID = p_clientid AND t.PostingDate <= COALESCE(p_asof, 'infinity')
    AND NOT COALESCE(t.Reversed, false) AND NOT COALESCE(t.IsDeleted, false) AND COALESCE(t.ReversalID, 0) = 0;
$$;

-- A homeowner account as the aging reports show it: home, group, primary contact, owner kind, last payment.
CREATE OR REPLACE FUNCTION rep_ar_account(p_clientid integer, p_asof timestamp)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT ua.UnitAccountID, ua.AccountNumber::varchar, ua.UnitID, ua.GroupID, g.GroupName::varchar, g.GroupCode::varchar,
         u.LotNumber, u.UnitNumber::varchar, u.Address1::varchar, u.Address2::varchar, u.City::varchar, u.State::varchar, u.ZipCode::varchar,
         c.DisplayName::varchar, c.FirstName1::varchar, c.LastName1::varchar, NULL::varchar, NULL::varchar, NOT COALESCE(ua.IsCurrent, true),
         lp.PostingDate, -lp.Amount
  FROM UnitAccounts ua LEFT JOIN Units u ON u.UnitID = ua.UnitID LEFT JOIN Groups g ON g.GroupID = ua.GroupID
  LEFT JOIN LATERAL (SELECT ct.DisplayName, ct.FirstName1, ct.LastName1 FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID
                     WHERE l.UnitAccountID = ua.UnitAccountID ORDER BY l.IsPrimary DESC NULLS LAST, l.ContactID LIMIT 1) c ON true
  LEFT JOIN LATERAL (SELECT t.PostingDate, t.Amount FROM ARTransactions t WHERE t.UnitAccountID = ua.UnitAccountID AND t.Amount < 0
                     AND t.PostingDate <= COALESCE(p_asof, 'infinity') AND NOT COALESCE(t.IsDeleted, false) AND NOT COALESCE(t.Reversed, false)
                     ORDER BY t.PostingDate DESC, t.ARTransactionID DESC LIMIT 1) lp ON true
  WHERE ua.ClientID = p_clientid AND NOT COALESCE(ua.IsDeleted, false);
$$;

-- The open balance of each homeowner account at a date, optionally one row per transaction account
-- (p_bytacct), posting code (p_bypc) or cost center (p_bycc); p_cc > 0 keeps that cost center's
-- items, p_pcids (a comma list) those posting codes; p_from/p_to keep items posted in that range.
CREATE OR REPLACE FUNCTION rep_ar_balances(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp, p_cc integer,
  p_bytacct boolean, p_bypc boolean, p_bycc boolean, p_pcids text, p_from timestamp DEFAULT NULL, p_to timestamp DEFAULT NULL)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT a.UnitAccountID, a.AccountNumber, a.UnitID, a.GroupID, a.GroupName, a.GroupCode, a.LotNumber, a.UnitNumber, a.Address1, a.Address2,
         a.City, a.State, a.ZipCode, a.DisplayName, a.FirstName1, a.LastName1, a.Status, a.AlternateStatus, a.PriorOwner, a.LastPaymentDate,
         a.LastPaymentAmount, x.TAcctID, ta.TAcctName::varchar, x.PostingCodeID, pc.PostingCode::varchar, x.CostCenterID, cc.CostCenterName::varchar, x.Balance
  FROM (SELECT o.UnitAccountID, CASE WHEN p_bytacct THEN o.TAcctID END AS TAcctID, CASE WHEN p_bypc THEN o.PostingCodeID END AS PostingCodeID,
               CASE WHEN p_bycc THEN o.CostCenterID END AS CostCenterID, sum(o.Balance) AS Balance
        FROM rep_ar_open(p_clientid, p_asof) o
        WHERE (COALESCE(p_cc, 0) <= 0 OR o.CostCenterID = p_cc)
          AND (NULLIF(trim(COALESCE(p_pcids, '')), '') IS NULL OR o.PostingCodeID::text = ANY (string_to_array(replace(p_pcids, ' ', ''), ',')))
          AND o.PostingDate >= COALESCE(p_from, '-infinity') AND o.PostingDate <= COALESCE(p_to, 'infinity')
        GROUP BY 1, 2, 3, 4) x
  JOIN rep_ar_account(p_clientid, p_asof) a ON a.UnitAccountID = x.UnitAccountID
  LEFT JOIN TransactionAccounts ta ON ta.TAcctID = x.TAcctID LEFT JOIN PostingCodes pc ON pc.PostingCodeID = x.PostingCodeID
  LEFT JOIN CostCenters cc ON cc.CostCenterID = x.CostCenterID
  WHERE (COALESCE(p_prior, 1) <> 0 OR NOT a.PriorOwner) AND (COALESCE(p_current, 1) <> 0 OR a.PriorOwner)
  ORDER BY a.AccountNumber, x.TAcctID, x.PostingCodeID;
$$;

-- The open items posted in a range (the aging buckets' detail lines).
CREATE OR REPLACE FUNCTION rep_ar_detail(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_cc integer)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, TAcctID integer, TAcctName varchar,
               PostingCodeID integer, PostingCode varchar, CostCenterID integer, PostingDate timestamp, Description varchar, Amount numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT o.ARTransactionID, o.UnitAccountID, ua.AccountNumber::varchar, ua.GroupID, NOT COALESCE(ua.IsCurrent, true), o.TAcctID, ta.TAcctName::varchar,
         o.PostingCodeID, pc.PostingCode::varchar, o.CostCenterID, o.PostingDate, o.Description, o.Amount, o.Balance
  FROM rep_ar_open(p_clientid, COALESCE(p_asof, p_to)) o JOIN UnitAccounts ua ON ua.UnitAccountID = o.UnitAccountID
  LEFT JOIN TransactionAccounts ta ON ta.TAcctID = o.TAcctID LEFT JOIN PostingCodes pc ON pc.PostingCodeID = o.PostingCodeID
  WHERE o.PostingDate >= COALESCE(p_from, '-infinity') AND o.PostingDate <= COALESCE(p_to, 'infinity') AND o.Balance <> 0
    AND (COALESCE(p_cc, 0) <= 0 OR o.CostCenterID = p_cc)
  ORDER BY ua.AccountNumber, o.PostingDate, o.ARTransactionID;
$$;

-- Open balance by posting code (the posting code summaries), over a range when given.
CREATE OR REPLACE FUNCTION rep_ar_pcsummary(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp, p_cc integer,
  p_from timestamp DEFAULT NULL, p_to timestamp DEFAULT NULL, p_bytacct boolean DEFAULT false)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT b.PostingCodeID, b.PostingCode, b.TAcctID, sum(b.Balance)
  FROM rep_ar_balances(p_clientid, p_prior, p_current, p_asof, p_cc, p_bytacct, true, false, NULL, p_from, p_to) b
  GROUP BY 1, 2, 3 ORDER BY 2, 3;
$$;

-- Each account's open balance split into the four aging ranges (the combined aging loads).
CREATE OR REPLACE FUNCTION rep_ar_combined(p_clientid integer, d90a timestamp, d90b timestamp, d60a timestamp, d60b timestamp, d30a timestamp, d30b timestamp,
  d0a timestamp, d0b timestamp, p_asof timestamp, p_prior integer, p_current integer, p_cc integer, p_pcids text, p_bypc boolean)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, LastPaymentDate timestamp, LastPaymentAmount numeric(19,4),
               TAcctID integer, TAcctName varchar, PostingCodeID integer, PostingCode varchar,
               Late90 numeric(19,4), Late60 numeric(19,4), Late30 numeric(19,4), "current" numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT b.UnitAccountID, b.AccountNumber, b.GroupID, b.PriorOwner, b.LastPaymentDate, b.LastPaymentAmount, b.TAcctID, b.TAcctName,
         CASE WHEN p_bypc THEN b.PostingCodeID END, CASE WHEN p_bypc THEN b.PostingCode END,
         sum(b.Balance) FILTER (WHERE b.PostingDate BETWEEN COALESCE(d90a, '-infinity') AND COALESCE(d90b, 'infinity')),
         sum(b.Balance) FILTER (WHERE b.PostingDate BETWEEN COALESCE(d60a, '-infinity') AND COALESCE(d60b, 'infinity')),
         sum(b.Balance) FILTER (WHERE b.PostingDate BETWEEN COALESCE(d30a, '-infinity') AND COALESCE(d30b, 'infinity')),
         sum(b.Balance) FILTER (WHERE b.PostingDate BETWEEN COALESCE(d0a, '-infinity') AND COALESCE(d0b, 'infinity')),
         sum(b.Balance)
  FROM (SELECT d.*, a.LastPaymentDate, a.LastPaymentAmount FROM rep_ar_detail(p_clientid, NULL, p_asof, p_asof, p_cc) d
        JOIN rep_ar_account(p_clientid, p_asof) a ON a.UnitAccountID = d.UnitAccountID
        WHERE (COALESCE(p_prior, 1) <> 0 OR NOT d.PriorOwner) AND (COALESCE(p_current, 1) <> 0 OR d.PriorOwner)
          AND (NULLIF(trim(COALESCE(p_pcids, '')), '') IS NULL OR d.PostingCodeID::text = ANY (string_to_array(replace(p_pcids, ' ', ''), ',')))) b
  GROUP BY 1, 2, 3, 4, 5, 6, 7, 8, 9, 10 ORDER BY 2, 7;
$$;

CREATE OR REPLACE FUNCTION rep_ar_pccombined(p_clientid integer, d90a timestamp, d90b timestamp, d60a timestamp, d60b timestamp, d30a timestamp, d30b timestamp,
  d0a timestamp, d0b timestamp, p_asof timestamp, p_prior integer, p_current integer, p_cc integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, PCLate90 numeric(19,4), PCLate60 numeric(19,4), PCLate30 numeric(19,4), PCCurrent numeric(19,4), PCTotal numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT c.PostingCodeID, c.PostingCode, sum(c.Late90), sum(c.Late60), sum(c.Late30), sum(c."current"), sum(c.Balance)
  FROM rep_ar_combined(p_clientid, d90a, d90b, d60a, d60b, d30a, d30b, d0a, d0b, p_asof, p_prior, p_current, p_cc, NULL, true) c
  GROUP BY 1, 2 ORDER BY 2;
$$;
-- ArAgingReportDetail: each homeowner account's open balance at the as-of date.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalances(p_clientid integer, p_prior integer, p_asof timestamp)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, p_prior, 1, p_asof, 0, false, false, false, NULL) $$;

-- ArAgingReportDetailBySingleCC: the same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesSingleCC(p_clientid integer, p_prior integer, p_asof timestamp, p_cc integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, p_prior, 1, p_asof, p_cc, false, false, false, NULL) $$;

-- ARAgingReportByPostingCodeSelection: open balance by transaction account of the chosen posting codes.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByPC(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp, p_lastpayment integer, p_pcids text)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, p_prior, p_current, p_asof, 0, true, false, false, p_pcids) $$;

-- ARAgingReportByPostingCodeSelectionAndSingleCC: the same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByPCCC(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp, p_lastpayment integer, p_pcids text, p_cc integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, p_prior, p_current, p_asof, p_cc, true, false, false, p_pcids) $$;

-- AR aging by transaction account: each account's open balance on each transaction account.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByTAcct(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp, p_flag integer DEFAULT 0)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, p_prior, p_current, p_asof, 0, true, false, false, NULL) $$;

-- ARAgingReportByCCSingle: the same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByTAcctSingleCC(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp, p_flag integer, p_cc integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, p_prior, p_current, p_asof, p_cc, true, false, false, NULL) $$;

-- ARAgingReportByCC: by transaction account and cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByTAcctCC(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp, p_flag integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, p_prior, p_current, p_asof, 0, true, false, true, NULL) $$;

-- ARAgingReportByPostingCodeSelectionCC: by transaction account and cost center, of the chosen posting codes.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByTAcctCCPC(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp, p_flag integer, p_pcids text)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, p_prior, p_current, p_asof, 0, true, false, true, p_pcids) $$;

-- ARAgingDetailByPC: by transaction account and posting code.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByTAcctPC(p_clientid integer, p_prior integer, p_asof timestamp)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, p_prior, 1, p_asof, 0, true, true, false, NULL) $$;

-- Posting code summary of the open balances at the as-of date.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesPCSummary(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pcsummary(p_clientid, p_prior, p_current, p_asof, 0) $$;

-- The same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesPCSummarySingleCC(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp, p_cc integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pcsummary(p_clientid, p_prior, p_current, p_asof, p_cc) $$;

-- The posting code summary of the cost center aging reports, one row for each posting code and cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesPCSummaryCC(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, CostCenterID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT b.PostingCodeID, b.PostingCode, b.CostCenterID, sum(b.Balance)
  FROM rep_ar_balances(p_clientid, p_prior, p_current, p_asof, 0, false, true, true, NULL) b GROUP BY 1, 2, 3 ORDER BY 2, 3;
$$;

-- Posting code summary by transaction account.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesPCSummaryByTAcct(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pcsummary(p_clientid, p_prior, p_current, p_asof, 0, NULL, NULL, true) $$;

-- The same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesPCSummaryByTAcctSingleCC(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp, p_cc integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pcsummary(p_clientid, p_prior, p_current, p_asof, p_cc, NULL, NULL, true) $$;

-- Posting code summary of the items posted in one aging range.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangePCSummary(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_prior integer, p_current integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pcsummary(p_clientid, p_prior, p_current, p_asof, 0, p_from, p_to) $$;

-- The same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangePCSummarySingleCC(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_prior integer, p_current integer, p_cc integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pcsummary(p_clientid, p_prior, p_current, p_asof, p_cc, p_from, p_to) $$;

-- The same in the cost center aging reports.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangePCSummaryCC(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_prior integer, p_current integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, CostCenterID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT b.PostingCodeID, b.PostingCode, b.CostCenterID, sum(b.Balance)
  FROM rep_ar_balances(p_clientid, p_prior, p_current, p_asof, 0, false, true, true, NULL, p_from, p_to) b GROUP BY 1, 2, 3 ORDER BY 2, 3;
$$;

-- Range posting code summary by transaction account.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangePCSummaryTAcctID(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_prior integer, p_current integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pcsummary(p_clientid, p_prior, p_current, p_asof, 0, p_from, p_to, true) $$;

-- The same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangePCSummaryTAcctIDCC(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_prior integer, p_current integer, p_cc integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pcsummary(p_clientid, p_prior, p_current, p_asof, p_cc, p_from, p_to, true) $$;

-- Posting code totals of the four aging ranges at once.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangePCSummaryCombined(p_clientid integer, d90a timestamp, d90b timestamp, d60a timestamp, d60b timestamp, d30a timestamp, d30b timestamp, d0a timestamp, d0b timestamp, p_asof timestamp, p_prior integer, p_current integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, PCLate90 numeric(19,4), PCLate60 numeric(19,4), PCLate30 numeric(19,4), PCCurrent numeric(19,4), PCTotal numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pccombined(p_clientid, d90a, d90b, d60a, d60b, d30a, d30b, d0a, d0b, p_asof, p_prior, p_current, 0) $$;

-- The same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangePCSummaryCombinedSingleCC(p_clientid integer, d90a timestamp, d90b timestamp, d60a timestamp, d60b timestamp, d30a timestamp, d30b timestamp, d0a timestamp, d0b timestamp, p_asof timestamp, p_prior integer, p_current integer, p_cc integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, PCLate90 numeric(19,4), PCLate60 numeric(19,4), PCLate30 numeric(19,4), PCCurrent numeric(19,4), PCTotal numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pccombined(p_clientid, d90a, d90b, d60a, d60b, d30a, d30b, d0a, d0b, p_asof, p_prior, p_current, p_cc) $$;

-- Open balance by transaction account of the items posted in one aging range.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangeTAcct(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_flag integer DEFAULT 0)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, 1, 1, p_asof, 0, true, false, false, NULL, p_from, p_to) $$;

-- The same by cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangeTAcctCC(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, 1, 1, p_asof, 0, true, false, true, NULL, p_from, p_to) $$;

-- The same by cost center, of the chosen posting codes.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangeTAcctCCPC(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_pcids text)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, 1, 1, p_asof, 0, true, false, true, p_pcids, p_from, p_to) $$;

-- The same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangeTAcctSingleCC(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_flag integer, p_cc integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitID integer, GroupID integer, GroupName varchar, GroupCode varchar,
               LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar,
               DisplayName varchar, FirstName1 varchar, LastName1 varchar, Status varchar, AlternateStatus varchar, PriorOwner boolean,
               LastPaymentDate timestamp, LastPaymentAmount numeric(19,4), TAcctID integer, TAcctName varchar, PostingCodeID integer,
               PostingCode varchar, CostCenterID integer, CostCenterName varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_balances(p_clientid, 1, 1, p_asof, p_cc, true, false, false, NULL, p_from, p_to) $$;

-- Each account's open balance by transaction account in the four aging ranges at once.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangeTAcctCombined(p_clientid integer, d90a timestamp, d90b timestamp, d60a timestamp, d60b timestamp, d30a timestamp, d30b timestamp, d0a timestamp, d0b timestamp, p_asof timestamp, p_flag integer DEFAULT 0)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, LastPaymentDate timestamp, LastPaymentAmount numeric(19,4),
               TAcctID integer, TAcctName varchar, PostingCodeID integer, PostingCode varchar,
               Late90 numeric(19,4), Late60 numeric(19,4), Late30 numeric(19,4), "current" numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_combined(p_clientid, d90a, d90b, d60a, d60b, d30a, d30b, d0a, d0b, p_asof, 1, 1, 0, NULL, false) $$;

-- The same of the chosen posting codes.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangeTAcctCombinedPC(p_clientid integer, d90a timestamp, d90b timestamp, d60a timestamp, d60b timestamp, d30a timestamp, d30b timestamp, d0a timestamp, d0b timestamp, p_asof timestamp, p_lastpayment integer, p_pcids text)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, LastPaymentDate timestamp, LastPaymentAmount numeric(19,4),
               TAcctID integer, TAcctName varchar, PostingCodeID integer, PostingCode varchar,
               Late90 numeric(19,4), Late60 numeric(19,4), Late30 numeric(19,4), "current" numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_combined(p_clientid, d90a, d90b, d60a, d60b, d30a, d30b, d0a, d0b, p_asof, 1, 1, 0, p_pcids, false) $$;

-- The same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangeTAcctCombinedPCCC(p_clientid integer, d90a timestamp, d90b timestamp, d60a timestamp, d60b timestamp, d30a timestamp, d30b timestamp, d0a timestamp, d0b timestamp, p_asof timestamp, p_lastpayment integer, p_pcids text, p_cc integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, LastPaymentDate timestamp, LastPaymentAmount numeric(19,4),
               TAcctID integer, TAcctName varchar, PostingCodeID integer, PostingCode varchar,
               Late90 numeric(19,4), Late60 numeric(19,4), Late30 numeric(19,4), "current" numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_combined(p_clientid, d90a, d90b, d60a, d60b, d30a, d30b, d0a, d0b, p_asof, 1, 1, p_cc, p_pcids, false) $$;

-- The same for one cost center, all posting codes.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesByRangeTAcctCombinedSingleCC(p_clientid integer, d90a timestamp, d90b timestamp, d60a timestamp, d60b timestamp, d30a timestamp, d30b timestamp, d0a timestamp, d0b timestamp, p_asof timestamp, p_flag integer, p_cc integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, LastPaymentDate timestamp, LastPaymentAmount numeric(19,4),
               TAcctID integer, TAcctName varchar, PostingCodeID integer, PostingCode varchar,
               Late90 numeric(19,4), Late60 numeric(19,4), Late30 numeric(19,4), "current" numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_combined(p_clientid, d90a, d90b, d60a, d60b, d30a, d30b, d0a, d0b, p_asof, 1, 1, p_cc, NULL, false) $$;

-- The open items posted in one aging range (the detail lines).
CREATE OR REPLACE FUNCTION GetLateClientAccountBalancesByRangeDetail(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, TAcctID integer, TAcctName varchar,
               PostingCodeID integer, PostingCode varchar, CostCenterID integer, PostingDate timestamp, Description varchar, Amount numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_detail(p_clientid, p_from, p_to, p_asof, 0) $$;

-- The same in the posting code detail.
CREATE OR REPLACE FUNCTION GetLateClientAccountBalancesByRangeDetailByPC(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, TAcctID integer, TAcctName varchar,
               PostingCodeID integer, PostingCode varchar, CostCenterID integer, PostingDate timestamp, Description varchar, Amount numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_detail(p_clientid, p_from, p_to, p_asof, 0) $$;

-- The same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientAccountBalancesByRangeDetailCC(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_cc integer)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, TAcctID integer, TAcctName varchar,
               PostingCodeID integer, PostingCode varchar, CostCenterID integer, PostingDate timestamp, Description varchar, Amount numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_detail(p_clientid, p_from, p_to, p_asof, p_cc) $$;

-- The same in the transaction account detail.
CREATE OR REPLACE FUNCTION GetLateClientAccountBalancesByRangeDetailTAcct(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, TAcctID integer, TAcctName varchar,
               PostingCodeID integer, PostingCode varchar, CostCenterID integer, PostingDate timestamp, Description varchar, Amount numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_detail(p_clientid, p_from, p_to, p_asof, 0) $$;

-- The same for one cost center.
CREATE OR REPLACE FUNCTION GetLateClientAccountBalancesByRangeDetailTAcctCC(p_clientid integer, p_from timestamp, p_to timestamp, p_asof timestamp, p_cc integer)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, AccountNumber varchar, GroupID integer, PriorOwner boolean, TAcctID integer, TAcctName varchar,
               PostingCodeID integer, PostingCode varchar, CostCenterID integer, PostingDate timestamp, Description varchar, Amount numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_detail(p_clientid, p_from, p_to, p_asof, p_cc) $$;

-- ---------------------------------------------------------------------------------------------
-- General ledger balances. Amounts are debit-positive (debit less credit), as the ledger's loads give them.

-- Each account of a client with its ledger sums: before the fiscal year (REBalance), from the fiscal
-- year start to the end (YTDBalance), in the range (Balance, debits, credits), and at the end
-- (EndingBalance); p_cc > 0 keeps one cost center's entries, p_bycc gives a row per cost center.
CREATE OR REPLACE FUNCTION rep_gl_balances(p_clientid integer, p_from timestamp, p_to timestamp, p_fystart timestamp, p_cc integer, p_bycc boolean)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar,
               DebitPositive boolean, AcctCategoryID integer, CategoryName varchar, ParentID integer, DisplayOrder integer, Reserve boolean,
               Inactive boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber integer, Balance numeric(19,4), YTDBalance numeric(19,4),
               REBalance numeric(19,4), BeginningBalance numeric(19,4), DebitAmount numeric(19,4), CreditAmount numeric(19,4),
               EndingBalance numeric(19,4), TransactionCount integer)
LANGUAGE sql STABLE AS $$
  WITH g AS (
    SELECT g.AccountID, CASE WHEN p_bycc THEN COALESCE(g.CostCenterID, 0) END AS CostCenterID, g.PostingDate,
           CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END AS Amt, g.Debit, g.Amount
    FROM GeneralLedger g
    WHERE g.ClientID = p_clientid AND NOT COALESCE(g.IsDeleted, false) AND g.PostingDate <= COALESCE(p_to, 'infinity')
      AND (COALESCE(p_cc, 0) <= 0 OR g.CostCenterID = p_cc)),
  s AS (
    SELECT g.AccountID, g.CostCenterID,
           COALESCE(sum(g.Amt) FILTER (WHERE g.PostingDate >= COALESCE(p_from, '-infinity')), 0) AS Balance,
           COALESCE(sum(g.Amt) FILTER (WHERE g.PostingDate >= COALESCE(p_fystart, '-infinity')), 0) AS YTDBalance,
           COALESCE(sum(g.Amt) FILTER (WHERE g.PostingDate < COALESCE(p_fystart, '-infinity')), 0) AS REBalance,
           COALESCE(sum(g.Amt) FILTER (WHERE g.PostingDate < COALESCE(p_from, '-infinity')), 0) AS Beginning,
           COALESCE(sum(g.Amount) FILTER (WHERE g.Debit AND g.PostingDate >= COALESCE(p_from, '-infinity')), 0) AS Debits,
           COALESCE(sum(g.Amount) FILTER (WHERE NOT g.Debit AND g.PostingDate >= COALESCE(p_from, '-infinity')), 0) AS Credits,
           COALESCE(sum(g.Amt), 0) AS Ending,
           (count(*) FILTER (WHERE g.PostingDate >= COALESCE(p_from, p_fystart, '-infinity')))::integer AS Cnt
    FROM g GROUP BY 1, 2)
  SELECT a.AccountID, a.ClientID, a.AccountNumber::varchar, a.AccountName::varchar, a.AccountTypeID, t.AccountType::varchar, COALESCE(t.DebitPositive, true),
         a.AcctCategoryID, ac.CategoryName::varchar, COALESCE(a.ParentID, 0), a.DisplayOrder, COALESCE(a.Reserve, false), COALESCE(a.Inactive, false),
         COALESCE(s.CostCenterID, CASE WHEN p_bycc THEN 0 END), cc.CostCenterName::varchar, cc.CostCenterNumber,
         COALESCE(s.Balance, 0), COALESCE(s.YTDBalance, 0), COALESCE(s.REBalance, 0), COALESCE(s.Beginning, 0), COALESCE(s.Debits, 0), COALESCE(s.Credits, 0),
         COALESCE(s.Ending, 0), COALESCE(s.Cnt, 0)
  FROM Accounts a LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  LEFT JOIN AccountCategories ac ON ac.AcctCategoryID = a.AcctCategoryID
  LEFT JOIN s ON s.AccountID = a.AccountID LEFT JOIN CostCenters cc ON cc.CostCenterID = s.CostCenterID
  WHERE a.ClientID = p_clientid AND NOT COALESCE(a.IsDeleted, false)
  ORDER BY t.DisplayOrder, a.DisplayOrder, a.AccountNumber, s.CostCenterID;
$$;

-- BalanceSheetReport, clsCommitments: each active account's balances at the period end (RE before the
-- fiscal year, YTD since its start).
CREATE OR REPLACE FUNCTION LoadReportingAccountBalances(p_clientid integer, p_periodend timestamp, p_fystart timestamp)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar,
               DebitPositive boolean, AcctCategoryID integer, CategoryName varchar, ParentID integer, DisplayOrder integer, Reserve boolean,
               Inactive boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber integer, Balance numeric(19,4), YTDBalance numeric(19,4),
               REBalance numeric(19,4), BeginningBalance numeric(19,4), DebitAmount numeric(19,4), CreditAmount numeric(19,4),
               EndingBalance numeric(19,4), TransactionCount integer)
LANGUAGE sql STABLE AS $$
  SELECT * FROM rep_gl_balances(p_clientid, p_fystart, p_periodend, p_fystart, 0, false) b WHERE NOT b.Inactive;
$$;

-- BalanceSheetComparison: the same, with inactive accounts that still carry a balance.
CREATE OR REPLACE FUNCTION LoadReportingAccountBalances_PlusInactivesWithNonZeroBalance(p_clientid integer, p_periodend timestamp, p_fystart timestamp)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar,
               DebitPositive boolean, AcctCategoryID integer, CategoryName varchar, ParentID integer, DisplayOrder integer, Reserve boolean,
               Inactive boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber integer, Balance numeric(19,4), YTDBalance numeric(19,4),
               REBalance numeric(19,4), BeginningBalance numeric(19,4), DebitAmount numeric(19,4), CreditAmount numeric(19,4),
               EndingBalance numeric(19,4), TransactionCount integer)
LANGUAGE sql STABLE AS $$
  SELECT * FROM rep_gl_balances(p_clientid, p_fystart, p_periodend, p_fystart, 0, false) b WHERE NOT b.Inactive OR b.EndingBalance <> 0;
$$;

-- BalanceSheetReportCC: the balances of one cost center (0: a row per cost center).
CREATE OR REPLACE FUNCTION LoadReportingAccountBalancesByCC(p_clientid integer, p_periodend timestamp, p_fystart timestamp, p_cc integer)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar,
               DebitPositive boolean, AcctCategoryID integer, CategoryName varchar, ParentID integer, DisplayOrder integer, Reserve boolean,
               Inactive boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber integer, Balance numeric(19,4), YTDBalance numeric(19,4),
               REBalance numeric(19,4), BeginningBalance numeric(19,4), DebitAmount numeric(19,4), CreditAmount numeric(19,4),
               EndingBalance numeric(19,4), TransactionCount integer)
LANGUAGE sql STABLE AS $$
  SELECT * FROM rep_gl_balances(p_clientid, p_fystart, p_periodend, p_fystart, p_cc, COALESCE(p_cc, 0) <= 0) b WHERE NOT b.Inactive;
$$;

-- Income statements and budget comparisons: each account's activity in a range, with its category's order (SortOrder).
DROP FUNCTION IF EXISTS LoadReportingAccountBalancesByRange(integer, timestamp, timestamp);
CREATE OR REPLACE FUNCTION LoadReportingAccountBalancesByRange(p_clientid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar,
               DebitPositive boolean, AcctCategoryID integer, CategoryName varchar, ParentID integer, DisplayOrder integer, Reserve boolean,
               Inactive boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber integer, Balance numeric(19,4), YTDBalance numeric(19,4),
               REBalance numeric(19,4), BeginningBalance numeric(19,4), DebitAmount numeric(19,4), CreditAmount numeric(19,4),
               EndingBalance numeric(19,4), TransactionCount integer, SortOrder integer)
LANGUAGE sql STABLE AS $$
  SELECT b.*, COALESCE((SELECT ac.DisplayOrder FROM AccountCategories ac WHERE ac.AcctCategoryID = b.AcctCategoryID), 0) FROM rep_gl_balances(p_clientid, p_start, p_end, p_start, 0, false) b;
$$;

-- The same for one cost center.
DROP FUNCTION IF EXISTS LoadReportingAccountBalancesByRangeCC(integer, timestamp, timestamp, integer);
CREATE OR REPLACE FUNCTION LoadReportingAccountBalancesByRangeCC(p_clientid integer, p_start timestamp, p_end timestamp, p_cc integer)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar,
               DebitPositive boolean, AcctCategoryID integer, CategoryName varchar, ParentID integer, DisplayOrder integer, Reserve boolean,
               Inactive boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber integer, Balance numeric(19,4), YTDBalance numeric(19,4),
               REBalance numeric(19,4), BeginningBalance numeric(19,4), DebitAmount numeric(19,4), CreditAmount numeric(19,4),
               EndingBalance numeric(19,4), TransactionCount integer, SortOrder integer)
LANGUAGE sql STABLE AS $$
  SELECT b.*, COALESCE((SELECT ac.DisplayOrder FROM AccountCategories ac WHERE ac.AcctCategoryID = b.AcctCategoryID), 0) FROM rep_gl_balances(p_clientid, p_start, p_end, p_start, p_cc, false) b;
$$;

-- IncomeStatement, IncomeStatementTrendByPeriodCC: each account's activity in a range by cost center
-- (one cost center; 0, the "Other" or "NONE" cost center, the entries without one), with its category's order (SortOrder).
DROP FUNCTION IF EXISTS LoadReportingCCAccountBalancesByRange(integer, timestamp, timestamp, integer);
CREATE OR REPLACE FUNCTION LoadReportingCCAccountBalancesByRange(p_clientid integer, p_start timestamp, p_end timestamp, p_cc integer DEFAULT 0)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar,
               DebitPositive boolean, AcctCategoryID integer, CategoryName varchar, ParentID integer, DisplayOrder integer, Reserve boolean,
               Inactive boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber integer, Balance numeric(19,4), YTDBalance numeric(19,4),
               REBalance numeric(19,4), BeginningBalance numeric(19,4), DebitAmount numeric(19,4), CreditAmount numeric(19,4),
               EndingBalance numeric(19,4), TransactionCount integer, SortOrder integer)
LANGUAGE sql STABLE AS $$
  SELECT b.*, COALESCE((SELECT ac.DisplayOrder FROM AccountCategories ac WHERE ac.AcctCategoryID = b.AcctCategoryID), 0)
  FROM rep_gl_balances(p_clientid, p_start, p_end, p_start, p_cc, true) b WHERE b.TransactionCount > 0 AND b.CostCenterID = COALESCE(p_cc, 0);
$$;

-- GLTrialBalanceReport: each account's balance at the range start, since the fiscal year start up to
-- the range start, its debits and credits in the range, and its balance at the range end.
CREATE OR REPLACE FUNCTION GetGLTrialBalanceData(p_clientid integer, p_start timestamp, p_end timestamp, p_fystart timestamp)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar, ParentID integer,
               BeginBalanceAmount numeric(19,4), FYBeginBalanceAmount numeric(19,4), DebitAmount numeric(19,4), CreditAmount numeric(19,4),
               CurrentAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT b.AccountID, b.AccountNumber, b.AccountName, b.AccountTypeID, b.AccountType, b.ParentID, b.BeginningBalance,
         b.BeginningBalance - COALESCE((SELECT sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END) FROM GeneralLedger g
                                        WHERE g.AccountID = b.AccountID AND NOT COALESCE(g.IsDeleted, false) AND g.PostingDate < p_fystart), 0),
         b.DebitAmount, b.CreditAmount, b.EndingBalance
  FROM rep_gl_balances(p_clientid, p_start, p_end, p_fystart, 0, false) b;
$$;

-- The net of the income and expense accounts before a fiscal year start (what the year closes into
-- retained earnings): operating accounts, and reserve accounts.
CREATE OR REPLACE FUNCTION rep_retained_earnings(p_clientid integer, p_fystart timestamp, p_reserve boolean)
RETURNS numeric LANGUAGE sql STABLE AS $$
  SELECT COALESCE(sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END), 0)
  FROM GeneralLedger g JOIN Accounts a ON a.AccountID = g.AccountID JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  WHERE g.ClientID = p_clientid AND NOT COALESCE(g.IsDeleted, false) AND g.PostingDate < p_fystart
    AND t.AccountType IN ('Income', 'Expense') AND COALESCE(a.Reserve, false) = p_reserve;
$$;

CREATE OR REPLACE FUNCTION GetRetainedEarningsAmount(p_clientid integer, p_fystart timestamp)
RETURNS TABLE (Amount numeric) LANGUAGE sql STABLE AS $$ SELECT rep_retained_earnings(p_clientid, p_fystart, false) $$;

CREATE OR REPLACE FUNCTION GetReserveRetainedEarningsAmount(p_clientid integer, p_fystart timestamp)
RETURNS TABLE (Amount numeric) LANGUAGE sql STABLE AS $$ SELECT rep_retained_earnings(p_clientid, p_fystart, true) $$;

-- The AR aging reports: the client's posting codes, and its groups of homes.
CREATE OR REPLACE FUNCTION LoadReportingPostingCodes(p_clientid integer)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, LineItemDescription varchar, Type integer, TAcctID integer, CostCenterID integer, Precedence integer)
LANGUAGE sql STABLE AS $$
  SELECT p.PostingCodeID, p.PostingCode::varchar, p.LineItemDescription::varchar, p.Type, p.TAcctID, p.CostCenterID, p.Precedence
  FROM PostingCodes p WHERE p.ClientID = p_clientid AND NOT COALESCE(p.IsDeleted, false) ORDER BY p.Precedence, p.PostingCode;
$$;

CREATE OR REPLACE FUNCTION LoadAllRentalGroupsFromClientIDForReports(p_clientid integer)
RETURNS TABLE (GroupID integer, ClientID integer, GroupName varchar, GroupCode varchar, CostCenterID integer)
LANGUAGE sql STABLE AS $$
  SELECT g.GroupID, g.ClientID, g.GroupName::varchar, g.GroupCode::varchar, g.CostCenterID
  FROM Groups g WHERE g.ClientID = p_clientid AND NOT COALESCE(g.IsDeleted, false) ORDER BY g.GroupName;
$$;

-- ---------------------------------------------------------------------------------------------
-- Budgets: a budget's lines (an account and cost center) hold amounts by month of the fiscal year
-- (Month 0 to 11); the reports take the client's approved budget of a fiscal year.

CREATE OR REPLACE FUNCTION rep_budget_amounts(p_clientid integer, p_year integer, p_from integer, p_to integer, p_cc integer, p_budgetid integer DEFAULT 0)
RETURNS TABLE (AccountID integer, CostCenterID integer, BudgetedAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT l.AccountID, COALESCE(l.CostCenterID, 0), COALESCE(sum(i.Amount) FILTER (WHERE i.Month BETWEEN COALESCE(p_from, 0) AND COALESCE(p_to, 11)), 0)
  FROM Budgets b JOIN BudgetLines l ON l.BudgetID = b.BudgetID AND NOT COALESCE(l.IsDeleted, false)
  LEFT JOIN BudgetItems i ON i.BudgetLineID = l.BudgetLineID AND NOT COALESCE(i.IsDeleted, false)
  WHERE NOT COALESCE(b.IsDeleted, false)
    AND CASE WHEN COALESCE(p_budgetid, 0) > 0 THEN b.BudgetID = p_budgetid ELSE b.ClientID = p_clientid AND b.Year = p_year AND COALESCE(b.Approved, false) END
    AND (COALESCE(p_cc, 0) <= 0 OR l.CostCenterID = p_cc)
  GROUP BY 1, 2;
$$;

-- Budget comparisons: how many approved budgets the client has for a fiscal year.
CREATE OR REPLACE FUNCTION CheckForApprovedBudget(p_clientid integer, p_year integer)
RETURNS TABLE (BudgetCount integer) LANGUAGE sql STABLE AS $$
  SELECT count(*)::integer FROM Budgets b WHERE b.ClientID = p_clientid AND b.Year = p_year AND COALESCE(b.Approved, false) AND NOT COALESCE(b.IsDeleted, false)
$$;

-- Each account's budgeted amount over fiscal months p_from..p_to of the approved budget.
CREATE OR REPLACE FUNCTION LoadReportingAccountBudgetedByRange(p_clientid integer, p_year integer, p_from integer, p_to integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, AcctCategoryID integer,
               CategoryName varchar, DisplayOrder integer, BudgetedAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber::varchar, a.AccountName::varchar, t.AccountType::varchar, COALESCE(a.ParentID, 0), a.AcctCategoryID,
         ac.CategoryName::varchar, a.DisplayOrder, sum(b.BudgetedAmount)
  FROM rep_budget_amounts(p_clientid, p_year, p_from, p_to, 0) b JOIN Accounts a ON a.AccountID = b.AccountID
  LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID LEFT JOIN AccountCategories ac ON ac.AcctCategoryID = a.AcctCategoryID
  GROUP BY 1, 2, 3, 4, 5, 6, 7, 8 ORDER BY a.AccountNumber;
$$;

CREATE OR REPLACE FUNCTION LoadReportingAccountBudgetedByRangeCC(p_clientid integer, p_year integer, p_from integer, p_to integer, p_cc integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, AcctCategoryID integer,
               CategoryName varchar, DisplayOrder integer, CostCenterID integer, BudgetedAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber::varchar, a.AccountName::varchar, t.AccountType::varchar, COALESCE(a.ParentID, 0), a.AcctCategoryID,
         ac.CategoryName::varchar, a.DisplayOrder, p_cc, sum(b.BudgetedAmount)
  FROM rep_budget_amounts(p_clientid, p_year, p_from, p_to, p_cc) b JOIN Accounts a ON a.AccountID = b.AccountID
  LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID LEFT JOIN AccountCategories ac ON ac.AcctCategoryID = a.AcctCategoryID
  GROUP BY 1, 2, 3, 4, 5, 6, 7, 8 ORDER BY a.AccountNumber;
$$;

-- Each account's budget for the whole fiscal year.
CREATE OR REPLACE FUNCTION LoadReportingAnnualBudget(p_clientid integer, p_year integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, AcctCategoryID integer,
               CategoryName varchar, DisplayOrder integer, BudgetedAmount numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM LoadReportingAccountBudgetedByRange(p_clientid, p_year, 0, 11) $$;

CREATE OR REPLACE FUNCTION LoadReportingAnnualBudgetCC(p_clientid integer, p_year integer, p_cc integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, AcctCategoryID integer,
               CategoryName varchar, DisplayOrder integer, CostCenterID integer, BudgetedAmount numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM LoadReportingAccountBudgetedByRangeCC(p_clientid, p_year, 0, 11, p_cc) $$;

-- BudgetActualComparison: the first day of a budget's fiscal year.
CREATE OR REPLACE FUNCTION GetFYStartDateFromBudgetID(p_budgetid integer)
RETURNS TABLE (FYStartDate timestamp) LANGUAGE sql STABLE AS $$
  SELECT make_date(b.Year, COALESCE(NULLIF(c.FYStartMonth, 0), 1), 1)::timestamp FROM Budgets b JOIN Clients c ON c.ClientID = b.ClientID WHERE b.BudgetID = p_budgetid
$$;

-- BudgetActualComparison: a budget's annual amount by account, with the account's category.
DROP FUNCTION IF EXISTS RPT_LoadBudgetDetail(integer);
CREATE OR REPLACE FUNCTION RPT_LoadBudgetDetail(p_budgetid integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, DisplayOrder integer,
               CategoryName varchar, BudgetedAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber::varchar, a.AccountName::varchar, t.AccountType::varchar, COALESCE(a.ParentID, 0), a.DisplayOrder,
         ac.CategoryName::varchar, sum(b.BudgetedAmount)
  FROM rep_budget_amounts(NULL, NULL, 0, 11, 0, p_budgetid) b JOIN Accounts a ON a.AccountID = b.AccountID
  LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID LEFT JOIN AccountCategories ac ON ac.AcctCategoryID = a.AcctCategoryID
  GROUP BY 1, 2, 3, 4, 5, 6, 7 ORDER BY a.AccountNumber;
$$;

-- AnnualBudgetReport: the client's income and expense accounts, the cost centers its budget of a year
-- uses, and each account's annual budget of a year (overall, or of one cost center).
CREATE OR REPLACE FUNCTION RPT_LoadClientAccounts(p_clientid integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, DisplayName varchar, AccountType varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber::varchar, (a.AccountNumber || ' ' || a.AccountName)::varchar, t.AccountType::varchar
  FROM Accounts a JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  WHERE a.ClientID = p_clientid AND NOT COALESCE(a.IsDeleted, false) AND t.AccountType IN ('Income', 'Expense', 'Reserve Income', 'Reserve Expense')
  ORDER BY t.DisplayOrder, a.DisplayOrder, a.AccountNumber;
$$;

CREATE OR REPLACE FUNCTION RPT_AnnualBudgetReportClientCostCenters(p_clientid integer, p_year integer)
RETURNS TABLE (CostCenterID integer, CostCenterName varchar)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT b.CostCenterID, cc.CostCenterName::varchar FROM rep_budget_amounts(p_clientid, p_year, 0, 11, 0) b
  LEFT JOIN CostCenters cc ON cc.CostCenterID = b.CostCenterID ORDER BY 1;
$$;

CREATE OR REPLACE FUNCTION RPT_AnnualBudgetReport(p_clientid integer, p_year integer, p_budgetid integer)
RETURNS TABLE (AccountID integer, CostCenterID integer, AnnualAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT b.AccountID, 0, sum(b.BudgetedAmount) FROM rep_budget_amounts(p_clientid, p_year, 0, 11, 0, p_budgetid) b GROUP BY 1 ORDER BY 1;
$$;

CREATE OR REPLACE FUNCTION RPT_AnnualBudgetReportCC(p_clientid integer, p_year integer, p_cc integer, p_budgetid integer)
RETURNS TABLE (AccountID integer, CostCenterID integer, AnnualAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT b.AccountID, b.CostCenterID, sum(b.BudgetedAmount) FROM rep_budget_amounts(p_clientid, p_year, 0, 11, 0, p_budgetid) b
  WHERE b.CostCenterID = COALESCE(p_cc, 0) GROUP BY 1, 2 ORDER BY 1;
$$;

-- BudgetComparisonTwelveMonths, the custom report data: the client's chart of accounts, an account's
-- balance at a date, and its budget of a fiscal year.
CREATE OR REPLACE FUNCTION GetBudgetReportAccountList(p_clientid integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, DisplayOrder integer)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber::varchar, a.AccountName::varchar, t.AccountType::varchar, COALESCE(a.ParentID, 0), a.DisplayOrder
  FROM Accounts a LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  WHERE a.ClientID = p_clientid AND NOT COALESCE(a.IsDeleted, false) ORDER BY a.AccountNumber;
$$;

CREATE OR REPLACE FUNCTION GetAccountBalanceByDate(p_clientid integer, p_accountid integer, p_date timestamp)
RETURNS TABLE (Balance numeric) LANGUAGE sql STABLE AS $$
  SELECT COALESCE(sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END), 0) FROM GeneralLedger g
  WHERE g.ClientID = p_clientid AND g.AccountID = p_accountid AND g.PostingDate <= p_date AND NOT COALESCE(g.IsDeleted, false)
$$;

CREATE OR REPLACE FUNCTION PriorYearEstBalance(p_clientid integer, p_accountid integer, p_year integer)
RETURNS TABLE (Balance numeric) LANGUAGE sql STABLE AS $$
  SELECT COALESCE(sum(b.BudgetedAmount), 0) FROM rep_budget_amounts(p_clientid, p_year, 0, 11, 0) b WHERE b.AccountID = p_accountid
$$;

-- ---------------------------------------------------------------------------------------------
-- Checks, AP and bank reports. A check is a Payments row; what it paid is in AppliedPaymentsAP (one
-- row per invoice line), its invoices linked through LinkInvoiceToPayment.

-- The lines each payment of a client paid in a date range (one account, or all with 0).
CREATE OR REPLACE FUNCTION rep_check_lines(p_clientid integer, p_accountid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (PaymentID integer, AccountID integer, AccountNumber varchar, AccountName varchar, CheckNumber varchar, CheckNumberSeries integer,
               PaymentDate timestamp, PayeeName varchar, TotalAmount numeric(19,4), Voided boolean, VoidDate timestamp, Memo varchar,
               InvoiceID integer, InvoiceNumber varchar, InvoiceAmount numeric(19,4), LineItemID integer, Description varchar, AppliedAmount numeric(19,4),
               ExpenseAccountID integer, ExpenseAccountNumber varchar, ExpenseAccountName varchar, VendorCredit boolean, CostCenterID integer)
LANGUAGE sql STABLE AS $$
  SELECT p.PaymentID, p.PaymentGLAccountID, a.AccountNumber::varchar, a.AccountName::varchar, p.CheckNumber::varchar, p.CheckNumberSeries,
         p.PaymentDate, COALESCE(NULLIF(p.PayeeName, ''), ap_payeename(p.PayeeType, p.PayeeID))::varchar, p.Amount, p.Voided, p.VoidDate, p.Memo::varchar,
         i.InvoiceID, i.InvoiceNumber::varchar, i.Amount, li.LineItemID, COALESCE(li.Description, p.Memo)::varchar, COALESCE(ap.Amount, p.Amount),
         li.ExpenseGLAccountID, ea.AccountNumber::varchar, ea.AccountName::varchar, COALESCE(li.VendorCredit, false), COALESCE(ap.CostCenterID, p.PaymentCCID)
  FROM Payments p LEFT JOIN Accounts a ON a.AccountID = p.PaymentGLAccountID
  LEFT JOIN AppliedPaymentsAP ap ON ap.PaymentID = p.PaymentID AND NOT COALESCE(ap.IsDeleted, false)
  LEFT JOIN Invoices i ON i.InvoiceID = ap.InvoiceID LEFT JOIN InvoiceLineItems li ON li.LineItemID = ap.LineItemID
  LEFT JOIN Accounts ea ON ea.AccountID = li.ExpenseGLAccountID
  WHERE p.ClientID = p_clientid AND NOT COALESCE(p.IsDeleted, false) AND (COALESCE(p_accountid, 0) <= 0 OR p.PaymentGLAccountID = p_accountid)
    AND p.PaymentDate BETWEEN COALESCE(p_start, '-infinity') AND COALESCE(p_end, 'infinity')
  ORDER BY a.AccountNumber, p.CheckNumberSeries, NULLIF(regexp_replace(p.CheckNumber, '\D', '', 'g'), '')::bigint, p.PaymentID, i.InvoiceNumber, li.LineItemID;
$$;

-- CheckRegisterReport: the checks of a bank account in a range, with what each paid.
CREATE OR REPLACE FUNCTION GetCheckRegisterDetails(p_clientid integer, p_accountid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (PaymentID integer, AccountID integer, AccountNumber varchar, AccountName varchar, CheckNumber varchar, CheckNumberSeries integer,
               PaymentDate timestamp, PayeeName varchar, TotalAmount numeric(19,4), Voided boolean, VoidDate timestamp, Memo varchar,
               InvoiceID integer, InvoiceNumber varchar, InvoiceAmount numeric(19,4), LineItemID integer, Description varchar, AppliedAmount numeric(19,4),
               ExpenseAccountID integer, ExpenseAccountNumber varchar, ExpenseAccountName varchar, VendorCredit boolean, CostCenterID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_check_lines(p_clientid, p_accountid, p_start, p_end) $$;

-- FullCheckRegisterReport: the same for all the client's bank accounts.
CREATE OR REPLACE FUNCTION GetFullCheckRegisterDetails(p_clientid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (PaymentID integer, AccountID integer, AccountNumber varchar, AccountName varchar, CheckNumber varchar, CheckNumberSeries integer,
               PaymentDate timestamp, PayeeName varchar, TotalAmount numeric(19,4), Voided boolean, VoidDate timestamp, Memo varchar,
               InvoiceID integer, InvoiceNumber varchar, InvoiceAmount numeric(19,4), LineItemID integer, Description varchar, AppliedAmount numeric(19,4),
               ExpenseAccountID integer, ExpenseAccountNumber varchar, ExpenseAccountName varchar, VendorCredit boolean, CostCenterID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_check_lines(p_clientid, 0, p_start, p_end) $$;

CREATE OR REPLACE FUNCTION GetFullCheckRegisterDetailsForSingleAccount(p_clientid integer, p_accountid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (PaymentID integer, AccountID integer, AccountNumber varchar, AccountName varchar, CheckNumber varchar, CheckNumberSeries integer,
               PaymentDate timestamp, PayeeName varchar, TotalAmount numeric(19,4), Voided boolean, VoidDate timestamp, Memo varchar,
               InvoiceID integer, InvoiceNumber varchar, InvoiceAmount numeric(19,4), LineItemID integer, Description varchar, AppliedAmount numeric(19,4),
               ExpenseAccountID integer, ExpenseAccountNumber varchar, ExpenseAccountName varchar, VendorCredit boolean, CostCenterID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_check_lines(p_clientid, p_accountid, p_start, p_end) $$;

-- The invoice summaries under each check (the extended register, AP distribution).
CREATE OR REPLACE FUNCTION RPT_CheckRegisterExtendedDetails(p_clientid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (PaymentID integer, AccountID integer, AccountNumber varchar, AccountName varchar, CheckNumber varchar, CheckNumberSeries integer,
               PaymentDate timestamp, PayeeName varchar, TotalAmount numeric(19,4), Voided boolean, VoidDate timestamp, Memo varchar,
               InvoiceID integer, InvoiceNumber varchar, InvoiceAmount numeric(19,4), LineItemID integer, Description varchar, AppliedAmount numeric(19,4),
               ExpenseAccountID integer, ExpenseAccountNumber varchar, ExpenseAccountName varchar, VendorCredit boolean, CostCenterID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_check_lines(p_clientid, 0, p_start, p_end) l WHERE l.InvoiceID IS NOT NULL $$;

CREATE OR REPLACE FUNCTION RPT_CheckRegisterExtendedDetailsForSingleAccount(p_clientid integer, p_accountid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (PaymentID integer, AccountID integer, AccountNumber varchar, AccountName varchar, CheckNumber varchar, CheckNumberSeries integer,
               PaymentDate timestamp, PayeeName varchar, TotalAmount numeric(19,4), Voided boolean, VoidDate timestamp, Memo varchar,
               InvoiceID integer, InvoiceNumber varchar, InvoiceAmount numeric(19,4), LineItemID integer, Description varchar, AppliedAmount numeric(19,4),
               ExpenseAccountID integer, ExpenseAccountNumber varchar, ExpenseAccountName varchar, VendorCredit boolean, CostCenterID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_check_lines(p_clientid, p_accountid, p_start, p_end) l WHERE l.InvoiceID IS NOT NULL $$;

-- The documents of the invoices paid in a range (ItemType 0: an invoice), and the check images of
-- their payments.
CREATE OR REPLACE FUNCTION RPT_CheckRegisterDocumentDetails(p_clientid integer, p_start timestamp, p_end timestamp, p_accountid integer DEFAULT 0)
RETURNS SETOF Documents LANGUAGE sql STABLE AS $$
  SELECT d.* FROM Documents d
  WHERE d.ItemType = 0 AND NOT COALESCE(d.IsDeleted, false)
    AND d.ItemID IN (SELECT l.InvoiceID FROM rep_check_lines(p_clientid, p_accountid, p_start, p_end) l WHERE NOT l.Voided)
  ORDER BY d.ItemID, d.DisplayOrder, d.DocumentID;
$$;

DROP FUNCTION IF EXISTS RPT_CheckRegisterPaymentImages(integer, timestamp, timestamp, integer);
CREATE OR REPLACE FUNCTION RPT_CheckRegisterPaymentImages(p_clientid integer, p_start timestamp, p_end timestamp, p_accountid integer DEFAULT 0)
RETURNS TABLE (PaymentImageID integer, PaymentID integer, InvoiceID integer, PageNumber integer, ImageBLOB bytea, ImageType integer, DateCreated timestamp)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT ON (pi.PaymentImageID, l.InvoiceID) pi.PaymentImageID, pi.PaymentID, l.InvoiceID, pi.PageNumber, pi.ImageBLOB, pi.ImageType, pi.DateCreated
  FROM PaymentImages pi JOIN rep_check_lines(p_clientid, p_accountid, p_start, p_end) l ON l.PaymentID = pi.PaymentID
  WHERE l.InvoiceID IS NOT NULL AND pi.ImageType = 0
  ORDER BY pi.PaymentImageID, l.InvoiceID;
$$;

-- APDistributionReport: the invoice lines coded to an expense account and posted in a range, with
-- what is unpaid of them and the check that paid them.
CREATE OR REPLACE FUNCTION GetAPDistributionReportData(p_clientid integer, p_start timestamp, p_end timestamp, p_accountid integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, InvoiceID integer, InvoiceNumber varchar, Payee varchar, PostingDate timestamp,
               Description varchar, LineItemAmount numeric(19,4), UnpaidAmount numeric(19,4), CheckNumber varchar, CheckDate timestamp, CostCenterID integer)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber::varchar, a.AccountName::varchar, i.InvoiceID, i.InvoiceNumber::varchar, ap_payeename(i.PayeeType, i.PayeeID),
         COALESCE(li.PostingDate, i.PostingDate, i.InvoiceDate), li.Description::varchar, li.Amount,
         li.Amount - COALESCE((SELECT sum(x.Amount) FROM AppliedPaymentsAP x JOIN Payments p ON p.PaymentID = x.PaymentID
                               WHERE x.LineItemID = li.LineItemID AND NOT COALESCE(x.IsDeleted, false) AND NOT p.Voided AND NOT p.IsDeleted), 0),
         pay.CheckNumber::varchar, pay.PaymentDate, li.CostCenterID
  FROM InvoiceLineItems li JOIN Invoices i ON i.InvoiceID = li.InvoiceID JOIN Accounts a ON a.AccountID = li.ExpenseGLAccountID
  LEFT JOIN LATERAL (SELECT p.CheckNumber, p.PaymentDate FROM AppliedPaymentsAP x JOIN Payments p ON p.PaymentID = x.PaymentID
                     WHERE x.LineItemID = li.LineItemID AND NOT COALESCE(x.IsDeleted, false) AND NOT p.Voided AND NOT p.IsDeleted
                     ORDER BY p.PaymentDate DESC, p.PaymentID DESC LIMIT 1) pay ON true
  WHERE i.ClientID = p_clientid AND li.ExpenseGLAccountID = p_accountid AND NOT COALESCE(i.IsDeleted, false) AND NOT COALESCE(li.IsDeleted, false)
    AND NOT COALESCE(i.Voided, false) AND COALESCE(li.PostingDate, i.PostingDate, i.InvoiceDate) BETWEEN COALESCE(p_start, '-infinity') AND COALESCE(p_end, 'infinity')
  ORDER BY 7, i.InvoiceNumber, li.LineItemID;
$$;

-- APDistributionReclassReport: the same lines, for reclassing them to other accounts.
CREATE OR REPLACE FUNCTION GetAPDistributionReclassReportData(p_clientid integer, p_start timestamp, p_end timestamp, p_accountid integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, InvoiceID integer, InvoiceNumber varchar, Payee varchar, PostingDate timestamp,
               Description varchar, LineItemAmount numeric(19,4), UnpaidAmount numeric(19,4), CheckNumber varchar, CheckDate timestamp, CostCenterID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM GetAPDistributionReportData(p_clientid, p_start, p_end, p_accountid) $$;

-- APAgingReport: each line of the client's bills open at the report date, with what was paid of it
-- by then and its days late counted from the chosen date (0 due, 1 invoice, 2 posting, 3 ready to pay).
CREATE OR REPLACE FUNCTION GetAPAgingReportData(p_clientid integer, p_enddate timestamp, p_datetype integer)
RETURNS TABLE (InvoiceID integer, InvoiceNumber varchar, PayeeName varchar, InvoiceDate timestamp, DueDate timestamp, Description varchar, ExpenseGLAccount varchar,
               Amount numeric(19,4), AmountPaid numeric(19,4), VendorCredit boolean, Voided boolean, VoidDate timestamp, DaysLate integer, CostCenterID integer)
LANGUAGE sql STABLE AS $$
  SELECT x.* FROM (
    SELECT i.InvoiceID, i.InvoiceNumber::varchar AS InvoiceNumber, ap_payeename(i.PayeeType, i.PayeeID) AS PayeeName, i.InvoiceDate, i.DueDate, li.Description::varchar,
           (a.AccountNumber || ' ' || a.AccountName)::varchar, li.Amount AS Amount,
           COALESCE((SELECT sum(x.Amount) FROM AppliedPaymentsAP x JOIN Payments p ON p.PaymentID = x.PaymentID
                     WHERE x.LineItemID = li.LineItemID AND NOT COALESCE(x.IsDeleted, false) AND NOT p.Voided AND NOT p.IsDeleted
                       AND p.PaymentDate <= p_enddate), 0) AS Paid,
           COALESCE(li.VendorCredit, false), COALESCE(i.Voided, false), i.VoidDate,
           (p_enddate::date - (CASE p_datetype WHEN 1 THEN i.InvoiceDate WHEN 2 THEN COALESCE(i.PostingDate, i.InvoiceDate)
                                                WHEN 3 THEN COALESCE(i.ReadyToPayDate, i.DueDate) ELSE COALESCE(i.DueDate, i.InvoiceDate) END)::date)::integer,
           li.CostCenterID
    FROM Invoices i JOIN InvoiceLineItems li ON li.InvoiceID = i.InvoiceID AND NOT COALESCE(li.IsDeleted, false)
    LEFT JOIN Accounts a ON a.AccountID = li.ExpenseGLAccountID
    WHERE i.ClientID = p_clientid AND NOT COALESCE(i.IsDeleted, false) AND COALESCE(i.InvoiceDate, i.DateCreated) <= p_enddate
      AND NOT (COALESCE(i.Voided, false) AND COALESCE(i.VoidDate, '-infinity') <= p_enddate)) x
  WHERE x.Amount - x.Paid <> 0
  ORDER BY x.PayeeName, x.InvoiceNumber;
$$;

-- BankBalanceSummaryByCostCenter: a bank account's balance at a date by cost center.
CREATE OR REPLACE FUNCTION GetBankBalanceReportData(p_accountid integer, p_enddate timestamp)
RETURNS TABLE (LegalName varchar, AccountID integer, AccountNumber varchar, AccountName varchar, CostCenterID integer, CostCenterName varchar,
               CostCenterNumber integer, Description varchar, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT COALESCE(NULLIF(c.LegalName, ''), c.ClientName)::varchar, a.AccountID, a.AccountNumber::varchar, a.AccountName::varchar, COALESCE(g.CostCenterID, 0),
         cc.CostCenterName::varchar, cc.CostCenterNumber, cc.Description::varchar, sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END)
  FROM Accounts a JOIN Clients c ON c.ClientID = a.ClientID
  JOIN GeneralLedger g ON g.AccountID = a.AccountID AND NOT COALESCE(g.IsDeleted, false) AND g.PostingDate <= p_enddate
  LEFT JOIN CostCenters cc ON cc.CostCenterID = g.CostCenterID
  WHERE a.AccountID = p_accountid
  GROUP BY 1, 2, 3, 4, 5, 6, 7, 8 ORDER BY cc.CostCenterNumber, 5;
$$;

-- BankReconciliationsReport: the latest saved reconciliation report (ReportType 6; 393 the
-- outstanding-only one) of each statement date of a bank account in a range, and a report's documents
-- (ItemType 529: a reconciliation report).
CREATE OR REPLACE FUNCTION GetLatestReconciliationReport(p_accountid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (ReportID integer, ReportDate timestamp, HTML varchar)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT ON (r.ReportDate::date) r.ReportID, r.ReportDate, r.HTML::varchar FROM Reports r
  WHERE r.RefID = p_accountid AND r.ReportType = 6 AND NOT COALESCE(r.IsDeleted, false)
    AND r.ReportDate BETWEEN COALESCE(p_start, '-infinity') AND COALESCE(p_end, 'infinity')
  ORDER BY r.ReportDate::date, r.ReportID DESC;
$$;

CREATE OR REPLACE FUNCTION GetLatestReconciliationReportOutstandingOnly(p_accountid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (ReportID integer, ReportDate timestamp, HTML varchar)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT ON (r.ReportDate::date) r.ReportID, r.ReportDate, r.HTML::varchar FROM Reports r
  WHERE r.RefID = p_accountid AND r.ReportType = 393 AND NOT COALESCE(r.IsDeleted, false)
    AND r.ReportDate BETWEEN COALESCE(p_start, '-infinity') AND COALESCE(p_end, 'infinity')
  ORDER BY r.ReportDate::date, r.ReportID DESC;
$$;

CREATE OR REPLACE FUNCTION RPT_GetBankRecDocuments(p_reportid integer)
RETURNS SETOF Documents LANGUAGE sql STABLE AS $$
  SELECT d.* FROM Documents d WHERE d.ItemID = p_reportid AND d.ItemType = 529 AND NOT COALESCE(d.IsDeleted, false) ORDER BY d.DisplayOrder, d.DocumentID
$$;

-- ---------------------------------------------------------------------------------------------
-- Cash flow, cash and reserve statements, cash received, AR transactions, 1099s and the rest.

-- The cash flow statements: a bank account's (0: every bank account of the client) balance at the
-- start, its debits and credits in the range and its balance at the end; by cost center; by month
-- (a row per account and month, and one for the whole range with no dates).
CREATE OR REPLACE FUNCTION GetCashFlowAccountBalances(p_clientid integer, p_accountid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, BeginningBalance numeric(19,4), DebitAmount numeric(19,4),
               CreditAmount numeric(19,4), EndingBalance numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT b.AccountID, b.AccountNumber, b.AccountName, b.BeginningBalance, b.DebitAmount, b.CreditAmount, b.EndingBalance
  FROM rep_gl_balances(p_clientid, p_start, p_end, p_start, 0, false) b JOIN Accounts a ON a.AccountID = b.AccountID
  WHERE CASE WHEN COALESCE(p_accountid, 0) > 0 THEN b.AccountID = p_accountid ELSE COALESCE(a.IsBankLink, false) END;
$$;

CREATE OR REPLACE FUNCTION GetCashFlowAccountBalancesByCC(p_clientid integer, p_accountid integer, p_start timestamp, p_end timestamp, p_cc integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, CostCenterID integer, BeginningBalance numeric(19,4), DebitAmount numeric(19,4),
               CreditAmount numeric(19,4), EndingBalance numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT b.AccountID, b.AccountNumber, b.AccountName, p_cc, b.BeginningBalance, b.DebitAmount, b.CreditAmount, b.EndingBalance
  FROM rep_gl_balances(p_clientid, p_start, p_end, p_start, p_cc, false) b JOIN Accounts a ON a.AccountID = b.AccountID
  WHERE CASE WHEN COALESCE(p_accountid, 0) > 0 THEN b.AccountID = p_accountid ELSE COALESCE(a.IsBankLink, false) END;
$$;

CREATE OR REPLACE FUNCTION GetCashFlowAccountBalancesByPeriod(p_clientid integer, p_accountid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, StartDate timestamp, EndDate timestamp, BeginningBalance numeric(19,4),
               NetChange numeric(19,4), EndingBalance numeric(19,4))
LANGUAGE sql STABLE AS $$
  WITH periods AS (
    SELECT s AS StartDate, s + interval '1 month' - interval '1 second' AS EndDate FROM generate_series(p_start, p_end - interval '1 second', interval '1 month') s
    UNION ALL SELECT NULL, NULL)
  SELECT b.AccountID, b.AccountNumber, b.AccountName, p.StartDate, p.EndDate, b.BeginningBalance, b.DebitAmount - b.CreditAmount, b.EndingBalance
  FROM periods p CROSS JOIN LATERAL GetCashFlowAccountBalances(p_clientid, p_accountid, COALESCE(p.StartDate, p_start), COALESCE(p.EndDate, p_end)) b
  ORDER BY b.AccountNumber, p.StartDate NULLS LAST;
$$;

-- CashStatement: a bank account's ledger entries in a range (by day), and its balance before it,
-- handed over as two result sets.
CREATE OR REPLACE FUNCTION RPT_CashStatement(p_accountid integer, p_start timestamp, p_end timestamp)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
BEGIN
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'rpt_cashstatement_entries') THEN EXECUTE 'CLOSE rpt_cashstatement_entries'; END IF;
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'rpt_cashstatement_begin') THEN EXECUTE 'CLOSE rpt_cashstatement_begin'; END IF;
  EXECUTE 'DECLARE rpt_cashstatement_entries CURSOR WITH HOLD FOR
    SELECT g.GLID, g.TransactionID, date_trunc(''day'', g.PostingDate) AS PostingDate, g.Description, g.Amount, g.Debit, g.Source,
           (SELECT p.CheckNumber FROM Payments p WHERE p.GLTransactionID = g.TransactionID AND p.PaymentGLAccountID = g.AccountID LIMIT 1) AS CheckNumber
    FROM GeneralLedger g WHERE g.AccountID = $1 AND NOT COALESCE(g.IsDeleted, false) AND g.PostingDate BETWEEN $2 AND $3
    ORDER BY g.PostingDate, g.GLID' USING p_accountid, p_start, p_end;
  EXECUTE 'DECLARE rpt_cashstatement_begin CURSOR WITH HOLD FOR
    SELECT COALESCE(sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END), 0) AS BeginBalance
    FROM GeneralLedger g WHERE g.AccountID = $1 AND NOT COALESCE(g.IsDeleted, false) AND g.PostingDate < $2' USING p_accountid, p_start;
  RETURN NEXT 'rpt_cashstatement_entries';
  RETURN NEXT 'rpt_cashstatement_begin';
END $$;

-- The reserve statements: each reserve account of the client with its balance at the fiscal year
-- start, what went in (debits) and out (credits) since then, and its balance at the as-of date; and
-- what went in and out in a period (one cost center's entries, when given).
CREATE OR REPLACE FUNCTION rep_reserve(p_clientid integer, p_start timestamp, p_end timestamp, p_cc integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, Address1 varchar, BeginBalance numeric(19,4),
               Allocation numeric(19,4), Disbursement numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT b.AccountID, b.AccountNumber, b.AccountName, c.BillingAddress1::varchar, b.BeginningBalance, b.DebitAmount, b.CreditAmount, b.EndingBalance
  FROM rep_gl_balances(p_clientid, p_start, p_end, p_start, p_cc, false) b JOIN Clients c ON c.ClientID = b.ClientID
  WHERE b.Reserve ORDER BY b.AccountNumber;
$$;

CREATE OR REPLACE FUNCTION rep_fystart(p_clientid integer, p_date timestamp) RETURNS timestamp LANGUAGE sql STABLE AS $$
  SELECT make_date(extract(year FROM p_date)::integer - CASE WHEN extract(month FROM p_date) < m THEN 1 ELSE 0 END, m, 1)::timestamp
  FROM (SELECT COALESCE(NULLIF(c.FYStartMonth, 0), 1) AS m FROM Clients c WHERE c.ClientID = p_clientid) x
$$;

CREATE OR REPLACE FUNCTION GetReportingReserveStatementData(p_clientid integer, p_asof timestamp)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, Address1 varchar, BeginBalance numeric(19,4),
               YTDAllocation numeric(19,4), YTDDisbursement numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_reserve(p_clientid, rep_fystart(p_clientid, p_asof), p_asof, 0) $$;

CREATE OR REPLACE FUNCTION GetReportingReserveStatementDataCC(p_clientid integer, p_asof timestamp, p_cc integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, Address1 varchar, BeginBalance numeric(19,4),
               YTDAllocation numeric(19,4), YTDDisbursement numeric(19,4), Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_reserve(p_clientid, rep_fystart(p_clientid, p_asof), p_asof, p_cc) $$;

CREATE OR REPLACE FUNCTION GetReportingReserveStatementDataByPeriod(p_clientid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (AccountID integer, AccountNumber varchar, Address1 varchar, PeriodAllocation numeric(19,4), PeriodDisbursement numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT r.AccountID, r.AccountNumber, r.Address1, r.Allocation, r.Disbursement FROM rep_reserve(p_clientid, p_start, p_end, 0) r $$;

CREATE OR REPLACE FUNCTION GetReportingReserveStatementDataByPeriodCC(p_clientid integer, p_start timestamp, p_end timestamp, p_cc integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, Address1 varchar, PeriodAllocation numeric(19,4), PeriodDisbursement numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT r.AccountID, r.AccountNumber, r.Address1, r.Allocation, r.Disbursement FROM rep_reserve(p_clientid, p_start, p_end, p_cc) r $$;

-- CashReceivedReport: the applications, in a range, of the payments deposited to a bank account, with
-- the date of the charge each paid; and the homeowner accounts they came from.
CREATE OR REPLACE FUNCTION REPORT_CashReceivedReport(p_accountid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (UnitAccountID integer, PaymentID integer, ChargeID integer, ApplicationDate timestamp, ChargePostingDate timestamp, AppliedAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT p.UnitAccountID, p.ARTransactionID, c.ARTransactionID, COALESCE(ap.PostingDate, p.PostingDate), c.PostingDate, ap.Amount
  FROM AppliedPayments ap JOIN ARTransactions p ON p.ARTransactionID = ap.ARTransPaymentID JOIN ARTransactions c ON c.ARTransactionID = ap.ARTransChargeID
  LEFT JOIN PostingCodes pc ON pc.PostingCodeID = p.PostingCodeID
  WHERE NOT COALESCE(ap.IsDeleted, false) AND NOT COALESCE(p.IsDeleted, false) AND COALESCE(NULLIF(p.DebitAccountID, 0), pc.DebitGLAcctID) = p_accountid
    AND COALESCE(ap.PostingDate, p.PostingDate) BETWEEN COALESCE(p_start, '-infinity') AND COALESCE(p_end, 'infinity')
  ORDER BY p.UnitAccountID, 4;
$$;

CREATE OR REPLACE FUNCTION REPORT_CashReceivedReportUnits(p_accountid integer, p_start timestamp, p_end timestamp, p_clientid integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, Address1 varchar, LotNumber integer, UnitNumber varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.UnitAccountID, a.AccountNumber, a.DisplayName, a.Address1, a.LotNumber, a.UnitNumber FROM rep_ar_account(p_clientid, p_end) a
  WHERE a.UnitAccountID IN (SELECT r.UnitAccountID FROM REPORT_CashReceivedReport(p_accountid, p_start, p_end) r)
  ORDER BY a.AccountNumber;
$$;

-- ARTransactionReport: the AR transactions of one posting code in a range.
CREATE OR REPLACE FUNCTION RPT_ARTransactionBasedReport(p_start timestamp, p_end timestamp, p_clientid integer, p_postingcodeid integer)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, AccountNumber varchar, DisplayName varchar, Address1 varchar, LotNumber integer,
               UnitNumber varchar, PostingDate timestamp, Description varchar, Amount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT t.ARTransactionID, t.UnitAccountID, a.AccountNumber, a.DisplayName, a.Address1, a.LotNumber, a.UnitNumber, t.PostingDate, t.Description::varchar, t.Amount
  FROM ARTransactions t JOIN rep_ar_account(p_clientid, p_end) a ON a.UnitAccountID = t.UnitAccountID
  WHERE t.ClientID = p_clientid AND t.PostingCodeID = p_postingcodeid AND NOT COALESCE(t.IsDeleted, false)
    AND t.PostingDate BETWEEN COALESCE(p_start, '-infinity') AND COALESCE(p_end, 'infinity')
  ORDER BY a.AccountNumber, t.PostingDate, t.ARTransactionID;
$$;

-- The bank statement service login of a bank account's bank (its lockbox code, user and password).
CREATE OR REPLACE FUNCTION GetUBBankInfo(p_accountid integer)
RETURNS TABLE (AccountID integer, BankID integer, LockboxCode varchar, Username varchar, Password varchar)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, b.BankID, b.MgmtCoID::varchar, b.CABMOHUname::varchar, b.CABMOHPword::varchar
  FROM Accounts a JOIN Banks b ON b.BankID = a.BankID WHERE a.AccountID = p_accountid
$$;

-- APIChangeLog: the changes made through the web API to a client's accounts in a range.
CREATE OR REPLACE FUNCTION GetAPIChangeLogData(p_clientid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (ID integer, ClientID integer, ClientName varchar, UnitAccountID integer, AccountNumber varchar, Address1 varchar, UnitNumber varchar,
               TableName varchar, FieldName varchar, OldValue text, NewValue text, Name varchar, ChangeDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT l.ID, l.ClientID, c.ClientName::varchar, l.UnitAccountID, ua.AccountNumber::varchar, u.Address1::varchar, u.UnitNumber::varchar,
         l.TableName, l.FieldName, l.OldValue, l.NewValue, l.Name, l.ChangeDate
  FROM APIChangeLog l LEFT JOIN Clients c ON c.ClientID = l.ClientID LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = l.UnitAccountID
  LEFT JOIN Units u ON u.UnitID = ua.UnitID
  WHERE (COALESCE(p_clientid, 0) <= 0 OR l.ClientID = p_clientid) AND NOT l.IsDeleted
    AND l.ChangeDate BETWEEN COALESCE(p_start, '-infinity') AND COALESCE(p_end, 'infinity')
  ORDER BY l.ChangeDate, l.ID;
$$;

-- The 1099 reports: the vendors' 1099 balance forwards in a period, and the checks paid to 1099
-- vendors in it (with the association that paid them).
CREATE OR REPLACE FUNCTION GetVendor1099AllBalanceForwardDetailData(p_periodend timestamp, p_periodstart timestamp)
RETURNS TABLE (ID integer, VendorID integer, CompanyName varchar, ClientID integer, ClientName varchar, LegalName varchar, PostingDate timestamp,
               Description text, Vendor1099Amount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT b.ID, b.VendorID, v.CompanyName::varchar, b.ClientID, c.ClientName::varchar, c.LegalName::varchar, b.PostingDate, b.Description, b.Amount
  FROM Vendor1099 b JOIN Vendors v ON v.VendorID = b.VendorID LEFT JOIN Clients c ON c.ClientID = b.ClientID
  WHERE NOT b.IsDeleted AND b.PostingDate BETWEEN COALESCE(p_periodstart, '-infinity') AND COALESCE(p_periodend, 'infinity')
  ORDER BY v.CompanyName, b.PostingDate;
$$;

CREATE OR REPLACE FUNCTION GetVendor1099BalanceForwardDetailData(p_periodend timestamp, p_periodstart timestamp)
RETURNS TABLE (ID integer, VendorID integer, CompanyName varchar, ClientID integer, ClientName varchar, LegalName varchar, PostingDate timestamp,
               Description text, Vendor1099Amount numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM GetVendor1099AllBalanceForwardDetailData(p_periodend, p_periodstart) $$;

CREATE OR REPLACE FUNCTION GetVendor1099AllDetailData(p_treatcdasstandard boolean, p_periodend timestamp, p_periodstart timestamp)
RETURNS TABLE (VendorID integer, CompanyName varchar, FederalTaxID varchar, EIN varchar, Requires1099 boolean, ClientID integer, ClientName varchar,
               LegalName varchar, PaymentID integer, CheckNumber varchar, CheckAmount numeric(19,4), PaymentDate timestamp, Memo varchar)
LANGUAGE sql STABLE AS $$
  SELECT v.VendorID, v.CompanyName::varchar, COALESCE(NULLIF(v.FedTaxID, ''), v.TaxID, v.EIN)::varchar, c.EIN::varchar, COALESCE(v.Requires1099, false),
         p.ClientID, c.ClientName::varchar, c.LegalName::varchar, p.PaymentID, p.CheckNumber::varchar, p.Amount, p.PaymentDate, p.Memo::varchar
  FROM Payments p JOIN Vendors v ON v.VendorID = p.PayeeID AND p.PayeeType = 14 LEFT JOIN Clients c ON c.ClientID = p.ClientID
  WHERE NOT p.IsDeleted AND NOT p.Voided AND COALESCE(v.Requires1099, false)
    AND p.PaymentDate BETWEEN COALESCE(p_periodstart, '-infinity') AND COALESCE(p_periodend, 'infinity')
  ORDER BY v.CompanyName, c.ClientName, p.PaymentDate;
$$;

-- ===== The report runner (089_Reports): user report definitions =====

-- Globals.LoadReportListShallow: "EXEC [LoadUserReportDefinitionsShort]" -> the definitions not deleted
-- (ID, BaseType, ReportName, Description) that join the report list as reports -ID.
CREATE OR REPLACE FUNCTION LoadUserReportDefinitionsShort()
RETURNS TABLE (ID integer, BaseType integer, ReportName varchar, Description text)
LANGUAGE sql STABLE AS $$
  SELECT d.ID, d.BaseType, d.ReportName, d.Description FROM UserReportDefinitions d WHERE NOT d.IsDeleted ORDER BY d.ReportName
$$;

-- frmDefineReports, frmManageReportGroups, frmMassReportRun, MassReportGenerator:
-- "EXEC [LoadUserReportDefinitions]" -> every definition not deleted with all its settings.
CREATE OR REPLACE FUNCTION LoadUserReportDefinitions() RETURNS SETOF UserReportDefinitions
LANGUAGE sql STABLE AS $$
  SELECT * FROM UserReportDefinitions d WHERE NOT d.IsDeleted ORDER BY d.ReportName
$$;

-- UserReportDefinition.LoadReportDefinition: "EXEC [LoadUserReportDefinition] <ID>".
CREATE OR REPLACE FUNCTION LoadUserReportDefinition(p_ID integer) RETURNS SETOF UserReportDefinitions
LANGUAGE sql STABLE AS $$
  SELECT * FROM UserReportDefinitions d WHERE d.ID = $1
$$;

-- frmDefineReports, MassReportGenerator: "EXEC [LoadUserReportDefinitionColumns]" -> the columns of every definition.
CREATE OR REPLACE FUNCTION LoadUserReportDefinitionColumns() RETURNS SETOF UserReportDefinitionColumns
LANGUAGE sql STABLE AS $$
  SELECT c.* FROM UserReportDefinitionColumns c JOIN UserReportDefinitions d ON d.ID = c.URDID
  WHERE NOT d.IsDeleted ORDER BY c.URDID, c.DisplayIndex
$$;

-- UserReportDefinition.LoadReportDefinition: "EXEC [LoadUserReportDefinitionColumnsByID] <URDID>".
CREATE OR REPLACE FUNCTION LoadUserReportDefinitionColumnsByID(p_URDID integer) RETURNS SETOF UserReportDefinitionColumns
LANGUAGE sql STABLE AS $$
  SELECT * FROM UserReportDefinitionColumns c WHERE c.URDID = $1 ORDER BY c.DisplayIndex
$$;

-- frmDefineReports, MassReportGenerator: "EXEC [LoadUserReportDefinitionColumnSettings]" -> every column setting
-- (those of a definition itself have URDColumnID 0).
CREATE OR REPLACE FUNCTION LoadUserReportDefinitionColumnSettings() RETURNS SETOF URDColumnSettings
LANGUAGE sql STABLE AS $$
  SELECT * FROM URDColumnSettings s ORDER BY s.ParentURDID, s.URDColumnID, s.SettingColumnType
$$;

-- UserReportDefinition.LoadReportDefinition: "EXEC [LoadUserReportDefinitionColumnSettingsByID] <URDID>".
CREATE OR REPLACE FUNCTION LoadUserReportDefinitionColumnSettingsByID(p_URDID integer) RETURNS SETOF URDColumnSettings
LANGUAGE sql STABLE AS $$
  SELECT * FROM URDColumnSettings s WHERE s.ParentURDID = $1 ORDER BY s.URDColumnID, s.SettingColumnType
$$;

-- UserReportDefinition.LoadProperties: "EXEC [GetURDProperties] <URDID>" -> its properties not deleted.
CREATE OR REPLACE FUNCTION GetURDProperties(p_URDID integer) RETURNS SETOF URDProperties
LANGUAGE sql STABLE AS $$
  SELECT * FROM URDProperties p WHERE p.URDID = $1 AND NOT p.IsDeleted ORDER BY p.PropertyID
$$;

-- UserReportDefinition.Save: "SaveUserReportDefinition" (@NewID out, last) adds or changes (or with
-- @IsDeleted flags) a definition.
CREATE OR REPLACE FUNCTION SaveUserReportDefinition(p_ID integer, p_BaseType integer, p_ReportName varchar, p_Description text,
  p_SortColumn integer, p_SortOrder integer, p_PriorOwners boolean, p_CurrentOwners boolean, p_HideZeroBalances boolean,
  p_ShowPostingCodeSummary boolean, p_UseCondensedCurrency boolean, p_SplitOutREAccount boolean, p_TransactionAccounts boolean,
  p_IncludeTAccts boolean, p_Renters boolean, p_OtherContacts boolean, p_BalSheetColumns integer, p_SplitByEquityReserve integer,
  p_RELabel varchar, p_NetIncomeLabel varchar, p_PriorOwnerField integer, p_CFSortName varchar, p_CFSortFieldType integer,
  p_IsDeleted boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_ID, 0) > 0 THEN
    UPDATE UserReportDefinitions SET BaseType = p_BaseType, ReportName = p_ReportName, Description = p_Description,
      SortColumn = p_SortColumn, SortOrder = p_SortOrder, PriorOwners = p_PriorOwners, CurrentOwners = p_CurrentOwners,
      HideZeroBalances = p_HideZeroBalances, ShowPostingCodeSummary = p_ShowPostingCodeSummary,
      UseCondensedCurrencyFormat = p_UseCondensedCurrency, SplitOutREAccount = p_SplitOutREAccount,
      TransactionAccounts = p_TransactionAccounts, IncludeTAccts = p_IncludeTAccts, Renters = p_Renters,
      OtherContacts = p_OtherContacts, BalSheetColumns = p_BalSheetColumns, SplitByEquityReserve = p_SplitByEquityReserve,
      RELabel = p_RELabel, NetIncomeLabel = p_NetIncomeLabel, PriorOwnerField = p_PriorOwnerField, CFSortName = p_CFSortName,
      CFSortFieldType = p_CFSortFieldType, IsDeleted = coalesce(p_IsDeleted, false), UserID = p_UserID, DateModified = LOCALTIMESTAMP
    WHERE ID = p_ID;
    NewID := p_ID;
  ELSE
    INSERT INTO UserReportDefinitions (BaseType, ReportName, Description, SortColumn, SortOrder, PriorOwners, CurrentOwners,
      HideZeroBalances, ShowPostingCodeSummary, UseCondensedCurrencyFormat, SplitOutREAccount, TransactionAccounts, IncludeTAccts,
      Renters, OtherContacts, BalSheetColumns, SplitByEquityReserve, RELabel, NetIncomeLabel, PriorOwnerField, CFSortName,
      CFSortFieldType, IsDeleted, UserID)
    VALUES (p_BaseType, p_ReportName, p_Description, p_SortColumn, p_SortOrder, p_PriorOwners, p_CurrentOwners,
      p_HideZeroBalances, p_ShowPostingCodeSummary, p_UseCondensedCurrency, p_SplitOutREAccount, p_TransactionAccounts, p_IncludeTAccts,
      p_Renters, p_OtherContacts, p_BalSheetColumns, p_SplitByEquityReserve, p_RELabel, p_NetIncomeLabel, p_PriorOwnerField, p_CFSortName,
      p_CFSortFieldType, coalesce(p_IsDeleted, false), p_UserID) RETURNING ID INTO NewID;
  END IF;
END $$;

-- URDCol.Save: "SaveUserReportDefinitionColumn" (@NewID out) -> the definition's column of that type and
-- parameter is changed, or added when it has none.
CREATE OR REPLACE FUNCTION SaveUserReportDefinitionColumn(p_URDID integer, p_URDType integer, p_DisplayName varchar,
  p_DisplayIndex integer, p_Include boolean, p_ParamID integer, p_ParamName varchar, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  SELECT c.ID INTO NewID FROM UserReportDefinitionColumns c
  WHERE c.URDID = p_URDID AND c.URDType = p_URDType AND c.ParamID = coalesce(p_ParamID, 0)
    AND coalesce(c.ParamName, '') = coalesce(p_ParamName, '') ORDER BY c.ID LIMIT 1;
  IF NewID IS NOT NULL THEN
    UPDATE UserReportDefinitionColumns SET DisplayName = p_DisplayName, DisplayIndex = p_DisplayIndex, Include = coalesce(p_Include, false),
      UserID = p_UserID WHERE ID = NewID;
  ELSE
    INSERT INTO UserReportDefinitionColumns (URDID, URDType, DisplayName, DisplayIndex, Include, ParamID, ParamName, UserID)
    VALUES (p_URDID, p_URDType, p_DisplayName, p_DisplayIndex, coalesce(p_Include, false), coalesce(p_ParamID, 0), p_ParamName, p_UserID)
    RETURNING ID INTO NewID;
  END IF;
END $$;

-- ReportColumnSetting.Save: "SaveURDColumnSetting" -> the setting of one section (SettingColumnType) of a
-- column (or, with URDColumnID 0, of the definition) is changed or added.
CREATE OR REPLACE FUNCTION SaveURDColumnSetting(p_URDColumnID integer, p_ParentURDID integer, p_SettingColumnType integer,
  p_FontSize integer, p_FontName varchar, p_FontColor varchar, p_TextAlign varchar, p_Bold boolean, p_Italic boolean,
  p_Underline boolean, p_Overline boolean) RETURNS void
LANGUAGE plpgsql AS $$
BEGIN
  UPDATE URDColumnSettings SET FontSize = p_FontSize, FontName = p_FontName, FontColor = p_FontColor, TextAlign = p_TextAlign,
    Bold = p_Bold, Italic = p_Italic, Underline = p_Underline, Overline = p_Overline
  WHERE URDColumnID = coalesce(p_URDColumnID, 0) AND ParentURDID = coalesce(p_ParentURDID, 0) AND SettingColumnType = coalesce(p_SettingColumnType, 0);
  IF NOT FOUND THEN
    INSERT INTO URDColumnSettings (URDColumnID, ParentURDID, SettingColumnType, FontSize, FontName, FontColor, TextAlign, Bold, Italic, Underline, Overline)
    VALUES (coalesce(p_URDColumnID, 0), coalesce(p_ParentURDID, 0), coalesce(p_SettingColumnType, 0), p_FontSize, p_FontName, p_FontColor,
      p_TextAlign, p_Bold, p_Italic, p_Underline, p_Overline);
  END IF;
END $$;

-- UserReportProperty.Save: "SaveURDProperty" (@NewID out) adds or changes (or flags deleted) a property.
CREATE OR REPLACE FUNCTION SaveURDProperty(p_PropertyID integer, p_URDID integer, p_PropertyName varchar, p_PropertyValue varchar,
  p_PropertyType integer, p_UserID integer, p_IsDeleted boolean, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_PropertyID, 0) > 0 THEN
    UPDATE URDProperties SET URDID = p_URDID, PropertyName = p_PropertyName, PropertyValue = p_PropertyValue, PropertyType = p_PropertyType,
      UserID = p_UserID, IsDeleted = coalesce(p_IsDeleted, false) WHERE PropertyID = p_PropertyID;
    NewID := p_PropertyID;
  ELSE
    INSERT INTO URDProperties (URDID, PropertyName, PropertyValue, PropertyType, UserID, IsDeleted)
    VALUES (p_URDID, p_PropertyName, p_PropertyValue, p_PropertyType, p_UserID, coalesce(p_IsDeleted, false)) RETURNING PropertyID INTO NewID;
  END IF;
END $$;

-- ===== The report list settings (Client_Reports): the master list (ClientID 0) and each user's =====

-- Globals.LoadReportsDataGrid, frmClientReportsConfigurator: "EXEC LoadUserReports <UserID>" -> the user's own
-- settings (ReportID: a built-in report -ID, a definition +ID).
CREATE OR REPLACE FUNCTION LoadUserReports(p_UserID integer)
RETURNS TABLE (ID integer, ClientID integer, UserID integer, ReportID integer, Disabled boolean, DisplayOrder integer)
LANGUAGE sql STABLE AS $$
  SELECT r.ID, r.ClientID, r.UserID, r.ReportID, r.Disabled, r.DisplayOrder FROM Client_Reports r
  WHERE r.UserID = $1 AND r.ClientID <> 0 AND NOT r.IsDeleted ORDER BY r.DisplayOrder
$$;

-- Globals.LoadReportsDataGrid, frmClientReportsConfigurator: "EXEC LoadClientReports 0" -> the settings of
-- that client (0: the master list).
CREATE OR REPLACE FUNCTION LoadClientReports(p_ClientID integer)
RETURNS TABLE (ID integer, ClientID integer, UserID integer, ReportID integer, Disabled boolean, DisplayOrder integer)
LANGUAGE sql STABLE AS $$
  SELECT r.ID, r.ClientID, r.UserID, r.ReportID, r.Disabled, r.DisplayOrder FROM Client_Reports r
  WHERE r.ClientID = $1 AND NOT r.IsDeleted ORDER BY r.DisplayOrder
$$;

-- ReportObj.Save: "SaveClient_Report" (@NewID out) adds or changes one report's setting for the user.
CREATE OR REPLACE FUNCTION SaveClient_Report(p_ID integer, p_ClientID integer, p_ReportID integer, p_Disabled boolean,
  p_DisplayOrder integer, p_IsDeleted boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_ID, 0) > 0 THEN
    UPDATE Client_Reports SET ClientID = p_ClientID, ReportID = p_ReportID, Disabled = coalesce(p_Disabled, false),
      DisplayOrder = coalesce(p_DisplayOrder, 0), IsDeleted = coalesce(p_IsDeleted, false), UserID = p_UserID WHERE ID = p_ID;
    NewID := p_ID;
  ELSE
    INSERT INTO Client_Reports (ClientID, UserID, ReportID, Disabled, DisplayOrder, IsDeleted)
    VALUES (coalesce(p_ClientID, 0), p_UserID, p_ReportID, coalesce(p_Disabled, false), coalesce(p_DisplayOrder, 0), coalesce(p_IsDeleted, false))
    RETURNING ID INTO NewID;
  END IF;
END $$;

-- ===== Report groups =====

-- frmManageReportGroups (master), frmRunReportGroup: "EXEC [LoadReportGroups]" -> the groups not deleted.
CREATE OR REPLACE FUNCTION LoadReportGroups()
RETURNS TABLE (ReportGroupID integer, ReportGroupName varchar, CoverSheetID integer)
LANGUAGE sql STABLE AS $$
  SELECT g.ReportGroupID, g.ReportGroupName, g.CoverSheetID FROM ReportGroups g WHERE NOT g.IsDeleted ORDER BY g.ReportGroupName
$$;

-- frmManageReportGroups (a client): "EXEC [LoadClientReportGroups] <ClientID>" -> the groups with the client's
-- overrides (cover sheet, e-mail, web posting) where it has them.
CREATE OR REPLACE FUNCTION LoadClientReportGroups(p_ClientID integer)
RETURNS TABLE (ReportGroupID integer, ReportGroupName varchar, CoverSheetID integer, SendEmail boolean, EmailAddresses text,
  PostToWeb boolean, WebCategoryID integer, UseDynamicFolder boolean, DynamicFolderFormat varchar, Resale boolean, OverwriteReport boolean)
LANGUAGE sql STABLE AS $$
  SELECT g.ReportGroupID, g.ReportGroupName, coalesce(o.CoverSheetID, g.CoverSheetID), coalesce(o.SendEmail, false), o.EmailAddresses,
         coalesce(o.PostToWeb, false), coalesce(o.WebCategoryID, 0), coalesce(o.UseDynamicFolder, false), o.DynamicFolderFormat,
         coalesce(o.Resale, false), coalesce(o.OverwriteReport, false)
  FROM ReportGroups g LEFT JOIN ReportGroupOverrides o ON o.ReportGroupID = g.ReportGroupID AND o.ClientID = $1
  WHERE NOT g.IsDeleted ORDER BY g.ReportGroupName
$$;

-- frmManageReportGroups: "EXEC [LoadReportGroupReports] <ClientID>" -> the reports placed in groups for that
-- client (0: the master groups): its own rows, and the master group's reports it has no row for (a row marked
-- Removed takes a master report out for the client), with the report type (a built-in report -ID, a definition
-- its BaseType).
CREATE OR REPLACE FUNCTION LoadReportGroupReports(p_ClientID integer)
RETURNS TABLE (ReportGroupReportsID integer, ReportGroupID integer, ReportID integer, ClientID integer, DisplayIndex integer,
  ReportTypeID integer, Alias varchar, Removed boolean)
LANGUAGE sql STABLE AS $$
  SELECT r.ReportGroupReportsID, r.ReportGroupID, r.ReportID, r.ClientID, r.DisplayIndex,
         CASE WHEN r.ReportID < 0 THEN -r.ReportID ELSE (SELECT d.BaseType FROM UserReportDefinitions d WHERE d.ID = r.ReportID) END,
         r.Alias, r.Removed
  FROM ReportGroup_Reports r JOIN ReportGroups g ON g.ReportGroupID = r.ReportGroupID AND NOT g.IsDeleted
  WHERE NOT r.IsDeleted AND NOT r.Removed
    AND (r.ClientID = $1
      OR (r.ClientID = 0 AND NOT EXISTS (SELECT 1 FROM ReportGroup_Reports c WHERE c.ClientID = $1 AND $1 <> 0
                                          AND c.ReportGroupID = r.ReportGroupID AND c.ReportID = r.ReportID AND NOT c.IsDeleted)))
    AND ($1 <> 0 OR r.ClientID = 0)
  ORDER BY r.ReportGroupID, r.DisplayIndex
$$;

-- frmMain (Run Report Group): "EXEC [LoadReportGroupReportsAllClients]" -> for every association, the reports its groups hold
-- for it (LoadReportGroupReports), under the association's ClientID (ReportGroupMgmt selects them by group and client).
CREATE OR REPLACE FUNCTION LoadReportGroupReportsAllClients()
RETURNS TABLE (ReportGroupReportsID integer, ReportGroupID integer, ReportID integer, ClientID integer, DisplayIndex integer,
  ReportTypeID integer, Alias varchar, Removed boolean)
LANGUAGE sql STABLE AS $$
  SELECT x.ReportGroupReportsID, x.ReportGroupID, x.ReportID, c.ClientID, x.DisplayIndex, x.ReportTypeID, x.Alias, x.Removed
  FROM Clients c CROSS JOIN LATERAL LoadReportGroupReports(c.ClientID) x
  WHERE NOT c.IsDeleted ORDER BY c.ClientID, x.ReportGroupID, x.DisplayIndex
$$;

-- frmManageReportGroups: "EXEC [LoadReportParams] <ClientID>" -> the client's report options.
CREATE OR REPLACE FUNCTION LoadReportParams(p_ClientID integer)
RETURNS TABLE (ReportParamID integer, ClientID integer, ReportID integer, ReportGroupID integer, ParamType integer, ParamValue text,
  ReportGroupReportsID integer)
LANGUAGE sql STABLE AS $$
  SELECT p.ReportParamID, p.ClientID, p.ReportID, p.ReportGroupID, p.ParamType, p.ParamValue, p.ReportGroupReportsID
  FROM ReportParams p WHERE p.ClientID = $1 ORDER BY p.ReportParamID
$$;

-- ReportGroup.Save: "SaveReportGroup" (@NewID out) adds or changes (or flags deleted) a group.
CREATE OR REPLACE FUNCTION SaveReportGroup(p_ReportGroupID integer, p_ReportGroupName varchar, p_CoverSheetID integer,
  p_IsDeleted boolean, p_UserID integer, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  IF coalesce(p_ReportGroupID, 0) > 0 THEN
    UPDATE ReportGroups SET ReportGroupName = p_ReportGroupName, CoverSheetID = p_CoverSheetID, IsDeleted = coalesce(p_IsDeleted, false),
      UserID = p_UserID, DateModified = LOCALTIMESTAMP WHERE ReportGroupID = p_ReportGroupID;
    NewID := p_ReportGroupID;
  ELSE
    INSERT INTO ReportGroups (ReportGroupName, CoverSheetID, IsDeleted, UserID)
    VALUES (p_ReportGroupName, p_CoverSheetID, coalesce(p_IsDeleted, false), p_UserID) RETURNING ReportGroupID INTO NewID;
  END IF;
END $$;

-- ReportGroup.SaveOverride: "SaveReportGroupOverride" -> the client's cover sheet and delivery settings of a group.
CREATE OR REPLACE FUNCTION SaveReportGroupOverride(p_ReportGroupID integer, p_ClientID integer, p_CoverSheetID integer,
  p_SendEmail boolean, p_EmailAddresses text, p_PostToWeb boolean, p_WebCategoryID integer, p_UseDynamicFolder boolean,
  p_DynamicFolderFormat varchar, p_Resale boolean, p_OverwriteReport boolean) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO ReportGroupOverrides (ReportGroupID, ClientID, CoverSheetID, SendEmail, EmailAddresses, PostToWeb, WebCategoryID,
    UseDynamicFolder, DynamicFolderFormat, Resale, OverwriteReport)
  VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11)
  ON CONFLICT (ReportGroupID, ClientID) DO UPDATE SET CoverSheetID = EXCLUDED.CoverSheetID, SendEmail = EXCLUDED.SendEmail,
    EmailAddresses = EXCLUDED.EmailAddresses, PostToWeb = EXCLUDED.PostToWeb, WebCategoryID = EXCLUDED.WebCategoryID,
    UseDynamicFolder = EXCLUDED.UseDynamicFolder, DynamicFolderFormat = EXCLUDED.DynamicFolderFormat, Resale = EXCLUDED.Resale,
    OverwriteReport = EXCLUDED.OverwriteReport
$$;

-- ChildReportGroup.SaveChildReport: "SaveReportGroupReport" (@NewID out) places a report in a group for a client
-- (0: master), changes its place or alias, marks it removed for the client (@Removed) or deletes it (@IsDeleted).
-- A client's row for a report of the master group is its own row (the master's stays as it is).
CREATE OR REPLACE FUNCTION SaveReportGroupReport(p_ReportGroupReportID integer, p_ReportGroupID integer, p_ReportID integer,
  p_ClientID integer, p_DisplayIndex integer, p_Removed boolean, p_IsDeleted boolean, p_UserID integer, p_Alias varchar, OUT NewID integer)
LANGUAGE plpgsql AS $$
BEGIN
  SELECT r.ReportGroupReportsID INTO NewID FROM ReportGroup_Reports r
  WHERE r.ClientID = coalesce(p_ClientID, 0) AND (r.ReportGroupReportsID = p_ReportGroupReportID
        OR (r.ReportGroupID = p_ReportGroupID AND r.ReportID = p_ReportID AND NOT r.IsDeleted))
  ORDER BY (r.ReportGroupReportsID = p_ReportGroupReportID) DESC LIMIT 1;
  IF NewID IS NOT NULL THEN
    UPDATE ReportGroup_Reports SET ReportGroupID = p_ReportGroupID, ReportID = p_ReportID, DisplayIndex = p_DisplayIndex,
      Removed = coalesce(p_Removed, false), IsDeleted = coalesce(p_IsDeleted, false), UserID = p_UserID, Alias = p_Alias
    WHERE ReportGroupReportsID = NewID;
  ELSIF NOT coalesce(p_IsDeleted, false) THEN
    INSERT INTO ReportGroup_Reports (ReportGroupID, ReportID, ClientID, DisplayIndex, Removed, IsDeleted, UserID, Alias)
    VALUES (p_ReportGroupID, p_ReportID, coalesce(p_ClientID, 0), p_DisplayIndex, coalesce(p_Removed, false), false, p_UserID, p_Alias)
    RETURNING ReportGroupReportsID INTO NewID;
  ELSE
    NewID := coalesce(p_ReportGroupReportID, 0);
  END IF;
END $$;

-- ChildReportGroup.CheckMyClientID: "CheckReportGroupReportClientID" (ClientID, ReportGroupReportsID, UserID) -> the
-- client's own row of the same group and report (scalar; 0 when it has none).
CREATE OR REPLACE FUNCTION CheckReportGroupReportClientID(p_ClientID integer, p_ReportGroupReportsID integer, p_UserID integer)
RETURNS TABLE (ReportGroupReportsID integer)
LANGUAGE sql STABLE AS $$
  SELECT coalesce((SELECT c.ReportGroupReportsID FROM ReportGroup_Reports g JOIN ReportGroup_Reports c
                     ON c.ReportGroupID = g.ReportGroupID AND c.ReportID = g.ReportID AND c.ClientID = $1 AND NOT c.IsDeleted
                   WHERE g.ReportGroupReportsID = $2 ORDER BY c.ReportGroupReportsID LIMIT 1), 0)
$$;

-- ChildReportGroup.SaveReportParams: "DeleteClientReportParams" (ClientID, ReportID, ReportGroupID, ReportGroupReportID)
-- clears the options of that report of the group for the client before they are written again.
CREATE OR REPLACE FUNCTION DeleteClientReportParams(p_ClientID integer, p_ReportID integer, p_ReportGroupID integer,
  p_ReportGroupReportID integer) RETURNS void
LANGUAGE sql AS $$
  DELETE FROM ReportParams p WHERE p.ClientID = $1 AND p.ReportID = $2 AND p.ReportGroupID = $3 AND p.ReportGroupReportsID = coalesce($4, 0)
$$;

-- ReportParam.Save: "SaveReportParam" -> one option of a report of a group for a client.
CREATE OR REPLACE FUNCTION SaveReportParam(p_ClientID integer, p_ReportID integer, p_ReportGroupID integer, p_ParamType integer,
  p_ParamValue text, p_UserID integer, p_ReportGroupReportsID integer) RETURNS void
LANGUAGE sql AS $$
  INSERT INTO ReportParams (ClientID, ReportID, ReportGroupID, ParamType, ParamValue, UserID, ReportGroupReportsID)
  VALUES (coalesce($1, 0), $2, coalesce($3, 0), $4, $5, $6, coalesce($7, 0))
$$;

-- frmManageReportGroups, frmReports_WinForms (the last opt-out report, the homeowner report): "EXEC [GetOptOutCount]
-- <ClientID>" -> how many of the client's contacts are marked Opt Out (scalar).
CREATE OR REPLACE FUNCTION GetOptOutCount(p_ClientID integer) RETURNS TABLE (OptOutCount integer)
LANGUAGE sql STABLE AS $$
  SELECT count(DISTINCT ct.ContactID)::integer FROM Contacts ct
    JOIN LinkContactToUnitAccount l ON l.ContactID = ct.ContactID
    JOIN UnitAccounts ua ON ua.UnitAccountID = l.UnitAccountID
    JOIN Units u ON u.UnitID = ua.UnitID
  WHERE u.ClientID = $1 AND coalesce(ct.OptOut, false) AND NOT coalesce(ct.IsDeleted, false)
$$;

-- ===== The board packet (BoardPacketReport): one result a section, for a client and a period =====

-- The client's header: legal name, place, type, manager, when assessments are due and late.
CREATE OR REPLACE FUNCTION BoardPacket_GetClientInfo(p_ClientID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, LegalName varchar, City varchar, State varchar, CommunityType varchar,
  ManagerName varchar, ManagerCredential varchar, AssistantName varchar, AssessmentDueDay integer, LateAfterDays integer)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, coalesce(nullif(c.LegalName, ''), c.ClientName)::varchar, c.OfficialCity::varchar, c.OfficialState::varchar,
         coalesce(nullif(c.ClientTypeText, ''), CASE c.MainModule WHEN 2 THEN 'Rental' WHEN 5 THEN 'Corporate' ELSE 'Homeowners Association' END)::varchar,
         trim(coalesce(e.FirstName, '') || ' ' || coalesce(e.LastName, ''))::varchar, e.Suffix::varchar,
         (SELECT trim(coalesce(a.FirstName, '') || ' ' || coalesce(a.LastName, '')) FROM Employees a WHERE a.EmployeeID = e.CoveringUserID)::varchar,
         c.StatementDay, c.StatementLateDays
  FROM Clients c LEFT JOIN Employees e ON e.EmployeeID = c.ManagerID WHERE c.ClientID = $1
$$;

-- The members of the client's board (ContactGroupID 0: its groups that are not the architectural committee),
-- current ones only when asked.
CREATE OR REPLACE FUNCTION BoardPacket_GetBoardMembers(p_ClientID integer, p_ContactGroupID integer, p_CurrentOnly boolean)
RETURNS TABLE (Name varchar, Role varchar, Title varchar, StartDate timestamp, EndDate timestamp, Email varchar, GroupName varchar)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(cc.Name, ct.DisplayName)::varchar, l.Title::varchar, l.Title::varchar, l.StartDate, l.EndDate, ct.Email::varchar, g.GroupName::varchar
  FROM LinkContactToContactGroup l JOIN ContactGroups g ON g.GroupID = l.ContactGroupID AND NOT g.IsDeleted
    LEFT JOIN ClientContacts cc ON coalesce(l.ContactType, 0) = 0 AND cc.ClientContactID = l.ContactID
    LEFT JOIN Contacts ct ON coalesce(l.ContactType, 0) <> 0 AND ct.ContactID = l.ContactID
  WHERE g.ClientID = $1 AND NOT coalesce(l.IsDeleted, false)
    AND (g.GroupID = $2 OR (coalesce($2, 0) = 0 AND NOT coalesce(g.ArcCommittee, false)))
    AND (NOT coalesce($3, false) OR ((l.StartDate IS NULL OR l.StartDate <= LOCALTIMESTAMP) AND (l.EndDate IS NULL OR l.EndDate >= LOCALTIMESTAMP)))
  ORDER BY g.GroupName, l.StartDate, 1
$$;

-- Income and expense by account category: the period's posted amount against the approved budget of its months.
CREATE OR REPLACE FUNCTION BoardPacket_GetFinancialSummary(p_ClientID integer, p_UserID integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (CategoryName varchar, AccountType varchar, ActualAmount numeric, BudgetAmount numeric, VarianceAmount numeric)
LANGUAGE sql STABLE AS $$
  WITH acct AS (
    SELECT a.AccountID, coalesce(ac.CategoryName, a.AccountName)::varchar AS CategoryName, t.AccountType::varchar AS AccountType,
           coalesce(t.DebitPositive, t.AccountTypeID IN (1, 5)) AS DebitPositive
    FROM Accounts a JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
      LEFT JOIN AccountCategories ac ON ac.AcctCategoryID = a.AcctCategoryID AND a.AcctCategoryID > 0
    WHERE a.ClientID = $1 AND a.AccountTypeID IN (4, 5) AND NOT coalesce(a.IsDeleted, false)),
  actual AS (
    SELECT g.AccountID, sum(CASE WHEN g.Debit = x.DebitPositive THEN g.Amount ELSE -g.Amount END) AS Amt
    FROM GeneralLedger g JOIN acct x ON x.AccountID = g.AccountID
    WHERE g.ClientID = $1 AND NOT coalesce(g.IsDeleted, false) AND g.PostingDate BETWEEN $3 AND $4 GROUP BY g.AccountID),
  budget AS (
    SELECT bl.AccountID, sum(bi.Amount) AS Amt
    FROM Budgets b JOIN Clients c ON c.ClientID = b.ClientID JOIN BudgetLines bl ON bl.BudgetID = b.BudgetID AND NOT coalesce(bl.IsDeleted, false)
      JOIN BudgetItems bi ON bi.BudgetLineID = bl.BudgetLineID AND NOT bi.IsDeleted
    WHERE b.ClientID = $1 AND b.Approved AND NOT b.IsDeleted
      AND (make_date(b.Year, COALESCE(NULLIF(c.FYStartMonth, 0), 1), 1) + make_interval(months => bi.Month))::date
          BETWEEN date_trunc('month', $3)::date AND $4::date
    GROUP BY bl.AccountID)
  SELECT x.CategoryName, x.AccountType, coalesce(sum(ac.Amt), 0)::numeric(19,4), coalesce(sum(bu.Amt), 0)::numeric(19,4),
         (coalesce(sum(ac.Amt), 0) - coalesce(sum(bu.Amt), 0))::numeric(19,4)
  FROM acct x LEFT JOIN actual ac ON ac.AccountID = x.AccountID LEFT JOIN budget bu ON bu.AccountID = x.AccountID
  GROUP BY x.CategoryName, x.AccountType
  HAVING coalesce(sum(ac.Amt), 0) <> 0 OR coalesce(sum(bu.Amt), 0) <> 0
  ORDER BY x.AccountType, x.CategoryName
$$;

-- The client's open delinquencies (opened by the period's end) by stage: accounts and their balances.
CREATE OR REPLACE FUNCTION BoardPacket_GetDelinquencyStageSummary(p_ClientID integer, p_UserID integer, p_StartDate timestamp,
  p_EndDate timestamp, p_IncludeNotes boolean)
RETURNS TABLE (Stage varchar, TotalAccounts integer, Balance numeric)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(s.StageName, 'No Stage')::varchar, count(DISTINCT d.UnitAccountID)::integer,
         coalesce(sum(ua_balance(d.UnitAccountID, $4)), 0)::numeric(19,4)
  FROM Delinquencies d LEFT JOIN DelinquencyStages s ON s.StageID = d.StageID
  WHERE d.ClientID = $1 AND NOT d.IsDeleted AND coalesce(d.Closed, 0) = 0 AND (d.DelinquencyDate IS NULL OR d.DelinquencyDate <= $4)
  GROUP BY s.StageName, s.DisplayOrder ORDER BY s.DisplayOrder, 1
$$;

-- The same delinquencies one by one (notes: the delinquency's description, when asked).
CREATE OR REPLACE FUNCTION BoardPacket_GetDelinquencyDetail(p_ClientID integer, p_UserID integer, p_StartDate timestamp,
  p_EndDate timestamp, p_IncludeNotes boolean)
RETURNS TABLE (DelinquencyID integer, AccountNumber varchar, Location varchar, Stage varchar, StageDate timestamp, Balance numeric, Notes text)
LANGUAGE sql STABLE AS $$
  SELECT d.DelinquencyID, ua.AccountNumber::varchar, trim(coalesce(u.UnitNumber, '') || ' ' || coalesce(u.Address1, ''))::varchar,
         s.StageName::varchar, coalesce(d.LastModified, d.DelinquencyDate), ua_balance(d.UnitAccountID, $4),
         CASE WHEN $5 THEN d.Description END
  FROM Delinquencies d LEFT JOIN DelinquencyStages s ON s.StageID = d.StageID
    LEFT JOIN UnitAccounts ua ON ua.UnitAccountID = d.UnitAccountID LEFT JOIN Units u ON u.UnitID = d.UnitID
  WHERE d.ClientID = $1 AND NOT d.IsDeleted AND coalesce(d.Closed, 0) = 0 AND (d.DelinquencyDate IS NULL OR d.DelinquencyDate <= $4)
  ORDER BY s.DisplayOrder, u.UnitNumber
$$;

-- The violations of the period (by their date, or with DateFromOption 3 by their closing) by category, counted by
-- status (ViolationStatuses: 0 open, 1 closed, 2 monitored, 3 cancelled, 4 past due).
CREATE OR REPLACE FUNCTION BoardPacket_GetViolationCategoryBreakdown(p_ClientID integer, p_UserID integer, p_StartDate timestamp,
  p_EndDate timestamp, p_DateFromOption integer)
RETURNS TABLE (CategoryName varchar, CategoryCount integer, OpenCount integer, ClosedCount integer, PastDueCount integer,
  MonitoredCount integer, RequestCount integer, OtherStatusCount integer)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(k.CategoryName, 'Uncategorized')::varchar, count(*)::integer, count(*) FILTER (WHERE v.Status = 0)::integer,
         count(*) FILTER (WHERE v.Status = 1)::integer, count(*) FILTER (WHERE v.Status = 4)::integer,
         count(*) FILTER (WHERE v.Status = 2)::integer, 0, count(*) FILTER (WHERE v.Status NOT IN (0, 1, 2, 4))::integer
  FROM Violations v LEFT JOIN KBCategories k ON k.KBCatID = v.KBCatID
  WHERE v.ClientID = $1 AND NOT v.IsDeleted
    AND CASE WHEN $5 = 3 THEN v.ClosedDate ELSE v.ViolationDate END BETWEEN $3 AND $4
  GROUP BY 1 ORDER BY 2 DESC, 1
$$;

CREATE OR REPLACE FUNCTION BoardPacket_GetViolationDetail(p_ClientID integer, p_UserID integer, p_StartDate timestamp,
  p_EndDate timestamp, p_DateFromOption integer)
RETURNS TABLE (ViolationID integer, ViolationNumber varchar, Date timestamp, Category varchar, Location varchar, Status varchar, Notes text)
LANGUAGE sql STABLE AS $$
  SELECT v.ViolationID, coalesce(v.ViolationNumber, v.ViolationID::text)::varchar, v.ViolationDate,
         coalesce(i.ItemName, k.CategoryName)::varchar, trim(coalesce(u.UnitNumber, '') || ' ' || coalesce(u.Address1, ''))::varchar,
         (CASE v.Status WHEN 0 THEN 'Open' WHEN 1 THEN 'Closed' WHEN 2 THEN 'Monitored' WHEN 3 THEN 'Cancelled' WHEN 4 THEN 'Past Due' ELSE 'Other' END)::varchar,
         v.Description
  FROM Violations v LEFT JOIN KBCategories k ON k.KBCatID = v.KBCatID LEFT JOIN KBItems i ON i.KBItemID = v.KBItemID
    LEFT JOIN Units u ON u.UnitID = v.UnitID
  WHERE v.ClientID = $1 AND NOT v.IsDeleted
    AND CASE WHEN $5 = 3 THEN v.ClosedDate ELSE v.ViolationDate END BETWEEN $3 AND $4
  ORDER BY v.ViolationDate, v.ViolationID
$$;

-- The work orders of the period by category, counted by status (MaintenanceStatuses: 0 open, 1 closed, 2 monitored,
-- 3 service request; an open one past its deadline is past due).
CREATE OR REPLACE FUNCTION BoardPacket_GetMaintenanceCategoryBreakdown(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp,
  p_UserID integer, p_DateFromOption integer)
RETURNS TABLE (CategoryName varchar, CategoryCount integer, OpenCount integer, ClosedCount integer, PastDueCount integer,
  MonitoredCount integer, ServiceRequestCount integer, OtherStatusCount integer)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(k.CategoryName, 'Uncategorized')::varchar, count(*)::integer,
         count(*) FILTER (WHERE m.Status = 0 AND NOT coalesce(m.DeadlineDate < LOCALTIMESTAMP, false))::integer,
         count(*) FILTER (WHERE m.Status = 1)::integer,
         count(*) FILTER (WHERE m.Status = 0 AND coalesce(m.DeadlineDate < LOCALTIMESTAMP, false))::integer,
         count(*) FILTER (WHERE m.Status = 2)::integer, count(*) FILTER (WHERE m.Status = 3)::integer,
         count(*) FILTER (WHERE m.Status > 3)::integer
  FROM MaintenanceProblems m LEFT JOIN KBCategories k ON k.KBCatID = m.KBCatID
  WHERE m.ClientID = $1 AND NOT m.IsDeleted AND m.ProblemDate BETWEEN $2 AND $3
  GROUP BY 1 ORDER BY 2 DESC, 1
$$;

CREATE OR REPLACE FUNCTION BoardPacket_GetMaintenanceDetail(p_ClientID integer, p_UserID integer, p_StartDate timestamp,
  p_EndDate timestamp, p_DateFromOption integer)
RETURNS TABLE (ProblemID integer, WorkOrderNumber varchar, Opened timestamp, Category varchar, Location varchar, Status varchar, ProblemStatusText varchar)
LANGUAGE sql STABLE AS $$
  SELECT m.ProblemID, coalesce(m.WorkOrderNumber, m.ProblemID::text)::varchar, m.ProblemDate, k.CategoryName::varchar,
         coalesce(nullif(m.JobLocation, ''), trim(coalesce(u.UnitNumber, '') || ' ' || coalesce(u.Address1, '')))::varchar,
         (CASE m.Status WHEN 0 THEN 'Open' WHEN 1 THEN 'Closed' WHEN 2 THEN 'Monitored' WHEN 3 THEN 'Service Request' ELSE 'Other' END)::varchar,
         ps.Status::varchar
  FROM MaintenanceProblems m LEFT JOIN KBCategories k ON k.KBCatID = m.KBCatID
    LEFT JOIN ProblemStatuses ps ON ps.StatusID = m.ProblemStatusID
    LEFT JOIN Units u ON u.UnitID = m.RefID AND m.RefType = 3
  WHERE m.ClientID = $1 AND NOT m.IsDeleted AND m.ProblemDate BETWEEN $3 AND $4
  ORDER BY m.ProblemDate, m.ProblemID
$$;

-- The architectural applications started in the period by process, counted by primary status
-- (PrimaryArchitecturalStatuses: -2 approved, -3 rejected, any other in process).
CREATE OR REPLACE FUNCTION BoardPacket_GetArchitecturalCategoryBreakdown(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp,
  p_UserID integer, p_DateFromOption integer)
RETURNS TABLE (CategoryName varchar, CategoryCount integer, ApprovedCount integer, InProcessCount integer, RejectedCount integer)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(p.Name, 'Architectural Request')::varchar, count(*)::integer, count(*) FILTER (WHERE a.PrimaryStatus = -2)::integer,
         count(*) FILTER (WHERE coalesce(a.PrimaryStatus, 0) NOT IN (-2, -3))::integer, count(*) FILTER (WHERE a.PrimaryStatus = -3)::integer
  FROM ArchitecturalItems a LEFT JOIN Arc_Processes p ON p.ProcessID = a.ProcessID
  WHERE a.ClientID = $1 AND NOT a.IsDeleted AND a.ProcessStartDate BETWEEN $2 AND $3
  GROUP BY 1 ORDER BY 2 DESC, 1
$$;

CREATE OR REPLACE FUNCTION BoardPacket_GetArchitecturalDetail(p_ClientID integer, p_UserID integer, p_StartDate timestamp,
  p_EndDate timestamp, p_DateFromOption integer)
RETURNS TABLE (ArchitecturalID integer, ApplicationNumber varchar, Submitted timestamp, Type varchar, Location varchar, Status varchar, Notes text)
LANGUAGE sql STABLE AS $$
  SELECT a.ArchitecturalID, a.ArchitecturalID::varchar, a.ProcessStartDate, p.Name::varchar,
         trim(coalesce(u.UnitNumber, '') || ' ' || coalesce(u.Address1, ''))::varchar,
         coalesce(s.StatusText, CASE a.PrimaryStatus WHEN -2 THEN 'Approved' WHEN -3 THEN 'Rejected' ELSE 'In Process' END)::varchar, NULL::text
  FROM ArchitecturalItems a LEFT JOIN Arc_Processes p ON p.ProcessID = a.ProcessID LEFT JOIN Arc_Stages s ON s.StageID = a.StageID
    LEFT JOIN Units u ON u.UnitID = a.UnitID
  WHERE a.ClientID = $1 AND NOT a.IsDeleted AND a.ProcessStartDate BETWEEN $3 AND $4
  ORDER BY a.ProcessStartDate, a.ArchitecturalID
$$;

-- The client's invoices of the period counted by where they stand in the approval workflow.
CREATE OR REPLACE FUNCTION BoardPacket_GetInvoiceStatusSummary(p_ClientID integer, p_UserID integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (StatusText varchar, StatusCount integer)
LANGUAGE sql STABLE AS $$
  SELECT st::varchar, count(*)::integer FROM (
    SELECT CASE WHEN coalesce(i.Voided, false) THEN 'Voided'
                WHEN coalesce(i.Rejected, false) THEN 'Rejected'
                WHEN coalesce(i.OnHold, false) THEN 'On Hold'
                WHEN i.PaymentDate IS NOT NULL THEN 'Paid'
                WHEN coalesce(i.ReadyToPay, false) THEN 'Ready to Pay'
                WHEN coalesce(i.APApproved, false) THEN 'Awaiting Payment'
                WHEN coalesce(i.BoardApproved, false) THEN 'Awaiting AP Approval'
                WHEN coalesce(i.MgrApproved, false) THEN 'Awaiting Board Approval'
                WHEN coalesce(i.Validated, false) THEN 'Awaiting Manager Approval'
                ELSE 'Awaiting Validation' END AS st
    FROM Invoices i WHERE i.ClientID = $1 AND NOT coalesce(i.IsDeleted, false) AND i.InvoiceDate BETWEEN $3 AND $4) x
  GROUP BY st ORDER BY 2 DESC, 1
$$;

-- ===== The homeowner reports (089): one row an account and its primary contact =====
-- Bits sent in an EXEC text arrive as 1/0: such parameters are integers here.

-- A homeowner account with its home, its primary contact (with mailing address, e-mail, phone), its
-- balance and last payment: the columns the homeowner reports and the user report definitions read.
CREATE OR REPLACE VIEW rpt_homeowner_rows AS
  SELECT ua.ClientID, c.ClientCode, c.ClientName, c.AccountNumbersRun, u.GroupID, g.GroupName, g.GroupCode,
         ua.UnitID, ua.UnitAccountID, ua.AccountNumber, ua.PriorAccountNumber, ua.OfficialDeedNames, ua.IsCurrent, ua.StartDate, ua.EndDate,
         0 AS TAcctID, NULL::varchar AS TAcctName,
         ct.ContactID, ct.DisplayName, coalesce(ct.FirstName1, ct.FirstName) AS FirstName, coalesce(ct.LastName1, ct.LastName) AS LastName,
         coalesce(ct.FirstName1, ct.FirstName) AS FirstName1, coalesce(ct.LastName1, ct.LastName) AS LastName1, ct.FirstName2, ct.LastName2,
         ct.Entity, ct.InCareOf, coalesce(ct.Email1, ct.Email) AS Email, coalesce(ct.OptOut, false) AS OptOut, ct.DOB1 AS BirthDate, ct.DOB2 AS BirthDate2,
         (SELECT p.Number FROM LinkPhone lp JOIN Phones p ON p.PhoneID = lp.PhoneID AND NOT p.IsDeleted
           WHERE lp.RefType = 24 AND lp.RefID = ct.ContactID ORDER BY p.IsPrimary DESC, p.PhoneID LIMIT 1) AS Phone,
         coalesce(l.IsOwner, true) AS IsOwner, coalesce(l.IsOccupant, false) AS IsOccupant, coalesce(l.IsRenter, false) AS IsRenter,
         coalesce(l.IsPrimary, true) AS IsPrimary, ct.DisplayName AS PrimaryOwner,
         CASE WHEN coalesce(ct.SameAsUnit, true) THEN u.Address1 ELSE ct.Address1 END AS MailingAddress1,
         CASE WHEN coalesce(ct.SameAsUnit, true) THEN u.Address2 ELSE ct.Address2 END AS MailingAddress2,
         CASE WHEN coalesce(ct.SameAsUnit, true) THEN u.UnitNumber ELSE ct.UnitNumber END AS MailingAddressUnitNumber,
         CASE WHEN coalesce(ct.SameAsUnit, true) THEN u.City ELSE ct.City END AS MailingCity,
         CASE WHEN coalesce(ct.SameAsUnit, true) THEN u.State ELSE ct.State END AS MailingState,
         CASE WHEN coalesce(ct.SameAsUnit, true) THEN u.ZipCode ELSE ct.ZipCode END AS MailingZipCode,
         CASE WHEN coalesce(ct.SameAsUnit, true) THEN u.Country ELSE ct.Country END AS MailingCountry,
         u.UnitNumber, u.LotNumber, u.Block, u.Address1, u.Address2, u.City, u.State, u.ZipCode, u.Country, u.ParcelNumber, u.FilingNumber,
         u.AnnexDate, u.DistrictNumber, u.DriveOrder, ua.NextDuesAmount, u.ParkingSpaces, u.BillableSQFT, u.PercentOwnership, coalesce(u.Vacant, false) AS Vacant,
         u.VacancyChangeDate, u.RequiredWorkingCapital, u.WorkingCapitalBalance, coalesce(u.IsHOARental, false) AS IsHOARental,
         EXISTS (SELECT 1 FROM LinkContactToUnitAccount r WHERE r.UnitAccountID = ua.UnitAccountID AND r.IsRenter AND NOT r.IsDeleted) AS HasRenter,
         ua_balance(ua.UnitAccountID) AS Balance, ua_balance(ua.UnitAccountID) AS CurrentAccountBalance,
         (SELECT t.PostingDate FROM ARTransactions t WHERE t.UnitAccountID = ua.UnitAccountID AND NOT t.IsDeleted AND t.Amount < 0 ORDER BY t.PostingDate DESC LIMIT 1) AS LastPaymentDate,
         (SELECT -t.Amount FROM ARTransactions t WHERE t.UnitAccountID = ua.UnitAccountID AND NOT t.IsDeleted AND t.Amount < 0 ORDER BY t.PostingDate DESC LIMIT 1) AS LastPaymentAmount,
         CASE WHEN ua.IsCurrent THEN 'Current' ELSE 'Prior' END AS Status, ast.AlternateStatus,
         lg.UserName, lg.Password
  FROM UnitAccounts ua JOIN Units u ON u.UnitID = ua.UnitID AND NOT u.IsDeleted
    JOIN Clients c ON c.ClientID = ua.ClientID
    LEFT JOIN Groups g ON g.GroupID = u.GroupID
    LEFT JOIN LATERAL (SELECT * FROM LinkContactToUnitAccount x WHERE x.UnitAccountID = ua.UnitAccountID AND NOT x.IsDeleted
                       ORDER BY x.IsPrimary DESC, x.IsOwner DESC, x.UnitAccountContactID LIMIT 1) l ON true
    LEFT JOIN Contacts ct ON ct.ContactID = l.ContactID
    LEFT JOIN AlternateStatuses ast ON ast.AlternateStatusID = ua.AlternateStatusID
    LEFT JOIN Logins lg ON lg.LoginID = ct.LoginID1 AND NOT lg.IsDeleted
  WHERE NOT ua.IsDeleted;

-- HomeownerReport: "EXEC [LoadHomeownerReportData] <ClientID>, <OverridePhoneEmail 1/0>" -> the client's accounts.
CREATE OR REPLACE FUNCTION LoadHomeownerReportData(p_ClientID integer, p_OverridePhoneEmail integer) RETURNS SETOF rpt_homeowner_rows
LANGUAGE sql STABLE AS $$
  SELECT * FROM rpt_homeowner_rows r WHERE r.ClientID = $1 ORDER BY r.LotNumber, r.UnitNumber, r.IsCurrent DESC, r.StartDate
$$;

-- HomeOwnerResaleReport: "RPT_LoadHomeownerResaleReportData" (ClientID, StartDate, EndDate, UseProcessDateInstead) -> the
-- accounts of the client that began (changed hands) in the period.
CREATE OR REPLACE FUNCTION RPT_LoadHomeownerResaleReportData(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp,
  p_UseProcessDateInstead boolean) RETURNS SETOF rpt_homeowner_rows
LANGUAGE sql STABLE AS $$
  SELECT r.* FROM rpt_homeowner_rows r JOIN UnitAccounts ua ON ua.UnitAccountID = r.UnitAccountID
  WHERE r.ClientID = $1 AND CASE WHEN coalesce($4, false) THEN coalesce(ua.LastModified, r.StartDate) ELSE r.StartDate END BETWEEN $2 AND $3
  ORDER BY r.StartDate, r.LotNumber, r.UnitNumber
$$;

-- ContactBasedReport: "EXEC [LoadContactHomeownerReportData] <ClientID>" -> every contact of the client's accounts.
DROP FUNCTION IF EXISTS LoadContactHomeownerReportData(integer);
CREATE OR REPLACE FUNCTION LoadContactHomeownerReportData(p_ClientID integer)
RETURNS TABLE (ContactID integer, UnitAccountID integer, UnitID integer, AccountNumber varchar, DisplayName varchar, Email varchar,
  PrimaryPhone varchar, IsCurrent boolean, IsOwner boolean, IsRenter boolean, IsOccupant boolean, IsPrimary boolean,
  UnitNumber varchar, LotNumber integer, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar, Country varchar)
LANGUAGE sql STABLE AS $$
  SELECT cr.ContactID, cr.UnitAccountID, cr.UnitID, ua.AccountNumber::varchar, cr.DisplayName::varchar, cr.Email1::varchar, cr.PrimaryPhone::varchar,
         cr.IsCurrent, coalesce(cr.IsOwner, false), coalesce(cr.Renter, false), coalesce(cr.IsOccupant, false), coalesce(cr.IsPrimary, false),
         u.UnitNumber::varchar, u.LotNumber, u.Address1::varchar, u.Address2::varchar, u.City::varchar, u.State::varchar, u.ZipCode::varchar,
         u.Country::varchar
  FROM contact_rows cr JOIN UnitAccounts ua ON ua.UnitAccountID = cr.UnitAccountID JOIN Units u ON u.UnitID = cr.UnitID
  WHERE cr.ClientID = $1 ORDER BY u.LotNumber, u.UnitNumber, cr.IsPrimary DESC, cr.DisplayName
$$;

-- ===== Owner ledgers (OwnerLedgerOutput) =====

-- "EXEC [LoadAllClientARTransactionsForLedgers] <ClientID>" -> every AR transaction of the client's accounts.
CREATE OR REPLACE FUNCTION LoadAllClientARTransactionsForLedgers(p_ClientID integer)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, TAcctID integer, PostingDate timestamp, PostingCode varchar,
  Description varchar, RefNumber varchar, Amount numeric)
LANGUAGE sql STABLE AS $$
  SELECT t.ARTransactionID, t.UnitAccountID, t.TAcctID, t.PostingDate, pc.PostingCode::varchar,
         coalesce(nullif(t.Description, ''), pc.LineItemDescription)::varchar, t.RefNumber::varchar, t.Amount
  FROM ARTransactions t JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID
    LEFT JOIN PostingCodes pc ON pc.PostingCodeID = t.PostingCodeID
  WHERE ua.ClientID = $1 AND NOT t.IsDeleted ORDER BY t.UnitAccountID, t.PostingDate, t.ARTransactionID
$$;

-- "EXEC [LoadUnitAccountBalancesForLedgersByClient] <ClientID>, <EndDate>, <TAcctID>, <CombineTAccts 1/0>" -> each
-- account of the client with each of its transaction accounts (TAcctID 0: all the client's), its home, its primary
-- contact's mailing address and its balance at the end date (all transaction accounts together when combined).
CREATE OR REPLACE FUNCTION LoadUnitAccountBalancesForLedgersByClient(p_ClientID integer, p_EndDate timestamp, p_TAcctID integer, p_CombineTAccts integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, TAcctID integer, TAcctName varchar, IsCurrent boolean, DisplayName varchar,
  FirstName1 varchar, LastName1 varchar, Address1 varchar, Address2 varchar, City varchar, State varchar, ZipCode varchar, UnitNumber varchar,
  UnitAddress1 varchar, UnitAddress2 varchar, UnitCity varchar, UnitState varchar, UnitZipCode varchar, UnitUnitNumber varchar,
  UnitLotNumber integer, Balance numeric)
LANGUAGE sql STABLE AS $$
  SELECT r.UnitAccountID, r.AccountNumber::varchar, l.TAcctID, ta.TAcctName::varchar, r.IsCurrent, r.DisplayName::varchar,
         r.FirstName1::varchar, r.LastName1::varchar, r.MailingAddress1::varchar, r.MailingAddress2::varchar, r.MailingCity::varchar,
         r.MailingState::varchar, r.MailingZipCode::varchar, r.MailingAddressUnitNumber::varchar,
         r.Address1::varchar, r.Address2::varchar, r.City::varchar, r.State::varchar, r.ZipCode::varchar, r.UnitNumber::varchar, r.LotNumber,
         ua_balance(r.UnitAccountID, $2 + interval '1 day', CASE WHEN coalesce($4, 0) <> 0 THEN NULL ELSE l.TAcctID END)
  FROM rpt_homeowner_rows r JOIN LinkClientToTransactionAccount l ON l.ClientID = r.ClientID AND NOT coalesce(l.IsDeleted, false)
    JOIN TransactionAccounts ta ON ta.TAcctID = l.TAcctID
  WHERE r.ClientID = $1 AND (coalesce($3, 0) = 0 OR l.TAcctID = $3)
  ORDER BY r.AccountNumber, l.TAcctID
$$;

-- ===== Commitments (clsCommitments) and other lists of all associations =====

-- ClientLockboxReport: "EXEC [GetLockboxCodeReportData]" -> each client's lockbox codes (of its lockbox posting codes).
CREATE OR REPLACE FUNCTION GetLockboxCodeReportData()
RETURNS TABLE (ClientID integer, ClientName varchar, ClientCode varchar, LockboxCode varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, c.ClientCode::varchar, pc.LockboxCode::varchar
  FROM Clients c JOIN PostingCodes pc ON pc.ClientID = c.ClientID AND NOT coalesce(pc.IsDeleted, false)
    AND coalesce(pc.LockboxCode, '') <> ''
  WHERE NOT c.IsDeleted ORDER BY c.ClientName, pc.LockboxCode
$$;

-- ClientClosingReport: "EXEC [RPT_ClosingPeriods]" -> each client with each of its closings (ClosingType 0 AR,
-- 1 AP, 2 GL; a client with none has one row with no type).
CREATE OR REPLACE FUNCTION RPT_ClosingPeriods()
RETURNS TABLE (ClientID integer, ClientName varchar, ClientCode varchar, ClosingType integer, ClosingDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, c.ClientCode::varchar, cc.ClosingType, cc.ClosingDate
  FROM Clients c LEFT JOIN ClientClosings cc ON cc.ClientID = c.ClientID AND NOT coalesce(cc.IsDeleted, false)
  WHERE NOT c.IsDeleted ORDER BY c.ClientName, c.ClientID, cc.ClosingType, cc.ClosingDate
$$;

-- ActiveClientUnitCountReport: "RPT_ActiveClientUnitCountData" (UserID) -> each client with its count of homes.
CREATE OR REPLACE FUNCTION RPT_ActiveClientUnitCountData(p_UserID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, Active varchar, IsTrainingClient boolean, UnitCount integer)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, coalesce(c.Active, CASE WHEN coalesce(c.InActive, false) THEN 'No' ELSE 'Yes' END)::varchar,
         coalesce(c.IsTrainingClient, false),
         (SELECT count(*)::integer FROM Units u WHERE u.ClientID = c.ClientID AND NOT u.IsDeleted AND NOT coalesce(u.InActive, false))
  FROM Clients c WHERE NOT c.IsDeleted ORDER BY c.ClientName
$$;

-- HomeApprovedBudgetsReport: "EXEC [RPT_GetApprovedBudgetsByYear] <Year>" -> each client with its approved budget of the year.
CREATE OR REPLACE FUNCTION RPT_GetApprovedBudgetsByYear(p_Year integer)
RETURNS TABLE (ClientID integer, ClientName varchar, BudgetName varchar, HasBudget boolean)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, b.Name::varchar, b.BudgetID IS NOT NULL
  FROM Clients c LEFT JOIN LATERAL (SELECT * FROM Budgets x WHERE x.ClientID = c.ClientID AND x.Year = $1 AND x.Approved AND NOT x.IsDeleted
                                    ORDER BY x.BudgetID DESC LIMIT 1) b ON true
  WHERE NOT c.IsDeleted ORDER BY c.ClientName
$$;

-- ===== Reports of homes and their people (pets, vehicles, contacts, keys, photos) =====

-- UnitReport: "EXEC [LoadUnitReportData] <ClientID>" -> the client's homes with their current account.
CREATE OR REPLACE FUNCTION LoadUnitReportData(p_ClientID integer) RETURNS SETOF rpt_homeowner_rows
LANGUAGE sql STABLE AS $$
  SELECT * FROM rpt_homeowner_rows r WHERE r.ClientID = $1 AND r.IsCurrent ORDER BY r.LotNumber, r.UnitNumber
$$;

-- PetReport: "EXEC GetPetData <ClientID>" -> the pets of the client's homes' contacts.
CREATE OR REPLACE FUNCTION GetPetData(p_ClientID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, Owner varchar, UnitNumber varchar, Address1 varchar, AccountNumber varchar,
  Type varchar, Name varchar, Breed varchar, Size varchar, LicenseNumber varchar, Notes text)
LANGUAGE sql STABLE AS $$
  SELECT r.ClientID, r.ClientName::varchar, r.DisplayName::varchar, coalesce(nullif(r.UnitNumber, ''), r.Address1)::varchar, r.Address1::varchar,
         r.AccountNumber::varchar, p.Type::varchar, p.Name::varchar, p.Breed::varchar, p.Size::varchar, p.LicenseNumber::varchar, p.Notes::text
  FROM Pets p JOIN contact_rows cr ON cr.ContactID = p.ContactID JOIN rpt_homeowner_rows r ON r.UnitAccountID = cr.UnitAccountID
  WHERE r.ClientID = $1 AND NOT p.IsDeleted AND r.IsCurrent ORDER BY r.LotNumber, r.UnitNumber, p.Name
$$;

-- OwnerRosterReport, VehicleReport: "EXEC GetVehicleReportData <ClientID>" -> the vehicles of the client's current accounts.
CREATE OR REPLACE FUNCTION GetVehicleReportData(p_ClientID integer)
RETURNS TABLE (VehicleID integer, UnitID integer, UnitNumber varchar, Address1 varchar, DisplayName varchar, IsOwner boolean,
  PrimaryUserName varchar, ParkingSpace varchar, Vehicle varchar, Make varchar, Model varchar, Year varchar, Color varchar,
  License varchar, Sticker varchar)
LANGUAGE sql STABLE AS $$
  SELECT v.VehicleID, r.UnitID, coalesce(nullif(r.UnitNumber, ''), r.Address1)::varchar, r.Address1::varchar, r.DisplayName::varchar, r.IsOwner,
         v.PrimaryUserName::varchar, v.ParkingSpace::varchar, trim(concat_ws(' ', v.Year, v.Color, v.Make, v.Model))::varchar,
         v.Make::varchar, v.Model::varchar, v.Year::varchar, v.Color::varchar, v.License::varchar, v.Sticker::varchar
  FROM Vehicles v JOIN rpt_homeowner_rows r ON r.UnitAccountID = v.UnitAccountID
  WHERE r.ClientID = $1 AND NOT v.IsDeleted AND r.IsCurrent ORDER BY r.LotNumber, r.UnitNumber, v.VehicleID
$$;

-- OwnerRosterReport: "EXEC [RPT_GetOwnerRosterReportData] <ClientID>, <EndDate>" -> each home with its owner and its renter
-- as of the date (addresses, e-mail, first phone).
CREATE OR REPLACE FUNCTION RPT_GetOwnerRosterReportData(p_ClientID integer, p_EndDate timestamp)
RETURNS TABLE (UnitID integer, UnitUnitNumber varchar, IsRenter boolean,
  OwnerDisplayName varchar, OwnerAddress1 varchar, OwnerAddress2 varchar, OwnerCity varchar, OwnerState varchar, OwnerZipCode varchar,
  OwnerEmail varchar, OwnerAreaCode varchar, OwnerPhone varchar, OwnerExt varchar, OwnerPhoneType varchar,
  RenterDisplayName varchar, RenterAddress1 varchar, RenterAddress2 varchar, RenterCity varchar, RenterState varchar, RenterZipCode varchar,
  RenterAreaCode varchar, RenterPhone varchar, RenterExt varchar, RenterPhoneType varchar)
LANGUAGE sql STABLE AS $$
  SELECT r.UnitID, coalesce(nullif(r.UnitNumber, ''), r.Address1)::varchar, rt.ContactID IS NOT NULL,
         r.DisplayName::varchar, r.MailingAddress1::varchar, r.MailingAddress2::varchar, r.MailingCity::varchar, r.MailingState::varchar,
         r.MailingZipCode::varchar, r.Email::varchar, op.AreaCode::varchar, op.Number::varchar, op.Extension::varchar, op.PhoneType::varchar,
         rt.DisplayName::varchar, rt.Address1::varchar, rt.Address2::varchar, rt.City::varchar, rt.State::varchar, rt.ZipCode::varchar,
         rp.AreaCode::varchar, rp.Number::varchar, rp.Extension::varchar, rp.PhoneType::varchar
  FROM rpt_homeowner_rows r
    LEFT JOIN LATERAL (SELECT p.AreaCode, p.Number, p.Extension, pt.PhoneType FROM LinkPhone lp JOIN Phones p ON p.PhoneID = lp.PhoneID AND NOT p.IsDeleted
                       LEFT JOIN PhoneTypes pt ON pt.PhoneTypeID = p.PhoneTypeID
                       WHERE lp.RefType = 24 AND lp.RefID = r.ContactID ORDER BY p.IsPrimary DESC, p.PhoneID LIMIT 1) op ON true
    LEFT JOIN LATERAL (SELECT c.* FROM LinkContactToUnitAccount l JOIN Contacts c ON c.ContactID = l.ContactID AND NOT c.IsDeleted
                       WHERE l.UnitAccountID = r.UnitAccountID AND l.IsRenter AND NOT l.IsDeleted
                         AND (l.RentalEndDate IS NULL OR l.RentalEndDate >= $2) ORDER BY l.UnitAccountContactID LIMIT 1) rt ON true
    LEFT JOIN LATERAL (SELECT p.AreaCode, p.Number, p.Extension, pt.PhoneType FROM LinkPhone lp JOIN Phones p ON p.PhoneID = lp.PhoneID AND NOT p.IsDeleted
                       LEFT JOIN PhoneTypes pt ON pt.PhoneTypeID = p.PhoneTypeID
                       WHERE lp.RefType = 24 AND lp.RefID = rt.ContactID ORDER BY p.IsPrimary DESC, p.PhoneID LIMIT 1) rp ON true
  WHERE r.ClientID = $1 AND r.StartDate <= $2 AND (r.EndDate IS NULL OR r.EndDate >= $2 OR r.IsCurrent)
  ORDER BY r.LotNumber, r.UnitNumber
$$;

-- EmergencyContactReport: "EXEC [LoadEmergencyContactReportData] <ClientID>" -> the emergency contacts of the current accounts.
CREATE OR REPLACE FUNCTION LoadEmergencyContactReportData(p_ClientID integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, UnitNumber varchar, Address1 varchar, Name varchar, Relationship varchar,
  PrimaryPhone varchar, SecondaryPhone varchar, Email varchar)
LANGUAGE sql STABLE AS $$
  SELECT r.UnitAccountID, r.AccountNumber::varchar, coalesce(nullif(r.UnitNumber, ''), r.Address1)::varchar, r.Address1::varchar, e.Name::varchar,
         e.Relationship::varchar, e.PrimaryPhone::varchar, e.SecondaryPhone::varchar, e.Email::varchar
  FROM EmergencyContacts e JOIN rpt_homeowner_rows r ON r.UnitAccountID = e.UnitAccountID
  WHERE r.ClientID = $1 AND NOT e.IsDeleted AND r.IsCurrent ORDER BY r.LotNumber, r.UnitNumber, e.DisplayOrder
$$;

-- ParkingReport: "EXEC [LoadParkingReportData] <ClientID>" -> each current home's parking spaces, owner and renter with phones.
CREATE OR REPLACE FUNCTION LoadParkingReportData(p_ClientID integer)
RETURNS TABLE (UnitID integer, UnitNumber varchar, ParkingSpaces varchar, DisplayName varchar, HomePhone varchar, CellPhone varchar,
  RenterDisplayName varchar, RenterHomePhone varchar, RenterCellPhone varchar)
LANGUAGE sql STABLE AS $$
  SELECT o.UnitID, o.UnitUnitNumber, u.ParkingSpaces::varchar, o.OwnerDisplayName, o.OwnerPhone,
         (SELECT p.Number FROM LinkPhone lp JOIN Phones p ON p.PhoneID = lp.PhoneID AND NOT p.IsDeleted JOIN PhoneTypes pt ON pt.PhoneTypeID = p.PhoneTypeID
          WHERE lp.RefType = 24 AND lp.RefID = r.ContactID AND pt.PhoneType ILIKE '%cell%' LIMIT 1)::varchar,
         o.RenterDisplayName, o.RenterPhone, NULL::varchar
  FROM RPT_GetOwnerRosterReportData($1, LOCALTIMESTAMP) o JOIN Units u ON u.UnitID = o.UnitID
    JOIN rpt_homeowner_rows r ON r.UnitID = o.UnitID AND r.IsCurrent
$$;

-- PassBadgeKeyReport: "EXEC [GetPassBadgeKeyReportDataByType] <ClientID>, <TypeID>" -> the passes, badges and keys of that
-- type (0: all) issued for the client's accounts.
CREATE OR REPLACE FUNCTION GetPassBadgeKeyReportDataByType(p_ClientID integer, p_TypeID integer)
RETURNS TABLE (PBKID integer, UnitID integer, Address varchar, LotNumber integer, IsCurrent boolean, PrimaryOwner varchar, PBKType varchar,
  SerialNumber varchar, IssuedTo varchar, IsOwner boolean, IssuedDate timestamp, Expires timestamp)
LANGUAGE sql STABLE AS $$
  SELECT k.PBKID, r.UnitID, trim(concat_ws(' ', r.UnitNumber, r.Address1))::varchar, r.LotNumber, r.IsCurrent, r.DisplayName::varchar,
         t.TypeName::varchar, k.SerialNumber::varchar, k.IssuedTo::varchar, coalesce(k.IssuedTo = r.DisplayName, false), k.IssuedDate, k.Expires
  FROM PassBadgeKeys k JOIN rpt_homeowner_rows r ON r.UnitAccountID = k.UnitAccountID
    LEFT JOIN PassBadgeKeyTypes t ON t.TypeID = k.Type
  WHERE r.ClientID = $1 AND NOT k.IsDeleted AND (coalesce($2, 0) = 0 OR k.Type = $2)
  ORDER BY r.LotNumber, r.UnitNumber, r.UnitID, k.PBKID
$$;

-- DriveOrderList: "EXEC LoadDriveOrderData <GroupID>" -> the group's homes in drive order with their owner and whether
-- they have open violations (Compliance) or open work orders (Maintenance).
CREATE OR REPLACE FUNCTION LoadDriveOrderData(p_GroupID integer)
RETURNS TABLE (UnitID integer, DriveOrder integer, LotNumber integer, Address varchar, DisplayName varchar, Compliance integer, Maintenance integer)
LANGUAGE sql STABLE AS $$
  SELECT u.UnitID, u.DriveOrder, u.LotNumber, trim(concat_ws(' ', u.UnitNumber, u.Address1))::varchar, r.DisplayName::varchar,
         (SELECT count(*)::integer FROM Violations v WHERE v.UnitID = u.UnitID AND NOT v.IsDeleted AND v.Status NOT IN (1, 3)),
         (SELECT count(*)::integer FROM MaintenanceProblems m WHERE m.RefType = 3 AND m.RefID = u.UnitID AND NOT m.IsDeleted AND m.Status <> 1)
  FROM Units u LEFT JOIN rpt_homeowner_rows r ON r.UnitID = u.UnitID AND r.IsCurrent
  WHERE u.GroupID = $1 AND NOT u.IsDeleted ORDER BY u.DriveOrder, u.LotNumber, u.UnitNumber
$$;

-- UnitPhotoReport: "EXEC [RPT_UnitPhotoReport] <ClientID>, <ShowAllUnits 1/0>" -> the client's homes with their count of photos
-- (only those with photos unless all are asked for).
CREATE OR REPLACE FUNCTION RPT_UnitPhotoReport(p_ClientID integer, p_ShowAllUnits integer)
RETURNS TABLE (UnitID integer, UnitNumber varchar, LotNumber integer, Address1 varchar, Address2 varchar, Count integer)
LANGUAGE sql STABLE AS $$
  SELECT * FROM (
    SELECT u.UnitID, u.UnitNumber::varchar, u.LotNumber, u.Address1::varchar, u.Address2::varchar,
           (SELECT count(*)::integer FROM PicRecs p WHERE p.RefType = 3 AND p.RefID = u.UnitID AND NOT p.IsDeleted) AS Count
    FROM Units u WHERE u.ClientID = $1 AND NOT u.IsDeleted) x
  WHERE coalesce($2, 0) <> 0 OR x.Count > 0 ORDER BY x.LotNumber, x.UnitNumber
$$;

-- ===== ACH reports =====

-- ACHReport: "EXEC [GetACHReportData] <ClientID>, <Recurring>, <Manual>, <OneTime>, <Active>, <Inactive> (1/0), <UserID>" -> the
-- client's ACH payment plans of the kinds asked for, with the bank account of their definition.
CREATE OR REPLACE FUNCTION GetACHReportData(p_ClientID integer, p_Recurring integer, p_Manual integer, p_OneTime integer,
  p_Active integer, p_Inactive integer, p_UserID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, UnitAccountID integer, AccountNumber varchar, IsCurrent boolean, Name varchar,
  PlanName varchar, Address1 varchar, RoutingNumber varchar, BankAccountNumber varchar, StartDate timestamp, EndDate timestamp,
  Recurring boolean, Manual boolean, OneTime boolean, Active boolean)
LANGUAGE sql STABLE AS $$
  SELECT r.ClientID, r.ClientName::varchar, r.UnitAccountID, r.AccountNumber::varchar, r.IsCurrent, coalesce(d.Name, r.DisplayName)::varchar,
         p.Name::varchar, trim(concat_ws(' ', r.UnitNumber, r.Address1))::varchar, d.RoutingNumber::varchar, d.AccountNumber::varchar,
         p.StartDate, p.EndDate, coalesce(p.PaymentPlanType, 0) = 0 AND NOT coalesce(p.IsManual, false), coalesce(p.IsManual, false),
         coalesce(p.PaymentPlanType, 0) = 1, coalesce(p.IsActive, false)
  FROM ACHPaymentPlans p JOIN ACHDefinitions d ON d.ACHDefinitionID = p.ACHDefinitionID
    JOIN rpt_homeowner_rows r ON r.UnitAccountID = p.UnitAccountID
  WHERE r.ClientID = $1 AND NOT p.IsDeleted
    AND ((coalesce($2, 0) <> 0 AND coalesce(p.PaymentPlanType, 0) = 0 AND NOT coalesce(p.IsManual, false))
      OR (coalesce($3, 0) <> 0 AND coalesce(p.IsManual, false)) OR (coalesce($4, 0) <> 0 AND coalesce(p.PaymentPlanType, 0) = 1))
    AND ((coalesce($5, 0) <> 0 AND coalesce(p.IsActive, false)) OR (coalesce($6, 0) <> 0 AND NOT coalesce(p.IsActive, false)))
  ORDER BY r.AccountNumber, p.StartDate
$$;

-- AchAndCynoViaScheduledPaymentReport: "EXEC [GetHomeOwnersRecurringACHByClient] <ClientID>, <IncludeInactiveOwners>" -> the
-- client's accounts with an active recurring ACH plan (prior owners' too when asked).
CREATE OR REPLACE FUNCTION GetHomeOwnersRecurringACHByClient(p_ClientID integer, p_IncludeInactiveOwners integer)
RETURNS TABLE (ClientID integer, ClientName varchar, UnitAccountID integer, AccountNumber varchar, HomeownerName varchar, IsCurrent boolean, EndDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT r.ClientID, r.ClientName::varchar, r.UnitAccountID, r.AccountNumber::varchar, r.DisplayName::varchar, r.IsCurrent, r.EndDate
  FROM ACHPaymentPlans p JOIN rpt_homeowner_rows r ON r.UnitAccountID = p.UnitAccountID
  WHERE r.ClientID = $1 AND NOT p.IsDeleted AND coalesce(p.IsActive, false) AND (r.IsCurrent OR coalesce($2, 0) <> 0)
  ORDER BY 4
$$;

-- ACHPendingPaymentReport: "EXEC [GetPendingACHBatchReport] <ACHBatchID>" -> the homeowner payments of the batch.
CREATE OR REPLACE FUNCTION GetPendingACHBatchReport(p_ACHBatchID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, AccountNumber varchar, PriorAccountNumber varchar, LotNumber integer, UnitNumber varchar,
  DisplayName varchar, Address1 varchar, RoutingNumber varchar, BankAccountNumber varchar, PostingDate timestamp, Amount numeric)
LANGUAGE sql STABLE AS $$
  SELECT r.ClientID, r.ClientName::varchar, r.AccountNumber::varchar, r.PriorAccountNumber::varchar, r.LotNumber, r.UnitNumber::varchar,
         r.DisplayName::varchar, r.Address1::varchar, d.RoutingNumber::varchar, d.AccountNumber::varchar, b.PostingDate, b.Amount
  FROM ACHBatchPayments b JOIN rpt_homeowner_rows r ON r.UnitAccountID = b.UnitAccountID
    LEFT JOIN ACHDefinitions d ON d.ACHDefinitionID = b.ACHDefinitionID
  WHERE b.ACHBatchID = $1 AND NOT b.IsDeleted ORDER BY r.ClientName, r.ClientID, r.AccountNumber
$$;

-- OutgoingACHPendingPaymentReport: "EXEC [GetPendingOutgoingACHBatchReport] <ACHBatchID>" -> the payments to payees of the batch.
CREATE OR REPLACE FUNCTION GetPendingOutgoingACHBatchReport(p_ACHBatchID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, PayeeName varchar, PostingDate timestamp, Amount numeric)
LANGUAGE sql STABLE AS $$
  SELECT i.ClientID, c.ClientName::varchar, coalesce(p.PayeeName, ap_payeename(i.PayeeType, i.PayeeID))::varchar,
         coalesce(p.PaymentDate, b.ACHBatchDate), i.Amount
  FROM PaymentACHBatchItems i JOIN PaymentACHBatch b ON b.ACHBatchID = i.ACHBatchID JOIN Clients c ON c.ClientID = i.ClientID
    LEFT JOIN Payments p ON p.PaymentID = i.PaymentID
  WHERE i.ACHBatchID = $1 AND NOT i.IsDeleted ORDER BY c.ClientName, i.ClientID
$$;

-- ACHBatchRun: "REPORTS_ACHBatchRun" (StartDate, EndDate) -> each client's homeowner ACH batches of the period: count and total.
CREATE OR REPLACE FUNCTION REPORTS_ACHBatchRun(p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (ClientName varchar, ACHBatchDate timestamp, Committed boolean, Transactions integer, Total numeric)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientName::varchar, b.ACHBatchDate, coalesce(b.Committed, false), count(*)::integer, sum(p.Amount)
  FROM ACHBatch b JOIN ACHBatchPayments p ON p.ACHBatchID = b.ACHBatchID AND NOT p.IsDeleted JOIN Clients c ON c.ClientID = p.ClientID
  WHERE NOT b.IsDeleted AND b.ACHBatchDate BETWEEN $1 AND $2
  GROUP BY c.ClientName, b.ACHBatchID, b.ACHBatchDate, b.Committed ORDER BY b.ACHBatchDate, c.ClientName
$$;

-- ===== Violation and work order reports, fines, the knowledge base's use =====

-- ViolationReport: "EXEC ViolationsReport <UnitID>, <GroupID>, <ClientID>, <DivisionID>, <AllExceptClosed>, <AwaitingPrinting>, <Open>,
-- <PastDue>, <Monitored>, <Closed>, <ByPassed>, <AllDates> (1/0), <DateStart>, <DateEnd>, <InspectorID>, <KBCatID>, <KBItemID>,
-- <DateFromOption>, <RefID>, <ShowInactiveClients>, <ShowNonBoardOK> (1/0), <SortOrder 0 asc / 1 desc>" -> the violations that pass
-- the filters (0 in an ID: any), with their home, owner, category and item, last action and notes. Status: 0 open, 1 closed,
-- 2 monitored, 3 cancelled, 4 past due; the dates are the violation's (DateFromOption 3: its closing).
CREATE OR REPLACE FUNCTION ViolationsReport(p_UnitID integer, p_GroupID integer, p_ClientID integer, p_DivisionID integer,
  p_AllExceptClosed integer, p_AwaitingPrinting integer, p_Open integer, p_PastDue integer, p_Monitored integer, p_Closed integer,
  p_ByPassed integer, p_AllDates integer, p_DateStart timestamp, p_DateEnd timestamp, p_InspectorID integer, p_KBCatID integer,
  p_KBItemID integer, p_DateFromOption integer, p_RefID integer, p_ShowInactiveClients integer, p_ShowNonBoardOK integer, p_SortOrder integer)
RETURNS TABLE (ViolationID integer, ViolationNumber varchar, ViolationDate timestamp, DueDate timestamp, Status integer, ClientID integer,
  ClientName varchar, GroupName varchar, UnitID integer, UnitNumber varchar, Address varchar, DisplayName varchar, PreferredLanguage varchar,
  CategoryName varchar, ItemName varchar, RequiredAction text, AllNotes text)
LANGUAGE sql STABLE AS $$
  SELECT v.ViolationID, coalesce(v.ViolationNumber, v.ViolationID::text)::varchar, v.ViolationDate, NULL::timestamp, v.Status, v.ClientID,
         c.ClientName::varchar, g.GroupName::varchar, v.UnitID, u.UnitNumber::varchar, u.Address1::varchar, r.DisplayName::varchar,
         (SELECT lg.Name FROM Contacts ct JOIN Languages lg ON lg.LanguageID = ct.PreferredLanguageID WHERE ct.ContactID = r.ContactID)::varchar,
         k.CategoryName::varchar, i.ItemName::varchar, coalesce(v.RequiredAction, i.RequiredAction)::text,
         (SELECT string_agg(n.Note, E'\n' ORDER BY n.NoteDate) FROM Notes n WHERE n.RefType = 5 AND n.RefID = v.ViolationID AND NOT n.IsDeleted)
  FROM Violations v JOIN Clients c ON c.ClientID = v.ClientID
    LEFT JOIN Units u ON u.UnitID = v.UnitID LEFT JOIN Groups g ON g.GroupID = coalesce(v.GroupID, u.GroupID)
    LEFT JOIN rpt_homeowner_rows r ON r.UnitAccountID = v.UnitAccountID
    LEFT JOIN KBCategories k ON k.KBCatID = v.KBCatID LEFT JOIN KBItems i ON i.KBItemID = v.KBItemID
  WHERE NOT v.IsDeleted
    AND (coalesce($1, 0) = 0 OR v.UnitID = $1) AND (coalesce($2, 0) = 0 OR coalesce(v.GroupID, u.GroupID) = $2)
    AND (coalesce($3, 0) = 0 OR v.ClientID = $3) AND (coalesce($4, 0) = 0 OR c.DivisionID = $4)
    AND (coalesce($20, 0) <> 0 OR NOT coalesce(c.InActive, false))
    AND ((coalesce($5, 0) <> 0 AND v.Status <> 1) OR (coalesce($6, 0) <> 0 AND coalesce(v.Print, false))
      OR (coalesce($7, 0) <> 0 AND v.Status = 0) OR (coalesce($8, 0) <> 0 AND v.Status = 4)
      OR (coalesce($9, 0) <> 0 AND v.Status = 2) OR (coalesce($10, 0) <> 0 AND v.Status = 1))
    AND (coalesce($12, 0) <> 0 OR CASE WHEN $18 = 3 THEN v.ClosedDate ELSE v.ViolationDate END BETWEEN $13 AND $14)
    AND (coalesce($15, 0) = 0 OR v.InspectorID = $15) AND (coalesce($16, 0) = 0 OR v.KBCatID = $16)
    AND (coalesce($17, 0) = 0 OR v.KBItemID = $17) AND (coalesce($19, 0) = 0 OR v.UnitAccountID = $19)
  ORDER BY CASE WHEN coalesce($22, 1) = 0 THEN v.ViolationDate END, v.ViolationDate DESC, v.ViolationID
$$;

-- MaintenanceReport: "EXEC MaintenanceReport <RefType>, <RefID>, <GroupID>, <ClientID>, <DivisionID>, <All>, <AwaitingPrinting>, <Open>,
-- <PastDue>, <Monitored>, <ServiceRequests>, <Closed>, <AllDates> (1/0), <DateStart>, <DateEnd>, <InspectorID>, <KBCatID>, <KBItemID>,
-- <VendorID>, <Invoiced>, <AssignedTo>, <DateFromCreated 1/0>, <UserID>, <ShowInactiveClients 1/0>, <SortOrder>" -> the work orders
-- that pass the filters (0 in an ID: any), with their home or common area, owner, category, item and vendor.
CREATE OR REPLACE FUNCTION MaintenanceReport(p_RefType integer, p_RefID integer, p_GroupID integer, p_ClientID integer, p_DivisionID integer,
  p_All integer, p_AwaitingPrinting integer, p_Open integer, p_PastDue integer, p_Monitored integer, p_ServiceRequests integer, p_Closed integer,
  p_AllDates integer, p_DateStart timestamp, p_DateEnd timestamp, p_InspectorID integer, p_KBCatID integer, p_KBItemID integer,
  p_VendorID integer, p_Invoiced integer, p_AssignedTo integer, p_DateFromCreated integer, p_UserID integer, p_ShowInactiveClients integer,
  p_SortOrder integer)
RETURNS TABLE (ProblemID integer, WorkOrderNumber varchar, ProblemDate timestamp, Status integer, ClientID integer, ClientName varchar,
  GroupID integer, GroupName varchar, RefType integer, RefID integer, UnitNumber varchar, LotNumber integer, UnitAddress varchar,
  DisplayName varchar, IsCurrent boolean, CommonArea varchar, CommonAreaDescription text, CategoryName varchar, ItemName varchar, Vendor varchar)
LANGUAGE sql STABLE AS $$
  SELECT m.ProblemID, coalesce(m.WorkOrderNumber, m.ProblemID::text)::varchar, m.ProblemDate, m.Status, m.ClientID, c.ClientName::varchar,
         m.GroupID, g.GroupName::varchar, m.RefType, m.RefID, u.UnitNumber::varchar, u.LotNumber, u.Address1::varchar, r.DisplayName::varchar,
         coalesce(r.IsCurrent, true), ca.Name::varchar, ca.Description::text, k.CategoryName::varchar, i.ItemName::varchar,
         (SELECT coalesce(v.CompanyName, v.VendorName) FROM Vendors v WHERE v.VendorID = m.VendorID)::varchar
  FROM MaintenanceProblems m JOIN Clients c ON c.ClientID = m.ClientID LEFT JOIN Groups g ON g.GroupID = m.GroupID
    LEFT JOIN Units u ON m.RefType = 3 AND u.UnitID = m.RefID
    LEFT JOIN rpt_homeowner_rows r ON r.UnitID = u.UnitID AND r.IsCurrent
    LEFT JOIN CommonAreas ca ON m.RefType = 4 AND ca.CommonAreaID = m.RefID
    LEFT JOIN KBCategories k ON k.KBCatID = m.KBCatID LEFT JOIN KBItems i ON i.KBItemID = m.KBItemID
  WHERE NOT m.IsDeleted
    AND (coalesce($2, 0) = 0 OR (m.RefType = $1 AND m.RefID = $2)) AND (coalesce($3, 0) = 0 OR m.GroupID = $3)
    AND (coalesce($4, 0) = 0 OR m.ClientID = $4) AND (coalesce($5, 0) = 0 OR c.DivisionID = $5)
    AND (coalesce($24, 0) <> 0 OR NOT coalesce(c.InActive, false))
    AND (coalesce($6, 0) <> 0 OR (coalesce($7, 0) <> 0 AND coalesce(m.Print, false))
      OR (coalesce($8, 0) <> 0 AND m.Status = 0) OR (coalesce($9, 0) <> 0 AND m.Status = 0 AND m.DeadlineDate < LOCALTIMESTAMP)
      OR (coalesce($10, 0) <> 0 AND m.Status = 2) OR (coalesce($11, 0) <> 0 AND m.Status = 3) OR (coalesce($12, 0) <> 0 AND m.Status = 1))
    AND (coalesce($13, 0) <> 0 OR m.ProblemDate BETWEEN $14 AND $15)
    AND (coalesce($16, 0) = 0 OR m.InspectorID = $16) AND (coalesce($17, 0) = 0 OR m.KBCatID = $17)
    AND (coalesce($18, 0) = 0 OR m.KBItemID = $18) AND (coalesce($19, 0) = 0 OR m.VendorID = $19)
    AND (coalesce($21, 0) = 0 OR m.AssignedTo = $21)
  ORDER BY CASE WHEN coalesce($25, 1) = 0 THEN m.ProblemDate END, m.ProblemDate DESC, m.ProblemID
$$;

-- FineReport (Reports.vb): "EXEC GetFineReportData <ClientID>, <StartDate>, <EndDate>, <UserID>" -> the fines of the period on the
-- client's violations.
CREATE OR REPLACE FUNCTION GetFineReportData(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_UserID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, GroupName varchar, ViolationNumber varchar, FineDate timestamp, Amount numeric,
  DisplayName varchar, LotNumber integer, UnitNumber varchar, Address1 varchar, CategoryName varchar, ItemName varchar)
LANGUAGE sql STABLE AS $$
  SELECT v.ClientID, c.ClientName::varchar, g.GroupName::varchar, coalesce(v.ViolationNumber, v.ViolationID::text)::varchar, f.FineDate, f.Amount,
         r.DisplayName::varchar, u.LotNumber, u.UnitNumber::varchar, u.Address1::varchar, k.CategoryName::varchar, i.ItemName::varchar
  FROM Fines f JOIN Violations v ON v.ViolationID = f.ViolationID AND NOT v.IsDeleted JOIN Clients c ON c.ClientID = v.ClientID
    LEFT JOIN Units u ON u.UnitID = v.UnitID LEFT JOIN Groups g ON g.GroupID = coalesce(v.GroupID, u.GroupID)
    LEFT JOIN rpt_homeowner_rows r ON r.UnitAccountID = v.UnitAccountID
    LEFT JOIN KBCategories k ON k.KBCatID = v.KBCatID LEFT JOIN KBItems i ON i.KBItemID = v.KBItemID
  WHERE (coalesce($1, 0) = 0 OR v.ClientID = $1) AND NOT f.IsDeleted AND f.FineDate BETWEEN $2 AND $3
  ORDER BY c.ClientName, u.LotNumber, u.UnitNumber, f.FineDate
$$;

-- KnowledgeBaseDetailedReport: "EXEC [RPT_GetKBCatStats] <ClientID>, <ShowViolation>, <ShowMaint>, <ShowInactive>, <AllTime> (1/0),
-- <StartDate>, <EndDate>" -> each knowledge base category with how often the client's violations and/or work orders used it.
CREATE OR REPLACE FUNCTION RPT_GetKBCatStats(p_ClientID integer, p_ShowViolation integer, p_ShowMaint integer, p_ShowInactive integer,
  p_AllTime integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (KBCatID integer, CategoryName varchar, Inactive boolean, Count integer, LastUsedDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT k.KBCatID, k.CategoryName::varchar, coalesce(k.Inactive, false), count(x.d)::integer, max(x.d)
  FROM KBCategories k LEFT JOIN (
      SELECT v.KBCatID, v.ViolationDate AS d FROM Violations v
      WHERE coalesce($2, 0) <> 0 AND NOT v.IsDeleted AND (coalesce($1, 0) = 0 OR v.ClientID = $1)
        AND (coalesce($5, 0) <> 0 OR v.ViolationDate BETWEEN $6 AND $7)
      UNION ALL
      SELECT m.KBCatID, m.ProblemDate FROM MaintenanceProblems m
      WHERE coalesce($3, 0) <> 0 AND NOT m.IsDeleted AND (coalesce($1, 0) = 0 OR m.ClientID = $1)
        AND (coalesce($5, 0) <> 0 OR m.ProblemDate BETWEEN $6 AND $7)) x ON x.KBCatID = k.KBCatID
  WHERE NOT k.IsDeleted AND (coalesce($4, 0) <> 0 OR NOT coalesce(k.Inactive, false))
  GROUP BY k.KBCatID, k.CategoryName, k.Inactive ORDER BY k.CategoryName
$$;

-- KnowledgeBaseDetailedReport: "EXEC [RPT_GetKBItemStats] ..." (the same parameters) -> each item, by category, with its use.
CREATE OR REPLACE FUNCTION RPT_GetKBItemStats(p_ClientID integer, p_ShowViolation integer, p_ShowMaint integer, p_ShowInactive integer,
  p_AllTime integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (KBItemID integer, KBCatID integer, ItemName varchar, Inactive boolean, Count integer, LastUsedDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT i.KBItemID, i.KBCatID, i.ItemName::varchar, coalesce(i.Inactive, false), count(x.d)::integer, max(x.d)
  FROM KBItems i LEFT JOIN (
      SELECT v.KBItemID, v.ViolationDate AS d FROM Violations v
      WHERE coalesce($2, 0) <> 0 AND NOT v.IsDeleted AND (coalesce($1, 0) = 0 OR v.ClientID = $1)
        AND (coalesce($5, 0) <> 0 OR v.ViolationDate BETWEEN $6 AND $7)
      UNION ALL
      SELECT m.KBItemID, m.ProblemDate FROM MaintenanceProblems m
      WHERE coalesce($3, 0) <> 0 AND NOT m.IsDeleted AND (coalesce($1, 0) = 0 OR m.ClientID = $1)
        AND (coalesce($5, 0) <> 0 OR m.ProblemDate BETWEEN $6 AND $7)) x ON x.KBItemID = i.KBItemID
  WHERE NOT i.IsDeleted AND (coalesce($4, 0) <> 0 OR NOT coalesce(i.Inactive, false))
  GROUP BY i.KBItemID, i.KBCatID, i.ItemName, i.Inactive ORDER BY i.ItemName
$$;

-- ===== Homeowner activity (HomeOwnerActivityReport, HomeownerActivityReportDetail and their cost center forms) =====

-- An AR transaction's kind in the activity reports: 0 charge, 1 payment, 2 charge adjustment (a reversal of a charge),
-- 3 payment adjustment (a reversal of a payment).
CREATE OR REPLACE FUNCTION rpt_activity_type(p_Amount numeric, p_ReversalID integer) RETURNS integer
LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE WHEN coalesce(p_ReversalID, 0) > 0 THEN CASE WHEN p_Amount < 0 THEN 2 ELSE 3 END
              WHEN p_Amount < 0 THEN 1 ELSE 0 END
$$;

-- The transactions of a client's accounts on one transaction account (0: all) and cost center (0: all) in a period, each with its kind.
CREATE OR REPLACE FUNCTION rpt_activity_detail(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_TAcctID integer, p_CostCenterID integer)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, TAcctID integer, PostingDate timestamp, Description varchar, Type integer, Amount numeric)
LANGUAGE sql STABLE AS $$
  SELECT t.ARTransactionID, t.UnitAccountID, t.TAcctID, t.PostingDate, coalesce(nullif(t.Description, ''), pc.LineItemDescription)::varchar,
         rpt_activity_type(t.Amount, t.ReversalID), t.Amount
  FROM ARTransactions t JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID LEFT JOIN PostingCodes pc ON pc.PostingCodeID = t.PostingCodeID
  WHERE ua.ClientID = $1 AND NOT t.IsDeleted AND t.PostingDate BETWEEN $2 AND $3
    AND (coalesce($4, 0) = 0 OR t.TAcctID = $4) AND (coalesce($5, 0) = 0 OR t.CCID = $5)
$$;

-- Each account of the client: its balance before the period, the period's charges, payments and adjustments (payments and
-- adjustments as positive amounts) and its balance at the end. (The reports add Adj, the net adjustment, themselves.)
CREATE OR REPLACE FUNCTION rpt_activity_summary(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_TAcctID integer, p_CostCenterID integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, IsCurrent boolean, TAcctID integer, SystemTAcctID varchar,
  PriorBalance numeric, Charges numeric, Payments numeric, ChargeAdjustments numeric, PaymentAdjustments numeric, Balance numeric)
LANGUAGE sql STABLE AS $$
  WITH prior AS (
    SELECT t.UnitAccountID, sum(t.Amount) AS Amt FROM ARTransactions t JOIN UnitAccounts ua ON ua.UnitAccountID = t.UnitAccountID
    WHERE ua.ClientID = $1 AND NOT t.IsDeleted AND t.PostingDate < $2
      AND (coalesce($4, 0) = 0 OR t.TAcctID = $4) AND (coalesce($5, 0) = 0 OR t.CCID = $5) GROUP BY t.UnitAccountID),
  act AS (
    SELECT d.UnitAccountID, sum(d.Amount) FILTER (WHERE d.Type = 0) AS Ch, -sum(d.Amount) FILTER (WHERE d.Type = 1) AS Pm,
           -sum(d.Amount) FILTER (WHERE d.Type = 2) AS ChA, sum(d.Amount) FILTER (WHERE d.Type = 3) AS PmA
    FROM rpt_activity_detail($1, $2, $3, $4, $5) d GROUP BY d.UnitAccountID)
  SELECT r.UnitAccountID, r.AccountNumber::varchar, r.DisplayName::varchar, r.IsCurrent, coalesce($4, 0),
         (SELECT ta.SystemTAcctID FROM TransactionAccounts ta WHERE ta.TAcctID = $4)::varchar,
         coalesce(p.Amt, 0)::numeric(19,4), coalesce(a.Ch, 0)::numeric(19,4), coalesce(a.Pm, 0)::numeric(19,4),
         coalesce(a.ChA, 0)::numeric(19,4), coalesce(a.PmA, 0)::numeric(19,4),
         (coalesce(p.Amt, 0) + coalesce(a.Ch, 0) - coalesce(a.Pm, 0) - coalesce(a.ChA, 0) + coalesce(a.PmA, 0))::numeric(19,4)
  FROM rpt_homeowner_rows r LEFT JOIN prior p ON p.UnitAccountID = r.UnitAccountID LEFT JOIN act a ON a.UnitAccountID = r.UnitAccountID
  WHERE r.ClientID = $1 ORDER BY r.AccountNumber
$$;

-- HomeOwnerActivityReport: "GetHomeownerActivityReportData" (ClientID, StartDate, EndDate, TAcctID).
CREATE OR REPLACE FUNCTION GetHomeownerActivityReportData(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_TAcctID integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, IsCurrent boolean, TAcctID integer, SystemTAcctID varchar,
  PriorBalance numeric, Charges numeric, Payments numeric, ChargeAdjustments numeric, PaymentAdjustments numeric, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_activity_summary($1, $2, $3, $4, 0) $$;

-- HomeownerActivityReportDetail: "GetHomeownerActivityReportDataDetailSumm" (the same) -> the accounts' summary.
CREATE OR REPLACE FUNCTION GetHomeownerActivityReportDataDetailSumm(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_TAcctID integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, IsCurrent boolean, TAcctID integer, SystemTAcctID varchar,
  PriorBalance numeric, Charges numeric, Payments numeric, ChargeAdjustments numeric, PaymentAdjustments numeric, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_activity_summary($1, $2, $3, $4, 0) $$;

-- HomeownerActivityReportDetail: "GetHomeownerActivityReportDataDetail" (the same) -> the period's transactions with their kind.
CREATE OR REPLACE FUNCTION GetHomeownerActivityReportDataDetail(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_TAcctID integer)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, TAcctID integer, PostingDate timestamp, Description varchar, Type integer, Amount numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_activity_detail($1, $2, $3, $4, 0) ORDER BY 2, 4 $$;

-- The cost center forms: the same with a cost center (ClientID, StartDate, EndDate, TAcctID, CostCenterID).
CREATE OR REPLACE FUNCTION RPT_GetHomeownerActivityReportDataCC(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_TAcctID integer, p_CostCenterID integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, IsCurrent boolean, TAcctID integer, SystemTAcctID varchar,
  PriorBalance numeric, Charges numeric, Payments numeric, ChargeAdjustments numeric, PaymentAdjustments numeric, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_activity_summary($1, $2, $3, $4, $5) $$;

CREATE OR REPLACE FUNCTION RPT_GetHomeownerActivityReportDataDetailSummCC(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_TAcctID integer, p_CostCenterID integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, IsCurrent boolean, TAcctID integer, SystemTAcctID varchar,
  PriorBalance numeric, Charges numeric, Payments numeric, ChargeAdjustments numeric, PaymentAdjustments numeric, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_activity_summary($1, $2, $3, $4, $5) $$;

CREATE OR REPLACE FUNCTION RPT_GetHomeownerActivityReportDataDetailCC(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_TAcctID integer, p_CostCenterID integer)
RETURNS TABLE (ARTransactionID integer, UnitAccountID integer, TAcctID integer, PostingDate timestamp, Description varchar, Type integer, Amount numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_activity_detail($1, $2, $3, $4, $5) ORDER BY 2, 4 $$;

-- ===== Prepaid accounts (PrePaidReport, PrePaidReportbyCC, PrepaidByTAcct, PrepaidAndAR) =====
-- An account is prepaid when its balance at the date is a credit (below zero); Balance is that (negative) balance.
-- Current and/or prior owners' accounts as asked (1/0).

-- The credit balances of a client's accounts at a date, per transaction account (0: all) and, when split, per cost center.
CREATE OR REPLACE FUNCTION rpt_prepaid(p_ClientID integer, p_IncludeCurrent integer, p_IncludePrior integer, p_AsOf timestamp,
  p_TAcctID integer, p_ByCostCenter boolean, p_Refunds boolean)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, LotNumber integer, UnitNumber varchar, Address1 varchar,
  PriorOwner boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber varchar, Balance numeric)
LANGUAGE sql STABLE AS $$
  SELECT r.UnitAccountID, r.AccountNumber::varchar, r.DisplayName::varchar, r.LotNumber, r.UnitNumber::varchar, r.Address1::varchar,
         NOT r.IsCurrent, CASE WHEN $6 THEN coalesce(t.CostCenterID, 0) ELSE 0 END,
         max(cc.CostCenterName)::varchar, max(cc.CostCenterNumber)::varchar, sum(t.Amount)::numeric(19,4)
  FROM rpt_homeowner_rows r JOIN ARTransactions t ON t.UnitAccountID = r.UnitAccountID AND NOT t.IsDeleted AND t.PostingDate <= $4
    LEFT JOIN CostCenters cc ON $6 AND cc.CostCenterID = t.CostCenterID
  WHERE r.ClientID = $1 AND ((r.IsCurrent AND coalesce($2, 0) <> 0) OR (NOT r.IsCurrent AND coalesce($3, 0) <> 0))
    AND (coalesce($5, 0) = 0 OR t.TAcctID = $5) AND (NOT $7 OR coalesce(t.Refund, false))
  GROUP BY r.UnitAccountID, r.AccountNumber, r.DisplayName, r.LotNumber, r.UnitNumber, r.Address1, r.IsCurrent,
           CASE WHEN $6 THEN coalesce(t.CostCenterID, 0) ELSE 0 END
  HAVING $7 OR sum(t.Amount) < 0
  ORDER BY r.AccountNumber
$$;

-- "EXEC [GetPrepaidAccountBalances] <ClientID>, <IncludeCurrent>, <IncludePrior>, <AsOf>".
CREATE OR REPLACE FUNCTION GetPrepaidAccountBalances(p_ClientID integer, p_IncludeCurrent integer, p_IncludePrior integer, p_AsOf timestamp)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, LotNumber integer, UnitNumber varchar, Address1 varchar,
  PriorOwner boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber varchar, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_prepaid($1, $2, $3, $4, 0, false, false) $$;

-- "EXEC [GetPrepaidAccountBalancesByTAcct] <ClientID>, <IncludeCurrent>, <IncludePrior>, <AsOf>, <TAcctID>".
CREATE OR REPLACE FUNCTION GetPrepaidAccountBalancesByTAcct(p_ClientID integer, p_IncludeCurrent integer, p_IncludePrior integer, p_AsOf timestamp, p_TAcctID integer)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, LotNumber integer, UnitNumber varchar, Address1 varchar,
  PriorOwner boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber varchar, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_prepaid($1, $2, $3, $4, $5, false, false) $$;

-- "EXEC [GetPrepaidAccountBalancesCC] <ClientID>, <IncludeCurrent>, <IncludePrior>, <AsOf>" -> per cost center.
CREATE OR REPLACE FUNCTION GetPrepaidAccountBalancesCC(p_ClientID integer, p_IncludeCurrent integer, p_IncludePrior integer, p_AsOf timestamp)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, LotNumber integer, UnitNumber varchar, Address1 varchar,
  PriorOwner boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber varchar, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_prepaid($1, $2, $3, $4, 0, true, false) $$;

-- "EXEC [GetPrepaidRefundBalance] <ClientID>, <IncludeCurrent>, <IncludePrior>, <AsOf>" -> the refunds posted to the accounts,
-- per cost center.
CREATE OR REPLACE FUNCTION GetPrepaidRefundBalance(p_ClientID integer, p_IncludeCurrent integer, p_IncludePrior integer, p_AsOf timestamp)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, LotNumber integer, UnitNumber varchar, Address1 varchar,
  PriorOwner boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber varchar, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_prepaid($1, $2, $3, $4, 0, true, true) $$;

-- ===== Rent rolls (RentRollReportCC, RentRollDetailed, RentRollDetailedCC, PyramidCustomReportDataGenerator) and lease expirations =====

-- Each home of the client (of one cost center's groups, 0: all) with its current account and tenant, its balance, security deposit
-- balance and the month's charges, payments and adjustments (DateFrom .. AsOf), with the client's totals and vacant shares.
CREATE OR REPLACE FUNCTION rpt_rentroll(p_ClientID integer, p_AsOfDate timestamp, p_DateFrom timestamp, p_CostCenterID integer)
RETURNS TABLE (UnitID integer, UnitNumber varchar, Address1 varchar, UnitAccountID integer, AccountNumber varchar, DisplayName varchar,
  IsCurrent boolean, StartDate timestamp, EndDate timestamp, BillableSQFT integer, BillingValue numeric, Ownership float8,
  CurrentBalance numeric, SecDepBalance numeric, MTDCharge numeric, MTDPayment numeric, MTDAdjustment numeric, RecAmount numeric,
  Amount numeric, BillingRecordID integer, CalcType integer, TotalSQFT integer, TotalUnitCount integer, TotalOwnership float8,
  VacantSQFT integer, VacantUnitCount integer, VacantOwnership float8)
LANGUAGE sql STABLE AS $$
  WITH h AS (
    SELECT u.UnitID, u.UnitNumber, u.Address1, u.BillableSQFT, u.BillingValue, u.PercentOwnership, coalesce(u.Vacant, false) AS Vacant,
           r.UnitAccountID, r.AccountNumber, r.DisplayName, r.IsCurrent, r.StartDate, r.EndDate
    FROM Units u LEFT JOIN Groups g ON g.GroupID = u.GroupID
      LEFT JOIN rpt_homeowner_rows r ON r.UnitID = u.UnitID AND r.IsCurrent
    WHERE u.ClientID = $1 AND NOT u.IsDeleted AND (coalesce($4, 0) = 0 OR g.CostCenterID = $4))
  SELECT h.UnitID, h.UnitNumber::varchar, h.Address1::varchar, h.UnitAccountID, h.AccountNumber::varchar, h.DisplayName::varchar,
         h.IsCurrent, h.StartDate, h.EndDate, h.BillableSQFT, h.BillingValue, h.PercentOwnership,
         coalesce(ua_balance(h.UnitAccountID, $2 + interval '1 day'), 0),
         coalesce((SELECT sum(t.Amount) FROM ARTransactions t JOIN TransactionAccounts ta ON ta.TAcctID = t.TAcctID AND coalesce(ta.SecDeposit, false)
                   WHERE t.UnitAccountID = h.UnitAccountID AND NOT t.IsDeleted AND t.PostingDate < $2 + interval '1 day'), 0)::numeric(19,4),
         coalesce((SELECT sum(d.Amount) FROM ARTransactions d WHERE d.UnitAccountID = h.UnitAccountID AND NOT d.IsDeleted
                   AND d.PostingDate >= $3 AND d.PostingDate < $2 + interval '1 day' AND rpt_activity_type(d.Amount, d.ReversalID) = 0), 0)::numeric(19,4),
         coalesce((SELECT -sum(d.Amount) FROM ARTransactions d WHERE d.UnitAccountID = h.UnitAccountID AND NOT d.IsDeleted
                   AND d.PostingDate >= $3 AND d.PostingDate < $2 + interval '1 day' AND rpt_activity_type(d.Amount, d.ReversalID) = 1), 0)::numeric(19,4),
         coalesce((SELECT sum(d.Amount) FROM ARTransactions d WHERE d.UnitAccountID = h.UnitAccountID AND NOT d.IsDeleted
                   AND d.PostingDate >= $3 AND d.PostingDate < $2 + interval '1 day' AND rpt_activity_type(d.Amount, d.ReversalID) > 1), 0)::numeric(19,4),
         0::numeric(19,4), br.Amount, br.BillingRecordID, br.CalcType,
         (SELECT sum(x.BillableSQFT)::integer FROM h x), (SELECT count(*)::integer FROM h x),
         (SELECT sum(x.PercentOwnership) FROM h x),
         (SELECT coalesce(sum(x.BillableSQFT), 0)::integer FROM h x WHERE x.Vacant),
         (SELECT count(*)::integer FROM h x WHERE x.Vacant), (SELECT coalesce(sum(x.PercentOwnership), 0) FROM h x WHERE x.Vacant)
  FROM h LEFT JOIN LATERAL (SELECT b.* FROM BillingRecordItems i JOIN BillingRecords b ON b.BillingRecordID = i.BillingRecordID AND NOT b.IsDeleted
                            WHERE i.UnitID = h.UnitID ORDER BY b.BillingRecordID LIMIT 1) br ON true
  ORDER BY h.UnitNumber, h.Address1
$$;

-- The client's billing records with the homes they bill (ItemID: the home).
CREATE OR REPLACE FUNCTION rpt_rentroll_details(p_ClientID integer)
RETURNS TABLE (BillingRecordID integer, ItemID integer, BRName varchar, CalcType integer, Amount numeric, StartDate timestamp, EndDate timestamp,
  Frequency integer)
LANGUAGE sql STABLE AS $$
  SELECT b.BillingRecordID, i.UnitID, b.Name::varchar, b.CalcType, b.Amount, b.StartDate, b.EndDate, b.Frequency
  FROM BillingRecords b JOIN BillingRecordItems i ON i.BillingRecordID = b.BillingRecordID
  WHERE b.ClientID = $1 AND NOT b.IsDeleted ORDER BY b.BillingRecordID, i.UnitID
$$;

-- RentRollReportCC (whole client): "LoadRentRollReportData" (ClientID, AsOfDate, DateFrom).

-- RentRollReportCC (whole client): "LoadRentRollReportData" (ClientID, AsOfDate, DateFrom).
CREATE OR REPLACE FUNCTION LoadRentRollReportData(p_ClientID integer, p_AsOfDate timestamp, p_DateFrom timestamp)
RETURNS TABLE (UnitID integer, UnitNumber varchar, Address1 varchar, UnitAccountID integer, AccountNumber varchar, DisplayName varchar,
  IsCurrent boolean, StartDate timestamp, EndDate timestamp, BillableSQFT integer, BillingValue numeric, Ownership float8,
  CurrentBalance numeric, SecDepBalance numeric, MTDCharge numeric, MTDPayment numeric, MTDAdjustment numeric, RecAmount numeric,
  Amount numeric, BillingRecordID integer, CalcType integer, TotalSQFT integer, TotalUnitCount integer, TotalOwnership float8,
  VacantSQFT integer, VacantUnitCount integer, VacantOwnership float8)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_rentroll($1, $2, $3, 0) $$;

-- RentRollReportCC: "EXEC [LoadRentRollReportDataForCC] <ClientID>, <AsOfDate>, <DateFrom>, <CostCenterID>".
CREATE OR REPLACE FUNCTION LoadRentRollReportDataForCC(p_ClientID integer, p_AsOfDate timestamp, p_DateFrom timestamp, p_CostCenterID integer)
RETURNS TABLE (UnitID integer, UnitNumber varchar, Address1 varchar, UnitAccountID integer, AccountNumber varchar, DisplayName varchar,
  IsCurrent boolean, StartDate timestamp, EndDate timestamp, BillableSQFT integer, BillingValue numeric, Ownership float8,
  CurrentBalance numeric, SecDepBalance numeric, MTDCharge numeric, MTDPayment numeric, MTDAdjustment numeric, RecAmount numeric,
  Amount numeric, BillingRecordID integer, CalcType integer, TotalSQFT integer, TotalUnitCount integer, TotalOwnership float8,
  VacantSQFT integer, VacantUnitCount integer, VacantOwnership float8)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_rentroll($1, $2, $3, $4) $$;

-- RentRollDetailed: "EXEC [LoadRentRollDetailReportData] <ClientID>, <AsOfDate>, <DateFrom>".
CREATE OR REPLACE FUNCTION LoadRentRollDetailReportData(p_ClientID integer, p_AsOfDate timestamp, p_DateFrom timestamp)
RETURNS TABLE (UnitID integer, UnitNumber varchar, Address1 varchar, UnitAccountID integer, AccountNumber varchar, DisplayName varchar,
  IsCurrent boolean, StartDate timestamp, EndDate timestamp, BillableSQFT integer, BillingValue numeric, Ownership float8,
  CurrentBalance numeric, SecDepBalance numeric, MTDCharge numeric, MTDPayment numeric, MTDAdjustment numeric, RecAmount numeric,
  Amount numeric, BillingRecordID integer, CalcType integer, TotalSQFT integer, TotalUnitCount integer, TotalOwnership float8,
  VacantSQFT integer, VacantUnitCount integer, VacantOwnership float8)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_rentroll($1, $2, $3, 0) $$;

-- RentRollDetailedCC: "EXEC [LoadRentRollDetailReportDataForCC] <ClientID>, <AsOfDate>, <DateFrom>, <CostCenterID>".
CREATE OR REPLACE FUNCTION LoadRentRollDetailReportDataForCC(p_ClientID integer, p_AsOfDate timestamp, p_DateFrom timestamp, p_CostCenterID integer)
RETURNS TABLE (UnitID integer, UnitNumber varchar, Address1 varchar, UnitAccountID integer, AccountNumber varchar, DisplayName varchar,
  IsCurrent boolean, StartDate timestamp, EndDate timestamp, BillableSQFT integer, BillingValue numeric, Ownership float8,
  CurrentBalance numeric, SecDepBalance numeric, MTDCharge numeric, MTDPayment numeric, MTDAdjustment numeric, RecAmount numeric,
  Amount numeric, BillingRecordID integer, CalcType integer, TotalSQFT integer, TotalUnitCount integer, TotalOwnership float8,
  VacantSQFT integer, VacantUnitCount integer, VacantOwnership float8)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_rentroll($1, $2, $3, $4) $$;

-- PyramidCustomReportDataGenerator: "EXEC [PyramidLoadRentRollReportData] <ClientID>, <AsOfDate>, <AsOfMonth>".
CREATE OR REPLACE FUNCTION PyramidLoadRentRollReportData(p_ClientID integer, p_AsOfDate timestamp, p_AsOfMonth timestamp)
RETURNS TABLE (UnitID integer, UnitNumber varchar, Address1 varchar, UnitAccountID integer, AccountNumber varchar, DisplayName varchar,
  IsCurrent boolean, StartDate timestamp, EndDate timestamp, BillableSQFT integer, BillingValue numeric, Ownership float8,
  CurrentBalance numeric, SecDepBalance numeric, MTDCharge numeric, MTDPayment numeric, MTDAdjustment numeric, RecAmount numeric,
  Amount numeric, BillingRecordID integer, CalcType integer, TotalSQFT integer, TotalUnitCount integer, TotalOwnership float8,
  VacantSQFT integer, VacantUnitCount integer, VacantOwnership float8)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_rentroll($1, $2, $3, 0) $$;

-- PyramidCustomReportDataGenerator: "EXEC [PyramidLoadRentRollDetailReportData] <ClientID>, <AsOfDate>, <AsOfMonth>".
CREATE OR REPLACE FUNCTION PyramidLoadRentRollDetailReportData(p_ClientID integer, p_AsOfDate timestamp, p_AsOfMonth timestamp)
RETURNS TABLE (UnitID integer, UnitNumber varchar, Address1 varchar, UnitAccountID integer, AccountNumber varchar, DisplayName varchar,
  IsCurrent boolean, StartDate timestamp, EndDate timestamp, BillableSQFT integer, BillingValue numeric, Ownership float8,
  CurrentBalance numeric, SecDepBalance numeric, MTDCharge numeric, MTDPayment numeric, MTDAdjustment numeric, RecAmount numeric,
  Amount numeric, BillingRecordID integer, CalcType integer, TotalSQFT integer, TotalUnitCount integer, TotalOwnership float8,
  VacantSQFT integer, VacantUnitCount integer, VacantOwnership float8)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_rentroll($1, $2, $3, 0) $$;

-- RentRollDetailed, RentRollDetailedCC: "EXEC [GetRentRollReportDetails] <ClientID>" -> the billing records and their homes.
CREATE OR REPLACE FUNCTION GetRentRollReportDetails(p_ClientID integer)
RETURNS TABLE (BillingRecordID integer, ItemID integer, BRName varchar, CalcType integer, Amount numeric, StartDate timestamp, EndDate timestamp,
  Frequency integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_rentroll_details($1) $$;

-- PyramidCustomReportDataGenerator: "EXEC [PyramidGetRentRollReportDetails] <ClientID>".
CREATE OR REPLACE FUNCTION PyramidGetRentRollReportDetails(p_ClientID integer)
RETURNS TABLE (BillingRecordID integer, ItemID integer, BRName varchar, CalcType integer, Amount numeric, StartDate timestamp, EndDate timestamp,
  Frequency integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_rentroll_details($1) $$;

-- LeaseExpirationReport: "EXEC [LoadLeaseExpirationReportData] <ClientID>, <AsOf>, <NumDays>" -> the renters whose lease ends within
-- the days after the date, with their home and its billing.
CREATE OR REPLACE FUNCTION LoadLeaseExpirationReportData(p_ClientID integer, p_AsOf timestamp, p_NumDays integer)
RETURNS TABLE (UnitID integer, UnitNumber varchar, Address1 varchar, AccountNumber varchar, DisplayName varchar, RentalStartDate timestamp,
  RentalEndDate timestamp, BillableSQFT integer, BillingValue numeric, Ownership float8, BillingRecordID integer, CalcType integer,
  Amount numeric, Frequency integer, CostCenter varchar, GroupCCID integer)
LANGUAGE sql STABLE AS $$
  SELECT u.UnitID, u.UnitNumber::varchar, u.Address1::varchar, ua.AccountNumber::varchar, c.DisplayName::varchar, l.RentalStartDate, l.RentalEndDate,
         u.BillableSQFT, u.BillingValue, u.PercentOwnership, br.BillingRecordID, br.CalcType, br.Amount, br.Frequency,
         (SELECT cc.CostCenterName FROM CostCenters cc WHERE cc.CostCenterID = g.CostCenterID)::varchar, g.CostCenterID
  FROM LinkContactToUnitAccount l JOIN Contacts c ON c.ContactID = l.ContactID AND NOT c.IsDeleted
    JOIN UnitAccounts ua ON ua.UnitAccountID = l.UnitAccountID AND NOT ua.IsDeleted AND ua.IsCurrent
    JOIN Units u ON u.UnitID = ua.UnitID LEFT JOIN Groups g ON g.GroupID = u.GroupID
    LEFT JOIN LATERAL (SELECT b.* FROM BillingRecordItems i JOIN BillingRecords b ON b.BillingRecordID = i.BillingRecordID AND NOT b.IsDeleted
                       WHERE i.UnitID = u.UnitID ORDER BY b.BillingRecordID LIMIT 1) br ON true
  WHERE ua.ClientID = $1 AND l.IsRenter AND NOT l.IsDeleted AND l.RentalEndDate BETWEEN $2 AND $2 + make_interval(days => coalesce($3, 0))
  ORDER BY l.RentalEndDate, u.UnitNumber
$$;

-- LeaseExpirationReport (a rental client): "EXEC [LoadLeaseExpirationRentalReportData] <ClientID>, <AsOf>, <NumDays>" -> the tenant
-- accounts whose term ends within the days after the date.
CREATE OR REPLACE FUNCTION LoadLeaseExpirationRentalReportData(p_ClientID integer, p_AsOf timestamp, p_NumDays integer)
RETURNS TABLE (UnitID integer, UnitNumber varchar, Address1 varchar, AccountNumber varchar, DisplayName varchar, RentalStartDate timestamp,
  RentalEndDate timestamp, BillableSQFT integer, BillingValue numeric, Ownership float8, BillingRecordID integer, CalcType integer,
  Amount numeric, Frequency integer, CostCenter varchar, GroupCCID integer)
LANGUAGE sql STABLE AS $$
  SELECT u.UnitID, u.UnitNumber::varchar, u.Address1::varchar, r.AccountNumber::varchar, r.DisplayName::varchar, r.StartDate, r.EndDate,
         u.BillableSQFT, u.BillingValue, u.PercentOwnership, br.BillingRecordID, br.CalcType, br.Amount, br.Frequency,
         (SELECT cc.CostCenterName FROM CostCenters cc WHERE cc.CostCenterID = g.CostCenterID)::varchar, g.CostCenterID
  FROM rpt_homeowner_rows r JOIN Units u ON u.UnitID = r.UnitID LEFT JOIN Groups g ON g.GroupID = u.GroupID
    LEFT JOIN LATERAL (SELECT b.* FROM BillingRecordItems i JOIN BillingRecords b ON b.BillingRecordID = i.BillingRecordID AND NOT b.IsDeleted
                       WHERE i.UnitID = u.UnitID ORDER BY b.BillingRecordID LIMIT 1) br ON true
  WHERE r.ClientID = $1 AND r.IsCurrent AND r.EndDate BETWEEN $2 AND $2 + make_interval(days => coalesce($3, 0))
  ORDER BY r.EndDate, u.UnitNumber
$$;

-- LeaseProfile: "EXEC [LeaseProfileReportData] <UnitAccountID>, <ContactID>" -> one row per billing record of the account's home, with
-- the home, the tenant (the contact) with mailing address and lease dates, and the management company's name.
CREATE OR REPLACE FUNCTION LeaseProfileReportData(p_UnitAccountID integer, p_ContactID integer)
RETURNS TABLE (UnitID integer, ManagementCompanyName varchar, Address1 varchar, Address2 varchar, UnitNumber varchar, AccountNumber varchar,
  DisplayName varchar, MailingAddress1 varchar, MailingAddress2 varchar, MailingCity varchar, MailingState varchar, MailingZipCode varchar,
  RentalStartDate timestamp, RentalEndDate timestamp, BillableSQFT integer, BillingValue numeric, PercentOwnership float8,
  BillingRecordID integer, Name varchar, Description varchar, CalcType integer, Amount numeric, Frequency integer, StartDate timestamp, EndDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT u.UnitID, (SELECT m.Name FROM MgmtCoSettings m ORDER BY 1 LIMIT 1)::varchar, u.Address1::varchar, u.Address2::varchar, u.UnitNumber::varchar,
         ua.AccountNumber::varchar, c.DisplayName::varchar,
         CASE WHEN coalesce(c.SameAsUnit, true) THEN u.Address1 ELSE c.Address1 END::varchar,
         CASE WHEN coalesce(c.SameAsUnit, true) THEN u.Address2 ELSE c.Address2 END::varchar,
         CASE WHEN coalesce(c.SameAsUnit, true) THEN u.City ELSE c.City END::varchar,
         CASE WHEN coalesce(c.SameAsUnit, true) THEN u.State ELSE c.State END::varchar,
         CASE WHEN coalesce(c.SameAsUnit, true) THEN u.ZipCode ELSE c.ZipCode END::varchar,
         coalesce(l.RentalStartDate, ua.StartDate), coalesce(l.RentalEndDate, ua.EndDate), u.BillableSQFT, u.BillingValue, u.PercentOwnership,
         b.BillingRecordID, b.Name::varchar, b.Description::varchar, b.CalcType, b.Amount, b.Frequency, b.StartDate, b.EndDate
  FROM UnitAccounts ua JOIN Units u ON u.UnitID = ua.UnitID
    JOIN BillingRecordItems i ON i.UnitID = u.UnitID JOIN BillingRecords b ON b.BillingRecordID = i.BillingRecordID AND NOT b.IsDeleted
    LEFT JOIN Contacts c ON c.ContactID = $2
    LEFT JOIN LinkContactToUnitAccount l ON l.UnitAccountID = ua.UnitAccountID AND l.ContactID = $2 AND NOT l.IsDeleted
  WHERE ua.UnitAccountID = $1 ORDER BY b.StartDate, b.BillingRecordID
$$;

-- ===== Letters, escrow documents, exceptions and billing checks =====

-- LettersReport: "EXEC GetLettersForClientAndDateRange <ClientID>, <StartDate>, <EndDate>" -> the letters printed in the period
-- (PrintedDocuments: RefType is the print job's kind, RecipientID/Type whom it went to) for the client's homes (-1: every
-- client), with their kind as the report names it, template, recipient and home. A violation's or delinquency's letter
-- belongs to its account; any other to the recipient owner's account at the client.
CREATE OR REPLACE FUNCTION GetLettersForClientAndDateRange(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (ClientID integer, ClientName varchar, LetterDate timestamp, Letter varchar, LetterType varchar, Recipient varchar, Owner varchar,
  AccountNumber varchar, LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar, AdditionalInfo varchar)
LANGUAGE sql STABLE AS $$
  WITH d AS (SELECT d.*, (CASE WHEN d.RefType = 5 THEN 'Violation' WHEN d.RefType = 6 THEN 'WorkOrder' WHEN d.RefType IN (47, 415, 419) THEN 'Delinquency'
                               WHEN d.RefType IN (53, 78, 439) THEN 'Architectural' WHEN d.RefType = 312 THEN 'Miscellaneous' WHEN d.RefType = 89 THEN 'Statement' END)::varchar AS Kind,
                         (CASE WHEN d.RefType = 5 THEN (SELECT v.UnitAccountID FROM Violations v WHERE v.ViolationID = d.RefID)
                               WHEN d.RefType IN (47, 415, 419) THEN (SELECT q.UnitAccountID FROM Delinquencies q WHERE q.DelinquencyID = d.RefID) END) AS ItemAccountID
             FROM PrintedDocuments d WHERE NOT coalesce(d.IsDeleted, false) AND coalesce(d.DatePrinted, d.DateCreated) >= date_trunc('day', $2)
               AND coalesce(d.DatePrinted, d.DateCreated) < date_trunc('day', $3) + interval '1 day')
  SELECT r.ClientID, r.ClientName::varchar, coalesce(d.DatePrinted, d.DateCreated), t.Name::varchar, d.Kind,
         coalesce((SELECT c.DisplayName FROM Contacts c WHERE c.ContactID = d.RecipientID AND d.RecipientType = 24), r.DisplayName)::varchar, r.DisplayName::varchar,
         r.AccountNumber::varchar, r.LotNumber, r.UnitNumber::varchar, r.Address1::varchar, r.Address2::varchar,
         (CASE WHEN coalesce(d.IsPDF, false) THEN 'PDF' END)::varchar
  FROM d JOIN rpt_homeowner_rows r ON r.UnitAccountID = d.ItemAccountID
      OR (d.ItemAccountID IS NULL AND d.RecipientType = 24 AND r.UnitAccountID IN (SELECT k.UnitAccountID FROM LinkContactToUnitAccount k WHERE k.ContactID = d.RecipientID AND NOT coalesce(k.IsDeleted, false)))
    LEFT JOIN Templates t ON t.TemplateID = d.TemplateID
  WHERE d.Kind IS NOT NULL AND ($1 = -1 OR r.ClientID = $1)
  ORDER BY 3, r.LotNumber, r.UnitNumber
$$;

-- EscrowDocsReport: "EXEC GetEDReportData <StartDate>, <EndDate>, '<(1 = 1) or (c.ClientID = n OR c.ClientID = m ...)>'" -> the escrow documents sent in the
-- period for those clients' accounts.
CREATE OR REPLACE FUNCTION GetEDReportData(p_StartDate timestamp, p_EndDate timestamp, p_ClientIDs varchar)
RETURNS TABLE (ClientName varchar, TransactionDate timestamp, UnitAddress varchar, Owner varchar, Template varchar, DeliveryMethod varchar,
  Email varchar, Preparer varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientName::varchar, e.DateCreated, coalesce(e.UnitAddress, trim(concat_ws(' ', r.UnitNumber, r.Address1)))::varchar, r.DisplayName::varchar,
         t.Name::varchar, e.DeliveryMethod::varchar, e.Email::varchar, e.Preparer::varchar
  FROM EscrowDocsTransactions e JOIN UnitAccounts ua ON ua.UnitAccountID = e.UnitAccountID JOIN Clients c ON c.ClientID = ua.ClientID
    LEFT JOIN rpt_homeowner_rows r ON r.UnitAccountID = e.UnitAccountID LEFT JOIN Templates t ON t.TemplateID = e.TemplateID
  WHERE e.DateCreated BETWEEN $1 AND $2
    AND (coalesce($3, '') NOT ILIKE '%c.ClientID%' OR ua.ClientID::text IN (SELECT m[1] FROM regexp_matches($3, 'c\.ClientID\s*=\s*(\d+)', 'gi') m))
  ORDER BY c.ClientName, e.DateCreated
$$;

-- ExceptionReport: "EXEC [RPT_ExceptionReport] <ClientID>, <AsOf>" -> the client's accounts held out of the processes at the date:
-- ExceptionType 0 (delinquency) for a delinquency hold or a delinquency handled only by hand, 1 (billing) for an accounting hold.
CREATE OR REPLACE FUNCTION RPT_ExceptionReport(p_ClientID integer, p_AsOf timestamp)
RETURNS TABLE (UnitAccountID integer, AccountNumber varchar, DisplayName varchar, LotNumber integer, UnitNumber varchar, Address1 varchar,
  EndDate timestamp, LastPaymentDate timestamp, ExceptionType integer, Reason varchar)
LANGUAGE sql STABLE AS $$
  SELECT r.UnitAccountID, r.AccountNumber::varchar, r.DisplayName::varchar, r.LotNumber, r.UnitNumber::varchar, r.Address1::varchar, r.EndDate,
         r.LastPaymentDate, x.T, x.Reason::varchar
  FROM rpt_homeowner_rows r JOIN UnitAccounts ua ON ua.UnitAccountID = r.UnitAccountID
    JOIN LATERAL (SELECT 0 AS T, 'Delinquency hold' AS Reason WHERE coalesce(ua.Hold, false) OR coalesce(ua.OnHold, false)
                  UNION ALL SELECT 0, coalesce(d.Description, 'Manual processing only') FROM Delinquencies d
                    WHERE d.UnitAccountID = ua.UnitAccountID AND NOT d.IsDeleted AND coalesce(d.ManualProcessOnly, false)
                      AND coalesce(d.Closed, 0) = 0 AND (d.DelinquencyDate IS NULL OR d.DelinquencyDate <= $2)
                  UNION ALL SELECT 1, 'Accounting hold' WHERE coalesce(ua.AccountingHold, false)) x ON true
  WHERE r.ClientID = $1 ORDER BY x.T, r.LotNumber, r.UnitNumber
$$;

-- BRExceptions: "EXEC [BillingRecordEligibilityReport] <ClientID>" -> each contact link of the client's accounts (the report checks
-- which homes can't be billed: no current account, no primary contact, ...).
CREATE OR REPLACE FUNCTION BillingRecordEligibilityReport(p_ClientID integer)
RETURNS TABLE (UnitID integer, LotNumber integer, UnitNumber varchar, Address1 varchar, UnitAccountID integer, StartDate timestamp, EndDate timestamp,
  IsCurrent boolean, ContactID integer, IsPrimary boolean)
LANGUAGE sql STABLE AS $$
  SELECT u.UnitID, u.LotNumber, u.UnitNumber::varchar, u.Address1::varchar, ua.UnitAccountID, ua.StartDate, ua.EndDate, ua.IsCurrent,
         l.ContactID, l.IsPrimary
  FROM Units u LEFT JOIN UnitAccounts ua ON ua.UnitID = u.UnitID AND NOT ua.IsDeleted
    LEFT JOIN LinkContactToUnitAccount l ON l.UnitAccountID = ua.UnitAccountID AND NOT l.IsDeleted
  WHERE u.ClientID = $1 AND NOT u.IsDeleted ORDER BY u.LotNumber, u.UnitNumber, ua.StartDate, l.IsPrimary DESC
$$;

-- BRItemsReport: "EXEC [LoadBillingRecordItemsVerbose] <BillingRecordID>, 0" -> the homes the billing record bills.
CREATE OR REPLACE FUNCTION LoadBillingRecordItemsVerbose(p_BillingRecordID integer, p_Option integer)
RETURNS TABLE (BillingRecordID integer, UnitID integer, Processed boolean, LotNumber integer, UnitNumber varchar, Address1 varchar)
LANGUAGE sql STABLE AS $$
  SELECT i.BillingRecordID, i.UnitID, i.Processed, u.LotNumber, u.UnitNumber::varchar, u.Address1::varchar
  FROM BillingRecordItems i JOIN Units u ON u.UnitID = i.UnitID WHERE i.BillingRecordID = $1 ORDER BY u.LotNumber, u.UnitNumber
$$;

-- BillingRunVerification: "EXEC [REPORT_BillingRunReport] <ClientID>" -> two results, handed over as cursors: the client's billing
-- records (0: all clients') with their last run and the run their frequency (0 month, 1 quarter, 2 half year, 3 year) called for, and
-- the current accounts not charged since that run.
CREATE OR REPLACE FUNCTION REPORT_BillingRunReport(p_ClientID integer)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
BEGIN
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'report_billingrunreport_records') THEN EXECUTE 'CLOSE report_billingrunreport_records'; END IF;
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'report_billingrunreport_units') THEN EXECUTE 'CLOSE report_billingrunreport_units'; END IF;
  EXECUTE 'DECLARE report_billingrunreport_records CURSOR WITH HOLD FOR
    SELECT b.BillingRecordID, b.ClientID, c.ClientName, b.Name, b.StartDate, b.EndDate, b.Frequency, x.LastRun, x.ShouldHaveRunLast,
           CASE WHEN x.LastRun IS NULL THEN ''Never Run'' WHEN x.LastRun < x.ShouldHaveRunLast THEN ''Behind'' ELSE ''OK'' END AS Status
    FROM BillingRecords b JOIN Clients c ON c.ClientID = b.ClientID
      CROSS JOIN LATERAL (SELECT (SELECT max(r.PostingDate) FROM BillingRuns r WHERE r.BillingRecordID = b.BillingRecordID) AS LastRun,
        (date_trunc(''month'', LOCALTIMESTAMP) - make_interval(months => (date_part(''month'', LOCALTIMESTAMP)::integer - 1)
           % CASE coalesce(b.Frequency, 0) WHEN 1 THEN 3 WHEN 2 THEN 6 WHEN 3 THEN 12 ELSE 1 END))::timestamp AS ShouldHaveRunLast) x
    WHERE NOT b.IsDeleted AND (coalesce($1, 0) = 0 OR b.ClientID = $1) AND (b.EndDate IS NULL OR b.EndDate >= LOCALTIMESTAMP)
    ORDER BY c.ClientName, b.Name' USING $1;
  EXECUTE 'DECLARE report_billingrunreport_units CURSOR WITH HOLD FOR
    SELECT r.ClientName, r.UnitAccountID, r.DisplayName, r.LotNumber, r.UnitNumber, r.Address1,
           (SELECT max(t.PostingDate) FROM ARTransactions t WHERE t.UnitAccountID = r.UnitAccountID AND NOT t.IsDeleted AND t.Amount > 0) AS LastUnitBilling,
           (SELECT max(t.PostingDate) FROM ARTransactions t JOIN UnitAccounts x ON x.UnitAccountID = t.UnitAccountID
             WHERE x.ClientID = r.ClientID AND NOT t.IsDeleted AND t.Amount > 0) AS LastPostedCharge
    FROM rpt_homeowner_rows r
    WHERE r.IsCurrent AND (coalesce($1, 0) = 0 OR r.ClientID = $1)
      AND coalesce((SELECT max(t.PostingDate) FROM ARTransactions t WHERE t.UnitAccountID = r.UnitAccountID AND NOT t.IsDeleted AND t.Amount > 0), ''1900-01-01'')
        < coalesce((SELECT max(t.PostingDate) FROM ARTransactions t JOIN UnitAccounts x ON x.UnitAccountID = t.UnitAccountID
             WHERE x.ClientID = r.ClientID AND NOT t.IsDeleted AND t.Amount > 0), ''1900-01-01'')
    ORDER BY r.ClientName, r.LotNumber, r.UnitNumber' USING $1;
  RETURN NEXT 'report_billingrunreport_records';
  RETURN NEXT 'report_billingrunreport_units';
END $$;

-- ===== The customer's custom report generators (089 AccountingReports, PELRAVEL, Pyramid) =====

-- Resident and staff requests of a client in a period (Keys): A staff work orders, B staff violations, C resident work orders,
-- D resident violations, E resident service requests (Source 0: entered by staff); each with its date, whether it was
-- assigned, whether it is done and the hours it took.
CREATE OR REPLACE FUNCTION rpt_keys_requests(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (RowType varchar, ItemDate timestamp, Assigned boolean, Completed boolean, Hours numeric)
LANGUAGE sql STABLE AS $$
  SELECT (CASE WHEN coalesce(m.Source, 0) = 0 THEN 'A' WHEN m.Status = 3 THEN 'E' ELSE 'C' END)::varchar, m.ProblemDate,
         coalesce(m.VendorID, 0) > 0 OR coalesce(m.AssignedTo, 0) > 0, m.Status = 1, NULL::numeric
  FROM MaintenanceProblems m WHERE m.ClientID = $1 AND NOT m.IsDeleted AND m.ProblemDate BETWEEN $2 AND $3
  UNION ALL
  SELECT (CASE WHEN coalesce(v.Source, 0) = 0 THEN 'B' ELSE 'D' END)::varchar, v.ViolationDate, coalesce(v.InspectorID, 0) > 0, v.Status = 1,
         (extract(epoch FROM v.ClosedDate - v.ViolationDate) / 3600)::numeric
  FROM Violations v WHERE v.ClientID = $1 AND NOT v.IsDeleted AND v.ViolationDate BETWEEN $2 AND $3
$$;

-- KeysCustomReportGenerator: "Custom_KeysReportData" (ClientID, InputStartDate, InputEndDate) -> one row a month of the period and
-- request type: submitted, assigned, completed and the average hours to complete.
CREATE OR REPLACE FUNCTION Custom_KeysReportData(p_ClientID integer, p_InputStartDate timestamp, p_InputEndDate timestamp)
RETURNS TABLE (RowType varchar, StartDate timestamp, EndDate timestamp, Submitted integer, Assigned integer, Completed integer, AverageHours numeric)
LANGUAGE sql STABLE AS $$
  SELECT r.RowType, date_trunc('month', r.ItemDate)::timestamp, (date_trunc('month', r.ItemDate) + interval '1 month' - interval '1 second')::timestamp,
         count(*)::integer, count(*) FILTER (WHERE r.Assigned)::integer, count(*) FILTER (WHERE r.Completed)::integer,
         coalesce(round(avg(r.Hours) FILTER (WHERE r.Completed), 2), 0)
  FROM rpt_keys_requests($1, $2, $3) r GROUP BY 1, 2, 3 ORDER BY 2, 1
$$;

-- KeysCustomReportGenerator: "Custom_KeysReportDataYTD" (the same) -> one row a request type for the year before the period.
CREATE OR REPLACE FUNCTION Custom_KeysReportDataYTD(p_ClientID integer, p_InputStartDate timestamp, p_InputEndDate timestamp)
RETURNS TABLE (RowType varchar, Submitted integer, Assigned integer, Completed integer, AverageHours numeric)
LANGUAGE sql STABLE AS $$
  SELECT r.RowType, count(*)::integer, count(*) FILTER (WHERE r.Assigned)::integer, count(*) FILTER (WHERE r.Completed)::integer,
         coalesce(round(avg(r.Hours) FILTER (WHERE r.Completed), 2), 0)
  FROM rpt_keys_requests($1, $2 - interval '1 year', $3 - interval '1 year') r GROUP BY 1 ORDER BY 1
$$;

-- The client's accounts as the custom report generators read them (the chart of accounts).
CREATE OR REPLACE FUNCTION rpt_coa(p_ClientID integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar, ParentID integer)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber::varchar, a.AccountName::varchar, a.AccountTypeID, t.AccountType::varchar, coalesce(a.ParentID, 0)
  FROM Accounts a LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  WHERE a.ClientID = $1 AND NOT coalesce(a.IsDeleted, false)
$$;

-- PELRAVELCustomReportDataGenerator: "EXEC GetReportCOA <ClientID>".
CREATE OR REPLACE FUNCTION GetReportCOA(p_ClientID integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar, ParentID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_coa($1) ORDER BY 2 $$;

-- The budget of a client's accounts for months StartMonth..EndMonth of a budget (BudgetID 0: the client's approved budget of the
-- year), per cost center when split: BudgetedAmount, and Balance the same amount.
CREATE OR REPLACE FUNCTION rpt_budget(p_ClientID integer, p_Year integer, p_StartMonth integer, p_EndMonth integer, p_BudgetID integer, p_ByCostCenter boolean)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, CostCenterID integer,
  Year integer, BudgetedAmount numeric, Balance numeric)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber, a.AccountName, a.AccountType, a.ParentID, CASE WHEN $6 THEN coalesce(bl.CostCenterID, 0) ELSE 0 END,
         max(b.Year), coalesce(sum(bi.Amount), 0)::numeric(19,4), coalesce(sum(bi.Amount), 0)::numeric(19,4)
  FROM Budgets b JOIN BudgetLines bl ON bl.BudgetID = b.BudgetID AND NOT coalesce(bl.IsDeleted, false)
    JOIN rpt_coa($1) a ON a.AccountID = bl.AccountID
    LEFT JOIN BudgetItems bi ON bi.BudgetLineID = bl.BudgetLineID AND NOT bi.IsDeleted AND bi.Month BETWEEN $3 AND $4
  WHERE b.ClientID = $1 AND NOT b.IsDeleted
    AND CASE WHEN coalesce($5, 0) > 0 THEN b.BudgetID = $5
             ELSE b.BudgetID = (SELECT x.BudgetID FROM Budgets x WHERE x.ClientID = $1 AND x.Year = $2 AND NOT x.IsDeleted
                                ORDER BY x.Approved DESC, x.BudgetID DESC LIMIT 1) END
  GROUP BY a.AccountID, a.AccountNumber, a.AccountName, a.AccountType, a.ParentID, CASE WHEN $6 THEN coalesce(bl.CostCenterID, 0) ELSE 0 END
  ORDER BY a.AccountNumber
$$;

-- The posted amounts (debits less credits) of a client's accounts in a period, per cost center when split.
CREATE OR REPLACE FUNCTION rpt_balances(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp, p_ByCostCenter boolean)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, CostCenterID integer,
  CostCenterName varchar, Balance numeric, TransactionCount integer)
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber, a.AccountName, a.AccountType, a.ParentID, CASE WHEN $4 THEN coalesce(g.CostCenterID, 0) ELSE 0 END,
         max(cc.CostCenterName)::varchar,
         coalesce(sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END), 0)::numeric(19,4), count(g.GLID)::integer
  FROM rpt_coa($1) a JOIN GeneralLedger g ON g.AccountID = a.AccountID AND NOT coalesce(g.IsDeleted, false) AND g.PostingDate BETWEEN $2 AND $3
    LEFT JOIN CostCenters cc ON $4 AND cc.CostCenterID = g.CostCenterID
  GROUP BY a.AccountID, a.AccountNumber, a.AccountName, a.AccountType, a.ParentID, CASE WHEN $4 THEN coalesce(g.CostCenterID, 0) ELSE 0 END
  ORDER BY a.AccountNumber
$$;

-- "EXEC [PELRAVELLoadReportingAccountBalancesByRangeCC] <ClientID>, <Start>, <End>" -> the period's amounts per account and cost center.
CREATE OR REPLACE FUNCTION PELRAVELLoadReportingAccountBalancesByRangeCC(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, CostCenterID integer,
  CostCenterName varchar, Balance numeric, TransactionCount integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_balances($1, $2, $3, true) $$;

-- "EXEC [LoadReportingAccountBudgetByRangeByID] <ClientID>, <Year>, <StartMonth>, <EndMonth>, <BudgetID>".
CREATE OR REPLACE FUNCTION LoadReportingAccountBudgetByRangeByID(p_ClientID integer, p_Year integer, p_StartMonth integer, p_EndMonth integer, p_BudgetID integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, CostCenterID integer,
  Year integer, BudgetedAmount numeric, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_budget($1, $2, $3, $4, $5, false) $$;

-- "EXEC [LoadReportingAccountBudgetedByRangeByBudgetID] <ClientID>, <Year>, <StartMonth>, <EndMonth>, <BudgetID>".
CREATE OR REPLACE FUNCTION LoadReportingAccountBudgetedByRangeByBudgetID(p_ClientID integer, p_Year integer, p_StartMonth integer, p_EndMonth integer, p_BudgetID integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, CostCenterID integer,
  Year integer, BudgetedAmount numeric, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_budget($1, $2, $3, $4, $5, false) $$;

-- "EXEC [PELRAVELLoadReportingAccountBudgetedByRange] <ClientID>, <StartMonth>, <EndMonth>, <BudgetID>".
CREATE OR REPLACE FUNCTION PELRAVELLoadReportingAccountBudgetedByRange(p_ClientID integer, p_StartMonth integer, p_EndMonth integer, p_BudgetID integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, CostCenterID integer,
  Year integer, BudgetedAmount numeric, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_budget($1, NULL, $2, $3, $4, false) $$;

-- "EXEC [PELRAVELLoadReportingAccountBudgetedByRangeCC] <ClientID>, <Year>, <StartMonth>, <EndMonth>" (the year's budget).
CREATE OR REPLACE FUNCTION PELRAVELLoadReportingAccountBudgetedByRangeCC(p_ClientID integer, p_Year integer, p_StartMonth integer, p_EndMonth integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, CostCenterID integer,
  Year integer, BudgetedAmount numeric, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_budget($1, $2, $3, $4, 0, true) $$;

-- "EXEC [PELRAVELLoadReportingAccountBudgetedByRangeByBudgetIDCC] <ClientID>, <Year>, <StartMonth>, <EndMonth>, <BudgetID>".
CREATE OR REPLACE FUNCTION PELRAVELLoadReportingAccountBudgetedByRangeByBudgetIDCC(p_ClientID integer, p_Year integer, p_StartMonth integer, p_EndMonth integer, p_BudgetID integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, CostCenterID integer,
  Year integer, BudgetedAmount numeric, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_budget($1, $2, $3, $4, $5, true) $$;

-- "EXEC [PELRAVELLoadReportingAccountBudgetByRangeByIDCC] <ClientID>, <Year>, <StartMonth>, <EndMonth>, <BudgetID>".
CREATE OR REPLACE FUNCTION PELRAVELLoadReportingAccountBudgetByRangeByIDCC(p_ClientID integer, p_Year integer, p_StartMonth integer, p_EndMonth integer, p_BudgetID integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, CostCenterID integer,
  Year integer, BudgetedAmount numeric, Balance numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_budget($1, $2, $3, $4, $5, true) $$;

-- "RPT_LoadAnnualBudget" (BudgetID) -> the budget's accounts with their year's amount.
CREATE OR REPLACE FUNCTION RPT_LoadAnnualBudget(p_BudgetID integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, CostCenterID integer,
  Year integer, BudgetedAmount numeric, AnnualAmount numeric)
LANGUAGE sql STABLE AS $$
  SELECT r.AccountID, r.AccountNumber, r.AccountName, r.AccountType, r.ParentID, r.CostCenterID, r.Year, r.BudgetedAmount, r.Balance
  FROM Budgets b CROSS JOIN LATERAL rpt_budget(b.ClientID, b.Year, 1, 12, b.BudgetID, false) r WHERE b.BudgetID = $1
$$;

-- "EXEC [GetAccountBalanceByDateCC] <ClientID>, <AccountID>, <Date>" -> the account's balance before the date, per cost center.
CREATE OR REPLACE FUNCTION GetAccountBalanceByDateCC(p_ClientID integer, p_AccountID integer, p_Date timestamp)
RETURNS TABLE (AccountID integer, CostCenterID integer, Amount numeric)
LANGUAGE sql STABLE AS $$
  SELECT g.AccountID, coalesce(g.CostCenterID, 0), sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END)::numeric(19,4)
  FROM GeneralLedger g WHERE g.ClientID = $1 AND g.AccountID = $2 AND NOT coalesce(g.IsDeleted, false) AND g.PostingDate < $3
  GROUP BY g.AccountID, coalesce(g.CostCenterID, 0) ORDER BY 2
$$;

-- The estimated balance of an account at the end of a year: what is posted through the year's end (per cost center).
CREATE OR REPLACE FUNCTION rpt_prioryear(p_ClientID integer, p_AccountID integer, p_Year integer)
RETURNS TABLE (AccountID integer, CostCenterID integer, Amount numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM GetAccountBalanceByDateCC($1, $2, make_timestamp($3 + 1, 1, 1, 0, 0, 0)) $$;

-- "EXEC [PriorYearEstBalanceCC] <ClientID>, <AccountID>, <Year>" -> per cost center.
CREATE OR REPLACE FUNCTION PriorYearEstBalanceCC(p_ClientID integer, p_AccountID integer, p_Year integer)
RETURNS TABLE (AccountID integer, CostCenterID integer, Amount numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_prioryear($1, $2, $3) $$;

-- "EXEC [PriorYearEstBalancePartialByCC] <ClientID>, <AccountID>, <Year>, <CostCenterID 0: all>" -> per cost center.
CREATE OR REPLACE FUNCTION PriorYearEstBalancePartialByCC(p_ClientID integer, p_AccountID integer, p_Year integer, p_CostCenterID integer)
RETURNS TABLE (AccountID integer, CostCenterID integer, Amount numeric)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_prioryear($1, $2, $3) r WHERE coalesce($4, 0) = 0 OR r.CostCenterID = $4 $$;

-- "EXEC [PriorYearEstBalancePartial] <ClientID>, <AccountID>, <Year>, <CostCenterID 0: all>" -> the amount (scalar).
CREATE OR REPLACE FUNCTION PriorYearEstBalancePartial(p_ClientID integer, p_AccountID integer, p_Year integer, p_CostCenterID integer)
RETURNS TABLE (Amount numeric)
LANGUAGE sql STABLE AS $$ SELECT coalesce(sum(r.Amount), 0)::numeric(19,4) FROM rpt_prioryear($1, $2, $3) r WHERE coalesce($4, 0) = 0 OR r.CostCenterID = $4 $$;

-- "EXEC [PriorYearEstBalancePartialCC] <ClientID>, <AccountID>, <Year>, <CostCenterID>" -> the amount (scalar).
CREATE OR REPLACE FUNCTION PriorYearEstBalancePartialCC(p_ClientID integer, p_AccountID integer, p_Year integer, p_CostCenterID integer)
RETURNS TABLE (Amount numeric)
LANGUAGE sql STABLE AS $$ SELECT coalesce(sum(r.Amount), 0)::numeric(19,4) FROM rpt_prioryear($1, $2, $3) r WHERE coalesce($4, 0) = 0 OR r.CostCenterID = $4 $$;

-- ===== Payments, journal entries, web use, mailing, time and the lists across associations =====

-- CalPayReport: "EXEC CPG_CalPayReport <ClientID>, <ExceptionsOnly 1/0>, <StartDate>, <EndDate>" -> the client's gateway payments of the
-- period (only those not posted or reversed when exceptions only), with the payer, the account and its delinquency stage.
CREATE OR REPLACE FUNCTION CPG_CalPayReport(p_ClientID integer, p_ExceptionsOnly integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (TransactionID varchar, TransactionDate timestamp, TransactionType varchar, ClientName varchar, Name varchar, AccountNumber varchar,
  AccountNumberOnly varchar, UnitAddress varchar, LockboxCode varchar, Amount numeric, Fee numeric, TotalAmount numeric, ProviderStatus varchar,
  Posted boolean, Reversed boolean, Exception varchar, DelinquencyStatus varchar)
LANGUAGE sql STABLE AS $$
  SELECT g.TransactionID::varchar, g.TransactionDate, g.TransactionType::varchar, c.ClientName::varchar,
         coalesce((SELECT ct.DisplayName FROM Contacts ct WHERE ct.ContactID = g.ContactID), r.DisplayName)::varchar,
         concat_ws(' - ', r.AccountNumber, r.DisplayName)::varchar, r.AccountNumber::varchar, trim(concat_ws(' ', r.UnitNumber, r.Address1))::varchar,
         g.LockboxCode::varchar, g.UnitAmount, coalesce(g.TotalAmount, 0) - coalesce(g.UnitAmount, 0), g.TotalAmount, g.Status::varchar,
         coalesce(g.Posted, false), lower(coalesce(g.Status, '')) LIKE '%revers%',
         (CASE WHEN g.UnitAccountID IS NULL OR r.UnitAccountID IS NULL THEN 'Account not found'
               WHEN NOT coalesce(g.Posted, false) THEN 'Not posted' END)::varchar,
         (SELECT s.StageName FROM Delinquencies d JOIN DelinquencyStages s ON s.StageID = d.StageID
           WHERE d.UnitAccountID = g.UnitAccountID AND NOT d.IsDeleted AND coalesce(d.Closed, 0) = 0 ORDER BY d.DelinquencyID DESC LIMIT 1)::varchar
  FROM GatewayTransactions g JOIN Clients c ON c.ClientID = g.ClientID LEFT JOIN rpt_homeowner_rows r ON r.UnitAccountID = g.UnitAccountID
  WHERE (coalesce($1, 0) = 0 OR g.ClientID = $1) AND g.TransactionDate BETWEEN $3 AND $4
    AND (coalesce($2, 0) = 0 OR NOT coalesce(g.Posted, false) OR r.UnitAccountID IS NULL OR lower(coalesce(g.Status, '')) LIKE '%revers%')
  ORDER BY g.TransactionDate
$$;

-- AllJEReport: "GetAllJEReportData" (ClientID, StartDate, EndDate) -> every general ledger line of the client in the period.
CREATE OR REPLACE FUNCTION GetAllJEReportData(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (GLID integer, TransactionID integer, PostingDate timestamp, Account varchar, CostCenter varchar, Description varchar, Debit boolean, Amount numeric)
LANGUAGE sql STABLE AS $$
  SELECT g.GLID, g.TransactionID, g.PostingDate, concat_ws(' - ', a.AccountNumber, a.AccountName)::varchar,
         (SELECT concat_ws(' - ', cc.CostCenterNumber, cc.CostCenterName) FROM CostCenters cc WHERE cc.CostCenterID = g.CostCenterID)::varchar,
         g.Description::varchar, g.Debit, g.Amount
  FROM GeneralLedger g LEFT JOIN Accounts a ON a.AccountID = g.AccountID
  WHERE g.ClientID = $1 AND NOT coalesce(g.IsDeleted, false) AND g.PostingDate BETWEEN $2 AND $3
  ORDER BY g.PostingDate, g.TransactionID, g.GLID
$$;

-- CTAClientInformationReport: "GetCTAClientInformationReport" -> every association with its details.
CREATE OR REPLACE FUNCTION GetCTAClientInformationReport()
RETURNS TABLE (ClientID integer, ClientName varchar, LegalName varchar, ClientCode varchar, EIN varchar, Address varchar, City varchar,
  State varchar, Zip varchar, Phone varchar, Manager varchar, Units integer, Active varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, c.LegalName::varchar, c.ClientCode::varchar, c.EIN::varchar, c.OfficialAddress1::varchar,
         c.OfficialCity::varchar, c.OfficialState::varchar, c.OfficialZip::varchar, c.OfficialPhone::varchar,
         (SELECT trim(concat_ws(' ', e.FirstName, e.LastName)) FROM Employees e WHERE e.EmployeeID = c.ManagerID)::varchar,
         (SELECT count(*)::integer FROM Units u WHERE u.ClientID = c.ClientID AND NOT u.IsDeleted),
         (CASE WHEN coalesce(c.InActive, false) THEN 'No' ELSE 'Yes' END)::varchar
  FROM Clients c WHERE NOT c.IsDeleted ORDER BY c.ClientName
$$;

-- The homeowners' web logins (a contact's first login) with their home: the web use reports read them.
CREATE OR REPLACE VIEW rpt_web_logins AS
  SELECT r.ClientID, r.ClientName, c.LegalName AS ClientLegalName, r.UnitAccountID, r.AccountNumber, r.DisplayName, r.UnitNumber, r.Address1, r.Address2,
         r.City, r.State, r.ZipCode, r.MailingAddress1, r.MailingAddress2, r.MailingAddressUnitNumber, r.MailingCity, r.MailingState, r.MailingZipCode,
         l.LoginID, l.UserName, l.Password
  FROM rpt_homeowner_rows r JOIN Clients c ON c.ClientID = r.ClientID
    JOIN Contacts ct ON ct.ContactID = r.ContactID JOIN Logins l ON l.LoginID = ct.LoginID1 AND NOT l.IsDeleted
  WHERE r.IsCurrent;

-- CaliberWebUsageReport: "EXEC [LoadCaliberWebUsageReportData] <ClientID>" -> the client's web users with their last login.
CREATE OR REPLACE FUNCTION LoadCaliberWebUsageReportData(p_ClientID integer)
RETURNS TABLE (LoginName varchar, Username varchar, LastLoggedIn timestamp, UnitNumber varchar, Address1 varchar, City varchar, State varchar, ZipCode varchar)
LANGUAGE sql STABLE AS $$
  SELECT w.DisplayName::varchar, w.UserName::varchar, (SELECT max(g.DateCreated) FROM CaliberWebLoginLog g WHERE g.LoginID = w.LoginID),
         w.UnitNumber::varchar, w.Address1::varchar, w.City::varchar, w.State::varchar, w.ZipCode::varchar
  FROM rpt_web_logins w WHERE w.ClientID = $1 ORDER BY 3 DESC NULLS LAST, 1
$$;

-- CaliberWebUsageDetails: "EXEC [REPORT_GetCaliberWebUsageDetails] <Year>, <Month>, <ClientID 0: all>" -> each login of the month.
CREATE OR REPLACE FUNCTION REPORT_GetCaliberWebUsageDetails(p_Year integer, p_Month integer, p_ClientID integer)
RETURNS TABLE (Client varchar, Name varchar, Username varchar, LoginDate timestamp, LastLoggedInDate timestamp, UnitNumber varchar, Address1 varchar,
  City varchar, State varchar, ZipCode varchar)
LANGUAGE sql STABLE AS $$
  SELECT w.ClientName::varchar, w.DisplayName::varchar, w.UserName::varchar, g.DateCreated,
         (SELECT max(x.DateCreated) FROM CaliberWebLoginLog x WHERE x.LoginID = w.LoginID), w.UnitNumber::varchar, w.Address1::varchar,
         w.City::varchar, w.State::varchar, w.ZipCode::varchar
  FROM CaliberWebLoginLog g JOIN rpt_web_logins w ON w.LoginID = g.LoginID
  WHERE extract(year FROM g.DateCreated) = $1 AND extract(month FROM g.DateCreated) = $2 AND (coalesce($3, 0) = 0 OR w.ClientID = $3)
  ORDER BY w.ClientName, g.DateCreated
$$;

-- CaliberWebUsageSummary: "EXEC [REPORT_GetCaliberWebUsageSummary] <Start>, <End>" -> each client's logins a month.
CREATE OR REPLACE FUNCTION REPORT_GetCaliberWebUsageSummary(p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (Client varchar, Year integer, Month integer, Logins integer, UniqueLogins integer)
LANGUAGE sql STABLE AS $$
  SELECT w.ClientName::varchar, extract(year FROM g.DateCreated)::integer, extract(month FROM g.DateCreated)::integer, count(*)::integer,
         count(DISTINCT g.LoginID)::integer
  FROM CaliberWebLoginLog g JOIN rpt_web_logins w ON w.LoginID = g.LoginID WHERE g.DateCreated BETWEEN $1 AND $2
  GROUP BY 1, 2, 3 ORDER BY 1, 2, 3
$$;

-- CaliberWebUserNameReport: "EXEC [RPT_GetWebUIDPWDs]" -> every current account's web user name and password.
CREATE OR REPLACE FUNCTION RPT_GetWebUIDPWDs()
RETURNS TABLE (ClientName varchar, AccountNumber varchar, UserName varchar, Password varchar)
LANGUAGE sql STABLE AS $$
  SELECT w.ClientName::varchar, w.AccountNumber::varchar, w.UserName::varchar, w.Password::varchar FROM rpt_web_logins w ORDER BY 1, 2
$$;

-- CaliberWebMailingReport: "EXEC [RPT_MailingReport]" -> every web user with its mailing and home address.
CREATE OR REPLACE FUNCTION RPT_MailingReport()
RETURNS TABLE (ClientLegalName varchar, CouponAccountNumber varchar, Recipient varchar, MailingUnitNumber varchar, MailingAddress1 varchar,
  MailingAddress2 varchar, MailingCity varchar, MailingState varchar, MailingZip varchar, UnitNumber varchar, UnitAddress1 varchar,
  UnitAddress2 varchar, UserName varchar, Password varchar)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(w.ClientLegalName, w.ClientName)::varchar, w.AccountNumber::varchar, w.DisplayName::varchar, w.MailingAddressUnitNumber::varchar,
         w.MailingAddress1::varchar, w.MailingAddress2::varchar, w.MailingCity::varchar, w.MailingState::varchar, w.MailingZipCode::varchar,
         w.UnitNumber::varchar, w.Address1::varchar, w.Address2::varchar, w.UserName::varchar, w.Password::varchar
  FROM rpt_web_logins w ORDER BY 1, 2
$$;

-- MailingMatrixReport: "EXEC [RPT_GetMailingMatrixReportDataForClientID] <ClientID>" -> each contact of the client's current accounts
-- with how each kind of mail reaches it (Mail, Email, Both or None: its own setting, else the item's default).
CREATE OR REPLACE FUNCTION RPT_GetMailingMatrixReportDataForClientID(p_ClientID integer)
RETURNS TABLE (ContactID integer, AccountNumber varchar, DisplayName varchar, FirstName1 varchar, LastName1 varchar, IsOwner boolean,
  IsRenter boolean, IsOccupant boolean, LotNumber integer, UnitNumber varchar, Address1 varchar, Address2 varchar,
  Statements varchar, Coupons varchar, Delinquency varchar, Compliance varchar, Architectural varchar, Miscellaneous varchar)
LANGUAGE sql STABLE AS $$
  WITH m AS (
    SELECT cr.ContactID, i.Correspondence,
           CASE coalesce(CASE WHEN s.ID IS NOT NULL THEN (CASE WHEN s.Mail THEN 1 ELSE 0 END) + (CASE WHEN s.Email THEN 2 ELSE 0 END) END, i.DefaultBitmask)
             WHEN 1 THEN 'Mail' WHEN 2 THEN 'Email' WHEN 3 THEN 'Both' ELSE 'None' END AS Way
    FROM contact_rows cr JOIN MailingMatrixItems i ON NOT i.IsDeleted AND i.UserType = 0 AND i.ClientID IN (0, cr.ClientID)
      LEFT JOIN MailingMatrixSettings s ON s.MailingMatrixID = i.MailingMatrixID AND s.RefID = cr.ContactID
    WHERE cr.ClientID = $1)
  SELECT cr.ContactID, ua.AccountNumber::varchar, cr.DisplayName::varchar, cr.FirstName1::varchar, cr.LastName1::varchar, coalesce(cr.IsOwner, false),
         coalesce(cr.Renter, false), coalesce(cr.IsOccupant, false), u.LotNumber, u.UnitNumber::varchar, u.Address1::varchar, u.Address2::varchar,
         (SELECT max(m.Way) FROM m WHERE m.ContactID = cr.ContactID AND m.Correspondence ILIKE '%statement%')::varchar,
         (SELECT max(m.Way) FROM m WHERE m.ContactID = cr.ContactID AND m.Correspondence ILIKE '%coupon%')::varchar,
         (SELECT max(m.Way) FROM m WHERE m.ContactID = cr.ContactID AND m.Correspondence ILIKE '%delinquen%')::varchar,
         (SELECT max(m.Way) FROM m WHERE m.ContactID = cr.ContactID AND (m.Correspondence ILIKE '%complian%' OR m.Correspondence ILIKE '%violation%'))::varchar,
         (SELECT max(m.Way) FROM m WHERE m.ContactID = cr.ContactID AND m.Correspondence ILIKE '%architect%')::varchar,
         (SELECT max(m.Way) FROM m WHERE m.ContactID = cr.ContactID AND m.Correspondence !~* '(statement|coupon|delinquen|complian|violation|architect)')::varchar
  FROM contact_rows cr JOIN UnitAccounts ua ON ua.UnitAccountID = cr.UnitAccountID JOIN Units u ON u.UnitID = cr.UnitID
  WHERE cr.ClientID = $1 AND cr.IsCurrent ORDER BY u.LotNumber, u.UnitNumber, cr.IsPrimary DESC
$$;

-- MutualPayVendorsReport, ApVendorReport: "RPT_MutualPayVendors" -> the vendors paid electronically, with their bank details.
CREATE OR REPLACE FUNCTION RPT_MutualPayVendors()
RETURNS TABLE (ClientID integer, VendorID integer, VendorName varchar, CompanyName varchar, VendorCode varchar, ACHBankName varchar,
  ACHRoutingNumber varchar, ACHAccountNumber varchar, Active boolean)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(v.RefID, 0), v.VendorID, v.VendorName::varchar, v.CompanyName::varchar, v.VendorCode::varchar, v.ACHBankName::varchar,
         v.ACHRoutingNumber::varchar, v.ACHAccountNumber::varchar, coalesce(v.IsActive, true)
  FROM Vendors v WHERE NOT v.IsDeleted AND coalesce(v.ACHActive, false) ORDER BY v.VendorName
$$;

-- TimeTrackingReport: "TT_GetTimeTrackingReport" (StartDate, EndDate) -> two tables, as the report reads them: each client's
-- total time in the period, then the time entries of the period by client and worker. Each is handed over as a cursor (the
-- stand-in reads a procedure's several result sets so). (Its first form returned the entries alone: dropped, as a return
-- type can't be replaced.)
DROP FUNCTION IF EXISTS TT_GetTimeTrackingReport(timestamp, timestamp);
CREATE OR REPLACE FUNCTION TT_GetTimeTrackingReport(p_StartDate timestamp, p_EndDate timestamp)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
BEGIN
  RETURN NEXT tsql_open('tt_gettimetrackingreport_clients',
    'SELECT t.ClientID, c.ClientName::varchar AS ClientName, sum(t.TimeSpan)::numeric AS TimeSpent
    FROM TimeEntries t LEFT JOIN Clients c ON c.ClientID = t.ClientID
    WHERE NOT coalesce(t.IsDeleted, false) AND t.EntryDate BETWEEN $1[1]::timestamp AND $1[2]::timestamp GROUP BY t.ClientID, c.ClientName ORDER BY c.ClientName',
    p_StartDate::text, p_EndDate::text);
  RETURN NEXT tsql_open('tt_gettimetrackingreport_entries',
    'SELECT t.TimeID, t.ClientID, c.ClientName::varchar AS ClientName, t.EntryDate,
           (SELECT trim(concat_ws('' '', e.FirstName, e.LastName)) FROM Employees e WHERE e.EmployeeID = t.WorkUserID)::varchar AS WorkUserName,
           t.Description::varchar AS Description, t.TimeSpan::numeric AS TimeSpent
    FROM TimeEntries t LEFT JOIN Clients c ON c.ClientID = t.ClientID
    WHERE NOT coalesce(t.IsDeleted, false) AND t.EntryDate BETWEEN $1[1]::timestamp AND $1[2]::timestamp ORDER BY c.ClientName, t.EntryDate',
    p_StartDate::text, p_EndDate::text);
END $$;

-- VacantClosings: "EXEC [GetVacantClosingsReportData] <Start>, <End>" -> the homes whose vacancy changed in the period.
CREATE OR REPLACE FUNCTION GetVacantClosingsReportData(p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (ClientID integer, ClientName varchar, UnitID integer, LotNumber integer, UnitNumber varchar, Address1 varchar, Vacant boolean, VacancyChangeDate timestamp)
LANGUAGE sql STABLE AS $$
  SELECT u.ClientID, c.ClientName::varchar, u.UnitID, u.LotNumber, u.UnitNumber::varchar, u.Address1::varchar, coalesce(u.Vacant, false), u.VacancyChangeDate
  FROM Units u JOIN Clients c ON c.ClientID = u.ClientID
  WHERE NOT u.IsDeleted AND u.VacancyChangeDate BETWEEN $1 AND $2 ORDER BY c.ClientName, u.VacancyChangeDate
$$;

-- VacantClosings: "EXEC [GetVacancyCounts] <Start>, <End>" -> each client's homes: all, vacant now, vacant before the period, changed in it.
CREATE OR REPLACE FUNCTION GetVacancyCounts(p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (ClientID integer, TotalCount integer, VacantCount integer, PreviousVacantCount integer, VacantChangeCount integer)
LANGUAGE sql STABLE AS $$
  SELECT u.ClientID, count(*)::integer, count(*) FILTER (WHERE coalesce(u.Vacant, false))::integer,
         count(*) FILTER (WHERE coalesce(u.Vacant, false) <> coalesce(u.VacancyChangeDate BETWEEN $1 AND $2, false))::integer,
         count(*) FILTER (WHERE u.VacancyChangeDate BETWEEN $1 AND $2)::integer
  FROM Units u WHERE NOT u.IsDeleted GROUP BY u.ClientID ORDER BY 1
$$;

-- HomeLevelClientActivityReport: "LoadHomeLevelReportingClientAccountActivity" (AccountNumber, StartDate, EndDate, UserID) -> the account of
-- that number in each client: balance before the period, debits, credits, net change and balance at its end.
CREATE OR REPLACE FUNCTION LoadHomeLevelReportingClientAccountActivity(p_AccountNumber varchar, p_StartDate timestamp, p_EndDate timestamp, p_UserID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, AccountID integer, BeginBalance numeric, TotalDebit numeric, TotalCredit numeric, NetChange numeric, Balance numeric)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, a.AccountID, x.B, x.D, x.C, x.D - x.C, x.B + x.D - x.C
  FROM Accounts a JOIN Clients c ON c.ClientID = a.ClientID AND NOT c.IsDeleted
    CROSS JOIN LATERAL (SELECT coalesce(sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END) FILTER (WHERE g.PostingDate < $2), 0)::numeric(19,4) AS B,
                               coalesce(sum(g.Amount) FILTER (WHERE g.Debit AND g.PostingDate BETWEEN $2 AND $3), 0)::numeric(19,4) AS D,
                               coalesce(sum(g.Amount) FILTER (WHERE NOT g.Debit AND g.PostingDate BETWEEN $2 AND $3), 0)::numeric(19,4) AS C
                        FROM GeneralLedger g WHERE g.AccountID = a.AccountID AND NOT coalesce(g.IsDeleted, false)) x
  WHERE a.AccountNumber = $1 AND NOT coalesce(a.IsDeleted, false) ORDER BY c.ClientName
$$;

-- HomeLevelClientGLBalanceReport: "LoadHomeLevelReportingClientGLAccountBalances" (AccountNumber, EndDate, UserID) -> that account's
-- balance at the date in each client.
CREATE OR REPLACE FUNCTION LoadHomeLevelReportingClientGLAccountBalances(p_AccountNumber varchar, p_EndDate timestamp, p_UserID integer)
RETURNS TABLE (ClientID integer, ClientName varchar, AccountID integer, Balance numeric)
LANGUAGE sql STABLE AS $$
  SELECT r.ClientID, r.ClientName, r.AccountID, r.Balance FROM LoadHomeLevelReportingClientAccountActivity($1, $2, $2, $3) r
$$;

-- HomeBankInfoReport: "EXEC [REPORT_HomeBankInfo] <BankID>, <Date>" -> the bank's accounts in each client with their balance at the date.
CREATE OR REPLACE FUNCTION REPORT_HomeBankInfo(p_BankID integer, p_Date timestamp)
RETURNS TABLE (ClientID integer, ClientName varchar, Account varchar, BankAccountNumber varchar, RoutingNumber varchar, Balance numeric)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, concat_ws(' - ', a.AccountNumber, a.AccountName)::varchar, a.BankAccountNumber::varchar,
         b.RoutingNumber::varchar,
         coalesce((SELECT sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END) FROM GeneralLedger g
                   WHERE g.AccountID = a.AccountID AND NOT coalesce(g.IsDeleted, false) AND g.PostingDate <= $2), 0)::numeric(19,4)
  FROM Accounts a JOIN Clients c ON c.ClientID = a.ClientID AND NOT c.IsDeleted JOIN Banks b ON b.BankID = a.BankID
  WHERE a.BankID = $1 AND NOT coalesce(a.IsDeleted, false) ORDER BY c.ClientName, a.AccountNumber
$$;

-- MaintenanceCompanyInvoiceReport: "LoadMaintenanceCoInvoiceReportData" (StartDate, EndDate) -> the invoices of the period from vendors that
-- are maintenance companies.
CREATE OR REPLACE FUNCTION LoadMaintenanceCoInvoiceReportData(p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (InvoiceID integer, ClientID integer, ClientName varchar, PayeeName varchar, InvoiceNumber varchar, InvoiceDate timestamp,
  Amount numeric, HomeownerBillable boolean)
LANGUAGE sql STABLE AS $$
  SELECT i.InvoiceID, i.ClientID, c.ClientName::varchar, coalesce(v.CompanyName, v.VendorName)::varchar, i.InvoiceNumber::varchar, i.InvoiceDate, i.Amount,
         EXISTS (SELECT 1 FROM MaintenanceProblems m WHERE m.VendorID = v.VendorID AND m.ClientID = i.ClientID AND coalesce(m.HomeownerBillable, false))
  FROM Invoices i JOIN Vendors v ON v.VendorID = i.PayeeID AND coalesce(v.MaintenanceCompany, false) JOIN Clients c ON c.ClientID = i.ClientID
  WHERE i.PayeeType = 14 AND NOT coalesce(i.IsDeleted, false) AND NOT coalesce(i.Voided, false) AND i.InvoiceDate BETWEEN $1 AND $2
  ORDER BY c.ClientName, i.InvoiceDate
$$;

-- ===== Sign-in sheets, custom field lists, the corporate AR aging =====

-- SignInSheet: "EXEC [LoadSignInSheetData] <ClientID>, <Prefix 1/0>, <ActualDelinqPrefix True/False>" -> each contact of the client's current
-- accounts with its home, balance, and whether the home has open violations or the account an open delinquency (the report marks them).
CREATE OR REPLACE FUNCTION LoadSignInSheetData(p_ClientID integer, p_Prefix integer, p_ActualDelinqPrefix boolean)
RETURNS TABLE (UnitAccountID integer, GroupID integer, LotNumber integer, Block varchar, UnitNumber varchar, DistrictNumber varchar, Address varchar,
  MailingAddress varchar, MailingUnitNumber varchar, DisplayName varchar, FirstName varchar, MiddleInitial varchar, LastName varchar, Entity varchar,
  UseDisplayName boolean, Email varchar, Phone varchar, IsPrimary boolean, StartDate timestamp, PercentOwnership float8, Balance numeric,
  IsNonCompliant boolean, IsActuallyDelinquent boolean)
LANGUAGE sql STABLE AS $$
  SELECT cr.UnitAccountID, cr.GroupID, u.LotNumber, u.Block::varchar, u.UnitNumber::varchar, u.DistrictNumber::varchar, u.Address1::varchar,
         CASE WHEN coalesce(cr.SameAsUnit, true) THEN u.Address1 ELSE cr.Address1 END::varchar,
         CASE WHEN coalesce(cr.SameAsUnit, true) THEN u.UnitNumber ELSE cr.UnitNumber END::varchar,
         cr.DisplayName::varchar, cr.FirstName1::varchar, cr.MiddleInitial1::varchar, cr.LastName1::varchar, cr.Entity::varchar,
         coalesce(cr.Entity, '') <> '' OR coalesce(cr.LastName1, '') = '', cr.Email1::varchar, cr.PrimaryPhone::varchar,
         coalesce(cr.IsPrimary, false), cr.StartDate, u.PercentOwnership, ua_balance(cr.UnitAccountID),
         EXISTS (SELECT 1 FROM Violations v WHERE v.UnitID = u.UnitID AND NOT v.IsDeleted AND v.Status NOT IN (1, 3)),
         EXISTS (SELECT 1 FROM Delinquencies d WHERE d.UnitAccountID = cr.UnitAccountID AND NOT d.IsDeleted AND coalesce(d.Closed, 0) = 0)
  FROM contact_rows cr JOIN Units u ON u.UnitID = cr.UnitID
  WHERE cr.ClientID = $1 AND cr.IsCurrent AND coalesce(cr.IsOwner, true)
  ORDER BY cr.GroupID, u.LotNumber, u.UnitNumber, cr.IsPrimary DESC
$$;

-- SignInSheet: "EXEC GetGroupNameString <GroupID>" -> the group's name (scalar).
CREATE OR REPLACE FUNCTION GetGroupNameString(p_GroupID integer) RETURNS TABLE (GroupName varchar)
LANGUAGE sql STABLE AS $$ SELECT g.GroupName::varchar FROM Groups g WHERE g.GroupID = $1 $$;

-- frmReportDefinition: "EXEC [LoadAllClientCustomFieldsForReports]" -> every custom field type with the kind of record it is for
-- (TargetRefType: 3 home, 13 account, 24 contact, ...).
CREATE OR REPLACE FUNCTION LoadAllClientCustomFieldsForReports()
RETURNS TABLE (CFTypeID integer, CFDisplayName varchar, TargetRefType integer, ClientID integer, CFDataType integer)
LANGUAGE sql STABLE AS $$
  SELECT t.ID, t.CFDisplayName::varchar, t.CFTargetRefTypeID, t.ClientID, t.CFDataType::integer
  FROM CFTypes t WHERE NOT coalesce(t.IsDeleted, false) ORDER BY t.CFDisplayName
$$;

-- frmReportDefinition: "EXEC [LoadUnitUnitAccountContactCustomFields]" -> the custom field types of homes, accounts and contacts.
CREATE OR REPLACE FUNCTION LoadUnitUnitAccountContactCustomFields()
RETURNS TABLE (CFTypeID integer, CFDisplayName varchar, TargetRefType integer, ClientID integer, CFDataType integer)
LANGUAGE sql STABLE AS $$
  SELECT * FROM LoadAllClientCustomFieldsForReports() f WHERE f.TargetRefType IN (3, 13, 24)
$$;

-- CorporateAccountARAgingReport: "EXEC [dbo].[CorporateAccountARAgingReport] <ClientID>, <UserID>, '<AsOf>'" -> three results, as cursors:
-- each account owing (TotalDue; its amounts by age: CurrentBalance, 30Days, 60Days, 90Days), the totals with counts, and the amounts by
-- posting code. An amount's age is the days from its posting to the date (current under 30).
CREATE OR REPLACE FUNCTION CorporateAccountARAgingReport(p_ClientID integer, p_UserID integer, p_AsOf timestamp)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
DECLARE
  q text := 'SELECT r.UnitAccountID, r.AccountNumber, r.DisplayName, pc.PostingCode, t.Amount,
               CASE WHEN t.PostingDate > $2 - interval ''30 days'' THEN 0 WHEN t.PostingDate > $2 - interval ''60 days'' THEN 1
                    WHEN t.PostingDate > $2 - interval ''90 days'' THEN 2 ELSE 3 END AS Age
             FROM ARTransactions t JOIN rpt_homeowner_rows r ON r.UnitAccountID = t.UnitAccountID
               LEFT JOIN PostingCodes pc ON pc.PostingCodeID = t.PostingCodeID
             WHERE r.ClientID = $1 AND NOT t.IsDeleted AND t.PostingDate <= $2';
BEGIN
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'corporatearaging_accounts') THEN EXECUTE 'CLOSE corporatearaging_accounts'; END IF;
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'corporatearaging_totals') THEN EXECUTE 'CLOSE corporatearaging_totals'; END IF;
  IF EXISTS (SELECT 1 FROM pg_cursors WHERE name = 'corporatearaging_postingcodes') THEN EXECUTE 'CLOSE corporatearaging_postingcodes'; END IF;
  EXECUTE 'DECLARE corporatearaging_accounts CURSOR WITH HOLD FOR
    SELECT a.UnitAccountID, a.DisplayName AS ClientName, a.AccountNumber AS Account, sum(a.Amount) AS TotalDue,
           coalesce(sum(a.Amount) FILTER (WHERE a.Age = 0), 0) AS CurrentBalance, coalesce(sum(a.Amount) FILTER (WHERE a.Age = 1), 0) AS "30Days",
           coalesce(sum(a.Amount) FILTER (WHERE a.Age = 2), 0) AS "60Days", coalesce(sum(a.Amount) FILTER (WHERE a.Age = 3), 0) AS "90Days"
    FROM (' || q || ') a GROUP BY a.UnitAccountID, a.DisplayName, a.AccountNumber HAVING sum(a.Amount) <> 0 ORDER BY a.AccountNumber' USING p_ClientID, p_AsOf;
  EXECUTE 'DECLARE corporatearaging_totals CURSOR WITH HOLD FOR
    SELECT sum(x.TotalDue) AS Totals, sum(x.C) AS TotalCurrent, sum(x.D30) AS Total30Days, sum(x.D60) AS Total60Days, sum(x.D90) AS Total90Days,
           count(*) AS TotalCount, count(*) FILTER (WHERE x.C <> 0) AS CurrentBalanceCount, count(*) FILTER (WHERE x.D30 <> 0) AS "30DaysbalanceCount",
           count(*) FILTER (WHERE x.D60 <> 0) AS "60DaysbalanceCount", count(*) FILTER (WHERE x.D90 <> 0) AS "90DaysbalanceCount"
    FROM (SELECT a.UnitAccountID, sum(a.Amount) AS TotalDue, coalesce(sum(a.Amount) FILTER (WHERE a.Age = 0), 0) AS C,
                 coalesce(sum(a.Amount) FILTER (WHERE a.Age = 1), 0) AS D30, coalesce(sum(a.Amount) FILTER (WHERE a.Age = 2), 0) AS D60,
                 coalesce(sum(a.Amount) FILTER (WHERE a.Age = 3), 0) AS D90
          FROM (' || q || ') a GROUP BY a.UnitAccountID HAVING sum(a.Amount) <> 0) x' USING p_ClientID, p_AsOf;
  EXECUTE 'DECLARE corporatearaging_postingcodes CURSOR WITH HOLD FOR
    SELECT coalesce(a.PostingCode, '''') AS PostingCode, coalesce(sum(a.Amount) FILTER (WHERE a.Age = 0), 0) AS CurrentBalance,
           coalesce(sum(a.Amount) FILTER (WHERE a.Age = 1), 0) AS "30DaysPC", coalesce(sum(a.Amount) FILTER (WHERE a.Age = 2), 0) AS "60DaysPC",
           coalesce(sum(a.Amount) FILTER (WHERE a.Age = 3), 0) AS "90DaysPC"
    FROM (' || q || ') a GROUP BY 1 ORDER BY 1' USING p_ClientID, p_AsOf;
  RETURN NEXT 'corporatearaging_accounts';
  RETURN NEXT 'corporatearaging_totals';
  RETURN NEXT 'corporatearaging_postingcodes';
END $$;

-- Table-input GL reports
-- (089 GLReport, GLReportRefined, GLReportByCC, GLReportRefinedByCC, GLTrialBalanceCC: the accounts
-- and cost centers arrive as arrays of their IDs, first, then ClientID, the range and the fiscal year
-- start.) Amounts are debit-positive, as in the GL balances above; cost center 0 is "none".

-- The entries of the accounts in a range, each carrying its account's balance before the range
-- (BalForward) and since the fiscal year start up to the range (FYBalForward); an account with a
-- balance but no entries in the range gets one row of amount 0 that carries it. With cost centers
-- (p_ccs not NULL) a key is an account and one of them, else the account alone. A reversal posted
-- for a voided bill, payment or credit memo names the voided posting in VoidGLTransactionID.
CREATE OR REPLACE FUNCTION rep_gl_report_entries(p_accounts integer[], p_ccs integer[], p_clientid integer, p_start timestamp, p_end timestamp, p_fystart timestamp)
RETURNS TABLE (GLID integer, TransactionID integer, VoidGLTransactionID integer, AccountID integer, AccountNumber varchar, AccountName varchar,
               AccountCategory varchar, AccountType varchar, CostCenterID integer, CostCenterName varchar, PostingDate timestamp, Source integer,
               Debit boolean, Amount numeric(19,4), Description varchar, LongDescription text, BalForward numeric(19,4), FYBalForward numeric(19,4))
LANGUAGE sql STABLE AS $$
  WITH k AS (
    SELECT a.AccountID, a.AccountNumber::varchar AS AccountNumber, a.AccountName::varchar AS AccountName, ac.CategoryName::varchar AS CategoryName,
           t.AccountType::varchar AS AccountType, c.cc
    FROM Accounts a LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
    LEFT JOIN AccountCategories ac ON ac.AcctCategoryID = a.AcctCategoryID
    CROSS JOIN (SELECT DISTINCT unnest(COALESCE(p_ccs, ARRAY[NULL::integer])) AS cc) c
    WHERE a.ClientID = p_clientid AND a.AccountID = ANY(p_accounts) AND NOT COALESCE(a.IsDeleted, false)),
  g AS (
    SELECT k.AccountID, k.cc, g.GLID, g.TransactionID, g.PostingDate, g.Source, g.Debit, g.Amount, COALESCE(g.CostCenterID, 0) AS CostCenterID,
           g.Description, g.LongDescription, CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END AS Amt
    FROM k JOIN GeneralLedger g ON g.AccountID = k.AccountID AND g.ClientID = p_clientid AND NOT COALESCE(g.IsDeleted, false)
      AND g.PostingDate <= p_end AND (k.cc IS NULL OR COALESCE(g.CostCenterID, 0) = k.cc)),
  b AS (
    SELECT k.AccountID, k.cc, COALESCE(sum(g.Amt) FILTER (WHERE g.PostingDate < p_start), 0) AS BalForward,
           COALESCE(sum(g.Amt) FILTER (WHERE g.PostingDate >= p_fystart AND g.PostingDate < p_start), 0) AS FYBalForward,
           count(g.GLID) FILTER (WHERE g.PostingDate >= p_start) AS n
    FROM k LEFT JOIN g ON g.AccountID = k.AccountID AND g.cc IS NOT DISTINCT FROM k.cc GROUP BY 1, 2),
  v AS (
    SELECT d.VoidGLTransactionID AS vid, min(d.GLTransactionID) AS oid
    FROM (SELECT i.VoidGLTransactionID, i.GLTransactionID FROM Invoices i
          UNION ALL SELECT p.VoidGLTransactionID, p.GLTransactionID FROM Payments p
          UNION ALL SELECT m.VoidGLTransactionID, m.GLTransactionID FROM VendorCreditMemos m) d
    WHERE d.VoidGLTransactionID > 0 AND d.GLTransactionID > 0 GROUP BY 1),
  e AS (
    SELECT g.GLID, g.TransactionID, COALESCE(v.oid, 0) AS VoidGLTransactionID, k.AccountID, k.AccountNumber, k.AccountName, k.CategoryName, k.AccountType,
           COALESCE(k.cc, g.CostCenterID) AS CostCenterID, g.PostingDate, g.Source, g.Debit, g.Amount, g.Description::varchar AS Description,
           g.LongDescription, b.BalForward, b.FYBalForward, k.cc
    FROM k JOIN b ON b.AccountID = k.AccountID AND b.cc IS NOT DISTINCT FROM k.cc
    JOIN g ON g.AccountID = k.AccountID AND g.cc IS NOT DISTINCT FROM k.cc AND g.PostingDate >= p_start
    LEFT JOIN v ON v.vid = g.TransactionID
    UNION ALL
    SELECT NULL, 0, 0, k.AccountID, k.AccountNumber, k.AccountName, k.CategoryName, k.AccountType, COALESCE(k.cc, 0), p_start, NULL, NULL, 0, NULL,
           NULL, b.BalForward, b.FYBalForward, k.cc
    FROM k JOIN b ON b.AccountID = k.AccountID AND b.cc IS NOT DISTINCT FROM k.cc
    WHERE b.n = 0 AND (b.BalForward <> 0 OR b.FYBalForward <> 0))
  SELECT e.GLID, e.TransactionID, e.VoidGLTransactionID, e.AccountID, e.AccountNumber, e.AccountName, e.CategoryName, e.AccountType, e.CostCenterID,
         cc.CostCenterName::varchar, e.PostingDate, e.Source, e.Debit, e.Amount, e.Description, e.LongDescription, e.BalForward, e.FYBalForward
  FROM e LEFT JOIN CostCenters cc ON cc.CostCenterID = e.CostCenterID AND e.CostCenterID > 0
  ORDER BY e.AccountNumber, e.cc, e.PostingDate, e.GLID;
$$;

-- GLReport, GLReportRefined: @AccountIDs, @ClientID, @StartDate, @EndDate, @FYStartDate -> "GLE".
CREATE OR REPLACE FUNCTION GetGLReportEntries_New(p_accountids integer[], p_clientid integer, p_start timestamp, p_end timestamp, p_fystart timestamp)
RETURNS TABLE (GLID integer, TransactionID integer, VoidGLTransactionID integer, AccountID integer, AccountNumber varchar, AccountName varchar,
               AccountCategory varchar, AccountType varchar, CostCenterID integer, CostCenterName varchar, PostingDate timestamp, Source integer,
               Debit boolean, Amount numeric(19,4), Description varchar, LongDescription text, BalForward numeric(19,4), FYBalForward numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_gl_report_entries(p_accountids, NULL, p_clientid, p_start, p_end, p_fystart) $$;

-- GLReportRefinedByCC: @AccountIDs, @CostCenterIDs, then the same; the balances of each account and
-- cost center as BalanceForward and FYBalanceForward.
CREATE OR REPLACE FUNCTION GetGLReportEntriesCC(p_accountids integer[], p_ccids integer[], p_clientid integer, p_start timestamp, p_end timestamp, p_fystart timestamp)
RETURNS TABLE (GLID integer, TransactionID integer, VoidGLTransactionID integer, AccountID integer, AccountNumber varchar, AccountName varchar,
               AccountCategory varchar, AccountType varchar, CostCenterID integer, CostCenterName varchar, PostingDate timestamp, Source integer,
               Debit boolean, Amount numeric(19,4), Description varchar, LongDescription text, BalanceForward numeric(19,4), FYBalanceForward numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_gl_report_entries(p_accountids, COALESCE(p_ccids, '{}'), p_clientid, p_start, p_end, p_fystart) $$;

-- GLReportByCC: the same (its retained earnings come apart, from the two procedures below).
CREATE OR REPLACE FUNCTION GetGLReportEntriesCCWRE(p_accountids integer[], p_ccids integer[], p_clientid integer, p_start timestamp, p_end timestamp, p_fystart timestamp)
RETURNS TABLE (GLID integer, TransactionID integer, VoidGLTransactionID integer, AccountID integer, AccountNumber varchar, AccountName varchar,
               AccountCategory varchar, AccountType varchar, CostCenterID integer, CostCenterName varchar, PostingDate timestamp, Source integer,
               Debit boolean, Amount numeric(19,4), Description varchar, LongDescription text, BalanceForward numeric(19,4), FYBalanceForward numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_gl_report_entries(p_accountids, COALESCE(p_ccids, '{}'), p_clientid, p_start, p_end, p_fystart) $$;

-- GLTrialBalanceCC: @CostCenterIDs, @ClientID, @StartDate, @EndDate, @FYStartDate -> "results": each
-- account of the client with each cost center asked for, as GetGLTrialBalanceData gives an account.
CREATE OR REPLACE FUNCTION GetGLTrialBalanceDataCC_New(p_ccids integer[], p_clientid integer, p_start timestamp, p_end timestamp, p_fystart timestamp)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar, ParentID integer,
               CostCenterID integer, CostCenterName varchar, CostCenterNumber integer, BeginBalanceAmount numeric(19,4),
               FYBeginBalanceAmount numeric(19,4), DebitAmount numeric(19,4), CreditAmount numeric(19,4), CurrentAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber::varchar, a.AccountName::varchar, a.AccountTypeID, t.AccountType::varchar, COALESCE(a.ParentID, 0),
         c.cc, cc.CostCenterName::varchar, cc.CostCenterNumber,
         COALESCE(sum(g.Amt) FILTER (WHERE g.PostingDate < p_start), 0),
         COALESCE(sum(g.Amt) FILTER (WHERE g.PostingDate >= p_fystart AND g.PostingDate < p_start), 0),
         COALESCE(sum(g.Amount) FILTER (WHERE g.Debit AND g.PostingDate >= p_start), 0),
         COALESCE(sum(g.Amount) FILTER (WHERE NOT g.Debit AND g.PostingDate >= p_start), 0),
         COALESCE(sum(g.Amt), 0)
  FROM Accounts a CROSS JOIN (SELECT DISTINCT unnest(p_ccids) AS cc) c
  LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  LEFT JOIN CostCenters cc ON cc.CostCenterID = c.cc AND c.cc > 0
  LEFT JOIN (SELECT g.AccountID, COALESCE(g.CostCenterID, 0) AS cc, g.PostingDate, g.Debit, g.Amount, CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END AS Amt
             FROM GeneralLedger g WHERE g.ClientID = p_clientid AND NOT COALESCE(g.IsDeleted, false) AND g.PostingDate <= p_end) g
    ON g.AccountID = a.AccountID AND g.cc = c.cc
  WHERE a.ClientID = p_clientid AND NOT COALESCE(a.IsDeleted, false)
  GROUP BY a.AccountID, a.AccountNumber, a.AccountName, a.AccountTypeID, t.AccountType, a.ParentID, c.cc, cc.CostCenterName, cc.CostCenterNumber, t.DisplayOrder, a.DisplayOrder
  ORDER BY t.DisplayOrder, a.DisplayOrder, a.AccountNumber, c.cc;
$$;

-- The retained earnings of each cost center asked for (rep_retained_earnings by cost center):
-- @CostCenterIDs, @ClientID, @FYStartDate -> "results" (CostCenterID, Amount), in cost center order.
CREATE OR REPLACE FUNCTION rep_retained_earnings_cc(p_ccids integer[], p_clientid integer, p_fystart timestamp, p_reserve boolean)
RETURNS TABLE (CostCenterID integer, Amount numeric(19,4)) LANGUAGE sql STABLE AS $$
  SELECT c.cc, COALESCE(sum(x.Amt), 0)
  FROM (SELECT DISTINCT unnest(p_ccids) AS cc) c
  LEFT JOIN (SELECT COALESCE(g.CostCenterID, 0) AS cc, CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END AS Amt
             FROM GeneralLedger g JOIN Accounts a ON a.AccountID = g.AccountID JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
             WHERE g.ClientID = p_clientid AND NOT COALESCE(g.IsDeleted, false) AND g.PostingDate < p_fystart
               AND t.AccountType IN ('Income', 'Expense') AND COALESCE(a.Reserve, false) = p_reserve) x ON x.cc = c.cc
  GROUP BY c.cc ORDER BY c.cc;
$$;

CREATE OR REPLACE FUNCTION GetRetainedEarningsAmountCC_New(p_ccids integer[], p_clientid integer, p_fystart timestamp)
RETURNS TABLE (CostCenterID integer, Amount numeric(19,4)) LANGUAGE sql STABLE AS $$ SELECT * FROM rep_retained_earnings_cc(p_ccids, p_clientid, p_fystart, false) $$;

CREATE OR REPLACE FUNCTION GetReserveRetainedEarningsAmountCC_New(p_ccids integer[], p_clientid integer, p_fystart timestamp)
RETURNS TABLE (CostCenterID integer, Amount numeric(19,4)) LANGUAGE sql STABLE AS $$ SELECT * FROM rep_retained_earnings_cc(p_ccids, p_clientid, p_fystart, true) $$;

-- ---------------------------------------------------------------------------------------------
-- Table-input reports: the reports that send ID lists as table inputs (a one-column table arrives as
-- an integer[]; the inputs come first, then the scalar parameters).

-- BudgetLPlanningReportCC: "[BudgetPlanningReport]" (@CostCenterIDs, @ClientID, @CurrentBudgetFYStartDate,
-- @CurrentBudgetFYEndDate, @CurentBudgetTopDate, @BudgetIDProposedA, @BudgetIDProposedB, @StartYear) -> per selected
-- cost center (0: none) each income and expense account with a budget line or postings: the actuals of the three
-- fiscal years before (shown for years from @StartYear on that have an approved budget), the current fiscal year's
-- approved budget, its actuals through the top date, the projection (those actuals plus the budget of the fiscal
-- months after the top date's), and the proposed budgets A and B (-1: none) with their line notes. Amounts carry the
-- account type's sign (debits less credits where DebitPositive, else credits less debits); budget months are 0-11.
CREATE OR REPLACE FUNCTION BudgetPlanningReport(p_CostCenterIDs integer[], p_ClientID integer, p_FYStart timestamp, p_FYEnd timestamp,
  p_TopDate timestamp, p_BudgetIDProposedA integer, p_BudgetIDProposedB integer, p_StartYear integer)
RETURNS TABLE (CostCenterID integer, CostCenterName varchar, AccountTypeID integer, AccountType varchar, DebitPositive boolean,
  AcctCategoryID integer, CategoryName varchar, AccountID integer, AccountNumber varchar, AccountName varchar,
  PreviousBudget3Year integer, PreviousBudget2Year integer, PreviousBudget1Year integer, CurrentBudgetYear integer,
  PreviousBudget3Approved boolean, PreviousBudget2Approved boolean, PreviousBudget1Approved boolean,
  PreviousActualBudget3 numeric, PreviousActualBudget2 numeric, PreviousActualBudget1 numeric,
  CurrentYearBudget numeric, CurrentYearActualBudget numeric, CurrentYearProjectedBudget numeric, CurentActualBudgetTopDate timestamp,
  BudgetIDProposedA integer, BudgetIDProposedB integer, BudgetIDProposedAYear integer, BudgetIDProposedBYear integer,
  BudgetProposedA numeric, BudgetProposedANote text, BudgetProposedB numeric, BudgetProposedBNote text)
LANGUAGE sql STABLE AS $$
  WITH y AS (
    SELECT extract(year FROM $3)::integer AS cy, $3::date AS fs, ($4::date + 1) AS fe,
           ((extract(year FROM $5) - extract(year FROM $3)) * 12 + extract(month FROM $5) - extract(month FROM $3) + 1)::integer AS elapsed,
           (SELECT b.BudgetID FROM Budgets b WHERE b.ClientID = $2 AND b.Year = extract(year FROM $3) AND coalesce(b.Approved, false)
              AND NOT b.IsDeleted ORDER BY b.BudgetID DESC LIMIT 1) AS cur,
           coalesce((SELECT b.Year FROM Budgets b WHERE b.BudgetID = $6 AND coalesce($6, 0) > 0 AND NOT b.IsDeleted), -1) AS ya,
           coalesce((SELECT b.Year FROM Budgets b WHERE b.BudgetID = $7 AND coalesce($7, 0) > 0 AND NOT b.IsDeleted), -1) AS yb),
  prev AS (
    SELECT n, y.cy - n AS yr, (y.cy - n >= coalesce($8, 0) AND EXISTS (SELECT 1 FROM Budgets b WHERE b.ClientID = $2 AND b.Year = y.cy - n
             AND coalesce(b.Approved, false) AND NOT b.IsDeleted)) AS ok
    FROM y, generate_series(1, 3) n),
  gl AS (
    SELECT g.AccountID, coalesce(g.CostCenterID, 0) AS cc,
           sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END) FILTER (WHERE g.PostingDate >= y.fs - interval '3 years' AND g.PostingDate < y.fe - interval '3 years') AS p3,
           sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END) FILTER (WHERE g.PostingDate >= y.fs - interval '2 years' AND g.PostingDate < y.fe - interval '2 years') AS p2,
           sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END) FILTER (WHERE g.PostingDate >= y.fs - interval '1 year' AND g.PostingDate < y.fe - interval '1 year') AS p1,
           sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END) FILTER (WHERE g.PostingDate >= y.fs AND g.PostingDate <= $5) AS ytd
    FROM GeneralLedger g, y
    WHERE g.ClientID = $2 AND NOT coalesce(g.IsDeleted, false) AND g.PostingDate >= y.fs - interval '3 years' AND g.PostingDate < y.fe
    GROUP BY 1, 2),
  bud AS (
    SELECT l.AccountID, coalesce(l.CostCenterID, 0) AS cc,
           sum(i.Amount) FILTER (WHERE l.BudgetID = y.cur) AS cur,
           sum(i.Amount) FILTER (WHERE l.BudgetID = y.cur AND i.Month >= y.elapsed) AS rest,
           sum(i.Amount) FILTER (WHERE l.BudgetID = $6) AS pa, sum(i.Amount) FILTER (WHERE l.BudgetID = $7) AS pb,
           string_agg(DISTINCT l.Note, '; ') FILTER (WHERE l.BudgetID = $6 AND coalesce(l.Note, '') <> '') AS na,
           string_agg(DISTINCT l.Note, '; ') FILTER (WHERE l.BudgetID = $7 AND coalesce(l.Note, '') <> '') AS nb
    FROM BudgetLines l CROSS JOIN y LEFT JOIN BudgetItems i ON i.BudgetLineID = l.BudgetLineID AND NOT i.IsDeleted
    WHERE NOT l.IsDeleted AND l.BudgetID IN (y.cur, $6, $7)
    GROUP BY 1, 2),
  k AS (SELECT gl.AccountID, gl.cc FROM gl UNION SELECT bud.AccountID, bud.cc FROM bud)
  SELECT k.cc, coalesce(c.CostCenterName, 'NONE')::varchar, t.AccountTypeID, t.AccountType::varchar, coalesce(t.DebitPositive, true),
         coalesce(ac.AcctCategoryID, 0), coalesce(ac.CategoryName, '')::varchar, a.AccountID, a.AccountNumber::varchar, a.AccountName::varchar,
         y.cy - 3, y.cy - 2, y.cy - 1, y.cy,
         (SELECT ok FROM prev WHERE n = 3), (SELECT ok FROM prev WHERE n = 2), (SELECT ok FROM prev WHERE n = 1),
         s.sg * coalesce(gl.p3, 0), s.sg * coalesce(gl.p2, 0), s.sg * coalesce(gl.p1, 0),
         coalesce(bud.cur, 0), s.sg * coalesce(gl.ytd, 0), s.sg * coalesce(gl.ytd, 0) + coalesce(bud.rest, 0), $5,
         $6, $7, y.ya, y.yb, coalesce(bud.pa, 0), coalesce(bud.na, ''), coalesce(bud.pb, 0), coalesce(bud.nb, '')
  FROM k CROSS JOIN y JOIN Accounts a ON a.AccountID = k.AccountID AND a.ClientID = $2
    JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID AND t.AccountType IN ('Income', 'Expense', 'Reserve Income', 'Reserve Expense')
    CROSS JOIN LATERAL (SELECT CASE WHEN coalesce(t.DebitPositive, true) THEN 1 ELSE -1 END AS sg) s
    LEFT JOIN AccountCategories ac ON ac.AcctCategoryID = a.AcctCategoryID
    LEFT JOIN CostCenters c ON c.CostCenterID = k.cc
    LEFT JOIN gl ON gl.AccountID = k.AccountID AND gl.cc = k.cc
    LEFT JOIN bud ON bud.AccountID = k.AccountID AND bud.cc = k.cc
  WHERE k.cc = ANY ($1)
  ORDER BY coalesce(c.CostCenterNumber, 0), k.cc, t.DisplayOrder, t.AccountTypeID, ac.DisplayOrder, coalesce(ac.AcctCategoryID, 0), a.AccountNumber
$$;

-- The cash application reports: the applications of payments and credits to charges made in the period (Data), and
-- the payments and credits posted in the period (PaymentData). A payment whose debit account is a bank account is a
-- payment (IsBankLink), else a credit; PaymentAmount as posted (negative). The charge's credit account is the income
-- account of an application; a payment's credit account (where an unapplied part stands) is its PaymentAccount and, in
-- PaymentData, its income account. Cost centers: the charge's for an application, the payment's for a payment.
CREATE OR REPLACE FUNCTION rpt_cash_application(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (IsBankLink boolean, IncomeAccountID integer, IncomeAccountNumber varchar, IncomeAccountName varchar,
  PaymentAccountID integer, PaymentAccountNumber varchar, PaymentAccountName varchar, AccountNumber varchar, AppliedAmount numeric,
  UnitNumber varchar, LotNumber integer, DisplayName varchar, PaymentAmount numeric, PaymentID integer, ApplicationDate timestamp,
  PaymentPostingDate timestamp, CostCenterID integer)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(bk.IsBankLink, false), inc.AccountID, inc.AccountNumber::varchar, inc.AccountName::varchar,
         pa.AccountID, pa.AccountNumber::varchar, pa.AccountName::varchar, ua.AccountNumber::varchar, ap.Amount,
         u.UnitNumber::varchar, u.LotNumber, o.DisplayName::varchar, p.Amount, p.ARTransactionID, ap.PostingDate, p.PostingDate,
         coalesce(nullif(c.CCID, 0), c.CostCenterID, 0)
  FROM AppliedPayments ap JOIN ARTransactions c ON c.ARTransactionID = ap.ARTransChargeID
    JOIN ARTransactions p ON p.ARTransactionID = ap.ARTransPaymentID
    JOIN UnitAccounts ua ON ua.UnitAccountID = p.UnitAccountID LEFT JOIN Units u ON u.UnitID = ua.UnitID
    LEFT JOIN Accounts inc ON inc.AccountID = c.CreditAccountID LEFT JOIN Accounts pa ON pa.AccountID = p.CreditAccountID
    LEFT JOIN Accounts bk ON bk.AccountID = p.DebitAccountID
    LEFT JOIN LATERAL (SELECT ct.DisplayName FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID
                       WHERE l.UnitAccountID = ua.UnitAccountID ORDER BY l.IsPrimary DESC, l.ContactID LIMIT 1) o ON true
  WHERE p.ClientID = $1 AND NOT coalesce(ap.IsDeleted, false) AND NOT ap.Reversed AND NOT coalesce(p.IsDeleted, false)
    AND ap.PostingDate BETWEEN $2 AND $3
  ORDER BY u.UnitNumber, u.LotNumber, p.ARTransactionID, inc.AccountNumber
$$;

CREATE OR REPLACE FUNCTION rpt_cash_application_payments(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (IsBankLink boolean, IncomeAccountID integer, IncomeAccountNumber varchar, IncomeAccountName varchar, AccountNumber varchar,
  PaymentAmount numeric, UnitNumber varchar, LotNumber integer, DisplayName varchar, PaymentID integer, PaymentPostingDate timestamp,
  CostCenterID integer)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(bk.IsBankLink, false), pa.AccountID, pa.AccountNumber::varchar, pa.AccountName::varchar, ua.AccountNumber::varchar,
         p.Amount, u.UnitNumber::varchar, u.LotNumber, o.DisplayName::varchar, p.ARTransactionID, p.PostingDate,
         coalesce(nullif(p.CCID, 0), p.CostCenterID, 0)
  FROM ARTransactions p JOIN UnitAccounts ua ON ua.UnitAccountID = p.UnitAccountID LEFT JOIN Units u ON u.UnitID = ua.UnitID
    LEFT JOIN Accounts pa ON pa.AccountID = p.CreditAccountID LEFT JOIN Accounts bk ON bk.AccountID = p.DebitAccountID
    LEFT JOIN LATERAL (SELECT ct.DisplayName FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID
                       WHERE l.UnitAccountID = ua.UnitAccountID ORDER BY l.IsPrimary DESC, l.ContactID LIMIT 1) o ON true
  WHERE p.ClientID = $1 AND p.Amount < 0 AND NOT coalesce(p.IsDeleted, false) AND NOT coalesce(p.Reversed, false)
    AND coalesce(p.ReversalID, 0) = 0 AND p.PostingDate BETWEEN $2 AND $3
  ORDER BY u.UnitNumber, u.LotNumber, p.ARTransactionID
$$;

-- CashApplicationReportCC: "[LoadCashApplicationReportDataCC]" / "[LoadCashApplicationReportPaymentDataCC]" (@CostCenterIDs,
-- @ClientID, @StartDate, @EndDate) -> the same rows for the selected cost centers.
CREATE OR REPLACE FUNCTION LoadCashApplicationReportDataCC(p_CostCenterIDs integer[], p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (IsBankLink boolean, IncomeAccountID integer, IncomeAccountNumber varchar, IncomeAccountName varchar,
  PaymentAccountID integer, PaymentAccountNumber varchar, PaymentAccountName varchar, AccountNumber varchar, AppliedAmount numeric,
  UnitNumber varchar, LotNumber integer, DisplayName varchar, PaymentAmount numeric, PaymentID integer, ApplicationDate timestamp,
  PaymentPostingDate timestamp, CostCenterID integer)
LANGUAGE sql STABLE AS $$
  SELECT * FROM rpt_cash_application($2, $3, $4) r WHERE r.CostCenterID = ANY ($1)
$$;

CREATE OR REPLACE FUNCTION LoadCashApplicationReportPaymentDataCC(p_CostCenterIDs integer[], p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (IsBankLink boolean, IncomeAccountID integer, IncomeAccountNumber varchar, IncomeAccountName varchar, AccountNumber varchar,
  PaymentAmount numeric, UnitNumber varchar, LotNumber integer, DisplayName varchar, PaymentID integer, PaymentPostingDate timestamp,
  CostCenterID integer)
LANGUAGE sql STABLE AS $$
  SELECT * FROM rpt_cash_application_payments($2, $3, $4) r WHERE r.CostCenterID = ANY ($1)
$$;

-- CashApplicationReport: "[LoadCashApplicationReportData]" / "[LoadCashApplicationReportPaymentData]" (@ClientID, @StartDate,
-- @EndDate) -> the rows of every cost center.
CREATE OR REPLACE FUNCTION LoadCashApplicationReportData(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (IsBankLink boolean, IncomeAccountID integer, IncomeAccountNumber varchar, IncomeAccountName varchar,
  PaymentAccountID integer, PaymentAccountNumber varchar, PaymentAccountName varchar, AccountNumber varchar, AppliedAmount numeric,
  UnitNumber varchar, LotNumber integer, DisplayName varchar, PaymentAmount numeric, PaymentID integer, ApplicationDate timestamp,
  PaymentPostingDate timestamp, CostCenterID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_cash_application($1, $2, $3) $$;

CREATE OR REPLACE FUNCTION LoadCashApplicationReportPaymentData(p_ClientID integer, p_StartDate timestamp, p_EndDate timestamp)
RETURNS TABLE (IsBankLink boolean, IncomeAccountID integer, IncomeAccountNumber varchar, IncomeAccountName varchar, AccountNumber varchar,
  PaymentAmount numeric, UnitNumber varchar, LotNumber integer, DisplayName varchar, PaymentID integer, PaymentPostingDate timestamp,
  CostCenterID integer)
LANGUAGE sql STABLE AS $$ SELECT * FROM rpt_cash_application_payments($1, $2, $3) $$;

-- ArchitecturalReport: "[LoadArchitecturalItemsReport]" (@PrimaryStatuses, @RequestTypes, @ClientID, @UserID,
-- @ShowCalUserEntries, @ShowHomeownerEntries, @TakeAllDates, @StartDate, @EndDate, @DateFromOption, @Sort) -> the client's
-- requests whose primary status (-1 open, -2 approved, -3 rejected) is listed, of the listed request types (none: every
-- type), entered by staff (CreatedByType 1) and/or homeowners (0) as asked, whose start date (@DateFromOption 1) or next
-- action date falls in the range unless all dates are taken (1); grouped by home, by that date (descending when @Sort
-- is 1). The three flags come as 1/0, the two entry kinds as booleans.
CREATE OR REPLACE FUNCTION LoadArchitecturalItemsReport(p_PrimaryStatuses integer[], p_RequestTypes integer[], p_ClientID integer,
  p_UserID integer, p_ShowCalUserEntries boolean, p_ShowHomeownerEntries boolean, p_TakeAllDates integer, p_StartDate timestamp,
  p_EndDate timestamp, p_DateFromOption integer, p_Sort integer)
RETURNS TABLE (ArchitecturalID integer, ApplicationNumber text, UnitID integer, LotNumber integer, UnitNumber varchar, Address varchar,
  DisplayName varchar, GroupName varchar, StatusText text, ProcessStartDate timestamp, NextActionDate timestamp, RequestTypeID integer,
  RequestType varchar, PrimaryStatus integer, CreatedByType integer)
LANGUAGE sql STABLE AS $$
  SELECT d.ArchitecturalID, d.ApplicationNumber, d.UnitID, d.LotNumber, d.UnitNumber, d.Address,
         (SELECT ct.DisplayName FROM LinkContactToUnitAccount l JOIN Contacts ct ON ct.ContactID = l.ContactID
          WHERE l.UnitAccountID = d.UnitAccountID ORDER BY l.IsPrimary DESC, l.ContactID LIMIT 1)::varchar,
         d.GroupName, d.StatusText, d.ProcessStartDate, d.NextActionDate, d.RequestTypeID, d.RequestType, d.PrimaryStatus, d.CreatedByType
  FROM ArchitecturalItemDetail d
  WHERE d.ClientID = $3 AND NOT d.IsDeleted AND d.PrimaryStatus = ANY ($1)
    AND (coalesce(cardinality($2), 0) = 0 OR d.RequestTypeID = ANY ($2))
    AND ((coalesce($5, false) AND d.CreatedByType = 1) OR (coalesce($6, false) AND d.CreatedByType = 0))
    AND (coalesce($7, 0) <> 0 OR (CASE WHEN coalesce($10, 1) <> 0 THEN d.ProcessStartDate ELSE d.NextActionDate END) BETWEEN $8 AND $9)
  ORDER BY d.LotNumber, d.UnitNumber, d.UnitID,
           CASE WHEN coalesce($11, 0) <> 0 THEN NULL ELSE CASE WHEN coalesce($10, 1) <> 0 THEN d.ProcessStartDate ELSE d.NextActionDate END END,
           CASE WHEN coalesce($11, 0) <> 0 THEN CASE WHEN coalesce($10, 1) <> 0 THEN d.ProcessStartDate ELSE d.NextActionDate END END DESC,
           d.ArchitecturalID
$$;

-- CTAClientContactReport: "[GetCTAClientContactReport]" (@ClientIDs, @IncludeAll) -> for the listed associations (every one
-- when @IncludeAll) the current members of their contact groups included in beneficial owner filings: a board member
-- (ContactType 0, ClientContacts, its primary e-mail) or a homeowner contact.
CREATE OR REPLACE FUNCTION GetCTAClientContactReport(p_ClientIDs integer[], p_IncludeAll boolean)
RETURNS TABLE (ClientID integer, ClientName varchar, GroupName varchar, Title varchar, Name varchar, Email varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, g.GroupName::varchar, l.Title::varchar,
         CASE WHEN coalesce(l.ContactType, 0) = 0 THEN cc.Name ELSE ct.DisplayName END::varchar,
         CASE WHEN coalesce(l.ContactType, 0) = 0
              THEN (SELECT e.Email FROM Emails e WHERE e.RefType = 25 AND e.RefID = cc.ClientContactID AND NOT e.IsDeleted
                    ORDER BY coalesce(e.IsPrimary, false) DESC, e.EmailID LIMIT 1)
              ELSE ct.Email1 END::varchar
  FROM Clients c JOIN ContactGroups g ON g.ClientID = c.ClientID AND g.IncludeInBeneficialOwnerFilings AND NOT g.IsDeleted
    JOIN LinkContactToContactGroup l ON l.ContactGroupID = g.GroupID AND NOT coalesce(l.IsDeleted, false)
    LEFT JOIN ClientContacts cc ON coalesce(l.ContactType, 0) = 0 AND cc.ClientContactID = l.ContactID AND NOT cc.IsDeleted
    LEFT JOIN Contacts ct ON coalesce(l.ContactType, 0) <> 0 AND ct.ContactID = l.ContactID AND NOT ct.IsDeleted
  WHERE NOT c.IsDeleted AND (coalesce($2, false) OR c.ClientID = ANY ($1))
    AND (cc.ClientContactID IS NOT NULL OR ct.ContactID IS NOT NULL)
    AND (l.StartDate IS NULL OR l.StartDate <= LOCALTIMESTAMP) AND (l.EndDate IS NULL OR l.EndDate >= LOCALTIMESTAMP)
  ORDER BY c.ClientName, g.GroupName, 5
$$;

-- MutualPayBankAccountsReport, ApBankAccountReport: "[RPT_MutualPayBankAccounts]" (@ClientIDs, @BankIDs, @InactiveClients,
-- @TrainingClients) -> the bank accounts (bank-linked GL accounts) of the listed associations at the listed banks (a list
-- holding 0: all), inactive and training associations only when asked.
CREATE OR REPLACE FUNCTION RPT_MutualPayBankAccounts(p_ClientIDs integer[], p_BankIDs integer[], p_InactiveClients boolean, p_TrainingClients boolean)
RETURNS TABLE (ClientID integer, ClientName varchar, ClientCode varchar, AccountNumber varchar, AccountName varchar, BankName varchar,
  RoutingNumber varchar, BankAccountNumber varchar)
LANGUAGE sql STABLE AS $$
  SELECT c.ClientID, c.ClientName::varchar, c.ClientCode::varchar, a.AccountNumber::varchar, a.AccountName::varchar, b.Name::varchar,
         b.RoutingNumber::varchar, a.BankAccountNumber::varchar
  FROM Accounts a JOIN Clients c ON c.ClientID = a.ClientID JOIN Banks b ON b.BankID = a.BankID
  WHERE coalesce(a.IsBankLink, false) AND NOT coalesce(a.IsDeleted, false) AND NOT coalesce(a.Inactive, false)
    AND NOT c.IsDeleted AND NOT coalesce(b.IsDeleted, false)
    AND (0 = ANY ($1) OR c.ClientID = ANY ($1)) AND (0 = ANY ($2) OR b.BankID = ANY ($2))
    AND (coalesce($3, false) OR NOT c.InActive) AND (coalesce($4, false) OR NOT c.IsTrainingClient)
  ORDER BY c.ClientName, a.AccountNumber
$$;

-- Reports named through variables

-- frmReports_WinForms (ClientListByCounty, ClientListByManager) through DataGridReportGrouped:
-- "LoadAllClientsByCounty" / "LoadAllClientsByManager" (@UserID) -> the associations not deleted, grouped by
-- the official county ("County") or the manager ("Manager"); every column is shown but the group's.
CREATE OR REPLACE FUNCTION LoadAllClientsByCounty(p_UserID integer)
RETURNS TABLE ("County" varchar, "Client" varchar, "Code" varchar, "Address" varchar, "City" varchar, "State" varchar, "Zip" varchar,
  "Phone" varchar, "Manager" varchar)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(c.OfficialCounty, '')::varchar, c.ClientName::varchar, c.ClientCode::varchar, c.OfficialAddress1::varchar, c.OfficialCity::varchar,
         c.OfficialState::varchar, c.OfficialZip::varchar, c.OfficialPhone::varchar, coalesce(c.ManagerName, '')::varchar
  FROM ClientDetail c WHERE NOT c.IsDeleted
  ORDER BY 1, c.ClientName
$$;

CREATE OR REPLACE FUNCTION LoadAllClientsByManager(p_UserID integer)
RETURNS TABLE ("Manager" varchar, "Client" varchar, "Code" varchar, "Address" varchar, "City" varchar, "State" varchar, "Zip" varchar,
  "County" varchar, "Phone" varchar)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(c.ManagerName, '')::varchar, c.ClientName::varchar, c.ClientCode::varchar, c.OfficialAddress1::varchar, c.OfficialCity::varchar,
         c.OfficialState::varchar, c.OfficialZip::varchar, c.OfficialCounty::varchar, c.OfficialPhone::varchar
  FROM ClientDetail c WHERE NOT c.IsDeleted
  ORDER BY 1, c.ClientName
$$;

-- The vendors a vendor report of frmVendors covers (@ClientID, @DivisionID): those assigned to the association
-- (VendorAssignments RefType 1), else to an association of the division, else (both 0) every vendor not deleted.
CREATE OR REPLACE FUNCTION rprt_vendors_in_scope(p_clientid integer, p_divisionid integer) RETURNS SETOF Vendors
LANGUAGE sql STABLE AS $$
  SELECT v.* FROM Vendors v
  WHERE NOT coalesce(v.IsDeleted, false)
    AND ((coalesce(p_clientid, 0) = 0 AND coalesce(p_divisionid, 0) = 0)
         OR EXISTS (SELECT 1 FROM VendorAssignments a LEFT JOIN Clients c ON c.ClientID = a.RefID
                    WHERE a.VendorID = v.VendorID AND a.RefType = 1 AND NOT coalesce(a.DoNotAllow, false)
                      AND ((coalesce(p_clientid, 0) <> 0 AND a.RefID = p_clientid)
                           OR (coalesce(p_clientid, 0) = 0 AND c.DivisionID = p_divisionid))))
$$;

-- frmVendors.tsbPrint, "Alphabetical Listing": "LoadAllVendorsAlphabetically" (@ClientID, @DivisionID) -> the vendors by name.
CREATE OR REPLACE FUNCTION LoadAllVendorsAlphabetically(p_ClientID integer, p_DivisionID integer)
RETURNS TABLE ("Vendor" varchar, "Location" varchar, "Address" varchar, "City" varchar, "State" varchar, "Zip" varchar, "Phone" varchar,
  "Email" varchar)
LANGUAGE sql STABLE AS $$
  SELECT v.CompanyName::varchar, v.Location::varchar, v.Address1::varchar, v.City::varchar, v.State::varchar, v.Zip::varchar, v.Phone::varchar,
         v.Email::varchar
  FROM rprt_vendors_in_scope($1, $2) v ORDER BY v.CompanyName, v.Location, v.VendorID
$$;

-- "By Vendor Activity Type": grouped by "VendorType", a vendor under each activity type linked to it (else its
-- primary activity type).
CREATE OR REPLACE FUNCTION LoadAllVendorsByActivityType(p_ClientID integer, p_DivisionID integer)
RETURNS TABLE ("VendorType" varchar, "Vendor" varchar, "Location" varchar, "City" varchar, "State" varchar, "Phone" varchar, "Email" varchar)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(t.ActivityType, v.PrimaryActivityType, '')::varchar, v.CompanyName::varchar, v.Location::varchar, v.City::varchar,
         v.State::varchar, v.Phone::varchar, v.Email::varchar
  FROM rprt_vendors_in_scope($1, $2) v
  LEFT JOIN (LinkVendorToActivityType l JOIN VendorActivityTypes t ON t.ActivityTypeID = l.ActivityTypeID AND NOT t.IsDeleted)
    ON l.VendorID = v.VendorID
  ORDER BY 1, v.CompanyName, v.Location, v.VendorID
$$;

-- "By Location": grouped by "CompanyName", each of the company's locations.
CREATE OR REPLACE FUNCTION LoadAllVendorsByName(p_ClientID integer, p_DivisionID integer)
RETURNS TABLE ("CompanyName" varchar, "Location" varchar, "Address" varchar, "City" varchar, "State" varchar, "Zip" varchar, "Phone" varchar,
  "Email" varchar)
LANGUAGE sql STABLE AS $$
  SELECT coalesce(v.CompanyName, '')::varchar, v.Location::varchar, v.Address1::varchar, v.City::varchar, v.State::varchar, v.Zip::varchar,
         v.Phone::varchar, v.Email::varchar
  FROM rprt_vendors_in_scope($1, $2) v ORDER BY 1, v.Location, v.VendorID
$$;

-- "1099 Info": "[LoadVendor1099Report]" -> the vendors that require a 1099 with their tax ids as stored (encrypted;
-- DataGridReportGrouped decrypts the columns "Federal Tax ID" and "SSN").
CREATE OR REPLACE FUNCTION LoadVendor1099Report(p_ClientID integer, p_DivisionID integer)
RETURNS TABLE ("Vendor" varchar, "Location" varchar, "Sole Proprietor" varchar, "Address" varchar, "City" varchar, "State" varchar,
  "Zip" varchar, "Federal Tax ID" varchar, "SSN" varchar)
LANGUAGE sql STABLE AS $$
  SELECT v.CompanyName::varchar, v.Location::varchar, (CASE WHEN coalesce(v.IsSoleProprietor, false) THEN v.SoleProprietorName END)::varchar,
         (CASE WHEN coalesce(v.SameAsLocation, true) THEN v.Address1 ELSE v.RemitAddress1 END)::varchar,
         (CASE WHEN coalesce(v.SameAsLocation, true) THEN v.City ELSE v.RemitCity END)::varchar,
         (CASE WHEN coalesce(v.SameAsLocation, true) THEN v.State ELSE v.RemitState END)::varchar,
         (CASE WHEN coalesce(v.SameAsLocation, true) THEN v.Zip ELSE v.RemitZip END)::varchar,
         coalesce(v.FedTaxID, '')::varchar, coalesce(v.SSNum, '')::varchar
  FROM rprt_vendors_in_scope($1, $2) v WHERE coalesce(v.Requires1099, false)
  ORDER BY v.CompanyName, v.Location, v.VendorID
$$;

-- Vendor1099DetailReport.RunReport: "[GetVendor1099DetailData]" (@ClientID, @TreatCDInvoicesAsStandard, @PeriodEndDate,
-- @PeriodStartDate) -> one association's checks to 1099 vendors in the period (as GetVendor1099AllDetailData).
CREATE OR REPLACE FUNCTION GetVendor1099DetailData(p_clientid integer, p_treatcdasstandard boolean, p_periodend timestamp, p_periodstart timestamp)
RETURNS TABLE (VendorID integer, CompanyName varchar, FederalTaxID varchar, EIN varchar, Requires1099 boolean, ClientID integer, ClientName varchar,
               LegalName varchar, PaymentID integer, CheckNumber varchar, CheckAmount numeric(19,4), PaymentDate timestamp, Memo varchar)
LANGUAGE sql STABLE AS $$
  SELECT * FROM GetVendor1099AllDetailData(p_treatcdasstandard, p_periodend, p_periodstart) d WHERE d.ClientID = p_clientid
$$;

-- DelinquencyProcessing.ValidateRecipients: "GetDelinquencyLetterRecipientsForUnitAccounts" (@UnitAccountIDs, a table of
-- one ID column, as integer[]) -> the letter recipients of each of those homeowner accounts (none for an account without).
CREATE OR REPLACE FUNCTION GetDelinquencyLetterRecipientsForUnitAccounts(p_UnitAccountIDs integer[])
RETURNS TABLE (ContactID integer, UnitAccountID integer, Recipient varchar, FirstName1 varchar, LastName1 varchar, InCareOf varchar,
  MailingUnitNumber varchar, MailingAddress1 varchar, MailingAddress2 varchar, MailingCity varchar, MailingState varchar, MailingZip varchar,
  MailingCountry varchar, RecipientEmail varchar, RecipientHomePhone varchar, RecipientCellPhone varchar, RecipientWorkPhone varchar,
  RecipientOtherPhone varchar, RecipientIsRenter boolean, Username varchar, Password varchar, IsOwner boolean, DeliveryMethod integer)
LANGUAGE sql STABLE AS $$
  SELECT r.* FROM unnest($1) AS id CROSS JOIN LATERAL rprt_letter_recipients(id) r
$$;

-- frmReports (Insurance Report): "LoadInsuranceReport" (@AllInsurance, @Days, @InsuredType 0 vendors / 1 associations / 2 both,
-- @InsuredTypeID the one vendor or association (0: all), @ShowNoInsurance, @IncludeExempt, @IncludeInactive, @Columns (T-SQL on
-- v vendor, c association, i policy, it its type), @IncludeAllExpired, @UserID) -> the insured and their policies (all, or
-- those expired or expiring within @Days; an expired one only when no later policy of its type stands, unless
-- @IncludeAllExpired), or with @ShowNoInsurance the insured that hold no current policy; by insured name.
CREATE OR REPLACE FUNCTION LoadInsuranceReport(p_AllInsurance boolean, p_Days integer, p_InsuredType integer, p_InsuredTypeID integer,
  p_ShowNoInsurance boolean, p_IncludeExempt boolean, p_IncludeInactive boolean, p_Columns text, p_IncludeAllExpired boolean, p_UserID integer)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
BEGIN
  RETURN NEXT tsql_open('loadinsurancereport', format('SELECT %s FROM (
      SELECT 14 AS RefType, x.VendorID AS RefID FROM Vendors x WHERE $1[2]::integer IN (0, 2) AND NOT x.IsDeleted AND ($1[3]::integer = 0 OR x.VendorID = $1[3]::integer)
        AND ($1[5]::boolean OR NOT x.InsuranceExempt) AND ($1[6]::boolean OR coalesce(x.IsActive, true))
      UNION ALL SELECT 1, x.ClientID FROM Clients x WHERE $1[2]::integer IN (1, 2) AND NOT x.IsDeleted AND ($1[3]::integer = 0 OR x.ClientID = $1[3]::integer)
        AND ($1[6]::boolean OR NOT x.InActive)) r
    LEFT JOIN Vendors v ON r.RefType = 14 AND v.VendorID = r.RefID LEFT JOIN Clients c ON r.RefType = 1 AND c.ClientID = r.RefID
    LEFT JOIN Insurance i ON NOT $1[4]::boolean AND i.RefType = r.RefType AND i.RefID = r.RefID AND NOT i.IsDeleted
    LEFT JOIN InsuranceTypes it ON it.InsuranceTypeID = i.InsuranceTypeID
    WHERE CASE WHEN $1[4]::boolean THEN NOT EXISTS (SELECT 1 FROM Insurance y WHERE y.RefType = r.RefType AND y.RefID = r.RefID AND NOT y.IsDeleted
                                                                    AND coalesce(y.ExpirationDate, ''infinity'') >= LOCALTIMESTAMP::date)
               ELSE i.InsuranceID IS NOT NULL AND ($1[1]::boolean OR i.ExpirationDate <= LOCALTIMESTAMP::date + $1[7]::integer)
                 AND ($1[8]::boolean OR coalesce(i.ExpirationDate, ''infinity'') >= LOCALTIMESTAMP::date OR NOT EXISTS (SELECT 1 FROM Insurance y
                      WHERE y.RefType = i.RefType AND y.RefID = i.RefID AND y.InsuranceTypeID = i.InsuranceTypeID AND NOT y.IsDeleted
                        AND y.ExpirationDate > i.ExpirationDate)) END
    ORDER BY coalesce(v.CompanyName, c.ClientName), i.ExpirationDate', tsql_text(coalesce(nullif(p_Columns, ''), 'coalesce(v.CompanyName, c.ClientName) AS [Insured Name]'), true)),
    coalesce(p_AllInsurance, true)::text, coalesce(p_InsuredType, 2)::text, coalesce(p_InsuredTypeID, 0)::text, coalesce(p_ShowNoInsurance, false)::text,
    coalesce(p_IncludeExempt, false)::text, coalesce(p_IncludeInactive, false)::text, coalesce(p_Days, 30)::text, coalesce(p_IncludeAllExpired, false)::text);
END $$;

-- frmSelectNotesReportOptions (Notes Report): "LoadClientNotesForReport" (@ClientID, @Client, @ClientContact, @Unit, @UnitAccount
-- (which notes), @SecType 0 all / 1 public and board / 2 public / 3 internal, @Columns (T-SQL on n note, u home, e author,
-- c category; 'XXX' AS [Type] and 'XXX' AS Item name the kind and what it is on), @SinceDate) -> the association's notes of
-- those kinds since the date, each after a leading NoteID, by kind, item and date.
CREATE OR REPLACE FUNCTION LoadClientNotesForReport(p_ClientID integer, p_Client boolean, p_ClientContact boolean, p_Unit boolean,
  p_UnitAccount boolean, p_SecType integer, p_Columns text, p_SinceDate varchar)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
DECLARE cols text := replace(replace(tsql_text(coalesce(nullif(p_Columns, ''), 'n.Note'), true), '''XXX'' AS "Type"', 'r.Kind AS "Type"'), '''XXX'' AS "Item"', 'r.Item AS "Item"');
BEGIN
  RETURN NEXT tsql_open('loadclientnotesforreport', format('SELECT n.NoteID, %s FROM (
      SELECT 1 AS RefType, x.ClientID AS RefID, ''Association''::text AS Kind, x.ClientName::text AS Item, NULL::integer AS UnitID FROM Clients x
        WHERE $1[2]::boolean AND x.ClientID = $1[1]::integer
      UNION ALL SELECT 25, x.ClientContactID, ''Association Contact'', x.Name, NULL FROM ClientContacts x WHERE $1[3]::boolean AND x.ClientID = $1[1]::integer AND NOT x.IsDeleted
      UNION ALL SELECT 3, x.UnitID, ''Home'', x.Address1, x.UnitID FROM Units x JOIN Groups g ON g.GroupID = x.GroupID
        WHERE $1[4]::boolean AND g.ClientID = $1[1]::integer AND NOT x.IsDeleted
      UNION ALL SELECT 13, x.UnitAccountID, ''Homeowner Account'', x.AccountNumber, x.UnitID FROM UnitAccounts x JOIN Units y ON y.UnitID = x.UnitID
        JOIN Groups g ON g.GroupID = y.GroupID WHERE $1[5]::boolean AND g.ClientID = $1[1]::integer AND NOT x.IsDeleted) r
    JOIN Notes n ON n.RefType = r.RefType AND n.RefID = r.RefID AND NOT n.IsDeleted AND n.NoteDate >= $1[7]::timestamp
    LEFT JOIN Units u ON u.UnitID = r.UnitID LEFT JOIN Employees e ON e.EmployeeID = n.AuthorID LEFT JOIN NoteCategories c ON c.CategoryID = n.CategoryID
    WHERE $1[6]::integer = 0 OR ($1[6]::integer = 1 AND NOT coalesce(n.InternalViewOnly, false)) OR ($1[6]::integer = 2 AND NOT coalesce(n.InternalViewOnly, false)
      AND NOT coalesce(n.BoardMembersOK, false)) OR ($1[6]::integer = 3 AND coalesce(n.InternalViewOnly, false))
    ORDER BY r.Kind, r.Item, n.NoteDate, n.NoteID', cols), coalesce(p_ClientID, 0)::text, coalesce(p_Client, false)::text, coalesce(p_ClientContact, false)::text,
    coalesce(p_Unit, false)::text, coalesce(p_UnitAccount, false)::text, coalesce(p_SecType, 0)::text, coalesce(nullif(p_SinceDate, ''), '1/1/2000'));
END $$;

-- frmReports (Vendor Report): "LoadVendorReportData" (@ReportType 0 all / 1 those of an association / 2 those of an activity type,
-- @ClientID, @ActivityTypeID, @GroupBy (c.ClientName or ActivityType), @Columns (T-SQL on v vendor, vc its primary contact),
-- @ShowInsurance, @ShowActiveOnly) -> a leading VendorID, the grouping, the caller's columns and Insurance (the vendor's
-- policies), by grouping and name.
CREATE OR REPLACE FUNCTION LoadVendorReportData(p_ReportType integer, p_ClientID integer, p_ActivityTypeID integer, p_GroupBy varchar,
  p_Columns text, p_ShowInsurance boolean, p_ShowActiveOnly boolean)
RETURNS SETOF refcursor LANGUAGE plpgsql AS $$
DECLARE grp text := CASE p_GroupBy WHEN 'c.ClientName' THEN 'c.ClientName' WHEN 'ActivityType' THEN 'a.ActivityType' END;
BEGIN
  RETURN NEXT tsql_open('loadvendorreportdata', format('SELECT v.VendorID, %2$s%3$s, CASE WHEN $1[6]::boolean THEN (SELECT string_agg(coalesce(t.InsuranceType || '': '', '''')
        || coalesce(i.InsuranceCompany, '''') || coalesce('' #'' || i.PolicyNumber, '''') || coalesce('' exp. '' || to_char(i.ExpirationDate, ''MM/DD/YYYY''), ''''),
        ''; '' ORDER BY i.ExpirationDate) FROM Insurance i LEFT JOIN InsuranceTypes t ON t.InsuranceTypeID = i.InsuranceTypeID
        WHERE i.RefType = 14 AND i.RefID = v.VendorID AND NOT i.IsDeleted) END AS "Insurance"
    FROM Vendors v
      LEFT JOIN LATERAL (SELECT x.* FROM VendorContacts x WHERE x.VendorID = v.VendorID AND NOT x.IsDeleted ORDER BY x.IsPrimary DESC, x.VContactID LIMIT 1) vc ON true
      LEFT JOIN (VendorAssignments va JOIN Clients c ON c.ClientID = va.RefID AND NOT c.IsDeleted) ON va.VendorID = v.VendorID AND va.RefType = 1
        AND NOT va.DoNotAllow AND ($1[2]::integer = 1 OR $1[1] = ''c.ClientName'') AND ($1[2]::integer <> 1 OR va.RefID = $1[3]::integer)
      LEFT JOIN (LinkVendorToActivityType la JOIN VendorActivityTypes a ON a.ActivityTypeID = la.ActivityTypeID AND NOT a.IsDeleted)
        ON la.VendorID = v.VendorID AND ($1[2]::integer = 2 OR $1[1] = ''a.ActivityType'') AND ($1[2]::integer <> 2 OR la.ActivityTypeID = $1[4]::integer)
    WHERE NOT v.IsDeleted AND (NOT $1[5]::boolean OR coalesce(v.IsActive, true))
      AND ($1[2]::integer <> 1 OR va.VendorID IS NOT NULL) AND ($1[2]::integer <> 2 OR la.VendorID IS NOT NULL)
    ORDER BY %1$s v.CompanyName, v.VendorID', coalesce(grp || ',', ''), coalesce(grp || ' AS "' || substr(grp, 3) || '", ', ''),
    tsql_text(coalesce(nullif(p_Columns, ''), 'v.CompanyName'), true)), coalesce(grp, ''), coalesce(p_ReportType, 0)::text, coalesce(p_ClientID, 0)::text,
    coalesce(p_ActivityTypeID, 0)::text, coalesce(p_ShowActiveOnly, false)::text, coalesce(p_ShowInsurance, true)::text);
END $$;
