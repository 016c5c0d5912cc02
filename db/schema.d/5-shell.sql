-- Tables of the shell group (db/procedures/shell.sql): the API users of the management company's
-- API configuration (frmAPIConfig, frmAPIAdvanced, frmAPIAdvanced2) and their links to areas,
-- clients and denied methods.

-- An API user's credentials are a login (Logins row, UserType 4, RefID the APIUserID) when its
-- security state is Global or Both.
CREATE TABLE IF NOT EXISTS APIUsers (
  APIUserID serial PRIMARY KEY,
  APIUserName varchar(100),
  APICode varchar(100),
  Active boolean NOT NULL DEFAULT true,
  APIUserState integer NOT NULL DEFAULT 0,
  LoginID integer,
  ContactName varchar(100), ContactEmail varchar(255), ContactPhone varchar(50),
  AllAreas boolean NOT NULL DEFAULT false,
  AllClients boolean NOT NULL DEFAULT false,
  ReadOnly boolean NOT NULL DEFAULT false,
  LastUseDate timestamp,
  CreatedBy integer, LastModified timestamp, ModifiedBy integer,
  IsDeleted boolean NOT NULL DEFAULT false
);

CREATE TABLE IF NOT EXISTS APIAreas (
  APIAreaID serial PRIMARY KEY,
  ParentID integer NOT NULL DEFAULT 0,
  AreaName varchar(100) NOT NULL
);

CREATE TABLE IF NOT EXISTS APIMethods (
  APIMethodID serial PRIMARY KEY,
  APIMethod varchar(100) NOT NULL,
  Description text,
  Type integer NOT NULL DEFAULT 0
);

CREATE TABLE IF NOT EXISTS LinkAPIUserToAPIArea (APIUserID integer NOT NULL, APIAreaID integer NOT NULL, PRIMARY KEY (APIUserID, APIAreaID));
CREATE TABLE IF NOT EXISTS LinkAPIUserToClient (APIUserID integer NOT NULL, ClientID integer NOT NULL, PRIMARY KEY (APIUserID, ClientID));
-- The methods an API user is denied (frmAPIAdvanced).
CREATE TABLE IF NOT EXISTS LinkAPIUserToAPIMethod (APIUserID integer NOT NULL, APIMethodID integer NOT NULL, PRIMARY KEY (APIUserID, APIMethodID));

-- The kinds of phone number a contact has (LoadPhoneTypes).
CREATE TABLE IF NOT EXISTS PhoneTypes (
  PhoneTypeID serial PRIMARY KEY,
  PhoneType varchar(50) NOT NULL,
  IsDeleted boolean NOT NULL DEFAULT false
);

-- The web portal's sections a client contact group may see (CaliberWebCCSettings).
CREATE TABLE IF NOT EXISTS CaliberWebContactGroupSettings (
  SettingID serial PRIMARY KEY,
  ClientID integer NOT NULL DEFAULT 0,
  GroupID integer NOT NULL,
  CCCompliance boolean NOT NULL DEFAULT false, CCDelinquency boolean NOT NULL DEFAULT false, CCDocuments boolean NOT NULL DEFAULT false,
  CCInvoices boolean NOT NULL DEFAULT false, CCMaintenance boolean NOT NULL DEFAULT false, CCNotifications boolean NOT NULL DEFAULT false,
  CCArchitectural boolean NOT NULL DEFAULT false, CCServiceRequest boolean NOT NULL DEFAULT false, CCProfile boolean NOT NULL DEFAULT false,
  CCWebLinks boolean NOT NULL DEFAULT false
);
