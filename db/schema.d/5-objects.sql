-- Tables of the group 'objects' (db/procedures/objects.sql): what the objects of 084_CommonObjects
-- and the models save and load.

-- Board members and other contacts of an association (ClientContactXXX).
CREATE TABLE IF NOT EXISTS ClientContacts (
  ClientContactID serial PRIMARY KEY,
  ClientID integer,
  RefType integer,
  RefID integer,
  Name varchar,
  NameOption integer,
  Company varchar,
  UnitNumber varchar,
  Address1 varchar,
  Address2 varchar,
  City varchar,
  State varchar,
  ZipCode varchar,
  Country varchar,
  AllowAccessWeb boolean,
  AllowAccessDesktop boolean,
  AllowAccessMobile boolean,
  CredentialsType integer,
  UserName varchar,
  Password varchar,
  SendLetters boolean,
  AuthorizedSigner boolean,
  InvoiceApprover boolean,
  LoginID integer,
  Sync boolean,
  DefaultSigner boolean,
  Signature bytea,
  Photo bytea,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- Employees assigned to an object (RefType an ObjectTypes value, RefID its key) as manager,
-- assistant, AR contact... (AssignmentType 0-6).
CREATE TABLE IF NOT EXISTS EmployeeAssignments (
  AssignmentID serial PRIMARY KEY,
  AssignmentType integer NOT NULL DEFAULT 0,
  RefType integer NOT NULL,
  RefID integer NOT NULL,
  EmployeeID integer NOT NULL,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The rows the other objects of 084_CommonObjects save (each table has the columns its Save sends, keyed as its Load reads it).
CREATE TABLE IF NOT EXISTS Addresses (
  AddressID serial PRIMARY KEY,
  RefType integer,
  RefID integer,
  UnitNumber varchar,
  Address1 varchar,
  Address2 varchar,
  City varchar,
  State varchar,
  ZipCode varchar,
  Country varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS AlternateStatuses (
  AlternateStatusID serial PRIMARY KEY,
  AlternateStatus varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS AttributeCategories (
  CategoryID serial PRIMARY KEY,
  ObjectType integer,
  ParentID integer,
  CategoryName varchar,
  DisplayOrder integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS AttributeData (
  ID serial PRIMARY KEY,
  AttributeID integer,
  ObjectType integer,
  RefID integer,
  AttributeData text,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS Attributes (
  AttributeID serial PRIMARY KEY,
  CategoryID integer,
  Attribute varchar,
  DataType varchar,
  DisplayOrder integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS BankStatements (
  ID serial PRIMARY KEY,
  BankAccountNumber varchar,
  AccountID integer,
  ClientID integer,
  StatementDate timestamp,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS BudgetLines (
  BudgetLineID serial PRIMARY KEY,
  BudgetID integer,
  AccountID integer,
  CostCenterID integer,
  Note text,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS Budgets (
  BudgetID serial PRIMARY KEY,
  Year integer,
  ClientID integer,
  Name varchar,
  Note text,
  Approved boolean,
  Locked boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS BulkSettings (
  BulkSettingID serial PRIMARY KEY,
  GroupName varchar,
  SettingName varchar,
  SettingValue varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS CDInvoiceItems (
  ID serial PRIMARY KEY,
  CDInvoiceID integer,
  ClientID integer,
  Amount numeric(19,4),
  RefNumber varchar,
  InvoiceNumber varchar,
  PaymentID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS CDInvoices (
  ID serial PRIMARY KEY,
  PayeeID integer,
  PayeeType integer,
  GLTransactionID integer,
  PaymentGLAccountID integer,
  Amount numeric(19,4),
  TransferDate timestamp,
  Paid boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ClientCustomFieldData (
  ID serial PRIMARY KEY,
  RefID integer,
  RefType integer,
  CFID integer,
  CFValue text,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ClientHeaderLogos (
  LogoID serial PRIMARY KEY,
  ClientID integer,
  RefType integer,
  Filename varchar,
  ShowOnReports boolean,
  ShowOnStatements boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ClientWebSettings (
  CWSettingID serial PRIMARY KEY,
  ClientID integer,
  UserType integer,
  AllowUpdateAcctInfo boolean,
  DoNotAllowMailingAddr boolean,
  Alerts boolean,
  Accounting boolean,
  ACH boolean,
  Compliance boolean,
  Maintenance boolean,
  Architectural boolean,
  Invoices boolean,
  Documents boolean,
  Communications boolean,
  AllowMMEdit boolean,
  NoFixedMMItems boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS CommonAreas (
  CommonAreaID serial PRIMARY KEY,
  ClientID integer,
  GroupID integer,
  Name varchar,
  Description text,
  HideFromOwners boolean,
  HideFromClientContacts boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ContactAlternateAddresses (
  AddressID serial PRIMARY KEY,
  ContactID integer,
  UnitNumber varchar,
  Address1 varchar,
  Address2 varchar,
  City varchar,
  State varchar,
  ZipCode varchar,
  Country varchar,
  IsDefault boolean,
  SameAsUnit boolean,
  MonthDayStart varchar,
  MonthDayEnd varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS CouponSettings (
  CouponSettingID serial PRIMARY KEY,
  Name varchar,
  IsDefault boolean,
  Dimensions integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS DelinquencyFeeTypes (
  FeeTypeID serial PRIMARY KEY,
  FeeTypeName varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS DelinquencyOverrides (
  OverrideID serial PRIMARY KEY,
  StageID integer,
  ClientID integer,
  ProcessID integer,
  Excluded boolean,
  SendLetter boolean,
  SendLetterOptional boolean,
  SendStatement boolean,
  SendStatementOptional boolean,
  StatementHold boolean,
  StatementNote text,
  IncludeCoupon boolean,
  OverrideMailMatrix boolean,
  TemplateID integer,
  AssessFine boolean,
  FollowUpDays integer,
  DisplayOrder integer,
  DoNotAcceptPayment boolean,
  DoNotAllowWebLogin boolean,
  ShowOnReports boolean,
  ManualStage boolean,
  ResaleStatusID integer,
  AutoClose integer,
  SendToAllAddressess boolean,
  CollateStatementsAndLetters boolean,
  CalculationType integer,
  AdvanceIf boolean,
  AdvanceMinimumAmount numeric(19,4),
  RepeatIf boolean,
  RepeatMinimumAmount numeric(19,4),
  NoActionIf boolean,
  NoActionMinimumAmount numeric(19,4),
  SendToiColligo boolean,
  iColligoFirmID integer,
  DoNotSendViolation boolean,
  MailingType integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS DelinquencyProcessOverrides (
  ID serial PRIMARY KEY,
  ClientID integer,
  DelinquencyProcessID integer,
  DaysToStartProcess integer,
  MinimumBalance numeric(19,4),
  MaximumBalance numeric(19,4),
  FeeCostCenterOption integer,
  FeeCostCenterID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS DelinquencyProcesses (
  ProcessID serial PRIMARY KEY,
  ProcessName varchar,
  ProcessType integer,
  DaysToStartProcess integer,
  MinimumBalance numeric(19,4),
  MaximumBalance numeric(19,4),
  GroupTransactions boolean,
  SingleStepProcess boolean,
  CombineFees boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS DepositSlipSettings (
  ID serial PRIMARY KEY,
  Name varchar,
  IsDefault boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS DirectoryOptOuts (
  ID serial PRIMARY KEY,
  RefType integer,
  RefID integer,
  ContactGroupID integer,
  ColumnName varchar,
  OptOutType integer,
  OptOutEntirely boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS EmailReports (
  ReportID serial PRIMARY KEY,
  ReportType integer,
  HasSuccess boolean,
  HasFailure boolean,
  HTML text,
  JsonSuccessful text,
  JsonFailure text,
  AlertID integer,
  Subject text,
  CampaignID text,
  CampaignIdInHeader boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS EmergencyContacts (
  ECID serial PRIMARY KEY,
  UnitAccountID integer,
  Name varchar,
  PrimaryPhone varchar,
  SecondaryPhone varchar,
  Email varchar,
  Relationship varchar,
  DisplayOrder integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS FamilyMembers (
  FamilyMemberID serial PRIMARY KEY,
  ContactID integer,
  Name varchar,
  DOB timestamp,
  DOBSet boolean,
  Notes text,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS FieldCodes (
  FieldCodeID serial PRIMARY KEY,
  FieldCodeType integer,
  Code varchar,
  Label varchar,
  Description text,
  DefaultValue text,
  LinkType integer,
  LinkID integer,
  Editable boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS Fines (
  FineID serial PRIMARY KEY,
  ViolationID integer,
  Amount numeric(19,4),
  FineDate timestamp,
  Author varchar,
  ARTransID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS GLDeposits (
  GLDepositID serial PRIMARY KEY,
  ClientID integer,
  BatchID integer,
  GLTransactionID integer,
  DebitGLAccountID integer,
  CreditGLAccountID integer,
  Description text,
  RefNumber varchar,
  PostingDate timestamp,
  CostCenterID integer,
  Amount numeric(19,4),
  AddToDepositSlip boolean,
  Reversed boolean,
  ReversalID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS Hearings (
  HearingID serial PRIMARY KEY,
  ClientID integer,
  ViolationID integer,
  HearingDate timestamp,
  Location text,
  Notes text,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS Inspections (
  InspectionID serial PRIMARY KEY,
  InspectionDate timestamp,
  GroupID integer,
  InspectedBy integer,
  Notes text,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS KBItemProcessOverrides (
  ID serial PRIMARY KEY,
  ClientID integer,
  KBItemID integer,
  StageID integer,
  ActionType integer,
  Action varchar,
  InsertWhere integer,
  TemplateID integer,
  FollowUpDays integer,
  FineAmount varchar,
  AssessFine boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS MaintenanceCategories (
  CategoryID serial PRIMARY KEY,
  Category varchar,
  LineItemCode varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS MaintenanceProblems (
  ProblemID serial PRIMARY KEY,
  WorkOrderNumber varchar,
  ClientID integer,
  GroupID integer,
  RefType integer,
  RefID integer,
  KBCatID integer,
  KBItemID integer,
  InspectorID integer,
  ProblemDate timestamp,
  Print boolean,
  LocX integer,
  LocY integer,
  Latitude varchar,
  Longitude varchar,
  Description text,
  Source integer,
  Status integer,
  VendorID integer,
  DeadlineDate timestamp,
  PrintTemplateID integer,
  PrintTemplateName varchar,
  Estimate numeric(19,4),
  FixedCost boolean,
  HomeownerBillable boolean,
  PrintInvoiceOnly boolean,
  JobLocation varchar,
  AssignedTo integer,
  Recurring boolean,
  RecInvCategoryID integer,
  SchFrequency integer,
  SchStartDate timestamp,
  SchEndType integer,
  SchEndDate timestamp,
  RequestedBy integer,
  ProblemStatusID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS Materials (
  MaterialID serial PRIMARY KEY,
  PartNumber varchar,
  Description text,
  Type integer,
  UnitPrice numeric(19,4),
  Note text,
  Taxable boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS MultiUnitOwners (
  MUOID serial PRIMARY KEY,
  ClientID integer,
  Name varchar,
  Description text,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS Notes (
  NoteID serial PRIMARY KEY,
  RefType integer,
  RefID integer,
  Type integer,
  Note text,
  NoteDate timestamp,
  InternalViewOnly boolean,
  BoardMembersOK boolean,
  AlertID integer,
  TaskID integer,
  CategoryID integer,
  AuthorID integer,
  ModifiedByName varchar,
  Recurring boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS NotificationProcesses (
  ProcessID serial PRIMARY KEY,
  ProcessName varchar,
  ProcessType integer,
  IsDefaultProcess boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS NotificationStages (
  StageID serial PRIMARY KEY,
  ProcessID integer,
  SendLetter boolean,
  TemplateID integer,
  AssessFine boolean,
  FineAmount varchar,
  FollowUpDays integer,
  SendOnClose boolean,
  DisplayOrder integer,
  AllowUserOverride boolean,
  AutoAssessFine boolean,
  AutoAssessNum integer,
  AutoAssessFreq integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS PassBadgeKeys (
  PBKID serial PRIMARY KEY,
  UnitAccountID integer,
  Type integer,
  IssuedDate timestamp,
  Expires timestamp,
  IssuedTo varchar,
  SerialNumber varchar,
  Note text,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS PicRecs (
  PicRecID serial PRIMARY KEY,
  PicRecType integer,
  RefID integer,
  RefType integer,
  Filename varchar,
  Caption text,
  DisplayOrder integer,
  Version timestamp,
  Author varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS RentalMgmtFees (
  RentalFeeID serial PRIMARY KEY,
  FeeType integer,
  Amount numeric(19,4),
  MinimumAmount numeric(19,4),
  UnitID integer,
  SystemRentalFeeTypeID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ScheduleItemParams (
  ID serial PRIMARY KEY,
  TaskTypeID integer,
  ParamType integer,
  ParamValue text,
  ParamValue2 text,
  ParentID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ScheduleItems (
  ItemID serial PRIMARY KEY,
  ItemName varchar,
  TaskType integer,
  IntervalType integer,
  Interval integer,
  TaskID integer,
  ProcessThisTask boolean,
  SchedTime timestamp,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS SystemRentalFeeTypes (
  RentalFeeTypeID serial PRIMARY KEY,
  RentalFeeType varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS TemplateFieldCodes (
  ID serial PRIMARY KEY,
  TemplateID integer,
  FieldCodeID integer,
  FieldCodeType integer,
  CRBeforePrefix boolean,
  Prefix text,
  CRAfterPrefix boolean,
  CRBeforeSuffix boolean,
  Suffix text,
  CRAfterSuffix boolean,
  MaxHeight integer,
  MaxWidth integer,
  ItemCount integer,
  ItemOrder integer,
  BlankText text,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS Templates (
  TemplateID serial PRIMARY KEY,
  Name varchar,
  Type integer,
  FileName text,
  Version timestamp,
  UseAsStage boolean,
  DefaultFollowUpDays integer,
  DefaultAssessFine boolean,
  DefaultFineAmount numeric(19,4),
  AssignType integer,
  IsRTF boolean,
  Usage integer,
  InMailMatrix boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS TimeMaterialEntries (
  TMID serial PRIMARY KEY,
  ProblemID integer,
  Type integer,
  RefID integer,
  PartNumber varchar,
  Name varchar,
  Description text,
  Date timestamp,
  Quantity numeric(19,4),
  UnitCost numeric(19,4),
  TotalCost numeric(19,4),
  Invoiced boolean,
  Location varchar,
  CategoryID integer,
  SalesTax boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS VersionChanges (
  ChangeID serial PRIMARY KEY,
  VersionID integer,
  ChangeText text,
  ChangeDate timestamp,
  VCategoryID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ViolationMonitoredReasons (
  ReasonID serial PRIMARY KEY,
  Reason varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS WorkFlowActions (
  ActionID serial PRIMARY KEY,
  ItemType integer,
  ItemID integer,
  ActionType integer,
  ActionDate timestamp,
  PersonType integer,
  PersonID integer,
  Notes text,
  GLTransactionID integer,
  LineItemID integer,
  NewID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS iColligoMatters (
  ID serial PRIMARY KEY,
  MatterID integer,
  UnitAccountID integer,
  ClientID integer,
  FirmID integer,
  Status integer,
  LastAction text,
  LastActionDate timestamp,
  NextAction text,
  NextActionDate timestamp,
  MatterTypeID integer,
  Title varchar,
  LongDescription text,
  StartDate timestamp,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS iColligoTransactions (
  ID serial PRIMARY KEY,
  AccountTransID integer,
  FirmID integer,
  AssociationID integer,
  MatterID integer,
  AccountID integer,
  MgmtCoFileNo integer,
  ImportTransID integer,
  TransDate timestamp,
  TransAmount numeric(19,4),
  OpenAmount numeric(19,4),
  LongDesc text,
  AccountTransType integer,
  ICTransCode text,
  PMTransCode text,
  Posted boolean,
  ARTransactionID integer,
  IsDeleted boolean NOT NULL DEFAULT false
);
