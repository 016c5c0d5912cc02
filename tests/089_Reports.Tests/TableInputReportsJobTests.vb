Imports System.Globalization
Imports System.Threading
Imports Common_Objects.ViewerSettings
Imports SharedObjects
Imports Xunit

' The reports that send their choices (cost centers, statuses, clients, banks) as table inputs, each run on the
' local database's sample book through its own class as frmReports_WinForms creates it, behind the edition check.
Public Class TableInputReportsJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mCP As CaliberData.ConnectionParameters

    Public Sub New(db As LocalDatabase)
        mDB = db
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Reports.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        mCP = New CaliberData.ConnectionParameters(db.Data.ConnectionString, db.Data.URL, db.Data.ConnectionType, SharedObjects.Globals.gUsr)
    End Sub

    Private Shared Function Run(report As CommonClasses.ReportBase) As String
        Dim er As String = ""
        Assert.True(report.RunReport(er), er)
        Return report.mHTML
    End Function

    ' Budget planning, Operating cost center: the approved 2026 budget, its actuals through November (none: the cash-basis
    ' association's payments are not applied yet) and the projection (those plus December's budget) beside the proposed
    ' 2027 budget A with its line note; income less expense nets.
    <Fact>
    Public Sub BudgetPlanning_ShowsTheYearsBudgetActualsProjectionAndProposal()
        Dim er As String = "", proposedA As Integer
        Assert.True(mDB.Data.SelectScalarInteger("SELECT BudgetID FROM Budgets WHERE ClientID = 1 AND Year = 2027", proposedA, er), er)
        Dim html = Run(New Reports.BudgetLPlanningReportCC(mCP, 1, "Willow Creek HOA", "Budget Planning Report", #1/1/2026#, #12/31/2026#,
                                                            #11/30/2026 11:59:59 PM#, New ArrayList From {New ComboObj(1, "1 - Operating")}, proposedA, -1, True, 2023))
        Assert.Contains("Budget Planning Report - Operating", html)
        Assert.Contains("2027 Budget A Proposed", html)
        Assert.Contains("<td>4000 - Assessment Income</td>" & vbLf & "<td align=""right"">$1,800.00</td><td align=""right"">$0.00</td><td align=""right"">$150.00</td><td align=""right"">$1,890.00</td><td align=""left"">Assessment raised 5%</td>", html)
        Assert.Contains(FormatCurrency(-3600, 2) & "</td><td align=""right"">$0.00</td><td align=""right"">" & FormatCurrency(-300, 2) & "</td><td align=""right"">" & FormatCurrency(-3810, 2), html)
    End Sub

    ' Cash application by cost center: a payment applied to its charge shows under the charge's income account, one not
    ' applied under the receivables account it was posted to; the totals hold both.
    <Fact>
    Public Sub CashApplicationByCostCenter_ShowsEachPaymentUnderTheAccountItPaid()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO AppliedPayments (ARTransChargeID, ARTransPaymentID, Amount, PostingDate, ApplicationType) VALUES (2, 5, 100, '2026-01-15', 0)", er), er)
        Try
            Dim html = Run(New Reports.CashApplicationReportCC(mCP, 1, #1/1/2026#, #1/31/2026#, "Cash Application Report", "Willow Creek HOA", New ArrayList From {New ComboObj(1, "Operating")}))
            Assert.Contains("Ana Silva", html)
            Assert.Contains("<td align=""left"">4000 - Assessment Income</td><td align=""right"">$100.00</td>", html)
            Assert.Contains("<td align=""left"">1200 - Homeowner Receivables</td><td align=""right"">$150.00</td>", html)
            Assert.Contains("<td class=""total"" align=""right"">$250.00</td>", html)

            ' The payments of another cost center are left out.
            html = Run(New Reports.CashApplicationReportCC(mCP, 1, #1/1/2026#, #1/31/2026#, "Cash Application Report", "Willow Creek HOA", New ArrayList From {New ComboObj(2, "Reserve")}))
            Assert.DoesNotContain("Ana Silva", html)
        Finally
            mDB.Data.ExecuteSQL("DELETE FROM AppliedPayments WHERE ARTransPaymentID = 5", er)
        End Try
    End Sub

    ' Cash application without cost centers (written to its report file): the month's payments of every cost center,
    ' unapplied under the receivables.
    <Fact>
    Public Sub CashApplication_ShowsTheMonthsPayments()
        Dim report As New Reports.CashApplicationReport(mCP, 1, #1/1/2026#, #1/31/2026#, "Cash Application Report", "Willow Creek HOA")
        Run(report)
        Dim html = IO.File.ReadAllText(report.LocalFilePath)
        Assert.Contains("James Carter", html)
        Assert.Contains("Ana Silva", html)
        Assert.Contains("1200 - Homeowner Receivables", html)
        Assert.Contains("$250.00", html)
    End Sub

    ' Architectural report: the fence request on James Carter's home with its step taken; a status or an entry kind not
    ' asked for leaves it out.
    <Fact>
    Public Sub Architectural_ListsTheRequestsOfTheStatusesAndEntriesAsked()
        Dim report = Function(statuses As List(Of Integer), staff As Boolean) New Reports.ArchitecturalReport(mCP, 1, 1, statuses, New List(Of Integer), staff, True, False,
                                                                            "Willow Creek HOA", DateOptions.All, #1/1/1753#, #12/31/9999#, DateFromOptions.CreatedDate)
        Dim html = Run(report(New List(Of Integer) From {-1, -2, -3}, True))
        Assert.Contains("James Carter", html)
        Assert.Contains("000001", html)
        Assert.Contains("Fence", html)
        Assert.Contains("Application received", html)
        Assert.DoesNotContain("000001", Run(report(New List(Of Integer) From {-2}, True)))
        Assert.DoesNotContain("000001", Run(report(New List(Of Integer) From {-1}, False)))
    End Sub

    ' CTA client contacts: the association's board president, a member of the group included in beneficial owner filings.
    <Fact>
    Public Sub CTAClientContacts_ListsTheBeneficialOwnerGroupsMembers()
        Dim html = Run(New Reports.CTAClientContactReport(mCP, New List(Of ComboObj) From {New ComboObj(1, "Willow Creek HOA")}, False))
        Assert.Contains("<td align=""left"">1</td>", html)
        Assert.Contains("linda.park@example.com", html)
        Assert.Contains("Linda Park", html)
    End Sub

    ' Mutual Pay bank accounts: the associations' accounts at the bank chosen (the reserve accounts at Coastal Savings).
    <Fact>
    Public Sub MutualPayBankAccounts_ListsTheAccountsAtTheBanksChosen()
        Dim html = Run(New Reports.MutualPayBankAccountsReport(mCP, "Mutual Pay Bank Accounts Report", New List(Of Integer) From {0}, New List(Of Integer) From {2}, False, False))
        Assert.Contains("5500110002", html)
        Assert.Contains("5500220002", html)
        Assert.DoesNotContain("4400110001", html)
    End Sub

    ' AP bank accounts: the accounts of the association chosen, at every bank.
    <Fact>
    Public Sub ApBankAccounts_ListsTheAccountsOfTheAssociationChosen()
        Dim html = Run(New Reports.ApBankAccountReport(mCP, "AP Bank Accounts Report", New List(Of Integer) From {2}, New List(Of Integer), False, False))
        Assert.Contains("4400220001", html)
        Assert.Contains("5500220002", html)
        Assert.DoesNotContain("4400110001", html)
    End Sub
End Class
