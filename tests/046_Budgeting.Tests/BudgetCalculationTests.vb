' Tests frmBudgeting's calculations by reaching its private fields, controls and handlers through
' reflection, on a form built with empty connection settings, and also tests the spin editors of
' two related dialogs. NewForm starts logging once and sets the global user before building the
' form. Member finds a non-public instance member by name.
Imports System.Drawing
Imports System.Reflection
Imports AlmeVo.Enums
Imports Budgeting
Imports Common_Objects
Imports Xunit

Public Class BudgetCalculationTests

    Private Shared Function NewForm() As frmBudgeting
        If Not LoggingService.LogService.IsInitialized Then LoggingService.LogService.InitSerilog("tests", Function(k) Nothing)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, UserTypes.Employee, "tester", "pw")
        Return New frmBudgeting("", "", ConnectionTypes.DirectOnly, New Size(900, 600), Point.Empty, Nothing, Nothing, SharedObjects.Globals.gUsr)
    End Function

    Private Shared Function Member(f As frmBudgeting, name As String) As MemberInfo
        ' Takes the first match, so a field, property or method is returned alike and the caller
        ' casts it to the kind it expects.
        Return GetType(frmBudgeting).GetMember(name, BindingFlags.NonPublic Or BindingFlags.Instance)(0)
    End Function

    <Theory>
    <InlineData("10", "110", "-55")>
    <InlineData("-100", "0", "0")>
    Public Sub PercentageChange_ScalesEveryMonthOfTheLine(percent As String, first As String, third As String)
        Dim inv = Globalization.CultureInfo.InvariantCulture
        Dim line As New BudgetLine With {.BudgetItems = New List(Of BudgetItem) From {
            New BudgetItem With {.Amount = 100}, New BudgetItem With {.Amount = 0}, New BudgetItem With {.Amount = -50}}}
        Using f = NewForm()
            CType(Member(f, "ApplyPercentageChangeToLine"), MethodInfo).Invoke(f, New Object() {line, Decimal.Parse(percent, inv)})
        End Using
        Assert.Equal({Decimal.Parse(first, inv), 0D, Decimal.Parse(third, inv)}, line.BudgetItems.Select(Function(i) i.Amount))
    End Sub

    <Theory>
    <InlineData("1000", "83.33", "83.37")>
    <InlineData("-100", "-8.33", "-8.37")>
    <InlineData("0", "0", "0")>
    Public Sub EnteringAYearTotal_SpreadsItOverTheMonthsWithTheRemainderInTheLast(total As String, month As String, last As String)
        Dim inv = Globalization.CultureInfo.InvariantCulture
        Dim table As New DataTable
        For Each c In {"AccountID", "CostCenterID", "AccountType", "CategoryID"}
            table.Columns.Add(c, GetType(Integer))
        Next
        For x = 0 To 11
            table.Columns.Add("Month" & x, GetType(Decimal))
        Next
        table.Columns.Add("Budget Total", GetType(Decimal))
        Dim row = table.Rows.Add(5, 0, 1, 0)
        ' Month3 starts at 7, so the check shows that the total replaces what a month held before.
        row("Month3") = 7D
        Using f = NewForm()
            ' The handler works on the form's mDT table, so that field is set to the same table
            ' the grid shows.
            CType(Member(f, "mDT"), FieldInfo).SetValue(f, table)
            Dim grid = CType(CType(Member(f, "dgBudget"), PropertyInfo).GetValue(f), DevExpress.XtraGrid.GridControl)
            grid.DataSource = table
            Dim view = CType(grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
            ' Row handle 0 is the only row, and the new value is the year total entered in Budget
            ' Total.
            Dim args As New DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs(0, view.Columns("Budget Total"), Decimal.Parse(total, inv))
            CType(Member(f, "gvBudget_CellValueChanged"), MethodInfo).Invoke(f, New Object() {view, args})
        End Using
        Assert.Equal(Decimal.Parse(month, inv), row("Month0"))
        Assert.Equal(Decimal.Parse(month, inv), row("Month3"))
        Assert.Equal(Decimal.Parse(last, inv), row("Month11"))
    End Sub

    <Fact>
    Public Sub CategorySubtotal_SumsEveryCostCenter_WhenNoneIsChosen()
        Dim table As New DataTable
        For Each c In {"AccountID", "CostCenterID", "AccountType", "CategoryID"}
            table.Columns.Add(c, GetType(Integer))
        Next
        For x = 0 To 11
            table.Columns.Add("Month" & x, GetType(Decimal))
        Next
        table.Columns.Add("Budget Total", GetType(Decimal))
        ' Two accounts in category 3, on cost centers 0 and 2, hold 100 and 50 in Month0 and the
        ' same amounts as their Budget Total.
        table.Rows.Add(5, 0, 0, 3, 100D).Item("Budget Total") = 100D
        table.Rows.Add(6, 2, 0, 3, 50D).Item("Budget Total") = 50D
        ' The row with AccountID -2 is the one checked as the category 3 subtotal; it starts empty
        ' and should end with 100 + 50 = 150 in both columns.
        Dim subtotal = table.Rows.Add(-2, Nothing, Nothing, 3)
        Using f = NewForm()
            ' Category headers are switched on, and the net total row and the category list are
            ' supplied before the totals are computed.
            CType(Member(f, "bmiShowCategoryHeaders"), PropertyInfo).GetValue(f).Down = True
            CType(Member(f, "mDT"), FieldInfo).SetValue(f, table)
            CType(Member(f, "mNetTotalRow"), FieldInfo).SetValue(f, table.Rows.Add())
            CType(Member(f, "mARCategories"), FieldInfo).SetValue(f, New List(Of SharedObjects.ComboObj) From {New SharedObjects.ComboObj(3, "Dues")})
            CType(CType(Member(f, "dgBudget"), PropertyInfo).GetValue(f), DevExpress.XtraGrid.GridControl).DataSource = table
            CType(Member(f, "ComputeIncomeExpenseTotals"), MethodInfo).Invoke(f, New Object() {13})
        End Using
        Assert.Equal({150D, 150D}, {subtotal("Month0"), subtotal("Budget Total")})
    End Sub

    <Fact>
    Public Sub BudgetGrid_HidesTheRowsMarkedNotVisible()
        Dim table As New DataTable
        table.Columns.Add("AccountID", GetType(Integer))
        table.Columns.Add("Visible", GetType(Boolean))
        table.Rows.Add(1, True)
        table.Rows.Add(2, False)
        table.Rows.Add(3, True)
        Using f = NewForm()
            Dim grid = CType(CType(Member(f, "dgBudget"), PropertyInfo).GetValue(f), DevExpress.XtraGrid.GridControl)
            grid.DataSource = table
            Dim view = CType(grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
            ' Only rows whose Visible value is True get a row handle, so the view holds accounts 1
            ' and 3.
            Assert.Equal({1, 3}, Enumerable.Range(0, view.RowCount).Select(Function(h) CInt(view.GetDataRow(h)("AccountID"))))
        End Using
    End Sub

    <Fact>
    Public Sub PercentChange_TakesADecrease()
        Using a As New frmBudgetFromActuals(New ArrayList, 0), b As New frmBudgetIncreaseDecrease
            ' Both dialogs name their percentage editor nudChange.
            Dim spins = {a, b}.Select(Function(frm) CType(frm.Controls.Find("nudChange", True)(0), DevExpress.XtraEditors.SpinEdit)).ToList()
            spins.ForEach(Sub(s) s.EditValue = -10D)
            ' Each editor holds -10 after it is set, so a decrease can be entered in both dialogs.
            Assert.Equal({-10D, -10D}, spins.Select(Function(s) s.Value))
        End Using
    End Sub

End Class
