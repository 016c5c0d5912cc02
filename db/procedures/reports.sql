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

-- The e-mail details of a letter: the recipient (RecipientType 10 an employee, 14 a vendor, any other a
-- contact), the association and its manager.
CREATE OR REPLACE FUNCTION rprt_letter_email_parameters(RecipientType integer, RecipientID integer, ClientID integer, GroupID integer)
RETURNS TABLE (RecipientEmail varchar, RecipientName varchar, ClientName varchar, ManagerName varchar, ManagerEmail varchar)
LANGUAGE sql STABLE AS $$
  SELECT r.Email::varchar, r.Name::varchar, c.ClientName::varchar,
    NULLIF(trim(COALESCE(m.FirstName, '') || ' ' || COALESCE(m.LastName, '')), '')::varchar, m.Email::varchar
  FROM (SELECT e.Email, trim(COALESCE(e.FirstName, '') || ' ' || COALESCE(e.LastName, '')) AS Name FROM Employees e WHERE $1 = 10 AND e.EmployeeID = $2
        UNION ALL SELECT v.Email, COALESCE(v.CompanyName, v.VendorName) FROM Vendors v WHERE $1 = 14 AND v.VendorID = $2
        UNION ALL SELECT COALESCE(NULLIF(k.Email1, ''), NULLIF(k.Email, ''),
                                 (SELECT x.Email FROM Emails x WHERE x.RefType = 24 AND x.RefID = k.ContactID AND NOT x.IsDeleted ORDER BY x.IsPrimary DESC NULLS LAST, x.EmailID LIMIT 1)),
                        COALESCE(NULLIF(k.DisplayName, ''), trim(COALESCE(k.FirstName1, k.FirstName, '') || ' ' || COALESCE(k.LastName1, k.LastName, '')))
                 FROM Contacts k WHERE $1 NOT IN (10, 14) AND k.ContactID = $2) r
  LEFT JOIN Clients c ON c.ClientID = $3
  LEFT JOIN Employees m ON m.EmployeeID = c.ManagerID
$$;

-- Functions.GetEmailParameters: "EXEC GetLetterEmailParameters <RecipientType>, <RecipientID>, <ClientID>, <GroupID>".
CREATE OR REPLACE FUNCTION GetLetterEmailParameters(RecipientType integer, RecipientID integer, ClientID integer, GroupID integer)
RETURNS TABLE (RecipientEmail varchar, RecipientName varchar, ClientName varchar, ManagerName varchar, ManagerEmail varchar)
LANGUAGE sql STABLE AS $$ SELECT * FROM rprt_letter_email_parameters($1, $2, $3, $4) $$;

-- Functions.GetDelinquencyEmailParameters: the same for a delinquency letter.
CREATE OR REPLACE FUNCTION GetDelinquencyLetterEmailParameters(RecipientType integer, RecipientID integer, ClientID integer, GroupID integer)
RETURNS TABLE (RecipientEmail varchar, RecipientName varchar, ClientName varchar, ManagerName varchar, ManagerEmail varchar)
LANGUAGE sql STABLE AS $$ SELECT * FROM rprt_letter_email_parameters($1, $2, $3, $4) $$;

-- Coupons and statements: "EXEC [LoadDefaultAutomationBankAccount] <ClientID>" -> the bank of the
-- association's automation (ACH) bank account, else its first operating account, with the association's
-- legal name and statement settings (Bank(row), CouponSettingID, LegalName, ClientStatementNote, ...).
CREATE OR REPLACE FUNCTION LoadDefaultAutomationBankAccount(ClientID integer)
RETURNS TABLE (BankID integer, Name varchar, Branch varchar, BranchIdentifier varchar, Office varchar, Contact varchar, Address1 varchar,
  Address2 varchar, City varchar, State varchar, Zip varchar, Country varchar, Phone varchar, Fax varchar, Mobile varchar,
  RoutingNumber varchar, DepositRoutingNumber varchar, AltDestinationRoutingNumber varchar, Fractional varchar, RemitAddress1 varchar,
  RemitAddress2 varchar, RemitCity varchar, RemitState varchar, RemitZip varchar, RemitCountry varchar, BankFormatID integer,
  ACHCompanyIDType integer, BulkSettingID integer, CouponSettingID integer, CustomFileID integer, LockboxType integer, ScanLineType integer,
  PPOutputType integer, MgmtCoID varchar, CABMOHUname varchar, CABMOHPword varchar, RemoveTAcctExtension boolean, UnbalancedACH boolean,
  UseAdvancedIntegration boolean, UseCheckaltIntegration boolean, AccountID integer, AccountNumber varchar, BankAccountNumber varchar,
  LegalName varchar, ClientStatementNote text, UseDefaultStatementSettings boolean, ZeroBalanceStatements boolean)
