Imports System.Globalization
Imports System.Threading
Imports Xunit

' The detailed rent roll by cost center (RentRollDetailedCC) on the local database's sample book, with a
' user report definition, run through its own data load (RunReport).
Public Class RentRollDetailedCCJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mCP As CaliberData.ConnectionParameters

    Public Sub New(db As LocalDatabase)
        mDB = db
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Reports.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        mCP = New CaliberData.ConnectionParameters(db.Data.ConnectionString, db.Data.URL, db.Data.ConnectionType, SharedObjects.Globals.gUsr)
    End Sub

    ' A cost center with no units (the reserve fund) still gets its table, with zero totals.
    <Fact>
    Public Sub RentRollDetailedCC_ACostCenterWithoutUnits_TotalsZero()
        Dim er As String = ""
        Dim ccID As Long = 0
        Assert.True(mDB.Data.SelectScalarInteger("SELECT CostCenterID FROM CostCenters WHERE ClientID = 1 AND CostCenterName = 'Reserve'", ccID, er), er)
        Dim urd As New Reports.UserReportDefinition() With {.ReportName = "Rent roll", .IncludeCurrentOwners = True}
        urd.URDColumns1.Add(New Reports.UserReportDefinition.URDCol("CurrentBalance", "Balance Due", 0, True, Reports.UserReportDefinition.ColumnTypes.RentRollBalanceDue))
        Dim report As New Reports.RentRollDetailedCC(mCP, 1, CType(-1, AlmeVo.Enums.CaliberMainModules), "Rent Roll", "Willow Creek HOA", #3/31/2026#,
                                                     New ArrayList From {New SharedObjects.ComboObj(CInt(ccID), "Reserve")}, False, urd)
        Assert.True(report.RunReport(er), er)
        Assert.Contains("$0.00", report.mHTML)
    End Sub
End Class
