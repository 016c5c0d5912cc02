Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The association jobs (issue 19) on the local database: association setup, groups, homes and
' owners, rental applicants, contacts, vehicles, passes/badges/keys and insurance, each through
' the form the program opens for it, behind the edition check (the session set up as after the
' login, on the sample association 1 'Willow Creek HOA').
Public Class AssociationsJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1})
    End Sub

    Private Sub Exec(sql As String)
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL(sql, er), er)
    End Sub

    Private Shared Function Member(o As Object, name As String) As Object
        Dim t As Type = o.GetType()
        Do
            Dim f As FieldInfo = t.GetField(name, Any)
            If f IsNot Nothing Then Return f.GetValue(o)
            Dim p As PropertyInfo = t.GetProperty(name, Any)
            If p IsNot Nothing Then Return p.GetValue(o)
            t = t.BaseType
        Loop
    End Function

    Private Shared Sub Invoke(o As Object, name As String, ParamArray args As Object())
        o.GetType().GetMethod(name, Any).Invoke(o, args)
    End Sub

    ' The first cell of each row of a grid the program fills with CreateCells.
    Private Shared Function Column(grid As ControlsLib.DJDataGridView, col As Integer) As String()
        Return Enumerable.Range(0, grid.AllRows.Count).Select(Function(i) CStr(grid.GetCellValue(grid.AllRows(i), col))).ToArray()
    End Function

    Private Sub SetCurrentUnitAccount(id As Integer)
        Caliber.Globals.gCore.CurrentUnitAccount = New Common_Objects.UnitAccount() With {.ID = id}
    End Sub

    ' Association setup: the custom fields of the association (its own) and those every
    ' association has are listed apart (frmClientCustomFields).
    <Fact>
    Public Sub ClientCustomFields_ListsTheAssociationsOwnFieldsApartFromTheSystemWideOnes()
        Exec("DELETE FROM CFLinks; DELETE FROM CFTypes; DELETE FROM CFSearchTypes;" &
             "INSERT INTO CFSearchTypes (ID, SearchTypeName) VALUES (1, 'Amenities');" &
             "INSERT INTO CFTypes (ID, CFDisplayName, CFDataType, CFSearchTypeID) VALUES (1, 'Gate Code', 0, 1), (2, 'Year Built', 1, 0), (3, 'Pool Key', 0, 0);" &
             "INSERT INTO CFLinks (CFTypeID, RefID, TargetRefType) VALUES (1, 1, 1), (2, 0, 3), (3, 2, 1)")
        Sta.Run(Sub()
                    Using f As New Caliber.frmClientCustomFields(1)
                        Dim own = CType(Member(f, "dgCustomFields"), DataGridView)
                        Dim all = CType(Member(f, "dgSystemWide"), DataGridView)
                        Assert.Equal({"Gate Code"}, own.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray())
                        Assert.Equal("Amenities", CType(own.Rows(0).Tag, Common_Objects.CFType).CFSearchTypeName)
                        Assert.Equal({"Year Built"}, all.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Groups: the group settings form offers the stored plural names for homes and, for the
    ' group's plural, its singulars, with the group's own selected (frmChangeGroupSettings).
    <Fact>
    Public Sub GroupSettings_OfferTheStoredHomeNames_AndSelectTheGroups()
        Exec("DELETE FROM UnitNames; INSERT INTO UnitNames (UnitNamePlural, UnitNameSingular) VALUES ('Lots', 'Lot'), ('Lots', 'Parcel'), ('Homes', 'Home'), ('Suites', 'Suite')")
        Exec("UPDATE UnitNames SET IsDeleted = true WHERE UnitNamePlural = 'Suites'")
        Sta.Run(Sub()
                    Using f As New Caliber.frmChangeGroupSettings()
                        f.LoadForm(New Caliber.ucGroup.GroupSettings() With {.Plural = "Lots", .Singular = "Parcel", .UseSMTP = False, .UseGPS = False, .TrackGPS = False}, False)
                        Dim plural = CType(Member(f, "cboUnitNamesPlural"), ControlsLib.BMComboBox)
                        Dim singular = CType(Member(f, "cboUnitNamesSingular"), ControlsLib.BMComboBox)
                        Assert.Equal({"Homes", "Lots", "<Add New>"}, plural.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToArray())
                        Assert.Equal({"Lot", "Parcel", "<Add New>"}, singular.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToArray())
                        Assert.Equal("Parcel", singular.SelectedItem.ToString())
                    End Using
                End Sub)
    End Sub

    ' Homes and owners: the association's owners of several homes, each with the number of
    ' accounts it holds (frmMultipleUnitOwners).
    <Fact>
    Public Sub MultipleUnitOwners_ListsEachOwnerWithItsAccounts()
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
        Exec("SELECT AddApplicantLink(7, 1, 1, 2, 1, 1)")
        Dim app As Common_Objects.Applicant = Nothing
        Sta.Run(Sub()
                    Dim f = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(Caliber.frmRentalApplication)), Caliber.frmRentalApplication)
                    GC.SuppressFinalize(f)
                    app = CType(GetType(Caliber.frmRentalApplication).GetMethod("LoadApplicant", Any).Invoke(f, {7}), Common_Objects.Applicant)
                End Sub)
        Assert.Equal("Rita|Moreno|rita@example.com|1250.00|True", app.FirstName1 & "|" & app.LastName1 & "|" & app.Email1 & "|" & CDec(app.CurrentRent).ToString("0.00", Globalization.CultureInfo.InvariantCulture) & "|" & app.Smoker)
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill("EXEC LoadApplicants_Toolbox 1, 0, 0", "Appl", ds, er), er)
        Assert.Equal("7|Rita Moreno|Pending|14 Willow Ln", String.Join("|", ds.Tables("Appl").Rows(0)("ApplicantID"), ds.Tables("Appl").Rows(0)("Applicant"), ds.Tables("Appl").Rows(0)("Status"), ds.Tables("Appl").Rows(0)("Unit")))
    End Sub

    ' Contacts: the group's contact list shows each current account's contacts with their home
    ' and kind (frmContactList).
    <Fact>
    Public Sub GroupContactList_ShowsTheGroupsContactsWithTheirHomes()
        Sta.Run(Sub()
                    Using f As New Caliber.frmContactList()
                        GetType(Caliber.frmContactList).GetField("GroupID", Any).SetValue(f, 1)
                        Invoke(f, "LoadContacts")
                        Dim t = CType(Member(f, "mContactSource"), DataTable)
                        Assert.Equal({"Tom Baker|16 Willow Ln|Owner", "James Carter|12 Willow Ln|Owner", "Ana Silva|14 Willow Ln|Owner"},
                                     t.Rows.Cast(Of DataRow).Select(Function(r) r("First Name") & " " & r("Last Name") & "|" & r("Address") & "|" & r("Type")).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Vehicles: an account's vehicles listed on its vehicles tab (frmVehicles), the deleted left out.
    <Fact>
    Public Sub Vehicles_ListTheAccountsVehicles()
        Exec("DELETE FROM Vehicles; INSERT INTO Vehicles (UnitAccountID, ContactID, NameOption, PrimaryUserName, Make, Model, Year, Color, License, State)" &
             " VALUES (1, 1, 1, 'James Carter', 'Subaru', 'Outback', 2021, 'Blue', 'ABC123', 'OR'), (1, 1, 1, 'James Carter', 'Ford', 'Focus', 2010, 'Red', 'OLD1', 'OR'), (2, 2, 1, 'Ana Silva', 'Kia', 'Rio', 2019, 'White', 'XYZ9', 'OR')")
        Exec("UPDATE Vehicles SET IsDeleted = true WHERE License = 'OLD1'")
        SetCurrentUnitAccount(1)
        Sta.Run(Sub()
                    Using f As New Caliber.frmVehicles()
                        f.LoadForm()
                        Dim grid = CType(Member(f, "dgMain"), ControlsLib.DJDataGridView)
                        Assert.Equal(1, grid.AllRows.Count)
                        Dim v = CType(grid.AllRows(0).Tag, Common_Objects.Vehicle)
                        Assert.Equal("Subaru|Outback|2021|ABC123|James Carter", v.Make & "|" & v.Model & "|" & v.Year & "|" & v.License & "|" & v.PrimaryUser.Name)
                    End Using
                End Sub)
    End Sub

    ' Passes, badges and keys: an account's items listed with their kind (frmPassesBadgesKeys).
    <Fact>
    Public Sub PassesBadgesKeys_ListTheAccountsItemsWithTheirKind()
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
        Exec("DELETE FROM Insurance; DELETE FROM InsuranceTypes; INSERT INTO InsuranceTypes (InsuranceTypeID, InsuranceType) VALUES (1, 'General Liability');" &
             "INSERT INTO Insurance (Name, RefType, RefID, InsuranceCompany, PolicyNumber, ExpirationDate, Amount, InsuranceTypeID)" &
             " VALUES ('Master Policy', 1, 1, 'Cascade Mutual', 'GL-100', '2027-01-01', 2000000, 1), ('Vendor Policy', 14, 1, 'Other', 'V-1', '2027-01-01', 1, 1)")
        Sta.Run(Sub()
                    Using f As New Caliber.frmInsurance()
                        ' The form's load starts this worker and runs LoadInsurance on it.
                        GetType(Caliber.frmInsurance).GetField("_bwLoad", Any).SetValue(f, New Global.System.ComponentModel.BackgroundWorker())
                        Invoke(f, "LoadInsurance")
                        Dim grid = CType(Member(f, "dgMain"), ControlsLib.DJDataGridView)
                        Assert.Equal({"Master Policy|Cascade Mutual|GL-100|General Liability"}, grid.AllRows.Select(Function(r) CType(r.Tag, Common_Objects.Insurance)).Select(Function(i) i.Name & "|" & i.InsuranceCompany & "|" & i.PolicyNumber & "|" & i.InsuranceType).ToArray())
                    End Using
                End Sub)
    End Sub

End Class
