Imports Xunit

' Ledger jobs of issue 32 (banks, batch numbers) through the program's own classes, on the sample book.
Public Class LedgerJobTests5
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mData As CaliberData.Data

    Public Sub New(db As LocalDatabase)
        mData = db.Data
        Common_Objects.Globals.DT = mData
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' A new bank (Bank Management's Save): its name, address and routing number are stored, and it gets its ID.
    <Fact>
    Public Sub NewBank_IsSaved_WithItsTextFields()
        Dim b As New Common_Objects.Bank With {.Name = "Cascade Savings", .City = "Eugene", .State = "OR", .Zip = "97401", .CheckRoutingNumber = "123000022", .ShortName = "CSB"}
        Dim er As String = ""
        Assert.True(b.Save(er), er)
        Assert.True(b.BankID > 0)
        Dim ds As New DataSet
        Assert.True(mData.SelectFill("SELECT Name, City, RoutingNumber, ShortName FROM Banks WHERE BankID = " & b.BankID, "B", ds, er), er)
        Assert.Equal({"Cascade Savings", "Eugene", "123000022", "CSB"}, ds.Tables("B").Rows(0).ItemArray.Select(Function(v) CStr(v)).ToArray())
    End Sub

    ' Budgeting (frmBudgeting's Save through Budget.Save): Willow Creek's 2027 budget with two amounts changed is
    ' saved, and reading it again gives the same lines with the new amounts.
    <Fact>
    Public Sub ChangedBudgetAmounts_AreSaved_AndReadBack()
        Dim ds As New DataSet, er As String = ""
        Assert.True(mData.SelectFill("EXEC LoadAllBudgets 1", "Budgets", ds, er), er)
        Dim row As DataRow = ds.Tables("Budgets").Select("ClientID = 1 AND Year = 2027")(0)
        Dim b As New Common_Objects.Budget(row)
        Assert.True(b.LoadBudgetLines(er), er)
        Dim lines = b.BudgetLines.Cast(Of Common_Objects.BudgetLine).ToList()
        lines(0).BudgetItems(0).Amount = 160D
        lines(1).BudgetItems(1).Amount = 500D
        For Each l In lines
            l.BudgetLineID = 0
        Next
        Assert.True(b.Save(er), er)

        Dim again As New Common_Objects.Budget(row)
        Assert.True(again.LoadBudgetLines(er), er)
        Dim read = again.BudgetLines.Cast(Of Common_Objects.BudgetLine).ToList()
        Assert.Equal(lines.Count, read.Count)
        Assert.Equal({160D, 500D}, {read(0).BudgetItems(0).Amount, read(1).BudgetItems(1).Amount})
    End Sub
End Class