LANGUAGE sql STABLE AS $$
  SELECT b.BankID, b.Name::varchar, b.Branch::varchar, b.BranchIdentifier::varchar, b.Office::varchar, b.Contact::varchar, b.Address1::varchar,
    b.Address2::varchar, b.City::varchar, b.State::varchar, b.Zip::varchar, b.Country::varchar, b.Phone::varchar, b.Fax::varchar, b.Mobile::varchar,
    b.RoutingNumber::varchar, b.DepositRoutingNumber::varchar, b.AltDestinationRoutingNumber::varchar, b.Fractional::varchar, b.RemitAddress1::varchar,
    b.RemitAddress2::varchar, b.RemitCity::varchar, b.RemitState::varchar, b.RemitZip::varchar, b.RemitCountry::varchar, b.BankFormatID,
    b.ACHCompanyIDType, b.BulkSettingID, b.CouponSettingID, b.CustomFileID, b.LockboxType, b.ScanLineType,
    b.PPOutputType, b.MgmtCoID::varchar, b.CABMOHUname::varchar, b.CABMOHPword::varchar, b.RemoveTAcctExtension, b.UnbalancedACH,
    b.UseAdvancedIntegration, b.UseCheckaltIntegration, a.AccountID, a.AccountNumber::varchar, a.BankAccountNumber::varchar,
    COALESCE(NULLIF(c.LegalName, ''), c.ClientName)::varchar, c.StatementNote::text, COALESCE(c.UseDefaultStatementSettings, true),
    COALESCE(c.ZeroBalanceStatements, false)
  FROM Accounts a JOIN Banks b ON b.BankID = a.BankID AND NOT COALESCE(b.IsDeleted, false)
  JOIN Clients c ON c.ClientID = a.ClientID
  WHERE a.ClientID = $1 AND COALESCE(a.BankID, 0) > 0 AND NOT a.IsDeleted AND NOT COALESCE(a.Inactive, false)
  ORDER BY COALESCE(a.ACHAccount, false) DESC, COALESCE(a.Reserve, false), a.AccountNumber
  LIMIT 1
$$;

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

-- frmSelectAddressLabelOptions: "EXEC LoadClientContactGroups <ClientID>, <DivisionID>" -> the contact
-- groups of the association and the shared ones (ClientID 0).
CREATE OR REPLACE FUNCTION LoadClientContactGroups(ClientID integer, DivisionID integer)
RETURNS TABLE (GroupID integer, GroupName varchar, ClientID integer) LANGUAGE sql STABLE AS $$
  SELECT g.GroupID, g.GroupName::varchar, g.ClientID FROM ContactGroups g
  WHERE NOT g.IsDeleted AND (g.ClientID = $1 OR COALESCE(g.ClientID, 0) = 0) ORDER BY g.GroupName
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

-- "EXEC GetArchitecturalLetterRecipients <UnitAccountID>" -> the account's letter recipients.
CREATE OR REPLACE FUNCTION GetArchitecturalLetterRecipients(UnitAccountID integer)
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
  MailingState varchar, MailingZip varchar, TotalAmountDue numeric, CurrentDate date)
