Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Ledger jobs through the program's own forms on the sample book, from the point behind
' the edition check: the GL viewer, a bank transfer, a new bank account.
Public Class GLViewerAndBankTransferTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gUserSettingsPath = IO.Path.GetTempPath()
    End Sub

    ' An account as the chart of accounts lists it (EXEC LoadChartOfAccountsWithFY, an Account for each row).
    Private Function Account(clientID As Integer, number As String) As Common_Objects.Account
        Dim row = mDB.Read("EXEC LoadChartOfAccountsWithFY ?", clientID).Rows.Cast(Of DataRow)().First(Function(r) CStr(r("AccountNumber")) = number)
        Dim a As New Common_Objects.Account(row, mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType)
        If CInt(row("BankID")) > 0 AndAlso a.IsBankLink Then a.LoadBank(CInt(row("BankID")))
        Return a
    End Function

    Private Function GLRows(sql As String) As String()
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill(sql, "G", ds, er), er)
        Return ds.Tables("G").Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))).ToArray()
    End Function

    ' Chart of accounts > View (frmGLViewer.LoadForm): the viewer opens and lists the homeowner
    ' receivables account's two payments (the cash-basis charges post no GL).
    <Fact>
    Public Sub GLViewer_ListsTheAccountsGLRows()
        Dim client As New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1)
        Sta.Run(Sub()
                    Using f As New Caliber.frmGLViewer()
                        f.LoadForm(Account(1, "1200"), client, False, Drawing.Point.Empty, New Drawing.Size(1000, 600))
                        Dim view As Object = CType(Member(f, "_dgMainGL"), ControlsLib.DJDataGridView).MainView
                        Dim shown = Enumerable.Range(0, CInt(view.RowCount)).Select(Function(i) String.Join("|", CType(view.Columns, IEnumerable).Cast(Of Object)().Where(Function(c) CBool(c.Visible)).Select(Function(c) CStr(view.GetRowCellDisplayText(i, CStr(c.FieldName)))))).ToArray()
                        Assert.Equal(2, shown.Length)
                        Assert.Contains("WCH-0001 Payment", shown(0))
                        Assert.Contains("WCH-0002 Payment", shown(1))
                    End Using
                End Sub)
    End Sub

    ' Chart of accounts > Bank Transfer (frmBankTransfer): from 1000 Operating Cash to 1020 Money
    ' Market (the other account at its bank), 125.50: a debit and a credit.
    <Fact>
    Public Sub BankTransfer_BetweenTwoAccountsAtOneBank_WritesTheGLRows()
        Sta.Run(Sub()
                    Using f As New Caliber.frmBankTransfer(1, Account(1, "1000")), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub() Answer()
                        f.Show()
                        Assert.Equal("1020 - Money Market", Member(f, "_cboAccounts").Text)
                        CType(Member(f, "_txtAmount"), Control).Text = "125.50"
                        Member(f, "_btnTransfer").PerformClick()
                    End Using
                End Sub)
        Assert.Equal({"1020 125.5 True", "1000 125.5 False"},
                     GLRows("SELECT a.AccountNumber, g.Amount, g.Debit FROM GeneralLedger g JOIN Accounts a ON a.AccountID = g.AccountID WHERE g.Description LIKE 'Transfer %' ORDER BY g.GLID"))
    End Sub

    ' Chart of accounts > New Account (frmAccount): the Bank Information group opens for the cash
    ' (Bank) type, which stands for bank accounts, and stays closed for an income account.
    <Fact>
    Public Sub NewAccount_OpensTheBankInformationForTheCashType()
        Sta.Run(Sub()
                    Using f As New Caliber.frmAccount(False, False, 1, True)
                        f.Show()
                        Dim types As Object = Member(f, "_cboAccountTypes")
                        Dim bank = CType(Member(f, "_GroupBox3"), Control)
                        types.SelectedItem = CType(types.Items, IEnumerable).Cast(Of Common_Objects.ListItem)().First(Function(i) i.Text = "Bank")
                        Assert.True(bank.Enabled)
                        types.SelectedItem = CType(types.Items, IEnumerable).Cast(Of Common_Objects.ListItem)().First(Function(i) i.Text = "Income")
                        Assert.False(bank.Enabled)
                    End Using
                End Sub)
    End Sub
End Class
