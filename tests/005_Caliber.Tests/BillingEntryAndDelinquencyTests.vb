Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Receivables jobs on the sample book, through the program's own forms and classes, behind the
' edition check: association 1 'Willow Creek HOA' (homes WCH-0001..0003, accounts 1-3; WCH-0001 has paid what it owes).
Public Class BillingEntryAndDelinquencyTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        GetType(Delinquency.Delinquency).Assembly.GetType("Delinquency.Globals").GetField("_mDT", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, mDB.Data)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        SharedObjects.Globals.CCSettings = New SharedObjects.ClientClosingSettings
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    Private Function Scalar(sql As String) As Object
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill(sql, "S", ds, er), er)
        Return ds.Tables("S").Rows(0)(0)
    End Function

    ' Billing Entry (frmBilling): the association typed into the new row's Client Name cell is taken as from the
    ' lookup's drop-down (its CloseUp), which fills the row's client code and the association's default transaction account.
    <Fact>
    Public Sub BillingEntry_ClientTypedIntoTheNewRow_FillsItsCodeAndAccount()
        Sta.Run(Sub()
                    Using f As New Caliber.frmBilling(False, 600, 900, 0, 0)
                        f.Show()
                        Application.DoEvents()
                        Dim grid = CType(f.Controls.Find("dgMain", True)(0), DevExpress.XtraGrid.GridControl)
                        Dim view = CType(grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                        Dim g = grid.Controls.OfType(Of DataGridView)().First()
                        g.CurrentCell = g.Rows(g.RowCount - 1).Cells(view.Columns("Client Name").VisibleIndex)
                        g.BeginEdit(True)
                        g.EditingControl.Text = "Willow Creek HOA"
                        g.EndEdit()
                        Dim row = CType(view.GetRow(view.FocusedRowHandle), DataRowView)
                        Assert.Equal(1, CInt(row("Client Code")))
                        Assert.True(CInt(row("Transaction Account")) > 0)
                    End Using
                End Sub)
    End Sub

    ' Billing Entry (frmBilling, Post): a row of the payment code PMT (150.00) for each of WCH-0002 and WCH-0003 is
    ' stored as a payment, below zero, so what each home owes falls.
    <Fact>
    Public Sub BillingEntry_PaymentRows_AreStoredAsPayments()
        Sta.Run(Sub()
                    Using f As New Caliber.frmBilling(False, 600, 900, 0, 0), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub() Answer()
                        f.Show()
                        Dim grid = CType(f.Controls.Find("dgMain", True)(0), DevExpress.XtraGrid.GridControl)
                        Dim view = CType(grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                        Dim g = grid.Controls.OfType(Of DataGridView)().First()
                        For Each home In {"2", "3"}
                            g.CurrentCell = g.Rows(g.RowCount - 1).Cells(view.Columns("Client Name").VisibleIndex)
                            g.BeginEdit(True)
                            g.EditingControl.Text = "Willow Creek HOA"
                            g.EndEdit()
                            Application.DoEvents()
                            Dim row = CType(view.GetRow(view.FocusedRowHandle), DataRowView)
                            row("Account #") = home : row("Posting Code") = "3" : row("Cost Center") = "1" : row("Posting Date") = #3/2/2026# : row("Amount") = 150D : row.EndEdit()
                        Next
                        Click(f, "btnPost")
                    End Using
                End Sub)
        Assert.Equal({-150D, -150D}, mDB.Read("SELECT Amount FROM ARTransactions WHERE PostingCodeID = 3 AND PostingDate = ? ORDER BY UnitAccountID", #3/2/2026#).Rows.Cast(Of DataRow)().Select(Function(r) CDec(r(0))).ToArray())
    End Sub

    ' Delinquency (Run Delinquency Process, "Run Auto-Application of Payments ... Prior" ticked): the payments are applied
    ' first, so only the two homes that owe (WCH-0002, WCH-0003) are found, not WCH-0001, which has paid.
    <Fact>
    Public Sub DelinquencyRun_WithAutoApplication_LeavesOutTheHomeThatPaid()
        Dim ds As New DataSet, er As String = "", stages As New ArrayList, list As New ArrayList
        Assert.True(mDB.Data.SelectFill("SELECT StageID FROM DelinquencyStages", "S", ds, er), er)
        For Each r As DataRow In ds.Tables("S").Rows : stages.Add(CInt(r(0))) : Next
        Assert.True(New Caliber.DelinquencyProcessing(SharedObjects.Globals.gUsr).RunDelinquencyProcess(New ArrayList From {1}, stages, ds, New Date(2026, 3, 1), New Date(2026, 3, 1), list, True,
                                                                                                        AlmeVo.Enums.DelinquencyListSortTypes.accountnumber, True, False, New List(Of Integer) From {1, 2}, False, er), er)
        Dim units = list.Cast(Of Delinquency.ClientDelinquencyUnits)().SelectMany(Function(c) c.Cast(Of Delinquency.DelinquencyUnitItems)())
        Assert.Equal({2, 3}, units.Select(Function(u) u.UnitAccountID).OrderBy(Function(i) i).ToArray())
    End Sub

    ' Validation file (the worker of Create Validation File, 10-digit option, the bank's default layout): a line for
    ' each home and one more for each of its transaction accounts.
    <Fact>
    Public Sub ValidationFile_TenDigit_WritesTheTransactionAccountLines()
        Dim banks As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill("SELECT * FROM Banks WHERE BankID = 1", "B", banks, er), er)
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".txt"), stopPath As String = ""
        Dim clients As New ArrayList From {New SharedObjects.ComboObj(1, "Willow Creek HOA")}
        Assert.True(New Caliber.LockboxValidation().OutputValidation(er, New Common_Objects.Bank(banks.Tables("B").Rows(0)), path, stopPath, False, True, False, False,
                                                                     AlmeVo.Enums.LockboxOutputTypes.CABBank, False, clients, False, True, True, Nothing), er)
        Dim lines = IO.File.ReadAllLines(path)
        Assert.Contains(lines, Function(l) l.Contains("WCH-0002-01"))
        Assert.Contains(lines, Function(l) l.Contains("WCH-0002-02"))
    End Sub

    ' Validation file options (frmValidationOptions), Association Capital Bank's layout: Continue gives the 10-digit
    ' account numbers, the one kind that layout offers.
    <Fact>
    Public Sub ValidationOptions_AssociationCapitalBank_GivesTenDigitNumbers()
        Sta.Run(Sub()
                    Using f As New Caliber.frmValidationOptions(False, AlmeVo.Enums.LockboxOutputTypes.AssociationCapitalBank, 0, False)
                        f.Show()
                        Sta.Click(f, "btnSave")
                        Assert.True(f.IncludeTenDigit)
                        Assert.False(f.IncludeNineDigit)
                    End Using
                End Sub)
    End Sub

    ' Deposit entry's auto-application (ARAutomation.RunAutoApplicationOfPaymentsByPaymentID, as frmDepositEntry runs it
    ' for the payments it posted): applying WCH-0001's open payment moves it off its receivable and leaves the cash
    ' the deposit raised as it was.
    <Fact>
    Public Sub DepositApplication_LeavesOperatingCashAsDeposited()
        Dim cash = Function() CDec(Scalar("SELECT COALESCE(sum(CASE WHEN Debit THEN Amount ELSE -Amount END), 0) FROM GeneralLedger WHERE AccountID = 1"))
        Dim before = cash(), er As String = "", applied As Integer
        Dim payment = CInt(Scalar("SELECT ARTransactionID FROM LoadUnitAccountPayments(1)"))
        Assert.True(New BelteLin.ARAutomation(SharedObjects.Globals.gUsr).RunAutoApplicationOfPaymentsByPaymentID(1, New ArrayList From {payment}, New Date(2000, 1, 1), applied, Nothing, mDB.Data, True, er), er)
        Assert.True(CLng(Scalar("SELECT count(*) FROM AppliedPayments a JOIN ARTransactions t ON t.ARTransactionID = a.ARTransPaymentID WHERE t.UnitAccountID = 1")) > 0)
        Assert.Equal(before, cash())
    End Sub
    ' Create Coupons (frmRunCoupons -> ClientCouponOutput, the association's Optimal outsourcing coupons): each home's coupon
    ' carries its own charge of the quarterly assessment (150.00), not the other homes' as well.
    <Fact>
    Public Sub CreateCoupons_Outsourcing_EachHomeOwesItsOwnCharge()
        Dim er As String = ""
        Dim home As String = IO.Path.Combine(IO.Path.GetTempPath(), "coupon48-" & Guid.NewGuid().ToString("N"))
        Dim oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        IO.Directory.CreateDirectory(home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home)
        Try
            Assert.True(New CaliberData.ConnectionSettings With {.ConnectionString = mDB.Data.ConnectionString,
                                                                 .ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOnly}.Save(er), er)
            Dim ds As New DataSet
            Assert.True(mDB.Data.SelectFill("EXEC [GetCouponEligibleClients] 1", "Clients", ds, er), er)
            Assert.True(mDB.Data.SelectFill("EXEC [GetCouponEligibleBillingRecords]", "BR", ds, er), er)
            Dim client As DataRow = ds.Tables("Clients").Select("ClientID = 1").Single()
            Dim records As New ArrayList(ds.Tables("BR").Select("ClientID = 1").Select(Function(r) New SharedObjects.ClientBillingRecord(r, client, 1)).ToList())
            Dim path = IO.Path.Combine(home, "coupons.csv")
            Using sw As New IO.StreamWriter(path)
                Dim result = New BelteLin.ClientCouponOutput(1, records, mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, False, Today, Today, 3).OutputFile("", home, "", sw, True, Today, False).Result
                Assert.True(result.Item1, result.Item2)
            End Using
            Dim lines = IO.File.ReadAllLines(path).Where(Function(l) l.Contains("WCH-000")).ToArray()
            Assert.Equal(3, lines.Length)
            Assert.All(lines, Sub(l) Assert.Contains("150", l))
            Assert.DoesNotContain(lines, Function(l) l.Contains("450"))
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
            IO.Directory.Delete(home, True)
        End Try
    End Sub
End Class
