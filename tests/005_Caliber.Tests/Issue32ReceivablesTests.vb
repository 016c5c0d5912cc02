Imports System.Reflection
Imports Xunit

' Receivables and billing (issue 32) on the sample book, through the program's own forms and classes,
' behind the edition check: association 1 'Willow Creek HOA' (homes WCH-0001..0003, accounts 1-3),
' association 2 'Harbor View Rentals'.
Public Class Issue32ReceivablesTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        DataImport.Globals.DT = mDB.Data
        GetType(Delinquency.Delinquency).Assembly.GetType("Delinquency.Globals").GetField("_mDT", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, mDB.Data)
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

    Private Shared Function Member(o As Object, name As String) As Object
        Return o.GetType().GetField(name, Any).GetValue(o)
    End Function

    Private Shared Function Invoke(o As Object, name As String, ParamArray args As Object()) As Object
        Return o.GetType().GetMethod(name, Any).Invoke(o, args)
    End Function

    ' Billing entry (frmBilling): a charge entered for two homes, once their association is picked
    ' (which loads its owners, codes and accounts), is posted to both homes' ledgers, in a batch of
    ' its own (the batch number the posting asks for first; refused, it shows a message box).
    <Fact>
    Public Sub BillingEntry_OfTwoHomes_PostsACharge()
        Dim batch As Integer, er As String = ""
        Assert.True(BelteLin.Globals.GetNextBatchID(5, "Billing", Now, "", mDB.Data, batch, er), "no batch number: " & er)
        Caliber.Globals.gCore.LoadStubs()
        Sta.Run(AddressOf PostTwoHomes)
        Assert.Equal(2L, CLng(Scalar("SELECT count(*) FROM ARTransactions WHERE Description = 'Pool key' AND Amount = 40 AND UnitAccountID IN (2, 3)")))
    End Sub

    Private Sub PostTwoHomes()
        Using f As New Caliber.frmBilling(False, 600, 900, 0, 0)
            Invoke(f, "BuildSource")
            Dim args As Object() = {1, ""}
            Assert.True(CBool(Invoke(f, "LoadClientChildren", args)), CStr(args(1)))
            Dim master = CType(Member(f, "mDSClients"), DataSet).Tables("Master")
            For Each account In {2, 3}
                Dim r = master.NewRow()
                r("Client Name") = 1 : r("Account #") = account : r("Transaction Account") = 2 : r("Posting Code") = 2
                r("Posting Date") = New Date(2026, 2, 10) : r("Description") = "Pool key" : r("Amount") = 40D
                master.Rows.Add(r)
            Next
            Invoke(f, "PostEntriesGroupedThreaded")
        End Using
    End Sub

    ' Statement layouts (FrmStatementLayout, Print Test Statement): the test page, made with no
    ' statement data, is written as a PDF to the user's statements folder.
    <Fact>
    Public Sub StatementLayout_PrintsATestStatement()
        Dim folder As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Statements"
        Dim before As Integer = If(IO.Directory.Exists(folder), IO.Directory.GetFiles(folder, "statement*.pdf").Length, 0)
        Sta.Run(Sub()
                    Using f As New Caliber.FrmStatementLayout()
                        Invoke(f, "btnTest_Click", Nothing, EventArgs.Empty)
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

    ' Homeowner ACH (frmMain, Generate ACH File): an association made active by its own Save is
    ' offered with its drafting homes in the client and account picker of its bank.
    <Fact>
    Public Sub HomeownerACH_OffersTheActiveAssociation()
        Caliber.Globals.gCore.LoadStubs()
        Dim client = Caliber.Globals.gCore.Clients.GetClientFromID(1)
        Dim er As String = ""
        Assert.True(client.LoadFull(er), er)
        client.IsActive = True
        Sta.Run(Sub() Assert.True(client.Save(er), er))
        Dim ds As New DataSet
        Assert.True(mDB.Data.SelectFill("EXEC GetACHClientsPerBank 1", "Clients", ds, er), er)
        Assert.True(mDB.Data.SelectFill("EXEC GetACHUnitPaymentPlansByBank 1", "PPUnits", ds, er), er)
        Sta.Run(Sub()
                    Using f As New Caliber.frmClientAndUnitAccountSelect(mDB.Data, 1, ds, "R", True)
                        Dim tree = CType(Member(f, "_tvMain"), DevExpress.XtraTreeList.TreeList)
                        Assert.Equal({"Willow Creek HOA"}, tree.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().Select(Function(n) CStr(n.GetValue(0))).ToArray())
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
                        Invoke(f, "RunUpdateForClient", 1)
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

    ' Outgoing ACH (frmMain, AP > outgoing ACH file): the vendor payments by ACH from the operating
    ' cash of each association (their PaymentGLAccountID, as SavePayment keeps it) are offered under
    ' their association for the bank's file.
    <Fact>
    Public Sub OutgoingACH_OffersThePaymentFromTheBanksAccount()
        Dim er As String = ""
        Dim mds As New DataSet
        Assert.True(mDB.Data.SelectFill("EXEC GetOutgoingACHClientsPerBank 1, " & AlmeVo.xNullFunctions.dNull(New Date(2026, 3, 31), 1), "Clients", mds, er), er)
        Assert.True(mDB.Data.SelectFill("EXEC GetOutgoingACHClientItemsPerBank 1, " & AlmeVo.xNullFunctions.dNull(New Date(2026, 3, 31), 1), "Items", mds, er), er)
        Sta.Run(Sub()
                    Using f As New Caliber.frmClientAndpaymentSelect(mds)
                        Dim tree = CType(Member(f, "_tvMain"), DevExpress.XtraTreeList.TreeList)
                        Dim client = tree.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().Single(Function(n) CStr(n.GetValue(0)) = "Willow Creek HOA")
                        Assert.StartsWith("Greenway Landscaping", CStr(Assert.Single(client.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)()).GetValue(0)))
                    End Using
                End Sub)
    End Sub

    ' Outgoing ACH file (frmMain's worker, BuildOutgoingNachaFile): the two vendor payments of First
    ' Community Bank's associations become credits to each vendor's bank account, under the entered
    ' description.
    <Fact>
    Public Sub OutgoingACHFile_CreditsEachVendorsAccount()
        Dim er As String = "", bank As Common_Objects.Bank = Nothing
        Dim ds As New DataSet
        Assert.True(mDB.Data.SelectFill("EXEC LoadBanks", "B", ds, er), er)
        bank = New Common_Objects.Bank(ds.Tables("B").Select("BankID = 1").Single())
        Assert.True(mDB.Data.SelectFill("EXEC GetOutgoingACHClientItemsPerBank 1, " & AlmeVo.xNullFunctions.dNull(New Date(2026, 3, 31), 1), "Items", ds, er), er)
        Dim items As New DataSet
        items.Tables.Add(ds.Tables("Items").Copy())
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "nacha-" & Guid.NewGuid().ToString("N") & ".txt")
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
