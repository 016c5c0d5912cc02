-- Tables of the report runner (089_Reports): user report definitions with their columns, column
-- settings and properties; report groups with their reports, client overrides and report options;
-- the per-user and master report list settings (Client_Reports).

CREATE TABLE IF NOT EXISTS UserReportDefinitions (
  ID serial PRIMARY KEY, BaseType integer NOT NULL DEFAULT 0, ReportName varchar(200), Description text,
  SortColumn integer, SortOrder integer, PriorOwners boolean, CurrentOwners boolean, HideZeroBalances boolean,
  ShowPostingCodeSummary boolean, UseCondensedCurrencyFormat boolean, SplitOutREAccount boolean,
  TransactionAccounts boolean, IncludeTAccts boolean, Renters boolean, OtherContacts boolean,
  BalSheetColumns integer, SplitByEquityReserve integer, RELabel varchar(50), NetIncomeLabel varchar(50),
  PriorOwnerField integer, CFSortName varchar(255), CFSortFieldType integer,
  IsDeleted boolean NOT NULL DEFAULT false, UserID integer, DateModified timestamp DEFAULT LOCALTIMESTAMP
);

CREATE TABLE IF NOT EXISTS UserReportDefinitionColumns (
  ID serial PRIMARY KEY, URDID integer NOT NULL, URDType integer NOT NULL DEFAULT 0, DisplayName varchar(255),
  DisplayIndex integer, Include boolean NOT NULL DEFAULT false, ParamID integer NOT NULL DEFAULT 0,
  ParamName varchar(200), UserID integer
);

CREATE TABLE IF NOT EXISTS URDColumnSettings (
  ID serial PRIMARY KEY, URDColumnID integer NOT NULL DEFAULT 0, ParentURDID integer NOT NULL DEFAULT 0,
  SettingColumnType integer NOT NULL DEFAULT 0, FontSize integer, FontName varchar(50), FontColor varchar(7),
  TextAlign varchar(50), Bold boolean, Italic boolean, Underline boolean, Overline boolean
);

CREATE TABLE IF NOT EXISTS URDProperties (
  PropertyID serial PRIMARY KEY, URDID integer NOT NULL, PropertyName varchar(255), PropertyValue text,
  PropertyType integer, UserID integer, IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS ReportGroups (
  ReportGroupID serial PRIMARY KEY, ReportGroupName varchar(255), CoverSheetID integer,
  IsDeleted boolean NOT NULL DEFAULT false, UserID integer, DateModified timestamp DEFAULT LOCALTIMESTAMP
);

CREATE TABLE IF NOT EXISTS ReportGroupOverrides (
  ReportGroupID integer NOT NULL, ClientID integer NOT NULL, CoverSheetID integer, SendEmail boolean,
  EmailAddresses text, PostToWeb boolean, WebCategoryID integer, UseDynamicFolder boolean,
  DynamicFolderFormat varchar(200), Resale boolean, OverwriteReport boolean,
  PRIMARY KEY (ReportGroupID, ClientID)
);

CREATE TABLE IF NOT EXISTS ReportGroup_Reports (
  ReportGroupReportsID serial PRIMARY KEY, ReportGroupID integer NOT NULL, ReportID integer NOT NULL,
  ClientID integer NOT NULL DEFAULT 0, DisplayIndex integer, Removed boolean NOT NULL DEFAULT false,
  IsDeleted boolean NOT NULL DEFAULT false, Alias varchar(255), UserID integer
);

CREATE TABLE IF NOT EXISTS ReportParams (
  ReportParamID serial PRIMARY KEY, ClientID integer NOT NULL DEFAULT 0, ReportID integer NOT NULL,
  ReportGroupID integer NOT NULL DEFAULT 0, ParamType integer NOT NULL, ParamValue text, UserID integer,
  ReportGroupReportsID integer NOT NULL DEFAULT 0
);

ALTER TABLE Client_Reports ADD COLUMN IF NOT EXISTS ID serial;
ALTER TABLE Client_Reports ADD COLUMN IF NOT EXISTS Disabled boolean NOT NULL DEFAULT false;
ALTER TABLE Client_Reports ADD COLUMN IF NOT EXISTS DisplayOrder integer NOT NULL DEFAULT 0;
ALTER TABLE Client_Reports ADD COLUMN IF NOT EXISTS IsDeleted boolean NOT NULL DEFAULT false;

-- The board packet's architectural counts read an application's status and start (ArchitecturalItem's row). The table's
-- other columns come in 9-work-queues-columns.sql, loaded after this file.
CREATE TABLE IF NOT EXISTS ArchitecturalItems (ArchitecturalID serial PRIMARY KEY);
ALTER TABLE ArchitecturalItems ADD COLUMN IF NOT EXISTS ProcessID integer;
ALTER TABLE ArchitecturalItems ADD COLUMN IF NOT EXISTS RequestTypeID integer;
ALTER TABLE ArchitecturalItems ADD COLUMN IF NOT EXISTS ProcessStartDate timestamp;
ALTER TABLE ArchitecturalItems ADD COLUMN IF NOT EXISTS Status integer;
ALTER TABLE ArchitecturalItems ADD COLUMN IF NOT EXISTS PrimaryStatus integer;
ALTER TABLE ArchitecturalItems ADD COLUMN IF NOT EXISTS StageID integer;
