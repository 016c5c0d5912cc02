Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Xunit

' The homeowner activity reports of the report runner (frmReports_WinForms: Homeowner Activity, its
' detailed form and their cost center forms), laid out by a user report definition whose owner column
' is not included: account, owner (left out), charges and balance, on the sample book's first quarter
' of the assessments account (Tom Baker's home, WCH-0003, owes 175).
Public Class HomeownerActivityReportJobTests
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

    Private Shared Function Layout() As Reports.UserReportDefinition
        Dim urd As New Reports.UserReportDefinition() With {.ReportName = "Activity", .BaseType = AlmeVo.Enums.ReportTypes.HomeownerActivityTAcct}
        Dim types = {Reports.UserReportDefinition.ColumnTypes.HomeownerActivityAccountNumber, Reports.UserReportDefinition.ColumnTypes.HomeownerActivityOwner,
                     Reports.UserReportDefinition.ColumnTypes.HomeownerActivityCharges, Reports.UserReportDefinition.ColumnTypes.HomeownerActivityBalance}
        For i As Integer = 0 To types.Length - 1
            urd.URDColumns1.Add(New Reports.UserReportDefinition.URDCol(types(i).ToString(), types(i).ToString(), i, i <> 1, types(i)))
        Next
        Return urd
    End Function

    ' The report's HTML with the white space between its tags taken out.
    Private Shared Function Run(report As CommonClasses.ReportBase) As String
        Dim er As String = ""
        Assert.True(report.RunReport(er), er)
        Return Regex.Replace(report.mHTML, ">\s+<", "><")
    End Function

    ' Sorted by the adjustments: payment adjustments of 10 on WCH-0001 and 5 on WCH-0002 put the homes in
    ' the order 0, 5, 10.
    <Fact>
    Public Sub HomeownerActivity_SortedByAdjustments_OrdersTheHomesByAmount()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO ARTransactions (ClientID, UnitAccountID, TAcctID, PostingDate, Amount, Description, ReversalID, CCID, CreatedBy) VALUES " &
                                        "(1, 1, 1, '2026-02-02', 10, 'Payment reversal', 4, 1, 1), (1, 2, 1, '2026-02-02', 5, 'Payment reversal', 5, 1, 1)", er), er)
        Try
            Dim urd = Layout()
            urd.SortColumn = Reports.UserReportDefinition.ColumnTypes.HomeownerActivityAdj
            urd.SortORder = Reports.UserReportDefinition.SortOrders.ASC
            Assert.Matches("(?s)WCH-0003.*WCH-0002.*WCH-0001", Run(New Reports.HomeownerActivityReport(mCP, 1, "Willow Creek HOA", #1/1/2026#, #3/31/2026#, New ArrayList From {1}, urd)))
        Finally
            mDB.Data.ExecuteSQL("DELETE FROM ARTransactions WHERE ClientID = 1 AND Description = 'Payment reversal'", er)
        End Try
    End Sub

    ' By cost center: the title names the chosen cost center.
    <Fact>
    Public Sub HomeownerActivityByCostCenter_NamesTheCostCenter()
        Dim html = Run(New Reports.HomeownerActivityReportBasicCC(mCP, 1, "Willow Creek HOA", #1/1/2026#, #3/31/2026#, New ArrayList From {1}, 1, "Operating", Layout()))
        Assert.Contains("Activity: Operating</td>", html)
    End Sub

    ' Detailed: each transaction's line has a cell for each column shown, and the totals are a row of
    ' their own.
    <Fact>
    Public Sub HomeownerActivityDetail_LinesUpTransactionsAndTotalsUnderTheColumnsShown()
        Dim html = Run(New Reports.HomeownerActivityReportDetail(mCP, 1, "Willow Creek HOA", #1/1/2026#, #3/31/2026#, New ArrayList From {1}, Layout()))
        Assert.Contains("<tr><td align=""left"">1/20/2026-Late Fee</td><td class=""HomeownerActivityCharges"">$25.00</td><td class=""HomeownerActivityBalance"">&nbsp;</td></tr>", html)
        Assert.Contains("</tr><tr><td class=""totalHomeownerActivityAccountNumber"">&nbsp;</td><td class=""totalHomeownerActivityCharges"">$475.00</td>", html)
    End Sub

    ' Detailed by cost center: the same on the operating cost center.
    <Fact>
    Public Sub HomeownerActivityDetailByCostCenter_LinesUpTransactionsAndTotalsUnderTheColumnsShown()
        Dim html = Run(New Reports.HomeownerActivityReportDetailCC(mCP, 1, "Willow Creek HOA", #1/1/2026#, #3/31/2026#, New ArrayList From {1}, 1, "Operating", Layout()))
        Assert.Contains("<tr><td align=""left"">1/20/2026-Late Fee</td><td class=""HomeownerActivityCharges"">$25.00</td><td class=""HomeownerActivityBalance"">&nbsp;</td></tr>", html)
        Assert.Contains("</tr><tr><td class=""totalHomeownerActivityAccountNumber"">&nbsp;</td><td class=""totalHomeownerActivityCharges"">$475.00</td>", html)
    End Sub
End Class
