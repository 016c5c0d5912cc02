' Each test seeds or clears the tables one association form reads, runs that form's loading code
' and compares what the form holds with the seeded rows. The loading code is often a private
' method reached through Member, Invoke or reflection, and the form is not shown. The constructor
' points both global data handles at the fixture, sets user 1 and makes client 1 the current
' association. SetCurrentUnitAccount or SetCurrentGroup narrow that for single tests. Tests share
' one database, so most start by deleting the rows of the tables they seed. The vehicle detail
' test undoes its contact edit in a Finally.
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The association jobs on the local database: association setup, groups, homes and
' owners, rental applicants, contacts, vehicles, passes/badges/keys and insurance, each through
' the form the program opens for it, behind the edition check (the session set up as after the
' login, on the sample association 1 'Willow Creek HOA').
Public Class AssociationsJobTests
    Implements IClassFixture(Of LocalDatabase)

    ''' <summary>
    ''' Static is added to the instance flags, so lookups with these flags also find shared members,
    ''' such as the private methods and fields reached below.
    ''' </summary>
    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        ' Client 1, built with the fixture's connection details and its ClientID set explicitly,
        ' is the current association for every test in this class.
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1})
    End Sub

    ''' <summary>
    ''' Runs one or several semicolon-separated statements, and fails the test with the returned
    ''' error text if ExecuteSQL reports failure.
    ''' </summary>
    Private Sub Exec(sql As String)
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL(sql, er), er)
    End Sub

    ' The first cell of each row of a grid the program fills with CreateCells.
    Private Shared Function Column(grid As ControlsLib.DJDataGridView, col As Integer) As String()
        Return Enumerable.Range(0, grid.AllRows.Count).Select(Function(i) CStr(grid.GetCellValue(grid.AllRows(i), col))).ToArray()
    End Function

    Private Sub SetCurrentUnitAccount(id As Integer)
        ' A bare UnitAccount carrying only the ID becomes the current account; its other
        ' properties keep their defaults.
        Caliber.Globals.gCore.CurrentUnitAccount = New Common_Objects.UnitAccount() With {.ID = id}
    End Sub

    ' Association setup: the custom fields of the association (its own) and those every
    ' association has are listed apart (frmClientCustomFields).
    <Fact>
    Public Sub ClientCustomFields_ListsTheAssociationsOwnFieldsApartFromTheSystemWideOnes()
        ' Type 1 is linked to RefID 1, type 2 to RefID 0 with TargetRefType 3, and type 3 to RefID
        ' 2. The asserts expect Gate Code alone as the association's own field, Year Built alone
        ' as system-wide, and Pool Key in neither grid.
        Exec("DELETE FROM CFLinks; DELETE FROM CFTypes; DELETE FROM CFSearchTypes;" &
             "INSERT INTO CFSearchTypes (ID, SearchTypeName) VALUES (1, 'Amenities');" &
             "INSERT INTO CFTypes (ID, CFDisplayName, CFDataType, CFSearchTypeID) VALUES (1, 'Gate Code', 0, 1), (2, 'Year Built', 1, 0), (3, 'Pool Key', 0, 0);" &
             "INSERT INTO CFLinks (CFTypeID, RefID, TargetRefType) VALUES (1, 1, 1), (2, 0, 3), (3, 2, 1)")
        Sta.Run(Sub()
                    ' The grids are read right after construction with client 1, without Show.
                    Using f As New Caliber.frmClientCustomFields(1)
                        Dim own = CType(Member(f, "dgCustomFields"), DataGridView)
                        Dim all = CType(Member(f, "dgSystemWide"), DataGridView)
                        Assert.Equal({"Gate Code"}, own.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray())
                        ' The own row's Tag carries its CFType, whose search type name must match
                        ' the Amenities row seeded with ID 1.
                        Assert.Equal("Amenities", CType(own.Rows(0).Tag, Common_Objects.CFType).CFSearchTypeName)
                        Assert.Equal({"Year Built"}, all.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Association setup, attribute data: the categories of home attributes come as a tree, and a
    ' category's attributes as its grid (frmAttributeDataSetup; two result sets of one call).
    <Fact>
    Public Sub AttributeDataSetup_ShowsTheCategoryTree_AndACategorysAttributes()
        ' Roof (category 2) is seeded under Exterior (category 1), and Siding is Exterior's own
        ' attribute. The tree is read as a root whose first child is Exterior, with Roof as its
        ' only child.
        Exec("DELETE FROM AttributeData; DELETE FROM Attributes; DELETE FROM AttributeCategories;" &
             "INSERT INTO AttributeCategories (CategoryID, ObjectType, ParentID, CategoryName, DisplayOrder) VALUES (1, 3, 0, 'Exterior', 1), (2, 3, 1, 'Roof', 1), (3, 13, 0, 'Other kind', 1);" &
             "INSERT INTO Attributes (AttributeID, CategoryID, Attribute, DataType, DisplayOrder) VALUES (1, 2, 'Roof Type', 'string', 1), (2, 2, 'Roof Year', 'integer', 2), (3, 1, 'Siding', 'string', 1)")
        Sta.Run(Sub()
                    Using f As New Caliber.frmAttributeDataSetup()
                        Invoke(f, "LoadAttributeData")
                        Dim tree = CType(Member(f, "tvMain"), DevExpress.XtraTreeList.TreeList)
                        Dim exterior = tree.Nodes(0).Nodes(0)
                        Assert.Equal("Exterior", exterior.GetValue(0).ToString())
                        Assert.Equal({"Roof"}, exterior.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Select(Function(n) n.GetValue(0).ToString()).ToArray())
                        ' NodeChanged is called with the Roof node, as a selection would.
                        ' mDTSource must then hold exactly Roof's two attributes, and Siding,
                        ' which belongs to Exterior, must not appear.
                        Invoke(f, "NodeChanged", exterior.Nodes(0))
                        Dim t = CType(Member(f, "mDTSource"), DataTable)
                        Assert.Equal({"Roof Type|string", "Roof Year|integer"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("Attribute") & "|" & r("DataType")).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Fact sheets: an association gets the default preferences of every fact sheet item it has
    ' none for; those it has stay as they are (frmFactSheet).
    <Fact>
    Public Sub FactSheetDefaults_AddTheMissingItemPreferences_KeepingTheSetOnes()
        ' Item 71 has no preference for client 1, item 72 has one with every flag false, and item
        ' 73 is deleted. After the defaults load, 71 must have a row with Show and ShowOnDashboard
        ' true, 72 must keep its false flags, and 73 must get no row.
        Exec("DELETE FROM FactSheetItemClientPreferences; DELETE FROM FactSheetItems WHERE ID IN (71, 72, 73);" &
             "INSERT INTO FactSheetItems (ID, Field, Dashboard, DashboardLevel, DisplayOrder, IsDeleted) VALUES (71, 'Units', true, 3, 1, false), (72, 'Year Built', false, 3, 2, false), (73, 'Old Item', false, 3, 3, true);" &
             "INSERT INTO FactSheetItemClientPreferences (FactSheetItemID, ClientID, Show, ShowOnFactSheet, ShowOnDashboard, PrintOnFactSheet) VALUES (72, 1, false, false, false, false)")
        Sta.Run(Sub()
                    ' GetUninitializedObject builds the form without running its constructor, so
                    ' it has no controls. Only LoadDefaultsForThisClient runs, with client 1, and
                    ' SuppressFinalize keeps the finalizer off this half-built object.
                    Dim f = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(Caliber.frmFactSheet)), Caliber.frmFactSheet)
                    GC.SuppressFinalize(f)
                    GetType(Caliber.frmFactSheet).GetMethod("LoadDefaultsForThisClient", Any).Invoke(f, {1})
                End Sub)
        Dim ds As New DataSet, er As String = ""
        ' The query concatenates the ID and both flags with ||, so each row compares as one string
        ' such as 71|true|true.
        Assert.True(mDB.Data.SelectFill("SELECT FactSheetItemID || '|' || Show || '|' || ShowOnDashboard AS R FROM FactSheetItemClientPreferences WHERE ClientID = 1 AND FactSheetItemID IN (71, 72, 73) ORDER BY FactSheetItemID", "R", ds, er), er)
        Assert.Equal({"71|true|true", "72|false|false"}, ds.Tables("R").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("R"))).ToArray())
    End Sub

    ' Groups: the group settings form offers the stored plural names for homes and, for the
    ' group's plural, its singulars, with the group's own selected (frmChangeGroupSettings).
    <Fact>
    Public Sub GroupSettings_OfferTheStoredHomeNames_AndSelectTheGroups()
        Exec("DELETE FROM UnitNames; INSERT INTO UnitNames (UnitNamePlural, UnitNameSingular) VALUES ('Lots', 'Lot'), ('Lots', 'Parcel'), ('Homes', 'Home'), ('Suites', 'Suite')")
        ' Suites is marked deleted after it is inserted, so it must not be offered. Lots has two
        ' singulars and Homes has one.
        Exec("UPDATE UnitNames SET IsDeleted = true WHERE UnitNamePlural = 'Suites'")
        Sta.Run(Sub()
                    Using f As New Caliber.frmChangeGroupSettings()
                        f.LoadForm(New Caliber.ucGroup.GroupSettings() With {.Plural = "Lots", .Singular = "Parcel", .UseSMTP = False, .UseGPS = False, .TrackGPS = False}, False)
                        Dim plural = CType(Member(f, "cboUnitNamesPlural"), ControlsLib.BMComboBox)
                        Dim singular = CType(Member(f, "cboUnitNamesSingular"), ControlsLib.BMComboBox)
                        ' The plurals are expected distinct and sorted, Homes before Lots, with
                        ' <Add New> last; the deleted Suites is absent.
                        Assert.Equal({"Homes", "Lots", "<Add New>"}, plural.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToArray())
                        ' Only the current plural's singulars are offered. The group's stored
                        ' Parcel is selected, not the first entry, Lot.
                        Assert.Equal({"Lot", "Parcel", "<Add New>"}, singular.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToArray())
                        Assert.Equal("Parcel", singular.SelectedItem.ToString())
                    End Using
                End Sub)
    End Sub

    ' Plat map: the areas drawn on the group's plat that no record is bound to are loaded by kind
    ' for binding (frmDXPlatMapper).
    <Fact>
    Public Sub PlatMapper_LoadsTheGroupsUnboundAreasByKind()
        ' Group 1 gets three areas: two with RefID 0, of ItemType 0 and 1, and one bound to RefID
        ' 2. A fourth belongs to group 2. Exactly one unbound unit and one unbound common area are
        ' expected, so neither the bound area nor group 2's is counted.
        Exec("DELETE FROM PlatMappings; INSERT INTO PlatMappings (GroupID, ItemType, RefID, PolyData) VALUES" &
             " (1, 0, 0, '10,10|40,10|40,40'), (1, 1, 0, '50,50|60,50|60,60'), (1, 0, 2, '70,70|80,70|80,80'), (2, 0, 0, '1,1|2,1|2,2')")
        ' Group 1 is made current before the plat form is built.
        Caliber.Globals.gCore.SetCurrentGroup(New Common_Objects.Group(1))
        Sta.Run(Sub()
                    Using f As New Caliber.frmDXPlatMapper()
                        Invoke(f, "LoadUnboundMappings")
                        Assert.Equal(1, CType(Member(f, "arUnboundUnits"), ArrayList).Count)
                        Assert.Equal(1, CType(Member(f, "arUnboundCommonAreas"), ArrayList).Count)
                        Assert.Empty(CType(Member(f, "arUnboundSubGroups"), ArrayList))
                        Assert.True(f.HasMappings)
                    End Using
                End Sub)
    End Sub

    ' Homes and owners: the association's owners of several homes, each with the number of
    ' accounts it holds (frmMultipleUnitOwners).
    <Fact>
    Public Sub MultipleUnitOwners_ListsEachOwnerWithItsAccounts()
        ' Owner 1 of client 1 is linked to accounts 1 and 3, and owner 2 belongs to client 2. The
        ' grid must show only Carter Holdings, with 2, the number of its account links.
        Exec("DELETE FROM LinkMultiUnitOwnerToUnitAccount; DELETE FROM MultiUnitOwners;" &
             "INSERT INTO MultiUnitOwners (MUOID, ClientID, Name) VALUES (1, 1, 'Carter Holdings'), (2, 2, 'Elsewhere LLC');" &
             "INSERT INTO LinkMultiUnitOwnerToUnitAccount (MUOID, UnitAccountID) VALUES (1, 1), (1, 3), (2, 4)")
        Sta.Run(Sub()
                    Using f As New Caliber.frmMultipleUnitOwners()
                        Invoke(f, "LoadMultiUnitOwners")
                        Dim grid = CType(Member(f, "dgMain"), DataGridView)
                        Assert.Equal({"Carter Holdings|2"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString() & "|" & r.Cells(1).Value.ToString()).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Rental applications: an applicant linked to a home is read back whole by the application
    ' form, and listed for the association with its home and status (frmApplicants).
    <Fact>
    Public Sub RentalApplicant_IsLoadedByTheApplicationForm_AndListedForTheAssociation()
        Exec("DELETE FROM ApplicantLinks; DELETE FROM Applicants; DELETE FROM ApplicantStatuses;" &
             "INSERT INTO ApplicantStatuses (ID, StatusText, IsDefault) VALUES (1, 'Pending', true);" &
             "INSERT INTO Applicants (ApplicantID, FirstName1, LastName1, DisplayName, Email1, CurrentRent, Smoker) VALUES (7, 'Rita', 'Moreno', 'Rita Moreno', 'rita@example.com', 1250, true)")
        Exec("INSERT INTO Applicants (ApplicantID, FirstName1, LastName1, DisplayName) VALUES (8, 'Other', 'Applicant', 'Other Applicant')")
        ' AddApplicantLink links each applicant using its own arguments. The list must show
        ' applicant 7 alone, at 14 Willow Ln with the default status Pending, so applicant 8's
        ' link keeps it off this association's list.
        Exec("SELECT AddApplicantLink(7, 1, 1, 2, 1, 1); SELECT AddApplicantLink(8, 2, 2, 5, 1, 1)")
        Dim app As Common_Objects.Applicant = Nothing
        Sta.Run(Sub()
                    ' As with the fact sheet, the form skips its constructor. Only LoadApplicant
                    ' runs, with applicant 7, and it returns the Applicant it read.
                    Dim f = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(Caliber.frmRentalApplication)), Caliber.frmRentalApplication)
                    GC.SuppressFinalize(f)
                    app = CType(GetType(Caliber.frmRentalApplication).GetMethod("LoadApplicant", Any).Invoke(f, {7}), Common_Objects.Applicant)
                End Sub)
        ' CurrentRent is formatted with two decimals in the invariant culture, so 1250.00 matches
        ' on any machine culture; Smoker prints as True through Boolean's string form.
        Assert.Equal("Rita|Moreno|rita@example.com|1250.00|True", app.FirstName1 & "|" & app.LastName1 & "|" & app.Email1 & "|" & CDec(app.CurrentRent).ToString("0.00", Globalization.CultureInfo.InvariantCulture) & "|" & app.Smoker)
        Sta.Run(Sub()
                    Using f As New Caliber.frmApplicants()
                        f.LoadForm()
                        ' Rows are read from the grid's DataSource, a DataTable, rather than
                        ' through the grid view.
                        Dim t = CType(CType(Member(f, "gcMain"), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
                        Assert.Equal({"7|Rita Moreno|Pending|14 Willow Ln"}, t.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r("ApplicantID"), r("Applicant"), r("Status"), r("Unit"))).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Contacts: the group's contact list shows each current account's contacts with their home
    ' and kind, a renting occupant as renter (frmContactList).
    <Fact>
    Public Sub GroupContactList_ShowsTheGroupsContactsWithTheirHomes()
        ' Contact 101 is added as a renting occupant of account 2, after rows at ID 101 and above
        ' from earlier runs are cleared.
        Exec("DELETE FROM LinkContactToUnitAccount WHERE ContactID >= 101; DELETE FROM Contacts WHERE ContactID >= 101;" &
             "INSERT INTO Contacts (ContactID, FirstName1, LastName1, DisplayName) VALUES (101, 'Rosa', 'Diaz', 'Rosa Diaz');" &
             "INSERT INTO LinkContactToUnitAccount (ContactID, UnitAccountID, IsOccupant, IsRenter) VALUES (101, 2, true, true)")
        Sta.Run(Sub()
                    Using f As New Caliber.frmContactList()
                        ' GroupID, a non-public field, is set to group 1 by reflection before
                        ' LoadContacts runs.
                        GetType(Caliber.frmContactList).GetField("GroupID", Any).SetValue(f, 1)
                        Invoke(f, "LoadContacts")
                        Dim t = CType(Member(f, "mContactSource"), DataTable)
                        ' The expected rows are ordered by last name. Account 2's renter is listed
                        ' as Renter beside the owner at the same address.
                        Assert.Equal({"Tom Baker|16 Willow Ln|Owner", "James Carter|12 Willow Ln|Owner", "Rosa Diaz|14 Willow Ln|Renter", "Ana Silva|14 Willow Ln|Owner"},
                                     t.Rows.Cast(Of DataRow).Select(Function(r) r("First Name") & " " & r("Last Name") & "|" & r("Address") & "|" & r("Type")).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Contact groups: the portal features checked for a group are saved with it and checked again
    ' when the group is chosen (frmManageClientContactGroups).
    <Fact>
    Public Sub ContactGroupFeatures_AreSavedAndReadBackWithTheGroup()
        ' Group 55 is created fresh for client 1, and feature links are cleared for every group,
        ' so the final count sees only what Save writes.
        Exec("DELETE FROM ClientContactGroupFeatureLinks; DELETE FROM ContactGroups WHERE GroupID = 55;" &
             "INSERT INTO ContactGroups (GroupID, ClientID, GroupName) VALUES (55, 1, 'Board of Directors')")
        Sta.Run(Sub()
                    Using f As New Caliber.frmManageClientContactGroups(1)
                        Dim list = CType(Member(f, "lstMain"), ControlsLib.TGListBox)
                        Dim features = CType(Member(f, "clstFeatures"), ControlsLib.TGCheckedListBox)
                        CType(Member(f, "btnSave"), Control).Enabled = False
                        ' The group is put in the list and selected directly, as the user's choice
                        ' of it.
                        Dim item As New Common_Objects.ListItem("Board of Directors", 55)
                        list.Items.Add(item)
                        list.SelectedItem = item
                        features.SetItemChecked(0, True)
                        ' Items 0 and 2 are ticked; after reloading they must read as Compliance
                        ' and Architectural.
                        features.SetItemChecked(2, True)
                        ' Save is private and returns a Boolean success flag, which must be True.
                        Assert.True(CBool(GetType(Caliber.frmManageClientContactGroups).GetMethod("Save", Any).Invoke(f, Nothing)))
                        ' Every item is unticked, so only LoadFeatures, reading the saved links of
                        ' the selected group, can tick them again.
                        For i As Integer = 0 To features.Items.Count - 1
                            features.SetItemChecked(i, False)
                        Next
                        Invoke(f, "LoadFeatures")
                        Assert.Equal({"Compliance", "Architectural"}, Enumerable.Range(0, features.Items.Count).Where(Function(i) features.GetItemChecked(i)).Select(Function(i) features.Items(i).ToString()).ToArray())
                    End Using
                End Sub)
        Dim n As Integer
        Assert.True(mDB.Data.SelectScalarInteger("SELECT count(*) FROM ClientContactGroupFeatureLinks WHERE ContactGroupID = 55", n))
        ' Two link rows for group 55 mean Save wrote one per ticked feature and no others.
        Assert.Equal(2, n)
    End Sub

    ' Vehicles: an account's vehicles listed on its vehicles tab (frmVehicles), the deleted left out.
    <Fact>
    Public Sub Vehicles_ListTheAccountsVehicles()
        Exec("DELETE FROM Vehicles; INSERT INTO Vehicles (UnitAccountID, ContactID, NameOption, PrimaryUserName, Make, Model, Year, Color, License, State)" &
             " VALUES (1, 1, 1, 'James Carter', 'Subaru', 'Outback', 2021, 'Blue', 'ABC123', 'OR'), (1, 1, 1, 'James Carter', 'Ford', 'Focus', 2010, 'Red', 'OLD1', 'OR'), (2, 2, 1, 'Ana Silva', 'Kia', 'Rio', 2019, 'White', 'XYZ9', 'OR')")
        ' Account 1 gets two vehicles and account 2 one. The Focus is then marked deleted, so only
        ' account 1's Subaru may be listed.
        Exec("UPDATE Vehicles SET IsDeleted = true WHERE License = 'OLD1'")
        SetCurrentUnitAccount(1)
        Sta.Run(Sub()
                    Using f As New Caliber.frmVehicles()
                        f.LoadForm()
                        Dim grid = CType(Member(f, "dgMain"), ControlsLib.DJDataGridView)
                        Assert.Equal(1, grid.AllRows.Count)
                        ' Each grid row's Tag holds its Vehicle. The expected primary user matches
                        ' the seeded PrimaryUserName.
                        Dim v = CType(grid.AllRows(0).Tag, Common_Objects.Vehicle)
                        Assert.Equal("Subaru|Outback|2021|ABC123|James Carter", v.Make & "|" & v.Model & "|" & v.Year & "|" & v.License & "|" & v.PrimaryUser.Name)
                    End Using
                End Sub)
    End Sub

    ' Passes, badges and keys: an account's items listed with their kind (frmPassesBadgesKeys).
    <Fact>
    Public Sub PassesBadgesKeys_ListTheAccountsItemsWithTheirKind()
        ' Account 2 holds a Gate Key and account 3 a Pool Pass. With account 2 current, only the
        ' Gate Key row is expected, its TypeName matching type 2's name.
        Exec("DELETE FROM PassesBadgesKeys; DELETE FROM PassBadgeKeyTypes; INSERT INTO PassBadgeKeyTypes (TypeID, PBKType) VALUES (1, 'Pool Pass'), (2, 'Gate Key');" &
             "INSERT INTO PassesBadgesKeys (UnitAccountID, Type, IssuedDate, IssuedTo, SerialNumber) VALUES (2, 2, '2026-02-01', 'Ana Silva', 'K-17'), (3, 1, '2026-02-01', 'Tom Baker', 'P-3')")
        SetCurrentUnitAccount(2)
        Sta.Run(Sub()
                    Using f As New Caliber.frmPassesBadgesKeys()
                        f.LoadForm()
                        Dim grid = CType(Member(f, "dgMain"), ControlsLib.DJDataGridView)
                        Assert.Equal({"Gate Key|Ana Silva|K-17"}, grid.AllRows.Select(Function(r) CType(r.Tag, Common_Objects.PassBadgeKey)).Select(Function(p) p.TypeName & "|" & p.IssuedTo & "|" & p.SerialNumber).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Insurance: the association's policies with their kind (frmInsurance).
    <Fact>
    Public Sub Insurance_ListsTheAssociationsPolicies()
        ' Both policies have RefID 1 and type 1 but differ in RefType, 1 and 14. Only Master
        ' Policy is expected, so the policies are told apart by RefType.
        Exec("DELETE FROM Insurance; DELETE FROM InsuranceTypes; INSERT INTO InsuranceTypes (InsuranceTypeID, InsuranceType) VALUES (1, 'General Liability');" &
             "INSERT INTO Insurance (Name, RefType, RefID, InsuranceCompany, PolicyNumber, ExpirationDate, Amount, InsuranceTypeID)" &
             " VALUES ('Master Policy', 1, 1, 'Cascade Mutual', 'GL-100', '2027-01-01', 2000000, 1), ('Vendor Policy', 14, 1, 'Other', 'V-1', '2027-01-01', 1, 1)")
        Sta.Run(Sub()
                    Using f As New Caliber.frmInsurance()
                        ' The form's load starts this worker and runs LoadInsurance on it.
                        GetType(Caliber.frmInsurance).GetField("_bwLoad", Any).SetValue(f, New Global.System.ComponentModel.BackgroundWorker())
                        ' LoadInsurance is invoked directly on this thread, not through the
                        ' worker, so the grid is filled before the assert reads it.
                        Invoke(f, "LoadInsurance")
                        Dim grid = CType(Member(f, "dgMain"), ControlsLib.DJDataGridView)
                        Assert.Equal({"Master Policy|Cascade Mutual|GL-100|General Liability"}, grid.AllRows.Select(Function(r) CType(r.Tag, Common_Objects.Insurance)).Select(Function(i) i.Name & "|" & i.InsuranceCompany & "|" & i.PolicyNumber & "|" & i.InsuranceType).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Group settings: a plural stored without singulars offers only '<Add New>', and nothing is
    ' selected for the group (the add prompt is not opened unasked).
    <Fact>
    Public Sub GroupSettings_APluralWithoutSingulars_SelectsNone()
        ' Estates is stored with a NULL singular, so <Add New> is its only choice. Lots shows that
        ' the singulars are filtered by plural.
        Exec("DELETE FROM UnitNames; INSERT INTO UnitNames (UnitNamePlural, UnitNameSingular) VALUES ('Estates', NULL), ('Lots', 'Lot')")
        Sta.Run(Sub()
                    Using f As New Caliber.frmChangeGroupSettings()
                        f.LoadForm(New Caliber.ucGroup.GroupSettings() With {.Plural = "Estates", .Singular = "", .UseSMTP = False, .UseGPS = False, .TrackGPS = False}, False)
                        Dim singular = CType(Member(f, "cboUnitNamesSingular"), ControlsLib.BMComboBox)
                        Assert.Equal({"<Add New>"}, singular.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToArray())
                        ' Nothing is selected even though <Add New> is the only item, so it was
                        ' not chosen automatically.
                        Assert.Null(singular.SelectedItem)
                    End Using
                End Sub)
    End Sub

    ' Vehicle detail: the primary user is chosen from each person of the account's contacts; a
    ' second person without a last name of their own takes the first's.
    <Fact>
    Public Sub VehicleDetail_OffersEachPersonOfTheAccountsContacts()
        ' Contact 2 gets a second person with LastName2 NULL. Links of contacts 101 and up, such
        ' as the renter the contact list test adds to account 2, are removed, so only contact 2's
        ' people are offered.
        Exec("DELETE FROM LinkContactToUnitAccount WHERE ContactID >= 101; UPDATE Contacts SET FirstName2 = 'Luis', LastName2 = NULL WHERE ContactID = 2")
        Try
            Sta.Run(Sub()
                        Using f As New Caliber.frmVehicleDetail(New Common_Objects.UnitAccount() With {.ID = 2})
                            Invoke(f, "LoadPrimaryUsers")
                            Dim users = CType(Member(f, "cboPrimaryUsers"), Object)
                            ' The combo is read as Object, and its Items property is fetched by
                            ' reflection and cast to VehiclePrimaryUser.
                            Dim items = CType(users.GetType().GetProperty("Items").GetValue(users), IEnumerable).Cast(Of Common_Objects.VehiclePrimaryUser)().ToArray()
                            ' The second person takes the first's last name; NameOption is 1 for
                            ' the first person and 2 for the second.
                            Assert.Equal({"Ana Silva|1", "Luis Silva|2"}, items.Select(Function(u) u.Name & "|" & u.NameOption).ToArray())
                        End Using
                    End Sub)
        Finally
            ' FirstName2 is cleared, so contact 2 has one person again for later tests; LastName2
            ' stays NULL as set above.
            Exec("UPDATE Contacts SET FirstName2 = NULL WHERE ContactID = 2")
        End Try
    End Sub

End Class
