Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Issue 43's ledger jobs through the program's own forms on the sample book, from the point behind
' the edition check: the GL viewer, a bank transfer, a new bank account, a journal entry batch.
Public Class Issue43LedgerTests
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

    Private Shared Function Member(o As Object, name As String) As Object
        Return o.GetType().GetField(name, Any)?.GetValue(o)
    End Function

    ' A message box or dialog the job opens: OK or Yes, as a user answers it.
    Private Shared Sub Answer()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
            f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso {"OK", "Yes"}.Contains(b.Text.Replace("&", "")))?.PerformClick()
        Next
    End Sub

    ' An account as the chart of accounts lists it (EXEC LoadChartOfAccountsWithFY, an Account for each row).
    Private Function Account(clientID As Integer, number As String) As Common_Objects.Account
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill("EXEC LoadChartOfAccountsWithFY " & clientID, "Accounts", ds, er), er)
        Dim row = ds.Tables("Accounts").Select("AccountNumber = '" & number & "'")(0)
        Dim a As New Common_Objects.Account(row, mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType)
        If CInt(row("BankID")) > 0 AndAlso a.IsBankLink Then a.LoadBank(CInt(row("BankID")))
        Return a
    End Function

    Private Function GLRows(sql As String) As String()
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill(sql, "G", ds, er), er)
        Return ds.Tables("G").Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))).ToArray()
    End Function

    ' Chart of accounts > View (frmGLViewer.LoadForm): the viewer opens and lists the assessment
    ' income account's three charges.
    <Fact>
    Public Sub GLViewer_ListsTheAccountsGLRows()
        Dim client As New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1)
        Sta.Run(Sub()
                    Using f As New Caliber.frmGLViewer()
                        f.LoadForm(Account(1, "4000"), client, False, Drawing.Point.Empty, New Drawing.Size(1000, 600))
                        Dim view As Object = CType(Member(f, "_dgMainGL"), ControlsLib.DJDataGridView).MainView
                        Dim shown = Enumerable.Range(0, CInt(view.RowCount)).Select(Function(i) String.Join("|", CType(view.Columns, IEnumerable).Cast(Of Object)().Where(Function(c) CBool(c.Visible)).Select(Function(c) CStr(view.GetRowCellDisplayText(i, CStr(c.FieldName)))))).ToArray()
                        Assert.Equal(3, shown.Length)
                        Assert.Contains("WCH-0001 Quarterly Assessment", shown(0))
                        Assert.Contains("WCH-0003 Quarterly Assessment", shown(2))
                    End Using
                End Sub)
    End Sub

    ' Chart of accounts > Bank Transfer (frmBankTransfer): from 1000 Operating Cash to 1020 Money
    ' Market (the other account at its bank), 400.00 and then 125.50, each a debit and a credit.
    <Fact>
    Public Sub BankTransfer_BetweenTwoAccountsAtOneBank_WritesTheGLRows()
        For Each amount In {"400.00", "125.50"}
            Sta.Run(Sub()
                        Using f As New Caliber.frmBankTransfer(1, Account(1, "1000")), answerer As New Timer With {.Interval = 300, .Enabled = True}
                            AddHandler answerer.Tick, Sub() Answer()
                            f.Show()
                            Assert.Equal("1020 - Money Market", Member(f, "_cboAccounts").Text)
                            CType(Member(f, "_txtAmount"), Control).Text = amount
                            Member(f, "_btnTransfer").PerformClick()
                        End Using
                    End Sub)
        Next
        Assert.Equal({"1020 400 True", "1000 400 False", "1020 125.5 True", "1000 125.5 False"},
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

    ' Enter Journal Entry Batch (frmMultiJEs): the grid's row offers the active clients, and a batch
    ' of two balanced entries, one for Willow Creek HOA and one for Harbor View Rentals, posts both.
    <Fact>
    Public Sub JournalEntryBatch_OffersTheClients_AndPostsAnEntryForEach()
        Sta.Run(Sub()
                    Using f As New Caliber.frmMultiJEs(), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub() Answer()
                        f.Show()
                        Application.DoEvents()
                        Dim grid = CType(Member(f, "_dgMain"), DataGridView)
                        Dim clients = CType(grid.Rows(grid.NewRowIndex).Cells(0), DataGridViewComboBoxCell).Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToArray()
                        Assert.Equal({"Harbor View Rentals", "Lakeside Corporate", "Willow Creek HOA"}, clients)
                        grid.Rows.Insert(0, "Willow Creek HOA", "WCH", "1000 - Operating Cash", "60", Nothing, "Batch WCH", "1 - Operating")
                        grid.Rows.Insert(1, "Willow Creek HOA", "WCH", "5000 - Landscaping", Nothing, "60", "Batch WCH", "1 - Operating")
                        grid.Rows.Insert(2, "Harbor View Rentals", "HVR", "1000 - Operating Cash", "80", Nothing, "Batch HVR", "1 - Operating")
                        grid.Rows.Insert(3, "Harbor View Rentals", "HVR", "5200 - Repairs and Maintenance", Nothing, "80", "Batch HVR", "1 - Operating")
                        Member(f, "_btnSave").PerformClick()
                    End Using
                End Sub)
        Assert.Equal({"1 1000 60 True", "1 5000 60 False", "2 1000 80 True", "2 5200 80 False"},
                     GLRows("SELECT g.ClientID, a.AccountNumber, g.Amount, g.Debit FROM GeneralLedger g JOIN Accounts a ON a.AccountID = g.AccountID WHERE g.Description LIKE 'Batch %' ORDER BY g.GLID"))
    End Sub
End Class
