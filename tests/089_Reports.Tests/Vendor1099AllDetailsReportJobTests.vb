Imports Xunit

' The complete vendor activity (1099 all details) reports over rows as their two procedures return
' them: the balance forwards and the checks.
Public Class Vendor1099AllDetailsReportJobTests
    Const DetailCols = "VendorID,ClientID,LegalName,ClientName,CompanyName,FederalTaxID,CheckAmount,PaymentDate,Memo,CheckNumber,Requires1099"
    Const ForwardCols = "ClientID,VendorID,LegalName,ClientName,CompanyName,EIN,PostingDate,Vendor1099Amount"

    Private Shared Function Run(report As CommonClasses.ReportBase, details As Object()(), forwards As Object()()) As String
        Dim ds As New DataSet
        AddTable(ds, "VendorDetails", DetailCols, details)
        AddTable(ds, "BalanceForwards", ForwardCols, forwards)
        ReportRun.Html(report, ds)
        ' Both reports write their page to a file as they go (AddHTML).
        Return IO.File.ReadAllText(report.LocalFilePath).Replace(vbCr, "").Replace(vbLf, "")
    End Function

    ' The columns take the types of the first row's values.
    Private Shared Sub AddTable(ds As DataSet, name As String, columns As String, rows As Object()())
        Dim table = ds.Tables.Add(name)
        Dim names = columns.Split(","c)
        For i = 0 To names.Length - 1
            table.Columns.Add(names(i), rows(0)(i).GetType())
        Next
        For Each r In rows
            table.Rows.Add(r)
        Next
    End Sub

    ' By vendor: Oak Hills is paid by Acme, then by Beta, which also has a balance forward there. Acme's
    ' Oak Hills total closes before Beta's page, and Beta's balance forward counts in its totals.
    <Fact>
    Public Sub ByVendor_ANewVendorForTheSameClient_GetsItsOwnClientTotalAndBalanceForward()
        Dim html = Run(New Reports.Vendor1099AllDetailsReport(ReportRun.Cp(), #12/31/2026#, #1/1/2026#, "1099 Details", False, True),
                       {New Object() {1, 7, "", "Oak Hills", "Acme Paving", "", 100D, #2/1/2026#, "Patching", "501", True},
                        New Object() {2, 7, "", "Oak Hills", "Beta Roofing", "", 10D, #3/1/2026#, "Repair", "502", True}},
                       {New Object() {7, 2, "", "Oak Hills", "Beta Roofing", "", #1/1/2026#, 40D}})
        Assert.Contains("Oak Hills Total:<b></td><td align = ""right""><b>$100.00</b>", html)
        Assert.Contains("Balance Forward", html)
        Assert.Contains("Oak Hills Total:</b></td><td align = ""right"">$50.00</td>", html)
        Assert.Contains("Beta Roofing Total:</b></td><td align = ""right"">$50.00</td>", html)
    End Sub

    ' By client (home report): Acme pays Oak Hills, then Elm Park, where it also has a balance
    ' forward. That balance forward is listed under Elm Park and counts in its totals.
    <Fact>
    Public Sub HomeReportByClient_TheSameVendorForTheNextClient_ShowsItsBalanceForward()
        Dim html = Run(New Reports.Vendor1099AllDetailsHomeReport(ReportRun.Cp(), Nothing, #12/31/2026#, #1/1/2026#, "1099 Details", False, False),
                       {New Object() {1, 7, "", "Oak Hills", "Acme Paving", "", 100D, #2/1/2026#, "Patching", "501", True},
                        New Object() {1, 8, "", "Elm Park", "Acme Paving", "", 10D, #3/1/2026#, "Repair", "502", True}},
                       {New Object() {8, 1, "", "Elm Park", "Acme Paving", "", #1/1/2026#, 40D}})
        Assert.Contains("Balance Forward", html)
        Assert.Contains("Acme Paving Total:</b></td><td align = ""right"">$50.00</td>", html)
        Assert.Contains("Elm Park Total:</b></td><td align = ""right"">$50.00</td>", html)
    End Sub
End Class
