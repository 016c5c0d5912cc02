Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' More of the main window's own jobs (group 'shell' of the data host): demo data, posting codes,
' homeowner contacts, the web site's invoice note, the drive order's homes. Each starts where the
' program stands after the login and the edition check.
Public Class ShellJobTests2
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
    End Sub

    Private ReadOnly Property Cp As CaliberData.ConnectionParameters
        Get
            Return New CaliberData.ConnectionParameters(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, SharedObjects.Globals.gUsr)
        End Get
    End Property

    ' Demo data (frmEditDemoData): a field code's demo value changed in the grid and saved is what
    ' the form shows when it opens again.
    <Fact>
    Public Sub DemoData_AChangedValueIsShownWhenTheFormOpensAgain()
        Sta.Run(Sub()
                    Using f As New Caliber.frmEditDemoData()
                        f.Show()
                        Dim grid As Object = Member(f, "dgMain")
                        Dim row As DataGridViewRow = CType(grid.AllRows, IEnumerable).Cast(Of DataGridViewRow).Single(Function(r) CStr(grid.GetCellValue(r, 0)) = "[OwnerName]")
                        grid.SetCellValue(row, 1, "Ana Silva")
                        Click(f, "btnSave")
                    End Using
                    Using f As New Caliber.frmEditDemoData()
                        f.Show()
                        Dim grid As Object = Member(f, "dgMain")
                        Dim values = CType(grid.AllRows, IEnumerable).Cast(Of DataGridViewRow).ToDictionary(Function(r) CStr(grid.GetCellValue(r, 0)), Function(r) CStr(grid.GetCellValue(r, 1)))
                        Assert.Equal("Ana Silva", values("[OwnerName]"))
                        Assert.Equal("12 Willow Ln", values("[UnitAddress]"))
                    End Using
                End Sub)
    End Sub

    ' Demo data: a field code's value double-clicked, its New Data box closed with Cancel, then Save:
    ' the value stays as it was.
    <Fact>
    Public Sub DemoData_NewDataBoxCancelled_KeepsTheValue()
        Sta.Run(Sub()
                    Using f As New Caliber.frmEditDemoData(), user = Answer(Sub(d) d.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "Cancel")?.PerformClick())
                        f.Show()
                        Dim grid As Object = Member(f, "dgMain")
                        grid.SelectRow(CType(grid.AllRows, IEnumerable).Cast(Of DataGridViewRow).Single(Function(r) CStr(grid.GetCellValue(r, 0)) = "[AccountNumber]"))
                        GetType(Control).GetMethod("OnDoubleClick", Any).Invoke(CType(grid, Control).Controls.OfType(Of DataGridView)().Single(), {EventArgs.Empty})
                        Click(f, "btnSave")
                    End Using
                End Sub)
        Assert.Equal("WCH-0001", mDB.Read("SELECT DemoData FROM FieldCodes WHERE Code = '[AccountNumber]'").Rows(0)(0).ToString())
    End Sub

    ' Posting codes: a new code saved with the payment gateway set is read back by its ID, as the
    ' billing and architectural jobs load it.
    <Fact>
    Public Sub PostingCode_SavedWithThePaymentGateway_IsReadBackByItsID()
        Dim er As String = ""
        Dim pc As New CaliberData.PostingCode With {.bg = "POOL", .LineItemDescription = "Pool key fee", .ClientID = 1, .PaymentGateway = True}
        Assert.True(pc.Save(mDB.Data, er), er)
        Assert.True(pc.ID > 0)
        Dim back = CType(GetType(Caliber.frmMain).Assembly.GetType("Caliber.Functions").GetMethod("GetPostingCodeFromID").Invoke(Nothing, {pc.ID}), CaliberData.PostingCode)
        Assert.Equal("POOL", back.bg)
        Assert.Equal("Pool key fee", back.LineItemDescription)
        Assert.True(back.PaymentGateway)
    End Sub

    ' Homeowner contacts (CommonClasses.Contact): a new contact saved with a family member and a pet
    ' has them when it is loaded again; saving it again changes its row rather than adding one.
    <Fact>
    Public Sub Contact_SavedWithAFamilyMemberAndAPet_LoadsThemBack()
        Dim er As String = ""
        ' The sample book has no family members or pets; those of an earlier run go.
        Assert.True(mDB.Data.ExecuteSQL("DELETE FROM FamilyMembers; DELETE FROM Pets", er), er)
        Dim c As New CommonClasses.Contact(Cp) With {.FirstName1 = "Rosa", .LastName1 = "Lopez", .DisplayName = "Rosa Lopez"}
        c.FamilyMembers.Add(New CommonClasses.FamilyMember With {.Name = "Leo Lopez"})
        c.Pets.Add(New CommonClasses.Pet With {.Name = "Biscuit", .Type = "Dog"})
        Assert.True(c.Save(er), er)
        Assert.True(c.ContactID > 0)
        Dim id As Integer = c.ContactID
        c.DisplayName = "Rosa M. Lopez"
        Assert.True(c.Save(er), er)
        Assert.Equal(id, c.ContactID)

        Dim back As New CommonClasses.Contact(Cp) With {.ContactID = id}
        Assert.Equal({"Leo Lopez"}, back.FamilyMembers.Select(Function(m) m.Name).ToArray())
        Assert.Equal({"Biscuit"}, back.Pets.Select(Function(p) p.Name).ToArray())
        Dim name As Object = mDB.Read("SELECT DisplayName FROM Contacts WHERE ContactID = ?", id).Rows(0)(0)
        Assert.Equal("Rosa M. Lopez", CStr(name))
    End Sub

    ' Web site invoice settings (frmCaliberWebInvoiceSettings): the note saved with the settings is
    ' the note the form shows when it opens again.
    <Fact>
    Public Sub WebInvoiceSettings_TheSavedNoteIsShownWhenTheFormOpensAgain()
        Sta.Run(Sub()
                    Using f As New Caliber.frmCaliberWebInvoiceSettings(New Common_Objects.CaliberWebInvoiceSettings(), False)
                        f.Show()
                        CType(Member(f, "MemoEdit1"), Control).Text = "Invoices over 30 days go to the board."
                        Invoke(f, "SaveCustomNote")
                    End Using
                    Using f As New Caliber.frmCaliberWebInvoiceSettings(New Common_Objects.CaliberWebInvoiceSettings(), False)
                        f.Show()
                        Assert.Equal("Invoices over 30 days go to the board.", CType(Member(f, "MemoEdit1"), Control).Text)
                    End Using
                End Sub)
    End Sub

    ' Drive order (frmSetDriveOrder loads the group's homes whole through DataCore): the group's
    ' homes come back with their whole rows, in drive order.
    <Fact>
    Public Sub DriveOrder_TheGroupsHomesLoadWhole()
        Dim core As DataCore.Core = Caliber.Globals.gCore
        core.LoadStubs()
        Dim g = CType(core.GetObjectFromID(DataCore.Core.MainObjectTypes.Group, 1), Common_Objects.Group)
        Dim er As String = ""
        Assert.True(core.Units.LoadFull(g, er), er)
        Assert.Equal({"12 Willow Ln", "14 Willow Ln", "16 Willow Ln"}, g.AllUnits.Cast(Of Common_Objects.Unit).Select(Function(u) u.Address1).ToArray())
        Assert.All(g.AllUnits.Cast(Of Common_Objects.Unit), Sub(u) Assert.Equal("Springfield", u.City))
    End Sub

    ' Drive order (frmSetDriveOrder): with the numbers cleared, the first home clicked gets 1, a 1 typed
    ' into the second pushes the first to 2, and the third home clicked then gets 3, not a second 2.
    <Fact>
    Public Sub DriveOrder_AHomeClickedAfterANumberWasTyped_GetsTheNextFreeNumber()
        Dim core As DataCore.Core = Caliber.Globals.gCore
        core.LoadStubs()
        core.SetCurrentDataHierarchyObjects(core.GetObjectFromID(DataCore.Core.MainObjectTypes.Group, 1))
        Sta.Run(Sub()
                    Using f As New Caliber.frmSetDriveOrder(1)
                        f.Show()
                        Dim grid = CType(Member(f, "dgMain"), DataGridView)
                        Dim clickRow = Sub(i As Integer)
                                           grid.Rows(i).Selected = True
                                           Invoke(f, "dgMain_CellClick", grid, New DataGridViewCellEventArgs(0, i))
                                       End Sub
                        Click(f, "Button2")
                        clickRow(0)
                        grid.Rows(1).Cells(0).Value = 1
                        Invoke(f, "dgMain_CellEndEdit", grid, New DataGridViewCellEventArgs(0, 1))
                        clickRow(2)
                        Assert.Equal({2, 1, 3}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells(0).Value)).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Labor, materials and services (frmMaintenanceCompany, AP menu): a saved material is listed by
    ' the form with its part number and price.
    <Fact>
    Public Sub MaintenanceCompany_ASavedMaterialIsListed()
        Dim er As String = ""
        Dim m As New Common_Objects.Material() With {.PartNumber = "FLT-20", .Description = "Pool filter cartridge", .UnitPrice = 42.5D}
        Assert.True(m.Save(er), er)
        Sta.Run(Sub()
                    Using f As New Caliber.frmMaintenanceCompany()
                        f.Show()
                        Dim grid = CType(Member(f, "dgMaterials"), DataGridView)
                        Dim row As DataGridViewRow = grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.Tag, Common_Objects.Material).MaterialID = m.MaterialID)
                        Assert.Equal("FLT-20", CStr(row.Cells(0).Value))
                        Assert.Equal("Pool filter cartridge", CStr(row.Cells(1).Value))
                        Assert.Equal(42.5D, CType(row.Tag, Common_Objects.Material).UnitPrice)
                    End Using
                End Sub)
    End Sub

    ' Maintenance tax types (frmMaintenanceLocations, AP menu): a tax type renamed in its grid keeps
    ' the rate the grid shows with its percent sign.
    <Fact>
    Public Sub MaintenanceTaxTypes_ARenamedTaxTypeKeepsItsRate()
        Dim er As String = ""
        Dim t As New Common_Objects.TaxType With {.Location = "Pool supplies", .SalesTax = 7.5D}
        Assert.True(t.Save(er), er)
        Sta.Run(Sub()
                    Using f As New Caliber.frmMaintenanceLocations()
                        f.Show()
                        Dim grid = CType(Member(f, "dgMain"), DataGridView)
                        Dim row = grid.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CType(r.Tag, Common_Objects.TaxType).MLocID = t.MLocID)
                        grid.CurrentCell = row.Cells("colLocation")
                        grid.BeginEdit(True)
                        grid.EditingControl.Text = "Pool and spa supplies"
                        grid.EndEdit()
                        Application.DoEvents()
                    End Using
                End Sub)
        Dim saved = mDB.Read("SELECT Location, SalesTax FROM MaintenanceLocations WHERE MLocID = ?", t.MLocID)
        Assert.Equal("Pool and spa supplies", CStr(saved.Rows(0)(0)))
        Assert.Equal(7.5D, CDec(saved.Rows(0)(1)))
    End Sub

    ' Custom file formats (UtilityClasses.CustomFile, frmCustomValidationOutput): a saved format
    ' with one of the catalog's columns is read back whole by its ID, the column with its settings.
    <Fact>
    Public Sub CustomFile_ASavedFormatLoadsBackWithItsColumn()
        Dim er As String = ""
        Dim cdp As New UtilityClasses.CaliberDataProperties(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType)
        Dim cf As New UtilityClasses.CustomFile(1, cdp) With {.OutputName = "Bank validation", .FileName = "valid.csv", .Delimiter = ",",
                                                          .HeaderString = "", .FooterString = "", .customExtension = ""}
        cf.Columns.Add(New UtilityClasses.CustomFileColumnSetting(cdp, 1) With {.CustomColumnID = 1, .FieldLength = 12, .FillChar = "0",
                                                                              .ParsingExpression = "", .FormattedOutput = ""})
        Assert.True(cf.Save(er), er)
        Assert.True(cf.CustomFileID > 0)
        Dim back As New UtilityClasses.CustomFile(cf.CustomFileID, 1, cdp)
        Assert.Equal("Bank validation", back.OutputName)
        Assert.Equal("valid.csv", back.FileName)
        Dim c0 = back.Columns.Single()
        Assert.Equal("Account", c0.ColumnName)
        Assert.Equal(12, c0.FieldLength)
    End Sub

    ' Documents kept in the database (CommonClasses.Document): a new document's bytes are uploaded
    ' with it and come back when it is opened; a second document naming the same bytes shares them.
    <Fact>
    Public Sub Document_TheSavedBytesComeBackAndCanBeShared()
        Dim er As String = ""
        Dim bytes As Byte() = Text.Encoding.ASCII.GetBytes("minutes of the January board meeting")
        Dim doc As New CommonClasses.Document With {.ItemID = 1, .ItemType = 1, .DocTitle = "Minutes", .DocPath = "minutes.txt", .Extension = "txt",
                                                    .AddedBy = "manager", .Bin = bytes}
        Assert.True(doc.Save(Cp, er), er)
        Assert.True(doc.ID > 0)
        Assert.Equal(doc.ID, doc.DocBlobID)
        Dim back As Byte() = Nothing
        Dim id As Integer = doc.ID
        Assert.True(mDB.Data.DownloadObject(back, "Documents", "DocumentID", "DocBlob", id, er), er)
        Assert.Equal(bytes, back)

        Dim copy As New CommonClasses.Document With {.ItemID = 2, .ItemType = 1, .DocTitle = "Minutes", .DocPath = "minutes.txt", .Extension = "txt",
                                                     .AddedBy = "manager", .DocBlobID = doc.ID}
        Assert.True(copy.Save(Cp, er), er)
        id = copy.ID
        Assert.True(mDB.Data.DownloadObject(back, "Documents", "DocumentID", "DocBlob", id, er), er)
        Assert.Equal(bytes, back)
    End Sub

    ' Letters by e-mail (Functions.GetEmailParameters): an owner account's letter goes to its
    ' primary owner, from the association's manager.
    <Fact>
    Public Sub LetterEmail_AnAccountsLetterGoesToItsPrimaryOwnerFromTheManager()
        Dim args As Object() = {AlmeVo.Enums.ObjectTypes.UnitAccount, 2, 1, 1, "", "", "", "", ""}
        GetType(Caliber.frmMain).Assembly.GetType("Caliber.Functions").GetMethod("GetEmailParameters").Invoke(Nothing, args)
        Assert.Equal({"ana.silva@example.com", "Ana Silva", "Maria Lopez", "maria.lopez@example.com", "Willow Creek HOA"}, args.Skip(4).Cast(Of String).ToArray())
    End Sub

    ' New owner accounts (frmMain.GenerateNewAccountNumber, used by the unit import and the account
    ' entry): the next number after the association's last account.
    <Fact>
    Public Sub NewAccountNumber_FollowsTheAssociationsLastAccount()
        Sta.Run(Sub()
                    Using f As New Caliber.frmMain()
                        Assert.Equal("WCH-0004", f.GenerateNewAccountNumber(1))
                    End Using
                End Sub)
    End Sub

    ' Web site logins (Functions.GenerateUIDPasswordForContact): a contact's person gets a user name
    ' from the name, made unique among the logins, and a password.
    <Fact>
    Public Sub WebLogin_AGeneratedUserNameIsUniqueAmongTheLogins()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO Logins (Username, Password, UserType, RefID) VALUES ('jcarter', '', 24, 99)", er), er)
        Dim args As Object() = {1, 1, "", "", ""}
        Dim ok = CBool(GetType(Caliber.frmMain).Assembly.GetType("Caliber.Functions").GetMethod("GenerateUIDPasswordForContact").Invoke(Nothing, args))
        Assert.True(ok)
        Assert.Equal("jcarter1", CStr(args(2)))
        Assert.Equal(8, CStr(args(3)).Length)
        Assert.NotEqual(CStr(args(3)), CStr(args(4)))
    End Sub

End Class
