Imports Xunit

' The options of the Annual Budget report (Reports > Annual Budget), on the sample book.
Public Class AnnualBudgetReportOptionsTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
    End Sub

    ' Willow Creek's approved 2024 budget, since deleted, adds no previous years to its 2026 budget: 2026 is its
    ' first approved budget left, so the report offers 0 previous years only.
    <Fact>
    Public Sub ADeletedApprovedBudget_AddsNoPreviousYears()
        Dim er As String = "", offered As String() = Nothing
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO Budgets (Year, ClientID, Name, Approved, Locked, IsDeleted) VALUES (2024, 1, '2024 Budget', true, true, true)", er), er)
        Sta.Run(Sub()
                    Using f As New Common_Objects.frmReportOptionsAnnualBudget(1)
                        f.Show()
                        Dim budgets = Member(f, "cboBudgetYear")
                        budgets.SelectedItem = CType(budgets.Items, IEnumerable).Cast(Of SharedObjects.ComboObj)().First(Function(c) c.Text = "2026 Operating Budget")
                        offered = CType(Member(f, "cboPreviousYears").Items, IEnumerable).Cast(Of SharedObjects.ComboObj)().Select(Function(c) c.Text).ToArray()
                    End Using
                End Sub)
        Assert.Equal({"0"}, offered)
    End Sub
End Class
