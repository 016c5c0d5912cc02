' Seeds the database with the vendor import definition: one ImportTypes row naming the Vendors
' table and its VendorID key, and 52 ImportParameters rows recording each column's label, display
' order, data type and required, unique, hidden, combo and link flags.
' InsertInitialVendorImportData builds every statement as SQL text in one ArrayList, then passes
' the whole list to ExecuteMultiple in a single call, so nothing reaches the database before the
' list is complete. Apart from the current user's RefID, read through SharedObjects.Globals.gUsr
' for CreatedBy, every value is a literal. The outcome is a Boolean, with any reason in the ByRef
' erMsg.
Imports System.Data.OleDb
Imports System.Net.Mail
Imports SharedObjects
Imports AlmeVo.xNullFunctions
Imports ControlsLib.Controls
Imports LoggingService
Imports BinarySerializer47.Binary
Imports EventFactory.EventFactory
Imports EvalHTML = SharedObjects.Common.EvalHTML
Imports System.Data.SqlClient

Namespace CaliberData
Partial Public Class Data
	Implements IDisposable



#Region "Methods"


    ''' <summary>
    ''' Seeds the Vendor import type (ImportTypeID 7) and one ImportParameters row per Vendors
    ''' column. The method checks nothing before inserting, so a second call tries to insert the
    ''' same rows again. Returns True only if every statement ran. On failure it returns False, and
    ''' erMsg holds the reason.
    ''' </summary>
    Private Function InsertInitialVendorImportData(ByRef erMsg As String) As Boolean
        ' The Try covers both the building of the list and the ExecuteMultiple call. Any exception
        ' raised in this method therefore ends in the Catch below and reaches the caller as False
        ' with a message, instead of propagating.
        Try
            ' S holds only the ImportTypes statement. It is assigned a new value before it is
            ' read, so its starting value never reaches the SQL. Every other statement goes into
            ' the list as a literal string.
            Dim S As String = ""
            ' The statements are added in the order they must run: the identity setting first,
            ' then the ImportTypes row, then the column rows. They are handed to ExecuteMultiple
            ' as one list.
            Dim sqlStatements As New ArrayList
            ' This lets the next statement supply ImportTypeID itself instead of taking the next
            ' identity value. IDENTITY_INSERT applies only to the session that sets it, so this
            ' works only if ExecuteMultiple runs the ImportTypes insert on the same connection.
            ' SQL Server also rejects this statement if ImportTypeID has no identity property.
            sqlStatements.Add("SET IDENTITY_INSERT ImportTypes ON")
            ' ImportTypeID 7 is written out in full here and in every ImportParameters row below.
            ' Changing it in one place means changing all of them, or the column rows will point
            ' at a different type.
            S = "INSERT INTO ImportTypes (ImportTypeID,ImportTypeName,TableName,IdentityField,ImportTypeEnum,IsDeleted,DateCreated,CreatedBy) VALUES ("
            ' GetDate() is evaluated by the database server, not the client. The iNull result is
            ' concatenated into the SQL without quotes, so it must render as a numeric literal or
            ' the statement will not parse.
            S &= "7, 'Vendor Import','Vendors','VendorID',6,0,GetDate()," & iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ")"
            ' If SharedObjects.Globals.gUsr is Nothing, reading RefID throws on the line above,
            ' before this Add runs. ExecuteMultiple is called only after the whole list is built,
            ' so that path sends no SQL and returns False from the Catch. ImportTypeEnum is 6 here
            ' while the ID is 7. Nothing in this method ties the two values together, so changing
            ' one leaves the other as it is.
            sqlStatements.Add(S)
            ' Every VALUES list must match the 21-column list position by position. The column
            ' list is repeated verbatim in each statement, so adding a column means editing every
            ' row. VendorID is the only row with IsIdentity = 1. It is also hidden and has no
            ' display order of its own, because it shares 0 with the hidden rows below.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                 " VALUES(7,'Vendors','VendorID','Vendor ID',1,0,NULL,0,0,1,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' This is the only row that fills the combo and link fields. The user picks a value
            ' shown from VendorType in VendorActivityTypes, and the value stored is VendorTypeID.
            ' The link goes through Vendor2Types, keyed by VendorID, with VendorTypeID as the
            ' foreign key. These names must match real tables and columns. ComboTableIDField and
            ' LinkTableFKName are both VendorTypeID. DataType is 1 only here and on VendorID;
            ' visible text columns use 0.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','ActivityTypeLink','Activity Type',1,1,NULL,0,0,0,0,0,1,1,'VendorTypeID','VendorType','VendorActivityTypes',1,'Vendor2Types','VendorID','VendorTypeID')")
            ' CompanyName is the only column marked both required and unique. Every other visible
            ' column is optional and may repeat.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','CompanyName','Company Name',0,2,NULL,1,1,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' Location is visible and optional, and takes DisplayOrder 3, right after CompanyName.
            ' On this and the other visible plain-text rows IsLinkField is NULL rather than 0.
            ' ActivityTypeLink is the only row that sets it, to 1.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','Location','Location',0,3,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' ImportColumnName names the column in Vendors, and ImportColDisplayName holds a
            ' separate label. The two need not match, as PrimaryContactName shown as Primary
            ' Contact makes clear.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','PrimaryContactName','Primary Contact',0,4,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' Phone, Mobile and Fax take DisplayOrder 5, 6 and 7 in that sequence, so the three
            ' numbers sit together. Each has DataType 0, and DefaultNullValue is NULL, so no
            ' default is recorded for any of them.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','Phone','Phone',0,5,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' Mobile is order 6. IsSecondaryKey is 0 here, as it is on every row in this method,
            ' so this data marks no Vendors column as a secondary key.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','Mobile','Mobile',0,6,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' Fax is order 7. AllowComboAdd is 0 here and on every other row except
            ' ActivityTypeLink, which is also the only row with IsCombo set.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','Fax','Fax',0,7,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' Email is order 8, with IsRequired and IsUnique both 0. As far as these flags go, two
            ' vendors may share an address and the value may be absent.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','Email','Email',0,8,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' Website is order 9, the last contact field before the main address block, which
            ' starts at Address1 with 10.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','Website','Website',0,9,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' The main address block runs Address1 10, Address2 11, City 12, County 13, State 14,
            ' Zip 15 and Country 16. Address1's label repeats the column name exactly, with no
            ' space. The remit labels differ from this, for example Remit Address1.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','Address1','Address1',0,10,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' Address2's VALUES list differs from Address1's only in the column name, the label
            ' and the order. A new plain-text column can be made by copying this statement and
            ' changing those three values.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','Address2','Address2',0,11,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' City is order 12 and RemitCity is 19, an offset of 7. Address1 10 to RemitAddress1
            ' 17 has the same offset. From State on, the offset drops to 6, so State 14 pairs with
            ' RemitState 20, because the remit block has no County slot.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','City','City',0,12,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' State takes DisplayOrder 14, not 13. Slot 13 belongs to County, whose row is added
            ' near the end of the list.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','State','State',0,14,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' Zip is order 15 and uses DataType 0, the same value as the name and address fields,
            ' not the 1 used on VendorID and ActivityTypeLink.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','Zip','Zip',0,15,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' Country, order 16, closes the main address block. Placing anything between 16 and 17
            ' would mean renumbering the remit rows and everything visible after them.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','Country','Country',0,16,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' The remit address block (17 to 22) repeats the main address fields except County. It
            ' sits after Country, so both address blocks appear in the same field order.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','RemitAddress1','Remit Address1',0,17,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' RemitAddress2 is order 18. The remit rows carry the same flags as the main address
            ' rows: visible, optional, not unique and DataType 0.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','RemitAddress2','Remit Address2',0,18,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' RemitCity is order 19. Each remit label adds Remit and a space in front of the main
            ' label, while the column name has no space, as in RemitCity shown as Remit City.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','RemitCity','Remit City',0,19,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' RemitState is order 20. No row here ties RemitState to State. Each is an independent
            ' column with its own entry. The hidden SameAsLocation row is only registered, with no
            ' combo or link fields set.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','RemitState','Remit State',0,20,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' RemitZip is order 21. Apart from the name, the label and the order, its values sit
            ' in the same positions as Zip's, so both carry identical flags.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','RemitZip','Remit Zip',0,21,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' RemitCountry is the last visible row before the hidden block. Counting the SET and
            ' ImportTypes statements, then VendorID and 21 visible rows, puts it at index 23 of
            ' the list.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','RemitCountry','Remit Country',0,22,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' From here through VendorType, every row is hidden. Each has a NULL display name, a
            ' NULL DataType and DisplayOrder 0, so these rows are registered but not offered as
            ' visible import columns. They all share order 0, so this data sets no order among
            ' them.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','SameAsLocation',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' The hidden rows, like VendorID, all have DisplayOrder 0. An ascending sort on
            ' DisplayOrder puts all 28 of them ahead of ActivityTypeLink at 1, so IsHidden, not
            ' the order, is what separates them from the visible rows. IsRequired and IsUnique are
            ' 0 on each of them.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','VAcctNumber',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' VAcctTypeID ends in ID, but it is not set up as a lookup. IsCombo is 0 and the combo
            ' and link columns are NULL, so no ComboTable is named for it.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','VAcctTypeID',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' AcctTermsID is treated the same way: an ID-named column registered without a
            ' ComboTable or LinkTableName.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','AcctTermsID',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' CreditLimit's DataType is NULL, like every hidden row's. This data records no type
            ' for it, unlike the visible rows, which all carry 0 or 1.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','CreditLimit',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' Every hidden row except VendorType has the same VALUES list apart from the column
            ' name. A new hidden column can be added by copying this statement and changing only
            ' ImportColumnName.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','CheckDisplayName',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' PaymentTypesAccepted sits at index 30 of the list. Hidden rows start at
            ' SameAsLocation, index 24, and each later statement is one index higher.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','PaymentTypesAccepted',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','Requires1099',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','Type1099',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','BusinessLicense',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','ContractorLicense',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','EDDRequired',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','EDDReported',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','IsSoleProprietor',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','SoleProprietorNAme',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','SSN',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' IsActive is registered hidden with DefaultNullValue NULL, so this data records no
            ' starting value for it.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','IsActive',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','GhostUserID',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','UserID',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','Password',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','xID',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' Vendors has its own IsDeleted column, registered here as hidden. That is separate
            ' from the IsDeleted 0 that the ImportTypes insert above writes on the type row
            ' itself.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','IsDeleted',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' The ImportTypes row above gets its own DateCreated from GetDate() and CreatedBy from
            ' the user's RefID. The Vendors audit columns registered here and below carry no
            ' default value in this data.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','DateCreated',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','CreatedBy',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' LastModified and ModifiedBy are the last hidden rows before VendorType, at list
            ' indexes 48 and 49.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','LastModified',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','ModifiedBy',NULL,NULL,0,NULL,0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' VendorType is the only row with a non-NULL DefaultNullValue. It is stored as the
            ' string '0', not the number 0, because the value is quoted in the SQL.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','VendorType',NULL,NULL,0,'0',0,0,0,0,1,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' County is inserted out of sequence, but DisplayOrder 13 places it between City (12)
            ' and State (14). Display order comes from this column, not from insert order.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','County','County',0,13,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' EIN and StateTaxID continue the numbering after RemitCountry (22). With them, the
            ' visible rows run 1 to 24 with no gaps or duplicates. A new visible column should
            ' take 25, or the others must be renumbered.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','EIN','EIN',0,23,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")
            ' StateTaxID is the last statement, at index 53 in a list of 54. The list holds the
            ' SET and ImportTypes statements, then 52 ImportParameters rows: 24 visible with
            ' orders 1 to 24, and 28 hidden at order 0, counting VendorID.
            sqlStatements.Add("INSERT INTO [ImportParameters] ([ImportTypeID] ,[ImportTable] ,[ImportColumnName] ,[ImportColDisplayName] ,[DataType] ,[DisplayOrder] ,[DefaultNullValue] ,[IsRequired] ,[IsUnique] ,[IsIdentity] ,[IsSecondaryKey] ,[IsHidden] ,[IsCombo] ,[AllowComboAdd] ,[ComboTableIDField] ,[ComboTableDataField] ,[ComboTable] ,[IsLinkField] ,[LinkTableName] ,[LinkTableKeyName] ,[LinkTableFKName] ) " &
                " VALUES(7,'Vendors','StateTaxID','State Tax ID',0,24,NULL,0,0,0,0,0,0,0,NULL,NULL,NULL,NULL,NULL,NULL,NULL)")


            ' erMsg is passed through by reference, so on this path the caller sees whatever
            ' message ExecuteMultiple wrote. Nothing is added to it here.
            If ExecuteMultiple(sqlStatements, erMsg) = False Then
                ' Returning here skips the Catch, so the fixed prefix appears in erMsg only on the
                ' exception path. A caller can use that prefix to tell the two failure paths
                ' apart. Whether statements that ran before a failure stay in the database depends
                ' on ExecuteMultiple, not on this method.
                Return False
            End If

        Catch ex As Exception
            ' This replaces any earlier text in erMsg. It covers exceptions thrown while building
            ' the list and any exception that escapes ExecuteMultiple. The exception message goes
            ' on a second line after the fixed prefix.
            erMsg = "Error setting inital data for importing." & vbCrLf & ex.Message
            ' Building the list throws before ExecuteMultiple is reached, so an exception there
            ' means no SQL was sent. An exception that escapes ExecuteMultiple may come after some
            ' statements already ran. For example, a Nothing gUsr gives the prefix, a line break
            ' and the NullReferenceException message.
            Return False
        End Try

        ' This is reached only when ExecuteMultiple returned True and nothing threw. erMsg is not
        ' cleared here, so callers should rely on the return value, not on erMsg being empty.
        Return True

    End Function




#End Region 'Methods

End Class
End Namespace
