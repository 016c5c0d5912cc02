Imports System.Data.OleDb
Imports System.Globalization
Imports System.Threading
Imports Xunit

' Reports whose procedure reaches DataGridReportGrouped (or the 1099 detail report) through a variable,
' run on the local database's sample book as their callers create them (frmReports_WinForms,
' frmVendors.tsbPrint, frmClient1099Preview), from the point behind the edition check.
Public Class GroupedReportsJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mCP As CaliberData.ConnectionParameters

    Public Sub New(db As LocalDatabase)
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

    ' frmVendors.tsbPrint: @ClientID then @DivisionID, 0 where the dashboard is not an association or division.
    Private Function Vendors(proc As String, groupBy As String, prefix As String, clientID As Integer) As String
        Dim params() As OleDbParameter = {New OleDbParameter("@ClientID", clientID), New OleDbParameter("@DivisionID", 0)}
        Return Run(New Reports.DataGridReportGrouped(mCP, proc, params, "Vendors", "Vendor Report", groupBy, prefix, Nothing, True, True, 0, True, 0))
    End Function

    ' Client lists by county and by manager (the group column comes as "Manager:  ", trimmed): each association
    ' under its manager's heading, in rows that leave the manager's column out (the county is not set on the
    ' sample book's associations).
    <Fact>
    Public Sub ClientLists_GroupTheAssociationsByCountyAndManager()
        Dim prms() As OleDbParameter = {New OleDbParameter("@UserID", OleDbType.Integer) With {.Value = 1}}
        Dim byManager = Run(New Reports.DataGridReportGrouped(mCP, "LoadAllClientsByManager", prms, "Client List by Manager", "Manager", "Manager:  ", "", Nothing, True, True, 0, True, 0))
        Assert.Matches("<b>Maria Lopez</b>[\s\S]*Willow Creek HOA", byManager)
        Assert.Matches("<b>Daniel Kim</b>[\s\S]*Harbor View Rentals", byManager)
        Assert.Contains(">County</th>", byManager)
        Assert.DoesNotContain(">Manager</th>", byManager)
        Dim byCounty = Run(New Reports.DataGridReportGrouped(mCP, "LoadAllClientsByCounty", prms, "Client List by County", "County", "County:  ", "", Nothing, True, True, 0, True, 0))
        Assert.Contains("&lt;none specified&gt;", byCounty)
        Assert.Contains("Willow Creek HOA", byCounty)
        Assert.Contains("Harbor View Rentals", byCounty)
    End Sub

    ' Vendor reports: all vendors alphabetically, an association's own vendors by location and by activity
    ' type, and the 1099 vendors.
    <Fact>
    Public Sub VendorReports_ListTheVendorsOfTheDashboard()
        Dim all = Vendors("LoadAllVendorsAlphabetically", "", "", 0)
        Assert.Matches("Bright Spark Electric[\s\S]*Greenway Landscaping", all)
        Dim byName = Vendors("LoadAllVendorsByName", "CompanyName", "", 1)
        Assert.Matches("<b>Bright Spark Electric</b>[\s\S]*<b>Greenway Landscaping</b>", byName)
        Dim byType = Vendors("LoadAllVendorsByActivityType", "VendorType", "Activity Type:  ", 2)
        Assert.Contains("Bright Spark Electric", byType)
        Assert.DoesNotContain("Greenway Landscaping", byType)
        Dim ten99 = Vendors("[LoadVendor1099Report]", "", "", 0)
        Assert.Contains("Federal Tax ID", ten99)
        Assert.Matches("Bright Spark Electric[\s\S]*Greenway Landscaping", ten99)
    End Sub

    ' 1099 detail: Harbor View's check 2001 to Bright Spark Electric (180) passes a 100 threshold and is listed.
    <Fact>
    Public Sub Vendor1099Detail_ListsTheChecksOfVendorsOverTheThreshold()
        Dim html = Run(New Reports.Vendor1099DetailReport(mCP, New ArrayList From {2}, #12/31/2026#, #1/1/2026#, "1099 Detail Report", False, 100D))
        Assert.Contains("Bright Spark Electric", html)
        Assert.Contains("2001", html)
        Assert.Contains("$180.00", html)
    End Sub
End Class
