Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The dashboards' toolbox menus, the rental owner ledger, the owner search, messages, violation templates, the
' posting code breakdown, Veltalix payments and queued coupons, each through the program's own code on the
' sample book, behind the edition check.
Public Class SearchMessagesAndPaymentTypeTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        Reports.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
    End Sub

    ' A timer on the UI thread that closes the status windows and answers each message box with OK.
    Private Shared Function Closer(Optional also As Action = Nothing) As Timer
        Dim t As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler t.Tick, Sub()
                               Array.ForEach(Application.OpenForms.OfType(Of Common_Objects.frmStatus)().Where(Function(d) d.Visible).ToArray(), Sub(d) d.Close())
                               also?.Invoke()
                           End Sub
        Return t
    End Function

    ' A right-click on the home, division, client, group and account dashboards (each raises
    ' the dashboard kind it names) lists in the toolbox that dashboard's own menu.
    <Fact>
    Public Sub DashboardRightClick_ListsThatDashboardsToolboxMenu()
        Sta.Run(Sub()
                    Dim fm As New Caliber.frmMain()
                    Caliber.Globals.fMain = fm
                    For Each pair In {(AlmeVo.Enums.Dashboards._Home, "HomeToolStripMenuItem"), (AlmeVo.Enums.Dashboards.Division, "DivisionToolStripMenuItem"),
                                      (AlmeVo.Enums.Dashboards.Client, "ClientToolStripMenuItem"), (AlmeVo.Enums.Dashboards.ucGroup, "GroupToolStripMenuItem"),
                                      (AlmeVo.Enums.Dashboards.MainAccount, "AccountToolStripMenuItem")}
                        Invoke(fm, "uAdmin_RaiseToolboxPanel", pair.Item1, Point.Empty)
                        Dim menu = CType(Member(fm, pair.Item2), DevExpress.XtraBars.BarSubItem)
                        Dim expected = menu.ItemLinks.Cast(Of DevExpress.XtraBars.BarItemLink)().Where(Function(l) l.Item.Enabled AndAlso CStr(l.Item.Tag) <> "hidden").Select(Function(l) l.Item.Caption).ToArray()
                        Assert.NotEmpty(expected)
                        Assert.Equal(expected, fm.ToolboxMenu.clstToolboxes.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToArray())
                    Next
                    fm.ToolboxMenu.Close()
                End Sub)
    End Sub

    ' The rental owner ledger (Harbor View Rentals, HVR-0102's Accounting Summary, its
    ' account opened): its $200.00 charge is listed and the balance line shows it.
    <Fact>
    Public Sub RentalOwnerLedger_ListsTheChargeAndItsBalance()
        Dim rows As Integer = -1, balance As String = "", ticks As Integer = 0
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore.LoadStubs()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 2))
                    Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(5)
                    Using host As New Form(), summary As New Caliber.frmUnitAccountTransactionAccounts(),
                          closing As Timer = Closer(Sub()
                                                        Dim d = Application.OpenForms.OfType(Of Caliber.frmRentalUnitTransactionAccount)().FirstOrDefault(Function(f) f.Visible)
                                                        If d Is Nothing Then Return
                                                        ticks += 1
                                                        If CType(Member(d, "lblTodaysBal"), Control).Text.Contains("9,999.99") AndAlso ticks < 40 Then Return
                                                        rows = CType(Member(d, "SourceDT"), DataTable).Rows.Count
                                                        balance = CType(Member(d, "lblTodaysBal"), Control).Text
                                                        d.Close()
                                                    End Sub)
                        host.Controls.Add(summary)
                        host.Show()
                        summary.SelectUnitAccount()
                        Dim grid = CType(Member(summary, "dgMain"), ControlsLib.DJDataGridView)
                        grid.SelectRow(grid.AllRows(0))
                        Invoke(summary, "dgMain_CellDoubleClick", Nothing, Nothing)
                    End Using
                End Sub)
        Assert.Equal(1, rows)
        Assert.Contains("$200.00", balance)
    End Sub

    ' Search toolbox, Owner Last Name (its first choice) "Silva" everywhere: the one home found, Ana
    ' Silva's (14 Willow Ln), opens its account without a results list.
    <Fact>
    Public Sub OwnerNameSearch_OfOneHome_OpensItsAccount()
        Dim er As String = "", home As String = IO.Path.Combine(IO.Path.GetTempPath(), "owner-search-" & Guid.NewGuid().ToString("N"))
        Dim oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        IO.Directory.CreateDirectory(home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home)
        Assert.True(New CaliberData.ConnectionSettings With {.ConnectionString = mDB.Data.ConnectionString, .ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOnly}.Save(er), er)
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), closing As Timer = Closer(), f As New Caliber.frmSearch()
                        tv.uAdmin = New Caliber.ucAdmin() With {.fTV = tv}
                        host.Controls.Add(tv.uAdmin)
                        host.Show()
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                        tv.LoadControl()
                        f.Show()
                        Invoke(f, "LoadForm")
                        Member(f, "chkEverywhere").Checked = True
                        Member(f, "cboSearch").Text = "Owner Last Name"
                        Member(f, "txtSearch").Text = "Silva"
                        Click(f, "btnSearch")
                        WaitFor(Function() TypeOf Caliber.Globals.gCore.CurrentDashboard Is Caliber.ucAcct)
                        Dim acct = Assert.IsType(Of Caliber.ucAcct)(Caliber.Globals.gCore.CurrentDashboard)
                        Sta.WaitForToolWindowWorkers(acct)
                        Assert.Equal("14 Willow Ln", Caliber.Globals.gCore.CurrentUnit.Address1)
                        Assert.Null(f.fSR)
                    End Using
                End Sub)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
        IO.Directory.Delete(home, True)
    End Sub

    ' A message sent with Send Message arrives as an alert whose subject is "Message".
    <Fact>
    Public Sub ASentMessage_ArrivesAsAMessageAlert()
        Dim er As String = ""
        Sta.Run(Sub()
                    Using f As New Caliber.frmSendMessage()
                        f.Show()
                        CType(Member(f, "txtMessage"), Control).Text = "Gate code changes Monday"
                        Dim tree = CType(Member(Member(f, "ucRecipients"), "tvMain"), DevExpress.XtraTreeList.TreeList)
                        tree.Nodes(0).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().First(Function(n) CType(n.Tag, SharedObjects.ComboObj).ID = 1).Checked = True
                        Click(f, "btnSend")
                        Assert.Equal(DialogResult.OK, f.DialogResult)
                    End Using
                End Sub)
        Dim ds As New DataSet
        Dim params = {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 1, "@UserID", ParameterDirection.Input),
                      AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, New Date(2000, 1, 1), "@Since", ParameterDirection.Input)}
        Assert.True(mDB.Data.ExecuteSPFill("[GetNewUserAlerts]", params, "A", ds, er), er)
        Dim alert As New Alerts.Alert(ds.Tables("A").Rows.Cast(Of DataRow).Last(Function(r) CStr(r("AlertText")).EndsWith("Gate code changes Monday")))
        Assert.Equal("Message", alert.MessageSubject)
    End Sub

    ' Templates: Fence Violation Notice (a violation letter) opens with Violation Letter
    ' ticked, and once renamed it can be saved.
    <Fact>
    Public Sub AViolationTemplate_ShowsItsUsage_AndARenameEnablesSave()
        Sta.Run(Sub()
                    Using f As New Caliber.frmTemplatesCE(), closing As Timer = Closer()
                        f.Show()
                        Dim tree = CType(Member(f, "tvMain"), DevExpress.XtraTreeList.TreeList)
                        Dim usage = tree.Nodes(0).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().First(Function(n) CStr(n.GetValue(0)) = "Violation Letters")
                        usage.Expanded = True
                        tree.FocusedNode = usage.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().First(Function(n) CStr(n.GetValue(0)) = "Fence Violation Notice")
                        Dim usages = CType(Member(f, "clstUsage"), DevExpress.XtraEditors.CheckedListBoxControl)
                        Assert.Equal({"Violation Letter"}, usages.CheckedIndices.Select(Function(i) usages.Items(i).Value.ToString()).ToArray())
                        CType(Member(f, "txtName"), Control).Text = "Fence Violation Notice 2"
                        Assert.True(CType(Member(f, "btnSave"), Control).Enabled)
                    End Using
                End Sub)
    End Sub

    ' Breakdown by Posting Code on WCH-0003's Assessments ledger ($175.00 owed) shows the
    ' breakdown, not "There are no outstanding charges".
    <Fact>
    Public Sub BreakdownByPostingCode_ShowsTheOwedCharges()
        Dim shown As Boolean = False, asked As Boolean = False, ticks As Integer = 0
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore.LoadStubs()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 1))
                    Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(3)
                    Caliber.Globals.gCore.CurrentUnitAccount.LoadUnit("")
                    Using host As New Form(), summary As New Caliber.frmUnitAccountTransactionAccounts(),
                          closing As Timer = Closer(Sub()
                                                        Dim b = Application.OpenForms.OfType(Of Caliber.frmShowPCBreakdown)().FirstOrDefault(Function(f) f.Visible)
                                                        If b IsNot Nothing Then shown = True : b.Close() : Return
                                                        Array.ForEach(Application.OpenForms.Cast(Of Form)().Where(Function(m) m.Visible AndAlso m.Modal AndAlso m.GetType().Assembly Is GetType(Form).Assembly).ToArray(), Sub(m) m.Close())
                                                        Dim d = Application.OpenForms.OfType(Of Caliber.frmTransactionAccount)().FirstOrDefault(Function(f) f.Visible)
                                                        If d Is Nothing Then Return
                                                        ticks += 1
                                                        If asked OrElse ticks > 60 Then d.Close() : Return
                                                        If Member(d, "SourceDT") Is Nothing OrElse CType(Member(d, "SourceDT"), DataTable).Rows.Count = 0 Then Return
                                                        asked = True
                                                        d.BeginInvoke(Sub() Click(d, "tsbBreakdownbyPC"))
                                                    End Sub)
                        host.Controls.Add(summary)
                        host.Show()
                        summary.SelectUnitAccount()
                        summary.OpenAccount(1)
                    End Using
                End Sub)
        Assert.True(shown)
    End Sub
    ' Pay Selected Invoices (the Invoice Viewer, filter Ready to Pay, GL-1002 ticked; Make Payments in Pending
    ' Invoice Payments) when GL-1002 is paid through Veltalix: the payment is saved as a Veltalix payment, not printed as a check.
    <Fact>
    Public Sub AVeltalixInvoicePayment_IsNotPrintedAsACheck()
        Caliber.Globals.gCore.LoadStubs()
        Sta.Run(Sub()
                    Caliber.Globals.gUserSettingsPath = IO.Path.GetTempPath()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), viewer As New Caliber.frmInvoiceViewer(),
                          answering As Timer = Closer(Sub()
                                                          For Each f In Application.OpenForms.OfType(Of Caliber.frmInvoicePayments)().Where(Function(d) d.Visible AndAlso d.Tag Is Nothing).ToArray()
                                                              f.Tag = "paying"
                                                              f.BeginInvoke(New Action(AddressOf f.btnMakePayments.PerformClick))
                                                          Next
                                                          AnswerModal()
                                                      End Sub)
                        tv.uAdmin = New Caliber.ucAdmin() With {.fTV = tv}
                        host.Controls.Add(tv.uAdmin)
                        host.Show()
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                        tv.LoadControl()
                        host.Controls.Add(viewer)
                        viewer.bbcboFilters.EditValue = "Ready to Pay"
                        viewer.bbRefresh.PerformClick()
                        Dim gl = viewer.dgMain.AllRows.Single(Function(r) CStr(CType(r.Tag, DataRow)("InvoiceNumber")) = "GL-1002")
                        CType(gl.Tag, DataRow)("PaymentTypeID") = CInt(AlmeVo.Enums.PaymentTypes.Veltalix) ' the invoice's payment type
                        viewer.dgMain.AllRows.ForEach(Sub(r) viewer.dgMain.SetCellValue(r, viewer.colCheck.Index, r Is gl))
                        viewer.bbPayInvoices.PerformClick()
                    End Using
                End Sub)
        Dim paid = mDB.Read("SELECT p.PaymentType, p.Printed, p.CheckNumber FROM Payments p JOIN AppliedPaymentsAP a ON a.PaymentID = p.PaymentID JOIN Invoices i ON i.InvoiceID = a.InvoiceID WHERE i.InvoiceNumber = ?", "GL-1002")
        Assert.Equal({"-9|False|0"}, paid.Rows.Cast(Of DataRow)().Select(Function(r) r(0) & "|" & r(1) & "|" & r(2)).ToArray())
    End Sub

    ' A dialog the payment run opens is answered as a user does: the date and print dialogs with their
    ' defaults, each message with OK.
    Private Shared Sub AnswerModal()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
            If TypeOf f Is SharedObjects.frmSelectDate Then
                CType(Member(f, "_btnSave"), Button).PerformClick()
            Else
                f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso {"OK", "Yes"}.Contains(b.Text.Replace("&", "")))?.PerformClick()
            End If
        Next
    End Sub

    ' Veltalix taken into the accepted AP payment types, then Veltalix pay automation
    ' switched on and off again in Management Company settings: the off switch takes Veltalix's type off.
    <Fact>
    Public Sub VeltalixAutomationSwitchedOff_TakesVeltalixOffTheAcceptedPaymentTypes()
        Sta.Run(Sub()
                    Using types As New Caliber.frmAcceptedAPPaymentTypes()
                        types.Show()
                        Dim list = CType(Member(types, "clbTypes"), CheckedListBox)
                        For i = 0 To list.Items.Count - 1
                            list.SetItemChecked(i, list.Items(i).ToString() = "Veltalix")
                        Next
                        Click(types, "btnOK")
                    End Using
                    Assert.Equal(512, Caliber.Globals.gMgmtCO.AcceptedPaymentTypes)
                    For Each allow In {True, False}
                        Using boxes = Closer(Sub() Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal).ToList().ForEach(Sub(d) d.Close())),
                              f As New Caliber.frmManagementCompanySettings()
                            f.Show()
                            Member(f, "chkEnableVeltalixPayAutomation").Checked = allow
                            Click(f, "btnSave")
                        End Using
                    Next
                    Assert.Equal(0, New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr).AcceptedPaymentTypes)
                End Sub)
    End Sub

    ' Output Queued Coupons (the coupon queue's output, into the chosen folder) for a coupon
    ' queued for WCH-0002 of Willow Creek HOA, whose coupons are Optimal's: the Optimal coupon list is
    ' written with its line.
    <Fact>
    Public Sub OutputQueuedCoupons_WritesTheOptimalCouponList()
        Dim er As String = "", folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "queued46-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Dim oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", folder)
        Try
            Assert.True(New CaliberData.ConnectionSettings With {.ConnectionString = mDB.Data.ConnectionString, .ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOnly}.Save(er), er)
            Dim queued As New BelteLin.QueuedCoupon With {.ClientID = 1, .UnitAccountID = 2, .TAcctID = 1, .Frequency = 1,
                                                          .StartDate = New Date(2026, 1, 1), .EndDate = New Date(2030, 12, 31), .Amount = 150D, .CouponDate = Today}
            Assert.True(queued.Save(er), er)
            Caliber.Globals.gCore.LoadStubs()
            Dim result = New BelteLin.OutputQueuedCoupons(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType).OutputCouponsFromQueue(folder, "", 3, Caliber.Globals.gCore.Clients).Result
            Assert.True(result.ReturnValue, result.ErrorMsg)
            Dim list = IO.Directory.GetFiles(folder, "Optimal_Coupons_*.csv", IO.SearchOption.AllDirectories).Single()
            ' The output flushes its list but leaves the file open; the collector closes it.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            Assert.Contains("WCH-0002", IO.File.ReadAllText(list))
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
            IO.Directory.Delete(folder, True)
        End Try
    End Sub
End Class