LANGUAGE sql STABLE AS $$
  SELECT v.ViolationID, v.ViolationNumber::varchar, v.ViolationDate::timestamp, v.Description::text, COALESCE(v.RequiredAction, k.RequiredAction)::text,
    kc.CategoryName::varchar, k.ItemName::varchar, v.Status::integer, v.LocX::integer, v.LocY::integer, a.ActionDate::timestamp, a.Action::text,
    p.ClientID, p.ClientName, p.ClientLegalName, p.ClientCode, p.ManagerName, p.ManagerEmail, p.MgmtCoName,
    COALESCE(p.UnitAccountID, v.UnitAccountID), p.AccountNumber, COALESCE(v.UnitID, p.UnitID), p.LotNumber, p.UnitNumber, p.UnitAddress1,
    p.UnitAddress2, p.UnitCity, p.UnitState, p.UnitZip, p.OwnerName, p.MailingAddress1, p.MailingAddress2, p.MailingCity, p.MailingState,
    p.MailingZip, p.TotalAmountDue, CURRENT_DATE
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
  CurrentDate date)
LANGUAGE sql STABLE AS $$
  SELECT ai.ArchitecturalID, ai.ArchitecturalID, COALESCE(p.ClientID, ai.ClientID), p.ClientName, p.ClientLegalName, p.ClientCode, p.ManagerName,
    p.ManagerEmail, p.MgmtCoName, p.UnitAccountID, p.AccountNumber, ai.UnitID, p.LotNumber, p.UnitNumber, p.UnitAddress1, p.UnitAddress2,
    p.UnitCity, p.UnitState, p.UnitZip, p.OwnerName, p.MailingAddress1, p.MailingAddress2, p.MailingCity, p.MailingState, p.MailingZip,
    p.TotalAmountDue, CURRENT_DATE
  FROM ArchitecturalItems ai
  LEFT JOIN LATERAL (SELECT * FROM rprt_account_print_info(
      (SELECT x.UnitAccountID FROM UnitAccounts x WHERE x.UnitID = ai.UnitID AND NOT x.IsDeleted ORDER BY x.IsCurrent DESC, x.UnitAccountID DESC LIMIT 1),
      NULL, NULL)) p ON true
  WHERE ai.ArchitecturalID = $1 AND NOT ai.IsDeleted
$$;

-- Delinquency letters: "EXEC GetDelinquencyPrintInfo <DelinquencyID>, <ActionID>, '<AsOfDate>', <TAcctID>" ->
-- the delinquency with its account's letter fields and the amount due as of the date (in the
-- transaction account, when given).
CREATE OR REPLACE FUNCTION GetDelinquencyPrintInfo(DelinquencyID integer, ActionID integer, AsOfDate timestamp, TAcctID integer)
RETURNS TABLE (DelinquencyID integer, DelinquencyDate timestamp, DelinquencyDescription text, StageID integer, ActionDate timestamp, Action text,
  FeeAmount numeric, ClientID integer, ClientName varchar, ClientLegalName varchar, ClientCode varchar, ManagerName text, ManagerEmail varchar,
  MgmtCoName varchar, UnitAccountID integer, AccountNumber varchar, CouponAccountNum text, UnitID integer, LotNumber integer, UnitNumber varchar,
  UnitAddress1 varchar, UnitAddress2 varchar, UnitCity varchar, UnitState varchar, UnitZip varchar, OwnerName varchar, FirstName1 varchar,
  LastName1 varchar, InCareOf varchar, MailingUnitNumber varchar, MailingAddress1 varchar, MailingAddress2 varchar, MailingCity varchar,
  MailingState varchar, MailingZip varchar, MailingCountry varchar, TotalAmountDue numeric, AsOfDate timestamp, CurrentDate date)
