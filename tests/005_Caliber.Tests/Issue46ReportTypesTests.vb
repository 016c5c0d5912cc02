Imports Xunit

' Issue 46 sweep: the PELRAVEL custom report generator tests the added rptPELRAVEL* report types,
' while the report list (frmReports_WinForms) passes the PELRAVEL report kinds it lists; each
' generator branch now is an alias of the kind the list passes.
Public Class Issue46ReportTypesTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Reports.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
    End Sub

    ' PELRAVEL Operating Budget Comparison Report on Willow Creek (client 1), first quarter 2026, as
    ' the report list runs it: the generator builds the cash balances (NVP) and the 2026 budget ($450.00 a month
    ' for 5000 Landscaping).
    <Fact>
    Public Sub PELRAVELBudgetComparison_BuildsTheBudgetDataSet()
        Dim cp As New CaliberData.ConnectionParameters(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, SharedObjects.Globals.gUsr)
        Dim bcGenerator = New Reports.PELRAVELCustomReportDataGenerator(cp, 1, "Willow Creek Homeowners Association", "Budget Comparison Report", #1/1/2026#, #3/31/2026#, True, False, "Net Income", 0, 1, 0, 0, AlmeVo.Enums.ReportTypes.PELRAVELBudgetComparison)
        Dim er As String = ""
        Assert.True(bcGenerator.GenerateDataset(er), er)
        Assert.NotNull(bcGenerator.Dataset.Tables("NVP"))
        Assert.Equal(450D, CDec(bcGenerator.Dataset.Tables("Budgeted0").Select("AccountNumber = '5000'")(0)("BudgetedAmount")))
    End Sub
End Class
