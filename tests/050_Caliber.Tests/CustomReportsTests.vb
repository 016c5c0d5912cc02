Imports System.Data
Imports System.Globalization
Imports System.Threading
Imports Xunit

Public Class CustomReportsTests

    ' The cash flow as 005's report list runs it: the PELRAVEL wrapper picked by the report type the
    ' form passes, on the balances its data generator returns. Ending cash = beginning + inflows - outflows.
    <Fact>
    Sub CashFlowEndingBalanceIsBeginningPlusInflowsLessOutflows()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Dim ds As New DataSet
        Dim nvp = ds.Tables.Add("NVP")
        nvp.Columns.Add("Name") : nvp.Columns.Add("Value", GetType(Decimal))
        nvp.Rows.Add("OperatingBeginBalance", 1000D)
        nvp.Rows.Add("ReserveBeginBalance", 0D)
        Dim bal = ds.Tables.Add("Balances")
        bal.Columns.Add("AccountID", GetType(Integer)) : bal.Columns.Add("AccountNumber") : bal.Columns.Add("AccountName")
        bal.Columns.Add("TransactionCount", GetType(Integer)) : bal.Columns.Add("Balance", GetType(Decimal))
        bal.Rows.Add(1, "100100", "Assessments", 3, -500D) ' inflows are stored negative
        bal.Rows.Add(2, "600100", "Landscaping", 1, 200D)
        If Not LoggingService.LogService.IsInitialized Then LoggingService.LogService.InitSerilog("test", Function(k) Nothing)
        Dim cp As New CaliberData.ConnectionParameters("", "", AlmeVo.Enums.ConnectionTypes.Direct, New SharedObjects.Usr With {.RefID = 1})
        Dim rpt As New Caliber.CustomReports.PELRAVEL.CustomReport(cp, 1, "Client", "Cash Flow", #1/1/2024#, #1/31/2024#, True, False, "Net Income", 0, 1, ds, AlmeVo.Enums.ReportTypes.PELRAVELCashFlowReport)
        Dim er As String = ""
        Assert.True(rpt.RunReport(er), er)
        Dim html = rpt.ReportHTML
        Dim ending = html.Substring(html.IndexOf("Ending Cash Balance"))
        Assert.Contains("$1,300.00", ending.Substring(0, 120))
    End Sub

End Class