LANGUAGE sql STABLE AS $$
  SELECT d.DelinquencyID, d.DelinquencyDate::timestamp, d.Description::text, d.StageID, a.ActionDate::timestamp, a.Action::text,
    COALESCE(a.FeeAmount, d.FeeAmount)::numeric, p.ClientID, p.ClientName, p.ClientLegalName, p.ClientCode, p.ManagerName, p.ManagerEmail,
    p.MgmtCoName, p.UnitAccountID, p.AccountNumber, p.CouponAccountNum, p.UnitID, p.LotNumber, p.UnitNumber, p.UnitAddress1, p.UnitAddress2,
    p.UnitCity, p.UnitState, p.UnitZip, p.OwnerName, p.FirstName1, p.LastName1, p.InCareOf, p.MailingUnitNumber, p.MailingAddress1,
    p.MailingAddress2, p.MailingCity, p.MailingState, p.MailingZip, p.MailingCountry, p.TotalAmountDue, $3, CURRENT_DATE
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
-- (the work order's recipient, by mail) and association.
CREATE OR REPLACE FUNCTION GetMaintenancePrintInfo(ProblemID integer)
RETURNS TABLE (ProblemID integer, WorkOrderNumber varchar, ProblemDate timestamp, ProblemDescription text, JobLocation varchar, DeadlineDate timestamp,
  Estimate numeric, RefType integer, RefID integer, LocX integer, LocY integer, VendorID integer, Vendor varchar, VendorCode varchar,
  VendorAddress1 varchar, VendorAddress2 varchar, VendorCity varchar, VendorState varchar, VendorZip varchar, VendorCountry varchar,
  VendorEmail varchar, VendorPhone varchar, DeliveryMethod integer, ClientID integer, ClientName varchar, ClientLegalName varchar, ClientCode varchar,
  ManagerName text, ManagerEmail varchar, UnitAddress1 varchar, UnitAddress2 varchar, UnitCity varchar, UnitState varchar, UnitZip varchar,
  CurrentDate date)
LANGUAGE sql STABLE AS $$
  SELECT m.ProblemID, m.WorkOrderNumber::varchar, m.ProblemDate, m.Description, m.JobLocation::varchar, m.DeadlineDate, m.Estimate, m.RefType, m.RefID,
    m.LocX, m.LocY, m.VendorID, COALESCE(NULLIF(v.CompanyName, ''), v.VendorName)::varchar, v.VendorCode::varchar, COALESCE(v.RemitAddress1, v.Address1)::varchar,
    COALESCE(v.RemitAddress2, v.Address2)::varchar, COALESCE(v.RemitCity, v.City)::varchar, COALESCE(v.RemitState, v.State)::varchar,
    COALESCE(v.RemitZip, v.Zip)::varchar, COALESCE(v.RemitCountry, v.Country)::varchar, v.Email::varchar, v.Phone::varchar,
    CASE WHEN v.VendorID IS NULL THEN 0 ELSE 1 END,
    c.ClientID, c.ClientName::varchar, COALESCE(NULLIF(c.LegalName, ''), c.ClientName)::varchar, c.ClientCode::varchar,
    NULLIF(trim(COALESCE(e.FirstName, '') || ' ' || COALESCE(e.LastName, '')), ''), e.Email::varchar,
    u.Address1::varchar, u.Address2::varchar, u.City::varchar, u.State::varchar, u.ZipCode::varchar, CURRENT_DATE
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
  WCBalance numeric, WCRequired numeric, WCDiff numeric, CurrentDate date)
LANGUAGE sql STABLE AS $$
  SELECT p.ClientID, p.ClientName, p.ClientLegalName, p.ClientCode, p.ManagerName, p.ManagerEmail, p.MgmtCoName, p.UnitAccountID, p.AccountNumber,
    p.UnitID, p.LotNumber, p.UnitNumber, p.UnitAddress1, p.UnitAddress2, p.UnitCity, p.UnitState, p.UnitZip, p.ParcelNumber, p.OwnerName,
    p.MailingAddress1, p.MailingAddress2, p.MailingCity, p.MailingState, p.MailingZip, p.TotalAmountDue, $2, NULL::integer, NULL::integer,
    ra.Names, ra.Amounts, ra.Freqs, vi.Dates, vi.Numbers, vi.Cats, vi.Items, ins.Companies, ins.Contacts, ins.Phones, ins.Types,
    COALESCE(u.WorkingCapitalBalance, 0)::numeric, COALESCE(u.RequiredWorkingCapital, 0)::numeric,
    (COALESCE(u.RequiredWorkingCapital, 0) - COALESCE(u.WorkingCapitalBalance, 0))::numeric, CURRENT_DATE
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

