' Runs report HTML builds over hand-built DataSets instead of their data procedures, and checks
' the markup they produce. ReportRun makes minimal connection parameters, builds a one-table
' DataSet from a comma-separated column list and row arrays, and places it in a report before
' running its HTML build. The AP aging tests check which aging column an open balance lands in and
' how invoice lines and credits add up. The fine tests check the date-range heading and the
' per-client counts, and the cost center tests call the category totals directly on built objects.
Imports System.Data
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports Xunit

''' <summary>Runs a report's HTML build over rows as its data procedure returns them.</summary>
Friend Module ReportRun
    Function Cp() As CaliberData.ConnectionParameters
        ' Logging is set up at most once per process, because the check skips the call once it is
        ' initialized.
        If Not LoggingService.LogService.IsInitialized Then LoggingService.LogService.InitSerilog("test", Function(k) Nothing)
        Return New CaliberData.ConnectionParameters("", "", AlmeVo.Enums.ConnectionTypes.Direct, New SharedObjects.Usr With {.RefID = 1})
    End Function

    Function Html(report As CommonClasses.ReportBase, ds As DataSet) As String
        ' The en-US culture makes currency come out as "$380.00" and dates print month first,
        ' which the expected strings depend on.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        ' The report's private field is set by name. If it is renamed, GetField returns Nothing
        ' and SetValue throws a NullReferenceException.
        report.GetType().GetField("mDS", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(report, ds)
        Dim erMsg As String = ""
        ' On failure, the report's error text becomes the assertion message.
        Assert.True(report.RunHTMLReport(erMsg), erMsg)
        Return report.mHTML
    End Function

    ''' <summary>
    ''' Columns added by name alone are String columns. Each row array must follow the column order
    ''' and count of the list.
    ''' </summary>
    Function Table(name As String, columns As String, ParamArray rows As Object()()) As DataSet
        Dim ds As New DataSet
        Dim t = ds.Tables.Add(name)
        For Each c In columns.Split(","c)
            t.Columns.Add(c)
        Next
        For Each r In rows
            t.Rows.Add(r)
        Next
        Return ds
    End Function
End Module

Public Class APAgingTests
    Const Cols = "InvoiceID,InvoiceNumber,PayeeName,InvoiceDate,DueDate,Description,ExpenseGLAccount,Amount,AmountPaid,VendorCredit,Voided,VoidDate,DaysLate,CostCenterID"

    ''' <summary>
    ''' Values follow the order of Cols: amount, amount paid, vendor-credit flag and days late are
    ''' the only ones varied.
    ''' </summary>
    Private Shared Function Row(invoice As Integer, amount As Decimal, paid As Decimal, daysLate As Integer, Optional credit As Boolean = False) As Object()
        Return {invoice, "INV" & invoice, "Acme", #1/1/2024#, #2/1/2024#, "", "", amount, paid, credit, False, DBNull.Value, daysLate, 0}
    End Function

    ' The invoice total line: Total, Current, 30, 60, 90 Days.
    Private Shared Function TotalLine(invoice As String, ParamArray amounts As String()) As String
        ' The first amount is the invoice total, and the rest are the Current, 30, 60 and 90 Days
        ' columns in that order.
        Return invoice & " Total:</b></td>" & String.Concat(amounts.Select(Function(a) "<td class=""total"" align=""right"">" & a & "</td>"))
    End Function

    ''' <summary>
    ''' The open balance is 500 - 120 = 380. The 29/30 and 59/60 pairs pin each bucket's lower
    ''' bound, for example 30 days late lands in bucket 1.
    ''' </summary>
    <Theory>
    <InlineData(0, 0)>
    <InlineData(29, 0)>
    <InlineData(30, 1)>
    <InlineData(59, 1)>
    <InlineData(60, 2)>
    <InlineData(90, 3)>
    Public Sub OpenBalanceGoesIntoTheBucketOfItsDaysLate(daysLate As Integer, bucket As Integer)
        Dim report As New Reports.APAgingReport(Cp(), 1, "AP Aging", "Client", #3/1/2024#, Nothing, False, False, Nothing)
        Dim html = ReportRun.Html(report, Table("ReportData", Cols, Row(7, 500D, 120D, daysLate)))
        ' Index 0 is Current, and each aging column is zero except the one named by bucket.
        Dim amounts = {"$0.00", "$0.00", "$0.00", "$0.00"}
        amounts(bucket) = "$380.00"
        Assert.Contains(TotalLine("INV7", {"$380.00"}.Concat(amounts).ToArray()), html)
    End Sub

    <Fact>
    Public Sub AnInvoiceTotalsItsLinesAndACreditCountsAgainstIt()
        Dim report As New Reports.APAgingReport(Cp(), 1, "AP Aging", "Client", #3/1/2024#, Nothing, False, False, Nothing)
        ' INV7 comes to 100 + 50 - 30 = 120. That is 100 current, and the 45-day line less the
        ' 45-day credit gives 20 under 30 days. INV8 is paid 100 on 70 and is expected to show
        ' $0.00 everywhere.
        Dim html = ReportRun.Html(report, Table("ReportData", Cols, Row(7, 100D, 0D, 10), Row(7, 50D, 0D, 45), Row(7, 30D, 0D, 45, credit:=True), Row(8, 70D, 100D, 5)))
        Assert.Contains(TotalLine("INV7", "$120.00", "$100.00", "$20.00", "$0.00", "$0.00"), html)
        Assert.Contains(TotalLine("INV8", "$0.00", "$0.00", "$0.00", "$0.00", "$0.00"), html)
    End Sub
End Class

Public Class FineReportTests
    Const Cols = "ClientID,ClientName,GroupName,LotNumber,Address1,UnitNumber,DisplayName,FineDate,Amount,ViolationNumber,CategoryName,ItemName"

    Private Shared Function Fine(clientID As Integer, client As String) As Object()
        Return {clientID, client, "G", "1", "1 Main St", "", "Owner", #1/5/2024#, 25D, "V1", "Lawn", "Weeds"}
    End Function

    ''' <summary>
    ''' Per the expected headings, 1/1/2000 acts as an open end of the range.
    ''' </summary>
    <Theory>
    <InlineData("1/1/2000", "1/1/2000", "All Dates")>
    <InlineData("1/1/2000", "3/31/2024", "Before 3/31/2024")>
    <InlineData("1/1/2024", "1/1/2000", "After 1/1/2024")>
    <InlineData("1/1/2024", "3/31/2024", "1/1/2024 - 3/31/2024")>
    Public Sub TheHeadingNamesTheDateRange(startDate As String, endDate As String, expected As String)
        Dim us = New CultureInfo("en-US")
        ' The dates are parsed as en-US explicitly, because the culture is only set later inside
        ' Html.
        Dim report As New Reports.FineReport(Cp(), 1, Date.Parse(startDate, us), Date.Parse(endDate, us), "Fines")
        Assert.Contains(">" & expected & "</td></tr>", ReportRun.Html(report, Table("Fines", Cols, Fine(1, "Oak Hills"))))
    End Sub

    <Fact>
    Public Sub FinesAreCountedPerClient()
        Dim report As New Reports.FineReport(Cp(), 0, #1/1/2024#, #3/31/2024#, "Fines")
        Dim html = ReportRun.Html(report, Table("Fines", Cols, Fine(1, "Oak Hills"), Fine(1, "Oak Hills"), Fine(2, "Elm Park")))
        Assert.Contains("Oak Hills:&nbsp;&nbsp;2 fines", html)
        ' The trailing "<" makes sure the singular "fine" is written, not "fines".
        Assert.Contains("Elm Park:&nbsp;&nbsp;1 fine<", html)
    End Sub
End Class

Public Class CostCenterCategoryTests
    ''' <summary>
    ''' With the default period of -1, the account gets no period amount.
    ''' </summary>
    Private Shared Function Account(id As Integer, total As Decimal, Optional period As Integer = -1) As Reports.CCAccount
        Dim a As New Reports.CCAccount(False) With {.AccountID = id, .Total = total}
        If period >= 0 Then a.PeriodAmounts.Add(New Reports.CCPeriodAmounts With {.PeriodIndex = period, .Total = total})
        Return a
    End Function

    <Fact>
    Public Sub ACategorySumsOnlyItsOwnAccountsOfTheCostCenter()
        Dim cc As New Reports.CostCenter With {.CostCenterID = 4}
        ' The category holds accounts 10 and 12, giving 50 + 5 = 55. Period 1 has only account
        ' 10's 50, period 2 has nothing, and a category matching no account gives Nothing.
        cc.ChildAccounts.AddRange({Account(10, 50D, 1), Account(11, 25D, 1), Account(12, 5D)})
        Dim cat As New Reports.CCCategory("Income")
        cat.AccountTypes.AddRange({New Reports.CCAccountType(False) With {.AccountID = 10}, New Reports.CCAccountType(False) With {.AccountID = 12}})
        Dim total = cat.GetCostCenterTotal(cc)
        Assert.Equal(4, total.ID)
        Assert.Equal(55D, total.Total)
        Assert.Equal(50D, cat.GetPeriodCostCenterTotal(cc, 1).Total)
        Assert.Equal(0D, cat.GetPeriodCostCenterTotal(cc, 2).Total)
        Dim other As New Reports.CCCategory("Expense")
        other.AccountTypes.Add(New Reports.CCAccountType(False) With {.AccountID = 99})
        Assert.Null(other.GetCostCenterTotal(cc))
    End Sub
End Class
