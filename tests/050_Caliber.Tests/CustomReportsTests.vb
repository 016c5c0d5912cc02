' Builds a DataSet by hand in the shape the PELRAVEL CustomReport reads, runs the report with no
' database behind it, and looks for dollar figures in the HTML it returns. Each test fixes the
' thread culture, starts logging if no earlier test has, makes connection parameters with empty
' connection strings and a Direct connection, then constructs CustomReport with the data set and a
' report type and calls RunReport. The error text RunReport hands back becomes the assertion
' message, so a failed run shows its own reason.
Imports System.Data
Imports System.Globalization
Imports System.Threading
Imports Xunit

Public Class CustomReportsTests

    ' The cash flow as 005's report list runs it: the PELRAVEL wrapper picked by the report type the
    ' form passes, on the balances its data generator returns. Ending cash = beginning + inflows - outflows.
    ' The balances may hold an account in more than one row (one per cost center); each row counts once.
    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    Sub CashFlowEndingBalanceIsBeginningPlusInflowsLessOutflows(rowsPerAccount As Integer)
        ' The expected text "$1,300.00" depends on en-US currency formatting, so the culture is
        ' pinned before any amount is formatted.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Dim ds As New DataSet
        ' Name/value pairs for the report's scalar inputs; the operating account starts at 1000
        ' and the reserve at 0.
        Dim nvp = ds.Tables.Add("NVP")
        nvp.Columns.Add("Name") : nvp.Columns.Add("Value", GetType(Decimal))
        nvp.Rows.Add("OperatingBeginBalance", 1000D)
        nvp.Rows.Add("ReserveBeginBalance", 0D)
        Dim bal = ds.Tables.Add("Balances")
        bal.Columns.Add("AccountID", GetType(Integer)) : bal.Columns.Add("AccountNumber") : bal.Columns.Add("AccountName")
        bal.Columns.Add("TransactionCount", GetType(Integer)) : bal.Columns.Add("Balance", GetType(Decimal))
        ' With rowsPerAccount = 2 each account gets two rows of half its balance (-250 twice, 100
        ' twice), summing to the same -500 and 200 as one row. Traced: 1000 + 500 in - 200 out =
        ' 1300.
        For i = 1 To rowsPerAccount
            bal.Rows.Add(1, "100100", "Assessments", 3, -500D / rowsPerAccount) ' inflows are stored negative
            bal.Rows.Add(2, "600100", "Landscaping", 1, 200D / rowsPerAccount)
        Next
        ' The logging service is process-wide, so this guard lets whichever test runs first
        ' initialize it and keeps every later test from doing so again.
        If Not LoggingService.LogService.IsInitialized Then LoggingService.LogService.InitSerilog("test", Function(k) Nothing)
        Dim cp As New CaliberData.ConnectionParameters("", "", AlmeVo.Enums.ConnectionTypes.Direct, New SharedObjects.Usr With {.RefID = 1})
        Dim rpt As New Caliber.CustomReports.PELRAVEL.CustomReport(cp, 1, "Client", "Cash Flow", #1/1/2024#, #1/31/2024#, True, False, "Net Income", 0, 1, ds, AlmeVo.Enums.ReportTypes.PELRAVELCashFlowReport)
        ' Filled by RunReport when the run fails and shown as the assertion's message.
        Dim er As String = ""
        Assert.True(rpt.RunReport(er), er)
        Dim html = rpt.ReportHTML
        ' Only the 120 characters after the label are searched, so the amount has to appear near
        ' "Ending Cash Balance" and not anywhere else on the page.
        Dim ending = html.Substring(html.IndexOf("Ending Cash Balance"))
        Assert.Contains("$1,300.00", ending.Substring(0, 120))
    End Sub

    ' The budget projection by cost center as 005 runs it: a budgeted parent account's total takes in its
    ' child accounts' budgets.
    <Fact>
    Sub BudgetProjectionByCostCenterAddsChildBudgetsToTheParent()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Dim ds As New DataSet
        ds.Tables.Add("CostCenters").Columns.Add("CostCenterID", GetType(Integer))
        ds.Tables("CostCenters").Columns.Add("CostCenterName")
        Dim nvp = ds.Tables.Add("NVP")
        nvp.Columns.Add("CCID", GetType(Integer)) : nvp.Columns.Add("Name") : nvp.Columns.Add("Value", GetType(Decimal))
        ' The three tables share one column layout; only Budgeted0 names its amount column
        ' BudgetedAmount, and the two balance tables call it Balance.
        For Each name In {"ytdBalances", "Balances0", "Budgeted0"}
            Dim t = ds.Tables.Add(name)
            t.Columns.Add("AccountID", GetType(Integer)) : t.Columns.Add("AccountNumber") : t.Columns.Add("AccountName")
            t.Columns.Add("AccountType") : t.Columns.Add("ParentID", GetType(Integer)) : t.Columns.Add("CategoryName")
            t.Columns.Add("CostCenterID", GetType(Integer)) : t.Columns.Add("TransactionCount", GetType(Integer))
            t.Columns.Add(If(name = "Budgeted0", "BudgetedAmount", "Balance"), GetType(Decimal))
        Next
        ' Clone copies columns but no rows, so Budgeted1 to Budgeted11 exist but are empty and
        ' only month 0 carries budgets.
        For i = 1 To 11
            Dim month = ds.Tables("Budgeted0").Clone() : month.TableName = "Budgeted" & i : ds.Tables.Add(month)
        Next
        ds.Tables("Balances0").Rows.Add(10, "600100", "Landscaping", "Expense", 0, "Grounds", 0, 1, 90D)
        ds.Tables("ytdBalances").Rows.Add(10, "600100", "Landscaping", "Expense", 0, "Grounds", 0, 1, 90D)
        ds.Tables("Budgeted0").Rows.Add(10, "600100", "Landscaping", "Expense", 0, "Grounds", 0, 0, 100D)
        ' Tree Care (account 11) has ParentID 10, making it a child of Landscaping, so the
        ' expected parent total is 100 + 50 = 150.
        ds.Tables("Budgeted0").Rows.Add(11, "600110", "Tree Care", "Expense", 10, "Grounds", 0, 0, 50D)
        If Not LoggingService.LogService.IsInitialized Then LoggingService.LogService.InitSerilog("test", Function(k) Nothing)
        Dim cp As New CaliberData.ConnectionParameters("", "", AlmeVo.Enums.ConnectionTypes.Direct, New SharedObjects.Usr With {.RefID = 1})
        ' The start date is Nothing; only the end of January 2024 is given.
        Dim rpt As New Caliber.CustomReports.PELRAVEL.CustomReport(cp, 1, "Client", "Budget Projection Report By Cost Center", Nothing, #1/31/2024#, True, False, "Net Income", 0, 1, ds, AlmeVo.Enums.ReportTypes.PELRAVELBudgetProjectionReportByCC)
        Dim er As String = ""
        Assert.True(rpt.RunReport(er), er)
        ' The amount may appear anywhere in the HTML, unlike the cash flow test, which searches
        ' near a label.
        Assert.Contains("$150.00", rpt.ReportHTML)
    End Sub

End Class