-- PrintEngine.LoadTemplate: "EXEC LoadTemplate <TemplateID>" -> the template (Template(row)).
CREATE OR REPLACE FUNCTION LoadTemplate(TemplateID integer)
RETURNS TABLE (TemplateID integer, Name varchar, Type integer, Filename text, Version timestamp, UseAsStage boolean, DefaultFollowUpDays integer,
  DefaultAssessFine boolean, DefaultFineAmount numeric, AssignType integer, IsRTF boolean, Usage integer, InMailMatrix boolean, ClientID integer,
  DateCreated timestamp, CreatedBy integer, LastModified timestamp, ModifiedBy integer, FileExists boolean)
LANGUAGE sql STABLE AS $$
  SELECT t.TemplateID, t.Name::varchar, t.Type, t.FileName::text, t.Version, COALESCE(t.UseAsStage, false), COALESCE(t.DefaultFollowUpDays, 0),
    COALESCE(t.DefaultAssessFine, false), COALESCE(t.DefaultFineAmount, 0), COALESCE(t.AssignType, 0), COALESCE(t.IsRTF, false),
    COALESCE(t.Usage, t.UsageType, 0), COALESCE(t.InMailMatrix, false), t.ClientID, t.DateCreated, t.CreatedBy, t.LastModified, t.ModifiedBy,
    t.DocBLOB IS NOT NULL
  FROM Templates t WHERE t.TemplateID = $1 AND NOT t.IsDeleted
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

-- frmLayoutObjectEditor: "EXEC LoadFieldCodes 2" -> the field codes of that kind (FieldCodeType), by code.
CREATE OR REPLACE FUNCTION LoadFieldCodes(FieldCodeType integer)
RETURNS TABLE (ID integer, Code varchar, Label varchar, Description text, FieldCodeType integer)
LANGUAGE sql STABLE AS $$
  SELECT f.FieldCodeID, f.Code::varchar, f.Label::varchar, f.Description, f.FieldCodeType
  FROM FieldCodes f WHERE NOT f.IsDeleted AND COALESCE(f.FieldCodeType, 0) = $1 ORDER BY f.Code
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

-- The posting code summary of the cost center aging reports.
CREATE OR REPLACE FUNCTION GetLateClientOpenBalancesPCSummaryCC(p_clientid integer, p_prior integer, p_current integer, p_asof timestamp)
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pcsummary(p_clientid, p_prior, p_current, p_asof, 0) $$;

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
RETURNS TABLE (PostingCodeID integer, PostingCode varchar, TAcctID integer, Balance numeric(19,4))
LANGUAGE sql STABLE AS $$ SELECT * FROM rep_ar_pcsummary(p_clientid, p_prior, p_current, p_asof, 0, p_from, p_to) $$;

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

-- Income statements and budget comparisons: each account's activity in a range.
CREATE OR REPLACE FUNCTION LoadReportingAccountBalancesByRange(p_clientid integer, p_start timestamp, p_end timestamp)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar,
               DebitPositive boolean, AcctCategoryID integer, CategoryName varchar, ParentID integer, DisplayOrder integer, Reserve boolean,
               Inactive boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber integer, Balance numeric(19,4), YTDBalance numeric(19,4),
               REBalance numeric(19,4), BeginningBalance numeric(19,4), DebitAmount numeric(19,4), CreditAmount numeric(19,4),
               EndingBalance numeric(19,4), TransactionCount integer)
LANGUAGE sql STABLE AS $$
  SELECT * FROM rep_gl_balances(p_clientid, p_start, p_end, p_start, 0, false);
$$;

-- The same for one cost center.
CREATE OR REPLACE FUNCTION LoadReportingAccountBalancesByRangeCC(p_clientid integer, p_start timestamp, p_end timestamp, p_cc integer)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar,
               DebitPositive boolean, AcctCategoryID integer, CategoryName varchar, ParentID integer, DisplayOrder integer, Reserve boolean,
               Inactive boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber integer, Balance numeric(19,4), YTDBalance numeric(19,4),
               REBalance numeric(19,4), BeginningBalance numeric(19,4), DebitAmount numeric(19,4), CreditAmount numeric(19,4),
               EndingBalance numeric(19,4), TransactionCount integer)
