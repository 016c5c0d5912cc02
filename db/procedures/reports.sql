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
$$;
