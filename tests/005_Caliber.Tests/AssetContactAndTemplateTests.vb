' Four tests drive configuration forms and check what they show or store. They cover a new banking
' asset type's field list, the name shown for a contact's stored e-mail, a template's client
' assignment written to TemplateAssignments, and the coupon text written for a third-party
' printing provider. Forms that open further forms are handled by timers that act on the child
' window once it is visible. Results are captured inside the Sta.Run body and asserted after it
' returns. The constructor sets both global data handles, logs in as user 0 and loads stubs before
' each test.
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Asset types, client contacts, template assignment and the client coupon run, each through the form the
' user's click opens.
Public Class AssetContactAndTemplateTests
    Implements IClassFixture(Of LocalDatabase)

    ''' <summary>
    ''' Reaches private and public instance members; used here to read the contact window's _uEmail
    ''' field.
    ''' </summary>
    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    ' Reserve/Asset Management > New (Banking Assets) > Asset Type "<New Type>": the type's field list
    ' offers the banking fields.
    <Fact>
    Public Sub NewBankingAssetType_OffersTheBankingFields()
        Sta.Run(Sub()
                    ' Built as the header's "<New Type>" case: ID -1 with the Banking primary
                    ' type. The form is never shown, so dgFields holds what construction alone put
                    ' there.
                    Using f As New Caliber.frmConfigureAssetType(New Caliber.PrimaryAssetType() With {.ID = -1, .AssetPrimaryType = AlmeVo.Enums.AssetPrimaryTypes.Banking})
                        ' Column 1 of each row holds the field name, and the names must appear in
                        ' exactly this order.
                        Assert.Equal({"Start Date", "Maturity Date", "GL Account Link", "Interest Rate", "Note", "Description"},
                                     f.dgFields.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value)).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Contacts > Edit Client Contact (Linda Park): her stored e-mail address shows her name.
    <Fact>
    Public Sub ClientContactEdit_ShowsTheNameOfItsEmailAddress()
        Dim shown As String = Nothing
        Sta.Run(Sub()
                    ' The edit window opens as a separate form, so a 200 ms timer looks for a
                    ' visible frmDXClientContact and reads the first row of its private e-mail
                    ' control's grid.
                    Using f As New Caliber.frmDXClientContacts, answer As New Timer With {.Interval = 200, .Enabled = True}
                        AddHandler answer.Tick, Sub()
                                                    For Each c As Caliber.frmDXClientContact In Application.OpenForms.OfType(Of Caliber.frmDXClientContact)().Where(Function(x) x.Visible).ToList()
                                                        Dim u = CType(c.GetType().GetField("_uEmail", Any).GetValue(c), Caliber.ucDXEmail)
                                                        ' In a single-line If, both statements after Then
                                                        ' belong to it. The window is therefore closed only
                                                        ' once a row has been read, and ticks before that
                                                        ' leave it open.
                                                        If u.gvMain.RowCount > 0 Then shown = CStr(u.gvMain.GetRowCellValue(0, "NameOptionName")) : c.Close()
                                                    Next
                                                End Sub
                        f.Show()
                        f.LoadForm(1, "Willow Creek HOA")
                        Dim giveUp = Date.Now.AddSeconds(20)
                        ' Polls with DoEvents for up to 20 seconds until the contacts grid has a
                        ' row. If none arrives, the loop ends and the focus and Edit below run on
                        ' an empty grid.
                        Do While f.gvMain.RowCount = 0 AndAlso Date.Now < giveUp : Application.DoEvents() : Loop
                        ' Focusing row 0 makes the first listed contact the one Edit opens.
                        f.gvMain.FocusedRowHandle = 0
                        f.tsbEdit.PerformClick()
                    End Using
                End Sub)
        Assert.Equal("Linda Park", shown)
    End Sub

    ' Templates > Fence Violation Notice > Assignments > Selected Clients, tick Willow Creek HOA, Save:
    ' the template is assigned to that client.
    <Fact>
    Public Sub TemplateAssignment_TickingAClient_AssignsTheTemplateToIt()
        Sta.Run(Sub()
                    Using f As New Caliber.frmTemplatesCE()
                        f.Show()
                        ' Under root node 0, the "Violation Letters" usage node is found by its
                        ' column-0 text and expanded, as the user would before picking the
                        ' template beneath it.
                        Dim usage = f.tvMain.Nodes(0).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().First(Function(n) CStr(n.GetValue(0)) = "Violation Letters")
                        usage.Expanded = True
                        f.tvMain.FocusedNode = usage.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().First(Function(n) CStr(n.GetValue(0)) = "Fence Violation Notice")
                        ' Selected Clients is chosen after the template is focused, matching the
                        ' order of the user's steps.
                        f.rAssignSelected.Checked = True
                        ' tvAssign nests clients under divisions. Each division is expanded and
                        ' its children are searched for the client by column-0 text.
                        Dim divisions = f.tvAssign.Nodes(0).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().ToList()
                        divisions.ForEach(Sub(d) d.Expanded = True)
                        Dim client = divisions.SelectMany(Function(d) d.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)()).First(Function(n) CStr(n.GetValue(0)) = "Willow Creek HOA")
                        ' Ticking the client is the only change before Save; the stored rows are
                        ' read afterwards from the database.
                        client.Checked = True
                        f.btnSave.PerformClick()
                    End Using
                End Sub)
        ' Joining through Templates by name keeps the check independent of the template's ID.
        Dim stored = mDB.Read("SELECT a.ItemType, a.ItemID FROM TemplateAssignments a JOIN Templates t ON t.TemplateID = a.TemplateID WHERE t.Name = ?", "Fence Violation Notice")
        ' Each assignment is formatted as item type/item ID. Exactly one row, client 1 typed as
        ' ObjectTypes.Client, must exist, so any other assignment of this template fails the test.
        Assert.Equal({CInt(AlmeVo.Enums.ObjectTypes.Client) & "/1"}, stored.Rows.Cast(Of DataRow)().Select(Function(r) r(0) & "/" & r(1)).ToArray())
    End Sub

    ' Run Coupons > automated output with the client coupons assigned to Optimal Outsource (stored
    ' provider 2): each home the chosen record bills gets a line in the provider's coupon list.
    <Fact>
    Public Sub ClientCouponRun_ToOptimalOutsource_WritesALineForEachHome()
        Dim er As String = ""
        Dim home As String = IO.Path.Combine(IO.Path.GetTempPath(), "coupon-tests-" & Guid.NewGuid().ToString("N"))
        Dim oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        IO.Directory.CreateDirectory(home)
        ' The connection settings below are saved while XDG_CONFIG_HOME points at a fresh
        ' temporary folder. Finally restores the old value (setting Nothing removes the variable)
        ' and deletes the folder, even when an assertion fails.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home)
        Try
            Assert.True(New CaliberData.ConnectionSettings With {.ConnectionString = mDB.Data.ConnectionString,
                                                                 .ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOnly}.Save(er), er)
            Dim ds As New DataSet
            Assert.True(mDB.Data.SelectFill("EXEC [GetCouponEligibleClients] 1", "Clients", ds, er), er)
            Assert.True(mDB.Data.SelectFill("EXEC [GetCouponEligibleBillingRecords]", "BR", ds, er), er)
            Dim client As DataRow = ds.Tables("Clients").Select("ClientID = 1").Single()
            ' Each of client 1's eligible billing records is wrapped together with the client's
            ' row; the list goes to ClientCouponOutput as an ArrayList.
            Dim records As New ArrayList(ds.Tables("BR").Select("ClientID = 1").Select(Function(r) New SharedObjects.ClientBillingRecord(r, client, 1)).ToList())
            Dim assignment As New ThirdPartyPrinting.Assignment() With {.PrintJobType = ThirdPartyPrinting.Assignment.PrintJobTypes.ClientCoupon}
            assignment.Provider = New ThirdPartyPrinting.OptimalOutsource() With {.PrinterID = AlmeVo.Enums.PrintingProviders.OptimalOutsourcing}
            Dim written As String
            ' Output goes to an in-memory stream. Flushing before reading pushes the writer's
            ' buffered text into it; without that, written could be empty or cut short.
            Using buffer As New IO.MemoryStream(), sw As New IO.StreamWriter(buffer)
                Dim cco As New BelteLin.ClientCouponOutput(1, records, mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, False, Today, Today, 3)
                Assert.True(cco.OutputFileForThirdPartyPrinting(er, True, Today, sw, assignment), er)
                sw.Flush()
                written = Text.Encoding.UTF8.GetString(buffer.ToArray())
            End Using
            ' Each of the three codes must appear somewhere in the output; their order and the
            ' rest of each line are not checked.
            Assert.All({"WCH-0001", "WCH-0002", "WCH-0003"}, Sub(a) Assert.Contains(a, written))
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
            IO.Directory.Delete(home, True)
        End Try
    End Sub

End Class