LANGUAGE sql STABLE AS $$
  SELECT * FROM rep_gl_balances(p_clientid, p_start, p_end, p_start, p_cc, false);
$$;

-- IncomeStatement, IncomeStatementTrendByPeriodCC: each account's activity in a range by cost center
-- (one cost center when given).
CREATE OR REPLACE FUNCTION LoadReportingCCAccountBalancesByRange(p_clientid integer, p_start timestamp, p_end timestamp, p_cc integer DEFAULT 0)
RETURNS TABLE (AccountID integer, ClientID integer, AccountNumber varchar, AccountName varchar, AccountTypeID integer, AccountType varchar,
               DebitPositive boolean, AcctCategoryID integer, CategoryName varchar, ParentID integer, DisplayOrder integer, Reserve boolean,
               Inactive boolean, CostCenterID integer, CostCenterName varchar, CostCenterNumber integer, Balance numeric(19,4), YTDBalance numeric(19,4),
               REBalance numeric(19,4), BeginningBalance numeric(19,4), DebitAmount numeric(19,4), CreditAmount numeric(19,4),
               EndingBalance numeric(19,4), TransactionCount integer)
LANGUAGE sql STABLE AS $$
  SELECT * FROM rep_gl_balances(p_clientid, p_start, p_end, p_start, p_cc, true) b WHERE b.TransactionCount > 0;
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

-- BudgetActualComparison: a budget's annual amount by account.
CREATE OR REPLACE FUNCTION RPT_LoadBudgetDetail(p_budgetid integer)
RETURNS TABLE (AccountID integer, AccountNumber varchar, AccountName varchar, AccountType varchar, ParentID integer, DisplayOrder integer, BudgetedAmount numeric(19,4))
LANGUAGE sql STABLE AS $$
  SELECT a.AccountID, a.AccountNumber::varchar, a.AccountName::varchar, t.AccountType::varchar, COALESCE(a.ParentID, 0), a.DisplayOrder, sum(b.BudgetedAmount)
  FROM rep_budget_amounts(NULL, NULL, 0, 11, 0, p_budgetid) b JOIN Accounts a ON a.AccountID = b.AccountID
  LEFT JOIN AccountTypes t ON t.AccountTypeID = a.AccountTypeID
  GROUP BY 1, 2, 3, 4, 5, 6 ORDER BY a.AccountNumber;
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

CREATE OR REPLACE FUNCTION RPT_CheckRegisterPaymentImages(p_clientid integer, p_start timestamp, p_end timestamp, p_accountid integer DEFAULT 0)
RETURNS TABLE (PaymentImageID integer, PaymentID integer, InvoiceID integer, PageNumber integer, Image bytea, IsVoid boolean, DateCreated timestamp)
LANGUAGE sql STABLE AS $$
  SELECT DISTINCT ON (pi.PaymentImageID, l.InvoiceID) pi.PaymentImageID, pi.PaymentID, l.InvoiceID, pi.PageNumber, pi.Image, pi.IsVoid, pi.DateCreated
  FROM PaymentImages pi JOIN rep_check_lines(p_clientid, p_accountid, p_start, p_end) l ON l.PaymentID = pi.PaymentID
  WHERE l.InvoiceID IS NOT NULL AND NOT COALESCE(pi.IsVoid, false)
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
           (SELECT p.CheckNumber FROM Payments p WHERE p.GLTransactionID = g.TransactionID AND p.PaymentGLAccountID = g.AccountID LIMIT 1) AS CheckNumber,
           NULL::varchar AS Used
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

-- ArchitecturalItem, ArchitecturalReport: the actions taken on an architectural request's steps.
CREATE OR REPLACE FUNCTION LoadArchitecturalStepActions(p_architecturalid integer)
RETURNS SETOF ArcStepActions LANGUAGE sql STABLE AS $$
  SELECT * FROM ArcStepActions s WHERE s.ArcItemID = p_architecturalid AND NOT s.IsDeleted ORDER BY s.ActionDate, s.ID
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
