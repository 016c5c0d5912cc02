Imports System.Reflection
Imports Xunit

' Receivables and billing on the sample book, through the program's own forms and classes,
' behind the edition check: association 1 'Willow Creek HOA' (homes WCH-0001..0003, accounts 1-3),
' association 2 'Harbor View Rentals'.
Public Class ReceivablesRunTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        DataImport.Globals.DT = mDB.Data
        ' The delinquency classes open the connection the program saved (the login form saves it) when they first load.
        Dim er As String = "", oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "receivables-" & Guid.NewGuid().ToString("N"))).FullName)
        Assert.True(New CaliberData.ConnectionSettings With {.ConnectionString = mDB.Data.ConnectionString, .ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOnly}.Save(er), er)
        Dim first As New Delinquency.InterestProcess(0)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1})
    End Sub

    Private Function Scalar(sql As String) As Object
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill(sql, "S", ds, er), er)
        Return ds.Tables("S").Rows(0)(0)
    End Function

    ' Statement layouts (FrmStatementLayout, Print Test Statement): the test page, made with no
    ' statement data, is written as a PDF to the user's statements folder.
    <Fact>
    Public Sub StatementLayout_PrintsATestStatement()
        Dim folder As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Statements"
        Dim before As Integer = If(IO.Directory.Exists(folder), IO.Directory.GetFiles(folder, "statement*.pdf").Length, 0)
        Sta.Run(Sub()
                    Using f As New Caliber.FrmStatementLayout()
                        Invoke(f, "btnTest_Click")
                    End Using
                End Sub)
        Assert.Equal(before + 1, IO.Directory.GetFiles(folder, "statement*.pdf").Length)
    End Sub

    ' Coupons (frmRunCoupons): both associations of the sample book have coupon settings and a
    ' billing record, and are listed.
    <Fact>
    Public Sub RunCoupons_ListsBothAssociations()
        Assert.True(mDB.Data.SetSetting("Ticket69499_LoadFullClient", "false"))
        Caliber.Globals.gCore.LoadStubs()
        Sta.Run(Sub()
                    Using f As New Caliber.frmRunCoupons()
                        f.LoadTreeView()
                        Dim tree = CType(Member(f, "_tvMain"), DevExpress.XtraTreeList.TreeList)
                        Dim clients = tree.GetNodeList().Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().Where(Function(n) TypeOf n.Tag Is SharedObjects.ComboObj)
                        Assert.Equal({1, 2}, clients.Select(Function(n) CType(n.Tag, SharedObjects.ComboObj).ID).OrderBy(Function(i) i).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Next dues (frmNextDuesOptions, this client): every account of the association gets the dues
    ' charged in the chosen window.
    <Fact>
    Public Sub NextDues_ForTheClient_UpdatesEachOfItsAccounts()
        Sta.Run(Sub()
                    Using f As New Caliber.frmNextDuesOptions(Caliber.frmNextDuesOptions.DuesOptions.ThisClient, 0)
                        CType(Member(f, "_dpStart"), Object).Value = New Date(2026, 1, 1)
                        CType(Member(f, "_dpEnd"), Object).Value = New Date(2026, 1, 31)
                        Invoke(f, "btnUpdate_Click")
                    End Using
                End Sub)
        Assert.Equal("150.00|150.00|175.00", CStr(Scalar("SELECT string_agg(round(NextDuesAmount, 2)::text, '|' ORDER BY UnitAccountID) FROM UnitAccounts WHERE ClientID = 1")))
    End Sub

    ' Coupon books of a new owner (CouponPrinting): a per-unit billing record of the home is billed
    ' at the home's billing value, rounded as the record says.
    <Fact>
    Public Sub NewOwnerCoupons_BillAPerUnitRecordAtTheHomesValue()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("UPDATE Units SET BillingValue = 2.5 WHERE UnitID = 2; UPDATE BillingRecords SET CalcType = -3, Amount = 61, Rounding = 1 WHERE BillingRecordID = 1", er), er)
        Dim coupons As New ArrayList, first As Date, last As Date
        Assert.True(New BelteLin.CouponPrinting().GetCouponsObjectsOrig(2, 1, New Date(2026, 1, 1), New Date(2026, 12, 31), first, last, coupons, False, er), er)
        Assert.NotEmpty(coupons)
        Assert.All(coupons.Cast(Of BelteLin.CouponObject)(), Sub(c) Assert.Equal(153D, c.Amount))
    End Sub

    ' Interest (frmMain, Run Interest Process): once the payments are applied (the payment
    ' application run), the sample process of Willow Creek charges interest on the two homes whose
    ' January assessment is not paid in full (WCH-0002, WCH-0003).
    <Fact>
    Public Sub InterestRun_ChargesTheTwoHomesThatOwe()
        Dim ds As New DataSet, er As String = "", applied As Integer
        Assert.True(New BelteLin.ARAutomation(SharedObjects.Globals.gUsr).RunAutoApplicationOfPaymentsBatched(1, New Date(2000, 1, 1), applied, 0, False, mDB.Data.ConnectionString,
                                                                                                           mDB.Data.URL, mDB.Data.ConnectionType, True, er), er)
        Dim processes As New ArrayList From {New Delinquency.InterestProcess(CInt(Scalar("SELECT ProcessID FROM InterestProcesses WHERE ClientID = 1")))}
        Assert.True(New Caliber.DelinquencyProcessing(SharedObjects.Globals.gUsr).RunInterestProcess(processes, ds, New Date(2026, 3, 2), True, New Date(2000, 1, 1),
                                                                                                    True, False, Nothing, New List(Of Integer) From {1}, er), er)
        Assert.Equal({"WCH-0002", "WCH-0003"}, ds.Tables("Interest").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("AccountNumber"))).Distinct().OrderBy(Function(x) x).ToArray())
    End Sub

    ' Outgoing ACH (frmMain, ACH > Generate ACH File > Outgoing, First Community Bank chosen): the vendor payments by ACH
    ' from the operating cash of the bank's associations are offered under their association (Willow Creek HOA: Greenway
    ' Landscaping); the file of the payments ticked (ACHFileGeneration.BuildOutgoingNachaFile, as the main window's worker
    ' runs it) credits each vendor's bank account under the entered description.
    <Fact>
    Public Sub OutgoingACH_OffersTheBanksPayments_AndItsFileCreditsEachVendorsAccount()
        Dim offered As String = "", bank As Common_Objects.Bank = Nothing, items As New DataSet
        Sta.Run(Sub()
                    Using main As New Caliber.frmMain(), answer As New Windows.Forms.Timer With {.Interval = 200, .Enabled = True}
                        AddHandler answer.Tick, Sub()
                                                    For Each f In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Where(Function(x) x.Visible AndAlso x.Modal AndAlso x.Tag Is Nothing).ToArray()
                                                        f.Tag = "answered"
                                                        If TypeOf f Is Caliber.frmBankSelector Then
                                                            Dim banks = f.Controls.OfType(Of Windows.Forms.ListBox)().Single()
                                                            banks.SelectedItem = banks.Items.Cast(Of Common_Objects.Bank)().Single(Function(b) b.BankID = 1)
                                                            bank = CType(f, Caliber.frmBankSelector).CurBank
                                                            f.DialogResult = Windows.Forms.DialogResult.OK
                                                        ElseIf TypeOf f Is SharedObjects.frmPaymentACHOptions Then
                                                            f.DialogResult = Windows.Forms.DialogResult.OK
                                                        ElseIf TypeOf f Is Caliber.frmClientAndpaymentSelect Then
                                                            Dim tree = CType(Member(f, "_tvMain"), DevExpress.XtraTreeList.TreeList)
                                                            Dim client = tree.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().Single(Function(n) CStr(n.GetValue(0)) = "Willow Creek HOA")
                                                            offered = CStr(Assert.Single(client.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)()).GetValue(0))
                                                            For Each payment In tree.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().SelectMany(Function(n) n.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)())
                                                                payment.Checked = True
                                                            Next
                                                            Click(f, "btnOK")
                                                            Dim ticked = CType(f, Caliber.frmClientAndpaymentSelect).SelectedRows.Cast(Of DataRow)().ToList()
                                                            items.Tables.Add(ticked.First().Table.Clone())
                                                            ticked.ForEach(Sub(r) items.Tables(0).Rows.Add(r.ItemArray))
                                                        ElseIf f.GetType().Name = "DialogForm" Then
                                                            f.DialogResult = Windows.Forms.DialogResult.Cancel ' the save dialog: the file is written below
                                                        ElseIf f.AcceptButton IsNot Nothing Then
                                                            f.AcceptButton.PerformClick()
                                                        End If
                                                    Next
                                                End Sub
                        Click(main, "mniOutgoingACH")
                    End Using
                End Sub)
        Assert.StartsWith("Greenway Landscaping", offered)
        Dim er As String = "", file As String = IO.Path.Combine(IO.Path.GetTempPath(), "nacha-" & Guid.NewGuid().ToString("N") & ".txt")
        Assert.True(New BelteLin.ACHFileGeneration(bank.UnbalancedACH, mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType).BuildOutgoingNachaFile(er, file, items, bank, "VENDORPAY", New Date(2026, 3, 5),
                                                                                     mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, ""), er)
        Dim lines = IO.File.ReadAllLines(file)
        Assert.Equal({"622123000848000777222        0000027500", "622123000848000777111        0000045000"}, lines.Where(Function(l) l.StartsWith("622")).Select(Function(l) l.Substring(0, 39)).ToArray())
        Assert.All(lines.Where(Function(l) l.StartsWith("5")), Sub(l) Assert.Equal("VENDORPAY ", l.Substring(53, 10)))
    End Sub

    ' Delinquency (frmMain, Run Delinquency Process): once the payments are applied, the sample
    ' process of Willow Creek finds the two homes that owe (WCH-0002, WCH-0003), each at its first
    ' stage.
    <Fact>
    Public Sub DelinquencyRun_FindsTheTwoHomesThatOwe()
        Caliber.Globals.gCore.LoadStubs()
        Dim stages As New ArrayList
        Dim ds As New DataSet, er As String = "", applied As Integer
        Assert.True(New BelteLin.ARAutomation(SharedObjects.Globals.gUsr).RunAutoApplicationOfPaymentsBatched(1, New Date(2000, 1, 1), applied, 0, False, mDB.Data.ConnectionString,
                                                                                                           mDB.Data.URL, mDB.Data.ConnectionType, True, er), er)
        Assert.True(mDB.Data.SelectFill("SELECT StageID FROM DelinquencyStages", "S", ds, er), er)
        For Each r As DataRow In ds.Tables("S").Rows : stages.Add(CInt(r(0))) : Next
        Dim list As New ArrayList
        Assert.True(New Caliber.DelinquencyProcessing(SharedObjects.Globals.gUsr).RunDelinquencyProcess(New ArrayList From {1}, stages, ds, New Date(2026, 3, 1), New Date(2026, 3, 1), list, False,
                                                                                                        AlmeVo.Enums.DelinquencyListSortTypes.accountnumber, True, False, New List(Of Integer) From {1, 2}, False, er), er)
        Dim units = list.Cast(Of Delinquency.ClientDelinquencyUnits)().SelectMany(Function(c) c.Cast(Of Delinquency.DelinquencyUnitItems)())
        Assert.Equal({2, 3}, units.Select(Function(u) u.UnitAccountID).OrderBy(Function(i) i).ToArray())
        Assert.All(units, Sub(u) Assert.Equal("Reminder", Assert.Single(u.NewDelinquencyItems.Cast(Of Delinquency.DelinquencyUnit)()).StageName))
    End Sub
End Class
