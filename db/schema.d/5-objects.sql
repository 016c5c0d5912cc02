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
CREATE TABLE IF NOT EXISTS Addresses (AddressID serial PRIMARY KEY);
ALTER TABLE Addresses ADD COLUMN IF NOT EXISTS RefType integer;
ALTER TABLE Addresses ADD COLUMN IF NOT EXISTS RefID integer;
ALTER TABLE Addresses ADD COLUMN IF NOT EXISTS UnitNumber varchar;
ALTER TABLE Addresses ADD COLUMN IF NOT EXISTS Address1 varchar;
ALTER TABLE Addresses ADD COLUMN IF NOT EXISTS Address2 varchar;
ALTER TABLE Addresses ADD COLUMN IF NOT EXISTS City varchar;
ALTER TABLE Addresses ADD COLUMN IF NOT EXISTS State varchar;
ALTER TABLE Addresses ADD COLUMN IF NOT EXISTS ZipCode varchar;
ALTER TABLE Addresses ADD COLUMN IF NOT EXISTS Country varchar;
ALTER TABLE Addresses ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS AlternateStatuses (AlternateStatusID serial PRIMARY KEY);
ALTER TABLE AlternateStatuses ADD COLUMN IF NOT EXISTS AlternateStatus varchar;
ALTER TABLE AlternateStatuses ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS AttributeCategories (
  CategoryID serial PRIMARY KEY,
  ObjectType integer,
  ParentID integer,
  CategoryName varchar,
  DisplayOrder integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS AttributeData (ID serial PRIMARY KEY);
ALTER TABLE AttributeData ADD COLUMN IF NOT EXISTS AttributeID integer;
ALTER TABLE AttributeData ADD COLUMN IF NOT EXISTS ObjectType integer;
ALTER TABLE AttributeData ADD COLUMN IF NOT EXISTS RefID integer;
ALTER TABLE AttributeData ADD COLUMN IF NOT EXISTS AttributeData text;
ALTER TABLE AttributeData ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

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

CREATE TABLE IF NOT EXISTS BudgetLines (BudgetLineID serial PRIMARY KEY);
ALTER TABLE BudgetLines ADD COLUMN IF NOT EXISTS BudgetID integer;
ALTER TABLE BudgetLines ADD COLUMN IF NOT EXISTS AccountID integer;
ALTER TABLE BudgetLines ADD COLUMN IF NOT EXISTS CostCenterID integer;
ALTER TABLE BudgetLines ADD COLUMN IF NOT EXISTS Note text;
ALTER TABLE BudgetLines ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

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

CREATE TABLE IF NOT EXISTS BulkSettings (BulkSettingID serial PRIMARY KEY);
ALTER TABLE BulkSettings ADD COLUMN IF NOT EXISTS GroupName varchar;
ALTER TABLE BulkSettings ADD COLUMN IF NOT EXISTS SettingName varchar;
ALTER TABLE BulkSettings ADD COLUMN IF NOT EXISTS SettingValue varchar;
ALTER TABLE BulkSettings ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS CDInvoiceItems (ID serial PRIMARY KEY);
ALTER TABLE CDInvoiceItems ADD COLUMN IF NOT EXISTS CDInvoiceID integer;
ALTER TABLE CDInvoiceItems ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE CDInvoiceItems ADD COLUMN IF NOT EXISTS Amount numeric(19,4);
ALTER TABLE CDInvoiceItems ADD COLUMN IF NOT EXISTS RefNumber varchar;
ALTER TABLE CDInvoiceItems ADD COLUMN IF NOT EXISTS InvoiceNumber varchar;
ALTER TABLE CDInvoiceItems ADD COLUMN IF NOT EXISTS PaymentID integer;
ALTER TABLE CDInvoiceItems ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS CDInvoices (ID serial PRIMARY KEY);
ALTER TABLE CDInvoices ADD COLUMN IF NOT EXISTS PayeeID integer;
ALTER TABLE CDInvoices ADD COLUMN IF NOT EXISTS PayeeType integer;
ALTER TABLE CDInvoices ADD COLUMN IF NOT EXISTS GLTransactionID integer;
ALTER TABLE CDInvoices ADD COLUMN IF NOT EXISTS PaymentGLAccountID integer;
ALTER TABLE CDInvoices ADD COLUMN IF NOT EXISTS Amount numeric(19,4);
ALTER TABLE CDInvoices ADD COLUMN IF NOT EXISTS TransferDate timestamp;
ALTER TABLE CDInvoices ADD COLUMN IF NOT EXISTS Paid boolean;
ALTER TABLE CDInvoices ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS ClientCustomFieldData (ID serial PRIMARY KEY);
ALTER TABLE ClientCustomFieldData ADD COLUMN IF NOT EXISTS RefID integer;
ALTER TABLE ClientCustomFieldData ADD COLUMN IF NOT EXISTS RefType integer;
ALTER TABLE ClientCustomFieldData ADD COLUMN IF NOT EXISTS CFID integer;
ALTER TABLE ClientCustomFieldData ADD COLUMN IF NOT EXISTS CFValue text;
ALTER TABLE ClientCustomFieldData ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS ClientHeaderLogos (LogoID serial PRIMARY KEY);
ALTER TABLE ClientHeaderLogos ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE ClientHeaderLogos ADD COLUMN IF NOT EXISTS RefType integer;
ALTER TABLE ClientHeaderLogos ADD COLUMN IF NOT EXISTS Filename varchar;
ALTER TABLE ClientHeaderLogos ADD COLUMN IF NOT EXISTS ShowOnReports boolean;
ALTER TABLE ClientHeaderLogos ADD COLUMN IF NOT EXISTS ShowOnStatements boolean;
ALTER TABLE ClientHeaderLogos ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS ClientWebSettings (CWSettingID serial PRIMARY KEY);
ALTER TABLE ClientWebSettings ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE ClientWebSettings ADD COLUMN IF NOT EXISTS UserType integer;
ALTER TABLE ClientWebSettings ADD COLUMN IF NOT EXISTS AllowUpdateAcctInfo boolean;
ALTER TABLE ClientWebSettings ADD COLUMN IF NOT EXISTS DoNotAllowMailingAddr boolean;
ALTER TABLE ClientWebSettings ADD COLUMN IF NOT EXISTS Alerts boolean;
ALTER TABLE ClientWebSettings ADD COLUMN IF NOT EXISTS Accounting boolean;
ALTER TABLE ClientWebSettings ADD COLUMN IF NOT EXISTS ACH boolean;
ALTER TABLE ClientWebSettings ADD COLUMN IF NOT EXISTS Compliance boolean;
ALTER TABLE ClientWebSettings ADD COLUMN IF NOT EXISTS Maintenance boolean;
ALTER TABLE ClientWebSettings ADD COLUMN IF NOT EXISTS Architectural boolean;
ALTER TABLE ClientWebSettings ADD COLUMN IF NOT EXISTS Invoices boolean;
ALTER TABLE ClientWebSettings ADD COLUMN IF NOT EXISTS Documents boolean;
ALTER TABLE ClientWebSettings ADD COLUMN IF NOT EXISTS Communications boolean;
ALTER TABLE ClientWebSettings ADD COLUMN IF NOT EXISTS AllowMMEdit boolean;
ALTER TABLE ClientWebSettings ADD COLUMN IF NOT EXISTS NoFixedMMItems boolean;
ALTER TABLE ClientWebSettings ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS CommonAreas (CommonAreaID serial PRIMARY KEY);
ALTER TABLE CommonAreas ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE CommonAreas ADD COLUMN IF NOT EXISTS GroupID integer;
ALTER TABLE CommonAreas ADD COLUMN IF NOT EXISTS Name varchar;
ALTER TABLE CommonAreas ADD COLUMN IF NOT EXISTS Description text;
ALTER TABLE CommonAreas ADD COLUMN IF NOT EXISTS HideFromOwners boolean;
ALTER TABLE CommonAreas ADD COLUMN IF NOT EXISTS HideFromClientContacts boolean;
ALTER TABLE CommonAreas ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS ContactAlternateAddresses (AddressID serial PRIMARY KEY);
ALTER TABLE ContactAlternateAddresses ADD COLUMN IF NOT EXISTS ContactID integer;
ALTER TABLE ContactAlternateAddresses ADD COLUMN IF NOT EXISTS UnitNumber varchar;
ALTER TABLE ContactAlternateAddresses ADD COLUMN IF NOT EXISTS Address1 varchar;
ALTER TABLE ContactAlternateAddresses ADD COLUMN IF NOT EXISTS Address2 varchar;
ALTER TABLE ContactAlternateAddresses ADD COLUMN IF NOT EXISTS City varchar;
ALTER TABLE ContactAlternateAddresses ADD COLUMN IF NOT EXISTS State varchar;
ALTER TABLE ContactAlternateAddresses ADD COLUMN IF NOT EXISTS ZipCode varchar;
ALTER TABLE ContactAlternateAddresses ADD COLUMN IF NOT EXISTS Country varchar;
ALTER TABLE ContactAlternateAddresses ADD COLUMN IF NOT EXISTS IsDefault boolean;
ALTER TABLE ContactAlternateAddresses ADD COLUMN IF NOT EXISTS SameAsUnit boolean;
ALTER TABLE ContactAlternateAddresses ADD COLUMN IF NOT EXISTS MonthDayStart varchar;
ALTER TABLE ContactAlternateAddresses ADD COLUMN IF NOT EXISTS MonthDayEnd varchar;
ALTER TABLE ContactAlternateAddresses ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS CouponSettings (CouponSettingID serial PRIMARY KEY);
ALTER TABLE CouponSettings ADD COLUMN IF NOT EXISTS Name varchar;
ALTER TABLE CouponSettings ADD COLUMN IF NOT EXISTS IsDefault boolean;
ALTER TABLE CouponSettings ADD COLUMN IF NOT EXISTS Dimensions integer;
ALTER TABLE CouponSettings ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS DelinquencyFeeTypes (FeeTypeID serial PRIMARY KEY);
ALTER TABLE DelinquencyFeeTypes ADD COLUMN IF NOT EXISTS FeeTypeName varchar;
ALTER TABLE DelinquencyFeeTypes ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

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

CREATE TABLE IF NOT EXISTS DelinquencyProcessOverrides (ID serial PRIMARY KEY);
ALTER TABLE DelinquencyProcessOverrides ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE DelinquencyProcessOverrides ADD COLUMN IF NOT EXISTS DelinquencyProcessID integer;
ALTER TABLE DelinquencyProcessOverrides ADD COLUMN IF NOT EXISTS DaysToStartProcess integer;
ALTER TABLE DelinquencyProcessOverrides ADD COLUMN IF NOT EXISTS MinimumBalance numeric(19,4);
ALTER TABLE DelinquencyProcessOverrides ADD COLUMN IF NOT EXISTS MaximumBalance numeric(19,4);
ALTER TABLE DelinquencyProcessOverrides ADD COLUMN IF NOT EXISTS FeeCostCenterOption integer;
ALTER TABLE DelinquencyProcessOverrides ADD COLUMN IF NOT EXISTS FeeCostCenterID integer;
ALTER TABLE DelinquencyProcessOverrides ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS DelinquencyProcesses (ProcessID serial PRIMARY KEY);
ALTER TABLE DelinquencyProcesses ADD COLUMN IF NOT EXISTS ProcessName varchar;
ALTER TABLE DelinquencyProcesses ADD COLUMN IF NOT EXISTS ProcessType integer;
ALTER TABLE DelinquencyProcesses ADD COLUMN IF NOT EXISTS DaysToStartProcess integer;
ALTER TABLE DelinquencyProcesses ADD COLUMN IF NOT EXISTS MinimumBalance numeric(19,4);
ALTER TABLE DelinquencyProcesses ADD COLUMN IF NOT EXISTS MaximumBalance numeric(19,4);
ALTER TABLE DelinquencyProcesses ADD COLUMN IF NOT EXISTS GroupTransactions boolean;
ALTER TABLE DelinquencyProcesses ADD COLUMN IF NOT EXISTS SingleStepProcess boolean;
ALTER TABLE DelinquencyProcesses ADD COLUMN IF NOT EXISTS CombineFees boolean;
ALTER TABLE DelinquencyProcesses ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS DepositSlipSettings (ID serial PRIMARY KEY);
ALTER TABLE DepositSlipSettings ADD COLUMN IF NOT EXISTS Name varchar;
ALTER TABLE DepositSlipSettings ADD COLUMN IF NOT EXISTS IsDefault boolean;
ALTER TABLE DepositSlipSettings ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS DirectoryOptOuts (ID serial PRIMARY KEY);
ALTER TABLE DirectoryOptOuts ADD COLUMN IF NOT EXISTS RefType integer;
ALTER TABLE DirectoryOptOuts ADD COLUMN IF NOT EXISTS RefID integer;
ALTER TABLE DirectoryOptOuts ADD COLUMN IF NOT EXISTS ContactGroupID integer;
ALTER TABLE DirectoryOptOuts ADD COLUMN IF NOT EXISTS ColumnName varchar;
ALTER TABLE DirectoryOptOuts ADD COLUMN IF NOT EXISTS OptOutType integer;
ALTER TABLE DirectoryOptOuts ADD COLUMN IF NOT EXISTS OptOutEntirely boolean;
ALTER TABLE DirectoryOptOuts ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS EmailReports (ReportID serial PRIMARY KEY);
ALTER TABLE EmailReports ADD COLUMN IF NOT EXISTS ReportType integer;
ALTER TABLE EmailReports ADD COLUMN IF NOT EXISTS HasSuccess boolean;
ALTER TABLE EmailReports ADD COLUMN IF NOT EXISTS HasFailure boolean;
ALTER TABLE EmailReports ADD COLUMN IF NOT EXISTS HTML text;
ALTER TABLE EmailReports ADD COLUMN IF NOT EXISTS JsonSuccessful text;
ALTER TABLE EmailReports ADD COLUMN IF NOT EXISTS JsonFailure text;
ALTER TABLE EmailReports ADD COLUMN IF NOT EXISTS AlertID integer;
ALTER TABLE EmailReports ADD COLUMN IF NOT EXISTS Subject text;
ALTER TABLE EmailReports ADD COLUMN IF NOT EXISTS CampaignID text;
ALTER TABLE EmailReports ADD COLUMN IF NOT EXISTS CampaignIdInHeader boolean;
ALTER TABLE EmailReports ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS EmergencyContacts (ECID serial PRIMARY KEY);
ALTER TABLE EmergencyContacts ADD COLUMN IF NOT EXISTS UnitAccountID integer;
ALTER TABLE EmergencyContacts ADD COLUMN IF NOT EXISTS Name varchar;
ALTER TABLE EmergencyContacts ADD COLUMN IF NOT EXISTS PrimaryPhone varchar;
ALTER TABLE EmergencyContacts ADD COLUMN IF NOT EXISTS SecondaryPhone varchar;
ALTER TABLE EmergencyContacts ADD COLUMN IF NOT EXISTS Email varchar;
ALTER TABLE EmergencyContacts ADD COLUMN IF NOT EXISTS Relationship varchar;
ALTER TABLE EmergencyContacts ADD COLUMN IF NOT EXISTS DisplayOrder integer;
ALTER TABLE EmergencyContacts ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS FamilyMembers (FamilyMemberID serial PRIMARY KEY);
ALTER TABLE FamilyMembers ADD COLUMN IF NOT EXISTS ContactID integer;
ALTER TABLE FamilyMembers ADD COLUMN IF NOT EXISTS Name varchar;
ALTER TABLE FamilyMembers ADD COLUMN IF NOT EXISTS DOB timestamp;
ALTER TABLE FamilyMembers ADD COLUMN IF NOT EXISTS DOBSet boolean;
ALTER TABLE FamilyMembers ADD COLUMN IF NOT EXISTS Notes text;
ALTER TABLE FamilyMembers ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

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

CREATE TABLE IF NOT EXISTS GLDeposits (GLDepositID serial PRIMARY KEY);
ALTER TABLE GLDeposits ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE GLDeposits ADD COLUMN IF NOT EXISTS BatchID integer;
ALTER TABLE GLDeposits ADD COLUMN IF NOT EXISTS GLTransactionID integer;
ALTER TABLE GLDeposits ADD COLUMN IF NOT EXISTS DebitGLAccountID integer;
ALTER TABLE GLDeposits ADD COLUMN IF NOT EXISTS CreditGLAccountID integer;
ALTER TABLE GLDeposits ADD COLUMN IF NOT EXISTS Description text;
ALTER TABLE GLDeposits ADD COLUMN IF NOT EXISTS RefNumber varchar;
ALTER TABLE GLDeposits ADD COLUMN IF NOT EXISTS PostingDate timestamp;
ALTER TABLE GLDeposits ADD COLUMN IF NOT EXISTS CostCenterID integer;
ALTER TABLE GLDeposits ADD COLUMN IF NOT EXISTS Amount numeric(19,4);
ALTER TABLE GLDeposits ADD COLUMN IF NOT EXISTS AddToDepositSlip boolean;
ALTER TABLE GLDeposits ADD COLUMN IF NOT EXISTS Reversed boolean;
ALTER TABLE GLDeposits ADD COLUMN IF NOT EXISTS ReversalID integer;
ALTER TABLE GLDeposits ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS Hearings (HearingID serial PRIMARY KEY);
ALTER TABLE Hearings ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE Hearings ADD COLUMN IF NOT EXISTS ViolationID integer;
ALTER TABLE Hearings ADD COLUMN IF NOT EXISTS HearingDate timestamp;
ALTER TABLE Hearings ADD COLUMN IF NOT EXISTS Location text;
ALTER TABLE Hearings ADD COLUMN IF NOT EXISTS Notes text;
ALTER TABLE Hearings ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS Inspections (InspectionID serial PRIMARY KEY);
ALTER TABLE Inspections ADD COLUMN IF NOT EXISTS InspectionDate timestamp;
ALTER TABLE Inspections ADD COLUMN IF NOT EXISTS GroupID integer;
ALTER TABLE Inspections ADD COLUMN IF NOT EXISTS InspectedBy integer;
ALTER TABLE Inspections ADD COLUMN IF NOT EXISTS Notes text;
ALTER TABLE Inspections ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS KBItemProcessOverrides (ID serial PRIMARY KEY);
ALTER TABLE KBItemProcessOverrides ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE KBItemProcessOverrides ADD COLUMN IF NOT EXISTS KBItemID integer;
ALTER TABLE KBItemProcessOverrides ADD COLUMN IF NOT EXISTS StageID integer;
ALTER TABLE KBItemProcessOverrides ADD COLUMN IF NOT EXISTS ActionType integer;
ALTER TABLE KBItemProcessOverrides ADD COLUMN IF NOT EXISTS Action varchar;
ALTER TABLE KBItemProcessOverrides ADD COLUMN IF NOT EXISTS InsertWhere integer;
ALTER TABLE KBItemProcessOverrides ADD COLUMN IF NOT EXISTS TemplateID integer;
ALTER TABLE KBItemProcessOverrides ADD COLUMN IF NOT EXISTS FollowUpDays integer;
ALTER TABLE KBItemProcessOverrides ADD COLUMN IF NOT EXISTS FineAmount varchar;
ALTER TABLE KBItemProcessOverrides ADD COLUMN IF NOT EXISTS AssessFine boolean;
ALTER TABLE KBItemProcessOverrides ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS MaintenanceCategories (CategoryID serial PRIMARY KEY);
ALTER TABLE MaintenanceCategories ADD COLUMN IF NOT EXISTS Category varchar;
ALTER TABLE MaintenanceCategories ADD COLUMN IF NOT EXISTS LineItemCode varchar;
ALTER TABLE MaintenanceCategories ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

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

CREATE TABLE IF NOT EXISTS Materials (MaterialID serial PRIMARY KEY);
ALTER TABLE Materials ADD COLUMN IF NOT EXISTS PartNumber varchar;
ALTER TABLE Materials ADD COLUMN IF NOT EXISTS Description text;
ALTER TABLE Materials ADD COLUMN IF NOT EXISTS Type integer;
ALTER TABLE Materials ADD COLUMN IF NOT EXISTS UnitPrice numeric(19,4);
ALTER TABLE Materials ADD COLUMN IF NOT EXISTS Note text;
ALTER TABLE Materials ADD COLUMN IF NOT EXISTS Taxable boolean;
ALTER TABLE Materials ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS MultiUnitOwners (MUOID serial PRIMARY KEY);
ALTER TABLE MultiUnitOwners ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE MultiUnitOwners ADD COLUMN IF NOT EXISTS Name varchar;
ALTER TABLE MultiUnitOwners ADD COLUMN IF NOT EXISTS Description text;
ALTER TABLE MultiUnitOwners ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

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

CREATE TABLE IF NOT EXISTS NotificationProcesses (ProcessID serial PRIMARY KEY);
ALTER TABLE NotificationProcesses ADD COLUMN IF NOT EXISTS ProcessName varchar;
ALTER TABLE NotificationProcesses ADD COLUMN IF NOT EXISTS ProcessType integer;
ALTER TABLE NotificationProcesses ADD COLUMN IF NOT EXISTS IsDefaultProcess boolean;
ALTER TABLE NotificationProcesses ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS NotificationStages (StageID serial PRIMARY KEY);
ALTER TABLE NotificationStages ADD COLUMN IF NOT EXISTS ProcessID integer;
ALTER TABLE NotificationStages ADD COLUMN IF NOT EXISTS SendLetter boolean;
ALTER TABLE NotificationStages ADD COLUMN IF NOT EXISTS TemplateID integer;
ALTER TABLE NotificationStages ADD COLUMN IF NOT EXISTS AssessFine boolean;
ALTER TABLE NotificationStages ADD COLUMN IF NOT EXISTS FineAmount varchar;
ALTER TABLE NotificationStages ADD COLUMN IF NOT EXISTS FollowUpDays integer;
ALTER TABLE NotificationStages ADD COLUMN IF NOT EXISTS SendOnClose boolean;
ALTER TABLE NotificationStages ADD COLUMN IF NOT EXISTS DisplayOrder integer;
ALTER TABLE NotificationStages ADD COLUMN IF NOT EXISTS AllowUserOverride boolean;
ALTER TABLE NotificationStages ADD COLUMN IF NOT EXISTS AutoAssessFine boolean;
ALTER TABLE NotificationStages ADD COLUMN IF NOT EXISTS AutoAssessNum integer;
ALTER TABLE NotificationStages ADD COLUMN IF NOT EXISTS AutoAssessFreq integer;
ALTER TABLE NotificationStages ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS PassBadgeKeys (PBKID serial PRIMARY KEY);
ALTER TABLE PassBadgeKeys ADD COLUMN IF NOT EXISTS UnitAccountID integer;
ALTER TABLE PassBadgeKeys ADD COLUMN IF NOT EXISTS Type integer;
ALTER TABLE PassBadgeKeys ADD COLUMN IF NOT EXISTS IssuedDate timestamp;
ALTER TABLE PassBadgeKeys ADD COLUMN IF NOT EXISTS Expires timestamp;
ALTER TABLE PassBadgeKeys ADD COLUMN IF NOT EXISTS IssuedTo varchar;
ALTER TABLE PassBadgeKeys ADD COLUMN IF NOT EXISTS SerialNumber varchar;
ALTER TABLE PassBadgeKeys ADD COLUMN IF NOT EXISTS Note text;
ALTER TABLE PassBadgeKeys ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS PicRecs (PicRecID serial PRIMARY KEY);
ALTER TABLE PicRecs ADD COLUMN IF NOT EXISTS PicRecType integer;
ALTER TABLE PicRecs ADD COLUMN IF NOT EXISTS RefID integer;
ALTER TABLE PicRecs ADD COLUMN IF NOT EXISTS RefType integer;
ALTER TABLE PicRecs ADD COLUMN IF NOT EXISTS Filename varchar;
ALTER TABLE PicRecs ADD COLUMN IF NOT EXISTS Caption text;
ALTER TABLE PicRecs ADD COLUMN IF NOT EXISTS DisplayOrder integer;
ALTER TABLE PicRecs ADD COLUMN IF NOT EXISTS Version timestamp;
ALTER TABLE PicRecs ADD COLUMN IF NOT EXISTS Author varchar;
ALTER TABLE PicRecs ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS RentalMgmtFees (RentalFeeID serial PRIMARY KEY);
ALTER TABLE RentalMgmtFees ADD COLUMN IF NOT EXISTS FeeType integer;
ALTER TABLE RentalMgmtFees ADD COLUMN IF NOT EXISTS Amount numeric(19,4);
ALTER TABLE RentalMgmtFees ADD COLUMN IF NOT EXISTS MinimumAmount numeric(19,4);
ALTER TABLE RentalMgmtFees ADD COLUMN IF NOT EXISTS UnitID integer;
ALTER TABLE RentalMgmtFees ADD COLUMN IF NOT EXISTS SystemRentalFeeTypeID integer;
ALTER TABLE RentalMgmtFees ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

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

CREATE TABLE IF NOT EXISTS SystemRentalFeeTypes (RentalFeeTypeID serial PRIMARY KEY);
ALTER TABLE SystemRentalFeeTypes ADD COLUMN IF NOT EXISTS RentalFeeType varchar;
ALTER TABLE SystemRentalFeeTypes ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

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

CREATE TABLE IF NOT EXISTS TimeMaterialEntries (TMID serial PRIMARY KEY);
ALTER TABLE TimeMaterialEntries ADD COLUMN IF NOT EXISTS ProblemID integer;
ALTER TABLE TimeMaterialEntries ADD COLUMN IF NOT EXISTS Type integer;
ALTER TABLE TimeMaterialEntries ADD COLUMN IF NOT EXISTS RefID integer;
ALTER TABLE TimeMaterialEntries ADD COLUMN IF NOT EXISTS PartNumber varchar;
ALTER TABLE TimeMaterialEntries ADD COLUMN IF NOT EXISTS Name varchar;
ALTER TABLE TimeMaterialEntries ADD COLUMN IF NOT EXISTS Description text;
ALTER TABLE TimeMaterialEntries ADD COLUMN IF NOT EXISTS Date timestamp;
ALTER TABLE TimeMaterialEntries ADD COLUMN IF NOT EXISTS Quantity numeric(19,4);
ALTER TABLE TimeMaterialEntries ADD COLUMN IF NOT EXISTS UnitCost numeric(19,4);
ALTER TABLE TimeMaterialEntries ADD COLUMN IF NOT EXISTS TotalCost numeric(19,4);
ALTER TABLE TimeMaterialEntries ADD COLUMN IF NOT EXISTS Invoiced boolean;
ALTER TABLE TimeMaterialEntries ADD COLUMN IF NOT EXISTS Location varchar;
ALTER TABLE TimeMaterialEntries ADD COLUMN IF NOT EXISTS CategoryID integer;
ALTER TABLE TimeMaterialEntries ADD COLUMN IF NOT EXISTS SalesTax boolean;
ALTER TABLE TimeMaterialEntries ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS VersionChanges (ChangeID serial PRIMARY KEY);
ALTER TABLE VersionChanges ADD COLUMN IF NOT EXISTS VersionID integer;
ALTER TABLE VersionChanges ADD COLUMN IF NOT EXISTS ChangeText text;
ALTER TABLE VersionChanges ADD COLUMN IF NOT EXISTS ChangeDate timestamp;
ALTER TABLE VersionChanges ADD COLUMN IF NOT EXISTS VCategoryID integer;
ALTER TABLE VersionChanges ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS ViolationMonitoredReasons (
  ReasonID serial PRIMARY KEY,
  Reason varchar,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS WorkFlowActions (ActionID serial PRIMARY KEY);
ALTER TABLE WorkFlowActions ADD COLUMN IF NOT EXISTS ItemType integer;
ALTER TABLE WorkFlowActions ADD COLUMN IF NOT EXISTS ItemID integer;
ALTER TABLE WorkFlowActions ADD COLUMN IF NOT EXISTS ActionType integer;
ALTER TABLE WorkFlowActions ADD COLUMN IF NOT EXISTS ActionDate timestamp;
ALTER TABLE WorkFlowActions ADD COLUMN IF NOT EXISTS PersonType integer;
ALTER TABLE WorkFlowActions ADD COLUMN IF NOT EXISTS PersonID integer;
ALTER TABLE WorkFlowActions ADD COLUMN IF NOT EXISTS Notes text;
ALTER TABLE WorkFlowActions ADD COLUMN IF NOT EXISTS GLTransactionID integer;
ALTER TABLE WorkFlowActions ADD COLUMN IF NOT EXISTS LineItemID integer;
ALTER TABLE WorkFlowActions ADD COLUMN IF NOT EXISTS NewID integer;
ALTER TABLE WorkFlowActions ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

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

-- The kinds of architectural request (LoadArchitecturalTypes).
CREATE TABLE IF NOT EXISTS ArchitecturalTypes (ID serial PRIMARY KEY);
ALTER TABLE ArchitecturalTypes ADD COLUMN IF NOT EXISTS ArchitecturalType varchar(100);
ALTER TABLE ArchitecturalTypes ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- The board's approval threshold for invoices (BoardAdvancedOptions).
CREATE TABLE IF NOT EXISTS BoardAdvancedOptions (
  ID serial PRIMARY KEY,
  ClientID integer NOT NULL,
  Threshold numeric(19,4) NOT NULL DEFAULT 0,
  AllAccounts boolean NOT NULL DEFAULT true,
  SelectedAccounts text
);

-- The monthly amounts of a budget line (BudgetItem).
CREATE TABLE IF NOT EXISTS BudgetItems (
  BudgetItemID serial PRIMARY KEY,
  BudgetID integer NOT NULL,
  BudgetLineID integer NOT NULL,
  Month integer NOT NULL,
  Amount numeric(19,4) NOT NULL DEFAULT 0,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- E-mail addresses of contacts and other objects (EmailAddress: SaveEmail, LoadEmails).
CREATE TABLE IF NOT EXISTS Emails (EmailID serial PRIMARY KEY);
ALTER TABLE Emails ADD COLUMN IF NOT EXISTS RefType integer;
ALTER TABLE Emails ADD COLUMN IF NOT EXISTS RefID integer;
ALTER TABLE Emails ADD COLUMN IF NOT EXISTS NameOption integer;
ALTER TABLE Emails ADD COLUMN IF NOT EXISTS Email varchar;
ALTER TABLE Emails ADD COLUMN IF NOT EXISTS EmailType integer;
ALTER TABLE Emails ADD COLUMN IF NOT EXISTS IsPrimary boolean;
ALTER TABLE Emails ADD COLUMN IF NOT EXISTS IsSecondary boolean;
ALTER TABLE Emails ADD COLUMN IF NOT EXISTS UseInMailMatrix boolean;
ALTER TABLE Emails ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- The fees of delinquency stages (DelinquencyFee).
CREATE TABLE IF NOT EXISTS DelinquencyStageFees (FeeID serial PRIMARY KEY);
ALTER TABLE DelinquencyStageFees ADD COLUMN IF NOT EXISTS StageID integer;
ALTER TABLE DelinquencyStageFees ADD COLUMN IF NOT EXISTS ProcessID integer;
ALTER TABLE DelinquencyStageFees ADD COLUMN IF NOT EXISTS Description varchar;
ALTER TABLE DelinquencyStageFees ADD COLUMN IF NOT EXISTS Amount numeric(19,4);
ALTER TABLE DelinquencyStageFees ADD COLUMN IF NOT EXISTS Percentage boolean;
ALTER TABLE DelinquencyStageFees ADD COLUMN IF NOT EXISTS PercentageAmount numeric(19,4);
ALTER TABLE DelinquencyStageFees ADD COLUMN IF NOT EXISTS FeeTypeID integer;
ALTER TABLE DelinquencyStageFees ADD COLUMN IF NOT EXISTS OptionalItem boolean;
ALTER TABLE DelinquencyStageFees ADD COLUMN IF NOT EXISTS PostingCodeID integer;
ALTER TABLE DelinquencyStageFees ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- The custom file formats (LoadCustomFileOutputs).
CREATE TABLE IF NOT EXISTS CustomFileOutputs (CustomFileID serial PRIMARY KEY);
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS OutputName varchar(100);
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS OutputType integer;
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS VisibleToCustomer boolean NOT NULL DEFAULT false;
ALTER TABLE CustomFileOutputs ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS CWContactGroupSettings (SettingID serial PRIMARY KEY);
ALTER TABLE CWContactGroupSettings ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE CWContactGroupSettings ADD COLUMN IF NOT EXISTS GroupID integer;
ALTER TABLE CWContactGroupSettings ADD COLUMN IF NOT EXISTS CCCompliance boolean;
ALTER TABLE CWContactGroupSettings ADD COLUMN IF NOT EXISTS CCDelinquency boolean;
ALTER TABLE CWContactGroupSettings ADD COLUMN IF NOT EXISTS CCArchitectural boolean;
ALTER TABLE CWContactGroupSettings ADD COLUMN IF NOT EXISTS CCDocuments boolean;
ALTER TABLE CWContactGroupSettings ADD COLUMN IF NOT EXISTS CCInvoices boolean;
ALTER TABLE CWContactGroupSettings ADD COLUMN IF NOT EXISTS CCMaintenance boolean;
ALTER TABLE CWContactGroupSettings ADD COLUMN IF NOT EXISTS CCNotifications boolean;
ALTER TABLE CWContactGroupSettings ADD COLUMN IF NOT EXISTS CCServiceRequest boolean;
ALTER TABLE CWContactGroupSettings ADD COLUMN IF NOT EXISTS CCProfile boolean;
ALTER TABLE CWContactGroupSettings ADD COLUMN IF NOT EXISTS CCWebLinks boolean;
ALTER TABLE CWContactGroupSettings ADD COLUMN IF NOT EXISTS ViewAllInvoices boolean;
ALTER TABLE CWContactGroupSettings ADD COLUMN IF NOT EXISTS ViewInvoiceStatus integer;
ALTER TABLE CWContactGroupSettings ADD COLUMN IF NOT EXISTS CurrentPastDays integer;
ALTER TABLE CWContactGroupSettings ADD COLUMN IF NOT EXISTS PaidPastDays integer;
ALTER TABLE CWContactGroupSettings ADD COLUMN IF NOT EXISTS RejectedPastDays integer;
ALTER TABLE CWContactGroupSettings ADD COLUMN IF NOT EXISTS ProvideCheckImage boolean;
ALTER TABLE CWContactGroupSettings ADD COLUMN IF NOT EXISTS ProvideStubImage boolean;
ALTER TABLE CWContactGroupSettings ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS CaliberWebSettings (
  SettingID serial PRIMARY KEY,
  ClientID integer,
  ClientContacts boolean,
  Contacts boolean,
  CCCompliance boolean,
  CCDelinquency boolean,
  CCArchitectural boolean,
  CCDocuments boolean,
  CCInvoices boolean,
  CCMaintenance boolean,
  CCNotifications boolean,
  CCServiceRequest boolean,
  CCProfile boolean,
  CCWebLinks boolean,
  CACHSetup boolean,
  CACHNotice text,
  ACHAllowDistribution boolean,
  ACHAllowManualAmount boolean,
  CAccounting boolean,
  CCompliance boolean,
  CArchitectural boolean,
  CArchitecturalNotify boolean,
  CDocuments boolean,
  CMaintenance boolean,
  CNotifications boolean,
  CServiceRequest boolean,
  CProfile boolean,
  CProfileMailingAddress boolean,
  CProfileDisplayName boolean,
  CWebLinks boolean,
  ShowFullScreen boolean,
  AllowAddressCreateAccount boolean,
  LaunchInNewWindow boolean,
  ViewAllInvoices boolean,
  ViewInvoiceStatus boolean,
  CurrentPastDays integer,
  PaidPastDays integer,
  RejectedPastDays integer,
  ProvideCheckImage boolean,
  ProvideStubImage boolean,
  SendEmail boolean,
  EmailManager boolean,
  EmailOther boolean,
  Email text,
  PaymentProviderID integer,
  PaymentProviderOptions text,
  UseUnitAddress boolean,
  AlphaOrder boolean,
  HideMailMatrix boolean,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS MobileSettings (SettingID serial PRIMARY KEY);
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS AllowPics boolean;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS NoPicDownload boolean;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS PicDownload boolean;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS PicDeviceType integer;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS PicType integer;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS PicDateLimit boolean;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS nudPic integer;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS PicDateRange integer;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS DeletePic boolean;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS AllowRecs boolean;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS NoRecDownload boolean;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS RecDownload boolean;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS RecDeviceType integer;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS RecType integer;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS RecDateLimit boolean;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS nudRec integer;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS RecDateRange integer;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS DeleteRec boolean;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS NoVDownload boolean;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS VDownload boolean;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS VDeviceType integer;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS VDateLimit boolean;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS nudV integer;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS VDateRange integer;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS NoMDownload boolean;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS MDownload boolean;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS MDeviceType integer;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS MDateLimit boolean;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS nudM integer;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS MDateRange integer;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS ForceLogin boolean;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS AllowOther boolean;
ALTER TABLE MobileSettings ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS NonStandardACHSettings (ID serial PRIMARY KEY);
ALTER TABLE NonStandardACHSettings ADD COLUMN IF NOT EXISTS BankID integer;
ALTER TABLE NonStandardACHSettings ADD COLUMN IF NOT EXISTS RecordType integer;
ALTER TABLE NonStandardACHSettings ADD COLUMN IF NOT EXISTS SettingTypeID integer;
ALTER TABLE NonStandardACHSettings ADD COLUMN IF NOT EXISTS OverrideValue varchar;
ALTER TABLE NonStandardACHSettings ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

CREATE TABLE IF NOT EXISTS Reports (ReportID serial PRIMARY KEY);
ALTER TABLE Reports ADD COLUMN IF NOT EXISTS ReportDate timestamp;
ALTER TABLE Reports ADD COLUMN IF NOT EXISTS ReportType integer;
ALTER TABLE Reports ADD COLUMN IF NOT EXISTS RefID integer;
ALTER TABLE Reports ADD COLUMN IF NOT EXISTS HTML varchar;
ALTER TABLE Reports ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- A client's invoice workflow (PaymentWorkflowDefinition).
CREATE TABLE IF NOT EXISTS PaymentWorkflowDefinitions (WorkflowID serial PRIMARY KEY);
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS Received boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS Validated boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS OnHold boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS PostedToGL boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS AutoPostToGL boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS APApproved boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS MgrApproved boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS BoardApproved boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS AllowBoardApprovedOverride boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS ReadyToPay boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS Rejected boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS ValidatedComp boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS PostedToGLComp boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS APApprovedComp boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS MgrApprovedComp boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS BoardApprovedComp boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS ReadyToPayComp boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS APApprovedNum integer;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS MgrApprovedNum integer;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS BoardApprovedNum integer;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS AutoCheck boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS RefundsToReadyToPay boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS APAutomationEnableOverrideMS boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS APAutomationEnablePostToGL boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS APAutomationPostToGLDate integer;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS APAutomationEnableAPApproval boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS APAutomationAPApprovalDate integer;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS APAutomationEnableManagerApproval boolean;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS APAutomationManagerApprovalDate integer;
ALTER TABLE PaymentWorkflowDefinitions ADD COLUMN IF NOT EXISTS ID integer GENERATED ALWAYS AS (WorkflowID) STORED;

-- The posting codes and transaction accounts an ACH payment plan covers (ACHPaymentPlan).
CREATE TABLE IF NOT EXISTS PaymentPlanPostingCodes (ACHPaymentPlanID integer NOT NULL, PostingCodeID integer NOT NULL);
CREATE TABLE IF NOT EXISTS PaymentPlanTAccts (ACHPaymentPlanID integer NOT NULL, TAcctID integer NOT NULL);

-- The objects a template is assigned to (Template: ItemType, ItemID, AssignState).
CREATE TABLE IF NOT EXISTS TemplateAssignments (TemplateID integer NOT NULL, ItemType integer NOT NULL, ItemID integer NOT NULL, AssignState integer NOT NULL DEFAULT 0);

-- The custom field types linked to a client (CFType).
CREATE TABLE IF NOT EXISTS ClientCFLinks (ClientID integer NOT NULL, CFTypeID integer NOT NULL);

-- The payment providers a client's web site offers (SavePaymentProviderLink, ClearPaymentProviderLink).
CREATE TABLE IF NOT EXISTS LinkClientToPaymentProvider (ClientID integer NOT NULL, PPID integer NOT NULL);

-- The archive options (ArchiveOptions: SaveArchiveOptions, GetArchiveSettings): one row.
CREATE TABLE IF NOT EXISTS ArchiveOptions (ID serial PRIMARY KEY);
ALTER TABLE ArchiveOptions ADD COLUMN IF NOT EXISTS SaveLettersOption integer NOT NULL DEFAULT 0;
ALTER TABLE ArchiveOptions ADD COLUMN IF NOT EXISTS Archive boolean NOT NULL DEFAULT false;
ALTER TABLE ArchiveOptions ADD COLUMN IF NOT EXISTS PrintedDocuments boolean NOT NULL DEFAULT false;
ALTER TABLE ArchiveOptions ADD COLUMN IF NOT EXISTS CheckStubImages boolean NOT NULL DEFAULT false;
ALTER TABLE ArchiveOptions ADD COLUMN IF NOT EXISTS Documents boolean NOT NULL DEFAULT false;
ALTER TABLE ArchiveOptions ADD COLUMN IF NOT EXISTS Statements boolean NOT NULL DEFAULT false;
ALTER TABLE ArchiveOptions ADD COLUMN IF NOT EXISTS Pictures boolean NOT NULL DEFAULT false;
ALTER TABLE ArchiveOptions ADD COLUMN IF NOT EXISTS Months integer NOT NULL DEFAULT 0;
ALTER TABLE ArchiveOptions ADD COLUMN IF NOT EXISTS FilePath varchar(255);

-- Errors the program records (InsertErrorLog).
CREATE TABLE IF NOT EXISTS ErrorLog (ErrorLogID serial PRIMARY KEY);
ALTER TABLE ErrorLog ADD COLUMN IF NOT EXISTS RefType integer;
ALTER TABLE ErrorLog ADD COLUMN IF NOT EXISTS RefID integer;
ALTER TABLE ErrorLog ADD COLUMN IF NOT EXISTS Text text;
ALTER TABLE ErrorLog ADD COLUMN IF NOT EXISTS LogDate timestamp NOT NULL DEFAULT LOCALTIMESTAMP;

-- Requests for a bank account's number (SaveBankAccountRequest2, GetBankAccountRequest).
CREATE TABLE IF NOT EXISTS BankAccountRequests (RequestID serial PRIMARY KEY);
ALTER TABLE BankAccountRequests ADD COLUMN IF NOT EXISTS AccountID integer;
ALTER TABLE BankAccountRequests ADD COLUMN IF NOT EXISTS SubmittedDate timestamp;
ALTER TABLE BankAccountRequests ADD COLUMN IF NOT EXISTS AccountNumber varchar(50);
ALTER TABLE BankAccountRequests ADD COLUMN IF NOT EXISTS Status integer NOT NULL DEFAULT 0;
ALTER TABLE BankAccountRequests ADD COLUMN IF NOT EXISTS UserID integer;

-- Tokens that confirm a transaction was written whole (GetTransactionConfirmationToken, FinalizeTransactionConfirmation).
CREATE TABLE IF NOT EXISTS GLTransactionConfirmations (TCID serial PRIMARY KEY);
ALTER TABLE GLTransactionConfirmations ADD COLUMN IF NOT EXISTS Success boolean NOT NULL DEFAULT false;
ALTER TABLE GLTransactionConfirmations ADD COLUMN IF NOT EXISTS ConfirmedDate timestamp;

-- Printed letters tied to violation and problem actions (SaveActionPDocLink).
CREATE TABLE IF NOT EXISTS ActionPDocLinks (RefType integer NOT NULL, RefID integer NOT NULL, ActionDate timestamp, PDocID integer NOT NULL);

-- The AP partners' tokens (SaveApPartnerProviderToken, GetApPartnerProviderToken).
CREATE TABLE IF NOT EXISTS ApPartnerProviderTokens (PartnerProvider varchar(50) NOT NULL, Token text, ExpirationDate timestamp);

-- The kinds of pass, badge and key (SavePassBadgeKeyType).
CREATE TABLE IF NOT EXISTS PassBadgeKeyTypes (TypeID serial PRIMARY KEY, TypeName varchar(100));

-- The program's versions (SaveVersion).
CREATE TABLE IF NOT EXISTS Versions (VersionID serial PRIMARY KEY, VersionNumber varchar(20), VersionDate timestamp, URL varchar(255));

-- The legal firm's matter types and the clients' stage settings (SaveiColligoMatterType, SaveiColligoFirmStageSetting).
CREATE TABLE IF NOT EXISTS iColligoMatterTypes (MatterTypeID serial PRIMARY KEY, iColligoMatterID integer, MatterType varchar(255), FirmID integer);
CREATE TABLE IF NOT EXISTS iColligoFirmStageSettings (ClientID integer, FirmID integer, StageID integer, MatterTypeID integer, Title text, LongDescription text);

-- The rows of the other objects saved above (lockbox records, e-mail alerts, check settings, custom fields, web links...).
CREATE TABLE IF NOT EXISTS EmailAlerts (AlertID serial PRIMARY KEY);
ALTER TABLE EmailAlerts ADD COLUMN IF NOT EXISTS Sender varchar;
ALTER TABLE EmailAlerts ADD COLUMN IF NOT EXISTS DisplayName varchar;
ALTER TABLE EmailAlerts ADD COLUMN IF NOT EXISTS ReplyTo varchar;
ALTER TABLE EmailAlerts ADD COLUMN IF NOT EXISTS Priority integer;
ALTER TABLE EmailAlerts ADD COLUMN IF NOT EXISTS ReturnReceipt boolean;
ALTER TABLE EmailAlerts ADD COLUMN IF NOT EXISTS Subject varchar;
ALTER TABLE EmailAlerts ADD COLUMN IF NOT EXISTS Body text;
ALTER TABLE EmailAlerts ADD COLUMN IF NOT EXISTS ToSuccess text;
ALTER TABLE EmailAlerts ADD COLUMN IF NOT EXISTS ToFailed text;
ALTER TABLE EmailAlerts ADD COLUMN IF NOT EXISTS SMTPServer varchar;
ALTER TABLE EmailAlerts ADD COLUMN IF NOT EXISTS AuthorName varchar;
ALTER TABLE EmailAlerts ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS CheckSettings (CheckSettingID serial PRIMARY KEY);
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS Name varchar;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS IsDefault boolean;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS Position integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS Dimensions integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS Logo boolean;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ClientName boolean;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS Phone boolean;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS UpperSigLine boolean;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS LowerSigLine boolean;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS UpperSig boolean;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS LowerSig boolean;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS Center boolean;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS MICRAmount boolean;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS Memo boolean;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS Address boolean;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ClientNameFontName varchar;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ClientNameFontStyle integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ClientPhoneFontName varchar;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ClientPhoneFontStyle integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ClientAddressFontName varchar;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ClientAddressFontStyle integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS CheckNumberFontName varchar;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS CheckNumberFontStyle integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS DateFontName varchar;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS DateFontStyle integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS AddresseeFontName varchar;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS AddresseeFontStyle integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS AmountFontName varchar;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS AmountFontStyle integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS AmountTextFontName varchar;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS AmountTextFontStyle integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS MailingAddressFontName varchar;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS MailingAddressFontStyle integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS MemoFontName varchar;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS MemoFontStyle integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS PayeeUpperCase boolean;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS HeaderFontName varchar;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS HeaderFontStyle integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS RowsFontName varchar;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS RowsFontStyle integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS Headers text;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS Rows text;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS dy integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS UsePrePrintedCheckStock boolean;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ReturnAddressLeft integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS ReturnAddressTop integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS AddresseeUpDown integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS AddresseeLeftRight integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS WrittenAmountUpDown integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS WrittenAmountLeftRight integer;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS VoidCheckAFter boolean;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS VoidCheckAfterText varchar;
ALTER TABLE CheckSettings ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS CFTypes (ID serial PRIMARY KEY);
ALTER TABLE CFTypes ADD COLUMN IF NOT EXISTS CFDisplayName text;
ALTER TABLE CFTypes ADD COLUMN IF NOT EXISTS CFTemplateCode varchar;
ALTER TABLE CFTypes ADD COLUMN IF NOT EXISTS CFDataType integer;
ALTER TABLE CFTypes ADD COLUMN IF NOT EXISTS CFSearchCategoryID integer;
ALTER TABLE CFTypes ADD COLUMN IF NOT EXISTS CFLinkID integer;
ALTER TABLE CFTypes ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE CFTypes ADD COLUMN IF NOT EXISTS CFTargetRefTypeID integer;
ALTER TABLE CFTypes ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
ALTER TABLE CFTypes ADD COLUMN IF NOT EXISTS FSI boolean;
ALTER TABLE CFTypes ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS MaintenanceCompanyInvoiceLineItems (MCLineItemID serial PRIMARY KEY);
ALTER TABLE MaintenanceCompanyInvoiceLineItems ADD COLUMN IF NOT EXISTS MCInvoiceID integer;
ALTER TABLE MaintenanceCompanyInvoiceLineItems ADD COLUMN IF NOT EXISTS CaliberLineItemID integer;
ALTER TABLE MaintenanceCompanyInvoiceLineItems ADD COLUMN IF NOT EXISTS CategoryID integer;
ALTER TABLE MaintenanceCompanyInvoiceLineItems ADD COLUMN IF NOT EXISTS Code varchar;
ALTER TABLE MaintenanceCompanyInvoiceLineItems ADD COLUMN IF NOT EXISTS Amount numeric(19,4);
ALTER TABLE MaintenanceCompanyInvoiceLineItems ADD COLUMN IF NOT EXISTS AmountPer numeric(19,4);
ALTER TABLE MaintenanceCompanyInvoiceLineItems ADD COLUMN IF NOT EXISTS Quanity numeric(19,4);
ALTER TABLE MaintenanceCompanyInvoiceLineItems ADD COLUMN IF NOT EXISTS Description text;
ALTER TABLE MaintenanceCompanyInvoiceLineItems ADD COLUMN IF NOT EXISTS TaxAmount numeric(19,4);
ALTER TABLE MaintenanceCompanyInvoiceLineItems ADD COLUMN IF NOT EXISTS Type integer;
ALTER TABLE MaintenanceCompanyInvoiceLineItems ADD COLUMN IF NOT EXISTS EmployeeID integer;
ALTER TABLE MaintenanceCompanyInvoiceLineItems ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS MaintenanceLocations (MLocID serial PRIMARY KEY);
ALTER TABLE MaintenanceLocations ADD COLUMN IF NOT EXISTS Location varchar;
ALTER TABLE MaintenanceLocations ADD COLUMN IF NOT EXISTS SalesTax numeric(19,4);
ALTER TABLE MaintenanceLocations ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;
CREATE TABLE IF NOT EXISTS WebComms (WebCommID serial PRIMARY KEY);
ALTER TABLE WebComms ADD COLUMN IF NOT EXISTS ClientID integer;
ALTER TABLE WebComms ADD COLUMN IF NOT EXISTS ItemType integer;
ALTER TABLE WebComms ADD COLUMN IF NOT EXISTS LinkText text;
ALTER TABLE WebComms ADD COLUMN IF NOT EXISTS SubjectLine text;
ALTER TABLE WebComms ADD COLUMN IF NOT EXISTS Emails text;
ALTER TABLE WebComms ADD COLUMN IF NOT EXISTS DisplayOrder integer;
ALTER TABLE WebComms ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- The employees who made up a deposit (DepositContributor).
CREATE TABLE IF NOT EXISTS DepositContributors (DCID serial PRIMARY KEY, DepositID integer NOT NULL, EmployeeID integer NOT NULL);

-- Integration partners (SaveIntegrationPartner, LoadIntegrationPartner) and the banks' partner settings.
CREATE TABLE IF NOT EXISTS IntegrationPartners (IntegrationPartnerID serial PRIMARY KEY, CompanyName varchar(50), BaseUrl varchar(255), ClientID varchar(100),
  ClientSecret varchar(100), Token varchar(100), Visibility varchar(50), AllowEditCredentials boolean NOT NULL DEFAULT false);
CREATE TABLE IF NOT EXISTS IntegrationPartnerSettings (IntegrationPartnerID integer NOT NULL, ProviderID integer, BankName varchar(100));

-- ===== Tables the objects' own SQL names =====

-- A client's own order and showing of the web document folders (frmSelectClientWebDocumentFolder).
CREATE TABLE IF NOT EXISTS CaliberWebHierarchy_ClientExceptions (
  ID serial PRIMARY KEY,
  CategoryID integer NOT NULL,
  ClientID integer NOT NULL,
  DisplayOrder integer NOT NULL DEFAULT 0,
  Show boolean NOT NULL DEFAULT true,
  AuthType integer NOT NULL DEFAULT 0
);

-- The web payment providers and their fields (CaliberWebPaymentProvider, CaliberWebProviderFields).
CREATE TABLE IF NOT EXISTS CaliberWebPaymentProviders (
  ProviderID serial PRIMARY KEY,
  ProviderName varchar(100),
  QueryStringFormat text,
  URL varchar(255),
  TenDigitAccountNumbers boolean NOT NULL DEFAULT false,
  OptionLabel varchar(100),
  IsDefault boolean NOT NULL DEFAULT false
);
CREATE TABLE IF NOT EXISTS CaliberWebProviderFields (
  FieldID serial PRIMARY KEY,
  ProviderID integer NOT NULL,
  Label varchar(100),
  Value text,
  IsPassword boolean NOT NULL DEFAULT false
);

-- A client's logo (Client.ClientLogo reads ClientDetails.ClientLogo through DownloadObject).
CREATE TABLE IF NOT EXISTS ClientDetails (
  ClientID integer PRIMARY KEY,
  ClientLogo bytea
);

-- The company's e-mail settings, stored whole (GlobalEmailSettings: ID, SettingBlob).
CREATE TABLE IF NOT EXISTS GlobalEmailSettings (
  ID serial PRIMARY KEY,
  SettingBlob bytea
);

-- Import definitions and the banks they are linked to (the import and lockbox setups).
CREATE TABLE IF NOT EXISTS ImportDefinitions (
  ImportDefinitionID serial PRIMARY KEY,
  DefinitionName varchar(100),
  DefinitionBlob bytea,
  ImportTypeEnum integer NOT NULL DEFAULT 0,
  LockboxTAccountID integer NOT NULL DEFAULT 0,
  LockboxPostingCodeID integer NOT NULL DEFAULT 0,
  IsDeleted boolean NOT NULL DEFAULT false,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer
);
CREATE TABLE IF NOT EXISTS ImportLinkToBank (
  LinkID serial PRIMARY KEY,
  ImportDefID integer NOT NULL,
  BankID integer NOT NULL,
  DateCreated timestamp DEFAULT LOCALTIMESTAMP,
  TaskAgentFileTemplateId integer
);

-- The templates a custom field code is used in (CustomFieldCode).
CREATE TABLE IF NOT EXISTS LinkCustomFieldCodeToTemplate (
  CFCID integer NOT NULL,
  TemplateID integer NOT NULL
);

-- The time and material entries a maintenance company's invoice line covers.
CREATE TABLE IF NOT EXISTS MaintenanceCompanyLineItemDetails (
  MCLineItemID integer NOT NULL,
  TMID integer NOT NULL
);

-- Third-party contacts of an object (ThirdPartyContact).
CREATE TABLE IF NOT EXISTS ThirdPartyContacts (
  ThirdPartyContactID serial PRIMARY KEY,
  RefType integer NOT NULL, RefID integer NOT NULL,
  Show boolean NOT NULL DEFAULT true,
  Name varchar(200), NameOption integer NOT NULL DEFAULT 0, Position varchar(100), Company varchar(200),
  Phone varchar(50), Email varchar(255),
  Address1 varchar(200), Address2 varchar(200), City varchar(100), State varchar(50), ZipCode varchar(20), Country varchar(100),
  AllowAccess boolean NOT NULL DEFAULT false, UserID varchar(100), Password varchar(100), SendLetters boolean NOT NULL DEFAULT false,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The links and e-mail forms a client's web site shows (WebLink).
CREATE TABLE IF NOT EXISTS WebLinks (
  WebLinkID serial PRIMARY KEY,
  ClientID integer NOT NULL,
  CategoryID integer NOT NULL DEFAULT 0,
  LinkType integer NOT NULL DEFAULT 0,
  LinkText text, SubjectLine text, Emails text, URL text,
  DisplayOrder integer NOT NULL DEFAULT 0,
  AuthType integer NOT NULL DEFAULT 0,
  ParentWebLinkID integer NOT NULL DEFAULT 0,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The mailing matrix: each kind of correspondence with its default and enabled ways, and the defaults by kind of contact.
CREATE TABLE IF NOT EXISTS MailingMatrixDefaults (MailingMatrixID serial PRIMARY KEY);
ALTER TABLE MailingMatrixDefaults ADD COLUMN IF NOT EXISTS Correspondence varchar(400);
ALTER TABLE MailingMatrixDefaults ADD COLUMN IF NOT EXISTS DefaultBitMask integer NOT NULL DEFAULT 0;
ALTER TABLE MailingMatrixDefaults ADD COLUMN IF NOT EXISTS EnabledBitMask integer NOT NULL DEFAULT 0;
ALTER TABLE MailingMatrixDefaults ADD COLUMN IF NOT EXISTS MakeMailMandatory integer NOT NULL DEFAULT 0;
ALTER TABLE MailingMatrixDefaults ADD COLUMN IF NOT EXISTS TemplateID integer;
ALTER TABLE MailingMatrixDefaults ADD COLUMN IF NOT EXISTS UserType integer;
CREATE TABLE IF NOT EXISTS ContactMailMatrixDefaults (ID serial PRIMARY KEY);
ALTER TABLE ContactMailMatrixDefaults ADD COLUMN IF NOT EXISTS CorrespondenceTypeID integer;
ALTER TABLE ContactMailMatrixDefaults ADD COLUMN IF NOT EXISTS ContactType integer;
ALTER TABLE ContactMailMatrixDefaults ADD COLUMN IF NOT EXISTS DefaultBitMask integer NOT NULL DEFAULT 0;

-- The web site's document folders (CaliberWeb_LoadDocNodes, GetWebDocFolderHierarchy).
CREATE TABLE IF NOT EXISTS CaliberWebHierarchy (
  CategoryID serial PRIMARY KEY,
  ParentID integer NOT NULL DEFAULT 0,
  CategoryName varchar(100),
  CategoryType integer NOT NULL DEFAULT 0,
  DisplayOrder integer NOT NULL DEFAULT 0,
  Show boolean NOT NULL DEFAULT true,
  AuthType integer NOT NULL DEFAULT 0
);
