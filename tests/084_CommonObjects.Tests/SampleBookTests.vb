Imports Common_Objects
Imports Xunit

' The sample book (db/sample-data.sql) read through the program's own objects: an association's
' chart of accounts, its bank accounts and its homeowners' accounts.
Public Class SampleBookTests
    Implements IClassFixture(Of LocalDatabase)

    Public Sub New(db As LocalDatabase)
        Globals.DT = db.Data
    End Sub

    ' As the chart of accounts form loads it: each row an Account, with its balance from the
    ' ledger (debits less credits), so the book's postings balance to zero.
    <Fact>
    Public Sub ChartOfAccounts_LoadsWithBalancesThatAgree()
        Dim ds As New DataSet, er As String = ""
        Assert.True(Globals.DT.SelectFill("EXEC LoadChartOfAccountsWithFY 1", "Accounts", ds, er), er)
        Dim accts = ds.Tables("Accounts").Rows.Cast(Of DataRow).Select(Function(r) New Account(r, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType)).ToList()
        Assert.Equal({"1000", "1010", "1200", "2000", "3000", "4000", "4100", "5000", "5100"}, accts.Select(Function(a) a.AccountNumber))
        Assert.Equal({"1000 250.00", "1200 225.00", "4000 -450.00", "4100 -25.00"},
                     accts.Where(Function(a) a.Balance <> 0).Select(Function(a) a.AccountNumber & " " & a.Balance.ToString("0.00", Globalization.CultureInfo.InvariantCulture)))
        Assert.Equal(0D, accts.Sum(Function(a) a.Balance))
        Assert.Equal({"4000", "4100", "5000", "5100"}, accts.Where(Function(a) a.IsIncomeExpense).Select(Function(a) a.AccountNumber))
    End Sub

    <Fact>
    Public Sub BankAccounts_AreTheOperatingAndReserveAccountsWithTheirBanks()
        Dim accts = CommonFunctions.GetClientBankAccounts(1, Globals.DT)
        Assert.Equal({"1000 False First Community Bank", "1010 True Coastal Savings Bank"},
                     accts.Select(Function(a) a.AccountNumber & " " & a.Reserve & " " & a.Bank.Name))
    End Sub

    ' Each home of the association and its current homeowner account, as the unit loads them.
    <Fact>
    Public Sub HomeownerAccounts_LoadWithTheirHomes()
        Dim homes = {1, 2, 3}.Select(Function(id) New Unit(id)).ToList()
        Assert.Equal({"1 12 Willow Ln WCH-0001 True", "1 14 Willow Ln WCH-0002 True", "1 16 Willow Ln WCH-0003 True"},
                     homes.Select(Function(u) u.ClientID & " " & u.Address1 & " " & u.CurrentUnitAccount.AccountNumber & " " & (u.CurrentUnitAccount.AccountType = UnitAccount.AccountTypes.Owner)))
    End Sub
End Class
