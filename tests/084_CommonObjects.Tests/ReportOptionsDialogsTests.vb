Imports System.Reflection
Imports Xunit

' The date ranges the report option dialogs hand their reports (frmLettersReportOptions,
' frmMaintenanceReportOptions, as frmReports_WinForms reads StartDate and EndDate after OK): a week
' runs from Sunday through Saturday and holds today.
Public Class ReportWeekRangeTests

    Private Shared Sub Tick(f As Object, name As String)
        CType(f.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(f), Windows.Forms.RadioButton).Checked = True
    End Sub

    <Fact>
    Public Sub LettersReport_ThisWeek_RunsFromSundayThroughSaturday()
        Using f As New Common_Objects.frmLettersReportOptions()
            Tick(f, "rdThisWeek")
            Assert.Equal(DayOfWeek.Sunday, f.StartDate.DayOfWeek)
            Assert.InRange(Now, f.StartDate, f.EndDate)
            Assert.Equal(f.StartDate.AddDays(7).AddSeconds(-1), f.EndDate)
        End Using
    End Sub

    <Fact>
    Public Sub MaintenanceReport_LastWeek_EndsWhereThisWeekStarts()
        Using f As New Common_Objects.frmMaintenanceReportOptions(1, 1)
            Tick(f, "rdThisWeek")
            Dim thisWeekStart As Date = f.StartDate
            Assert.Equal(DayOfWeek.Sunday, thisWeekStart.DayOfWeek)
            Assert.InRange(Now, thisWeekStart, f.EndDate)
            Tick(f, "rdLastWeek")
            Assert.Equal(thisWeekStart.AddSeconds(-1), f.EndDate)
        End Using
    End Sub
End Class

' Reporting > GL report options (frmGLReportOptions in banks-only mode, as the Cash Statement opens
' it) on the sample book: showing the inactive accounts keeps the accounts already ticked.
Public Class GLReportAccountChoiceTests
    Implements IClassFixture(Of LocalDatabase)

    Public Sub New(db As LocalDatabase)
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    <Fact>
    Public Sub ShowingInactiveAccounts_KeepsTheTickedAccounts()
        Using f As New Common_Objects.frmGLReportOptions(1, False, False, Nothing, False, Nothing, False, False, False, True)
            Dim before As Integer = f.GetType().GetProperty("clbGLAccounts", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f).CheckedItems.Count
            CType(f.GetType().GetProperty("chkShowInactiveAccounts", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), DevExpress.XtraEditors.CheckEdit).Checked = True
            f.GetType().GetMethod("btnOK_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {Nothing, EventArgs.Empty})
            Assert.Equal(3, before)
            Assert.Equal(before, f.ARAccounts.Count)
        End Using
    End Sub
End Class

' Reporting > MSIB projection options (frmMSIBProjection) for Harbor View Rentals, whose fiscal year
' starts in July: a report date in March lists the approved budget of the fiscal year that began the
' July before, and not older ones.
Public Class MSIBProjectionBudgetTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    <Fact>
    Public Sub ReportDateInMarch_ListsTheBudgetOfTheFiscalYearInProgress()
        For Each year As Integer In {2024, 2026}
            mDB.Read("INSERT INTO Budgets (Year, ClientID, Name, Approved, Locked) VALUES (?, 2, ?, true, true) RETURNING BudgetID", year, year & " Operating Budget")
        Next
        Using f As New Common_Objects.frmMSIBProjection(2)
            f.dtpFrom.Value = New Date(2027, 3, 31)
            Dim current As Object = f.GetType().GetProperty("cmbCurrentBudget", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
            Dim names = CType(current.Properties.Items, IEnumerable).Cast(Of Object)().Select(Function(i) i.ToString()).ToArray()
            Assert.Equal({"2026 Operating Budget"}, names)
        End Using
    End Sub
End Class

' Reporting > Budget Planning options (frmBudgetPlanningReportOptions) in the first month of the
' association's fiscal year, when no month of it has ended: the report runs through the last day of
' the fiscal year before.
Public Class BudgetPlanningTopMonthTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    <Fact>
    Public Sub FirstFiscalMonth_TopDateIsTheEndOfThePriorFiscalYear()
        mDB.Read("UPDATE Clients SET FYStartMonth = ? WHERE ClientID = 2 RETURNING ClientID", Today.Month)
        Using f As New Common_Objects.frmBudgetPlanningReportOptions(2)
            Dim fyStart As New Date(Today.Year, Today.Month, 1)
            Assert.Equal(fyStart, f.CurrentFiscalYearStartDate.Date)
            Assert.Equal(fyStart.AddSeconds(-1), f.TopDate)
        End Using
    End Sub
End Class
