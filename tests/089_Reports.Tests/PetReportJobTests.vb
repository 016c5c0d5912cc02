Imports Xunit

' The pet report over every client: the pets as its data procedure returns them, grouped by client.
Public Class PetReportJobTests
    Const Cols = "ClientID,ClientName,Owner,UnitNumber,Address1,AccountNumber,Type,Name,Breed,Size,LicenseNumber,Notes"

    ' Two clients' pets: each client gets its heading and its count line, and the second client's
    ' table starts on a new page with a blank row above its heading.
    <Fact>
    Public Sub PetReport_ListsEachClientsPetsUnderItsName()
        Dim report As New Reports.PetReport(ReportRun.Cp(), 0, "Pet Report")
        Dim html = ReportRun.Html(report, ReportRun.Table("Pets", Cols,
            {1, "Oak Hills", "Ann Lee", "12", "12 Oak Ln", "OH-1", "Dog", "Rex", "Lab", "Large", "L-1", ""},
            {2, "Elm Park", "Bo Chan", "4", "4 Elm St", "EP-7", "Cat", "Tom", "Tabby", "Small", "L-2", ""}))
        Assert.Contains("Oak Hills:&nbsp;&nbsp;1 ", html)
        Assert.Contains("</table>" & vbCrLf & "<p class=""break"">&nbsp;</p><table", html)
        Assert.Contains("<tr><td colspan=""10"">&nbsp;</td></tr><tr><th colspan=""10"" align=""left"">Elm Park</th>", html)
        Assert.Contains("Rex", html)
        Assert.Contains("Tom", html)
    End Sub

    ' One client's pets: the report ends with that client's count line.
    <Fact>
    Public Sub PetReport_EndsWithTheLastClientsCount()
        Dim report As New Reports.PetReport(ReportRun.Cp(), 1, "Pet Report")
        Dim html = ReportRun.Html(report, ReportRun.Table("Pets", Cols,
            {1, "Oak Hills", "Ann Lee", "12", "12 Oak Ln", "OH-1", "Dog", "Rex", "Lab", "Large", "L-1", ""},
            {1, "Oak Hills", "Bo Chan", "14", "14 Oak Ln", "OH-2", "Cat", "Tom", "Tabby", "Small", "L-2", ""}))
        Assert.Contains("Oak Hills:&nbsp;&nbsp;2 changes</td>", html)
    End Sub
End Class
